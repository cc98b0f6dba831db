Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

#Region "Save & Save as New Button - ADD CP RECORD"
    ''' <summary>
    ''' Checks the panel's text boxes and loads the CP rows for the selected operation. It then
    ''' moves to a new or existing row, copies the controls into its fields, commits and rebuilds
    ''' the grid. The button stays disabled until the Finally block re-enables it, so a second click
    ''' cannot start another save meanwhile.
    ''' </summary>
    Private Sub cmdSaveCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveCP.Click

        cmdSaveCP.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Try
            Dim strMsg As String

            ' Filling EPNo before the blank check means an empty EPNo is not counted as missing,
            ' and "None" is stored in its place.
            If txtEPNo.Text = "" Then
                txtEPNo.Text = "None"
            End If

            'check emptiness
            Dim iCounter As Integer = 0

            ' Using a loop to iterate through controls
            For Each ctrl As Control In Panel21.Controls
                'Check if control is a TextBox 
                If TypeOf ctrl Is TextBox Then
                    ' Explicitly cast the object to a TextBox
                    Dim currentTextBox As TextBox = CType(ctrl, TextBox)
                    ' Only direct children of Panel21 are checked, so text boxes inside nested
                    ' containers are not counted. A box holding only spaces is not empty here,
                    ' although the saved values are trimmed.
                    Dim strCtrlName As String = currentTextBox.Text
                    'to check emptiness    
                    If strCtrlName = String.Empty Then
                        iCounter = iCounter + 1
                    End If
                End If

            Next

            ' Any blank box stops the save before the database is touched.
            If iCounter > 0 Then
                strMsg = "Pl complete all entries. " & iCounter & " entries are blank."
                MsgBox(strMsg)
                GoTo Cleanup
            End If

            'Connect
            If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN4.Close()
            End If

            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCP.Close()
            End If

            'open and enable edit
            ConnectCN4()
            rsCP.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Const sKeyField As String = "AutoRecordNo"
            QueryString = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord

            ' A keyset cursor with optimistic locking lets this recordset take AddNew, field edits
            ' and Update.
            rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If isNewCP = True Then ' isNewCP 
                rsCP.AddNew()
            Else

                'MODIFY record
                If rsCP.EOF Then
                    MsgBox("No records found to edit.")
                    GoTo Cleanup
                Else
                    ' Find searches forward from the current row, so MoveFirst makes the whole set
                    ' searchable. A miss leaves the cursor at EOF, which the next check catches.
                    rsCP.MoveFirst()
                    rsCP.Find(sKeyField & "=" & SelectedCPRecord)
                    If rsCP.EOF Then
                        MsgBox("Record ID " & SelectedCPRecord & " not found.")
                        GoTo Cleanup
                    End If
                End If

            End If

            'End CP record lookup

            'write values to CP table
            rsCP.Fields("PartIDRecord").Value = SelectedPartRecord
            rsCP.Fields("OPNoRecord").Value = SelectedOPNoRecord

            ' Val reads the leading number only: "12a" gives 12, and text with no leading digits
            ' gives 0.
            rsCP.Fields("CharNo").Value = Val(txtChNo.Text)

            Dim intSCSymbolType As Integer = 0
            Dim intSCSymbolValue As String = ""

            'the image index is needed, not the item index

            If cmbSCMark.SelectedIndex > 0 Then ' if index = 0 then it's a "None" record

                ' Safely cast the selected item to ComboBoxItemWithTag
                Dim selectedItem As ComboBoxItemWithTag = TryCast(cmbSCMark.SelectedItem, ComboBoxItemWithTag)

                ' If the selected item is not a ComboBoxItemWithTag, type 0 and an empty value are
                ' stored, the same as for "None".
                If selectedItem IsNot Nothing Then
                    ' Using a ComboBoxItemWithTag class to encapsulate both SymbolType and SymbolValue
                    Select Case selectedItem.SymbolType
                        ' Symbol type 0 is stored as 1 and type 1 as 2. Stored 0 means no mark,
                        ' which covers both a "None" selection and an unknown type.
                        Case 0 ' the mapped image number on the ImageList1 
                            intSCSymbolType = 1
                        Case 1
                            intSCSymbolType = 2
                        Case Else
                            intSCSymbolType = 0 ' Default case if no symbol type matches
                    End Select

                    intSCSymbolValue = selectedItem.SymbolValue.ToString ' Directly getting the SymbolValue
                End If

            End If

            rsCP.Fields("SCSymbolType").Value = intSCSymbolType
            rsCP.Fields("SCSymbolValue").Value = intSCSymbolValue

            ' The type is stored 1-based: the first item gives 1, and no selection (-1) gives 0.
            rsCP.Fields("CharType").Value = cmbType.SelectedIndex + 1

            rsCP.Fields("Char").Value = Trim(txtCh.Text)

            Dim strSpec As String
            strSpec = Trim(txtSpec.Text)
            ' A trimmed spec longer than 50 characters is cut down, so a 60-character spec keeps
            ' only its first 50.
            If strSpec.Length > 50 Then
                strSpec = strSpec.Substring(0, 50)
            End If
            rsCP.Fields("Spec").Value = strSpec

            ' The selected item itself is stored, and no selection passes Nothing.
            rsCP.Fields("EvMethod").Value = cmbEMethods.SelectedItem
            rsCP.Fields("SampleSize").Value = Trim(txtSampleSize.Text)
            rsCP.Fields("Frequency").Value = Trim(txtFreq.Text)
            rsCP.Fields("ControlMethod").Value = Trim(txtControlMethod.Text)
            rsCP.Fields("ReactionPlan").Value = Trim(txtRP.Text)
            rsCP.Fields("Owner").Value = Trim(txtOwner.Text)
            rsCP.Fields("EPNo").Value = Trim(txtEPNo.Text)

            ' Commits either the added row or the edited current row to the CP table.
            rsCP.Update()

            If isNewCP Then 'isnewCP 
                lblPanel2.Text = "A new record saved successfully for Part ID " & mPartID
                ' Reading the key here ties the form to the inserted row, so later saves take the
                ' edit branch and Find this key.
                SelectedCPRecord = rsCP.Fields("AutoRecordNo").Value 'VIP insertion 
            Else
                lblMsg1.Text = "Record edited and saved successfully."
            End If

            ' On both paths the form now stays in edit mode on the saved row.
            isNewCP = False
            ShowCMDButtons()
            lblNECP.Text = "Edit Mode"

            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCP.Close()
            End If

            If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN4.Close()
            End If

            'hide buttons and refill grid
            ClearGridCP()
            ' Clearing and refilling rebuilds the grid from the table, so the saved row appears.
            FillGridCP()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")

        Finally
            ' Runs on every exit from the Try block, including the GoTo Cleanup jumps and errors,
            ' so the button and cursor are always restored.
            cmdSaveCP.Enabled = True
            Cursor.Current = Cursors.Default

            ' Errors raised while closing are ignored, so they cannot replace a message already
            ' shown.
            Try
                'close Recordset
                If Not rsCP Is Nothing Then
                    If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                        rsCP.Close()
                    End If
                End If

                'close Connection
                If Not CN4 Is Nothing Then
                    If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                        CN4.Close()
                    End If
                End If

            Catch
            End Try

        End Try

        ' On the normal path the code after the Cleanup label is skipped.
        Exit Sub

