Partial Class frmFMEA4
    Inherits System.Windows.Forms.Form
#Region "Declare Controls for tabpage1"


#End Region 'Declare Controls for tabpage1

#Region "Form Load and Layout"
    ''' <summary>
    ''' LayOutForm sizes everything from MyScreenW and MyScreenH, Defaults_Form resets the tab and
    ''' the selection, and SetAndFillGridParts fills the grid before the user can click it. mPartID
    ''' and SelectedPartRecord end up cleared, so no part is selected at start.
    ''' </summary>
    Private Sub frmFMEA4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResizeForm(Me)
        Call LayOutForm()
        Call Defaults_Form()
        Call FillcmbSCMark()
        Call SetgridRev()
        Call SetgridCauses()
        mPartID = ""
        SelectedPartRecord = 0
        Call Layout_TabPage1()
        Call Layout_TabPage0()
        Call SetAndFillGridParts()
        Call Defaults_Tabpage0()
        Call Layout_TabPage0()
        Call PopulatePnlCFT()

    End Sub
    Public Sub Explanation()

    End Sub
    Public Sub LayOutForm()

        Me.ControlBox = False       'Get rid of control box

        ' MyScreenW and MyScreenH are reduced in place, so every call shrinks them again. For
        ' example, a width of 1280 becomes 1260, which gives lblMain 882 pixels at seven tenths.
        Me.Top = 5
        Me.Left = 10
        MyScreenW = MyScreenW - 20
        MyScreenH = MyScreenH - 10
        'work out area for form with 20 pixels as margin
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        lblMain.Width = MyScreenW * (7 / 10)
        lblMain.Text = "Process FMEA -As per AIAG Manual 4th Edition"


        ' The grid takes 70 percent of the height and 4.8 percent of the width. A width of 1260
        ' gives 60.48, which the Integer Width rounds to 60.
        gridParts.Top = lblMain.Top + lblMain.Height + 20
        gridParts.Height = MyScreenH * 0.7
        gridParts.Left = 2
        gridParts.Width = MyScreenW * (4.8 / 100)


        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left
        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = gridParts.Left


        ' The tab control fills the space to the right of the grid, less 20 pixels at the right
        ' and 50 at the bottom. With the grid at Left 2 and Width 60, TC1.Left is 64, and a width
        ' of 1260 gives TC1 a Width of 1176.
        TC1.Top = gridParts.Top
        TC1.Height = MyScreenH - TC1.Top - 50
        TC1.Left = gridParts.Left + gridParts.Width + 2
        TC1.Width = MyScreenW - TC1.Left - 20
        ' ItemSize makes each fixed tab header one sixth of the control, 196 pixels for a width of
        ' 1176. OwnerDrawFixed hands header painting to TC1_DrawItem, whose 25-pixel height
        ' matches the 25 here.
        TC1.SizeMode = TabSizeMode.Fixed
        TC1.ItemSize = New Size((TC1.Width / 6), 25)
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        'Tabcontrol controls
        TC1.TabPages(0).Top = 2
        TC1.TabPages(0).Height = TC1.Height - 10
        TC1.TabPages(0).Left = 2
        TC1.TabPages(0).Width = TC1.Width - 10
        TC1.TabPages(1).Top = TC1.TabPages(0).Top
        TC1.TabPages(1).Height = TC1.TabPages(0).Height
        TC1.TabPages(1).Left = TC1.TabPages(0).Left
        TC1.TabPages(1).Width = TC1.TabPages(0).Width

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2

    End Sub

    ''' <summary>
    ''' Puts the form in its starting state: first tab, no part, and the CFT panel hidden. The grid
    ''' is shown with Show disabled and Hide enabled, the same state cmdShow_Click leaves.
    ''' </summary>
    Public Sub Defaults_Form()

        'init tab control to page 1 in tabcontrol
        TC1.SelectedTab = TC1.TabPages(0)
        SelectedPartRecord = 0
        mPartID = ""
        isNewRev = True
        isnewFMode = True
        isNewFC = True
        ShowCMDButtons()
        gridParts.Visible = True
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        pnlCFT.Visible = False
    End Sub


    ''' <summary>
    ''' Show and Hide always leave exactly one button enabled, matching whether gridParts is
    ''' visible.
    ''' </summary>
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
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
    ''' Paints one tab header per call, with a silver fill for the selected tab and white for the
    ''' rest, a 1-pixel black border and centred bold text. The border is drawn one pixel short in
    ''' width and height so its right and bottom edges stay inside the rectangle.
    ''' </summary>
    Private Sub TC1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem

        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = TC1.TabPages(e.Index)
        Dim br As Brush
        Dim sf As New StringFormat()
        Dim f As New Font("Arial", 12, FontStyle.Bold)
        Dim width As Integer = 25
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, width)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim s As String = tp.Text
        Dim p As New Pen(Color.Black, 1)
        If TC1.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.Silver)
            g.FillRectangle(br, r)
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            br.Dispose()
            br = New SolidBrush(Color.Black)
            g.DrawString(s, f, br, r, sf)
        Else
            br = New SolidBrush(Color.White)
            g.FillRectangle(br, r)
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            br.Dispose()
            br = New SolidBrush(Color.Black)
            g.DrawString(s, f, br, r, sf)
        End If
        br.Dispose()
        p.Dispose()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Each tab is laid out and reset when it opens. Pages 0 and 1 lay out before applying
    ''' defaults, while page 2 applies defaults first. The lists that depend on a part are rebuilt
    ''' only when SelectedPartRecord is not Nothing.
    ''' </summary>
    Private Sub TC1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC1.SelectedIndexChanged

        If TC1.SelectedIndex = 0 Then

            Call Layout_TabPage0()
            Call Defaults_Tabpage0()


        ElseIf TC1.SelectedIndex = 1 Then


            Call Layout_TabPage1()
            Call Defaults_Tabpage1()
            If SelectedPartRecord <> Nothing Then
                lstOP2.Items.Clear()
                lstFM1.ClearSelected()
                Call PopulateLstOP2()
            End If
            ' lstFM1 is emptied whether or not a part is selected, so it always opens blank.
            lstFM1.Items.Clear()


        ElseIf TC1.SelectedIndex = 2 Then

            Call Defaults_Tabpage2()
            Call Layout_TabPage2()
            lstFM2.Items.Clear()
            Call CleargridCauses()

            If SelectedPartRecord <> Nothing Then
                lstOP3.Items.Clear()
                lstFM2.ClearSelected()
                Call PopulateLstOP3()

            End If
        End If
    End Sub

