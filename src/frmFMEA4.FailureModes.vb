' Loads, creates, saves and deletes the failure-mode entries of the form, and describes the chosen
' severity. Each database method opens rsFModes1 over CN5 after ConnectCN5, works on the rows,
' then closes both. Delete also uses rsFMCauses over CN6 to count and remove the linked cause
' rows. SelectedFMRecord1 holds the AutoRecordNo of the current mode, and isnewFMode tells save
' whether to add or edit, so cmdNewFM_Click sets them before a save and the save sets them back
' afterwards. The symbol mark is stored as type 1 or 2 plus a value, which show and save translate
' to and from the combo items' SymbolType 0 or 1.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Panel31 controls from the FModes row whose AutoRecordNo is SelectedFMRecord1. It
    ''' does nothing when no part or mode is selected, and any error is only reported in a message
    ''' box.
    ''' </summary>
    Public Sub ShowSelectedFMREcord1()
        Try
            If SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Then Exit Sub

            ' Reset the combo boxes in the Panel before loading values
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is System.Windows.Forms.ComboBox Then
                    Dim cmb As ComboBox = DirectCast(ctrl, ComboBox)
                    cmb.SelectedIndex = 0
                End If
            Next
            ' Both are closed first so the recordset can be reopened with this query, because an
            ' ADO recordset cannot be opened while it is already open; State 1 is the open state.
            If CN5.State = 1 Then CN5.Close()
            If rsFModes1.State = 1 Then rsFModes1.Close()
            ConnectCN5()

            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            rsFModes1.Open(QueryString, CN5, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' With no matching row the method stops before the textboxes are cleared, so they keep
            ' whatever they showed before.
            If rsFModes1.RecordCount = 0 Then Exit Sub
            rsFModes1.MoveFirst()

            ' Textboxes are cleared only once a row is found, so a field that is null or empty in
            ' the table shows blank instead of the previous record's text.
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    Dim txt As System.Windows.Forms.TextBox = DirectCast(ctrl, System.Windows.Forms.TextBox)
                    txt.Text = String.Empty
                End If
            Next

            If cmbSeverityV4.Items.Count > 0 Then
                cmbSeverityV4.SelectedIndex = 0
            End If

            If Not IsDBNull(rsFModes1.Fields("FM").Value) AndAlso rsFModes1.Fields("FM").Value <> "" Then
                txtFM.Text = rsFModes1.Fields("FM").Value
            End If
            If Not IsDBNull(rsFModes1.Fields("FEPlant").Value) AndAlso rsFModes1.Fields("FEPlant").Value <> "" Then
                txtFE_Plant.Text = rsFModes1.Fields("FEPlant").Value
            End If
            If Not IsDBNull(rsFModes1.Fields("FECustomer").Value) AndAlso rsFModes1.Fields("FECustomer").Value <> "" Then
                txtFE_Customer.Text = rsFModes1.Fields("FECustomer").Value
            End If
            If Not IsDBNull(rsFModes1.Fields("FEEndUser").Value) AndAlso rsFModes1.Fields("FEEndUser").Value <> "" Then
                txtFE_EU.Text = rsFModes1.Fields("FEEndUser").Value
            End If
            ' The stored rating is used directly as the list index, e.g. a stored 7 selects item
            ' 7. Setting the index also runs cmbSeverity1_SelectedIndexChanged, which rewrites the
            ' severity labels, and a value above the last index raises an error that the Catch
            ' reports.
            If Not IsDBNull(rsFModes1.Fields("SRatingV4").Value) AndAlso Val(rsFModes1.Fields("SRatingV4").Value) >= 0 Then
                cmbSeverityV4.SelectedIndex = CInt(Val(rsFModes1.Fields("SRatingV4").Value))
            End If
            Dim scType As Byte = 0
            Dim scValue As String = ""
            ' The symbol is read only when a type is stored, and CByte needs numeric type text,
            ' otherwise the Catch reports the error.
            If Not IsDBNull(rsFModes1.Fields("SCSymbolType").Value) AndAlso rsFModes1.Fields("SCSymbolType").Value <> "" Then
                scType = CByte(rsFModes1.Fields("SCSymbolType").Value)
                If Not IsDBNull(rsFModes1.Fields("SCSymbolValue").Value) Then
                    scValue = rsFModes1.Fields("SCSymbolValue").Value.ToString()
                End If

                Select Case scType
                    Case 1 ' PCIS Symbol

                        lblSCMark.Text = scValue

                    Case 2 ' Wingdings Symbol
                        Dim code As Integer
                        ' Type 2 keeps the character code as decimal text, so a stored "65" is
                        ' shown as ChrW(65); text that does not parse shows no mark.
                        If Integer.TryParse(scValue, code) Then
                            lblSCMark.Text = ChrW(code).ToString()
                        Else
                            lblSCMark.Text = ""
                        End If

                    Case Else
                        lblSCMark.Text = ""
                End Select
                ' The list shows the stored mark too, so a save of this record keeps it.
                For i As Integer = 1 To cmbSCMark.Items.Count - 1
                    Dim item As ComboBoxItemWithTag = CType(cmbSCMark.Items(i), ComboBoxItemWithTag)
                    ' Item SymbolType is 0 or 1 while the stored type is 1 or 2, as mapped in
                    ' cmdSaveFM_Click, hence the +1. Index 0 is skipped as the no-mark entry, and
                    ' if several items match, the last one wins.
                    If item.SymbolType + 1 = scType AndAlso item.SymbolValue = scValue Then cmbSCMark.SelectedIndex = i
                Next
            Else
                lblSCMark.Text = ""
            End If


        ' Closing here releases the row so the save and delete handlers can reopen rsFModes1 with
        ' their own queries.
        If rsFModes1.State = 1 Then
            rsFModes1.Close()
            If CN5.State = 1 Then CN5.Close()

        End If
        Catch ex As Exception
            ' An error skips the closing above, leaving rsFModes1 and CN5 as they were; the next
            ' call closes them at its start.
            MessageBox.Show("Error: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Runs whenever the severity index changes, whether from the user or from code such as the
    ''' loaders. It sets Severity1, writes the English description to lblSevRating1 and, per
    ''' SecondLanguageOption, a translation to lblSevRating2.
    ''' </summary>
    Private Sub cmbSeverity1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeverityV4.SelectedIndexChanged
        Dim Msg As String = "At plant; Severity " & cmbSeverityV4.SelectedIndex & Chr(13) & Chr(10)
        ' SelectedIndex is -1 when nothing is selected, which maps to 0, but the header line still
        ' reads -1 because Msg was built first.
        If cmbSeverityV4.SelectedIndex >= 0 Then
            Severity1 = CByte(cmbSeverityV4.SelectedIndex)
        Else
            Severity1 = 0
        End If

        ' Only 1 to 10 add a description. For 0 the label shows only the header line, and the
        ' three translation fields are not assigned, so they keep the text of the last rated
        ' selection.
        Select Case Severity1

            Case 1
                Msg += "No noticeable effect due to failure mode."
                hindiText = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं पड़ता।"
                tamilText = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"
            Case 2
                Msg += "Minor inconvenience, but operation or assembly can continue."
                hindiText = "थोड़ी असुविधा हो सकती है, लेकिन संचालन या असेंबली जारी रह सकती है।"
                tamilText = "சிறிய சிரமம், ஆனால் செயல்பாடு அல்லது ஒன்று சேர்த்தல் தொடரலாம்."
                punjabiText = "ਥੋੜੀ ਬੇਆਰਾਮੀ ਹੋ ਸਕਦੀ ਹੈ, ਪਰ ਓਪਰੇਸ਼ਨ ਜਾਂ ਅਸੈਂਬਲੀ ਜਾਰੀ ਰਹਿ ਸਕਦੀ ਹੈ।"
            Case 3
                Msg += "Some components might need rework before they can be used."
                hindiText = "कुछ घटकों को उपयोग से पहले पुनः कार्य करने की आवश्यकता हो सकती है।"
                tamilText = "சில பகுதிகள் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டியிருக்கலாம்."
                punjabiText = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨ ਦੀ ਲੋੜ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 4
                Msg += "All parts must be reworked before use."
                hindiText = "सभी भागों को उपयोग से पहले पुनः कार्य करने की आवश्यकता होती है।"
                tamilText = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டும்."
                punjabiText = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            Case 5
                Msg += "A few parts need to be repaired offline before approval."
                hindiText = "कुछ भागों को ऑफ़लाइन मरम्मत की आवश्यकता होती है, फिर स्वीकृति मिलती है।"
                tamilText = "குறிப்பிட்ட சில பாகங்கள் ஒப்புதலுக்கு முன் ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                punjabiText = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਮਨਜ਼ੂਰੀ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਰੀਪੇਅਰ ਕਰਨ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ।"
            Case 6
                Msg += "All parts require offline rework before they can be used."
                hindiText = "सभी भागों को उपयोग से पहले ऑफ़लाइन पुनः कार्य करने की आवश्यकता होती है।"
                tamilText = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                punjabiText = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            Case 7
                Msg += "Sorting is needed, some parts are scrapped, process flow is affected, and additional manpower is required."
                hindiText = "छँटाई आवश्यक है, कुछ भाग स्क्रैप होते हैं, प्रक्रिया प्रभावित होती है और अतिरिक्त श्रम की आवश्यकता होती है।"
                tamilText = "தேர்வு செய்யத் தேவை, சில பகுதிகள் கழிக்கப்படுகின்றன, செயல்முறை பாதிக்கப்படுகிறது, கூடுதல் மனிதவள தேவைப்படுகிறது."
                punjabiText = "ਛਾਂਟੀ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ, ਕੁਝ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ, ਪ੍ਰਕਿਰਿਆ ਪ੍ਰਭਾਵਿਤ ਹੁੰਦੀ ਹੈ, ਤੇ ਵਾਧੂ ਮਜ਼ਦੂਰ ਚਾਹੀਦੇ ਹਨ।"
            Case 8
                Msg += "All parts are scrapped; failure mode might lead to compliance issues or ongoing health and safety risks."
                hindiText = "सभी भाग स्क्रैप किए जाते हैं; फेलर मोड़ से अनुपालन समस्याएँ या दीर्घकालिक स्वास्थ्य और सुरक्षा जोखिम हो सकते हैं।"
                tamilText = "எல்லா பாகங்களும் கழிக்கப்படுகின்றன; தோல்வி பயன்முறை ஒழுங்குமுறை பிரச்சினைகளுக்கு அல்லது தொடர்ந்து உடல்நலம் மற்றும் பாதுகாப்பு அபாயங்களுக்கு வழிவகுக்கும்."
                punjabiText = "ਸਭ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ; ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਮੁੱਦਿਆਂ ਜਾਂ ਲਗਾਤਾਰ ਸਿਹਤ ਅਤੇ ਸੁਰੱਖਿਆ ਖਤਰਨਾ ਹੋ ਸਕਦਾ ਹੈ।"
            Case 9
                Msg += "Failure mode might result in regulatory non-compliance."
                hindiText = "फेलर मोड़ से नियामक अनुपालन न होने की स्थिति उत्पन्न हो सकती है।"
                tamilText = "தோல்வி பயன்முறை ஒழுங்குமுறை முறையின்மை உருவாக்கலாம்."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਲਾਭ ਉਲੰਘਣਾ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 10
                Msg += "Failure could cause serious health or safety risks for workers."
                hindiText = "फेलर मोड़ से श्रमिकों के लिए गंभीर स्वास्थ्य या सुरक्षा जोखिम हो सकता है।"
                tamilText = "தோல்வி தொழிலாளர்களுக்கு கடுமையான உடல்நலம் அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"
        End Select
        lblSevRating1.Text = Msg
        ' Values other than 0 to 3 leave lblSevRating2 unchanged.
        Select Case SecondLanguageOption
            Case 0        'Do not show
                lblSevRating2.Text = ""
            Case 1
                lblSevRating2.Text = hindiText
            Case 2
                lblSevRating2.Text = punjabiText
            Case 3
                lblSevRating2.Text = tamilText
        End Select
    End Sub

    ''' <summary>
    ''' Puts the form into new-mode entry: the guard requires a part and an operation number, then
    ''' the textboxes are cleared and severity set to 0. The symbol combo is left as it is, so a
    ''' save stores its current selection.
    ''' </summary>
    Private Sub cmdNewFM_Click(sender As Object, e As EventArgs) Handles cmdNewFM.Click
        If SelectedPartRecord = 0 Or SelectedOPNo2 = 0 Then
            MsgBox("Pl select a part and OPNo.")
            Exit Sub
        End If
        ' ShowCMDButtons runs before and after the flags change, and only the second call sees
        ' isnewFMode True.
        ShowCMDButtons()
        ' Zero makes ShowSelectedFMREcord1 and cmdDeleteFM_Click exit early until a save assigns
        ' the new row's AutoRecordNo.
        SelectedFMRecord1 = 0
        isnewFMode = True
        ShowCMDButtons()
        For Each ctrl As Control In Panel31.Controls
            If TypeOf ctrl Is TextBox Then
                Dim txt As TextBox = DirectCast(ctrl, TextBox)
                txt.Text = String.Empty
            End If
        Next
        cmbSeverityV4.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Writes the Panel31 entries to FModes, adding a row when isnewFMode is set and otherwise
    ''' editing the row SelectedFMRecord1 names, then reloads the mode list.
    ''' </summary>
    Private Sub cmdSaveFM_Click(sender As Object, e As EventArgs) Handles cmdSaveFM.Click
        Try
            ' Unlike cmdNewFM_Click, this checks SelectedOPRecord2, the id written to OPRecordID,
            ' not the operation number.
            If SelectedPartRecord = 0 Or SelectedOPRecord2 = 0 Then
                MsgBox("Pl select a part and OPNo.")
                Exit Sub
            End If
            Dim blank As Byte = 0
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    Dim txt As System.Windows.Forms.TextBox = DirectCast(ctrl, System.Windows.Forms.TextBox)

                    ' Only truly empty text counts, so a box holding only spaces passes; of all
                    ' the boxes, only txtFM is trimmed on save.
                    If txt.Text = String.Empty Then
                        blank += 1
                    End If
                End If
            Next

            If blank > 0 Then
                MsgBox("Pl complete all entries. " & blank & " entries are blank.")
                Exit Sub
            End If

            If rsFModes1.State = 1 Then rsFModes1.Close()

            ConnectCN5()
            ' The recordset holds every mode of the operation, so an edit must Find its row by
            ' AutoRecordNo, while a new row is appended to the same set.
            QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes1.Open(QueryString, CN5, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Not isnewFMode Then
                If rsFModes1.RecordCount > 0 Then
                    rsFModes1.MoveFirst()
                    rsFModes1.Find("AutoRecordNo=" & SelectedFMRecord1)
                    ' A mode that is not in this operation ends the save without a message and
                    ' without writing anything.
                    If rsFModes1.EOF Then
                        rsFModes1.Close()
                        If CN5.State = 1 Then CN5.Close()
                        Exit Sub
                    End If
                End If
            ElseIf isnewFMode Then
                rsFModes1.AddNew()
            End If

            rsFModes1.Fields("OPRecordID").Value = SelectedOPRecord2
            rsFModes1.Fields("FM").Value = VB.Trim(txtFM.Text)
            rsFModes1.Fields("FEPlant").Value = txtFE_Plant.Text
            rsFModes1.Fields("FECustomer").Value = txtFE_Customer.Text
            rsFModes1.Fields("FEEndUser").Value = txtFE_EU.Text
            ' Save FM Metadata
            If cmbSCMark.SelectedIndex > 0 Then
                Dim selectedItem As ComboBoxItemWithTag = CType(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
                If selectedItem IsNot Nothing Then
                    ' Combo SymbolType 0 is stored as 1 and 1 as 2, matching how
                    ' ShowSelectedFMREcord1 reads them back. Combo index 0, a null item or any
                    ' other type stores type 0, which the loader shows as no mark.
                    Select Case selectedItem.SymbolType
                        Case 0 ' PCISSYMBOL
                            rsFModes1.Fields("SCSymbolType").Value = 1
                        Case 1 ' WINGDINGSSYMBOL
                            rsFModes1.Fields("SCSymbolType").Value = 2
                        Case Else
                            rsFModes1.Fields("SCSymbolType").Value = 0
                    End Select
                    rsFModes1.Fields("SCSymbolValue").Value = selectedItem.SymbolValue.ToString()
                Else
                    rsFModes1.Fields("SCSymbolType").Value = 0
                    rsFModes1.Fields("SCSymbolValue").Value = ""
                End If
            Else
                rsFModes1.Fields("SCSymbolType").Value = 0
                rsFModes1.Fields("SCSymbolValue").Value = ""
            End If

            ' SRatingV4 stores the list index itself, the same number the loader uses as an index;
            ' with no selection the field is not written.
            If cmbSeverityV4.SelectedIndex >= 0 Then rsFModes1.Fields("SRatingV4").Value = cmbSeverityV4.SelectedIndex
            ' adAffectAll sends the pending change of the row, new or edited, to the table.
            rsFModes1.UpdateBatch(ADODB.AffectEnum.adAffectAll)

            If isnewFMode Then

                ' The AutoRecordNo of the last row is kept in SelectedFMRecord1 as the new row's
                ' id, so the next save of this mode edits it instead of adding another.
                rsFModes1.MoveLast()
                SelectedFMRecord1 = rsFModes1.Fields("AutoRecordNo").Value

                lblMessage2.Text = "One new FM :" & VB.Trim(txtFM.Text) & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " saved successfully."
            Else

                lblMessage2.Text = "One FM :(" & VB.Trim(txtFM.Text) & ") for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " revised and saved successfully."
            End If

            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If
            ' Leaving new mode and repopulating lstFM1 lets the saved mode be picked from the list
            ' again.
            isnewFMode = False
            ShowCMDButtons()
            Panel41.Enabled = True
            lstFM1.Items.Clear()
            PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected mode and its FMCauses rows after the user confirms. Nothing happens in
    ''' new mode or when no part, mode or operation is selected.
    ''' </summary>
    Private Sub cmdDeleteFM_Click(sender As Object, e As EventArgs) Handles cmdDeleteFM.Click
        Try
            If isnewFMode = True Or SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Or _
                                              SelectedOPRecord2 = 0 Then Exit Sub

            If MsgBox("Do you want to really delete? Pl confirm)", vbQuestion + vbYesNo, "Confirm Delete") = vbNo Then Exit Sub

            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord1
            ' Causes are counted first, with CN6 kept open, so the count can appear in the final
            ' message and the delete query can run on the same connection.
            rsFMCauses.Open(QueryString, CN6, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Dim causeRecCount As Integer = rsFMCauses.RecordCount
            rsFMCauses.Close()

            If rsFModes1.State = 1 Then rsFModes1.Close()

            ConnectCN5()
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            rsFModes1.Open(QueryString, CN5, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' EOF right after opening means no row has this AutoRecordNo, so there is nothing to
            ' delete.
            If rsFModes1.EOF Then
                rsFModes1.Close()
                CN5.Close()
                If CN6.State = 1 Then CN6.Close()
                Exit Sub
            End If

            rsFModes1.MoveFirst()

            ' With the optimistic lock, the row is removed from the table on this call, so no
            ' Update follows.
            rsFModes1.Delete(ADODB.AffectEnum.adAffectCurrent)


            rsFModes1.Close()
            ' Delete the associated FMCauses if any
            If causeRecCount > 0 Then
                ' The mode row is removed before its causes, and the cause delete runs only when
                ' the earlier count found rows.
                Dim deleteCauseQuery As String = "DELETE FROM FMCauses WHERE FMRecordID = " & SelectedFMRecord1
                CN6.Execute(deleteCauseQuery)
            End If

            If CN5.State = 1 Then CN5.Close()
            If CN6.State = 1 Then CN6.Close()


            ' Confirm deletion
            Dim message As String = "Failure Mode: " & SelectedFM1 & " and associated " & causeRecCount & " causes records deleted successfully."
            MsgBox(message, vbInformation, "Deletion Success")

            ' Set flags and update UI
            isnewFMode = True
            ' Setting isnewFMode above makes the guard at the top reject a second delete, because
            ' SelectedFMRecord1 still holds the removed id; it also leaves the form ready for a
            ' new entry.
            ShowCMDButtons()

            ' Clear all text boxes and labels in the Panel
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    DirectCast(ctrl, System.Windows.Forms.TextBox).Text = String.Empty
                ElseIf ctrl Is lblSCMark OrElse ctrl Is lblSevRating1 OrElse ctrl Is lblSevRating2 Then
                    ' Only the value labels are blanked; the captions stay.
                    DirectCast(ctrl, System.Windows.Forms.Label).Text = String.Empty
                End If

            Next

            ' If the index changes, the handler writes the severity 0 header back into
            ' lblSevRating1, and lblSevRating2 gets the last stored translation unless
            ' SecondLanguageOption is 0.
            cmbSeverityV4.SelectedIndex = 0

            ' Refresh list box
            PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the five rating lists pick-only and selects their first entry. Each list must already
    ''' hold items, since SelectedIndex 0 on an empty list throws ArgumentOutOfRangeException.
    ''' </summary>
    Sub Defaults_Tabpage2()
        cmbORatingVer4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDratingVer4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewSRatingV4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewORatingV4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewDRatingV4.DropDownStyle = ComboBoxStyle.DropDownList

        cmbORatingVer4.SelectedIndex = 0
        cmbDratingVer4.SelectedIndex = 0
        cmbNewSRatingV4.SelectedIndex = 0
        cmbNewORatingV4.SelectedIndex = 0
        cmbNewDRatingV4.SelectedIndex = 0
    End Sub

End Class
