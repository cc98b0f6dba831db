''' <summary>
''' Runs the application's main MDI window. On load it lays out the welcome labels, reads global
''' settings and the organisation record, then checks the license state stored in My.Settings and
''' shows it in lblLicense. Menu handlers all go through OpenChildForm, which allows one child form
''' at a time using the shared NoOfFormOpen counter, hides the parent's own labels and panels while
''' the child is open, and hooks ChildForm_FormClosed to restore them and refresh the license text.
''' CheckLicense and CheckStatus set the shared isTrial, IsStudent, IsExpired and IsFullVersion
''' flags, which UpdateLStatus turns into text, and CheckStatus disables menus once the trial has
''' lapsed. Radio buttons pick a quality topic, and ShowDidYouKnow shows that topic's tip for the
''' current day of the month.
''' </summary>
Public Class frmMain

    Public mPartIDToTransfer As String = ""

    Public IfTransfer As Boolean = False

    ''' <summary>
    ''' Topic code read by ShowDidYouKnow: 1 IATF 16949, 2 SPC, 3 MSA, 4 FMEA, 5 QC7. The
    ''' radio-button handlers set it just before each call.
    ''' </summary>
    Dim SelectedTopic As Byte = 1 'Default 1
    ''' <summary>
    ''' These four strings are taken once, when the form instance is created, so the date labels
    ''' keep that day's values for as long as the form is open, even past midnight. Month and day
    ''' names follow the current culture.
    ''' </summary>
    Dim dayString As String = DateTime.Now.ToString("dd")
    Dim fullMonthName As String = DateTime.Now.ToString("MMMM")
    Dim fullYear As String = DateTime.Now.ToString("yyyy")
    Dim dayName As String = DateTime.Now.ToString("dddd")

    ''' <summary>
    ''' Startup sequence, where order matters. IsMdiContainer must be True before bgColor runs,
    ''' because the MdiClient that bgColor colours exists only on an MDI container. SetFormLayout
    ''' checks rbIATF16949, and if that changes the radio state it raises CheckedChanged and fills
    ''' lblInfo with today's tip. Any exception skips the remaining steps and only shows its
    ''' message.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.WindowState = FormWindowState.Maximized
            Me.IsMdiContainer = True
            Me.Text = FormText
            SetFormLayout()
            SetGlobal()
            bgColor()
            SetLabelBackgroundColors() ' Set labels to have a white background

            GetValues()  'Must be called the first time before any other lines of codes
            'db records should not be updated from the frmmain_load
            CheckLicense()
            ' Sets the shared counter that OpenChildForm tests to zero, so the first menu choice
            ' can open a child form.
            NoOfFormOpen = 0 'Initializaton

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub ExplanationDeleteReords()
    End Sub


    ''' <summary>
    ''' Stacks the labels and Panel1 down the left side of the form. Each control's Top is the
    ''' previous control's Top plus its Height plus a small gap, and its Left copies the previous
    ''' Left. For example, with lblMain01 at Top 50 and Height 20, lblMain02 lands at Top 75, and
    ''' lblTitle at 75 plus lblMain02's height plus 10. Moving or resizing one control therefore
    ''' shifts every control placed after it.
    ''' </summary>
    Sub SetFormLayout()
        'set form layout
        lblMain01.Top = 50
        lblMain01.Left = 50

        lblMain02.Top = lblMain01.Top + lblMain01.Height + 5
        lblMain02.Left = lblMain01.Left

        'Set label name
        lblMain01.Text = "SolnoRio Software"
        lblMain02.Text = "PFD | Control Plan | Process FMEA | Process FMEA VDA"

        lblTitle.Top = lblMain02.Top + lblMain02.Height + 10
        lblTitle.Left = lblMain02.Left

        Panel1.Top = lblTitle.Top + lblTitle.Height + 2
        Panel1.Left = lblTitle.Left

        lblInfo.Top = Panel1.Top + Panel1.Height + 2
        lblInfo.Left = Panel1.Left

        lblUser.Top = lblInfo.Top + lblInfo.Height + 20
        lblUser.Left = lblInfo.Left

        lblLicense.Top = lblUser.Top + lblUser.Height + 2
        lblLicense.Left = lblUser.Left

        lbldate.Top = lblLicense.Top + lblLicense.Height + 10
        lbldate.Left = lblLicense.Left

        lblWeekday.Top = lbldate.Top + lbldate.Height + 1
        lblWeekday.Left = lbldate.Left


        ' Checking this button raises CheckedChanged when its state changes, which sets
        ' SelectedTopic to 1 and shows today's tip in lblInfo.
        rbIATF16949.Checked = True
        ' Joins the day, full month name and year captured at construction with slashes. This
        ' label does not use the DateForm format.
        lbldate.Text = dayString.ToString + "/" + fullMonthName + "/" + fullYear
        lblWeekday.Text = dayName
        ' Puts Label1 on the same row as lblTitle, flush with Panel1's right edge. With Panel1 at
        ' Left 50 and Width 600 and Label1 Width 100, Label1.Left becomes 550.
        Label1.Top = lblTitle.Top
        Label1.Left = Panel1.Left + Panel1.Width - Label1.Width


    End Sub

    ''' <summary>
    ''' Hides the parent's own labels, rich text boxes and panels while a child form is shown.
    ''' Controls placed directly on an MDI parent are drawn above the MdiClient area where child
    ''' forms appear, so leaving them visible would cover the child. Only top-level controls in
    ''' Me.Controls are checked; controls inside a panel disappear with the panel. The MdiClient is
    ''' none of these types and stays visible. ShowLabels reverses this.
    ''' </summary>
    Private Sub HideLabels()
        Try
            'Suspend layout to prevent flickering during the update
            Me.SuspendLayout()

            ' Iterate over all controls in the form
            For Each ctrl As Control In Me.Controls
                ' Hide labels, RichTextBoxes and panels
                If (TypeOf ctrl Is Label OrElse TypeOf ctrl Is RichTextBox OrElse TypeOf ctrl Is Panel) Then
                    ctrl.Visible = False
                End If
            Next
            'Resume layout and refresh the form
            Me.ResumeLayout(False)
            ' Update paints the pending changes at once, so the hidden controls are gone before
            ' the caller shows the child form.
            Me.Update()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the main form raises FormClosing, where CloseAllConnections runs.
    ''' </summary>
    Friend Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens a child form inside this MDI window, allowing only one at a time. The shared
    ''' NoOfFormOpen counter is raised here and lowered by ChildForm_FormClosed, which is hooked to
    ''' the child's FormClosed event. Each open must be matched by exactly one decrement. If the
    ''' count stays above zero, the check below blocks every later menu choice; if it drops below
    ''' zero, more than one child can open.
    ''' </summary>
    Public Sub OpenChildForm(ByVal childForm As Form)
        Try
            ' Check if the number of open forms reaches the threshold (e.g., 1)
            If NoOfFormOpen > 0 Then
                MsgBox("Close the present window to open a new form")
                Return ' Exit the method if the threshold is exceeded
            Else
                NoOfFormOpen = NoOfFormOpen + 1
            End If


            ' Set the parent form
            childForm.MdiParent = Me
            ' Subscribe to the childForm's FormClosed event to update the count when it closes
            AddHandler childForm.FormClosed, AddressOf ChildForm_FormClosed

            childForm.StartPosition = FormStartPosition.CenterParent ' Center relative to the parent form


            ' Show the form
            HideLabels()
            ' Pending messages are processed so the hidden controls are repainted before Show, and
            ' the child appears over a cleared area rather than under the labels.
            Application.DoEvents()
            childForm.Show()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Public counterpart of ChildForm_FormClosed without the license refresh: it lowers the shared
    ''' counter and restores the parent's labels. Each closed child must lower the counter only
    ''' once, so this is not meant to run for a form whose FormClosed handler already did so.
    ''' </summary>
    Public Sub UpdateNoOfFormOpenAndShowLabels()
        'Reduce by 1 to inform that an open form (child form) is now closed
        NoOfFormOpen = NoOfFormOpen - 1

        ShowLabels()
    End Sub
    ''' <summary>
    ''' Every menu handler builds a fresh form instance and passes it to OpenChildForm. If another
    ''' child is already open, that new instance is never shown.
    ''' </summary>
    Private Sub PartBasicsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartBasicsToolStripMenuItem.Click

        OpenChildForm(New frmPartBasics())
    End Sub

    Private Sub PFDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PFDToolStripMenuItem.Click
        OpenChildForm(New frmPFD())
    End Sub

    Private Sub CPlanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CPlanToolStripMenuItem.Click
        OpenChildForm(New frmCP())
    End Sub
    Private Sub FMEAVDAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenChildForm(New frmFMEA5())
    End Sub


    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        OpenChildForm(New frmSettings())
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        ' frmRegister receives a reference to this main form. When it closes, ChildForm_FormClosed
        ' also reruns UpdateLStatus, so the license label reflects whatever the flags hold at that
        ' moment.
        OpenChildForm(New frmRegister(Me))
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        OpenChildForm(New frmAbout())
    End Sub
    ''' <summary>
    ''' Loads the organisation name and two address lines into the shared OrgName, OrgAdd1 and
    ''' OrgAdd2 from the first row of the org table. A field that still holds its placeholder
    ''' sentence is treated as not filled in and stored as an empty string. The connection and
    ''' recordset are opened fresh and closed in Finally if open. If the table has no rows,
    ''' MoveFirst raises an error that is shown in a message, and the three values keep their
    ''' earlier contents.
    ''' </summary>
    Sub GetValues()
        Try
            ' Closing first means ConnectCN1 starts from a closed connection, even if an earlier
            ' caller left CN1 open.
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
            ConnectCN1()  'Open connection to org table

            ' A keyset cursor with optimistic locking opens the table as an updatable recordset,
            ' but only the first row is read here.
            rsOrg.Open("org", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rsOrg.MoveFirst()
            ' Trim applies only to the comparison, so a value with surrounding spaces still
            ' matches the placeholder. The stored value keeps its original spacing.
            If Trim(rsOrg.Fields("orgname").Value) <> "Replace this text with Your Company Name" Then OrgName = rsOrg.Fields("orgname").Value _
                Else OrgName = ""

            If Trim(rsOrg.Fields("add1").Value) <> "Replace this text with Your Address (Line1)" Then OrgAdd1 = rsOrg.Fields("add1").Value Else OrgAdd1 = ""
            If Trim(rsOrg.Fields("add2").Value) <> "Replace this text with Your Address (Line2)" Then OrgAdd2 = rsOrg.Fields("add2").Value Else OrgAdd2 = ""

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then rsOrg.Close()
            ' Finally runs after both success and failure, so an error in the reads above does not
            ' leave the recordset or connection open.
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Copies settings into shared globals used by other forms. DateForm falls back to dd/MM/yyyy
    ''' when DateFormat1 is empty.
    ''' </summary>
    Sub SetGlobal()
        'Get default date format and store in Global variables 
        If Not String.IsNullOrEmpty(My.Settings.DateFormat1) Then
            DateForm = My.Settings.DateFormat1
        Else
            DateForm = "dd/MM/yyyy"
        End If

        GetMyScreenSize()

        ' A Language2 of zero or more is taken as the second-language option; any negative value
        ' is stored as 0.
        If My.Settings.Language2 >= 0 Then SecondLanguageOption = Val(My.Settings.Language2) Else SecondLanguageOption = 0

    End Sub
    ''' <summary>
    ''' Colours the MdiClient, the area where child forms appear. It exists only once IsMdiContainer
    ''' is True, so this must run after that line in frmMain_Load. Run earlier, the loop finds no
    ''' MdiClient and changes nothing.
    ''' </summary>
    Private Sub bgColor()
        'Find the MDIClient control and set its background color
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is MdiClient Then
                ctrl.BackColor = Color.LightCyan ' Set the color to your preference
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Gives every top-level label a white, borderless look, then overrides lbldate to white text
    ''' on black. The override must come after the loop, or the loop would turn lbldate white again.
    ''' </summary>
    Private Sub SetLabelBackgroundColors()
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then
                Dim label As Label = DirectCast(ctrl, Label)
                label.BackColor = Color.White
                label.BorderStyle = BorderStyle.None
            End If
        Next

        lbldate.BackColor = Color.Black
        lbldate.ForeColor = Color.White
    End Sub
    ''' <summary>
    ''' Handler attached to each child opened through OpenChildForm or ShowWelcomePage. It lowers
    ''' the shared counter so OpenChildForm accepts the next form, shows the parent's controls
    ''' again, and rewrites lblLicense from the current flags, so a change to them made while the
    ''' child was open appears on the main form.
    ''' </summary>
    Private Sub ChildForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        NoOfFormOpen = NoOfFormOpen - 1 ' Decrement the count when a child form closes
        ShowLabels() 'Show all label and RichTextBox
        'Check new license status based on the settings made from this form
        UpdateLStatus()

    End Sub

    ''' <summary>
    ''' Reverse of HideLabels: makes every top-level label, rich text box and panel visible again.
    ''' It does not remember earlier visibility, so a control hidden for some other reason before
    ''' HideLabels ran is shown too.
    ''' </summary>
    Private Sub ShowLabels()
        ' Make labels, RichTextBoxes and panels visible
        Try
            ' Iterate over all controls in the form
            For Each ctrl As Control In Me.Controls
                ' Show labels, RichTextBoxes and panels
                If (TypeOf ctrl Is Label OrElse TypeOf ctrl Is RichTextBox OrElse TypeOf ctrl Is Panel) Then ctrl.Visible = True
            Next

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point of the license check, called from frmMain_Load. All four flags are cleared
    ''' before any branch runs, so flags left from an earlier call cannot decide the outcome.
    ''' GenerateKeys is called before the comparisons in CheckStatus that read HKey, LKey and
    ''' StudentKey. An empty stored HKey marks a first run, and ShowWelcomePage records the key and
    ''' dates and starts the trial. Otherwise CheckStatus decides between full, student, trial and
    ''' expired.
    ''' </summary>
    Public Sub CheckLicense()
        Try
            isTrial = False 'Initial setting only for False - we need to check trial period
            IsStudent = False
            IsExpired = False
            IsFullVersion = False
            GenerateKeys()
            'Compare HKey and if Hkey is not stored, show WelcomePage
            If My.Settings.HKeyStored = "" Then
                ShowWelcomePage()
                lblLicense.Text = "First Use"
            ElseIf My.Settings.HKeyStored <> "" Then
                CheckStatus()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Decides the license state when a key is already stored. A stored HKey that differs from the
    ''' current HKey is handled like a first run: ShowWelcomePage overwrites the key and dates,
    ''' restarting a trial. A matching HKey leads to an ordered test. A matching LKey gives the full
    ''' version; otherwise a matching StudentKey gives the student version; otherwise the 15-day
    ''' window decides between trial and expired. Every outcome that reaches UpdateLStatus sets
    ''' exactly one of the four flags first.
    ''' </summary>
    Sub CheckStatus()
        Try
            'First Compare the stored Hkey with computer Hkey
            If My.Settings.HKeyStored <> HKey Then
                ' ShowWelcomePage, called next, stores the new HKey and resets the installation
                ' date to today.
                MsgBox("Unique HKey stored in your computer does not match with your computer's HKey. New Hkey stored.")
                'Save new Hkey
                ShowWelcomePage()

                IsExpired = False
                isTrial = True
                IsFullVersion = False
                IsStudent = False

                'Update Status in form
                UpdateLStatus()

            ElseIf My.Settings.HKeyStored = HKey Then
                'Record new run date
                If CDate(My.Settings.InstallationDate) = Date.MinValue Then My.Settings.InstallationDate = Date.Today
                My.Settings.LastRunDate = Date.Today
                ' Writes the settings so the installation and last-run dates carry over to the
                ' next start.
                My.Settings.Save()

                'If stored LKey matches with computer Lkey
                If My.Settings.LKeyStored = LKey Then
                    My.Settings.LastRunDate = Date.Today

                    IsFullVersion = True
                    IsStudent = False
                    isTrial = False
                    IsExpired = False

                    UpdateLStatus()
                    ' Leaving here skips the trial date checks and the menu disabling below; the
                    ' student branch does the same.
                    Exit Sub
                ElseIf My.Settings.StudentKeyStored = StudentKey Then
                    My.Settings.LastRunDate = Date.Today
                    IsFullVersion = False
                    IsStudent = True
                    isTrial = False
                    IsExpired = False

                    UpdateLStatus()
                    Exit Sub

                ElseIf (IsStudent Or IsFullVersion) = False Then
                    If Date.Today < My.Settings.LastRunDate Then
                        MsgBox("You have changed your computer's date. The last run date was " & My.Settings.LastRunDate & ".  You will not be able to use this software before Last run date.")
                        DisableAllMenus()
                        Exit Sub
                    End If

                    ' The trial ends 15 days after installation, and the test is strictly greater,
                    ' so the threshold day itself still counts as trial. For example, installing
                    ' on the 1st gives a threshold of the 16th: on the 10th the trial shows 6 days
                    ' left, on the 16th 0 days left, and on the 17th the license is expired.
                    ' thresholdDate is kept in a shared variable so UpdateLStatus can print it.
                    installationDate = Convert.ToDateTime(My.Settings.InstallationDate)
                    thresholdDate = installationDate.AddDays(15)
                    If today > thresholdDate Then
                        My.Settings.LastRunDate = Date.Today

                        IsExpired = True
                        isTrial = False
                        IsFullVersion = False
                        IsStudent = False
                        UpdateLStatus()
                    Else
                        My.Settings.LastRunDate = Date.Today

                        IsExpired = False
                        isTrial = True
                        IsFullVersion = False
                        IsStudent = False
                        UpdateLStatus()
                    End If
                End If
                ' An expired trial turns off PAP, Part Basics and Settings, while Exit and
                ' Register stay enabled, so the user can still close the program or enter a key.
                If IsExpired = True Then
                    PAPToolStripMenuItem.Enabled = False
                    PartBasicsToolStripMenuItem.Enabled = False
                    SettingsToolStripMenuItem.Enabled = False
                    ExitToolStripMenuItem.Enabled = True
                    RegisterToolStripMenuItem.Enabled = True
                End If

            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Disables every top-level item of MS1. Sub-items need no change, because a disabled parent
    ''' item cannot open its dropdown.
    ''' </summary>
    Private Sub DisableAllMenus()
        For Each item As ToolStripItem In MS1.Items
            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                menuItem.Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts a trial from scratch and shows the welcome form. It stores the current HKey with
    ''' today as both installation and last-run date, resets DateFormat1 to dd/MM/yyyy and saves, so
    ''' the next CheckStatus sees a matching key and counts the 15 days from today. DateForm was
    ''' already copied by SetGlobal in frmMain_Load and is not changed here. The welcome form is
    ''' shown directly rather than through OpenChildForm, so the one-form check does not apply and
    ''' NoOfFormOpen is not raised here.
    ''' </summary>
    Public Sub ShowWelcomePage()
        Try
            'Save Hkey and date in Settings
            My.Settings.HKeyStored = HKey
            My.Settings.InstallationDate = Date.Today
            My.Settings.LastRunDate = Date.Today
            My.Settings.DateFormat1 = "dd/MM/yyyy"
            My.Settings.Save()

            isTrial = True
            IsStudent = False
            IsExpired = False
            IsFullVersion = False

            Dim frm As New frmWelcome()

            ' Set the parent form
            frm.MdiParent = Me
            ' Subscribe to the childForm's FormClosed event to update the count when it closes
            AddHandler frm.FormClosed, AddressOf ChildForm_FormClosed

            frm.StartPosition = FormStartPosition.CenterParent ' Center relative to the parent form
            HideLabels()
            frm.Show()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the license state into lblLicense. The first true flag, in the order full, student,
    ''' trial, expired, picks the text; if none is set, the label keeps its previous text. Trial and
    ''' expired texts use thresholdDate as last set by the trial check in CheckStatus. Days left are
    ''' thresholdDate minus today in whole days: installed on the 1st and viewed on the 10th gives
    ''' 16 minus 10, so 6 days. Full, student and expired texts show LastRunDate as stored, while
    ''' the trial text formats it with DateForm.
    ''' </summary>
    Public Sub UpdateLStatus()
        Try
            Dim InstDate As Date, LastrunDate As Date
            ' TryParse guards against a setting that is empty or not a date; today is used instead
            ' so the label can still be built.
            If Not DateTime.TryParse(My.Settings.InstallationDate, InstDate) Then InstDate = Date.Today
            If Not DateTime.TryParse(My.Settings.LastRunDate, LastrunDate) Then LastrunDate = Date.Today

            If IsFullVersion = True Then
                lblLicense.Text = "Licesnse : Full Version (LifeTime), Last Run Date=" & My.Settings.LastRunDate
            ElseIf IsStudent = True Then
                lblLicense.Text = "Licesnse : Student Version with limited features (LifeTime). Last run date=" & My.Settings.LastRunDate & ControlChars.CrLf
                lblLicense.Text = lblLicense.Text & "Go to Master > Register from  Main Menu to register as full version"
            ElseIf isTrial = True Then
                lblLicense.Text = "License: Trial (15 Days) from " & InstDate.ToString(DateForm) & "; up to " & thresholdDate.ToString(DateForm) & " (" & (thresholdDate - Date.Today).Days & " days left), Last run date= " & LastrunDate.ToString(DateForm) & ControlChars.CrLf
                lblLicense.Text = lblLicense.Text & "Go to Master > Register from  Main Menu to register with license key"
            ElseIf IsExpired = True Then
                lblLicense.Text = "Trial Period  Expired on " & thresholdDate & "; Last Run Date=" & My.Settings.LastRunDate & ControlChars.CrLf
                lblLicense.Text = lblLicense.Text & "Please purchase a valid license key and go to Master > Register from  Main Menu to register"
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' This is the handler wired to FMEAVDAToolStripMenuItem through its Handles clause.
    ''' </summary>
    Private Sub FMEAVDAToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FMEAVDAToolStripMenuItem.Click
        OpenChildForm(New frmFMEA5())
    End Sub

    Private Sub Version4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version4ToolStripMenuItem.Click
        OpenChildForm(New frmFMEA4())
    End Sub

    Private Sub TicTacToeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TicTacToeToolStripMenuItem.Click
        OpenChildForm(New frmTicTacToe())
    End Sub
    Private Sub SymbolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymbolsToolStripMenuItem.Click
        OpenChildForm(New frmSymbols())
    End Sub
    Private Sub MachinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachinesToolStripMenuItem.Click
        OpenChildForm(New frmMachines())
    End Sub
    Private Sub CFTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFTToolStripMenuItem.Click
        OpenChildForm(New frmCFT())
    End Sub
    Private Sub WelcomeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenChildForm(New frmWelcome())
    End Sub


    Private Sub ControlMethodsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlMethodsToolStripMenuItem.Click
        OpenChildForm(New frmCMethods())
    End Sub

    Private Sub CustomersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomersToolStripMenuItem.Click
        OpenChildForm(New frmCustomers())
    End Sub

    Private Sub EvaluationMethodsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvaluationMethodsToolStripMenuItem1.Click
        OpenChildForm(New frmEMethods())
    End Sub

    ''' <summary>
    ''' Runs on any close of the main window, including the Exit menu, so the shared connections are
    ''' released when the application shuts down.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Clean up all necessary connection, cleanup logics
        CloseAllConnections()
    End Sub

    ''' <summary>
    ''' This handler is wired to all five radio buttons but acts only when rbIATF16949 is the
    ''' checked one. The other four buttons also have their own handlers, so a change on any of them
    ''' runs two handlers, and only the matching one changes SelectedTopic. A radio switch raises
    ''' CheckedChanged on both the button being cleared and the one being checked, so the Checked
    ''' tests stop the cleared button from overwriting the topic.
    ''' </summary>
    Private Sub rbIATF16949_CheckedChanged(sender As Object, e As EventArgs) Handles rbIATF16949.CheckedChanged, rbSPC.CheckedChanged, rbFMEA.CheckedChanged, rbMSA.CheckedChanged, rbQC7.CheckedChanged
        ' The colon puts both statements under the single-line If, so ShowDidYouKnow runs only
        ' when the button is checked.
        If rbIATF16949.Checked = True Then SelectedTopic = 1 : ShowDidYouKnow()
    End Sub

    Private Sub rbSPC_CheckedChanged(sender As Object, e As EventArgs) Handles rbSPC.CheckedChanged
        If rbSPC.Checked = True Then SelectedTopic = 2 : ShowDidYouKnow()
    End Sub

    Private Sub rbMSA_CheckedChanged(sender As Object, e As EventArgs) Handles rbMSA.CheckedChanged
        If rbMSA.Checked = True Then SelectedTopic = 3 : ShowDidYouKnow()
    End Sub

    Private Sub rbFMEA_CheckedChanged(sender As Object, e As EventArgs) Handles rbFMEA.CheckedChanged
        If rbFMEA.Checked = True Then SelectedTopic = 4 : ShowDidYouKnow()
    End Sub

    Private Sub rbQC7_CheckedChanged(sender As Object, e As EventArgs) Handles rbQC7.CheckedChanged
        If rbQC7.Checked = True Then SelectedTopic = 5 : ShowDidYouKnow()
    End Sub

    ''' <summary>
    ''' Picks a tip by topic and by today's day of the month, so the text changes daily and repeats
    ''' monthly; each topic has a tip for every day from 1 to 31. For example, SelectedTopic 2 on
    ''' the 8th shows the SPC tip about tampering. A SelectedTopic outside 1 to 5 leaves i empty,
    ''' which blanks lblInfo. Tips for days beyond a month's last day appear only in longer months.
    ''' </summary>
    Private Sub ShowDidYouKnow()
        Dim day As Integer = Date.Today.Day
        Dim i As String = ""

        Select Case SelectedTopic
            Case 1
                ' IATF 16949 Awareness
                Select Case day
                    Case 1 : i = "IATF 16949 mandates that risk-based thinking must be integrated across all organizational processes to proactively identify and mitigate failures before they occur."
                    Case 2 : i = "Customer-specific requirements (CSRs) are not optional; they are mandatory additions to the standard and must be fully integrated into your Quality Management System."
                    Case 3 : i = "Manufacturing process audits are a specific requirement under IATF 16949 and must be conducted regularly to verify process effectiveness, distinct from general system audits."
                    Case 4 : i = "The standard emphasizes defect prevention and waste reduction over simple defect detection, pushing organizations to build quality into the product rather than inspecting it in."
                    Case 5 : i = "Organizations are strictly required to identify, analyze, and manage manufacturing feasibility risks before committing to production quotes or changes."
                    Case 6 : i = "Robust contingency plans are mandatory to ensure supply continuity during emergencies such as utility interruptions, labor shortages, or key equipment failures."
                    Case 7 : i = "Change management requires a documented process to control and verify the impact of any changes to product, process, or suppliers before implementation."
                    Case 8 : i = "Top management accountability is critical; leaders must demonstrate engagement in the QMS effectiveness rather than delegating all responsibility to the Quality department."
                    Case 9 : i = "Supplier Quality Management System development is a priority, requiring organizations to actively drive ISO 9001 and IATF 16949 compliance throughout their supply chain."
                    Case 10 : i = "Product traceability must be robust enough to isolate non-conforming products specifically to the start and stop points of production, minimizing recall scope."
                    Case 11 : i = "Control Plans must be living documents that perfectly align with the PFMEA and Process Flow Diagrams, ensuring every identified risk has a corresponding control."
                    Case 12 : i = "Special Characteristics (SC) designated by the customer or the organization require specific monitoring strategies and distinct identification in all process documents."
                    Case 13 : i = "Warranty management systems are required to analyze field failures and 'No Trouble Found' parts, linking field data back to internal problem-solving."
                    Case 14 : i = "Product safety requirements must be formally identified and managed, often requiring a dedicated Product Safety Representative (PSCR) within the organization."
                    Case 15 : i = "Second-party audits are used to monitor supplier performance, verify their QMS compliance, and assess their capability to meet specific manufacturing requirements."
                    Case 16 : i = "Feasibility reviews during the contract stage must include a detailed risk analysis to ensure the organization can meet all technical and delivery requirements."
                    Case 17 : i = "A comprehensive preventive maintenance system is required, which should evolve into predictive maintenance where data allows, to maximize equipment uptime."
                    Case 18 : i = "Layered Process Audits (LPA) involve multiple levels of management to verify that work instructions are being followed and to sustain process discipline."
                    Case 19 : i = "Lessons learned from past root cause analyses must be formally captured and applied to similar products and processes to prevent the recurrence of issues."
                    Case 20 : i = "Employee competency must be verified through on-the-job assessments, ensuring that training effectiveness is measured rather than just recording attendance."
                    Case 21 : i = "Decisions regarding the Quality Management System must be evidence-based, relying on accurate monitoring and measurement data rather than intuition."
                    Case 22 : i = "Management Review meetings must go beyond status updates and rigorously evaluate process performance, poor quality costs, and customer satisfaction trends."
                    Case 23 : i = "Documented information must be strictly controlled, ensuring that only the current, approved versions of procedures and work instructions are available at the point of use."
                    Case 24 : i = "Customer complaints must be analyzed to determine systemic root causes, ensuring that corrective actions address the process failure, not just the symptom."
                    Case 25 : i = "The Production Part Approval Process (PPAP) must strictly adhere to the specific submission requirements and levels defined by the customer."
                    Case 26 : i = "Process capability studies (Cpk/Ppk) are only valid when performed on a process that has first been proven to be statistically stable and in control."
                    Case 27 : i = "Emergency preparedness plans must be periodically tested and reviewed to ensure they effectively address external risks like cyber-attacks or supply chain disruptions."
                    Case 28 : i = "Corrective actions must effectively address the true root cause of a problem; superficial fixes that do not prevent recurrence are considered non-compliant."
                    Case 29 : i = "Continual improvement is a core expectation, requiring organizations to constantly seek ways to improve efficiency and reduce variation, even when processes are stable."
                    Case 30 : i = "Internal and external audit findings must be closed out in a timely manner with verified evidence that the corrective action was effective."
                    Case 31 : i = "Effective implementation of IATF 16949 leads to reduced variation, higher efficiency, and significantly fewer customer complaints and warranty returns."
                End Select
            Case 2
                Select Case day
                    'SPC Knowledge
                    Case 1 : i = "SPC is designed to distinguish between Common Cause variation (inherent to the process) and Special Cause variation (assignable events that must be fixed)."
                    Case 2 : i = "Control Limits are calculated strictly from actual process performance data, whereas Specification Limits are determined by customer requirements."
                    Case 3 : i = "You cannot perform a valid Capability Analysis (Cpk) until the process is proven to be statistically stable using a control chart."
                    Case 4 : i = "The primary goal of SPC is to detect process shifts or trends early, allowing for correction before non-conforming parts are actually produced."
                    Case 5 : i = "Operators must be empowered and trained to stop the process or adjust parameters immediately when an out-of-control signal is detected."
                    Case 6 : i = "Trends on a control chart, such as 6 points rising or falling, indicate that the process is changing and may soon become unstable."
                    Case 7 : i = "SPC is most effective when applied at the point of manufacture in real-time, rather than analyzing data days later in a quality lab."
                    Case 8 : i = "Tampering, or over-adjusting a process in response to common cause variation, actually increases total variation and degrades quality."
                    Case 9 : i = "SPC is a tool for defect prevention; using it merely to log data without taking action defeats its purpose as a process control mechanism."
                    Case 10 : i = "Data integrity is critical; if measurement systems are flawed or data is recorded incorrectly, the control chart will lead to false decisions."
                    Case 11 : i = "Rational subgrouping is the strategy of collecting samples so that variation within a group is minimized, while variation between groups is maximized."
                    Case 12 : i = "Control charts are 'living' records of the process personality; they should contain notes on tool changes, material batches, and adjustments."
                    Case 13 : i = "Process Capability indices (Cp/Cpk) tell you if a process is capable of meeting specs, but only if the process is currently stable."
                    Case 14 : i = "SPC charts should be reviewed by engineers and management at defined intervals to verify that the control limits are still appropriate."
                    Case 15 : i = "SPC facilitates fact-based decision making, removing emotion and guesswork from process adjustments and machine setting changes."
                    Case 16 : i = "Sampling frequencies and sizes must be determined based on process stability and risk, ensuring enough data is captured to detect shifts."
                    Case 17 : i = "Control chart rules (like the Nelson Rules or Western Electric Rules) must be clearly defined so operators know exactly when to react."
                    Case 18 : i = "By identifying and eliminating special causes of variation, SPC helps reduce scrap, rework, and overall manufacturing waste."
                    Case 19 : i = "SPC characteristics must be identified in the Control Plan, explicitly defining the sample size, frequency, and reaction plan."
                    Case 20 : i = "Consistently poor SPC data can highlight specific needs for operator training, machine maintenance, or raw material improvements."
                    Case 21 : i = "Capability indices assume a normal distribution; non-normal data requires transformation or different statistical handling to be accurate."
                    Case 22 : i = "The effectiveness of SPC relies heavily on the operator's understanding of why they are plotting points and what the data means."
                    Case 23 : i = "SPC detects instability, but it does not solve the problem; it is a signal for engineers to investigate and implement process improvements."
                    Case 24 : i = "False alarms (Type I errors) can occur if control limits are too tight, causing operators to adjust a process that is actually behaving normally."
                    Case 25 : i = "SPC supports continual improvement by visualizing the reduction in variation over time as process upgrades are implemented."
                    Case 26 : i = "Control limits must be recalculated after any significant process change, such as a machine overhaul or a new raw material supplier."
                    Case 27 : i = "SPC is most effective when used consistently; sporadic use allows special causes to go undetected, leading to potential defects."
                    Case 28 : i = "Every out-of-control point on a chart requires a documented reaction, explaining what was found and what was done to fix it."
                    Case 29 : i = "Implementing SPC satisfies the IATF 16949 requirement for using statistical tools to manage and verify process capability."
                    Case 30 : i = "SPC data should be protected from manipulation; smoothing data to 'look good' hides risks and endangers the customer."
                    Case 31 : i = "Ultimately, effective SPC leads to a predictable process, reduced variation, and the elimination of defects at the source."
                End Select
            Case 3
                Select Case day
                    'MSA knowledge
                    Case 1 : i = "MSA is a scientific method to evaluate the quality of the data being collected, ensuring the measurement system is suitable for the task."
                    Case 2 : i = "Calibration only checks accuracy against a standard; it does not account for the variation introduced by operators or the environment during use."
                    Case 3 : i = "Gauge R&R (GR&R) specifically measures Repeatability (equipment variation) and Reproducibility (operator variation) to validate the system."
                    Case 4 : i = "To be valid, MSA studies must be conducted using the actual parts, operators, and environment found in the daily production process."
                    Case 5 : i = "Operator influence is a major factor in MSA; different techniques or handling methods can cause significant variation in measurement results."
                    Case 6 : i = "Bias refers to the difference between the observed average of measurements and the reference value (true value) of the master part."
                    Case 7 : i = "Linearity determines if the gauge remains accurate across its entire expected operating range, not just at a single calibration point."
                    Case 8 : i = "Stability analysis ensures that the measurement system remains consistent and accurate over an extended period of time."
                    Case 9 : i = "Acceptance criteria (e.g., GR&R < 10%) must be predefined; systems between 10-30% may be conditionally acceptable depending on risk."
                    Case 10 : i = "A poor measurement system (high variation) acts like a fog, obscuring the true process variation and making process improvement impossible."
                    Case 11 : i = "The 'Rule of Ten' states that measurement resolution/discrimination should be at least one-tenth of the process tolerance."
                    Case 12 : i = "Environmental factors like temperature, vibration, and lighting can severely impact measurement results and must be controlled during studies."
                    Case 13 : i = "MSA studies should include all operators who normally use the gauge to capture the true variation seen during actual production shifts."
                    Case 14 : i = "Data integrity is critical; fudging MSA numbers to 'pass' a gauge allows bad parts to reach the customer and good parts to be scrapped."
                    Case 15 : i = "MSA results must be documented and retained as evidence of capability, particularly for PPAP submissions and audit compliance."
                    Case 16 : i = "Physical wear on gauge contacts or fixture points can degrade accuracy over time, necessitating regular stability checks."
                    Case 17 : i = "MSA studies must be repeated whenever there is a change in the gauge design, a repair, or a significant change in the process."
                    Case 18 : i = "Attribute Agreement Analysis (Kappa studies) is required to validate visual inspections or Go/No-Go gauges where no variable data exists."
                    Case 19 : i = "Reliable SPC requires reliable data; if the MSA is poor, the control chart will reflect measurement error rather than process behavior."
                    Case 20 : i = "High measurement error increases the risk of 'False Acceptance' (shipping bad parts) and 'False Rejection' (scrapping good parts)."
                    Case 21 : i = "MSA applies to all measurement systems referenced in the Control Plan, covering both product characteristics and process parameters."
                    Case 22 : i = "Standardized training for inspectors is the most effective way to improve Reproducibility and reduce operator-to-operator variation."
                    Case 23 : i = "MSA studies must use parts that span the full range of process variation to accurately test the gauge's ability to distinguish parts."
                    Case 24 : i = "Poor part fixturing or clamping during measurement is a common cause of high repeatability error and must be addressed in the design."
                    Case 25 : i = "MSA is strictly mandatory for all Special Characteristics to ensure that critical safety and fit/function features are measured correctly."
                    Case 26 : i = "Product acceptance decisions are only as good as the measurement system; a bad gauge renders inspection useless."
                    Case 27 : i = "Failed MSA studies should trigger immediate root cause analysis—fix the gauge, fixture, or training before measuring product."
                    Case 28 : i = "Measurement systems should be entered into a periodic recall system to ensure studies are updated regularly, not just at PPAP."
                    Case 29 : i = "A passing MSA study gives the customer confidence that the data provided in inspection reports is accurate and trustworthy."
                    Case 30 : i = "MSA studies must follow defined methodologies (like the AIAG MSA Manual) to be accepted by automotive customers."
                    Case 31 : i = "Effective MSA reduces manufacturing costs by minimizing the scrap and rework caused by incorrect measurement decisions."
                End Select
            Case 4
                Select Case day
                    'FMEA knowledge
                    Case 1 : i = "FMEA is a proactive, preventive tool used to identify potential risks and weaknesses in a design or process before they happen."
                    Case 2 : i = "Severity rankings assess the potential impact of a failure on the end user, the vehicle assembly plant, or safety regulations."
                    Case 3 : i = "Occurrence rankings estimate how frequently a specific failure cause is likely to happen based on prevention controls and history."
                    Case 4 : i = "Detection rankings evaluate the ability of current controls to find the failure or cause before the product leaves the station or plant."
                    Case 5 : i = "Failure modes with high Severity rankings (9 or 10) related to safety must always have specific actions or controls to mitigate risk."
                    Case 6 : i = "FMEA is not a solo activity; it must be developed by a cross-functional team including Engineering, Quality, Production, and Maintenance."
                    Case 7 : i = "The PFMEA must correspond exactly to the Process Flow Diagram, ensuring every step from receiving to shipping is analyzed for risk."
                    Case 8 : i = "DFMEA (Design FMEA) focuses on risks associated with the product design itself, while PFMEA focuses on how the product is built."
                    Case 9 : i = "FMEAs are living documents; they must be updated immediately whenever a process change occurs or a customer complaint is received."
                    Case 10 : i = "Integrating 'Lessons Learned' from previous programs into new FMEAs is the most effective way to prevent recurring quality issues."
                    Case 11 : i = "Action Priorities (AP) or RPNs allow the team to focus limited resources on the highest risks that require immediate mitigation."
                    Case 12 : i = "FMEA is not a 'check-the-box' one-time event; it must remain active throughout the entire lifecycle of the product."
                    Case 13 : i = "Effective controls should address the root cause of the failure (Prevention), rather than just trying to catch the bad part (Detection)."
                    Case 14 : i = "Prevention controls, such as error-proofing (Poka-Yoke), are superior because they lower the Occurrence rating by stopping the error."
                    Case 15 : i = "Detection controls are necessary but reactive; they identify that a failure has already occurred and prevent it from escaping."
                    Case 16 : i = "The FMEA links directly to the Control Plan; every high-risk failure mode identified should have a corresponding check in the Control Plan."
                    Case 17 : i = "Risk evaluation criteria must be applied consistently across the organization so that high risks are comparable between different lines."
                    Case 18 : i = "FMEA supports product safety and compliance by specifically highlighting regulatory risks and ensuring they are controlled."
                    Case 19 : i = "Diverse team input improves FMEA quality by bringing different perspectives (e.g., operators know distinct risks engineers might miss)."
                    Case 20 : i = "FMEA should consider the entire lifecycle, including how the customer uses the product and potential misuse scenarios."
                    Case 21 : i = "The documentation in the FMEA must reflect the actual controls on the shop floor; theoretical controls that don't exist are invalid."
                    Case 22 : i = "Recommended Actions in the FMEA must be assigned to an owner with a due date and tracked until they are fully implemented."
                    Case 23 : i = "Updating the FMEA based on internal rejection data helps align the risk assessment with the reality of the manufacturing floor."
                    Case 24 : i = "After implementing a risk reduction action, the team must re-evaluate the Severity, Occurrence, and Detection to verify improvement."
                    Case 25 : i = "FMEA is a primary driver of Continual Improvement, forcing the team to constantly look for ways to reduce the highest residual risks."
                    Case 26 : i = "Using historical data from similar products provides a solid baseline for estimating Occurrence ratings in a new FMEA."
                    Case 27 : i = "FMEAs must be reviewed periodically (e.g., annually) even if no changes occur, to ensure the risk profile remains acceptable."
                    Case 28 : i = "The effectiveness of an FMEA depends entirely on the competency and honesty of the cross-functional team performing it."
                    Case 29 : i = "FMEA supports proactive decision-making, allowing management to allocate budget to high-risk areas before tooling is cut."
                    Case 30 : i = "An incomplete or superficial FMEA increases business risk, leaving the company vulnerable to recalls and warranty claims."
                    Case 31 : i = "Ultimately, an effective FMEA protects the brand by preventing defects and ensuring customer satisfaction through robust planning."
                End Select
            Case 5
                Select Case day
                    'QC7T knowledge
                    Case 1 : i = "The 7 QC Tools are a set of fundamental techniques used to organize data and solve 95% of quality-related problems effectively."
                    Case 2 : i = "Check Sheets are structured forms designed to make data collection easy and consistent, ensuring patterns can be seen immediately."
                    Case 3 : i = "Histograms visualize the frequency distribution of data, revealing the centering, spread, and shape (normality) of process variation."
                    Case 4 : i = "Pareto Charts use the 80/20 rule to separate the 'Vital Few' problems from the 'Trivial Many,' helping teams prioritize their focus."
                    Case 5 : i = "Cause-and-Effect (Fishbone) diagrams allow teams to brainstorm and categorize potential root causes across Man, Machine, Material, Method, and Environment."
                    Case 6 : i = "Control Charts monitor process behavior over time to distinguish between stable common cause variation and unstable special cause events."
                    Case 7 : i = "Scatter Diagrams plot two variables against each other to visually verify if there is a correlation or relationship between them."
                    Case 8 : i = "Flowcharts provide a visual map of the process steps, making it easier to identify bottlenecks, redundant steps, and potential points of failure."
                    Case 9 : i = "The 7 QC Tools replace opinion and guesswork with fact-based analysis, which is essential for sustainable problem solving."
                    Case 10 : i = "Pareto Analysis is iterative; after fixing the top bar, you must re-plot the chart to see what the new biggest problem is."
                    Case 11 : i = "Histograms require a sufficient sample size (usually 50+ data points) to accurately depict the shape of the process distribution."
                    Case 12 : i = "Cause-and-Effect diagrams are most effective when done by a team, as diverse knowledge prevents tunnel vision on a single cause."
                    Case 13 : i = "Control Charts are the only tool among the 7 that analyzes variation over time, making them critical for maintaining stability."
                    Case 14 : i = "In Scatter Plots, correlation does not imply causation; just because two variables move together doesn't mean one causes the other."
                    Case 15 : i = "Flowcharts are excellent for identifying 'Hidden Factories'—rework loops and unofficial steps that add cost but no value."
                    Case 16 : i = "These tools are most effective when used consistently at the shop floor level, not just by engineers in a conference room."
                    Case 17 : i = "Garbage In, Garbage Out: The output of any QC tool is only as good as the accuracy of the data collected in the Check Sheet."
                    Case 18 : i = "QC Tools support the 'Plan-Do-Check-Act' (PDCA) cycle by providing the data needed to Plan and the evidence to Check results."
                    Case 19 : i = "Pareto charts should be stratified (broken down) by shift, machine, or operator to drill down to the specific source of the problem."
                    Case 20 : i = "Bimodal (two-humped) Histograms often indicate that data from two different streams (e.g., two spindles) has been mixed together."
                    Case 21 : i = "Fishbone diagrams should be treated as living documents, updated as new potential causes are discovered during investigation."
                    Case 22 : i = "Using the wrong Control Chart (e.g., using an X-bar chart for attribute data) will lead to incorrect conclusions about stability."
                    Case 23 : i = "Scatter diagrams help confirm a hypothesis, such as 'Does increasing temperature really increase hardness?' before making changes."
                    Case 24 : i = "Flowcharts support standardization by documenting the 'One Best Way' to perform a task, serving as a basis for training."
                    Case 25 : i = "QC tools complement advanced techniques; you often need a simple Histogram to understand the data before running complex statistics."
                    Case 26 : i = "Team-based problem solving using these tools builds consensus and buy-in, as everyone can see the logic behind the solution."
                    Case 27 : i = "Do not underestimate simple tools; a well-constructed Check Sheet can often reveal the root cause without any complex math."
                    Case 28 : i = "Systematic use of QC tools reduces variation and waste by attacking root causes rather than just treating symptoms."
                    Case 29 : i = "Using data to solve problems directly supports customer satisfaction by permanently eliminating the defects that annoy them."
                    Case 30 : i = "Training employees on the 7 QC Tools empowers them to solve their own local problems, creating a culture of quality."
                    Case 31 : i = "Effective use of QC tools shifts the culture from 'Who caused the problem?' to 'What in the process allowed the problem to happen?'"
                End Select
        End Select


        ' The heading is set on every call, replacing whatever lblTitle held before.
        lblTitle.Text = "Did you know?"
        lblInfo.Text = i

    End Sub

End Class
