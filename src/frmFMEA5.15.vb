Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Element types as stored in Elements.ElementType (see FillgridElements).
    ''' </summary>
    Enum FCType As Byte
        Man = 1
        Material = 2
        Machine = 3
        Method = 4
        Environment = 5
    End Enum

    ''' <summary>
    ''' SCSymbolType as stored by cmdSaveFM/cmdSaveFC: 1 = text as it is, 2 = decimal character code.
    ''' </summary>
    Enum SCSymbol As Byte
        Text = 1
        Windings = 2
    End Enum

    ''' <summary>
    ''' Opti_Status as stored: the index of cmbStatus.
    ''' </summary>
    Enum FMStatus As Byte
        Open = 0
        DecisionPending = 1
        ImpPending = 2
        Completed = 3
        NotImplemented = 4
    End Enum

    ''' <summary>
    ''' Loads the special-characteristic marks from SpChr into cmbSCMark, with "None" first and one
    ''' tagged item per row, then selects index 0.
    ''' </summary>
    Sub FillcmbSCMark()
        Try
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then rsSCMark.Close()
            ConnectCN8()
            rsSCMark.Open("select * from SpChr", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The designer's plain strings are replaced even when SpChr is empty, so every item
            ' after "None" is a ComboBoxItemWithTag, as cmbSCMark_SelectedIndexChanged and the
            ' save routines expect.
            cmbSCMark.Items.Clear()
            cmbSCMark.Items.Add("None")
            Do While Not rsSCMark.EOF
                If Not IsDBNull(rsSCMark.Fields("Description").Value) Then
                    Dim description As String = CStr(rsSCMark.Fields("Description").Value)
                    Dim symbolType As Byte = CByte(rsSCMark.Fields("SymbolType").Value)
                    Dim symbolValue As String = CStr(rsSCMark.Fields("SymbolValue").Value)
                    cmbSCMark.Items.Add(New ComboBoxItemWithTag(description, symbolType, symbolValue))
                End If
                rsSCMark.MoveNext()
            Loop
            cmbSCMark.SelectedIndex = 0
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then
                rsSCMark.Close()
                If CN8.State = ObjectStateEnum.adStateOpen Then CN8.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the cause's S/C mark list (cmbSCMark3) the same items FillcmbSCMark put in cmbSCMark.
    ''' </summary>
    Sub FillcmbSCMark3()
        cmbSCMark3.Items.Clear()
        For Each item As Object In cmbSCMark.Items
            cmbSCMark3.Items.Add(item)
        Next
        If cmbSCMark3.Items.Count > 0 Then cmbSCMark3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The occurrence counterpart of cmbDrating_SelectedIndexChanged: stores the rating, shows its
    ''' description (and the second-language text) and recomputes and colours the action priority.
    ''' </summary>
    Private Sub cmbORating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbORating.SelectedIndexChanged
        Dim ratingDescription As String = "Occurrence: " & cmbORating.SelectedIndex & vbCrLf
        Dim SecondLngTranslation As String = ""
        Dim ThirdLngTranslation As String = ""
        Dim FourthLngTranslation As String = ""

        If cmbORating.SelectedIndex > 0 Then
            Me.Occurrence = cmbORating.SelectedIndex
        Else
            Me.Occurrence = 0
        End If

        Select Case Occurrence
            Case 1
                ratingDescription &= "Extremely low: technical prevention control; the failure cause cannot occur."
                SecondLngTranslation = "अत्यंत कम: तकनीकी निवारक नियंत्रण; विफलता का कारण उत्पन्न नहीं हो सकता।"
                ThirdLngTranslation = "மிகக் குறைவு: தொழில்நுட்ப தடுப்பு கட்டுப்பாடு; தோல்விக் காரணம் ஏற்பட முடியாது."
                FourthLngTranslation = "ਬਹੁਤ ਘੱਟ: ਤਕਨੀਕੀ ਰੋਕਥਾਮ ਨਿਯੰਤਰਣ; ਨੁਕਸ ਦਾ ਕਾਰਨ ਨਹੀਂ ਹੋ ਸਕਦਾ।"
            Case 2 To 3
                ratingDescription &= "Low: best-practice prevention controls are highly effective."
                SecondLngTranslation = "कम: सर्वोत्तम निवारक नियंत्रण अत्यधिक प्रभावी हैं।"
                ThirdLngTranslation = "குறைவு: சிறந்த தடுப்பு கட்டுப்பாடுகள் மிகவும் திறமையானவை."
                FourthLngTranslation = "ਘੱਟ: ਸਭ ਤੋਂ ਵਧੀਆ ਰੋਕਥਾਮ ਨਿਯੰਤਰਣ ਬਹੁਤ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਹਨ।"
            Case 4 To 5
                ratingDescription &= "Moderate: prevention controls are effective in preventing the failure cause."
                SecondLngTranslation = "मध्यम: निवारक नियंत्रण विफलता के कारण को रोकने में प्रभावी हैं।"
                ThirdLngTranslation = "மிதமானது: தடுப்பு கட்டுப்பாடுகள் தோல்விக் காரணத்தைத் தடுப்பதில் திறமையானவை."
                FourthLngTranslation = "ਦਰਮਿਆਨਾ: ਰੋਕਥਾਮ ਨਿਯੰਤਰਣ ਨੁਕਸ ਦੇ ਕਾਰਨ ਨੂੰ ਰੋਕਣ ਵਿੱਚ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਹਨ।"
            Case 6 To 7
                ratingDescription &= "High: prevention controls are somewhat effective in preventing the failure cause."
                SecondLngTranslation = "उच्च: निवारक नियंत्रण विफलता के कारण को रोकने में कुछ हद तक प्रभावी हैं।"
                ThirdLngTranslation = "அதிகம்: தடுப்பு கட்டுப்பாடுகள் ஓரளவு மட்டுமே திறமையானவை."
                FourthLngTranslation = "ਉੱਚਾ: ਰੋਕਥਾਮ ਨਿਯੰਤਰਣ ਕੁਝ ਹੱਦ ਤੱਕ ਹੀ ਪ੍ਰਭਾਵਸ਼ਾਲੀ ਹਨ।"
            Case 8 To 9
                ratingDescription &= "Very high: prevention controls have little effect in preventing the failure cause."
                SecondLngTranslation = "बहुत उच्च: निवारक नियंत्रणों का विफलता के कारण को रोकने पर बहुत कम प्रभाव है।"
                ThirdLngTranslation = "மிக அதிகம்: தடுப்பு கட்டுப்பாடுகள் மிகக் குறைந்த விளைவையே தருகின்றன."
                FourthLngTranslation = "ਬਹੁਤ ਉੱਚਾ: ਰੋਕਥਾਮ ਨਿਯੰਤਰਣਾਂ ਦਾ ਨੁਕਸ ਦੇ ਕਾਰਨ ਨੂੰ ਰੋਕਣ ਤੇ ਬਹੁਤ ਘੱਟ ਅਸਰ ਹੈ।"
            Case 10
                ratingDescription &= "Extremely high: no prevention controls for the failure cause."
                SecondLngTranslation = "अत्यंत उच्च: विफलता के कारण के लिए कोई निवारक नियंत्रण नहीं।"
                ThirdLngTranslation = "மிக மிக அதிகம்: தோல்விக் காரணத்திற்கு தடுப்பு கட்டுப்பாடு இல்லை."
                FourthLngTranslation = "ਬਹੁਤ ਜ਼ਿਆਦਾ: ਨੁਕਸ ਦੇ ਕਾਰਨ ਲਈ ਕੋਈ ਰੋਕਥਾਮ ਨਿਯੰਤਰਣ ਨਹੀਂ।"
        End Select

        lblRatingCause1.Text = ratingDescription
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
        MaxSeverity = Val(Me.txtSev.Text)
        CalculateAP()
        Me.lblAP.Text = AP
        Call showAPColour1()
    End Sub

    ''' <summary>
    ''' Copies the selected cause into a new FMCauses row of the same failure mode (FC gets the
    ''' suffix "[Duplicated]"), selects the copy and reloads the causes grid.
    ''' </summary>
    Private Sub cmdDuplicateFC_Click(sender As Object, e As EventArgs) Handles cmdDuplicateFC.Click
        Try
            If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or isNewFC = True Or SelectedCauseRecord = 0 Then
                MsgBox("Pl select a cause to duplicate")
                Exit Sub
            End If
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsFMCauses.EOF Then
                rsFMCauses.Close()
                Exit Sub
            End If
            rsFMCauses.MoveFirst()

            Dim rsFMCauses1 As New ADODB.Recordset
            rsFMCauses1.Open("SELECT * FROM FMCauses WHERE 1=0", CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsFMCauses1.AddNew()
            For Each fieldName As String In {"OPRecordID", "FMRecordID", "FC", "PC", "DC", "ORating", "DRating", "Opti_PC", "Opti_DC",
                    "Opti_Respo", "Opti_Target", "Opti_Status", "ActionsTaken", "CompletionDate", "Remarks", "NewSRating",
                    "NewORating", "NewDRating", "SCSymbolType", "SCSymbolValue"}
                If Not IsDBNull(rsFMCauses.Fields(fieldName).Value) Then rsFMCauses1.Fields(fieldName).Value = rsFMCauses.Fields(fieldName).Value
            Next
            rsFMCauses1.Fields("FC").Value = rsFMCauses.Fields("FC").Value & "[Duplicated]"
            rsFMCauses1.UpdateBatch(AffectEnum.adAffectAll)
            ' The copy's own AutoRecordNo becomes the selection, so a later Save edits the copy.
            SelectedCauseRecord = rsFMCauses1.Fields("AutoRecordNo").Value
            rsFMCauses1.Close()
            rsFMCauses.Close()
            If CN6.State = 1 Then CN6.Close()

            lblMessage3.Text = "One cause  :(" & Trim(txtFC.Text) & ") for FM=" & SelectedFM2 & ";  Op No.: " & SelectedOPNo3 & " and PatId=" & mPartID & " duplicated and saved successfully."
            isNewFC = False
            ShowCMDButtons()
            CleargridCauses()
            FillgridCauses()
            ShowSelectedCause()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
End Class
