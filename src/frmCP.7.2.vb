' Saves and deletes rows in two database tables through ADODB recordsets: cpRev revision rows for
' the selected part, and CP characteristic rows for the selected operation. The save and delete
' handlers close any open CN3/rsCPRev or CN4/rsCP pair, reconnect, and reopen the recordset before
' working. Which row to use comes from shared form fields such as SelectedPartRecord,
' SelecetdCPRevRecord, SelectedCPRecord and SelectedOPNoRecord. The isNewRev and isNewCP flags
' choose between AddNew and finding an existing row; a save sets the flag to False and a delete
' sets it to True, and ShowCMDButtons is called after each change. After a change the matching
' grid is refilled, and errors are shown in a message box rather than rethrown.
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the revision panel into cpRev, either as a new row or over the row
    ''' SelecetdCPRevRecord among the selected part's revisions; it returns at once when no part is
    ''' selected (SelectedPartRecord = 0).
    ''' </summary>
    Private Sub cmdRevSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdRevSave.Click
        Try
            If SelectedPartRecord = 0 Then Exit Sub
            ' State 1 is adStateOpen; closing first lets Open run against a freshly connected CN3.
            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            ' All revisions of the part are loaded so Find can pick out the edited row; the part
            ' id is concatenated straight into the SQL text.
            QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord
            rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If isNewRev = False Then
                If rsCPRev.RecordCount > 0 Then
                    rsCPRev.MoveFirst()
                    ' Find searches forward from the current row, so MoveFirst makes it scan the
                    ' whole set; no match leaves the recordset at EOF.
                    rsCPRev.Find("AutoRecordNo=" & SelecetdCPRevRecord)
                    If rsCPRev.EOF = True Then
                        MsgBox("No record")
                        Exit Sub
                    End If
                End If
            Else
                If isNewRev = True Then rsCPRev.AddNew()
            End If

            rsCPRev.Fields("PartIDRecord").Value = SelectedPartRecord

            ' Checkbox states are stored as the integers 1 and 0.
            If CB1.Checked Then rsCPRev.Fields("CB1").Value = 1 Else rsCPRev.Fields("CB1").Value = 0
            If CB2.Checked Then rsCPRev.Fields("CB2").Value = 1 Else rsCPRev.Fields("CB2").Value = 0
            If CB3.Checked Then rsCPRev.Fields("CB3").Value = 1 Else rsCPRev.Fields("CB3").Value = 0
            If CB4.Checked Then rsCPRev.Fields("CB4").Value = 1 Else rsCPRev.Fields("CB4").Value = 0

            rsCPRev.Fields("CPNo").Value = Trim(txtCPNo.Text)
            rsCPRev.Fields("CPOrigDate").Value = dtOrigDate.Value.Date
            rsCPRev.Fields("RevNo").Value = Trim(txtCPRevNo.Text)
            rsCPRev.Fields("EffDate").Value = DtRevDate.Value.Date
            ' Reason is stored one-based: the first list entry becomes 1, and with nothing
            ' selected SelectedIndex is -1, which stores 0.
            rsCPRev.Fields("Reason").Value = cmbReasons.SelectedIndex + 1
            rsCPRev.Fields("ECNo").Value = Trim(txtECNo.Text)
            rsCPRev.Fields("Details").Value = Trim(txtDetails.Text)
            rsCPRev.Fields("KeyContactName").Value = Trim(txtKeyName.Text)
            rsCPRev.Fields("KeyContactPhone").Value = Trim(txtKeyPhone.Text)
            ' Approval dates are stored as trimmed text, while the two picker dates above store
            ' only the date part.
            rsCPRev.Fields("SuppPlantAppDate").Value = Trim(txtSuppAppDate.Text)
            rsCPRev.Fields("CustEnggAppDate").Value = Trim(txtCustEnggAppDate.Text)
            rsCPRev.Fields("CustQualApvlDate").Value = Trim(txtCustQAAppDate.Text)
            rsCPRev.Fields("OtherAppDate").Value = Trim(txtOtherAppDate.Text)
            rsCPRev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
            rsCPRev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
            rsCPRev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)
            rsCPRev.Fields("Note").Value = Trim(txtNote.Text)

            rsCPRev.UpdateBatch()
            If isNewRev Then
                lblMsg2.Text = "A new record  saved successfully for Part ID=" & mPartID
                ' The id of the last row is kept as the selected revision, so the next save edits
                ' this row instead of adding another.
                rsCPRev.MoveLast()
                SelecetdCPRevRecord = rsCPRev.Fields("AutoRecordNo").Value
            Else
                lblMsg2.Text = "A  record  edited and saved successfully for Part ID=" & mPartID
            End If

            ' Clearing the flag puts the panel into edit mode for the row just saved.
            isNewRev = False
            ShowCMDButtons()

            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            FillGridRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the single cpRev row whose AutoRecordNo is SelecetdCPRevRecord, after the user
    ''' confirms; a part must be selected first.
    ''' </summary>
    Private Sub cmdRevDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            If SelectedPartRecord = 0 Then Exit Sub
            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
            ConnectCN3()
            ' Unlike the save, this selects by row id alone, so EOF means that revision no longer
            ' exists.
            QueryString = "SELECT * FROM cpRev WHERE AutoRecordNo = " & SelecetdCPRevRecord
            rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rsCPRev.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            rsCPRev.MoveFirst()
            rsCPRev.Delete()

            ' The count runs after the delete, so a part with 3 revisions reports 2.
            lblMsg2.Text = "Rrecord deleted sucessfully. Total records= " & CN3.Execute("SELECT COUNT(*) FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord).Fields(0).Value
            ' The panel returns to new mode and is cleared, the grid is rebuilt, and cmdRevNew is
            ' clicked to run its own new-record setup.
            isNewRev = True
            ShowCMDButtons()
            ClearPanel3()
            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
            ClearGridRev()
            FillGridRev()
            cmdRevNew.PerformClick()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the CP panel in new-record mode: SelectedCPRecord 0 with isNewCP True makes the next
    ''' save add a row, and the symbol fields reset with the first cmbSCMark entry.
    ''' </summary>
    Private Sub cmdNewCP_Click(sender As System.Object, e As System.EventArgs) Handles cmdNewCP.Click
        SelectedCPRecord = 0
        isNewCP = True
        ShowCMDButtons()
        ClearPanel21()
        cmbSCMark.SelectedIndex = 0
        SymbolType = 0
        SymbolValue = ""
    End Sub

    Private Sub cmdSaveCP_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveCP.Click
        ' The button stays disabled during the save to block a second click; the Finally block
        ' re-enables it and restores the cursor on every path.
        cmdSaveCP.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try
            ' EPNo is optional: it is filled with "None" before the blank check so it is not
            ' counted.
            If txtEPNo.Text = "" Then txtEPNo.Text = "None"
            Dim emptyCount As Integer = 0
            ' Only direct TextBox children of Panel21 are checked; with two blank boxes the
            ' message reports 2 entries and nothing is saved.
            For Each ctrl As Control In Panel21.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim txtBox As TextBox = DirectCast(ctrl, TextBox)
                    If txtBox.Text = String.Empty Then emptyCount += 1
                End If
            Next
            If emptyCount > 0 Then
                MsgBox("Pl complete all entries. " & emptyCount & " entries are blank.")
                cmdSaveCP.Enabled = True
                Cursor.Current = Cursors.Default
                If rsCP.State = 1 Then rsCP.Close()
                If CN4.State = 1 Then CN4.Close()
                Exit Sub
            End If

            If CN4.State = 1 Then CN4.Close()
            If rsCP.State = 1 Then rsCP.Close()

            ConnectCN4()
            rsCP.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' All CP rows of the selected operation are loaded; the edit path then locates
            ' SelectedCPRecord among them.
            QueryString = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord
            rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If isNewCP = True Then
                rsCP.AddNew()
            Else
                ' Edit mode has two exits: the operation has no rows, or no row matches the id.
                If rsCP.EOF Then
                    MsgBox("No records found to edit.")
                    cmdSaveCP.Enabled = True
                    Cursor.Current = Cursors.Default
                    If rsCP.State = 1 Then rsCP.Close()
                    If CN4.State = 1 Then CN4.Close()
                    Exit Sub
                End If
                rsCP.MoveFirst()
                rsCP.Find("AutoRecordNo=" & SelectedCPRecord)
                If rsCP.EOF Then
                    MsgBox("Record ID " & SelectedCPRecord & " not found.")
                    cmdSaveCP.Enabled = True
                    Cursor.Current = Cursors.Default
                    If rsCP.State = 1 Then rsCP.Close()
                    If CN4.State = 1 Then CN4.Close()
                    Exit Sub
                End If
            End If
            rsCP.Fields("PartIDRecord").Value = SelectedPartRecord
            rsCP.Fields("OPNoRecord").Value = SelectedOPNoRecord
            ' Val takes the leading number of the text, so "12a" stores 12 and non-numeric text
            ' stores 0.
            rsCP.Fields("CharNo").Value = Val(txtChNo.Text)

            Dim scType As Integer = 0
            Dim scValue As String = ""

            ' Index 0 means no special symbol (type 0, empty value); otherwise the item's
            ' SymbolType is shifted: 0 is stored as 1, 1 as 2, and any other value as 0.
            If cmbSCMark.SelectedIndex > 0 Then
                Dim selectedItem As ComboBoxItemWithTag = TryCast(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
                If selectedItem IsNot Nothing Then
                    Select Case selectedItem.SymbolType
                        Case 0
                            scType = 1
                        Case 1
                            scType = 2
                        Case Else
                            scType = 0
                    End Select
                    scValue = selectedItem.SymbolValue.ToString()
                End If
            End If

            rsCP.Fields("SCSymbolType").Value = scType
            rsCP.Fields("SCSymbolValue").Value = scValue
            rsCP.Fields("CharType").Value = cmbType.SelectedIndex + 1
            rsCP.Fields("Char").Value = Trim(txtCh.Text)
            ' Spec is trimmed, then cut to 50 characters, so a 60-character entry loses its last
            ' 10.
            Dim limitedText As String = Trim(txtSpec.Text)
            If limitedText.Length > 50 Then
                limitedText = limitedText.Substring(0, 50)
            End If
            rsCP.Fields("Spec").Value = limitedText
            ' The selected item itself is stored, not its index.
            rsCP.Fields("EvMethod").Value = cmbEMethods.SelectedItem
            rsCP.Fields("SampleSize").Value = Trim(txtSampleSize.Text)
            rsCP.Fields("Frequency").Value = Trim(txtFreq.Text)
            rsCP.Fields("ControlMethod").Value = Trim(txtControlMethod.Text)
            rsCP.Fields("ReactionPlan").Value = Trim(txtRP.Text)
            rsCP.Fields("Owner").Value = Trim(txtOwner.Text)
            rsCP.Fields("EPNo").Value = Trim(txtEPNo.Text)
            ' Update commits the row immediately, so a new row's AutoRecordNo can be read right
            ' after and kept for later edits.
            rsCP.Update()
            If isNewCP Then
                ' A new-save message goes to lblPanel2, while an edit message goes to lblMsg1.
                lblPanel2.Text = "A new record saved successfully for Part ID " & mPartID
                SelectedCPRecord = rsCP.Fields("AutoRecordNo").Value
            Else
                lblMsg1.Text = "Record edited and saved successfully."
            End If

            isNewCP = False
            ShowCMDButtons()
            lblNECP.Text = "Edit Mode"

            If rsCP.State = 1 Then rsCP.Close()
            If CN4.State = 1 Then CN4.Close()

            ClearGridCP()
            FillGridCP()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            cmdSaveCP.Enabled = True
            Cursor.Current = Cursors.Default
            Try
                If rsCP IsNot Nothing AndAlso rsCP.State = 1 Then rsCP.Close()
                If CN4 IsNot Nothing AndAlso CN4.State = 1 Then CN4.Close()
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the CP row SelectedCPRecord after confirmation; in new mode no row is selected, so
    ''' it does nothing.
    ''' </summary>
    Private Sub cmdDeleteCP_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeleteCP.Click
        Try
            If isNewCP Then Exit Sub
            If rsCP.State = 1 Then
                rsCP.Close()
                If CN4.State = 1 Then CN4.Close()
            End If
            ConnectCN4()
            QueryString = "SELECT * FROM cp WHERE AutoRecordNo = " & SelectedCPRecord
            rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rsCP.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            rsCP.MoveFirst()
            ' The query already selects by this id, so Find lands on the same row; either EOF
            ' check ends the handler.
            rsCP.Find("AutoRecordNo=" & SelectedCPRecord)

            If rsCP.EOF Then
                MsgBox("No record")
                Exit Sub
            End If

            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub
            If rsCP.EOF = True Or rsCP.BOF = True Then Exit Sub
            rsCP.Delete()
            rsCP.Close()
            lblMsg1.Text = "A CP record for PartID= " & mPartID & " deleted sucessfully."
            isNewCP = True
            ShowCMDButtons()
            ClearPanel21()
            ClearGridCP()
            FillGridCP()
            ' Clicking cmdNewCP repeats the new-mode reset, setting SelectedCPRecord to 0 and
            ' cmbSCMark to its first entry.
            cmdNewCP.PerformClick()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


End Class
