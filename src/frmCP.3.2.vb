' Lays out and styles the control-plan form, loads the parts list and reacts to a part being
' picked. FormLayout fits the form to MyScreenW by MyScreenH and scales input boxes against a
' reference screen size. It then places most controls relative to one positioned before it, so the
' order of its steps matters, and it switches TC1 to fixed-size owner-drawn tabs that TC1_DrawItem
' paints. SetAndFillGridParts copies AutoRecordNo and PartID from PartBasicData into gridParts and
' then closes the recordset and connection. gridParts_CellClick reads those two cells back to set
' SelectedPartRecord and mPartID and call ShowSelectedPartRecord; txtPartID_KeyPress reaches the
' same call by looking up a typed PartID. SetGridRev shapes the revision grid, and the two
' CellPainting handlers take over cell drawing for gridParts and for selected GridRev cells.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Strings
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.Office.Interop.Excel.XlColorIndex

Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    Public Sub FormLayout()

        ' Hides the title-bar control box, so the form shows no minimize, maximize or close
        ' buttons.
        Me.ControlBox = False

        'For this screen
        Me.Top = 5
        Me.Left = 10
        ' With Left at 10 and the width 20 less than the screen width, a 10-pixel margin remains
        ' on each side.
        Me.Width = MyScreenW - 20
        Me.Height = MyScreenH - 10
        'set the format of Panel1

        For Each ctl As Control In Me.Panel1.Controls
            ' Only text boxes, date pickers and combo boxes are resized; labels, buttons and other
            ' Panel1 controls keep their designer sizes.
            If TypeOf ctl Is TextBox OrElse TypeOf ctl Is DateTimePicker OrElse TypeOf ctl Is ComboBox Then
                Dim refWidth As Integer = 140
                Dim refHeight As Integer = 22
                ' Sizes are scaled by the ratio of MyScreenW to refScreenWidth, using integer
                ' division. For example, with a reference of 1920 and a screen of 1280, the
                ' width is 140 * 1280 \ 1920 = 93.
                ctl.Width = (refWidth * MyScreenW) \ refScreenWidth
                ' Height is scaled against refScreenHeight on its own, so a screen with a
                ' different aspect ratio changes the box proportions.
                ctl.Height = (refHeight * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ' Multiline text boxes in Panel1 get twice the scaled height, e.g. 22 becomes
                    ' 44.
                    ctl.Height = ctl.Height * 2
                End If
            End If
        Next

        'set the format of Panel21
        For Each ctl As Control In Me.Panel21.Controls

            ' Panel21 uses a wider reference width of 250 but the same reference height as Panel1.
            If TypeOf ctl Is TextBox OrElse TypeOf ctl Is DateTimePicker OrElse TypeOf ctl Is ComboBox Then
                Dim refWidth As Integer = 250
                Dim refHeight As Integer = 22
                ctl.Width = (refWidth * MyScreenW) \ refScreenWidth
                ctl.Height = (refHeight * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ' The product with 2.5 is a Double assigned back to the Integer Height, so it
                    ' is rounded: a scaled height of 22 gives 55, while 21 gives 52.5, which
                    ' rounds to the even 52.
                    ctl.Height = ctl.Height * 2.5
                End If
            End If
        Next

        'set the format of Panel3
        For Each ctl As Control In Me.Panel3.Controls
            If TypeOf ctl Is TextBox OrElse TypeOf ctl Is DateTimePicker OrElse TypeOf ctl Is ComboBox Then
                Dim refHeight As Integer = 22
                ' Panel3 controls have only their height scaled; their widths stay as designed.
                ctl.Height = (refHeight * MyScreenH) \ refScreenHeight
                If TypeOf ctl Is TextBox AndAlso DirectCast(ctl, TextBox).Multiline Then
                    ctl.Height = ctl.Height * 2.5
                End If
            End If
        Next

        'For this screen
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        ' The title label takes 70% of the screen width, and cmdExit is placed right after it, so
        ' the button's position follows this width.
        lblMain.Width = MyScreenW * 0.7
        lblMain.Text = "Control plan"

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2

        'format stuff on the screen - gridParts at Left
        Me.gridParts.Top = Me.lblMain.Top + Me.lblMain.Height + 10
        Me.gridParts.Left = 5
        ' gridParts takes 70% of the screen height; its width is not set here and keeps the
        ' designer value.
        Me.gridParts.Height = MyScreenH * 0.7
        'When height of gridParts is set, set cmdShow and cmdHide accordingly
        Me.cmdShow.Top = Me.gridParts.Top + Me.gridParts.Height + 5
        Me.cmdShow.Left = Me.gridParts.Left
        Me.cmdHide.Top = Me.cmdShow.Top + Me.cmdShow.Height + 5
        Me.cmdHide.Left = Me.cmdShow.Left

        Me.TC1.Top = Me.gridParts.Top
        Me.TC1.Height = MyScreenH - Me.TC1.Top - 50
        ' TC1 starts just right of gridParts, using its designer width, and stretches to 25 pixels
        ' short of the screen's right edge.
        Me.TC1.Left = Me.gridParts.Left + Me.gridParts.Width + 5
        Me.TC1.Width = MyScreenW - Me.TC1.Left - 25

        Me.TC1.SizeMode = TabSizeMode.Fixed
        ' Three fixed tabs share TC1's width; a width of 1000 gives tabs of CInt(333.3) = 333 by
        ' 25 pixels, and TC1_DrawItem paints a 25-pixel band to match.
        Me.TC1.ItemSize = New Size(CInt(TC1.Width / 3), 25)
        ' Owner-draw mode makes TC1 raise DrawItem for each tab, and TC1_DrawItem does all of the
        ' tab painting.
        Me.TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        'format stuff on panel 1 - on TabPage1, Revision
        Me.Panel1.Height = MyScreenH * 0.88
        ' Panel1 is 88% of the screen high and 21% wide, and gridOPNo and Panel2 are chained to
        ' its right.
        Me.Panel1.Left = 2
        Me.Panel1.Width = MyScreenW * 0.21
        Me.Panel1.BackColor = Color.SkyBlue

        Me.gridOPNo.Top = Me.Panel1.Top
        Me.gridOPNo.Height = Me.Panel1.Height
        Me.gridOPNo.Left = Me.Panel1.Left + Me.Panel1.Width + 5
        Me.gridOPNo.Width = MyScreenW * 0.04

        Me.Panel2.Top = Me.gridOPNo.Top
        Me.Panel2.Height = Me.Panel1.Height
        Me.Panel2.Left = Me.gridOPNo.Left + Me.gridOPNo.Width + 2
        ' Panel2 fills the rest of the first tab page up to 10 pixels from its edge; this reads
        ' the page width, so TC1 has to be resized before this line.
        Me.Panel2.Width = Me.TC1.TabPages(0).Width - Me.Panel2.Left - 10

        Me.lblPanel2.Top = 0
        Me.lblPanel2.Left = 2
        Me.lblPanel2.Width = Me.Panel2.Width - 4

        Me.Panel21.Top = Me.lblPanel2.Top + Me.lblPanel2.Height + 2
        Me.Panel21.Height = Me.Panel2.Height * 0.5
        Me.Panel21.Left = 2
        Me.Panel21.Width = Me.Panel2.Width - 4

        Me.Panel22.Top = Me.Panel21.Top + Me.Panel21.Height + 2
        ' Panel22 takes what is left of Panel2 below Panel21. With Panel2 800 high and lblPanel2
        ' 20 high, Panel21 starts at 22 and is 400 high, so Panel22 starts at 424 and is 800 - 422
        ' - 2 = 376 high.
        Me.Panel22.Height = Me.Panel2.Height - (Me.Panel21.Top + Me.Panel21.Height) - 2
        Me.Panel22.Left = Me.Panel21.Left
        Me.Panel22.Width = Me.Panel21.Width

        Me.GridCP.Top = 2
        ' GridCP sits inside Panel22, 10 pixels shorter and 20 narrower than the panel.
        Me.GridCP.Height = Me.Panel22.Height - 10
        Me.GridCP.Left = 2
        Me.GridCP.Width = Me.Panel22.Width - 20

        'format stuff on panel3
        Me.Panel3.Top = Me.Panel1.Top
        ' Panel3 takes its top and height from Panel1 and is two and a half times as wide.
        Me.Panel3.Height = Me.Panel1.Height
        Me.Panel3.Left = 5
        Me.Panel3.Width = Me.Panel1.Width * 2.5

        Me.lblNote.Left = Me.txtDetails.Left + Me.txtDetails.Width + 5

        Me.txtNote.Left = Me.txtKeyName.Left + Me.txtKeyName.Width + 5
        Me.txtNote.Top = Me.txtKeyName.Top
        ' txtNote is aligned with txtKeyName's top at five times its height, and the revision
        ' buttons are stacked down from txtNote's top.
        Me.txtNote.Height = Me.txtKeyName.Height * 5

        Me.lblPanel3.Top = 0
        Me.lblPanel3.Left = 0
        Me.lblPanel3.Height = 20
        Me.lblPanel3.Width = Me.Panel3.Width

        Me.lblECNo.Top = Me.cmbReasons.Top
        Me.lblECNo.Left = Me.cmbReasons.Left + Me.cmbReasons.Width + 5

        Me.txtECNo.Top = Me.cmbReasons.Top
        Me.txtECNo.Left = Me.lblECNo.Left + Me.lblECNo.Width + 5


        ' The revision buttons and lblNERev form one column, each 5 pixels under the previous, so
        ' moving one moves all that follow.
        Me.cmdRevNew.Top = Me.txtNote.Top
        Me.cmdRevNew.Left = Me.txtNote.Left + Me.txtNote.Width + 5

        Me.cmdRevSave.Top = Me.cmdRevNew.Top + Me.cmdRevNew.Height + 5
        Me.cmdRevSave.Left = Me.cmdRevNew.Left
        '----
        Me.cmdRevDuplicate.Top = Me.cmdRevSave.Top + Me.cmdRevSave.Height + 5
        Me.cmdRevDuplicate.Left = Me.cmdRevSave.Left

        Me.cmdRevDelete.Top = Me.cmdRevDuplicate.Top + Me.cmdRevDuplicate.Height + 5
        Me.cmdRevDelete.Left = Me.cmdRevDuplicate.Left

        Me.lblNERev.Top = Me.cmdRevDelete.Top + Me.cmdRevDelete.Height + 5
        Me.lblNERev.Left = Me.cmdRevDelete.Left

        Me.GridRev.Top = Me.txtOtherAppDate.Top + Me.txtOtherAppDate.Height + 10
        ' GridRev starts 10 pixels below txtOtherAppDate and fills Panel3 down to a 10-pixel
        ' bottom margin.
        Me.GridRev.Height = Me.Panel3.Height - Me.GridRev.Top - 10
        Me.GridRev.Width = Me.Panel3.Width - 20
        Me.GridRev.Left = 10

        ' The parts list starts shown, so only cmdHide is enabled.
        Me.gridParts.Visible = True
        Me.cmdShow.Enabled = False
        Me.cmdHide.Enabled = True

        Me.lblMsgPanel1.Top = Me.Label18.Height + Me.Label18.Top + 16
        Me.lblMsgPanel1.Left = Me.Label18.Left
        '------

        'Panel 4 stuff
        Me.Panel4.Top = Me.Panel3.Top
        ' Panel4 shares Panel3's top and sits 5 pixels to its right, so it moves with Panel3's
        ' width.
        Me.Panel4.Left = Me.Panel3.Left + Me.Panel3.Width + 5

        Me.cmdExportCAids.Top = Me.cbPrintEPNo.Top + Me.cbPrintEPNo.Height + 20
        Me.cmdExportCAids.Left = Me.cmdExportCP.Left

        Me.lblMsg2.Top = Me.cmdProductAudit.Top + Me.cmdProductAudit.Height + 20
        Me.lblMsg2.Left = 5
        Me.lblMsg2.Width = Me.Panel4.Width - 10

        ' The shared symbol state is reset to no drawing object and an empty value each time this
        ' layout runs.
        SymbolType = DrawingObjectType.None
        SymbolValue = ""

        ' Each show button sits 1 pixel right of its text box, with its clean button 1 pixel below
        ' it.
        Me.cmdShowpnlCM.Top = Me.txtControlMethod.Top
        Me.cmdShowpnlCM.Left = Me.txtControlMethod.Left + Me.txtControlMethod.Width + 1
        Me.cmdClean1.Top = Me.cmdShowpnlCM.Top + Me.cmdShowpnlCM.Height + 1
        Me.cmdClean1.Left = Me.cmdShowpnlCM.Left

        Me.cmdShowpnlRP.Top = Me.txtRP.Top
        Me.cmdShowpnlRP.Left = Me.txtRP.Left + Me.txtRP.Width + 1
        Me.cmdClean2.Top = Me.cmdShowpnlRP.Top + Me.cmdShowpnlRP.Height + 1
        Me.cmdClean2.Left = Me.cmdShowpnlRP.Left
    End Sub
    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    Private Sub TC1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        Dim g As Graphics = e.Graphics
        ' e.Index identifies the tab being painted, and its caption comes from the matching
        ' TabPage.
        Dim t As TabPage = Me.TC1.TabPages(e.Index)

        Dim sf As New StringFormat
        Dim f As New Font("Arial", 14, FontStyle.Bold)

        'Draw border
        Dim rh As Integer = 25
        ' The band keeps the tab's X, Y and width but uses a fixed height of 25, matching the
        ' ItemSize height set in FormLayout.
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, rh)


        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        Dim s As String = t.Text
        Dim p As New Pen(Color.Black, 1)
        Dim b As Brush
        ' The selected tab is filled silver and the others white. Every tab gets a one-pixel black
        ' border inset to stay inside the band, and centred bold black text.
        If Me.TC1.SelectedIndex = e.Index Then
            b = New SolidBrush(Color.Silver)
            g.FillRectangle(b, r)
            ' The fill brush is disposed before b is reused for the text brush. That brush is
            ' disposed at the end together with the pen, format and font.
            b.Dispose()
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            b = New SolidBrush(Color.Black)
            g.DrawString(s, f, b, r, sf)
        Else
            b = New SolidBrush(Color.White)
            g.FillRectangle(b, r)
            b.Dispose()
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            b = New SolidBrush(Color.Black)
            g.DrawString(s, f, b, r, sf)
        End If

        p.Dispose()
        b.Dispose()
        sf.Dispose()
        f.Dispose()
    End Sub

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    Sub SetAndFillGridParts()
        Dim nRows As Integer
        Dim iRow As Integer

        Try
            'First, fill gridParts
            If Me.rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                ' An rsParts left open is closed, together with CN1, before the query is run
                ' again.
                Me.rsParts.Close()
                If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
            End If

            ' ConnectCN1 is called before the query, and the Open below uses CN1 as its
            ' connection.
            Call ConnectCN1()

            QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"

            ' A keyset cursor is used, and RecordCount below is read from this recordset to size
            ' the grid.
            Me.rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' Rows and columns are rebuilt from scratch on each call, so repeated calls do not
            ' stack columns or rows.
            Me.gridParts.Rows.Clear()
            Me.gridParts.Columns.Clear()

            Me.gridParts.ColumnCount = 2
            Me.gridParts.Columns(0).Width = 40

            ' Column 0 holds the hidden AutoRecordNo and column 1 shows PartID;
            ' gridParts_CellClick reads both back by these positions.
            Me.gridParts.Columns(0).Visible = False
            Me.gridParts.Columns(1).Width = 70

            Me.gridParts.Columns(0).HeaderText = "Parts List"

            Me.gridParts.CellBorderStyle = DataGridViewCellBorderStyle.None


            Me.gridParts.RowHeadersVisible = False
            Me.gridParts.ColumnHeadersVisible = False
            Me.gridParts.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            Me.gridParts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Me.gridParts.MultiSelect = False
            Me.gridParts.BackgroundColor = Color.White
            Me.gridParts.DefaultCellStyle.SelectionBackColor = Color.LightGray
            Me.gridParts.DefaultCellStyle.SelectionForeColor = Color.Black

            Me.gridParts.AllowUserToAddRows = False
            ' The grid is read-only and offers no new-row line; the row count is set explicitly
            ' below.
            Me.gridParts.ReadOnly = True

            ' With 10 parts the grid gets 12 rows, and rows 10 and 11 stay blank. Clicking a blank
            ' row finds no value in column 0 and takes the empty-cell path in gridParts_CellClick.
            nRows = Me.rsParts.RecordCount
            'we add 2 rows to add a new entry 
            Me.gridParts.RowCount = nRows + 2
            If nRows > 0 Then
                Me.rsParts.MoveFirst()
                iRow = 0
                Do While Not Me.rsParts.EOF
                    ' A null field leaves its cell empty, so a record with a null AutoRecordNo
                    ' acts like a blank row when clicked.
                    If Not IsDBNull(Me.rsParts.Fields("AutoRecordNo").Value) Then
                        Me.gridParts.Rows(iRow).Cells(0).Value = Me.rsParts.Fields("AutoRecordNo").Value

                    End If
                    If Not IsDBNull(Me.rsParts.Fields("PartID").Value) Then
                        Me.gridParts.Rows(iRow).Cells(1).Value = Me.rsParts.Fields("PartID").Value
                    End If

                    Me.rsParts.MoveNext()
                    iRow = iRow + 1
                Loop
            End If
            ' After loading, the recordset and connection are closed, so no cursor stays open
            ' while the list is shown.
            If Me.rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.rsParts.Close()
                If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
            End If

        Catch ex As Exception
            ' Any failure, including a failed connection or query, is shown in a message box, and
            ' the grid stays in whatever state it had reached.
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private Sub gridParts_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridParts.CellPainting

        ' Header cells have an index of -1 and keep default painting; every data cell is drawn
        ' here.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Only the current cell is shaded light blue, even though the grid selects full rows;
            ' all other data cells are white.
            If Me.gridParts.CurrentCell IsNot Nothing AndAlso e.RowIndex = Me.gridParts.CurrentCell.RowIndex AndAlso e.ColumnIndex = Me.gridParts.CurrentCell.ColumnIndex Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            End If

            If e.Value IsNot Nothing Then
                Dim cellValue As String = e.Value.ToString()
                ' Text is drawn from the raw value's ToString at a 2-pixel offset, without the
                ' column's format or alignment.
                e.Graphics.DrawString(cellValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            Using pen As New Pen(Color.Black)
                ' A border is drawn for each cell because CellBorderStyle is None; the rectangle
                ' is inset one pixel to fit the cell bounds.
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            ' Marking the event handled stops default painting, so the selection colours set in
            ' SetAndFillGridParts do not appear on these cells.
            e.Handled = True
        End If

    End Sub
    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private Sub gridParts_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridParts.CellClick
        Try
            ' Clicks on the header row have a row index of -1 and are ignored.
            If e.RowIndex >= 0 Then
                Dim cellValue As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0)
                Dim mycell As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1)

                If cellValue.Value IsNot Nothing Then
                    ' The id passes through Val before CInt, so text that is not a number gives 0
                    ' instead of throwing.
                    SelectedPartRecord = CInt(Val(cellValue.Value.ToString().Trim()))
                    mPartID = mycell.Value.ToString().Trim()
                    ' A filled row clears both message labels and enables Panel2 and Panel3 before
                    ' ShowSelectedPartRecord runs.
                    lblMsgPanel1.Text = ""
                    lblMsg2.Text = ""
                    Panel2.Enabled = True
                    Panel3.Enabled = True
                    'Now get CP Data of this part
                    ShowSelectedPartRecord()
                Else
                    ' An empty row resets the part to 0 and an empty id, clears Panel1, gridOPNo
                    ' and GridRev, disables the editing panels and returns. The second block
                    ' therefore only sees filled rows.
                    lblMsgPanel1.Text = "You clicked an empty cell. Pl select a part to proceed."
                    lblMsg2.Text = "You clicked an empty cell. Pl select a part to proceed."
                    SelectedPartRecord = 0
                    mPartID = ""
                    ClearPanel1()
                    ClearGridOPNO()
                    ClearGridRev()
                    Panel2.Enabled = False
                    Panel3.Enabled = False
                    Exit Sub 'ignore the click if outside the data keys of the datebase

                End If
            End If
            ' A filled row also reaches this block, so ShowSelectedPartRecord runs a second time.
            ' gridOPNo and Panel3 are then enabled, while Panel21 and Panel22 end up disabled even
            ' though Panel2 is enabled.
            If e.RowIndex >= 0 Then
                Dim cellValue1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(0)
                Dim mycell1 As DataGridViewCell = gridParts.Rows(e.RowIndex).Cells(1)
                If cellValue1.Value IsNot Nothing Then
                    ' Here the id goes straight through CInt, which throws on text that is not a
                    ' number, and the Catch below reports it.
                    SelectedPartRecord = CInt(cellValue1.Value.ToString().Trim())
                    mPartID = mycell1.Value.ToString().Trim()
                    'Now get CP Data of this part
                    ShowSelectedPartRecord()
                    Me.gridOPNo.Enabled = True

                    Me.Panel21.Enabled = False
                    Me.Panel22.Enabled = False

                    Me.Panel3.Enabled = True
                Else
                    Me.gridOPNo.Enabled = False

                    Me.Panel21.Enabled = False
                    Me.Panel22.Enabled = False

                    Me.Panel3.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private Sub txtPartID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartID.KeyPress
        ' Only Enter starts a lookup; marking it handled keeps the Enter character out of the text
        ' box.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True

            mPartID = Microsoft.VisualBasic.Trim(Me.txtPartID.Text)

            ' Single quotes are doubled so the id fits inside the quoted SQL literal below, e.g.
            ' AB'1 becomes AB''1. mPartID keeps the doubled form afterwards.
            mPartID = mPartID.Replace("'", "''")

            Try
                ' Any recordset or connection still open is closed before the lookup reconnects.
                If Me.rsParts IsNot Nothing And Me.rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Me.rsParts.Close()
                End If
                If CN1 IsNot Nothing And CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
                Call ConnectCN1()


                QueryString = "SELECT * FROM PartBasicData WHERE PartID = '" & mPartID & "'"


                Me.rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                ' An unknown PartID shows a message and exits, and the Finally block still closes
                ' the recordset and connection.
                If rsParts.EOF Then
                    MessageBox.Show("PartID not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    rsParts.MoveFirst()

                    ' Only AutoRecordNo is taken from the matched row before
                    ' ShowSelectedPartRecord is called; the gridParts selection is left unchanged.
                    SelectedPartRecord = CInt(Me.rsParts.Fields("AutoRecordNo").Value)

                    ShowSelectedPartRecord()

                End If
            Catch ex As Exception
                MessageBox.Show("An error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Cleanup runs on every path (found, not found or error), so rsParts and CN1 are
                ' closed after ShowSelectedPartRecord returns.
                If Me.rsParts IsNot Nothing And Me.rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Me.rsParts.Close()
                End If
                If CN1 IsNot Nothing And CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
            End Try

        End If
    End Sub

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    Sub SetGridRev()
        'initiate gridrev
        With Me.GridRev
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .ReadOnly = True
            ' The grid has a fixed 20 rows and 14 columns; only the first seven get widths and
            ' names here, and the rest keep their defaults.
            .RowCount = 20

            .ColumnCount = 14

            .RowHeadersVisible = False

            .Columns(0).Width = 40
            .Columns(0).DefaultCellStyle.Format = "N0" ' For integer
            ' Column 0 is a hidden id whose N0 format shows grouped digits with no decimals.
            .Columns(0).Visible = False
            .Columns(1).Width = 70
            .Columns(2).Width = 100
            .Columns(3).Width = 70
            .Columns(4).Width = 100
            .Columns(5).Width = 200
            .Columns(6).Width = 200

            .Columns(0).Name = "ID."
            .Columns(1).Name = "CP No"
            .Columns(2).Name = "Orig. Date"
            .Columns(3).Name = "Current Rev#"
            .Columns(4).Name = "Eff. Date"
            .Columns(5).Name = "Reason for Revision"
            .Columns(6).Name = "Details of Revision"
        End With
    End Sub

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private Sub GridRev_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridRev.CellPainting
        ' Only selected data cells are painted here; unselected cells and headers use default
        ' painting.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            ' Selected cells get a white fill and a black border, so a selection shows no
            ' highlight colour in this grid.
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)

            If e.Value IsNot Nothing Then
                ' The formatted value is drawn, so a selected cell shows the same text as an
                ' unselected one.
                Dim cellValue As String = Convert.ToString(e.FormattedValue)
                e.Graphics.DrawString(cellValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            Using pen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            ' Marking the event handled stops the default selected-cell painting and its
            ' highlight.
            e.Handled = True
        End If
    End Sub

End Class
