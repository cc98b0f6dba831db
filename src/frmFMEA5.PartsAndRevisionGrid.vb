Option Explicit On
Imports System.Data.OleDb
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the part whose AutoRecordNo equals SelectedPartRecord into the part fields and looks
    ''' up the customer's SCode. It then refreshes the operation lists and the revision grid. A
    ''' record number of zero means no part is selected, so the routine does nothing.
    ''' </summary>
    Public Sub ShowSelectedPartRecord()
        If SelectedPartRecord = 0 Then Exit Sub
        ' State 1 is ADODB's adStateOpen. A connection and recordset left open by an earlier call
        ' are closed so that rsParts can be reopened on a fresh CN1.
        If CN1.State = 1 Then
            CN1.Close()
            If rsParts.State = 1 Then rsParts.Close()
        End If
        ConnectCN1()
        QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
        ' Cursor type 1 (keyset) and lock type 3 (optimistic) make RecordCount return a real count
        ' rather than -1. The zero check below depends on that count.
        rsParts.Open((QueryString), CN1, 1, 3)
        If rsParts.RecordCount = 0 Then
            Exit Sub
        End If

        Dim ctl As Control
        ' Only text boxes that are direct children of Panel11 are blanked here. Each field below
        ' writes its box only when the value is neither null nor empty, so a blank field leaves
        ' the box holding whatever it had before.
        For Each ctl In Panel11.Controls
            If TypeOf ctl Is TextBox Then
                With CType(ctl, TextBox)
                    .Text = String.Empty
                End With
            End If
        Next ctl
        rsParts.MoveFirst()
        If Not IsDBNull(rsParts.Fields("PartID").Value) Then
            If rsParts.Fields("PartID").Value <> "" Then txtPartID.Text = rsParts.Fields("PartID").Value
        End If
        ' The customer globals are reset so that a part with no customer shows empty lines rather
        ' than the previous part's customer details.
        MyCustName = "" : MyCustLocation = "" : MyCustSCode = ""
        If Not IsDBNull(rsParts.Fields("Customer").Value) Then
            If rsParts.Fields("Customer").Value <> "" Then MyCustName = Trim(rsParts.Fields("Customer").Value)
        End If
        ' Unlike the other fields, an empty location is still stored, and a null one leaves
        ' MyCustLocation empty. Either way the Find below runs with that value.
        If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
        Dim rs8 As New Recordset
        If rs8.State = 1 Then rs8.Close()
        ConnectCN8()

        ' Single quotes are doubled so that a customer name containing an apostrophe stays a
        ' single SQL string literal instead of ending the literal early.
        QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
        rs8.Open(QueryString, CN8, 1, 3)

        ' Several Customers rows can share one name. Find searches forward (direction 1) from the
        ' first of them for the row at the part's plant location. EOF means no row matched, so
        ' SCode stays empty.
        If rs8.RecordCount <> 0 Then
            rs8.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'", , 1)
            If Not rs8.EOF Then
                If Not IsDBNull(rs8.Fields("SCode").Value) Then MyCustSCode = rs8.Fields("SCode").Value
            Else
                MyCustSCode = ""

            End If
        Else
            MyCustSCode = ""
        End If
        If rs8.State = 1 Then rs8.Close()
        ' lbl8 shows name, location and code on three separate lines. Any missing piece appears as
        ' an empty line, so the label always has three lines.
        lbl8.Text = MyCustName & vbCrLf & MyCustLocation & vbCrLf & MyCustSCode
        If Not IsDBNull(rsParts.Fields("PartName").Value) Then
            If rsParts.Fields("PartName").Value <> "" Then txtPartName.Text = rsParts.Fields("PartName").Value
        End If
        If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
            If rsParts.Fields("PartNo").Value <> "" Then txtPartNo.Text = rsParts.Fields("PartNo").Value
        End If
        If Not IsDBNull(rsParts.Fields("Model").Value) Then
            If rsParts.Fields("Model").Value <> "" Then txtModel.Text = rsParts.Fields("Model").Value
        End If
        If Not IsDBNull(rsParts.Fields("ModelYear").Value) Then
            If rsParts.Fields("ModelYear").Value <> "" Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
        End If
        If Not IsDBNull(rsParts.Fields("Platform").Value) Then
            If rsParts.Fields("Platform").Value <> "" Then txtPlatform.Text = rsParts.Fields("Platform").Value
        End If
        If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
            If rsParts.Fields("DrgNo").Value <> "" Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
        End If
        If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
            If rsParts.Fields("DrgRevNo").Value <> "" Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
        End If
        ' When the column is null, a date picker keeps its current value, such as today's date set
        ' by Defaults_Tabpage1.
        If Not IsDBNull(rsParts.Fields("Keydate").Value) Then
            dtKeyDate.Value = rsParts.Fields("Keydate").Value
        End If
        If Not IsDBNull(rsParts.Fields("Origindate").Value) Then
            dtOriginDate.Value = rsParts.Fields("Origindate").Value
        End If
        If Not IsDBNull(rsParts.Fields("F1").Value) Then
            If rsParts.Fields("F1").Value <> "" Then txtF1.Text = rsParts.Fields("F1").Value
        End If
        If Not IsDBNull(rsParts.Fields("F2").Value) Then
            If rsParts.Fields("F2").Value <> "" Then txtF2.Text = rsParts.Fields("F2").Value
        End If
        If Not IsDBNull(rsParts.Fields("F3").Value) Then
            If rsParts.Fields("F3").Value <> "" Then txtF3.Text = rsParts.Fields("F3").Value
        End If

        ' The part data is now in the controls, so CN1 and rsParts are released before the
        ' dependent grids and lists load their own data.
        If CN1.State = 1 Then CN1.Close()

        If rsParts.State = 1 Then rsParts.Close()
        Panel12.Enabled = True
        gridOPNo.Enabled = True
        lstOP2.Enabled = True
        lstOP3.Enabled = True
        ' Each grid and list is cleared before it is refilled for the newly selected part.
        ' FillgridRev also clears gridRev itself before filling it.
        ClearGridOPNO()
        CleargridRev()
        FillGridOPNO()
        PopulateLstOP2()
        PopulateLstOP3()
        FillgridRev()
    End Sub

    Private Sub gridParts_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridParts.CellClick
        ' Clicks on the column header give a RowIndex of -1 and are ignored. Column 0 of gridParts
        ' holds the part's record number and column 1 its part ID.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim oCell As DataGridViewCell
        Dim oCell1 As DataGridViewCell

        'Select Top Cell
        oCell = gridParts.Rows(e.RowIndex).Cells(0)
        oCell1 = gridParts.Rows(e.RowIndex).Cells(1)
        If Not oCell.Value Is Nothing Then
            ' CInt requires column 0 to hold integer text. The resulting number drives every later
            ' query for this part, including the revision query in FillgridRev.
            SelectedPartRecord = CInt(oCell.Value.ToString.Trim)
            mPartID = oCell1.Value.ToString.Trim
            lblMsgPanel11.Text = "Part ID : " & mPartID & " Selected"
            lblMsgPanel21.Text = lblMsgPanel11.Text
            lblElements.Text = lblMsgPanel11.Text
            lblMessage3.Text = "Part ID : " & mPartID & " Selected"
            Panel12.Enabled = True
            Panel21.Enabled = True
            Panel22.Enabled = False
            GroupBox1.Enabled = True
            gridOPNo.Enabled = True
            lstOP2.Enabled = True
            lstOP3.Enabled = True
            Panel41.Enabled = True
            ' The editing panels are enabled before the load, so the loaded part is editable as
            ' soon as its fields appear.
            ShowSelectedPartRecord()
        Else
            ' Resetting to zero makes ShowSelectedPartRecord and FillgridRev return immediately
            ' until a row with a value is clicked.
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
    End Sub

    ''' <summary>
    ''' Disables the editing panels and lists. gridParts_CellClick and ShowSelectedPartRecord later
    ''' re-enable only Panel12, gridOPNo, lstOP2, lstOP3, Panel41 and a few others. Panel31, lstFM1,
    ''' lstFM2, Panel42 and Panel44 stay disabled here until other code enables them.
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
    ''' Syncs the mode labels and delete buttons with four flags: isNewRev, isNewElement, isnewFMode
    ''' and isNewFC. A record still being created has nothing saved to duplicate or delete, so those
    ''' buttons are off while its flag is True. Callers must set the flags first, as
    ''' gridRev_CellClick does.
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
        If isNewElement Then
            lblNEElement.Text = "New Element"
            cmdDeleteElement.Enabled = False
        Else
            lblNEElement.Text = "Edit Mode"
            cmdDeleteElement.Enabled = True
        End If
        If isnewFMode Then
            lblNEFM.Text = "New FM"
            cmdDeleteFM.Enabled = False
        Else
            lblNEFM.Text = "Edit Mode"
            cmdDeleteFM.Enabled = True
        End If
        If isNewFC Then
            lblNECause.Text = "New Cause"
            cmdDeleteFC.Enabled = False
            cmdDuplicateFC.Enabled = False
        Else
            lblNECause.Text = "Edit Mode"
            cmdDeleteFC.Enabled = True
            cmdDuplicateFC.Enabled = True
        End If


    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    '---------------------------------------------Start of Revision Routines ----------------------------------

    Sub Defaults_Tabpage1()
        ' Puts the revision tab into new-record state. isNewRev and isNewElement start True, so
        ' ShowCMDButtons would disable Duplicate, Delete and Delete Element until an existing
        ' record is clicked.
        isNewRev = True
        lblNERev.Text = "New Revision Record"
        isNewElement = True
        rbMan.Checked = True
        RB1.Checked = True 'applies to reason of revision
        RB3.Checked = True 'applies to confidential level. Default: Business
        ' DropDownList limits the combo boxes to their listed items. Setting SelectedIndex to 0
        ' requires each box to already hold at least one item, otherwise it throws.
        cmbConfiLevel.DropDownStyle = ComboBoxStyle.DropDownList
        cmbConfiLevel.SelectedIndex = 0
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        cmbReasons.SelectedIndex = 0
        ' DateForm is the same format string FillgridRev uses for grid dates, so the pickers and
        ' the revision grid show dates in the same form.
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

    Sub Layout_TabPage1()
        ' Sizes are proportional to the form. For example, an 800-pixel-high form gives a
        ' 760-pixel tab control. Panel11 then takes 90% of the tab page's height and 22% of its
        ' width.
        TC1.Height = Me.Height * 0.95
        'Left Stuff
        Panel11.Top = 5
        Panel11.Height = TC1.TabPages(1).Height * 0.9
        Panel11.Left = 5
        Panel11.Width = TC1.TabPages(1).Width * 0.22
        Panel11.BackColor = Color.SkyBlue
        lblMsgPanel11.Top = 0
        lblMsgPanel11.Left = 0
        lblPanel11.Top = lblMsgPanel11.Top + lblMsgPanel11.Height + 2
        lblPanel11.Left = 0
        lblPanel11.Width = Panel11.Width

        'Right Stuff
        Panel12.Top = Panel11.Top
        Panel12.Height = Panel11.Height
        ' Panel12 starts 2 pixels right of Panel11 and takes the remaining width, less a 10-pixel
        ' margin.
        Panel12.Left = Panel11.Left + Panel11.Width + 2
        Panel12.Width = TC1.TabPages(0).Width - Panel11.Width - 10

        ' gridRev fills Panel12 from just below txtDetails down to a 10-pixel bottom margin. For
        ' example, a 600-pixel panel with txtDetails ending at 300 gives a top of 310 and a height
        ' of 280.
        gridRev.Top = txtDetails.Top + txtDetails.Height + 10
        gridRev.Height = Panel12.Height - gridRev.Top - 10
        gridRev.Left = 2
        gridRev.Width = Panel12.Width - 4
        ' The revision buttons stack vertically in one column to the right of GroupBox2, 5 pixels
        ' apart, starting level with txtFormatNo. Each button's Top depends on the one placed
        ' before it, so this order must be kept.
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
        ' lblCounter sits under the Excel button and is twice as wide as cmdExit, leaving room for
        ' longer text.
        lblCounter.Top = cmdExcel.Top + cmdExcel.Height + 2
        lblCounter.Left = cmdExcel.Left - 5
        lblCounter.BorderStyle = BorderStyle.None
        lblCounter.Width = cmdExit.Width * 2
    End Sub

    Sub SetgridRev()
        ' Twenty blank rows are shown even when a part has no revisions, and FillgridRev grows the
        ' row count when there are more. Column 0 is hidden but holds the AutoRecordNo that
        ' gridRev_CellClick reads back. Only columns 0 to 9 get explicit widths.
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
            .Columns(10).Name = "Confidential Level"
        End With
    End Sub

    Private Sub gridRev_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)

        'This is the code to evaluate if the current Cell is in the suitable range and if the current status is "selected".
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 _
        AndAlso ((e.State And DataGridViewElementStates.Selected) = _
                 DataGridViewElementStates.Selected) Then

            Dim cellValue As String

            'We pass the clean background to the cell and paint that.
            e.Graphics.FillRectangle(Brushes.White, _
                                      e.CellBounds)

            If Not (e.Value Is Nothing) Then

                cellValue = String.Format("{0:0.000}", e.Value)

                e.Graphics.DrawString(cellValue, _
                                      e.CellStyle.Font, _
                                      Brushes.Black, _
                                      e.CellBounds.Left + 2, _
                                      e.CellBounds.Top + 2)


            End If

            Using gridBrush As Pen = New Pen(Color.Black)
                e.Graphics.DrawRectangle(gridBrush, _
                    New Rectangle(e.CellBounds.Left, e.CellBounds.Top, _
                    e.CellBounds.Width - 1, e.CellBounds.Height - 1))

            End Using

            e.Handled = True

        End If

    End Sub

    Sub FillgridRev()
        ' Without a selected part there is nothing to query, and the grid keeps its current
        ' contents.
        If SelectedPartRecord = 0 Then Exit Sub
        CleargridRev()
        ' A recordset left open by an earlier fill is closed, together with its connection, before
        ' CN3 is reconnected.
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()
        ' Rows are sorted in ascending EffDate order, so the earliest effective revision lands in
        ' row 0.
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        rsFMEARev.Open((QueryString), CN3, 1, 3)
        If rsFMEARev.RecordCount = 0 Then
            Exit Sub
        End If

        Dim RowCounter As Integer
        RowCounter = 0
        ' For example, 25 revisions give 27 rows, leaving two blank rows at the end. Five
        ' revisions keep the default of 20 rows.
        If rsFMEARev.RecordCount < 20 Then gridRev.RowCount = 20 Else gridRev.RowCount = rsFMEARev.RecordCount + 2
        rsFMEARev.MoveFirst()
        ' The RowCounter bound stops the loop from writing past the last grid row, even if the
        ' recordset holds more records than expected.
        Do While Not rsFMEARev.EOF And RowCounter < gridRev.RowCount

            If Not IsDBNull(rsFMEARev.Fields("AutoRecordNo").Value) Then
                gridRev.Rows(RowCounter).Cells(0).Value = rsFMEARev.Fields("AutoRecordNo").Value
            End If

            If Not IsDBNull(rsFMEARev.Fields("docno").Value) Then
                gridRev.Rows(RowCounter).Cells(1).Value = rsFMEARev.Fields("docno").Value
            End If
            Dim myReason As String = ""
            If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then
                ' Reason is stored as a numeric code. Val reads the leading number, so "4" becomes
                ' 4 and shows as "Failure Mode(s) Added/Deleted". A code outside 0 to 9 leaves
                ' myReason empty, so the cell is blank.
                Select Case Val(rsFMEARev.Fields("Reason").Value)
                    Case 0
                        myReason = "New FMEA"
                    Case 1
                        myReason = "Operation Added"
                    Case 2
                        myReason = "Operation Deleted"
                    Case 3
                        myReason = "Sequence Changed"
                    Case 4
                        myReason = "Failure Mode(s) Added/Deleted"
                    Case 5
                        myReason = "Cause(s) Added/Deleted"
                    Case 6
                        myReason = "Rating(s) Revised"
                    Case 7
                        myReason = "Optimization Completed"
                    Case 8
                        myReason = "FMEA Version changed"
                    Case 9
                        myReason = "Other"

                End Select
                gridRev.Rows(RowCounter).Cells(2).Value = myReason
            End If

            If Not IsDBNull(rsFMEARev.Fields("scope").Value) Then
                gridRev.Rows(RowCounter).Cells(3).Value = rsFMEARev.Fields("scope").Value
            End If
            If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then
                gridRev.Rows(RowCounter).Cells(4).Value = rsFMEARev.Fields("CFT").Value
            End If

            If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then
                gridRev.Rows(RowCounter).Cells(5).Value = rsFMEARev.Fields("ProcRespo").Value
            End If
            If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then
                ' Start and effective dates are converted to text with DateForm, so they display
                ' in the same format as the date pickers on the tab.
                Dim StartDateValue As Date = rsFMEARev.Fields("StartDate").Value
                gridRev.Rows(RowCounter).Cells(6).Value = StartDateValue.ToString(DateForm)
            End If
            If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then
                gridRev.Rows(RowCounter).Cells(7).Value = rsFMEARev.Fields("RevNo").Value
            End If
            If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then
                Dim EffDateValue As Date = rsFMEARev.Fields("EffDate").Value
                gridRev.Rows(RowCounter).Cells(8).Value = EffDateValue.ToString(DateForm)
            End If
            If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then
                gridRev.Rows(RowCounter).Cells(9).Value = rsFMEARev.Fields("Details").Value
            End If
            If Not IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) Then
                ' The confidentiality code, stored one-based by cmdRevSave, maps 1, 2 and 3 to
                ' Business(Use), Proprietary and Confidential. The myReason variable is reused to
                ' carry this text into column 10.
                myReason = ""
                Select Case Val(rsFMEARev.Fields("ConfiLevel").Value)
                    Case 1
                        myReason = "Business(Use)"
                    Case 2
                        myReason = "Proprietary"
                    Case 3
                        myReason = "Confidential"
                End Select
                gridRev.Rows(RowCounter).Cells(10).Value = myReason
            End If

            RowCounter = RowCounter + 1
            rsFMEARev.MoveNext()
        Loop

        ' The recordset and its connection are closed after a full fill. Because the data is
        ' copied into the grid cells, the grid does not depend on rsFMEARev afterwards.
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the current row and column counts and only sets every cell's value to Nothing. The
    ''' grid therefore keeps its size until FillgridRev resets RowCount.
    ''' </summary>
    Sub CleargridRev()
        Dim i As Integer
        Dim j As Integer
        If gridRev.Rows.Count > 0 Then
            For i = 0 To gridRev.RowCount - 1
                For j = 0 To gridRev.ColumnCount - 1
                    gridRev.Rows(i).Cells(j).Value = Nothing
                Next j
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Column 0 holds the revision's AutoRecordNo, which FillgridRev writes only for rows that have
    ''' a record. A Nothing value therefore marks an unused row.
    ''' </summary>
    Private Sub gridRev_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRev.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim oCell As DataGridViewCell

        'Select Top Cell
        oCell = gridRev.Rows(e.RowIndex).Cells(0)
        If Not oCell.Value Is Nothing Then
            ' Val returns 0 for text that is not numeric instead of throwing. CInt then converts
            ' the Double result to an Integer.
            SelectedRevRecord = CInt(Val(oCell.Value.ToString))
            ' isNewRev is cleared before ShowCMDButtons runs, so Duplicate and Delete are enabled
            ' for the existing revision being edited.
            isNewRev = False
            ShowCMDButtons()
            lblMessage3.Text = "Selecetd a record for editing."
            ShowSelectedRevRecord()
        Else
            lblMessage3.Text = "You clicked on empty cell (No record to edit)."
            ' PerformClick runs cmdRevNew's Click handlers as if the user had pressed the New
            ' button.
            cmdRevNew.PerformClick()
        End If

    End Sub

    '------------------------------------------End of Revision Routines ----------------------------------

End Class
