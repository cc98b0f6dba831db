Imports ADODB
Partial Public Class frmFMEA5
    Inherits Form

    ''' <summary>
    ''' Positions the tab page controls from the sizes of Panel11 and the tab control. Each control
    ''' is chained off the one placed before it, so the order of the statements matters: a control
    ''' must be placed before anything reads its Top, Left, Width or Height. cmbSCMark and lblSev_3
    ''' are never moved here, so their designer positions anchor the middle of Panel31.
    ''' </summary>
    Sub Layout_TabPage3()
        lstOP2.Top = 2
        ' Sizes are fractions of Panel11, and CInt rounds the result. For example, a panel 600
        ' high and 1000 wide gives a list 420 high and 140 wide.
        lstOP2.Height = CInt(Panel11.Height * 0.7)
        lstOP2.Left = 5
        lstOP2.Width = CInt(Panel11.Width * 0.14)

        lstFM1.Top = lstOP2.Top
        ' lstFM1 sits 5 pixels to the right of lstOP2 and shares its top and height.
        lstFM1.Left = lstOP2.Left + lstOP2.Width + 5
        lstFM1.Height = lstOP2.Height
        ' TabPages is zero-based, so this width is 20% of the fifth page. Panel31 below is sized
        ' from index 3.
        lstFM1.Width = CInt(TC1.TabPages(4).Width * 0.2)

        ' The message label goes under both lists and spans them plus the 5-pixel gap. For
        ' example, lists 140 and 200 wide give a label 345 wide.
        lblMessage2.Top = lstFM1.Top + lstFM1.Height + 5
        lblMessage2.Left = lstOP2.Left
        lblMessage2.Width = lstOP2.Width + lstFM1.Width + 5

        ' Panel31 fills the rest of the tab page to the right of lstFM1, leaving 5 pixels at the
        ' right edge. For example, with a page 1200 wide and lstFM1 ending at 350, Panel31 starts
        ' at 355 and is 845 wide.
        Panel31.Top = lstFM1.Top
        Panel31.Height = TC1.TabPages(3).Height - 10
        Panel31.Left = lstFM1.Left + lstFM1.Width + 5
        Panel31.Width = TC1.TabPages(3).Width - (lstFM1.Left + lstFM1.Width) - 5

        ' Coordinates inside Panel31 are relative to the panel, so 0 and Panel31.Width make this
        ' header stretch across the panel.
        lblPanel31_1.Top = 0
        lblPanel31_1.Left = 0
        lblPanel31_1.Width = Panel31.Width

        ' lblSCMark sits on the same row as cmbSCMark, just to its right. It shows the symbol
        ' decoded in ShowSelectedFMREcord1.
        lblSCMark.Top = cmbSCMark.Top
        lblSCMark.Left = cmbSCMark.Left + cmbSCMark.Width + 2

        lblPanel31_2.Top = cmbSCMark.Top + cmbSCMark.Height + 20
        lblPanel31_2.Left = 0
        lblPanel31_2.Width = Panel31.Width

        ' txtMaxSeverity is raised 5 pixels above its label so the two texts line up on one row.
        lblMaxSeverity.Top = lblSev_3.Top + lblSev_3.Height + 15
        lblMaxSeverity.Left = lblSev_3.Left
        txtMaxSeverity.Top = lblMaxSeverity.Top - 5
        txtMaxSeverity.Left = lblMaxSeverity.Left + lblMaxSeverity.Width + 10

        ' The two description labels are each 15% of the panel height, stacked 2 pixels apart with
        ' a 2-pixel margin on each side. The severity handlers write English into lblSevRating1
        ' and the second-language text into lblSevRating2.
        lblSevRating1.Top = lblMaxSeverity.Top + lblMaxSeverity.Height + 20
        lblSevRating1.Height = CInt(Panel31.Height * 0.15)
        lblSevRating1.Left = 2
        lblSevRating1.Width = Panel31.Width - 4

        lblSevRating2.Top = lblSevRating1.Top + lblSevRating1.Height + 2
        lblSevRating2.Height = lblSevRating1.Height
        lblSevRating2.Left = 2
        lblSevRating2.Width = lblSevRating1.Width

        lblNEFM.Top = lblSevRating2.Top + lblSevRating2.Height + 5
        lblNEFM.Left = 5
        ' The buttons form one row. Each Left depends on the previous button's Left plus Width, so
        ' resizing one button shifts every button after it.
        cmdNewFM.Top = lblNEFM.Top + lblNEFM.Height + 5
        cmdNewFM.Left = 2
        cmdSaveFM.Top = cmdNewFM.Top
        cmdSaveFM.Left = cmdNewFM.Left + cmdNewFM.Width + 2
        cmdDuplicateFM.Top = cmdSaveFM.Top
        cmdDuplicateFM.Left = cmdSaveFM.Left + cmdSaveFM.Width + 2
        cmdDeleteFM.Top = cmdNewFM.Top
        cmdDeleteFM.Left = cmdDuplicateFM.Left + cmdDuplicateFM.Width + 2
        cmdDefinitions.Top = cmdDeleteFM.Top
        cmdDefinitions.Left = cmdDeleteFM.Left + cmdDeleteFM.Width + 2
        ' cmdCloseRTB takes the same spot as cmdDeleteFM. Defaults_Tabpage3 starts it hidden.
        cmdCloseRTB.Top = cmdDeleteFM.Top
        cmdCloseRTB.Left = cmdDeleteFM.Left

    End Sub

    ''' <summary>
    ''' Puts the tab page into its new-entry state. The combos become pick-only and get their first
    ''' item when the list has any. The optimisation inputs and wb1 are switched off, and isnewFMode
    ''' is set True.
    ''' </summary>
    Sub Defaults_Tabpage3()
        ' DropDownList lets the user only pick listed items, so each severity combo's
        ' SelectedIndex always matches an item in its list.
        cmbSeverity1.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSeverity2.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSeverity3.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList

        ' Guarded because assigning index 0 to an empty list throws. Setting the index also raises
        ' SelectedIndexChanged, which for the severity combos rewrites the description labels and
        ' the maximum severity.
        If cmbSeverity1.Items.Count > 0 Then
            cmbSeverity1.SelectedIndex = 0
        End If

        If cmbSeverity2.Items.Count > 0 Then
            cmbSeverity2.SelectedIndex = 0
        End If

        If cmbSeverity3.Items.Count > 0 Then
            cmbSeverity3.SelectedIndex = 0
        End If

        If cmbSCMark.Items.Count > 0 Then
            cmbSCMark.SelectedIndex = 0
        End If

        If cmbStatus.Items.Count > 0 Then
            cmbStatus.SelectedIndex = 0
        End If

        ' The browser wb1 and its close button start hidden, and the symbol label starts blank.
        wb1.Visible = False
        cmdCloseRTB.Visible = False
        lblSCMark.Text = ""
        ' The optimisation inputs start disabled, and nothing in this method enables them.
        txtOpti_Actions.Enabled = False
        dtOpti_Comp.Enabled = False
        cmbNewSRating.Enabled = False
        cmbNewORating.Enabled = False
        cmbNewDRating.Enabled = False

        txtNewAP.Enabled = False
        txtOptiRemarks.Enabled = False
        ' isnewFMode is a form-level flag left True here for the form's other code to read.
        isnewFMode = True

        lblMessage2.Text = ""

        cmbNewDRating.DropDownStyle = ComboBoxStyle.DropDownList
        ' This assignment has no item-count guard like the combos above.
        cmbORating.SelectedIndex = 0
        lblSevRating1.BorderStyle = BorderStyle.None
        lblSevRating2.BorderStyle = BorderStyle.None

    End Sub

    ''' <summary>
    ''' Loads the record SelectedFMRecord1 from table FModes into Panel31. It clears the inputs,
    ''' reads the row over CN5, copies the text fields, sets the severity combos and decodes the SC
    ''' symbol into lblSCMark. It then closes the recordset and connection and recalculates the
    ''' maximum severity. The combos' change handlers refresh the description labels and
    ''' txtMaxSeverity as their indexes are set.
    ''' </summary>
    Sub ShowSelectedFMREcord1()
        Dim strSymbolType As String
        Dim bSymbolType As Byte = 0

        ' A part or failure-mode id of 0 means nothing is selected, so the controls keep their
        ' current contents.
        If SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Then
            Exit Sub
        End If

        ' Every combo in the panel goes back to its first item, and each change raises that
        ' combo's SelectedIndexChanged handler.
        For Each TB As Control In Me.Panel31.Controls
            If TypeOf TB Is ComboBox Then
                Dim txt1 As ComboBox = TB
                txt1.SelectedIndex = 0
            End If
        Next

        For Each TB As Control In Me.Panel31.Controls
            If TypeOf TB Is TextBox Then
                Dim txt1 As TextBox = TB
                txt1.Text = String.Empty
            End If
        Next
        ' Leftovers from an earlier load are closed first, because ADODB raises an error when Open
        ' is called on an already open Recordset.
        If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then CN5.Close()
        If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes1.Close()

        ConnectCN5()
        ' The id is appended as a number. Only the first matching row is read below.
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1

        ' Cursor type 1 is adOpenKeyset and lock type 3 is adLockOptimistic. A keyset cursor
        ' reports a real RecordCount, which the next test relies on; a forward-only cursor reports
        ' -1.
        rsFModes1.Open(QueryString, CN5, 1, 3)

        ' When no row matches, the method returns with the controls just cleared.
        If rsFModes1.RecordCount = 0 Then
            rsFModes1.Close()
            CN5.Close()
            Exit Sub
        Else
            rsFModes1.MoveFirst()
        End If

        ' The text boxes and severity combos are reset again, so fields that are null or empty in
        ' the row end up blank or at index 0.
        For Each TB As Control In Me.Panel31.Controls
            If TypeOf TB Is TextBox Then
                Dim TC1 As TextBox = TB
                TC1.Text = String.Empty
            End If
        Next

        If cmbSeverity1.Items.Count > 0 Then
            cmbSeverity1.SelectedIndex = 0
        End If

        If cmbSeverity2.Items.Count > 0 Then
            cmbSeverity2.SelectedIndex = 0
        End If

        If cmbSeverity3.Items.Count > 0 Then
            cmbSeverity3.SelectedIndex = 0
        End If

        ' Each text field is copied only when it is neither DBNull nor an empty string. Otherwise
        ' its box stays blank from the clearing above.
        If Not IsDBNull(rsFModes1.Fields("FM").Value) Then
            If rsFModes1.Fields("FM").Value <> "" Then txtFM.Text = rsFModes1.Fields("FM").Value
        End If


        If Not IsDBNull(rsFModes1.Fields("FEPlant").Value) Then
            If rsFModes1.Fields("FEPlant").Value <> "" Then txtFE_Plant.Text = rsFModes1.Fields("FEPlant").Value
        End If

        If Not IsDBNull(rsFModes1.Fields("FECustomer").Value) Then
            If rsFModes1.Fields("FECustomer").Value <> "" Then txtFE_Customer.Text = rsFModes1.Fields("FECustomer").Value
        End If

        If Not IsDBNull(rsFModes1.Fields("FEEndUser").Value) Then
            If rsFModes1.Fields("FEEndUser").Value <> "" Then txtFE_EU.Text = rsFModes1.Fields("FEEndUser").Value
        End If


        ' The stored severity is the combo index itself. A stored 7 selects index 7, and the
        ' handler then shows "Severity 7". The stored value must lie within the combo's item
        ' range.
        If Not IsDBNull(rsFModes1.Fields("S1").Value) Then
            cmbSeverity1.SelectedIndex = CInt(rsFModes1.Fields("S1").Value)
        End If

        If Not IsDBNull(rsFModes1.Fields("S2").Value) Then
            cmbSeverity2.SelectedIndex = CInt(rsFModes1.Fields("S2").Value)
        End If

        If Not IsDBNull(rsFModes1.Fields("S3").Value) Then
            cmbSeverity3.SelectedIndex = CInt(rsFModes1.Fields("S3").Value)
        End If

        ' Resetting first means a missing or unknown symbol type leaves lblSCMark blank.
        bSymbolType = 0 : strSymbolType = ""

        ' SCSymbolType chooses how SCSymbolValue is read. Type 1 shows the value as text, and type
        ' 2 treats it as a decimal character code. Any other type, and any null or empty type
        ' field, blanks the label.
        If Not IsDBNull(rsFModes1.Fields("SCSymbolType").Value) Then
            If rsFModes1.Fields("SCSymbolType").Value <> "" Then
                ' The field value is converted to Byte, so the type must be a whole number from 0
                ' to 255.
                bSymbolType = rsFModes1.Fields("SCSymbolType").Value

                If Not IsDBNull(rsFModes1.Fields("SCSymbolValue").Value) Then
                    strSymbolType = rsFModes1.Fields("SCSymbolValue").Value.ToString
                End If
                ' The mark list is set back to the stored mark (stored type = item type + 1), so a
                ' later Save keeps it.
                For Each item As Object In cmbSCMark.Items
                    Dim mark As ComboBoxItemWithTag = TryCast(item, ComboBoxItemWithTag)
                    If mark IsNot Nothing AndAlso mark.SymbolType + 1 = bSymbolType AndAlso mark.SymbolValue = strSymbolType Then cmbSCMark.SelectedItem = mark
                Next

                ' For example, type 2 with value "65" parses to 65, and ChrW(65) shows "A". Text
                ' that doesn't parse as an integer blanks the label.
                Select Case bSymbolType
                    'Symbol stored directly as text
                    Case 1 : lblSCMark.Text = strSymbolType
                        ' Character code of the symbol stored in strSymbolType
                    Case 2 : Dim charCode As Integer

                        ' Use Integer.TryParse to safely convert the string to an integer
                        If Integer.TryParse(strSymbolType, charCode) AndAlso charCode >= -32768 AndAlso charCode <= 65535 Then

                            ' Use ChrW() function to get the character from the character code
                            lblSCMark.Text = ChrW(charCode).ToString

                        Else
                            ' Handle the case where the string cannot be converted to an integer
                            lblSCMark.Text = ""
                        End If
                    Case Else
                        lblSCMark.Text = ""

                End Select
            Else
                lblSCMark.Text = ""
            End If
        Else
            lblSCMark.Text = ""
        End If


        ' The recordset and connection are closed so the next load, and the checks at its start,
        ' begin from a closed state.
        If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes1.Close()

        If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then CN5.Close()

        ' This runs after all three severities are set. It doesn't write txtMaxSeverity itself;
        ' the severity handlers do that when their index changes.
        CalMaxSeverity()

    End Sub

    ' tab page 3 events

    Private Sub cmbSeverity1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeverity1.SelectedIndexChanged
        ' Describes the plant-level severity. It stores the combo index in Severity1, using 0 when
        ' nothing is selected. It picks an English line and three translations for ratings 1 to 10
        ' and shows the English in lblSevRating1 and the chosen translation in lblSevRating2. Last
        ' it refreshes the maximum severity and the AP colour.
        Dim sS1 As String
        Dim strSecondS1 As String = ""

        Dim strSecondS2 As String = ""
        Dim strSecondS3 As String = ""

        ' The header uses the raw index, so with no selection it reads "At plant; Severity -1".
        sS1 = "At plant; Severity " & cmbSeverity1.SelectedIndex & vbCrLf

        If cmbSeverity1.SelectedIndex >= 0 Then
            ' Severity1 is form-level state read by CalMaxSeverity.
            Severity1 = cmbSeverity1.SelectedIndex
        Else
            Severity1 = 0
        End If

        ' A rating of 0, or anything outside 1 to 10, matches no case. The label then shows only
        ' the header, and the translations stay empty.
        Select Case Severity1
            Case 1 : sS1 = sS1 & "No noticeable effect due to failure mode."
                strSecondS1 = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं पड़ता।"
                strSecondS2 = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"

            Case 2 : sS1 = sS1 & "Minor inconvenience, but operation or assembly can continue."
                strSecondS1 = "थोड़ी असुविधा हो सकती है, लेकिन संचालन या असेंबली जारी रह सकती है।"
                strSecondS2 = "சிறிய சிரமம், ஆனால் செயல்பாடு அல்லது ஒன்று சேர்த்தல் தொடரலாம்."
                strSecondS3 = "ਥੋੜੀ ਬੇਆਰਾਮੀ ਹੋ ਸਕਦੀ ਹੈ, ਪਰ ਓਪਰੇਸ਼ਨ ਜਾਂ ਅਸੈਂਬਲੀ ਜਾਰੀ ਰਹਿ ਸਕਦੀ ਹੈ।"

            Case 3 : sS1 = sS1 & "Some components might need rework before they can be used."
                strSecondS1 = "कुछ घटकों को उपयोग से पहले पुनः कार्य करने की आवश्यकता हो सकती है।"
                strSecondS2 = "சில பகுதிகள் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டியிருக்கலாம்."
                strSecondS3 = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨ ਦੀ ਲੋੜ ਹੋ ਸਕਦੀ ਹੈ।"

            Case 4 : sS1 = sS1 & "All parts must be reworked before use."
                strSecondS1 = "सभी भागों को उपयोग से पहले पुनः कार्य करने की आवश्यकता होती है।"
                strSecondS2 = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டும்."
                strSecondS3 = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"

            Case 5 : sS1 = sS1 & "A few parts need to be repaired offline before approval."
                strSecondS1 = "कुछ भागों को ऑफ़लाइन मरम्मत की आवश्यकता होती है, फिर स्वीकृति मिलती है।"
                strSecondS2 = "குறிப்பிட்ட சில பாகங்கள் ஒப்புதலுக்கு முன் ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                strSecondS3 = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਮਨਜ਼ੂਰੀ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਰੀਪੇਅਰ ਕਰਨ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ।"

            Case 6 : sS1 = sS1 & "All parts require offline rework before they can be used."
                strSecondS1 = "सभी भागों को उपयोग से पहले ऑफ़लाइन पुनः कार्य करने की आवश्यकता होती है।"
                strSecondS2 = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                strSecondS3 = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"

            Case 7 : sS1 = sS1 & "Sorting is needed, some parts are scrapped, process flow is affected, and additional manpower is required."
                strSecondS1 = "छँटाई आवश्यक है, कुछ भाग स्क्रैप होते हैं, प्रक्रिया प्रभावित होती है और अतिरिक्त श्रम की आवश्यकता होती है।"
                strSecondS2 = "தேர்வு செய்யத் தேவை, சில பகுதிகள் கழிக்கப்படுகின்றன, செயல்முறை பாதிக்கப்படுகிறது, கூடுதல் மனிதவள தேவைப்படுகிறது."
                strSecondS3 = "ਛਾਂਟੀ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ, ਕੁਝ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ, ਪ੍ਰਕਿਰਿਆ ਪ੍ਰਭਾਵਿਤ ਹੁੰਦੀ ਹੈ, ਤੇ ਵਾਧੂ ਮਜ਼ਦੂਰ ਚਾਹੀਦੇ ਹਨ।"

            Case 8 : sS1 = sS1 & "All parts are scrapped; failure mode might lead to compliance issues or ongoing health and safety risks."
                strSecondS1 = "सभी भाग स्क्रैप किए जाते हैं; फेलर मोड़ से अनुपालन समस्याएँ या दीर्घकालिक स्वास्थ्य और सुरक्षा जोखिम हो सकते हैं।"
                strSecondS2 = "எல்லா பாகங்களும் கழிக்கப்படுகின்றன; தோல்வி பயன்முறை ஒழுங்குமுறை பிரச்சினைகளுக்கு அல்லது தொடர்ந்து உடல்நலம் மற்றும் பாதுகாப்பு அபாயங்களுக்கு வழிவகுக்கும்."
                strSecondS3 = "ਸਭ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ; ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਮੁੱਦਿਆਂ ਜਾਂ ਲਗਾਤਾਰ ਸਿਹਤ ਅਤੇ ਸੁਰੱਖਿਆ ਖਤਰਨਾ ਹੋ ਸਕਦਾ ਹੈ।"

            Case 9 : sS1 = sS1 & "Failure mode might result in regulatory non-compliance."
                strSecondS1 = "फेलर मोड़ से नियामक अनुपालन न होने की स्थिति उत्पन्न हो सकती है।"
                strSecondS2 = "தோல்வி பயன்முறை ஒழுங்குமுறை முறையின்மை உருவாக்கலாம்."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਲਾਭ ਉਲੰਘਣਾ ਹੋ ਸਕਦੀ ਹੈ।"

            Case 10 : sS1 = sS1 & "Failure could cause serious health or safety risks for workers."
                strSecondS1 = "फेलर मोड़ से श्रमिकों के लिए गंभीर स्वास्थ्य या सुरक्षा जोखिम हो सकता है।"
                strSecondS2 = "தோல்வி தொழிலாளர்களுக்கு கடுமையான உடல்நலம் அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"

        End Select

        ' lblSevRating1 and lblSevRating2 are shared with cmbSeverity2's handler, so they show
        ' whichever severity changed last.
        lblSevRating1.Text = sS1

        ' Option 1 picks strSecondS1 (Devanagari), option 2 picks strSecondS3 (Gurmukhi) and
        ' option 3 picks strSecondS2 (Tamil), so the variable numbering differs from the option
        ' numbering. Any other option value leaves lblSevRating2 as it was.
        Select Case SecondLanguageOption
            Case 0 : lblSevRating2.Text = ""
            Case 1 : lblSevRating2.Text = strSecondS1
            Case 2 : lblSevRating2.Text = strSecondS3
            Case 3 : lblSevRating2.Text = strSecondS2
        End Select

        ' isOptimisationRating is cleared before showAPColour1 runs below.
        isOptimisationRating = False

        CalMaxSeverity()

        ' A MaxSeverity of 0 is shown as "?" instead of a number.
        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else
            txtMaxSeverity.Text = "?"
        End If

        ' The AP colour is refreshed only from this plant-level handler, not from the
        ' customer-plant handler.
        showAPColour1()
    End Sub

    ''' <summary>
    ''' The customer-plant counterpart of cmbSeverity1's handler, writing Severity2 with its own ten
    ''' descriptions. Unlike that handler, it doesn't touch isOptimisationRating or call
    ''' showAPColour1.
    ''' </summary>
    Private Sub cmbSeverity2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeverity2.SelectedIndexChanged
        Dim sS2 As String
        Dim strSecondS1 As String = ""

        Dim strSecondS2 As String = ""
        Dim strSecondS3 As String = ""


        ' The header wording differs from the plant version, with a colon after "Severity". With
        ' no selection it reads "Severity: -1".
        sS2 = "At Customer Plant; Severity: " & cmbSeverity2.SelectedIndex & vbCrLf

        If cmbSeverity2.SelectedIndex >= 0 Then
            ' Severity2 is form-level state read by CalMaxSeverity. An index of -1, meaning no
            ' selection, is stored as 0.
            Severity2 = cmbSeverity2.SelectedIndex
        Else
            Severity2 = 0
        End If

        ' As in the plant handler, ratings outside 1 to 10 show only the header, with no
        ' second-language text.
        Select Case Severity2
            Case 1 : sS2 = sS2 & "No noticeable effect due to failure mode."
                strSecondS1 = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं है।"
                strSecondS2 = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"

            Case 2 : sS2 = sS2 & "No corrective action required. No further defective parts expected. Sorting not required."
                strSecondS1 = "कोई सुधारात्मक कार्रवाई आवश्यक नहीं। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                strSecondS2 = "எந்த திருத்த செயல்பாடுகளும் தேவை இல்லை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                strSecondS3 = "ਕੋਈ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਨਹੀਂ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"

            Case 3 : sS2 = sS2 & "Minor corrective action required. No further defective parts expected. Sorting not required."
                strSecondS1 = "थोड़ी सुधारात्मक कार्रवाई की आवश्यकता है। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                strSecondS2 = "சிறிய திருத்த செயல்பாடு தேவை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                strSecondS3 = "ਥੋੜੀ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਹੈ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"

            Case 4 : sS2 = sS2 & "Major corrective action required. No further defective parts expected. Sorting not required."
                strSecondS1 = "बड़ी सुधारात्मक कार्रवाई की आवश्यकता है। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                strSecondS2 = "பெரிய திருத்த செயல்பாடு தேவை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                strSecondS3 = "ਵੱਡੀ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਹੈ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"

            Case 5 : sS2 = sS2 & "Some defective parts found. Sorting required but no line shutdown."
                strSecondS1 = "कुछ दोषपूर्ण भाग मिले। छँटाई आवश्यक लेकिन उत्पादन लाइन बंद नहीं होगी।"
                strSecondS2 = "சில குறைபாடுள்ள பாகங்கள் கண்டுபிடிக்கப்பட்டன. தேடல் தேவை ஆனால் வரிசை நிறுத்தம் இல்லை."
                strSecondS3 = "ਕੁਝ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਮਿਲੇ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਪਰ ਉਤਪਾਦਨ ਲਾਈਨ ਬੰਦ ਨਹੀਂ।"

            Case 6 : sS2 = sS2 & "Customer line shutdown due to failure mode for up to 1 hour."
                strSecondS1 = "फेलर मोड़ के कारण ग्राहक की उत्पादन लाइन 1 घंटे तक बंद।"
                strSecondS2 = "தோல்வி பயன்முறையால் வாடிக்கையாளர் வரிசை 1 மணி நேரம் வரை நிறுத்தப்பட்டது."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਗ੍ਰਾਹਕ ਦੀ ਉਤਪਾਦਨ ਲਾਈਨ 1 ਘੰਟੇ ਤੱਕ ਬੰਦ।"

            Case 7 : sS2 = sS2 & "Customer line shutdown for more than 1 hour. May cause regulatory noncompliance."
                strSecondS1 = "फेलर मोड़ के कारण 1 घंटे से अधिक उत्पादन लाइन बंद। नियामक गैर-अनुपालन का कारण बन सकता है।"
                strSecondS2 = "தோல்வி பயன்முறையால் 1 மணி நேரத்திற்கும் மேல் வாடிக்கையாளர் வரிசை நிறுத்தப்பட்டது. ஒழுங்குமுறை முறையின்மை ஏற்படலாம்."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ 1 ਘੰਟੇ ਤੋਂ ਵੱਧ ਉਤਪਾਦਨ ਲਾਈਨ ਬੰਦ। ਨਿਯਮ ਲੰਘਣਾ ਹੋ ਸਕਦਾ ਹੈ।"

            Case 8 : sS2 = sS2 & "Customer line shutdown beyond full production shift. May require field repair or replacement."
                strSecondS1 = "ग्राहक उत्पादन लाइन पूर्ण शिफ्ट से अधिक बंद। मरम्मत या प्रतिस्थापन की आवश्यकता हो सकती है।"
                strSecondS2 = "வாடிக்கையாளர் வரிசை முழு தயாரிப்பு மாற்றத்திற்கும் மேலாக நிறுத்தப்பட்டது. திருத்தம் அல்லது மாற்றம் தேவைப்படலாம்."
                strSecondS3 = "ਗ੍ਰਾਹਕ ਦੀ ਉਤਪਾਦਨ ਲਾਈਨ ਪੂਰੀ ਸ਼ਿਫਟ ਤੋਂ ਵੱਧ ਬੰਦ। ਮੌਕੇ 'ਤੇ ਮੁਰੰਮਤ ਜਾਂ ਬਦਲਾਵ ਲੋੜੀਂਦੇ ਹੋ ਸਕਦੇ ਹਨ।"

            Case 9 : sS2 = sS2 & "Failure mode may cause regulatory noncompliance at the customer plant."
                strSecondS1 = "फेलर मोड़ ग्राहक संयंत्र में नियामक गैर-अनुपालन का कारण बन सकता है।"
                strSecondS2 = "தோல்வி பயன்முறை வாடிக்கையாளர் ஆலைக்கு ஒழுங்குமுறை முறையின்மை ஏற்படுத்தலாம்."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਗ੍ਰਾਹਕ ਪਲਾਂਟ ਵਿੱਚ ਆਈਨੀ ਲੰਘਣਾ ਹੋ ਸਕਦਾ ਹੈ।"

            Case 10 : sS2 = sS2 & "Failure may result in acute health and/or safety risk for operators at the customer plant."
                strSecondS1 = "फेलर मोड़ से ग्राहक संयंत्र में श्रमिकों के लिए गंभीर स्वास्थ्य और/या सुरक्षा जोखिम हो सकता है।"
                strSecondS2 = "தோல்வி வாடிக்கையாளர் ஆலையில் தொழிலாளர்களுக்கு கடுமையான உடல்நலம் மற்றும்/அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                strSecondS3 = "ਫੇਲਰ ਮੋਡ ਗ੍ਰਾਹਕ ਪਲਾਂਟ ਵਿੱਚ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਅਤੇ/ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"

        End Select

        ' This overwrites any plant-level description in the same label.
        lblSevRating1.Text = sS2

        ' The option mapping matches the plant handler: 1 shows Devanagari, 2 Gurmukhi and 3
        ' Tamil.
        Select Case SecondLanguageOption
            Case 0 : lblSevRating2.Text = ""
            Case 1 : lblSevRating2.Text = strSecondS1
            Case 2 : lblSevRating2.Text = strSecondS3
            Case 3 : lblSevRating2.Text = strSecondS2
        End Select

        ' The maximum is recalculated after Severity2 changes, so txtMaxSeverity follows edits to
        ' either combo.
        CalMaxSeverity()

        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else
            txtMaxSeverity.Text = "?"
        End If

    End Sub

End Class
