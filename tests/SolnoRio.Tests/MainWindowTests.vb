' The main window's jobs: the start with its licence check, the menus, Register, Settings, About,
' Tic-Tac-Toe, Exit and the one-window rule.
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for every Fact, so each test begins with
    ''' FreshFolder() and none of an earlier test's files.
    ''' </summary>
    Public Sub New()
        FreshFolder()
    End Sub

    ''' <summary>
    ''' This runs after every Fact. Assigning Nothing to a My.Forms default instance disposes it.
    ''' The next read of My.MyProject.Forms.frmMain then creates a new main window, so a later test
    ''' never gets this test's window or its open children.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SolnoRio.My.MyProject.Forms.frmMain = Nothing
    End Sub

    ''' <summary>
    ''' Every test reads and writes the same MySettings.Default object. A value set here stays for
    ''' later tests in the same run unless a test puts it back.
    ''' </summary>
    Private Shared ReadOnly Property Settings As SolnoRio.My.MySettings
        Get
            Return SolnoRio.My.MySettings.Default
        End Get
    End Property

    ''' <summary>Starts the main window with the stored settings as they are now.</summary>
    Private Shared Function StartWith(setup As Action) As frmMain
        ' The window StartMain opens is not kept. The default instance is dropped, setup edits the
        ' stored settings, and reading the default instance again creates a fresh frmMain. Its
        ' Show runs the start-up work against those settings. Pump then lets the queued window
        ' messages run before the caller checks the label, the menus or the children.
        StartMain()
        SolnoRio.My.MyProject.Forms.frmMain = Nothing
        setup()
        Dim main As frmMain = SolnoRio.My.MyProject.Forms.frmMain
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>
    ''' Builds the start of the expected trial label. The period runs from the given date to 15 days
    ''' later, both written dd/MM/yyyy, and the caller gives daysLeft. An installation five days
    ''' back passes daysLeft 10, since 15 - 5 = 10; one made today passes 15.
    ''' </summary>
    Private Shared Function TrialText(from As Date, daysLeft As Integer) As String
        Return "License: Trial (15 Days) from " & from.ToString("dd/MM/yyyy") & "; up to " & from.AddDays(15).ToString("dd/MM/yyyy") & " (" & daysLeft & " days left)"
    End Function

    <Fact>
    Public Sub FirstStartShowsWelcomeThenTrial()
        ' An empty stored machine key and an empty date format make the window treat this start as
        ' the first one.
        Dim main = StartWith(Sub()
                                 Settings.HKeyStored = ""
                                 Settings.DateFormat1 = ""
                             End Sub)
        Assert.Equal("First Use", main.lblLicense.Text)
        ' Single fails unless exactly one welcome child is open. By now the stored key equals this
        ' machine's HKey.
        Dim welcome = main.MdiChildren.OfType(Of frmWelcome)().Single()
        Assert.Equal(HKey, Settings.HKeyStored)
        ' While the welcome window is open, any other window is refused with one message. Closing
        ' the welcome is what starts the 15-day trial from today.
        Using answers As New DialogAnswerer()
            main.OpenChildForm(New frmAbout())
            Pump()
            Assert.Contains("Close the present window", answers.Messages.Single())
        End Using
        welcome.cmdClose.PerformClick()
        Pump()
        Assert.StartsWith(TrialText(Date.Today, 15), main.lblLicense.Text)
    End Sub

    <Fact>
    Public Sub SecondStartShowsTrialDaysLeft()
        ' Installed five days ago, so 10 of the 15 days remain, and a repeat start opens no child
        ' window.
        Dim main = StartWith(Sub() Settings.InstallationDate = Date.Today.AddDays(-5))
        Assert.Empty(main.MdiChildren)
        Assert.StartsWith(TrialText(Date.Today.AddDays(-5), 10), main.lblLicense.Text)
        Assert.True(main.PAPToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ExpiredTrialDisablesWorkingMenus()
        ' Sixteen days after installation is past the 15-day trial. LastRunDate is set to
        ' yesterday so the last run lies behind today; that keeps the clock-set-back case of
        ' ClockSetBackDisablesEveryMenu from being what trips.
        Dim main = StartWith(Sub()
                                 Settings.InstallationDate = Date.Today.AddDays(-16)
                                 Settings.LastRunDate = Date.Today.AddDays(-1)
                             End Sub)
        Assert.StartsWith("Trial Period  Expired", main.lblLicense.Text)
        Assert.False(main.PAPToolStripMenuItem.Enabled)
        Assert.False(main.PartBasicsToolStripMenuItem.Enabled)
        Assert.False(main.SettingsToolStripMenuItem.Enabled)
        ' Register and Exit stay usable, so an expired user can still enter a key or leave.
        Assert.True(main.RegisterToolStripMenuItem.Enabled)
        Assert.True(main.ExitToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub OtherMachinesKeyRestartsTheTrial()
        Using answers As New DialogAnswerer()
            ' A stored key that differs from this machine's key raises one message, and then the
            ' trial starts over. The key is replaced with HKey and the installation date with
            ' today, so the 30 days already used no longer count.
            Dim main = StartWith(Sub()
                                     Settings.HKeyStored = "a key of another machine"
                                     Settings.InstallationDate = Date.Today.AddDays(-30)
                                 End Sub)
            Assert.Contains("does not match", answers.Messages.Single())
            Assert.Equal(HKey, Settings.HKeyStored)
            Assert.Equal(Date.Today, CDate(Settings.InstallationDate))
            Assert.StartsWith(TrialText(Date.Today, 15), main.lblLicense.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClockSetBackDisablesEveryMenu()
        Using answers As New DialogAnswerer()
            ' A last run three days ahead of today means the clock was set back. All top-level
            ' menu items in MS1 are disabled, and LastRunDate keeps the later date instead of
            ' being moved back to today.
            Dim main = StartWith(Sub() Settings.LastRunDate = Date.Today.AddDays(3))
            Assert.Contains("You have changed your computer's date", answers.Messages.Single())
            Assert.All(main.MS1.Items.OfType(Of ToolStripMenuItem)(), Sub(m) Assert.False(m.Enabled))
            Assert.Equal(Date.Today.AddDays(3), CDate(Settings.LastRunDate))
        End Using
    End Sub

    <Fact>
    Public Sub EachMenuEntryOpensItsWindow()
        ' Each menu entry is paired with the one form type it must open. StartMain's window is
        ' used as it is, with no settings changed.
        Dim main = StartMain()
        Dim entries As New Dictionary(Of ToolStripMenuItem, Type) From {
            {main.PartBasicsToolStripMenuItem, GetType(frmPartBasics)}, {main.RegisterToolStripMenuItem, GetType(frmRegister)},
            {main.SettingsToolStripMenuItem, GetType(frmSettings)}, {main.CustomersToolStripMenuItem, GetType(frmCustomers)},
            {main.CFTToolStripMenuItem, GetType(frmCFT)}, {main.SymbolsToolStripMenuItem, GetType(frmSymbols)},
            {main.MachinesToolStripMenuItem, GetType(frmMachines)}, {main.ControlMethodsToolStripMenuItem, GetType(frmCMethods)},
            {main.EvaluationMethodsToolStripMenuItem1, GetType(frmEMethods)}, {main.PFDToolStripMenuItem, GetType(frmPFD)},
            {main.Version4ToolStripMenuItem, GetType(frmFMEA4)}, {main.FMEAVDAToolStripMenuItem, GetType(frmFMEA5)},
            {main.CPlanToolStripMenuItem, GetType(frmCP)}, {main.TicTacToeToolStripMenuItem, GetType(frmTicTacToe)},
            {main.AboutToolStripMenuItem, GetType(frmAbout)}}
        ' Each child is closed before the next click, because the one-window rule would refuse a
        ' second child. An empty message list at the end shows that no click was refused.
        Using answers As New DialogAnswerer()
            For Each entry In entries
                entry.Key.PerformClick()
                Pump()
                Dim child As Form = main.MdiChildren.Single()
                Assert.IsType(entry.Value, child)
                child.Close()
                Pump()
                Assert.Empty(main.MdiChildren)
            Next
            Assert.Empty(answers.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OneWindowAtATime()
        Dim main = StartMain()
        ' While a child is open the licence label is hidden. Closing the child through its own
        ' exit button shows the label again with the full 15-day trial text.
        main.AboutToolStripMenuItem.PerformClick()
        Pump()
        Assert.False(main.lblLicense.Visible)
        Using answers As New DialogAnswerer()
            main.TicTacToeToolStripMenuItem.PerformClick()
            Pump()
            Assert.Contains("Close the present window", answers.Messages.Single())
        End Using
        main.MdiChildren.OfType(Of frmAbout)().Single().cmdExit.PerformClick()
        Pump()
        Assert.True(main.lblLicense.Visible)
        Assert.StartsWith(TrialText(Date.Today, 15), main.lblLicense.Text)
        Using answers As New DialogAnswerer()
            ' Both clicks come before Pump. The first opens Tic-Tac-Toe and the second is refused
            ' with one message, so the first window wins and About never opens.
            main.TicTacToeToolStripMenuItem.PerformClick()
            main.AboutToolStripMenuItem.PerformClick()
            Pump()
            Assert.Single(answers.Messages)
        End Using
        Assert.IsType(Of frmTicTacToe)(main.MdiChildren.Single())
    End Sub

    <Fact>
    Public Sub RegisterRefusesAWrongKey()
        Dim main = StartMain()
        ' The stored keys are cleared first, so the later checks that they are still empty prove
        ' the invalid key wrote nothing.
        Settings.LKeyStored = ""
        Settings.StudentKeyStored = ""
        Dim licence As String = main.lblLicense.Text
        main.RegisterToolStripMenuItem.PerformClick()
        Pump()
        Dim register = main.MdiChildren.OfType(Of frmRegister)().Single()
        Assert.StartsWith("At present, you are using", register.lblFirstMessage.Text)
        ' cmdGenHKey writes this machine's key, the same HKey the start stores, into RTB1.
        register.cmdGenHKey.PerformClick()
        Assert.Equal(HKey, register.RTB1.Text)
        Using answers As New DialogAnswerer()
            register.RTB2.Text = "not-a-key"
            register.cmdValidate.PerformClick()
            Pump()
            Assert.Contains("Invalid Key", answers.Messages.Single())
        End Using
        Assert.Equal("", Settings.LKeyStored)
        Assert.Equal("", Settings.StudentKeyStored)
        register.cmdExit.PerformClick()
        Pump()
        ' Leaving Register after a refused key leaves the licence label exactly as it was before
        ' Register opened.
        Assert.Equal(licence, main.lblLicense.Text)
        Assert.Empty(main.MdiChildren)
    End Sub

    <Fact>
    Public Sub SettingsSaveOrganisationDateFormatAndLanguage()
        Dim main = StartMain()
        main.SettingsToolStripMenuItem.PerformClick()
        Pump()
        Dim settingsForm = main.MdiChildren.OfType(Of frmSettings)().Single()
        settingsForm.txtName.Text = "Acme Castings"
        settingsForm.txtAdd1.Text = "Plot 7"
        settingsForm.txtAdd2.Text = "Pune"
        settingsForm.rbMMddyyyy.Checked = True
        settingsForm.cmbLanguage.SelectedIndex = 2
        Using answers As New DialogAnswerer()
            ' All three save buttons are pressed inside one answerer block, so any messages they
            ' show are answered without being checked.
            settingsForm.cmdSaveOrg.PerformClick()
            settingsForm.cmdSaveDDMMYY.PerformClick()
            settingsForm.cmdSaveLanguage.PerformClick()
            Pump()
        End Using
        ' The organisation lands in table org of 01.PartBasics.mdb. The SQL joins the three fields
        ' with || so that one string checks them all. The user label follows at once, without a
        ' restart.
        Assert.Equal({"Acme Castings|Plot 7|Pune"}, Query("01.PartBasics.mdb", "SELECT orgname || '|' || add1 || '|' || add2 FROM org"))
        Assert.Equal("User: Acme Castings", main.lblUser.Text)
        settingsForm.cmdExit.PerformClick()
        Pump()
        ' SecondLanguageOption is zeroed before the restart, so reading 2 afterwards proves the
        ' start read the saved language back rather than keeping the old value.
        SecondLanguageOption = 0
        main = StartWith(Sub() Settings.InstallationDate = Date.Today)
        ' After the restart the trial dates are shown month first, in the format chosen with
        ' rbMMddyyyy.
        Assert.Contains("from " & Date.Today.ToString("MM/dd/yyyy") & "; up to " & Date.Today.AddDays(15).ToString("MM/dd/yyyy"), main.lblLicense.Text)
        Assert.Equal(2, SecondLanguageOption)
        Assert.Equal("Acme Castings", OrgName)
        ' The date format and language are put back in the shared settings so later tests, whose
        ' TrialText expects dd/MM/yyyy, do not run with this test's choices. A failing assertion
        ' above skips these two lines.
        Settings.DateFormat1 = "dd/MM/yyyy"
        Settings.Language2 = 0
    End Sub

    <Fact>
    Public Sub AboutShowsAndHidesTheDisclaimer()
        Dim main = StartMain()
        main.AboutToolStripMenuItem.PerformClick()
        Pump()
        Dim about = main.MdiChildren.OfType(Of frmAbout)().Single()
        Assert.Equal("SolnoRio, Ver 1.0, Apr.2024", about.L5.Text)
        ' The disclaimer button shows both WB1 and its close button; the close button hides both
        ' again.
        about.cmdDeclaimer.PerformClick()
        Assert.True(about.WB1.Visible)
        Assert.True(about.cmdCloseDeclaimer.Visible)
        about.cmdCloseDeclaimer.PerformClick()
        Assert.False(about.WB1.Visible)
        Assert.False(about.cmdCloseDeclaimer.Visible)
    End Sub

    ''' <summary>
    ''' Finds the board button whose Tag equals "row-col", for example "0-2" for the top right cell.
    ''' Equals(Object, Object) compares the Tag by value, and Single fails unless exactly one button
    ''' matches.
    ''' </summary>
    Private Shared Function Cell(game As frmTicTacToe, row As Integer, col As Integer) As Button
        Return game.Controls.OfType(Of Button)().Single(Function(b) Equals(b.Tag, row & "-" & col))
    End Function

    <Fact>
    Public Sub TicTacToeBlocksAndWins()
        Dim main = StartMain()
        main.TicTacToeToolStripMenuItem.PerformClick()
        Pump()
        Dim game = main.MdiChildren.OfType(Of frmTicTacToe)().Single()
        ' X threatens the top row: the computer blocks it.
        Cell(game, 0, 0).Text = "X"
        Cell(game, 1, 1).Text = "O"
        ' The board is set by writing button text directly. Clicking 0-1 is the player's move
        ' beside the X at 0-0, so the computer's O must take 0-2.
        Cell(game, 0, 1).PerformClick()
        Assert.Equal("O", Cell(game, 0, 2).Text)
        ' Next to a blocked line of two O, the computer still finds its winning move.
        Using answers As New DialogAnswerer()
            ' After these lines the top row reads O O X, the blocked line; 1-0 holds O, and 1-1,
            ' 1-2, 2-0, 2-1 and 2-2 are empty. After the click on 2-2, the only winning move for O
            ' is 2-0, which completes the left column 0-0, 1-0, 2-0.
            Cell(game, 1, 1).Text = ""
            Cell(game, 1, 0).Text = "O"
            Cell(game, 0, 0).Text = "O"
            Cell(game, 0, 1).Text = "O"
            Cell(game, 0, 2).Text = "X"
            Cell(game, 2, 2).PerformClick()
            Pump()
            Assert.Equal({"Player O Wins!"}, answers.Messages)
        End Using
        ' After the single win message the board is cleared: every button that has a Tag, as each
        ' cell found by Cell does, is empty again.
        Assert.All(game.Controls.OfType(Of Button)().Where(Function(b) b.Tag IsNot Nothing), Sub(b) Assert.Equal("", b.Text))
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgramAndItsConnections()
        Dim main = StartMain()
        ' CN2 is connected before Exit so the test can check that Exit leaves it no longer in
        ' state 1.
        ConnectCN2()
        main.ExitToolStripMenuItem.PerformClick()
        Pump()
        ' Either result passes: a disposed main window or one that is merely hidden.
        Assert.True(main.IsDisposed OrElse Not main.Visible)
        Assert.NotEqual(1, CInt(CN2.State))
    End Sub
End Class
