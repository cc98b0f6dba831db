Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    'CP Variables

    ''' <summary>
    ''' Reloads the grid from CP for SelectedOPNoRecord, ordered by CharType then CharNo, and closes
    ''' the recordset and CN4 on every path, including the early exit.
    ''' </summary>
    Sub FillGridCP()
        Try
            Dim mSCType As Integer = 0
            Dim mSCValue As String = ""
            Dim mAssignedSC As String = ""
            Dim mQueryStr As String = ""

            'Clear Grid
            ClearGridCP()
            lblMsg1.Text = ""

            ' Closing first lets the same connection and recordset be reopened when the grid is
            ' refilled.
            If CN4.State = 1 Then CN4.Close()
            If rsCP.State = 1 Then rsCP.Close()

            mQueryStr = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord & " ORDER BY CharType, CharNo"
            ConnectCN4()

            ' A client-side cursor makes RecordCount report the real row count that the grid
            ' sizing below depends on.
            rsCP.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsCP.Open(mQueryStr, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' With no rows, the grid stays cleared and only the message shows; Finally still
            ' closes both objects.
            If rsCP.EOF Then
                lblMsg1.Text = "No record for this OP and PartID"
                Exit Sub
            End If
            Dim mTotalCPRecordCount As Integer

            mTotalCPRecordCount = rsCP.RecordCount

            ' A negative count (-1 when a provider cannot tell) is treated as 0, which gives the
            ' 20-row minimum.
            If mTotalCPRecordCount < 0 Then mTotalCPRecordCount = 0

            ' The grid always shows at least 20 rows, with two spare rows beyond a larger set: 7
            ' records give 20 rows, while 30 records give 32.
            If mTotalCPRecordCount < 20 Then
                GridCP.RowCount = 20
            Else
                GridCP.RowCount = mTotalCPRecordCount + 2
            End If

            Dim mRowIndex As Integer = 0

            rsCP.MoveFirst()

            Do While Not rsCP.EOF

                ' Adds a row whenever the loop reaches past the preset row count.
                If mRowIndex >= GridCP.Rows.Count Then
                    GridCP.Rows.Add()
                End If

                With rsCP
                    If Not IsDBNull(.Fields("AutoRecordNo").Value) Then
                        GridCP.Rows(mRowIndex).Cells(0).Value = .Fields("AutoRecordNo").Value
                    End If

                    If Not IsDBNull(.Fields("CharNo").Value) Then
                        GridCP.Rows(mRowIndex).Cells(1).Value = .Fields("CharNo").Value.ToString
                    End If


                    ' CharType 1 puts Char in column 2; any other non-null type puts it in column
                    ' 3; a null CharType leaves both blank.
                    If Not IsDBNull(.Fields("CharType").Value) Then
                        If .Fields("CharType").Value = 1 Then
                            GridCP.Rows(mRowIndex).Cells(2).Value = .Fields("Char").Value
                        Else
                            GridCP.Rows(mRowIndex).Cells(3).Value = .Fields("Char").Value
                        End If
                    End If

                    If Not IsDBNull(.Fields("Spec").Value) Then
                        GridCP.Rows(mRowIndex).Cells(4).Value = .Fields("Spec").Value
                    End If

                    ' Reset for each row, so a row without a symbol type shows blank instead of
                    ' the previous row's symbol.
                    mAssignedSC = ""
                    If Not IsDBNull(.Fields("SCSymbolType").Value) Then
                        'get symbol type
                        mSCType = Convert.ToInt32(.Fields("SCSymbolType").Value)
                        If Not IsDBNull(.Fields("SCSymbolValue").Value) Then
                            'get symbolvalue
                            mSCValue = .Fields("SCSymbolValue").Value.ToString
                        Else
                            mSCValue = ""
                        End If

                        Dim mSCNumValue As Integer = 0

                        'convert sc number value to displayable character
                        Select Case mSCType
                            'letter
                            Case 1
                                mAssignedSC = mSCValue
                            ' Type 2 stores a character code as text: "65" shows as ChrW(65), "A".
                            ' A value that does not parse as an integer leaves the cell blank, and
                            ' any type other than 1 or 2 is also blank.
                            Case 2
                                If Integer.TryParse(mSCValue, mSCNumValue) Then
                                    mAssignedSC = ChrW(mSCNumValue).ToString
                                End If
                            Case Else
                                mAssignedSC = ""
                        End Select

                    End If

                    GridCP.Rows(mRowIndex).Cells(5).Value = mAssignedSC

                    If Not IsDBNull(.Fields("EvMethod").Value) Then
                        GridCP.Rows(mRowIndex).Cells(6).Value = .Fields("EvMethod").Value
                    End If

                    If Not IsDBNull(.Fields("SampleSize").Value) Then
                        GridCP.Rows(mRowIndex).Cells(7).Value = .Fields("SampleSize").Value
                    End If

                    If Not IsDBNull(.Fields("Frequency").Value) Then
                        GridCP.Rows(mRowIndex).Cells(8).Value = .Fields("Frequency").Value
                    End If

                    If Not IsDBNull(.Fields("ControlMethod").Value) Then
                        GridCP.Rows(mRowIndex).Cells(9).Value = .Fields("ControlMethod").Value
                    End If

                    If Not IsDBNull(.Fields("ReactionPlan").Value) Then
                        GridCP.Rows(mRowIndex).Cells(10).Value = .Fields("ReactionPlan").Value
                    End If

                End With

                mRowIndex += 1
                rsCP.MoveNext()
            Loop

            If rsCP.State = 1 Then rsCP.Close()

            If CN4.State = 1 Then CN4.Close()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            ' The same close calls as the try block, guarded by state checks so they do nothing
            ' when already closed; any error raised while closing is swallowed so it cannot hide
            ' the original one.
            Try
                If rsCP IsNot Nothing AndAlso rsCP.State = 1 Then rsCP.Close()
                If CN4 IsNot Nothing AndAlso CN4.State = 1 Then CN4.Close()
            Catch
                ' Ignore cleanup errors
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the panel for a new revision. The CP number, original date and format fields are
    ''' copied from the part's latest revision by EffDate, and the rest of the panel is left
    ''' cleared.
    ''' </summary>
    Private Sub cmdRevNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdRevNew.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part")
                Exit Sub
            End If

            ClearPanel3()
            ' Defaults to today, overwritten below if the latest revision has a CPOrigDate.
            dtOrigDate.CustomFormat = DateForm
            dtOrigDate.Value = Date.Today

            isNewRev = True
            ShowCMDButtons()
            SelecetdCPRevRecord = 0

            ' The recordset is closed before its connection so both can be reopened fresh.
            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM cpRev WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
            rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            lblMsg2.Text = rsCPRev.RecordCount & " revision record(s) for this part in database"

            ' Ascending EffDate order makes MoveLast land on the most recent revision.
            If rsCPRev.RecordCount > 0 Then
                rsCPRev.MoveLast()

                With rsCPRev
                    If Not IsDBNull(.Fields("CPNo").Value) Then txtCPNo.Text = .Fields("CPNo").Value
                    If Not IsDBNull(.Fields("CPOrigDate").Value) Then dtOrigDate.Value = .Fields("CPOrigDate").Value
                    If Not IsDBNull(.Fields("FormatNo").Value) Then txtFormatNo.Text = .Fields("FormatNo").Value
                    If Not IsDBNull(.Fields("FormatRevNo").Value) Then txtFormatRevNo.Text = .Fields("FormatRevNo").Value
                    If Not IsDBNull(.Fields("FormatEffDate").Value) Then txtFormatEffDate.Text = .Fields("FormatEffDate").Value
                End With
            End If


            ' Only header values are carried over; the recordset is released, and the save handler
            ' reopens it.
            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Writes every panel field into either a new row or the row matching SelecetdCPRevRecord among
    ''' this part's revisions, commits with UpdateBatch, then refreshes the revision grid.
    ''' </summary>
    Private Sub cmdRevSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdRevSave.Click
        Try
            If SelectedPartRecord = 0 Then
                Exit Sub
            End If

            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord
            rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If isNewRev = False Then
                If rsCPRev.RecordCount > 0 Then
                    rsCPRev.MoveFirst()
                    ' Find searches forward from the current row, so MoveFirst makes it scan the
                    ' whole set of this part's revisions.
                    rsCPRev.Find("AutoRecordNo=" & SelecetdCPRevRecord)
                    If rsCPRev.EOF Then
                        MsgBox("No record")
                        rsCPRev.Close()
                        If CN3.State = 1 Then CN3.Close()
                        Exit Sub
                    End If
                End If
            ElseIf isNewRev = True Then
                ' PartIDRecord is set on the new row below, tying it to the selected part.
                rsCPRev.AddNew()
            End If

            With rsCPRev
                .Fields("PartIDRecord").Value = SelectedPartRecord

                If CB1.Checked = True Then
                    .Fields("CB1").Value = 1
                Else
                    .Fields("CB1").Value = 0
                End If

                If CB2.Checked = True Then
                    .Fields("CB2").Value = 1
                Else
                    .Fields("CB2").Value = 0
                End If

                If CB3.Checked = True Then
                    .Fields("CB3").Value = 1
                Else
                    .Fields("CB3").Value = 0
                End If

                If CB4.Checked = True Then
                    .Fields("CB4").Value = 1
                Else
                    .Fields("CB4").Value = 0
                End If

                .Fields("CPNo").Value = Trim(txtCPNo.Text)
                ' Only the date part is kept, so the picker's time of day is not stored.
                .Fields("CPOrigDate").Value = dtOrigDate.Value.Date
                .Fields("RevNo").Value = Trim(txtCPRevNo.Text)
                .Fields("EffDate").Value = DtRevDate.Value.Date
                .Fields("Reason").Value = cmbReasons.SelectedIndex + 1
                .Fields("ECNo").Value = Trim(txtECNo.Text)
                .Fields("Details").Value = Trim(txtDetails.Text)
                .Fields("KeyContactName").Value = Trim(txtKeyName.Text)
                .Fields("KeyContactPhone").Value = Trim(txtKeyPhone.Text)
                .Fields("SuppPlantAppDate").Value = Trim(txtSuppAppDate.Text)
                .Fields("CustEnggAppDate").Value = Trim(txtCustEnggAppDate.Text)
                .Fields("CustQualApvlDate").Value = Trim(txtCustQAAppDate.Text)
                .Fields("OtherAppDate").Value = Trim(txtOtherAppDate.Text)
                .Fields("FormatNo").Value = Trim(txtFormatNo.Text)
                .Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
                .Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)
                .Fields("Note").Value = Trim(txtNote.Text)
                ' Commits the added or edited row to cpRev through CN3.
                .UpdateBatch()
            End With

            ' After a first save, SelecetdCPRevRecord is taken from the last row, so later saves
            ' in the same session edit that row instead of adding another.
            If isNewRev = True Then
                lblMsg2.Text = "A new record  saved successfully for Part ID=" & mPartID
                rsCPRev.MoveLast()
                SelecetdCPRevRecord = CType(rsCPRev.Fields("AutoRecordNo").Value, Integer)
            Else
                lblMsg2.Text = "A  record  edited and saved successfully for Part ID=" & mPartID
            End If

            ' Cleared here so a second click on save edits the same row.
            isNewRev = False
            ShowCMDButtons()

            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If

            ' Runs after the recordset and connection are closed, so the grid reflects the
            ' committed row.
            FillGridRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the single cpRev row whose AutoRecordNo is SelecetdCPRevRecord after a Yes/No
    ''' confirmation, then refreshes the grid and prepares for a new revision.
    ''' </summary>
    Private Sub cmdRevDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            If SelectedPartRecord = 0 Then
                Exit Sub
            End If

            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
            ConnectCN3()
            ' The filter uses AutoRecordNo alone, so at most one row is returned.
            QueryString = "SELECT * FROM cpRev WHERE AutoRecordNo = " & SelecetdCPRevRecord
            rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsCPRev.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If

            Dim Response As Integer
            ' DefaultButton1 makes Yes the default answer; only No cancels the delete.
            Response = MsgBox("Do you want to really delete record ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question, "Confirm Delete")
            If Response = MsgBoxResult.No Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If

            ' With optimistic locking the Delete is sent to the database immediately, without a
            ' batch update.
            rsCPRev.MoveFirst()
            rsCPRev.Delete(ADODB.AffectEnum.adAffectCurrent)
            lblMsg2.Text = "Rrecord deleted sucessfully. Total records= " & CountPartRevisions("cpRev", SelectedPartRecord)
            isNewRev = True
            ShowCMDButtons()
            ClearPanel3()

            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
            ' The grid is cleared and refilled from the database so the deleted row disappears.
            ClearGridRev()
            FillGridRev()
            ' Reuses the new-revision handler, so the panel is refilled from whichever revision is
            ' now latest for the part.
            cmdRevNew.PerformClick()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the control-plan row panel and marks the next CP save as an insert.
    ''' </summary>
    Private Sub cmdNewCP_Click(sender As System.Object, e As System.EventArgs) Handles cmdNewCP.Click

        SelectedCPRecord = 0
        isNewCP = True
        ShowCMDButtons()
        ClearPanel21()
        cmbSCMark.SelectedIndex = 0
        ' Symbol type 0 matches the case that FillGridCP shows as a blank SC cell.
        SymbolType = 0
        SymbolValue = ""

    End Sub

End Class
