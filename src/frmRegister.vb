''' <summary>
''' Shows the license state held in KeyGenerator and lets the user register. On load it reads the
''' stored installation date, sets a 15-day threshold and picks the status message; a full version
''' hides the key controls. The user generates a hardware key into RTB1 and copies it out, then
''' pastes a key into RTB2 and validates it against KeyGenerator's license and student keys, saving
''' any match to the settings. Clicking Label1 reveals a passcode box whose Reset button clears all
''' stored keys and asks the parent form to recheck the license.
''' </summary>
Public Class frmRegister
    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.MdiParent = frmMain
        If KeyGenerator.IsFullVersion = True Then
            lblFirstMessage.Text = "Full Version. Using since " & My.Settings.InstallationDate
            HideControls()
        End If
        L5.Top = 0
        L5.Left = 0
        L5.Width = MyScreenW
        L5.Height = 20
        L5.Text = "Registration"
        KeyGenerator.installationDate = Convert.ToDateTime(My.Settings.InstallationDate)
        ' The trial ends 15 days after installation, so an installation on day 5 gives a threshold
        ' of day 20.
        KeyGenerator.thresholdDate = KeyGenerator.installationDate.AddDays(15)
        ' Tested in this order, so a full key wins over a student key and both win over the trial;
        ' anything else shows the threshold as the expiry date.
        If KeyGenerator.IsFullVersion = True Then
            lblFirstMessage.Text = "At present, you are using Full Version with lifetime validity."
        ElseIf KeyGenerator.IsStudent = True Then
            lblFirstMessage.Text = "At present, you are using Student Version with lifetime validity with limited features"
        ElseIf KeyGenerator.isTrial Then
            lblFirstMessage.Text = "At present, you are using 15-days trial Version upto " & KeyGenerator.thresholdDate
        Else
            lblFirstMessage.Text = "Expired on " & KeyGenerator.thresholdDate
        End If
        lblFirstMessage.Visible = True
        ' The passcode controls stay hidden until Label1 is clicked.
        txtClear.Visible = False
        cmdReset.Visible = False

    End Sub


    ''' <summary>
    ''' Hides only the key entry and generation controls; the status label, Validate and Exit stay
    ''' visible.
    ''' </summary>
    Public Sub HideControls()
        lblHkey.Visible = False
        RTB1.Visible = False
        lblLkey.Visible = False
        RTB2.Visible = False
        cmdCopyHkey.Visible = False
        cmdPasteLKey.Visible = False
        cmdGenHKey.Visible = False
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdPasteLKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteLKey.Click
        RTB2.Text = Clipboard.GetText()
    End Sub

    Private Sub cmdCopyHkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyHkey.Click
        Clipboard.SetText(RTB1.Text)

    End Sub

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        ' Both flags are cleared before comparing, so after an invalid key neither is set.
        KeyGenerator.IsFullVersion = False
        KeyGenerator.IsStudent = False
        ' The pasted text is trimmed before an exact comparison, and the license key is tested
        ' before the student key.
        If Trim(RTB2.Text) = KeyGenerator.LKey Then
            KeyGenerator.IsFullVersion = True
            KeyGenerator.IsStudent = False
            My.Settings.LKeyStored = KeyGenerator.LKey
            My.Settings.Save()
            MsgBox("Congratulations! You have successfully registered for full version with lifetime validity")
            ' Only a full registration hides the key controls; a student registration leaves them
            ' so a license key can still be entered.
            HideControls()
            lblFirstMessage.Text = "Full Version"
        ElseIf Trim(RTB2.Text) = KeyGenerator.StudentKey Then
            KeyGenerator.IsFullVersion = False
            KeyGenerator.IsStudent = True
            My.Settings.StudentKeyStored = KeyGenerator.StudentKey
            My.Settings.Save()
            MsgBox("Congratulations! You have successfilly registered for Sudent Version with lifetime validity. You can upgrade for a full version")
        Else
            MsgBox("Invalid Key. Please try again with a valid Student Key or License Key")
        End If

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        txtClear.Visible = True
        cmdReset.Visible = True

    End Sub

    Private Sub cmdGenHKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenHKey.Click
        RTB1.Text = KeyGenerator.HKey
    End Sub

    Private _parentForm As frmMain
    Public Sub New(ByVal parentForm As frmMain)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _parentForm = parentForm
    End Sub
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Dim tPasscode As String
        tPasscode = Trim(txtClear.Text)
        ' The input is trimmed, so surrounding spaces still match the passcode.
        If Trim(tPasscode) = "<RESET_PASSCODE>" Then
            MsgBox("Cleared")
            My.Settings.HKeyStored = ""
            My.Settings.StudentKeyStored = ""
            My.Settings.LKeyStored = ""
            My.Settings.Save()
            ' The form closes first, then the parent rechecks the license with the stored keys now
            ' empty.
            Me.Close()
            _parentForm.CheckLicense()
        Else
            MsgBox("wrong pascode")
        End If
        ' Runs on both outcomes, hiding the passcode controls again until Label1 is clicked.
        txtClear.Visible = False
        cmdReset.Visible = False
    End Sub
End Class
