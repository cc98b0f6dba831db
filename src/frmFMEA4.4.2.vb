' Maintains the revision history rows stored in fmeaRev5 for the selected part, and also lays out
' and resets the controls of the first tab page. The revision handlers load one row into the
' Panel12 controls, start a new row, save, copy the last row, or delete a row. They share the
' form-level recordset rsFMEARev and connection CN3: each handler closes both if open, calls
' ConnectCN3, opens a part-filtered query, and closes both again before refreshing the grid
' through FillgridRev. SelectedPartRecord and SelectedRevRecord pick the rows. isNewRev switches
' Save between AddNew and editing the found row, and ShowCMDButtons is called after each change of
' that flag.
Imports ADODB
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the revision panel from the row whose AutoRecordNo equals SelectedRevRecord. It
    ''' returns without touching the controls when either selection is zero, the part has no
    ''' revisions, or the id is not among that part's rows.
    ''' </summary>
    Public Sub ShowSelectedRevRecord()
        If SelectedPartRecord = 0 Or SelectedRevRecord = 0 Then Exit Sub
        ' An ADO Recordset cannot be opened again while it is still open, so the shared recordset
        ' and its connection are closed first; the same step opens each handler below.
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()

        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        ' 1 and 3 are the ADO adOpenKeyset cursor and adLockOptimistic lock, which give a
        ' scrollable, updatable recordset with a usable RecordCount.
        rsFMEARev.Open(QueryString, CN3, 1, 3)
        If rsFMEARev.RecordCount = 0 Then
            rsFMEARev.Close()
            CN3.Close()
            Exit Sub
        End If
        rsFMEARev.MoveFirst()
        ' Find searches forward from the current row, so MoveFirst makes it cover the whole set;
        ' when no row matches, the cursor ends at EOF, which the next check catches.
        rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)

        If rsFMEARev.EOF Then
            rsFMEARev.Close()
            CN3.Close()
            Exit Sub
        End If

        If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
        ' Reason is stored as the combo's item index, so the order of cmbReasons items must stay
        ' in step with the stored numbers.
        If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then cmbReasons.SelectedIndex = rsFMEARev.Fields("Reason").Value
        If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then txtScope.Text = rsFMEARev.Fields("Scope").Value
        If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then txtCFT.Text = rsFMEARev.Fields("CFT").Value
        If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then txtProcessResp.Text = rsFMEARev.Fields("ProcRespo").Value
        'added 4 aug 2010

        If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then dtStartDate.Value = rsFMEARev.Fields("StartDate").Value

        If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then txtRevNo.Text = rsFMEARev.Fields("RevNo").Value
        If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then dtEffDate.Value = rsFMEARev.Fields("EffDate").Value '1 aug 2010


        If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then txtDetails.Text = rsFMEARev.Fields("Details").Value

        If rsFMEARev.State = 1 Then rsFMEARev.Close()
        If CN3.State = 1 Then CN3.Close()

    End Sub
    ''' <summary>
    ''' Puts the panel into new-revision mode for the selected part and pre-fills DocNo from an
    ''' existing revision, so the new row carries the part's document number unless the user edits
    ''' it.
    ''' </summary>
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevNew.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part.")
            Exit Sub
        End If

        ClearPanel12()

        isNewRev = True
        ShowCMDButtons()
        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
        ConnectCN3()

        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
        rsFMEARev.Open(QueryString, CN3, 1, 3)
        ' The query has no ORDER BY, so the row that MoveLast reaches is whichever one the
        ' provider returns last.
        If rsFMEARev.RecordCount <> 0 Then
            rsFMEARev.MoveLast()
            If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
        End If

        If rsFMEARev.State = 1 Then
            rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the panel back to fmeaRev5, appending a row when isNewRev is set or otherwise
    ''' updating the row found by SelectedRevRecord. Any exception is reported in a message box.
    ''' </summary>
    Private Sub cmdRevSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevSave.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part.")
                Exit Sub
            End If
            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
            rsFMEARev.Open(QueryString, CN3, 1, 3)
            If Not isNewRev Then
                If rsFMEARev.RecordCount > 0 Then
                    rsFMEARev.MoveFirst()
                    rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord)
                End If
                ' An empty recordset is also at EOF, so an edit for a part with no revisions stops
                ' here with "No record".
                If rsFMEARev.EOF Then
                    MsgBox("No record")
                    rsFMEARev.Close()
                    CN3.Close()
                    Exit Sub
                End If
            Else
                If isNewRev Then rsFMEARev.AddNew()
            End If

            ' Each field is assigned only when its control has a value, so a blank text box leaves
            ' the stored value unchanged on an edit and leaves the column unset on a new row.
            If mPartID <> "" Then rsFMEARev.Fields("PartIDRecord").Value = SelectedPartRecord
            If txtDocNo.Text <> "" Then rsFMEARev.Fields("DocNo").Value = txtDocNo.Text
            ' SelectedIndex is -1 when nothing is chosen, and in that case Reason is not written.
            If cmbReasons.SelectedIndex <> -1 Then rsFMEARev.Fields("Reason").Value = cmbReasons.SelectedIndex
            If txtScope.Text <> "" Then rsFMEARev.Fields("Scope").Value = Trim(txtScope.Text)
            If txtCFT.Text <> "" Then rsFMEARev.Fields("CFT").Value = txtCFT.Text
            If txtProcessResp.Text <> "" Then rsFMEARev.Fields("ProcRespo").Value = Trim(txtProcessResp.Text)

            'added 4 aug 2010

            If dtStartDate.Value <> Nothing Then rsFMEARev.Fields("StartDate").Value = dtStartDate.Value.Date

            If txtRevNo.Text <> "" Then rsFMEARev.Fields("RevNo").Value = Trim(txtRevNo.Text)
            ' .Date stores midnight of the picked day, dropping the time of day held by the
            ' picker.
            If dtEffDate.Value <> Nothing Then rsFMEARev.Fields("EffDate").Value = dtEffDate.Value.Date

            If txtDetails.Text <> "" Then rsFMEARev.Fields("Details").Value = Trim(txtDetails.Text)


            ' UpdateBatch sends the pending AddNew or field edits to the database.
            rsFMEARev.UpdateBatch()
            If isNewRev Then
                lblMessage3.Text = "A new revison record  saved successfully for Part ID" & Trim(txtPartID.Text)

                ' The last row of this recordset is taken as the row just added, and its
                ' AutoRecordNo becomes the selection so the next Save edits it rather than adding
                ' another.
                rsFMEARev.MoveLast()
                SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value

            Else
                lblMessage3.Text = "A  rwevision record  edited and saved successfully for Part ID" & Trim(txtPartID.Text)
            End If

            isNewRev = False

            ShowCMDButtons()

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If

            FillgridRev()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Copies every non-null column of the part's last revision row into a new fmeaRev5 row, then
    ''' selects the copy and refreshes the grid.
    ''' </summary>
    Private Sub cmdRevDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDuplicate.Click

        ' Declared outside the Try so the Catch block can cancel and close it.
        Dim rsFMEARev1 As ADODB.Recordset = New ADODB.Recordset
        Try
            Dim str As String

            str = ""

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord = " & SelectedPartRecord

            rsFMEARev.Open(QueryString, CN3, 1, 3)
            ' No revisions for the part means there is nothing to copy.
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                CN3.Close()
                Exit Sub
            End If
            rsFMEARev.MoveLast()

            ' WHERE 1=0 returns no rows but still supplies the table's columns, giving an
            ' updatable recordset on the same connection to receive the copy.
            str = "SELECT * FROM fmeaRev5 WHERE 1=0"

            rsFMEARev1.Open(str, CN3, 1, 3)
            rsFMEARev1.AddNew()


            With rsFMEARev1
                If Not IsDBNull(rsFMEARev.Fields("PartIDRecord").Value) Then .Fields("PartIDRecord").Value = rsFMEARev.Fields("PartIDRecord").Value
                If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then .Fields("DocNo").Value = rsFMEARev.Fields("DocNo").Value
                If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then .Fields("Reason").Value = rsFMEARev.Fields("Reason").Value
                If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then .Fields("Scope").Value = rsFMEARev.Fields("Scope").Value

                If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then .Fields("CFT").Value = rsFMEARev.Fields("CFT").Value
                If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then .Fields("ProcRespo").Value = rsFMEARev.Fields("ProcRespo").Value

                'added 4 aug 2010
                If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then .Fields("StartDate").Value = rsFMEARev.Fields("StartDate").Value

                If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then .Fields("RevNo").Value = rsFMEARev.Fields("RevNo").Value '1 aug 2010
                If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then .Fields("EffDate").Value = rsFMEARev.Fields("EffDate").Value

                If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then .Fields("Details").Value = rsFMEARev.Fields("Details").Value
                ' ConfiLevel and the Format columns have no control in the revision panel, yet
                ' they are copied so the duplicate keeps them.
                If Not IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) Then .Fields("ConfiLevel").Value = rsFMEARev.Fields("ConfiLevel").Value
                If Not IsDBNull(rsFMEARev.Fields("FormatNo").Value) Then .Fields("FormatNo").Value = rsFMEARev.Fields("FormatNo").Value
                If Not IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) Then .Fields("FormatRevNo").Value = rsFMEARev.Fields("FormatRevNo").Value
                If Not IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) Then .Fields("FormatEffDate").Value = rsFMEARev.Fields("FormatEffDate").Value

                .UpdateBatch()

            End With
            rsFMEARev1.Close()


            If rsFMEARev.State = 1 Then rsFMEARev.Close()

            ' Reopens the same query ordered by AutoRecordNo and takes its last row as the copy, so
            ' that it becomes the selected revision.
            rsFMEARev.Open(QueryString & " order by AutoRecordNo", CN3, 1, 3)
            rsFMEARev.MoveLast()
            SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value

            isNewRev = False
            ShowCMDButtons()
            lblMessage3.Text = "A  revision record  edited and duplicated and saved successfully for Part ID" & Trim(txtPartID.Text)


            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            FillgridRev()

        Catch ex As Exception
            ' If the failure came during the copy, a pending AddNew is cancelled before closing so
            ' that no half-filled row is left on the recordset.
            If rsFMEARev1.State = 1 Then
                If Not rsFMEARev1.EOF AndAlso rsFMEARev1.EditMode <> 0 Then rsFMEARev1.CancelUpdate()
                rsFMEARev1.Close()
            End If
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            If CN3.State = 1 Then CN3.Close()
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected revision row after a Yes/No confirmation, then clears the panel,
    ''' rebuilds the grid and starts a new revision.
    ''' </summary>
    Private Sub cmdRevDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDelete.Click
        Try

            ' isNewRev is checked here because a revision not yet saved has no row to delete.
            If SelectedPartRecord = 0 Or isNewRev Or SelectedRevRecord = 0 Then
                MsgBox(" Pl select part, OPNO and element to delete.")
                Exit Sub
            End If
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then
                Exit Sub
            End If

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()

            ' This query selects by AutoRecordNo alone, so it holds at most the one row being
            ' deleted.
            QueryString = "SELECT * FROM fmeaRev5 WHERE AutoRecordNo=" & SelectedRevRecord
            rsFMEARev.Open(QueryString, CN3, 1, 3)
            If rsFMEARev.EOF Then Exit Sub  'no record
            rsFMEARev.MoveFirst()


            ' Under the optimistic lock opened above, Delete removes the current row at once,
            ' without a separate UpdateBatch.
            rsFMEARev.Delete()

            lblMessage3.Text = "Rrecord deleted sucessfully. Total record(s) after deletion= " & rsFMEARev.RecordCount

            isNewRev = True
            ShowCMDButtons()

            If rsFMEARev.State = 1 Then
                rsFMEARev.Close()
                If CN3.State = 1 Then CN3.Close()

            End If
            ClearPanel12()
            CleargridRev()
            FillgridRev()


            ' Clicking New programmatically leaves the form ready for a fresh revision of the same
            ' part, with DocNo pre-filled when rows remain.
            cmdRevNew.PerformClick()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Blanks the text boxes of the revision panel and resets the effective date to today; the
    ''' combo and the start date keep their values.
    ''' </summary>
    Public Sub ClearPanel12()
        Dim ctl As System.Windows.Forms.Control
        Dim txtbox As System.Windows.Forms.TextBox

        ' Only direct children of Panel12 are visited, so text boxes nested in another container
        ' inside it are not cleared.
        For Each ctl In Panel12.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                txtbox = CType(ctl, TextBox)
                txtbox.Text = String.Empty
            End If
        Next

        dtEffDate.CustomFormat = DateForm
        dtEffDate.Value = Date.Today


    End Sub
    ''' <summary>
    ''' Positions the first tab page's lists, side panel and buttons as fractions of the panel
    ''' sizes. For example, with Panel11 and the tab page both 1000 wide, lstOP2 is 140 wide at left
    ''' 10, lstFM1 is 200 wide at left 155, and Panel31 starts at 360 with width 1000 - 340 - 20 =
    ''' 640.
    ''' </summary>
    Public Sub Layout_TabPage1()
        lstOP2.Top = 2
        lstOP2.Height = Panel11.Height * 0.5
        lstOP2.Width = Panel11.Width * 0.14

        lstOP2.Left = 10

        lstFM1.Top = lstOP2.Top
        lstFM1.Height = lstOP2.Height
        lstFM1.Left = lstOP2.Left + lstOP2.Width + 5
        lstFM1.Width = TC1.TabPages(1).Width * 0.2

        Panel31.Top = lstOP2.Top
        Panel31.Height = Panel11.Height
        Panel31.Left = lstFM1.Left + lstFM1.Width + 5
        ' Panel31's width must be set before the labels below, whose widths are derived from it.
        Panel31.Width = TC1.TabPages(1).Width - (lstOP2.Width + lstFM1.Width) - 20 'panel 11 and 12 width shall be already adjusted


        lblMessage2.Top = lstOP2.Top + lstOP2.Height + 5
        lblMessage2.Left = lstOP2.Left
        lblMessage2.Width = lstOP2.Width + lstFM1.Width + 5


        'Panel31 layout values
        lblPanel31_2.Top = cmbSCMark.Top + cmbSCMark.Height + 10
        lblPanel31_2.Left = 0
        lblPanel31_2.Width = Panel31.Width

        lblSevRating1.Top = cmbSeverityV4.Top + cmbSeverityV4.Height + 10
        ' Each severity label is 15% of Panel31's height and stacked 2 pixels under the previous
        ' one, so they grow with the panel.
        lblSevRating1.Height = Panel31.Height * 0.15
        lblSevRating1.Left = 2
        lblSevRating1.Width = Panel31.Width - 4

        lblSevRating2.Top = lblSevRating1.Top + lblSevRating1.Height + 2
        lblSevRating2.Height = lblSevRating1.Height
        lblSevRating2.Left = 2
        lblSevRating2.Width = lblSevRating1.Width

        lblNEFM.Top = lblSevRating2.Top + lblSevRating2.Height + 5
        lblNEFM.Left = 5

        ' The four buttons sit in one row, each placed 2 pixels to the right of the previous one,
        ' so they must be positioned in this order.
        cmdNewFM.Top = lblNEFM.Top + lblNEFM.Height + 5
        cmdNewFM.Left = 2

        cmdSaveFM.Top = cmdNewFM.Top
        cmdSaveFM.Left = cmdNewFM.Left + cmdNewFM.Width + 2

        cmdDuplicateFM.Top = cmdSaveFM.Top
        cmdDuplicateFM.Left = cmdSaveFM.Left + cmdSaveFM.Width + 2

        cmdDeleteFM.Top = cmdNewFM.Top
        cmdDeleteFM.Left = cmdDuplicateFM.Left + cmdDuplicateFM.Width + 2


    End Sub

    ''' <summary>
    ''' Resets the first tab page's failure-mode controls to their starting state and marks the next
    ''' failure-mode save as a new entry through isnewFMode.
    ''' </summary>
    Public Sub Defaults_Tabpage1()

        ' DropDownList stops free typing, and index 0 is set only when items exist, because
        ' setting it on an empty list would raise an error.
        cmbSeverityV4.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSeverityV4.Items.Count > 0 Then cmbSeverityV4.SelectedIndex = 0

        isnewFMode = True

        lblMessage2.Text = ""
        lblSCMark.Text = ""


    End Sub


End Class
