' Loads one part record and its revision history into this form, and keeps the revision tab's
' buttons and grid in step with user selections. ShowSelectedPartRecord reads the part row chosen
' by SelectedPartRecord into Panel11's text boxes and date pickers, and shows the customer name,
' location and a code from the Customers table in lbl8. It then enables the operation lists and
' refreshes them and the revision grid. FillgridRev writes that part's revisions into cells 0 to 9
' of gridRev, so SetgridRev must have created the ten columns first. A click on a grid row passes
' the hidden ID in column 0 to SelectedRevRecord and switches to edit mode; a click on an empty
' row presses the new-revision button. SelectedPartRecord, SelectedRevRecord, QueryString and the
' isNewRev, isnewFMode and isNewFC flags are shared with other members of the class.
Imports ADODB
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Microsoft.Office.Interop
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exits at once when SelectedPartRecord is 0. Any exception is reported in a message box
    ''' rather than raised, so a failure partway through leaves some controls filled and others not.
    ''' </summary>
    Sub ShowSelectedPartRecord()
        Try
            If SelectedPartRecord = 0 Then Exit Sub 'return if no part record selected
            ' CN1 is closed and reopened before the query, so rsParts opens on a fresh connection.
            ' rsParts is only checked for closing when CN1 was open.
            If CN1.State = ConnectionState.Open Then
                CN1.Close()
                If rsParts.State = ConnectionState.Open Then
                    rsParts.Close()
                End If
            End If
            ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
            rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' When no row matches, it returns before Panel11 is cleared. The previous part's
            ' values stay on screen, and the lists and grid are not refreshed.
            If rsParts.RecordCount = 0 Then Exit Sub ' return empty record
            ' Only TextBox controls that sit directly in Panel11 are blanked. Date pickers and
            ' controls nested in other containers keep their old values.
            For Each Ctl As Control In Panel11.Controls 'clear all controls in Panel11
                If TypeOf (Ctl) Is TextBox Then
                    Dim MyTextBox As TextBox = DirectCast(Ctl, TextBox)
                    MyTextBox.Text = String.Empty
                End If
            Next Ctl
            rsParts.MoveFirst()
            ' Each field below follows the same rule: a null or empty value leaves its text box
            ' blank from the clearing loop above.
            If IsDBNull(rsParts.Fields("PartID").Value) = False Then
                If rsParts.Fields("PartID").Value <> "" Then txtPartID.Text = rsParts.Fields("PartID").Value
            End If

            ''''''''''''''''' GET Custoer Name and location
            MyCustName = ""
            ' The three customer values are reset on every call, so a part with no customer shows
            ' blank lines in lbl8 rather than the previous part's data.
            MyCustLocation = ""
            MyCustSCode = ""

            If IsDBNull(rsParts.Fields("Customer").Value) = False Then
                If rsParts.Fields("Customer").Value <> "" Then
                    MyCustName = Trim(rsParts.Fields("Customer").Value)
                End If
            End If
            If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then
                MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            End If

            ' The code is found in two steps: first all Customers rows with the part's customer
            ' name, then Find for the row whose Location matches. Single quotes are doubled so a
            ' name such as O'Neil stays inside the SQL literal.
            Dim myCateg As New ADODB.Recordset
            If myCateg.State = ConnectionState.Open Then myCateg.Close()
            ConnectCN8()
            QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
            myCateg.Open(QueryString, CN8, ADODB.CursorTypeEnum.adOpenDynamic,
                            ADODB.LockTypeEnum.adLockOptimistic)
            ' When no row has the name, or none of them has the location (Find ends at EOF), the
            ' code stays empty.
            If Not myCateg.RecordCount = 0 Then
                myCateg.Find("Location='" & Replace(MyCustLocation, "'", "''") & "'")
                If Not myCateg.EOF Then
                    MyCustSCode = myCateg.Fields("SCode").Value
                Else
                    MyCustSCode = ""
                End If
            Else
                MyCustSCode = ""
            End If
            If myCateg.State = ConnectionState.Open Then myCateg.Close()

            ' Name, location and code appear on three separate lines of lbl8.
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

            ' A picker is only changed when the date is not null. Otherwise it keeps whatever date
            ' it showed before, because the clearing loop skips date pickers.
            If Not IsDBNull(rsParts.Fields("Keydate").Value) Then
                dtKeyDate.Value = CDate(rsParts.Fields("Keydate").Value)
            End If
            If Not IsDBNull(rsParts.Fields("Origindate").Value) Then
                dtOriginDate.Value = CDate(rsParts.Fields("Origindate").Value)
            End If

            ' Connection and recordset are closed once the fields are copied. The later list and
            ' grid refreshes open their own data.
            If CN1.State = ConnectionState.Open Then CN1.Close()
            If rsParts.State = ConnectionState.Open Then rsParts.Close()

            ' Only Panel12 and the two operation lists are re-enabled here. The other areas that
            ' DisableAllControls turns off stay disabled.
            Panel12.Enabled = True
            lstOP2.Enabled = True
            lstOP3.Enabled = True
            ' FillgridRev clears the grid again itself. The separate clear here still blanks the
            ' grid when FillgridRev exits early.
            CleargridRev()
            lstOP2.Items.Clear()
            PopulateLstOP2()
            lstOP3.Items.Clear()
            PopulateLstOP3()
            FillgridRev()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Turns off the editing areas and lists so that nothing can be edited until a part is
    ''' selected.
    ''' </summary>
    Sub DisableAllControls()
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
    ''' Each of the three flags is handled on its own. A new record shows a "New" label and disables
    ''' delete (and duplicate where present); edit mode enables them.
    ''' </summary>
    Sub ShowCMDButtons()
        If isNewRev = True Then
            lblNERev.Text = "New Revison Record"
            cmdRevDuplicate.Enabled = False
            cmdRevDelete.Enabled = False
        Else
            lblNERev.Text = "Edit Mode"
            cmdRevDuplicate.Enabled = True
            cmdRevDelete.Enabled = True
        End If
        ' For a new failure mode, the severity labels are blanked and the severity combo is reset
        ' to its first item.
        If isnewFMode = True Then
            lblSevRating1.Text = ""
            lblSevRating2.Text = ""
            lblMessage2.Text = "New Record"
            lblNEFM.Text = "New Failure Mode Record"
            cmdDeleteFM.Enabled = False
            cmdDuplicateFM.Enabled = False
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
    ''' Repaints selected cells with a white background, a black border and the value formatted to
    ''' three decimals, so 2.5 is drawn as "2.500". Setting Handled stops the grid from painting its
    ''' default selection colours over this.
    ''' </summary>
    Private Sub gridRev_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            e.Graphics.FillRectangle(New SolidBrush(Color.White), e.CellBounds)
            ' Draw the contents of the cell
            If Not e.Value Is Nothing Then
                Dim textToDraw As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(textToDraw, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            ' Draw a border around the cell
            Using borderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(borderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            ' Mark the event as handled so that the default behavior doesn't override our drawing code
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the revision tab into new-record state. Both date pickers use the DateForm pattern and
    ''' today's date. The combos only get a selection when they hold items.
    ''' </summary>
    Sub Defaults_Tabpage0()
        isNewRev = True
        lblNERev.Text = "New Revision Record"
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbReasons.Items.Count > 0 Then cmbReasons.SelectedIndex = 0

        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0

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
    ''' Sizes come from the tab pages. With a page of 1000 by 500, Panel11 is 220 wide and 450 high,
    ''' and Panel12 starts at 227 and is 770 wide. The Double results are converted to Integer by
    ''' rounding.
    ''' </summary>
    Sub Layout_TabPage0()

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

        Panel12.Top = Panel11.Top
        Panel12.Height = Panel11.Height
        Panel12.Left = Panel11.Left + Panel11.Width + 2
        Panel12.Width = TC1.TabPages(0).Width - Panel11.Width - 10

        lblPanel12.Top = 0
        lblPanel12.Left = 0
        lblPanel12.Width = Panel12.Width

        ' The grid starts 10 pixels below txtDetails and stretches to 10 pixels above Panel12's
        ' bottom, so its height depends on where txtDetails sits.
        gridRev.Top = txtDetails.Top + txtDetails.Height + 10
        gridRev.Height = Panel12.Height - gridRev.Top - 10
        gridRev.Left = 2
        gridRev.Width = Panel12.Width - 4

        ' The four revision buttons and lblNERev are stacked in one column 20 pixels right of
        ' cmbReasons, with 5-pixel gaps.
        cmdRevNew.Top = cmbReasons.Top
        cmdRevNew.Left = cmbReasons.Left + cmbReasons.Width + 20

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
    ''' Makes the grid read-only, with fixed sizes, 20 empty rows and 10 columns. Column 0 is hidden
    ''' but holds the record number that gridRev_CellClick reads.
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
            .ColumnCount = 10
            .RowHeadersVisible = False
            'Column (0)= ID.
            'Column (1)= System Number
            'Column (2)= Reason for Change
            'Column (3)= Scope
            'Column (4)= CFT.
            'Column (5)= Process Responsibility/Manager
            'Column (6)= FMEA Start Date
            'Column (7)= FMEA Rev No.
            'Column (8)= Effective Date
            'Column (9)= Revisoin Details

            .Columns(0).Width = 40
            ' The N0 format shows the ID as a whole number.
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
    ''' <summary>
    ''' Does nothing when no part is selected. Otherwise it closes any open revision recordset and
    ''' its connection, then reads the part's revisions ordered by effective date.
    ''' </summary>
    Sub FillgridRev()
        If SelectedPartRecord = 0 Then : Exit Sub
        Else
            CleargridRev()
            If rsFMEARev.State = ConnectionState.Open Then
                rsFMEARev.Close() : If CN3.State = ConnectionState.Open Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" &
                          SelectedPartRecord & " order by EffDate"
            rsFMEARev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenDynamic,
                    ADODB.LockTypeEnum.adLockOptimistic)
            ' When the part has no revisions, the grid stays blank and the recordset remains open
            ' until the next call closes it.
            If rsFMEARev.RecordCount = 0 Then Exit Sub

            Dim i As Integer = 0
            Dim st As String
            Dim PY As Date
            Dim PM As Date
            Dim reas As Double

            ' The grid always has at least 20 rows. With 5 records, 15 blank rows follow them;
            ' with 25 records, there are 27 rows, including 2 blank ones at the end.
            If rsFMEARev.RecordCount < 20 Then
                gridRev.RowCount = 20
            Else
                gridRev.RowCount = rsFMEARev.RecordCount + 2
            End If

            rsFMEARev.MoveFirst()
            ' The loop stops at the end of the records or at the grid's last row, whichever comes
            ' first.
            While (rsFMEARev.EOF = False) And
                                            (i < gridRev.RowCount)
                If IsDBNull(rsFMEARev.Fields("AutoRecordNo").Value) = False Then
                    gridRev.Rows(i).Cells(0).Value =
                        rsFMEARev.Fields("AutoRecordNo").Value
                End If
                If IsDBNull(rsFMEARev.Fields("docno").Value) = False Then
                    gridRev.Rows(i).Cells(1).Value =
                        rsFMEARev.Fields("docno").Value
                End If


                st = ""
                If IsDBNull(rsFMEARev.Fields("Reason").Value) = False Then
                    ' Val turns the stored reason into a number, and codes 0 to 9 map to fixed
                    ' texts. For example, "3" shows "Sequence Changed". Any other value leaves
                    ' column 2 as an empty string.
                    reas = Val(rsFMEARev.Fields("Reason").Value)
                    If reas = 0 Then
                        st = "New FMEA"
                    ElseIf reas = 1 Then
                        st = "Operation Added"
                    ElseIf reas = 2 Then
                        st = "Operation Deleted"
                    ElseIf reas = 3 Then
                        st = "Sequence Changed"
                    ElseIf reas = 4 Then
                        st = "Failure Mode(s) Added/Deleted"
                    ElseIf reas = 5 Then
                        st = "Cause(s) Added/Deleted"
                    ElseIf reas = 6 Then
                        st = "Rating(s) Revised"
                    ElseIf reas = 7 Then
                        st = "Optimization Completed"
                    ElseIf reas = 8 Then
                        st = "FMEA Version changed"
                    ElseIf reas = 9 Then
                        st = "Other"
                    End If

                    gridRev.Rows(i).Cells(2).Value = st
                End If


                If IsDBNull(rsFMEARev.Fields("scope").Value) = False Then
                    gridRev.Rows(i).Cells(3).Value =
                        rsFMEARev.Fields("scope").Value
                End If
                If IsDBNull(rsFMEARev.Fields("CFT").Value) = False Then
                    gridRev.Rows(i).Cells(4).Value =
                        rsFMEARev.Fields("CFT").Value
                End If
                If IsDBNull(rsFMEARev.Fields("ProcRespo").Value) = False Then
                    gridRev.Rows(i).Cells(5).Value =
                        rsFMEARev.Fields("ProcRespo").Value
                End If
                ' Start and effective dates use the same DateForm pattern as the date pickers.
                If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then
                    PY = rsFMEARev.Fields("StartDate").Value
                    gridRev.Rows(i).Cells(6).Value =
                        PY.ToString(DateForm)
                End If

                If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False Then
                    gridRev.Rows(i).Cells(7).Value =
                        rsFMEARev.Fields("RevNo").Value
                End If

                If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then
                    PM = rsFMEARev.Fields("EffDate").Value
                    gridRev.Rows(i).Cells(8).Value =
                        PM.ToString(DateForm)
                End If

                If IsDBNull(rsFMEARev.Fields("Details").Value) = False Then
                    gridRev.Rows(i).Cells(9).Value =
                        rsFMEARev.Fields("Details").Value
                End If
                i = i + 1

                rsFMEARev.MoveNext()
            End While

            If rsFMEARev.State = ConnectionState.Open Then
                rsFMEARev.Close() : If CN3.State = ConnectionState.Open Then CN3.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blanks every cell but keeps the row and column counts, so the grid keeps its placeholder
    ''' rows.
    ''' </summary>
    Sub CleargridRev()
        If gridRev.Rows.Count > 0 Then
            Dim i As Integer
            Dim j As Integer
            For i = 0 To gridRev.RowCount - 1
                For j = 0 To gridRev.ColumnCount - 1
                    gridRev.Rows(i).Cells(j).Value = Nothing
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. The ID is always taken from column 0, whichever
    ''' column was clicked.
    ''' </summary>
    Private Sub gridRev_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRev.CellClick
        If e.RowIndex >= 0 Then
            Dim clickedCell As DataGridViewCell = _
                gridRev.Rows(e.RowIndex).Cells(0)

            'this Finds Actual Record Number
            If Not clickedCell.Value Is Nothing Then
                ' Val turns the cell's text into the record number that ShowSelectedRevRecord
                ' loads.
                SelectedRevRecord = Val(clickedCell.Value.ToString)
                isNewRev = False
                ' isNewRev is set to False before ShowCMDButtons, so the label shows Edit Mode and
                ' duplicate and delete become available.
                ShowCMDButtons()
                lblMessage3.Text = "Selecetd a record for editing."
                ShowSelectedRevRecord()
            Else
                lblMessage3.Text = "You clicked on empty cell (No record to edit)."
                ' An empty row means no record to edit, so the form switches to creating a new
                ' revision through the New button's click handler.
                cmdRevNew.PerformClick()
            End If
        End If
    End Sub

End Class
