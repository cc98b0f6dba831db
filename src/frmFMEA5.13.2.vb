' Handles the rating, team-selection and failure-mode parts of the form. Rating combo boxes write
' the shared Detection, Occurrence and MaxSeverity fields, then call CalculateAP and show the
' resulting AP letter in a label or text box with a matching colour. A panel of up to 22
' checkboxes is filled from the CFT table, and its checked names are appended to txtCFT when the
' panel closes. Two list boxes are filled from the FModes table for an operation record. Both list
' loaders reuse rsFModes2 and CN5, so each one closes the recordset before it opens it again.
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ' store selections in lists  1 and 2

    Public Class ComboBoxItemWithTag
        ''' <summary>
        ''' List entry that carries a symbol type and value alongside its visible text; the control
        ''' displays Description because ToString returns it.
        ''' </summary>
        Public Description As String
        Public SymbolType As Byte
        Public SymbolValue As String

        Public Sub New(description As String, symbolType As Byte, symbolValue As String)
            Me.Description = description
            Me.SymbolType = symbolType
            Me.SymbolValue = symbolValue
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>
    ''' List entry that shows OPNo and keeps the operation's AutoRecordNo, so a selection can be
    ''' mapped back to its record.
    ''' </summary>
    Public Class OPNoItem
        Public Property OPNo As String
        Public Property AutoRecordNo As Integer

        Public Overrides Function ToString() As String
            Return OPNo
        End Function
    End Class

    'Detection
    Private Sub cmbDrating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDrating.SelectedIndexChanged

        ' The raw index goes into the heading even when it is -1 or 0, so with no selection the
        ' label shows "Detection: -1" and no description.
        Dim msg As String = "Detection: " & cmbDrating.SelectedIndex & vbCrLf
        Dim msg2 As String = ""
        Dim msg3 As String
        Dim msg4 As String = ""
        msg3 = ""
        ' The combo index is used directly as the rating, so index 0 and -1 both give Detection 0,
        ' which matches no Case below. For example, index 3 gives Detection 3 and the automated
        ' real-time detection text.
        If cmbDrating.SelectedIndex > 0 Then
            Detection = cmbDrating.SelectedIndex
        Else
            Detection = 0
        End If
        Select Case Detection
            Case 1
                msg &= "Highly effective preventive measures and detection methods ensure failure mode cannot occur."
                ' msg2, msg3 and msg4 hold the same description in Devanagari, Gurmukhi and Tamil
                ' script. SecondLanguageOption picks one of them below.
                msg2 = "अत्यधिक प्रभावी निवारक उपाय और पता लगाने की विधियां यह सुनिश्चित करती हैं कि विफलता मोड उत्पन्न नहीं हो सकता। उच्चतम स्तर की गुणवत्ता नियंत्रण और सुरक्षा।"
                msg4 = "மிகவும் திறமையான தடுப்பு முறைகள் மற்றும் கண்டறியும் முறைகள் செயல்படுத்தப்பட்டுள்ளன, எனவே தோல்வி முறையை முற்றிலும் தவிர்க்கலாம்."
                msg3 = "ਬਹੁਤ ਹੀ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਨਿਯੰਤਰਣ ਅਤੇ ਖੋਜਣ ਦੀਆਂ ਤਕਨੀਕਾਂ ਇਹ ਯਕੀਨੀ ਬਣਾਉਂਦੀਆਂ ਹਨ ਕਿ ਗਲਤੀ ਨਹੀਂ ਹੋ ਸਕਦੀ।"
            Case 2
                msg &= "Machine-based detection prevents defective parts from being produced."
                msg2 = "मशीन-आधारित प्रणाली दोषपूर्ण भागों के उत्पादन को रोकती है। त्रुटि-रोधी प्रणाली पूरी तरह से प्रभावी।"
                msg4 = "தானியங்கி இயந்திர முறைகள் பிழையான பொருட்கள் தயாரிக்கப்படுவதை தடுக்கின்றன."
                msg3 = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਪ੍ਰਕਿਰਿਆ ਨਕਾਮ ਪਾਰਟਸ ਦੇ ਉਤਪਾਦਨ ਨੂੰ ਰੋਕਦੀ ਹੈ।"
            Case 3
                msg &= "Automated system detects failure mode in real-time and removes defective products."
                msg2 = "स्वचालित प्रणाली वास्तविक समय में दोष को पहचानती है और दोषपूर्ण उत्पादों को हटाती है।"
                msg4 = "தானியங்கி அமைப்பு பிழையை உணர்ந்து, குறைபாடுள்ள பொருட்களை தனியே பிரிக்கிறது."
                msg3 = "ਆਟੋਮੈਟਿਕ ਸਿਸਟਮ ਗਲਤੀ ਨੂੰ ਰੀਅਲ-ਟਾਈਮ ਵਿੱਚ ਖੋਜਦਾ ਹੈ ਅਤੇ ਨਕਾਮ ਉਤਪਾਦਾਂ ਨੂੰ ਹਟਾਉਂਦਾ ਹੈ।"
            Case 4
                msg &= "Machine-based detection method effectively removes defects downstream."
                msg2 = "मशीन-आधारित पहचान विधि डाउनस्ट्रीम दोषों को प्रभावी रूप से हटा देती है।"
                msg4 = "தானியங்கி கண்டறியும் முறைகள் கீழ்நிலையில் தோல்விகளை நீக்குகின்றன."
                msg3 = "ਮਸ਼ੀਨ-ਅਧਾਰਤ ਖੋਜਣ ਦੀ ਤਕਨੀਕ, ਅੱਗੇ ਹੋਣ ਵਾਲੀਆਂ ਗਲਤੀਆਂ ਨੂੰ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਢੰਗ ਨਾਲ ਹਟਾਉਂਦੀ ਹੈ।"
            Case 5
                msg &= "Semi-automated detection using sensors, alarms, or coordinate measuring machines."
                msg2 = "सेंसर, अलार्म या समन्वय मापने वाली मशीनों के माध्यम से अर्ध-स्वचालित पहचान।"
                msg4 = "அரை தானியங்கி கண்காணிப்பு முறைகள், அதில் உணர் கருவிகள், அலாரம் உள்ளிட்டவை பயன்படுகிறது."
                msg3 = "ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਪਛਾਣ, ਜਿਸ ਵਿੱਚ ਸੈਂਸਰ, ਬਜ਼ਰ ਅਤੇ ਹੋਰ ਉਪਕਰਣ ਸ਼ਾਮਲ ਹਨ।"
            Case 6
                msg &= "Human-based detection through visual, tactile, or audible inspection."
                msg2 = "मानव निरीक्षण द्वारा दृश्य, स्पर्श या श्रव्य पहचान। यह तरीका अपेक्षाकृत कम प्रभावी है।"
                msg4 = "மனிதர்களால் மேற்கொள்ளப்படும் பார்வை, தொடுதல், அல்லது ஒலியளவீட்டின் அடிப்படையிலான கண்டறிதல்."
                msg3 = "ਮਨੁੱਖੀ ਅਧਾਰਤ ਪਛਾਣ, ਜੋ ਦ੍ਰਿਸ਼ਟੀ, ਛੋਹ ਜਾਂ ਸ਼ਬਦ ਰਾਹੀਂ ਕੀਤੀ ਜਾਂਦੀ ਹੈ।"
            Case 7
                msg &= "Automated or semi-automated detection system with alerts."
                msg2 = "स्वचालित या अर्ध-स्वचालित पहचान प्रणाली, जिसमें चेतावनी अलार्म शामिल होते हैं।"
                msg4 = "தானியங்கி அல்லது அரை தானியங்கி கண்டறிதல் முறைகள், எச்சரிக்கை விளக்குகளுடன்."
                msg3 = "ਆਟੋਮੈਟਿਕ ਜਾਂ ਸੈਮੀ-ਆਟੋਮੈਟਿਕ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਐਲਾਰਮ ਅਤੇ ਹੋਰ ਚੇਤਾਵਨੀਆਂ ਹੁੰਦੀਆਂ ਹਨ।"
            Case 8
                msg &= "Manual inspection method with some measurement tools."
                msg2 = "मैन्युअल निरीक्षण विधि, जिसमें कुछ मापने वाले उपकरण शामिल होते हैं।"
                msg4 = "கைமுறையிலான பார்வை ஆய்வு முறைகள், அளவீட்டு கருவிகள் பயன்படுத்தப்படுகிறது."
                msg3 = "ਮੈਨੂਅਲ ਜਾਂ ਹੱਥੀਂ ਕੀਤੀ ਜਾਂਦੀ ਖੋਜਣ ਦੀ ਵਿਧੀ, ਜਿਸ ਵਿੱਚ ਕੁਝ ਮਾਪਣ ਵਾਲੇ ਸਾਧਨ ਵੀ ਸ਼ਾਮਲ ਹਨ।"
            Case 9
                msg &= "Detection is difficult due to sporadic/random audits."
                msg2 = "अनियमित ऑडिट के कारण पहचान करना मुश्किल। दोष आसानी से नहीं दिखता।"
                msg4 = "தற்செயலாக மேற்கொள்ளப்படும் கண்காணிப்பு காரணமாக தோல்வியை கண்டறிவது கடினம்."
                msg3 = "ਅਨਿਯਮਤ ਜਾਂ ਵਿਅਕਤੀਗਤ ਚੈਕਿੰਗ ਕਰਕੇ ਗਲਤੀ ਦੀ ਪਛਾਣ ਕਰਨੀ ਔਖੀ।"
            Case 10
                msg &= "Failure mode cannot be detected with current methods."
                msg2 = "मौजूदा विधियों से त्रुटि का पता नहीं लगाया जा सकता। नई रणनीति की आवश्यकता है।"
                msg4 = "தோல்வியை கண்டுபிடிக்க இயலாது, புதிய முறைகள் தேவை."
                msg3 = "ਮੌਜੂਦਾ ਤਰੀਕਿਆਂ ਨਾਲ ਗਲਤੀ ਖੋਜਣੀ ਸੰਭਵ ਨਹੀਂ, ਨਵੇਂ ਉਪਾਅ ਲੋੜੀਂਦੇ ਹਨ।"
        End Select
        lblRatingCause1.Text = msg
        ' Option 0 blanks the second label. A value outside 0 to 3 matches no Case and leaves the
        ' label's previous text in place.
        Select Case SecondLanguageOption
            Case 0
                lblRatingCause2.Text = ""
            Case 1
                lblRatingCause2.Text = msg2
            Case 2
                lblRatingCause2.Text = msg3
            Case 3
                lblRatingCause2.Text = msg4
        End Select

        ' MaxSeverity is reloaded from txtSev because StoreValues1 writes the same field from the
        ' new-severity combo. Without this, AP could be worked out from the revised severity
        ' instead of the current one.
        MaxSeverity = Val(txtSev.Text)
        CalculateAP()
        ' AP is read only after CalculateAP has run, so the label and its colour reflect the
        ' Detection and MaxSeverity just set.
        lblAP.Text = AP
        showAPColour1()


    End Sub

    'New Severity
    Private Sub cmbNewSRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewSRating.SelectedIndexChanged
        ' Each of the three "new" rating combos runs the same routine, so changing any one
        ' recomputes the new AP from all three.
        StoreValues1()
    End Sub
    'New Occurence
    Private Sub cmbNewORating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewORating.SelectedIndexChanged
        StoreValues1()
    End Sub

    Private Sub cmbNewDRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewDRating.SelectedIndexChanged

        StoreValues1()

    End Sub
    ''' <summary>
    ''' Writes the same shared rating fields that the Detection handler uses, so whichever handler
    ''' ran last decides their values. Unlike that handler, index 0 is kept as a rating of 0 and
    ''' only -1 (no selection) is turned into 0.
    ''' </summary>
    Sub StoreValues1()
        If cmbNewSRating.SelectedIndex >= 0 Then
            MaxSeverity = cmbNewSRating.SelectedIndex
        Else
            MaxSeverity = 0
        End If
        If cmbNewORating.SelectedIndex >= 0 Then
            Occurrence = CByte(cmbNewORating.SelectedIndex)
        Else
            Occurrence = 0
        End If
        If cmbNewDRating.SelectedIndex >= 0 Then
            Detection = CByte(cmbNewDRating.SelectedIndex)
        Else
            Detection = 0
        End If


        CalculateAP()
        ' The result goes to txtNewAP, not lblAP, so the current and revised AP can be shown side
        ' by side.
        txtNewAP.Text = AP
        ShowAPColour2()

    End Sub

    Private Sub cmbStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStatus.SelectedIndexChanged
        ChangeStatus()
    End Sub
    Sub showAPColour1()

        ' Trim lets padded values such as "H " still match. L is green, M yellow and H red, and
        ' anything else, including an empty AP, is white.
        Select Case True
            Case Trim(AP) = "L"
                lblAP.BackColor = Color.Green
            Case Trim(AP) = "M"
                lblAP.BackColor = Color.Yellow
            Case Trim(AP) = "H"
                lblAP.BackColor = Color.Red
            Case Else
                lblAP.BackColor = Color.White
        End Select

    End Sub
    Sub ShowAPColour2()

        ' Uses the same colour mapping as showAPColour1 but paints txtNewAP.
        Select Case True
            Case Trim(AP) = "L"
                txtNewAP.BackColor = Color.Green
            Case Trim(AP) = "M"
                txtNewAP.BackColor = Color.Yellow
            Case Trim(AP) = "H"
                txtNewAP.BackColor = Color.Red
            Case Else
                txtNewAP.BackColor = Color.White
        End Select

    End Sub

    Private Sub cmdShowPnlCFT_Click(sender As Object, e As EventArgs) Handles cmdShowPnlCFT.Click

        pnlCFT.Top = 10
        ' Size is taken from Panel12 at click time. For example, an 800 by 600 Panel12 gives a 520
        ' wide, 570 high panel, and fractional results are rounded when assigned to the integer
        ' properties.
        pnlCFT.Height = Panel12.Height * 0.95
        pnlCFT.Left = 36

        pnlCFT.Width = Panel12.Width * 0.65
        pnlCFT.Visible = True
        ' BringToFront keeps the panel above the other controls on Panel12 that it overlaps.
        pnlCFT.BringToFront()

    End Sub

    Private Sub PopulatePnlCFT()
        Dim controlName As String
        Dim chkboxCfT As CheckBox
        Dim i As Integer

        Dim fieldValue As String
        Try
            ' State 1 means the recordset is open. Closing it first lets the same object be
            ' reopened.
            If rsCFT.State = 1 Then rsCFT.Close()
            ConnectCN8()
            rsCFT.Open("select * from CFT ", CN8, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' With no rows the checkboxes are left exactly as they were, keeping their design-time
            ' text and visibility.
            If rsCFT.RecordCount = 0 Then
                rsCFT.Close()
                If CN8.State = 1 Then CN8.Close()
                Exit Sub
            End If
            rsCFT.MoveFirst()
            ' Rows are matched to cbCFT1 to cbCFT22 in order, and only rows 1 to 22 are used. A
            ' checkbox missing from pnlCFT's own Controls consumes no row, so later rows move up
            ' one slot.
            For i = 1 To 22
                controlName = "cbCFT" & i.ToString()
                chkboxCfT = TryCast(pnlCFT.Controls(controlName), CheckBox) ' Check if the control exists in pnlCFT
                If chkboxCfT IsNot Nothing Then
                    If Not rsCFT.EOF Then
                        ' Populate the checkbox with the value from the recordset
                        fieldValue = ""
                        If Not IsDBNull(rsCFT.Fields("Name").Value) Then fieldValue = rsCFT.Fields("Name").Value.ToString()
                        ' If fieldValue is empty, hide the checkbox; otherwise, show it with text
                        If String.IsNullOrEmpty(fieldValue) Then
                            chkboxCfT.Visible = False
                        Else
                            chkboxCfT.Text = fieldValue
                            chkboxCfT.Visible = True
                        End If
                        rsCFT.MoveNext()
                    Else
                        ' If there are no more records, hide the checkbox
                        chkboxCfT.Visible = False
                    End If
                End If
            Next
            If rsCFT.State = 1 Then
                rsCFT.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error populating checkboxes: " & ex.Message)
        End Try

    End Sub

    Private Sub cmdClosepnlCFT_Click(sender As Object, e As EventArgs) Handles cmdClosepnlCFT.Click

        Try
            ' Get checked items from pnlCFT
            Dim selectedCauses As String = ""
            For i As Integer = 1 To 22
                ' Find with True also searches nested containers. PopulatePnlCFT looks only at
                ' pnlCFT's direct children.
                Dim checkBox As CheckBox = CType(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)
                If checkBox IsNot Nothing AndAlso checkBox.Checked Then
                    ' Names are joined in checkbox order with ", ". For example, if cbCFT2 is
                    ' "Quality" and cbCFT5 is "Production", the result is "Quality, Production".
                    If selectedCauses <> "" Then selectedCauses &= ", "
                    selectedCauses &= checkBox.Text
                End If
            Next

            ' Append selected causes to txtCFT
            If txtCFT.Text = "" Then
                txtCFT.Text = selectedCauses
            ElseIf selectedCauses <> "" Then
                txtCFT.Text &= ", " & selectedCauses
            End If

            ' Clear checked items in pnlCFT
            For i As Integer = 1 To 22
                Dim checkBox As CheckBox = CType(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)
                If checkBox IsNot Nothing Then
                    checkBox.Checked = False
                End If
            Next

            ' Hide pnlCFT
            pnlCFT.Visible = False
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Sub PopulateLstFM1()
        Dim mySQL As String
        Dim FMRecordNo As Integer
        Dim FailureMode As String

        Dim myItem As ItemWithTag
        Try
            If rsFModes2.State = 1 Then rsFModes2.Close()
            ConnectCN5()

            ' SelectedOPRecord2 must already hold the operation's record number, because it is
            ' inserted directly into the WHERE clause.
            mySQL = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes2.Open(mySQL, CN5, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' The list is cleared before reading, so an operation with no failure modes leaves
            ' lstFM1 empty.
            lstFM1.Items.Clear()
            If rsFModes2.EOF = False Then
                rsFModes2.MoveFirst()
                Do While rsFModes2.EOF = False
                    ' A null FM value becomes an empty string through DBNull.ToString, so the row
                    ' is still listed.
                    FailureMode = rsFModes2.Fields("FM").Value.ToString()
                    If Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value) Then
                        FMRecordNo = CInt(rsFModes2.Fields("AutoRecordNo").Value)
                    Else
                        ' -1 marks a row without a record number. The lstFM2 handler uses the same
                        ' -1 when nothing is selected.
                        FMRecordNo = -1 ' or any indicator value
                    End If
                    myItem = New ItemWithTag(FailureMode, FMRecordNo)
                    lstFM1.Items.Add(myItem)
                    rsFModes2.MoveNext()
                Loop
            End If
            If rsFModes2.State = 1 Then rsFModes2.Close()
            If CN5.State = 1 Then CN5.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub

    Private Sub lstFM1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFM1.SelectedIndexChanged
        If lstFM1.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = CType(lstFM1.SelectedItem, ItemWithTag)
            ' The display text and record number are copied into form-level fields so later edit,
            ' delete and view actions know which failure mode is meant.
            SelectedFM1 = selectedItem.DisplayText
            SelectedFMRecord1 = selectedItem.Tag
            ' Marks the selection as an existing failure mode rather than a new one before
            ' ShowCMDButtons decides which buttons to show.
            isnewFMode = False
            ShowCMDButtons()
            lblMessage2.Text = "You Selecetd FM :" & SelectedFM1 & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " for delete/edit/view"
            ShowSelectedFMREcord1()

        End If
    End Sub
    ''' <summary>
    ''' Same loading steps as PopulateLstFM1 but filtered by SelectedOPRecord3 and filling lstFM2.
    ''' It shares rsFModes2 and CN5 with that routine, so the two must not run at the same time.
    ''' </summary>
    Sub PopulateLstFM2()
        Dim mySQL As String
        Dim FMRecordNo As Integer
        Dim FailureMode As String

        Dim myItem As ItemWithTag
        Try
            If rsFModes2.State = 1 Then rsFModes2.Close()
            ConnectCN5()

            mySQL = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord3
            rsFModes2.Open(mySQL, CN5, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            lstFM2.Items.Clear()
            If rsFModes2.EOF = False Then
                rsFModes2.MoveFirst()
                Do While rsFModes2.EOF = False
                    FailureMode = rsFModes2.Fields("FM").Value.ToString()
                    If Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value) Then
                        FMRecordNo = CInt(rsFModes2.Fields("AutoRecordNo").Value)
                    Else
                        FMRecordNo = -1 ' or any indicator value
                    End If
                    myItem = New ItemWithTag(FailureMode, FMRecordNo)
                    lstFM2.Items.Add(myItem)
                    rsFModes2.MoveNext()
                Loop
            End If
            If rsFModes2.State = 1 Then rsFModes2.Close()
            If CN5.State = 1 Then CN5.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub

    Private Sub lstFM2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFM2.SelectedIndexChanged
        If lstFM2.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = CType(lstFM2.SelectedItem, ItemWithTag)
            SelectedFM2 = selectedItem.DisplayText
            ' SelectedFMRecord2 is the AutoRecordNo from the list item, or -1 if that column was
            ' null.
            SelectedFMRecord2 = selectedItem.Tag

            lstFM2.Enabled = True
            isNewFC = True

            ShowCMDButtons()
            lblInfo.Text = ""
            lblInfo.Text = "Failure ModeM :" & vbCrLf & SelectedFM2

            ' Enabling Panel44 and rebuilding the causes grid ties both to the failure mode just
            ' selected. Clearing before filling keeps rows from the previous mode out of the grid.
            Panel44.Enabled = True
            ClearPanel41()
            CleargridCauses()
            FillgridCauses()
            GetFMInfo()
            ' txtSev is set only after GetFMInfo has run. The Detection handler reads this box
            ' back into MaxSeverity.
            txtSev.Text = MaxSeverity
        Else
            ' With no selection every link to a failure mode is reset: -1 for the record number, a
            ' blank label and an emptied grid. Panel44 is disabled so no cause can be entered
            ' without a mode.
            SelectedFM2 = ""
            SelectedFMRecord2 = -1
            lblInfo.Text = ""
            lstFM2.Enabled = True
            isNewFC = True
            ShowCMDButtons()
            ClearPanel41()
            CleargridCauses()

            Panel44.Enabled = False

        End If
    End Sub
End Class
