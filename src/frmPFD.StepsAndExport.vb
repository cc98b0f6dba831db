' Handles the part, process-step and revision sections of the process flow diagram form, and
' exports the chart to Excel. A part is chosen by clicking gridParts or by typing its ID and
' pressing Enter; either way SelectedPartRecord is set and ShowSelectedPartRecord fills Panel1,
' looks up the customer code and refills the step and revision grids. Clicking a grid row loads
' that record into its panel and clears the matching new-record flag. A blank row or the New
' button returns to new-record mode, and Save writes the panel back and refills the grid. Database
' access follows one order: close the shared recordset and its connection if open, reconnect, open
' (mostly through OpenWithKey), read or write, then close.
Imports ADODB
Imports Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

#Region "Part"
    ''' <summary>
    ''' Loads the part chosen by SelectedPartRecord into Panel1, with the customer's name, location
    ''' and SCode in lbl8. It then puts the step and revision panels into new-record mode and
    ''' refills both grids for the part.
    ''' </summary>
    Public Sub ShowSelectedPartRecord()
        ' Local recordset for the customer lookup on CN8, kept apart from rsParts.
        Dim rs As Recordset
        Try
            ' 0 is what gridParts_CellClick sets for a blank row, so nothing is loaded in that
            ' state.
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select Part ID")
                Exit Sub
            End If
            If rsParts.State = 1 Then rsParts.Close()
            ' Both are closed before reconnecting, since ADO will not open a recordset that is
            ' already open.
            If CN1.State = 1 Then CN1.Close()
            ConnectCN1()
            OpenWithKey(rsParts, CN1, "SELECT * FROM PartBasicData WHERE AutoRecordNo=?", SelectedPartRecord)
            ' A key with no row leaves Panel1 and both grids showing the previous part.
            If rsParts.RecordCount = 0 Then Exit Sub
            ' Clearing before filling means a null column leaves its box empty instead of keeping
            ' the previous part's value.
            ClearPanel1()
            rsParts.MoveFirst()
            If Not IsDBNull(rsParts.Fields("PartID").Value) Then txtPartID.Text = rsParts.Fields("PartID").Value
            If Not IsDBNull(rsParts.Fields("PlantLocation").Value) Then txtLocation.Text = rsParts.Fields("PlantLocation").Value
            If Not IsDBNull(rsParts.Fields("PartName").Value) Then txtPartName.Text = rsParts.Fields("PartName").Value
            If Not IsDBNull(rsParts.Fields("PartNo").Value) Then txtPartNo.Text = rsParts.Fields("PartNo").Value
            If Not IsDBNull(rsParts.Fields("Model").Value) Then txtModel.Text = rsParts.Fields("Model").Value
            If Not IsDBNull(rsParts.Fields("ModelYear").Value) Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
            If Not IsDBNull(rsParts.Fields("Platform").Value) Then txtPlatform.Text = rsParts.Fields("Platform").Value
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
            ' The date pickers are set only when a date is stored; a null keeps whatever
            ' ClearPanel1 left there.
            If Not IsDBNull(rsParts.Fields("Keydate").Value) Then dtKeyDate.Value = CDate(rsParts.Fields("Keydate").Value)
            If Not IsDBNull(rsParts.Fields("Origindate").Value) Then dtOriginDate.Value = CDate(rsParts.Fields("Origindate").Value)

            ' The customer globals are reset first, so a part with no customer shows empty lines
            ' instead of the previous part's customer.
            MyCustName = "" : MyCustLocation = "" : MyCustSCode = ""
            If Not IsDBNull(rsParts.Fields("Customer").Value) Then MyCustName = Trim(rsParts.Fields("Customer").Value)
            If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            ' The part row is no longer needed, so rsParts and CN1 are closed before the customer
            ' lookup opens CN8.
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()

            ' One customer name can have several locations; the SCode is the one of the part's
            ' customer plant location.
            ConnectCN8()
            Dim cmdCust As New ADODB.Command
            cmdCust.ActiveConnection = CN8
            cmdCust.CommandText = "SELECT * FROM Customers WHERE Name = ? AND Location = ?"
            ' Name and location are sent as parameters, so quotes in them need no escaping; an
            ' empty name and location match only rows storing empty strings, because NULL never
            ' equals a value in SQL.
            cmdCust.Parameters.Append(cmdCust.CreateParameter("Name", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, MyCustName))
            cmdCust.Parameters.Append(cmdCust.CreateParameter("Location", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, MyCustLocation))
            rs = New Recordset
            ' The command's ActiveConnection supplies the connection, so the second argument of
            ' Open is left empty.
            rs.Open(cmdCust, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' AndAlso stops before reading a field at EOF; with no matching customer MyCustSCode
            ' stays empty.
            If Not rs.EOF AndAlso Not IsDBNull(rs.Fields("SCode").Value) Then MyCustSCode = rs.Fields("SCode").Value
            If rs.State = 1 Then rs.Close()
            If CN8.State = 1 Then CN8.Close()
            ' Three lines: customer name, plant location and SCode.
            lbl8.Text = MyCustName & vbCrLf & MyCustLocation & vbCrLf & MyCustSCode

            ' A step or revision chosen for the previous part does not belong to this one, so both
            ' panels start in new-record mode.
            SelectedOPRecord = 0
            isNewOP = True
            ClearPanel2()
            SelecetdRevID = 0
            IsNewRev = True
            ClearPanel4()
            ' Called after both flags are set, so both panels show their new-record buttons.
            ShowCMDButtons()
            CleargridOPNO()
            FillGridOPNo()
            ' FillgridPFDRev clears its own grid first, so no CleargridPFDRev call is needed
            ' before it.
            FillgridPFDRev()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens rs on cn for a query whose single "?" takes a record number, as a keyset, optimistic
    ''' recordset.
    ''' </summary>
    Private Sub OpenWithKey(ByVal rs As Recordset, ByVal cn As Connection, ByVal sql As String, ByVal key As Integer)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = cn
        cmd.CommandText = sql
        ' adInteger with size 4 carries a 32-bit key such as AutoRecordNo or PartIDRecord.
        cmd.Parameters.Append(cmd.CreateParameter("Key", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, key))
        ' QueryString keeps the SQL text with its "?" marker, not the key value.
        QueryString = sql
        ' A Recordset is a reference type, so although rs is passed ByVal this opens the caller's
        ' recordset, for example rsParts.
        rs.Open(cmd, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
    End Sub

    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        ' Show and Hide are kept opposite, so only the button that changes gridParts' visibility
        ' is enabled.
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        gridParts.Visible = True
    End Sub

    Private Sub cmdHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHide.Click
        cmdShow.Enabled = True
        cmdHide.Enabled = False
        gridParts.Visible = False
    End Sub

    ''' <summary>
    ''' Column 0 holds the part's AutoRecordNo and column 1 its PartID. A blank row clears the part
    ''' and disables the step and revision panels until a part is chosen.
    ''' </summary>
    Private Sub gridParts_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridParts.CellClick
        Try
            ' Header clicks give RowIndex -1.
            If e.RowIndex < 0 Then Exit Sub
            Dim cell0 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0)
            Dim cell1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1)
            ' An empty column 0 marks a blank row; its other cells are not read.
            If cell0.Value IsNot Nothing Then
                ' Val reads a leading number, so text without one gives 0, which
                ' ShowSelectedPartRecord rejects.
                SelectedPartRecord = CInt(Val(cell0.Value.ToString))
                ' Convert.ToString turns a null cell into an empty string, so Trim does not fail.
                mPartID = Convert.ToString(cell1.Value).Trim
                lblMessage1.Text = ""
                lblMessage2.Text = ""
                ' Reverses the lock a blank-row click puts on the step and revision panels.
                Panel2.Enabled = True
                Panel4.Enabled = True
                ShowSelectedPartRecord()
            Else
                lblMessage1.Text = "You clicked an empty cell. Pl select a part to proceed."
                lblMessage2.Text = lblMessage1.Text
                ' With SelectedPartRecord at 0, the step save and the export refuse to run until a
                ' part is chosen again.
                SelectedPartRecord = 0
                mPartID = ""
                ClearPanel1()
                lbl8.Text = ""
                CleargridOPNO()
                CleargridPFDRev()
                Panel2.Enabled = False
                Panel4.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter looks the typed Part ID up in PartBasicData and shows that part; other keys pass
    ''' through. An unknown ID keeps the part shown before.
    ''' </summary>
    Private Sub txtPartID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartID.KeyPress
        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then
            ' Marking the key handled keeps the Enter character out of the text box.
            e.Handled = True
            Try
                If rsParts.State = 1 Then rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
                ConnectCN1()
                Dim cmdPart As New ADODB.Command
                cmdPart.ActiveConnection = CN1
                cmdPart.CommandText = "SELECT * FROM PartBasicData WHERE PartID = ?"
                ' The parameter holds the trimmed text, so spaces typed around the ID do not stop
                ' a match.
                cmdPart.Parameters.Append(cmdPart.CreateParameter("PartID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Trim(txtPartID.Text)))
                QueryString = cmdPart.CommandText
                rsParts.Open(cmdPart, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                ' The part shown before stays loaded; the Finally below still closes the recordset
                ' and connection on this exit.
                If rsParts.EOF Then
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                rsParts.MoveFirst()
                ' The key comes from the first row the query returns with that PartID.
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
                mPartID = Trim(txtPartID.Text)
                Panel2.Enabled = True
                Panel4.Enabled = True
                ' ShowSelectedPartRecord closes and reopens rsParts itself, so the Finally usually
                ' finds it already closed.
                ShowSelectedPartRecord()
            Catch ex As Exception
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Runs on every way out of the Enter branch, including the not-found exit and
                ' errors.
                If rsParts.State = 1 Then rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End Try
        End If
    End Sub
#End Region

#Region "OP No"
    ''' <summary>
    ''' Lists the machines of Define > Machines (MachineList) in cmbMachines, each tagged with its
    ''' AutoRecordNo.
    ''' </summary>
    Public Sub FillcmbMachines()
        Try
            If rsMachines.State = 1 Then rsMachines.Close()
            ConnectCN8()
            ' Sorted by MachineName, so the combo lists machines alphabetically for
            ' FindStringExact in gridOPNo_CellClick.
            rsMachines.Open("SELECT * FROM MachineList ORDER BY MachineName", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            cmbMachines.Items.Clear()
            While Not rsMachines.EOF
                ' The tag holds the machine's AutoRecordNo, but steps store the machine by its
                ' text (see cmdSaveOP_Click).
                cmbMachines.Items.Add(New ItemWithTag(rsMachines.Fields("MachineName").Value.ToString(), rsMachines.Fields("AutoRecordNo").Value))
                rsMachines.MoveNext()
            End While
            If rsMachines.State = 1 Then rsMachines.Close()
            If CN8.State = 1 Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating cmbMachines: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Six columns: the hidden AutoRecordNo key, OP No., the symbol (its cmbSymbol index, shown
    ''' by name and outline through CellFormatting and CellPainting), step name, machine and
    ''' function.
    ''' </summary>
    Public Sub SetgridOpNo()
        With gridOPNo
            .AllowUserToResizeRows = False
            ' No new-row line; rows come from RowCount instead, and blank rows act as the "new
            ' step" target.
            .AllowUserToAddRows = False
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            ' Cells are read-only because steps are edited in Panel2 and written by cmdSaveOP.
            .ReadOnly = True
            .ColumnCount = 6
            ' Ten blank rows at start; FillGridOPNo raises this to at least 20 when the part has
            ' steps.
            .RowCount = 10
            .RowHeadersVisible = False
            For c As Integer = 0 To .ColumnCount - 1
                ' Sorting is off so the rows stay in the OP No. order the query gives.
                .Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Hidden, but it holds the AutoRecordNo that gridOPNo_CellClick reads.
            .Columns(0).Visible = False
            .Columns(1).Width = 60
            .Columns(2).Width = 190
            .Columns(3).Width = 200
            .Columns(4).Width = 150
            .Columns(5).Width = 250
            .Columns(0).HeaderText = "ID"
            .Columns(1).HeaderText = "OP No."
            .Columns(2).HeaderText = "Symbol"
            .Columns(3).HeaderText = "Process Step"
            .Columns(4).HeaderText = "Machine"
            .Columns(5).HeaderText = "Function"
        End With
    End Sub

    ''' <summary>
    ''' Lists the steps of the part in SelectedPartRecord in OP No. order. It needs CleargridOPNO
    ''' first, since rows past the data keep their values.
    ''' </summary>
    Public Sub FillGridOPNo()
        Try
            Dim i As Integer = 0
            ' No part, no query: returns before any connection is opened.
            If SelectedPartRecord = 0 Then Exit Sub
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ConnectCN2()
            OpenWithKey(rsOPNos, CN2, "SELECT * FROM ProcessSteps WHERE PartIDRecord=? ORDER BY OPNo", SelectedPartRecord)
            ' With no steps the row count is not changed.
            If rsOPNos.RecordCount = 0 Then
                lblMessage1.Text = "No record for this PartID"
            Else
                ' At least 20 rows, otherwise two spare rows; the blank rows count as empty clicks.
                If rsOPNos.RecordCount < 20 Then
                    gridOPNo.RowCount = 20
                Else
                    ' For example 7 steps keep 20 rows with 13 blank, while 25 steps give 27 rows.
                    gridOPNo.RowCount = rsOPNos.RecordCount + 2
                End If
                rsOPNos.MoveFirst()
                While Not rsOPNos.EOF
                    gridOPNo.Rows(i).Cells(0).Value = rsOPNos.Fields("AutoRecordNo").Value
                    ' OPNo and Symbol are put in as text; CellFormatting and CellPainting check
                    ' them with IsNumeric and convert them back.
                    If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then gridOPNo.Rows(i).Cells(1).Value = rsOPNos.Fields("OPNo").Value.ToString()
                    If Not IsDBNull(rsOPNos.Fields("Symbol").Value) Then gridOPNo.Rows(i).Cells(2).Value = rsOPNos.Fields("Symbol").Value.ToString()
                    If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then gridOPNo.Rows(i).Cells(3).Value = rsOPNos.Fields("OPName").Value
                    If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then gridOPNo.Rows(i).Cells(4).Value = rsOPNos.Fields("Machine").Value
                    If Not IsDBNull(rsOPNos.Fields("Function").Value) Then gridOPNo.Rows(i).Cells(5).Value = rsOPNos.Fields("Function").Value
                    i += 1
                    rsOPNos.MoveNext()
                End While
            End If
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Empties every cell of the step grid and keeps its rows.
    ''' </summary>
    Public Sub CleargridOPNO()
        ' Setting Value to Nothing marks a row blank, which gridOPNo_CellClick treats as a request
        ' for a new step.
        For r As Integer = 0 To gridOPNo.RowCount - 1
            For c As Integer = 0 To gridOPNo.ColumnCount - 1
                gridOPNo.Rows(r).Cells(c).Value = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' OP No. is shown as a whole number and the symbol column by the name of its cmbSymbol item.
    ''' </summary>
    Private Sub gridOPNo_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridOPNo.CellFormatting
        ' Only numeric values reach the branches below, and only columns 1 and 2 are changed.
        If e.RowIndex < 0 OrElse e.Value Is Nothing OrElse Not IsNumeric(e.Value) Then Exit Sub
        If e.ColumnIndex = 1 Then
            ' N0 shows a whole number with the culture's group separator, for example 10 as "10"
            ' and 1200 as "1,200" in English.
            e.Value = String.Format("{0:N0}", Convert.ToDouble(e.Value))
            e.FormattingApplied = True
        ElseIf e.ColumnIndex = 2 AndAlso CInt(e.Value) >= 0 AndAlso CInt(e.Value) < cmbSymbol.Items.Count Then
            ' The same index cmdSaveOP_Click stores from cmbSymbol.SelectedIndex.
            e.Value = cmbSymbol.Items(CInt(e.Value)).ToString()
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Paints each data cell: the current row light blue, the others white, a black border, and in
    ''' the symbol column a small outline of the step's flow chart symbol before its name.
    ''' </summary>
    Private Sub gridOPNo_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridOPNo.CellPainting
        ' Header cells, at row or column -1, keep the default painting.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        ' The highlighted row is the one holding CurrentCell.
        If gridOPNo.CurrentCell IsNot Nothing AndAlso e.RowIndex = gridOPNo.CurrentCell.RowIndex Then
            e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
        Else
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
        End If
        Dim textLeft As Integer = e.CellBounds.Left + 2
        If e.ColumnIndex = 2 AndAlso e.Value IsNot Nothing AndAlso IsNumeric(e.Value) Then
            ' A 14 by 14 box set 3 pixels in from the cell's top-left corner; cx and cy are its
            ' centre, 7 pixels in from each side.
            Dim r As New Rectangle(e.CellBounds.Left + 3, e.CellBounds.Top + 3, 14, 14)
            Dim cx As Integer = r.Left + 7
            Dim cy As Integer = r.Top + 7
            Dim g As Graphics = e.Graphics
            ' Cases follow the cmbSymbol indices; 0 and any unlisted number draw no outline but
            ' still shift the text right.
            Select Case CInt(e.Value)
                Case 1 ' Preparation: hexagon
                    ' Corners 4 pixels in from the left and right edges make the slanted sides.
                    g.DrawPolygon(Pens.Black, {New Point(r.Left, cy), New Point(r.Left + 4, r.Top), New Point(r.Right - 4, r.Top), New Point(r.Right, cy), New Point(r.Right - 4, r.Bottom), New Point(r.Left + 4, r.Bottom)})
                Case 2 ' Manual process: trapezoid
                    g.DrawPolygon(Pens.Black, {New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Right - 3, r.Bottom), New Point(r.Left + 3, r.Bottom)})
                Case 3 ' Operation: circle
                    g.DrawEllipse(Pens.Black, r)
                Case 4, 9 ' Alternate process, documentation: box
                    g.DrawRectangle(Pens.Black, r)
                Case 5 ' Inspection (decision): diamond
                    g.DrawPolygon(Pens.Black, {New Point(cx, r.Top), New Point(r.Right, cy), New Point(cx, r.Bottom), New Point(r.Left, cy)})
                Case 6 ' Movement: arrow
                    ' The shaft runs from cy-3 to cy+3, 6 pixels high, and the head starts 5
                    ' pixels before the right edge.
                    g.DrawPolygon(Pens.Black, {New Point(r.Left, cy - 3), New Point(r.Right - 5, cy - 3), New Point(r.Right - 5, r.Top), New Point(r.Right, cy), New Point(r.Right - 5, r.Bottom), New Point(r.Right - 5, cy + 3), New Point(r.Left, cy + 3)})
                Case 7 ' Delay: D
                    g.DrawLine(Pens.Black, r.Left, r.Top, r.Left, r.Bottom)
                    g.DrawLine(Pens.Black, r.Left, r.Top, cx, r.Top)
                    g.DrawLine(Pens.Black, r.Left, r.Bottom, cx, r.Bottom)
                    ' The arc covers the whole box from -90 to +90 degrees, its right half,
                    ' closing the D from the top edge round to the bottom.
                    g.DrawArc(Pens.Black, r.Left, r.Top, 14, 14, -90, 180)
                Case 8 ' Storage: triangle pointing down
                    g.DrawPolygon(Pens.Black, {New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(cx, r.Bottom)})
                Case 10 ' Operation with inspection: circle in a box
                    g.DrawRectangle(Pens.Black, r)
                    g.DrawEllipse(Pens.Black, r)
            End Select
            ' The text then starts at Left+20, three pixels past the box's right edge at Left+17.
            textLeft += 18
        End If
        ' FormattedValue is the CellFormatting result, so column 2 shows the symbol's name rather
        ' than its index.
        If e.FormattedValue IsNot Nothing Then
            e.Graphics.DrawString(e.FormattedValue.ToString(), e.CellStyle.Font, Brushes.Black, textLeft, e.CellBounds.Top + 2)
        End If
        ' The border is drawn one pixel inside the cell's bounds so that it stays within the cell.
        Using borderPen As New Pen(Color.Black)
            e.Graphics.DrawRectangle(borderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
        End Using
        ' Handled stops the default painting, which would paint over the custom background and
        ' text.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A row with a key loads that step into Panel2 for editing; a blank row starts a new step.
    ''' </summary>
    Private Sub gridOPNo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim cell As DataGridViewCell = gridOPNo.Rows(e.RowIndex).Cells(0)
            If cell.Value Is Nothing Then
                ' Runs cmdNewOP's handler, so an empty row acts like the New button.
                cmdNewOP.PerformClick()
                lblMessage1.Text = "You clicked on empty cell (No record to edit)."
                Exit Sub
            End If
            SelectedOPRecord = CInt(Val(cell.Value.ToString()))
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ConnectCN2()
            ' The step is reloaded by key, so the panel shows stored values rather than the grid's
            ' formatted text.
            OpenWithKey(rsOPNos, CN2, "SELECT * FROM ProcessSteps WHERE AutoRecordNo=?", SelectedOPRecord)
            If rsOPNos.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ClearPanel2()
            If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then txtOpNo.Text = rsOPNos.Fields("OPNo").Value
            If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then txtOpName.Text = rsOPNos.Fields("OPName").Value
            ' Reset to 0, "None", first, so a null Symbol does not leave the previous step's
            ' symbol selected.
            cmbSymbol.SelectedIndex = 0
            ' A stored index outside cmbSymbol's range makes SelectedIndex throw, which the Catch
            ' below reports.
            If Not IsDBNull(rsOPNos.Fields("Symbol").Value) Then cmbSymbol.SelectedIndex = CInt(Val(Convert.ToString(rsOPNos.Fields("Symbol").Value)))
            ' lblMachine shows the stored machine, also when it is no longer in the Machines list.
            lblMachine.Text = ""
            If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then lblMachine.Text = rsOPNos.Fields("Machine").Value
            ' FindStringExact gives -1 for a name that is no longer listed, which clears the
            ' combo's selection while lblMachine keeps the stored name.
            cmbMachines.SelectedIndex = cmbMachines.FindStringExact(lblMachine.Text)
            If Not IsDBNull(rsOPNos.Fields("Function").Value) Then txtFn.Text = rsOPNos.Fields("Function").Value
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            isNewOP = False
            ShowCMDButtons()
            lblMessage1.Text = "OP# " & txtOpNo.Text & " selected for editing."
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the step fields; the next Save adds a step.
    ''' </summary>
    Private Sub cmdNewOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewOP.Click
        SelectedOPRecord = 0
        isNewOP = True
        ClearPanel2()
        cmbSymbol.SelectedIndex = 0
        ' Guarded because setting SelectedIndex 0 on an empty list throws.
        If cmbMachines.Items.Count > 0 Then cmbMachines.SelectedIndex = 0
        lblMachine.Text = ""
        lblMessage1.Text = ""
        ShowCMDButtons()
    End Sub

    ''' <summary>
    ''' Adds a step (new mode) or rewrites the selected one (edit mode). OP No. and the step name
    ''' are required.
    ''' </summary>
    Private Sub cmdSaveOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveOP.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part", vbOKOnly, Nothing)
                Exit Sub
            End If
            ' Or evaluates both sides; a blank in either field stops the save.
            If Trim(txtOpNo.Text) = "" Or Trim(txtOpName.Text) = "" Then
                MsgBox("Pl enter the Process Step/ Station # and the Process Step Name", vbOKOnly, Nothing)
                Exit Sub
            End If
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ConnectCN2()
            If isNewOP Then
                ' WHERE 1=0 opens the table's columns with no rows, so AddNew has a recordset to
                ' add into without reading existing steps.
                rsOPNos.Open("SELECT * FROM ProcessSteps WHERE 1=0", CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                rsOPNos.AddNew()
            Else
                ' Edit mode reloads the row by SelectedOPRecord; an unknown key stops before
                ' anything is written.
                OpenWithKey(rsOPNos, CN2, "SELECT * FROM ProcessSteps WHERE AutoRecordNo=?", SelectedOPRecord)
                If rsOPNos.EOF Then
                    MsgBox("No record")
                    Exit Sub
                End If
            End If
            ' Written on edits too, tying the step to the part currently selected.
            rsOPNos.Fields("PartIDRecord").Value = SelectedPartRecord
            ' Val reads the leading number, so "20A" is saved as 20 and text without a number as
            ' 0.
            rsOPNos.Fields("OPNo").Value = CInt(Val(txtOpNo.Text))
            rsOPNos.Fields("OPName").Value = Trim(txtOpName.Text)
            ' The symbol is stored as its index in cmbSymbol, 0 being "None".
            rsOPNos.Fields("Symbol").Value = cmbSymbol.SelectedIndex
            ' The machine is stored by the combo's text, not by its MachineList key.
            rsOPNos.Fields("Machine").Value = Trim(cmbMachines.Text)
            rsOPNos.Fields("Function").Value = Trim(txtFn.Text)
            ' adAffectAll writes every pending change in the recordset, here the single new or
            ' edited row.
            rsOPNos.UpdateBatch(AffectEnum.adAffectAll)
            If isNewOP Then
                ' The saved row keeps its new AutoRecordNo, so the next Save edits it.
                SelectedOPRecord = rsOPNos.Fields("AutoRecordNo").Value
                lblMessage1.Text = "A new record with OP#  " & Trim(txtOpNo.Text) & " saved successfully for Part ID=" & mPartID
            Else
                lblMessage1.Text = "A record with OP#  " & Trim(txtOpNo.Text) & " edited and saved successfully for Part ID=" & mPartID
            End If
            ' lblMachine now shows the machine just saved, as gridOPNo_CellClick would after a
            ' reload.
            lblMachine.Text = Trim(cmbMachines.Text)
            isNewOP = False
            ShowCMDButtons()
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ' A changed OP No. moves the step to its new place in the OPNo order when the grid is
            ' refilled.
            CleargridOPNO()
            FillGridOPNo()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
#End Region

#Region "Revision Section"
    ''' <summary>
    ''' Six columns: the hidden AutoRecordNo key, PFD No., Rev. No., effective date, reason and
    ''' details.
    ''' </summary>
    Public Sub SetgridPFDRev()
        With gridPFDRev
            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .ReadOnly = True
            .ColumnCount = 6
            ' Twenty rows from the start, the same minimum FillgridPFDRev keeps.
            .RowCount = 20
            .RowHeadersVisible = False
            ' Hidden, but it holds the AutoRecordNo that gridPFDRev_CellClick reads.
            .Columns(0).Visible = False
            .Columns(1).Width = 90
            .Columns(2).Width = 60
            .Columns(3).Width = 80
            .Columns(4).Width = 140
            .Columns(5).Width = 200
            .Columns(0).HeaderText = "ID"
            .Columns(1).HeaderText = "PFD No."
            .Columns(2).HeaderText = "Rev. No."
            .Columns(3).HeaderText = "Eff. Date"
            .Columns(4).HeaderText = "Reason for Revision"
            .Columns(5).HeaderText = "Details of Revision"
        End With
    End Sub

    ''' <summary>
    ''' Clears the revision grid and lists the part's revisions by effective date.
    ''' </summary>
    Public Sub FillgridPFDRev()
        Try
            ' Clearing first means a part with no revisions shows an empty grid.
            CleargridPFDRev()
            If SelectedPartRecord = 0 Then Exit Sub
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            If CN3.State = 1 Then CN3.Close()
            ConnectCN3()
            ' EffDate order puts the latest revision last; the export reads the same order for its
            ' header.
            OpenWithKey(rsPFDRev, CN3, "SELECT * FROM PFDRev WHERE PartIDRecord=? ORDER BY EffDate", SelectedPartRecord)
            If rsPFDRev.RecordCount = 0 Then
                lblMessage2.Text = "No revision history for this part."
            Else
                If rsPFDRev.RecordCount < 20 Then
                    gridPFDRev.RowCount = 20
                Else
                    ' For example 25 revisions give 27 rows; fewer than 20 keep 20.
                    gridPFDRev.RowCount = rsPFDRev.RecordCount + 2
                End If
                Dim i As Integer = 0
                rsPFDRev.MoveFirst()
                Do While Not rsPFDRev.EOF
                    gridPFDRev.Rows(i).Cells(0).Value = rsPFDRev.Fields("AutoRecordNo").Value
                    If Not IsDBNull(rsPFDRev.Fields("PFDNo").Value) Then gridPFDRev.Rows(i).Cells(1).Value = rsPFDRev.Fields("PFDNo").Value
                    If Not IsDBNull(rsPFDRev.Fields("RevNo").Value) Then gridPFDRev.Rows(i).Cells(2).Value = rsPFDRev.Fields("RevNo").Value
                    ' The date is turned into text with the DateForm pattern, so the cell holds a
                    ' string.
                    If Not IsDBNull(rsPFDRev.Fields("EffDate").Value) Then gridPFDRev.Rows(i).Cells(3).Value = Format(CDate(rsPFDRev.Fields("EffDate").Value), DateForm)
                    If Not IsDBNull(rsPFDRev.Fields("Reason").Value) Then gridPFDRev.Rows(i).Cells(4).Value = rsPFDRev.Fields("Reason").Value
                    If Not IsDBNull(rsPFDRev.Fields("Details").Value) Then gridPFDRev.Rows(i).Cells(5).Value = rsPFDRev.Fields("Details").Value
                    i += 1
                    rsPFDRev.MoveNext()
                Loop
            End If
            Close_rsPFDRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the rows and empties every cell, so a blank row reads as "new revision" when clicked.
    ''' </summary>
    Public Sub CleargridPFDRev()
        For r As Integer = 0 To gridPFDRev.RowCount - 1
            For c As Integer = 0 To gridPFDRev.ColumnCount - 1
                gridPFDRev.Rows(r).Cells(c).Value = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' A row with a key loads that revision into Panel4 for editing; a blank row starts a new one.
    ''' </summary>
    Private Sub gridPFDRev_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPFDRev.CellClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim oCell As DataGridViewCell = gridPFDRev.Rows(e.RowIndex).Cells(0)
            If oCell.Value Is Nothing Then
                ' Runs cmdRevNew's handler, so an empty row acts like its New button.
                cmdRevNew.PerformClick()
                lblMessage2.Text = "You clicked on empty cell (No record to edit)."
                Exit Sub
            End If
            SelecetdRevID = CInt(Val(oCell.Value.ToString))
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            If CN3.State = 1 Then CN3.Close()
            ConnectCN3()
            OpenWithKey(rsPFDRev, CN3, "SELECT * FROM PFDRev WHERE AutoRecordNo=?", SelecetdRevID)
            If rsPFDRev.EOF Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Close_rsPFDRev()
                Exit Sub
            End If
            ' Cleared first, so null columns leave their boxes empty.
            ClearPanel4()
            If Not IsDBNull(rsPFDRev.Fields("PFDNo").Value) Then txtPFDNo.Text = rsPFDRev.Fields("PFDNo").Value
            If Not IsDBNull(rsPFDRev.Fields("RevNo").Value) Then txtPFDRevNo.Text = rsPFDRev.Fields("RevNo").Value
            If Not IsDBNull(rsPFDRev.Fields("EffDate").Value) Then dtPFDRevDate.Value = CDate(rsPFDRev.Fields("EffDate").Value)
            ' The reason comes before the details, because changing the reason rewrites txtDetails.
            If Not IsDBNull(rsPFDRev.Fields("Reason").Value) Then cmbReasons.SelectedIndex = cmbReasons.FindStringExact(rsPFDRev.Fields("Reason").Value)
            If Not IsDBNull(rsPFDRev.Fields("Details").Value) Then txtDetails.Text = rsPFDRev.Fields("Details").Value
            If Not IsDBNull(rsPFDRev.Fields("FormatNo").Value) Then txtFormatNo.Text = rsPFDRev.Fields("FormatNo").Value
            If Not IsDBNull(rsPFDRev.Fields("FormatRevNo").Value) Then txtFormatRevNo.Text = rsPFDRev.Fields("FormatRevNo").Value
            ' Put into the text box as stored, unlike EffDate, which goes to a date picker.
            If Not IsDBNull(rsPFDRev.Fields("FormatEffDate").Value) Then txtFormatEffDate.Text = rsPFDRev.Fields("FormatEffDate").Value
            Close_rsPFDRev()
            IsNewRev = False
            ShowCMDButtons()
            lblMessage2.Text = "Selected a record for editing."
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
#End Region

#Region "Excel"
    ''' <summary>
    ''' Writes the part's flow chart to a new workbook: a header with the part and its latest
    ''' revision, one row per step in OP No. order with its symbol drawn in column B and joined to
    ''' the next by an arrow, then the approvals (at the end or in the footer) and the legend when
    ''' chosen. A second sheet lists the revision history.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ' The shape drawn for each cmbSymbol index; index 0 ("None") draws no shape.
        Dim SymbolShapes() As MsoAutoShapeType = {MsoAutoShapeType.msoShapeRectangle, MsoAutoShapeType.msoShapeFlowchartPreparation,
            MsoAutoShapeType.msoShapeFlowchartManualOperation, MsoAutoShapeType.msoShapeOval, MsoAutoShapeType.msoShapeFlowchartAlternateProcess,
            MsoAutoShapeType.msoShapeFlowchartDecision, MsoAutoShapeType.msoShapeRightArrow, MsoAutoShapeType.msoShapeFlowchartDelay,
            MsoAutoShapeType.msoShapeFlowchartMerge, MsoAutoShapeType.msoShapeFlowchartDocument, MsoAutoShapeType.msoShapeFlowchartProcess}
        ' Labels indexed by the stored ElementType from 1 to 5; index 0 is empty.
        Dim ElementTypes() As String = {"", "Man", "Material", "Machine", "Method", "Environment"}
        Dim MyRowNo As Integer
        Dim SymbolNo As Integer
        Dim StepElements As String
        Dim OPNo As String
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ConnectCN2()
            ' Steps in OP No. order, the same order as the grid.
            OpenWithKey(rsOPNos, CN2, "SELECT * FROM ProcessSteps WHERE PartIDRecord=? ORDER BY OPNo", SelectedPartRecord)
            If rsOPNos.RecordCount = 0 Then
                MsgBox("No Process steps defined for this part.")
                ' Both are closed on this early exit, before any Excel object is made.
                rsOPNos.Close()
                CN2.Close()
                Exit Sub
            End If
            lblCounter.Text = "Creating new excel workbook. Please wait."
            ' A new Excel instance for each export; its references are held in the form's fields
            ' that CloseExcelObjects releases.
            ExcelApp = New Excel.Application
            ExcelWorkbook = ExcelApp.Workbooks.Add
            ExcelWS1 = ExcelWorkbook.Sheets(1)
            ' Screen updating stays off while cells and shapes are written and is turned back on
            ' before Excel is shown.
            ExcelApp.ScreenUpdating = False
            ExcelWS1.Name = "PFD"
            ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
            ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait
            ExcelWS1.Columns("A:A").ColumnWidth = 8
            ExcelWS1.Columns("B:B").ColumnWidth = 12
            ExcelWS1.Columns("C:C").ColumnWidth = 28
            ExcelWS1.Columns("D:D").ColumnWidth = 20
            ExcelWS1.Columns("E:E").ColumnWidth = 28
            ExcelWS1.Columns("F:F").ColumnWidth = 28

            ' Rows 1 to 6: title, then the company and part on the left and the latest revision on
            ' the right.
            ExcelWS1.Range("A1:F1").Merge()
            ' The title sits in A1, which after the merge spans A to F.
            ExcelWS1.Range("A1").Value = "Process Flow Diagram"
            ExcelWS1.Range("A1").Font.Bold = True
            ExcelWS1.Range("A1").Font.Size = 14
            ExcelWS1.Range("A1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            ExcelWS1.Cells(2, 1).Value = "Company Name"
            ' Labels go in column A and values in column C; the right half uses D for labels and E
            ' for values.
            ExcelWS1.Cells(2, 3).Value = OrgName
            ExcelWS1.Cells(3, 1).Value = "Part ID"
            ExcelWS1.Cells(3, 3).Value = Trim(txtPartID.Text)
            ExcelWS1.Cells(4, 1).Value = "Part Name"
            ExcelWS1.Cells(4, 3).Value = Trim(txtPartName.Text)
            ExcelWS1.Cells(5, 1).Value = "Part No./ Drg. No."
            ExcelWS1.Cells(5, 3).Value = Trim(txtPartNo.Text) & " / " & Trim(txtDrgNo.Text)
            ExcelWS1.Cells(6, 1).Value = "Customer"
            ExcelWS1.Cells(6, 3).Value = MyCustName
            ExcelWS1.Cells(2, 4).Value = "PFD No."
            ExcelWS1.Cells(3, 4).Value = "PFD Rev. No."
            ExcelWS1.Cells(4, 4).Value = "PFD Rev. Date"
            ExcelWS1.Cells(5, 4).Value = "Format No./ Rev."

            ' Revision history on sheet 2; the last row by date fills the header of sheet 1.
            ExcelWS2 = ExcelWorkbook.Sheets.Add(After:=ExcelWorkbook.Sheets(ExcelWorkbook.Sheets.Count))
            ' The history sheet was added after the last sheet, so "PFD" remains the first tab.
            ExcelWS2.Name = "Revision History"
            ExcelWS2.Cells(1, 1).Value = "PFD No."
            ExcelWS2.Cells(1, 2).Value = "Rev. No."
            ExcelWS2.Cells(1, 3).Value = "Eff. Date"
            ExcelWS2.Cells(1, 4).Value = "Reason for Revision"
            ExcelWS2.Cells(1, 5).Value = "Details of Revision"
            ExcelWS2.Range("A1:E1").Font.Bold = True
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            If CN3.State = 1 Then CN3.Close()
            ConnectCN3()
            ' Same date order as the grid, so MoveLast below reaches the latest revision.
            OpenWithKey(rsPFDRev, CN3, "SELECT * FROM PFDRev WHERE PartIDRecord=? ORDER BY EffDate", SelectedPartRecord)
            ' Row 1 holds the headings; data starts at row 2.
            MyRowNo = 2
            Do While Not rsPFDRev.EOF
                If Not IsDBNull(rsPFDRev.Fields("PFDNo").Value) Then ExcelWS2.Cells(MyRowNo, 1).Value = rsPFDRev.Fields("PFDNo").Value
                If Not IsDBNull(rsPFDRev.Fields("RevNo").Value) Then ExcelWS2.Cells(MyRowNo, 2).Value = rsPFDRev.Fields("RevNo").Value
                If Not IsDBNull(rsPFDRev.Fields("EffDate").Value) Then ExcelWS2.Cells(MyRowNo, 3).Value = Format(CDate(rsPFDRev.Fields("EffDate").Value), DateForm)
                If Not IsDBNull(rsPFDRev.Fields("Reason").Value) Then ExcelWS2.Cells(MyRowNo, 4).Value = rsPFDRev.Fields("Reason").Value
                If Not IsDBNull(rsPFDRev.Fields("Details").Value) Then ExcelWS2.Cells(MyRowNo, 5).Value = rsPFDRev.Fields("Details").Value
                MyRowNo += 1
                rsPFDRev.MoveNext()
            Loop
            ' The loop leaves the cursor at EOF, so MoveLast goes back to the latest revision by
            ' date for the sheet 1 header.
            If rsPFDRev.RecordCount > 0 Then
                rsPFDRev.MoveLast()
                If Not IsDBNull(rsPFDRev.Fields("PFDNo").Value) Then ExcelWS1.Cells(2, 5).Value = rsPFDRev.Fields("PFDNo").Value
                If Not IsDBNull(rsPFDRev.Fields("RevNo").Value) Then ExcelWS1.Cells(3, 5).Value = rsPFDRev.Fields("RevNo").Value
                If Not IsDBNull(rsPFDRev.Fields("EffDate").Value) Then ExcelWS1.Cells(4, 5).Value = Format(CDate(rsPFDRev.Fields("EffDate").Value), DateForm)
                ExcelWS1.Cells(5, 5).Value = rsPFDRev.Fields("FormatNo").Value & " / " & rsPFDRev.Fields("FormatRevNo").Value & " / " & rsPFDRev.Fields("FormatEffDate").Value
            Else
                ExcelWS2.Cells(2, 1).Value = "No PFD revision history found for this part in database"
            End If
            Close_rsPFDRev()

            ' Row 7 holds the column headings; the last column follows GroupBox1.
            ExcelWS1.Cells(7, 1).Value = "OP No."
            ExcelWS1.Cells(7, 2).Value = "Symbol"
            ExcelWS1.Cells(7, 3).Value = "Process Step"
            ExcelWS1.Cells(7, 4).Value = "Machine/ Infrastructure"
            ExcelWS1.Cells(7, 5).Value = "Function of Process Step"
            ' GroupBox1 sets the heading of column 6; only the Elements choice writes cells in it
            ' below.
            If RadioButton1.Checked Then
                ExcelWS1.Cells(7, 6).Value = "Source of Variation"
            Else
                ExcelWS1.Cells(7, 6).Value = "Elements"
            End If
            ExcelWS1.Range("A7:F7").Font.Bold = True
            ExcelWS1.Range("A7:F7").Interior.Color = ConvertColorToRGB(Color.LightGray)

            ' One row per step from row 8. currentRecordIndex and totalRecords tell
            ' DrawFlowchartShape to draw the arrow to the next step for all but the last.
            totalRecords = rsOPNos.RecordCount
            currentRecordIndex = 0
            MyRowNo = 8
            rsOPNos.MoveFirst()
            Do While Not rsOPNos.EOF
                currentRecordIndex += 1
                lblCounter.Text = "Writing step " & currentRecordIndex & " of " & totalRecords
                ' Each step row is 40 points high.
                ExcelWS1.Rows(MyRowNo).RowHeight = 40
                OPNo = ""
                ' OPNo is kept as text because it is also passed to DrawFlowchartShape with the
                ' shape.
                If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then OPNo = rsOPNos.Fields("OPNo").Value.ToString()
                ExcelWS1.Cells(MyRowNo, 1).Value = OPNo
                If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then ExcelWS1.Cells(MyRowNo, 3).Value = rsOPNos.Fields("OPName").Value
                If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then ExcelWS1.Cells(MyRowNo, 4).Value = rsOPNos.Fields("Machine").Value
                If Not IsDBNull(rsOPNos.Fields("Function").Value) Then ExcelWS1.Cells(MyRowNo, 5).Value = rsOPNos.Fields("Function").Value
                If RadioButton2.Checked Then
                    ' The step's 4M elements, as "Type: Name" joined by "; ".
                    StepElements = ""
                    If rsElements.State = 1 Then rsElements.Close()
                    ' Elements are read on the open CN2 connection, one query per step keyed by
                    ' that step's AutoRecordNo.
                    OpenWithKey(rsElements, CN2, "SELECT * FROM Elements WHERE OPRecordID=?", rsOPNos.Fields("AutoRecordNo").Value)
                    Do While Not rsElements.EOF
                        If StepElements <> "" Then StepElements &= "; "
                        ' Mod keeps the index inside the array: a stored 3 gives "Machine", a null
                        ' or non-numeric type gives 0 and an empty label, and 7 wraps round to
                        ' "Man"; EleName follows after ": ".
                        StepElements &= ElementTypes(CInt(Val(Convert.ToString(rsElements.Fields("ElementType").Value))) Mod ElementTypes.Length) & ": " & rsElements.Fields("EleName").Value
                        rsElements.MoveNext()
                    Loop
                    rsElements.Close()
                    ExcelWS1.Cells(MyRowNo, 6).Value = StepElements
                End If
                ' 0 is the default, so a null Symbol draws no shape.
                SymbolNo = 0
                If Not IsDBNull(rsOPNos.Fields("Symbol").Value) Then SymbolNo = CInt(Val(Convert.ToString(rsOPNos.Fields("Symbol").Value)))
                ' Index 0 and any index past the end of SymbolShapes draw nothing; the row still
                ' gets its OP No.
                If SymbolNo > 0 AndAlso SymbolNo < SymbolShapes.Length Then
                    shapeType = SymbolShapes(SymbolNo)
                    DrawFlowchartShape(ExcelWS1, shapeType, MyRowNo, 2, 36, 22, OPNo, Color.Black, Color.Navy)
                End If
                MyRowNo += 1
                rsOPNos.MoveNext()
            Loop
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            ' Wrapping and borders cover heading row 7 down to the last step row; for example 5
            ' steps fill rows 8 to 12, leave MyRowNo at 13, and give the range A7:F12.
            With ExcelWS1.Range(ExcelWS1.Cells(7, 1), ExcelWS1.Cells(MyRowNo - 1, 6))
                .WrapText = True
                .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            End With

            ' GroupBox2: approvals below the chart or in the page footer.
            If RadioButton3.Checked Then
                ' Two rows below the table; MyRowNo then moves past them, for example from 13 to
                ' 16.
                ExcelWS1.Cells(MyRowNo + 2, 1).Value = "Prepared By"
                ExcelWS1.Cells(MyRowNo + 2, 4).Value = "Approved By"
                MyRowNo += 3
            Else
                ExcelWS1.PageSetup.LeftFooter = "Prepared By"
                ExcelWS1.PageSetup.RightFooter = "Approved By"
            End If
            ' &P and &N are Excel's header and footer codes for page number and page count.
            ExcelWS1.PageSetup.CenterFooter = "Page : &P / &N"

            ' The legend: each symbol with its name. currentRecordIndex equals totalRecords here,
            ' so no arrows are drawn.
            If chkLegends.Checked Then
                ' Leaves one blank row before the legend heading.
                MyRowNo += 1
                ExcelWS1.Cells(MyRowNo, 1).Value = "Legends"
                ExcelWS1.Cells(MyRowNo, 1).Font.Bold = True
                ' One row per shape from index 1; cmbSymbol needs at least as many items as
                ' SymbolShapes for the name lookup.
                For SymbolNo = 1 To SymbolShapes.Length - 1
                    MyRowNo += 1
                    ExcelWS1.Rows(MyRowNo).RowHeight = 30
                    shapeType = SymbolShapes(SymbolNo)
                    ' Legend shapes get no label and are drawn smaller than the step shapes.
                    DrawFlowchartShape(ExcelWS1, shapeType, MyRowNo, 2, 30, 20, "", Color.Black, Color.Navy)
                    ExcelWS1.Cells(MyRowNo, 3).Value = cmbSymbol.Items(SymbolNo).ToString()
                Next
            End If

            ExcelApp.ScreenUpdating = True
            ExcelApp.Visible = True
            lblCounter.Text = "Exported " & totalRecords & " step(s) to Excel."
            ' On success the workbook is handed to the user unsaved.
            CloseExcelObjects(False)
        Catch ex As Exception
            ' On any error Excel is closed without saving before the message appears, so no
            ' half-written workbook stays open.
            CloseExcelObjects(True)
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
#End Region

End Class
