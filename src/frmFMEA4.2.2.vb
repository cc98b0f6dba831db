Imports ADODB
Imports Microsoft.Office
Imports System.IO
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    Private Sub frmFMEA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        LayOutForm()
        Defaults_Form()
        'Populate combo Sev, Occur Det and SCMark
        FillcmbSCMark()

        SetgridRev() 'set up gridRev
        SetgridCauses() 'set up gridCauses

        ' The form starts with no part selected, so tab changes skip list population until a part
        ' is picked.
        mPartID = ""
        SelectedPartRecord = 0

        Layout_TabPage1()
        Layout_TabPage0()
        SetAndFillGridParts()

        Defaults_Tabpage0()
        Layout_TabPage0()

        PopulatePnlCFT()

    End Sub
    ''' <summary>
    ''' This routine holds notes only and runs no code.
    ''' </summary>
    Sub Explanation()
        '        Load Form
        'Adjust screen settings
        'Populate combo
        'Set/Fill GridParts
        'Set  Part Grid details based records available in PartBasicData file
        'If txtPArtName is entered then find & retrieve PartId details to fill the fields
        'clicking  PArt ID found in PArtBasic Data  enable Process Description and FMEA Description Panels
    End Sub
    Sub LayOutForm()
        Me.ControlBox = False
        Me.Top = 5
        Me.Left = 10
        ' The margins are taken off the shared screen size here, so every later size computed from
        ' MyScreenW or MyScreenH already excludes them.
        MyScreenW = MyScreenW - 20
        MyScreenH = MyScreenH - 10
        'Parameters below must be adjusted for lbl width, gridParts.Width and cmd buttons
        With lblMain
            .Top = 0
            .Left = 0
            .Height = 20
            .Width = (MyScreenW * 0.7)
            .Text = "Process FMEA -As per AIAG Manual 4th Edition"
        End With
        With gridParts
            .Top = lblMain.Top + lblMain.Height + 20
            .Height = (MyScreenH * 0.7)
            .Left = 2
            ' The parts grid is 4.8% of the usable width. A 1346 px usable width gives about 64
            ' px.
            .Width = MyScreenW * 0.048
        End With
        With cmdShow
            .Top = gridParts.Top + gridParts.Height + 5
            .Left = gridParts.Left
        End With
        With cmdHide
            .Top = cmdShow.Top + cmdShow.Height + 5
            .Left = gridParts.Left
        End With

        With TC1
            .Top = gridParts.Top
            ' TC1 fills the space to the right of the parts grid, down to 50 px above the usable
            ' bottom edge.
            .Height = MyScreenH - .Top - 50
            .Left = gridParts.Left + gridParts.Width + 2
            .Width = MyScreenW - .Left - 20
            .SizeMode = TabSizeMode.Fixed
            ' Fixed SizeMode is needed for ItemSize to apply. Each tab is one sixth of the control
            ' width, so a 1200 px TC1 gives 200 px tabs.
            .ItemSize = New Size(.Width / 6, 25)
            ' OwnerDrawFixed makes TC1 raise DrawItem, so every tab header is painted by
            ' TC1_DrawItem.
            .DrawMode = TabDrawMode.OwnerDrawFixed
        End With
        With TC1.TabPages(0)
            .Top = 2
            .Height = TC1.Height - 10
            .Left = 2
            .Width = TC1.Width - 10
        End With
        With TC1.TabPages(1)
            .Top = TC1.TabPages(0).Top
            .Height = TC1.TabPages(0).Height
            .Left = TC1.TabPages(0).Left
            .Width = TC1.TabPages(0).Width
        End With

        With cmdExit
            .Top = lblMain.Top
            .Left = lblMain.Left + lblMain.Width + 2
        End With

    End Sub
    Sub Defaults_Form()
        TC1.SelectedTab = TC1.TabPages(0)
        SelectedPartRecord = 0
        mPartID = ""
        isNewRev = True
        isnewFMode = True
        isNewFC = True
        ShowCMDButtons()
        gridParts.Visible = True
        ' The grid starts visible, so Show begins disabled. Show and Hide always leave exactly one
        ' of the two buttons enabled.
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        pnlCFT.Visible = False


    End Sub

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

    Private Sub TC1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = TC1.TabPages(e.Index)
        Dim br As Brush
        Dim sf As New StringFormat
        Dim r As RectangleF
        Dim borderPen As Pen
        Dim f As New Font("Arial", 12, FontStyle.Bold)
        Dim ts As SizeF
        Dim h As Integer = 25
        Dim str As String

        ' The height of 25 matches the ItemSize height set in LayOutForm. Change both together.
        r = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, h)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'paint the tab
        str = tp.Text
        borderPen = New Pen(Color.Black, 1)
        ' The selected tab is filled silver and all others white. Both get the same black border
        ' and centred bold text.
        If TC1.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.Silver)
            g.FillRectangle(br, r)
            br.Dispose()
            ' Width - 1 and Height - 1 keep the right and bottom border lines inside the tab
            ' bounds.
            g.DrawRectangle(borderPen, r.X, r.Y, r.Width - 1, r.Height - 1)
            br = New SolidBrush(Color.Black)
            g.DrawString(str, f, br, r, sf)
        Else
            br = New SolidBrush(Color.White)
            g.FillRectangle(br, r)
            br.Dispose()
            g.DrawRectangle(borderPen, r.X, r.Y, r.Width - 1, r.Height - 1)
            br = New SolidBrush(Color.Black)
            g.DrawString(str, f, br, r, sf)
        End If
        br.Dispose()
        borderPen.Dispose()
        f.Dispose()

    End Sub

    Private Sub TC1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC1.SelectedIndexChanged
        ' Tab 0 is laid out before its defaults are applied. Tab 2 applies defaults first and then
        ' layout.
        If TC1.SelectedIndex = 0 Then
            Layout_TabPage0()
            Defaults_Tabpage0()
        ElseIf TC1.SelectedIndex = 1 Then
            Layout_TabPage1()
            Defaults_Tabpage1()
            If SelectedPartRecord <> 0 Then
                lstOP2.Items.Clear()
                lstFM1.ClearSelected()
                PopulateLstOP2()

            End If
            ' lstFM1 is cleared after the operations load, so no failure modes show until an
            ' operation is chosen.
            lstFM1.Items.Clear()
        ElseIf TC1.SelectedIndex = 2 Then

            Defaults_Tabpage2()
            Layout_TabPage2()
            ' The failure mode list and causes grid are cleared on every visit to tab 2, even when
            ' no part is selected.
            lstFM2.Items.Clear()
            CleargridCauses()

            If SelectedPartRecord <> 0 Then
                lstOP3.Items.Clear()
                lstFM2.ClearSelected()
                PopulateLstOP3()
            End If

        End If
    End Sub

    Sub SetAndFillGridParts()

        Dim nRow As Integer
        Dim k As Integer

        ' ADO raises an error when Open is called on a recordset that is already open, so it is
        ' closed before the reload.
        If rsParts.State = ObjectStateEnum.adStateOpen Then
            rsParts.Close()
            If CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
        End If
        ConnectCN1()

        ' Grid rows follow ascending PartID because of this ORDER BY.
        QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
        ' Open Recordset with parttId order in ascending order
        rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        gridParts.Rows.Clear()
        gridParts.Columns.Clear()
        gridParts.ColumnCount = 2
        gridParts.Columns(0).Width = 40
        ' Column 0 holds AutoRecordNo, hidden from the user but read back on click as the record
        ' key.
        gridParts.Columns(0).Visible = False
        gridParts.Columns(1).Width = 70

        gridParts.Columns(0).HeaderText = "Parts List"
        gridParts.CellBorderStyle = DataGridViewCellBorderStyle.None
        gridParts.RowHeadersVisible = False
        gridParts.ColumnHeadersVisible = False
        gridParts.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        'Code below allows user to select full row
        gridParts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        gridParts.MultiSelect = False
        gridParts.BackgroundColor = Color.White
        gridParts.DefaultCellStyle.SelectionBackColor = Color.LightGray
        gridParts.DefaultCellStyle.SelectionForeColor = Color.Black
        gridParts.AllowUserToAddRows = False

        gridParts.ReadOnly = True

        'Fill the gridParts from  recordset rsParts
        nRow = rsParts.RecordCount
        ' Two extra blank rows follow the data rows. With 5 parts the grid has 7 rows, and rows 5
        ' and 6 leave Cells(0) as Nothing, so clicking them takes the empty-cell branch in
        ' gridParts_CellClick.
        gridParts.RowCount = nRow + 2
        'If rsParts Has Records Populate
        If nRow > 0 Then
            rsParts.MoveFirst()
            'Populate gridParts
            k = 0
            While Not rsParts.EOF
                If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then _
                gridParts.Rows(k).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsParts.Fields("PartID").Value) Then gridParts.Rows(k).Cells(1).Value = rsParts.Fields("PartID").Value
                rsParts.MoveNext()
                k = k + 1
            End While
        End If

        ' Once the rows are copied into the grid, the recordset and connection are released. No
        ' cursor stays open while the form is idle.
        If rsParts.State = ObjectStateEnum.adStateOpen Then
            rsParts.Close()
            If CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
        End If

    End Sub

    Private Sub txtPartID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartID.KeyPress
        Dim ex As Exception

        'when Cnt key is pressed
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            'Capture the value entered
            Dim sPartID As String = Trim(txtPartID.Text)

            'Replace Single Quotes for double
            sPartID = sPartID.Replace("'", "''")

            Try
                'If rsParts is open then close it
                If Not rsParts Is Nothing And rsParts.State = ObjectStateEnum.adStateOpen Then rsParts.Close()
                If Not CN1 Is Nothing And CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()

                'Connect CN1 , open RS with CN1 and Query String
                ConnectCN1()
                QueryString = "SELECT * FROM PartBasicData WHERE PartID = " & _
                              "'" & sPartID & "'"

                rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                'Proceed only if rsParts is not EOF
                If rsParts.EOF Then
                    ' When the ID is not found, SelectedPartRecord and the current selection are
                    ' left as they were.
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    'Read the Part Data from the RS and do the below
                    rsParts.MoveFirst()

                    ' A nonzero SelectedPartRecord marks a part as chosen.
                    ' TC1_SelectedIndexChanged fills the operation lists only when it is not 0.
                    mPartID = Trim(txtPartID.Text)
                    SelectedPartRecord = CInt(rsParts.Fields("AutoRecordNo").Value)
                    ShowSelectedPartRecord()

                End If

            Catch ex
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                'Close the Recordset
                If Not rsParts Is Nothing And rsParts.State = ObjectStateEnum.adStateOpen Then rsParts.Close()
                If Not CN1 Is Nothing And CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
            End Try

        End If
    End Sub

    Private Sub gridParts_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridParts.CellClick
        Dim cellRecNo, cellPart As DataGridViewCell
        ' A RowIndex of -1 means a header was clicked, and it is ignored.
        If e.RowIndex >= 0 Then
            'check to see if the clicked cell has a value and only then proceed.  
            'Else assign SelectedPartRecord=0
            'Get the Row index clicked and lock down the rsParts value corresponding to that row index
            cellRecNo = gridParts.Rows(e.RowIndex).Cells(0)
            cellPart = gridParts.Rows(e.RowIndex).Cells(1)

            ' Only the hidden AutoRecordNo cell decides whether a row is a real part. A DBNull
            ' AutoRecordNo leaves this cell Nothing, so that row is treated as empty too.
            If Not cellRecNo.Value Is Nothing Then
                ' =========== below values are not blank which means row is found
                SelectedPartRecord = CInt(cellRecNo.Value.ToString.Trim)
                mPartID = CStr(cellPart.Value.ToString.Trim)
                lblMsgPanel11.Text = "Part ID : " & mPartID & " Selected"
                lblMessage3.Text = "Part ID : " & mPartID & " Selected"
                Panel12.Enabled = True
                lstOP2.Enabled = True
                lstOP3.Enabled = True
                ShowSelectedPartRecord()


            Else
                'A valid cell is not selected but row index is >=0 so the cell selected is an empty cell
                SelectedPartRecord = 0
                mPartID = ""
                lblMsgPanel11.Text = "You clicked an empty cell. Pl select a part."
                lblMessage3.Text = "You clicked an empty cell. Pl select a part."
                lstOP2.Enabled = False
                lstOP3.Enabled = False
                Panel12.Enabled = False
                Panel41.Enabled = True

            End If
        Else
            'Procedure in case the clicked cell is a header row created in gridPArts (user clicked on a position above row 0)


        End If
    End Sub


End Class
