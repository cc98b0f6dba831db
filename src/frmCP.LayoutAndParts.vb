Imports ADODB

Partial Public Class frmCP
    Inherits Form

    ''' <summary>
    ''' Sizes the form to the screen (MyScreenW by MyScreenH less margins) and then places every
    ''' control relative to ones already placed, so the order of the steps below matters: a control
    ''' is positioned only after the controls it refers to.
    ''' </summary>
    Public Sub FormLayout()
        Me.ControlBox = False
        Me.Top = 5
        Me.Left = 10
        Me.Width = MyScreenW - 20
        Me.Height = MyScreenH - 10
        'Set dimensions for controls for appropriate screen resolution of the user
        Dim ctl As Control
        For Each ctl In Me.Panel1.Controls
            ' Width and height scale by MyScreenW/refScreenWidth and MyScreenH/refScreenHeight
            ' using integer division; e.g. with refScreenWidth 1366 and MyScreenW 1920, the width
            ' is 140*1920\1366 = 196, and with refScreenHeight 768 and MyScreenH 1080 the height is
            ' 22*1080\768 = 30.
            If TypeOf ctl Is TextBox Or TypeOf ctl Is DateTimePicker Or TypeOf ctl Is ComboBox Then
                ctl.Width = (140 * MyScreenW) \ refScreenWidth
                ctl.Height = (22 * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ctl.Height *= 2 ' Double the height
                End If
            End If
        Next ctl
        For Each ctl In Me.Panel21.Controls
            If TypeOf ctl Is TextBox Or TypeOf ctl Is DateTimePicker Or TypeOf ctl Is ComboBox Then
                ctl.Width = (250 * MyScreenW) \ refScreenWidth
                ctl.Height = (22 * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ' Height is an Integer, so the product is rounded on assignment; a 15-pixel
                    ' box becomes 37.5, stored as 38.
                    ctl.Height *= 2.5 ' Increase height by 150%
                End If
            End If
        Next ctl
        ' Panel3 entry controls get only the scaled height; their widths stay as designed.
        For Each ctl In Me.Panel3.Controls
            If TypeOf ctl Is TextBox Or TypeOf ctl Is DateTimePicker Or TypeOf ctl Is ComboBox Then
                ctl.Height = (22 * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ctl.Height *= 2.5 ' Increase height by 150%
                End If
            End If
        Next ctl
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        lblMain.Width = MyScreenW * 0.7
        lblMain.Text = "Control plan"
        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2
        gridParts.Top = lblMain.Top + lblMain.Height + 10
        gridParts.Left = 5
        gridParts.Height = MyScreenH * 0.7
        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left
        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = cmdShow.Left
        ' The tab control takes the space to the right of gridParts, from the same top, leaving 50
        ' pixels at the bottom and 25 at the right.
        TC1.Top = gridParts.Top
        TC1.Height = MyScreenH - TC1.Top - 50 ' Adjust for margin and space for buttons
        TC1.Left = gridParts.Left + gridParts.Width + 5
        TC1.Width = MyScreenW - TC1.Left - 25
        TC1.SizeMode = TabSizeMode.Fixed
        ' Fixed size mode with one third of TC1's width per tab, so three tabs span the header;
        ' the result of the division is rounded to an Integer.
        TC1.ItemSize = New Drawing.Size(TC1.Width / 3, 25)
        ' Owner drawing makes TC1_DrawItem paint every tab header.
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed
        Panel1.Height = MyScreenH * 0.88
        Panel1.Left = 2
        Panel1.Width = MyScreenW * 0.21
        Panel1.BackColor = Color.SkyBlue
        gridOPNo.Top = Panel1.Top
        gridOPNo.Height = Panel1.Height
        gridOPNo.Left = Panel1.Left + Panel1.Width + 5
        gridOPNo.Width = MyScreenW * 0.04
        Panel2.Top = gridOPNo.Top
        Panel2.Height = Panel1.Height
        Panel2.Left = gridOPNo.Left + gridOPNo.Width + 2
        ' Depends on TC1 having been sized above, because the first tab page's width comes from
        ' TC1.
        Panel2.Width = TC1.TabPages(0).Width - Panel2.Left - 10
        lblPanel2.Top = 0
        lblPanel2.Left = 2
        lblPanel2.Width = Panel2.Width - 4
        Panel21.Top = lblPanel2.Top + lblPanel2.Height + 2
        Panel21.Height = Panel2.Height * 0.5
        Panel21.Left = 2
        Panel21.Width = Panel2.Width - 4
        Panel22.Top = Panel21.Top + Panel21.Height + 2
        ' Panel22 takes whatever height Panel2 has left below Panel21, less a 2-pixel gap.
        Panel22.Height = Panel2.Height - (Panel21.Top + Panel21.Height) - 2
        Panel22.Left = Panel21.Left
        Panel22.Width = Panel21.Width
        GridCP.Top = 2
        GridCP.Height = Panel22.Height - 10
        GridCP.Left = 2
        GridCP.Width = Panel22.Width - 20
        Panel3.Top = Panel1.Top
        Panel3.Height = Panel1.Height
        Panel3.Left = 5
        Panel3.Width = Panel1.Width * 2.5
        ' lblNote and txtNote are placed from the designer positions of txtDetails and txtKeyName,
        ' which this method leaves where they are.
        lblNote.Left = txtDetails.Left + txtDetails.Width + 5
        txtNote.Left = txtKeyName.Left + txtKeyName.Width + 5
        txtNote.Top = txtKeyName.Top
        txtNote.Height = txtKeyName.Height * 5
        lblPanel3.Top = 0
        lblPanel3.Left = 0
        lblPanel3.Height = 20
        lblPanel3.Width = Panel3.Width
        lblECNo.Top = cmbReasons.Top
        lblECNo.Left = cmbReasons.Left + cmbReasons.Width + 5
        txtECNo.Top = cmbReasons.Top
        txtECNo.Left = lblECNo.Left + lblECNo.Width + 5
        ' The four revision buttons and lblNERev are stacked in one column right of txtNote, each
        ' 5 pixels below the one before.
        cmdRevNew.Top = txtNote.Top
        cmdRevNew.Left = txtNote.Left + txtNote.Width + 5
        cmdRevSave.Top = cmdRevNew.Top + cmdRevNew.Height + 5
        cmdRevSave.Left = cmdRevNew.Left
        cmdRevDuplicate.Top = cmdRevSave.Top + cmdRevSave.Height + 5
        cmdRevDuplicate.Left = cmdRevSave.Left
        cmdRevDelete.Top = cmdRevDuplicate.Top + cmdRevDuplicate.Height + 5
        cmdRevDelete.Left = cmdRevDuplicate.Left
        lblNERev.Top = cmdRevDelete.Top + cmdRevDelete.Height + 5
        lblNERev.Left = cmdRevDelete.Left
        ' GridRev starts 10 pixels below txtOtherAppDate and fills Panel3 down to a 10-pixel
        ' bottom margin.
        GridRev.Top = txtOtherAppDate.Top + txtOtherAppDate.Height + 10
        GridRev.Height = Panel3.Height - GridRev.Top - 10
        GridRev.Width = Panel3.Width - 20
        GridRev.Left = 10
        ' Starts with the parts list shown, so Show is disabled and Hide enabled.
        gridParts.Visible = True
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        lblMsgPanel1.Top = (Label18.Height + Label18.Top) + 16
        lblMsgPanel1.Left = Label18.Left
        Panel4.Top = Panel3.Top
        Panel4.Left = Panel3.Left + Panel3.Width + 5
        cmdExportCAids.Top = cbPrintEPNo.Top + cbPrintEPNo.Height + 20
        cmdExportCAids.Left = cmdExportCP.Left
        lblMsg2.Top = cmdProductAudit.Top + cmdProductAudit.Height + 20
        lblMsg2.Left = 5
        lblMsg2.Width = Panel4.Width - 10
        ' SymbolType and SymbolValue are reset each time the layout runs.
        SymbolType = 0
        SymbolValue = ""
        ' Each of cmdShowpnlCM and cmdShowpnlRP sits just right of its text box, with its clean
        ' button 1 pixel below it.
        cmdShowpnlCM.Top = txtControlMethod.Top
        cmdShowpnlCM.Left = txtControlMethod.Left + txtControlMethod.Width + 1
        cmdClean1.Top = cmdShowpnlCM.Top + cmdShowpnlCM.Height + 1
        cmdClean1.Left = cmdShowpnlCM.Left
        cmdShowpnlRP.Top = txtRP.Top
        cmdShowpnlRP.Left = txtRP.Left + txtRP.Width + 1
        cmdClean2.Top = cmdShowpnlRP.Top + cmdShowpnlRP.Height + 1
        cmdClean2.Left = cmdShowpnlRP.Left
    End Sub
    ''' <summary>
    ''' Paints one tab header per call: the selected tab gets a silver fill and the others white,
    ''' each with a 1-pixel black border and bold 14-point Arial text centered in a 25-pixel-high
    ''' band.
    ''' </summary>
    Private Sub TC1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TC1.DrawItem
        Dim g As Graphics = e.Graphics
        Dim tabPage As TabPage = Me.TC1.TabPages(e.Index)
        Dim br As Brush
        Dim stringFormat As New StringFormat()
        Dim font As New Font("Arial", 14, FontStyle.Bold)
        Dim customTabHeight As Integer = 25 ' Set custom height (in pixels)
        Dim customTabRect As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, customTabHeight)
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        Dim headerText As String = tabPage.Text
        Dim pen As New Pen(Color.Black, 1) ' Thin border
        ' Comparing SelectedIndex with e.Index chooses the fill; both branches draw the same
        ' border and text.
        If TC1.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.Silver)
            g.FillRectangle(br, customTabRect)
            br.Dispose()
            g.DrawRectangle(pen, customTabRect.X, customTabRect.Y, customTabRect.Width - 1, customTabRect.Height - 1)
            br = New SolidBrush(Color.Black)
            g.DrawString(headerText, font, br, customTabRect, stringFormat)
        Else

            br = New SolidBrush(Color.White)
            g.FillRectangle(br, customTabRect)
            br.Dispose()
            g.DrawRectangle(pen, customTabRect.X, customTabRect.Y, customTabRect.Width - 1, customTabRect.Height - 1)

            br = New SolidBrush(Color.Black)
            g.DrawString(headerText, font, br, customTabRect, stringFormat)
        End If
        br.Dispose()
        stringFormat.Dispose()
        pen.Dispose()
        font.Dispose()
    End Sub
    ''' <summary>
    ''' Reloads gridParts from PartBasicData: it reopens CN1, reads every AutoRecordNo and PartID
    ''' ordered by PartID into a two-column grid, then closes the recordset and connection, so later
    ''' clicks work only from the values copied into the cells.
    ''' </summary>
    Public Sub SetAndFillGridParts()
        Try
            ' The recordset is closed before the connection it uses; CN1 is closed here only when
            ' rsParts was open, and ConnectCN1 then opens it again.
            If rsParts.State = ObjectStateEnum.adStateOpen Then
                rsParts.Close()
                If CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
            End If
            ConnectCN1()
            QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
            ' A keyset cursor gives a real RecordCount, which the row count below depends on.
            rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
            gridParts.Rows.Clear()
            gridParts.Columns.Clear()
            gridParts.ColumnCount = 2
            gridParts.Columns(0).Width = 40    ' Set width for Column A (Record No)
            ' Column 0 holds AutoRecordNo and stays hidden; it is what gridParts_CellClick reads
            ' to find a part.
            gridParts.Columns(0).Visible = False
            gridParts.Columns(1).Width = 70  ' Set width for Column B (Part ID)
            gridParts.Columns(0).HeaderText = "Parts List"
            gridParts.CellBorderStyle = DataGridViewCellBorderStyle.None
            gridParts.RowHeadersVisible = False
            gridParts.ColumnHeadersVisible = False
            gridParts.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            ' Enable full row selection
            gridParts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Ensure only one row can be selected at a time
            gridParts.MultiSelect = False
            gridParts.BackgroundColor = Color.White
            ' Set the selection color
            gridParts.DefaultCellStyle.SelectionBackColor = Color.LightGray
            gridParts.DefaultCellStyle.SelectionForeColor = Color.Black
            ' Adjust the DataGridView properties as needed
            gridParts.AllowUserToAddRows = False ' Prevent the user from adding rows
            gridParts.ReadOnly = True ' Make cells read-only
            Dim rCount As Integer = rsParts.RecordCount
            ' Two extra rows stay blank at the end, and with no parts the grid has just two blank
            ' rows; clicking a blank row leads to the empty-cell branch of gridParts_CellClick.
            gridParts.RowCount = rCount + 2
            If rCount > 0 Then
                rsParts.MoveFirst()
                Dim rowIndex As Integer = 0
                While Not rsParts.EOF
                    ' A null field leaves its cell Nothing; a null AutoRecordNo makes that row act
                    ' like a blank row when clicked.
                    If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then
                        gridParts.Rows(rowIndex).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                    End If
                    If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                        gridParts.Rows(rowIndex).Cells(1).Value = rsParts.Fields("PartID").Value
                    End If
                    rsParts.MoveNext()
                    rowIndex += 1
                End While
            End If
            If rsParts.State = ObjectStateEnum.adStateOpen Then
                rsParts.Close()
                If CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Paints every data cell itself and sets Handled, so the selection colors set in
    ''' SetAndFillGridParts do not show for data cells: only the current cell is light blue and all
    ''' others are white, each with its text at a 2-pixel offset and a black border.
    ''' </summary>
    Private Sub gridParts_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles gridParts.CellPainting
        ' Ensure the event is for a valid row and column (not header row or column)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Check if the current cell is selected
            If gridParts.CurrentCell IsNot Nothing AndAlso
           e.RowIndex = gridParts.CurrentCell.RowIndex AndAlso
           e.ColumnIndex = gridParts.CurrentCell.ColumnIndex Then
                ' Fill the background with the selection color
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
            Else
                ' Fill the background with the default color
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            End If
            ' Draw the cell content
            If e.Value IsNot Nothing Then
                ' ToString shows the hidden record number and the PartID as plain text, with no
                ' cell formatting.
                Dim cellValue As String = e.Value.ToString()
                e.Graphics.DrawString(cellValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            ' Draw the cell border
            Using borderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(borderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            ' Indicate the painting is handled
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads a part when a row with a record number is clicked; a blank row instead clears Panel1,
    ''' gridOPNo and GridRev and disables the panels until a real part is chosen.
    ''' </summary>
    Private Sub gridParts_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridParts.CellClick
        Try
            ' Ensure the clicked cell is valid
            If e.RowIndex >= 0 Then
                Dim cell0 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0)
                Dim cell1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1)
                If cell0.Value IsNot Nothing Then
                    ' Val turns the record number text into a number; a text that is not numeric
                    ' gives 0.
                    SelectedPartRecord = Val(cell0.Value.ToString.Trim)
                    ' If PartID was null in the database, cell1.Value is Nothing and ToString
                    ' throws, and the Catch below reports the error.
                    mPartID = cell1.Value.ToString.Trim
                    lblMsgPanel1.Text = ""
                    lblMsg2.Text = ""
                    Panel2.Enabled = True
                    Panel3.Enabled = True
                    ShowSelectedPartRecord()
                Else
                    ' Handle empty cell click
                    lblMsgPanel1.Text = "You clicked an empty cell. Pl select a part to proceed."
                    lblMsg2.Text = "You clicked an empty cell. Pl select a part to proceed."
                    SelectedPartRecord = Nothing
                    mPartID = ""
                    ' Exit Sub after clearing means the second block below never runs for a blank
                    ' row.
                    ClearPanel1()  'Clears Panel1 and Panel2 also
                    ClearGridOPNO()
                    ClearGridRev()
                    Panel2.Enabled = False
                    Panel3.Enabled = False
                    Exit Sub
                End If
            End If
            ' For a part row, this second pass sets SelectedPartRecord from the trimmed text,
            ' calls ShowSelectedPartRecord again, and leaves gridOPNo and Panel3 enabled with
            ' Panel21 and Panel22 disabled.
            If e.RowIndex >= 0 Then
                Dim cell0 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0)
                Dim cell1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1)
                If cell0.Value IsNot Nothing Then
                    SelectedPartRecord = cell0.Value.ToString.Trim
                    mPartID = cell1.Value.ToString.Trim
                    ShowSelectedPartRecord()
                    gridOPNo.Enabled = True
                    Panel21.Enabled = False
                    Panel22.Enabled = False
                    Panel3.Enabled = True
                Else
                    ' Handle empty cell click
                    gridOPNo.Enabled = False
                    Panel21.Enabled = False
                    Panel22.Enabled = False
                    Panel3.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the part typed in txtPartID when Enter is pressed; other keys pass through
    ''' unchanged.
    ''' </summary>
    Private Sub txtPartID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartID.KeyPress  'Handles the enter key
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Setting Handled stops the Enter character from reaching the text box.
            e.Handled = True
            mPartID = Trim(txtPartID.Text)
            ' Doubling single quotes lets the ID sit inside the quoted SQL literal below; an ID
            ' such as AB'1 becomes AB''1, and mPartID keeps that doubled form afterwards.
            mPartID = mPartID.Replace("'", "''")
            Try
                If rsParts IsNot Nothing And rsParts.State = ObjectStateEnum.adStateOpen Then rsParts.Close()
                If CN1 IsNot Nothing And CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
                ConnectCN1()
                QueryString = "SELECT * FROM PartBasicData WHERE PartID = '" & mPartID & "'"
                rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
                ' Check if the record is found
                If rsParts.EOF Then
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Leaving here still runs the Finally block, so the recordset and connection
                    ' are closed when no part matches.
                    Exit Sub
                End If
                rsParts.MoveFirst()
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
                ' ShowSelectedPartRecord runs while rsParts is still open on the matching row; the
                ' Finally block closes it only after that call returns.
                ShowSelectedPartRecord()
                gridOPNo.Enabled = True
            Catch ex As Exception
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If rsParts IsNot Nothing And rsParts.State = ObjectStateEnum.adStateOpen Then rsParts.Close()
                If CN1 IsNot Nothing And CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Prepares GridRev as a read-only grid of 20 rows and 14 columns in 8-point Verdana with
    ''' silver headers; only columns 0 to 6 get widths and names, matching the seven values
    ''' FillGridRev writes.
    ''' </summary>
    Public Sub SetGridRev()
        With GridRev
            .AllowUserToResizeRows = False 'Prevent resizing of rows
            .AllowUserToResizeColumns = False 'Prevent resizing of columns
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .ReadOnly = True
            ' Twenty rows matches the minimum row count FillGridRev sets.
            .RowCount = 20
            .ColumnCount = 14
            .RowHeadersVisible = False
            .Columns(0).Width = 40    'ID  
            ' Column 0 holds the revision record number, hidden and formatted with no decimals.
            .Columns(0).DefaultCellStyle.Format = "N0"
            .Columns(0).Visible = False
            .Columns(1).Width = 70    'CP No
            .Columns(2).Width = 100   'Orig. Date
            .Columns(3).Width = 70   'RevNo
            .Columns(4).Width = 100  'EffDate
            .Columns(5).Width = 200    'Reason
            .Columns(6).Width = 200    'Details
            .Columns(0).Name = "ID."
            .Columns(1).Name = "CP No"
            .Columns(2).Name = "Orig. Date"
            .Columns(3).Name = "Current Rev#"
            .Columns(4).Name = "Eff. Date"
            .Columns(5).Name = "Reason for Revision"
            .Columns(6).Name = "Details of Revision"
        End With
    End Sub
    ''' <summary>
    ''' Custom-paints only selected data cells: white fill, black border, and the value formatted
    ''' with "0.000"; all other cells use the default painting.
    ''' </summary>
    Private Sub GridRev_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridRev.CellPainting
        ' Paint only selected cells of valid rows and columns (not header row or column)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            ' Fill the background with white
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then
                Dim cellValue As String
                ' A numeric value such as 2 is drawn as 2.000, while a String value such as the
                ' dates written by FillGridRev ignores the numeric format and is drawn unchanged.
                cellValue = String.Format("{0:0.000}", e.Value)
                ' Draw the cell content
                e.Graphics.DrawString(cellValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            ' Draw the cell border
            Using borderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(borderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            ' Indicate the painting is handled
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills GridRev with the revision history of the part in SelectedPartRecord, ordered by
    ''' EffDate, writing dates with DateForm and turning the Reason code into text; it needs
    ''' SelectedPartRecord set first, as gridParts_CellClick and txtPartID_KeyPress do.
    ''' </summary>
    Public Sub FillGridRev()
        Try
            ClearGridRev()
            ' On a single-line If the statement after the colon belongs to the Then clause, so
            ' rsCPRev is checked and closed only when CN3 was open.
            If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close() : If rsCPRev.State = ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            ' Nothing compares as zero here, so an unset or zero record number skips the query.
            If SelectedPartRecord <> Nothing Then
                ConnectCN3()
                QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
                rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
            End If
            ' With no revisions for the part the grid stays cleared, only the message is shown,
            ' and the Finally block closes the recordset and connection as the method exits.
            If rsCPRev.RecordCount = 0 Then
                lblMsg2.Text = "No revison history for this part."
                Exit Sub
            End If
            Dim recCount As Integer
            recCount = 0
            ' At least 20 rows are kept; e.g. 5 revisions give 20 rows, while 25 revisions give 27
            ' rows, leaving two blank at the end.
            If rsCPRev.RecordCount < 20 Then
                GridRev.RowCount = 20
            Else
                GridRev.RowCount = rsCPRev.RecordCount + 2
            End If
            rsCPRev.MoveFirst()            'Move to first record
            ' The recCount bound stops writing once every grid row is used, even if records
            ' remain.
            Do While Not rsCPRev.EOF And recCount < GridRev.RowCount      'Fill the grid.
                If Not IsDBNull(rsCPRev.Fields("AutoRecordNo").Value) Then GridRev.Rows(recCount).Cells(0).Value = rsCPRev.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsCPRev.Fields("CPNo").Value) Then GridRev.Rows(recCount).Cells(1).Value = rsCPRev.Fields("CPNo").Value
                If Not IsDBNull(rsCPRev.Fields("CPOrigDate").Value) Then
                    ' The date is kept in dateValue and written as text formatted with DateForm,
                    ' so GridRev_CellPainting draws it unchanged.
                    dateValue = rsCPRev.Fields("CPOrigDate").Value
                    GridRev.Rows(recCount).Cells(2).Value = dateValue.ToString(DateForm)
                End If
                If Not IsDBNull(rsCPRev.Fields("RevNo").Value) Then GridRev.Rows(recCount).Cells(3).Value = rsCPRev.Fields("RevNo").Value
                If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then
                    dateValue = rsCPRev.Fields("EffDate").Value
                    GridRev.Rows(recCount).Cells(4).Value = dateValue.ToString(DateForm)
                End If
                Dim Reason As Byte = 0
                Dim rvalue As String = ""
                If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                    Reason = rsCPRev.Fields("Reason").Value
                    ' Codes 1 to 8 map to the reason texts below; any other code leaves rvalue
                    ' empty, so column 5 shows a blank cell.
                    Select Case Reason
                        Case 1
                            rvalue = "New Document"
                        Case 2
                            rvalue = "Operation(Added)"
                        Case 3
                            rvalue = "Operation(Deleted)"
                        Case 4
                            rvalue = "Sequence(Changed)"
                        Case 5
                            rvalue = "4M Elements revised"
                        Case 6
                            rvalue = "Process Function Revised"
                        Case 7
                            rvalue = "Cotrols(redefined)"
                        Case 8
                            rvalue = "Engineering Change(Customer)"
                    End Select
                    GridRev.Rows(recCount).Cells(5).Value = rvalue
                End If
                If Not IsDBNull(rsCPRev.Fields("Details").Value) Then GridRev.Rows(recCount).Cells(6).Value = rsCPRev.Fields("Details").Value
                recCount += 1
                rsCPRev.MoveNext()              'Move on to next record            
            Loop
            ' After a full fill, the connection and the recordset are closed again by the same
            ' single-line If.
            If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close() : If rsCPRev.State = ObjectStateEnum.adStateOpen Then rsCPRev.Close()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        Finally
            If rsCPRev.State = ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close()
        End Try
    End Sub

End Class
