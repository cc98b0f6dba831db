' Severity for a failure mode is rated with three combo boxes: one for the effect at the plant,
' one at the customer plant and one for the end user. Each choice becomes an English description
' in lblSevRating1, with an optional translation in lblSevRating2. Every handler first stores its
' combo's index in Severity1, Severity2 or Severity3, then calls CalMaxSeverity, which reads all
' three fields and sets MaxSeverity; the handler then shows that value, or "?", in txtMaxSeverity.
' The three handlers share the description labels, so lblSevRating1 describes whichever combo
' changed last. cmdNewFM_Click prepares a new record by clearing Panel31's text boxes and moving
' all three combos back to index 0, which the severity logic treats as unrated.
Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

#Region "mnuRating1 Click Event "

    ''' <summary>
    ''' Runs on a new plant-level choice: the index becomes Severity1 and picks one of ten
    ''' descriptions, then the maximum severity is refreshed and showAPColour1 is called.
    ''' </summary>
    Private Sub cmbSeverity1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeverity1.SelectedIndexChanged

        ' lblMessage1 builds the English text for lblSevRating1, while the three lblMessage2_
        ' strings hold translations, of which SecondLanguageOption picks at most one.
        Dim lblMessage1 As String
        Dim lblMessage2_1, lblMessage2_2, lblMessage2_3 As String

        ' The header shows the raw combo index, the same number stored as Severity1 whenever the
        ' index is not negative, so index 6 reads "At plant; Severity 6".
        lblMessage1 = "At plant; Severity " & cmbSeverity1.SelectedIndex & vbCrLf

        ' The translations start empty so that an index with no matching Case, such as 0, blanks
        ' lblSevRating2 instead of leaving an older translation on screen.
        lblMessage2_1 = ""
        lblMessage2_2 = ""
        lblMessage2_3 = ""

        ' SelectedIndex is -1 when nothing is selected, and that is mapped to 0, the same unrated
        ' value as index 0, so CalMaxSeverity treats both alike.
        If cmbSeverity1.SelectedIndex >= 0 Then
            Severity1 = CByte(cmbSeverity1.SelectedIndex)
        Else : Severity1 = 0
        End If


        ' Cases are offset by one: Severity1 = 1 lands on Case 0 and Severity1 = 10 on Case 9. An
        ' unrated 0 falls below Case 0 and an index above 10 goes past Case 9, so in both cases
        ' only the header line is shown.
        Select Case Severity1 - 1
            Case 0
                lblMessage1 = lblMessage1 & "No noticeable effect due to failure mode."
                lblMessage2_1 = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं पड़ता।"
                lblMessage2_3 = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"
            Case 1
                lblMessage1 = lblMessage1 & "Minor inconvenience, but operation or assembly can continue."
                lblMessage2_1 = "थोड़ी असुविधा हो सकती है, लेकिन संचालन या असेंबली जारी रह सकती है।"
                lblMessage2_3 = "சிறிய சிரமம், ஆனால் செயல்பாடு அல்லது ஒன்று சேர்த்தல் தொடரலாம்."
                lblMessage2_2 = "ਥੋੜੀ ਬੇਆਰਾਮੀ ਹੋ ਸਕਦੀ ਹੈ, ਪਰ ਓਪਰੇਸ਼ਨ ਜਾਂ ਅਸੈਂਬਲੀ ਜਾਰੀ ਰਹਿ ਸਕਦੀ ਹੈ।"
            Case 2
                lblMessage1 = lblMessage1 & "Some components might need rework before they can be used."
                lblMessage2_1 = "कुछ घटकों को उपयोग से पहले पुनः कार्य करने की आवश्यकता हो सकती है।"
                lblMessage2_3 = "சில பகுதிகள் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டியிருக்கலாம்."
                lblMessage2_2 = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨ ਦੀ ਲੋੜ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 3
                lblMessage1 = lblMessage1 & "All parts must be reworked before use."
                lblMessage2_1 = "सभी भागों को उपयोग से पहले पुनः कार्य करने की आवश्यकता होती है।"
                lblMessage2_3 = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டும்."
                lblMessage2_2 = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            ' Worked example: picking index 5 stores Severity1 = 5, 5 - 1 = 4 lands here, and the
            ' label reads the header followed by the offline-repair sentence.
            Case 4
                lblMessage1 = lblMessage1 & "A few parts need to be repaired offline before approval."
                lblMessage2_1 = "कुछ भागों को ऑफ़लाइन मरम्मत की आवश्यकता होती है, फिर स्वीकृति मिलती है।"
                lblMessage2_3 = "குறிப்பிட்ட சில பாகங்கள் ஒப்புதலுக்கு முன் ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                lblMessage2_2 = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਮਨਜ਼ੂਰੀ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਰੀਪੇਅਰ ਕਰਨ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ।"
            Case 5
                lblMessage1 = lblMessage1 & "All parts require offline rework before they can be used."
                lblMessage2_1 = "सभी भागों को उपयोग से पहले ऑफ़लाइन पुनः कार्य करने की आवश्यकता होती है।"
                lblMessage2_3 = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                lblMessage2_2 = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            Case 6
                lblMessage1 = lblMessage1 & "Sorting is needed, some parts are scrapped, process flow is affected, and additional manpower is required."
                lblMessage2_1 = "छँटाई आवश्यक है, कुछ भाग स्क्रैप होते हैं, प्रक्रिया प्रभावित होती है और अतिरिक्त श्रम की आवश्यकता होती है।"
                lblMessage2_3 = "தேர்வு செய்யத் தேவை, சில பகுதிகள் கழிக்கப்படுகின்றன, செயல்முறை பாதிக்கப்படுகிறது, கூடுதல் மனிதவள தேவைப்படுகிறது."
                lblMessage2_2 = "ਛਾਂਟੀ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ, ਕੁਝ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ, ਪ੍ਰਕਿਰਿਆ ਪ੍ਰਭਾਵਿਤ ਹੁੰਦੀ ਹੈ, ਤੇ ਵਾਧੂ ਮਜ਼ਦੂਰ ਚਾਹੀਦੇ ਹਨ।"
            Case 7
                lblMessage1 = lblMessage1 & "All parts are scrapped; failure mode might lead to compliance issues or ongoing health and safety risks."
                lblMessage2_1 = "सभी भाग स्क्रैप किए जाते हैं; फेलर मोड़ से अनुपालन समस्याएँ या दीर्घकालिक स्वास्थ्य और सुरक्षा जोखिम हो सकते हैं।"
                lblMessage2_3 = "எல்லா பாகங்களும் கழிக்கப்படுகின்றன; தோல்வி பயன்முறை ஒழுங்குமுறை பிரச்சினைகளுக்கு அல்லது தொடர்ந்து உடல்நலம் மற்றும் பாதுகாப்பு அபாயங்களுக்கு வழிவகுக்கும்."
                lblMessage2_2 = "ਸਭ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ; ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਮੁੱਦਿਆਂ ਜਾਂ ਲਗਾਤਾਰ ਸਿਹਤ ਅਤੇ ਸੁਰੱਖਿਆ ਖਤਰਨਾ ਹੋ ਸਕਦਾ ਹੈ।"
            Case 8
                lblMessage1 = lblMessage1 & "Failure mode might result in regulatory non-compliance."
                lblMessage2_1 = "फेलर मोड़ से नियामक अनुपालन न होने की स्थिति उत्पन्न हो सकती है।"
                lblMessage2_3 = "தோல்வி பயன்முறை ஒழுங்குமுறை முறையின்மை உருவாக்கலாம்."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਲਾਭ ਉਲੰਘਣਾ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 9
                lblMessage1 = lblMessage1 & "Failure could cause serious health or safety risks for workers."
                lblMessage2_1 = "फेलर मोड़ से श्रमिकों के लिए गंभीर स्वास्थ्य या सुरक्षा जोखिम हो सकता है।"
                lblMessage2_3 = "தோல்வி தொழிலாளர்களுக்கு கடுமையான உடல்நலம் அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"
        End Select


        ' Written on every change, so an unrated choice still replaces the previous description
        ' with the header alone.
        lblSevRating1.Text = lblMessage1

        ' 0 means no second language and blanks the label, while 1, 2 and 3 show lblMessage2_1
        ' (Hindi), lblMessage2_2 (Punjabi) and lblMessage2_3 (Tamil). The Case blocks above assign
        ' them in the order _1, _3, _2, so match them by variable name, not position. Any other
        ' value leaves lblSevRating2 unchanged.
        Select Case SecondLanguageOption
            Case 0 : lblSevRating2.Text = ""
            Case 1 : lblSevRating2.Text = lblMessage2_1
            Case 2 : lblSevRating2.Text = lblMessage2_2
            Case 3 : lblSevRating2.Text = lblMessage2_3
        End Select

        ' Of the three handlers, only this one clears isOptimisationRating before recalculating;
        ' the customer and end-user handlers leave it as it is.
        isOptimisationRating = False
        ' Must come after the Severity1 update above, because CalMaxSeverity reads the three
        ' Severity fields, not the combo boxes.
        CalMaxSeverity()

        ' MaxSeverity is 0 whenever any of the three ratings is unrated, so "?" shows that the
        ' maximum is not known yet; otherwise the number is converted to text implicitly.
        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else : txtMaxSeverity.Text = "?"
        End If


        ' Of the three handlers, only this one calls showAPColour1, and it does so after
        ' MaxSeverity and isOptimisationRating are already updated.
        showAPColour1()

    End Sub

    ''' <summary>
    ''' Follows the plant handler's flow for the customer-plant rating in Severity2, with its own
    ''' ten descriptions. It differs in its header and in neither touching isOptimisationRating nor
    ''' calling showAPColour1.
    ''' </summary>
    Private Sub cmbSeverity2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeverity2.SelectedIndexChanged

        Dim lblMessage1 As String
        Dim lblMessage2_1, lblMessage2_2, lblMessage2_3 As String

        ' This header uses "Severity:" with a colon, unlike the plant header, and again shows the
        ' raw index.
        lblMessage1 = "At Customer Plant; Severity: " & cmbSeverity2.SelectedIndex & vbCrLf


        lblMessage2_1 = ""
        lblMessage2_2 = ""
        lblMessage2_3 = ""

        ' A negative index (no selection) becomes 0, the unrated value that makes CalMaxSeverity
        ' return 0.
        If cmbSeverity2.SelectedIndex >= 0 Then
            Severity2 = CByte(cmbSeverity2.SelectedIndex)
        Else : Severity2 = 0
        End If

        ' Same off-by-one mapping: Severity2 = 6 gives Case 5, the up-to-one-hour line shutdown
        ' text, while 0 matches nothing and leaves only the header.
        Select Case Severity2 - 1
            Case 0
                lblMessage1 = lblMessage1 & "No noticeable effect due to failure mode."
                lblMessage2_1 = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं है।"
                lblMessage2_3 = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"
            Case 1
                lblMessage1 = lblMessage1 & "No corrective action required. No further defective parts expected. Sorting not required."
                lblMessage2_1 = "कोई सुधारात्मक कार्रवाई आवश्यक नहीं। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                lblMessage2_3 = "எந்த திருத்த செயல்பாடுகளும் தேவை இல்லை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                lblMessage2_2 = "ਕੋਈ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਨਹੀਂ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"
            Case 2
                lblMessage1 = lblMessage1 & "Minor corrective action required. No further defective parts expected. Sorting not required."
                lblMessage2_1 = "थोड़ी सुधारात्मक कार्रवाई की आवश्यकता है। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                lblMessage2_3 = "சிறிய திருத்த செயல்பாடு தேவை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                lblMessage2_2 = "ਥੋੜੀ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਹੈ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"
            Case 3
                lblMessage1 = lblMessage1 & "Major corrective action required. No further defective parts expected. Sorting not required."
                lblMessage2_1 = "बड़ी सुधारात्मक कार्रवाई की आवश्यकता है। और अधिक दोषपूर्ण भागों की संभावना नहीं। छँटाई की आवश्यकता नहीं।"
                lblMessage2_3 = "பெரிய திருத்த செயல்பாடு தேவை. மேலும் குறைபாடுள்ள பாகங்கள் எதிர்பார்க்கப்படவில்லை. தேடல் தேவை இல்லை."
                lblMessage2_2 = "ਵੱਡੀ ਠੀਕ ਕਰਨ ਦੀ ਲੋੜ ਹੈ। ਹੋਰ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਉਮੀਦ ਨਹੀਂ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਨਹੀਂ।"
            Case 4
                lblMessage1 = lblMessage1 & "Some defective parts found. Sorting required but no line shutdown."
                lblMessage2_1 = "कुछ दोषपूर्ण भाग मिले। छँटाई आवश्यक लेकिन उत्पादन लाइन बंद नहीं होगी।"
                lblMessage2_3 = "சில குறைபாடுள்ள பாகங்கள் கண்டுபிடிக்கப்பட்டன. தேடல் தேவை ஆனால் வரிசை நிறுத்தம் இல்லை."
                lblMessage2_2 = "ਕੁਝ ਨੁਕਸ ਵਾਲੇ ਭਾਗ ਮਿਲੇ। ਛਾਂਟੀ ਦੀ ਲੋੜ ਪਰ ਉਤਪਾਦਨ ਲਾਈਨ ਬੰਦ ਨਹੀਂ।"
            Case 5
                lblMessage1 = lblMessage1 & "Customer line shutdown due to failure mode for up to 1 hour."
                lblMessage2_1 = "फेलर मोड़ के कारण ग्राहक की उत्पादन लाइन 1 घंटे तक बंद।"
                lblMessage2_3 = "தோல்வி பயன்முறையால் வாடிக்கையாளர் வரிசை 1 மணி நேரம் வரை நிறுத்தப்பட்டது."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਗ੍ਰਾਹਕ ਦੀ ਉਤਪਾਦਨ ਲਾਈਨ 1 ਘੰਟੇ ਤੱਕ ਬੰਦ।"
            Case 6
                lblMessage1 = lblMessage1 & "Customer line shutdown for more than 1 hour. May cause regulatory noncompliance."
                lblMessage2_1 = "फेलर मोड़ के कारण 1 घंटे से अधिक उत्पादन लाइन बंद। नियामक गैर-अनुपालन का कारण बन सकता है।"
                lblMessage2_3 = "தோல்வி பயன்முறையால் 1 மணி நேரத்திற்கும் மேல் வாடிக்கையாளர் வரிசை நிறுத்தப்பட்டது. ஒழுங்குமுறை முறையின்மை ஏற்படலாம்."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ 1 ਘੰਟੇ ਤੋਂ ਵੱਧ ਉਤਪਾਦਨ ਲਾਈਨ ਬੰਦ। ਨਿਯਮ ਲੰਘਣਾ ਹੋ ਸਕਦਾ ਹੈ।"
            Case 7
                lblMessage1 = lblMessage1 & "Customer line shutdown beyond full production shift. May require field repair or replacement."
                lblMessage2_1 = "ग्राहक उत्पादन लाइन पूर्ण शिफ्ट से अधिक बंद। मरम्मत या प्रतिस्थापन की आवश्यकता हो सकती है।"
                lblMessage2_3 = "வாடிக்கையாளர் வரிசை முழு தயாரிப்பு மாற்றத்திற்கும் மேலாக நிறுத்தப்பட்டது. திருத்தம் அல்லது மாற்றம் தேவைப்படலாம்."
                lblMessage2_2 = "ਗ੍ਰਾਹਕ ਦੀ ਉਤਪਾਦਨ ਲਾਈਨ ਪੂਰੀ ਸ਼ਿਫਟ ਤੋਂ ਵੱਧ ਬੰਦ। ਮੌਕੇ 'ਤੇ ਮੁਰੰਮਤ ਜਾਂ ਬਦਲਾਵ ਲੋੜੀਂਦੇ ਹੋ ਸਕਦੇ ਹਨ।"
            Case 8
                lblMessage1 = lblMessage1 & "Failure mode may cause regulatory noncompliance at the customer plant."
                lblMessage2_1 = "फेलर मोड़ ग्राहक संयंत्र में नियामक गैर-अनुपालन का कारण बन सकता है।"
                lblMessage2_3 = "தோல்வி பயன்முறை வாடிக்கையாளர் ஆலைக்கு ஒழுங்குமுறை முறையின்மை ஏற்படுத்தலாம்."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਗ੍ਰਾਹਕ ਪਲਾਂਟ ਵਿੱਚ ਆਈਨੀ ਲੰਘਣਾ ਹੋ ਸਕਦਾ ਹੈ।"
            Case 9
                lblMessage1 = lblMessage1 & "Failure may result in acute health and/or safety risk for operators at the customer plant."
                lblMessage2_1 = "फेलर मोड़ से ग्राहक संयंत्र में श्रमिकों के लिए गंभीर स्वास्थ्य और/या सुरक्षा जोखिम हो सकता है।"
                lblMessage2_3 = "தோல்வி வாடிக்கையாளர் ஆலையில் தொழிலாளர்களுக்கு கடுமையான உடல்நலம் மற்றும்/அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਗ੍ਰਾਹਕ ਪਲਾਂਟ ਵਿੱਚ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਅਤੇ/ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"
        End Select


        ' Overwrites whatever the other two handlers last wrote, since all three share
        ' lblSevRating1.
        lblSevRating1.Text = lblMessage1

        ' Same language mapping as the plant handler: 1, 2 and 3 select lblMessage2_1,
        ' lblMessage2_2 and lblMessage2_3, and other values leave the label untouched.
        Select Case SecondLanguageOption
            Case 0 : lblSevRating2.Text = ""
            Case 1 : lblSevRating2.Text = lblMessage2_1
            Case 2 : lblSevRating2.Text = lblMessage2_2
            Case 3 : lblSevRating2.Text = lblMessage2_3
        End Select

        ' Recomputes from all three fields, so rating only the customer plant still shows "?"
        ' while the plant or end-user rating is unrated.
        CalMaxSeverity()

        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else : txtMaxSeverity.Text = "?"
        End If

    End Sub

    ''' <summary>
    ''' End-user counterpart that fills Severity3 from cmbSeverity3 and matches the customer handler
    ''' step for step.
    ''' </summary>
    Private Sub cmbSeverity3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSeverity3.SelectedIndexChanged

        Dim lblMessage1 As String
        Dim lblMessage2_1, lblMessage2_2, lblMessage2_3 As String

        ' As in the other handlers, the number after "Severity:" is the raw index, equal to
        ' Severity3 when an item is selected.
        lblMessage1 = "End User Experience; Severity: " & cmbSeverity3.SelectedIndex & vbCrLf

        lblMessage2_1 = ""
        lblMessage2_2 = ""
        lblMessage2_3 = ""

        ' No selection maps to 0, keeping the maximum unknown until an end-user rating is chosen.
        If cmbSeverity3.SelectedIndex >= 0 Then
            Severity3 = CByte(cmbSeverity3.SelectedIndex)
        Else : Severity3 = 0
        End If

        ' Example: index 9 stores Severity3 = 9, so Case 8 picks the sentence about unmet legal
        ' requirements; index 0 shows the header only.
        Select Case Severity3 - 1
            Case 0
                lblMessage1 = lblMessage1 & "There is no clear or direct effect of failure mode."
                lblMessage2_1 = "फेलर मोड का कोई स्पष्ट या प्रत्यक्ष प्रभाव नहीं है।"
                lblMessage2_3 = "தோல்வி பயன்முறையின் எந்த தெளிவான அல்லது நேரடியான விளைவும் இல்லை."
                lblMessage2_2 = "ਫੇਲਰ ਮੋਡ ਦਾ ਕੋਈ ਸਿੱਧਾ ਜਾਂ ਸਪਸ਼ਟ ਪ੍ਰਭਾਵ ਨਹੀਂ।"
            Case 1
                lblMessage1 = lblMessage1 & "Slightly objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                lblMessage2_1 = "थोड़ा आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                lblMessage2_3 = "சிறிதளவு எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                lblMessage2_2 = "ਹਲਕਾ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 2
                lblMessage1 = lblMessage1 & "Moderately objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                lblMessage2_1 = "मध्यम रूप से आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                lblMessage2_3 = "மிதமான எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                lblMessage2_2 = "ਮੱਧਮ ਤਰੀਕੇ ਨਾਲ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 3
                lblMessage1 = lblMessage1 & "Very objectionable appearance, sound, vibration, harshness, or haptics (sense of touch)."
                lblMessage2_1 = "बहुत आपत्तिजनक रूप, ध्वनि, कंपन, कठोरता या स्पर्श संवेदना।"
                lblMessage2_3 = "மிகவும் எதிர்ப்புக்குரிய தோற்றம், ஒலி, அதிர்வு, கடுமை, அல்லது தொடுதிறன்."
                lblMessage2_2 = "ਬਹੁਤ ਹੀ ਨਾਜਾਇਜ਼ ਦਿੱਖ, ਆਵਾਜ਼, ਕੰਪਨ, ਰੂਖਾ ਹੋਣਾ ਜਾਂ ਛੋਹਣ ਦਾ ਅਨੁਭਵ।"
            Case 4
                lblMessage1 = lblMessage1 & "A secondary function of the vehicle experiences a decline in performance or functionality."
                lblMessage2_1 = "वाहन की द्वितीयक कार्यक्षमता में प्रदर्शन या कार्यक्षमता में गिरावट आती है।"
                lblMessage2_3 = "வாகனத்தின் இரண்டாம் நிலை செயல்பாட்டின் செயல்திறன் குறைகிறது."
                lblMessage2_2 = "ਵਾਹਨ ਦੀ ਦੂਸਰੀ ਕਾਰਜਸ਼ੀਲਤਾ ਵਿੱਚ ਕਾਰਗੁਜ਼ਾਰੀ ਜਾਂ ਵਿਸ਼ੇਸ਼ਤਾ ਦੀ ਘਾਟ।"
            Case 5
                lblMessage1 = lblMessage1 & "A secondary function of the vehicle is completely disabled or no longer operational."
                lblMessage2_1 = "वाहन की द्वितीयक कार्यक्षमता पूरी तरह से निष्क्रिय हो जाती है।"
                lblMessage2_3 = "வாகனத்தின் இரண்டாம் நிலை செயல்பாடு முற்றிலும் செயலிழக்கிறது."
                lblMessage2_2 = "ਵਾਹਨ ਦੀ ਦੂਸਰੀ ਕਾਰਜਸ਼ੀਲਤਾ ਪੂਰੀ ਤਰ੍ਹਾਂ ਬੰਦ ਹੋ ਜਾਂਦੀ ਹੈ।"
            Case 6
                lblMessage1 = lblMessage1 & "Decline in performance or functionality of a critical function essential for normal driving."
                lblMessage2_1 = "सामान्य ड्राइविंग के लिए आवश्यक एक महत्वपूर्ण कार्यक्षमता की कार्यक्षमता या प्रदर्शन में गिरावट।"
                lblMessage2_3 = "சாதாரண ஓட்டத்திற்கு அவசியமான ஒரு முக்கிய செயல்பாட்டின் செயல்திறன் குறைகிறது."
                lblMessage2_2 = "ਸਧਾਰਨ ਗੱਡੀ ਚਲਾਉਣ ਲਈ ਜ਼ਰੂਰੀ ਮਹੱਤਵਪੂਰਨ ਵਿਸ਼ੇਸ਼ਤਾ ਦੀ ਕਾਰਗੁਜ਼ਾਰੀ ਘੱਟ ਰਹੀ।"
            Case 7
                lblMessage1 = lblMessage1 & "A critical function essential for normal driving becomes completely inoperative."
                lblMessage2_1 = "सामान्य ड्राइविंग के लिए आवश्यक एक महत्वपूर्ण कार्यक्षमता पूरी तरह से काम नहीं कर रही।"
                lblMessage2_3 = "சாதாரண ஓட்டத்திற்கு அவசியமான ஒரு முக்கிய செயல்பாடு முற்றிலும் செயலிழக்கிறது."
                lblMessage2_2 = "ਸਧਾਰਨ ਗੱਡੀ ਚਲਾਉਣ ਲਈ ਜ਼ਰੂਰੀ ਮਹੱਤਵਪੂਰਨ ਵਿਸ਼ੇਸ਼ਤਾ ਪੂਰੀ ਤਰ੍ਹਾਂ ਅਣਚੱਲੀ ਹੋ ਗਈ।"
            Case 8
                lblMessage1 = lblMessage1 & "The vehicle does not meet legal requirements such as emissions, safety, fuel efficiency, registration, and noise regulations."
                lblMessage2_1 = "वाहन कानूनी आवश्यकताओं जैसे उत्सर्जन, सुरक्षा, ईंधन दक्षता, पंजीकरण और ध्वनि विनियमों को पूरा नहीं करता।"
                lblMessage2_3 = "வாகனம் வெளியேற்றம், பாதுகாப்பு, எரிபொருள் திறன், பதிவு, மற்றும் ஒலியியல் போன்ற சட்ட தேவைகளை பூர்த்தி செய்யவில்லை."
                lblMessage2_2 = "ਵਾਹਨ ਕਾਨੂੰਨੀ ਲੋੜਾਂ (ਜਿਵੇਂ ਕਿ ਉਤਸਰਜਨ, ਸੁਰੱਖਿਆ, ਈंधਣ ਦੀ ਲਾਗਤ, ਰਜਿਸਟ੍ਰੇਸ਼ਨ, ਅਤੇ ਸ਼ੋਰ ਨਿਯਮ) ਨੂੰ ਪੂਰਾ ਨਹੀਂ ਕਰਦਾ।"
            Case 9
                lblMessage1 = lblMessage1 & "Potential failure mode could jeopardize safe vehicle operation, endangering passengers, drivers, and pedestrians."
                lblMessage2_1 = "संभावित विफलता मोड सुरक्षित वाहन संचालन को खतरे में डाल सकता है, जिससे यात्रियों, चालकों और पैदल यात्रियों को जोखिम हो सकता है।"
                lblMessage2_3 = "சாத்தியமான தோல்வி பயன்முறை பாதுகாப்பான வாகன இயக்கத்தை ஆபத்துக்குள்ளாக்கலாம், பயணிகள், ஓட்டுநர்கள், மற்றும் பாதசாரிகளை ஆபத்துக்குள்ளாக்கலாம்."
                lblMessage2_2 = "ਸੰਭਾਵਿਤ ਫੇਲਰ ਮੋਡ ਵਾਹਨ ਦੀ ਸੁਰੱਖਿਅਤ ਚਲਾਣ ਨੂੰ ਖ਼ਤਰੇ ਵਿੱਚ ਪਾ ਸਕਦਾ ਹੈ, ਅਤੇ ਯਾਤਰੀਆਂ, ਡਰਾਈਵਰਾਂ, ਤੇ ਪੈਦਲ ਯਾਤਰੀਆਂ ਨੂੰ ਖ਼ਤਰੇ ਵਿੱਚ ਪਾ ਸਕਦਾ ਹੈ।"
        End Select

        ' Shares lblSevRating1 with the plant and customer handlers, so this text replaces theirs.
        lblSevRating1.Text = lblMessage1

        Select Case SecondLanguageOption
            Case 0 : lblSevRating2.Text = ""
            Case 1 : lblSevRating2.Text = lblMessage2_1
            Case 2 : lblSevRating2.Text = lblMessage2_2
            Case 3 : lblSevRating2.Text = lblMessage2_3
        End Select

        ' Called after Severity3 is stored, so the new end-user rating takes part in the maximum.
        CalMaxSeverity()

        ' The two-line Else below behaves the same as the one-line "Else :" form in the other
        ' handlers.
        If MaxSeverity > 0 Then
            txtMaxSeverity.Text = MaxSeverity
        Else
            txtMaxSeverity.Text = "?"
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Sets MaxSeverity to the largest of Severity1, Severity2 and Severity3, but only once all
    ''' three are rated; a zero in any of them forces MaxSeverity to 0. Callers must store the new
    ''' Severity value before calling it.
    ''' </summary>
    Public Sub CalMaxSeverity()

        ' The parenthesised test is a Boolean, and comparing it with 0 turns False into 0 and True
        ' into -1, so this branch runs only when none of the three fields is 0. With 4, 7 and 2
        ' the branch runs; with 4, 0 and 2 the Else sets 0.
        If (Severity1 = 0 Or Severity2 = 0 Or Severity3 = 0) = 0 Then
            ' Starts from Severity1 and raises it in turn, so 4, 7 and 2 give 7; equal values keep
            ' the earlier one, which yields the same number.
            MaxSeverity = Severity1
            If Severity2 > MaxSeverity Then
                MaxSeverity = Severity2
            End If
            If Severity3 > MaxSeverity Then
                MaxSeverity = Severity3
            End If
        Else
            ' 0 is the value the handlers display as "?" in txtMaxSeverity.
            MaxSeverity = 0
        End If
    End Sub