#End Region 'Form Load and Layout

#Region "Programs for Tabpage 1"
#Region "To populate list of parts and manage selected part record"


    ''' <summary>
    ''' Closes any open rsParts, and CN1 only when rsParts was open, then reconnects and reads
    ''' AutoRecordNo and PartID sorted by PartID. It rebuilds gridParts with the record number in
    ''' hidden column 0 and the part ID in column 1, then closes both again.
    ''' </summary>
    Sub SetAndFillGridParts()
        If rsParts.State = 1 Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If
        ConnectCN1()
        QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
        rsParts.Open(QueryString, CN1, 1, 3)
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

        Dim RowNum As Integer = rsParts.RecordCount
        ' Two blank rows follow the data, and clicking one reaches the empty-cell branch of
        ' gridParts_CellClick. For example, 10 parts give 12 rows, with rows 10 and 11 empty.
        gridParts.RowCount = RowNum + 2
        If RowNum > 0 Then
            rsParts.MoveFirst()
            Dim i As Integer = 0
            Do While Not (rsParts.EOF)
                ' A DBNull value leaves the cell as Nothing, so a row with a null AutoRecordNo is
                ' handled as empty when clicked.
                If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then gridParts.Rows(i).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value

                If Not IsDBNull(rsParts.Fields("PartID").Value) Then gridParts.Rows(i).Cells(1).Value = rsParts.Fields("PartID").Value
                rsParts.MoveNext()
                i = i + 1
            Loop
        End If
        If rsParts.State = 1 Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Acts only on Enter (character 13), and e.Handled keeps the key from going on to the text
    ''' box.
    ''' </summary>
    Private Sub txtPartID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartID.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Dim prevPartID As String = mPartID
            mPartID = Trim(txtPartID.Text)
            ' mPartID keeps the doubled form, so A'1 is stored as A''1, while the parameter below
            ' uses the trimmed text with single apostrophes.
            mPartID = mPartID.Replace("'", "''")
            Try
                If rsParts Is Nothing = False And rsParts.State = 1 Then rsParts.Close()
                If CN1 Is Nothing = False And CN1.State = 1 Then CN1.Close()
                ConnectCN1()
                Dim cmdPart As New ADODB.Command
                cmdPart.ActiveConnection = CN1
                cmdPart.CommandText = "SELECT * FROM PartBasicData WHERE PartID = ?"
                cmdPart.Parameters.Append(cmdPart.CreateParameter("PartID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Trim(txtPartID.Text)))
                QueryString = cmdPart.CommandText
                ' The command carries both the SQL and the connection, so the connection argument
                ' is left empty.
                rsParts.Open(cmdPart, , 1, 3)
                ' Exit Sub inside Try still runs Finally, so both objects close.
                ' SelectedPartRecord and mPartID then keep their earlier values.
                If rsParts.EOF Then
                    mPartID = prevPartID
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                rsParts.MoveFirst()
                ' With duplicate PartIDs the first row returned is used, since the query has no
                ' ORDER BY. ShowSelectedPartRecord runs while rsParts and CN1 are still open, and
                ' Finally closes them afterwards.
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value

                Call ShowSelectedPartRecord()

            Catch ex As Exception
                ' Any failure, including one inside ShowSelectedPartRecord, is shown in a message
                ' box rather than raised.
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If rsParts Is Nothing = False And rsParts.State = 1 Then rsParts.Close()
                If CN1 Is Nothing = False And CN1.State = 1 Then CN1.Close()
            End Try


        End If


    End Sub

    ''' <summary>
    ''' Row -1 is the header and is ignored. A value in hidden column 0 becomes SelectedPartRecord
    ''' as trimmed text and column 1 becomes mPartID. Both message labels then name the part, and
    ''' the lists are enabled before ShowSelectedPartRecord runs.
    ''' </summary>
    Private Sub gridParts_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridParts.CellClick
        ' Check if the click was on a valid cell (not a header cell)
        If e.RowIndex >= 0 Then

            ' Get the selected cell
            Dim cell0 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0) 'Cells(int variable,int fixed value)
            Dim cell1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1) 'Cells(int variable,int fixed value)

            ' Access the cell's value
            If Not cell0.Value Is Nothing Then
                SelectedPartRecord = cell0.Value.ToString.Trim()
                mPartID = cell1.Value.ToString.Trim()
                lblMsgPanel11.Text = "Part ID : " & mPartID & " Selected"
                lblMessage3.Text = "Part ID : " & mPartID & " Selected"
                Panel12.Enabled = True
                lstOP2.Enabled = True
                lstOP3.Enabled = True

                Call ShowSelectedPartRecord()
            Else
                ' Setting SelectedPartRecord to Nothing makes TC1_SelectedIndexChanged skip
                ' rebuilding lstOP2 and lstOP3.
                SelectedPartRecord = Nothing
                mPartID = ""
                lblMsgPanel11.Text = "You clicked an empty cell. Pl select a part."
                lblMessage3.Text = "You clicked an empty cell. Pl select a part."
                lstOP2.Enabled = False
                lstOP3.Enabled = False
                Panel12.Enabled = False
                Panel41.Enabled = False

            End If
        End If
    End Sub

#End Region 'To populate list of parts and manage selected part record

#End Region 'Programs for Tabpage 1


End Class
