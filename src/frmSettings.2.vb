' Lets the user maintain the organisation's name and address in the "org" table through ADODB, and
' choose a date format and a second language, which are kept in My.Settings. On load the form lays
' out its controls from the shared screen size, restores the saved date format and language, then
' opens the org recordset and copies its first row into the shared OrgName, OrgAdd1 and OrgAdd2
' values and the text boxes. Each database access is wrapped in Open_rsOrg and Close_rsOrg, which
' share CN1 and rsOrg. Date radio buttons change DateForm at once, but only the save buttons
' persist a choice.
Imports ADODB


Public Class frmSettings
    Dim isNew As Boolean = True
    Dim counter As Byte
    Dim SelectedLocation As String

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResizeForm(Me)
        Call LayoutControls()
        Call SetDefaults()
        Open_rsOrg()
        ' On an empty table the text boxes keep their designer text and the shared values are left
        ' as they were.
        If rsOrg.RecordCount > 0 Then
            rsOrg.MoveFirst()
            ' AndAlso stops the text comparison from running on a DBNull. A blank or null column
            ' does not overwrite the shared value, so the shared value from earlier state is shown
            ' instead.
            If IsDBNull(rsOrg.Fields("orgname").Value) = False AndAlso rsOrg.Fields("orgname").Value <> "" Then
                OrgName = rsOrg.Fields("orgname").Value
            End If
            If IsDBNull(rsOrg.Fields("add1").Value) = False AndAlso rsOrg.Fields("add1").Value <> "" Then
                OrgAdd1 = rsOrg.Fields("add1").Value
            End If
            If IsDBNull(rsOrg.Fields("add2").Value) = False AndAlso rsOrg.Fields("add2").Value <> "" Then
                OrgAdd2 = rsOrg.Fields("add2").Value
            End If
            txtName.Text = OrgName
            txtAdd1.Text = OrgAdd1
            txtAdd2.Text = OrgAdd2
        End If
        ' The connection is released straight away rather than held while the form stays open.
        Call Close_rsOrg()

    End Sub

    ''' <summary>
    ''' rsOrg is only closed when CN1 was found open. The whole "org" table is then reopened with a
    ''' keyset cursor and optimistic locking, which supports RecordCount, MoveFirst, AddNew and
    ''' in-place edits.
    ''' </summary>
    Sub Open_rsOrg()
        If CN1.State = ObjectStateEnum.adStateOpen Then
            CN1.Close()
            If rsOrg.State = ObjectStateEnum.adStateOpen Then
                rsOrg.Close()
            End If
        End If
        ConnectCN1()
        rsOrg.Open("org", CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
    End Sub
    ''' <summary>
    ''' CN1 is only closed when rsOrg was found open.
    ''' </summary>
    Sub Close_rsOrg()
        If rsOrg.State = ObjectStateEnum.adStateOpen Then
            rsOrg.Close()
            If CN1.State = ObjectStateEnum.adStateOpen Then
                CN1.Close()
            End If
        End If
    End Sub

    Sub LayoutControls()

        Me.ControlBox = False
        Me.Top = 5
        Me.Left = 10
        ' The shared MyScreenW and MyScreenH are reduced in place, so every later reader sees the
        ' smaller size. For example, 1024 becomes 1004, and lblMain then gets 70% of that, 702.8,
        ' stored as 703.
        MyScreenW = MyScreenW - 20
        MyScreenH = MyScreenH - 10

        Me.lblMain.Top = 0
        Me.lblMain.Left = 0
        Me.lblMain.Height = 20
        Me.lblMain.Width = MyScreenW * 0.7
        Me.lblMain.Text = "Settings"

        ' pnlOrg sits 5 pixels below the title and takes 30% of the height. pnlDt stacks below it,
        ' and pnlSecondLanguage sits to its right at the same height and 60% of its width.
        pnlOrg.Top = lblMain.Top + lblMain.Height + 5
        pnlOrg.Height = MyScreenH * 0.3
        pnlOrg.Left = 5
        lblOrg.Top = 0
        lblOrg.Left = 0
        lblOrg.Width = pnlOrg.Width

        pnlDt.Top = pnlOrg.Top + pnlOrg.Height + 5
        pnlDt.Left = pnlOrg.Left
        pnlDt.Width = pnlOrg.Width

        lblDateFormat.Top = 0
        lblDateFormat.Left = 0
        lblDateFormat.Width = pnlDt.Width

        pnlSecondLanguage.Top = pnlOrg.Top
        pnlSecondLanguage.Left = pnlOrg.Left + pnlOrg.Width + 2
        pnlSecondLanguage.Height = pnlOrg.Height
        pnlSecondLanguage.Width = pnlOrg.Width * 0.6
        lblPnlSecond.Top = 0
        lblPnlSecond.Left = 0
        lblPnlSecond.Width = pnlSecondLanguage.Width
        ' This depends on Label1's existing position, because the button is placed 5 pixels under
        ' the sample-text label.
        cmdSaveLanguage.Top = Label1.Top + Label1.Height + 5
        cmdSaveLanguage.Left = 20

        Me.cmdExit.Top = Me.lblMain.Top
        Me.cmdExit.Left = Me.lblMain.Left + Me.lblMain.Width + 5


    End Sub
    Sub SetDefaults()
        '**********Date Format**************
        Dim dt As String = My.Settings.DateFormat1
        ' Only these four strings check a button. Checking one raises its CheckedChanged handler,
        ' which also fills the example label. Any other stored string still becomes DateForm, but
        ' no button is checked.
        If dt = "dd/MM/yyyy" Then
            rbddMMyyyy.Checked = True
        End If
        If dt = "MM/dd/yyyy" Then
            rbMMddyyyy.Checked = True
        End If
        If dt = "yyyy/MM/dd" Then
            rbyyyyMMdd.Checked = True
        End If
        If dt = "dd/MMM/yyyy" Then
            rbddMMMyyyy.Checked = True
        End If
        DateForm = dt
        lblMessage.Visible = False

        cmbLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        ' This first selection is replaced almost at once by the stored Language2. Each assignment
        ' raises SelectedIndexChanged, which refreshes Label1.
        If SecondLanguageOption >= 0 Then
            cmbLanguage.SelectedIndex = SecondLanguageOption
        Else
            cmbLanguage.SelectedIndex = 0
        End If

        SecondLanguageOption = My.Settings.Language2
        cmbLanguage.SelectedIndex = SecondLanguageOption
        Call ShowLanguages()


    End Sub
    ''' <summary>
    ''' Indexes 1 to 3 show a sample sentence in that language's script. Index 0 is left to the
    ''' SelectedIndexChanged handler, which clears the label.
    ''' </summary>
    Sub ShowLanguages()
        If cmbLanguage.SelectedIndex = 1 Then
            Label1.Text = "उदाहरण: यह हिंदी भाषा है"
        End If
        If cmbLanguage.SelectedIndex = 2 Then
            Label1.Text = "ਉਦਾਹਰਣ: ਇਹ ਪੰਜਾਬੀ ਭਾਸ਼ਾ ਹੈ"
        End If
        If cmbLanguage.SelectedIndex = 3 Then
            Label1.Text = "உதாரணம்: இது தமிழ் மொழி."
        End If
        ' The texts above display correctly only if this file is saved as Unicode

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking. For that reason the save button
    ''' reads the checked state again instead of trusting DateForm.
    ''' </summary>
    Private Sub rdDDMMYY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbddMMyyyy.CheckedChanged
        DateForm = "dd/MM/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Today.ToString(DateForm)
    End Sub

    Private Sub rdMMDDYY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMMddyyyy.CheckedChanged
        DateForm = "MM/dd/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Today.ToString(DateForm)
    End Sub

    Private Sub rdYYMMDD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbyyyyMMdd.CheckedChanged
        DateForm = "yyyy/MM/dd"
        lblDateFormExample.Text = "Example: Today is " & Today.ToString(DateForm)
    End Sub

    Private Sub rbddMMMyyyy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbddMMMyyyy.CheckedChanged
        DateForm = "dd/MMM/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Today.ToString(DateForm)
    End Sub

    Private Sub cmdSaveOrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveOrg.Click
        Try
            ' The name and first address line are required, and the second address line may be
            ' empty.
            If txtName.Text = "" Then
                MsgBox("Organisation Name is mendatory", vbOKOnly, "RMSA400")
                txtName.Focus()
                Exit Sub
            End If
            If txtAdd1.Text = "" Then
                MsgBox("First Line of Address is mendatory", vbOKOnly, "RMSA400")
                txtAdd1.Focus()
                Exit Sub
            End If
            Open_rsOrg()
            ' The table is treated as a single row: a row is added when it is empty, otherwise the
            ' first row is edited and any others are untouched.
            If rsOrg.RecordCount = 0 Then
                rsOrg.AddNew()
            Else
                rsOrg.MoveFirst()
            End If
            rsOrg.Fields("Orgname").Value = txtName.Text
            rsOrg.Fields("add1").Value = txtAdd1.Text
            rsOrg.Fields("add2").Value = txtAdd2.Text

            rsOrg.UpdateBatch()
            MsgBox("Saved")
            ' A name that, once trimmed, still matches the placeholder text is treated as no name,
            ' so the main form shows an empty user.
            If ((Trim(rsOrg.Fields("orgname").Value)) <> "Replace this text with Your Company Name") Then OrgName = rsOrg.Fields("orgname").Value Else OrgName = ""
            OrgAdd1 = rsOrg.Fields("add1").Value
            OrgAdd2 = rsOrg.Fields("add2").Value
            frmMain.lblUser.Text = "User: " & OrgName
            frmMain.Text = FormText & "; " & "User=" & OrgName
            Call Close_rsOrg()
        Catch ex As Exception
            ' After a failure the recordset may stay open. The next Open_rsOrg closes the
            ' connection and recordset before reopening them.
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' If no button is checked, DateForm keeps whatever value it already had and that value is
    ''' saved.
    ''' </summary>
    Private Sub cmdSaveDDMMYY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveDDMMYY.Click
        If rbddMMyyyy.Checked = True Then
            DateForm = "dd/MM/yyyy"
        End If
        If rbMMddyyyy.Checked = True Then
            DateForm = "MM/dd/yyyy"
        End If
        If rbyyyyMMdd.Checked = True Then
            DateForm = "yyyy/MM/dd"
        End If
        If rbddMMMyyyy.Checked = True Then
            DateForm = "dd/MMM/yyyy"
        End If


        My.Settings.DateFormat1 = DateForm
        My.Settings.Save()

        lblDateFormExample.Text = "Today is " & Today.ToString(DateForm)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Each object is closed separately so that exiting works whatever state a failed save
        ' left. NoOfFormOpen is reset to 0 on the way out.
        If rsOrg.State = ObjectStateEnum.adStateOpen Then rsOrg.Close()
        If CN1.State = ObjectStateEnum.adStateOpen Then CN1.Close()
        NoOfFormOpen = 0
        Me.Close()
    End Sub

    Private Sub cmdSaveLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveLanguage.Click
        ' SelectedIndex is -1 when nothing is chosen, and that case is stored as 0, meaning no
        ' second language.
        If cmbLanguage.SelectedIndex >= 0 Then
            SecondLanguageOption = cmbLanguage.SelectedIndex
            My.Settings.Language2 = SecondLanguageOption
        Else
            SecondLanguageOption = 0
            My.Settings.Language2 = 0
        End If
        My.Settings.Save()

        ' The confirmation is written in the chosen language's own script.
        Select Case SecondLanguageOption
            Case 0
                MsgBox("None selected ")
            Case 1
                MsgBox("आपने हिंदी भाषा का चयन किया है।")
            Case 2
                MsgBox("ਤੁਸੀਂ ਪੰਜਾਬੀ ਭਾਸ਼ਾ ਚੁਣੀ ਹੈ।")
            Case 3
                MsgBox("நீங்கள் தமிழ் மொழியைத் தேர்ந்தெடுத்துள்ளீர்கள்.")
        End Select

    End Sub

    Private Sub cmbLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguage.SelectedIndexChanged
        ' ShowLanguages does not handle index 0, so the sample text is cleared here.
        If cmbLanguage.SelectedIndex = 0 Then Label1.Text = ""
        Call ShowLanguages()

    End Sub


End Class