#Region "New FM"
    ''' <summary>
    ''' Starts a new failure-mode record for the selected part and operation number, but only when
    ''' both have been chosen.
    ''' </summary>
    Private Sub cmdNewFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFM.Click
        Dim ctrl As Control
        ' Set before the check, so "New Record" appears even when the message box then refuses the
        ' action.
        lblMessage2.Text = "New Record"

        ' A value of 0 in either selection means it has not been made, and nothing on the form is
        ' reset in that case.
        If SelectedPartRecord = 0 Or SelectedOPNo2 = 0 Then
            MsgBox("Pl select a part and OPNo.")
        Else
            ' Both values are set before ShowCMDButtons is called, so that call runs with the
            ' new-record state already in place.
            SelectedFMRecord1 = 0
            isnewFMode = True

            ShowCMDButtons()
            ' Only the direct children of Panel31 are visited, so text boxes inside nested
            ' containers keep their text, and controls that are not TextBox are skipped.
            For Each ctrl In Me.Panel31.Controls
                If TypeOf (ctrl) Is TextBox Then
                    Dim txt As TextBox
                    ' Implicit conversion from Control to TextBox, guarded by the TypeOf test
                    ' above.
                    txt = ctrl
                    txt.Text = String.Empty
                End If
            Next ctrl

            ' Index 0 is the unrated choice. Moving a combo to it runs that combo's
            ' SelectedIndexChanged handler, which stores 0 in its Severity field and shows "?" as
            ' the maximum. ComboBox raises the event only when the index actually changes, so a
            ' combo already at 0 does not rerun its handler.
            cmbSeverity1.SelectedIndex = 0
            cmbSeverity2.SelectedIndex = 0
            cmbSeverity3.SelectedIndex = 0

        End If
    End Sub

#End Region

End Class
