''' <summary>
''' The About window, shown as a child of the main window; its own close box is hidden, so the
''' buttons here are its only close path.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Hosts the form inside frmMain's default instance, which must already be an MDI
        ' container.
        Me.MdiParent = frmMain
        L5.Top = 0
        L5.Left = 0
        ' The designer sets a fixed size, so AutoSize is switched on here so the label grows to
        ' fit its text.
        L5.AutoSize = True
        L5.Height = 20
        L5.Text = "SolnoRio, Ver 1.0, Apr.2024"
        ' Puts the button's right edge at the browser's horizontal centre, using the designer
        ' position: 444 + 428 / 2 - 145 = 513. The Double result is rounded when it is assigned to
        ' the Integer Left.
        cmdCloseDeclaimer.Left = WB1.Left + WB1.Width / 2 - cmdCloseDeclaimer.Width
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim strMail As String
        strMail = "mail@quality-tools.example"
        ' Starting a mailto URI hands the address to whatever mail program the system has
        ' registered; the call throws if none is registered.
        Process.Start("mailto:" & strMail)
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdDeclaimer_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeclaimer.Click
        ' The browser is shown first, because changing Width raises Resize, which keeps the wide
        ' size only while the browser is visible. A MyScreenW of 1920 gives 1171.2, rounded to 1171.
        WB1.Visible = True
        Me.Width = MyScreenW * 0.61
        ' Places the browser 50 pixels right of the button; with the designer values that is 262 +
        ' 97 + 50 = 409.
        WB1.Left = cmdDeclaimer.Left + cmdDeclaimer.Width + 50
        cmdCloseDeclaimer.Visible = True

        Dim htmlContent As String
        ' Doubled quotes inside the VB literal become single quotes in the HTML. The agreement
        ' text carries its own mailto link.
        htmlContent = "<!DOCTYPE html><html lang=""en""><head><meta charset=""UTF-8""><title>End User License Agreement (EULA) for SolnoRio</title><style>/* CSS for different font sizes */h1 {font-size: 24px;}p {font-size: 16px;line-height: 1.5;}strong {font-weight: bold;}</style></head><body><h1>End User License Agreement (EULA) for SolnoRio</h1><p>Please read this End User License Agreement (""Agreement"") carefully before using SolnoRio (""the Software"").</p><p>This Agreement is a legal agreement between you (either an individual or an entity) and Sample Quality Tools, governing your use of the SolnoRio software. By installing, copying, or otherwise using the Software, you agree to be bound by the terms of this Agreement.</p><ol><li><strong>License Grant</strong><br>Sample Quality Tools grants you a non-exclusive, non-transferable, limited license to install and use SolnoRio solely for your internal use and for the purpose of creating process flow diagrams, control plans, and Process Failure Mode and Effects Analysis (PFMEA).</li><li><strong>Restrictions</strong><br>a. Usage: You may not use the Software for any purpose other than creating process flow diagrams, control plans, and PFMEA.<br>b. Modification: You may not modify, adapt, translate, reverse engineer, decompile, disassemble, or create derivative works based on the Software.<br>c. Copy Limitations: You may make a reasonable number of copies of the Software for backup and archival purposes only.</li><li><strong>Ownership</strong><br>The Software, including all intellectual property rights therein, is owned by Sample Quality Tools and its licensors and is protected by copyright and other intellectual property laws. This Agreement does not grant you any rights to patents, copyrights, trade secrets, trademarks, or any other rights in respect to the Software.</li><li><strong>Support and Updates</strong><br>Sample Quality Tools may provide support and updates for the Software at its discretion. However, Sample Quality Tools is under no obligation to provide support or updates unless otherwise agreed upon separately in writing.</li><li><strong>Termination</strong><br>This Agreement is effective until terminated. Your rights under this Agreement will terminate automatically without notice if you fail to comply with any term(s) of this Agreement. Upon termination, you must cease all use of the Software and destroy all copies in your possession.</li><li><strong>Disclaimer of Warranty</strong><br>THE SOFTWARE IS PROVIDED ""AS IS"" WITHOUT WARRANTY OF ANY KIND. TO THE MAXIMUM EXTENT PERMITTED BY APPLICABLE LAW, Sample Quality Tools DISCLAIMS ALL WARRANTIES, WHETHER EXPRESS, IMPLIED, STATUTORY, OR OTHERWISE, INCLUDING BUT NOT LIMITED TO WARRANTIES OF MERCHANTABILITY, FITNESS FOR A PARTICULAR PURPOSE, AND NON-INFRINGEMENT.</li><li><strong>Limitation of Liability</strong><br>IN NO EVENT SHALL Sample Quality Tools BE LIABLE FOR ANY INCIDENTAL, SPECIAL, INDIRECT, OR CONSEQUENTIAL DAMAGES WHATSOEVER (INCLUDING, WITHOUT LIMITATION, DAMAGES FOR LOSS OF PROFITS, BUSINESS INTERRUPTION, LOSS OF INFORMATION) ARISING OUT OF THE USE OF OR INABILITY TO USE THE SOFTWARE, EVEN IF Sample Quality Tools HAS BEEN ADVISED OF THE POSSIBILITY OF SUCH DAMAGES.</li><li><strong>Governing Law</strong><br>This Agreement shall be governed by and construed in accordance with the laws of Sample Quality Tools, without regard to its conflict of law principles.</li></ol><p>By installing or using SolnoRio, you agree to be bound by the terms and conditions of this Agreement. If you do not agree to the terms of this Agreement, promptly delete all copies of the Software from your computer.</p><p>For questions or inquiries regarding this Agreement, please contact Sample Quality Tools <strong><a href=""mailto:support@quality-tools.example"">support@quality-tools.example</a></strong>.</p></body></html>"

        ' DocumentText renders the string straight into the control, so no file or network fetch
        ' is needed.
        WB1.DocumentText = htmlContent
    End Sub

    Private Sub cmdCloseDeclaimer_Click(sender As System.Object, e As System.EventArgs) Handles cmdCloseDeclaimer.Click
        ' Hides the browser and its close button again, so the form returns to the state it had
        ' before the disclaimer was opened.
        WB1.Visible = False
        Me.Width = MyScreenW * 0.3
        cmdCloseDeclaimer.Visible = False
    End Sub

    ''' <summary>
    ''' Every size change resets all four bounds to fixed shares of the screen, so position and size
    ''' follow MyScreenH and MyScreenW rather than the size just set. On a 1920 x 1080 screen: Top
    ''' 216, Left 384, Width 480 (1171 while the disclaimer is shown), Height 540.
    ''' </summary>
    Private Sub frmAbout_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        Me.Top = MyScreenH / 5
        Me.Left = MyScreenW / 5
        Me.Width = MyScreenW * If(WB1.Visible, 0.61, 0.25)
        Me.Height = MyScreenH * 0.5
        ' Set again here, so the title-bar buttons stay hidden after each resize.
        Me.ControlBox = False
    End Sub

End Class
