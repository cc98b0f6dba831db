' Sets up the control plan form on load: the load handler sizes and lays out the form, fills the
' mark and method combo boxes, resets the form to new-plan defaults, then prepares the revision,
' control plan, operation and parts grids and the CM panel. SetDefaults sets the shared flags
' isNewCP and isNewRev, clears SelectedPartRecord and mPartID, and blanks the message labels.
Imports System.Management
Imports System.Windows.Forms.ListView

Imports ADODB
Imports office = Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

#Region "Control Plan"
    'errors from 0800 to 0830

#Region "Form Layout"
    Sub Explanation()

    End Sub

    Private Sub frmCP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResizeForm(Me)
        Call FormLayout()
        ' The mark combo is filled before SetDefaults runs, so SetDefaults can select its first
        ' item; if the list is empty, nothing is selected.
        Call FillcmbSCMark()
        Call FillcmbEMethods()
        Call SetDefaults()
        Call ShowCMDButtons()
        Call SetGridRev()
        Call SetGridCP()
        Call SetGridOPNO()
        Call SetAndFillGridParts()
        Call PopulatePnlCM()

    End Sub

    Sub SetDefaults()
        isNewCP = True      'first ever simulation!
        isNewRev = True
        SelectedPartRecord = 0
        mPartID = ""

        ' Duplicate and delete start disabled, along with the cleared part selection above.
        cmdDuplicateCP.Enabled = False
        cmdDeleteCP.Enabled = False


        ' All three date pickers use the DateForm format and start at today's date.
        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = Date.Today

        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = Date.Today

        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        ' Setting SelectedIndex to 0 needs at least one item in the list, or it throws
        ' ArgumentOutOfRangeException.
        cmbReasons.SelectedIndex = 0


        cmbType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbType.SelectedIndex = 0

        cmbSCMark.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0

        dtOrigDate.Format = DateTimePickerFormat.Custom
        dtOrigDate.CustomFormat = DateForm
        dtOrigDate.Value = Date.Today

        lblMsg1.Text = ""
        lblMsg2.Text = ""
        lblPanel2.Text = "."          'invis dot
        lblMsgPanel1.Text = ""
        lblSCMark.Text = ""

        lblInteger.Visible = False    ''  this is temporary won't be seen by usr


        cmbType.SelectedIndex = 0


        ' The operation grid and both panels start disabled; nothing in this method enables them
        ' again.
        gridOPNo.Enabled = False
        Panel21.Enabled = False
        Panel22.Enabled = False


        pnlCM.Visible = False

        pnlRP.Visible = False
        cbPrintEPNo.Checked = False

        lbl8.Text = ""
        lbl8.BorderStyle = System.Windows.Forms.BorderStyle.None

        lblECNo.Enabled = False
        txtECNo.Enabled = False

    End Sub

#End Region

#End Region

End Class
