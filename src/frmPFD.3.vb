Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Switches the panel into new-revision mode, then prefills the PFD number from the part's
    ''' latest revision so a new revision keeps the same document number.
    ''' </summary>
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevNew.Click
        Try
            ClearPanel4()
            SelecetdRevID = 0
            cmbReasons.SelectedIndex = 0
            IsNewRev = True
            ShowCMDButtons()

            ' The flags above are set before this check, so the form is in new-revision mode even
            ' when no part is chosen.
            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part")
                Exit Sub
            End If

            If rsPFDRev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsPFDRev.Close()
                If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM PFDRev WHERE PartIDrecord=" & SelectedPartRecord & " ORDER BY EffDate"
            rsPFDRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            lblMessage2.Text = rsPFDRev.RecordCount & " revision record(s) for this part in database"
            ' The recordset stays open on this path and on the paths below; save and delete close
            ' or reopen it before using it.
            If rsPFDRev.RecordCount = 0 Then Exit Sub
            ' Rows are ordered by EffDate, so the last row is the latest-dated revision. For
            ' example, with revisions dated in March and June, the June row's PFDNo is copied.
            rsPFDRev.MoveLast()

            ' A null PFDNo and an empty PFDNo are both skipped, leaving the text box as
            ' ClearPanel4 left it.
            If Not IsDBNull(rsPFDRev.Fields("PFDNo").Value) Then
                If rsPFDRev.Fields("PFDNo").Value <> "" Then txtPFDNo.Text = rsPFDRev.Fields("PFDNo").Value
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub cmdRevSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevSave.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part")
                Exit Sub
            End If
            ' Opening a recordset that is already open fails, so a recordset left open by
            ' cmdRevNew is closed here along with its connection.
            If rsPFDRev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsPFDRev.Close()
                If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            End If


            ConnectCN3()
            Dim strSQL As String = "SELECT * FROM PFDRev WHERE PartIDRecord=" & SelectedPartRecord & " ORDER BY EffDate"
            rsPFDRev.Open(strSQL, CN3, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            lblMessage2.Text = rsPFDRev.RecordCount & " revision record(s) for this part in database"

            If IsNewRev = False Then
                ' Find searches forward from the current row, so the cursor is moved to the first
                ' row first; if no row matches, the cursor ends at EOF.
                rsPFDRev.MoveFirst()
                rsPFDRev.Find("AutoRecordNo=" & SelecetdRevID)

                If rsPFDRev.EOF Then
                    MsgBox("No record")
                    Exit Sub
                End If
            ElseIf IsNewRev Then
                rsPFDRev.AddNew()
            End If

            ' Both the add path and the edit path write the same full set of fields from the
            ' panel.
            rsPFDRev.Fields("PartIDRecord").Value = SelectedPartRecord
            rsPFDRev.Fields("PFDNo").Value = Trim(txtPFDNo.Text)
            rsPFDRev.Fields("Reason").Value = Trim(cmbReasons.Text)
            rsPFDRev.Fields("RevNo").Value = Trim(txtPFDRevNo.Text)
            rsPFDRev.Fields("EffDate").Value = dtPFDRevDate.Value.Date
            rsPFDRev.Fields("Details").Value = Trim(txtDetails.Text)
            rsPFDRev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
            rsPFDRev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
            ' FormatEffDate is stored as trimmed text, unlike EffDate, which takes only the date
            ' part of the picker.
            rsPFDRev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)
            ' Commits the pending added or changed row to the database.
            rsPFDRev.UpdateBatch()

            If rsPFDRev.RecordCount = 0 Then
                gridPFDRev.Enabled = False
            Else
                gridPFDRev.Enabled = True
            End If

            If IsNewRev Then
                lblMessage2.Text = "A new revision record with Rev.#  " & Trim(txtPFDRevNo.Text) & " saved successfully for Part ID" & Trim(txtPartID.Text)
                ' The AutoRecordNo read from the last row becomes the selection, so the next save
                ' edits that row instead of adding another one.
                rsPFDRev.MoveLast()
                SelecetdRevID = rsPFDRev.Fields("AutoRecordNo").Value
            Else
                lblMessage2.Text = "A revision record with Rev.#  " & Trim(txtPFDRevNo.Text) & " edited and saved successfully for Part ID" & mPartID
            End If

            IsNewRev = False
            ShowCMDButtons()


            ' The recordset and connection are closed before the grid is refilled.
            If rsPFDRev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsPFDRev.Close()
                If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            End If

            FillgridPFDRev()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdRevDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            ' A revision that has not been saved yet has no AutoRecordNo to find; SelecetdRevID is
            ' 0 in that case.
            If IsNewRev Then
                MsgBox("Please select a recod to delete from Grid")
                Exit Sub

            End If

            Open_rsPFDRev()
            rsPFDRev.MoveFirst()
            rsPFDRev.Find("AutoRecordNo=" & SelecetdRevID)

            If rsPFDRev.EOF Then
                MsgBox("No record")
                Close_rsPFDRev()
                Exit Sub
            End If


            ' Answering No exits after the row has been found but without deleting it.
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                Close_rsPFDRev()
                Exit Sub
            End If
            If rsPFDRev.EOF Or rsPFDRev.BOF Then
                Close_rsPFDRev()
                Exit Sub
            End If

            rsPFDRev.Delete()
            lblMessage2.Text = "Revision ercord deleetd, after deleting, total Records= " & rsPFDRev.RecordCount

            Close_rsPFDRev()
            ClearPanel2()
            FillgridPFDRev()
            ' Runs cmdRevNew_Click, which resets to new-revision mode (IsNewRev True,
            ' SelecetdRevID 0) and reopens the part's revisions to prefill the PFD number.
            cmdRevNew.PerformClick()
            ShowCMDButtons()

            ' The grid is cleared and filled again after cmdRevNew has run.
            CleargridPFDRev()
            FillgridPFDRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
End Class
