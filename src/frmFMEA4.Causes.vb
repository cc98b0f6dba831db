' Loads, creates, saves and deletes the failure causes of the selected failure mode in the
' FMCauses table. It moves their text, dates and ratings between the form's two panels and ADO
' recordsets. Each routine opens rsFMCauses on CN6 (or rsTemporary on CN7) with a fresh query, and
' on its normal path closes both when done. The shared fields SelectedPartRecord,
' SelectedOPRecord3, SelectedFMRecord2 and SelectedCauseRecord pick the rows touched. isNewFC
' decides whether a save edits a found row or appends one, so cmdNewFC_Click must come before
' saving a new cause.
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Linq
Imports Microsoft.Office.Core
Imports System.Data.OleDb


Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panels are cleared before loading, so a null or empty column leaves its control in the
    ''' cleared state instead of showing the previously displayed cause's value.
    ''' </summary>
    Sub ShowSelectedCause()
        Try
            ' A zero in any of the three selection fields stops here, before any connection is
            ' opened.
            If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or SelectedCauseRecord = 0 Then
                MsgBox("Pl select a cause ")
                Exit Sub
            End If
            ClearPanel41()
            ClearPanel42()
            ' The shared recordset is closed first because ADO raises an error when Open is called
            ' on a recordset that is already open.
            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then rsFMCauses.Close()
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' An unknown or deleted record number gives no row, and the panels stay cleared.
            If rsFMCauses.RecordCount = 0 Then Exit Sub
            If rsTemporary.State = ObjectStateEnum.adStateOpen Then rsTemporary.Close()
            ' DBNull is tested before the empty-string comparison, because comparing a DBNull
            ' value with a string throws.
            If Not IsDBNull(rsFMCauses.Fields("FC").Value) Then
                If rsFMCauses.Fields("FC").Value <> "" Then
                    txtFC.Text = rsFMCauses.Fields("FC").Value
                End If
            End If


            If Not IsDBNull(rsFMCauses.Fields("PC").Value) Then
                If rsFMCauses.Fields("PC").Value <> "" Then
                    txtPC.Text = rsFMCauses.Fields("PC").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("DC").Value) Then
                If rsFMCauses.Fields("DC").Value <> "" Then
                    txtDC.Text = rsFMCauses.Fields("DC").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) Then
                If rsFMCauses.Fields("Opti_PC").Value <> "" Then
                    txtOpti_PC.Text = rsFMCauses.Fields("Opti_PC").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) Then
                If rsFMCauses.Fields("Opti_DC").Value <> "" Then
                    ' Opti_DC is trimmed on load as it is on save, so stray spaces never reach the
                    ' text box.
                    txtOpti_DC.Text = Trim(rsFMCauses.Fields("Opti_DC").Value)
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) Then
                If rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                    txtOpti_Respo.Text = rsFMCauses.Fields("Opti_Respo").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then
                ' .Date drops the time of day, and the save writes .Date back, so only the
                ' calendar day round-trips.
                dtOpti_Target.Value = rsFMCauses.Fields("Opti_Target").Value.Date
            End If

            If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) Then
                If rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                    txtOpti_Actions.Text = rsFMCauses.Fields("ActionsTaken").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then
                dtOpti_Comp.Value = rsFMCauses.Fields("CompletionDate").Value.Date
            End If
            If Not IsDBNull(rsFMCauses.Fields("ORatingVer4").Value) Then
                ' The stored rating is used directly as the list index, since index n holds rating
                ' n: a stored 4 selects the fifth item, after "Select" at index 0.
                cmbORatingVer4.SelectedIndex = rsFMCauses.Fields("ORatingVer4").Value
            End If
            If Not IsDBNull(rsFMCauses.Fields("DRatingVer4").Value) Then
                cmbDratingVer4.SelectedIndex = rsFMCauses.Fields("DRatingVer4").Value
            End If
            If Not IsDBNull(rsFMCauses.Fields("NewSRatingVer4").Value) Then
                cmbNewSRatingV4.SelectedIndex = rsFMCauses.Fields("NewSRatingVer4").Value
            End If
            If Not IsDBNull(rsFMCauses.Fields("NewORatingVer4").Value) Then
                cmbNewORatingV4.SelectedIndex = rsFMCauses.Fields("NewORatingVer4").Value
            End If
            If Not IsDBNull(rsFMCauses.Fields("NewDRatingVer4").Value) Then
                cmbNewDRatingV4.SelectedIndex = rsFMCauses.Fields("NewDRatingVer4").Value
            End If
            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            End If

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the form stays usable after a
            ' failed load.
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Fills MyORating, MyDRating, MyNewORating and MyNewDRating from the CauseRatingVer4 row of
    ''' SelectedCauseRecord, reading only the first matching row.
    ''' </summary>
    Sub getCauseRatings()
        MsgBox(SelectedCauseRecord)
        If rsTemporary.State = ObjectStateEnum.adStateOpen Then rsTemporary.Close()
        ConnectCN7()
        QueryString = "SELECT * FROM CauseRatingVer4 WHERE CauseRecordID = " & SelectedCauseRecord
        rsTemporary.Open(QueryString, CN7, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rsTemporary.RecordCount > 0 Then


            rsTemporary.MoveFirst()
            ' AndAlso keeps the >= test from running on DBNull. A null or negative value becomes
            ' 0: a stored -1 gives MyORating = 0, and a stored 7 gives 7.
            If Not IsDBNull(rsTemporary.Fields("ORating").Value) AndAlso rsTemporary.Fields("ORating").Value >= 0 Then
                MyORating = rsTemporary.Fields("ORating").Value
            Else
                MyORating = 0
            End If

            If Not IsDBNull(rsTemporary.Fields("dRating").Value) AndAlso rsTemporary.Fields("dRating").Value >= 0 Then
                MyDRating = rsTemporary.Fields("dRating").Value
            Else
                MyDRating = 0
            End If

            If Not IsDBNull(rsTemporary.Fields("NewORating").Value) AndAlso rsTemporary.Fields("NewORating").Value >= 0 Then
                MyNewORating = rsTemporary.Fields("NewORating").Value
            Else
                MyNewORating = 0
            End If

            If Not IsDBNull(rsTemporary.Fields("NewDRating").Value) AndAlso rsTemporary.Fields("NewDRating").Value >= 0 Then
                MyNewDRating = rsTemporary.Fields("NewDRating").Value
            Else
                MyNewDRating = 0
            End If

        Else
            ' With no rating row, the current and new ratings are all reset.
            MyORating = 0
            MyDRating = 0
            MyNewORating = 0
            MyNewDRating = 0
        End If
        ' Recordset and connection are closed so the next call can reopen them with a new query.
        If rsTemporary.State = ObjectStateEnum.adStateOpen Then rsTemporary.Close()
        If CN7.State = ObjectStateEnum.adStateOpen Then CN7.Close()
    End Sub
    ''' <summary>
    ''' Prepares the panels for a new cause without touching the database.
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
        ' Zeroing SelectedCauseRecord and setting isNewFC makes the next save call AddNew instead
        ' of searching for an existing row.
        SelectedCauseRecord = 0
        isNewFC = True
        ShowCMDButtons()
        ClearPanel41()
        Panel41.Enabled = True
        ClearPanel42()
        Panel42.Enabled = True

    End Sub
    '*******************************************************************************************
    Private Sub cmdSaveFC_Click(sender As Object, e As EventArgs) Handles cmdSaveFC.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If


            If SelectedOPRecord3 = 0 Then
                MsgBox("Pl select OP NO.")
                Exit Sub
            End If
            ' A failure mode is also required, since the saved row is tied to SelectedFMRecord2.
            If SelectedFMRecord2 = 0 Then
                MsgBox("Pl select a FM.")
                Exit Sub
            End If

            ' Only text boxes directly inside Panel41 are counted; Panel42 boxes, date pickers and
            ' combos may be left as they are. Three empty boxes give "Pl complete all entries.. 3
            ' entries are blank."
            Dim TotalErrors As Byte = 0
            For Each ctl As Control In Panel41.Controls
                If TypeOf ctl Is TextBox Then
                    Dim tbox As TextBox = DirectCast(ctl, TextBox)
                    If tbox.Text = String.Empty Then
                        TotalErrors = TotalErrors + 1
                    End If
                End If
            Next
            If TotalErrors > 0 Then
                MsgBox("Pl complete all entries.. " & TotalErrors & " entries are blank.")
                Exit Sub
            End If

            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then rsFMCauses.Close()
            ConnectCN6()


            ' All causes of the current FM are opened so that Find can locate the edited row. If
            ' the cause belongs to another FM, Find reaches EOF and the save ends with a
            ' message.
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If isNewFC = False Then
                If rsFMCauses.RecordCount <> 0 Then
                    rsFMCauses.MoveFirst()
                End If
                ' Find searches forward from the current row, so the cursor is first moved to the
                ' start of the set; with no rows the search lands on EOF.
                rsFMCauses.Find("AutoRecordNo=" & SelectedCauseRecord)
                If rsFMCauses.EOF = True Then
                    MsgBox("Pl select the FM that this cause belongs to")
                    rsFMCauses.Close()
                    If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
                    Exit Sub
                End If
            Else
                ' AddNew starts a blank row that the field assignments below fill in.
                rsFMCauses.AddNew()
            End If
            ' Both foreign keys are written on every save, so an edited cause takes the currently
            ' selected OP number.
            rsFMCauses.Fields("OPRecordID").Value = SelectedOPRecord3
            rsFMCauses.Fields("FMRecordID").Value = SelectedFMRecord2
            rsFMCauses.Fields("FC").Value = txtFC.Text
            rsFMCauses.Fields("PC").Value = txtPC.Text
            rsFMCauses.Fields("DC").Value = txtDC.Text

            rsFMCauses.Fields("Opti_PC").Value = txtOpti_PC.Text
            rsFMCauses.Fields("Opti_DC").Value = Trim(txtOpti_DC.Text)
            rsFMCauses.Fields("Opti_Respo").Value = txtOpti_Respo.Text
            rsFMCauses.Fields("Opti_Target").Value = dtOpti_Target.Value.Date
            rsFMCauses.Fields("ActionsTaken").Value = txtOpti_Actions.Text
            rsFMCauses.Fields("CompletionDate").Value = dtOpti_Comp.Value.Date
            ' A combo at -1 (no selection) leaves its column untouched: an edit keeps the stored
            ' rating, a new row keeps whatever it starts with. Index 0 passes the test and writes
            ' 0.
            If cmbORatingVer4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("ORatingVer4").Value = cmbORatingVer4.SelectedIndex
            End If
            If cmbDratingVer4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("DRatingVer4").Value = cmbDratingVer4.SelectedIndex
            End If

            If cmbNewSRatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewSRatingVer4").Value = cmbNewSRatingV4.SelectedIndex
            End If
            If cmbNewORatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewORatingVer4").Value = cmbNewORatingV4.SelectedIndex
            End If
            If cmbNewDRatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewDRatingVer4").Value = cmbNewDRatingV4.SelectedIndex
            End If
            ' UpdateBatch sends the added or changed row to the database.
            rsFMCauses.UpdateBatch()
            Dim TxtMessage As String = ""
            If isNewFC = True Then
                ' The new row's AutoRecordNo is read after the write by moving to the last row of
                ' the set. It becomes the selected cause, so later edits and deletes target it.
                rsFMCauses.MoveLast()
                SelectedCauseRecord = rsFMCauses.Fields("AutoRecordNo").Value
                TxtMessage = rsFMCauses.Fields("fc").Value
                lblMessage3.Text = "One new cause -" & TxtMessage & ", for FM: " & SelectedFM2 & " and PatId=" & mPartID & " saved successfully."

            Else
                lblMessage3.Text = "Cause -" & SelectedCause & ", for FM: " & SelectedFM2 & " and PatId=" & mPartID & " edited and save  successfully."
            End If
            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            End If

            ' The RPN routines run only after the row is stored and SelectedCauseRecord holds its
            ' number.
            calculateRPN1()
            CalculateRPN2()
            ' Clearing isNewFC makes a second click edit the same row instead of adding a
            ' duplicate.
            isNewFC = False
            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then rsFMCauses.Close()
            If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            ' The grid is refilled so it shows the added or edited cause.
            FillgridCauses()
        Catch ex As Exception
            ' Failures are reported in a message box, and the method returns without refilling the
            ' grid.
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    '******************************************************************************************
    Private Sub cmdDeleteFC_Click(sender As Object, e As EventArgs) Handles cmdDeleteFC.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If
            If SelectedOPRecord3 = 0 Then
                MsgBox("Pl select OP NO.")
                Exit Sub
            End If
            ' A new cause that has not been saved yet has no row to delete, so it is refused here.
            If isNewFC = True Or SelectedCauseRecord = 0 Then
                MsgBox("Pl select a cause to delete")
                Exit Sub
            End If
            ' Answering No returns before any connection is opened.
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            End If
            ConnectCN6()
            Dim qry As String = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
            ' The row is selected by its own AutoRecordNo, so the delete is not limited to the
            ' currently selected failure mode.
            rsFMCauses.Open(qry, CN6, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsFMCauses.EOF Then Exit Sub


            rsFMCauses.MoveFirst()
            ' With an optimistic lock in immediate mode, Delete removes the row at once, without
            ' UpdateBatch.
            rsFMCauses.Delete()
            lblMessage3.Text = "Cause : " & SelectedCause & " deleted sucessfully for FM=" & SelectedFM2

            FillgridCauses()
            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            End If

            ' Both panels are emptied so the deleted cause's text cannot be saved back by a later
            ' click.
            For Each ctl As Control In Panel41.Controls
                If TypeOf ctl Is TextBox Then
                    Dim txtB As TextBox = DirectCast(ctl, TextBox)
                    txtB.Text = String.Empty
                End If
            Next
            For Each ctl As Control In Panel42.Controls
                If TypeOf ctl Is TextBox Then
                    Dim txtB As TextBox = DirectCast(ctl, TextBox)
                    txtB.Text = String.Empty
                End If
            Next
            ' Every rating combo returns to index 0. A later save would then write 0 to each
            ' rating column, since 0 passes the >= 0 check.
            cmbORatingVer4.SelectedIndex = 0
            cmbDratingVer4.SelectedIndex = 0
            cmbNewSRatingV4.SelectedIndex = 0
            cmbNewORatingV4.SelectedIndex = 0
            cmbNewDRatingV4.SelectedIndex = 0
            ' isNewFC is set, so the next save appends a row rather than searching for the deleted
            ' one.
            isNewFC = True
            ShowCMDButtons()

            FillgridCauses()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds lblRatingCause1 from scratch on each call: first the line with the rating number,
    ''' then the prevention-control text of its band.
    ''' </summary>
    Private Sub cmbOccurrence_SelectedIndexChanged(sender As Object, e As EventArgs)
        lblRatingCause1.Text = "Occurrence :" & cmbORatingVer4.SelectedIndex & vbNewLine
        ' The list starts with "Select", so the index is the rating: index 5 prints "Occurrence :5"
        ' above the band 5 text, and "Select" (0) or no selection (-1) matches no case.
        Select Case cmbORatingVer4.SelectedIndex
            Case 1
                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Technical: There is error proffing device installed to prevent occurrence of cause. Failure Mode cannot be physically produced due to the Failure Cause."
            Case 2, 3
                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Best Practices-Behavioral or Technical: Prevention controls are highly effective in preventing failure cause "
            Case 4, 5
                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral or Technical: Prevention controls are effective in  preventing failure cause."
            Case 6, 7
                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral or Technical: Prevention controls somewhat effective in preventing failure cause"
            Case 8, 9
                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral: Prevention controls will have little effect in preventing 8 failure cause."
            Case 10
                lblRatingCause1.Text = lblRatingCause1.Text & " Type of Control-None: No prevention controls for failure cause."
        End Select
    End Sub

End Class
