''' <summary>
''' Shows an about window inside frmMain, with a version label, a mail link, an exit button and a
''' button that reveals an embedded browser holding a license text. Its layout comes from the shared
''' MyScreenW and MyScreenH values, and WB1.Visible is the switch between the narrow and the wide
''' layout. Opening the disclaimer makes the browser visible before widening the form, and closing
''' it hides the browser before narrowing, because the Resize handler reads that flag to decide
''' whether to keep the width. Leaving through cmdExit also resets the shared NoOfFormOpen value.
''' </summary>
Public Class frmAbout


    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' frmMain here is the main form's default instance, so the about window opens inside that
        ' main window rather than as a separate top-level window.
        Me.MdiParent = frmMain
        L5.Top = 0
        L5.Left = 0
        L5.AutoSize = True
        L5.Height = 20
        L5.Text = "SolnoRio, Ver 1.0, Apr.2024"
        ' Places the close button so its right edge sits at the browser's horizontal middle; with
        ' WB1.Left 100, WB1.Width 600 and a button 80 wide, Left is 100 + 300 - 80 = 320. This
        ' runs at load, before cmdDeclaimer_Click moves WB1, so it uses the browser's designer
        ' position.
        cmdCloseDeclaimer.Left = WB1.Left + (WB1.Width / 2) - cmdCloseDeclaimer.Width
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim mail_id As String
        mail_id = "info@bluefield.example"
        ' The mailto URI goes to the shell, which opens a new message in the user's default mail
        ' handler.
        System.Diagnostics.Process.Start("mailto:" & mail_id)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' NoOfFormOpen is shared state outside this class, and this button is the only path here
        ' that resets it.
        NoOfFormOpen = 0
        Me.Close()
    End Sub

    Private Sub cmdDeclaimer_Click(sender As Object, e As EventArgs) Handles cmdDeclaimer.Click
        ' This widens the form to 61% of the screen width to make room for the browser, for
        ' example 1171 on a 1920-wide screen. The browser is shown first, so the Resize that
        ' the new width raises keeps it.
        WB1.Visible = True
        Width = MyScreenW * 0.61
        ' Puts the browser 50 pixels right of the button so the two do not overlap.
        WB1.Left = cmdDeclaimer.Left + cmdDeclaimer.Width + 50
        cmdCloseDeclaimer.Visible = True
        Dim long_msg As String = "<!DOCTYPE html>" & _
