Public Class frmMain
    Public mPartIDToTransfer As String = ""
    Public IfTransfer As Boolean = False
    ''' <summary>
    ''' Index of the tip topic read by ShowDidYouKnow: 1 IATF 16949, 2 SPC, 3 MSA, 4 FMEA, 5 QC
    ''' tools. It starts at 1 to match rbIATF16949, which SetFormLayout checks on load. A value
    ''' outside 1 to 5 matches no Case, so the tip text would stay empty.
    ''' </summary>
    Private SelectedTopic As Byte = 1
    ' --- Date Variables ---
    ' These are defined as fields to be accessible by any function in the form.
    Private dayString As String = DateTime.Now.ToString("dd")
    ''' <summary>
    ''' These four strings are evaluated once, when the form object is constructed, before Load
    ''' runs. SetFormLayout joins them into the date and weekday labels, so those labels keep the
    ''' construction day for as long as the window stays open. The "MMMM" and "dddd" patterns use
    ''' the current culture, so month and weekday names come out in the user's language.
    ''' </summary>
    Private fullMonthName As String = DateTime.Now.ToString("MMMM")
    Private fullYear As String = DateTime.Now.ToString("yyyy")
    Private dayName As String = DateTime.Now.ToString("dddd")
    ''' <summary>
    ''' Runs once when the window first loads, and the order of the calls matters. SetFormLayout
    ''' stacks the labels and checks the first topic button, which fills the tip. SetGlobal sets
    ''' DateForm before CheckLicense, because UpdateLStatus formats the trial dates with it.
    ''' CheckLicense runs after the labels are in place, because it may hide them again when it
    ''' opens the welcome window. Any exception from these steps ends the sequence early and is
    ''' shown in a single message box, so later steps such as the counter reset are skipped.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' 1. Set up initial form properties
            Me.WindowState = FormWindowState.Maximized
            ' The designer already sets this to True. It matters because the MdiClient control
            ' that bgColor recolours, and that hosts every child form opened by OpenChildForm,
            ' exists only while the form is an MDI container.
            Me.IsMdiContainer = True
            Me.Text = FormText ' FormText is defined in Module1

            ' 2. Execute setup procedures
            SetFormLayout()
            ' SetGlobal has to come before the licence check, because UpdateLStatus builds its
            ' trial text with DateForm. If DateForm were still unset, the trial dates would be
            ' formatted with an empty pattern.
            SetGlobal()
            ' bgColor only finds the MdiClient because IsMdiContainer was set above. With no
            ' MdiClient, the loop in bgColor simply changes nothing.
            bgColor()
            ' This runs after SetFormLayout and overrides the designer colours. It sets every
            ' top-level label to white with no border, then gives lbldate its own black and white
            ' scheme.
            SetLabelBackgroundColors()
            ' GetValues catches its own errors and shows them in a message box. A database failure
            ' therefore does not stop the licence check that follows.
            GetValues()

            ' 3. Reset form count
            NoOfFormOpen = 0

            ' 4. Check licensing status (a welcome window it opens counts as the open child)
            CheckLicense()

        Catch ex As Exception
            ' Error Handling
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub ExplanationDeleteReords()

    End Sub
    ''' <summary>
    ''' Lays out the start screen as a single column. Each element's Top is derived from the element
    ''' above it plus a fixed gap, so the statements must stay in this order. Moving one element
    ''' down pushes everything beneath it down as well. The method also sets the heading texts, the
    ''' date labels and the first topic selection.
    ''' </summary>
    Sub SetFormLayout()
        ' --- Set Top and Left Positions for Labels ---
        Me.lblMain01.Top = 50
        ' Every label below copies this Left value through the chain, so changing it here shifts
        ' the whole column.
        Me.lblMain01.Left = 50

        ' With lblMain01 at Top 50 and its designer height of 25, lblMain02 lands at 50 + 25 + 5 =
        ' 80. Because the labels AutoSize, a different font or text would change the heights and
        ' every Top derived from them.
        Me.lblMain02.Top = Me.lblMain01.Top + Me.lblMain01.Height + 5
        Me.lblMain02.Left = Me.lblMain01.Left

        ' The text is set after the positions are computed. Each AutoSize label keeps its designer
        ' height in the Top calculations above unless the new text changes its height.
        Me.lblMain01.Text = "SolnoRio Software"
        Me.lblMain02.Text = "PFD | Control Plan | Process FMEA | Process FMEA VDA"

        ' The gaps between elements (10, 2, 2, 20, 2, 10, 1 pixels) are fixed offsets. lblUser
        ' gets the widest gap, 20, to separate the tip block from the licence block.
        Me.lblTitle.Top = Me.lblMain02.Top + Me.lblMain02.Height + 10
        Me.lblTitle.Left = Me.lblMain02.Left

        ' Panel1 holds the five topic radio buttons. Its children move with it, so only the panel
        ' itself needs positioning.
        Me.Panel1.Top = Me.lblTitle.Top + Me.lblTitle.Height + 2
        Me.Panel1.Left = Me.lblTitle.Left

        ' lblInfo has a fixed size of 385 by 118 and no AutoSize. A long tip wraps inside this
        ' box, and lblUser below it is placed from that fixed height, not from the length of the
        ' text.
        Me.lblInfo.Top = Me.Panel1.Top + Me.Panel1.Height + 2
        Me.lblInfo.Left = Me.Panel1.Left

        ' lblUser shows only its designer text; nothing in this class fills in a user name.
        Me.lblUser.Top = Me.lblInfo.Top + Me.lblInfo.Height + 20
        Me.lblUser.Left = Me.lblInfo.Left

        ' lblLicense also has a fixed size (385 by 106), so the two-line status texts from
        ' UpdateLStatus fit without moving lbldate below it.
        Me.lblLicense.Top = Me.lblUser.Top + Me.lblUser.Height + 2
        Me.lblLicense.Left = Me.lblUser.Left

        ' The date pair goes below the licence box, and lblWeekday is stacked directly under
        ' lbldate with a 1-pixel gap.
        Me.lbldate.Top = Me.lblLicense.Top + Me.lblLicense.Height + 10
        Me.lbldate.Left = Me.lblLicense.Left

        Me.lblWeekday.Top = Me.lbldate.Top + Me.lbldate.Height + 1
        Me.lblWeekday.Left = Me.lbldate.Left

        ' --- Set Initial Values ---
        Me.rbIATF16949.Checked = True
        ' Produces the day number, the full month name and the four-digit year joined by slashes.
        ' This is independent of the DateForm setting, which only the licence text uses.
        Me.lbldate.Text = dayString.ToString + "/" + fullMonthName + "/" + fullYear
        Me.lblWeekday.Text = dayName

        ' Position the daily tip label at the top-right of the panel
        Me.Label1.Top = Me.lblTitle.Top
        ' Right-aligns the small "[It changes daily]" note with the panel's right edge. With the
        ' panel at Left 50 and width 391 and the note 75 wide, the note's Left becomes 50 + 391 −
        ' 75 = 366. Its Top equals lblTitle's, so it sits on the title row.
        Me.Label1.Left = Me.Panel1.Left + Me.Panel1.Width - Me.Label1.Width
    End Sub


    ''' <summary>
    ''' Hides the start-screen content while a child window is open, so the child is not drawn over
    ''' the labels. Only direct children of the form are tested. The radio buttons disappear because
    ''' their container, Panel1, is a Panel. The menu strip and the MdiClient are neither Label,
    ''' RichTextBox nor Panel, so they stay visible. ShowLabels reverses this.
    ''' </summary>
    Private Sub HideLabels()
        Try
            ' Suspending layout stops the form from recalculating its layout once for every
            ' control that is hidden in the loop.
            Me.SuspendLayout() ' Suspend layout to optimize performance

            ' Loop through all controls in the main form
            For Each ctrl As Control In Me.Controls
                ' Check if the control is a Label, a RichTextBox or a Panel
                If TypeOf ctrl Is Label OrElse TypeOf ctrl Is RichTextBox OrElse TypeOf ctrl Is Panel Then
                    ' Visible is toggled rather than the controls being removed. ShowLabels can
                    ' then restore the same controls with their positions and texts unchanged.
                    ctrl.Visible = False
                End If
            Next

            ' Passing False resumes layout without forcing an immediate layout pass, and Update
            ' then repaints the regions that were invalidated at once.
            Me.ResumeLayout(False) ' Resume layout
            Me.Update() ' Refresh the display

        Catch ex As Exception
            ' Error handling
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Closing the MDI parent also closes its children, and FormClosing then runs
    ''' CloseAllConnections.
    ''' </summary>
    Friend Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the main form will automatically close all MDI child forms.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Single entry point for opening a menu-chosen window inside the main frame. The shared
    ''' counter NoOfFormOpen allows only one child at a time. A second request while one is open
    ''' only shows a message, and the new form object passed in is not shown. On success the counter
    ''' goes up by one, and the FormClosed handler attached here brings it back down and restores
    ''' the start screen when the child closes.
    ''' </summary>
    Sub OpenChildForm(ByVal childForm As Form)
        Try
            ' Check if an MDI child form is already open
            If NoOfFormOpen > 0 Then
                ' Every menu handler builds the form with New before calling this method. When
                ' this branch is taken, that form object is created but never shown.
                MsgBox("Close the present window to open a new form")
                Exit Sub
            Else
                ' Increment the counter for open child forms
                NoOfFormOpen = NoOfFormOpen + 1

                ' Set the parent MDI form
                childForm.MdiParent = Me

                ' Handle the child form's closure event to restore UI elements
                AddHandler childForm.FormClosed, AddressOf ChildForm_FormClosed

                ' Set the starting position of the child form
                childForm.StartPosition = FormStartPosition.CenterParent

                ' Hide main form labels before any operations
                HideLabels()
                ' Lets the window process pending paint messages, so the hidden labels vanish from
                ' the screen before the child form appears on top.
                System.Windows.Forms.Application.DoEvents()

                ' Show the child form
                childForm.Show()
            End If

        Catch ex As Exception
            ' Error handling
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same counter decrement and label restore as ChildForm_FormClosed, but without
    ''' the licence refresh. Calling it on top of that handler for the same child would decrease the
    ''' counter twice.
    ''' </summary>
    Sub UpdateNoOfFormOpenAndShowLabels()
        ' Decrement the counter for open MDI child forms
        NoOfFormOpen = NoOfFormOpen - 1

        ' Show main form labels again after any operations
        ShowLabels()
    End Sub

    ''' <summary>
    ''' Each menu handler below creates a fresh form instance and passes it to OpenChildForm. The
    ''' single-window rule and the label hiding therefore apply to every menu entry in the same way.
    ''' </summary>
    Private Sub PartBasicsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartBasicsToolStripMenuItem.Click
        OpenChildForm(New frmPartBasics)
    End Sub

    Private Sub PFDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PFDToolStripMenuItem.Click
        OpenChildForm(New frmPFD)
    End Sub

    Private Sub CPlanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CPlanToolStripMenuItem.Click
        OpenChildForm(New frmCP)
    End Sub

    Private Sub FMEAVDAToolStripMenuItem_Click(sender As Object, e As EventArgs)
        OpenChildForm(New frmFMEA5)
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        OpenChildForm(New frmSettings())
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click
        ' This is the only child that receives the main form in its constructor; what frmRegister
        ' does with it is not visible in this class.
        OpenChildForm(New frmRegister(Me))
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        OpenChildForm(New frmAbout())
    End Sub
    ''' <summary>
    ''' Reads the organisation name and two address lines from the first row of the "org" table into
    ''' the shared OrgName, OrgAdd1 and OrgAdd2 values. A field that still holds its template
    ''' placeholder sentence becomes an empty string, so other code sees either real details or
    ''' nothing. The connection is opened only for this read and then closed again.
    ''' </summary>
    Sub GetValues()
        Try
            'Getvalues for Organisation
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
            ' CN1 is closed first when it is already open, so ConnectCN1 always starts from a
            ' closed connection. ADO raises an error when Open is called on a connection that is
            ' already open.
            ConnectCN1()
            ' The table name is passed as the Source with a keyset cursor and optimistic locking.
            ' Only the first record is read here, and nothing is written.
            rsOrg.Open("org", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' Only the first row is used, whatever the number of rows. An empty table makes
            ' MoveFirst raise an error, and the Catch below turns it into a message box.
            rsOrg.MoveFirst()
            ' Trim removes surrounding spaces before the comparison, so a placeholder with stray
            ' spaces still counts as unset. The stored value itself is assigned untrimmed.
            If Trim(rsOrg.Fields("orgname").Value) <> "Replace this text with Your Company Name" Then
                OrgName = rsOrg.Fields("orgname").Value
            Else
                OrgName = ""
            End If
            If Trim(rsOrg.Fields("add1").Value) <> "Replace this text with Your Address (Line1)" Then
                OrgAdd1 = rsOrg.Fields("add1").Value
            Else
                OrgAdd1 = ""
            End If
            If Trim(rsOrg.Fields("add2").Value) <> "Replace this text with Your Address (Line2)" Then
                OrgAdd2 = rsOrg.Fields("add2").Value
            Else
                OrgAdd2 = ""
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        Finally
            'Close the CN1 connection at the end of this sub, also after an error
            If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then rsOrg.Close()
            ' Both objects are closed only if they are open, so running GetValues again finds them
            ' in a state it can reopen.
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the shared DateForm and SecondLanguageOption values from user settings and measures
    ''' the screen. It falls back to "dd/MM/yyyy" and to option 0 when the settings are empty or
    ''' negative. UpdateLStatus formats with DateForm, so this must run before the licence check.
    ''' </summary>
    Sub SetGlobal()
        'Set Global Values
        If My.Settings.DateFormat1 <> "" Then
            ' Any non-empty saved pattern is used as it is. ShowWelcomePage saves "dd/MM/yyyy" on
            ' first use, so a new installation gets the same pattern as this fallback.
            DateForm = My.Settings.DateFormat1
        Else : DateForm = "dd/MM/yyyy"
        End If

        'Deteremine Screen resolution
        GetMyScreenSize()

        If My.Settings.Language2 >= 0 Then
            ' Val converts the setting to a number. A saved value of 0 or more is taken as it is,
            ' and anything negative is replaced by 0.
            SecondLanguageOption = Val(My.Settings.Language2)
        Else
            SecondLanguageOption = 0
        End If
    End Sub
    ''' <summary>
    ''' Colours the MDI workspace, the MdiClient area in which child forms appear. Exit For stops at
    ''' the first match, because an MDI container has one MdiClient. Nothing changes when none is
    ''' found.
    ''' </summary>
    Private Sub bgColor()
        'Set background color
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is MdiClient Then
                ctrl.BackColor = Color.LightCyan
                Exit For
            End If
        Next
        ' Clears the loop variable after the loop; no control is affected.
        ctrl = Nothing
    End Sub
    ''' <summary>
    ''' Makes every top-level label white and borderless, which overrides the white background and
    ''' FixedSingle border the designer gave lbldate and lblWeekday. Labels inside Panel1 are not
    ''' reached by this loop. The lbldate colours are set after the loop on purpose; set before it,
    ''' the loop would reset them to white.
    ''' </summary>
    Private Sub SetLabelBackgroundColors()
        ' Iterate through all controls to find Labels and set their background color
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then
                Dim lbl As Label = CType(ctrl, Label)
                lbl.BackColor = Color.White
                lbl.BorderStyle = BorderStyle.None
            End If
        Next

        'lbldate label background color and forecolor
        lbldate.BackColor = Color.Black
        ' lbldate is black with white text, while lblWeekday keeps the white set by the loop, so
        ' the two stacked date labels differ in colour.
        lbldate.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Attached to every child opened through OpenChildForm and to the welcome form. Closing one of
    ''' them decreases the shared counter so the next menu choice is allowed, shows the start-screen
    ''' labels again and rewrites the licence line from the current flag values. That last step
    ''' replaces the "First Use" text once the welcome form closes.
    ''' </summary>
    Private Sub ChildForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        'When hte Child form is closed and MDI form is visible again.the labels are not shown
        'Hence code is included to handle this problem
        ' Decrement the count of open MDI child forms
        NoOfFormOpen = NoOfFormOpen - 1

        'Show the Labels again as no form is open
        ShowLabels()
        'Update status for Trial, Full version, student version or biginning of Expiry
        UpdateLStatus()
    End Sub
    ''' <summary>
    ''' Reverses HideLabels using the same type test, so every control that HideLabels hid becomes
    ''' visible again. A control of these types that the designer had made invisible would also
    ''' become visible.
    ''' </summary>
    Private Sub ShowLabels()
        'Show all lable and RchTextBox
        Try
            For Each ctrl As Control In Me.Controls
                'find controls which are labels, rchTextBox or panels.
                If TypeOf ctrl Is Label OrElse TypeOf ctrl Is RichTextBox OrElse TypeOf ctrl Is Panel Then
                    ctrl.Visible = True 'Show label
                End If
            Next
        Catch ex As Exception
            ' Error handling
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Works out the licence state at start-up and shows it. All four flags are cleared first, so
    ''' CheckStatus starts from a known state in which none is set. An empty stored HKey means the
    ''' program has never run on this machine; the welcome path then records a trial. Otherwise
    ''' CheckStatus compares the stored keys with the generated ones.
    ''' </summary>
    Sub CheckLicense()
        Try
            'Begin
            'initialisation
            isTrial = False
            ' The flags are shared values that UpdateLStatus reads in a fixed priority order: full
            ' version, then student, then trial, then expired.
            IsStudent = False
            IsExpired = False
            IsFullVersion = False
            ' Get HKey based on System Properties. These are unique to the specific computer.
            GenerateKeys()

            'Check if any Key (Lkey for full version, Studentkey for student version or HKey for trial period) stored in users computer
            If My.Settings.HKeyStored = "" Then
                'First Time (no HKey)
                ShowWelcomePage()
                ' At this point ShowWelcomePage has already set the trial flags and opened the
                ' welcome form. This text stays until that form closes and ChildForm_FormClosed
                ' calls UpdateLStatus.
                lblLicense.Text = "First Use" 'Update license status in main screen
            ElseIf My.Settings.HKeyStored <> "" Then
                'Check license status
                'If HKey stored then check status for Trial Version,expiry Version, Full version or student version
                CheckStatus()
            End If
        Catch ex As Exception
            ' Error handling
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Decides between full, student, trial and expired. First it compares the stored HKey with the
    ''' one GenerateKeys produced for this machine. On a mismatch it re-runs the first-use setup. On
    ''' a match it records the dates and tests the full licence key, then the student key, and only
    ''' if neither matches does it apply the 15-day trial. An expired trial also disables the
    ''' working menus. Every branch ends by calling UpdateLStatus, so the licence label always
    ''' matches the flags chosen here.
    ''' </summary>
    Sub CheckStatus()
        Try
            'Check whether Stored Hkey (in Computer) matches the Computer's Hkey (From system DOMAIN/MACHINE name)
            If My.Settings.HKeyStored <> HKey Then
                'Stored Hkey differs. Course of action: Update new HKey in Computer
                MsgBox("Unique HKey stored in your computer does not match with your computer's HKey. New Hkey stored.")

                ' Course of action: Restart (as fresh or first time user)
                ShowWelcomePage() 'This will re enter Computer's HKey in Computer

                'Update status for Trial, Full version, student version or biginning of Expiry
                IsExpired = False
                ' ShowWelcomePage has just overwritten the stored HKey and the installation and
                ' last-run dates with today's values. The flags are therefore set to trial here as
                ' well.
                isTrial = True
                IsFullVersion = False
                IsStudent = False
                UpdateLStatus()

            ElseIf My.Settings.HKeyStored = HKey Then
                'Record the installation date if it is not set
                If CDate(My.Settings.InstallationDate) = Date.MinValue Then My.Settings.InstallationDate = Date.Today

                'Update LastRundate (kept when the clock is behind it, so the trial check below sees it)
                If Date.Today >= CDate(My.Settings.LastRunDate) Then My.Settings.LastRunDate = Date.Today
                ' Saves the installation date and the last-run date to disk before the key checks.
                ' The later assignments in this method only change the in-memory settings.
                My.Settings.Save()

                'Case 1: Full version key
                If My.Settings.LKeyStored = LKey Then
                    My.Settings.LastRunDate = Date.Today
                    ' The full-version check comes first. A machine that holds both a matching
                    ' full key and a matching student key is therefore treated as full, and Exit
                    ' Sub skips the trial logic.
                    IsFullVersion = True
                    IsStudent = False
                    isTrial = False
                    IsExpired = False
                    UpdateLStatus()
                    Exit Sub
                End If

                'Student version key
                If My.Settings.StudentKeyStored = StudentKey Then
                    My.Settings.LastRunDate = Date.Today
                    ' This is reached only when the full key did not match; a matching student key
                    ' also skips the trial calculation.
                    IsFullVersion = False
                    IsStudent = True
                    isTrial = False
                    IsExpired = False
                    UpdateLStatus()
                    Exit Sub
                End If

                'Case 2: Trial period
                If IsStudent = False And IsFullVersion = False Then
                    If Date.Today < CDate(My.Settings.LastRunDate) Then
                        'Course of action: show MsgBox and disable all Menu
                        MsgBox("You have changed your computer's date. The last run date was " & My.Settings.LastRunDate & ".  You will not be able to use this software before Last run date.")
                        DisableAllMenus()
                        Exit Sub
                    End If

                    ' The trial window is counted from the saved installation date. thresholdDate
                    ' is also read later by UpdateLStatus to show the end date and the days left.
                    installationDate = Convert.ToDateTime(My.Settings.InstallationDate)
                    ' For a trial installed on day D, the threshold is D + 15.
                    thresholdDate = installationDate.AddDays(15)
                    ' The comparison is strictly greater than. The program is therefore still a
                    ' trial on the threshold day itself and becomes expired on the following day.
                    If KeyGenerator.today > thresholdDate Then
                        'Course of action
                        My.Settings.LastRunDate = Date.Today
                        'Update license status in main screen
                        IsExpired = True
                        ' The expired state clears the other flags, so UpdateLStatus, which tests
                        ' them in priority order, reaches the expired text.
                        isTrial = False
                        IsFullVersion = False
                        IsStudent = False
                        UpdateLStatus()

                    Else
                        'Course of action
                        My.Settings.LastRunDate = Date.Today
                        'Update license status in main screen
                        IsExpired = False
                        ' The trial state is set when the threshold has not yet been passed.
                        isTrial = True
                        IsFullVersion = False
                        IsStudent = False
                        UpdateLStatus()

                    End If
                End If

                ' End Case 2
                If IsExpired = True Then
                    ' When the trial has expired, the main working menus (PAP, PartBasics,
                    ' Settings) are disabled. Exit and Register stay enabled, so the user can
                    ' still close the program or enter a key. The Define, Extra and About menus
                    ' are not changed here.
                    PAPToolStripMenuItem.Enabled = False
                    PartBasicsToolStripMenuItem.Enabled = False
                    SettingsToolStripMenuItem.Enabled = False
                    ExitToolStripMenuItem.Enabled = True
                    RegisterToolStripMenuItem.Enabled = True
                End If
            End If

        Catch ex As Exception
            ' Error handling
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Disables every top-level menu. A disabled top-level item cannot open its drop-down, so all
    ''' sub-items become unreachable without being changed one by one. Separators and other non-menu
    ''' items are skipped by the type test.
    ''' </summary>
    Private Sub DisableAllMenus()
        'Case 2.2 DisAble all menus
        For Each item As ToolStripItem In Me.MS1.Items
            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                ' Only the top-level items are changed. Their sub-items keep their own Enabled
                ' values.
                menuItem.Enabled = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' First-use setup. It stores the machine's HKey and today's date as both the installation date
    ''' and the last-run date, saves the default date format, marks the session as a trial and opens
    ''' the welcome form inside the frame. The settings are saved before the form is shown, so a
    ''' later start finds a stored HKey and goes through CheckStatus.
    ''' </summary>
    Sub ShowWelcomePage()
        Try
            'Save HKey (uniquely matching with machine/Domain name)
            My.Settings.HKeyStored = HKey
            'Save current date as Install date
            My.Settings.InstallationDate = Date.Today
            'Save cureent date as LAST RUN DATE
            My.Settings.LastRunDate = Date.Today
            'Save the default date format
            My.Settings.DateFormat1 = "dd/MM/yyyy"

            'Write all settings to disk
            My.Settings.Save()

            ' The trial flags are set here so that UpdateLStatus, which runs when the welcome form
            ' closes, shows the trial text.
            isTrial = True
            IsStudent = False
            IsExpired = False
            IsFullVersion = False
            thresholdDate = Date.Today.AddDays(15)

            ' Show the WELCOME message  for trial period and expiry
            ' Create a new instance of the frmWelcome form
            Dim childForm As New frmWelcome()

            ' Set the parent MDI form for the child form
            childForm.MdiParent = Me

            ' Handle the child form's closure event to restore UI elements
            AddHandler childForm.FormClosed, AddressOf ChildForm_FormClosed
            NoOfFormOpen = NoOfFormOpen + 1

            ' Set the starting position of the child form
            childForm.StartPosition = FormStartPosition.CenterParent

            ' Hide all labels
            HideLabels()

            ' Show the child form
            childForm.Show()

        Catch ex As Exception
            ' Handle any exceptions
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the licence line from the four flags, checked in the order full, student, trial,
    ''' expired. If none is set, the label keeps its previous text. Both stored dates are parsed
    ''' defensively and fall back to today when they cannot be read. The trial text uses
    ''' thresholdDate as CheckStatus last computed it and the DateForm pattern loaded by SetGlobal.
    ''' </summary>
    Sub UpdateLStatus()
        'Information
        'To Update lblLicense (information on Trial, full Version, student version or expiry notice)
        Try
            ' Define dates
            Dim tempInstallationDate As Date
            ' With the fallback, an unreadable stored date shows as today instead of throwing an
            ' error while the label is being built.
            If Not Date.TryParse(My.Settings.InstallationDate, tempInstallationDate) Then
                tempInstallationDate = Date.Today ' Default to today's date if parsing fails
            End If

            Dim tempLastRunDate As Date
            If Not Date.TryParse(My.Settings.LastRunDate, tempLastRunDate) Then
                tempLastRunDate = Date.Today ' Default to today's date if parsing fails
            End If

            ' Full and student versions have no end date, so only the last-run date is added to
            ' their text.
            If IsFullVersion = True Then 'Full Version
                lblLicense.Text = "Licesnse : Full Version (LifeTime), Last Run Date=" & My.Settings.LastRunDate
            ElseIf IsStudent = True Then
                lblLicense.Text = "Licesnse : Student Version with limited features (LifeTime). Last run date=" & My.Settings.LastRunDate & vbCrLf
                ' The second line is appended to the first, separated by the vbCrLf above, so the
                ' fixed-size lblLicense shows two lines.
                lblLicense.Text = lblLicense.Text & "Go to Master > Register from  Main Menu to register as full version"
            ElseIf isTrial = True Then
                'Share Trial Period and Last Run date with end user
                lblLicense.Text = "License: Trial (15 Days) from " & tempInstallationDate.ToString(DateForm) & "; up to " & thresholdDate.ToString(DateForm) & " (" & (thresholdDate - Date.Today).Days & " days left), Last run date= " & tempLastRunDate.ToString(DateForm) & vbCrLf
                ' Days left is the whole-day difference between thresholdDate and today. With a
                ' threshold of D + 15 and today being D + 9, the label reads 6 days left, and on
                ' the threshold day itself it reads 0.
                lblLicense.Text = lblLicense.Text & "Go to Master > Register from  Main Menu to register with license key"

            ElseIf IsExpired = True Then
                ' Here the threshold date and the last-run date are joined in their default string
                ' form, not through DateForm as in the trial text.
                lblLicense.Text = "Trial Period  Expired on " & thresholdDate & "; Last Run Date=" & My.Settings.LastRunDate & vbCrLf
                lblLicense.Text = lblLicense.Text & "Please purchase a valid license key and go to Master > Register from  Main Menu to register"
            End If
        Catch ex As Exception
            ' Handle any exceptions
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try
    End Sub
    ''' <summary>
    ''' Opens the VDA-style FMEA form from the PFMEA submenu through the single-window check.
    ''' </summary>
    Private Sub FMEAVDAToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles FMEAVDAToolStripMenuItem.Click
        OpenChildForm(New frmFMEA5)
    End Sub

    ''' <summary>
    ''' The "FMEA Ver 4.0" entry in the same submenu opens frmFMEA4.
    ''' </summary>
    Private Sub Version4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Version4ToolStripMenuItem.Click
        OpenChildForm(New frmFMEA4)
    End Sub

    ''' <summary>
    ''' Like the other menu entries, the game form goes through OpenChildForm, so it counts as the
    ''' single open child.
    ''' </summary>
    Private Sub TicTacToeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TicTacToeToolStripMenuItem.Click
        OpenChildForm(New frmTicTacToe)
    End Sub

    ''' <summary>
    ''' The Define submenu entries (Symbols, Machines, CFT, Control Methods, Customers, Evaluation
    ''' Methods) each open their own maintenance form in the same way.
    ''' </summary>
    Private Sub SymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SymbolsToolStripMenuItem.Click
        OpenChildForm(New frmSymbols)
    End Sub

    Private Sub MachinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MachinesToolStripMenuItem.Click
        OpenChildForm(New frmMachines)
    End Sub

    Private Sub CFTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CFTToolStripMenuItem.Click
        OpenChildForm(New frmCFT)
    End Sub

    Private Sub WelcomeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        OpenChildForm(New frmWelcome)
    End Sub
    Private Sub ControlMethodsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlMethodsToolStripMenuItem.Click
        OpenChildForm(New frmCMethods())
    End Sub
    Private Sub CustomersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustomersToolStripMenuItem.Click
        OpenChildForm(New frmCustomers())
    End Sub


    Private Sub EvaluationMethodsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EvaluationMethodsToolStripMenuItem1.Click
        OpenChildForm(New frmEMethods())
    End Sub

    ''' <summary>
    ''' Runs before the window closes, and its MDI children with it, so the database connections are
    ''' closed on every exit path.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Close all database connections when the form is closing
        CloseAllConnections()

    End Sub


    ''' <summary>
    ''' Subscribed to the CheckedChanged events of all five topic buttons, but it acts only while
    ''' rbIATF16949 is the checked button, whatever button raised the event. The event fires on both
    ''' checking and unchecking, so the Checked test keeps the tip from being rebuilt for the button
    ''' that has just lost its selection.
    ''' </summary>
    Private Sub rbIATF16949_CheckedChanged(sender As Object, e As EventArgs) Handles rbIATF16949.CheckedChanged, rbSPC.CheckedChanged, rbFMEA.CheckedChanged, rbMSA.CheckedChanged, rbQC7.CheckedChanged
        If Me.rbIATF16949.Checked = True Then
            SelectedTopic = 1
            ShowDidYouKnow()
        End If
    End Sub

    ''' <summary>
    ''' Each topic handler has the same form: it sets SelectedTopic to its own number and rebuilds
    ''' the tip, but only when its button is the one that became checked.
    ''' </summary>
    Private Sub rbSPC_CheckedChanged(sender As Object, e As EventArgs) Handles rbSPC.CheckedChanged
        If Me.rbSPC.Checked = True Then
            SelectedTopic = 2
            ShowDidYouKnow()
        End If
    End Sub

    ''' <summary>
    ''' Topic 3 selects the MSA tips.
    ''' </summary>
    Private Sub rbMSA_CheckedChanged(sender As Object, e As EventArgs) Handles rbMSA.CheckedChanged
        If Me.rbMSA.Checked = True Then
            SelectedTopic = 3
            ShowDidYouKnow()
        End If
    End Sub

    ''' <summary>
    ''' Topic 4 selects the FMEA tips.
    ''' </summary>
    Private Sub rbFMEA_CheckedChanged(sender As Object, e As EventArgs) Handles rbFMEA.CheckedChanged
        If Me.rbFMEA.Checked = True Then
            SelectedTopic = 4
            ShowDidYouKnow()
        End If
    End Sub

    ''' <summary>
    ''' Topic 5 selects the QC tools tips.
    ''' </summary>
    Private Sub rbQC7_CheckedChanged(sender As Object, e As EventArgs) Handles rbQC7.CheckedChanged
        If Me.rbQC7.Checked = True Then
            SelectedTopic = 5
            ShowDidYouKnow()
        End If
    End Sub
    ''' <summary>
    ''' Chooses the tip from two values: SelectedTopic picks the subject and the day of the month
    ''' picks one of 31 sentences. For example, FMEA on the 12th gives Case 4, then Case 12. The tip
    ''' changes with the calendar day, but it is rebuilt only when a topic button becomes checked,
    ''' including the initial check during load.
    ''' </summary>
    Private Sub ShowDidYouKnow()
        Dim curDateD As Integer
        Dim tipText As String = ""

        ' The day of the month always lies between 1 and 31, and every inner Select has a Case for
        ' each of those days. tipText is therefore filled whenever SelectedTopic is between 1 and
        ' 5. The tips for days 29 to 31 appear only in months that have those days.
        curDateD = Date.Today.Day
        ' The outer Select chooses the subject block, and the inner Select in each block chooses
        ' the sentence for the day.
        Select Case SelectedTopic

            ' IATF 16949 block, used when rbIATF16949 is checked, which is also the state right
            ' after load.
            Case 1 ' IATF 16949
                Select Case curDateD
                    Case 1
                        tipText = "IATF 16949 mandates that risk-based thinking must be integrated across all organizational processes to proactively identify and mitigate failures before they occur."
                    Case 2
                        tipText = "Customer-specific requirements (CSRs) are not optional; they are mandatory additions to the standard and must be fully integrated into your Quality Management System."
                    Case 3
                        tipText = "Manufacturing process audits are a specific requirement under IATF 16949 and must be conducted regularly to verify process effectiveness, distinct from general system audits."
                    Case 4
                        tipText = "The standard emphasizes defect prevention and waste reduction over simple defect detection, pushing organizations to build quality into the product rather than inspecting it in."
                    Case 5
                        tipText = "Organizations are strictly required to identify, analyze, and manage manufacturing feasibility risks before committing to production quotes or changes."
                    Case 6
                        tipText = "Robust contingency plans are mandatory to ensure supply continuity during emergencies such as utility interruptions, labor shortages, or key equipment failures."
                    Case 7
                        tipText = "Change management requires a documented process to control and verify the impact of any changes to product, process, or suppliers before implementation."
                    Case 8
                        tipText = "Top management accountability is critical; leaders must demonstrate engagement in the QMS effectiveness rather than delegating all responsibility to the Quality department."
                    Case 9
                        tipText = "Supplier Quality Management System development is a priority, requiring organizations to actively drive ISO 9001 and IATF 16949 compliance throughout their supply chain."
                    Case 10
                        tipText = "Product traceability must be robust enough to isolate non-conforming products specifically to the start and stop points of production, minimizing recall scope."
                    Case 11
                        tipText = "Control Plans must be living documents that perfectly align with the PFMEA and Process Flow Diagrams, ensuring every identified risk has a corresponding control."
                    Case 12
                        tipText = "Special Characteristics (SC) designated by the customer or the organization require specific monitoring strategies and distinct identification in all process documents."
                    Case 13
                        tipText = "Warranty management systems are required to analyze field failures and 'No Trouble Found' parts, linking field data back to internal problem-solving."
                    Case 14
                        tipText = "Product safety requirements must be formally identified and managed, often requiring a dedicated Product Safety Representative (PSCR) within the organization."
                    Case 15
                        tipText = "Second-party audits are used to monitor supplier performance, verify their QMS compliance, and assess their capability to meet specific manufacturing requirements."
                    Case 16
                        tipText = "Feasibility reviews during the contract stage must include a detailed risk analysis to ensure the organization can meet all technical and delivery requirements."
                    Case 17
                        tipText = "A comprehensive preventive maintenance system is required, which should evolve into predictive maintenance where data allows, to maximize equipment uptime."
                    Case 18
                        tipText = "Layered Process Audits (LPA) involve multiple levels of management to verify that work instructions are being followed and to sustain process discipline."
                    Case 19
                        tipText = "Lessons learned from past root cause analyses must be formally captured and applied to similar products and processes to prevent the recurrence of issues."
                    Case 20
                        tipText = "Employee competency must be verified through on-the-job assessments, ensuring that training effectiveness is measured rather than just recording attendance."
                    Case 21
                        tipText = "Decisions regarding the Quality Management System must be evidence-based, relying on accurate monitoring and measurement data rather than intuition."
                    Case 22
                        tipText = "Management Review meetings must go beyond status updates and rigorously evaluate process performance, poor quality costs, and customer satisfaction trends."
                    Case 23
                        tipText = "Documented information must be strictly controlled, ensuring that only the current, approved versions of procedures and work instructions are available at the point of use."
                    Case 24
                        tipText = "Customer complaints must be analyzed to determine systemic root causes, ensuring that corrective actions address the process failure, not just the symptom."
                    Case 25
                        tipText = "The Production Part Approval Process (PPAP) must strictly adhere to the specific submission requirements and levels defined by the customer."
                    Case 26
                        tipText = "Process capability studies (Cpk/Ppk) are only valid when performed on a process that has first been proven to be statistically stable and in control."
                    Case 27
                        tipText = "Emergency preparedness plans must be periodically tested and reviewed to ensure they effectively address external risks like cyber-attacks or supply chain disruptions."
                    Case 28
                        tipText = "Corrective actions must effectively address the true root cause of a problem; superficial fixes that do not prevent recurrence are considered non-compliant."
                    Case 29
                        tipText = "Continual improvement is a core expectation, requiring organizations to constantly seek ways to improve efficiency and reduce variation, even when processes are stable."
                    Case 30
                        tipText = "Internal and external audit findings must be closed out in a timely manner with verified evidence that the corrective action was effective."
                    Case 31
                        tipText = "Effective implementation of IATF 16949 leads to reduced variation, higher efficiency, and significantly fewer customer complaints and warranty returns."
                End Select
            ' SPC block, used while rbSPC is the checked button.
            Case 2 ' SPC
                Select Case curDateD
                    Case 1
                        tipText = "SPC is designed to distinguish between Common Cause variation (inherent to the process) and Special Cause variation (assignable events that must be fixed)."
                    Case 2
                        tipText = "Control Limits are calculated strictly from actual process performance data, whereas Specification Limits are determined by customer requirements."
                    Case 3
                        tipText = "You cannot perform a valid Capability Analysis (Cpk) until the process is proven to be statistically stable using a control chart."
                    Case 4
                        tipText = "The primary goal of SPC is to detect process shifts or trends early, allowing for correction before non-conforming parts are actually produced."
                    Case 5
                        tipText = "Operators must be empowered and trained to stop the process or adjust parameters immediately when an out-of-control signal is detected."
                    Case 6
                        tipText = "Trends on a control chart, such as 6 points rising or falling, indicate that the process is changing and may soon become unstable."
                    Case 7
                        tipText = "SPC is most effective when applied at the point of manufacture in real-time, rather than analyzing data days later in a quality lab."
                    Case 8
                        tipText = "Tampering, or over-adjusting a process in response to common cause variation, actually increases total variation and degrades quality."
                    Case 9
                        tipText = "SPC is a tool for defect prevention; using it merely to log data without taking action defeats its purpose as a process control mechanism."
                    Case 10
                        tipText = "Data integrity is critical; if measurement systems are flawed or data is recorded incorrectly, the control chart will lead to false decisions."
                    Case 11
                        tipText = "Rational subgrouping is the strategy of collecting samples so that variation within a group is minimized, while variation between groups is maximized."
                    Case 12
                        tipText = "Control charts are 'living' records of the process personality; they should contain notes on tool changes, material batches, and adjustments."
                    Case 13
                        tipText = "Process Capability indices (Cp/Cpk) tell you if a process is capable of meeting specs, but only if the process is currently stable."
                    Case 14
                        tipText = "SPC charts should be reviewed by engineers and management at defined intervals to verify that the control limits are still appropriate."
                    Case 15
                        tipText = "SPC facilitates fact-based decision making, removing emotion and guesswork from process adjustments and machine setting changes."
                    Case 16
                        tipText = "Sampling frequencies and sizes must be determined based on process stability and risk, ensuring enough data is captured to detect shifts."
                    Case 17
                        tipText = "Control chart rules (like the Nelson Rules or Western Electric Rules) must be clearly defined so operators know exactly when to react."
                    Case 18
                        tipText = "By identifying and eliminating special causes of variation, SPC helps reduce scrap, rework, and overall manufacturing waste."
                    Case 19
                        tipText = "SPC characteristics must be identified in the Control Plan, explicitly defining the sample size, frequency, and reaction plan."
                    Case 20
                        tipText = "Consistently poor SPC data can highlight specific needs for operator training, machine maintenance, or raw material improvements."
                    Case 21
                        tipText = "Capability indices assume a normal distribution; non-normal data requires transformation or different statistical handling to be accurate."
                    Case 22
                        tipText = "The effectiveness of SPC relies heavily on the operator's understanding of why they are plotting points and what the data means."
                    Case 23
                        tipText = "SPC detects instability, but it does not solve the problem; it is a signal for engineers to investigate and implement process improvements."
                    Case 24
                        tipText = "False alarms (Type I errors) can occur if control limits are too tight, causing operators to adjust a process that is actually behaving normally."
                    Case 25
                        tipText = "SPC supports continual improvement by visualizing the reduction in variation over time as process upgrades are implemented."
                    Case 26
                        tipText = "Control limits must be recalculated after any significant process change, such as a machine overhaul or a new raw material supplier."
                    Case 27
                        tipText = "SPC is most effective when used consistently; sporadic use allows special causes to go undetected, leading to potential defects."
                    Case 28
                        tipText = "Every out-of-control point on a chart requires a documented reaction, explaining what was found and what was done to fix it."
                    Case 29
                        tipText = "Implementing SPC satisfies the IATF 16949 requirement for using statistical tools to manage and verify process capability."
                    Case 30
                        tipText = "SPC data should be protected from manipulation; smoothing data to 'look good' hides risks and endangers the customer."
                    Case 31
                        tipText = "Ultimately, effective SPC leads to a predictable process, reduced variation, and the elimination of defects at the source."
                End Select
            ' MSA block, used while rbMSA is the checked button.
            Case 3 ' MSA
                Select Case curDateD
                    Case 1
                        tipText = "MSA is a scientific method to evaluate the quality of the data being collected, ensuring the measurement system is suitable for the task."
                    Case 2
                        tipText = "Calibration only checks accuracy against a standard; it does not account for the variation introduced by operators or the environment during use."
                    Case 3
                        tipText = "Gauge R&R (GR&R) specifically measures Repeatability (equipment variation) and Reproducibility (operator variation) to validate the system."
                    Case 4
                        tipText = "To be valid, MSA studies must be conducted using the actual parts, operators, and environment found in the daily production process."
                    Case 5
                        tipText = "Operator influence is a major factor in MSA; different techniques or handling methods can cause significant variation in measurement results."
                    Case 6
                        tipText = "Bias refers to the difference between the observed average of measurements and the reference value (true value) of the master part."
                    Case 7
                        tipText = "Linearity determines if the gauge remains accurate across its entire expected operating range, not just at a single calibration point."
                    Case 8
                        tipText = "Stability analysis ensures that the measurement system remains consistent and accurate over an extended period of time."
                    Case 9
                        tipText = "Acceptance criteria (e.g., GR&R < 10%) must be predefined; systems between 10-30% may be conditionally acceptable depending on risk."
                    Case 10
                        tipText = "A poor measurement system (high variation) acts like a fog, obscuring the true process variation and making process improvement impossible."
                    Case 11
                        tipText = "The 'Rule of Ten' states that measurement resolution/discrimination should be at least one-tenth of the process tolerance."
                    Case 12
                        tipText = "Environmental factors like temperature, vibration, and lighting can severely impact measurement results and must be controlled during studies."
                    Case 13
                        tipText = "MSA studies should include all operators who normally use the gauge to capture the true variation seen during actual production shifts."
                    Case 14
                        tipText = "Data integrity is critical; fudging MSA numbers to 'pass' a gauge allows bad parts to reach the customer and good parts to be scrapped."
                    Case 15
                        tipText = "MSA results must be documented and retained as evidence of capability, particularly for PPAP submissions and audit compliance."
                    Case 16
                        tipText = "Physical wear on gauge contacts or fixture points can degrade accuracy over time, necessitating regular stability checks."
                    Case 17
                        tipText = "MSA studies must be repeated whenever there is a change in the gauge design, a repair, or a significant change in the process."
                    Case 18
                        tipText = "Attribute Agreement Analysis (Kappa studies) is required to validate visual inspections or Go/No-Go gauges where no variable data exists."
                    Case 19
                        tipText = "Reliable SPC requires reliable data; if the MSA is poor, the control chart will reflect measurement error rather than process behavior."
                    Case 20
                        tipText = "High measurement error increases the risk of 'False Acceptance' (shipping bad parts) and 'False Rejection' (scrapping good parts)."
                    Case 21
                        tipText = "MSA applies to all measurement systems referenced in the Control Plan, covering both product characteristics and process parameters."
                    Case 22
                        tipText = "Standardized training for inspectors is the most effective way to improve Reproducibility and reduce operator-to-operator variation."
                    Case 23
                        tipText = "MSA studies must use parts that span the full range of process variation to accurately test the gauge's ability to distinguish parts."
                    Case 24
                        tipText = "Poor part fixturing or clamping during measurement is a common cause of high repeatability error and must be addressed in the design."
                    Case 25
                        tipText = "MSA is strictly mandatory for all Special Characteristics to ensure that critical safety and fit/function features are measured correctly."
                    Case 26
                        tipText = "Product acceptance decisions are only as good as the measurement system; a bad gauge renders inspection useless."
                    Case 27
                        tipText = "Failed MSA studies should trigger immediate root cause analysis—fix the gauge, fixture, or training before measuring product."
                    Case 28
                        tipText = "Measurement systems should be entered into a periodic recall system to ensure studies are updated regularly, not just at PPAP."
                    Case 29
                        tipText = "A passing MSA study gives the customer confidence that the data provided in inspection reports is accurate and trustworthy."
                    Case 30
                        tipText = "MSA studies must follow defined methodologies (like the AIAG MSA Manual) to be accepted by automotive customers."
                    Case 31
                        tipText = "Effective MSA reduces manufacturing costs by minimizing the scrap and rework caused by incorrect measurement decisions."
                End Select
            ' FMEA block, used while rbFMEA is the checked button.
            Case 4 ' FMEA
                Select Case curDateD
                    Case 1
                        tipText = "FMEA is a proactive, preventive tool used to identify potential risks and weaknesses in a design or process before they happen."
                    Case 2
                        tipText = "Severity rankings assess the potential impact of a failure on the end user, the vehicle assembly plant, or safety regulations."
                    Case 3
                        tipText = "Occurrence rankings estimate how frequently a specific failure cause is likely to happen based on prevention controls and history."
                    Case 4
                        tipText = "Detection rankings evaluate the ability of current controls to find the failure or cause before the product leaves the station or plant."
                    Case 5
                        tipText = "Failure modes with high Severity rankings (9 or 10) related to safety must always have specific actions or controls to mitigate risk."
                    Case 6
                        tipText = "FMEA is not a solo activity; it must be developed by a cross-functional team including Engineering, Quality, Production, and Maintenance."
                    Case 7
                        tipText = "The PFMEA must correspond exactly to the Process Flow Diagram, ensuring every step from receiving to shipping is analyzed for risk."
                    Case 8
                        tipText = "DFMEA (Design FMEA) focuses on risks associated with the product design itself, while PFMEA focuses on how the product is built."
                    Case 9
                        tipText = "FMEAs are living documents; they must be updated immediately whenever a process change occurs or a customer complaint is received."
                    Case 10
                        tipText = "Integrating 'Lessons Learned' from previous programs into new FMEAs is the most effective way to prevent recurring quality issues."
                    Case 11
                        tipText = "Action Priorities (AP) or RPNs allow the team to focus limited resources on the highest risks that require immediate mitigation."
                    Case 12
                        tipText = "FMEA is not a 'check-the-box' one-time event; it must remain active throughout the entire lifecycle of the product."
                    Case 13
                        tipText = "Effective controls should address the root cause of the failure (Prevention), rather than just trying to catch the bad part (Detection)."
                    Case 14
                        tipText = "Prevention controls, such as error-proofing (Poka-Yoke), are superior because they lower the Occurrence rating by stopping the error."
                    Case 15
                        tipText = "Detection controls are necessary but reactive; they identify that a failure has already occurred and prevent it from escaping."
                    Case 16
                        tipText = "The FMEA links directly to the Control Plan; every high-risk failure mode identified should have a corresponding check in the Control Plan."
                    Case 17
                        tipText = "Risk evaluation criteria must be applied consistently across the organization so that high risks are comparable between different lines."
                    Case 18
                        tipText = "FMEA supports product safety and compliance by specifically highlighting regulatory risks and ensuring they are controlled."
                    Case 19
                        tipText = "Diverse team input improves FMEA quality by bringing different perspectives (e.g., operators know distinct risks engineers might miss)."
                    Case 20
                        tipText = "FMEA should consider the entire lifecycle, including how the customer uses the product and potential misuse scenarios."
                    Case 21
                        tipText = "The documentation in the FMEA must reflect the actual controls on the shop floor; theoretical controls that don't exist are invalid."
                    Case 22
                        tipText = "Recommended Actions in the FMEA must be assigned to an owner with a due date and tracked until they are fully implemented."
                    Case 23
                        tipText = "Updating the FMEA based on internal rejection data helps align the risk assessment with the reality of the manufacturing floor."
                    Case 24
                        tipText = "After implementing a risk reduction action, the team must re-evaluate the Severity, Occurrence, and Detection to verify improvement."
                    Case 25
                        tipText = "FMEA is a primary driver of Continual Improvement, forcing the team to constantly look for ways to reduce the highest residual risks."
                    Case 26
                        tipText = "Using historical data from similar products provides a solid baseline for estimating Occurrence ratings in a new FMEA."
                    Case 27
                        tipText = "FMEAs must be reviewed periodically (e.g., annually) even if no changes occur, to ensure the risk profile remains acceptable."
                    Case 28
                        tipText = "The effectiveness of an FMEA depends entirely on the competency and honesty of the cross-functional team performing it."
                    Case 29
                        tipText = "FMEA supports proactive decision-making, allowing management to allocate budget to high-risk areas before tooling is cut."
                    Case 30
                        tipText = "An incomplete or superficial FMEA increases business risk, leaving the company vulnerable to recalls and warranty claims."
                    Case 31
                        tipText = "Ultimately, an effective FMEA protects the brand by preventing defects and ensuring customer satisfaction through robust planning."
                End Select
            ' QC tools block, used while rbQC7 is the checked button.
            Case 5 ' 7 QC Tools
                Select Case curDateD
                    Case 1
                        tipText = "The 7 QC Tools are a set of fundamental techniques used to organize data and solve 95% of quality-related problems effectively."
                    Case 2
                        tipText = "Check Sheets are structured forms designed to make data collection easy and consistent, ensuring patterns can be seen immediately."
                    Case 3
                        tipText = "Histograms visualize the frequency distribution of data, revealing the centering, spread, and shape (normality) of process variation."
                    Case 4
                        tipText = "Pareto Charts use the 80/20 rule to separate the 'Vital Few' problems from the 'Trivial Many,' helping teams prioritize their focus."
                    Case 5
                        tipText = "Cause-and-Effect (Fishbone) diagrams allow teams to brainstorm and categorize potential root causes across Man, Machine, Material, Method, and Environment."
                    Case 6
                        tipText = "Control Charts monitor process behavior over time to distinguish between stable common cause variation and unstable special cause events."
                    Case 7
                        tipText = "Scatter Diagrams plot two variables against each other to visually verify if there is a correlation or relationship between them."
                    Case 8
                        tipText = "Flowcharts provide a visual map of the process steps, making it easier to identify bottlenecks, redundant steps, and potential points of failure."
                    Case 9
                        tipText = "The 7 QC Tools replace opinion and guesswork with fact-based analysis, which is essential for sustainable problem solving."
                    Case 10
                        tipText = "Pareto Analysis is iterative; after fixing the top bar, you must re-plot the chart to see what the new biggest problem is."
                    Case 11
                        tipText = "Histograms require a sufficient sample size (usually 50+ data points) to accurately depict the shape of the process distribution."
                    Case 12
                        tipText = "Cause-and-Effect diagrams are most effective when done by a team, as diverse knowledge prevents tunnel vision on a single cause."
                    Case 13
                        tipText = "Control Charts are the only tool among the 7 that analyzes variation over time, making them critical for maintaining stability."
                    Case 14
                        tipText = "In Scatter Plots, correlation does not imply causation; just because two variables move together doesn't mean one causes the other."
                    Case 15
                        tipText = "Flowcharts are excellent for identifying 'Hidden Factories'—rework loops and unofficial steps that add cost but no value."
                    Case 16
                        tipText = "These tools are most effective when used consistently at the shop floor level, not just by engineers in a conference room."
                    Case 17
                        tipText = "Garbage In, Garbage Out: The output of any QC tool is only as good as the accuracy of the data collected in the Check Sheet."
                    Case 18
                        tipText = "QC Tools support the 'Plan-Do-Check-Act' (PDCA) cycle by providing the data needed to Plan and the evidence to Check results."
                    Case 19
                        tipText = "Pareto charts should be stratified (broken down) by shift, machine, or operator to drill down to the specific source of the problem."
                    Case 20
                        tipText = "Bimodal (two-humped) Histograms often indicate that data from two different streams (e.g., two spindles) has been mixed together."
                    Case 21
                        tipText = "Fishbone diagrams should be treated as living documents, updated as new potential causes are discovered during investigation."
                    Case 22
                        tipText = "Using the wrong Control Chart (e.g., using an X-bar chart for attribute data) will lead to incorrect conclusions about stability."
                    Case 23
                        tipText = "Scatter diagrams help confirm a hypothesis, such as 'Does increasing temperature really increase hardness?' before making changes."
                    Case 24
                        tipText = "Flowcharts support standardization by documenting the 'One Best Way' to perform a task, serving as a basis for training."
                    Case 25
                        tipText = "QC tools complement advanced techniques; you often need a simple Histogram to understand the data before running complex statistics."
                    Case 26
                        tipText = "Team-based problem solving using these tools builds consensus and buy-in, as everyone can see the logic behind the solution."
                    Case 27
                        tipText = "Do not underestimate simple tools; a well-constructed Check Sheet can often reveal the root cause without any complex math."
                    Case 28
                        tipText = "Systematic use of QC tools reduces variation and waste by attacking root causes rather than just treating symptoms."
                    Case 29
                        tipText = "Using data to solve problems directly supports customer satisfaction by permanently eliminating the defects that annoy them."
                    Case 30
                        tipText = "Training employees on the 7 QC Tools empowers them to solve their own local problems, creating a culture of quality."
                    Case 31
                        tipText = "Effective use of QC tools shifts the culture from 'Who caused the problem?' to 'What in the process allowed the problem to happen?'"
                End Select
        End Select

        ' The title is reset each time the tip changes, and the chosen sentence wraps inside the
        ' fixed-size lblInfo box.
        lblTitle.Text = "Did you know?"
        lblInfo.Text = tipText
    End Sub
End Class
