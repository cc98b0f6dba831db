Imports ADODB
Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of calls matters. FillcmbMachines runs before SetDefaults so that cmbMachines can
    ''' get its first item preselected. SetDefaults sets IsNewRev and isNewOP before ShowCMDButtons
    ''' reads them to choose button states and labels.
    ''' </summary>
    Private Sub frmPFD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'resizes the form based on Monitor's resolution
        Call ResizeForm(Me)
        ' FormLayouting runs after ResizeForm because every position it sets is derived from
        ' Me.Width and Me.Height.
        Call FormLayouting()
        Call FillcmbMachines()
        Call SetDefaults()
        Call ShowCMDButtons()
        Call SetgridOpNo()
        Call SetgridPFDRev()
        Call SetAndFillGridParts()
    End Sub
    Sub Open_rsPFDRev()
        Try
            ' CN3 and rsPFDRev are closed first so that each call reopens them on a fresh
            ' connection. A State of 1 is the ADO open state.
            If CN3.State = 1 Then CN3.Close()
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            ' SelectedPartRecord is 0 after SetDefaults, so until a part is chosen this leaves
            ' both CN3 and rsPFDRev closed and lblMessage2 unchanged.
            If SelectedPartRecord <> 0 Then
                ConnectCN3()
                QueryString = "SELECT * FROM PFDRev WHERE PartIDRecord = " & CStr(SelectedPartRecord) & " ORDER BY EffDate"
                ' A keyset cursor is used so that RecordCount returns the real number of rows. A
                ' forward-only cursor would report -1.
                rsPFDRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rsPFDRev.State = 1 Then
                    lblMessage2.Text = CStr(rsPFDRev.RecordCount) & " revision record(s) for this part in database"
                Else
                    MsgBox("rsPFDRev Could not open")
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' This closes in the reverse order of opening, recordset first and then CN3. Either close is
    ''' skipped when that object is not open, so calling it twice is harmless.
    ''' </summary>
    Sub Close_rsPFDRev()
        Try
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            If CN3.State = 1 Then CN3.Close()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub FormLayouting()
        'set Form Layouting
        'Label layoting: Label is used as a header at the top of the form
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        ' lblMain takes 70% of the form width and cmdExit sits 2 px to its right. For example, a
        ' form 1000 wide gives lblMain a width of 700 and puts cmdExit at Left 702.
        lblMain.Width = Me.Width * 0.7
        lblMain.Text = "Process Flow Diagram"

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2

        'parts grid
        gridParts.Top = lblMain.Top + lblMain.Height + 20
        ' The parts grid starts 40 px from the top, below the 20 px header plus a 20 px gap. With
        ' a form height of 800 the grid is 800 * 0.7 - 50 = 510 high, so cmdShow lands at Top 555
        ' and cmdHide sits under it.
        gridParts.Height = Me.Height * 0.7 - 50
        gridParts.Left = 2
        gridParts.Width = 75

        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left

        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = cmdShow.Left

        'tabs
        TC1.Top = gridParts.Top
        ' The tab control sits right of the 75 px parts grid. With a form of 1000 x 800 it gets
        ' Left 79, Width 896 and Height 710, which leaves 25 px on the right and 50 px at the
        ' bottom.
        TC1.Height = Me.Height - TC1.Top - 50
        TC1.Left = gridParts.Left + gridParts.Width + 2
        TC1.Width = Me.Width - TC1.Left - 25
        TC1.SizeMode = TabSizeMode.Fixed
        ' Fixed size mode makes every tab header the same width. A third of the control width lets
        ' three headers span it; for 896 this converts 298.67 to 299. OwnerDrawFixed hands the
        ' painting of each header to TC1_DrawItem.
        TC1.ItemSize = New Size(TC1.Width / 3, 30)
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        'tab pages
        TC1.TabPages(0).Top = 2
        TC1.TabPages(0).Height = TC1.Height - 10
        TC1.TabPages(0).Left = 2
        TC1.TabPages(0).Width = TC1.Width - 10
        'copy the same geometry to TabPage 2
        TC1.TabPages(1).Top = TC1.TabPages(0).Top
        TC1.TabPages(1).Height = TC1.TabPages(0).Height
        TC1.TabPages(1).Left = TC1.TabPages(0).Left
        TC1.TabPages(1).Width = TC1.TabPages(0).Width

        'panel 1 for KeyDate
        Panel1.Top = 2
        Panel1.Height = gridParts.Height + 50
        Panel1.Left = 2
        ' Panel1 is 50 px taller than the parts grid and takes a quarter of the form width, so 560
        ' x 250 in the 1000 x 800 example.
        Panel1.Width = Me.Width * 0.25
        Panel1.BackColor = Color.SkyBlue


        'header of Panel1 is a label
        lblPanel1.Top = 0
        lblPanel1.Left = 0
        lblPanel1.Width = Panel1.Width

        'panel 2 for OPNo overview in DataGrid
        Panel2.Top = Panel1.Top
        Panel2.Height = Panel1.Height
        Panel2.Left = Panel1.Left + Panel1.Width + 2
        ' Panel2 fills the rest of the tab page width after Panel1, less 10 px. With a page width
        ' of 886 and Panel1 ending at 252, that gives 886 - 252 - 10 = 624.
        Panel2.Width = TC1.TabPages(1).Width - (Panel1.Left + Panel1.Width) - 10

        'header of Panel2 is a label
        LblPanel2.Top = 0
        LblPanel2.Left = 0
        LblPanel2.Width = Panel2.Width

        'Buttons OPNo
        cmdNewOP.Top = Label8.Top + Label8.Height + 50
        cmdNewOP.Left = 50

        cmdSaveOP.Top = cmdNewOP.Top
        cmdSaveOP.Left = cmdNewOP.Left + cmdNewOP.Width + 5

        cmdDuplicateOP.Top = cmdSaveOP.Top
        cmdDuplicateOP.Left = cmdSaveOP.Left + cmdSaveOP.Width + 6

        cmdDeleteOP.Top = cmdDuplicateOP.Top
        cmdDeleteOP.Left = cmdDuplicateOP.Left + cmdDuplicateOP.Width + 5

        lblNEOP.Top = cmdDeleteOP.Top
        lblNEOP.Left = cmdDeleteOP.Left + cmdDeleteOP.Width

        lblMessage1.Top = cmdNewOP.Top + cmdNewOP.Height + 5
        lblMessage1.Left = 2

        ' Label10 and txtSourceVariation share the same Left, right of txtOpName. Label11 and
        ' txtSC then share a column right of txtSourceVariation, so changing txtOpName's width
        ' moves all four.
        Label10.Left = txtOpName.Left + txtOpName.Width + 5
        Label10.Top = lblOPNo.Top

        txtSourceVariation.Left = txtOpName.Left + txtOpName.Width + 5
        txtSourceVariation.Top = txtOpName.Top

        Label11.Top = Label10.Top
        Label11.Left = txtSourceVariation.Left + txtSourceVariation.Width + 5

        txtSC.Top = txtSourceVariation.Top
        txtSC.Left = Label11.Left

        'datagrid OPNo
        gridOPNo.Top = lblMessage1.Top + lblMessage1.Height + 10
        ' gridOPNo takes the height left between its own Top and 10 px above Panel2's height. Its
        ' Top and Panel2's height must therefore be measured from the same origin.
        gridOPNo.Height = Panel2.Height - gridOPNo.Top - 10
        gridOPNo.Left = 2
        gridOPNo.Width = Panel2.Width - 5

        'panel 4 for DatePFDRevDate overview in Datagrid
        Panel4.Top = 5
        Panel4.Left = 2
        ' Panel4 is 2.2 times Panel1's width, so 550 for a 250 wide Panel1. Panel3 is placed 5 px
        ' to its right at 70% of that width.
        Panel4.Width = Panel1.Width * 2.2
        Panel4.Height = Panel1.Height

        'Buttons PFDRevision
        cmdRevNew.Top = lblPanel4.Top + lblPanel4.Height + 10
        cmdRevNew.Left = txtDetails.Left + txtDetails.Width + 25

        cmdRevSave.Top = cmdRevNew.Top + cmdRevNew.Height + 5
        cmdRevSave.Left = cmdRevNew.Left

        cmdDuplicateRev.Top = cmdRevSave.Top + cmdRevSave.Height + 5
        cmdDuplicateRev.Left = cmdRevSave.Left

        cmdRevDelete.Top = cmdDuplicateRev.Top + cmdDuplicateRev.Height + 5
        cmdRevDelete.Left = cmdRevSave.Left

        lblNERev.Top = cmdRevDelete.Top
        lblNERev.Left = cmdRevDelete.Left + cmdRevDelete.Width + 2

        lblMessage2.Top = dtPFDRevDate.Top + dtPFDRevDate.Height + 10
        lblMessage2.Left = 2
        'datagrid RevisionNo
        gridPFDRev.Top = lblMessage2.Top + lblMessage2.Height + 10
        ' gridPFDRev sits below lblMessage2, which follows dtPFDRevDate, and fills Panel4's
        ' remaining height less 10 px.
        gridPFDRev.Height = Panel4.Height - gridPFDRev.Top - 10
        gridPFDRev.Left = 2
        gridPFDRev.Width = Panel4.Width - 4

        'panel 3
        Panel3.Top = Panel4.Top
        Panel3.Height = Panel4.Height
        Panel3.Left = Panel4.Left + Panel4.Width + 5
        Panel3.Width = Panel4.Width * 0.7

        ' Only direct children of Panel1 are visited, so text boxes nested inside other containers
        ' keep their height. The height is 3% of the form width, for example 30 for a width of
        ' 1000.
        For Each c As Windows.Forms.Control In Panel1.Controls
            If TypeOf c Is TextBox Then
                Dim txtBox = DirectCast(c, TextBox)
                txtBox.Height = Me.Width * 0.03
            End If
        Next
    End Sub
    Sub SetDefaults()
        'preselection for startup
        isNewOP = True
        IsNewRev = True
        ' A zero part record marks "no part selected", which Open_rsPFDRev checks before opening
        ' anything.
        SelectedPartRecord = 0
        mPartID = ""
        'set initial buttons to disabled
        cmdDeleteOP.Enabled = False
        cmdRevDelete.Enabled = False

        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = DateTime.Today
        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = DateTime.Today
        dtPFDRevDate.Format = DateTimePickerFormat.Custom
        dtPFDRevDate.CustomFormat = DateForm
        dtPFDRevDate.Value = DateTime.Today
        ' DropDownList limits each combo to its list items. Index 0 is set only when the list has
        ' items, because setting SelectedIndex to 0 on an empty ComboBox throws.
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbReasons.Items.Count > 0 Then cmbReasons.SelectedIndex = 0
        cmbSymbol.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSymbol.Items.Count > 0 Then cmbSymbol.SelectedIndex = 0
        cmbMachines.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbMachines.Items.Count > 0 Then cmbMachines.SelectedIndex = 0
        IsNewRev = True
        isNewOP = True
        gridParts.Visible = True
        ' The parts grid starts visible, so only cmdHide is usable at first.
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        lblMessage1.Text = ""
        lblMessage2.Text = ""
        lblMachine.Text = ""
        lbl8.Text = ""
        lbl8.BorderStyle = BorderStyle.None
        RadioButton1.Checked = True
        RadioButton4.Checked = True
        chkLegends.Checked = True
    End Sub
    ''' <summary>
    ''' This is called once per tab header because TC1 is in OwnerDrawFixed mode.
    ''' </summary>
    Private Sub TC1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        'this part of Sub changes the aligment to center and the look and feel of the tab header
        Dim g As Graphics = e.Graphics
        Dim myTabPage As TabPage = TC1.TabPages(e.Index)
        Dim myBrush As Brush
        Dim stringFormat As New StringFormat()
        Dim vfont As New Font("Arial", 14, FontStyle.Bold)
        Dim TabWidthFixed As Integer = 25
        ' The drawn area is fixed at 25 px high, while ItemSize reserves 30. The lower 5 px of
        ' each header is therefore not painted here.
        Dim myTabBounds As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, TabWidthFixed)
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        Dim tabText As String = myTabPage.Text
        Dim blackPen As New Pen(Color.Black, 1)
        ' The selected tab gets a silver fill and the others white; both get centred black Arial
        ' 14 bold text. Width - 1 and Height - 1 keep the 1 px border inside the bounds.
        If TC1.SelectedIndex = e.Index Then
            myBrush = Brushes.Silver
            g.FillRectangle(myBrush, myTabBounds)
            g.DrawRectangle(blackPen, myTabBounds.X, myTabBounds.Y, myTabBounds.Width - 1, myTabBounds.Height - 1)
            myBrush = Brushes.Black
            g.DrawString(tabText, vfont, myBrush, myTabBounds, stringFormat)
        Else
            myBrush = Brushes.White
            g.FillRectangle(myBrush, myTabBounds)
            g.DrawRectangle(blackPen, myTabBounds.X, myTabBounds.Y, myTabBounds.Width - 1, myTabBounds.Height - 1)
            myBrush = Brushes.Black
            g.DrawString(tabText, vfont, myBrush, myTabBounds, stringFormat)
        End If
        stringFormat.Dispose()
        blackPen.Dispose()
        vfont.Dispose()
    End Sub
    ''' <summary>
    ''' The labels and button states follow the IsNewRev and isNewOP flags, so this must be called
    ''' again whenever either flag changes.
    ''' </summary>
    Sub ShowCMDButtons()
        If IsNewRev = True Then
            lblNERev.Text = "New Rev Record"
            cmdRevDelete.Enabled = False
        ElseIf Not IsNewRev Then
            lblNERev.Text = "Edit Mode"
            cmdRevDelete.Enabled = True
        End If
        ' A new operation record has nothing to duplicate or delete yet, so both buttons are
        ' disabled and lblMachine is hidden.
        If isNewOP = True Then
            lblNEOP.Text = "New OP record"
            cmdDuplicateOP.Enabled = False
            cmdDeleteOP.Enabled = False
            lblMachine.Visible = False
        Else
            lblNEOP.Text = "Edit Mode"
            cmdDuplicateOP.Enabled = True
            cmdDeleteOP.Enabled = True
            lblMachine.Visible = True
        End If

    End Sub
    Sub SetAndFillGridParts()
        Try
            ' CN1 is closed only when rsParts was open; a CN1 left open without rsParts stays open
            ' before ConnectCN1 runs.
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If
            ConnectCN1()
            QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
            ' A keyset cursor is needed because RecordCount sizes the grid below.
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            gridParts.Rows.Clear()
            gridParts.Columns.Clear()
            'gridParts design
            gridParts.ColumnCount = 2
            gridParts.Columns(0).Width = 40
            ' Column 0 holds the hidden AutoRecordNo key and column 1 shows PartID. Code that
            ' reads a selected part takes its record number from cell 0.
            gridParts.Columns(0).Visible = False
            gridParts.Columns(1).Width = 70
            gridParts.Columns(0).HeaderText = "Parts List"
            gridParts.CellBorderStyle = DataGridViewCellBorderStyle.None
            gridParts.RowHeadersVisible = False
            gridParts.ColumnHeadersVisible = False

            gridParts.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            gridParts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            gridParts.MultiSelect = False
            gridParts.BackgroundColor = Color.White
            gridParts.DefaultCellStyle.SelectionBackColor = Color.LightGray
            gridParts.DefaultCellStyle.SelectionForeColor = Color.Black
            gridParts.AllowUserToAddRows = False    ' not allowed
            gridParts.ReadOnly = True               ' read only

            'fill parts grid
            Dim rowcount As Integer = rsParts.RecordCount
            Dim i As Integer

            ' The grid gets two more rows than there are records. For example, 10 parts give 12
            ' rows with rows 10 and 11 empty, and an empty table gives just 2 empty rows.
            gridParts.RowCount = rowcount + 2
            If rowcount > 0 Then
                rsParts.MoveFirst()
                i = 0
                ' Row i matches the i-th record in PartID order. A NULL field leaves its cell
                ' empty.
                While Not rsParts.EOF
                    If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then
                        gridParts.Rows(i).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                    End If
                    If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                        gridParts.Rows(i).Cells(1).Value = rsParts.Fields("PartID").Value
                    End If
                    rsParts.MoveNext()
                    i = i + 1
                End While
            End If
            ' The recordset and CN1 are closed once the grid is filled. The grid keeps its own
            ' copy of the values, so no connection stays open.
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub gridParts_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridParts.CellPainting
        ' Negative indices belong to header cells, which keep the default painting.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Check if the cell is selected and set the BackColor accordingly
            If Not gridParts.CurrentCell Is Nothing AndAlso e.RowIndex = gridParts.CurrentCell.RowIndex AndAlso e.ColumnIndex = gridParts.CurrentCell.ColumnIndex Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds) ' Selected cell color
            Else
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds) ' Default cell color
            End If

            ' Draw the content (text, images, etc.)
            If Not e.Value Is Nothing Then
                Dim cellValue As String = e.Value.ToString()
                e.Graphics.DrawString(cellValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            ' Draw cell borders
            Using pen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            ' Set the Handled property to True to prevent the default painting behavior
            e.Handled = True
        End If
    End Sub

End Class
