Public Class frmWelcome
    Private Sub frmWelcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Runs inside frmMain as an MDI child, sized to 55% of MyScreenW by 50% of MyScreenH; for
        ' a MyScreenW of 1920 the width is 1056.
        Me.MdiParent = frmMain
        Me.Width = MyScreenW * 0.55
        Me.Height = MyScreenH * 0.5
        CenterToScreen()
        Me.ControlBox = False
        lblWelcome.BorderStyle = BorderStyle.None
        Label1.BorderStyle = BorderStyle.None
        lblMain.Text = "Welcome to SolnoRio"
        lblMain.Left = 0
        lblMain.Top = 0
        lblMain.Width = Me.Width
        lblFirstUse.Top = lblMain.Top + lblMain.Height + 5
        ' The heading spans the top of the form, and the right-hand column starts 10 pixels right
        ' of the greeting label, just below the heading.
        lblFirstUse.Left = lblWelcome.Left + lblWelcome.Width + 10

        Dim msgs() As String = {"स्वागत", "ਜੀ ਆਇਆਂ ਨੂੰ", "સ્વાગત", "வருக", "ಸ್ವಾಗತ", "స్వాగతం", "സ്വാഗതം"}
        Dim concatenatedMessages As String = String.Join(vbCrLf, msgs)

        ' Load the concatenated messages into the label
        lblWelcome.Text = concatenatedMessages

        Label1.Left = lblFirstUse.Left
        Label1.Top = lblFirstUse.Top + lblFirstUse.Height
        ' Label1 takes the width right of the greeting column less a 50-pixel margin; with a
        ' 1056-pixel form and the laid-out greeting edge at 31 + 172 = 203, that gives 803.
        Label1.Width = Me.Width - (lblWelcome.Left + lblWelcome.Width) - 50
        Label1.Text = "SolnoRio Software is programmed for crerating PFD, Control plan and Process FMEA." & vbCrLf & vbCrLf
        ' Date.Today is formatted with the current culture's date pattern.
        Label1.Text = Label1.Text & "Without registration, you can use full features of this softwar for next 15 days from today (" & Date.Today & ")." & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "For registering, you have options to register as Student verion or Full version." & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "While Full version has all features enabled, Student version has limited features and may be used for learning purpose." & "'" & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "Your computer's unique HKey Captured and saved in database." & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "For registering, go to Main Manu> Master> Register." & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "Date Format saved as dd/MM/yyyy. You can change format anytime by Master>Setting page" & vbCrLf & vbCrLf
        Label1.Text = Label1.Text & "You will not see this message again." & vbCrLf & vbCrLf

        cmdClose.Left = Label1.Left
        ' Label1 is not auto-sized, so the button follows Label1's laid-out height rather than the
        ' length of its text.
        cmdClose.Top = Label1.Top + Label1.Height + 10
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
