' Lays out the failure-cause tab of the FMEA form and moves data between its lists, its cause grid
' and the database. Control sizes are scaled from Panel11, Panel41 and the third tab page.
' PopulateLstOP3 lists the part's process steps, and choosing one stores SelectedOPNo3 and
' SelectedOPRecord3, refills lstFM2 and empties the grid and Panel41. GetFMInfo reads the severity
' and the classification mark for SelectedFMRecord2. FillgridCauses loads that failure mode's
' causes into the first four columns that SetgridCauses set up. Clicking a grid row either selects
' a stored cause by its hidden record ID or starts new-cause mode; form-level recordsets and
' connections are closed if open before they are reopened.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Drawing
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    Public Sub Layout_TabPage2()
        'TabPage2 FailureModes
        'ListView for Op.No. (Process Steps)
        lstOP3.Top = 2
        lstOP3.Height = Panel11.Height * 0.4
        lstOP3.Left = 10
        lstOP3.Width = Panel11.Width * 0.2

        ' lstFM2 is positioned again further down, and those later values are the ones that take
        ' effect.
        lstFM2.Top = lstOP3.Top + lstOP3.Height + 50
        lstFM2.Height = Panel11.Height * 0.4
        lstFM2.Left = lstOP3.Left
        lstFM2.Width = Panel11.Width * 0.2

        'Panel41 for Cause
        Panel41.Top = lstOP3.Top
        Panel41.Height = Panel11.Height * 0.62
        Panel41.Left = lstOP3.Left + lstOP3.Width + 5
        ' Panel41 is 2.1 times Panel11's width, so a Panel11 1000 pixels wide gives a Panel41 2100
        ' pixels wide; Panel42 below gets 1.5 times, or 1500.
        Panel41.Width = Panel11.Width * 2.1
        'lblPanel41
        lblPanel41.Top = 0
        lblPanel41.Left = 0
        lblPanel41.Width = Panel41.Width
        'lblFC 
        lblFC.Top = lblPanel41.Top + lblPanel41.Height + 5
        lblFC.Left = 14
        'pnlFM
        pnlFM.Top = lblFC.Top
        ' pnlFM and the rating labels are placed from txtFC's Left and Width, which this method
        ' never changes, so txtFC must already be where it belongs.
        pnlFM.Left = txtFC.Left + txtFC.Width + 10

        'lblRatingCause1
        lblRatingCause1.Top = pnlFM.Top + pnlFM.Height + 10
        lblRatingCause1.Height = Panel41.Height * 0.25
        lblRatingCause1.Left = txtFC.Left + txtFC.Width + 20
        ' Stretches the label to Panel41's right edge less 5 pixels; for example, a Panel41 2100
        ' wide and a Left of 300 give 1795.
        lblRatingCause1.Width = Panel41.Width - lblRatingCause1.Left - 5
        lblRatingCause1.BorderStyle = BorderStyle.None
        'lblRatingCause2
        lblRatingCause2.Top = lblRatingCause1.Top + lblRatingCause1.Height + 5
        lblRatingCause2.Height = lblRatingCause1.Height
        lblRatingCause2.Left = lblRatingCause1.Left
        lblRatingCause2.Width = lblRatingCause1.Width
        lblRatingCause2.BorderStyle = BorderStyle.None
        'cmdNewFC
        cmdNewFC.Top = lblRatingCause2.Top + lblRatingCause2.Height + 5
        cmdNewFC.Left = 10
        'cmdSaveFC
        cmdSaveFC.Top = cmdNewFC.Top
        cmdSaveFC.Left = cmdNewFC.Left + cmdNewFC.Width + 5
        'cmdDuplicateFC
        cmdDuplicateFC.Top = cmdSaveFC.Top
        cmdDuplicateFC.Left = cmdSaveFC.Left + cmdSaveFC.Width + 5
        'cmdDeleteFC
        cmdDeleteFC.Top = cmdDuplicateFC.Top
        cmdDeleteFC.Left = cmdDuplicateFC.Left + cmdDuplicateFC.Width + 5
        'lblNECause
        lblNECause.Top = cmdDeleteFC.Top + cmdDeleteFC.Height + 5
        lblNECause.Left = cmdNewFC.Left

        'Panel42 for List of FC
        Panel42.Top = Panel41.Top
        Panel42.Height = Panel41.Height
        Panel42.Left = Panel41.Left + Panel41.Width + 5
        Panel42.Width = Panel11.Width * 1.5
        'lblPanel42
        lblPanel42.Top = 0
        lblPanel42.Left = 0
        lblPanel42.Width = Panel42.Width


        'lstFM2 full length and width
        lstFM2.Top = Panel41.Top + Panel41.Height + 5
        ' Fills the height from below Panel41 to the bottom of the third tab page (index 2) less
        ' 100; a page 800 high with Panel41 at Top 2 and 310 high gives 800 - 312 - 100 = 388.
        lstFM2.Height = TC1.TabPages.Item(2).Height - (Panel41.Top + Panel41.Height) - 100 'maximum height
        lstFM2.Left = Panel41.Left
        lstFM2.Width = Panel41.Width * 0.4

        'Panel44
        Panel44.Top = lstFM2.Top
        Panel44.Height = lstFM2.Height
        Panel44.Left = lstFM2.Left + lstFM2.Width + 5
        ' Panel44 starts 5 pixels right of lstFM2, and this width makes its right edge sit 5
        ' pixels past Panel42's right edge.
        Panel44.Width = Panel41.Width + Panel42.Width + 5 - lstFM2.Width
        'gridCauses
        gridCauses.Top = 5
        ' Leaves a 20-pixel margin inside Panel44 on the right and bottom, so the grid's scroll
        ' bars stay visible.
        gridCauses.Height = Panel44.Height - 20
        gridCauses.Left = 2
        gridCauses.Width = Panel44.Width - 20
    End Sub
    Public Sub PopulateLstOP3()
        ConnectCN2()
        Dim rsTemp As Recordset
        Dim qstr As String
        Dim lOP As OPNoItem
        ' The part record number is joined straight into the SQL text, and rows come back sorted
        ' by opno.
        qstr = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        rsTemp = New Recordset
        rsTemp.Open(qstr, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        lstOP3.Items.Clear()
        ' With no process steps for the part, the list is just left empty.
        If rsTemp.EOF = False Then
            rsTemp.MoveFirst()
            Do While rsTemp.EOF = False
                lOP = New OPNoItem
                ' OPNo is kept as text here, but the selection handler converts it back with CInt,
                ' so it must hold a whole number.
                lOP.OPNo = rsTemp.Fields("OPNo").Value.ToString
                lOP.AutoRecordNo = CInt(rsTemp.Fields("AutoRecordNo").Value)
                lstOP3.Items.Add(lOP)
                rsTemp.MoveNext()
            Loop
        End If
        rsTemp.Close()
        rsTemp = Nothing
    End Sub
    Private Sub lstOP3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOP3.SelectedIndexChanged
        If lstOP3.SelectedIndex <> -1 Then
            Dim lOP As OPNoItem
            lOP = lstOP3.SelectedItem
            ' An OPNo of "10" gives 10, and text that is not numeric makes CInt throw.
            SelectedOPNo3 = CInt(lOP.OPNo)
            SelectedOPRecord3 = lOP.AutoRecordNo
            lblMessage3.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID
            Panel41.Enabled = True
            Panel44.Enabled = True
            Panel42.Enabled = True

            ' Selecting a new step refills the failure modes and empties the grid and cause panel,
            ' so no causes from the last step stay on screen; FillgridCauses turns the grid back
            ' on once causes load.
            lstFM2.Items.Clear()
            PopulateLstFM2()
            lstFM2.Enabled = True
            gridCauses.Enabled = False
            CleargridCauses()
            ClearPanel41()
        Else
            ' Reached when the selection index is -1, so every panel that depends on a step is
            ' disabled and emptied.
            lblMessage3.Text = "You clicked on an empty record."
            Panel41.Enabled = False
            Panel44.Enabled = False
            Panel42.Enabled = False
            lstFM2.Enabled = False
            gridCauses.Enabled = False
            CleargridCauses()
            ClearPanel41()
        End If
    End Sub
    Public Sub GetFMInfo()
        If rsTemporary.State = ObjectStateEnum.adStateOpen Then
            rsTemporary.Close()
        End If
        ConnectCN7()
        ' The first phase reads the severity rating on CN7, and the second reads the
        ' classification mark on CN100; each recordset and connection is closed before the next
        ' one opens.
        QueryString = "SELECT * FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord2
        rsTemporary.Open(QueryString, CN7, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' A keyset cursor gives an exact RecordCount. MySeverityRating is 0 unless a row exists
        ' and SRating is a non-negative number. CByte rounds half to even, so "7.5"
        ' gives 8, and any value above 255 throws.
        If rsTemporary.RecordCount > 0 Then
            rsTemporary.MoveFirst()
            MySeverityRating = 0
            If Not IsDBNull(rsTemporary.Fields("SRating").Value) AndAlso IsNumeric(rsTemporary.Fields("SRating").Value) Then
                If Val(rsTemporary.Fields("SRating").Value) >= 0 Then
                    MySeverityRating = CByte((Val(rsTemporary.Fields("SRating").Value)))
                End If
            End If
        Else
            MySeverityRating = 0
        End If

        If rsTemporary.State = ObjectStateEnum.adStateOpen Then
            rsTemporary.Close()
        End If
        If CN7.State = ObjectStateEnum.adStateOpen Then
            CN7.Close()
        End If
        If rsFModes2.State = ObjectStateEnum.adStateOpen Then
            rsFModes2.Close()
        End If

        ConnectCN100()
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord2
        rsFModes2.Open(QueryString, CN100, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' Adding "" turns a null field into "", so Val gives 0; for example, "8" gives 8.
        MaxSeverity = Val(rsFModes2.Fields("SRatingV4").Value & "")
        Dim SCType As Byte = 0 'classification type -->SC, CC, and etc. This SCType is byte
        Dim FMSC As String = ""  'classification symbol --> Must use string because CC = chain(210) in wingdings
        '                         but if this symbol is used as a Font Wingdings, use string
        '                          else if uses chr function, use integer
        Dim tempSC As Integer

        ' A mark is shown only when SCSymbolType holds a non-empty value; its text must convert to
        ' a Byte, so "1" works.
        If IsDBNull(rsFModes2.Fields("SCSymbolType").Value) = False AndAlso rsFModes2.Fields("SCSymbolType").Value <> "" Then
            SCType = rsFModes2.Fields("SCSymbolType").Value
            'show the symbol type and name
            'SCType
            '0 - None, 1 - Font, 2 - Number, 3 - String, 4 - Image
            If IsDBNull(rsFModes2.Fields("SCSymbolValue").Value) = False Then
                FMSC = rsFModes2.Fields("SCSymbolValue").Value.ToString
            End If
            ' Only types 1 and 2 put text in lblSCMark2; type 0 and types 3 and 4 leave it blank.
            Select Case SCType
                Case 1 'name of Font in string = SCSymbolValue
                    lblSCMark2.Text = FMSC
                Case 2 'Number of Font in integer = SCSymbolValue
                    ' SCSymbolValue "210" parses to 210, and ChrW gives the character with that
                    ' code; text that will not parse blanks the label.
                    If Integer.TryParse(FMSC, tempSC) Then
                        lblSCMark2.Text = ChrW(tempSC).ToString
                    Else
                        lblSCMark2.Text = ""
                    End If
                Case Else
                    lblSCMark2.Text = ""
            End Select
        Else
            lblSCMark2.Text = ""
        End If

        ' CN100 is closed here only when rsFModes2 was still open.
        If rsFModes2.State = ObjectStateEnum.adStateOpen Then
            rsFModes2.Close()
            If CN100.State = ObjectStateEnum.adStateOpen Then
                CN100.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shapes the grid before any data goes in: 20 read-only rows and 14 columns, fixed sizes, and
    ''' no sorting or user-added rows.
    ''' </summary>
    Public Sub SetgridCauses()
        With gridCauses
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True
            .RowCount = 20
            .ColumnCount = 14
            gridCauses.ScrollBars = ScrollBars.Both

            .AllowUserToAddRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            'wrap text in cells.
            .AllowUserToResizeRows = False
            'row headers
            Dim cell As DataGridViewCell
            ' Only row 0's cells get wrap mode; the other rows keep the default style.
            For Each cell In gridCauses.Rows(0).Cells
                cell.Style.WrapMode = DataGridViewTriState.True
            Next
            .Rows(0).Height = 60
            .EnableHeadersVisualStyles = False ' False - leave the background of headers and can be changed
            .RowHeadersVisible = False ' False - not visible
            .ColumnHeadersVisible = True ' True - visible
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            ' Numbers show three decimals by default, so 2.5 shows as "2.500"; text values are not
            ' changed by the format.
            .DefaultCellStyle.Format = "N3"

            'sort modes
            Dim i As Integer
            For i = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i

            'columns for FMCauses table
            .Columns(0).Width = 40
            gridCauses.Columns(0).DefaultCellStyle.Format = "N0"
            ' Column 0 is hidden but holds the FMCauses record ID that gridCauses_CellClick reads
            ' to pick a cause.
            .Columns(0).Visible = False 'hides the column
            .Columns(1).Width = 120
            .Columns(2).Width = 150
            .Columns(3).Width = 150
            .Columns(4).Width = 40
            .Columns(5).Width = 150
            .Columns(6).Width = 150
            .Columns(7).Width = 150
            .Columns(8).Width = 80
            .Columns(9).Width = 100
            .Columns(10).Width = 100
            .Columns(11).Width = 100
            .Columns(12).Width = 70
            .Columns(13).Width = 150
            'Column Headers
            .Columns(0).HeaderText = "RecordID"
            .Columns(1).HeaderText = "Failure Cause"
            .Columns(2).HeaderText = "Current PC of FC"
            .Columns(3).HeaderText = "Current DC of FC or FM"
        End With
    End Sub
    ''' <summary>
    ''' Sets every cell to DBNull and keeps the rows, so the row count set by SetgridCauses or
    ''' FillgridCauses stays the same.
    ''' </summary>
    Public Sub CleargridCauses()
        If gridCauses.Rows.Count > 0 Then
            For i As Integer = 0 To gridCauses.RowCount - 1
                For j As Integer = 0 To gridCauses.ColumnCount - 1
                    gridCauses.Rows(i).Cells(j).Value = DBNull.Value
                Next j
            Next i
        End If
    End Sub
    ''' <summary>
    ''' For selected cells it replaces the default painting: a white background, black text
    ''' formatted as 0.000 at a 2-pixel offset, and a black border. Setting Handled stops the
    ''' default highlight; 1.5 shows as "1.500", and a string value is drawn unchanged.
    ''' </summary>
    Private Sub gridCauses_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        'Reformat the Value from a number to 0.000
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
        (e.State And DataGridViewElementStates.Selected) =
            DataGridViewElementStates.Selected Then
            'Only deal with selected cells
            Using whiteBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(whiteBrush, e.CellBounds)
            End Using
            'Draw the fill in the Cell.
            If Not e.Value Is Nothing Then
                Dim theTextToDraw As String
                theTextToDraw = String.Format("{0:0.000}", e.Value)
                'redefine the text that you want to show
                e.Graphics.DrawString(theTextToDraw, e.CellStyle.Font, Brushes.Black,
                e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            'Draw the redefine text in the Cell.
            Using gridlinePen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(gridlinePen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True
        End If
    End Sub
    Public Sub FillgridCauses()
        Dim k As Byte

        ' Needs a part, a step and a failure mode to be selected; if any of them is 0, the grid is
        ' left as it is.
        If SelectedPartRecord = 0 Or SelectedOPNo3 = 0 Or SelectedFMRecord2 = 0 Then
            Exit Sub
        End If

        CleargridCauses()
        If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
            rsFMCauses.Close()
            If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
        End If
        ConnectCN6()
        QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2
        rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' When no causes are found, the recordset and CN6 stay open here and are closed at the
        ' start of the next call.
        If rsFMCauses.RecordCount = 0 Then
            gridCauses.Enabled = False
            lblMessage3.Text = " No cause(s) in database for FM: " & SelectedFM2
        Else
            gridCauses.Enabled = True
            ' Always keeps at least 20 rows; 7 causes give 20 rows, and 25 causes give 27 rows,
            ' two of them empty.
            If rsFMCauses.RecordCount < 20 Then
                gridCauses.RowCount = 20
            Else
                gridCauses.RowCount = rsFMCauses.RecordCount + 2
            End If

            k = 0 'this is the record count when looping through recordset
            rsFMCauses.MoveFirst()
            ' k counts both the records read and the grid row being filled, and it stops at the
            ' last row.
            While rsFMCauses.EOF = False And k < gridCauses.RowCount
                ' Null, zero and empty fields are skipped, so those cells keep the DBNull from
                ' CleargridCauses.
                If IsDBNull(rsFMCauses.Fields("AutoRecordNo").Value) = False AndAlso rsFMCauses.Fields("AutoRecordNo").Value <> 0 Then
                    gridCauses.Rows(k).Cells(0).Value = rsFMCauses.Fields("AutoRecordNo").Value 'recordID
                End If
                If IsDBNull(rsFMCauses.Fields("FC").Value) = False AndAlso rsFMCauses.Fields("FC").Value <> "" Then
                    gridCauses.Rows(k).Cells(1).Value = rsFMCauses.Fields("FC").Value 'cause
                End If
                If IsDBNull(rsFMCauses.Fields("PC").Value) = False AndAlso rsFMCauses.Fields("PC").Value <> "" Then
                    gridCauses.Rows(k).Cells(2).Value = rsFMCauses.Fields("PC").Value 'pc
                End If
                If IsDBNull(rsFMCauses.Fields("DC").Value) = False AndAlso rsFMCauses.Fields("DC").Value <> "" Then
                    gridCauses.Rows(k).Cells(3).Value = rsFMCauses.Fields("DC").Value 'dc
                End If
                k += 1
                rsFMCauses.MoveNext()
            End While

            If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A click on a row that has a record ID selects that cause, and any other row starts new-cause
    ''' mode.
    ''' </summary>
    Private Sub gridCauses_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCauses.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim selectedCell As DataGridViewCell
            Dim selectedCell2 As DataGridViewCell

            selectedCell = gridCauses.Rows(e.RowIndex).Cells(0)
            selectedCell2 = gridCauses.Rows(e.RowIndex).Cells(1)
            If selectedCell.Value IsNot Nothing AndAlso IsDBNull(selectedCell.Value) = False AndAlso selectedCell.Value.ToString.Trim <> "" Then
                'cell record id is not empty
                SelectedCauseRecord = Val(selectedCell.Value.ToString)

                ' The cell holds DBNull after CleargridCauses and Nothing in rows added later;
                ' Convert.ToString gives "" for both, so a cause with no FC text gives "".
                SelectedCause = Trim(Convert.ToString(selectedCell2.Value))
                isNewFC = False
                ShowCMDButtons()
                lblMessage3.Text = "You Selected Cause: " & SelectedCause & " for FM: " & SelectedFM2 & " & for Op. No.: " & SelectedOPNo3
                ShowSelectedCause()
            Else
                lblMessage3.Text = "You clicked in an empty cell. New record mode."
                ' PerformClick runs cmdNewFC's Click handler, so clicking an empty row acts the
                ' same as pressing the New button.
                cmdNewFC.PerformClick()
            End If

        End If
    End Sub
End Class
