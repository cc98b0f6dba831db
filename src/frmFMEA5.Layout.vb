Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tab page is laid out before its defaults are applied, and the grids are set up before
    ''' SetAndFillGridParts fills the parts list. DisableAllControls runs only after that, once the
    ''' list is in place.
    ''' </summary>
    Private Sub frmFMEA5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        ' Cleared here as well as in Defaults_Form, so no part ID carries over from before the
        ' grid setup calls.
        mPartID = ""
        FillcmbSCMark()
        FillcmbSCMark3()
        SetAndFillGridParts()
        DisableAllControls()
        PopulatePnlCFT()

    End Sub

    Public Sub Explanation()
    End Sub

    ''' <summary>
    ''' Sizes are fractions of the screen or form. On a 1000-pixel-wide form, gridParts is 48 pixels
    ''' wide and TC1 starts at 52 and runs to 980.
    ''' </summary>
    Public Sub LayOutForm()
        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        lblMain.Width = MyScreenW * 0.7
        lblMain.Text = "Process FMEA"

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 2


        gridParts.Top = lblMain.Top + lblMain.Height + 20
        gridParts.Height = Me.Height * 0.7
        gridParts.Left = 2
        gridParts.Width = Me.Width * 0.048

        cmdShow.Top = gridParts.Top + gridParts.Height + 5
        cmdShow.Left = gridParts.Left
        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = gridParts.Left

        'STEPS OF TAB OPERATIONS
        TC1.Top = gridParts.Top
        TC1.Height = Me.Height - TC1.Top - 50
        TC1.Left = gridParts.Left + gridParts.Width + 2
        TC1.Width = Me.Width - TC1.Left - 20

        ' Fixed size splits the width into six equal tabs. At a TC1 width of 1200 each tab is 200
        ' by 25, and that 25 matches the height TC1_DrawItem paints.
        TC1.SizeMode = TabSizeMode.Fixed
        TC1.ItemSize = New Size(TC1.Width / 6, 25)
        ' Owner drawing makes the control raise DrawItem for every tab, so TC1_DrawItem alone
        ' decides how tab headers look.
        TC1.DrawMode = TabDrawMode.OwnerDrawFixed

        TC1.TabPages(0).Top = 2
        TC1.TabPages(0).Height = TC1.Height - 10
        TC1.TabPages(0).Left = 2
        TC1.TabPages(0).Width = TC1.Width - 10

        TC1.TabPages(1).Top = TC1.TabPages(0).Top
        TC1.TabPages(1).Height = TC1.TabPages(0).Height
        TC1.TabPages(1).Left = TC1.TabPages(0).Left
        TC1.TabPages(1).Width = TC1.TabPages(0).Width

    End Sub
    ''' <summary>
    ''' Returns the form to its no-part state. SelectedPartRecord 0 is the value that
    ''' TC1_SelectedIndexChanged tests to skip loading part data, and the grid starts visible with
    ''' only Hide enabled.
    ''' </summary>
    Public Sub Defaults_Form()
        TC1.SelectedTab = TC1.TabPages(0)
        SelectedPartRecord = 0
        mPartID = ""
        isNewRev = True
        isNewElement = True
        isnewFMode = True
        isNewRisk = True
        isNewFC = True
        ShowCMDButtons()
        gridParts.Visible = True
        cmdShow.Enabled = False
        cmdHide.Enabled = True
    End Sub
    ''' <summary>
    ''' cmdShow and cmdHide toggle each other, so exactly one is enabled at any time, matching the
    ''' starting state from Defaults_Form.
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
    ''' Paints one tab header per call. The selected tab gets a silver fill and every other tab a
    ''' white fill; both get a black border and centred bold text.
    ''' </summary>
    Private Sub TC1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TC1.DrawItem
        Dim myTabGrp As Graphics = e.Graphics
        Dim myTabPg As TabPage = TC1.TabPages(e.Index)
        Dim myBrush As System.Drawing.Brush

        Dim myStringFormat As New StringFormat()
        Dim myFont As New Font("Arial", 12, FontStyle.Bold)
        Dim myTabHihgt As Integer = 25
        Dim myRectF As RectangleF

        ' The height is fixed at 25 rather than taken from e.Bounds so the painted area matches
        ' the ItemSize set in LayOutForm.
        myRectF = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, myTabHihgt)
        myStringFormat.Alignment = StringAlignment.Center
        myStringFormat.LineAlignment = StringAlignment.Center

        Dim myText As String = myTabPg.Text
        Dim myPen As Pen = New Pen(Color.Black, 1)

        If (TC1.SelectedIndex = e.Index) Then
            myBrush = New SolidBrush(Color.Silver)
            myTabGrp.FillRectangle(myBrush, myRectF)
            myBrush.Dispose()

            ' Width and height are reduced by 1 so the right and bottom border lines fall inside
            ' the rectangle and are not clipped.
            myTabGrp.DrawRectangle(myPen, myRectF.X, myRectF.Y, myRectF.Width - 1, myRectF.Height - 1)

            myBrush = New SolidBrush(Color.Black)
            myTabGrp.DrawString(myText, myFont, myBrush, myRectF, myStringFormat)
        Else
            myBrush = New SolidBrush(Color.White)
            myTabGrp.FillRectangle(myBrush, myRectF)
            myBrush.Dispose()
            myTabGrp.DrawRectangle(myPen, myRectF.X, myRectF.Y, myRectF.Width - 1, myRectF.Height - 1)

            myBrush = New SolidBrush(Color.Black)
            myTabGrp.DrawString(myText, myFont, myBrush, myRectF, myStringFormat)
        End If
        myPen.Dispose()
        myFont.Dispose()
        myBrush.Dispose()
        myStringFormat.Dispose()
    End Sub
    ''' <summary>
    ''' Each tab is laid out and reset every time it is selected, so anything left on it from an
    ''' earlier visit is redrawn from defaults. Index 0 matches no branch, so selecting it does
    ''' nothing here.
    ''' </summary>
    Private Sub TC1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TC1.SelectedIndexChanged
        If (TC1.SelectedIndex = 1) Then     '= select variables Tab
            Layout_TabPage1()
            Defaults_Tabpage1()
            ' Defaults_Tabpage1 blanks the customer lines, so a chosen part is shown again.
            If (SelectedPartRecord > 0) Then
                ShowSelectedPartRecord()
            End If
        ElseIf (TC1.SelectedIndex = 2) Then      '= select Operations Tab
            Layout_TabPage2()
            Defaults_Tabpage2()
            ' Operations load only when a part has been chosen, that is when SelectedPartRecord is
            ' above 0.
            If (SelectedPartRecord > 0) Then
                FillGridOPNO()
            End If
        ElseIf (TC1.SelectedIndex = 3) Then      '= select Failure Mode Tab
            Layout_TabPage3()
            Defaults_Tabpage3()
            If (SelectedPartRecord <> 0) Then
                ' The list is cleared before PopulateLstOP2 refills it, so returning to the tab
                ' does not append duplicate operations.
                lstOP2.Items.Clear()
                lstFM1.ClearSelected()
                PopulateLstOP2()
            End If
        ElseIf (TC1.SelectedIndex = 4) Then      '= select Risk and Action TAb
            Layout_TabPage4()
            Defaults_Tabpage4()
            ' lstFM2 and the causes grid are emptied even when no part is selected, so entries
            ' from the previous part never stay visible.
            lstFM2.Items.Clear()
            CleargridCauses()
            If (SelectedPartRecord <> 0) Then
                lstOP3.Items.Clear()
                lstFM2.ClearSelected()
                PopulateLstOP3()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every part as AutoRecordNo (hidden column 0) and PartID (column 1), sorted by PartID.
    ''' The recordset and connection are closed at the end, so the grid keeps its own copy of the
    ''' values.
    ''' </summary>
    Public Sub SetAndFillGridParts()
        'fill with PartID and AutoRecordNo of PartBasicData
        If rsParts.State = 1 Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If
        ConnectCN1()
        QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"
        ' Cursor type 1 is a keyset cursor, which ADO needs to return a real RecordCount below.
        ' Lock type 3 is optimistic locking.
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

        Dim ct As Integer
        ct = rsParts.RecordCount
        ' Two rows are added beyond the record count. With 10 parts the grid gets 12 rows; rows 10
        ' and 11 stay empty.
        gridParts.RowCount = ct + 2

        Dim ct2 As Integer
        If ct > 0 Then
            rsParts.MoveFirst()
            ct2 = 0
            Do While Not rsParts.EOF
                ' A null field leaves that cell empty and does not stop the loop, so ct2 stays in
                ' step with the record position.
                If Not IsDBNull(rsParts.Fields("AutoRecordNo").Value) Then
                    gridParts.Rows(ct2).Cells(0).Value = rsParts.Fields("AutoRecordNo").Value
                End If
                If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                    gridParts.Rows(ct2).Cells(1).Value = rsParts.Fields("PartID").Value
                End If
                rsParts.MoveNext()
                ct2 = ct2 + 1
            Loop
        End If

        If rsParts.State = 1 Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only the Enter key triggers a lookup; other keys pass through to the text box unchanged.
    ''' </summary>
    Private Sub txtPartID_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartID.KeyPress
        If e.KeyChar = Chr(13) Then  'Check for Enter Key
            e.Handled = True   'Ignore so Beep not activated
            mPartID = Trim(txtPartID.Text)
            ' mPartID keeps the trimmed ID with each single quote doubled. The query itself gets
            ' the trimmed text through a parameter instead.
            mPartID = mPartID.Replace("'", "''")
            Try
                'fill rsPartid
                If TypeOf (rsParts) Is Recordset And rsParts.State = 1 Then rsParts.Close()
                If TypeOf (CN1) Is Connection And CN1.State = 1 Then CN1.Close()
                ConnectCN1()
                QueryString = "SELECT * FROM PartBasicData WHERE PartID = ?"
                Dim cmdPart As New ADODB.Command
                cmdPart.ActiveConnection = CN1
                cmdPart.CommandText = QueryString
                ' The length is never below 1, so an empty box still yields a valid parameter,
                ' which then matches no row. For "AB-12 " the trimmed value "AB-12" gives a length
                ' of 5.
                cmdPart.Parameters.Append(cmdPart.CreateParameter("PartID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Trim(txtPartID.Text))), Trim(txtPartID.Text)))
                ' The command already carries CN1, so no connection argument is passed. Types 1
                ' and 3 are the same keyset, optimistic pair as in SetAndFillGridParts.
                rsParts.Open(cmdPart, , 1, 3)
                'Display a message box if PartID not found
                If rsParts.EOF = True Then
                    MessageBox.Show("PartID not found.", "Information",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Leaving here still runs the Finally block, so the recordset and connection
                    ' are closed even when nothing matched.
                    Exit Sub
                End If

                rsParts.MoveFirst()

                'PartID found, set SelectedPartRecord
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
                'Fill text box and show hidden objects
                ShowSelectedPartRecord()

            Catch ex As Exception
                ' Any ADO or conversion error is shown to the user and the lookup ends.
                ' SelectedPartRecord keeps whatever value it held before the error.
                MessageBox.Show("An error occurred: " & ex.Message, "Error",
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Repeats the close checks from the start of the lookup so the connection is
                ' released on every path: success, no match or error.
                If TypeOf (rsParts) Is Recordset And rsParts.State = 1 Then rsParts.Close()
                If TypeOf (CN1) Is Connection And CN1.State = 1 Then CN1.Close()

            End Try

        End If
    End Sub
End Class
