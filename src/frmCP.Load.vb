Option Strict Off
Option Explicit On
Partial Public Class frmCP
	Inherits System.Windows.Forms.Form

    Public Sub Explanation()

    End Sub

    ''' <summary>
    ''' The fill calls run before SetDefaults on purpose. This lets the item-count guard on
    ''' cmbSCMark in SetDefaults find the loaded items and select the first one. The grids are built
    ''' only after the defaults are set.
    ''' </summary>
    Private Sub frmCP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)                            'form size
        FormLayout()                              'set form layout
        FillcmbSCMark()                           'fill combobox SCMark
        FillcmbEMethods()                         'fill combobox Emethods
        SetDefaults()                             'set defauls for frmCP
        ShowCMDButtons()                          'show commandbuttons
        SetGridRev()                              'set the grid with revisions
        SetGridCP()
        SetGridOPNO()
        SetAndFillGridParts()                     'set gridParts
        PopulatePnlCM()
    End Sub
    ''' <summary>
    ''' Public, so the screen can be reset to a blank plan at any time, not only when the form
    ''' loads.
    ''' </summary>
    Public Sub SetDefaults()
        isNewCP = True
        isNewRev = True
        ' A record of 0 and an empty part ID together mean no part is chosen. For that reason copy
        ' and delete are disabled just below.
        SelectedPartRecord = 0
        mPartID = ""
        cmdDuplicateCP.Enabled = False
        cmdDeleteCP.Enabled = False
        ' All three date pickers use the same DateForm custom format and start at today. The
        ' Format property must be Custom, or CustomFormat is ignored.
        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = Date.Today
        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = Date.Today
        ' DropDownList stops the user typing free text, so only listed reasons can be picked.
        ' Setting SelectedIndex to 0 needs at least one item in the list; on an empty list it
        ' raises ArgumentOutOfRangeException.
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        cmbReasons.SelectedIndex = 0
        cmbType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbType.SelectedIndex = 0
        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        ' Unlike cmbReasons and cmbType, this list is checked for items first. So an empty result
        ' from FillcmbSCMark leaves it with no selection instead of failing.
        If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0
        dtOrigDate.Format = DateTimePickerFormat.Custom
        dtOrigDate.CustomFormat = DateForm
        dtOrigDate.Value = Date.Today
        ' The message labels are cleared, so no text from an earlier plan stays on screen after a
        ' reset.
        lblMsg1.Text = ""
        lblMsg2.Text = ""
        lblPanel2.Text = "."
        lblMsgPanel1.Text = ""
        lblSCMark.Text = ""
        lblInteger.Visible = False
        cmbType.SelectedIndex = 0

        ' The operation grid and both sub-panels stay disabled, and the CM and RP panels stay
        ' hidden. They remain so until the code elsewhere enables or shows them.
        gridOPNo.Enabled = False
        Panel21.Enabled = False
        Panel22.Enabled = False
        pnlCM.Visible = False
        pnlRP.Visible = False
        cbPrintEPNo.Checked = False
        lbl8.Text = ""
        lbl8.BorderStyle = BorderStyle.None     'don't show border when empty
        ' The EC number label and text box both start disabled, so no EC number can be entered on
        ' a blank plan.
        lblECNo.Enabled = False
        txtECNo.Enabled = False
    End Sub
End Class