' Reached only by the jumps for blank entries or a missing edit record. The Finally block has
' already closed both objects, so the State checks below find them closed.
Cleanup:
        cmdSaveCP.Enabled = True
        Cursor.Current = Cursors.Default

        'close Recordset
        If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsCP.Close()
        End If

        'close Connection
        If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
            CN4.Close()
        End If

    End Sub
#End Region

#Region "DELETE CP RECORDS"
    ''' <summary>
    ''' Deletes the row keyed by SelectedCPRecord after the user confirms, then returns the form to
    ''' new-entry mode and rebuilds the grid.
    ''' </summary>
    Private Sub cmdDeleteCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteCP.Click

        Try
            ' In new mode no saved row is selected, so there is nothing to delete.
            If isNewCP Then 'isnewCP 

                Exit Sub

            End If

            ' CN4 is closed here only when rsCP was open. Otherwise ConnectCN4 runs with the
            ' connection in whatever state it was left.
            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCP.Close()
                If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN4.Close()
                End If
            End If

            ConnectCN4()

            ' The query already limits the set to one key, so the Find below lands on that same
            ' row.
            QueryString = "SELECT * FROM cp WHERE AutoRecordNo = " & SelectedCPRecord
            rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsCP.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            rsCP.MoveFirst()

            'Find the record to delete using AutoRecordNo
            rsCP.Find("AutoRecordNo=" & SelectedCPRecord)

            If rsCP.EOF Then
                MsgBox("No record")
                Exit Sub
            End If

            ' Answering No exits before anything is changed.
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            If rsCP.EOF = True Or rsCP.BOF = True Then
                Exit Sub
            End If

            ' adAffectCurrent removes only the found row. In non-batch optimistic mode the
            ' deletion is sent at once, without an Update call.
            rsCP.Delete(ADODB.AffectEnum.adAffectCurrent) 'delete record that was found

            rsCP.Close()

            lblMsg1.Text = "A CP record for PartID= " & mPartID & " deleted sucessfully."

            ' Returning to new mode means a following save adds a row instead of editing the
            ' deleted key.
            isNewCP = True

            ShowCMDButtons()
            ClearPanel21()
            ClearGridCP()
            FillGridCP()
            ' Runs cmdNewCP's Click handler as if the user had pressed New.
            cmdNewCP.PerformClick()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
#End Region

End Class
