Imports ADODB
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the part chosen by SelectedPartRecord into the Panel1 text boxes and date pickers. It
    ''' then looks up the customer's SCode in a second query and refreshes both grids for the part.
    ''' Any error is shown in a message box rather than thrown to the caller.
    ''' </summary>
    Public Sub ShowSelectedPartRecord()
        Dim rs As Recordset
        Try
            ' Zero means no part has been chosen, so the user is prompted and nothing is queried.
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select Part ID")
                Exit Sub
            End If

            ' Both statements after Then belong to the one single-line If. So rsParts is closed
            ' here only when CN1 was open.
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close() : If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close()
            Call ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' With no matching row the method returns before Panel1 is cleared, so the previous
            ' part's values stay on screen.
            If rsParts.RecordCount = 0 Then
                If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close()
                If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
                Exit Sub
            End If
            ' Only text boxes are blanked. The two date pickers are set below only when their
            ' column is not null, so a null date leaves the previous part's date showing.
            For Each ctrl As Windows.Forms.Control In Panel1.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim txt As TextBox = CType(ctrl, TextBox)
                    txt.Text = String.Empty
                End If
            Next

            rsParts.MoveFirst()
            ' AndAlso keeps the empty-string comparison from running on a DBNull value. An empty
            ' column leaves the text box blank because of the clearing loop above.
            If Not IsDBNull(rsParts.Fields("PartID").Value) AndAlso rsParts.Fields("PartID").Value <> "" Then txtPartID.Text = rsParts.Fields("PartID").Value
            If Not IsDBNull(rsParts.Fields("PlantLocation").Value) AndAlso rsParts.Fields("PlantLocation").Value <> "" Then txtLocation.Text = rsParts.Fields("PlantLocation").Value

            ' The customer globals are reset first, so a part with no customer yields empty name,
            ' location and SCode instead of values left over from the last part.
            MyCustName = ""
            MyCustLocation = ""
            MyCustSCode = ""

            If Not IsDBNull(rsParts.Fields("Customer").Value) AndAlso rsParts.Fields("Customer").Value <> "" Then
                MyCustName = Trim(rsParts.Fields("Customer").Value)
            End If

            If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then
                MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            End If

            rs = New Recordset
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            Call ConnectCN8()
            ' Apostrophes in the name are doubled so the name stays one SQL string literal. For
            ' example, a name with one apostrophe is sent with two in its place.
            QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"

            rs.Open(QueryString, CN8, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs.RecordCount = 0 Then
                MyCustSCode = ""
            Else
                ' One customer name can have several rows, one per location. Find scans forward
                ' from the current row for the part's customer plant location. EOF after the scan
                ' means no row matched, and the SCode is then left empty.
                rs.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'", 0, SearchDirectionEnum.adSearchForward)
                If Not rs.EOF Then
                    MyCustSCode = rs.Fields("SCode").Value
                Else
                    MyCustSCode = ""
                End If
            End If
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

            ' The label shows name, location and SCode on three lines. Blank values still take
            ' their line.
            lbl8.Text = MyCustName & vbCrLf & MyCustLocation & vbCrLf & MyCustSCode


            If Not IsDBNull(rsParts.Fields("PartName").Value) AndAlso rsParts.Fields("PartName").Value <> "" Then txtPartName.Text = rsParts.Fields("PartName").Value
            If Not IsDBNull(rsParts.Fields("PartNo").Value) AndAlso rsParts.Fields("PartNo").Value <> "" Then txtPartNo.Text = rsParts.Fields("PartNo").Value
            If Not IsDBNull(rsParts.Fields("Model").Value) AndAlso rsParts.Fields("Model").Value <> "" Then txtModel.Text = rsParts.Fields("Model").Value
            If Not IsDBNull(rsParts.Fields("ModelYear").Value) AndAlso rsParts.Fields("ModelYear").Value <> "" Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
            If Not IsDBNull(rsParts.Fields("Platform").Value) AndAlso rsParts.Fields("Platform").Value <> "" Then txtPlatform.Text = rsParts.Fields("Platform").Value
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) AndAlso rsParts.Fields("DrgNo").Value <> "" Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) AndAlso rsParts.Fields("DrgRevNo").Value <> "" Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
            If Not IsDBNull(rsParts.Fields("Keydate").Value) Then dtKeyDate.Value = rsParts.Fields("Keydate").Value
            If Not IsDBNull(rsParts.Fields("Origindate").Value) Then dtOriginDate.Value = rsParts.Fields("Origindate").Value
            ' Both objects are closed before the grid fill methods run, so the connection is not
            ' held while they work.
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
            If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close()

            ' Refreshes the process step grid and then the revision grid for the part just loaded.
            FillGridOPNO()
            FillGridRev()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the Panel2 heading from the step number and name of the process step chosen by
    ''' SelectedOPNoRecord.
    ''' </summary>
    Public Sub ShowOPNoRecord()
        Dim OPNo As String = ""
        Dim OPName As String = ""
        Try


            ' This guard tests the part selection, not SelectedOPNoRecord. A zero step number
            ' still runs the query and, finding no row, leaves the heading as it was.
            If SelectedPartRecord = 0 Then Exit Sub
            ' As written, CN2 is closed here only when rsOPNos was open, because both statements
            ' belong to the one single-line If.
            If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then rsOPNos.Close() : If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()
            Call ConnectCN2()
            QueryString = "SELECT * FROM processsteps WHERE AutoRecordNo=" & SelectedOPNoRecord
            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsOPNos.RecordCount = 0 Then Exit Sub
            rsOPNos.MoveFirst()
            ' A null column leaves the local string empty, so the heading still builds with a
            ' blank number or name.
            If Not IsDBNull(rsOPNos.Fields("OPNo").Value) AndAlso Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then OPNo = rsOPNos.Fields("OPNo").Value
            If Not IsDBNull(rsOPNos.Fields("OPName").Value) AndAlso Not IsDBNull(rsOPNos.Fields("OPName").Value) Then OPName = rsOPNos.Fields("OPName").Value
            lblPanel2.Text = "Define Product/ Process Characteristics for OP No.: " & OPNo & " [&" & OPName & "]"
            If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then rsOPNos.Close() : If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the revision chosen by SelecetdCPRevRecord into Panel3. This covers the check boxes,
    ''' CP number and dates, reason, notes, contact, approval dates and format details.
    ''' </summary>
    Public Sub ShowCPRevRecord()

        Dim ReasonNo As Byte
        Try
            ' Nothing is loaded unless both a part and a revision have been chosen.
            If SelectedPartRecord = 0 Or SelecetdCPRevRecord = 0 Then Exit Sub
            If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close() : If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            Call ConnectCN3()
            QueryString = "SELECT * FROM cpRev WHERE AutoRecordNo = " & SelecetdCPRevRecord
            rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


            ' EOF right after Open means the key matched no row. The user is told, and the method
            ' returns with the earlier values still shown.
            If rsCPRev.EOF Then MsgBox("No record found", MsgBoxStyle.Exclamation) : Exit Sub
            rsCPRev.MoveFirst()
            ' Only Panel3 text boxes are blanked. Check boxes, date pickers and the reason combo
            ' box are each set from the row below.
            For Each ctrl As Windows.Forms.Control In Panel3.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim txt As TextBox = CType(ctrl, TextBox)
                    txt.Text = String.Empty
                End If
            Next

            ' A stored 1 checks the box. Any other value clears it.
            If rsCPRev.Fields("CB1").Value = 1 Then CB1.Checked = True Else CB1.Checked = False
            If rsCPRev.Fields("CB2").Value = 1 Then CB2.Checked = True Else CB2.Checked = False
            If rsCPRev.Fields("CB3").Value = 1 Then CB3.Checked = True Else CB3.Checked = False
            If rsCPRev.Fields("CB4").Value = 1 Then CB4.Checked = True Else CB4.Checked = False

            If Not IsDBNull(rsCPRev.Fields("CPNo").Value) Then txtCPNo.Text = rsCPRev.Fields("CPNo").Value
            ' .Date drops the time part, so the picker holds midnight of the stored day.
            If Not IsDBNull(rsCPRev.Fields("CPOrigDate").Value) Then dtOrigDate.Value = rsCPRev.Fields("CPOrigDate").Value.Date
            If Not IsDBNull(rsCPRev.Fields("RevNo").Value) Then txtCPRevNo.Text = rsCPRev.Fields("RevNo").Value
            If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then DtRevDate.Value = rsCPRev.Fields("EffDate").Value.Date
            If Not IsDBNull(rsCPRev.Fields("Note").Value) Then txtNote.Text = rsCPRev.Fields("note").Value
            ReasonNo = 0
            If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                ' Reasons are stored from 1 but combo indexes start at 0. For example, a stored 3
                ' selects index 2. A stored 0 gives index -1, which leaves nothing selected.
                ReasonNo = rsCPRev.Fields("Reason").Value
                cmbReasons.SelectedIndex = ReasonNo - 1
                ' The ECNo column is read only for reason 8. For any other reason it is not copied
                ' to txtECNo.
                If ReasonNo = 8 Then
                    If Not IsDBNull(rsCPRev.Fields("ECNo").Value) Then txtECNo.Text = rsCPRev.Fields("ECNo").Value
                End If
            End If
            If Not IsDBNull(rsCPRev.Fields("Details").Value) Then txtDetails.Text = rsCPRev.Fields("Details").Value

            If Not IsDBNull(rsCPRev.Fields("KeyContactName").Value) Then txtKeyName.Text = rsCPRev.Fields("KeyContactName").Value
            If Not IsDBNull(rsCPRev.Fields("KeyContactPhone").Value) Then txtKeyPhone.Text = rsCPRev.Fields("KeyContactPhone").Value
            ' The approval dates go into text boxes, not date pickers, so whatever the column
            ' holds is shown as text.
            If Not IsDBNull(rsCPRev.Fields("SuppPlantAppDate").Value) Then txtSuppAppDate.Text = rsCPRev.Fields("SuppPlantAppDate").Value
            If Not IsDBNull(rsCPRev.Fields("CustEnggAppDate").Value) Then txtCustEnggAppDate.Text = rsCPRev.Fields("CustEnggAppDate").Value
            If Not IsDBNull(rsCPRev.Fields("CustQualApvlDate").Value) Then txtCustQAAppDate.Text = rsCPRev.Fields("CustQualApvlDate").Value
            If Not IsDBNull(rsCPRev.Fields("OtherAppDate").Value) Then txtOtherAppDate.Text = rsCPRev.Fields("OtherAppDate").Value

            If Not IsDBNull(rsCPRev.Fields("FormatNo").Value) Then txtFormatNo.Text = rsCPRev.Fields("FormatNo").Value
            If Not IsDBNull(rsCPRev.Fields("FormatRevNo").Value) Then txtFormatRevNo.Text = rsCPRev.Fields("FormatRevNo").Value
            If Not IsDBNull(rsCPRev.Fields("FormatEffDate").Value) Then txtFormatEffDate.Text = rsCPRev.Fields("FormatEffDate").Value


            ' CN3 is closed here only when rsCPRev was open, because the second If belongs to the
            ' first one's Then.
            If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close() : If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sets both mode labels and which delete and duplicate buttons are enabled from isNewCP and
    ''' isNewRev. Call it whenever either flag changes. A record not yet saved has nothing to delete
    ''' or duplicate.
    ''' </summary>
    Public Sub ShowCMDButtons()

        If isNewCP Then
            lblNECP.Text = "New Record (CP)"
            cmdDeleteCP.Enabled = False
            cmdDuplicateCP.Enabled = False
        Else
            lblNECP.Text = "Edit Record (CP)"
            cmdDeleteCP.Enabled = True
            cmdDuplicateCP.Enabled = True
        End If

        ' The revision state is separate from the CP state, so a saved plan can show a new,
        ' unsaved revision.
        If isNewRev Then
            lblNERev.Text = "New Revision Record "
            cmdRevDelete.Enabled = False
        Else
            lblNERev.Text = "Edit Record"
            cmdRevDelete.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Shows the parts grid and swaps which of the two buttons is enabled, so only the opposite
    ''' action can be clicked.
    ''' </summary>
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click

        cmdShow.Enabled = False
        cmdHide.Enabled = True
        gridParts.Visible = True

    End Sub
    ''' <summary>
    ''' Hides the parts grid and re-enables Show, the mirror of cmdShow_Click.
    ''' </summary>
    Private Sub cmdHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHide.Click

        cmdShow.Enabled = True
        cmdHide.Enabled = False
        gridParts.Visible = False

    End Sub
    ''' <summary>
    ''' Closes the form. Closing runs the form's normal closing events.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

End Class
