Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the end-user severity explanation for the rating picked in cmbSeverity3, stores the
    ''' rating in Severity3 and refreshes the maximum severity box. The combo index is used directly
    ''' as the rating, so index 1 means rating 1 and index 10 means rating 10. Index 0 has no Case
    ''' below, so it produces only the header line and no description.
    ''' </summary>
    Private Sub cmbSeverity3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeverity3.SelectedIndexChanged

        ' The header always gets the raw SelectedIndex appended. For example, picking index 7
        ' gives "End User Experience; Severity: 7" followed by a line break, and the matching Case
        ' text is appended after it.
        Dim tmps As String = "End User Experience; Severity: " & cmbSeverity3.SelectedIndex & vbCrLf
        ' tmps2, tmps3 and tmps4 hold the same description in three second-language scripts. They
        ' stay empty for index 0, so the second label is blanked in that case.
        Dim tmps2 As String = ""
        Dim tmps3 As String = ""
        Dim tmps4 As String = ""

        ' A SelectedIndex of -1 (nothing chosen) is treated the same as index 0. Severity3 then
        ' becomes 0, and CalMaxSeverity treats 0 as "not yet rated".
        If cmbSeverity3.SelectedIndex >= 0 Then
            Severity3 = cmbSeverity3.SelectedIndex
        Else
            Severity3 = 0
        End If

        ' Only ratings 1 to 10 have text. Any other value leaves all four strings at their
        ' starting values.
        Select Case Severity3
            Case 1
                tmps &= "There is no clear or direct effect of failure mode."
                tmps2 = "फेलर मोड का कोई स्पष्ट या प्रत्यक्ष प्रभाव नहीं है।"
                tmps3 = "தோல்வி பயன்முறையின் எந்த தெளிவான அல்லது நேரடியான விளைவும் இல்லை."
                tmps4 = "ਫੇਲਰ ਮੋਡ ਦਾ ਕੋਈ ਸਿੱਧਾ ਜਾਂ ਸਪਸ਼ਟ ਪ੍ਰਭਾਵ ਨਹੀਂ।"
            Case 2
                tmps &= "Slightly objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                tmps2 = "थोड़ा आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                tmps3 = "சிறிதளவு எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                tmps4 = "ਹਲਕਾ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 3
                tmps &= "Moderately objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                tmps2 = "मध्यम रूप से आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                tmps3 = "மிதமான எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                tmps4 = "ਮੱਧਮ ਤਰੀਕੇ ਨਾਲ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 4
                tmps &= "Very objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                tmps2 = "बहुत आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                tmps3 = "மிகவும் எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                tmps4 = "ਬਹੁਤ ਹੀ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 5
                tmps &= "A secondary function of the vehicle experiences a decline in performance or functionality."
                tmps2 = "वाहन की द्वितीयक कार्यक्षमता में प्रदर्शन या कार्यक्षमता में गिरावट आती है।"
                tmps3 = "வாகனத்தின் இரண்டாம் நிலை செயல்பாட்டின் செயல்திறன் குறைகிறது."
                tmps4 = "ਵਾਹਨ ਦੀ ਦੂਸਰੀ ਕਾਰਜਸ਼ੀਲਤਾ ਵਿੱਚ ਕਾਰਗੁਜ਼ਾਰੀ ਜਾਂ ਵਿਸ਼ੇਸ਼ਤਾ ਦੀ ਘਾਟ।"
            Case 6
                tmps &= "A secondary function of the vehicle is completely disabled or no longer operational."
                tmps2 = "वाहन की द्वितीयक कार्यक्षमता पूरी तरह से निष्क्रिय हो जाती है।"
                tmps3 = "வாகனத்தின் இரண்டாம் நிலை செயல்பாடு முற்றிலும் செயலிழக்கிறது."
                tmps4 = "ਵਾਹਨ ਦੀ ਦੂਸਰੀ ਕਾਰਜਸ਼ੀਲਤਾ ਪੂਰੀ ਤਰ੍ਹਾਂ ਬੰਦ ਹੋ ਜਾਂਦੀ ਹੈ।"
            Case 7
                tmps &= "Decline in performance or functionality of a critical function essential for normal driving."
                tmps2 = "सामान्य ड्राइविंग के लिए आवश्यक एक महत्वपूर्ण कार्यक्षमता की कार्यक्षमता या प्रदर्शन में गिरावट।"
                tmps3 = "சாதாரண ஓட்டத்திற்கு அவசியமான ஒரு முக்கிய செயல்பாட்டின் செயல்திறன் குறைகிறது."
                tmps4 = "ਸਧਾਰਨ ਗੱਡੀ ਚਲਾਉਣ ਲਈ ਜ਼ਰੂਰੀ ਮਹੱਤਵਪੂਰਨ ਵਿਸ਼ੇਸ਼ਤਾ ਦੀ ਕਾਰਗੁਜ਼ਾਰੀ ਘੱਟ ਰਹੀ।"
            Case 8
                tmps &= "A critical function essential for normal driving becomes completely inoperative."
                tmps2 = "सामान्य ड्राइविंग के लिए आवश्यक एक महत्वपूर्ण कार्यक्षमता पूरी तरह से काम नहीं कर रही।"
                tmps3 = "சாதாரண ஓட்டத்திற்கு அவசியமான ஒரு முக்கிய செயல்பாடு முற்றிலும் செயலிழக்கிறது."
                tmps4 = "ਸਧਾਰਨ ਗੱਡੀ ਚਲਾਉਣ ਲਈ ਜ਼ਰੂਰੀ ਮਹੱਤਵਪੂਰਨ ਵਿਸ਼ੇਸ਼ਤਾ ਪੂਰੀ ਤਰ੍ਹਾਂ ਅਣਚੱਲੀ ਹੋ ਗਈ।"
            Case 9
                tmps &= "The vehicle does not meet legal requirements such as emissions, safety, fuel efficiency, registration, and noise regulations."
                tmps2 = "वाहन कानूनी आवश्यकताओं जैसे उत्सर्जन, सुरक्षा, ईंधन दक्षता, पंजीकरण और ध्वनि विनियमों को पूरा नहीं करता।"
                tmps3 = "வாகனம் வெளியேற்றம், பாதுகாப்பு, எரிபொருள் திறன், பதிவு, மற்றும் ஒலியியல் போன்ற சட்ட தேவைகளை பூர்த்தி செய்யவில்லை."
                tmps4 = "ਵਾਹਨ ਕਾਨੂੰਨੀ ਲੋੜਾਂ (ਜਿਵੇਂ ਕਿ ਉਤਸਰਜਨ, ਸੁਰੱਖਿਆ, ਈंधਣ ਦੀ ਲਾਗਤ, ਰਜਿਸਟ੍ਰੇਸ਼ਨ, ਅਤੇ ਸ਼ੋਰ ਨਿਯਮ) ਨੂੰ ਪੂਰਾ ਨਹੀਂ ਕਰਦਾ।"
            Case 10
                tmps &= "Potential failure mode could jeopardize safe vehicle operation, endangering passengers, drivers, and pedestrians."
                tmps2 = "संभावित विफलता मोड सुरक्षित वाहन संचालन को खतरे में डाल सकता है, जिससे यात्रियों, चालकों और पैदल यात्रियों को जोखिम हो सकता है।"
                tmps3 = "சாத்தியமான தோல்வி பயன்முறை பாதுகாப்பான வாகன இயக்கத்தை ஆபத்துக்குள்ளாக்கலாம், பயணிகள், ஓட்டுநர்கள், மற்றும் பாதசாரிகளை ஆபத்துக்குள்ளாக்கலாம்."
                tmps4 = "ਸੰਭਾਵਿਤ ਫੇਲਰ ਮੋਡ ਵਾਹਨ ਦੀ ਸੁਰੱਖਿਅਤ ਚਲਾਣ ਨੂੰ ਖ਼ਤਰੇ ਵਿੱਚ ਪਾ ਸਕਦਾ ਹੈ, ਅਤੇ ਯਾਤਰੀਆਂ, ਡਰਾਈਵਰਾਂ, ਤੇ ਪੈਦਲ ਯਾਤਰੀਆਂ ਨੂੰ ਖ਼ਤਰੇ ਵਿੱਚ ਪਾ ਸਕਦਾ ਹੈ।"
        End Select

        ' The English text always goes to lblSevRating1. The second label depends on the shared
        ' SecondLanguageOption setting.
        lblSevRating1.Text = tmps
        ' The option numbers do not follow the variable numbering. Option 1 shows tmps2, option 2
        ' shows tmps4 and option 3 shows tmps3. Any other option value leaves lblSevRating2
        ' unchanged.
        Select Case SecondLanguageOption
            Case 0
                lblSevRating2.Text = ""
            Case 1
                lblSevRating2.Text = tmps2
            Case 2
                lblSevRating2.Text = tmps4
            Case 3
                lblSevRating2.Text = tmps3
        End Select
        ' The maximum is recomputed on every change, so the box always reflects the current values
        ' of all three severity fields.
        Call CalMaxSeverity()
        ' MaxSeverity is 0 whenever any of the three ratings is missing. The box then shows "?"
        ' rather than a partial maximum.
        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else
            txtMaxSeverity.Text = "?"
        End If
    End Sub

    ''' <summary>
    ''' Sets the shared MaxSeverity field to the largest of Severity1, Severity2 and Severity3. It
    ''' does so only when all three are non-zero. Otherwise it sets MaxSeverity to 0 as a "not
    ''' complete" marker.
    ''' </summary>
    Sub CalMaxSeverity()
        ' For example, ratings 3, 7 and 5 give MaxSeverity 7. Ratings 3, 0 and 5 give 0, and the
        ' caller then shows "?".
        If Severity1 <> 0 AndAlso Severity2 <> 0 AndAlso Severity3 <> 0 Then
            MaxSeverity = Severity1
            If Severity2 > MaxSeverity Then
                MaxSeverity = Severity2
            End If
            If Severity3 > MaxSeverity Then
                MaxSeverity = Severity3
            End If
        Else
            MaxSeverity = 0
        End If
    End Sub
    ''' <summary>
    ''' Puts the form into new-entry mode for a failure mode under the selected part and operation.
    ''' Nothing is written to the database here; cmdSaveFM_Click does the insert.
    ''' </summary>
    Private Sub cmdNewFM_Click(sender As Object, e As EventArgs) Handles cmdNewFM.Click
        lblMessage2.Text = "New Record"
        ' This check reads SelectedOPNo2, while save and delete check SelectedOPRecord2.
        If SelectedPartRecord = 0 Or SelectedOPNo2 = 0 Then
            MsgBox("Pl select a part and OPNo.")
            Exit Sub
        End If

        ' Clearing SelectedFMRecord1 and setting isnewFMode makes the next save take the AddNew
        ' path. It also makes cmdDeleteFM_Click exit at once.
        SelectedFMRecord1 = 0
        isnewFMode = True
        ShowCMDButtons()
        ' Only TextBoxes placed directly in Panel31 are cleared. Combo boxes and controls nested
        ' in child containers are untouched by this loop.
        For Each ctr As Control In Panel31.Controls
            ' Check the type of the control and perform actions accordingly
            If TypeOf ctr Is TextBox Then
                ' Handle TextBox
                Dim tb As TextBox = CType(ctr, TextBox)
                tb.Text = String.Empty
            End If
        Next
        ' Resetting each severity combo to index 0 means "unrated". Where the index actually
        ' changes, the SelectedIndexChanged handler runs and the maximum box falls back to "?".
        cmbSeverity1.SelectedIndex = 0
        cmbSeverity2.SelectedIndex = 0
        cmbSeverity3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Inserts a new FModes row or revises the one identified by SelectedFMRecord1, depending on
    ''' isnewFMode. It then leaves new-entry mode and reloads the failure-mode list. Every error in
    ''' the block is reported in a message box and nothing is rethrown.
    ''' </summary>
    Private Sub cmdSaveFM_Click(sender As Object, e As EventArgs) Handles cmdSaveFM.Click
        Try
            If SelectedPartRecord = 0 Or SelectedOPRecord2 = 0 Then
                MsgBox("Pl select a part and OPNo.")
                Exit Sub
            End If

            ' Counts blank TextBoxes directly inside Panel31. Any blank one blocks the save, and
            ' the message reports how many are blank.
            Dim ctlno As Byte = 0
            For Each ctr As Control In Panel31.Controls
                ' Check the type of the control and perform actions accordingly
                If TypeOf ctr Is TextBox Then
                    ' Handle TextBox
                    Dim tb As TextBox = CType(ctr, TextBox)
                    If tb.Text = String.Empty Then
                        ctlno += 1
                    End If
                End If
            Next
            If ctlno > 0 Then
                MsgBox("Pl complete all entries. " & ctlno & " entries are blank.")
                Exit Sub
            End If

            ' Any recordset left open from an earlier call is closed, together with CN5, before
            ' the connection is set up again by ConnectCN5.
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If

            ConnectCN5()
            ' The keyset cursor with optimistic locking opens every failure mode of the selected
            ' operation as an updatable set. This lets the same recordset serve both the edit path
            ' and the insert path.
            QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' In edit mode the row is located by AutoRecordNo, with Find searching forward from
            ' the first row.
            If Not isnewFMode Then
                If rsFModes1.RecordCount > 0 Then   'A record for this FM entry exists. Therefore it is to be revised.
                    rsFModes1.MoveFirst()
                    rsFModes1.Find("AutoRecordNo=" & SelectedFMRecord1)
                    ' If no row matches SelectedFMRecord1, the method returns without writing
                    ' anything.
                    If rsFModes1.EOF Then
                        Exit Sub
                    End If
                End If
            ElseIf isnewFMode Then
                'It is a new entry
                rsFModes1.AddNew()
            End If

            ' The same field assignments fill either the newly added row or the found row.
            ' OPRecordID is written in both cases.
            rsFModes1.Fields("OPRecordID").Value = SelectedOPRecord2
            rsFModes1.Fields("FM").Value = Trim(txtFM.Text)
            rsFModes1.Fields("FEPlant").Value = txtFE_Plant.Text
            rsFModes1.Fields("FECustomer").Value = txtFE_Customer.Text
            rsFModes1.Fields("FEEndUser").Value = txtFE_EU.Text

            ' A severity of 0 is never stored. When editing with a combo at index 0, the S1, S2 or
            ' S3 column keeps whatever value it already had.
            If cmbSeverity1.SelectedIndex <> 0 Then rsFModes1.Fields("S1").Value = cmbSeverity1.SelectedIndex
            If cmbSeverity2.SelectedIndex <> 0 Then rsFModes1.Fields("S2").Value = cmbSeverity2.SelectedIndex
            If cmbSeverity3.SelectedIndex <> 0 Then rsFModes1.Fields("S3").Value = cmbSeverity3.SelectedIndex

            ' Index 0 of cmbSCMark means "no symbol". That case and a null SelectedItem both store
            ' type 0 with an empty symbol value.
            If cmbSCMark.SelectedIndex > 0 Then
                Dim selectedSymbol = CType(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
                If selectedSymbol IsNot Nothing Then
                    ' The item's SymbolType is shifted up by one for storage: 0 is stored as 1 and
                    ' 1 is stored as 2. Any other type is stored as 0, the same as "no symbol".
                    Select Case selectedSymbol.SymbolType
                        Case 0
                            rsFModes1.Fields("SCSymbolType").Value = 1
                        Case 1
                            rsFModes1.Fields("SCSymbolType").Value = 2
                        Case Else
                            rsFModes1.Fields("SCSymbolType").Value = 0
                    End Select
                    ' The symbol value is stored as text through ToString, whatever type
                    ' SymbolValue has.
                    rsFModes1.Fields("SCSymbolValue").Value = selectedSymbol.SymbolValue.ToString()
                Else
                    rsFModes1.Fields("SCSymbolType").Value = 0
                    rsFModes1.Fields("SCSymbolValue").Value = ""
                End If
            Else
                rsFModes1.Fields("SCSymbolType").Value = 0
                rsFModes1.Fields("SCSymbolValue").Value = ""
            End If

            ' With optimistic locking, the pending insert or edit is sent to the database only at
            ' this call. A failure here lands in the Catch block and leaves mode and buttons
            ' unchanged.
            rsFModes1.UpdateBatch(AffectEnum.adAffectAll)

            If isnewFMode Then
                ' After an insert, the new row is read back as the last row of the recordset so
                ' its database-generated AutoRecordNo can be kept in SelectedFMRecord1. Later
                ' edits and deletes then target this row.
                rsFModes1.MoveLast()
                SelectedFMRecord1 = rsFModes1.Fields("AutoRecordNo").Value
                lblMessage2.Text = "One new FM :" & Trim(txtFM.Text) & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " saved successfully."
            Else
                lblMessage2.Text = "One FM :(" & Trim(txtFM.Text) & ") for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " revised and saved successfully."
            End If
            ' Both the recordset and CN5 are closed after every successful save, so each save
            ' opens them again from scratch.
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If

            ' Save always ends in edit mode, so a second click on Save revises the same record
            ' instead of inserting a duplicate.
            isnewFMode = False
            ShowCMDButtons()

            ' Panel41 is enabled only after a successful save, once the failure mode has a record
            ' number.
            Panel41.Enabled = True
            Call PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected failure mode and then its FMCauses, SevRatingVer4 and CauseRatingVer4
    ''' rows linked by FMRecordID. This happens only after the user confirms.
    ''' </summary>
    Private Sub cmdDeleteFM_Click(sender As Object, e As EventArgs) Handles cmdDeleteFM.Click
        Try
            ' Nothing can be deleted in new-entry mode or before a part, operation and saved
            ' failure mode are selected. SelectedFMRecord1 = 0 means no saved record.
            If isnewFMode Or SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Or SelectedOPRecord2 = 0 Then
                Exit Sub
            End If
            Dim response As MsgBoxResult = MsgBox("Deleting this Failure mode will also delete associated record in other tables (Failure causes and ratings)",
    MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
    "Confirm Delete")
            If response = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Linked rows are counted before anything is deleted. A DELETE statement is then
            ' issued only for tables that actually have rows for this failure mode.
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord1
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim ctr1 As Integer = rsFMCauses.RecordCount
            rsFMCauses.Close()

            ' rsSev is a fresh recordset, so it is always closed at this point. It is opened on
            ' CN7 after ConnectCN7.
            Dim rsSev As ADODB.Recordset = New ADODB.Recordset
            If rsSev.State = 1 Then rsSev.Close()
            ConnectCN7()
            QueryString = "SELECT * FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
            rsSev.Open(QueryString, CN7, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim ctrSev As Integer = rsSev.RecordCount
            rsSev.Close()

            Dim rsOcc As ADODB.Recordset = New ADODB.Recordset
            ' The client-side cursor makes RecordCount an exact count. This recordset reuses CN7,
            ' which is still open from the severity query.
            rsOcc.CursorLocation = CursorLocationEnum.adUseClient
            QueryString = "SELECT * FROM CauseRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
            rsOcc.Open(QueryString, CN7, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim ctrOcc As Integer = rsOcc.RecordCount
            rsOcc.Close()

            ' The parent row is fetched by its own AutoRecordNo, so at most that one row is
            ' opened.
            If rsFModes1.State = 1 Then rsFModes1.Close()

            ConnectCN5()
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' If the failure mode is already gone, the method returns before any linked rows are
            ' deleted. No message is shown.
            If rsFModes1.EOF Then
                rsFModes1.Close()
                CN5.Close()
                If CN6.State = 1 Then CN6.Close()
                If CN7.State = 1 Then CN7.Close()
                Exit Sub
            End If
            rsFModes1.MoveFirst()
            ' The parent row is deleted first. The linked rows are then removed with direct DELETE
            ' statements on CN6 and CN7.
            rsFModes1.Delete(AffectEnum.adAffectCurrent)
            rsFModes1.Close()

            If ctr1 > 0 Then
                Dim qsql As String = "DELETE FROM FMCauses WHERE FMRecordID = " & SelectedFMRecord1
                CN6.Execute(qsql)
            End If

            If ctrSev > 0 Then
                Dim qsql As String = "DELETE FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
                CN7.Execute(qsql)
            End If

            If ctrOcc > 0 Then
                Dim qsql As String = "DELETE FROM CauseRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
                CN7.Execute(qsql)
            End If

            ' All three connections are closed once the deletes finish. The failure path closes
            ' only what the Catch block reaches, which is none of them.
            If CN5.State = 1 Then CN5.Close()
            If CN6.State = 1 Then CN6.Close()
            If CN7.State = 1 Then CN7.Close()

            Dim tmpstr As String = "Failure Mode: " & SelectedFM1 & " and associated records deleted successfully."
            MsgBox(tmpstr, vbInformation, "Deletion Success")
            ' After a delete the form returns to new-entry mode. SelectedFMRecord1 is not reset
            ' here, but the isnewFMode check stops a second delete of the same number.
            isnewFMode = True
            ShowCMDButtons()
            ' Unlike cmdNewFM_Click, this also blanks every Label directly in Panel31, including
            ' the severity explanation labels.
            For Each ctr As Control In Panel31.Controls
                If TypeOf ctr Is TextBox Then
                    ' Handle TextBox
                    Dim tb As TextBox = CType(ctr, TextBox)
                    tb.Text = String.Empty
                ElseIf TypeOf ctr Is Label Then
                    ' Handle Label
                    Dim lb As Label = CType(ctr, Label)
                    lb.Text = String.Empty
                End If
            Next

            ' The list is reloaded so the deleted failure mode no longer appears in it.
            Call PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Shows an HTML page of the terms used in the severity texts in wb1, which covers the form's
    ''' top-left area. The New, Save, Delete and Definitions buttons are hidden so that cmdCloseRTB
    ''' is the only visible way back.
    ''' </summary>
    Private Sub cmdDefinitions_Click(sender As Object, e As EventArgs) Handles cmdDefinitions.Click
        wb1.Visible = True
        wb1.BringToFront()
        wb1.Top = 0
        wb1.Left = 0
        ' The browser is sized from Panel31, minus 50 pixels in height. This leaves a strip at the
        ' bottom where cmdCloseRTB is placed.
        wb1.Height = Panel31.Height - 50
        wb1.Width = Panel31.Width
        cmdNewFM.Visible = False
        cmdSaveFM.Visible = False
        cmdDeleteFM.Visible = False
        cmdDefinitions.Visible = False
        cmdCloseRTB.Visible = True
        ' The close button sits one button-width in from Panel31's right edge and flush with its
        ' bottom edge. For example, a 1000-pixel-wide panel with an 80-pixel button gives Left =
        ' 840.
        cmdCloseRTB.Left = Panel31.Width - cmdCloseRTB.Width * 2
        cmdCloseRTB.Top = Panel31.Height - cmdCloseRTB.Height

        ' The page is built as one HTML string, with bold headings and double line breaks between
        ' entries, and written into the browser.
        Dim textConversion As String = "<html><body>"
        textConversion &= "<b>Vehicle:</b> Specifies that this pertains to a failure mode in the context of a vehicle, meaning an automobile or any other type of vehicle.<br><br>"

        textConversion &= "<b>Slightly objectionable:</b><br>"
        textConversion &= "This term suggests a mild level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that there are minor issues present that may be noticeable, but they do not significantly impact the overall user experience or perception. Users might perceive these issues, but they are unlikely to be a major cause for concern.<br><br>"

        textConversion &= "<b>Moderately objectionable:</b><br>"
        textConversion &= "This term indicates a moderate level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that there are noticeable issues that can moderately impact the user experience or perception. These issues may be more prominent than those considered 'slightly objectionable' and may require attention or improvement to enhance the overall product or service quality. Users are likely to be affected by these issues but may still find the experience acceptable to some extent.<br><br>"

        textConversion &= "<b>Very objectionable:</b><br>"
        textConversion &= "This term indicates a high level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that any issues related to these aspects would be highly noticeable and negatively impact the user experience or perception.<br><br>"

        textConversion &= "<b>Appearance:</b><br>"
        textConversion &= "Refers to the visual aspects of the product or system. Any failure mode that leads to a very objectionable appearance may include issues like visible defects, irregularities, or poor aesthetics.<br><br>"

        textConversion &= "<b>Sound:</b><br>"
        textConversion &= "Relates to any audible aspects. A failure mode in sound might involve noises, sounds, or disruptions that are perceived as highly objectionable by users.<br><br>"

        textConversion &= "<b>Vibration:</b><br>"
        textConversion &= "Refers to undesired movements or oscillations. A failure mode in vibration might involve excessive or uncomfortable shaking or vibrating that is considered very objectionable.<br><br>"

        textConversion &= "<b>Harshness:</b><br>"
        textConversion &= "This term often refers to an unpleasant or rough quality, and in the context of FMEA, it could encompass various negative experiences related to the product or system.<br><br>"

        textConversion &= "<b>Haptics:</b><br>"
        textConversion &= "Involves the sense of touch and the tactile feedback experienced by users. Failure modes related to haptics could include issues with touch interfaces, buttons, or any physical interactions that are perceived as very objectionable.<br><br>"

        textConversion &= "<b>Primary Vehicle Function:</b><br>"
        textConversion &= "Refers to a fundamental aspect of the vehicle that is crucial for normal driving. Examples include the engine, braking system, steering system, or any other component directly related to the basic operation and safety of the vehicle.<br><br>"

        textConversion &= "<b>Secondary Function:</b><br>"
        textConversion &= "Refers to features or functions of the vehicle that are not directly related to its primary purpose (such as transportation). Secondary functions could include aspects like entertainment systems, air conditioning, power windows, or other non-critical but important features.<br><br>"

        textConversion &= "<b>Loss:</b><br>"
        textConversion &= "Indicates a complete failure or absence of the secondary function. This means that the secondary function, which may not be critical for the basic operation of the vehicle but contributes to its overall functionality or user experience, is no longer available.<br><br>"

        textConversion &= "<b>Degradation:</b><br>"
        textConversion &= "Suggests a reduction in quality, effectiveness, or performance of the primary vehicle function. This implies that the function may still be operational, but its performance has declined.<br><br>"

        textConversion &= "<b>Necessary for Normal Driving:</b><br>"
        textConversion &= "Indicates that the affected function is integral to the standard, safe operation of the vehicle. In other words, the degradation of this function could impact the vehicle's ability to operate under normal driving conditions.<br><br>"

        textConversion &= "<b>Expected Service Life:</b><br>"
        textConversion &= "Specifies that this potential failure mode is considered over the anticipated lifespan of the vehicle. The degradation is expected to occur within the normal wear and tear limits over time.<br><br>"

        textConversion &= "<b>Emissions Standards:</b><br>"
        textConversion &= "Vehicles are often required to meet specific emissions standards to minimize environmental impact. Noncompliance in this area may result in higher levels of pollutants being released into the atmosphere.<br><br>"

        textConversion &= "<b>Safety Regulations:</b><br>"
        textConversion &= "Vehicles must adhere to safety standards to protect occupants and other road users. Noncompliance may involve issues with braking systems, airbags, crashworthiness, or other safety-critical components.<br><br>"

        textConversion &= "<b>Fuel Efficiency Standards:</b><br>"
        textConversion &= "In some regions, vehicles are required to meet certain fuel efficiency or energy consumption standards to promote sustainability and reduce environmental impact.<br><br>"

        textConversion &= "<b>Registration and Licensing Regulations:</b><br>"
        textConversion &= "Noncompliance with regulations related to vehicle registration, licensing, or documentation can lead to legal issues and penalties.<br><br>"

        textConversion &= "<b>Noise Regulations:</b><br>"
        textConversion &= "Some regions have regulations governing the permissible noise levels generated by vehicles. Noncompliance in this area may lead to noise pollution violations.<br><br>"

        textConversion &= "<b>Vehicle Recalls:</b><br>"
        textConversion &= "Noncompliance with safety standards or the identification of defects may lead to vehicle recalls to address potential hazards.<br><br>"

        textConversion &= "<b>Affects Safe Operation:</b><br>"
        textConversion &= "Implies that the identified failure mode has the potential to compromise the safe operation of the vehicle. This could include issues with critical components like brakes, steering, engine, or other systems necessary for the proper functioning of the vehicle.<br><br>"

        textConversion &= "<b>Other Vehicles:</b><br>"
        textConversion &= "Indicates that the consequences of the failure could extend beyond the affected vehicle to impact other vehicles on the road. This could result in increased risk of accidents or collisions.<br><br>"

        textConversion &= "<b>Health of Driver or Passenger(s):</b><br>"
        textConversion &= "Suggests that the failure mode poses a threat to the well-being of the individuals inside the vehicle. This could include risks of injury or harm to the driver and passengers.<br><br>"

        textConversion &= "<b>Road Users:</b><br>"
        textConversion &= "Refers to anyone using the road, including other drivers, cyclists, and motorcyclists. The failure mode may have consequences that affect the safety of these road users.<br><br>"

        textConversion &= "<b>Pedestrians:</b><br>"
        textConversion &= "Indicates that pedestrians may also be at risk due to the identified failure mode. This could include scenarios where the vehicle poses a danger to individuals walking near or across the road.<br><br>"

        textConversion &= "</body></html>"

        ' DocumentText loads the built string as the page; wb1.Document stays Nothing until a
        ' navigation completes, so it cannot be written to straight after Navigate.
        wb1.DocumentText = textConversion
    End Sub

End Class
