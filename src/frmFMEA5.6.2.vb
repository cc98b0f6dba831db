' Manages revision records and process-step display for a selected part on this form, backed by
' the ADO tables fmeaRev5 and processsteps. The revision handlers and the step methods work
' through shared form state: SelectedPartRecord, SelectedRevRecord, isNewRev and
' SelectedOPRecord1, plus the form-level recordsets rsFMEARev (on CN3) and rsOPNos (on CN2). Each
' database method opens its connection with ConnectCN3 or ConnectCN2, opens the recordset, and
' closes both before returning. A recordset left open is closed before it is reopened. The grid
' methods set the grids up, fill them from the recordsets, and draw each data cell themselves.
Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the latest revision of the selected part into a new fmeaRev5 row, then makes that new
    ''' row the selected revision. If the part has no revisions, it exits without any message.
    ''' </summary>
    Private Sub cmdRevDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDuplicate.Click
        Dim SQLString As String
        Dim rsNew As Recordset
        Try

            rsNew = New Recordset
            SQLString = ""
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY AutoRecordNo"
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If
            ' The query is ordered by AutoRecordNo, so the row copied is the most recently added
            ' one.
            rsFMEARev.MoveLast()
            ' The condition 1=0 returns no rows but still gives the table's field layout, so
            ' AddNew can build a row without loading any data.
            SQLString = "SELECT * FROM fmeaRev5 WHERE 1=0"
            rsNew.Open(SQLString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsNew.AddNew()
            With rsNew
                ' Null source fields are skipped, so those columns are left unassigned in the new
                ' row. AutoRecordNo is not copied, so the new row gets its own key.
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
                ' The cursor uses optimistic locking, so UpdateBatch is the call that writes the
                ' added row to the table.
                .UpdateBatch()
            End With
            rsNew.Close()
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            ' The same ordered query is opened again so that it includes the new row. The last row
            ' is then taken as the copy.
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsFMEARev.MoveLast()
            ' Later edit and delete actions act on SelectedRevRecord, so from here on they apply
            ' to the duplicate and not to the original.
            SelectedRevRecord = CInt(rsFMEARev.Fields("AutoRecordNo").Value)
            isNewRev = False
            ShowCMDButtons()

            lblMessage3.Text = "A  revision record  edited and duplicated and saved successfully for Part ID" & Trim(txtPartID.Text)
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ' The revision grid is refilled only after rsFMEARev and CN3 are closed.
            FillgridRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected revision row after asking for confirmation, reports how many revisions
    ''' the part has left, and puts the form back into new-revision mode. All three guard values
    ''' must be set, and the form must not already be in new-revision mode.
    ''' </summary>
    Private Sub cmdRevDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            If SelectedPartRecord = 0 Or isNewRev Or SelectedRevRecord = 0 Then
                MsgBox(" Pl select part, OPNO and element to delete.")
                Exit Sub
            End If
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub
            ' Closes a recordset left open by an earlier call, because Open fails on a recordset
            ' that is already open.
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE AutoRecordNo=" & SelectedRevRecord
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
                Exit Sub
            End If
            rsFMEARev.MoveFirst()
            ' Delete on the current row of this keyset cursor removes the row straight away,
            ' before the count query below runs.
            rsFMEARev.Delete()
            Dim cmdCount As New ADODB.Command
            cmdCount.ActiveConnection = CN3
            ' The ? placeholder is bound to SelectedPartRecord as a 4-byte integer input
            ' parameter.
            cmdCount.CommandText = "SELECT COUNT(*) FROM fmeaRev5 WHERE PartIDRecord = ?"
            cmdCount.Parameters.Append(cmdCount.CreateParameter("PartIDRecord", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedPartRecord))
            Dim rsCount As New Recordset
            rsCount.Open(cmdCount)
            ' Example: if a part had 3 revisions and one is deleted, the count query returns 2 and
            ' the label shows 2.
            lblMessage3.Text = "Rrecord deleted sucessfully. Total record(s) after deletion= " & rsCount.Fields(0).Value
            rsCount.Close()
            isNewRev = True
            ShowCMDButtons()
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ClearPanel12()
            CleargridRev()
            FillgridRev()
            ' PerformClick runs the cmdRevNew handler as if the user had clicked it, leaving the
            ' form ready for a new revision entry.
            cmdRevNew.PerformClick()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Empties only TextBoxes that are direct children of Panel12. Text boxes inside nested
    ''' containers are not reached by this loop.
    ''' </summary>
    Sub ClearPanel12()
        Dim oneControl As Control
        Dim oneTextBox As TextBox
        For Each oneControl In Panel12.Controls
            If TypeOf oneControl Is TextBox Then
                oneTextBox = oneControl
                oneTextBox.Text = String.Empty
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sizes and places the operation grid and the two panels relative to Panel11. Example: with
    ''' Panel11 at 600×400, gridOPNo is 200 high and 84 wide at left 10, Panel21 starts at 96 with
    ''' width 600, and Panel22 starts at 698 with width 900.
    ''' </summary>
    Sub Layout_TabPage2()
        gridOPNo.Top = 2
        gridOPNo.Height = Panel11.Height * 0.5
        gridOPNo.Width = Panel11.Width * 0.14
        gridOPNo.Left = 10

        Panel21.Top = gridOPNo.Top
        Panel21.Height = Panel11.Height
        Panel21.Left = gridOPNo.Left + gridOPNo.Width + 2
        Panel21.Width = Panel11.Width

        lblPanel21.Top = 0
        lblPanel21.Left = 0
        lblPanel21.Width = Panel21.Width

        Panel22.Top = Panel21.Top
        Panel22.Height = Panel21.Height
        Panel22.Left = Panel21.Left + Panel21.Width + 2
        Panel22.Width = Panel21.Width * 1.5

        lblPanel22.Top = 0
        lblPanel22.Width = Panel22.Width

        GroupBox1.Top = lblPanel22.Top + lblPanel22.Height
        GroupBox1.Width = Panel22.Width
        GridElements.Top = GroupBox1.Top + GroupBox1.Height + 5
        ' GridElements fills the rest of Panel22 below GroupBox1, less a 20-pixel margin. Example:
        ' with Panel22 400 high and GroupBox1 at top 20 with height 100, the grid starts at 125
        ' and is 260 high.
        GridElements.Height = Panel22.Height - (GroupBox1.Top + GroupBox1.Height) - 20
        GridElements.Left = 2
        GridElements.Width = Panel22.Width - 4

        ' Placed just under Label35, so moving that label also moves this message.
        lblMsgPanel21.Top = Label35.Top + Label35.Height + 5
        lblMsgPanel21.Left = 5

    End Sub
    Sub Defaults_Tabpage2()
        lblMsgPanel21.Text = ""
    End Sub
    ''' <summary>
    ''' Column 0 holds the hidden AutoRecordNo key and column 1 shows the operation number. Sorting
    ''' is turned off so rows stay in the order FillGridOPNO writes them.
    ''' </summary>
    Sub SetGridOPNO()
        Dim intJ As Integer
        With gridOPNo
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowCount = 10
            .ColumnCount = 2
            .RowHeadersVisible = False
            For intJ = 0 To gridOPNo.ColumnCount - 1
                gridOPNo.Columns(intJ).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Columns(0).Width = 40
            .Columns(0).Visible = False
            .Columns(1).Width = 40
        End With
    End Sub
    ''' <summary>
    ''' Draws every data cell itself: light blue for the current cell and white for the others, with
    ''' the text inset by 2 pixels and a black border. Setting Handled stops the grid's default
    ''' painting. Header cells, with index -1, keep the default look.
    ''' </summary>
    Private Sub gridOPNo_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridOPNo.CellPainting
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim Highlight As Boolean = (gridOPNo.CurrentCell IsNot Nothing) AndAlso e.RowIndex = gridOPNo.CurrentCell.RowIndex AndAlso e.ColumnIndex = gridOPNo.CurrentCell.ColumnIndex
            If Highlight Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            End If
            If e.Value IsNot Nothing Then
                Dim str As String = e.Value.ToString
                e.Graphics.DrawString(str, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            Using pen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the part's process steps, ordered by opno, into gridOPNo. A keyset cursor is used
    ''' because it reports a real RecordCount for sizing the grid. Rows past the last record are not
    ''' cleared here; ClearGridOPNO does that.
    ''' </summary>
    Sub FillGridOPNO()
        If SelectedPartRecord = 0 Then Exit Sub
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If
        ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsOPNos.RecordCount = 0 Then
            lblmessage1.Text = "No record for this PartID"
            Exit Sub
        End If
        Dim intRow As Integer = 0
        ' Keeps at least 20 rows, otherwise two more than the record count. Example: 5 steps gives
        ' 20 rows, and 25 steps gives 27.
        If rsOPNos.RecordCount < 20 Then gridOPNo.RowCount = 20 Else gridOPNo.RowCount = rsOPNos.RecordCount + 2
        rsOPNos.MoveFirst()
        Do While Not rsOPNos.EOF
            If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then gridOPNo.Rows(intRow).Cells(0).Value = rsOPNos.Fields("AutoRecordNo").Value
            ' The operation number is stored as text, while the key in column 0 keeps its database
            ' value for the click handler to read.
            If Not IsDBNull(rsOPNos.Fields("opno").Value) Then gridOPNo.Rows(intRow).Cells(1).Value = rsOPNos.Fields("opno").Value.ToString
            intRow = intRow + 1
            rsOPNos.MoveNext()
        Loop
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Blanks every cell by setting it to DBNull.Value. The row and column counts stay as they are.
    ''' </summary>
    Sub ClearGridOPNO()
        Dim intJ As Integer
        Dim intK As Integer
        If gridOPNo.Rows.Count > 0 Then
            For intJ = 0 To gridOPNo.RowCount - 1
                For intK = 0 To gridOPNo.ColumnCount - 1
                    gridOPNo.Rows(intJ).Cells(intK).Value = DBNull.Value
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Whatever column is clicked, the key is read from hidden column 0 of that row. A filled row
    ''' loads its operation details and elements and enables the element panel; an empty row
    ''' disables it and resets SelectedOPRecord1 to 0.
    ''' </summary>
    Private Sub gridOPNo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellClick
        If e.RowIndex >= 0 Then
            Dim currentCellValue As DataGridViewCell
            currentCellValue = gridOPNo.Rows(e.RowIndex).Cells(0)
            If currentCellValue.Value IsNot Nothing Then
                ' Val reads the leading number of the text, so text that is not a number gives 0.
                SelectedOPRecord1 = Val(currentCellValue.Value.ToString)
                Panel22.Enabled = True
                GroupBox1.Enabled = True
                lblMsgPanel21.Text = "OP: " & SelectedOPNo2 & " for Part ID: " & mPartID
                ShowSelectedOPRecord1()
                lblmessage1.Text = "."
                Panel22.Enabled = True
                GroupBox1.Enabled = True
                FillgridElements()
            Else
                lblMsgPanel21.Text = "You clicked on a empty record."
                Panel22.Enabled = False
                GroupBox1.Enabled = False
                SelectedOPRecord1 = 0
            End If
        Else
            ' It is a header or out-of-bounds click, ignore it.
        End If
    End Sub
    ''' <summary>
    ''' Shows the name, machine and function of the step whose key is SelectedOPRecord1. A null
    ''' field leaves that text box holding its previous text.
    ''' </summary>
    Sub ShowSelectedOPRecord1()
        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then Exit Sub
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If
        ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE AutoRecordNo=" & SelectedOPRecord1 & ""
        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsOPNos.RecordCount = 0 Then Exit Sub
        If Not IsDBNull(rsOPNos.Fields("OPName").Value) AndAlso Not IsDBNull(rsOPNos.Fields("OPName").Value) Then txtOpName.Text = rsOPNos.Fields("OPName").Value
        If Not IsDBNull(rsOPNos.Fields("Machine").Value) AndAlso Not IsDBNull(rsOPNos.Fields("Machine").Value) Then txtMachine.Text = rsOPNos.Fields("Machine").Value
        If Not IsDBNull(rsOPNos.Fields("Function").Value) AndAlso Not IsDBNull(rsOPNos.Fields("Function").Value) Then txtFn.Text = rsOPNos.Fields("Function").Value
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Read-only four-column grid with 20 starting rows. Column 0 holds the hidden ID formatted as
    ''' N0, followed by the element type, the element and its function.
    ''' </summary>
    Sub SetGridElements()
        With GridElements
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowCount = 20
            .ColumnCount = 4
            .RowHeadersVisible = False
            .Columns(0).Width = 40
            .Columns(0).DefaultCellStyle.Format = "N0"
            .Columns(0).Visible = False
            .Columns(1).Width = 80
            .Columns(2).Width = 200
            .Columns(3).Width = 200
            .Columns(0).Name = "ID."
            .Columns(1).Name = "Element Type"
            .Columns(2).Name = "Element"
            .Columns(3).Name = "Function of Element."
        End With
    End Sub
    ''' <summary>
    ''' Uses the same custom drawing as gridOPNo, except that it builds a new SolidBrush for each
    ''' cell fill instead of using the shared Brushes.
    ''' </summary>
    Private Sub GridElements_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles GridElements.CellPainting
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim Highlight As Boolean = (GridElements.CurrentCell IsNot Nothing) AndAlso e.RowIndex = GridElements.CurrentCell.RowIndex AndAlso e.ColumnIndex = GridElements.CurrentCell.ColumnIndex
            If Highlight Then
                e.Graphics.FillRectangle(New SolidBrush(Color.LightBlue), e.CellBounds)
            Else
                e.Graphics.FillRectangle(New SolidBrush(Color.White), e.CellBounds)
            End If
            If e.Value IsNot Nothing Then
                Dim str As String = e.Value.ToString
                e.Graphics.DrawString(str, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            Using pen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True
        End If
    End Sub
End Class
