' Loads one part's header data and its list of operations from the database into this form through
' ADODB recordsets, and reacts when the user picks an operation. ShowSelectedPartRecord fills the
' part fields from the part's row. It also looks up the customer code, then calls FillGridOPNO and
' FillGridRev, so SelectedPartRecord must be set first. Clicking an operation row stores that
' row's record number in SelectedOPNoRecord. It then calls ShowOPNoRecord for the panel caption
' and FillGridCP for the characteristics grid. FillGridOPNO and ShowOPNoRecord share the rsOPNos
' recordset and its connection, and each closes them if still open before reopening.
Imports ADODB

Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    Public Sub FillGridOPNO()
        Dim RowIndx As Integer
        Try
            ' Without a selected part there is nothing to query, so the user is prompted and the
            ' grid is left as it is.
            If SelectedPartRecord = Nothing Then
                MsgBox("Pl select Part ID")
                Exit Sub
            End If


            ' The recordset may still be open from a previous call, and Open fails on an already
            ' open recordset. State 1 is the ADO open state.
            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
            ConnectCN2()
            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " ORDER BY opno"


            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' With no operations the old rows are blanked rather than removed, so the grid keeps
            ' its current size.
            If rsOPNos.RecordCount = 0 Then
                lblMsg1.Text = "No record for this PartID"
                ClearGridOPNO()
                Exit Sub
            End If
            RowIndx = 0

            ' The grid always shows at least 20 rows, and otherwise has two spare rows beyond the
            ' records. For example, 7 operations give 20 rows and 25 operations give 27 rows.
            If rsOPNos.RecordCount < 20 Then
                gridOPNo.RowCount = 20
            Else
                gridOPNo.RowCount = rsOPNos.RecordCount + 2
            End If


            rsOPNos.MoveFirst()
            ' Clearing after resizing removes values left over from the previously shown part in
            ' rows that are now beyond the new record count.
            ClearGridOPNO()
            While Not rsOPNos.EOF
                ' Column 0 holds the record key that gridOPNo_CellClick reads back to identify the
                ' operation. Column 1 shows the operation number as text.
                If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then
                    gridOPNo.Rows(RowIndx).Cells(0).Value = rsOPNos.Fields("AutoRecordNo").Value
                End If

                If Not IsDBNull(rsOPNos.Fields("opno").Value) Then
                    gridOPNo.Rows(RowIndx).Cells(1).Value = rsOPNos.Fields("opno").Value.ToString
                End If


                RowIndx = RowIndx + 1
                rsOPNos.MoveNext()
            End While

            ' The recordset and connection are closed here, so the next caller always opens them
            ' fresh.
            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then CN2.Close()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    
    ''' <summary>
    ''' Sets every cell to Nothing but keeps the row count. An empty grid returns at once.
    ''' </summary>
    Public Sub ClearGridOPNO()
        Dim i As Integer
        Dim j As Integer
        If gridOPNo.Rows.Count <= 0 Then Exit Sub
        For i = 0 To gridOPNo.RowCount - 1
            For j = 0 To gridOPNo.ColumnCount - 1
                gridOPNo.Rows(i).Cells(j).Value = Nothing
            Next
        Next
    End Sub

    Private Sub gridOPNo_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellClick
        Dim CellValue As DataGridViewCell
        ' A header click has a negative row index and has no record behind it.
        If e.RowIndex < 0 Then Exit Sub
        CellValue = gridOPNo.Rows(e.RowIndex).Cells(0)
        ' Padding rows have no key in column 0, so a click there disables the editing panels
        ' instead of selecting an operation.
        If CellValue.Value IsNot Nothing Then
            'some record is clicked
            SelectedOPNoRecord = CInt(Val(CellValue.Value.ToString))
            isNewCP = True
            ShowCMDButtons()
            lblMsgPanel1.Text = ""
            Panel21.Enabled = True
            Panel22.Enabled = True
            ' The caption for the chosen operation is set first, then the characteristics grid for
            ' it is filled.
            ShowOPNoRecord()
            FillGridCP()

        Else
            Panel21.Enabled = False
            Panel22.Enabled = False
            lblMsgPanel1.Text = "You clicked in an empty cell. Pl select an OP to proceed"
            Exit Sub
        End If

    End Sub
    Public Sub ShowSelectedPartRecord()
        Try
            Dim rsCustomers As Recordset
            If SelectedPartRecord = Nothing Then
                MsgBox("Pl select Part ID")
                Exit Sub
            End If

            ' Any open part recordset and connection are closed before ConnectCN1 and the new
            ' query.
            If CN1.State = 1 Then
                CN1.Close()
                If rsParts.State = 1 Then
                    rsParts.Close()
                End If
            End If
            ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' If no part row matches, the method returns before clearing, so the fields keep their
            ' previous contents.
            If rsParts.RecordCount = 0 Then
                Exit Sub
            End If
            ' Every text box in Panel1 is blanked first, so a column that is null or empty for
            ' this part shows blank instead of the previous part's value.
            For Each ctl As Control In Panel1.Controls 'Loops thru each control inside Panel1
                If TypeOf ctl Is TextBox Then       'Checks if the control is a textbox or not
                    Dim txt = DirectCast(ctl, TextBox)  'Cast the ctrl as textbox
                    txt.Text = String.Empty
                End If
            Next

            rsParts.MoveFirst()

            If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                If rsParts.Fields("PartID").Value <> "" Then
                    txtPartID.Text = rsParts.Fields("PartID").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("PlantLocation").Value) Then
                If rsParts.Fields("PlantLocation").Value <> "" Then
                    txtLocation.Text = rsParts.Fields("PlantLocation").Value
                End If
            End If

            ' The customer values are reset so that a missing customer or location cannot carry
            ' over from the last part.
            MyCustName = ""
            MyCustLocation = ""
            MyCustSCode = ""
            If Not IsDBNull(rsParts.Fields("Customer").Value) Then
                If rsParts.Fields("Customer").Value <> "" Then
                    MyCustName = Trim(rsParts.Fields("Customer").Value)
                End If
            End If
            If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then
                MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            End If
            rsCustomers = New Recordset

            If rsCustomers.State = 1 Then
                rsCustomers.Close()
            End If

            ConnectCN8()

            ' Single quotes are doubled so the name stays one SQL string literal. For example, A'B
            ' becomes A''B.
            QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
            rsCustomers.Open(QueryString, CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsCustomers.RecordCount <> 0 Then
                ' Customers are matched by name in the query and then by location with Find within
                ' that result. SCode stays empty when either step finds nothing.
                rsCustomers.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'")
                If Not rsCustomers.EOF Then
                    MyCustSCode = rsCustomers.Fields("SCode").Value
                Else
                    MyCustSCode = ""
                End If

            Else
                MyCustSCode = ""
            End If
            If rsCustomers.State = 1 Then rsCustomers.Close()
            ' The label shows name, location and code on three lines, with empty lines for any
            ' value not found.
            lbl8.Text = MyCustName & vbCrLf & MyCustLocation & vbCrLf & MyCustSCode
            If Not IsDBNull(rsParts.Fields("PartName").Value) Then
                If rsParts.Fields("PartName").Value <> "" Then
                    txtPartName.Text = rsParts.Fields("PartName").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
                If rsParts.Fields("PartNo").Value <> "" Then
                    txtPartNo.Text = rsParts.Fields("PartNo").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("Model").Value) Then
                If rsParts.Fields("Model").Value <> "" Then
                    txtModel.Text = rsParts.Fields("Model").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("ModelYear").Value) Then
                If rsParts.Fields("ModelYear").Value <> "" Then
                    txtModelYear.Text = rsParts.Fields("ModelYear").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("Platform").Value) Then
                If rsParts.Fields("Platform").Value <> "" Then
                    txtPlatform.Text = rsParts.Fields("Platform").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
                If rsParts.Fields("DrgNo").Value <> "" Then
                    txtDrgNo.Text = rsParts.Fields("DrgNo").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
                If rsParts.Fields("DrgRevNo").Value <> "" Then
                    txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
                End If
            End If
            ' The date pickers are only set when the column is non-null, otherwise they keep
            ' whatever date they already showed.
            If Not IsDBNull(rsParts.Fields("Keydate").Value) Then
                dtKeyDate.Value = CDate(rsParts.Fields("Keydate").Value)
            End If
            If Not IsDBNull(rsParts.Fields("Origindate").Value) Then
                dtOriginDate.Value = CDate(rsParts.Fields("Origindate").Value)
            End If

            If CN1.State = 1 Then
                CN1.Close()
            End If
            If rsParts.State = 1 Then
                rsParts.Close()
            End If
            ' The part recordset is closed before the grids are filled. Both grids use
            ' SelectedPartRecord for their queries.
            FillGridOPNO()

            FillGridRev()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)

        End Try
    End Sub

    Public Sub ShowOPNoRecord()
        Try
            ' The guard tests the part selection, while the query below uses SelectedOPNoRecord.
            If SelectedPartRecord = Nothing Then
                Exit Sub
            End If

            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then
                    CN2.Close()
                End If
            End If

            ConnectCN2()

            QueryString = "SELECT * FROM processsteps WHERE AutoRecordNo=" & SelectedOPNoRecord
            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' If the operation row is gone, the caption is left unchanged.
            If rsOPNos.RecordCount = 0 Then
                Exit Sub
            End If
            rsOPNos.MoveFirst()

            ' A null number or name leaves an empty string in the caption. For example, OPNo 10
            ' with a null name gives "... OP No.: 10 [&]".
            Dim MyOPNo As String = ""
            Dim MyOPName As String = ""

            If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then
                If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then
                    MyOPNo = rsOPNos.Fields("OPNo").Value
                End If
            End If
            If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then
                If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then
                    MyOPName = rsOPNos.Fields("OPName").Value
                End If
            End If

            lblPanel2.Text = "Define Product/ Process Characteristics for OP No.: " & MyOPNo & " [&" & MyOPName & "]"

            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then
                    CN2.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

End Class
