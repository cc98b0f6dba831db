' Keeps the revision history of the selected part's FMEA, shown in the gridRev grid and edited in
' a panel of controls, by reading and writing the fmeaRev5 table through the shared ADO recordset
' rsFMEARev on connection CN3. FillgridRev lists every revision for SelectedPartRecord in EffDate
' order. Clicking a row takes the AutoRecordNo from column 0 into SelectedRevRecord, and
' ShowSelectedRevRecord loads that record into the panel. cmdRevNew prepares a blank entry and
' sets isNewRev. cmdRevSave then adds a record or updates the found one according to isNewRev, and
' rebuilds the grid. Each method closes any open rsFMEARev and CN3 before it queries again.
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

#Region " FMEA Revision Record "
    Sub FillgridRev()
        Dim i As Integer
        Dim str As String
        Dim xDate As Date
        Dim EffDate As Date
        Dim ReasonCode, ConfiLevel As Double

        ' With no part selected, the grid keeps its previous contents rather than being cleared.
        If SelectedPartRecord = 0 Then Exit Sub
        CleargridRev()

        ' rsFMEARev is shared by every method here, so an earlier open recordset has to be closed
        ' before Open can be called again.
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        ConnectCN3()

        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        ' In ADO, cursor type 1 is a keyset cursor and lock type 3 is optimistic locking, so
        ' RecordCount gives a real count and the rows can be updated.
        rsFMEARev.Open(QueryString, CN3, 1, 3)

        ' This early exit leaves the recordset open; the next method to use it closes it first.
        If rsFMEARev.RecordCount = 0 Then
            Exit Sub
        Else
            i = 0
            ' The grid always shows at least 20 rows, with two spare rows when there are more
            ' records. For example, 25 records give 27 rows and 5 records give 20.
            If rsFMEARev.RecordCount < 20 Then
                gridRev.RowCount = 20
            Else
                gridRev.RowCount = rsFMEARev.RecordCount + 2
            End If
            rsFMEARev.MoveFirst()

            While Not rsFMEARev.EOF And i < gridRev.RowCount

                If IsDBNull(rsFMEARev.Fields("AutoRecordNo").Value) = False Then gridRev.Rows(i).Cells(0).Value = rsFMEARev.Fields("AutoRecordNo").Value
                If IsDBNull(rsFMEARev.Fields("docno").Value) = False Then gridRev.Rows(i).Cells(1).Value = rsFMEARev.Fields("docno").Value

                str = ""
                If IsDBNull(rsFMEARev.Fields("Reason").Value) = False Then

                    ' Reason holds the cmbReasons index saved by cmdRevSave, so codes 0 to 9
                    ' follow the combo order. Any other code leaves the cell as an empty string.
                    ReasonCode = Val(rsFMEARev.Fields("Reason").Value)

                    If ReasonCode = 0 Then
                        str = "New FMEA"
                    ElseIf ReasonCode = 1 Then
                        str = "Operation Added"
                    ElseIf ReasonCode = 2 Then
                        str = "Operation Deleted"
                    ElseIf ReasonCode = 3 Then
                        str = "Sequence Changed"
                    ElseIf ReasonCode = 4 Then
                        str = "Failure Mode(s) Added/Deleted"
                    ElseIf ReasonCode = 5 Then
                        str = "Cause(s) Added/Deleted"
                    ElseIf ReasonCode = 6 Then
                        str = "Rating(s) Revised"
                    ElseIf ReasonCode = 7 Then
                        str = "Optimization Completed"
                    ElseIf ReasonCode = 8 Then
                        str = "FMEA Version changed"
                    ElseIf ReasonCode = 9 Then
                        str = "Other"
                    End If
                    gridRev.Rows(i).Cells(2).Value = str
                End If

                If IsDBNull(rsFMEARev.Fields("scope").Value) = False Then gridRev.Rows(i).Cells(3).Value = rsFMEARev.Fields("scope").Value
                If IsDBNull(rsFMEARev.Fields("CFT").Value) = False Then gridRev.Rows(i).Cells(4).Value = rsFMEARev.Fields("CFT").Value
                If IsDBNull(rsFMEARev.Fields("ProcRespo").Value) = False Then gridRev.Rows(i).Cells(5).Value = rsFMEARev.Fields("ProcRespo").Value

                If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then
                    xDate = CDate(rsFMEARev.Fields("StartDate").Value)
                    gridRev.Rows(i).Cells(6).Value = xDate.ToString(DateForm)
                End If

                If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False Then gridRev.Rows(i).Cells(7).Value = rsFMEARev.Fields("RevNo").Value

                If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then
                    EffDate = CDate(rsFMEARev.Fields("EffDate").Value)
                    gridRev.Rows(i).Cells(8).Value = EffDate.ToString(DateForm)
                End If

                If IsDBNull(rsFMEARev.Fields("Details").Value) = False Then gridRev.Rows(i).Cells(9).Value = rsFMEARev.Fields("Details").Value

                If IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) = False Then
                    ' ConfiLevel is stored one higher than the cmbConfiLevel index, so it is
                    ' shifted back here. For example, a stored 2 becomes 1, which shows
                    ' "Proprietary".
                    ConfiLevel = Val(rsFMEARev.Fields("ConfiLevel").Value) - 1
                    If ConfiLevel = 0 Then
                        str = "Business(Use)"
                    ElseIf ConfiLevel = 1 Then
                        str = "Proprietary"
                    ElseIf ConfiLevel = 2 Then
                        str = "Confidential"
                    End If
                    gridRev.Rows(i).Cells(10).Value = str
                End If

                i = i + 1
                rsFMEARev.MoveNext()
            End While

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Blanks every cell but keeps the row count; FillgridRev then sets the row count for the new
    ''' data.
    ''' </summary>
    Sub CleargridRev()
        Dim i, J As Integer

        If gridRev.Rows.Count <= 0 Then Exit Sub

        For i = 0 To gridRev.RowCount - 1
            For J = 0 To gridRev.ColumnCount - 1
                gridRev.Rows(i).Cells(J).Value = Nothing
            Next J
        Next i

    End Sub
    Private Sub gridRev_CellClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
     Handles gridRev.CellClick

        Dim curCell As DataGridViewCell

        ' Header clicks have RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then
            curCell = gridRev.Rows(e.RowIndex).Cells(0)
            ' Column 0 holds AutoRecordNo. A row without it is a padding row, so clicking it
            ' starts a new revision instead of an edit.
            If curCell.Value IsNot Nothing Then
                SelectedRevRecord = CInt(Val(curCell.Value.ToString))
                isNewRev = False
                ShowCMDButtons()
                lblMessage3.Text = "Selecetd a record for editing."
                ShowSelectedRevRecord()
            Else
                lblMessage3.Text = "You clicked on empty cell (No record to edit)."
                cmdRevNew.PerformClick()
            End If
        End If

    End Sub
    Sub ShowSelectedRevRecord()
        Dim ctrl As Control
        Dim TXT As TextBox

        ' Both a part and a revision must be selected. A zero SelectedRevRecord means nothing has
        ' been picked or saved yet.
        If SelectedPartRecord = 0 Or SelectedRevRecord = 0 Then Exit Sub

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        ConnectCN3()

        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        rsFMEARev.Open(QueryString, CN3, 1, 3)

        If rsFMEARev.RecordCount = 0 Then Exit Sub

        rsFMEARev.MoveFirst()
        ' Find searches forward from the current row, which is why MoveFirst comes first. Reaching
        ' EOF means the AutoRecordNo is not among this part's revisions.
        rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)
        If rsFMEARev.EOF Then Exit Sub

        ' Panel text boxes are emptied first so a null field shows blank instead of the previous
        ' record's text. The combos and date pickers are not reset, so they keep earlier values
        ' when their field is null.
        For Each ctrl In Panel21.Controls
            If TypeOf (ctrl) Is TextBox Then
                TXT = ctrl
                TXT.Text = String.Empty
            End If
        Next

        If IsDBNull(rsFMEARev.Fields("DocNo").Value) = False Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
        ' The stored Reason is used directly as the combo index, the reverse of the mapping in
        ' cmdRevSave.
        If IsDBNull(rsFMEARev.Fields("Reason").Value) = False Then cmbReasons.SelectedIndex = rsFMEARev.Fields("Reason").Value
        If IsDBNull(rsFMEARev.Fields("Scope").Value) = False Then txtScope.Text = rsFMEARev.Fields("Scope").Value
        If IsDBNull(rsFMEARev.Fields("CFT").Value) = False Then txtCFT.Text = rsFMEARev.Fields("CFT").Value
        If IsDBNull(rsFMEARev.Fields("ProcRespo").Value) = False Then txtProcessResp.Text = rsFMEARev.Fields("ProcRespo").Value
        If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then dtStartDate.Value = CDate(rsFMEARev.Fields("StartDate").Value)
        If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False Then txtRevNo.Text = rsFMEARev.Fields("RevNo").Value
        If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then dtEffDate.Value = CDate(rsFMEARev.Fields("EffDate").Value)
        If IsDBNull(rsFMEARev.Fields("Details").Value) = False Then txtDetails.Text = rsFMEARev.Fields("Details").Value
        ' This undoes the +1 offset applied on save.
        If IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) = False Then cmbConfiLevel.SelectedIndex = CInt(rsFMEARev.Fields("ConfiLevel").Value) - 1

        If rsFMEARev.State = 1 Then rsFMEARev.Close()
        If CN3.State = 1 Then CN3.Close()

    End Sub
    Private Sub txtPartID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim PartIDchar As String = ""

        If e.KeyCode = Keys.Enter Then

            ' Pressing Enter looks the trimmed part ID up among all PartBasicData rows. The ID
            ' goes inside quotes in the Find criterion.
            PartIDchar = Trim(txtPartID.Text)

            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If
            ConnectCN1()

            QueryString = "SELECT * FROM PartBasicData"

            rsParts.Open(QueryString, CN1, 1, 3)

            If rsParts.RecordCount = 0 Then
                Exit Sub
            Else
                rsParts.MoveFirst()
                rsParts.Find("PartID='" & PartIDchar & "'")

                If Not rsParts.EOF Then
                    ' mPartID is set only for a part that was found. cmdRevSave checks it before
                    ' writing PartIDRecord.
                    mPartID = PartIDchar
                    ShowSelectedPartRecord()
                Else
                    MsgBox("Part (" & PartIDchar & ") Not found")
                End If
            End If

        End If

    End Sub
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, _
 ByVal e As System.EventArgs) Handles cmdRevNew.Click

        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part.")
            Exit Sub
        End If
        ' The panel is cleared and isNewRev is set before anything is read, so the save that
        ' follows adds a record instead of overwriting the selected one.
        ClearPanel12()
        isNewRev = True
        ShowCMDButtons()

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        ConnectCN3()

        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord

        rsFMEARev.Open(QueryString, CN3, 1, 3)

        If rsFMEARev.RecordCount <> 0 Then
            ' There is no ORDER BY here, so "last" is the last row in the provider's order. Its
            ' document and format fields are copied as defaults for the new revision.
            rsFMEARev.MoveLast()

            If IsDBNull(rsFMEARev.Fields("DocNo").Value) = False Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
            ' Each format field is checked for both DBNull and Nothing before being copied into
            ' its text box.
            If IsDBNull(rsFMEARev.Fields("FormatNo").Value) = False AndAlso rsFMEARev.Fields("FormatNo").Value IsNot Nothing Then txtFormatNo.Text = rsFMEARev.Fields("FormatNo").Value
            If IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) = False AndAlso rsFMEARev.Fields("FormatRevNo").Value IsNot Nothing Then txtFormatRevNo.Text = rsFMEARev.Fields("FormatRevNo").Value
            If IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) = False AndAlso rsFMEARev.Fields("FormatEffDate").Value IsNot Nothing Then txtFormatEffDate.Text = rsFMEARev.Fields("FormatEffDate").Value

        End If

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

    End Sub
    Private Sub cmdRevSave_Click(ByVal sender As System.Object, _
  ByVal e As System.EventArgs) Handles cmdRevSave.Click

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
        rsFMEARev.Open(QueryString, CN3, 1, 3)

        ' isNewRev chooses between positioning on the selected record for an edit and appending
        ' with AddNew.
        If Not isNewRev Then
            If rsFMEARev.RecordCount > 0 Then
                rsFMEARev.MoveFirst()
                rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)
                If rsFMEARev.EOF Then
                    MsgBox("No record")
                    Exit Sub
                End If
            End If
        ElseIf isNewRev Then
            rsFMEARev.AddNew()
        End If

        ' Empty text boxes and unselected combos are skipped. Clearing a field while editing
        ' therefore leaves the stored value unchanged instead of blanking it.
        If mPartID <> "" Then rsFMEARev.Fields("PartIDRecord").Value = SelectedPartRecord
        If txtDocNo.Text <> "" Then rsFMEARev.Fields("DocNo").Value = txtDocNo.Text
        If cmbReasons.SelectedIndex <> -1 Then rsFMEARev.Fields("Reason").Value = cmbReasons.SelectedIndex
        If txtScope.Text <> "" Then rsFMEARev.Fields("Scope").Value = Trim(txtScope.Text)
        If txtCFT.Text <> "" Then rsFMEARev.Fields("CFT").Value = txtCFT.Text
        If txtProcessResp.Text <> "" Then rsFMEARev.Fields("ProcRespo").Value = Trim(txtProcessResp.Text)
        ' Only the date part of each picker value is stored.
        If dtStartDate.Value.Equals(Date.MinValue) = False Then rsFMEARev.Fields("StartDate").Value = dtStartDate.Value.Date
        If txtRevNo.Text <> "" Then rsFMEARev.Fields("RevNo").Value = Trim(txtRevNo.Text)
        If dtEffDate.Value.Equals(Date.MinValue) = False Then rsFMEARev.Fields("EffDate").Value = dtEffDate.Value.Date
        If txtDetails.Text <> "" Then rsFMEARev.Fields("Details").Value = Trim(txtDetails.Text)
        ' The index is stored as index + 1, so the first entry is saved as 1. FillgridRev and
        ' ShowSelectedRevRecord subtract 1 again.
        If cmbConfiLevel.SelectedIndex <> -1 Then rsFMEARev.Fields("ConfiLevel").Value = cmbConfiLevel.SelectedIndex + 1

        If txtFormatNo.Text <> "" Then rsFMEARev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
        If txtFormatRevNo.Text <> "" Then rsFMEARev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
        If txtFormatEffDate.Text <> "" Then rsFMEARev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)

        ' With the optimistic-lock recordset, UpdateBatch writes the pending add or edit to
        ' fmeaRev5.
        rsFMEARev.UpdateBatch()

        If isNewRev Then
            lblMessage3.Text = "A new revison record  saved successfully for Part ID" & Trim(txtPartID.Text)
            ' After an add, the AutoRecordNo is read from the last row, where the new record is
            ' taken to be. That makes it the selected revision, so a later save edits it instead
            ' of adding a duplicate.
            rsFMEARev.MoveLast()
            SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value
        Else
            lblMessage3.Text = "A  rwevision record  edited and saved successfully for Part ID" & Trim(txtPartID.Text)
        End If

        ' Saving always leaves the form in edit mode, so creating another revision needs cmdRevNew
        ' again.
        isNewRev = False
        ShowCMDButtons()

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ' FillgridRev opens the recordset again itself, so the grid shows the saved values in
        ' EffDate order.
        FillgridRev()

    End Sub
#End Region

End Class
