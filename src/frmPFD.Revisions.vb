' Handles the operation delete and the PFD revision New, Save and Delete buttons on frmPFD, using
' several ADODB connections. Deleting an operation first counts the rows tied to it in Elements,
' CP, FModes and FMCauses. It shows those counts in a confirmation box, then deletes the linked
' rows before the ProcessSteps row itself. The revision handlers share the rsPFDRev recordset, the
' IsNewRev flag and SelecetdRevID: New sets IsNewRev, Save either appends a row or finds the row
' by SelecetdRevID and updates it, and Delete finds and removes that row. Each handler catches any
' exception and shows its message in a box.
Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

#Region "OP No"
    ''' <summary>
    ''' Deletes the selected operation and the rows tied to it by its record ID once the user
    ''' confirms; it needs a selected part and a stored operation, not a new one.
    ''' </summary>
    Private Sub cmdDeleteOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteOP.Click
        Try
            Dim RecordCounte As Integer
            Dim RecordCounta As Integer
            Dim RecordCountc As Integer
            Dim RecordCountf As Integer
            Dim Prompt As String
            Dim SQL As String
            Dim response As MsgBoxResult

            If SelectedPartRecord = 0 Then
                MsgBox("Please select a Part and OPNo to delete", vbOKOnly, Nothing)
                Exit Sub
            End If

            ' isNewOP rejects a blank new-operation form, since its SelectedOPRecord does not
            ' point at a stored ProcessSteps row.
            If isNewOP Or SelectedOPRecord = 0 Then
                MsgBox("Please select an OPNO to delete", vbOKOnly, Nothing)
                Exit Sub
            End If

            RecordCounte = 0
            RecordCountc = 0
            RecordCountf = 0
            RecordCounta = 0
            ' One recordset serves all four count queries, so each Open must be followed by the
            ' Close after Total is read.
            Dim rstCheck As New ADODB.Recordset

            ' Check Elements in CN2
            If CN2.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN2()
            ' COUNT(*) returns a single row even when nothing matches, so reading Total gives 0
            ' rather than failing.
            SQL = "SELECT Count(*) as Total FROM Elements WHERE OPRecordID=" & SelectedOPRecord
            rstCheck.Open(SQL, CN2, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            RecordCounte = rstCheck.Fields("Total").Value
            rstCheck.Close()

            ' Check Control Plan Entries in CN4
            If CN4.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN4()
            SQL = "SELECT Count(*) as Total FROM CP WHERE OPNoRecord=" & SelectedOPRecord
            rstCheck.Open(SQL, CN4, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            RecordCountc = rstCheck.Fields("Total").Value
            rstCheck.Close()

            ' Check Failure Modes in CN5
            If CN5.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN5()
            SQL = "SELECT Count(*) as Total FROM FModes WHERE OPRecordID=" & SelectedOPRecord
            rstCheck.Open(SQL, CN5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            RecordCountf = rstCheck.Fields("Total").Value
            rstCheck.Close()

            ' Check Failure Causes in CN6
            If CN6.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN6()
            SQL = "SELECT Count(*) as Total FROM FMCauses WHERE OPRecordID=" & SelectedOPRecord
            rstCheck.Open(SQL, CN6, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            RecordCounta = rstCheck.Fields("Total").Value
            rstCheck.Close()

            ' Prompt User
            If RecordCounte > 0 Or RecordCountc > 0 Or RecordCountf > 0 Or RecordCounta > 0 Then
                Prompt = "The following associated records exist. Do you want to continue deleting?" & vbCrLf & vbCrLf
                Prompt &= "→ " & RecordCounte & " Element(s)" & vbCrLf
                Prompt &= "→ " & RecordCountc & " Control Plan Entry(s)" & vbCrLf
                Prompt &= "→ " & RecordCountf & " Failure Mode(s)" & vbCrLf
                Prompt &= "→ " & RecordCounta & " Failure Cause(s)" & vbCrLf

                ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the
                ' cascading delete.
                response = MsgBox(Prompt, vbYesNo + vbQuestion + vbDefaultButton2, "Confirm Cascading Delete")
            Else
                Prompt = "No associated records found. Delete this Operation?"
                response = MsgBox(Prompt, vbYesNo + vbQuestion, "Confirm Deletion")
            End If

            If response = MsgBoxResult.No Then Exit Sub

            ' Perform deletions
            If CN2.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN2()
            CN2.Execute("DELETE FROM Elements WHERE OPRecordID=" & SelectedOPRecord)

            If CN4.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN4()
            CN4.Execute("DELETE FROM CP WHERE OPNoRecord=" & SelectedOPRecord)

            If CN5.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN5()
            CN5.Execute("DELETE FROM FModes WHERE OPRecordID=" & SelectedOPRecord)

            If CN6.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN6()
            CN6.Execute("DELETE FROM FMCauses WHERE OPRecordID=" & SelectedOPRecord)

            If CN2.State = ADODB.ObjectStateEnum.adStateClosed Then ConnectCN2()
            CN2.Execute("DELETE FROM ProcessSteps WHERE AutoRecordNo=" & SelectedOPRecord)

            ' The connections are closed only on this success path; an exception jumps past these
            ' lines and leaves them open.
            If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()
            If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then CN4.Close()
            If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then CN5.Close()
            If CN6.State = ADODB.ObjectStateEnum.adStateOpen Then CN6.Close()

            MsgBox("Operation deleted successfully.", vbOKOnly, Nothing)
            ' The grid is cleared and refilled so the deleted operation disappears, then the New
            ' button click puts the form back into new-operation mode.
            CleargridOPNO()
            FillGridOPNo()


            cmdNewOP.PerformClick()
            ShowCMDButtons()
            lblMachine.Visible = False

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub


#End Region

#Region "Revision Section"
    ''' <summary>
    ''' Prepares the panel for a new revision by clearing inputs and zeroing SelecetdRevID; setting
    ''' IsNewRev makes Save append a row rather than edit one.
    ''' </summary>
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevNew.Click
        Try
            ClearPanel4()
            SelecetdRevID = 0
            cmbReasons.SelectedIndex = 0
            IsNewRev = True
            ShowCMDButtons()
            'chooce the PartRecord='same part, check the record count, move to last and return PFDNO to show
            If SelectedPartRecord Then
                Close_rsPFDRev()
                ConnectCN3()
                ' Rows are sorted by EffDate, so MoveLast reaches the latest revision and its
                ' PFDNo prefills the new one; with revisions dated January and March, March's
                ' PFDNo is used.
                QueryString = "SELECT * FROM PFDRev WHERE PartIDrecord=" & SelectedPartRecord & " ORDER BY EffDate"
                rsPFDRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                lblMessage2.Text = rsPFDRev.RecordCount & " revision record(s) for this part in database"

                If Not rsPFDRev.RecordCount = 0 Then
                    rsPFDRev.MoveLast()
                    ' AndAlso skips the comparison with "" when the field is DBNull, because that
                    ' comparison would throw.
                    If Not IsDBNull((rsPFDRev.Fields("PFDNo").Value)) AndAlso (rsPFDRev.Fields("PFDNo").Value) <> "" Then
                        txtPFDNo.Text = rsPFDRev.Fields("PFDNo").Value
                    End If
                End If
            Else
                MsgBox("Please select a part", vbOKOnly, Nothing)
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the panel fields either to a new PFDRev row or to the row whose AutoRecordNo equals
    ''' SelecetdRevID, depending on IsNewRev.
    ''' </summary>
    Private Sub cmdRevSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevSave.Click
        Try
            Dim sqlS As String

            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part", vbOKOnly, Nothing)
                Exit Sub
            End If

            ' The recordset and CN3 are closed first, so the Open below starts fresh and loads
            ' only the current part's revisions.
            If rsPFDRev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsPFDRev.Close()
                If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            End If
            ConnectCN3()

            sqlS = "SELECT * FROM PFDRev WHERE PartIDRecord=" & SelectedPartRecord & " ORDER BY EffDate"

            ' A keyset cursor with optimistic locking gives an updatable recordset that reports
            ' RecordCount.
            rsPFDRev.Open(sqlS, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            lblMessage2.Text = rsPFDRev.RecordCount & " revision record(s) for this part in database"

            If Not IsNewRev Then
                ' Find searches forward from the current row, so MoveFirst makes it scan every
                ' revision of the part; when no row matches, EOF is True.
                rsPFDRev.MoveFirst()
                rsPFDRev.Find("AutoRecordNo=" & SelecetdRevID)
                If rsPFDRev.EOF Then
                    MsgBox("No record")
                    Exit Sub
                End If
            ElseIf IsNewRev Then
                rsPFDRev.AddNew()
            End If

            ' The same assignments serve both paths; when editing, they overwrite the row Find
            ' positioned on.
            rsPFDRev.Fields("PartIDRecord").Value = SelectedPartRecord
            rsPFDRev.Fields("PFDNo").Value = Trim(txtPFDNo.Text)
            rsPFDRev.Fields("Reason").Value = Trim(cmbReasons.Text)
            rsPFDRev.Fields("RevNo").Value = Trim(txtPFDRevNo.Text)
            rsPFDRev.Fields("EffDate").Value = dtPFDRevDate.Value.Date
            rsPFDRev.Fields("Details").Value = Trim(txtDetails.Text)
            rsPFDRev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
            rsPFDRev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
            ' FormatEffDate is stored as trimmed text, while EffDate stores only the date part of
            ' the picker value.
            rsPFDRev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)
            rsPFDRev.UpdateBatch(ADODB.AffectEnum.adAffectAll) ' update all changes made in the recordset back to the database.
            ' The grid is enabled only when the part has at least one revision row.
            If rsPFDRev.RecordCount = 0 Then
                gridPFDRev.Enabled = False
            Else
                gridPFDRev.Enabled = True
            End If

            If IsNewRev Then
                lblMessage2.Text = "A new revision record with Rev.#  " & Trim(txtPFDRevNo.Text) & " saved successfully for Part ID" & Trim(txtPartID.Text)
                ' For a new row, AutoRecordNo is taken from the last row and kept in
                ' SelecetdRevID; because IsNewRev is then cleared, a second Save edits that row
                ' instead of adding another.
                rsPFDRev.MoveLast()
                SelecetdRevID = rsPFDRev.Fields("AutoRecordNo").Value
            Else
                lblMessage2.Text = "A revision record with Rev.#  " & Trim(txtPFDRevNo.Text) & " edited and saved successfully for Part ID" & mPartID
            End If
            IsNewRev = False
            ShowCMDButtons()
            ' The recordset and connection are closed before FillgridPFDRev repopulates the grid.
            If (rsPFDRev.State = ADODB.ObjectStateEnum.adStateOpen) Then
                rsPFDRev.Close()
                If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            End If
            FillgridPFDRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the revision identified by SelecetdRevID after confirmation; it refuses while the
    ''' panel is in new-revision mode.
    ''' </summary>
    Private Sub cmdRevDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            If IsNewRev Then
                MsgBox("Please select a recod to delete from Grid", vbOKOnly, Nothing)
                Exit Sub
            End If
            ' After Open_rsPFDRev the recordset is searched from its first row; each early exit
            ' and the normal path close it through Close_rsPFDRev.
            Open_rsPFDRev()

            rsPFDRev.MoveFirst()
            rsPFDRev.Find("AutoRecordNo=" & SelecetdRevID)
            If rsPFDRev.EOF Then
                MsgBox("No record")
                Close_rsPFDRev()
                Exit Sub
            End If

            If MsgBox("Do you want to really delete record ?", vbQuestion + vbYesNo, "Confirm Delete") = vbNo Then
                Close_rsPFDRev()
                Exit Sub
            End If
            If rsPFDRev.EOF Or rsPFDRev.BOF Then
                Close_rsPFDRev()
                Exit Sub
            End If
            ' Delete removes the row Find positioned on, and the label then reports RecordCount as
            ' read straight afterwards.
            rsPFDRev.Delete()
            lblMessage2.Text = "Revision ercord deleetd, after deleting, total Records= " & rsPFDRev.RecordCount
            Close_rsPFDRev()
            ClearPanel2()
            FillgridPFDRev()
            ' Clicking New resets the panel and sets IsNewRev, so the deleted ID is not saved or
            ' deleted again; the grid is then cleared and refilled.
            cmdRevNew.PerformClick()

            ShowCMDButtons()
            CleargridPFDRev()
            FillgridPFDRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub


#End Region
End Class
