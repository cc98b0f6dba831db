Imports System.Windows.Forms

''' <summary>
''' Settings form that loads and saves the single organisation row through the shared rsOrg/CN1
''' recordset and connection, and stores the date format and second-language choice in My.Settings
''' while mirroring them into the shared DateForm and SecondLanguageOption values.
''' </summary>
Public Class frmSettings
    Dim isNew As Boolean = True
    Dim counter As Byte
    Dim SelectedLocation As String
    ''' <summary>
    ''' Layout and defaults run before the database read, so the text boxes end up showing the
    ''' OrgName, OrgAdd1 and OrgAdd2 values rather than the designer placeholder text.
    ''' </summary>
    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        LayoutControls()
        SetDefaults()
        Open_rsOrg()
        ' Only the first row is read; a null or empty field leaves the matching shared value as it
        ' already was, and that earlier value is what the box shows.
        If rsOrg.RecordCount > 0 Then
            rsOrg.MoveFirst()
            If IsDBNull(rsOrg.Fields("orgname").Value) = False Then
                If rsOrg.Fields("orgname").Value <> "" Then
                    OrgName = rsOrg.Fields("orgname").Value
                End If
            End If
            If IsDBNull(rsOrg.Fields("add1").Value) = False Then
                If rsOrg.Fields("add1").Value <> "" Then
                    OrgAdd1 = rsOrg.Fields("add1").Value
                End If
            End If
            If IsDBNull(rsOrg.Fields("add2").Value) = False Then
                If rsOrg.Fields("add2").Value <> "" Then
                    OrgAdd2 = rsOrg.Fields("add2").Value
                End If
            End If
            txtName.Text = OrgName
            txtAdd1.Text = OrgAdd1
            txtAdd2.Text = OrgAdd2

        End If
        ' The connection is released once the values are copied, and each save reopens it.
        Close_rsOrg()
    End Sub
    ''' <summary>
    ''' Each call starts from a new connection; rsOrg is only closed here when CN1 was found open.
    ''' The 1 and 3 are ADO's keyset cursor and optimistic lock, which let RecordCount report the
    ''' row count and let AddNew and field edits be written back.
    ''' </summary>
    Sub Open_rsOrg()
        If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
            CN1.Close()
            If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsOrg.Close()
            End If
        End If
        ConnectCN1()
        rsOrg.Open("org", CN1, 1, 3)
    End Sub
    ''' <summary>
    ''' The connection is only closed when the recordset was open.
    ''' </summary>
    Sub Close_rsOrg()
        If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsOrg.Close()
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN1.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Because this subtracts from the shared MyScreenW and MyScreenH, each load of the form leaves
    ''' them 20 and 10 smaller for any later reader. The title takes 70% of the reduced width, and
    ''' the organisation panel takes 30% of the reduced height.
    ''' </summary>
    Sub LayoutControls()
        Me.ControlBox = False
        Me.Top = 5
        Me.Left = 10
        MyScreenW = MyScreenW - 20
        MyScreenH = MyScreenH - 10

        lblMain.Top = 0
        lblMain.Left = 0
        lblMain.Height = 20
        lblMain.Width = (MyScreenW * 0.7)
        lblMain.Text = "Settings"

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
        ' The language panel sits just right of the organisation panel; with the designer width of
        ' 648 it becomes 388.8, stored as 389.
        pnlSecondLanguage.Width = pnlOrg.Width * 0.6
        lblPnlSecond.Top = 0
        lblPnlSecond.Left = 0
        lblPnlSecond.Width = pnlSecondLanguage.Width
        ' Using the designer position of Label1 (top 97, height 71), the button lands at 97 + 71 +
        ' 5 = 173.
        cmdSaveLanguage.Top = Label1.Top + Label1.Height + 5
        cmdSaveLanguage.Left = 20

        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 5

    End Sub

    Sub SetDefaults()
        Dim savedFormat As String = My.Settings.DateFormat1
        ' Checking a radio raises its CheckedChanged handler, which also fills the example label.
        ' A saved format that matches none leaves every radio unchecked, but DateForm still takes
        ' the saved string.
        If savedFormat = "dd/MM/yyyy" Then
            rbddMMyyyy.Checked = True
        End If
        If savedFormat = "MM/dd/yyyy" Then
            rbMMddyyyy.Checked = True
        End If
        If savedFormat = "yyyy/MM/dd" Then
            rbyyyyMMdd.Checked = True
        End If
        If savedFormat = "dd/MMM/yyyy" Then
            rbddMMMyyyy.Checked = True
        End If
        DateForm = savedFormat
        lblMessage.Visible = False

        '...setup language options
        cmbLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        ' The DropDownList style set just above stops typed text, so SelectedIndex can only be -1
        ' or 0 to 3, and any value outside that range throws. The final index always comes from
        ' My.Settings.Language2, and each change runs cmbLanguage_SelectedIndexChanged.
        If SecondLanguageOption >= 0 Then
            cmbLanguage.SelectedIndex = SecondLanguageOption
        Else
            cmbLanguage.SelectedIndex = 0
        End If
        SecondLanguageOption = My.Settings.Language2

        cmbLanguage.SelectedIndex = SecondLanguageOption
        ShowLanguages()
    End Sub

    ''' <summary>
    ''' Index 0 or -1 leaves Label1 unchanged here; the SelectedIndexChanged handler clears it for
    ''' 0.
    ''' </summary>
    Sub ShowLanguages()
        If cmbLanguage.SelectedIndex = 1 Then
            Label1.Text = "उदाहरण: यह हिंदी भाषा है" '...hindi
        End If
        If cmbLanguage.SelectedIndex = 2 Then
            Label1.Text = "ਉਦਾਹਰਣ: ਇਹ ਪੰਜਾਬੀ ਭਾਸ਼ਾ ਹੈ" '...punjabi
        End If
        If cmbLanguage.SelectedIndex = 3 Then
            Label1.Text = "உதாரணம்: இது தமிழ் மொழி." '....tamil
        End If
    End Sub
    ''' <summary>
    ''' These handlers ignore whether their button was checked or unchecked, so DateForm ends on
    ''' whichever one runs last. MMM gives the culture's abbreviated month name and "/" is the
    ''' culture's date separator, so the example text depends on the current culture.
    ''' </summary>
    Private Sub rdDDMMYY_CheckedChanged(sender As Object, e As EventArgs) Handles rbddMMyyyy.CheckedChanged
        DateForm = "dd/MM/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Date.Today.ToString(DateForm)
    End Sub

    Private Sub rdMMDDYY_CheckedChanged(sender As Object, e As EventArgs) Handles rbMMddyyyy.CheckedChanged
        DateForm = "MM/dd/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Date.Today.ToString(DateForm)
    End Sub

    Private Sub rdYYMMDD_CheckedChanged(sender As Object, e As EventArgs) Handles rbyyyyMMdd.CheckedChanged
        DateForm = "yyyy/MM/dd"
        lblDateFormExample.Text = "Example: Today is " & Date.Today.ToString(DateForm)
    End Sub

    Private Sub rbddMMMyyyy_CheckedChanged(sender As Object, e As EventArgs) Handles rbddMMMyyyy.CheckedChanged
        DateForm = "dd/MMM/yyyy"
        lblDateFormExample.Text = "Example: Today is " & Date.Today.ToString(DateForm)
    End Sub

    Private Sub cmdSaveOrg_Click(sender As Object, e As EventArgs) Handles cmdSaveOrg.Click
        Try

            ' Only exactly empty text is refused; a name or first line made of spaces passes.
            If txtName.Text = "" Then
                MsgBox("Organisation Name is mendatory", MsgBoxStyle.OkOnly, "RMSA400")
                txtName.Focus()
                Exit Sub
            End If
            If txtAdd1.Text = "" Then
                MsgBox("First Line of Address is mendatory", MsgBoxStyle.OkOnly, "RMSA400")
                txtAdd1.Focus()
                Exit Sub
            End If

            Open_rsOrg()
            ' The table is used as a single row: an empty table gets a new row, and otherwise the
            ' first row is overwritten.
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

            ' A name that equals the placeholder after trimming is published as empty, while both
            ' address lines are published exactly as stored.
            If Trim(rsOrg.Fields("orgname").Value) <> "Replace this text with Your Company Name" Then
                OrgName = rsOrg.Fields("orgname").Value
            Else
                OrgName = ""
            End If
            OrgAdd1 = rsOrg.Fields("add1").Value
            OrgAdd2 = rsOrg.Fields("add2").Value
            frmMain.lblUser.Text = "User: " + OrgName
            frmMain.Text = FormText + "; User=" + OrgName
            Close_rsOrg()
        Catch ex As Exception
            ' An exception here skips Close_rsOrg, so any pending edit is dropped and the recordset
            ' and connection are closed here.
            If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then
                If rsOrg.EditMode <> ADODB.EditModeEnum.adEditNone Then rsOrg.CancelUpdate()
                rsOrg.Close()
            End If
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
            MessageBox.Show("Error: " + ex.Message)
        End Try
    End Sub

    Private Sub cmdSaveDDMMYY_Click(sender As Object, e As EventArgs) Handles cmdSaveDDMMYY.Click
        '...save date format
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
        lblDateFormExample.Text = "Today is " & Date.Today.ToString(DateForm)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' The shared recordset and connection are closed before the form goes away.
        If rsOrg.State = ADODB.ObjectStateEnum.adStateOpen Then rsOrg.Close()
        If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
        Me.Close()

    End Sub

    Private Sub cmdSaveLanguage_Click(sender As Object, e As EventArgs) Handles cmdSaveLanguage.Click
        ' With no item selected (-1), the stored option becomes 0, the same as "None".
        If cmbLanguage.SelectedIndex >= 0 Then
            SecondLanguageOption = cmbLanguage.SelectedIndex
            My.Settings.Language2 = SecondLanguageOption
        Else
            SecondLanguageOption = 0
            My.Settings.Language2 = 0
        End If
        My.Settings.Save()


        Select Case SecondLanguageOption
            Case 0
                MsgBox("None selected ")
            Case 1
                MsgBox("आपने हिंदी भाषा का चयन किया है।") '...hindi
            Case 2
                MsgBox("ਤੁਸੀਂ ਪੰਜਾਬੀ ਭਾਸ਼ਾ ਚੁਣੀ ਹੈ।") '...punjabi
            Case 3
                MsgBox("நீங்கள் தமிழ் மொழியைத் தேர்ந்தெடுத்துள்ளீர்கள்.")
        End Select

    End Sub

    Private Sub cmbLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLanguage.SelectedIndexChanged
        ' The text is cleared here because ShowLanguages sets nothing for "None".
        If cmbLanguage.SelectedIndex = 0 Then
            Label1.Text = ""
        End If
        ShowLanguages()
    End Sub
End Class
