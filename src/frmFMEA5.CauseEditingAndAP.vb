Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Applies left and centred alignment, text wrapping and thin continuous automatic-colour
    ''' borders to the whole range in one call, so every report cell handed to it gets the same
    ''' look.
    ''' </summary>
    Public Sub FormatSelectedRange(selectedRange As Excel.Range)
        With selectedRange
            ' Set alignment properties
            .HorizontalAlignment = Excel.Constants.xlLeft
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True

            ' Set borders (optional)
            .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            .Borders.ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
            .Borders.TintAndShade = 0
            .Borders.Weight = Excel.XlBorderWeight.xlThin

            .WrapText = True
        End With
    End Sub

    ''' <summary>
    ''' With ForceQuit the workbook is closed without saving and Excel quits; otherwise Excel is
    ''' made visible and handed to the user, so the session and any unsaved work stay open. In both
    ''' cases the fields are cleared through ReleaseObject.
    ''' </summary>
    Public Sub CloseExcelObjects(Optional ForceQuit As Boolean = False)

        Try
            ' Release Worksheets
            Me.ReleaseObject(ExcelWS2)
            ' Worksheets are released before the workbook and the workbook before the application,
            ' so no child reference is left pointing into a released parent.
            Me.ReleaseObject(ExcelWS1)

            ' Close and release Workbook
            If Not ExcelWorkbook Is Nothing Then
                ' Close(False, ...) discards unsaved changes; without ForceQuit the workbook is
                ' left open for the user.
                If ForceQuit Then
                    ' If ForceQuit is true, do not save changes
                    ExcelWorkbook.Close(False, Type.Missing, Type.Missing)
                End If
                Me.ReleaseObject(ExcelWorkbook)
            End If

            ' Quit and release Excel application
            If Not ExcelApp Is Nothing Then
                If ForceQuit Then
                    ' Force quit without user prompt
                    ExcelApp.Quit()
                Else
                    ' If not forced, prompt user to save changes if necessary
                    ExcelApp.Visible = True
                    ' UserControl = True lets the Excel process keep running under the user after
                    ' this code drops its references.
                    ExcelApp.UserControl = True
                End If
                ' Runs in both branches, so ExcelApp is Nothing afterward whether Excel quit or
                ' was left open.
                Me.ReleaseObject(ExcelApp)
            End If

        Catch ex As Exception
            ' Handle any exceptions during cleanup
            MessageBox.Show("Error cleaning up Excel: " & ex.Message)
        Finally
            ' Force garbage collection
            GC.Collect()
            ' The first collection queues finalizers for unreachable wrappers; the second pass
            ' collects what those finalizers freed, letting the Excel process see every reference
            ' dropped.
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's field itself become Nothing, so a later call sees it as already
    ''' released.
    ''' </summary>
    Private Sub ReleaseObject(ByRef obj As Object)
        ' Release the COM object to reduce reference count
        Try
            If Not obj Is Nothing Then
                ' ReleaseComObject lowers the wrapper's reference count by one.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            ' The reference is cleared even when the release throws, so the object is never
            ' released twice.
            obj = Nothing
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Priority is chosen by nested ranges: severity first, then occurrence, then detection. For
    ''' example, severity 5, occurrence 6 and detection 3 fall into Case 4 To 6, then Case 6 To 7,
    ''' then Case 2 To 10, giving "M". A rating above 10 matches no case, so AP keeps whatever it
    ''' held from the previous call.
    ''' </summary>
    Sub CalculateAP()
        Select Case MaxSeverity
            Case 1
                AP = "L"
            ' For severity 2 or 3, only occurrence 8 to 10 combined with detection 5 to 10 reaches
            ' "M"; every other combination is "L".
            Case 2 To 3

                Select Case Occurrence
                    Case 1 To 7
                        AP = "L"

                    Case 8 To 10

                        Select Case Detection
                            Case 1 To 4
                                AP = "L"
                            Case 5 To 10
                                AP = "M"
                        End Select
                End Select

            ' For severity 4 to 6, "H" needs occurrence 8 to 10 together with detection 5 to 10.
            Case 4 To 6

                Select Case Occurrence
                    Case 1 To 3
                        AP = "L"

                    Case 4 To 5

                        Select Case Detection
                            Case 1 To 6
                                AP = "L"
                            Case 7 To 10
                                AP = "M"
                        End Select

                    Case 6 To 7

                        Select Case Detection
                            Case 1
                                AP = "L"
                            Case 2 To 10
                                AP = "M"
                        End Select

                    Case 8 To 10

                        Select Case Detection
                            Case 1 To 4
                                AP = "M"
                            Case 5 To 10
                                AP = "H"
                        End Select

                End Select

            ' For severity 7 or 8, occurrence 8 to 10 is always "H" whatever the detection;
            ' occurrence 1 is always "L".
            Case 7 To 8

                Select Case Occurrence
                    Case 1
                        AP = "L"
                    Case 2 To 3

                        Select Case Detection
                            Case 1 To 4
                                AP = "L"
                            Case 5 To 10
                                AP = "M"
                        End Select

                    Case 4 To 5

                        Select Case Detection
                            Case 1 To 6
                                AP = "M"
                            Case 7 To 10
                                AP = "H"
                        End Select

                    Case 6 To 7

                        Select Case Detection
                            Case 1
                                AP = "M"
                            Case 2 To 10
                                AP = "H"
                        End Select

                    Case 8 To 10
                        AP = "H"
                End Select

            ' For severity 9 or 10, occurrence 2 or 3 splits three ways by detection: 1 to 4 gives
            ' "L", 5 to 6 gives "M", and 7 to 10 gives "H".
            Case 9 To 10

                Select Case Occurrence
                    Case 1
                        AP = "L"
                    Case 2 To 3

                        Select Case Detection
                            Case 1 To 4
                                AP = "L"
                            Case 5 To 6
                                AP = "M"
                            Case 7 To 10
                                AP = "H"
                        End Select

                    Case 4 To 5

                        Select Case Detection
                            Case 1
                                AP = "M"
                            Case 2 To 10
                                AP = "H"
                        End Select

                    Case 6 To 10
                        AP = "H"
                End Select

        End Select

        ' Runs after the table, so a zero in any rating replaces whatever letter was chosen; for
        ' example, severity 9 with occurrence 0 gives "?".
        If MaxSeverity = 0 OrElse Occurrence = 0 OrElse Detection = 0 Then
            AP = "?"
        End If

    End Sub

    ''' <summary>
    ''' Saves the failure mode currently shown in the form as a new FModes row under
    ''' SelectedOPRecord2. The copy is taken from the on-screen text boxes and combo boxes, not from
    ''' the stored row.
    ''' </summary>
    Private Sub cmdDuplicateFM_Click(sender As Object, e As EventArgs) Handles cmdDuplicateFM.Click
        Try

            ' The recordset is closed before it is reopened, and CN5 is closed only when the
            ' recordset was open; ConnectCN5 then supplies the connection used for Open.
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If
            ConnectCN5()

            ' The query limits the keyset to the selected operation's modes, and AddNew appends to
            ' that set.
            QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            rsFModes1.AddNew()
            rsFModes1.Fields("OPRecordID").Value = SelectedOPRecord2
            rsFModes1.Fields("FM").Value = Trim(txtFM.Text)
            rsFModes1.Fields("FEPlant").Value = txtFE_Plant.Text
            rsFModes1.Fields("FECustomer").Value = txtFE_Customer.Text
            rsFModes1.Fields("FEEndUser").Value = txtFE_EU.Text
            ' Index 0 is the unrated entry, so S1, S2 and S3 are written only for a real rating
            ' and otherwise keep the table's default.
            If Not cmbSeverity1.SelectedIndex = 0 Then rsFModes1.Fields("S1").Value = cmbSeverity1.SelectedIndex
            If Not cmbSeverity2.SelectedIndex = 0 Then rsFModes1.Fields("S2").Value = cmbSeverity2.SelectedIndex
            If Not cmbSeverity3.SelectedIndex = 0 Then rsFModes1.Fields("S3").Value = cmbSeverity3.SelectedIndex

            ' UpdateBatch with adAffectAll writes the pending new row to the database.
            rsFModes1.UpdateBatch(AffectEnum.adAffectAll)
            lblMessage2.Text = "One FM :(" & Trim(txtFM.Text) & ") for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " duplicated and saved successfully."
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If
            ' Leaves new-mode state, restores the buttons, enables the cause panel and reloads the
            ' failure-mode list so the copy appears.
            isnewFMode = False
            ShowCMDButtons()
            Panel41.Enabled = True
            PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try
    End Sub

    Private Sub txtPartID_TextChanged(sender As Object, e As EventArgs) Handles txtPartID.TextChanged


    End Sub

    ''' <summary>
    ''' Shows the chosen special-characteristic mark in lblSCMark. SymbolType 0 shows SymbolValue as
    ''' literal text, and SymbolType 1 treats it as a numeric character code; for example, "65"
    ''' would display "A".
    ''' </summary>
    Private Sub cmbSCMark_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSCMark.SelectedIndexChanged


        ' The font is reset on every change so that Unicode symbols produced by ChrW can be drawn.
        Me.lblSCMark.Font = New Font("Arial Unicode MS", lblSCMark.Font.Size)
        Me.lblSCMark.Text = ""


        If Me.cmbSCMark.SelectedIndex > 0 Then
            Dim selectedItem As ComboBoxItemWithTag = CType(cmbSCMark.SelectedItem, ComboBoxItemWithTag)

            If selectedItem IsNot Nothing Then

                If selectedItem.SymbolType = 0 Then  ' Text

                    lblSCMark.Text = selectedItem.Description & " (" & selectedItem.SymbolValue & ")"

                ElseIf selectedItem.SymbolType = 1 Then ' UniCode

                    Dim symbol As String
                    Dim SymbolValue As Integer

                    ' A value that is not an integer, or lies outside the range ChrW accepts,
                    ' shows a placeholder instead of throwing.
                    If Integer.TryParse(selectedItem.SymbolValue, SymbolValue) AndAlso SymbolValue >= -32768 AndAlso SymbolValue <= 65535 Then

                        symbol = ChrW(SymbolValue)
                        lblSCMark.Text = selectedItem.Description & " (" & symbol & ")"

                    Else
                        lblSCMark.Text = selectedItem.Description & " (Invalid Symbol Value)"
                    End If

                End If

            End If

        ElseIf Me.cmbSCMark.SelectedIndex = 0 Then
            lblSCMark.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the cause shown in Panel41 and Panel42 under SelectedFMRecord2. It edits the row
    ''' SelectedCauseRecord points to, or appends a row when isNewFC is set, then refreshes the
    ''' cause grid.
    ''' </summary>
    Private Sub cmdSaveFC_Click(sender As Object, e As EventArgs) Handles cmdSaveFC.Click

        Dim ctrl As Control
        Dim uiCount As Byte

        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part")
            Exit Sub
        End If

        If SelectedOPRecord3 = 0 Then
            MsgBox("Pl select OP NO.")
            Exit Sub
        End If

        If SelectedFMRecord2 = 0 Then
            MsgBox("Pl select a FM.")
            Exit Sub
        End If

        '**VALIDATION
        uiCount = 0
        ' Only text boxes placed directly in Panel41 are counted; text boxes in nested containers
        ' or in Panel42 are not checked.
        For Each ctrl In Panel41.Controls

            'Find TEXTBOX CONTROLS ONLY
            If TypeOf ctrl Is TextBox Then
                Dim UITextbox As TextBox = CType(ctrl, TextBox)

                If UITextbox.Text = String.Empty Then
                    uiCount += 1
                End If
            End If

        Next
        If uiCount > 0 Then
            MsgBox("Pl complete all entries. " & uiCount & " entries are blank.")
            Exit Sub
        End If
        '**VALIDATION


        If rsFMCauses.State = 1 Then
            rsFMCauses.Close()
            If CN6.State = 1 Then CN6.Close()
        End If
        ConnectCN6()

        QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2
        rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


        ' Find searches forward from the current row, so the recordset moves to the first row
        ' before it looks up the AutoRecordNo; a nonzero RecordCount acts as True here.
        If isNewFC = False Then
            If rsFMCauses.RecordCount Then rsFMCauses.MoveFirst()
            rsFMCauses.Find("AutoRecordNo=" & SelectedCauseRecord)

            ' EOF after Find means the cause is not among this failure mode's rows, and nothing is
            ' written.
            If rsFMCauses.EOF Then
                Exit Sub
            End If

        Else
            rsFMCauses.AddNew()
        End If

        rsFMCauses.Fields("OPRecordID").Value = SelectedOPRecord3
        rsFMCauses.Fields("FMRecordID").Value = SelectedFMRecord2
        rsFMCauses.Fields("FC").Value = txtFC.Text
        rsFMCauses.Fields("PC").Value = txtPC.Text
        rsFMCauses.Fields("DC").Value = txtDC.Text
        ' A combo box's SelectedIndex is stored as the rating itself, so index n means rating n
        ' and index 0 means unrated, which CalculateAP treats as "?".
        rsFMCauses.Fields("ORating").Value = cmbORating.SelectedIndex
        rsFMCauses.Fields("DRating").Value = cmbDrating.SelectedIndex
        rsFMCauses.Fields("Opti_PC").Value = txtOpti_PC.Text
        rsFMCauses.Fields("Opti_DC").Value = Trim(txtOpti_DC.Text)
        rsFMCauses.Fields("Opti_Respo").Value = txtOpti_Respo.Text
        rsFMCauses.Fields("Opti_Target").Value = dtOpti_Target.Value.Date
        rsFMCauses.Fields("Opti_Status").Value = cmbStatus.SelectedIndex
        rsFMCauses.Fields("ActionsTaken").Value = txtOpti_Actions.Text
        rsFMCauses.Fields("CompletionDate").Value = dtOpti_Comp.Value.Date
        rsFMCauses.Fields("Remarks").Value = txtOptiRemarks.Text
        rsFMCauses.Fields("NewSRating").Value = cmbNewSRating.SelectedIndex
        rsFMCauses.Fields("NewORating").Value = cmbNewORating.SelectedIndex
        rsFMCauses.Fields("NewdRating").Value = cmbNewDRating.SelectedIndex

        ' The stored SCSymbolType is shifted by one from the item's SymbolType: 0 means none, 1
        ' means text (item type 0) and 2 means Unicode (item type 1).
        If Me.cmbSCMark3.SelectedIndex > 0 Then
            Dim selectedItem As ComboBoxItemWithTag = CType(cmbSCMark3.SelectedItem, ComboBoxItemWithTag)

            If selectedItem IsNot Nothing Then
                Select Case selectedItem.SymbolType
                    Case 0
                        rsFMCauses.Fields("SCSymbolType").Value = 1 'Text
                    Case 1
                        rsFMCauses.Fields("SCSymbolType").Value = 2 'UniCode
                    Case Else
                        rsFMCauses.Fields("SCSymbolType").Value = 0
                End Select

                rsFMCauses.Fields("SCSymbolValue").Value = selectedItem.SymbolValue.ToString

            Else
                rsFMCauses.Fields("SCSymbolType").Value = 0
                rsFMCauses.Fields("SCSymbolValue").Value = ""
            End If

        Else
            rsFMCauses.Fields("SCSymbolType").Value = 0 'None
            rsFMCauses.Fields("SCSymbolValue").Value = ""
        End If

        rsFMCauses.UpdateBatch(AffectEnum.adAffectAll)

        If isNewFC = True Then
            ' SelectedCauseRecord takes the last row's AutoRecordNo, so a repeat save of the same
            ' entry edits that row instead of adding another.
            rsFMCauses.MoveLast()
            SelectedCauseRecord = rsFMCauses.Fields("AutoRecordNo").Value
            lblMessage3.Text = "One new cause for FM :" & SelectedFM2 & ", for Op NO.: " & SelectedOPNo3 & " and PatId=" & mPartID & " saved successfully."
        Else
            lblMessage3.Text = "One cause  :(" & Trim(txtFC.Text) & ") for FM=" & SelectedFM2 & ";  Op No.: " & SelectedOPNo3 & " and PatId=" & mPartID & " revised and saved successfully."
        End If

        ' Cleared after both paths, so the next save edits the stored cause until a new entry is
        ' started.
        isNewFC = False

        ShowCMDButtons()

        If CN6.State = 1 Then
            CN6.Close()
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
        End If

        FillgridCauses()

    End Sub

    ''' <summary>
    ''' Starts a blank cause entry: a zero cause record and isNewFC make the next save append a row,
    ''' both panels are cleared and enabled, and every rating combo is reset to index 0, the unrated
    ''' value.
    ''' </summary>
    Private Sub cmdNewFC_Click(sender As Object, e As EventArgs) Handles cmdNewFC.Click


        If SelectedPartRecord = 0 Then

            MsgBox("Pl select a part")
            Exit Sub
        End If

        If SelectedOPRecord3 = 0 Then

            MsgBox("Pl select OP NO.")
            Exit Sub
        End If

        SelectedCauseRecord = 0
        isNewFC = True
        ShowCMDButtons()

        ClearPanel41()
        Panel41.Enabled = True
        ClearPanel42()
        Panel42.Enabled = True
        Me.cmbORating.SelectedIndex = 0
        Me.cmbDrating.SelectedIndex = 0
        Me.cmbNewSRating.SelectedIndex = 0
        Me.cmbNewORating.SelectedIndex = 0
        Me.cmbNewDRating.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Deletes the cause SelectedCauseRecord points to after the user confirms, then returns the
    ''' form to a blank new-cause entry and reloads the grid.
    ''' </summary>
    Private Sub cmdDeleteFC_Click(sender As Object, e As EventArgs) Handles cmdDeleteFC.Click
        ' Declaration and initialization of variables
        Dim strSQL As String

        Try

            ' Check if a part is selected
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If

            ' Check if OP NO. is selected
            If SelectedOPRecord3 = 0 Then
                MsgBox("Pl select OP NO.")
                Exit Sub
            End If

            ' Check if a cause record is selected for deletion
            If isNewFC = True Or SelectedCauseRecord = 0 Then
                MsgBox("Pl select a cause to delete")
                Exit Sub
            End If

            ' Confirm deletion
            If MsgBox("Do you want to really delete record ?", vbQuestion + vbYesNo, "Confirm Delete") = vbNo Then
                Exit Sub
            End If

            ' Close rsFMCauses if it's open
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
            End If

            ' Open a connection to the database
            ConnectCN6()

            ' Prepare SQL statement for deleting the cause
            strSQL = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord

            ' Open rsFMCauses recordset with the selected cause record
            rsFMCauses.Open(strSQL, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' Exit the sub if there are no records
            If rsFMCauses.EOF = True Then
                Exit Sub
            End If

            ' Move to the first record
            rsFMCauses.MoveFirst()

            ' Delete the current record
            rsFMCauses.Delete(AffectEnum.adAffectCurrent)

            ' Inform the user of the deletion
            lblMessage3.Text = "Cause : " & SelectedCause & " deleted sucessfully for FM=" & SelectedFM2 & "Total records left " & rsFMCauses.RecordCount

            ' Close CN6 and rsFMCauses
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then CN6.Close()
            End If

            ' Initialize necessary variables and states
            isNewFC = True
            ShowCMDButtons()
            ' PerformClick runs cmdNewFC_Click, which repeats the part and operation checks and
            ' clears both panels; ShowCMDButtons runs again afterward.
            cmdNewFC.PerformClick()
            ShowCMDButtons()

            ' Refresh the grid of causes
            FillgridCauses()

        Catch ex As Exception
            ' Handle any exceptions
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try

    End Sub


End Class
