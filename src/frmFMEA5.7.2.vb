' Manages the Elements list and editor for the selected operation record, and prepares and lays
' out the failure-mode tab. FillgridElements loads the Elements rows of SelectedOPRecord1 into
' GridElements. A click on a grid row reads the record number from column 0, and
' ShowSelectedElementRecord then loads that row into the radio buttons and text boxes. Save and
' delete write through the shared rsElements recordset on CN2 and then refill the grid. The
' selection variables SelectedPartRecord, SelectedOPRecord1, SelectedElementRecord and
' isNewElement decide which action may run. Layout_TabPage3 places the failure-mode controls
' relative to one another, Defaults_Tabpage3 resets them, and ShowSelectedFMREcord1 fills them
' from one FModes row.
Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exits unless both a part and an operation are selected. Element type codes 1 to 5 are shown
    ''' as Man, Material, Machine, Method and Environment, and any other code is shown as a blank
    ''' cell.
    ''' </summary>
    Public Sub FillgridElements()
        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then Exit Sub
        Dim i As Integer
        Dim ElementType As Byte = 0, strElementType As String
        ' Any earlier connection is closed first so that ConnectCN2 starts a fresh one. rsElements
        ' is closed here only when CN2 was open.
        If CN2.State = 1 Then
            CN2.Close()
            If rsElements.State = 1 Then rsElements.Close()
        End If

        ConnectCN2()
        QueryString = "SELECT * FROM Elements where OPRecordID=" & SelectedOPRecord1
        ' A keyset cursor is used, and with it ADO reports a real RecordCount; the row sizing
        ' below depends on that count.
        rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        If rsElements.RecordCount = 0 Then
            ClearGridElements()

        Else
            ClearGridElements()
            i = 0
            ' The grid always has at least 20 rows, and it always has two spare rows after the
            ' data. For example, 5 records give 20 rows, 15 of them blank, and 25 records give 27
            ' rows. Blank rows matter because clicking one starts a new element.
            If rsElements.RecordCount < 20 Then
                GridElements.RowCount = 20
            Else
                GridElements.RowCount = rsElements.RecordCount + 2
            End If
            rsElements.MoveFirst()
            ' The check on i keeps the row index inside the grid even if the count and the rows
            ' read differ.
            Do While Not rsElements.EOF And i < GridElements.RowCount
                If IsDBNull(rsElements!AutoRecordNo.value) = False Then
                    GridElements.Rows(i).Cells(0).Value = rsElements!AutoRecordNo.value
                End If
                strElementType = ""
                ' The type is reset for each record so that a null ElementType shows blank instead
                ' of repeating the previous row's type.
                ElementType = 0
                If IsDBNull(rsElements!ElementType.value) = False Then
                    ElementType = rsElements!ElementType.value
                End If
                Select Case ElementType
                    Case 1
                        strElementType = "Man"
                    Case 2
                        strElementType = "Material"
                    Case 3
                        strElementType = "Machine"
                    Case 4
                        strElementType = "Method"
                    Case 5
                        strElementType = "Environment"
                    Case Else

                End Select
                GridElements.Rows(i).Cells(1).Value = strElementType
                If IsDBNull(rsElements!EleName.value) = False Then
                    GridElements.Rows(i).Cells(2).Value = rsElements!EleName.value
                End If
                If IsDBNull(rsElements!EleFunction.value) = False Then
                    GridElements.Rows(i).Cells(3).Value = rsElements!EleFunction.value
                End If
                i = i + 1
                rsElements.MoveNext()
            Loop
        End If

    End Sub
    ''' <summary>
    ''' Sets every cell to Nothing but keeps the row count. An empty column 0 is what the cell-click
    ''' handler treats as a free row.
    ''' </summary>
    Public Sub ClearGridElements()
        With GridElements
            If .Rows.Count > 0 Then
                Dim row, Ccol As Integer
                For row = 0 To .RowCount - 1
                    For Ccol = 0 To .ColumnCount - 1
                        .Rows(row).Cells(Ccol).Value = Nothing
                    Next Ccol
                Next row
            End If
        End With
    End Sub

    ''' <summary>
    ''' Column 0 holds AutoRecordNo. A filled cell selects that element for editing. An empty cell
    ''' runs the New Element handler, so clicking a blank row starts a new record.
    ''' </summary>
    Private Sub GridElements_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridElements.CellClick
        If e.RowIndex >= 0 Then
            With GridElements.Rows(e.RowIndex).Cells(0)

                If Not (.Value Is Nothing) Then
                    ' Val converts the text, so a cell holding 17 gives SelectedElementRecord =
                    ' 17.
                    SelectedElementRecord = CInt(Val(.Value.ToString))
                    isNewElement = False
                    ShowCMDButtons()
                    lblmessage1.Text = ""
                    ShowSelectedElementRecord()
                Else
                    cmdNewElement.PerformClick()
                End If

            End With
        End If
    End Sub
    ''' <summary>
    ''' Loads one element by AutoRecordNo into the editor. A type of 0, or a type outside 1 to 5,
    ''' leaves the radio buttons as they were. Both text boxes are emptied first so that null fields
    ''' show blank and not the previous element's text.
    ''' </summary>
    Public Sub ShowSelectedElementRecord()
        Dim ElementType As Byte
        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Or SelectedElementRecord = 0 Then Exit Sub
        If rsElements.State = 1 Then rsElements.Close()
        ConnectCN2()
        QueryString = "SELECT * FROM Elements WHERE AutoRecordNo = " & SelectedElementRecord & ""
        rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' If the record no longer exists, the grid is cleared and the editor is left as it was. On
        ' this path rsElements and CN2 stay open.
        If rsElements.RecordCount = 0 Then
            ClearGridElements()

        Else
            If IsDBNull(rsElements!ElementType.value) = False Then
                ElementType = Val(rsElements!ElementType.value)
            End If
            If ElementType <> 0 Then
                Select Case ElementType
                    Case Is = 1
                        rbMan.Checked = True
                    Case Is = 2
                        rbMaterial.Checked = True
                    Case Is = 3
                        rbMachine.Checked = True
                    Case Is = 4
                        rbMethod.Checked = True
                    Case Is = 5
                        rbEnv.Checked = True
                End Select
            End If
            txtEleName.Text = ""
            txtEleFunction.Text = ""
            If IsDBNull(rsElements!EleName.value) = False Then
                txtEleName.Text = rsElements!EleName.value
            End If
            If IsDBNull(rsElements!EleFunction.value) = False Then
                txtEleFunction.Text = rsElements!EleFunction.value
            End If

            ' The recordset and connection are closed only on the path where the record was found.
            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the editor into new mode. Setting SelectedElementRecord to 0 makes delete refuse until
    ''' a saved row is selected. Man is the default type.
    ''' </summary>
    Private Sub cmdNewElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewElement.Click
        If SelectedOPRecord1 = 0 Then Exit Sub
        SelectedElementRecord = 0
        isNewElement = True
        ShowCMDButtons()
        txtEleName.Text = ""
        txtEleFunction.Text = ""
        rbMan.Checked = True
    End Sub

    Private Sub cmdSaveElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveElement.Click
        Try
            Dim Cn As Boolean
            Dim ElementType As Byte

            ' Saving needs a part and an operation. The element selection is checked only in edit
            ' mode, below.
            If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then MsgBox("Pl select Part ID and OPNo to save element.") : Exit Sub
            If CN2.State = 1 Then CN2.Close()
            If rsElements.State = 1 Then rsElements.Close()
            ConnectCN2()

            ' Opens every element of the operation, not just one row, so the same recordset serves
            ' editing (Find) and appending (AddNew).
            QueryString = "SELECT * FROM Elements where OPRecordID=" & SelectedOPRecord1
            rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' In edit mode, Find moves to the selected AutoRecordNo. If the record is not found
            ' the cursor is at EOF, and the sub exits without saving.
            If isNewElement = False Then
                If rsElements.RecordCount > 0 Then
                    rsElements.MoveFirst()
                    rsElements.Find("AutoRecordNo=" & SelectedElementRecord)
                    If rsElements.EOF Then Exit Sub
                End If
            ElseIf isNewElement = True Then
                rsElements.AddNew()
            End If
            ' Select Case on True runs the first Case whose radio button is checked. For example,
            ' with rbMachine checked, ElementType becomes 3. If no button is checked, ElementType
            ' stays 0.
            Cn = True
            Select Case Cn
                Case rbMan.Checked
                    ElementType = 1
                Case rbMaterial.Checked
                    ElementType = 2
                Case rbMachine.Checked
                    ElementType = 3
                Case rbMethod.Checked
                    ElementType = 4
                Case rbEnv.Checked
                    ElementType = 5
            End Select
            rsElements!ElementType.value = ElementType
            rsElements!EleName.value = Trim(txtEleName.Text)
            rsElements!EleFunction.value = Trim(txtEleFunction.Text)
            ' OPRecordID is written on both paths, which links new rows to the current operation.
            rsElements!OPRecordID.value = SelectedOPRecord1
            rsElements.UpdateBatch(AffectEnum.adAffectAll)
            ' The grid is enabled only while the operation has at least one element.
            If rsElements.RecordCount = 0 Then
                GridElements.Enabled = False
            Else
                GridElements.Enabled = True
            End If
            ' For a new row, the cursor moves to the last record and its AutoRecordNo becomes the
            ' selection. This relies on the appended row being last in the keyset, so later edits
            ' and deletes target it.
            If isNewElement = True Then
                lblmessage1.Text = "A new record  saved successfully"
                rsElements.MoveLast()
                SelectedElementRecord = rsElements!AutoRecordNo.value
            Else
                lblmessage1.Text = "A  record edited and saved successfully"
            End If
            isNewElement = False
            ShowCMDButtons()
            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
            ' The grid is refilled after the recordset is closed, because FillgridElements reopens
            ' both the connection and the recordset.
            FillgridElements()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")

        End Try
    End Sub

    Private Sub cmdDeleteElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteElement.Click
        Try
            ' Delete needs a saved record: new mode, or a SelectedElementRecord of 0, shows the
            ' prompt and stops.
            If SelectedPartRecord = 0 Or isNewElement = True Or SelectedElementRecord = 0 Then _
                                  MsgBox("Please select a record to delete from Grid") : Exit Sub

            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If

            ConnectCN2()
            QueryString = "SELECT * FROM Elements where AutoRecordNo=" & SelectedElementRecord & ""
            rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' If the row has already gone, the sub exits without a message. Otherwise the user
            ' must confirm before anything is deleted.
            If rsElements.EOF Then Exit Sub
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            rsElements.MoveFirst()
            rsElements.Delete(AffectEnum.adAffectCurrent)
            ' Clicking New resets the editor and sets SelectedElementRecord to 0, so a second
            ' click on Delete is refused.
            cmdNewElement.PerformClick()


            ClearGridElements()

            ' FillgridElements reopens rsElements for the grid, so the close that follows closes
            ' that grid recordset and CN2.
            FillgridElements()

            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Each control is placed relative to the one before it. The two lists take 70% of Panel11's
    ''' height; lstOP2 takes 14% of Panel11's width and lstFM1 takes 20% of the tab-page width.
    ''' Panel31 fills the rest of tab page 3. For example, a 1000-pixel page with lstFM1 ending at
    ''' 400 gives Panel31 a width of 595.
    ''' </summary>
    Public Sub Layout_TabPage3()
        lstOP2.Top = 2
        lstOP2.Height = Panel11.Height * 0.7
        lstOP2.Left = 5
        lstOP2.Width = Panel11.Width * 0.14


        lstFM1.Top = lstOP2.Top
        lstFM1.Left = lstOP2.Left + lstOP2.Width + 5
        lstFM1.Height = lstOP2.Height
        lstFM1.Width = TC1.TabPages(4).Width * 0.2

        lblMessage2.Top = lstFM1.Top + lstFM1.Height + 5
        lblMessage2.Left = lstOP2.Left
        lblMessage2.Width = lstOP2.Width + lstFM1.Width + 5


        Panel31.Top = lstFM1.Top
        Panel31.Height = TC1.TabPages(3).Height - 10
        Panel31.Left = lstFM1.Left + lstFM1.Width + 5
        Panel31.Width = TC1.TabPages(3).Width - (lstFM1.Left + lstFM1.Width) - 5

        lblPanel31_1.Top = 0
        lblPanel31_1.Left = 0
        lblPanel31_1.Width = Panel31.Width

        ' lblSCMark sits just to the right of cmbSCMark and shows the selected mark symbol.
        lblSCMark.Top = cmbSCMark.Top
        lblSCMark.Left = cmbSCMark.Left + cmbSCMark.Width + 2
        lblPanel31_2.Top = cmbSCMark.Top + cmbSCMark.Height + 20
        lblPanel31_2.Left = 0
        lblPanel31_2.Width = Panel31.Width

        lblMaxSeverity.Top = lblSev_3.Top + lblSev_3.Height + 15
        lblMaxSeverity.Left = lblSev_3.Left

        txtMaxSeverity.Top = lblMaxSeverity.Top - 5
        txtMaxSeverity.Left = lblMaxSeverity.Left + lblMaxSeverity.Width + 10
        ' The two severity rating labels are stacked, each 15% of Panel31's height and nearly its
        ' full width.
        lblSevRating1.Top = lblMaxSeverity.Top + lblMaxSeverity.Height + 20
        lblSevRating1.Height = Panel31.Height * 0.15
        lblSevRating1.Left = 2
        lblSevRating1.Width = Panel31.Width - 4
        lblSevRating2.Top = lblSevRating1.Top + lblSevRating1.Height + 2
        lblSevRating2.Height = lblSevRating1.Height
        lblSevRating2.Left = 2
        lblSevRating2.Width = lblSevRating1.Width

        lblNEFM.Top = lblSevRating2.Top + lblSevRating2.Height + 5
        lblNEFM.Left = 5
        ' The buttons form one row, left to right: New, Save, Duplicate, Delete, Definitions.
        ' cmdCloseRTB takes the same position as cmdDeleteFM.
        cmdNewFM.Top = lblNEFM.Top + lblNEFM.Height + 5
        cmdNewFM.Left = 2

        cmdSaveFM.Top = cmdNewFM.Top
        cmdSaveFM.Left = cmdNewFM.Left + cmdNewFM.Width + 2

        cmdDuplicateFM.Top = cmdSaveFM.Top
        cmdDuplicateFM.Left = cmdSaveFM.Left + cmdSaveFM.Width + 2

        cmdDeleteFM.Top = cmdNewFM.Top
        cmdDeleteFM.Left = cmdDuplicateFM.Left + cmdDuplicateFM.Width + 2


        cmdDefinitions.Top = cmdDeleteFM.Top
        cmdDefinitions.Left = cmdDeleteFM.Left + cmdDeleteFM.Width + 2

        cmdCloseRTB.Top = cmdDeleteFM.Top
        cmdCloseRTB.Left = cmdDeleteFM.Left


    End Sub
    ''' <summary>
    ''' Drop-down list style stops users typing values that are not in the list. Each combo selects
    ''' its first item only if it has items. The optimisation fields start disabled, and isnewFMode
    ''' starts as True.
    ''' </summary>
    Public Sub Defaults_Tabpage3()
        cmbSeverity1.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSeverity2.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSeverity3.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSeverity1.Items.Count > 0 Then cmbSeverity1.SelectedIndex = 0
        If cmbSeverity2.Items.Count > 0 Then cmbSeverity2.SelectedIndex = 0
        If cmbSeverity3.Items.Count > 0 Then cmbSeverity3.SelectedIndex = 0
        If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0
        If cmbStatus.Items.Count > 0 Then cmbStatus.SelectedIndex = 0
        wb1.Visible = False
        cmdCloseRTB.Visible = False
        lblSCMark.Text = ""
        txtOpti_Actions.Enabled = False
        dtOpti_Comp.Enabled = False
        cmbNewSRating.Enabled = False
        cmbNewORating.Enabled = False
        cmbNewDRating.Enabled = False
        txtNewAP.Enabled = False
        txtOptiRemarks.Enabled = False
        isnewFMode = True
        lblMessage2.Text = ""
        cmbNewDRating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbORating.SelectedIndex = 0
        lblSevRating1.BorderStyle = BorderStyle.None
        lblSevRating2.BorderStyle = BorderStyle.None

    End Sub
    ''' <summary>
    ''' Resets every combo in Panel31 to its first item and blanks every text box, then loads one
    ''' FModes row by AutoRecordNo. If no row is found, the controls stay reset and rsFModes1 and
    ''' CN5 stay open.
    ''' </summary>
    Public Sub ShowSelectedFMREcord1()
        If SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Then Exit Sub
        For Each ctl As Control In Panel31.Controls
            If TypeOf ctl Is ComboBox Then
                Dim cmb As ComboBox = ctl
                cmb.SelectedIndex = 0
            End If
        Next
        For Each ctl As Control In Panel31.Controls
            If TypeOf ctl Is TextBox Then
                Dim txt As TextBox = ctl
                txt.Text = String.Empty
            End If
        Next
        If CN5.State = 1 Then CN5.Close()
        If rsFModes1.State = 1 Then rsFModes1.Close()


        ConnectCN5()
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
        rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        If rsFModes1.RecordCount = 0 Then
            Exit Sub
        Else
            rsFModes1.MoveFirst()
            For Each ctl As Control In Panel31.Controls
                If TypeOf ctl Is TextBox Then
                    Dim txt As TextBox = ctl
                    txt.Text = String.Empty
                End If
            Next
            If cmbSeverity1.Items.Count > 0 Then cmbSeverity1.SelectedIndex = 0
            If cmbSeverity2.Items.Count > 0 Then cmbSeverity2.SelectedIndex = 0
            If cmbSeverity3.Items.Count > 0 Then cmbSeverity3.SelectedIndex = 0
            ' A null or empty text field leaves its box blank.
            If IsDBNull(rsFModes1!FM.value) = False AndAlso rsFModes1!FM.value <> "" Then txtFM.Text = rsFModes1!FM.value
            If IsDBNull(rsFModes1!FEPlant.value) = False AndAlso rsFModes1!FEPlant.value <> "" Then txtFE_Plant.Text = rsFModes1!FEPlant.value
            If IsDBNull(rsFModes1!FECustomer.value) = False AndAlso rsFModes1!FECustomer.value <> "" Then txtFE_Customer.Text = rsFModes1!FECustomer.value
            If IsDBNull(rsFModes1!FEEndUser.value) = False AndAlso rsFModes1!FEEndUser.value <> "" Then txtFE_EU.Text = rsFModes1!FEEndUser.value


            ' S1 to S3 are used directly as combo-box indexes, not as searched rating values.
            If IsDBNull(rsFModes1!S1.value) = False Then cmbSeverity1.SelectedIndex = rsFModes1!S1.value
            If IsDBNull(rsFModes1!S2.value) = False Then cmbSeverity2.SelectedIndex = rsFModes1!S2.value
            If IsDBNull(rsFModes1!S3.value) = False Then cmbSeverity3.SelectedIndex = rsFModes1!S3.value

            Dim SCSymbolType As Byte = 0
            Dim SCSymbolValue As String = ""
            ' Symbol type 1 shows the stored value as text. Type 2 treats the value as a Unicode
            ' code point, so "65" shows "A". A value that does not parse, or any other type,
            ' clears the label.
            If IsDBNull(rsFModes1!SCSymbolType.value) = False AndAlso rsFModes1!SCSymbolType.value <> "" Then
                SCSymbolType = rsFModes1!SCSymbolType.value
                If IsDBNull(rsFModes1!SCSymbolValue.value) = False Then SCSymbolValue = rsFModes1!SCSymbolValue.value.ToString
                Select Case SCSymbolType
                    Case 1
                        lblSCMark.Text = SCSymbolValue
                    Case 2
                        Dim SymbolValAsInteger As Integer
                        If Integer.TryParse(SCSymbolValue, SymbolValAsInteger) Then
                            lblSCMark.Text = ChrW(SymbolValAsInteger).ToString()
                        Else
                            lblSCMark.Text = ""
                        End If
                    Case Else
                        lblSCMark.Text = ""
                End Select
            Else
                lblSCMark.Text = ""
            End If

            ' The recordset and connection are closed before CalMaxSeverity runs. CalMaxSeverity
            ' is reached only when the record was found.
            If rsFModes1.State = 1 Then rsFModes1.Close()
            If CN5.State = 1 Then CN5.Close()
            CalMaxSeverity()
        End If

    End Sub


End Class
