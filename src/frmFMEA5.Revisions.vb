Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads all revisions of the selected part ordered by EffDate, moves to SelectedRevRecord,
    ''' and copies its non-null columns into the editing controls. If either selection is 0, the
    ''' part has no rows or the id is not found, it returns before clearing anything, so the screen
    ''' keeps its previous contents.
    ''' </summary>
    Sub ShowSelectedRevRecord()
        If SelectedPartRecord = 0 Or SelectedRevRecord = 0 Then Exit Sub
        ' A State of 1 is adStateOpen; the connection is closed only together with an open
        ' recordset.
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsFMEARev.RecordCount = 0 Then Exit Sub
        rsFMEARev.MoveFirst()
        ' Find searches forward from the current row, so MoveFirst makes the whole set searchable;
        ' no match leaves the cursor at EOF.
        rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)
        If rsFMEARev.EOF Then
            Exit Sub
        End If
        ' Only TextBoxes directly inside Panel21 are blanked. Combos and date pickers keep their
        ' old values when the matching column is null.
        For Each ctl As Control In Me.Panel21.Controls
            If TypeOf ctl Is TextBox Then
                Dim txtbox As TextBox = ctl
                txtbox.Text = String.Empty
            End If
        Next
        If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
        ' Reason is stored as the combo's index itself, so the order of the items in cmbReasons
        ' decides which reason each stored number shows.
        If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then cmbReasons.SelectedIndex = rsFMEARev.Fields("Reason").Value
        If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then txtScope.Text = rsFMEARev.Fields("Scope").Value
        If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then txtCFT.Text = rsFMEARev.Fields("CFT").Value
        If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then txtProcessResp.Text = rsFMEARev.Fields("ProcRespo").Value

        If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then dtStartDate.Value = rsFMEARev.Fields("StartDate").Value
        If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then txtRevNo.Text = rsFMEARev.Fields("RevNo").Value

        If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then dtEffDate.Value = rsFMEARev.Fields("EffDate").Value
        If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then txtDetails.Text = rsFMEARev.Fields("Details").Value
        ' ConfiLevel is stored one-based: a stored 3 selects index 2, and Save adds the 1 back.
        If Not IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) Then cmbConfiLevel.SelectedIndex = CInt(rsFMEARev.Fields("ConfiLevel").Value) - 1

        If rsFMEARev.State = 1 Then rsFMEARev.Close()
        If CN3.State = 1 Then CN3.Close()
    End Sub

    ''' <summary>
    ''' On Enter, trims the typed part id, loads the whole PartBasicData table and locates the id
    ''' with Find. It hands off to ShowSelectedPartRecord only on a match. An empty table returns
    ''' with no message.
    ''' </summary>
    Private Sub txtPartID_KeyDown(sender As Object, e As KeyEventArgs)
        Dim part As String = ""
        If e.KeyCode = Keys.Return Then
            part = Trim(txtPartID.Text)
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If
            ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData"
            rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rsParts.RecordCount = 0 Then Exit Sub
            rsParts.MoveFirst()
            rsParts.Find("PartID='" & Replace(part, "'", "''") & "'")
            If Not rsParts.EOF Then
                ' mPartID is set before ShowSelectedPartRecord runs; Save writes PartIDRecord only
                ' while mPartID is non-empty.
                mPartID = part
                ShowSelectedPartRecord()
            Else
                MsgBox("Part (" & part & ") Not found")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a blank revision for the selected part. It clears the Panel12 text boxes and switches
    ''' to new mode. It then prefills DocNo and the three format fields from the last row the
    ''' per-part query returns, so a new revision carries those values forward. Nothing is written
    ''' to the database here.
    ''' </summary>
    Private Sub cmdRevNew_Click(sender As Object, e As EventArgs) Handles cmdRevNew.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part.")
            Exit Sub
        End If
        ClearPanel12()
        isNewRev = True
        ShowCMDButtons()
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
        rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsFMEARev.RecordCount <> 0 Then
            rsFMEARev.MoveLast()

            If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
            If Not IsDBNull(rsFMEARev.Fields("FormatNo").Value) Then
                ' Both checks run: IsDBNull covers a database null and Is Nothing covers an empty
                ' value, so either leaves the text box blank.
                If Not rsFMEARev.Fields("FormatNo").Value Is Nothing Then
                    txtFormatNo.Text = rsFMEARev.Fields("FormatNo").Value
                End If
            End If
            If Not IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) Then
                If Not rsFMEARev.Fields("FormatRevNo").Value Is Nothing Then
                    txtFormatRevNo.Text = rsFMEARev.Fields("FormatRevNo").Value
                End If
            End If
            If Not IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) Then
                If Not rsFMEARev.Fields("FormatEffDate").Value Is Nothing Then
                    txtFormatEffDate.Text = rsFMEARev.Fields("FormatEffDate").Value
                End If
            End If
        End If
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes the form to fmeaRev5: in edit mode it first locates SelectedRevRecord, in new mode it
    ''' appends a row. Blank text boxes and unselected combos are skipped. When editing, those
    ''' columns therefore keep their stored values rather than being cleared.
    ''' </summary>
    Private Sub cmdRevSave_Click(sender As Object, e As EventArgs) Handles cmdRevSave.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part.")
            Exit Sub
        End If
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
        rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Not isNewRev Then
            If rsFMEARev.RecordCount > 0 Then
                rsFMEARev.MoveFirst()
                rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)
                ' When the selected revision is not among the part's rows, nothing is written and
                ' the mode and buttons stay as they were.
                If rsFMEARev.EOF Then
                    MsgBox("No record")
                    Exit Sub
                End If
            End If
        ElseIf isNewRev Then
            rsFMEARev.AddNew()
        End If
        If mPartID <> "" Then rsFMEARev.Fields("PartIDRecord").Value = SelectedPartRecord
        If txtDocNo.Text <> "" Then rsFMEARev.Fields("DocNo").Value = txtDocNo.Text
        ' Index 0 is stored as 0, matching how ShowSelectedRevRecord selects the item back by
        ' index.
        If cmbReasons.SelectedIndex <> -1 Then rsFMEARev.Fields("Reason").Value = cmbReasons.SelectedIndex
        If txtScope.Text <> "" Then rsFMEARev.Fields("Scope").Value = Trim(txtScope.Text)
        If txtCFT.Text <> "" Then rsFMEARev.Fields("CFT").Value = txtCFT.Text

        If txtProcessResp.Text <> "" Then rsFMEARev.Fields("ProcRespo").Value = Trim(txtProcessResp.Text)
        ' Only the date part is stored, so the time of day on the picker never reaches the table.
        If dtStartDate.Value.Equals(DateTime.MinValue) = False Then rsFMEARev.Fields("StartDate").Value = dtStartDate.Value.Date
        If txtRevNo.Text <> "" Then rsFMEARev.Fields("RevNo").Value = Trim(txtRevNo.Text)

        If dtEffDate.Value.Equals(DateTime.MinValue) = False Then rsFMEARev.Fields("EffDate").Value = dtEffDate.Value.Date
        If txtDetails.Text <> "" Then rsFMEARev.Fields("Details").Value = Trim(txtDetails.Text)
        ' Index 0 is stored as 1, the inverse of the minus one applied when loading.
        If cmbConfiLevel.SelectedIndex <> -1 Then rsFMEARev.Fields("ConfiLevel").Value = cmbConfiLevel.SelectedIndex + 1

        If txtFormatNo.Text <> "" Then rsFMEARev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
        If txtFormatRevNo.Text <> "" Then rsFMEARev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
        If txtFormatEffDate.Text <> "" Then rsFMEARev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)

        ' Commits the pending edit or added row to the database.
        rsFMEARev.UpdateBatch(ADODB.AffectEnum.adAffectAll)
        If isNewRev Then
            lblMessage3.Text = "A new revison record  saved successfully for Part ID" & Trim(txtPartID.Text)
            ' The new row's database-assigned AutoRecordNo is read from the last row of the open
            ' recordset. Storing it means a second Save edits this row instead of adding another.
            rsFMEARev.MoveLast()
            SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value
        Else
            lblMessage3.Text = "A  rwevision record  edited and saved successfully for Part ID" & Trim(txtPartID.Text)
        End If
        isNewRev = False
        ShowCMDButtons()

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ' The grid is refilled only after the recordset and connection are closed.
        FillgridRev()
    End Sub

    ''' <summary>
    ''' Copies the part's last revision row into a new row, column by column, skipping nulls.
    ''' AutoRecordNo is not copied, so the database gives the copy its own id. It then reopens the
    ''' per-part query to pick up that id as the selection. Any failure is reported in a message box
    ''' instead of propagating.
    ''' </summary>
    Private Sub cmdRevDuplicate_Click(sender As Object, e As EventArgs) Handles cmdRevDuplicate.Click
        Dim rsFMEARev2 As New ADODB.Recordset
        Try
            Dim QueryString2 As String = ""

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY AutoRecordNo"
            rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' EOF straight after opening means the part has no revisions, so there is nothing to
            ' copy.
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If
            rsFMEARev.MoveLast() ' get last rec

            ' The always-false condition yields the table's columns with no rows, giving an empty
            ' recordset to AddNew into.
            QueryString2 = "SELECT * FROM fmeaRev5 WHERE 1=0"
            rsFMEARev2.Open(QueryString2, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rsFMEARev2.AddNew()

            With rsFMEARev2

                If Not IsDBNull(rsFMEARev.Fields("PartIDRecord").Value) Then .Fields("PartIDRecord").Value = rsFMEARev.Fields("PartIDRecord").Value
                If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then .Fields("DocNo").Value = rsFMEARev.Fields("DocNo").Value
                If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then .Fields("Reason").Value = rsFMEARev.Fields("Reason").Value
                If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then .Fields("Scope").Value = rsFMEARev.Fields("Scope").Value
                If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then .Fields("CFT").Value = rsFMEARev.Fields("CFT").Value

                If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then .Fields("ProcRespo").Value = rsFMEARev.Fields("ProcRespo").Value
                If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then .Fields("StartDate").Value = rsFMEARev.Fields("StartDate").Value
                If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then .Fields("RevNo").Value = rsFMEARev.Fields("RevNo").Value

                If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then .Fields("EffDate").Value = rsFMEARev.Fields("EffDate").Value
                If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then .Fields("Details").Value = rsFMEARev.Fields("Details").Value
                If Not IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) Then .Fields("ConfiLevel").Value = rsFMEARev.Fields("ConfiLevel").Value

                If Not IsDBNull(rsFMEARev.Fields("FormatNo").Value) Then .Fields("FormatNo").Value = rsFMEARev.Fields("FormatNo").Value
                If Not IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) Then .Fields("FormatRevNo").Value = rsFMEARev.Fields("FormatRevNo").Value
                If Not IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) Then .Fields("FormatEffDate").Value = rsFMEARev.Fields("FormatEffDate").Value

                .UpdateBatch(ADODB.AffectEnum.adAffectAll)
            End With

            rsFMEARev2.Close()

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
            End If

            ' QueryString still holds the per-part query built above, so reopening it now includes
            ' the copy.
            rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rsFMEARev.MoveLast()
            ' Rows come in AutoRecordNo order, so the last row is the copy; later Saves edit it
            ' because isNewRev is cleared next.
            SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value
            isNewRev = False
            ShowCMDButtons()
            lblMessage3.Text = "A  revision record  edited and duplicated and saved successfully for Part ID" & Trim(txtPartID.Text)

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If

            FillgridRev()

        Catch ex As Exception
            If rsFMEARev2.State = 1 Then
                If rsFMEARev2.EditMode <> ADODB.EditModeEnum.adEditNone Then rsFMEARev2.CancelUpdate()
                rsFMEARev2.Close()
            End If
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only a saved, selected revision; new mode or a zero part or revision id stops before
    ''' the confirmation prompt. The row is reopened by AutoRecordNo alone, deleted, and then the
    ''' screen returns to new-revision mode with a refreshed grid.
    ''' </summary>
    Private Sub cmdRevDelete_Click(sender As Object, e As EventArgs) Handles cmdRevDelete.Click
        Try
            If SelectedPartRecord = 0 Or isNewRev = True Or SelectedRevRecord = 0 Then
                MsgBox(" Pl select part, OPNO and element to delete.")
                Exit Sub
            End If
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then
                Exit Sub
            End If
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE AutoRecordNo=" & SelectedRevRecord
            rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' An id with no matching row, for example one already deleted elsewhere, returns
            ' without a message.
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If
            rsFMEARev.MoveFirst()
            rsFMEARev.Delete(ADODB.AffectEnum.adAffectCurrent)
            lblMessage3.Text = "Rrecord deleted sucessfully. Total record(s) after deletion= " & CountPartRevisions("fmeaRev5", SelectedPartRecord)
            ' New mode is set so that a Save after deleting appends a row rather than trying to
            ' edit the deleted id.
            isNewRev = True : ShowCMDButtons()
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ClearPanel12()
            CleargridRev()
            FillgridRev()
            ' Runs cmdRevNew_Click, which clears the fields again and prefills DocNo and format
            ' data from whatever revision is now last for the part.
            cmdRevNew.PerformClick()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Blanks only the TextBoxes that are direct children of Panel12. Combos, date pickers and
    ''' controls nested inside child containers keep their values.
    ''' </summary>
    Sub ClearPanel12()
        For Each ctl As Control In Me.Panel12.Controls
            If TypeOf ctl Is TextBox Then
                Dim txtbox As TextBox = ctl
                txtbox.Text = String.Empty
            End If
        Next
    End Sub
End Class
