' Builds a process FMEA window with a part list on the left and an owner-drawn tab control on the
' right. Loading lays out the controls, sets defaults, prepares the grids and list boxes, fills
' the part list from PartBasicData and then calls DisableAllControls. Choosing a part by typing
' its ID sets mPartID and SelectedPartRecord. The tab-change handler reads SelectedPartRecord to
' decide whether to fill each tab's lists. Each database read opens the shared CN1 connection and
' rsParts recordset, first closing any that are still open, and closes both again before
' returning.
Imports System.Windows.Forms
Imports ADODB
Imports System.Drawing


Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Layout runs before defaults on the form and on each page, so defaults act on placed
    ''' controls. The part grid is filled only after the other grids and combo boxes are set up.
    ''' </summary>
    Private Sub frmFMEA5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        LayOutForm()
        Defaults_Form()

        Layout_TabPage1()
        Layout_TabPage2()
        Layout_TabPage3()
        Layout_TabPage4()

        Defaults_Tabpage1()
        Defaults_Tabpage2()
        Defaults_Tabpage3()
        Defaults_Tabpage4()

        SetGridOPNO()
        SetgridRev()
        SetGridElements()
        SetgridCauses()
        mPartID = ""
        FillcmbSCMark()
        FillcmbSCMark3()

        SetAndFillGridParts()
        DisableAllControls()

        PopulatePnlCFT()
    End Sub

    Public Sub Explanation()
        'This window is designed as the previous window was becoming super large
        'It integrates information from tables PartBasicData, FME5Revs, FME5FMOD and FME5FMCause
        'The user can click on the tabpages to change what is shown on the page in the new window
    End Sub
    Public Sub LayOutForm()
        'No screen design was done for an A4 size...therefore this form will be designed for 1280x1024
        '---------------------------------------------------------------------------------------------------------
        'Set general form positions
        '------------------------------------------------
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        ' The label takes 70% of MyScreenW, and cmdExit sits 2 pixels to its right on the same top
        ' line.
        lblMain.Width = MyScreenW * 0.7
        lblMain.Text = "Process FMEA"

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2

        ' The grid starts 40 pixels below the form top (label at 0, height 20, gap 20). On a
        ' 1280-wide form its width is 1280 × 0.048 = 61.44, stored as 61.
        gridParts.Top = lblMain.Top + lblMain.Height + 20
        gridParts.Height = Me.Height * 0.7
        gridParts.Left = 2
        gridParts.Width = Me.Width * 0.048

        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left

        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = gridParts.Left

        TC1.Top = gridParts.Top
        ' The tab control fills the rest of the form, leaving 50 pixels at the bottom and 20 at
        ' the right.
        TC1.Height = Me.Height - TC1.Top - 50
        TC1.Left = gridParts.Left + gridParts.Width + 2
        TC1.Width = Me.Width - TC1.Left - 20

        TC1.SizeMode = TabSizeMode.Fixed
        ' With fixed sizing, every tab header gets a sixth of the control's width; for example, a
        ' width of 1200 gives 200-pixel tabs. The height of 25 matches the rectangle painted in
        ' TC1_DrawItem. Owner drawing makes the control raise DrawItem for each header.
        TC1.ItemSize = New Size(TC1.Width / 6, 25)
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        TC1.TabPages(0).Top = 2
        TC1.TabPages(0).Height = TC1.Height - 10
        TC1.TabPages(0).Left = 2
        TC1.TabPages(0).Width = TC1.Width - 10

        ' Page 1 copies page 0's bounds; only these two pages are sized here.
        TC1.TabPages(1).Top = TC1.TabPages(0).Top
        TC1.TabPages(1).Height = TC1.TabPages(0).Height
        TC1.TabPages(1).Left = TC1.TabPages(0).Left
        TC1.TabPages(1).Width = TC1.TabPages(0).Width

    End Sub
    Public Sub Defaults_Form()

        TC1.SelectedTab = TC1.TabPages(0)
        ' A SelectedPartRecord of 0 means no part is chosen, and the tab-change handler tests for
        ' this before loading any part data.
        SelectedPartRecord = 0
        mPartID = ""
        isNewRev = True
        isNewElement = True
        isnewFMode = True
        isNewRisk = True
        isNewFC = True

        ShowCMDButtons()

        '--------------------------------------------------------
        gridParts.Visible = True
        ' Button states match the visible grid, the same pairing the Show and Hide handlers keep.
        cmdShow.Enabled = False
        cmdHide.Enabled = True


    End Sub
    Private Sub cmdShow_Click(sender As Object, e As EventArgs) Handles cmdShow.Click
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        gridParts.Visible = True

    End Sub
    Private Sub cmdHide_Click(sender As Object, e As EventArgs) Handles cmdHide.Click
        cmdShow.Enabled = True
        cmdHide.Enabled = False
        gridParts.Visible = False

    End Sub
    Private Sub TC1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        Dim g As Graphics = e.Graphics
        Dim TextBrush As Brush
        Dim TabRect As RectangleF
        Dim StrFormat As New StringFormat
        Dim StrText As String
        Dim TextHeight As Integer

        Dim tp As TabPage = TC1.TabPages(e.Index)

        Dim font1 As New Font("Arial", 12, FontStyle.Bold)
        TextHeight = 25

        ' The painted area uses the header's position and width but a fixed height of 25, the same
        ' as ItemSize.
        TabRect = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, TextHeight)

        'Set format of string.
        StrFormat.Alignment = StringAlignment.Center
        StrFormat.LineAlignment = StringAlignment.Center

        StrText = tp.Text
        Dim p As New Pen(Color.Black, 1)

        If TC1.SelectedIndex = e.Index Then
            '----------------------------------------
            'The Selected TabPage
            '--------------------------------------------
            TextBrush = New SolidBrush(Color.Silver)
            ' The selected tab is filled silver and the others white; both get a 1-pixel black
            ' border and centred bold text.
            g.FillRectangle(TextBrush, TabRect)
            ' The fill brush is disposed before the variable is reused for the black text brush,
            ' which is disposed at the end.
            TextBrush.Dispose()
            ' One pixel is taken off the width and height so the border's right and bottom edges
            ' fall inside the rectangle.
            g.DrawRectangle(p, TabRect.X, TabRect.Y, TabRect.Width - 1, TabRect.Height - 1)
            TextBrush = New SolidBrush(Color.Black)

            g.DrawString(StrText, font1, TextBrush, TabRect, StrFormat)
        Else
            '------------------------------------------
            'The UnSelected TabPage
            '-----------------------------------------
            TextBrush = New SolidBrush(Color.White)
            g.FillRectangle(TextBrush, TabRect)
            TextBrush.Dispose()
            g.DrawRectangle(p, TabRect.X, TabRect.Y, TabRect.Width - 1, TabRect.Height - 1)
            TextBrush = New SolidBrush(Color.Black)

            g.DrawString(StrText, font1, TextBrush, TabRect, StrFormat)
        End If
        p.Dispose()
        font1.Dispose()
        TextBrush.Dispose()
        StrFormat.Dispose()

    End Sub
    Private Sub TC1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TC1.SelectedIndexChanged

        ' Index 0 has no branch, so returning to the first tab reloads nothing. Indexes 1 to 4
        ' each re-run that page's layout and defaults.
        If TC1.SelectedIndex = 1 Then
            '
            '=========================
            '1. FMEA revision
            '=========================
            Layout_TabPage1()
            Defaults_Tabpage1()
        ElseIf TC1.SelectedIndex = 2 Then
            '
            '=========================
            '2. Process Elements
            '=========================
            Layout_TabPage2()
            Defaults_Tabpage2()
            ' The operation grid is filled only when a part is chosen; tabs 3 and 4 test for a
            ' non-zero record instead.
            If SelectedPartRecord > 0 Then
                FillGridOPNO()
            End If
        ElseIf TC1.SelectedIndex = 3 Then
            '
            '=========================
            '3. Risk Analysis
            '=========================
            Layout_TabPage3()
            Defaults_Tabpage3()
            If SelectedPartRecord <> 0 Then
                lstOP2.Items.Clear()
                lstFM1.ClearSelected()
                PopulateLstOP2()
            End If
        ElseIf TC1.SelectedIndex = 4 Then
            '
            '=========================
            '4. Optimization
            '=========================
            Layout_TabPage4()
            Defaults_Tabpage4()
            ' Tab 4 clears its failure-mode list and causes grid even when no part is chosen.
            lstFM2.Items.Clear()
            CleargridCauses()
            If SelectedPartRecord <> 0 Then
                lstOP3.Items.Clear()
                lstFM2.ClearSelected()
                PopulateLstOP3()
            End If
        End If
    End Sub
    Public Sub SetAndFillGridParts()
        'fills grid parts with PartIDs found in table "PartBasicData".
        Dim i As Integer, j As Integer

        ' An open recordset is closed with its connection before ConnectCN1 reopens it, so Open
        ' does not fail on an object that is already open.
        If rsParts.State = ADODB.ObjectState.adStateOpen Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If

        'Read and sort by PartID 
        Call ConnectCN1()
        QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
        ' A keyset cursor lets RecordCount report the real number of rows, which sizes the grid
        ' below.
        rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        gridParts.Rows.Clear()
        gridParts.Columns.Clear()
        ' Hidden column 0 keeps AutoRecordNo for each row, and column 1 shows the PartID.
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

        i = rsParts.RecordCount
        ' Two rows are added beyond the record count; for example, 5 parts give 7 rows, and the
        ' last two stay blank.
        gridParts.RowCount = i + 2
        If i > 0 Then
            rsParts.MoveFirst()
            j = 0
            Do While Not rsParts.EOF
                ' A null field leaves its cell empty rather than storing DBNull.
                If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then gridParts.Rows(j).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsParts.Fields("PartID").Value) Then gridParts.Rows(j).Cells(1).Value = rsParts.Fields("PartID").Value

                rsParts.MoveNext()
                j = j + 1
            Loop
        End If
        ' The recordset and connection are closed once the values are copied, so the grid holds no
        ' open database objects.
        If rsParts.State = ADODB.ObjectState.adStateOpen Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If
    End Sub
    Private Sub txtPartID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartID.KeyPress
        Dim ex As Exception
        ' Only the Enter key (character 13) runs the lookup. Marking the key as handled stops the
        ' text box from processing it further.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            mPartID = Trim(txtPartID.Text)
            ' Single quotes are doubled so the ID can sit inside the quoted SQL literal; for
            ' example, A'1 becomes A''1. mPartID keeps this doubled form.
            mPartID = mPartID.Replace("'", "''")
            Try
                If Not rsParts Is Nothing And rsParts.State = 1 Then rsParts.Close()
                If Not CN1 Is Nothing And CN1.State = 1 Then CN1.Close()
                ConnectCN1()
                QueryString = "SELECT * FROM PartBasicData WHERE PartID = '" & mPartID & "'"
                rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                ' No match leaves SelectedPartRecord at its previous value and only shows a
                ' message.
                If rsParts.EOF Then
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else 'record found
                    rsParts.MoveFirst()
                    ' When several rows share the PartID, the first row's AutoRecordNo is used.
                    ' ShowSelectedPartRecord runs while rsParts is still open on that row.
                    SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
                    ShowSelectedPartRecord()
                End If
            Catch ex
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Finally closes the recordset and connection whether the lookup succeeded, found
                ' nothing or failed.
                If Not rsParts Is Nothing And rsParts.State = 1 Then rsParts.Close()
                If Not CN1 Is Nothing And CN1.State = 1 Then CN1.Close()
            End Try
        End If

    End Sub

End Class
