Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the part whose record number is in SelectedPartRecord into Panel11, resolves its
    ''' customer's short code, then enables the revision controls and rebuilds the lists and the
    ''' revision grid.
    ''' </summary>
    Public Sub ShowSelectedPartRecord()
        Try
            ' Zero means no part is chosen, so nothing is loaded and the controls keep their
            ' current state.
            If SelectedPartRecord = 0 Then Exit Sub
            ' The recordset is closed only when the connection was open, so the following Open
            ' always starts on a freshly connected CN1.
            If CN1.State = 1 Then
                CN1.Close()
                If rsParts.State = 1 Then rsParts.Close()
            End If
            ConnectCN1()

            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord

            ' Cursor type 1 (keyset) gives a real RecordCount, which the next line relies on; lock
            ' type 3 is optimistic.
            rsParts.Open(QueryString, CN1, 1, 3)
            ' If no row matches, the method returns before the text boxes are cleared, so the
            ' previous part's values stay on screen.
            If rsParts.RecordCount = 0 Then Exit Sub

            ' Blanks only the TextBoxes placed directly on Panel11, so a field that is null or
            ' empty in the new part does not keep the previous part's text.
            For Each ctl As Control In Panel11.Controls
                If TypeOf ctl Is TextBox Then
                    Dim txt As TextBox = CType(ctl, TextBox)
                    txt.Text = String.Empty
                End If
            Next

            rsParts.MoveFirst()

            ' The null test comes first so that the comparison with an empty string only ever sees
            ' a real value; the same pattern repeats for each field below.
            If IsDBNull(rsParts.Fields("PartID").Value) = False Then
                If rsParts.Fields("PartID").Value <> "" Then txtPartID.Text = rsParts.Fields("PartID").Value
            End If

            ' These shared values are reset so that a part with no customer does not show the
            ' customer of the part loaded before it.
            MyCustName = ""
            MyCustLocation = ""
            MyCustSCode = ""

            If IsDBNull(rsParts.Fields("Customer").Value) = False Then
                If rsParts.Fields("Customer").Value <> "" Then
                    MyCustName = Trim(rsParts.Fields("Customer").Value)
                End If
            End If

            If IsDBNull(rsParts.Fields("custPlantLocation").Value) = False Then
                MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            End If

            '-- find the customer code

            Dim rsCust As New ADODB.Recordset
            If rsCust.State = 1 Then rsCust.Close()
            ConnectCN8()

            ' Single quotes in the name are doubled for the SQL literal, e.g. A's Works becomes
            ' A''s Works.
            QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
            rsCust.Open(QueryString, CN8, 1, 3)

            ' Rows are first narrowed by customer name, then Find moves to the first one whose
            ' Location matches; when nothing matches, Find leaves the cursor at EOF and the short
            ' code stays blank.
            If rsCust.RecordCount <> 0 Then
                rsCust.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'")

                If rsCust.EOF = False Then
                    MyCustSCode = rsCust.Fields("SCode").Value
                Else
                    MyCustSCode = ""
                End If
            Else
                MyCustSCode = ""
            End If

            If rsCust.State = 1 Then rsCust.Close()

            ' Shows name, plant location and short code on three lines; any that are blank leave
            ' an empty line.
            lbl8.Text = MyCustName & vbNewLine & MyCustLocation & vbNewLine & MyCustSCode

            If IsDBNull(rsParts.Fields("PartName").Value) = False Then
                If rsParts.Fields("PartName").Value <> "" Then txtPartName.Text = rsParts.Fields("PartName").Value
            End If

            If IsDBNull(rsParts.Fields("PartNo").Value) = False Then
                If rsParts.Fields("PartNo").Value <> "" Then txtPartNo.Text = rsParts.Fields("PartNo").Value
            End If

            If IsDBNull(rsParts.Fields("Model").Value) = False Then
                If rsParts.Fields("Model").Value <> "" Then txtModel.Text = rsParts.Fields("Model").Value
            End If

            If IsDBNull(rsParts.Fields("ModelYear").Value) = False Then
                If rsParts.Fields("ModelYear").Value <> "" Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
            End If

            If IsDBNull(rsParts.Fields("Platform").Value) = False Then
                If rsParts.Fields("Platform").Value <> "" Then txtPlatform.Text = rsParts.Fields("Platform").Value
            End If

            If IsDBNull(rsParts.Fields("DrgNo").Value) = False Then
                If rsParts.Fields("DrgNo").Value <> "" Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
            End If

            If IsDBNull(rsParts.Fields("DrgRevNo").Value) = False Then
                If rsParts.Fields("DrgRevNo").Value <> "" Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
            End If

            ' Null dates are skipped, so the pickers keep whatever they held before, today's date
            ' from Defaults_Tabpage0 or the previous part's date.
            If IsDBNull(rsParts.Fields("Keydate").Value) = False Then dtKeyDate.Value = rsParts.Fields("Keydate").Value
            If IsDBNull(rsParts.Fields("Origindate").Value) = False Then dtOriginDate.Value = rsParts.Fields("Origindate").Value

            ' Part values have already been copied to the controls, so the connection and
            ' recordset are released before the grid and lists are rebuilt.
            If CN1.State = 1 Then CN1.Close()
            If rsParts.State = 1 Then rsParts.Close()

            ' Only Panel12 and the two operation lists are enabled here; the other panels disabled
            ' by DisableAllControls stay off as far as this method goes.
            Panel12.Enabled = True
            lstOP2.Enabled = True
            lstOP3.Enabled = True

            '-- rev tab
            CleargridRev()
            ' Each list is emptied before its populate routine runs, so repeated loads do not
            ' stack duplicate items.
            lstOP2.Items.Clear()
            PopulateLstOP2()
            lstOP3.Items.Clear()
            PopulateLstOP3()
            FillgridRev()

        Catch ex As Exception
            ' Any failure stops the load where it happened and shows the message, leaving the
            ' controls partly filled.
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Locks every editing panel and list before a part is loaded; ShowSelectedPartRecord turns
    ''' back on only Panel12, lstOP2 and lstOP3.
    ''' </summary>
    Public Sub DisableAllControls()
        Panel12.Enabled = False
        lstOP2.Enabled = False

        Panel31.Enabled = False
        lstOP3.Enabled = False
        lstFM2.Enabled = False

        Panel41.Enabled = False
        Panel44.Enabled = False
        Panel42.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets the label text and button states for the revision, failure-mode and cause areas from
    ''' isNewRev, isnewFMode and isNewFC; duplicate and delete are disabled in new-record mode
    ''' because no saved record exists for them to act on.
    ''' </summary>
    Public Sub ShowCMDButtons()
        If isNewRev = True Then
            lblNERev.Text = "New Revison Record"
            cmdRevDuplicate.Enabled = False
            cmdRevDelete.Enabled = False
        Else
            lblNERev.Text = "Edit Mode"
            cmdRevDuplicate.Enabled = True
            cmdRevDelete.Enabled = True
        End If

        If isnewFMode = True Then
            lblSevRating1.Text = ""
            lblSevRating2.Text = ""
            lblNEFM.Text = "New Record"
            cmdDeleteFM.Enabled = False
            cmdDuplicateFM.Enabled = False
            ' A new failure-mode record starts with the first severity entry selected and the two
            ' rating labels blank.
            cmbSeverityV4.SelectedIndex = 0
        Else
            lblNEFM.Text = "Edit Mode"
            cmdDeleteFM.Enabled = True
            cmdDuplicateFM.Enabled = True

        End If

        If isNewFC = True Then
            lblNECause.Text = "New Cause Record"
            cmdDeleteFC.Enabled = False
        Else
            lblNECause.Text = "Edit Mode"
            cmdDeleteFC.Enabled = True
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the revision tab into new-record state with first-item selections, today's dates and a
    ''' blank customer label; it does not touch the grid.
    ''' </summary>
    Public Sub Defaults_Tabpage0()

        isNewRev = True
        lblNERev.Text = "New Revision Record"

        ' DropDownList restricts the combo to its listed items; SelectedIndex is set only when
        ' items exist, since index 0 on an empty combo would raise an exception.
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbReasons.Items.Count > 0 Then cmbReasons.SelectedIndex = 0

        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0


        dtOriginDate.Format = DateTimePickerFormat.Custom
        ' DateForm is the same format FillgridRev uses for the grid's date columns, so pickers and
        ' grid show dates alike.
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = System.DateTime.Today

        dtEffDate.Format = DateTimePickerFormat.Custom
        dtEffDate.CustomFormat = DateForm
        dtEffDate.Value = System.DateTime.Today

        lblMsgPanel11.Text = ""

        lbl8.Text = ""
        lbl8.BorderStyle = BorderStyle.None

    End Sub

    ''' <summary>
    ''' Places Panel11 on the left and Panel12 beside it, fills Panel12's lower part with gridRev
    ''' and stacks the revision buttons next to cmbReasons.
    ''' </summary>
    Public Sub Layout_TabPage0()

        Panel11.Top = 5
        ' Sizes come from the tab page's size at call time; with a 1000 by 600 page, Panel11 is
        ' 540 high and 220 wide, and Panel12 starts at 227 and is 1000 - 220 - 10 = 770 wide.
        Panel11.Height = TC1.TabPages(1).Height * 0.9
        Panel11.Left = 5
        Panel11.Width = TC1.TabPages(1).Width * 0.22
        Panel11.BackColor = Color.SkyBlue

        lblMsgPanel11.Top = 0
        lblMsgPanel11.Left = 0

        lblPanel11.Top = lblMsgPanel11.Top + lblMsgPanel11.Height + 2
        lblPanel11.Left = 0
        lblPanel11.Width = Panel11.Width

        Panel12.Top = Panel11.Top
        Panel12.Height = Panel11.Height
        Panel12.Left = Panel11.Left + Panel11.Width + 2
        Panel12.Width = TC1.TabPages(0).Width - Panel11.Width - 10

        lblPanel12.Top = 0
        lblPanel12.Left = 0
        lblPanel12.Width = Panel12.Width

        ' The grid takes what is left of Panel12 below txtDetails; with txtDetails at top 100 and
        ' height 80 and a panel height of 540, the grid sits at 190 and is 540 - 190 - 10 = 340
        ' high.
        gridRev.Top = txtDetails.Top + txtDetails.Height + 10
        gridRev.Height = Panel12.Height - gridRev.Top - 10
        gridRev.Left = 2
        gridRev.Width = Panel12.Width - 4

        cmdRevNew.Top = cmbReasons.Top
        cmdRevNew.Left = cmbReasons.Left + cmbReasons.Width + 20

        ' Save, Duplicate, Delete and the mode label follow cmdRevNew straight down, each 5 pixels
        ' below the one above, so moving cmdRevNew moves the whole column.
        cmdRevSave.Top = cmdRevNew.Top + cmdRevNew.Height + 5
        cmdRevSave.Left = cmdRevNew.Left

        cmdRevDuplicate.Top = cmdRevSave.Top + cmdRevSave.Height + 5
        cmdRevDuplicate.Left = cmdRevSave.Left

        cmdRevDelete.Top = cmdRevDuplicate.Top + cmdRevDuplicate.Height + 5
        cmdRevDelete.Left = cmdRevDuplicate.Left

        lblNERev.Top = cmdRevDelete.Top + cmdRevDelete.Height + 5
        lblNERev.Left = cmdRevDelete.Left

        gbExport.Top = lblMsgPanel11.Top + lblMsgPanel11.Height + 2

    End Sub

    ''' <summary>
    ''' Fixes gridRev at 20 rows and ten read-only columns; column 0 is hidden yet holds the
    ''' revision record number that gridRev_CellClick reads.
    ''' </summary>
    Public Sub SetgridRev()
        With gridRev
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True

            .DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)

            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            ' Twenty rows is the minimum grid size; FillgridRev enlarges it only when there are
            ' more records.
            .RowCount = 20
            .ColumnCount = 10
            .RowHeadersVisible = False

            .Columns(0).Width = 40
            .Columns(0).DefaultCellStyle.Format = "N0"
            .Columns(0).Visible = False
            .Columns(1).Width = 61
            .Columns(2).Width = 200
            .Columns(3).Width = 151
            .Columns(4).Width = 151
            .Columns(5).Width = 151
            .Columns(6).Width = 80
            .Columns(7).Width = 60
            .Columns(8).Width = 80

            .Columns(0).Name = "ID."
            .Columns(1).Name = "PFMEA No"
            .Columns(2).Name = "Reason for Change"
            .Columns(3).Name = "Scope"
            .Columns(4).Name = "CFT."
            .Columns(5).Name = "Process Responsibility"
            .Columns(6).Name = "PFMEA Start Date"
            .Columns(7).Name = "Rev No."
            .Columns(8).Name = "PFMEA Eff Date"
            .Columns(9).Name = "Revisoin Details"

        End With
    End Sub

    Private Sub gridRev_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
           (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then

            ' Paint background manually
            e.Graphics.FillRectangle(New SolidBrush(Color.White), e.CellBounds)

            ' Paint content manually
            If e.Value IsNot Nothing Then
                Dim drawValue As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(drawValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            ' Draw border manually
            Using p As New Pen(Color.Black)
                e.Graphics.DrawRectangle(p, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds gridRev from the fmeaRev5 rows of the selected part, oldest effective date first,
    ''' turning reason codes into text and dates into DateForm strings.
    ''' </summary>
    Public Sub FillgridRev()
        Dim i As Integer

        If SelectedPartRecord = 0 Then Exit Sub
        ' Clearing first means that even when the part has no revisions and the method exits
        ' early, no rows from a previous part remain.
        CleargridRev()

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        rsFMEARev.Open(QueryString, CN3, 1, 3)
        If rsFMEARev.RecordCount = 0 Then Exit Sub

        i = 0

        ' Fewer than 20 records keep the 20-row grid; otherwise two blank rows are added, e.g. 35
        ' records give 37 rows, so an empty row is always available to click for a new record.
        If rsFMEARev.RecordCount < 20 Then
            gridRev.RowCount = 20
        Else
            gridRev.RowCount = rsFMEARev.RecordCount + 2
        End If

        rsFMEARev.MoveFirst()

        ' The row bound stops the loop even if more records come back than rows were allotted.
        Do While rsFMEARev.EOF = False And i < gridRev.RowCount
            If IsDBNull(rsFMEARev.Fields("AutoRecordNo").Value) = False Then gridRev.Rows(i).Cells(0).Value = rsFMEARev.Fields("AutoRecordNo").Value
            If IsDBNull(rsFMEARev.Fields("docno").Value) = False Then gridRev.Rows(i).Cells(1).Value = rsFMEARev.Fields("docno").Value

            Dim s As String = ""
            If IsDBNull(rsFMEARev.Fields("Reason").Value) = False Then
                ' Val turns the stored reason into a number, and text that is not numeric becomes
                ' 0, shown as New FMEA; a code outside 0 to 9 leaves the cell as an empty string.
                Select Case Val(rsFMEARev.Fields("Reason").Value)
                    Case 0
                        s = "New FMEA"
                    Case 1
                        s = "Operation Added"
                    Case 2
                        s = "Operation Deleted"
                    Case 3
                        s = "Sequence Changed"
                    Case 4
                        s = "Failure Mode(s) Added/Deleted"
                    Case 5
                        s = "Cause(s) Added/Deleted"
                    Case 6
                        s = "Rating(s) Revised"
                    Case 7
                        s = "Optimization Completed"
                    Case 8
                        s = "FMEA Version changed"
                    Case 9
                        s = "Other"
                End Select

                gridRev.Rows(i).Cells(2).Value = s
            End If
            If IsDBNull(rsFMEARev.Fields("scope").Value) = False Then gridRev.Rows(i).Cells(3).Value = rsFMEARev.Fields("scope").Value
            If IsDBNull(rsFMEARev.Fields("CFT").Value) = False Then gridRev.Rows(i).Cells(4).Value = rsFMEARev.Fields("CFT").Value
            If IsDBNull(rsFMEARev.Fields("ProcRespo").Value) = False Then gridRev.Rows(i).Cells(5).Value = rsFMEARev.Fields("ProcRespo").Value
            If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then
                Dim d As Date = rsFMEARev.Fields("StartDate").Value
                ' Dates are stored as formatted strings, so the grid holds text, not Date values.
                gridRev.Rows(i).Cells(6).Value = d.ToString(DateForm)
            End If

            If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False Then gridRev.Rows(i).Cells(7).Value = rsFMEARev.Fields("RevNo").Value

            If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then
                Dim d As Date = rsFMEARev.Fields("EffDate").Value
                gridRev.Rows(i).Cells(8).Value = d.ToString(DateForm)
            End If
            If IsDBNull(rsFMEARev.Fields("Details").Value) = False Then gridRev.Rows(i).Cells(9).Value = rsFMEARev.Fields("Details").Value

            i = i + 1
            rsFMEARev.MoveNext()
        Loop

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties every cell but keeps the row count; gridRev_CellClick depends on column 0 being
    ''' Nothing to tell an unused row from a record.
    ''' </summary>
    Public Sub CleargridRev()
        If gridRev.Rows.Count > 0 Then
            Dim myRow, myColumn As Integer
            For myRow = 0 To gridRev.RowCount - 1
                For myColumn = 0 To gridRev.ColumnCount - 1
                    gridRev.Rows(myRow).Cells(myColumn).Value = Nothing
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' A click on a filled row loads that revision in edit mode; a click on an empty row switches
    ''' to new-record mode by raising cmdRevNew's Click as a user click would.
    ''' </summary>
    Private Sub gridRev_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridRev.CellClick
        ' Row index -1 is the column header row, which is ignored.
        If e.RowIndex >= 0 Then
            Dim selectedCell As DataGridViewCell = gridRev.Rows(e.RowIndex).Cells(0)
            If selectedCell.Value IsNot Nothing Then
                SelectedRevRecord = Val(selectedCell.Value.ToString)
                ' The flag must change before ShowCMDButtons runs, so that Duplicate and Delete
                ' become enabled for the chosen record.
                isNewRev = False
                ShowCMDButtons()
                lblMessage3.Text = "Selecetd a record for editing."
                ShowSelectedRevRecord()
            Else
                lblMessage3.Text = "You clicked on empty cell (No record to edit)."
                cmdRevNew.PerformClick()
            End If
        End If
    End Sub

End Class
