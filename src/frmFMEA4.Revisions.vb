Imports ADODB
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every revision of the selected part, ordered by EffDate, and finds the row whose
    ''' AutoRecordNo equals SelectedRevRecord. It then copies the non-null columns into the Panel12
    ''' controls. A null column leaves its control's earlier content in place, so a blank form needs
    ''' ClearPanel12 first.
    ''' </summary>
    Public Sub ShowSelectedRevRecord()

        ' Or evaluates both sides; either key being zero means there is nothing to look up.
        If SelectedPartRecord = 0 Or SelectedRevRecord = 0 Then Exit Sub

        ' State 1 is adStateOpen. A recordset left open by an earlier early exit is closed here,
        ' together with CN3, before reconnecting.
        If (rsFMEARev.State = 1) Then
            rsFMEARev.Close()
            If (CN3.State = 1) Then CN3.Close()
        End If
        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
        ' A keyset cursor gives a real RecordCount and allows the Find and Move calls below.
        rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsFMEARev.RecordCount = 0 Then
            rsFMEARev.Close()
            CN3.Close()
            Exit Sub
        End If
        ' Find searches forward from the current row, so the cursor goes to the first row first to
        ' search the whole set. When nothing matches, EOF is True and the controls are left
        ' untouched.
        rsFMEARev.MoveFirst()
        rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord, , SearchDirectionEnum.adSearchForward)
        If rsFMEARev.EOF Then
            rsFMEARev.Close()
            CN3.Close()
            Exit Sub
        End If
        If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value
        'DocNo, Reason, Scope, CFT, ProcRespo, StartDate, RevNo , EffDate, Details
        If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then cmbReasons.SelectedIndex = rsFMEARev.Fields("Reason").Value
        If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then txtScope.Text = rsFMEARev.Fields("Scope").Value
        If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then txtCFT.Text = rsFMEARev.Fields("CFT").Value
        If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then txtProcessResp.Text = rsFMEARev.Fields("ProcRespo").Value
        If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then dtStartDate.Value = rsFMEARev.Fields("StartDate").Value
        If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then txtRevNo.Text = rsFMEARev.Fields("RevNo").Value
        If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then dtEffDate.Value = rsFMEARev.Fields("EffDate").Value
        If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then txtDetails.Text = rsFMEARev.Fields("Details").Value

        ' The data now lives only in the controls; save reopens the table to write it back.
        If (rsFMEARev.State = 1) Then rsFMEARev.Close()
        If (CN3.State = 1) Then CN3.Close()

    End Sub

    ''' <summary>
    ''' Switches the form to add mode on a cleared panel. It then reads the part's existing
    ''' revisions only to carry DocNo over from the last row returned. With no ORDER BY, that row is
    ''' the last one in whatever order the query yields.
    ''' </summary>
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevNew.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part.")
            Exit Sub
        End If

        ClearPanel12()
        isNewRev = True

        ShowCMDButtons()

        If (rsFMEARev.State = 1) Then
            rsFMEARev.Close()
            If (CN3.State = 1) Then CN3.Close()
        End If
        ConnectCN3()
        QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
        rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' No earlier revision means there is no DocNo to carry over, so it stays blank.
        If rsFMEARev.RecordCount = 0 Then
        Else
            rsFMEARev.MoveLast()
            If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then txtDocNo.Text = rsFMEARev.Fields("DocNo").Value  'only copy Format docno
        End If
        If (rsFMEARev.State = 1) Then
            rsFMEARev.Close()
            If (CN3.State = 1) Then CN3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens all of the part's revisions. In edit mode it positions on SelectedRevRecord; in add
    ''' mode it appends a row. It writes only the controls that hold a value, so in edit mode an
    ''' emptied text box keeps the column's old value. After saving it refreshes the buttons and the
    ''' grid.
    ''' </summary>
    Private Sub cmdRevSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevSave.Click
        Try
            'save current revison record 
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part.")
                Exit Sub
            End If
            'revison record selected >>>  save it
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            ConnectCN3()
            'DocNo, Reason, Scope, CFT, ProcRespo, StartDate, RevNo , EffDate, Details            
            'open query 
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If Not isNewRev Then
                If rsFMEARev.RecordCount > 0 Then
                    rsFMEARev.MoveFirst()
                    rsFMEARev.Find("AutoRecordNo=" & SelectedRevRecord, , SearchDirectionEnum.adSearchForward)
                End If
                ' When the part has no revisions or the key is not found, the message is shown
                ' and the handler closes the recordset and CN3 and exits.
                If rsFMEARev.EOF Then
                    MsgBox("No record")
                    rsFMEARev.Close()
                    CN3.Close()
                    Exit Sub
                End If
            ElseIf isNewRev Then
                rsFMEARev.AddNew()  ' add to new record 
            End If
            ' The PartIDRecord value comes from SelectedPartRecord, but it is written only when
            ' mPartID is non-empty.
            If mPartID <> "" Then rsFMEARev.Fields("PartIDRecord").Value = SelectedPartRecord    'field set
            If txtDocNo.Text <> "" Then rsFMEARev.Fields("DocNo").Value = txtDocNo.Text      'field set
            ' SelectedIndex -1 means no reason is chosen, and the column is then left as it was.
            If cmbReasons.SelectedIndex <> -1 Then rsFMEARev.Fields("Reason").Value = cmbReasons.SelectedIndex     'field set
            If txtScope.Text <> "" Then rsFMEARev.Fields("Scope").Value = Trim(txtScope.Text)  'field set
            If txtCFT.Text <> "" Then rsFMEARev.Fields("CFT").Value = txtCFT.Text              'field set
            If txtProcessResp.Text <> "" Then rsFMEARev.Fields("ProcRespo").Value = Trim(txtProcessResp.Text)       'field set
            ' .Date drops the time of day, so only the calendar date is stored.
            If Not dtStartDate.Value.Equals(DateTime.MinValue) Then rsFMEARev.Fields("StartDate").Value = dtStartDate.Value.Date  'field set
            If txtRevNo.Text <> "" Then rsFMEARev.Fields("RevNo").Value = Trim(txtRevNo.Text)          'field set
            If Not dtEffDate.Value.Equals(DateTime.MinValue) Then rsFMEARev.Fields("EffDate").Value = dtEffDate.Value.Date  'field set
            If txtDetails.Text <> "" Then rsFMEARev.Fields("Details").Value = Trim(txtDetails.Text)     'field set
            ' adAffectAll sends every pending change in the recordset, here the single edited or
            ' added row.
            rsFMEARev.UpdateBatch(AffectEnum.adAffectAll)
            If isNewRev Then  'get from record
                lblMessage3.Text = "A new revison record  saved successfully for Part ID" & Trim(txtPartID.Text)
                ' The last row is taken as the row just added. Its AutoRecordNo becomes the
                ' selection, so a second save edits this row instead of adding another.
                rsFMEARev.MoveLast()
                SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value
            Else
                lblMessage3.Text = "A  rwevision record  edited and saved successfully for Part ID" & Trim(txtPartID.Text)
            End If
            isNewRev = False
            'refresh
            ShowCMDButtons()
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            ' The grid is refilled only after the recordset and connection are closed.
            FillgridRev()
        Catch ex As Exception
            If (rsFMEARev.State = 1) Then
                If rsFMEARev.EditMode <> EditModeEnum.adEditNone Then rsFMEARev.CancelUpdate()
                rsFMEARev.Close()
            End If
            If (CN3.State = 1) Then CN3.Close()
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the part's revisions and takes the last row returned. It copies the listed columns
    ''' into a new row through a second recordset and saves it. It then reloads the same query in
    ''' AutoRecordNo order and selects the last row's AutoRecordNo. Columns not listed, such as
    ''' AutoRecordNo, are not copied.
    ''' </summary>
    Private Sub cmdRevDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDuplicate.Click
        ' duplicate revison   to revison     add 
        Dim rsFMEADup As Recordset
        rsFMEADup = New Recordset
        Try
            Dim QueryString2 As String = ""

            'goto last revice record
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord = " & SelectedPartRecord
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' EOF right after opening means the part has no revisions, so there is nothing to
            ' copy.
            If rsFMEARev.EOF Then
                rsFMEARev.Close()
                CN3.Close()
                Exit Sub
            End If
            rsFMEARev.MoveLast()
            ' all the FMEA fields will duplicate until Description
            ' Description 
            QueryString2 = "SELECT * FROM fmeaRev5 WHERE 1=0"
            ' WHERE 1=0 returns no rows but still carries the table's columns, so AddNew can build
            ' a row without fetching any data.
            rsFMEADup.Open(QueryString2, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsFMEADup.AddNew()  ' add to new record 
            With rsFMEADup
                ' Null source columns are skipped, so the new row keeps whatever the table
                ' supplies for them.
                If Not IsDBNull(rsFMEARev.Fields("PartIDRecord").Value) Then .Fields("PartIDRecord").Value = rsFMEARev.Fields("PartIDRecord").Value   'field set
                If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) Then .Fields("DocNo").Value = rsFMEARev.Fields("DocNo").Value         'field set
                If Not IsDBNull(rsFMEARev.Fields("Reason").Value) Then .Fields("Reason").Value = rsFMEARev.Fields("Reason").Value      'field set
                If Not IsDBNull(rsFMEARev.Fields("Scope").Value) Then .Fields("Scope").Value = rsFMEARev.Fields("Scope").Value        'field set
                If Not IsDBNull(rsFMEARev.Fields("CFT").Value) Then .Fields("CFT").Value = rsFMEARev.Fields("CFT").Value              'field set
                If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) Then .Fields("ProcRespo").Value = rsFMEARev.Fields("ProcRespo").Value 'field set
                If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then .Fields("StartDate").Value = rsFMEARev.Fields("StartDate").Value   'field set
                If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) Then .Fields("RevNo").Value = rsFMEARev.Fields("RevNo").Value        'field set
                If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then .Fields("EffDate").Value = rsFMEARev.Fields("EffDate").Value 'field set
                If Not IsDBNull(rsFMEARev.Fields("Details").Value) Then .Fields("Details").Value = rsFMEARev.Fields("Details").Value 'field set
                ' not to dup basic anmd approval information    ,   
                If Not IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) Then .Fields("ConfiLevel").Value = rsFMEARev.Fields("ConfiLevel").Value      'field set
                If Not IsDBNull(rsFMEARev.Fields("FormatNo").Value) Then .Fields("FormatNo").Value = rsFMEARev.Fields("FormatNo").Value        'field set
                If Not IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) Then .Fields("FormatRevNo").Value = rsFMEARev.Fields("FormatRevNo").Value   'field set
                If Not IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) Then .Fields("FormatEffDate").Value = rsFMEARev.Fields("FormatEffDate").Value 'field set
                .UpdateBatch(AffectEnum.adAffectAll)
            End With   'with rsfmeadup
            ' Both recordsets use CN3, so only the copy recordset is closed here and the
            ' connection stays open for the reload.
            rsFMEADup.Close()
            ' open and select the revision just added 
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            rsFMEARev.Open(QueryString & " ORDER BY AutoRecordNo", CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsFMEARev.MoveLast()
            ' The reloaded set is in AutoRecordNo order, so its last row is the copy, and it
            ' becomes the selected revision in edit mode.
            SelectedRevRecord = rsFMEARev.Fields("AutoRecordNo").Value
            isNewRev = False
            ShowCMDButtons()
            lblMessage3.Text = "A  revision record  edited and duplicated and saved successfully for Part ID" & Trim(txtPartID.Text)
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            FillgridRev()
        Catch ex As Exception
            If rsFMEADup.State = 1 Then
                If Not rsFMEADup.EOF AndAlso rsFMEADup.EditMode <> EditModeEnum.adEditNone Then rsFMEADup.CancelUpdate()
                rsFMEADup.Close()
            End If
            If (rsFMEARev.State = 1) Then rsFMEARev.Close()
            If (CN3.State = 1) Then CN3.Close()
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected, already saved revision after the user confirms. It opens only that row
    ''' by its key. Afterwards it clears the form and runs the New handler, which leaves the form in
    ''' add mode with DocNo prefilled.
    ''' </summary>
    Private Sub cmdRevDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevDelete.Click
        Try
            If SelectedPartRecord = 0 Or isNewRev Or SelectedRevRecord = 0 Then
                MsgBox(" Pl select part, OPNO and element to delete.")
                Exit Sub
            End If
            ' Answering No cancels with nothing opened yet. Only Yes goes on.
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then Exit Sub
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            ConnectCN3()
            QueryString = "SELECT * FROM fmeaRev5 WHERE AutoRecordNo=" & SelectedRevRecord
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsFMEARev.EOF Then Exit Sub
            rsFMEARev.MoveFirst()
            ' On an optimistic-lock recordset, Delete takes effect at once; no UpdateBatch
            ' follows.
            rsFMEARev.Delete(AffectEnum.adAffectCurrent)
            lblMessage3.Text = "Rrecord deleted sucessfully. Total record(s) after deletion= " & CountPartRevisions("fmeaRev5", SelectedPartRecord)
            ' SelectedRevRecord still holds the deleted key. Add mode makes a following save
            ' append a row and makes delete refuse, so that key is not used again.
            isNewRev = True
            ShowCMDButtons()
            If (rsFMEARev.State = 1) Then
                rsFMEARev.Close()
                If (CN3.State = 1) Then CN3.Close()
            End If
            ClearPanel12()
            CleargridRev()
            FillgridRev()
            ' PerformClick runs cmdRevNew_Click. That clears the panel again and copies DocNo from
            ' the part's remaining last revision, if there is one.
            cmdRevNew.PerformClick()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the TextBoxes that are direct children of Panel12, because Controls does not
    ''' include nested controls. It leaves cmbReasons and dtStartDate as they are, and resets the
    ''' effective date to today in the DateForm format.
    ''' </summary>
    Public Sub ClearPanel12()
        For Each Ctrl As Control In Panel12.Controls
            If TypeOf Ctrl Is TextBox Then
                Dim t1 As TextBox = Ctrl
                t1.Text = String.Empty
            End If
        Next Ctrl
        dtEffDate.CustomFormat = DateForm
        dtEffDate.Value = Date.Today

    End Sub

    ''' <summary>
    ''' Sizes the failure-mode tab from Panel11 and TabPages(1), the second tab. Example: Panel11 is
    ''' 1000x400 and the tab is 1200 wide. lstOP2 is then 140x200 at left 10, and lstFM1 is 240 wide
    ''' at left 155. Panel31 starts at 400 and is 1200-380-20=800 wide. Fractional products are
    ''' rounded when assigned to the integer properties.
    ''' </summary>
    Public Sub Layout_TabPage1()
        'list box location and size 
        lstOP2.Top = 2
        lstOP2.Height = Panel11.Height * 0.5
        lstOP2.Width = Panel11.Width * 0.14
        lstOP2.Left = 10

        lstFM1.Top = lstOP2.Top
        lstFM1.Height = lstOP2.Height
        lstFM1.Left = lstOP2.Left + lstOP2.Width + 5
        lstFM1.Width = TC1.TabPages(1).Width * 0.2

        'panel31 
        Panel31.Top = lstOP2.Top
        Panel31.Height = Panel11.Height
        Panel31.Left = lstFM1.Left + lstFM1.Width + 5
        ' The extra 20 covers the 10 px left margin and the two 5 px gaps, so Panel31 ends at the
        ' tab's right edge.
        Panel31.Width = TC1.TabPages(1).Width - (lstOP2.Width + lstFM1.Width) - 20

        lblMessage2.Top = lstOP2.Top + lstOP2.Height + 5
        lblMessage2.Left = lstOP2.Left
        lblMessage2.Width = lstOP2.Width + lstFM1.Width + 5

        ' Panel31 items  
        lblPanel31_2.Top = cmbSCMark.Top + cmbSCMark.Height + 10
        lblPanel31_2.Left = 0
        lblPanel31_2.Width = Panel31.Width

        lblSevRating1.Top = cmbSeverityV4.Top + cmbSeverityV4.Height + 10
        ' Each severity label takes 15% of Panel31's height. The second is stacked 2 px below the
        ' first and has the same size.
        lblSevRating1.Height = Panel31.Height * 0.15
        lblSevRating1.Left = 2
        lblSevRating1.Width = Panel31.Width - 4

        lblSevRating2.Top = lblSevRating1.Top + lblSevRating1.Height + 2
        lblSevRating2.Height = lblSevRating1.Height
        lblSevRating2.Left = 2
        lblSevRating2.Width = lblSevRating1.Width

        lblNEFM.Top = lblSevRating2.Top + lblSevRating2.Height + 5
        lblNEFM.Left = 5

        ' The four buttons sit in one row with 2 px gaps: New, Save, Duplicate, Delete.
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
    ''' DropDownList stops free text in the severity combo. The first item is selected only when
    ''' items exist, because SelectedIndex 0 on an empty list throws.
    ''' </summary>
    Public Sub Defaults_Tabpage1()
        'TabPage1
        cmbSeverityV4.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSeverityV4.Items.Count > 0 Then cmbSeverityV4.SelectedIndex = 0
        isnewFMode = True
        lblMessage2.Text = ""
        lblSCMark.Text = ""
    End Sub

End Class