"<html lang=""en"">" & _
"<head>" & _
"<meta charset=""UTF-8"">" & _
"<title>End User License Agreement (EULA) for SolnoRio</title>" & _
"<style>" & _
"/* CSS for different font sizes */" & _
"h1 {" & _
"font-size: 24px;" & _
"}" & _
"p {" & _
"font-size: 16px;" & _
"line-height: 1.5;" & _
"}" & _
"strong {" & _
"font-weight: bold;" & _
"}" & _
"</style>" & _
"</head>" & _
"<body>" & _
"<h1>End User License Agreement (EULA) for SolnoRio</h1>" & _
"<p>Please read this End User License Agreement (""Agreement"") carefully before using SolnoRio (""the Software"").</p>" & _
"<p>This Agreement is a legal agreement between you (either an individual or an entity) and Bluefield Quality Tools, governing your use of the SolnoRio software. By installing, copying, or otherwise using the Software, you agree to be bound by the terms of this Agreement.</p>" & _
"<ol>" & _
"<li><strong>License Grant</strong><br>" & _
"Bluefield Quality Tools grants you a non-exclusive, non-transferable, limited license to install and use SolnoRio solely for your internal use and for the purpose of creating process flow diagrams, control plans, and Process Failure Mode and Effects Analysis (PFMEA).</li>" & _
"<li><strong>Restrictions</strong><br>" & _
"a. Usage: You may not use the Software for any purpose other than creating process flow diagrams, control plans, and PFMEA.<br>" & _
"b. Modification: You may not modify, adapt, translate, reverse engineer, decompile, disassemble, or create derivative works based on the Software.<br>" & _
"c. Copy Limitations: You may make a reasonable number of copies of the Software for backup and archival purposes only.</li>" & _
"<li><strong>Ownership</strong><br>" & _
"The Software, including all intellectual property rights therein, is owned by Bluefield Quality Tools and its licensors and is protected by copyright and other intellectual property laws. This Agreement does not grant you any rights to patents, copyrights, trade secrets, trademarks, or any other rights in respect to the Software.</li>" & _
"<li><strong>Support and Updates</strong><br>" & _
"Bluefield Quality Tools may provide support and updates for the Software at its discretion. However, Bluefield Quality Tools is under no obligation to provide support or updates unless otherwise agreed upon separately in writing.</li>" & _
"<li><strong>Termination</strong><br>" & _
"This Agreement is effective until terminated. Your rights under this Agreement will terminate automatically without notice if you fail to comply with any term(s) of this Agreement. Upon termination, you must cease all use of the Software and destroy all copies in your possession.</li>" & _
"<li><strong>Disclaimer of Warranty</strong><br>" & _
"THE SOFTWARE IS PROVIDED ""AS IS"" WITHOUT WARRANTY OF ANY KIND. TO THE MAXIMUM EXTENT PERMITTED BY APPLICABLE LAW, Bluefield Quality Tools DISCLAIMS ALL WARRANTIES, WHETHER EXPRESS, IMPLIED, STATUTORY, OR OTHERWISE, INCLUDING BUT NOT LIMITED TO WARRANTIES OF MERCHANTABILITY, FITNESS FOR A PARTICULAR PURPOSE, AND NON-INFRINGEMENT.</li>" & _
"<li><strong>Limitation of Liability</strong><br>" & _
"IN NO EVENT SHALL Bluefield Quality Tools BE LIABLE FOR ANY INCIDENTAL, SPECIAL, INDIRECT, OR CONSEQUENTIAL DAMAGES WHATSOEVER (INCLUDING, WITHOUT LIMITATION, DAMAGES FOR LOSS OF PROFITS, BUSINESS INTERRUPTION, LOSS OF INFORMATION) ARISING OUT OF THE USE OF OR INABILITY TO USE THE SOFTWARE, EVEN IF Bluefield Quality Tools HAS BEEN ADVISED OF THE POSSIBILITY OF SUCH DAMAGES.</li>" & _
"<li><strong>Governing Law</strong><br>" & _
"This Agreement shall be governed by and construed in accordance with the laws of Bluefield Quality Tools, without regard to its conflict of law principles.</li>" & _
"</ol>" & _
"<p>By installing or using SolnoRio, you agree to be bound by the terms and conditions of this Agreement. If you do not agree to the terms of this Agreement, promptly delete all copies of the Software from your computer.</p>" & _
"<p>For questions or inquiries regarding this Agreement, please contact Bluefield Quality Tools <strong><a href=""mailto:support@bluefield.example"">support@bluefield.example</a></strong>.</p>" & _
"</body>" & _
"</html>"


        ' Each click replaces the browser's whole document with this string, so opening the
        ' disclaimer twice shows the text once.
        WB1.DocumentText = long_msg
    End Sub

    Private Sub cmdCloseDeclaimer_Click(sender As Object, e As EventArgs) Handles cmdCloseDeclaimer.Click
        WB1.Visible = False
        ' Setting Width raises Resize, which now sees the browser hidden and overrides this to a
        ' quarter of the screen; on a 1920-wide screen the width goes to 576 and then to 480.
        Width = MyScreenW * 0.3
        cmdCloseDeclaimer.Visible = False
    End Sub

    ''' <summary>
    ''' Every resize puts the form back at a fixed place and size taken from MyScreenW and
    ''' MyScreenH, except that the width is kept while the disclaimer browser is shown.
    ''' For example, on a 1920x1080 screen that gives Top 216, Left 384, Width 480 and
    ''' Height 540.
    ''' </summary>
    Private Sub frmAbout_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Top = MyScreenH / 5
        Me.Left = MyScreenW / 5
        If Not WB1.Visible Then Me.Width = MyScreenW * 0.25
        ' Setting Width or Height inside this handler raises Resize again, but the repeat computes
        ' the same values and changes nothing, so it stops after one extra pass.
        Me.Height = MyScreenH * 0.5

        ' Set on every resize, this removes the title-bar buttons, so cmdExit is the way to close
        ' the form.
        ControlBox = False
    End Sub
End Class
