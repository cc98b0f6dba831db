' Form for entering a part's basic details, with a part list on the left and input panels to its
' right. On load it sizes the form, places controls relative to one another and to the form size,
' resets to a blank new-part state with a help message in the chosen second language, and then
' fills the part list and customer combo. The Show and Hide buttons toggle the list's visibility.
Partial Public Class frmPartBasics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ResizeForm must run first because FormLayouting derives sizes from Me.Width and Me.Height.
    ''' </summary>
    Private Sub frmPartBasics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        Call FormLayouting()
        Call SetDefaults()
        Call FilllstParts()
        Call FillcmbCustomers()
    End Sub

    Public Sub FormLayouting()
        Dim mcontrol As Control
        Dim MyWidth As Integer
        Dim MyHeight As Integer

        lblMain.Left = 0
        lblMain.Height = 20
        ' The header takes 70% of the form width, and the Exit button sits 5 pixels to its right
        ' on the same row.
        lblMain.Width = Me.Width * 0.7
        lblMain.Text = "Part Description"

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 5

        lstParts.Top = lblMain.Top + lblMain.Height + 20
        ' The list height follows MyScreenH rather than the form height, and Panel2 later copies
        ' this height.
        lstParts.Height = MyScreenH * 0.7
        lstParts.Left = lblMain.Left

        Panel1.Top = lstParts.Top
        Panel1.Height = Me.Height * 0.07
        Panel1.Width = Me.Width * 0.7
        ' Panel1 starts 5 pixels right of the list and is as wide as the header.
        Panel1.Left = lstParts.Left + lstParts.Width + 5

        Panel2.Top = Panel1.Top + Panel1.Height + 2
        Panel2.Height = lstParts.Height
        Panel2.Left = Panel1.Left
        Panel2.Width = Panel1.Width * 0.4

        lblMainPnl3.Width = Panel3.Width
        Panel3.Top = Panel2.Top
        Panel3.Height = Panel2.Height * 0.4
        Panel3.Left = Panel2.Left + Panel2.Width + 5
        Panel3.Width = Panel2.Width * 0.8
        Panel3.BorderStyle = BorderStyle.None
        lblMsgPanel3.Top = txtF3.Top + txtF3.Height + 20
        lblMsgPanel3.Height = Panel3.Height - 20
        lblMsgPanel3.Left = 5
        lblMsgPanel3.Width = Panel3.Width - 10

        cmdShow.Top = lstParts.Top + lstParts.Height + 5
        cmdShow.Left = lstParts.Left
        cmdShow.Width = lstParts.Width

        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = cmdShow.Left
        cmdHide.Width = cmdShow.Width

        pnlDuplicate.Visible = False

        ' Only Panel2's direct children are visited, so inputs inside nested containers keep their
        ' size.
        For Each mcontrol In Panel2.Controls
            If TypeOf mcontrol Is TextBox OrElse TypeOf mcontrol Is DateTimePicker OrElse TypeOf mcontrol Is ComboBox Then
                MyWidth = 140
                MyHeight = 22
                ' Integer division truncates the result, so with a reference width of 1024 and a
                ' screen width of 1280, 140 * 1024 \ 1280 gives 112.
                mcontrol.Width = (MyWidth * refScreenWidth) \ MyScreenW
                mcontrol.Height = (MyHeight * refScreenHeight) \ MyScreenH
            End If
        Next

    End Sub


    ''' <summary>
    ''' This puts the form into new-part mode with no record selected, the list shown, and only Hide
    ''' enabled.
    ''' </summary>
    Public Sub SetDefaults()
        SelectedPartRecord = 0
        mPartID = ""
        isNewPart = True
        ShowCMDButtons()
        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = DateTime.Today
        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = DateTime.Today
        lblMsgPanel3.Text = ""
        lstParts.Visible = True
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        ' Any option other than 0 to 3 leaves the empty text set above.
        Select Case SecondLanguageOption
            Case Is = 0 'No second language
                lblMsgPanel3.Text = " "
            Case Is = 1 'Hindi
                lblMsgPanel3.Text = "यहाँ, आपको उस भाग के बारे में प्रारंभिक जानकारी दर्ज करनी होगी जिसके लिए आप PFD, कंट्रोल प्लान और FMEA तैयार करना चाहते हैं। यही जानकारी अन्य स्क्रीन पर भी दिखाई देगी। आप सेटिंग्स में जाकर भाषा बदल सकते हैं।"
            Case Is = 2 'Punjabi
                lblMsgPanel3.Text = "ਇੱਥੇ, ਤੁਹਾਨੂੰ ਉਸ ਹਿੱਸੇ ਬਾਰੇ ਮੁੱਢਲੀ ਜਾਣਕਾਰੀ ਦਰਜ ਕਰਨ ਦੀ ਲੋੜ ਹੈ ਜਿਸ ਲਈ ਤੁਸੀਂ PFD, ਕੰਟਰੋਲ ਪਲਾਨ ਅਤੇ FMEA ਤਿਆਰ ਕਰਨਾ ਚਾਹੁੰਦੇ ਹੋ। ਇਹੀ ਜਾਣਕਾਰੀ ਦੂਜੀਆਂ ਸਕ੍ਰੀਨਾਂ ਤੇ ਦਿਖਾਈ ਦੇਵੇਗੀ। ਤੁਸੀਂ ਸੈਟਿੰਗਾਂ  ਵਿੱਚ ਭਾਸ਼ਾ ਬਦਲ ਸਕਦੇ ਹੋ।"
            Case Is = 3 'Tamil
                lblMsgPanel3.Text = "இங்கே, நீங்கள் PFD, Contrl Plan மற்றும் FMEA ஆகியவற்றைத் தயாரிக்க விரும்பும் பகுதி பற்றிய ஆரம்பத் தகவலை உள்ளிட வேண்டும். அதே தகவல் மற்ற திரைகளிலும் தோன்றும். நீங்கள் அமைப்புகள் இல் மொழியை மாற்றலாம்."
        End Select
        lbl8.Text = ""
        RB2.Checked = True

    End Sub

    ''' <summary>
    ''' Show and Hide keep exactly one button enabled, matching whether the list is visible.
    ''' </summary>
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        lstParts.Visible = True
    End Sub

    Private Sub cmdHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHide.Click
        cmdShow.Enabled = True
        cmdHide.Enabled = False
        lstParts.Visible = False
    End Sub

End Class
