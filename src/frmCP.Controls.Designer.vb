Partial Class frmCP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.gridParts = New System.Windows.Forms.DataGridView()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.cmdHide = New System.Windows.Forms.Button()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.ControlPlan = New System.Windows.Forms.TabPage()
        Me.Revision = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gridOPNo = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblPanel1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPartID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPartName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPartNo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtModel = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtModelYear = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPlatform = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDrgNo = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDrgRevNo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtKeyDate = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dtOriginDate = New System.Windows.Forms.DateTimePicker()
        Me.lblMsgPanel1 = New System.Windows.Forms.Label()
        Me.lblPanel2 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.pnlCM = New System.Windows.Forms.Panel()
        Me.pnlRP = New System.Windows.Forms.Panel()
        Me.GridCP = New System.Windows.Forms.DataGridView()
        Me.lblChNo = New System.Windows.Forms.Label()
        Me.txtChNo = New System.Windows.Forms.TextBox()
        Me.lblInteger = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCh = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtSpec = New System.Windows.Forms.TextBox()
        Me.txtPower2 = New System.Windows.Forms.Button()
        Me.txtPower3 = New System.Windows.Forms.Button()
        Me.cmdDegree = New System.Windows.Forms.Button()
        Me.cmdPlusMinus = New System.Windows.Forms.Button()
        Me.cmdMu = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmbSCMark = New System.Windows.Forms.ComboBox()
        Me.lblSCMark = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbEMethods = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSampleSize = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFreq = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtControlMethod = New System.Windows.Forms.TextBox()
        Me.cmdShowpnlCM = New System.Windows.Forms.Button()
        Me.cmdClean1 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRP = New System.Windows.Forms.TextBox()
        Me.cmdShowpnlRP = New System.Windows.Forms.Button()
        Me.cmdClean2 = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtOwner = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtEPNo = New System.Windows.Forms.TextBox()
        Me.cmdNewCP = New System.Windows.Forms.Button()
        Me.cmdSaveCP = New System.Windows.Forms.Button()
        Me.cmdDuplicateCP = New System.Windows.Forms.Button()
        Me.cmdDeleteCP = New System.Windows.Forms.Button()
        Me.lblNECP = New System.Windows.Forms.Label()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.cbCM1 = New System.Windows.Forms.CheckBox()
        Me.cbCM2 = New System.Windows.Forms.CheckBox()
        Me.cbCM3 = New System.Windows.Forms.CheckBox()
        Me.cbCM4 = New System.Windows.Forms.CheckBox()
        Me.cbCM5 = New System.Windows.Forms.CheckBox()
        Me.cbCM6 = New System.Windows.Forms.CheckBox()
        Me.cbCM7 = New System.Windows.Forms.CheckBox()
        Me.cbCM8 = New System.Windows.Forms.CheckBox()
        Me.cbCM9 = New System.Windows.Forms.CheckBox()
        Me.cbCM10 = New System.Windows.Forms.CheckBox()
        Me.cbCM11 = New System.Windows.Forms.CheckBox()
        Me.cbCM12 = New System.Windows.Forms.CheckBox()
        Me.cbCM13 = New System.Windows.Forms.CheckBox()
        Me.cbCM14 = New System.Windows.Forms.CheckBox()
        Me.cbCM15 = New System.Windows.Forms.CheckBox()
        Me.cbCM16 = New System.Windows.Forms.CheckBox()
        Me.cbCM17 = New System.Windows.Forms.CheckBox()
        Me.cbCM18 = New System.Windows.Forms.CheckBox()
        Me.cbCM19 = New System.Windows.Forms.CheckBox()
        Me.cbCM20 = New System.Windows.Forms.CheckBox()
        Me.cbCM21 = New System.Windows.Forms.CheckBox()
        Me.cbCM22 = New System.Windows.Forms.CheckBox()
        Me.cmdClosepnlCM = New System.Windows.Forms.Button()
        Me.cbRP1 = New System.Windows.Forms.CheckBox()
        Me.cbRP2 = New System.Windows.Forms.CheckBox()
        Me.cbRP3 = New System.Windows.Forms.CheckBox()
        Me.cbRP4 = New System.Windows.Forms.CheckBox()
        Me.cbRP5 = New System.Windows.Forms.CheckBox()
        Me.cbRP6 = New System.Windows.Forms.CheckBox()
        Me.cbRP7 = New System.Windows.Forms.CheckBox()
        Me.cbRP8 = New System.Windows.Forms.CheckBox()
        Me.cbRP9 = New System.Windows.Forms.CheckBox()
        Me.cbRP10 = New System.Windows.Forms.CheckBox()
        Me.cbRP11 = New System.Windows.Forms.CheckBox()
        Me.cbRP12 = New System.Windows.Forms.CheckBox()
        Me.cbRP13 = New System.Windows.Forms.CheckBox()
        Me.cbRP14 = New System.Windows.Forms.CheckBox()
        Me.cbRP15 = New System.Windows.Forms.CheckBox()
        Me.cbRP16 = New System.Windows.Forms.CheckBox()
        Me.cbRP17 = New System.Windows.Forms.CheckBox()
        Me.cbRP18 = New System.Windows.Forms.CheckBox()
        Me.cbRP19 = New System.Windows.Forms.CheckBox()
        Me.cbRP20 = New System.Windows.Forms.CheckBox()
        Me.cmdClosepnlRP = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblPanel3 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CB1 = New System.Windows.Forms.CheckBox()
        Me.CB2 = New System.Windows.Forms.CheckBox()
        Me.CB3 = New System.Windows.Forms.CheckBox()
        Me.CB4 = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtCPNo = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.dtOrigDate = New System.Windows.Forms.DateTimePicker()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtFormatNo = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtCPRevNo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DtRevDate = New System.Windows.Forms.DateTimePicker()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtFormatRevNo = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmbReasons = New System.Windows.Forms.ComboBox()
        Me.lblECNo = New System.Windows.Forms.Label()
        Me.txtECNo = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtFormatEffDate = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKeyName = New System.Windows.Forms.TextBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.cmdRevNew = New System.Windows.Forms.Button()
        Me.cmdRevSave = New System.Windows.Forms.Button()
        Me.cmdRevDuplicate = New System.Windows.Forms.Button()
        Me.cmdRevDelete = New System.Windows.Forms.Button()
        Me.lblNERev = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtKeyPhone = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSuppAppDate = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCustEnggAppDate = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtCustQAAppDate = New System.Windows.Forms.TextBox()
        Me.lblOthAppDate = New System.Windows.Forms.Label()
        Me.txtOtherAppDate = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GridRev = New System.Windows.Forms.DataGridView()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmdExportCP = New System.Windows.Forms.Button()
        Me.cbPrintEPNo = New System.Windows.Forms.CheckBox()
        Me.cmdExportCAids = New System.Windows.Forms.Button()
        Me.cmdProductAudit = New System.Windows.Forms.Button()
        Me.lblMsg2 = New System.Windows.Forms.Label()
        Me.TC1.SuspendLayout()
        Me.ControlPlan.SuspendLayout()
        Me.Revision.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.pnlCM.SuspendLayout()
        Me.pnlRP.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridRev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'lblMain
        Me.lblMain.BackColor = System.Drawing.Color.DimGray
        Me.lblMain.ForeColor = System.Drawing.Color.White
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblMain.Location = New System.Drawing.Point(8, 5)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(1000, 20)
        Me.lblMain.Text = "Control plan"
        'cmdExit
        Me.cmdExit.Location = New System.Drawing.Point(1010, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.Text = "E&xit"
        'gridParts
        Me.gridParts.Location = New System.Drawing.Point(5, 30)
        Me.gridParts.Name = "gridParts"
        Me.gridParts.Size = New System.Drawing.Size(120, 600)
        'cmdShow
        Me.cmdShow.Location = New System.Drawing.Point(5, 640)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(120, 25)
        Me.cmdShow.Text = "Show List"
        'cmdHide
        Me.cmdHide.Location = New System.Drawing.Point(5, 670)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(120, 25)
        Me.cmdHide.Text = "Hide List"
        'TC1
        Me.TC1.Controls.Add(Me.ControlPlan)
        Me.TC1.Controls.Add(Me.Revision)
        Me.TC1.Location = New System.Drawing.Point(130, 30)
        Me.TC1.Name = "TC1"
        Me.TC1.Size = New System.Drawing.Size(1380, 800)
        'ControlPlan
        Me.ControlPlan.Controls.Add(Me.Panel1)
        Me.ControlPlan.Controls.Add(Me.gridOPNo)
        Me.ControlPlan.Controls.Add(Me.Panel2)
        Me.ControlPlan.Location = New System.Drawing.Point(4, 29)
        Me.ControlPlan.Name = "ControlPlan"
        Me.ControlPlan.Size = New System.Drawing.Size(1372, 767)
        Me.ControlPlan.Text = "Control Plan"
        'Revision
        Me.Revision.Controls.Add(Me.Panel3)
        Me.Revision.Controls.Add(Me.Panel4)
        Me.Revision.Location = New System.Drawing.Point(4, 29)
        Me.Revision.Name = "Revision"
        Me.Revision.Size = New System.Drawing.Size(1372, 767)
        Me.Revision.Text = "Revision"
        'Panel1
        Me.Panel1.Controls.Add(Me.lblPanel1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtPartID)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtLocation)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.lbl8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtPartName)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtPartNo)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtModel)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtModelYear)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtPlatform)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txtDrgNo)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.txtDrgRevNo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.dtKeyDate)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.dtOriginDate)
        Me.Panel1.Controls.Add(Me.lblMsgPanel1)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(336, 700)
        'gridOPNo
        Me.gridOPNo.Location = New System.Drawing.Point(343, 3)
        Me.gridOPNo.Name = "gridOPNo"
        Me.gridOPNo.Size = New System.Drawing.Size(64, 700)
        'Panel2
        Me.Panel2.Controls.Add(Me.lblPanel2)
        Me.Panel2.Controls.Add(Me.Panel21)
        Me.Panel2.Controls.Add(Me.Panel22)
        Me.Panel2.Controls.Add(Me.pnlCM)
        Me.Panel2.Controls.Add(Me.pnlRP)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(409, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(960, 700)
        'lblPanel1
        Me.lblPanel1.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel1.ForeColor = System.Drawing.Color.White
        Me.lblPanel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPanel1.Location = New System.Drawing.Point(67, 2)
        Me.lblPanel1.Name = "lblPanel1"
        Me.lblPanel1.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel1.Text = "Part Details"
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 14)
        Me.Label9.Text = "Part ID (Unique)"
        'txtPartID
        Me.txtPartID.Location = New System.Drawing.Point(116, 51)
        Me.txtPartID.Name = "txtPartID"
        Me.txtPartID.Size = New System.Drawing.Size(140, 22)
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(74, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 14)
        Me.Label1.Text = "Enter PartID and press 'Enter' to search"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 14)
        Me.Label2.Text = "Plant Location"
        'txtLocation
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(116, 103)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(140, 22)
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 14)
        Me.Label3.Text = "Customer"
        'Label24
        Me.Label24.Location = New System.Drawing.Point(9, 147)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(105, 45)
        Me.Label24.Text = "(Name, Location, Supplier Code)"
        'lbl8
        Me.lbl8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl8.Location = New System.Drawing.Point(116, 129)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(200, 75)
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 207)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 14)
        Me.Label5.Text = "Part Name"
        'txtPartName
        Me.txtPartName.Enabled = False
        Me.txtPartName.Location = New System.Drawing.Point(116, 207)
        Me.txtPartName.Name = "txtPartName"
        Me.txtPartName.Size = New System.Drawing.Size(140, 22)
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 233)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 14)
        Me.Label15.Text = "Part Number"
        'txtPartNo
        Me.txtPartNo.Location = New System.Drawing.Point(116, 233)
        Me.txtPartNo.Name = "txtPartNo"
        Me.txtPartNo.Size = New System.Drawing.Size(140, 22)
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 259)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 14)
        Me.Label13.Text = "Model"
        'txtModel
        Me.txtModel.Enabled = False
        Me.txtModel.Location = New System.Drawing.Point(116, 259)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.Size = New System.Drawing.Size(140, 22)
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 285)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 14)
        Me.Label4.Text = "Model Year"
        'txtModelYear
        Me.txtModelYear.Enabled = False
        Me.txtModelYear.Location = New System.Drawing.Point(116, 285)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.Size = New System.Drawing.Size(140, 22)
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 311)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 14)
        Me.Label12.Text = "Platform"
        'txtPlatform
        Me.txtPlatform.Enabled = False
        Me.txtPlatform.Location = New System.Drawing.Point(116, 311)
        Me.txtPlatform.Name = "txtPlatform"
        Me.txtPlatform.Size = New System.Drawing.Size(140, 22)
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 337)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 14)
        Me.Label16.Text = "Drg. No."
        'txtDrgNo
        Me.txtDrgNo.Enabled = False
        Me.txtDrgNo.Location = New System.Drawing.Point(116, 337)
        Me.txtDrgNo.Name = "txtDrgNo"
        Me.txtDrgNo.Size = New System.Drawing.Size(140, 22)
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 363)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(105, 14)
        Me.Label17.Text = "Drg. Rev. No."
        'txtDrgRevNo
        Me.txtDrgRevNo.Enabled = False
        Me.txtDrgRevNo.Location = New System.Drawing.Point(116, 363)
        Me.txtDrgRevNo.Name = "txtDrgRevNo"
        Me.txtDrgRevNo.Size = New System.Drawing.Size(140, 22)
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 389)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 14)
        Me.Label6.Text = "Key Date"
        'dtKeyDate
        Me.dtKeyDate.Enabled = False
        Me.dtKeyDate.Location = New System.Drawing.Point(116, 389)
        Me.dtKeyDate.Name = "dtKeyDate"
        Me.dtKeyDate.Size = New System.Drawing.Size(140, 22)
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 415)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(105, 14)
        Me.Label18.Text = "Origin Date"
        'dtOriginDate
        Me.dtOriginDate.Enabled = False
        Me.dtOriginDate.Location = New System.Drawing.Point(116, 415)
        Me.dtOriginDate.Name = "dtOriginDate"
        Me.dtOriginDate.Size = New System.Drawing.Size(140, 22)
        'lblMsgPanel1
        Me.lblMsgPanel1.ForeColor = System.Drawing.Color.Red
        Me.lblMsgPanel1.Location = New System.Drawing.Point(9, 447)
        Me.lblMsgPanel1.Name = "lblMsgPanel1"
        Me.lblMsgPanel1.Size = New System.Drawing.Size(320, 40)
        'lblPanel2
        Me.lblPanel2.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel2.ForeColor = System.Drawing.Color.White
        Me.lblPanel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPanel2.Location = New System.Drawing.Point(2, 0)
        Me.lblPanel2.Name = "lblPanel2"
        Me.lblPanel2.Size = New System.Drawing.Size(950, 20)
        Me.lblPanel2.Text = "."
        'Panel21
        Me.Panel21.Controls.Add(Me.lblChNo)
        Me.Panel21.Controls.Add(Me.txtChNo)
        Me.Panel21.Controls.Add(Me.lblInteger)
        Me.Panel21.Controls.Add(Me.Label22)
        Me.Panel21.Controls.Add(Me.cmbType)
        Me.Panel21.Controls.Add(Me.Label23)
        Me.Panel21.Controls.Add(Me.txtCh)
        Me.Panel21.Controls.Add(Me.Label25)
        Me.Panel21.Controls.Add(Me.txtSpec)
        Me.Panel21.Controls.Add(Me.txtPower2)
        Me.Panel21.Controls.Add(Me.txtPower3)
        Me.Panel21.Controls.Add(Me.cmdDegree)
        Me.Panel21.Controls.Add(Me.cmdPlusMinus)
        Me.Panel21.Controls.Add(Me.cmdMu)
        Me.Panel21.Controls.Add(Me.Label26)
        Me.Panel21.Controls.Add(Me.cmbSCMark)
        Me.Panel21.Controls.Add(Me.lblSCMark)
        Me.Panel21.Controls.Add(Me.Label27)
        Me.Panel21.Controls.Add(Me.cmbEMethods)
        Me.Panel21.Controls.Add(Me.Label28)
        Me.Panel21.Controls.Add(Me.txtSampleSize)
        Me.Panel21.Controls.Add(Me.Label7)
        Me.Panel21.Controls.Add(Me.txtFreq)
        Me.Panel21.Controls.Add(Me.Label10)
        Me.Panel21.Controls.Add(Me.txtControlMethod)
        Me.Panel21.Controls.Add(Me.cmdShowpnlCM)
        Me.Panel21.Controls.Add(Me.cmdClean1)
        Me.Panel21.Controls.Add(Me.Label11)
        Me.Panel21.Controls.Add(Me.txtRP)
        Me.Panel21.Controls.Add(Me.cmdShowpnlRP)
        Me.Panel21.Controls.Add(Me.cmdClean2)
        Me.Panel21.Controls.Add(Me.Label41)
        Me.Panel21.Controls.Add(Me.txtOwner)
        Me.Panel21.Controls.Add(Me.Label36)
        Me.Panel21.Controls.Add(Me.txtEPNo)
        Me.Panel21.Controls.Add(Me.cmdNewCP)
        Me.Panel21.Controls.Add(Me.cmdSaveCP)
        Me.Panel21.Controls.Add(Me.cmdDuplicateCP)
        Me.Panel21.Controls.Add(Me.cmdDeleteCP)
        Me.Panel21.Controls.Add(Me.lblNECP)
        Me.Panel21.Controls.Add(Me.lblMsg1)
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel21.Location = New System.Drawing.Point(2, 22)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(950, 400)
        'Panel22
        Me.Panel22.Controls.Add(Me.GridCP)
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Location = New System.Drawing.Point(2, 424)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(950, 270)
        'pnlCM
        Me.pnlCM.Controls.Add(Me.cbCM1)
        Me.pnlCM.Controls.Add(Me.cbCM2)
        Me.pnlCM.Controls.Add(Me.cbCM3)
        Me.pnlCM.Controls.Add(Me.cbCM4)
        Me.pnlCM.Controls.Add(Me.cbCM5)
        Me.pnlCM.Controls.Add(Me.cbCM6)
        Me.pnlCM.Controls.Add(Me.cbCM7)
        Me.pnlCM.Controls.Add(Me.cbCM8)
        Me.pnlCM.Controls.Add(Me.cbCM9)
        Me.pnlCM.Controls.Add(Me.cbCM10)
        Me.pnlCM.Controls.Add(Me.cbCM11)
        Me.pnlCM.Controls.Add(Me.cbCM12)
        Me.pnlCM.Controls.Add(Me.cbCM13)
        Me.pnlCM.Controls.Add(Me.cbCM14)
        Me.pnlCM.Controls.Add(Me.cbCM15)
        Me.pnlCM.Controls.Add(Me.cbCM16)
        Me.pnlCM.Controls.Add(Me.cbCM17)
        Me.pnlCM.Controls.Add(Me.cbCM18)
        Me.pnlCM.Controls.Add(Me.cbCM19)
        Me.pnlCM.Controls.Add(Me.cbCM20)
        Me.pnlCM.Controls.Add(Me.cbCM21)
        Me.pnlCM.Controls.Add(Me.cbCM22)
        Me.pnlCM.Controls.Add(Me.cmdClosepnlCM)
        Me.pnlCM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCM.BackColor = System.Drawing.Color.LightYellow
        Me.pnlCM.Location = New System.Drawing.Point(36, 10)
        Me.pnlCM.Name = "pnlCM"
        Me.pnlCM.Size = New System.Drawing.Size(560, 330)
        'pnlRP
        Me.pnlRP.Controls.Add(Me.cbRP1)
        Me.pnlRP.Controls.Add(Me.cbRP2)
        Me.pnlRP.Controls.Add(Me.cbRP3)
        Me.pnlRP.Controls.Add(Me.cbRP4)
        Me.pnlRP.Controls.Add(Me.cbRP5)
        Me.pnlRP.Controls.Add(Me.cbRP6)
        Me.pnlRP.Controls.Add(Me.cbRP7)
        Me.pnlRP.Controls.Add(Me.cbRP8)
        Me.pnlRP.Controls.Add(Me.cbRP9)
        Me.pnlRP.Controls.Add(Me.cbRP10)
        Me.pnlRP.Controls.Add(Me.cbRP11)
        Me.pnlRP.Controls.Add(Me.cbRP12)
        Me.pnlRP.Controls.Add(Me.cbRP13)
        Me.pnlRP.Controls.Add(Me.cbRP14)
        Me.pnlRP.Controls.Add(Me.cbRP15)
        Me.pnlRP.Controls.Add(Me.cbRP16)
        Me.pnlRP.Controls.Add(Me.cbRP17)
        Me.pnlRP.Controls.Add(Me.cbRP18)
        Me.pnlRP.Controls.Add(Me.cbRP19)
        Me.pnlRP.Controls.Add(Me.cbRP20)
        Me.pnlRP.Controls.Add(Me.cmdClosepnlRP)
        Me.pnlRP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRP.BackColor = System.Drawing.Color.LightYellow
        Me.pnlRP.Location = New System.Drawing.Point(36, 10)
        Me.pnlRP.Name = "pnlRP"
        Me.pnlRP.Size = New System.Drawing.Size(560, 330)
        'GridCP
        Me.GridCP.Location = New System.Drawing.Point(2, 2)
        Me.GridCP.Name = "GridCP"
        Me.GridCP.Size = New System.Drawing.Size(930, 260)
        'lblChNo
        Me.lblChNo.AutoSize = True
        Me.lblChNo.Location = New System.Drawing.Point(5, 8)
        Me.lblChNo.Name = "lblChNo"
        Me.lblChNo.Size = New System.Drawing.Size(100, 14)
        Me.lblChNo.Text = "Ch. No."
        'txtChNo
        Me.txtChNo.Location = New System.Drawing.Point(108, 8)
        Me.txtChNo.Name = "txtChNo"
        Me.txtChNo.Size = New System.Drawing.Size(240, 22)
        'lblInteger
        Me.lblInteger.ForeColor = System.Drawing.Color.Red
        Me.lblInteger.Location = New System.Drawing.Point(352, 8)
        Me.lblInteger.Name = "lblInteger"
        Me.lblInteger.Size = New System.Drawing.Size(45, 48)
        Me.lblInteger.Text = "Only integer values"
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 14)
        Me.Label22.Text = "Type"
        'cmbType
        Me.cmbType.Items.AddRange(New Object() {"Product", "Process"})
        Me.cmbType.Location = New System.Drawing.Point(108, 36)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(240, 22)
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(5, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 14)
        Me.Label23.Text = "Characteristic"
        'txtCh
        Me.txtCh.Multiline = True
        Me.txtCh.Location = New System.Drawing.Point(108, 64)
        Me.txtCh.Name = "txtCh"
        Me.txtCh.Size = New System.Drawing.Size(240, 52)
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(5, 122)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 14)
        Me.Label25.Text = "Specification"
        'txtSpec
        Me.txtSpec.Location = New System.Drawing.Point(108, 122)
        Me.txtSpec.Name = "txtSpec"
        Me.txtSpec.Size = New System.Drawing.Size(240, 22)
        'txtPower2
        Me.txtPower2.Location = New System.Drawing.Point(108, 146)
        Me.txtPower2.Name = "txtPower2"
        Me.txtPower2.Size = New System.Drawing.Size(30, 22)
        Me.txtPower2.Text = "²"
        'txtPower3
        Me.txtPower3.Location = New System.Drawing.Point(140, 146)
        Me.txtPower3.Name = "txtPower3"
        Me.txtPower3.Size = New System.Drawing.Size(30, 22)
        Me.txtPower3.Text = "³"
        'cmdDegree
        Me.cmdDegree.Location = New System.Drawing.Point(172, 146)
        Me.cmdDegree.Name = "cmdDegree"
        Me.cmdDegree.Size = New System.Drawing.Size(30, 22)
        Me.cmdDegree.Text = "°"
        'cmdPlusMinus
        Me.cmdPlusMinus.Location = New System.Drawing.Point(204, 146)
        Me.cmdPlusMinus.Name = "cmdPlusMinus"
        Me.cmdPlusMinus.Size = New System.Drawing.Size(30, 22)
        Me.cmdPlusMinus.Text = "±"
        'cmdMu
        Me.cmdMu.Location = New System.Drawing.Point(236, 146)
        Me.cmdMu.Name = "cmdMu"
        Me.cmdMu.Size = New System.Drawing.Size(30, 22)
        Me.cmdMu.Text = "µ"
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(5, 174)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 14)
        Me.Label26.Text = "S/C Mark"
        'cmbSCMark
        Me.cmbSCMark.Location = New System.Drawing.Point(108, 174)
        Me.cmbSCMark.Name = "cmbSCMark"
        Me.cmbSCMark.Size = New System.Drawing.Size(240, 22)
        'lblSCMark
        Me.lblSCMark.Location = New System.Drawing.Point(108, 198)
        Me.lblSCMark.Name = "lblSCMark"
        Me.lblSCMark.Size = New System.Drawing.Size(240, 20)
        'Label27
        Me.Label27.Location = New System.Drawing.Point(5, 222)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 28)
        Me.Label27.Text = "Evaluation Method"
        'cmbEMethods
        Me.cmbEMethods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEMethods.Location = New System.Drawing.Point(108, 222)
        Me.cmbEMethods.Name = "cmbEMethods"
        Me.cmbEMethods.Size = New System.Drawing.Size(240, 22)
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(400, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 14)
        Me.Label28.Text = "Sample Size"
        'txtSampleSize
        Me.txtSampleSize.Location = New System.Drawing.Point(505, 8)
        Me.txtSampleSize.Name = "txtSampleSize"
        Me.txtSampleSize.Size = New System.Drawing.Size(240, 22)
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 14)
        Me.Label7.Text = "Frequency"
        'txtFreq
        Me.txtFreq.Location = New System.Drawing.Point(505, 36)
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.Size = New System.Drawing.Size(240, 22)
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(400, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 14)
        Me.Label10.Text = "Control Method"
        'txtControlMethod
        Me.txtControlMethod.Multiline = True
        Me.txtControlMethod.Location = New System.Drawing.Point(505, 64)
        Me.txtControlMethod.Name = "txtControlMethod"
        Me.txtControlMethod.Size = New System.Drawing.Size(240, 52)
        'cmdShowpnlCM
        Me.cmdShowpnlCM.Location = New System.Drawing.Point(746, 64)
        Me.cmdShowpnlCM.Name = "cmdShowpnlCM"
        Me.cmdShowpnlCM.Size = New System.Drawing.Size(50, 24)
        Me.cmdShowpnlCM.Text = "List"
        'cmdClean1
        Me.cmdClean1.Location = New System.Drawing.Point(746, 89)
        Me.cmdClean1.Name = "cmdClean1"
        Me.cmdClean1.Size = New System.Drawing.Size(50, 24)
        Me.cmdClean1.Text = "Clean"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(400, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 14)
        Me.Label11.Text = "Reaction Plan"
        'txtRP
        Me.txtRP.Multiline = True
        Me.txtRP.Location = New System.Drawing.Point(505, 122)
        Me.txtRP.Name = "txtRP"
        Me.txtRP.Size = New System.Drawing.Size(240, 52)
        'cmdShowpnlRP
        Me.cmdShowpnlRP.Location = New System.Drawing.Point(746, 122)
        Me.cmdShowpnlRP.Name = "cmdShowpnlRP"
        Me.cmdShowpnlRP.Size = New System.Drawing.Size(50, 24)
        Me.cmdShowpnlRP.Text = "List"
        'cmdClean2
        Me.cmdClean2.Location = New System.Drawing.Point(746, 147)
        Me.cmdClean2.Name = "cmdClean2"
        Me.cmdClean2.Size = New System.Drawing.Size(50, 24)
        Me.cmdClean2.Text = "Clean"
        'Label41
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(400, 180)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(100, 14)
        Me.Label41.Text = "Owner"
        'txtOwner
        Me.txtOwner.Location = New System.Drawing.Point(505, 180)
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.Size = New System.Drawing.Size(240, 22)
        'Label36
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(400, 208)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 14)
        Me.Label36.Text = "Error Proof #"
        'txtEPNo
        Me.txtEPNo.Location = New System.Drawing.Point(505, 208)
        Me.txtEPNo.Name = "txtEPNo"
        Me.txtEPNo.Size = New System.Drawing.Size(240, 22)
        'cmdNewCP
        Me.cmdNewCP.Location = New System.Drawing.Point(810, 8)
        Me.cmdNewCP.Name = "cmdNewCP"
        Me.cmdNewCP.Size = New System.Drawing.Size(90, 25)
        Me.cmdNewCP.Text = "&New"
        'cmdSaveCP
        Me.cmdSaveCP.Location = New System.Drawing.Point(810, 38)
        Me.cmdSaveCP.Name = "cmdSaveCP"
        Me.cmdSaveCP.Size = New System.Drawing.Size(90, 25)
        Me.cmdSaveCP.Text = "&Save"
        'cmdDuplicateCP
        Me.cmdDuplicateCP.Location = New System.Drawing.Point(810, 68)
        Me.cmdDuplicateCP.Name = "cmdDuplicateCP"
        Me.cmdDuplicateCP.Size = New System.Drawing.Size(90, 25)
        Me.cmdDuplicateCP.Text = "Duplicate"
        'cmdDeleteCP
        Me.cmdDeleteCP.Location = New System.Drawing.Point(810, 98)
        Me.cmdDeleteCP.Name = "cmdDeleteCP"
        Me.cmdDeleteCP.Size = New System.Drawing.Size(90, 25)
        Me.cmdDeleteCP.Text = "Delete"
        'lblNECP
        Me.lblNECP.Location = New System.Drawing.Point(810, 130)
        Me.lblNECP.Name = "lblNECP"
        Me.lblNECP.Size = New System.Drawing.Size(200, 20)
        'lblMsg1
        Me.lblMsg1.ForeColor = System.Drawing.Color.Red
        Me.lblMsg1.Location = New System.Drawing.Point(810, 155)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(260, 80)
        'cbCM1
        Me.cbCM1.Location = New System.Drawing.Point(10, 10)
        Me.cbCM1.Name = "cbCM1"
        Me.cbCM1.Size = New System.Drawing.Size(260, 22)
        'cbCM2
        Me.cbCM2.Location = New System.Drawing.Point(10, 35)
        Me.cbCM2.Name = "cbCM2"
        Me.cbCM2.Size = New System.Drawing.Size(260, 22)
        'cbCM3
        Me.cbCM3.Location = New System.Drawing.Point(10, 60)
        Me.cbCM3.Name = "cbCM3"
        Me.cbCM3.Size = New System.Drawing.Size(260, 22)
        'cbCM4
        Me.cbCM4.Location = New System.Drawing.Point(10, 85)
        Me.cbCM4.Name = "cbCM4"
        Me.cbCM4.Size = New System.Drawing.Size(260, 22)
        'cbCM5
        Me.cbCM5.Location = New System.Drawing.Point(10, 110)
        Me.cbCM5.Name = "cbCM5"
        Me.cbCM5.Size = New System.Drawing.Size(260, 22)
        'cbCM6
        Me.cbCM6.Location = New System.Drawing.Point(10, 135)
        Me.cbCM6.Name = "cbCM6"
        Me.cbCM6.Size = New System.Drawing.Size(260, 22)
        'cbCM7
        Me.cbCM7.Location = New System.Drawing.Point(10, 160)
        Me.cbCM7.Name = "cbCM7"
        Me.cbCM7.Size = New System.Drawing.Size(260, 22)
        'cbCM8
        Me.cbCM8.Location = New System.Drawing.Point(10, 185)
        Me.cbCM8.Name = "cbCM8"
        Me.cbCM8.Size = New System.Drawing.Size(260, 22)
        'cbCM9
        Me.cbCM9.Location = New System.Drawing.Point(10, 210)
        Me.cbCM9.Name = "cbCM9"
        Me.cbCM9.Size = New System.Drawing.Size(260, 22)
        'cbCM10
        Me.cbCM10.Location = New System.Drawing.Point(10, 235)
        Me.cbCM10.Name = "cbCM10"
        Me.cbCM10.Size = New System.Drawing.Size(260, 22)
        'cbCM11
        Me.cbCM11.Location = New System.Drawing.Point(10, 260)
        Me.cbCM11.Name = "cbCM11"
        Me.cbCM11.Size = New System.Drawing.Size(260, 22)
        'cbCM12
        Me.cbCM12.Location = New System.Drawing.Point(280, 10)
        Me.cbCM12.Name = "cbCM12"
        Me.cbCM12.Size = New System.Drawing.Size(260, 22)
        'cbCM13
        Me.cbCM13.Location = New System.Drawing.Point(280, 35)
        Me.cbCM13.Name = "cbCM13"
        Me.cbCM13.Size = New System.Drawing.Size(260, 22)
        'cbCM14
        Me.cbCM14.Location = New System.Drawing.Point(280, 60)
        Me.cbCM14.Name = "cbCM14"
        Me.cbCM14.Size = New System.Drawing.Size(260, 22)
        'cbCM15
        Me.cbCM15.Location = New System.Drawing.Point(280, 85)
        Me.cbCM15.Name = "cbCM15"
        Me.cbCM15.Size = New System.Drawing.Size(260, 22)
        'cbCM16
        Me.cbCM16.Location = New System.Drawing.Point(280, 110)
        Me.cbCM16.Name = "cbCM16"
        Me.cbCM16.Size = New System.Drawing.Size(260, 22)
        'cbCM17
        Me.cbCM17.Location = New System.Drawing.Point(280, 135)
        Me.cbCM17.Name = "cbCM17"
        Me.cbCM17.Size = New System.Drawing.Size(260, 22)
        'cbCM18
        Me.cbCM18.Location = New System.Drawing.Point(280, 160)
        Me.cbCM18.Name = "cbCM18"
        Me.cbCM18.Size = New System.Drawing.Size(260, 22)
        'cbCM19
        Me.cbCM19.Location = New System.Drawing.Point(280, 185)
        Me.cbCM19.Name = "cbCM19"
        Me.cbCM19.Size = New System.Drawing.Size(260, 22)
        'cbCM20
        Me.cbCM20.Location = New System.Drawing.Point(280, 210)
        Me.cbCM20.Name = "cbCM20"
        Me.cbCM20.Size = New System.Drawing.Size(260, 22)
        'cbCM21
        Me.cbCM21.Location = New System.Drawing.Point(280, 235)
        Me.cbCM21.Name = "cbCM21"
        Me.cbCM21.Size = New System.Drawing.Size(260, 22)
        'cbCM22
        Me.cbCM22.Location = New System.Drawing.Point(280, 260)
        Me.cbCM22.Name = "cbCM22"
        Me.cbCM22.Size = New System.Drawing.Size(260, 22)
        'cmdClosepnlCM
        Me.cmdClosepnlCM.Location = New System.Drawing.Point(460, 295)
        Me.cmdClosepnlCM.Name = "cmdClosepnlCM"
        Me.cmdClosepnlCM.Size = New System.Drawing.Size(80, 25)
        Me.cmdClosepnlCM.Text = "Close"
        'cbRP1
        Me.cbRP1.Location = New System.Drawing.Point(10, 10)
        Me.cbRP1.Name = "cbRP1"
        Me.cbRP1.Size = New System.Drawing.Size(260, 22)
        Me.cbRP1.Text = "Stop the process"
        'cbRP2
        Me.cbRP2.Location = New System.Drawing.Point(10, 35)
        Me.cbRP2.Name = "cbRP2"
        Me.cbRP2.Size = New System.Drawing.Size(260, 22)
        Me.cbRP2.Text = "Inform the supervisor"
        'cbRP3
        Me.cbRP3.Location = New System.Drawing.Point(10, 60)
        Me.cbRP3.Name = "cbRP3"
        Me.cbRP3.Size = New System.Drawing.Size(260, 22)
        Me.cbRP3.Text = "Segregate suspect parts"
        'cbRP4
        Me.cbRP4.Location = New System.Drawing.Point(10, 85)
        Me.cbRP4.Name = "cbRP4"
        Me.cbRP4.Size = New System.Drawing.Size(260, 22)
        Me.cbRP4.Text = "Quarantine the lot"
        'cbRP5
        Me.cbRP5.Location = New System.Drawing.Point(10, 110)
        Me.cbRP5.Name = "cbRP5"
        Me.cbRP5.Size = New System.Drawing.Size(260, 22)
        Me.cbRP5.Text = "100% inspection"
        'cbRP6
        Me.cbRP6.Location = New System.Drawing.Point(10, 135)
        Me.cbRP6.Name = "cbRP6"
        Me.cbRP6.Size = New System.Drawing.Size(260, 22)
        Me.cbRP6.Text = "Rework"
        'cbRP7
        Me.cbRP7.Location = New System.Drawing.Point(10, 160)
        Me.cbRP7.Name = "cbRP7"
        Me.cbRP7.Size = New System.Drawing.Size(260, 22)
        Me.cbRP7.Text = "Scrap"
        'cbRP8
        Me.cbRP8.Location = New System.Drawing.Point(10, 185)
        Me.cbRP8.Name = "cbRP8"
        Me.cbRP8.Size = New System.Drawing.Size(260, 22)
        Me.cbRP8.Text = "Adjust the process"
        'cbRP9
        Me.cbRP9.Location = New System.Drawing.Point(10, 210)
        Me.cbRP9.Name = "cbRP9"
        Me.cbRP9.Size = New System.Drawing.Size(260, 22)
        Me.cbRP9.Text = "Replace the tool"
        'cbRP10
        Me.cbRP10.Location = New System.Drawing.Point(10, 235)
        Me.cbRP10.Name = "cbRP10"
        Me.cbRP10.Size = New System.Drawing.Size(260, 22)
        Me.cbRP10.Text = "Recalibrate the gauge"
        'cbRP11
        Me.cbRP11.Location = New System.Drawing.Point(280, 10)
        Me.cbRP11.Name = "cbRP11"
        Me.cbRP11.Size = New System.Drawing.Size(260, 22)
        Me.cbRP11.Text = "Check parts back to last OK"
        'cbRP12
        Me.cbRP12.Location = New System.Drawing.Point(280, 35)
        Me.cbRP12.Name = "cbRP12"
        Me.cbRP12.Size = New System.Drawing.Size(260, 22)
        Me.cbRP12.Text = "Inform Quality"
        'cbRP13
        Me.cbRP13.Location = New System.Drawing.Point(280, 60)
        Me.cbRP13.Name = "cbRP13"
        Me.cbRP13.Size = New System.Drawing.Size(260, 22)
        Me.cbRP13.Text = "Inform the customer"
        'cbRP14
        Me.cbRP14.Location = New System.Drawing.Point(280, 85)
        Me.cbRP14.Name = "cbRP14"
        Me.cbRP14.Size = New System.Drawing.Size(260, 22)
        Me.cbRP14.Text = "Containment action"
        'cbRP15
        Me.cbRP15.Location = New System.Drawing.Point(280, 110)
        Me.cbRP15.Name = "cbRP15"
        Me.cbRP15.Size = New System.Drawing.Size(260, 22)
        Me.cbRP15.Text = "Root cause analysis"
        'cbRP16
        Me.cbRP16.Location = New System.Drawing.Point(280, 135)
        Me.cbRP16.Name = "cbRP16"
        Me.cbRP16.Size = New System.Drawing.Size(260, 22)
        Me.cbRP16.Text = "Corrective action"
        'cbRP17
        Me.cbRP17.Location = New System.Drawing.Point(280, 160)
        Me.cbRP17.Name = "cbRP17"
        Me.cbRP17.Size = New System.Drawing.Size(260, 22)
        Me.cbRP17.Text = "Maintenance of machine"
        'cbRP18
        Me.cbRP18.Location = New System.Drawing.Point(280, 185)
        Me.cbRP18.Name = "cbRP18"
        Me.cbRP18.Size = New System.Drawing.Size(260, 22)
        Me.cbRP18.Text = "Set-up and first-off approval"
        'cbRP19
        Me.cbRP19.Location = New System.Drawing.Point(280, 210)
        Me.cbRP19.Name = "cbRP19"
        Me.cbRP19.Size = New System.Drawing.Size(260, 22)
        Me.cbRP19.Text = "Record in log book"
        'cbRP20
        Me.cbRP20.Location = New System.Drawing.Point(280, 235)
        Me.cbRP20.Name = "cbRP20"
        Me.cbRP20.Size = New System.Drawing.Size(260, 22)
        Me.cbRP20.Text = "Call maintenance"
        'cmdClosepnlRP
        Me.cmdClosepnlRP.Location = New System.Drawing.Point(460, 295)
        Me.cmdClosepnlRP.Name = "cmdClosepnlRP"
        Me.cmdClosepnlRP.Size = New System.Drawing.Size(80, 25)
        Me.cmdClosepnlRP.Text = "Close"
        'Panel3
        Me.Panel3.Controls.Add(Me.lblPanel3)
        Me.Panel3.Controls.Add(Me.Label37)
        Me.Panel3.Controls.Add(Me.CB1)
        Me.Panel3.Controls.Add(Me.CB2)
        Me.Panel3.Controls.Add(Me.CB3)
        Me.Panel3.Controls.Add(Me.CB4)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Controls.Add(Me.txtCPNo)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.dtOrigDate)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.txtFormatNo)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Controls.Add(Me.txtCPRevNo)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.DtRevDate)
        Me.Panel3.Controls.Add(Me.Label44)
        Me.Panel3.Controls.Add(Me.txtFormatRevNo)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.cmbReasons)
        Me.Panel3.Controls.Add(Me.lblECNo)
        Me.Panel3.Controls.Add(Me.txtECNo)
        Me.Panel3.Controls.Add(Me.Label45)
        Me.Panel3.Controls.Add(Me.txtFormatEffDate)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.txtDetails)
        Me.Panel3.Controls.Add(Me.lblNote)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.txtKeyName)
        Me.Panel3.Controls.Add(Me.txtNote)
        Me.Panel3.Controls.Add(Me.cmdRevNew)
        Me.Panel3.Controls.Add(Me.cmdRevSave)
        Me.Panel3.Controls.Add(Me.cmdRevDuplicate)
        Me.Panel3.Controls.Add(Me.cmdRevDelete)
        Me.Panel3.Controls.Add(Me.lblNERev)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.txtKeyPhone)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.txtSuppAppDate)
        Me.Panel3.Controls.Add(Me.Label35)
        Me.Panel3.Controls.Add(Me.txtCustEnggAppDate)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.txtCustQAAppDate)
        Me.Panel3.Controls.Add(Me.lblOthAppDate)
        Me.Panel3.Controls.Add(Me.txtOtherAppDate)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.GridRev)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(5, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(840, 700)
        'Panel4
        Me.Panel4.Controls.Add(Me.Label40)
        Me.Panel4.Controls.Add(Me.cmdExportCP)
        Me.Panel4.Controls.Add(Me.cbPrintEPNo)
        Me.Panel4.Controls.Add(Me.cmdExportCAids)
        Me.Panel4.Controls.Add(Me.cmdProductAudit)
        Me.Panel4.Controls.Add(Me.lblMsg2)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(850, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(260, 300)
        'lblPanel3
        Me.lblPanel3.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel3.ForeColor = System.Drawing.Color.White
        Me.lblPanel3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPanel3.Location = New System.Drawing.Point(0, 0)
        Me.lblPanel3.Name = "lblPanel3"
        Me.lblPanel3.Size = New System.Drawing.Size(840, 20)
        Me.lblPanel3.Text = "Control Plan Revision"
        'Label37
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 28)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(135, 14)
        Me.Label37.Text = "Control Plan Type"
        'CB1
        Me.CB1.Location = New System.Drawing.Point(150, 26)
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(100, 20)
        Me.CB1.Text = "Prototype"
        'CB2
        Me.CB2.Location = New System.Drawing.Point(260, 26)
        Me.CB2.Name = "CB2"
        Me.CB2.Size = New System.Drawing.Size(100, 20)
        Me.CB2.Text = "Pre-Launch"
        'CB3
        Me.CB3.Location = New System.Drawing.Point(370, 26)
        Me.CB3.Name = "CB3"
        Me.CB3.Size = New System.Drawing.Size(100, 20)
        Me.CB3.Text = "Safe Launch"
        'CB4
        Me.CB4.Location = New System.Drawing.Point(480, 26)
        Me.CB4.Name = "CB4"
        Me.CB4.Size = New System.Drawing.Size(100, 20)
        Me.CB4.Text = "Production"
        'Label39
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(610, 28)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(200, 14)
        Me.Label39.Text = "Format Details"
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 58)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(145, 14)
        Me.Label29.Text = "Control Plan No."
        'txtCPNo
        Me.txtCPNo.Location = New System.Drawing.Point(160, 55)
        Me.txtCPNo.Name = "txtCPNo"
        Me.txtCPNo.Size = New System.Drawing.Size(150, 22)
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(330, 58)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(105, 14)
        Me.Label30.Text = "Original Date"
        'dtOrigDate
        Me.dtOrigDate.Location = New System.Drawing.Point(440, 55)
        Me.dtOrigDate.Name = "dtOrigDate"
        Me.dtOrigDate.Size = New System.Drawing.Size(130, 22)
        'Label43
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(610, 58)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(105, 14)
        Me.Label43.Text = "Format No."
        'txtFormatNo
        Me.txtFormatNo.Location = New System.Drawing.Point(720, 55)
        Me.txtFormatNo.Name = "txtFormatNo"
        Me.txtFormatNo.Size = New System.Drawing.Size(110, 22)
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 88)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(145, 14)
        Me.Label31.Text = "Current Rev. No."
        'txtCPRevNo
        Me.txtCPRevNo.Location = New System.Drawing.Point(160, 85)
        Me.txtCPRevNo.Name = "txtCPRevNo"
        Me.txtCPRevNo.Size = New System.Drawing.Size(150, 22)
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(330, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(105, 14)
        Me.Label21.Text = "Rev. Date"
        'DtRevDate
        Me.DtRevDate.CustomFormat = "dd/MM/yyyy"
        Me.DtRevDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtRevDate.Location = New System.Drawing.Point(440, 85)
        Me.DtRevDate.Name = "DtRevDate"
        Me.DtRevDate.Size = New System.Drawing.Size(130, 22)
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(610, 88)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(105, 14)
        Me.Label44.Text = "Format Rev No."
        'txtFormatRevNo
        Me.txtFormatRevNo.Location = New System.Drawing.Point(720, 85)
        Me.txtFormatRevNo.Name = "txtFormatRevNo"
        Me.txtFormatRevNo.Size = New System.Drawing.Size(110, 22)
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 118)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(145, 14)
        Me.Label32.Text = "Reason for Revision"
        'cmbReasons
        Me.cmbReasons.Items.AddRange(New Object() {"New Document", "Operation Added", "Operation Deleted", "Sequence Changed", "4M Elements revised", "Process Function Revised", "Controls redefined", "Engineering Change (Customer)"})
        Me.cmbReasons.Location = New System.Drawing.Point(160, 115)
        Me.cmbReasons.Name = "cmbReasons"
        Me.cmbReasons.Size = New System.Drawing.Size(230, 22)
        'lblECNo
        Me.lblECNo.AutoSize = True
        Me.lblECNo.Location = New System.Drawing.Point(395, 118)
        Me.lblECNo.Name = "lblECNo"
        Me.lblECNo.Size = New System.Drawing.Size(50, 14)
        Me.lblECNo.Text = "EC No."
        'txtECNo
        Me.txtECNo.Location = New System.Drawing.Point(450, 115)
        Me.txtECNo.Name = "txtECNo"
        Me.txtECNo.Size = New System.Drawing.Size(150, 22)
        'Label45
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(610, 118)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(105, 14)
        Me.Label45.Text = "Format Eff. Date"
        'txtFormatEffDate
        Me.txtFormatEffDate.Location = New System.Drawing.Point(720, 115)
        Me.txtFormatEffDate.Name = "txtFormatEffDate"
        Me.txtFormatEffDate.Size = New System.Drawing.Size(110, 22)
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 148)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(145, 14)
        Me.Label33.Text = "Details of Revision"
        'txtDetails
        Me.txtDetails.Multiline = True
        Me.txtDetails.Location = New System.Drawing.Point(160, 145)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(290, 22)
        'lblNote
        Me.lblNote.AutoSize = True
        Me.lblNote.Location = New System.Drawing.Point(455, 185)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(100, 14)
        Me.lblNote.Text = "Note"
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(145, 14)
        Me.Label8.Text = "Key Contact Name"
        'txtKeyName
        Me.txtKeyName.Location = New System.Drawing.Point(160, 205)
        Me.txtKeyName.Name = "txtKeyName"
        Me.txtKeyName.Size = New System.Drawing.Size(290, 22)
        'txtNote
        Me.txtNote.Multiline = True
        Me.txtNote.Location = New System.Drawing.Point(455, 205)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(200, 110)
        'cmdRevNew
        Me.cmdRevNew.Location = New System.Drawing.Point(660, 205)
        Me.cmdRevNew.Name = "cmdRevNew"
        Me.cmdRevNew.Size = New System.Drawing.Size(100, 25)
        Me.cmdRevNew.Text = "New"
        'cmdRevSave
        Me.cmdRevSave.Location = New System.Drawing.Point(660, 235)
        Me.cmdRevSave.Name = "cmdRevSave"
        Me.cmdRevSave.Size = New System.Drawing.Size(100, 25)
        Me.cmdRevSave.Text = "Save"
        'cmdRevDuplicate
        Me.cmdRevDuplicate.Location = New System.Drawing.Point(660, 265)
        Me.cmdRevDuplicate.Name = "cmdRevDuplicate"
        Me.cmdRevDuplicate.Size = New System.Drawing.Size(100, 25)
        Me.cmdRevDuplicate.Text = "Duplicate"
        'cmdRevDelete
        Me.cmdRevDelete.Location = New System.Drawing.Point(660, 295)
        Me.cmdRevDelete.Name = "cmdRevDelete"
        Me.cmdRevDelete.Size = New System.Drawing.Size(100, 25)
        Me.cmdRevDelete.Text = "Delete"
        'lblNERev
        Me.lblNERev.Location = New System.Drawing.Point(660, 325)
        Me.lblNERev.Name = "lblNERev"
        Me.lblNERev.Size = New System.Drawing.Size(170, 20)
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 238)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(145, 14)
        Me.Label14.Text = "Key Contact Phone"
        'txtKeyPhone
        Me.txtKeyPhone.Location = New System.Drawing.Point(160, 235)
        Me.txtKeyPhone.Name = "txtKeyPhone"
        Me.txtKeyPhone.Size = New System.Drawing.Size(290, 22)
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 268)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(215, 14)
        Me.Label19.Text = "Supplier Plant Approval/Date"
        'txtSuppAppDate
        Me.txtSuppAppDate.Location = New System.Drawing.Point(230, 265)
        Me.txtSuppAppDate.Name = "txtSuppAppDate"
        Me.txtSuppAppDate.Size = New System.Drawing.Size(220, 22)
        'Label35
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 298)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(215, 14)
        Me.Label35.Text = "Customer Engg. Approval/Date"
        'txtCustEnggAppDate
        Me.txtCustEnggAppDate.Location = New System.Drawing.Point(230, 295)
        Me.txtCustEnggAppDate.Name = "txtCustEnggAppDate"
        Me.txtCustEnggAppDate.Size = New System.Drawing.Size(220, 22)
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 328)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(215, 14)
        Me.Label20.Text = "Customer Quality Approval/Date"
        'txtCustQAAppDate
        Me.txtCustQAAppDate.Location = New System.Drawing.Point(230, 325)
        Me.txtCustQAAppDate.Name = "txtCustQAAppDate"
        Me.txtCustQAAppDate.Size = New System.Drawing.Size(220, 22)
        'lblOthAppDate
        Me.lblOthAppDate.AutoSize = True
        Me.lblOthAppDate.Location = New System.Drawing.Point(10, 358)
        Me.lblOthAppDate.Name = "lblOthAppDate"
        Me.lblOthAppDate.Size = New System.Drawing.Size(215, 14)
        Me.lblOthAppDate.Text = "Other Approval/Date (If Req'd)"
        'txtOtherAppDate
        Me.txtOtherAppDate.Location = New System.Drawing.Point(230, 355)
        Me.txtOtherAppDate.Name = "txtOtherAppDate"
        Me.txtOtherAppDate.Size = New System.Drawing.Size(220, 22)
        'Label38
        Me.Label38.Location = New System.Drawing.Point(470, 330)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(180, 40)
        Me.Label38.Text = "Approvals: name / date as text"
        'GridRev
        Me.GridRev.Location = New System.Drawing.Point(10, 386)
        Me.GridRev.Name = "GridRev"
        Me.GridRev.Size = New System.Drawing.Size(820, 300)
        'Label40
        Me.Label40.BackColor = System.Drawing.Color.DimGray
        Me.Label40.ForeColor = System.Drawing.Color.White
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label40.Location = New System.Drawing.Point(5, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(250, 20)
        Me.Label40.Text = "Export to Excel"
        'cmdExportCP
        Me.cmdExportCP.Location = New System.Drawing.Point(5, 35)
        Me.cmdExportCP.Name = "cmdExportCP"
        Me.cmdExportCP.Size = New System.Drawing.Size(150, 28)
        Me.cmdExportCP.Text = "Export_CP"
        'cbPrintEPNo
        Me.cbPrintEPNo.Location = New System.Drawing.Point(5, 70)
        Me.cbPrintEPNo.Name = "cbPrintEPNo"
        Me.cbPrintEPNo.Size = New System.Drawing.Size(220, 20)
        Me.cbPrintEPNo.Text = "Print Error Proof # column"
        'cmdExportCAids
        Me.cmdExportCAids.Location = New System.Drawing.Point(5, 110)
        Me.cmdExportCAids.Name = "cmdExportCAids"
        Me.cmdExportCAids.Size = New System.Drawing.Size(150, 28)
        Me.cmdExportCAids.Text = "Export C.Aids"
        'cmdProductAudit
        Me.cmdProductAudit.Location = New System.Drawing.Point(5, 150)
        Me.cmdProductAudit.Name = "cmdProductAudit"
        Me.cmdProductAudit.Size = New System.Drawing.Size(150, 28)
        Me.cmdProductAudit.Text = "Product Audit"
        'lblMsg2
        Me.lblMsg2.ForeColor = System.Drawing.Color.Red
        Me.lblMsg2.Location = New System.Drawing.Point(5, 198)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.Size = New System.Drawing.Size(250, 80)
        'frmCP
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1520, 850)
        Me.Controls.Add(Me.lblMain)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.gridParts)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.TC1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCP"
        Me.Text = "Control Plan"
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridRev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlRP.ResumeLayout(False)
        Me.pnlRP.PerformLayout()
        Me.pnlCM.ResumeLayout(False)
        Me.pnlCM.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Revision.ResumeLayout(False)
        Me.ControlPlan.ResumeLayout(False)
        Me.TC1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
