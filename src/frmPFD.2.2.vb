' Drives the Process Flow Diagram form: on load it positions every control from the form's current
' width and height, fills the machine list, applies default modes and dates, prepares the
' operation and revision grids, and loads the part list into gridParts. Shared form-level flags
' isNewOP and IsNewRev decide whether the operation and revision editors are in new-record or edit
' mode, and ShowCMDButtons turns those flags into labels and enabled buttons. SelectedPartRecord
' links the part list to the revision data: while it is 0, Open_rsPFDRev queries nothing. Each
' recordset is opened, read and closed again, and errors are shown in a message box instead of
' being raised to the caller.
Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

    Private Sub frmPFD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. FormLayouting reads Me.Width and Me.Height as they stand after
        ' ResizeForm. SetDefaults comes after FillcmbMachines so that cmbMachines can select its
        ' first item. ShowCMDButtons must follow SetDefaults because it reads the isNewOP and
        ' IsNewRev flags that SetDefaults sets.
        ResizeForm(Me)
        Call FormLayouting() 'correct coordinates and dimensions
        Call FillcmbMachines()
        Call SetDefaults()
        Call ShowCMDButtons()
        Call SetgridOpNo()
        Call SetgridPFDRev()
        Call SetAndFillGridParts()

    End Sub

    Public Sub Open_rsPFDRev()
        ' Reopens rsPFDRev from scratch each time. Both it and CN3 are closed first if their ADO
        ' State is 1 (open), so repeated calls never reuse a stale result.
        Try
            If CN3.State = 1 Then CN3.Close()
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            ' SelectedPartRecord is 0 after SetDefaults, so until a part is chosen this method
            ' only closes things and shows no count.
            If SelectedPartRecord <> 0 Then

                Call ConnectCN3()

                QueryString = "SELECT * FROM PFDRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
                ' A keyset cursor makes RecordCount return the real number of rows for the message
                ' below. The rows are ordered by EffDate, so the oldest revision comes first.
                rsPFDRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If rsPFDRev.State = 1 Then
                    lblMessage2.Text = rsPFDRev.RecordCount & " revision record(s) for this part in database"
                Else
                    MsgBox("rsPFDRev Could not open")
                End If
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Closes the recordset before the CN3 object it was opened on.
    ''' </summary>
    Public Sub Close_rsPFDRev()
        Try
            If rsPFDRev.State = 1 Then rsPFDRev.Close()
            If CN3.State = 1 Then CN3.Close()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every position is derived from the form size or from controls placed earlier, so statements
    ''' that depend on an earlier control must stay after it. For a 1000 x 800 form: lblMain is 700
    ''' wide and cmdExit sits at Left 702. gridParts starts at Top 40 and is 800*0.7-50 = 510 high.
    ''' TC1 starts at Left 79 and is 1000-79-25 = 896 wide.
    ''' </summary>
    Public Sub FormLayouting()

        Dim ctl As Control
        Dim mTextBox As TextBox

        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20

        lblMain.Width = Me.Width * 0.7
        lblMain.Text = "Process Flow Diagram"
        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2

        gridParts.Top = lblMain.Top + lblMain.Height + 20
        gridParts.Height = Me.Height * 0.7 - 50
        gridParts.Left = 2
        gridParts.Width = 75

        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left

        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = cmdShow.Left

        TC1.Top = gridParts.Top
        TC1.Height = Me.Height - TC1.Top - 50

        TC1.Left = gridParts.Left + gridParts.Width + 2
        TC1.Width = Me.Width - TC1.Left - 25
        TC1.SizeMode = TabSizeMode.Fixed
        ' Fixed size mode with a width of a third of TC1 gives each tab header a third of the
        ' control's width. Owner-draw mode makes TC1_DrawItem responsible for painting the
        ' headers.
        TC1.ItemSize = New Size(TC1.Width / 3, 30)
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        TC1.TabPages(0).Top = 2
        TC1.TabPages(0).Height = TC1.Height - 10
        TC1.TabPages(0).Left = 2
        TC1.TabPages(0).Width = TC1.Width - 10

        TC1.TabPages(1).Top = TC1.TabPages(0).Top
        TC1.TabPages(1).Height = TC1.TabPages(0).Height
        TC1.TabPages(1).Left = TC1.TabPages(0).Left
        TC1.TabPages(1).Width = TC1.TabPages(0).Width

        Panel1.Top = 2
        Panel1.Height = gridParts.Height + 50
        Panel1.Left = 2
        Panel1.Width = Me.Width * 0.25
        Panel1.BackColor = Color.SkyBlue

        lblPanel1.Top = 0
        lblPanel1.Left = 0
        lblPanel1.Width = Panel1.Width


        Panel2.Top = Panel1.Top
        Panel2.Height = Panel1.Height
        Panel2.Left = Panel1.Left + Panel1.Width + 2
        ' Panel2 fills the rest of tab page 1 to the right of Panel1, with a 10-pixel margin.
        Panel2.Width = TC1.TabPages(1).Width - (Panel1.Left + Panel1.Width) - 10

        LblPanel2.Top = 0
        LblPanel2.Left = 0
        LblPanel2.Width = Panel2.Width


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

        Label10.Left = txtOpName.Left + txtOpName.Width + 5
        Label10.Top = lblOPNo.Top

        txtSourceVariation.Left = txtOpName.Left + txtOpName.Width + 5
        txtSourceVariation.Top = txtOpName.Top

        Label11.Top = Label10.Top
        Label11.Left = txtSourceVariation.Left + txtSourceVariation.Width + 5

        txtSC.Top = txtSourceVariation.Top
        txtSC.Left = Label11.Left

        gridOPNo.Top = lblMessage1.Top + lblMessage1.Height + 10
        ' gridOPNo takes the height left in Panel2 below lblMessage1.
        gridOPNo.Height = Panel2.Height - gridOPNo.Top - 10
        gridOPNo.Left = 2
        gridOPNo.Width = Panel2.Width - 5

        Panel4.Top = 5
        Panel4.Left = 2
        ' Panel4 is 2.2 times Panel1's width. Panel3 is placed to its right at 0.7 of Panel4's
        ' width.
        Panel4.Width = Panel1.Width * 2.2
        Panel4.Height = Panel1.Height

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

        gridPFDRev.Top = lblMessage2.Top + lblMessage2.Height + 10
        gridPFDRev.Height = Panel4.Height - gridPFDRev.Top - 10
        gridPFDRev.Left = 2
        gridPFDRev.Width = Panel4.Width - 4

        Panel3.Top = Panel4.Top
        Panel3.Height = Panel4.Height
        Panel3.Left = Panel4.Left + Panel4.Width + 5
        Panel3.Width = Panel4.Width * 0.7

        'find controls which are textboxes

        For Each ctl In Panel1.Controls
            If TypeOf ctl Is TextBox Then
                mTextBox = CType(ctl, TextBox)
                mTextBox.Height = Me.Width * 0.03
            End If

        Next ctl


    End Sub
    ''' <summary>
    ''' Puts both editors into new-record mode and clears the part selection. Each combo box's first
    ''' item is selected only when it has items, so empty lists are left without a selection.
    ''' </summary>
    Public Sub SetDefaults()
        isNewOP = True
        IsNewRev = True

        SelectedPartRecord = 0
        mPartID = ""

        cmdDeleteOP.Enabled = False
        cmdRevDelete.Enabled = False
        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = Date.Today
        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = Date.Today
        dtPFDRevDate.Format = DateTimePickerFormat.Custom
        dtPFDRevDate.CustomFormat = DateForm
        dtPFDRevDate.Value = Date.Today
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbReasons.Items.Count > 0 Then cmbReasons.SelectedIndex = 0
        cmbSymbol.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSymbol.Items.Count > 0 Then cmbSymbol.SelectedIndex = 0
        cmbMachines.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbMachines.Items.Count > 0 Then cmbMachines.SelectedIndex = 0
        IsNewRev = True
        isNewOP = True
        gridParts.Visible = True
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
    ''' Paints one tab header on each call. The selected tab gets a silver fill and the others
    ''' white, each with a black border and centred bold title. The drawn band is a fixed 25 pixels
    ''' high, inside the 30-pixel ItemSize.
    ''' </summary>
    Private Sub TC1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        Dim gr As Graphics = e.Graphics
        Dim tp As TabPage = TC1.TabPages(e.Index)

        Dim sf As New StringFormat
        Dim br As Brush
        Dim re As RectangleF

        Dim myFont As New Font("Arial", 14, FontStyle.Bold)
        Dim h As Integer = 25
        re = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, h)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim strTitle As String = tp.Text

        'define background color of the tabpages
        Dim myPen As Pen = New Pen(Drawing.Color.Black, 1)
        If TC1.SelectedIndex = e.Index Then
            br = New SolidBrush(Drawing.Color.Silver)
            gr.FillRectangle(br, re)
            gr.DrawRectangle(myPen, re.X, re.Y, re.Width - 1, re.Height - 1)
            ' The fill brush is disposed before br is reused for the text, so both brushes are
            ' released. The final Dispose below releases the text brush.
            br.Dispose()
            br = New SolidBrush(Drawing.Color.Black)
            gr.DrawString(strTitle, myFont, br, re, sf)
        Else
            br = New SolidBrush(Color.White)
            gr.FillRectangle(br, re)
            gr.DrawRectangle(myPen, re.X, re.Y, re.Width - 1, re.Height - 1)
            br.Dispose()
            br = New SolidBrush(Color.Black)
            gr.DrawString(strTitle, myFont, br, re, sf)

        End If

        myPen.Dispose()
        myFont.Dispose()
        br.Dispose()
        sf.Dispose()


    End Sub
    ''' <summary>
    ''' The ElseIf branch covers exactly the case where IsNewRev is False. In new-OP mode, duplicate
    ''' and delete are disabled and lblMachine is hidden, because there is no existing operation to
    ''' act on.
    ''' </summary>
    Public Sub ShowCMDButtons()
        If IsNewRev Then
            lblNERev.Text = "New Rev Record"
            cmdRevDelete.Enabled = False

        ElseIf Not IsNewRev Then
            lblNERev.Text = "Edit Mode"
            cmdRevDelete.Enabled = True
        End If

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
    Public Sub SetAndFillGridParts()
        Dim numRows, r As Integer
        Try
            ' CN1 is closed here only when rsParts was open.
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If

            Call ConnectCN1()

            QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
            rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' The grid is rebuilt from nothing on every call. Column 0 is hidden and holds
            ' AutoRecordNo. Column 1 shows PartID.
            gridParts.Rows.Clear()
            gridParts.Columns.Clear()

            gridParts.ColumnCount = 2
            gridParts.Columns(0).Width = 40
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


            gridParts.AllowUserToAddRows = False
            gridParts.ReadOnly = True


            numRows = rsParts.RecordCount
            ' Two extra rows are added past the data. For example, 5 parts give 7 rows: rows 0 to
            ' 4 are filled and rows 5 and 6 stay blank.
            gridParts.RowCount = numRows + 2

            If numRows > 0 Then
                rsParts.MoveFirst()
                r = 0
                While Not rsParts.EOF
                    ' A null field leaves its cell empty, but the row index still advances so the
                    ' two columns stay aligned.
                    If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then
                        gridParts.Rows(r).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                    End If

                    If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                        gridParts.Rows(r).Cells(1).Value = rsParts.Fields("PartID").Value
                    End If

                    rsParts.MoveNext()
                    r = r + 1
                End While
            End If


            ' The recordset is closed right after filling, so the grid holds a snapshot that does
            ' not follow later database changes until this method runs again.
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

End Class
