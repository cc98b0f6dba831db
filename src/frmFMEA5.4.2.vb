' Loads the part chosen in gridParts into the text boxes and date pickers of Panel11, looks up the
' customer code through a second connection, and enables or disables the dependent panels and
' lists to match whether a part is selected. A row click sets SelectedPartRecord and mPartID and
' then calls ShowSelectedPartRecord, which ends by clearing and refilling the operation and
' revision grids and lists. The other methods set tab page 1 defaults, size and place its
' controls, build the gridRev columns, and set the New/Edit labels from the isNew flags. CN1, CN8,
' rsParts, QueryString and the MyCust fields are shared form-level state.
Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    Sub ShowSelectedPartRecord()

        ' Zero means no part is selected, and the click handler sets it for an empty row, so this
        ' call then does nothing.
        If SelectedPartRecord = 0 Then
            Exit Sub
        End If
        ' An earlier connection and recordset are closed here so rsParts can be opened again on
        ' the connection prepared by ConnectCN1.
        If CN1.State = ConnectionState.Open Then
            CN1.Close()
            If rsParts.State = ConnectionState.Open Then
                rsParts.Close()
            End If
        End If

        ConnectCN1()
        ' SelectedPartRecord is numeric, so record 42 gives "...WHERE AutoRecordNo=42" with no
        ' quoting.
        QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord

        ' The arguments 1 and 3 are the ADO keyset cursor and optimistic lock, and the keyset
        ' cursor gives RecordCount a real count.
        rsParts.Open(QueryString, CN1, 1, 3)
        ' Returning here leaves the text boxes with the previous part's values and CN1 and rsParts
        ' open until the next call closes them.
        If rsParts.RecordCount = 0 Then
            Exit Sub
        End If
        ' Only TextBox controls placed directly in Panel11 are cleared, so any field skipped below
        ' as null or empty shows blank rather than stale text.
        For Each Ctrl As Control In Panel11.Controls
            If TypeOf Ctrl Is TextBox Then
                Dim tb As TextBox = CType(Ctrl, TextBox)
                tb.Text = String.Empty
            End If
        Next

        rsParts.MoveFirst()

        ' Each string field is copied only when it is neither DBNull nor an empty string.
        If Not IsDBNull(rsParts.Fields("PartID").Value) AndAlso rsParts.Fields("PartID").Value <> "" Then txtPartID.Text = rsParts.Fields("PartID").Value
        ' These are reset so a part with no customer does not show the previous part's customer.
        MyCustName = ""
        MyCustLocation = ""
        MyCustSCode = ""
        If Not IsDBNull(rsParts.Fields("Customer").Value) AndAlso rsParts.Fields("Customer").Value <> "" Then MyCustName = Trim(rsParts.Fields("Customer").Value)
        If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)

        Dim CMS As Recordset = New Recordset
        If CMS.State = ConnectionState.Open Then CMS.Close()
        ConnectCN8()

        ' Single quotes are doubled so a name such as "A's" becomes 'A''s' inside the SQL literal.
        QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
        CMS.Open(QueryString, CN8, 1, 3)

        If CMS.RecordCount <> 0 Then
            ' Find searches forward from the first row among rows with this customer name; when no
            ' Location matches, EOF is true and the code stays blank.
            CMS.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'")
            If Not CMS.EOF Then
                If Not IsDBNull(CMS.Fields("SCode").Value) Then MyCustSCode = CMS.Fields("SCode").Value
            Else
                MyCustSCode = ""
            End If
        Else
            MyCustSCode = ""
        End If
        If CMS.State = ConnectionState.Open Then CMS.Close()
        ' The label always has three lines, and a missing value leaves its line empty.
        lbl8.Text = MyCustName & vbCrLf & MyCustLocation & vbCrLf & MyCustSCode

        If Not IsDBNull(rsParts.Fields("PartName").Value) AndAlso rsParts.Fields("PartName").Value <> "" Then txtPartName.Text = rsParts.Fields("PartName").Value
        If Not IsDBNull(rsParts.Fields("PartNo").Value) AndAlso rsParts.Fields("PartNo").Value <> "" Then txtPartNo.Text = rsParts.Fields("PartNo").Value
        If Not IsDBNull(rsParts.Fields("Model").Value) AndAlso rsParts.Fields("Model").Value <> "" Then txtModel.Text = rsParts.Fields("Model").Value
        If Not IsDBNull(rsParts.Fields("ModelYear").Value) AndAlso rsParts.Fields("ModelYear").Value <> "" Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
        If Not IsDBNull(rsParts.Fields("Platform").Value) AndAlso rsParts.Fields("Platform").Value <> "" Then txtPlatform.Text = rsParts.Fields("Platform").Value
        If Not IsDBNull(rsParts.Fields("DrgNo").Value) AndAlso rsParts.Fields("DrgNo").Value <> "" Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
        If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) AndAlso rsParts.Fields("DrgRevNo").Value <> "" Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
        ' The date pickers are not cleared by the loop above, so a null date leaves the previous
        ' part's date in place.
        If Not IsDBNull(rsParts.Fields("Keydate").Value) Then
            dtKeyDate.Value = CDate(rsParts.Fields("Keydate").Value)
        End If
        If Not IsDBNull(rsParts.Fields("Origindate").Value) Then
            dtOriginDate.Value = CDate(rsParts.Fields("Origindate").Value)
        End If
        If Not IsDBNull(rsParts.Fields("F1").Value) AndAlso rsParts.Fields("F1").Value <> "" Then txtF1.Text = rsParts.Fields("F1").Value
        If Not IsDBNull(rsParts.Fields("F2").Value) AndAlso rsParts.Fields("F2").Value <> "" Then txtF2.Text = rsParts.Fields("F2").Value
        If Not IsDBNull(rsParts.Fields("F3").Value) AndAlso rsParts.Fields("F3").Value <> "" Then txtF3.Text = rsParts.Fields("F3").Value

        If CN1.State = ConnectionState.Open Then CN1.Close()
        If rsParts.State = ConnectionState.Open Then rsParts.Close()
        Panel12.Enabled = True
        gridOPNo.Enabled = True
        lstOP2.Enabled = True
        lstOP3.Enabled = True
        ' The grids are cleared before they are refilled, so no rows from the previous part
        ' remain.
        ClearGridOPNO()
        CleargridRev()

        FillGridOPNO()
        PopulateLstOP2()
        PopulateLstOP3()
        FillgridRev()

    End Sub

    ''' <summary>
    ''' Column 0 is taken as the record number and column 1 as the part ID; a RowIndex of -1 (header
    ''' click) is ignored.
    ''' </summary>
    Private Sub gridParts_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridParts.CellClick
        Dim objID As DataGridViewCell
        Dim objName As DataGridViewCell
        If e.RowIndex >= 0 Then
            objID = gridParts.Rows(e.RowIndex).Cells(0)
            objName = gridParts.Rows(e.RowIndex).Cells(1)

            If objID.Value IsNot Nothing Then
                ' CInt raises an exception when the cell text is not numeric.
                SelectedPartRecord = CInt(objID.Value.ToString.Trim) ' Get the selected Part ID 
                mPartID = objName.Value.ToString.Trim  'Get the name of the seleted record             
                lblMsgPanel11.Text = "Part ID : " & mPartID & " Selected"
                lblMsgPanel21.Text = lblMsgPanel11.Text
                lblElements.Text = lblMsgPanel11.Text
                lblMessage3.Text = "Part ID : " & mPartID & " Selected"

                Panel12.Enabled = True
                Panel21.Enabled = True
                ' Panel22 stays disabled in both branches.
                Panel22.Enabled = False
                GroupBox1.Enabled = True
                gridOPNo.Enabled = True
                lstOP2.Enabled = True
                lstOP3.Enabled = True
                Panel41.Enabled = True
                ShowSelectedPartRecord()
            Else
                ' Setting zero here makes any later ShowSelectedPartRecord call return at once.
                SelectedPartRecord = 0
                lblMsgPanel11.Text = "You clicked an empty cell. Pl select a part."
                lblMsgPanel21.Text = "You clicked an empty cell. Pl select a part."
                lblElements.Text = "You clicked an empty cell. Pl select a part."
                lblMessage3.Text = "You clicked an empty cell. Pl select a part."
                gridOPNo.Enabled = False
                lstOP2.Enabled = False
                lstOP3.Enabled = False
                Panel12.Enabled = False
                Panel21.Enabled = False
                Panel22.Enabled = False
                GroupBox1.Enabled = False
                Panel41.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Panel21 and GroupBox1 are left as they are.
    ''' </summary>
    Sub DisableAllControls()
        Panel12.Enabled = False
        gridOPNo.Enabled = False
        Panel22.Enabled = False

        lstOP2.Enabled = False

        Panel31.Enabled = False
        lstFM1.Enabled = False

        lstOP3.Enabled = False

        lstFM2.Enabled = False

        Panel41.Enabled = False

        Panel44.Enabled = False
        Panel42.Enabled = False

    End Sub


    ''' <summary>
    ''' Each of the four flags sets its own label independently, and the delete button (and
    ''' Duplicate for revisions) is enabled only in edit mode.
    ''' </summary>
    Sub ShowCMDButtons()
        If isNewRev Then
            lblNERev.Text = "New Rev"
            cmdRevDuplicate.Enabled = False
            cmdRevDelete.Enabled = False
        Else
            lblNERev.Text = "Edit Mode "
            cmdRevDuplicate.Enabled = True
            cmdRevDelete.Enabled = True
        End If
        '********************************
        If isNewElement Then
            lblNEElement.Text = "New Element"
            cmdDeleteElement.Enabled = False
        Else
            lblNEElement.Text = "Edit Mode"
            cmdDeleteElement.Enabled = True
        End If
        '*******************************
        If isnewFMode Then
            lblNEFM.Text = "New FM"
            cmdDeleteFM.Enabled = False
        Else
            lblNEFM.Text = "Edit Mode"
            cmdDeleteFM.Enabled = True
        End If
        '*******************************
        If isNewFC Then
            lblNECause.Text = "New Cause"
            cmdDeleteFC.Enabled = False
        Else
            lblNECause.Text = "Edit Mode"
            cmdDeleteFC.Enabled = True
        End If
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click

        Me.Close()
    End Sub
    ''' <summary>
    ''' SelectedIndex = 0 needs each combo box to already hold at least one item, otherwise it
    ''' throws.
    ''' </summary>
    Sub Defaults_Tabpage1()

        isNewRev = True
        ' This label text differs from the "New Rev" text that ShowCMDButtons sets for the same
        ' flag.
        lblNERev.Text = "New Revision Record"
        isNewElement = True


        rbMan.Checked = True
        RB1.Checked = True
        RB3.Checked = True

        cmbConfiLevel.DropDownStyle = ComboBoxStyle.DropDownList
        cmbConfiLevel.SelectedIndex = 0
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        cmbReasons.SelectedIndex = 0

        ' Both pickers show dates using the shared DateForm custom format and start at today.
        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = Date.Today

        dtEffDate.Format = DateTimePickerFormat.Custom
        dtEffDate.CustomFormat = DateForm
        dtEffDate.Value = Date.Today

        lblMsgPanel11.Text = ""
        lbl8.Text = ""
        lbl8.BorderStyle = BorderStyle.None

    End Sub
    ''' <summary>
    ''' Sizes are fractions of the tab pages, so with a 1000-pixel-wide page Panel11 is 220 wide and
    ''' Panel12 starts at 227 and is 770 wide.
    ''' </summary>
    Sub Layout_TabPage1()
        ' The Double product is converted to an Integer pixel height by rounding.
        TC1.Height = Me.Height * 0.95


        Panel11.Top = 5
        ' Panel11 is sized from TabPages(1), while Panel12 takes its width from TabPages(0).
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

        ' gridRev fills the rest of Panel12 below txtDetails, e.g. a height of 600 with txtDetails
        ' ending at 200 gives top 210 and height 380.
        gridRev.Top = txtDetails.Top + txtDetails.Height + 10
        gridRev.Height = Panel12.Height - gridRev.Top - 10
        gridRev.Left = 2
        gridRev.Width = Panel12.Width - 4

        ' The revision buttons, the mode label and the Excel button are stacked downward, 5 pixels
        ' apart, to the right of GroupBox2.
        cmdRevNew.Top = txtFormatNo.Top
        cmdRevNew.Left = GroupBox2.Left + GroupBox2.Width + 5

        cmdRevSave.Top = cmdRevNew.Top + cmdRevNew.Height + 5
        cmdRevSave.Left = cmdRevNew.Left

        cmdRevDuplicate.Top = cmdRevSave.Top + cmdRevSave.Height + 5
        cmdRevDuplicate.Left = cmdRevSave.Left

        cmdRevDelete.Top = cmdRevDuplicate.Top + cmdRevDuplicate.Height + 5
        cmdRevDelete.Left = cmdRevDuplicate.Left

        lblNERev.Top = cmdRevDelete.Top + cmdRevDelete.Height + 5
        lblNERev.Left = cmdRevDelete.Left

        cmdExcel.Top = lblNERev.Top + lblNERev.Height + 5
        cmdExcel.Left = lblNERev.Left

        lblCounter.Top = cmdExcel.Top + cmdExcel.Height + 2
        lblCounter.Left = cmdExcel.Left - 5
        lblCounter.BorderStyle = BorderStyle.None
        lblCounter.Width = cmdExit.Width * 2

    End Sub
    ''' <summary>
    ''' The grid gets a fixed 20 rows and 11 columns and is read-only to the user.
    ''' </summary>
    Sub SetgridRev()
        With gridRev
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)

            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowCount = 20
            .ColumnCount = 11
            .RowHeadersVisible = False


            .Columns(0).Width = 40
            .Columns(0).DefaultCellStyle.Format = "N0"
            ' Column 0 holds the record ID, formatted with no decimals and hidden from view.
            .Columns(0).Visible = False
            .Columns(1).Width = 61
            .Columns(2).Width = 200
            .Columns(3).Width = 151
            .Columns(4).Width = 151
            .Columns(5).Width = 151
            .Columns(6).Width = 80
            .Columns(7).Width = 60
            .Columns(8).Width = 80
            .Columns(9).Width = 200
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

            ' Column 10 is given a name but no width, so it keeps the default width.
            .Columns(10).Name = "Confidential Level"

        End With
    End Sub
    ''' <summary>
    ''' For a selected cell only, this draws a white background, the value text and a black border
    ''' instead of the normal selection look.
    ''' </summary>
    Private Sub gridRev_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso _
            (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then

                ' A numeric value of 2.5 is drawn as "2.500", while a string value passes through
                ' unchanged because the numeric format does not apply to it.
                Dim newText As String = String.Format("{0:0.000}", e.Value)

                e.Graphics.DrawString(newText, e.CellStyle.Font, _
                    Brushes.Black, e.CellBounds.Left + 2, _
                    e.CellBounds.Top + 2)
            End If

            Using p As New Pen(Color.Black)
                ' Width and height are reduced by 1 so the right and bottom edges of the border
                ' fall inside the cell bounds.
                e.Graphics.DrawRectangle(p, _
                    New Rectangle(e.CellBounds.Left, e.CellBounds.Top, _
                    e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            ' Marking the event handled stops the grid from painting its default selection colours
            ' over this drawing.
            e.Handled = True
        End If
    End Sub


End Class
