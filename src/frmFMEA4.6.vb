Imports ADODB
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.ComponentModel

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    'Tabpage 2 variables
    ''' <summary>
    ''' SelectedOPRecord2 is the OPRecordID that saved rows are linked to. SelectedFMRecord1 is the
    ''' AutoRecordNo of the failure mode on screen. Zero in either means nothing is selected, and
    ''' the show, save and delete guards stop on zero. After a new row is saved, SelectedFMRecord1
    ''' is read back from that row.
    ''' </summary>
    Dim SelectedOPRecord2, SelectedFMRecord1 As Int32

    ' Subroutine to show selected FM Record1
    Public Sub ShowSelectedFMREcord1()
        Try

            ' Both a part and a failure mode must be chosen; otherwise the form is left exactly as
            ' it was.
            If SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Then
                Exit Sub
            End If

            ' Every ComboBox inside Panel31 goes back to its first item before loading. An empty
            ' combo makes this assignment raise an error, which lands in the Catch below.
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is ComboBox Then
                    Dim cmb As ComboBox = CType(ctrl, ComboBox)
                    cmb.SelectedIndex = 0
                End If
            Next

            ' A state of 1 is adStateOpen. Closing both first lets Open below run on a fresh
            ' connection, whatever an earlier call left open.
            If CN5.State = 1 Then CN5.Close()
            If rsFModes1.State = 1 Then rsFModes1.Close()
            ConnectCN5()

            ' The filter is on AutoRecordNo, the same key that save reads back after inserting and
            ' that delete targets.
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            ' A keyset cursor reports a real RecordCount, whereas a forward-only cursor reports
            ' -1, so the zero check below is meaningful.
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' When no row matches, the method leaves early: the combos are already reset, but the
            ' text boxes still hold the previous record.
            If rsFModes1.RecordCount = 0 Then
                Exit Sub
            End If

            rsFModes1.MoveFirst()

            ' Clearing happens only after a row is found, so each text box ends up either empty or
            ' holding the stored value.
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim M As TextBox = CType(ctrl, TextBox)
                    M.Text = String.Empty
                End If
            Next

            ' The guard keeps an empty severity list from raising an error here.
            If cmbSeverityV4.Items.Count > 0 Then cmbSeverityV4.SelectedIndex = 0


            ' Each text field is copied only when it is neither DBNull nor empty; otherwise its
            ' box stays blank from the clearing above.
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

            ' SRatingV4 holds the combo index written by save, so it maps straight back: a stored
            ' 7 selects item 7. A stored value beyond the item count raises an error that the
            ' Catch reports.
            If Not IsDBNull(rsFModes1.Fields("SRatingV4").Value) Then
                If Val(rsFModes1.Fields("SRatingV4").Value) >= 0 Then cmbSeverityV4.SelectedIndex = CInt(Val(rsFModes1.Fields("SRatingV4").Value))
            End If

            ' Retrieve SCSymbolType and SCSymbolValue from the recordset
            Dim SCSymbolType As Byte = 0
            ' Stays empty unless a type is stored. Type 0 or a missing type leaves the label
            ' blank.
            Dim SCSymbolValue As String = ""

            ' SCSymbolType and SCSymbolValue are the pair written by cmdSaveFM_Click: 1 means the
            ' value is shown as text, 2 means it is a decimal code point.
            If Not IsDBNull(rsFModes1.Fields("SCSymbolType").Value) AndAlso rsFModes1.Fields("SCSymbolType").Value <> "" Then
                SCSymbolType = CByte(rsFModes1.Fields("SCSymbolType").Value)
                If Not IsDBNull(rsFModes1.Fields("SCSymbolValue").Value) Then
                    SCSymbolValue = rsFModes1.Fields("SCSymbolValue").Value.ToString()
                End If

                ' Display the SCMark in the label
                Select Case SCSymbolType
                    Case 1
                        ' Type 1 stores the mark text itself, so it is shown as saved.
                        lblSCMark.Text = SCSymbolValue ' Display the value directly
                    Case 2
                        Dim unicodeCodePoint As Integer
                        ' Type 2 stores digits; for example "65" parses to 65 and ChrW gives "A".
                        ' Non-numeric text blanks the label instead of raising an error.
                        If Integer.TryParse(SCSymbolValue, unicodeCodePoint) Then
                            lblSCMark.Text = ChrW(unicodeCodePoint).ToString() ' Convert to Unicode character
                        Else
                            lblSCMark.Text = "" ' Invalid value, set to empty
                        End If
                    Case Else
                        ' Type 0 is what save writes when no mark was chosen.
                        lblSCMark.Text = "" ' No SCMark
                End Select
            Else
                lblSCMark.Text = ""
            End If

            ' CN5 is closed only together with an open recordset, which mirrors the clean-up at
            ' the end of save.
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If

        Catch ex As Exception
            ' Any failure leaves the form partly filled with whatever was copied before the error.
            MessageBox.Show("Error: " & ex.Message)
            Exit Sub
        End Try
    End Sub

    ' Subroutine for Calculation of Severity rating
    Private Sub cmbSeverity1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Severity rating for Failure mode
        Dim errEffect1 As String

        ' Header line built from the raw index before clamping, so index 4 gives "At plant;
        ' Severity 4" and then "All parts must be reworked before use." on the next line. No
        ' selection gives "Severity -1".
        errEffect1 = "At plant" & "; " & "Severity" & " " & cmbSeverityV4.SelectedIndex & vbCrLf

        ' SelectedIndex is -1 with no selection, and CByte would fail on a negative number, so
        ' that case becomes 0.
        If cmbSeverityV4.SelectedIndex < 0 Then
            Severity1 = 0
        Else
            Severity1 = CByte(cmbSeverityV4.SelectedIndex)
        End If

        ' Ratings 1 to 10 each set the English line and all three translations. Index 0, or
        ' anything above 10, matches no case, so only the header line is shown.
        Select Case Severity1
            Case 1
                errEffect1 = errEffect1 & "No noticeable effect due to failure mode."
                hindiText = "फेलर मोड़ का कोई महत्वपूर्ण प्रभाव नहीं पड़ता।"
                tamilText = "தோல்வி பயன்முறையால் எந்த குறிப்பிடத்தக்க விளைவும் இல்லை."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਕੋਈ ਮਹੱਤਵਪੂਰਨ ਪ੍ਰਭਾਵ ਨਹੀਂ ਹੈ।"
            Case 2
                errEffect1 = errEffect1 & "Minor inconvenience, but operation or assembly can continue."
                hindiText = "थोड़ी असुविधा हो सकती है, लेकिन संचालन या असेंबली जारी रह सकती है।"
                tamilText = "சிறிய சிரமம், ஆனால் செயல்பாடு அல்லது ஒன்று சேர்த்தல் தொடரலாம்."
                punjabiText = "ਥੋੜੀ ਬੇਆਰਾਮੀ ਹੋ ਸਕਦੀ ਹੈ, ਪਰ ਓਪਰੇਸ਼ਨ ਜਾਂ ਅਸੈਂਬਲੀ ਜਾਰੀ ਰਹਿ ਸਕਦੀ ਹੈ।"
            Case 3
                errEffect1 = errEffect1 & "Some components might need rework before they can be used."
                hindiText = "कुछ घटकों को उपयोग से पहले पुनः कार्य करने की आवश्यकता हो सकती है।"
                tamilText = "சில பகுதிகள் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டியிருக்கலாம்."
                punjabiText = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨ ਦੀ ਲੋੜ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 4
                errEffect1 = errEffect1 & "All parts must be reworked before use."
                hindiText = "सभी भागों को उपयोग से पहले पुनः कार्य करने की आवश्यकता होती है।"
                tamilText = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு திருத்தப்பட வேண்டும்."
                punjabiText = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            Case 5
                errEffect1 = errEffect1 & "A few parts need to be repaired offline before approval."
                hindiText = "कुछ भागों को ऑफ़लाइन मरम्मत की आवश्यकता होती है, फिर स्वीकृति मिलती है।"
                tamilText = "குறிப்பிட்ட சில பாகங்கள் ஒப்புதலுக்கு முன் ஆன்லைன் திருத்தப்பட வேண்டும்."
                punjabiText = "ਕੁਝ ਭਾਗਾਂ ਨੂੰ ਮਨਜ਼ੂਰੀ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਰੀਪੇਅਰ ਕਰਨ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ।"
            Case 6
                errEffect1 = errEffect1 & "All parts require offline rework before they can be used."
                hindiText = "सभी भागों को उपयोग से पहले ऑफ़लाइन पुनः कार्य करने की आवश्यकता होती है।"
                tamilText = "எல்லா பாகங்களும் பயன்படுத்துவதற்கு முன்பு ஆஃப்லைன் திருத்தப்பட வேண்டும்."
                punjabiText = "ਸਭ ਭਾਗਾਂ ਨੂੰ ਵਰਤਣ ਤੋਂ ਪਹਿਲਾਂ ਆਫ਼ਲਾਈਨ ਮੁੜ ਕੰਮ ਕਰਨਾ ਲਾਜ਼ਮੀ ਹੈ।"
            Case 7
                errEffect1 = errEffect1 & "Sorting is needed, some parts are scrapped, process flow is affected, and additional manpower is required."
                hindiText = "छँटाई आवश्यक है, कुछ भाग स्क्रैप होते हैं, प्रक्रिया प्रभावित होती है और अतिरिक्त श्रम की आवश्यकता होती है।"
                tamilText = "தேர்வு செய்யத் தேவை, சில பகுதிகள் கழிக்கப்படுகின்றன, செயல்முறை பாதிக்கப்படுகிறது, கூடுதல் மனிதவள தேவைப்படுகிறது."
                punjabiText = "ਛਾਂਟੀ ਦੀ ਲੋੜ ਹੁੰਦੀ ਹੈ, ਕੁਝ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ, ਪ੍ਰਕਿਰਿਆ ਪ੍ਰਭਾਵਿਤ ਹੁੰਦੀ ਹੈ, ਤੇ ਵਾਧੂ ਮਜ਼ਦੂਰ ਚਾਹੀਦੇ ਹਨ।"
            Case 8
                errEffect1 = errEffect1 & "All parts are scrapped; failure mode might lead to compliance issues or ongoing health and safety risks."
                hindiText = "सभी भाग स्क्रैप किए जाते हैं; फेलर मोड़ से अनुपालन समस्याएँ या दीर्घकालिक स्वास्थ्य और सुरक्षा जोखिम हो सकते हैं।"
                tamilText = "எல்லா பாகங்களும் கழிக்கப்படுகின்றன; தோல்வி பயன்முறை ஒழுங்குமுறை பிரச்சினைகளுக்கு அல்லது தொடர்ந்து உடல்நலம் மற்றும் பாதுகாப்பு அபாயங்களுக்கு வழிவகுக்கும்."
                punjabiText = "ਸਭ ਭਾਗ ਸਕ੍ਰੈਪ ਹੋ ਜਾਂਦੇ ਹਨ; ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਮੁੱਦਿਆਂ ਜਾਂ ਲਗਾਤਾਰ ਸਿਹਤ ਅਤੇ ਸੁਰੱਖਿਆ ਖਤਰਨਾ ਹੋ ਸਕਦਾ ਹੈ।"
            Case 9
                errEffect1 = errEffect1 & "Failure mode might result in regulatory non-compliance."
                hindiText = "फेलर मोड़ से नियामक अनुपालन न होने की स्थिति उत्पन्न हो सकती है।"
                tamilText = "தோல்வி பயன்முறை ஒழுங்குமுறை முறையின்மை உருவாக்கலாம்."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਆਈਨੀ ਲਾਭ ਉਲੰਘਣਾ ਹੋ ਸਕਦੀ ਹੈ।"
            Case 10
                errEffect1 = errEffect1 & "Failure could cause serious health or safety risks for workers."
                hindiText = "फेलर मोड़ से श्रमिकों के लिए गंभीर स्वास्थ्य या सुरक्षा जोखिम हो सकता है।"
                tamilText = "தோல்வி தொழிலாளர்களுக்கு கடுமையான உடல்நலம் அல்லது பாதுகாப்பு அபாயங்களை ஏற்படுத்தலாம்."
                punjabiText = "ਫੇਲਰ ਮੋਡ ਕਾਰਨ ਮਜ਼ਦੂਰਾਂ ਲਈ ਗੰਭੀਰ ਸਿਹਤ ਜਾਂ ਸੁਰੱਖਿਆ ਖਤਰਾ ਹੋ ਸਕਦਾ ਹੈ।"
        End Select

        lblSevRating1.Text = errEffect1
        ' SecondLanguageOption picks the second label: 1 Hindi, 2 Punjabi, 3 Tamil, 0 none. Any
        ' other value leaves lblSevRating2 unchanged.
        Select Case SecondLanguageOption
            Case 0
                lblSevRating2.Text = ""
            Case 1
                lblSevRating2.Text = hindiText
            Case 2
                lblSevRating2.Text = punjabiText
            Case 3
                lblSevRating2.Text = tamilText
        End Select


    End Sub

    ' This opens for a new record
    Private Sub cmdNewFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFM.Click

        ' Needs a part and SelectedOPNo2. The later save checks SelectedOPRecord2 instead, so both
        ' must be set before a new row can be stored.
        If SelectedPartRecord = 0 Or SelectedOPNo2 = 0 Then
            MsgBox("Pl select a part and OPNo.")
            Exit Sub
        End If

        ShowCMDButtons()
        ' Zeroing the record id and setting new mode makes the next save call AddNew, and makes
        ' delete exit until that save succeeds.
        SelectedFMRecord1 = 0
        isnewFMode = True

        ShowCMDButtons()
        ' Only text boxes are cleared. The special-characteristic combo and its label keep their
        ' previous selection, which the next save will write.
        For Each ctrl As Control In Panel31.Controls
            If TypeOf ctrl Is TextBox Then
                Dim M As TextBox = CType(ctrl, TextBox)
                M.Text = String.Empty
            End If
        Next

        ' Index 0 has no description case, and save stores 0 as SRatingV4 unless the user picks a
        ' rating.
        cmbSeverityV4.SelectedIndex = 0

    End Sub

    'Save or update Failure mode records
    Private Sub cmdSaveFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFM.Click
        'Save or update a record in recordset
        'validations
        'If Failure mode and its effects are not entered, pl ask user to complete

        Try
            ' Saving needs the operation's record id, because it filters and links the row by
            ' OPRecordID.
            If SelectedPartRecord = 0 Or SelectedOPRecord2 = 0 Then
                MsgBox("Pl select a part and OPNo.")
                Exit Sub
            End If

            ' Every TextBox in Panel31 is required. A text box added to that panel later becomes
            ' mandatory automatically.
            Dim BlankEntries As Byte = 0

            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim F As TextBox = CType(ctrl, TextBox)
                    If F.Text = String.Empty Then
                        BlankEntries = BlankEntries + 1
                    End If
                End If
            Next

            If BlankEntries > 0 Then
                MsgBox("Pl complete all entries. " & BlankEntries & " entries are blank.")
                Exit Sub
            End If


            'Save or update a record in recordset

            If rsFModes1.State = 1 Then rsFModes1.Close()
            ConnectCN5()
            ' All failure modes of the operation are opened. An edit finds its row in this set
            ' with Find, and a new row is appended to it.
            QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


            ' For an edit, Find searches from the first row for the shown AutoRecordNo. If it is
            ' not there, EOF is set and nothing is written.
            If Not isnewFMode Then
                If rsFModes1.RecordCount > 0 Then
                    rsFModes1.MoveFirst()
                    rsFModes1.Find("AutoRecordNo=" & SelectedFMRecord1)
                    If rsFModes1.EOF Then
                        rsFModes1.Close()
                        If CN5.State = 1 Then CN5.Close()
                        Exit Sub
                    End If
                End If
            Else
                If isnewFMode Then
                    rsFModes1.AddNew()
                End If
            End If

            ' The operation link is written on both paths, so an edited row is always re-tied to
            ' the current operation.
            rsFModes1.Fields("OPRecordID").Value = SelectedOPRecord2
            ' Only the failure mode is trimmed; the three effect texts are stored exactly as
            ' typed.
            rsFModes1.Fields("FM").Value = Trim(txtFM.Text)
            rsFModes1.Fields("FEPlant").Value = txtFE_Plant.Text
            rsFModes1.Fields("FECustomer").Value = txtFE_Customer.Text
            rsFModes1.Fields("FEEndUser").Value = txtFE_EU.Text


            'SCSymbol type and Value
            If cmbSCMark.SelectedIndex > 0 Then
                ' SymbolType is turned into the 1 and 2 codes read by ShowSelectedFMREcord1. A
                ' Unicode item's SymbolValue must print as decimal digits, or it reloads as a
                ' blank label.
                Dim selectedItem As ComboBoxItemWithTag = CType(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
                If selectedItem IsNot Nothing Then
                    ' Save SymbolType based on whether it's a symbol or Unicode
                    Select Case selectedItem.SymbolType
                        Case SCMarkSymbolType.Symbol
                            rsFModes1.Fields("SCSymbolType").Value = 1
                        Case SCMarkSymbolType.Unicode
                            rsFModes1.Fields("SCSymbolType").Value = 2
                        Case Else
                            rsFModes1.Fields("SCSymbolType").Value = 0 ' No SCMark
                    End Select

                    ' Save SymbolValue
                    rsFModes1.Fields("SCSymbolValue").Value = selectedItem.SymbolValue.ToString()
                Else
                    rsFModes1.Fields("SCSymbolType").Value = 0
                    rsFModes1.Fields("SCSymbolValue").Value = ""
                End If
            Else
                rsFModes1.Fields("SCSymbolType").Value = 0
                rsFModes1.Fields("SCSymbolValue").Value = ""
            End If


            ' The index is stored, not the item text. With nothing selected, the field keeps its
            ' old value on an edit.
            If cmbSeverityV4.SelectedIndex >= 0 Then rsFModes1.Fields("SRatingV4").Value = cmbSeverityV4.SelectedIndex


            ' Sends the added or edited row to the database through the open CN5 recordset.
            rsFModes1.UpdateBatch()

            If isnewFMode Then
                ' The new row was appended by AddNew, so MoveLast reaches it. Its AutoRecordNo
                ' becomes the current record, and later edits and deletes target it.
                rsFModes1.MoveLast()
                SelectedFMRecord1 = CInt(rsFModes1.Fields("AutoRecordNo").Value)

                lblMessage2.Text = "One new FM :" & SelectedFM1 & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " saved successfully."
            Else
                ' The edit message shows the trimmed failure-mode text that was just stored.
                lblMessage2.Text = "One FM :" & "(" & Trim(txtFM.Text) & ")" & " for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " revised and saved successfully."

            End If

            ' Cleanup only runs after a successful update; an exception jumps to the Catch and
            ' leaves CN5 open.
            If rsFModes1.State = 1 Then
                rsFModes1.Close()
                If CN5.State = 1 Then CN5.Close()
            End If

            ' Clearing new mode means a second Save edits the row just stored instead of adding a
            ' duplicate.
            isnewFMode = False
            ShowCMDButtons()

            ' Panel41 is enabled only after a save succeeds.
            Panel41.Enabled = True

            'Populate lstFM1 with FMs of SelectedPart record and SelectedProcessID
            lstFM1.Items.Clear()
            ' The list is cleared first and then rebuilt, so it shows the saved or changed row.
            Call PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ' Subroutine to Delete a failure mode and entire causes under it
    Private Sub cmdDeleteFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFM.Click
        ' Delete a failure mode and entire causes under it
        ' Declare variables to store various database and interface components
        Dim tmpcount As Integer
        Try
            ' There is nothing stored to delete while a new record is being entered or when no
            ' record is selected.
            If isnewFMode Or SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Or SelectedOPRecord2 = 0 Then
                Exit Sub
            End If

            ' Only an explicit No cancels; closing the box any other way lets the delete go ahead.
            If MsgBox("Do you want to really delete? Pl confirm)", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' First check if causes are already available under the FM1, then delete all causes under FM1
            ' Check for causes under FM1 
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ' Causes are counted first on a separate connection, CN6. The count feeds the success
            ' message and decides whether the DELETE below runs.
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord1

            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The keyset cursor makes RecordCount exact; it is 0 when the mode has no causes.
            tmpcount = rsFMCauses.RecordCount
            ' Only the recordset is closed; CN6 stays open because it runs the DELETE later.
            rsFMCauses.Close()

            'Delete records from FModes
            If rsFModes1.State = 1 Then rsFModes1.Close()
            ConnectCN5()
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1

            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' If the row has already gone, the method stops here and leaves any causes untouched.
            If rsFModes1.EOF Then
                rsFModes1.Close()
                CN5.Close()
                If CN6.State = 1 Then CN6.Close()
                Exit Sub
            End If

            rsFModes1.MoveFirst()
            ' The recordset is not in batch mode, so Delete removes the row immediately; the Close
            ' that follows needs no UpdateBatch.
            rsFModes1.Delete(AffectEnum.adAffectCurrent)
            rsFModes1.Close()

            ' Causes are removed only after their failure mode is gone. If the first delete fails,
            ' the Catch skips this step.
            If tmpcount > 0 Then
                ' This local QueryString hides the shared field inside this block.
                Dim QueryString As String = "DELETE FROM FMCauses WHERE FMRecordID = " & SelectedFMRecord1
                CN6.Execute(QueryString)
            End If

            ' Both connections are closed only on success.
            If CN5.State = 1 Then CN5.Close()
            If CN6.State = 1 Then CN6.Close()

            ' The message reports how many cause rows were removed, taken from the earlier count.
            Dim msg8 As String = "Failure Mode: " & SelectedFM1 & " and associated " & tmpcount & " causes records deleted successfully."
            MsgBox(msg8, MsgBoxStyle.Information, "Deletion Success")

            ' Set deletion mode and indicate that a new FM record is not in creation or editing
            isnewFMode = True
            ShowCMDButtons()

            ' Unlike the other clear loops, this one also blanks every Label in Panel31, so any
            ' caption labels placed there lose their text too.
            For Each ctrl As Control In Panel31.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim textBox As TextBox = CType(ctrl, TextBox)
                    textBox.Text = String.Empty
                ElseIf TypeOf ctrl Is Label Then
                    Dim lbl As Label = CType(ctrl, Label)
                    lbl.Text = String.Empty
                End If
            Next

            ' Setting index 0 can fail on an empty severity list, which the Catch below reports.
            cmbSeverityV4.SelectedIndex = 0

            'Populate lstFM1 with FMs of SelectedPart record and SelectedOPRecord
            Call PopulateLstFM1()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ' Sets default values for combo boxes in tabpage 2 and selects the first item in each combo box 0
    Public Sub Defaults_Tabpage2()
        ' Set the dropdown style of combo boxes to DropDownList
        ' Set combo boxes occurrence rating version, detection rating version, new severity rating, new occurence rating and new detection rating to DropDownList style
        cmbORatingVer4.DropDownStyle = ComboBoxStyle.DropDownList
        ' DropDownList stops typed entries, so the rating combos only ever report a list index.
        cmbDratingVer4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewSRatingV4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewORatingV4.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewDRatingV4.DropDownStyle = ComboBoxStyle.DropDownList
        ' Set the first index of each combo box as the selected index
        ' Set combo boxes occurrence rating version, detection rating version, new severity rating, new occurence rating and new detection rating to index 0
        cmbORatingVer4.SelectedIndex = 0
        ' Each of these combos must already hold at least one item, or setting index 0 raises an
        ' error. This method has no Try to catch it.
        cmbDratingVer4.SelectedIndex = 0
        cmbNewSRatingV4.SelectedIndex = 0
        cmbNewORatingV4.SelectedIndex = 0
        cmbNewDRatingV4.SelectedIndex = 0

    End Sub
End Class
