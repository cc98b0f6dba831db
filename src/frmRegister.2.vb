''' <summary>
''' Shows the program's registration status and lets the user check a pasted key against LKey or
''' StudentKey, saving a match in My.Settings. The Load handler sizes the L5 banner and picks a
''' status message from IsFullVersion, IsStudent and isTrial, with the trial end set 30 days after
''' the stored installation date. Copy and paste buttons move RTB1 and RTB2 text through the
''' clipboard. A hidden reset path, revealed by clicking Label1, clears every stored key and asks
''' the parent frmMain to recheck the license, so the constructor must receive that parent.
''' </summary>
Public Class frmRegister
    ''' <summary>
    ''' Set only by the constructor; cmdReset_Click calls CheckLicense on it after the stored keys
    ''' are cleared.
    ''' </summary>
    Private _parentForm As frmMain

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        FormBorderStyle = FormBorderStyle.None
        MdiParent = frmMain

        If IsFullVersion Then

            lblFirstMessage.Text = "Full Version. Using since " & My.Settings.InstallationDate

            HideControls()

        End If

        L5.Top = 0

        L5.Left = 0

        L5.Width = MyScreenW

        L5.Height = 20

        L5.Text = "Registration"

        ' Convert.ToDateTime throws if the stored date cannot be parsed; for an install on day 1
        ' of a 31-day month, thresholdDate falls on day 31.
        installationDate = Convert.ToDateTime(My.Settings.InstallationDate)

        thresholdDate = installationDate.AddDays(30)

        ' Branches are tested in order, so the full-version flag wins over the student and trial
        ' flags, and with none set the expired message shows the trial end date.
        If IsFullVersion = True Then

            lblFirstMessage.Text = "At present, you are using Full Version with lifetime validity."

        Else

            If IsStudent = True Then

                lblFirstMessage.Text = "At present, you are using Student Version with lifetime validity with limited features"

            Else

                If isTrial = True Then

                    lblFirstMessage.Text = "At present, you are using 30-days trial Version upto " & thresholdDate

                Else

                    lblFirstMessage.Text = "Expired on " & thresholdDate

                End If

            End If

        End If

        lblFirstMessage.Visible = True

        ' Reset controls start hidden and appear only after Label1 is clicked.
        txtClear.Visible = False

        cmdReset.Visible = False

    End Sub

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

        ' Resets the shared open-form counter before closing.
        NoOfFormOpen = 0

        Me.Close()
    End Sub

    Private Sub cmdPasteLKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteLKey.Click

        RTB2.Text = Clipboard.GetText()

    End Sub

    Private Sub cmdCopyHkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyHkey.Click

        Clipboard.SetText(RTB1.Text)

    End Sub

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click

        ' Both flags are cleared first, so a key that matches neither leaves them unset.
        IsFullVersion = False
        IsStudent = False

        ' Comparison uses trimmed text and is case-sensitive; the license key is tested before the
        ' student key.
        If Trim(RTB2.Text) = LKey Then
            IsFullVersion = True
            IsStudent = False
            My.Settings.LKeyStored = LKey
            My.Settings.Save()
            MsgBox("Congratulations! You have successfully registered for full version with lifetime validity", , )
            HideControls()
            lblFirstMessage.Text = "Full Version"
        Else
            If Trim(RTB2.Text) = StudentKey Then
                IsFullVersion = True
                IsStudent = False
                My.Settings.StudentKeyStored = StudentKey
                My.Settings.Save()
                MsgBox("Congratulations! You have successfilly registered for Sudent Version with lifetime validity. You can upgrade for a full version", , )
            Else
                MsgBox("Invalid Key. Please try again with a valid Student Key or License Key", , )
            End If

        End If


    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        txtClear.Visible = True
        cmdReset.Visible = True
    End Sub

    Private Sub cmdGenHKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenHKey.Click
        ' Fills RTB1 so cmdCopyHkey can put the value on the clipboard.
        RTB1.Text = HKey

    End Sub

    Public Sub New(ByVal parentForm As frmMain)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._parentForm = parentForm

    End Sub


    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Dim passCode As String
        passCode = Trim(txtClear.Text)

        ' On a match the form closes before CheckLicense runs; either way the reset controls are
        ' hidden again afterwards.
        If Trim(passCode) = "rsccleared" Then

            MsgBox("Cleared")
            My.Settings.HKeyStored = ""
            My.Settings.StudentKeyStored = ""
            My.Settings.LKeyStored = ""
            My.Settings.Save()
            Me.Close()
            _parentForm.CheckLicense()
        Else
            MsgBox("wrong pascode")
        End If

        txtClear.Visible = False

        cmdReset.Visible = False

    End Sub
End Class
