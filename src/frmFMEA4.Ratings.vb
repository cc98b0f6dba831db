' Shows a text for the chosen occurrence and detection ratings and keeps the RPN label current.
' Each combo box handler first clears the four shared language strings. It then uses the selected
' index as a rating from 0 to 10 and fills the strings for that rating. It writes English to
' lblRatingCause1 and, depending on SecondLanguageOption, one other language to lblRatingCause2.
' Both handlers write to the same two labels, so the combo changed last decides what they show.
' Each handler then calls calculateRPN1, which rereads both combos and the severity box and
' multiplies the three ratings.
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change in cmbORatingVer4, including changes made from code. The
    ''' selected index is used as the rating itself, so index 3 gives Occurrence 3 and the third
    ''' description. Index 0 gives Occurrence 0 and no text.
    ''' </summary>
    Private Sub cmbORating_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbORatingVer4.SelectedIndexChanged
        ' The shared strings are cleared first, so a rating with no text leaves both labels blank
        ' instead of showing text left over from the previous rating or from the other combo.
        englishText = "" : hindiText = "" : tamilText = "" : punjabiText = ""
        If cmbORatingVer4.SelectedIndex >= 0 Then
            Occurrence = cmbORatingVer4.SelectedIndex
        Else
            ' SelectedIndex is -1 when nothing is chosen. That is mapped to 0, so the Select Case
            ' below matches nothing.
            Occurrence = 0
            lblRatingCause1.Text = ""
            lblRatingCause2.Text = ""
        End If
        ' Only ratings 1 to 10 have texts. With 0, no case runs and the labels are left blank.
        Select Case Occurrence
            ' Case 1 holds the strongest control described, and the texts move step by step toward
            ' no control at Case 10. Each case fills all four language strings, so the second
            ' label never shows text left from another rating.
            Case 1
                englishText = "Error prevention through design features in fixtures, machines, or parts. No non-conforming items can be produced due to inherent process/product design."
                hindiText = "फिक्स्चर डिजाइन, मशीन डिजाइन या पार्ट डिजाइन के परिणामस्वरूप त्रुटि (कारण) की रोकथाम। प्रक्रिया/उत्पाद डिजाइन द्वारा त्रुटि-प्रूफ होने के कारण विसंगत भाग नहीं बनाए जा सकते हैं।"
                tamilText = "சாதன வடிவமைப்பு, இயந்திர வடிவமைப்பு அல்லது பகுதி வடிவமைப்பு ஆகியவற்றின் விளைவாக பிழை (காரணம்) தடுப்பு. செயல்முறை/தயாரிப்பு வடிவமைப்பால் உருப்படி பிழை-நிரூபணம் செய்யப்பட்டிருப்பதால், மாறுபட்ட பகுதிகளை உருவாக்க முடியாது."
                punjabiText = "ਫਿਕਸਚਰ ਡਿਜ਼ਾਈਨ, ਮਸ਼ੀਨ ਡਿਜ਼ਾਈਨ ਜਾਂ ਪਾਰਟ ਡਿਜ਼ਾਈਨ ਦੇ ਨਤੀਜੇ ਵਜੋਂ ਗਲਤੀ (ਕਾਰਨ) ਦੀ ਰੋਕਥਾਮ। ਪ੍ਰਕਿਰਿਆ/ਉਤਪਾਦ ਡਿਜ਼ਾਈਨ ਦੁਆਰਾ ਆਈਟਮ ਗਲਤੀ-ਪ੍ਰੂਫ਼ ਹੋਣ ਕਾਰਨ ਅਸੰਗਤ ਹਿੱਸੇ ਨਹੀਂ ਬਣਾਏ ਜਾ ਸਕਦੇ ਹਨ।"
            Case 2
                englishText = "Automated in-station error detection preventing the creation of non-conforming parts."
                hindiText = "स्वचालित नियंत्रणों द्वारा इन-स्टेशन त्रुटि (कारण) का पता लगाना जो त्रुटि का पता लगाएगा और विसंगत भाग को बनने से रोकेगा।"
                tamilText = "தானியங்கி கட்டுப்பாடுகளால் நிலையத்திற்குள் பிழை (காரணம்) கண்டறிதல், இது பிழையைக் கண்டறிந்து மாறுபட்ட பகுதி உருவாக்கப்படுவதைத் தடுக்கும்."
                punjabiText = "ਸਵੈਚਲਿਤ ਨਿਯੰਤਰਣਾਂ ਦੁਆਰਾ ਇਨ-ਸਟੇਸ਼ਨ ਗਲਤੀ (ਕਾਰਨ) ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜੋ ਗਲਤੀ ਦਾ ਪਤਾ ਲਗਾਏਗਾ ਅਤੇ ਅਸੰਗਤ ਹਿੱਸੇ ਨੂੰ ਬਣਨ ਤੋਂ ਰੋਕੇਗਾ।"
            Case 3
                englishText = "Automated in-station failure mode detection, with automatic part locking to halt further processing of non-conforming items."
                hindiText = "स्वचालित नियंत्रणों द्वारा इन-स्टेशन फेलर मोड़ का पता लगाना जो विसंगत भाग का पता लगाएगा और आगे की प्रक्रिया को रोकने के लिए स्वचालित रूप से भाग को स्टेशन में लॉक कर देगा।"
                tamilText = "மாறுபட்ட பகுதியைக் கண்டறிந்து, மேலும் செயலாக்கத்தைத் தடுக்க தானாகவே பகுதியை நிலையத்தில் பூட்டும் தானியங்கி கட்டுப்பாடுகளால் நிலையத்திற்குள் தோல்வி பயன்முறை கண்டறிதல்."
                punjabiText = "ਸਵੈਚਲਿਤ ਨਿਯੰਤਰਣਾਂ ਦੁਆਰਾ ਇਨ-ਸਟੇਸ਼ਨ ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਮੋਡ ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜੋ ਅਸੰਗਤ ਹਿੱਸੇ ਦਾ ਪਤਾ ਲਗਾਏਗਾ ਅਤੇ ਅੱਗੇ ਦੀ ਪ੍ਰਕਿਰਿਆ ਨੂੰ ਰੋਕਣ ਲਈ ਸਵੈਚਲਿਤ ਤੌਰ 'ਤੇ ਹਿੱਸੇ ਨੂੰ ਸਟੇਸ਼ਨ ਵਿੱਚ ਬੰਦ ਕਰ ਦੇਵੇਗਾ।"
            Case 4
                englishText = "Automated post-processing failure mode detection, with part locking to prevent further processing of non-conforming items."
                hindiText = "स्वचालित नियंत्रणों द्वारा पोस्ट-प्रोसेसिंग फेलर मोड़ का पता लगाना जो विसंगत भाग का पता लगाएगा और आगे की प्रक्रिया को रोकने के लिए भाग को लॉक कर देगा।"
                tamilText = "மாறுபட்ட பகுதியைக் கண்டறிந்து, மேலும் செயலாக்கத்தைத் தடுக்க பகுதியை பூட்டும் தானியங்கி கட்டுப்பாடுகளால் பிந்தைய செயலாக்க தோல்வி பயன்முறை கண்டறிதல்."
                punjabiText = "ਸਵੈਚਲਿਤ ਨਿਯੰਤਰਣਾਂ ਦੁਆਰਾ ਪੋਸਟ-ਪ੍ਰੋਸੈਸਿੰਗ ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਮੋਡ ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜੋ ਅਸੰਗਤ ਹਿੱਸੇ ਦਾ ਪਤਾ ਲਗਾਏਗਾ ਅਤੇ ਅੱਗੇ ਦੀ ਪ੍ਰਕਿਰਿਆ ਨੂੰ ਰੋਕਣ ਲਈ ਹਿੱਸੇ ਨੂੰ ਬੰਦ ਕਰ ਦੇਵੇਗਾ।"
            Case 5
                englishText = "Operator or automated in-station detection of failure modes or errors via variable gauging, with operator notification (lights, buzzers). Gauging during setup and first-piece checks."
                hindiText = "परिवर्तनीय गेजिंग के उपयोग के माध्यम से ऑपरेटर द्वारा इन-स्टेशन फेलर मोड़ या त्रुटि (कारण) का पता लगाना या इन-स्टेशन स्वचालित नियंत्रणों द्वारा जो विसंगत भाग का पता लगाएगा और ऑपरेटर को सूचित करेगा (लाइट, बजर, आदि)। सेटअप और पहले-टुकड़े की जांच पर गेजिंग की जाती है (केवल सेट-अप कारणों के लिए)।"
                tamilText = "மாறுபட்ட அளவீட்டைப் பயன்படுத்துவதன் மூலம் ஆபரேட்டரால் நிலையத்திற்குள் தோல்வி பயன்முறை அல்லது பிழை (காரணம்) கண்டறிதல் அல்லது மாறுபட்ட பகுதியைக் கண்டறிந்து ஆபரேட்டருக்கு அறிவிக்கும் (ஒளி, பஸர் போன்றவை) தானியங்கி கட்டுப்பாடுகளால் நிலையத்திற்குள். அமைவு மற்றும் முதல்-துண்டு சரிபார்ப்பில் அளவீடு செய்யப்படுகிறது (அமைவு காரணங்களுக்காக மட்டும்)."
                punjabiText = "ਵੇਰੀਏਬਲ ਗੇਜਿੰਗ ਦੀ ਵਰਤੋਂ ਦੁਆਰਾ ਆਪਰੇਟਰ ਦੁਆਰਾ ਇਨ-ਸਟੇਸ਼ਨ ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਮੋਡ ਜਾਂ ਗਲਤੀ (ਕਾਰਨ) ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜਾਂ ਇਨ-ਸਟੇਸ਼ਨ ਸਵੈਚਲਿਤ ਨਿਯੰਤਰਣਾਂ ਦੁਆਰਾ ਜੋ ਅਸੰਗਤ ਹਿੱਸੇ ਦਾ ਪਤਾ ਲਗਾਏਗਾ ਅਤੇ ਆਪਰੇਟਰ ਨੂੰ ਸੂਚਿਤ ਕਰੇਗਾ (ਲਾਈਟ, ਬਜ਼ਰ, ਆਦਿ)। ਸੈੱਟਅੱਪ ਅਤੇ ਪਹਿਲੇ-ਟੁਕੜੇ ਦੀ ਜਾਂਚ 'ਤੇ ਗੇਜਿੰਗ ਕੀਤੀ ਜਾਂਦੀ ਹੈ (ਸਿਰਫ਼ ਸੈੱਟ-ਅੱਪ ਕਾਰਨਾਂ ਲਈ)।"
            Case 6
                englishText = "Operator post-processing or in-station detection of failure modes via variable or attribute gauging (go/no-go, torque checks)."
                hindiText = "परिवर्तनीय गेजिंग के उपयोग के माध्यम से ऑपरेटर द्वारा पोस्ट-प्रोसेसिंग फेलर मोड़ का पता लगाना या विशेषता गेजिंग (गो/नो-गो, मैनुअल टॉर्क चेक/क्लिकर रिंच, आदि) के उपयोग के माध्यम से ऑपरेटर द्वारा इन-स्टेशन।"
                tamilText = "மாறுபட்ட அளவீட்டைப் பயன்படுத்துவதன் மூலம் ஆபரேட்டரால் பிந்தைய செயலாக்க தோல்வி பயன்முறை கண்டறிதல் அல்லது பண்பு அளவீட்டைப் பயன்படுத்துவதன் மூலம் ஆபரேட்டரால் நிலையத்திற்குள் (கோ/நோ-கோ, கைமுறை முறுக்கு சரிபார்ப்பு/கிளிக்கர் குறடு போன்றவை)."
                punjabiText = "ਵੇਰੀਏਬਲ ਗੇਜਿੰਗ ਦੀ ਵਰਤੋਂ ਦੁਆਰਾ ਆਪਰੇਟਰ ਦੁਆਰਾ ਪੋਸਟ-ਪ੍ਰੋਸੈਸਿੰਗ ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਮੋਡ ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜਾਂ ਵਿਸ਼ੇਸ਼ਤਾ ਗੇਜਿੰਗ (ਗੋ/ਨੋ-ਗੋ, ਮੈਨੂਅਲ ਟਾਰਕ ਚੈੱਕ/ਕਲਿੱਕਰ ਰੈਂਚ, ਆਦਿ) ਦੀ ਵਰਤੋਂ ਦੁਆਰਾ ਆਪਰੇਟਰ ਦੁਆਰਾ ਇਨ-ਸਟੇਸ਼ਨ।"
            Case 7
                englishText = "Operator in-station detection via visual, tactile, or audible means, or post-processing via attribute gauging (go/no-go, torque checks)."
                hindiText = "दृश्य/स्पर्श/श्रव्य साधनों के माध्यम से ऑपरेटर द्वारा इन-स्टेशन फेलर मोड़ का पता लगाना या विशेषता गेजिंग (गो/नो-गो, मैनुअल टॉर्क चेक/क्लिकर रिंच, आदि) के उपयोग के माध्यम से पोस्ट-प्रोसेसिंग।"
                tamilText = "காட்சி/தொட்டுணரக்கூடிய/கேட்கக்கூடிய வழிமுறைகள் மூலம் ஆபரேட்டரால் நிலையத்திற்குள் தோல்வி பயன்முறை கண்டறிதல் அல்லது பண்பு அளவீட்டைப் பயன்படுத்துவதன் மூலம் பிந்தைய செயலாக்கம் (கோ/நோ-கோ, கைமுறை முறுக்கு சரிபார்ப்பு/கிளிக்கர் குறடு போன்றவை)."
                punjabiText = "ਵਿਜ਼ੂਅਲ/ਟੈਕਟਾਈਲ/ਆਡੀਬਲ ਸਾਧਨਾਂ ਦੁਆਰਾ ਆਪਰੇਟਰ ਦੁਆਰਾ ਇਨ-ਸਟੇਸ਼ਨ ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਮੋਡ ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਜਾਂ ਵਿਸ਼ੇਸ਼ਤਾ ਗੇਜਿੰਗ (ਗੋ/ਨੋ-ਗੋ, ਮੈਨੂਅਲ ਟਾਰਕ ਚੈੱਕ/ਕਲਿੱਕਰ ਰੈਂਚ, ਆਦਿ) ਦੀ ਵਰਤੋਂ ਦੁਆਰਾ ਪੋਸਟ-ਪ੍ਰੋਸੈਸਿੰਗ।"
            Case 8
                englishText = "Operator post-processing detection via visual, tactile, or audible inspection."
                hindiText = "दृश्य/स्पर्श/श्रव्य निरीक्षण के माध्यम से ऑपरेटर द्वारा पोस्ट-प्रोसेसिंग पहचान।"
                tamilText = "காட்சி, தொட்டுணரக்கூடிய அல்லது கேட்கக்கூடிய ஆய்வு மூலம் ஆபரேட்டர் பிந்தைய செயலாக்க கண்டறிதல்."
                punjabiText = "ਵਿਜ਼ੂਅਲ, ਟੈਕਟਾਈਲ, ਜਾਂ ਆਡੀਬਲ ਨਿਰੀਖਣ ਦੁਆਰਾ ਆਪਰੇਟਰ ਪੋਸਟ-ਪ੍ਰੋਸੈਸਿੰਗ ਖੋਜ।"
            Case 9
                englishText = "Failure modes or errors are difficult to detect, such as through random audits."
                hindiText = "फेलर मोड़ या त्रुटियां पता लगाने में मुश्किल हैं, जैसे कि यादृच्छिक ऑडिट के माध्यम से।"
                tamilText = "தோல்வி முறைகள் அல்லது பிழைகள் கண்டறிவது கடினம், சீரற்ற தணிக்கைகள் போன்றவை."
                punjabiText = "ਫੇਲ੍ਹ ਹੋਣ ਦੇ ਢੰਗ ਜਾਂ ਗਲਤੀਆਂ ਦਾ ਪਤਾ ਲਗਾਉਣਾ ਮੁਸ਼ਕਲ ਹੈ, ਜਿਵੇਂ ਕਿ ਬੇਤਰਤੀਬੇ ਆਡਿਟ ਦੁਆਰਾ।"
            Case 10
                englishText = "No current process controls; detection is not possible or analysis is not conducted."
                hindiText = "कोई वर्तमान प्रक्रिया नियंत्रण नहीं; पहचान संभव नहीं है या विश्लेषण नहीं किया जाता है।"
                tamilText = "தற்போதைய செயல்முறை கட்டுப்பாடுகள் இல்லை; கண்டறிதல் சாத்தியமில்லை அல்லது பகுப்பாய்வு நடத்தப்படவில்லை."
                punjabiText = "ਕੋਈ ਮੌਜੂਦਾ ਪ੍ਰਕਿਰਿਆ ਨਿਯੰਤਰਣ ਨਹੀਂ; ਖੋਜ ਸੰਭਵ ਨਹੀਂ ਹੈ ਜਾਂ ਵਿਸ਼ਲੇਸ਼ਣ ਨਹੀਂ ਕੀਤਾ ਜਾਂਦਾ ਹੈ।"
        End Select
        ' Both labels are reset before they are refilled, so a SecondLanguageOption outside 0 to 3
        ' leaves the second label empty.
        lblRatingCause1.Text = ""
        lblRatingCause2.Text = ""
        lblRatingCause1.Text = englishText
        ' SecondLanguageOption maps 1 to Hindi, 2 to Punjabi and 3 to Tamil. This numbering is
        ' separate from the order the strings are assigned in, so check it when adding a language.
        Select Case SecondLanguageOption
            Case 0 'do nothing
                lblRatingCause2.Text = ""
            Case 1
                lblRatingCause2.Text = hindiText
            Case 2
                lblRatingCause2.Text = punjabiText
            Case 3
                lblRatingCause2.Text = tamilText
        End Select

        ' The RPN is recomputed after every occurrence change, including a change back to no
        ' selection, which turns the result into a question mark.
        calculateRPN1()
    End Sub

    ''' <summary>
    ''' Works like the occurrence handler, but it tests for &gt; 0. Index 0 and no selection (-1)
    ''' both give Detection 0 and blank labels, and there is no separate path for index 0.
    ''' </summary>
    Private Sub cmbDRating_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDratingVer4.SelectedIndexChanged
        englishText = "" : hindiText = "" : tamilText = "" : punjabiText = ""
        If cmbDratingVer4.SelectedIndex > 0 Then
            Detection = cmbDratingVer4.SelectedIndex
        Else
            Detection = 0
            lblRatingCause1.Text = ""
            lblRatingCause2.Text = ""
        End If

        ' With Detection 0 no case matches and all four strings stay empty, so both label
        ' assignments below write blank text.
        Select Case Detection
            ' Case 1 describes the strongest detection and Case 10 states that the failure cannot
            ' be detected, so a higher index means weaker detection.
            Case 1
                englishText = "Highly effective preventive measures and detection methods ensure failure mode cannot occur."
                hindiText = "अत्यधिक प्रभावी निवारक उपाय और पता लगाने की विधियां यह सुनिश्चित करती हैं कि फेलर मोड़ उत्पन्न नहीं हो सकता। उच्चतम स्तर की गुणवत्ता नियंत्रण और सुरक्षा।"
                tamilText = "மிகவும் திறமையான தடுப்பு முறைகள் மற்றும் கண்டறியும் முறைகள் செயல்படுத்தப்பட்டுள்ளன, எனவே தோல்வி முறையை முற்றிலும் தவிர்க்கலாம்."
                punjabiText = "ਬਹੁਤ ਹੀ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਨਿਯੰਤਰਣ ਅਤੇ ਖੋਜਣ ਦੀਆਂ ਤਕਨੀਕਾਂ ਇਹ ਯਕੀਨੀ ਬਣਾਉਂਦੀਆਂ ਹਨ ਕਿ ਗਲਤੀ ਨਹੀਂ ਹੋ ਸਕਦੀ।"
            Case 2
                englishText = "Machine-based detection prevents defective parts from being produced."
                hindiText = "मशीन-आधारित प्रणाली दोषपूर्ण भागों के उत्पादन को रोकती है। त्रुटि-रोधी प्रणाली पूरी तरह से प्रभावी।"
                tamilText = "தானியங்கி இயந்திர முறைகள் பிழையான பொருட்கள் தயாரிக்கப்படுவதை தடுக்கின்றன."
                punjabiText = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਪ੍ਰਕਿਰਿਆ ਨਕਾਮ ਪਾਰਟਸ ਦੇ ਉਤਪਾਦਨ ਨੂੰ ਰੋਕਦੀ ਹੈ।"
            Case 3
                englishText = "Automated system detects failure mode in real-time and removes defective products."
                hindiText = "स्वचालित प्रणाली वास्तविक समय में दोष को पहचानती है और दोषपूर्ण उत्पादों को हटाती है।"
                tamilText = "தானியங்கி அமைப்பு பிழையை உணர்ந்து, குறைபாடுள்ள பொருட்களை தனியே பிரிக்கிறது."
                punjabiText = "ਆਟੋਮੈਟਿਕ ਸਿਸਟਮ ਗਲਤੀ ਨੂੰ ਰੀਅਲ-ਟਾਈਮ ਵਿੱਚ ਖੋਜਦਾ ਹੈ ਅਤੇ ਨਕਾਮ ਉਤਪਾਦਾਂ ਨੂੰ ਹਟਾਉਂਦਾ ਹੈ।"
            Case 4
                englishText = "Machine-based detection method effectively removes defects downstream."
                hindiText = "मशीन-आधारित पहचान विधि डाउनस्ट्रीम दोषों को प्रभावी रूप से हटा देती है।"
                tamilText = "தானியங்கி கண்டறியும் முறைகள் கீழ்நிலையில் தோல்விகளை நீக்குகின்றன."
                punjabiText = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਤਕਨੀਕ, ਅੱਗੇ ਹੋਣ ਵਾਲੀਆਂ ਗਲਤੀਆਂ ਨੂੰ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਢੰਗ ਨਾਲ ਹਟਾਉਂਦੀ ਹੈ।"
            Case 5
                englishText = "Semi-automated detection using sensors, alarms, or coordinate measuring machines."
                hindiText = "सेंसर, अलार्म या समन्वय मापने वाली मशीनों के माध्यम से अर्ध-स्वचालित पहचान।"
                tamilText = "அரை தானியங்கி கண்காணிப்பு முறைகள், அதில் உணர் கருவிகள், அலாரம் உள்ளிட்டவை பயன்படுகிறது."
                punjabiText = "ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਪਛਾਣ, ਜਿਸ ਵਿੱਚ ਸੈਂਸਰ, ਬਜ਼ਰ ਅਤੇ ਹੋਰ ਉਪਕਰਣ ਸ਼ਾਮਲ ਹਨ।"
            Case 6
                englishText = "Human-based detection through visual, tactile, or audible inspection."
                hindiText = "मानव निरीक्षण द्वारा दृश्य, स्पर्श या श्रव्य पहचान। यह तरीका अपेक्षाकृत कम प्रभावी है।"
                tamilText = "மனிதர்களால் மேற்கொள்ளப்படும் பார்வை, தொடுதல், அல்லது ஒலியளவீட்டின் அடிப்படையிலான கண்டறிதல்."
                punjabiText = "ਮਨੁੱਖੀ ਅਧਾਰਤ ਪਛਾਣ, ਜੋ ਦ੍ਰਿਸ਼ਟੀ, ਛੋਹ ਜਾਂ ਸ਼ਬਦ ਰਾਹੀਂ ਕੀਤੀ ਜਾਂਦੀ ਹੈ।"
            Case 7
                englishText = "Automated or semi-automated detection system with alerts."
                hindiText = "स्वचालित या अर्ध-स्वचालित पहचान प्रणाली, जिसमें चेतावनी अलार्म शामिल होते हैं।"
                tamilText = "தானியங்கி அல்லது அரை தானியங்கி கண்டறிதல் முறைகள், எச்சரிக்கை விளக்குகளுடன்."
                punjabiText = "ਆਟੋਮੈਟਿਕ ਜਾਂ ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਐਲਾਰਮ ਅਤੇ ਹੋਰ ਚੇਤਾਵਨੀਆਂ ਹੁੰਦੀਆਂ ਹਨ।"
            Case 8
                englishText = "Manual inspection method with some measurement tools."
                hindiText = "मैन्युअल निरीक्षण विधि, जिसमें कुछ मापने वाले उपकरण शामिल होते हैं।"
                tamilText = "கைமுறையிலான பார்வை ஆய்வு முறைகள், அளவீட்டு கருவிகள் பயன்படுத்தப்படுகிறது."
                punjabiText = "ਮੈਨੂਅਲ ਜਾਂ ਹੱਥੀਂ ਕੀਤੀ ਜਾਂਦੀ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਕੁਝ ਮਾਪਣ ਵਾਲੇ ਸਾਧਨ ਵੀ ਸ਼ਾਮਲ ਹਨ।"
            Case 9
                englishText = "Detection is difficult due to sporadic/random audits."
                hindiText = "अनियमित ऑडिट के कारण पहचान करना मुश्किल। दोष आसानी से नहीं दिखता।"
                tamilText = "தற்செயலாக மேற்கொள்ளப்படும் கண்காணிப்பு காரணமாக தோல்வியை கண்டறிவது கடினம்."
                punjabiText = "ਅਨਿਯਮਤ ਜਾਂ ਵਿਅਕਤੀਗਤ ਚੈਕਿੰਗ ਕਰਕੇ ਗਲਤੀ ਦੀ ਪਛਾਣ ਕਰਨੀ ਔਖੀ।"
            Case 10
                englishText = "Failure mode cannot be detected with current methods."
                hindiText = "मौजूदा विधियों से त्रुटि का पता नहीं लगाया जा सकता। नई रणनीति की आवश्यकता है।"
                tamilText = "தோல்வியை கண்டுபிடிக்க இயலாது, புதிய முறைகள் தேவை."
                punjabiText = "ਮੌਜੂਦਾ ਤਰੀਕਿਆਂ ਨਾਲ ਗਲਤੀ ਖੋਜਣੀ ਸੰਭਵ ਨਹੀਂ, ਨਵੇਂ ਉਪਾਅ ਲੋੜੀਂਦੇ ਹਨ।"
        End Select
        ' lblRatingCause2 is cleared here only when Detection is 0. For a nonzero rating with a
        ' SecondLanguageOption outside 0 to 3, that label keeps whatever text it held before.
        lblRatingCause1.Text = englishText
        Select Case SecondLanguageOption
            Case 0 'do nothing
                lblRatingCause2.Text = ""
            Case 1
                lblRatingCause2.Text = hindiText
            Case 2
                lblRatingCause2.Text = punjabiText
            Case 3
                lblRatingCause2.Text = tamilText
        End Select
        ' calculateRPN1 reads both combo boxes itself, so the Detection value set above is
        ' recomputed there rather than passed in.
        calculateRPN1()
    End Sub

    ''' <summary>
    ''' Public, and it depends only on txtSev and the two combo boxes. It rereads all three each
    ''' time and overwrites MaxSeverity, Occurrence, Detection and RPN, so repeated calls with
    ''' unchanged controls give the same label text.
    ''' </summary>
    Public Sub calculateRPN1()
        ' Val reads the leading number in the text and ignores the rest, so "7" and "7 high" both
        ' give 7. An empty or non-numeric box gives 0, and the RPN then shows "?".
        MaxSeverity = Val(txtSev.Text)
        ' Uses the same index-to-rating mapping as the handlers: -1 (nothing chosen) becomes 0.
        If cmbORatingVer4.SelectedIndex >= 0 Then
            Occurrence = cmbORatingVer4.SelectedIndex
        Else
            Occurrence = 0
        End If
        ' The test is >= 0 here, but index 0 still gives Detection 0. The result matches the
        ' detection handler, which maps index 0 to 0 through its else branch.
        If cmbDratingVer4.SelectedIndex >= 0 Then
            Detection = cmbDratingVer4.SelectedIndex
        Else
            Detection = 0
        End If

        ' All three ratings must be positive. A zero or negative severity, or either combo at
        ' index 0 or unset, shows "?" instead of a product.
        If MaxSeverity > 0 AndAlso Occurrence > 0 AndAlso Detection > 0 Then
            ' For example, severity 8, occurrence 4 and detection 5 give 8 * 4 * 5 = 160. With all
            ' three between 1 and 10 the product is at most 1000. A fractional severity such as
            ' 6.5 is rounded to the nearest whole number, with halves going to the even one,
            ' giving 6.
            RPN = CInt(MaxSeverity) * Occurrence * Detection
            ' The integer product is converted implicitly to its string form for the label.
            lblRPN.Text = RPN
        Else
            ' The question mark replaces any earlier product, so clearing a combo or the severity
            ' box never leaves an old RPN on screen.
            lblRPN.Text = "?"
        End If
    End Sub
End Class
