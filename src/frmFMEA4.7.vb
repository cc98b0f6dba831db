Imports ADODB

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the tab by chaining positions: each control's Top or Left is computed from a
    ''' control placed earlier, so reordering these blocks changes the result. Most sizes are
    ''' fractions of Panel11, so calling this again after Panel11 resizes rescales the tab.
    ''' </summary>
    Sub Layout_TabPage2()
        '================================================ tab page 3

        ' Column 3
        lstOP3.Top = 2
        ' The operation list takes 40% of Panel11's height and 20% of its width; for a Panel11 of
        ' 1000 by 500 that is 400 high by 100 wide.
        lstOP3.Height = Panel11.Height * 0.4
        lstOP3.Left = 10
        lstOP3.Width = Panel11.Width * 0.2

        ' Stacks the failure-mode list 50 pixels below the operation list; the Column 5 block
        ' further down assigns lstFM2 again, and those later values are the ones that stay.
        lstFM2.Top = lstOP3.Top + lstOP3.Height + 50
        lstFM2.Height = Panel11.Height * 0.4
        lstFM2.Left = lstOP3.Left
        lstFM2.Width = Panel11.Width * 0.2

        Panel41.Top = lstOP3.Top
        ' Panel41 is 62% of Panel11's height and sits 5 pixels right of lstOP3, so both start at
        ' the same Top.
        Panel41.Height = Panel11.Height * 0.62
        Panel41.Left = lstOP3.Left + lstOP3.Width + 5
        ' The multiplier is above 1, so Panel41 is wider than Panel11 itself; for a Panel11 200
        ' wide it is 420 wide.
        Panel41.Width = Panel11.Width * 2.1

        lblPanel41.Top = 0
        lblPanel41.Left = 0
        lblPanel41.Width = Panel41.Width

        lblFC.Top = lblPanel41.Top + lblPanel41.Height + 5
        lblFC.Left = 14
        pnlFM.Top = lblFC.Top
        ' txtFC is not positioned in this method, so pnlFM's Left follows wherever txtFC sits
        ' already.
        pnlFM.Left = txtFC.Left + txtFC.Width + 10

        lblRatingCause1.Top = pnlFM.Top + pnlFM.Height + 10
        ' Each rating label gets a quarter of Panel41's height. Its width is what remains of
        ' Panel41 right of the label, less 5 pixels.
        lblRatingCause1.Height = Panel41.Height * 0.25
        lblRatingCause1.Left = txtFC.Left + txtFC.Width + 20
        lblRatingCause1.Width = Panel41.Width - lblRatingCause1.Left - 5
        lblRatingCause1.BorderStyle = BorderStyle.None

        lblRatingCause2.Top = lblRatingCause1.Top + lblRatingCause1.Height + 5
        lblRatingCause2.Height = lblRatingCause1.Height
        lblRatingCause2.Left = lblRatingCause1.Left
        lblRatingCause2.Width = lblRatingCause1.Width
        lblRatingCause2.BorderStyle = BorderStyle.None

        ' The four cause buttons form one row under the second rating label, each placed 5 pixels
        ' right of the previous button's edge.
        cmdNewFC.Top = lblRatingCause2.Top + lblRatingCause2.Height + 5
        cmdNewFC.Left = 10
        cmdSaveFC.Top = cmdNewFC.Top
        cmdSaveFC.Left = cmdNewFC.Left + cmdNewFC.Width + 5
        cmdDuplicateFC.Top = cmdSaveFC.Top
        cmdDuplicateFC.Left = cmdSaveFC.Left + cmdSaveFC.Width + 5
        cmdDeleteFC.Top = cmdDuplicateFC.Top
        cmdDeleteFC.Left = cmdDuplicateFC.Left + cmdDuplicateFC.Width + 5

        lblNECause.Top = cmdDeleteFC.Top + cmdDeleteFC.Height + 5
        lblNECause.Left = cmdNewFC.Left

        ' Column 4 - Sum and 1/RPN calculation
        Panel42.Top = Panel41.Top
        Panel42.Height = Panel41.Height
        ' Panel42 sits to the right of Panel41 with the same Top and Height, so the two panels
        ' form one band.
        Panel42.Left = Panel41.Left + Panel41.Width + 5
        Panel42.Width = Panel11.Width * 1.5

        lblPanel42.Top = 0
        lblPanel42.Left = 0
        lblPanel42.Width = Panel42.Width

        ' Column 5
        lstFM2.Top = Panel41.Top + Panel41.Height + 5
        ' These are the final lstFM2 values. The list fills tab page index 2 from 5 pixels below
        ' Panel41 down to 100 pixels above the page's bottom, and its width is 40% of Panel41.
        lstFM2.Height = TC1.TabPages(2).Height - (Panel41.Top + Panel41.Height) - 100
        lstFM2.Left = Panel41.Left
        lstFM2.Width = Panel41.Width * 0.4

        Panel44.Top = lstFM2.Top
        Panel44.Height = lstFM2.Height
        Panel44.Left = lstFM2.Left + lstFM2.Width + 5
        ' Panel44 fills the rest of the width spanned by Panel41, Panel42 and the 5-pixel gap
        ' between them, after lstFM2 takes its share.
        Panel44.Width = Panel41.Width + Panel42.Width + 5 - lstFM2.Width

        gridCauses.Top = 5
        ' gridCauses is inset inside Panel44, 20 pixels shorter and narrower, so the scroll bars
        ' stay inside the panel.
        gridCauses.Height = Panel44.Height - 20
        gridCauses.Left = 2
        gridCauses.Width = Panel44.Width - 20

    End Sub

    ''' <summary>
    ''' Refills lstOP3 with one OPNoItem per process step of SelectedPartRecord. The selection
    ''' handler reads these items to set the current operation.
    ''' </summary>
    Public Sub PopulateLstOP3()
        Dim DummyOPNoItem As OPNoItem
        Dim QueryString As String
        Dim rsOP3 As ADODB.Recordset

        ' The recordset below opens on CN2, so ConnectCN2 must be called first.
        Call ConnectCN2()

        ' Sorting by opno makes the list show steps in operation-number order.
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"

        rsOP3 = New ADODB.Recordset()
        rsOP3.Open(QueryString, CN2,
                      CursorTypeEnum.adOpenDynamic,
                      LockTypeEnum.adLockOptimistic)

        ' Clearing first means a part with no steps leaves an empty list rather than the previous
        ' part's steps.
        lstOP3.Items.Clear()

        ' An empty result skips the loop, so only the cleared list remains.
        If rsOP3.EOF = False Then
            rsOP3.MoveFirst()

            Do Until rsOP3.EOF
                DummyOPNoItem = New OPNoItem
                ' OPNo is kept as text for display, while AutoRecordNo keeps the field's value and
                ' later becomes SelectedOPRecord3.
                DummyOPNoItem.OPNo = rsOP3.Fields("OPNo").Value.ToString
                DummyOPNoItem.AutoRecordNo = rsOP3.Fields("AutoRecordNo").Value
                lstOP3.Items.Add(DummyOPNoItem)
                rsOP3.MoveNext()

            Loop
        End If
        ' The recordset is closed here, but CN2 is left as it is.
        rsOP3.Close()
        rsOP3 = Nothing

    End Sub

    ''' <summary>
    ''' Loads the failure modes for the chosen operation and clears any cause shown for the previous
    ''' operation.
    ''' </summary>
    Private Sub lstOP3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOP3.SelectedIndexChanged

        ' With no selection, the panels that need an operation are disabled and emptied, and only
        ' Panel41 stays enabled.
        If lstOP3.SelectedIndex = -1 Then   'this should not occur as OP is click on item 
            lblMessage3.Text = "You clicked on an empty record."
            Panel41.Enabled = True
            Panel44.Enabled = False     ' gridCauses is part of this
            Panel42.Enabled = False
            lstFM2.Enabled = False
            gridCauses.Enabled = False

            CleargridCauses()
            ClearPanel41()

            Exit Sub
        End If

        Dim SelectedOPNoItem As OPNoItem

        ' SelectedOPNo3 and SelectedOPRecord3 set here are the guards later checked by
        ' FillgridCauses and ShowSelectedCause.
        SelectedOPNoItem = lstOP3.SelectedItem
        SelectedOPNo3 = SelectedOPNoItem.OPNo
        SelectedOPRecord3 = SelectedOPNoItem.AutoRecordNo

        lblMessage3.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID

        Panel41.Enabled = True
        Panel44.Enabled = True
        Panel42.Enabled = True

        ' The failure-mode list is rebuilt for the new operation, so a failure mode chosen before
        ' cannot stay selected.
        lstFM2.Items.Clear()
        PopulateLstFM2()

        lstFM2.Enabled = True
        ' The grid stays disabled and empty until a failure mode is chosen; FillgridCauses enables
        ' it when causes exist.
        gridCauses.Enabled = False
        CleargridCauses()
        ClearPanel41()

    End Sub

    ''' <summary>
    ''' Reads two things for SelectedFM2Record2: the severity rating into MySeverityRating, and the
    ''' special-characteristic mark into lblSCMark2. Each comes from its own table and connection.
    ''' </summary>
    Sub GetFMInfo()
        ' get Severity rating and SC symbol of failure mode
        Dim mySCsymbolType As Byte
        Dim mySCsymbolVal As String

        ' rsTemporary is shared with other routines, so it is closed before it is reopened with a
        ' new query.
        If rsTemporary.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemporary.Close()
        Call ConnectCN7()

        QueryString = "SELECT * FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord2
        rsTemporary.Open(QueryString,
                               CN7,
                               CursorTypeEnum.adOpenDynamic,
                               LockTypeEnum.adLockOptimistic)

        ' With no rating row, severity resets to 0.
        If rsTemporary.RecordCount > 0 Then
            ' Move first record
            rsTemporary.MoveFirst()
            MySeverityRating = 0

            If Not IsDBNull(rsTemporary.Fields("SRating").Value) Then
                If IsNumeric(rsTemporary.Fields("SRating").Value) = True Then
                    ' A value is stored only when it is non-null, numeric and not negative; for
                    ' "7", Val gives 7 and CByte stores 7. Other values leave MySeverityRating at
                    ' 0.
                    If Val(rsTemporary.Fields("SRating").Value) >= 0 Then MySeverityRating = CByte(Val(rsTemporary.Fields("SRating").Value))
                End If
            End If
        Else
            MySeverityRating = 0
        End If

        ' Close recordset and database
        If rsTemporary.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemporary.Close()
        If CN7.State = ADODB.ObjectStateEnum.adStateOpen Then CN7.Close()

        ' get SC symbol of failure mode
        If rsFModes2.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes2.Close()
        Call ConnectCN100()
        ' The mark comes from the failure-mode row itself, looked up by its AutoRecordNo.
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord2
        rsFModes2.Open(QueryString, CN100, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Both defaults are reset before reading, so a missing field leads to a blank label rather
        ' than the previous mode's mark.
        mySCsymbolType = 0
        mySCsymbolVal = ""

        If Not IsDBNull(rsFModes2.Fields("SCSymbolType").Value) Then
            If rsFModes2.Fields("SCSymbolType").Value <> "" Then
                mySCsymbolType = rsFModes2.Fields("SCSymbolType").Value

                If Not IsDBNull(rsFModes2.Fields("SCSymbolValue").Value) Then
                    mySCsymbolVal = rsFModes2.Fields("SCSymbolValue").Value.ToString
                End If

                ' The type field decides how the value is read. Type 1 shows the text as it is.
                ' Type 2 treats the value as a character code, so "65" shows as "A". Any other
                ' type blanks the label.
                Select Case mySCsymbolType
                    Case 1 'string
                        lblSCMark2.Text = mySCsymbolVal
                    Case 2 'numeric assumes a char number
                        Dim result As Integer
                        ' A value that does not parse as an integer gives an empty mark rather
                        ' than an error.
                        If Integer.TryParse(mySCsymbolVal, result) Then
                            lblSCMark2.Text = ChrW(result).ToString()
                        Else
                            lblSCMark2.Text = ""
                        End If
                    Case Else
                        lblSCMark2.Text = ""
                End Select
            Else
                lblSCMark2.Text = ""
            End If
        Else
            lblSCMark2.Text = ""
        End If

        ' Close recordset and database
        If rsFModes2.State = ADODB.ObjectStateEnum.adStateOpen Then
            ' CN100 is closed only inside this branch, that is, only while the recordset is still
            ' open.
            rsFModes2.Close()
            If CN100.State = ADODB.ObjectStateEnum.adStateOpen Then CN100.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets up gridCauses as a read-only grid of 20 rows by 14 columns. Column 0 holds the hidden
    ''' cause record number that the click handler reads.
    ''' </summary>
    Sub SetgridCauses()

        With gridCauses
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True        ' optimized for read only 
            ' The row and column counts are set here before the loops below index Rows(0) and the
            ' Columns.
            .RowCount = 20
            .ColumnCount = 14
            gridCauses.ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .AllowUserToResizeRows = False
            Dim Cell As DataGridViewCell
            ' Only row 0 gets text wrapping and the fixed 60-pixel height; the other rows keep the
            ' default style and autosize.
            For Each Cell In gridCauses.Rows(0).Cells
                Cell.Style.WrapMode = DataGridViewTriState.True
            Next
            .Rows(0).Height = 60 ' for cell with text wrap

            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            ' Cells show three decimals by default; column 0 overrides this with a whole-number
            ' format, so a record number like 42 is not shown as 42.000.
            .DefaultCellStyle.Format = "N3"

            ' disable  sorting by clicking on the column headers
            For i As Integer = 0 To .ColumnCount - 1
                ' Header clicks must not reorder rows, so the cell-click handler always reads
                ' cells from the row the user sees.
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Columns(0).Width = 40  ' Record NO
            gridCauses.Columns(0).DefaultCellStyle.Format = "N0"
            ' The record number is hidden but still kept in the row, where gridCauses_CellClick
            ' reads it to select the cause.
            .Columns(0).Visible = False
            .Columns(1).Width = 120  ' Causes
            .Columns(2).Width = 150  ' Current PC of FC
            .Columns(3).Width = 150  ' Current DC of FC or FM
            .Columns(4).Width = 40   ' Current OC of FC
            .Columns(5).Width = 150  ' Opti_PC
            .Columns(6).Width = 150  ' Opti_DC
            .Columns(7).Width = 150  ' Opti_Respo
            .Columns(8).Width = 80   ' Opti_Target
            .Columns(9).Width = 100  ' ActionsTaken
            .Columns(10).Width = 100  ' CompletionDate
            .Columns(11).Width = 100  ' ORatingVer4
            .Columns(12).Width = 70  ' DRatingVer4
            .Columns(13).Width = 150  ' RatingVer4

            ' Only the first four columns get header text, matching the four cells that
            ' FillgridCauses writes.
            .Columns(0).HeaderText = "RecordID"
            .Columns(1).HeaderText = "Failure Cause"
            .Columns(2).HeaderText = "Current PC of FC"
            .Columns(3).HeaderText = "Current DC of FC or FM"
        End With

    End Sub

    ''' <summary>
    ''' Sets every cell to DBNull and keeps the row count. A cleared row therefore has no record
    ''' number, and clicking it starts new-record mode.
    ''' </summary>
    Public Sub CleargridCauses()
        If gridCauses.Rows.Count > 0 Then
            For reccountrow = 0 To gridCauses.RowCount - 1
                For reccountcol = 0 To gridCauses.ColumnCount - 1
                    gridCauses.Rows(reccountrow).Cells(reccountcol).Value = DBNull.Value
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws a selected cell as if unselected: a white fill, the value drawn with three decimals,
    ''' and a black border.
    ''' </summary>
    Private Sub gridCauses_CellPainting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        ' Header cells have a negative row or column index, so they keep normal painting; only
        ' selected body cells are drawn here.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
        (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then

            ' Paint the cell such that it appears unselected. Leave other cells untouched.
            Using WhiteBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(WhiteBrush, e.CellBounds)
            End Using

            ' Paint the contents
            If e.Value IsNot Nothing Then
                ' Obtain the value to draw
                Dim txt As String = String.Format("{0:0.000}", e.Value)
                ' format to 0.000

                ' Paint the text
                e.Graphics.DrawString(txt, e.CellStyle.Font, _
                                      Brushes.Black, e.CellBounds.Left + 2, _
                                      e.CellBounds.Top + 2)
            End If

            ' Paint a rectangular border around the cell
            Using Pen As New Pen(Color.Black)
                ' One pixel is taken off the width and height so the border falls inside the cell
                ' bounds.
                e.Graphics.DrawRectangle(Pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, _
                    e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            ' Setting the Handled property to True causes 
            ' the DataGridView  to stop painting the cell
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Shows every cause of the failure mode SelectedFMRecord2 in gridCauses, one row per cause,
    ''' filling the record number, cause, prevention control and detection control.
    ''' </summary>
    Sub FillgridCauses()
        'When a FM is selected in LstFM2 then all causes associated with a fm are displayed in gridcauses
        ' FMCauses is indexed with SelectedFMRecord2 which is defined
        If SelectedPartRecord = 0 Or SelectedOPNo3 = 0 Or SelectedFMRecord2 = 0 Then Exit Sub

        ' The grid is emptied first so rows from the previous failure mode cannot remain below a
        ' shorter list.
        CleargridCauses()
        ' rsFMCauses and CN6 are shared with ShowSelectedCause, so any open instance is closed
        ' before reuse.
        If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsFMCauses.Close()
            If CN6.State = ADODB.ObjectStateEnum.adStateOpen Then CN6.Close()
        End If

        Call ConnectCN6()
        QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2

        rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenDynamic,
                                      LockTypeEnum.adLockOptimistic)

        ' With no causes the grid stays disabled and the recordset stays open; the next fill or
        ' ShowSelectedCause closes it before reopening.
        If rsFMCauses.RecordCount = 0 Then      'there no causes in the causes tabel
            gridCauses.Enabled = False
            lblMessage3.Text = " No cause(s) in database for FM: " & SelectedFM2
        Else
            gridCauses.Enabled = True
            ' The grid keeps at least 20 rows. Above that it gets two spare rows, so 25 causes
            ' give 27 rows and empty rows remain to click for a new cause.
            If rsFMCauses.RecordCount < 20 Then     ' determine number of rows to be exported
                gridCauses.RowCount = 20
            Else
                gridCauses.RowCount = rsFMCauses.RecordCount + 2
            End If

            Dim myrownumber As Byte = 0
            rsFMCauses.MoveFirst()
            ' The row bound stops the loop at the grid's last row even if more records remain.
            Do While Not rsFMCauses.EOF And myrownumber < gridCauses.RowCount
                ' Null or zero record numbers and null or empty text fields leave their cell as
                ' the DBNull set by CleargridCauses.
                If Not IsDBNull(rsFMCauses.Fields("AutoRecordNo").Value) AndAlso rsFMCauses.Fields("AutoRecordNo").Value <> 0 Then gridCauses.Rows(myrownumber).Cells(0).Value = rsFMCauses.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsFMCauses.Fields("FC").Value) AndAlso rsFMCauses.Fields("FC").Value <> "" Then gridCauses.Rows(myrownumber).Cells(1).Value = rsFMCauses.Fields("FC").Value
                If Not IsDBNull(rsFMCauses.Fields("PC").Value) AndAlso rsFMCauses.Fields("PC").Value <> "" Then gridCauses.Rows(myrownumber).Cells(2).Value = rsFMCauses.Fields("PC").Value
                If Not IsDBNull(rsFMCauses.Fields("DC").Value) AndAlso rsFMCauses.Fields("DC").Value <> "" Then gridCauses.Rows(myrownumber).Cells(3).Value = rsFMCauses.Fields("DC").Value


                ' The row counter and the recordset advance together, so row n always shows the
                ' n-th record.
                myrownumber += 1
                rsFMCauses.MoveNext()
            Loop

            ' On this branch the connection is closed together with the recordset once all rows
            ' are written.
            If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ADODB.ObjectStateEnum.adStateOpen Then CN6.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' A click on a row with a record number selects that cause and loads it for editing; a click
    ''' on a row without one starts a new cause through cmdNewFC.
    ''' </summary>
    Private Sub gridCauses_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCauses.CellClick
        Dim Causedatarec As DataGridViewCell
        Dim CauseData As DataGridViewCell

        If e.RowIndex >= 0 Then
            If e.ColumnIndex >= 0 Then
                Causedatarec = gridCauses.Rows(e.RowIndex).Cells(0)
                CauseData = gridCauses.Rows(e.RowIndex).Cells(1)
                ' Cleared cells hold DBNull, so the IsDBNull test is what sends empty rows to the
                ' new-record branch.
                If Causedatarec.Value IsNot Nothing AndAlso Not IsDBNull(Causedatarec.Value) AndAlso Causedatarec.Value.ToString.Trim() <> "" Then
                    ' Val reads the hidden record number from its text form, so "42" gives 42.
                    SelectedCauseRecord = Val(Causedatarec.Value.ToString)
                    SelectedCause = Trim(CauseData.Value.ToString)

                    ' Clearing isNewFC marks that an existing cause is being edited, before the
                    ' buttons and fields are refreshed.
                    isNewFC = False

                    ShowCMDButtons()

                    lblMessage3.Text = "You Selected Cause: " & SelectedCause & " for FM: " & SelectedFM2 & " & for Op. No.: " & SelectedOPNo3

                    ' This runs after SelectedCauseRecord is set, because ShowSelectedCause looks
                    ' up the record by that value.
                    ShowSelectedCause()

                Else
                    ' if you clicked in an empty cell then trigger new failure cause w/ Cmd new
                    lblMessage3.Text = "You clicked in an empty cell. New record mode."
                    ' PerformClick runs the same handler as pressing the New button, so both paths
                    ' enter new-record mode the same way.
                    cmdNewFC.PerformClick()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fetches the single FMCauses row for SelectedCauseRecord and copies its text, dates and
    ''' ratings into the edit controls, after first clearing Panel41 and Panel42.
    ''' </summary>
    Sub ShowSelectedCause()
        ' this is a not a duplicate of cellclick - it is either due to first time left click or clicking agin right click
        '  cause is set, and all the FMCauses file records are filled 
        '  in this sub so that the fields are connected  to a database field and automatically populated
        '   detection rating is imposed from the fecord

        Try
            'when a user left or right selects its record cell in  there is a gridcell 
            'associated with it when the program comes here - then it fills in rtey details or clears its 
            'if its passed w/o not having selected a record - thger may not be any record selected  --> skip this 
            'all - or a new record is being entered - come in with a selected record , since this is called after a 
            'is added.
            If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or SelectedCauseRecord = 0 Then
                ' A part, operation and cause must all be set; otherwise the user is prompted and
                ' nothing is loaded.
                MsgBox("Pl select a cause ")
                Exit Sub
            End If

            ' The panels are cleared before loading. Each field below writes only when its value
            ' is non-null and non-empty, so skipped fields show the cleared state rather than the
            ' previous cause.
            ClearPanel41()
            ClearPanel42()

            ' get the part, OP and operating  and  - > lets get the row first
            ' we need to edit the selected record
            ' put the selected record as the current record
            If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then rsFMCauses.Close()

            Call ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
            rsFMCauses.Open(QueryString, CN6,
                             CursorTypeEnum.adOpenDynamic,
                     LockTypeEnum.adLockOptimistic)

            ' If no row matches, the method returns with the panels already cleared and the
            ' recordset still open.
            If rsFMCauses.RecordCount = 0 Then Exit Sub

            ' also use sev and occ from the same recordset instance

            ' always close and then open a recordset just before the use
            If rsTemporary.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemporary.Close()

            If Not IsDBNull(rsFMCauses.Fields("FC").Value) Then
                If rsFMCauses.Fields("FC").Value <> "" Then txtFC.Text = rsFMCauses.Fields("FC").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("PC").Value) Then
                If rsFMCauses.Fields("PC").Value <> "" Then txtPC.Text = rsFMCauses.Fields("PC").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("DC").Value) Then
                If rsFMCauses.Fields("DC").Value <> "" Then txtDC.Text = rsFMCauses.Fields("DC").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) Then
                If rsFMCauses.Fields("Opti_PC").Value <> "" Then txtOpti_PC.Text = rsFMCauses.Fields("Opti_PC").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) Then
                If rsFMCauses.Fields("Opti_DC").Value <> "" Then txtOpti_DC.Text = Trim(rsFMCauses.Fields("Opti_DC").Value)
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) Then
                If rsFMCauses.Fields("Opti_Respo").Value <> "" Then txtOpti_Respo.Text = rsFMCauses.Fields("Opti_Respo").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then
                ' Only the date part is kept; any time of day in the stored value is dropped.
                dtOpti_Target.Value = rsFMCauses.Fields("Opti_Target").Value.Date
            End If

            If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) Then
                If rsFMCauses.Fields("ActionsTaken").Value <> "" Then txtOpti_Actions.Text = rsFMCauses.Fields("ActionsTaken").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then
                dtOpti_Comp.Value = rsFMCauses.Fields("CompletionDate").Value.Date
            End If

            If Not IsDBNull(rsFMCauses.Fields("ORatingVer4").Value) Then
                ' The stored rating is used directly as the combo index, so a stored 5 selects the
                ' sixth item. A value outside the list raises an exception, which the Catch below
                ' shows as a message.
                cmbORatingVer4.SelectedIndex = rsFMCauses.Fields("ORatingVer4").Value
            End If
            If Not IsDBNull(rsFMCauses.Fields("DRatingVer4").Value) Then
                cmbDratingVer4.SelectedIndex = rsFMCauses.Fields("DRatingVer4").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("NewSRatingVer4").Value) Then
                cmbNewSRatingV4.SelectedIndex = rsFMCauses.Fields("NewSRatingVer4").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("NewORatingVer4").Value) Then
                cmbNewORatingV4.SelectedIndex = rsFMCauses.Fields("NewORatingVer4").Value
            End If

            If Not IsDBNull(rsFMCauses.Fields("NewDRatingVer4").Value) Then
                cmbNewDRatingV4.SelectedIndex = rsFMCauses.Fields("NewDRatingVer4").Value
            End If

            ' CN6 is closed only while the recordset is open, which matches the pattern in
            ' FillgridCauses.
            If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
                If CN6.State = ADODB.ObjectStateEnum.adStateOpen Then CN6.Close()
            End If

        Catch ex As Exception
            ' Any failure while loading, such as a rating outside a combo's range, is reported
            ' here, and the controls keep whatever was filled before it.
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

End Class
