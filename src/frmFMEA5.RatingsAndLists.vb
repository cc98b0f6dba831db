Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A combo item that pairs a shown description with a symbol. ToString returns Description, so
    ''' the ComboBox shows that text while the other fields travel with the item.
    ''' </summary>
    Public Class ComboBoxItemWithTag
        Public Description As String
        Public SymbolType As Byte ' 1 for text, 2 for image
        Public SymbolValue As String ' Text symbol (e.g., "►") or image file name

        Public Sub New(description As String, symbolType As Byte, symbolValue As String)
            Me.Description = description
            Me.SymbolType = symbolType
            Me.SymbolValue = symbolValue
        End Sub

        ' Override ToString to display the Description in the ComboBox
        Public Overrides Function ToString() As String
            Return Me.Description
        End Function
    End Class
    ''' <summary>
    ''' A combo item that shows OPNo but also carries the record's AutoRecordNo, so a selection
    ''' yields the record key alongside the shown number.
    ''' </summary>
    Public Class OPNoItem
        Public Property OPNo As String
        Public Property AutoRecordNo As Integer

        ' Override ToString to display OPNo in the ComboBox
        Public Overrides Function ToString() As String
            Return OPNo
        End Function
    End Class
    ''' <summary>
    ''' Builds the English explanation of the chosen detection rating plus three translations and
    ''' shows one translation according to SecondLanguageOption. It then recomputes and colours the
    ''' action priority from the severity in txtSev, this rating and the current Occurrence.
    ''' </summary>
    Private Sub cmbDrating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDrating.SelectedIndexChanged
        ' The header shows the raw SelectedIndex, so it reads "Detection: -1" when nothing is
        ' selected.
        Dim ratingDescription As String = "Detection: " & cmbDrating.SelectedIndex & vbCrLf
        Dim SecondLngTranslation As String = ""
        Dim ThirdLngTranslation As String = ""
        Dim FourthLngTranslation As String = ""

        ' Index 0 and -1 both give 0, so the list's item at index n stands for rating n. A rating
        ' of 0 matches no Case, so it adds no description and leaves the translations empty.
        If cmbDrating.SelectedIndex > 0 Then
            Me.Detection = cmbDrating.SelectedIndex
        Else
            Me.Detection = 0
        End If

        Select Case Detection
            Case 1
                ratingDescription &= "Highly effective preventive measures and detection methods ensure failure mode cannot occur."
                SecondLngTranslation = "अत्यधिक प्रभावी निवारक उपाय और पता लगाने की विधियां यह सुनिश्चित करती हैं कि विफलता मोड उत्पन्न नहीं हो सकता। उच्चतम स्तर की गुणवत्ता नियंत्रण और सुरक्षा।"
                ThirdLngTranslation = "மிகவும் திறமையான தடுப்பு முறைகள் மற்றும் கண்டறியும் முறைகள் செயல்படுத்தப்பட்டுள்ளன, எனவே தோல்வி முறையை முற்றிலும் தவிர்க்கலாம்."
                FourthLngTranslation = "ਬਹੁਤ ਹੀ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਨਿਯੰਤਰਣ ਅਤੇ ਖੋਜਣ ਦੀਆਂ ਤਕਨੀਕਾਂ ਇਹ ਯਕੀਨੀ ਬਣਾਉਂਦੀਆਂ ਹਨ ਕਿ ਗਲਤੀ ਨਹੀਂ ਹੋ ਸਕਦੀ।"
            Case 2
                ratingDescription &= "Machine-based detection prevents defective parts from being produced."
                SecondLngTranslation = "मशीन-आधारित प्रणाली दोषपूर्ण भागों के उत्पादन को रोकती है। त्रुटि-रोधी प्रणाली पूरी तरह से प्रभावी।"
                ThirdLngTranslation = "தானியங்கி இயந்திர முறைகள் பிழையான பொருட்கள் தயாரிக்கப்படுவதை தடுக்கின்றன."
                FourthLngTranslation = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਪ੍ਰਕਿਰਿਆ ਨਕਾਮ ਪਾਰਟਸ ਦੇ ਉਤਪਾਦਨ ਨੂੰ ਰੋਕਦੀ ਹੈ।"
            Case 3
                ratingDescription &= "Automated system detects failure mode in real-time and removes defective products."
                SecondLngTranslation = "स्वचालित प्रणाली वास्तविक समय में दोष को पहचानती है और दोषपूर्ण उत्पादों को हटाती है।"
                ThirdLngTranslation = "தானியங்கி அமைப்பு பிழையை உணர்ந்து, குறைபாடுள்ள பொருட்களை தனியே பிரிக்கிறது."
                FourthLngTranslation = "ਆਟੋਮੈਟਿਕ ਸਿਸਟਮ ਗਲਤੀ ਨੂੰ ਰੀਅਲ-ਟਾਈਮ ਵਿੱਚ ਖੋਜਦਾ ਹੈ ਅਤੇ ਨਕਾਮ ਉਤਪਾਦਾਂ ਨੂੰ ਹਟਾਉਂਦਾ ਹੈ।"
            Case 4
                ratingDescription &= "Machine-based detection method effectively removes defects downstream."
                SecondLngTranslation = "मशीन-आधारित पहचान विधि डाउनस्ट्रीम दोषों को प्रभावी रूप से हटा देती है।"
                ThirdLngTranslation = "தானியங்கி கண்டறியும் முறைகள் கீழ்நிலையில் தோல்விகளை நீக்குகின்றன."
                FourthLngTranslation = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਤਕਨੀਕ, ਅੱਗੇ ਹੋਣ ਵਾਲੀਆਂ ਗਲਤੀਆਂ ਨੂੰ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਢੰਗ ਨਾਲ ਹਟਾਉਂਦੀ ਹੈ।"
            Case 5
                ratingDescription &= "Semi-automated detection using sensors, alarms, or coordinate measuring machines."
                SecondLngTranslation = "सेंसर, अलार्म या समन्वय मापने वाली मशीनों के माध्यम से अर्ध-स्वचालित पहचान।"
                ThirdLngTranslation = "அரை தானியங்கி கண்காணிப்பு முறைகள், அதில் உணர் கருவிகள், அலாரம் உள்ளிட்டவை பயன்படுகிறது."
                FourthLngTranslation = "ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਪਛਾਣ, ਜਿਸ ਵਿੱਚ ਸੈਂਸਰ, ਬਜ਼ਰ ਅਤੇ ਹੋਰ ਉਪਕਰਣ ਸ਼ਾਮਲ ਹਨ।"
            Case 6
                ratingDescription &= "Human-based detection through visual, tactile, or audible inspection."
                SecondLngTranslation = "मानव निरीक्षण द्वारा दृश्य, स्पर्श या श्रव्य पहचान। यह तरीका अपेक्षाकृत कम प्रभावी है।"
                ThirdLngTranslation = "மனிதர்களால் மேற்கொள்ளப்படும் பார்வை, தொடுதல், அல்லது ஒலியளவீட்டின் அடிப்படையிலான கண்டறிதல்."
                FourthLngTranslation = "ਮਨੁੱਖੀ ਅਧਾਰਤ ਪਛਾਣ, ਜੋ ਦ੍ਰਿਸ਼ਟੀ, ਛੋਹ ਜਾਂ ਸ਼ਬਦ ਰਾਹੀਂ ਕੀਤੀ ਜਾਂਦੀ ਹੈ।"
            Case 7
                ratingDescription &= "Automated or semi-automated detection system with alerts."
                SecondLngTranslation = "स्वचालित या अर्ध-स्वचालित पहचान प्रणाली, जिसमें चेतावनी अलार्म शामिल होते हैं।"
                ThirdLngTranslation = "தானியங்கி அல்லது அரை தானியங்கி கண்டறிதல் முறைகள், எச்சரிக்கை விளக்குகளுடன்."
                FourthLngTranslation = "ਆਟੋਮੈਟਿਕ ਜਾਂ ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਐਲਾਰਮ ਅਤੇ ਹੋਰ ਚੇਤਾਵਨੀਆਂ ਹੁੰਦੀਆਂ ਹਨ।"
            Case 8
                ratingDescription &= "Manual inspection method with some measurement tools."
                SecondLngTranslation = "मैन्युअल निरीक्षण विधि, जिसमें कुछ मापने वाले उपकरण शामिल होते हैं।"
                ThirdLngTranslation = "கைமுறையிலான பார்வை ஆய்வு முறைகள், அளவீட்டு கருவிகள் பயன்படுத்தப்படுகிறது."
                FourthLngTranslation = "ਮੈਨੂਅਲ ਜਾਂ ਹੱਥੀਂ ਕੀਤੀ ਜਾਂਦੀ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਕੁਝ ਮਾਪਣ ਵਾਲੇ ਸਾਧਨ ਵੀ ਸ਼ਾਮਲ ਹਨ।"
            Case 9
                ratingDescription &= "Detection is difficult due to sporadic/random audits."
                SecondLngTranslation = "अनियमित ऑडिट के कारण पहचान करना मुश्किल। दोष आसानी से नहीं दिखता।"
                ThirdLngTranslation = "தற்செயலாக மேற்கொள்ளப்படும் கண்காணிப்பு காரணமாக தோல்வியை கண்டறிவது கடினம்."
                FourthLngTranslation = "ਅਨਿਯਮਤ ਜਾਂ ਵਿਅਕਤੀਗਤ ਚੈਕਿੰਗ ਕਰਕੇ ਗਲਤੀ ਦੀ ਪਛਾਣ ਕਰਨੀ ਔਖੀ।"
            Case 10
                ratingDescription &= "Failure mode cannot be detected with current methods."
                SecondLngTranslation = "मौजूदा विधियों से त्रुटि का पता नहीं लगाया जा सकता। नई रणनीति की आवश्यकता है।"
                ThirdLngTranslation = "தோல்வியை கண்டுபிடிக்க இயலாது, புதிய முறைகள் தேவை."
                FourthLngTranslation = "ਮੌਜੂਦਾ ਤਰੀਕਿਆਂ ਨਾਲ ਗਲਤੀ ਖੋਜਣੀ ਸੰਭਵ ਨਹੀਂ, ਨਵੇਂ ਉਪਾਅ ਲੋੜੀਂਦੇ ਹਨ।"
        End Select

        lblRatingCause1.Text = ratingDescription
        ' Option 2 shows the fourth-language text and option 3 the third. Any value other than 0
        ' to 3 leaves lblRatingCause2 as it was.
        Select Case SecondLanguageOption
            Case 0
                Me.lblRatingCause2.Text = ""
            Case 1
                Me.lblRatingCause2.Text = SecondLngTranslation
            Case 2
                Me.lblRatingCause2.Text = FourthLngTranslation
            Case 3
                Me.lblRatingCause2.Text = ThirdLngTranslation
        End Select
        ' Severity is read back from txtSev, which lstFM2_SelectedIndexChanged fills. Val reads
        ' the leading number, so "7" gives 7, and empty or non-numeric text gives 0. Occurrence is
        ' not touched here, so it keeps whatever value was last stored.
        MaxSeverity = Val(Me.txtSev.Text)
        ' The three shared fields must be set before this call. AP is read only after it, for both
        ' lblAP and the colour.
        CalculateAP()
        Me.lblAP.Text = AP
        Call showAPColour1()

    End Sub

    ''' <summary>
    ''' All three new-rating combos share StoreValues1, so changing any one of them recomputes the
    ''' new AP from the current state of all three.
    ''' </summary>
    Private Sub cmbNewSRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewSRating.SelectedIndexChanged
        StoreValues1()
    End Sub

    Private Sub cmbNewORating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewORating.SelectedIndexChanged
        StoreValues1()
    End Sub

    Private Sub cmbNewDRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewDRating.SelectedIndexChanged
        StoreValues1()
    End Sub

    ''' <summary>
    ''' Copies the three new-rating selections into the shared fields, recomputes AP, and shows it
    ''' in txtNewAP with its colour. Index 0 is stored as it is, which is still 0, and only -1 is
    ''' mapped to 0 explicitly. Because it overwrites MaxSeverity, Occurrence and Detection, a later
    ''' cmbDrating change uses the Occurrence stored here.
    ''' </summary>
    Sub StoreValues1()

        If cmbNewSRating.SelectedIndex >= 0 Then
            Me.MaxSeverity = cmbNewSRating.SelectedIndex
        Else
            Me.MaxSeverity = 0
        End If

        If cmbNewORating.SelectedIndex >= 0 Then
            Me.Occurrence = cmbNewORating.SelectedIndex
        Else
            Me.Occurrence = 0
        End If

        If cmbNewDRating.SelectedIndex >= 0 Then
            Me.Detection = cmbNewDRating.SelectedIndex
        Else
            Me.Detection = 0
        End If

        CalculateAP()
        Me.txtNewAP.Text = Me.AP
        ShowAPColour2()
    End Sub
    Private Sub cmbStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStatus.SelectedIndexChanged
        ChangeStatus()
    End Sub

    ' Sub to color lblAP based on AP value
    Public Sub showAPColour1()
        ' Select Case True takes the first branch whose test is true. Trim makes " H " match "H",
        ' and an AP of Nothing trims to an empty string and falls through to white.
        Select Case True
            Case Trim(AP) = "L"
                lblAP.BackColor = Color.Green
            Case Trim(AP) = "M"
                lblAP.BackColor = Color.Yellow
            Case Trim(AP) = "H"
                lblAP.BackColor = Color.Red
            Case Else
                lblAP.BackColor = Color.White ' Default color if AP doesn't match
        End Select
    End Sub

    ' Sub to color txtNewAP based on AP value
    Public Sub ShowAPColour2()
        ' Uses the same mapping as showAPColour1 but paints txtNewAP, so each AP display is
        ' coloured from whatever AP held when its own sub ran.
        Select Case True
            Case Trim(AP) = "L"
                txtNewAP.BackColor = Color.Green
            Case Trim(AP) = "M"
                txtNewAP.BackColor = Color.Yellow
            Case Trim(AP) = "H"
                txtNewAP.BackColor = Color.Red
            Case Else
                txtNewAP.BackColor = Color.White ' Default color if AP doesn't match
        End Select
    End Sub

    ''' <summary>
    ''' Only places and shows the panel. This click does not call PopulatePnlCFT, so the boxes show
    ''' whatever names were last set on them.
    ''' </summary>
    Private Sub cmdShowPnlCFT_Click(sender As Object, e As EventArgs) Handles cmdShowPnlCFT.Click
        ' Size pnlCFT relative to Panel12
        Me.pnlCFT.Top = 10
        ' The Double product is converted to Integer on assignment. For example, a Panel12 height
        ' of 400 gives 380, and a width of 600 gives 390.
        Me.pnlCFT.Height = Panel12.Height * 0.95
        Me.pnlCFT.Left = 36
        Me.pnlCFT.Width = Panel12.Width * 0.65

        ' Make the panel visible
        Me.pnlCFT.Visible = True
        Me.pnlCFT.BringToFront()
    End Sub

    ''' <summary>
    ''' Fills checkboxes cbCFT1 to cbCFT22 from the CFT table in row order, one row per checkbox
    ''' found. Boxes with no row left, or with a blank name, are hidden.
    ''' </summary>
    Private Sub PopulatePnlCFT()
        Try
            ' Open recordset for CFT table
            If rsCFT.State = 1 Then rsCFT.Close()


            Call ConnectCN8()
            ' A keyset cursor gives a real RecordCount, which the empty check below relies on; a
            ' forward-only cursor would report -1.
            rsCFT.Open("select * from CFT ", CN8, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' On an empty table the checkboxes keep their current text and visibility.
            If rsCFT.RecordCount = 0 Then
                rsCFT.Close()
                If CN8.State = 1 Then CN8.Close()
                Return
            End If

            ' Loop through the recordset (22 rows, 22 checkboxes)
            rsCFT.MoveFirst()
            For i As Integer = 1 To 22
                Dim checkboxName As String = "cbCFT" & i.ToString

                ' Find checkbox control by name in pnlCFT
                Dim checkbox As CheckBox = TryCast(pnlCFT.Controls(checkboxName), CheckBox)

                If checkbox IsNot Nothing Then
                    ' If recordset has more rows
                    If Not rsCFT.EOF Then
                        ' Check if the field "Name" is not NULL
                        Dim nameValue As String = ""
                        ' A null or empty Name still consumes its row. For example, with all 22
                        ' boxes present and 15 rows where row 3 is null, cbCFT3 and cbCFT16 to
                        ' cbCFT22 are hidden. Rows past the 22nd are never shown.
                        If Not IsDBNull(rsCFT.Fields("Name").Value) Then
                            nameValue = rsCFT.Fields("Name").Value.ToString()
                        End If

                        ' Set the checkbox Text, but hide if Name is empty
                        If String.IsNullOrEmpty(nameValue) Then
                            checkbox.Visible = False
                        Else
                            checkbox.Text = nameValue
                            checkbox.Visible = True
                        End If

                        ' Move to the next record
                        rsCFT.MoveNext()
                    Else
                        ' If no more records, hide the remaining checkboxes
                        checkbox.Visible = False
                    End If
                End If
            Next

            ' Close recordset and connection after the loop
            If rsCFT.State = 1 Then
                rsCFT.Close()
                ' CN8 is closed only inside this branch, that is, when the recordset was still
                ' open.
                If CN8.State = 1 Then CN8.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error populating checkboxes: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Joins the ticked checkbox names with ", " and appends them to txtCFT, then clears every tick
    ''' and hides the panel, so each visit adds only the new picks. For example, txtCFT "Alpha" with
    ''' ticks on Beta and Gamma gives "Alpha, Beta, Gamma". Names already in txtCFT are not checked,
    ''' so ticking a name again adds it twice.
    ''' </summary>
    Private Sub cmdClosepnlCFT_Click(sender As Object, e As EventArgs) Handles cmdClosepnlCFT.Click
        Try
            ' Initialize a string to hold the concatenated text
            Dim concatenatedText As String = ""

            ' Loop through all 22 checkboxes in pnlCFT
            For i As Integer = 1 To 22
                ' Get the checkbox by name
                Dim checkbox As CheckBox = DirectCast(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)

                ' If the checkbox exists and is checked
                If checkbox IsNot Nothing AndAlso checkbox.Checked Then
                    ' Concatenate the checkbox's text to the string, separated by a comma
                    If concatenatedText <> "" Then
                        concatenatedText &= ", "
                    End If
                    concatenatedText &= checkbox.Text
                End If
            Next

            ' Now that we have the concatenated text, update txtCFT
            If txtCFT.Text = "" Then
                txtCFT.Text = concatenatedText
            ElseIf concatenatedText <> "" Then
                txtCFT.Text = txtCFT.Text & ", " & concatenatedText
            End If


            ' Uncheck all checkboxes after concatenating the text
            For i As Integer = 1 To 22
                Dim checkbox As CheckBox = DirectCast(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)

                If checkbox IsNot Nothing Then
                    checkbox.Checked = False ' Set checked to false
                End If
            Next

            ' Close the pnlCFT panel
            pnlCFT.Visible = False

        Catch ex As Exception
            ' Display any exceptions that occur
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Loads the failure modes for SelectedOPRecord2 into lstFM1 as ItemWithTag entries built from
    ''' the FM text and AutoRecordNo, then closes the recordset and CN5.
    ''' </summary>
    Public Sub PopulateLstFM1()
        Try
            ' Ensure the recordset is closed before reopening with the correct OPRecordID
            If rsFModes2.State = 1 Then rsFModes2.Close()

            ' Open the connection
            Call ConnectCN5()

            ' Open recordset for failure modes based on the selected OPRecordID
            Dim query As String = "SELECT * FROM FModes WHERE OPRecordID=?"
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CN5
            cmd.CommandText = query
            ' The OPRecordID is passed as a 4-byte adInteger parameter bound to the ? placeholder,
            ' not joined into the SQL text.
            cmd.Parameters.Append(cmd.CreateParameter("OPRecordID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, SelectedOPRecord2))
            rsFModes2.Open(cmd, , ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' Clear the lstFM1 ListBox
            lstFM1.Items.Clear()

            ' Check if recordset is not empty
            If Not rsFModes2.EOF Then
                rsFModes2.MoveFirst()

                ' Loop through the recordset and populate lstFM1 with failure modes
                While Not rsFModes2.EOF
                    ' Check if the field values are not DBNull before casting
                    Dim FM As String = rsFModes2.Fields("FM").Value.ToString()
                    ' A null AutoRecordNo becomes -1, the same value used for "no selection" in
                    ' SelectedFMRecord2.
                    Dim AutoRecordNo As Integer = If(Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value), _
                                                      CInt(rsFModes2.Fields("AutoRecordNo").Value), -1)

                    ' Create a new ItemWithTag object and add it to lstFM1
                    Dim fmItem As New ItemWithTag(FM, AutoRecordNo)
                    lstFM1.Items.Add(fmItem)

                    ' Move to the next record
                    rsFModes2.MoveNext()
                End While
            End If

            ' Close recordset and connection after populating
            If rsFModes2.State = 1 Then rsFModes2.Close()
            If CN5.State = 1 Then CN5.Close()

        Catch ex As Exception
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the picked failure mode's text and Tag before ShowCMDButtons and
    ''' ShowSelectedFMREcord1 run. When SelectedItem is Nothing, the earlier selection fields are
    ''' left unchanged.
    ''' </summary>
    Private Sub lstFM1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFM1.SelectedIndexChanged
        If lstFM1.SelectedItem IsNot Nothing Then
            ' Cast the selected item back to ItemWithTag
            Dim selectedFMItem As ItemWithTag = DirectCast(lstFM1.SelectedItem, ItemWithTag)
            SelectedFM1 = selectedFMItem.DisplayText
            SelectedFMRecord1 = selectedFMItem.Tag
            ' Marks the selection as an existing failure mode rather than a new one.
            isnewFMode = False
            ShowCMDButtons()
            lblMessage2.Text = "You Selecetd FM :" & SelectedFM1 & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " for delete/edit/view"

            ShowSelectedFMREcord1()

        End If
    End Sub

    ''' <summary>
    ''' Works like PopulateLstFM1 but filters by SelectedOPRecord3 and fills lstFM2. It reuses
    ''' rsFModes2 and CN5, so it closes both before returning.
    ''' </summary>
    Public Sub PopulateLstFM2()
        Try
            ' Ensure the recordset is closed before reopening with the correct OPRecordID
            If rsFModes2.State = 1 Then rsFModes2.Close()

            ' Open the connection
            Call ConnectCN5()

            ' Open recordset for failure modes based on the selected OPRecordID
            Dim query As String = "SELECT * FROM FModes WHERE OPRecordID=?"
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CN5
            cmd.CommandText = query
            cmd.Parameters.Append(cmd.CreateParameter("OPRecordID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, SelectedOPRecord3))
            rsFModes2.Open(cmd, , ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' Clear the lstFM2 ListBox
            lstFM2.Items.Clear()

            ' Check if recordset is not empty
            If Not rsFModes2.EOF Then
                rsFModes2.MoveFirst()

                ' Loop through the recordset and populate lstFM2 with failure modes
                While Not rsFModes2.EOF
                    ' Check if the field values are not DBNull before casting
                    Dim FM As String = rsFModes2.Fields("FM").Value.ToString()
                    Dim AutoRecordNo As Integer = If(Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value), _
                                                      CInt(rsFModes2.Fields("AutoRecordNo").Value), -1)

                    ' Create a new ItemWithTag object and add it to lstFM2
                    Dim fmItem As New ItemWithTag(FM, AutoRecordNo)
                    lstFM2.Items.Add(fmItem)

                    ' Move to the next record
                    rsFModes2.MoveNext()
                End While
            End If

            ' Close recordset and connection after populating
            If rsFModes2.State = 1 Then rsFModes2.Close()
            If CN5.State = 1 Then CN5.Close()

        Catch ex As Exception
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the causes view for the picked failure mode. It clears the panel and grid, refills
    ''' the causes, loads the mode's information, and writes MaxSeverity into txtSev, which
    ''' cmbDrating later reads back. With no selection it clears the same fields and disables
    ''' Panel44.
    ''' </summary>
    Private Sub lstFM2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFM2.SelectedIndexChanged
        If lstFM2.SelectedItem IsNot Nothing Then
            ' Cast the selected item back to ItemWithTag
            Dim selectedFMItem As ItemWithTag = DirectCast(lstFM2.SelectedItem, ItemWithTag)

            ' Retrieve the failure mode and possibly other related data
            SelectedFM2 = selectedFMItem.DisplayText
            SelectedFMRecord2 = selectedFMItem.Tag
            lstFM2.Enabled = True
            ' isNewFC is set True in both branches, whatever was picked.
            isNewFC = True
            ShowCMDButtons()

            lblInfo.Text = ""
            lblInfo.Text = "Failure ModeM :" & vbCrLf & SelectedFM2
            Panel44.Enabled = True

            ' Call additional methods with the retrieved failure mode data
            Call ClearPanel41()
            ' Clearing runs before FillgridCauses, so rows from the previous failure mode do not
            ' stay in the grid.
            Call CleargridCauses()
            Call FillgridCauses()        ' Fill causes grid based on the selected failure mode
            Call GetFMInfo()

            ' MaxSeverity is shown after GetFMInfo has run, so the text holds the value present at
            ' that point. Writing txtSev does not by itself recompute AP.
            txtSev.Text = MaxSeverity

        Else
            ' No item is selected
            SelectedFM2 = ""
            ' -1 marks no selection and matches the value used for a null AutoRecordNo.
            SelectedFMRecord2 = -1
            lblInfo.Text = ""
            lstFM2.Enabled = True
            isNewFC = True
            ShowCMDButtons()
            Call ClearPanel41()
            Call CleargridCauses()

            Panel44.Enabled = False

        End If

    End Sub

End Class
