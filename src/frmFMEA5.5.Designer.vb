Partial Class frmFMEA5
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFMEA5))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.StrAnalysis = New System.Windows.Forms.TabPage()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.GridElements = New System.Windows.Forms.DataGridView()
        Me.lblPanel22 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblNEElement = New System.Windows.Forms.Label()
        Me.lblmessage1 = New System.Windows.Forms.Label()
        Me.cmdDeleteElement = New System.Windows.Forms.Button()
        Me.cmdSaveElement = New System.Windows.Forms.Button()
        Me.cmdNewElement = New System.Windows.Forms.Button()
        Me.txtEleFunction = New System.Windows.Forms.TextBox()
        Me.txtEleName = New System.Windows.Forms.TextBox()
        Me.rbMachine = New System.Windows.Forms.RadioButton()
        Me.rbEnv = New System.Windows.Forms.RadioButton()
        Me.rbMaterial = New System.Windows.Forms.RadioButton()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.rbMethod = New System.Windows.Forms.RadioButton()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.rbMan = New System.Windows.Forms.RadioButton()
        Me.gridOPNo = New System.Windows.Forms.DataGridView()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.lblMsgPanel21 = New System.Windows.Forms.Label()
        Me.lblPanel21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblOpName = New System.Windows.Forms.Label()
        Me.txtMachine = New System.Windows.Forms.TextBox()
        Me.txtFn = New System.Windows.Forms.TextBox()
        Me.txtOpName = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.FM = New System.Windows.Forms.TabPage()
        Me.lblMessage2 = New System.Windows.Forms.Label()
        Me.lstOP2 = New System.Windows.Forms.ListBox()
        Me.lstFM1 = New System.Windows.Forms.ListBox()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.lblSCMark = New System.Windows.Forms.Label()
        Me.cmbSCMark = New System.Windows.Forms.ComboBox()
        Me.cmdDuplicateFM = New System.Windows.Forms.Button()
        Me.cmbSeverity2 = New System.Windows.Forms.ComboBox()
        Me.txtMaxSeverity = New System.Windows.Forms.TextBox()
        Me.lblSevRating2 = New System.Windows.Forms.Label()
        Me.lblSevRating1 = New System.Windows.Forms.Label()
        Me.wb1 = New System.Windows.Forms.WebBrowser()
        Me.cmdCloseRTB = New System.Windows.Forms.Button()
        Me.cmdDefinitions = New System.Windows.Forms.Button()
        Me.lblNEFM = New System.Windows.Forms.Label()
        Me.lblPanel31_1 = New System.Windows.Forms.Label()
        Me.lblFM = New System.Windows.Forms.Label()
        Me.txtFM = New System.Windows.Forms.TextBox()
        Me.cmdNewFM = New System.Windows.Forms.Button()
        Me.cmdSaveFM = New System.Windows.Forms.Button()
        Me.lblPanel31_2 = New System.Windows.Forms.Label()
        Me.lblFE_Plant = New System.Windows.Forms.Label()
        Me.cmdDeleteFM = New System.Windows.Forms.Button()
        Me.lblFE_Customer = New System.Windows.Forms.Label()
        Me.txtFE_Plant = New System.Windows.Forms.TextBox()
        Me.cmbSeverity1 = New System.Windows.Forms.ComboBox()
        Me.lblSev_3 = New System.Windows.Forms.Label()
        Me.lblSev_2 = New System.Windows.Forms.Label()
        Me.lblSev_1 = New System.Windows.Forms.Label()
        Me.lblMaxSeverity = New System.Windows.Forms.Label()
        Me.lblFE_EU = New System.Windows.Forms.Label()
        Me.txtFE_Customer = New System.Windows.Forms.TextBox()
        Me.txtFE_EU = New System.Windows.Forms.TextBox()
        Me.cmbSeverity3 = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmdHide = New System.Windows.Forms.Button()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.TC1 = New System.Windows.Forms.TabControl()
        Me.IndexTab = New System.Windows.Forms.TabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblStep3_Sub = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblStep2_Sub = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblStep1_Sub = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblStep6 = New System.Windows.Forms.Label()
        Me.lblStep3 = New System.Windows.Forms.Label()
        Me.lblStep5 = New System.Windows.Forms.Label()
        Me.lblStep2 = New System.Windows.Forms.Label()
        Me.lblStep4 = New System.Windows.Forms.Label()
        Me.lblStep1 = New System.Windows.Forms.Label()
        Me.Planning = New System.Windows.Forms.TabPage()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblFuntionItem = New System.Windows.Forms.Label()
        Me.txtF3 = New System.Windows.Forms.TextBox()
        Me.txtF1 = New System.Windows.Forms.TextBox()
        Me.txtF2 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblPanel11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtOriginDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtKeyDate = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDrgRevNo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtModel = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPartName = New System.Windows.Forms.TextBox()
        Me.txtPartID = New System.Windows.Forms.TextBox()
        Me.txtDrgNo = New System.Windows.Forms.TextBox()
        Me.txtPartNo = New System.Windows.Forms.TextBox()
        Me.txtModelYear = New System.Windows.Forms.TextBox()
        Me.txtPlatform = New System.Windows.Forms.TextBox()
        Me.lblMsgPanel11 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RB4 = New System.Windows.Forms.RadioButton()
        Me.RB3 = New System.Windows.Forms.RadioButton()
        Me.cmdExcel = New System.Windows.Forms.Button()
        Me.cmdShowPnlCFT = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB2 = New System.Windows.Forms.RadioButton()
        Me.RB1 = New System.Windows.Forms.RadioButton()
        Me.pnlCFT = New System.Windows.Forms.Panel()
        Me.cmdClosepnlCFT = New System.Windows.Forms.Button()
        Me.cbCFT22 = New System.Windows.Forms.CheckBox()
        Me.cbCFT21 = New System.Windows.Forms.CheckBox()
        Me.cbCFT20 = New System.Windows.Forms.CheckBox()
        Me.cbCFT19 = New System.Windows.Forms.CheckBox()
        Me.cbCFT14 = New System.Windows.Forms.CheckBox()
        Me.cbCFT18 = New System.Windows.Forms.CheckBox()
        Me.cbCFT13 = New System.Windows.Forms.CheckBox()
        Me.cbCFT6 = New System.Windows.Forms.CheckBox()
        Me.cbCFT5 = New System.Windows.Forms.CheckBox()
        Me.cbCFT17 = New System.Windows.Forms.CheckBox()
        Me.cbCFT12 = New System.Windows.Forms.CheckBox()
        Me.cbCFT4 = New System.Windows.Forms.CheckBox()
        Me.cbCFT15 = New System.Windows.Forms.CheckBox()
        Me.cbCFT11 = New System.Windows.Forms.CheckBox()
        Me.cbCFT3 = New System.Windows.Forms.CheckBox()
        Me.cbCFT10 = New System.Windows.Forms.CheckBox()
        Me.cbCFT2 = New System.Windows.Forms.CheckBox()
        Me.cbCFT16 = New System.Windows.Forms.CheckBox()
        Me.cbCFT9 = New System.Windows.Forms.CheckBox()
        Me.cbCFT8 = New System.Windows.Forms.CheckBox()
        Me.cbCFT7 = New System.Windows.Forms.CheckBox()
        Me.cbCFT1 = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtFormatRevNo = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtFormatEffDate = New System.Windows.Forms.TextBox()
        Me.txtFormatNo = New System.Windows.Forms.TextBox()
        Me.gridRev = New System.Windows.Forms.DataGridView()
        Me.cmdRevDuplicate = New System.Windows.Forms.Button()
        Me.cmbConfiLevel = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.cmbReasons = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblNERev = New System.Windows.Forms.Label()
        Me.cmdRevDelete = New System.Windows.Forms.Button()
        Me.cmdRevNew = New System.Windows.Forms.Button()
        Me.cmdRevSave = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCFT = New System.Windows.Forms.TextBox()
        Me.txtProcessResp = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dtEffDate = New System.Windows.Forms.DateTimePicker()
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRevNo = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtScope = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FCRisk = New System.Windows.Forms.TabPage()
        Me.lstOP3 = New System.Windows.Forms.ListBox()
        Me.lstFM2 = New System.Windows.Forms.ListBox()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.lblElements = New System.Windows.Forms.Label()
        Me.lblAP = New System.Windows.Forms.Label()
        Me.pnlFM = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblSCMark2 = New System.Windows.Forms.Label()
        Me.txtSev = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdDuplicateFC = New System.Windows.Forms.Button()
        Me.lblMessage3 = New System.Windows.Forms.Label()
        Me.lblRatingCause2 = New System.Windows.Forms.Label()
        Me.lblRatingCause1 = New System.Windows.Forms.Label()
        Me.cmdNewFC = New System.Windows.Forms.Button()
        Me.cmdDeleteFC = New System.Windows.Forms.Button()
        Me.lblcmbdetection = New System.Windows.Forms.Label()
        Me.lblNECause = New System.Windows.Forms.Label()
        Me.cmdSaveFC = New System.Windows.Forms.Button()
        Me.cmbDrating = New System.Windows.Forms.ComboBox()
        Me.cmbORating = New System.Windows.Forms.ComboBox()
        Me.lblCurrentDC = New System.Windows.Forms.Label()
        Me.lblcmboccurrence = New System.Windows.Forms.Label()
        Me.lblCurrentPC = New System.Windows.Forms.Label()
        Me.lblFC = New System.Windows.Forms.Label()
        Me.txtDC = New System.Windows.Forms.TextBox()
        Me.txtPC = New System.Windows.Forms.TextBox()
        Me.txtFC = New System.Windows.Forms.TextBox()
        Me.lblPanel41 = New System.Windows.Forms.Label()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.cmbSCMark3 = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbNewORating = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblPC = New System.Windows.Forms.Label()
        Me.txtNewAP = New System.Windows.Forms.TextBox()
        Me.cmbNewDRating = New System.Windows.Forms.ComboBox()
        Me.txtOptiRemarks = New System.Windows.Forms.TextBox()
        Me.txtOpti_Respo = New System.Windows.Forms.TextBox()
        Me.cmbNewSRating = New System.Windows.Forms.ComboBox()
        Me.txtOpti_DC = New System.Windows.Forms.TextBox()
        Me.dtOpti_Comp = New System.Windows.Forms.DateTimePicker()
        Me.lblOptiTargetDate = New System.Windows.Forms.Label()
        Me.lblOpti_Responsible = New System.Windows.Forms.Label()
        Me.lblDC = New System.Windows.Forms.Label()
        Me.txtOpti_PC = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblPanel42 = New System.Windows.Forms.Label()
        Me.cmbStatus = New System.Windows.Forms.ComboBox()
        Me.dtOpti_Target = New System.Windows.Forms.DateTimePicker()
        Me.txtOpti_Actions = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblNewOccurrence = New System.Windows.Forms.Label()
        Me.lblNewSeverity = New System.Windows.Forms.Label()
        Me.lblNewDetection = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.gridCauses = New System.Windows.Forms.DataGridView()
        Me.gridParts = New System.Windows.Forms.DataGridView()
        Me.StrAnalysis.SuspendLayout()
        Me.Panel22.SuspendLayout()
        CType(Me.GridElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel21.SuspendLayout()
        Me.FM.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.IndexTab.SuspendLayout()
        Me.Planning.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlCFT.SuspendLayout()
        CType(Me.gridRev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FCRisk.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.pnlFM.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel44.SuspendLayout()
        CType(Me.gridCauses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdExit.Location = New System.Drawing.Point(1354, 11)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lblMain
        '
        Me.lblMain.BackColor = System.Drawing.Color.DimGray
        Me.lblMain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain.ForeColor = System.Drawing.Color.White
        Me.lblMain.Location = New System.Drawing.Point(12, 11)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(49, 19)
        Me.lblMain.TabIndex = 81
        Me.lblMain.Text = "Label5"
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StrAnalysis
        '
        Me.StrAnalysis.Controls.Add(Me.Panel22)
        Me.StrAnalysis.Controls.Add(Me.gridOPNo)
        Me.StrAnalysis.Controls.Add(Me.Panel21)
        Me.StrAnalysis.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrAnalysis.Location = New System.Drawing.Point(4, 23)
        Me.StrAnalysis.Name = "StrAnalysis"
        Me.StrAnalysis.Padding = New System.Windows.Forms.Padding(3)
        Me.StrAnalysis.Size = New System.Drawing.Size(1758, 848)
        Me.StrAnalysis.TabIndex = 1
        Me.StrAnalysis.Text = "Structure and Function"
        Me.StrAnalysis.UseVisualStyleBackColor = True
        '
        'Panel22
        '
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Controls.Add(Me.GridElements)
        Me.Panel22.Controls.Add(Me.lblPanel22)
        Me.Panel22.Controls.Add(Me.GroupBox1)
        Me.Panel22.Location = New System.Drawing.Point(402, 10)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(447, 450)
        Me.Panel22.TabIndex = 105
        '
        'GridElements
        '
        Me.GridElements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridElements.Location = New System.Drawing.Point(85, 269)
        Me.GridElements.Name = "GridElements"
        Me.GridElements.Size = New System.Drawing.Size(240, 102)
        Me.GridElements.TabIndex = 85
        '
        'lblPanel22
        '
        Me.lblPanel22.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel22.ForeColor = System.Drawing.Color.White
        Me.lblPanel22.Location = New System.Drawing.Point(20, 0)
        Me.lblPanel22.Name = "lblPanel22"
        Me.lblPanel22.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel22.TabIndex = 84
        Me.lblPanel22.Text = "Elements for Process Step"
        Me.lblPanel22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox1.Controls.Add(Me.lblNEElement)
        Me.GroupBox1.Controls.Add(Me.lblmessage1)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteElement)
        Me.GroupBox1.Controls.Add(Me.cmdSaveElement)
        Me.GroupBox1.Controls.Add(Me.cmdNewElement)
        Me.GroupBox1.Controls.Add(Me.txtEleFunction)
        Me.GroupBox1.Controls.Add(Me.txtEleName)
        Me.GroupBox1.Controls.Add(Me.rbMachine)
        Me.GroupBox1.Controls.Add(Me.rbEnv)
        Me.GroupBox1.Controls.Add(Me.rbMaterial)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.rbMethod)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.rbMan)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(419, 241)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Elements (Reqd for FMEA VDA only)"
        '
        'lblNEElement
        '
        Me.lblNEElement.AutoSize = True
        Me.lblNEElement.BackColor = System.Drawing.Color.Transparent
        Me.lblNEElement.ForeColor = System.Drawing.Color.Black
        Me.lblNEElement.Location = New System.Drawing.Point(23, 201)
        Me.lblNEElement.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNEElement.Name = "lblNEElement"
        Me.lblNEElement.Size = New System.Drawing.Size(125, 13)
        Me.lblNEElement.TabIndex = 94
        Me.lblNEElement.Text = "New Element Record"
        '
        'lblmessage1
        '
        Me.lblmessage1.AutoSize = True
        Me.lblmessage1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmessage1.ForeColor = System.Drawing.Color.Red
        Me.lblmessage1.Location = New System.Drawing.Point(23, 218)
        Me.lblmessage1.Name = "lblmessage1"
        Me.lblmessage1.Size = New System.Drawing.Size(96, 13)
        Me.lblmessage1.TabIndex = 93
        Me.lblmessage1.Text = "Message, if any"
        '
        'cmdDeleteElement
        '
        Me.cmdDeleteElement.Location = New System.Drawing.Point(242, 172)
        Me.cmdDeleteElement.Name = "cmdDeleteElement"
        Me.cmdDeleteElement.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteElement.TabIndex = 11
        Me.cmdDeleteElement.Text = "Delete"
        Me.cmdDeleteElement.UseVisualStyleBackColor = True
        '
        'cmdSaveElement
        '
        Me.cmdSaveElement.Location = New System.Drawing.Point(134, 172)
        Me.cmdSaveElement.Name = "cmdSaveElement"
        Me.cmdSaveElement.Size = New System.Drawing.Size(75, 23)
        Me.cmdSaveElement.TabIndex = 10
        Me.cmdSaveElement.Text = "Save"
        Me.cmdSaveElement.UseVisualStyleBackColor = True
        '
        'cmdNewElement
        '
        Me.cmdNewElement.Location = New System.Drawing.Point(23, 172)
        Me.cmdNewElement.Name = "cmdNewElement"
        Me.cmdNewElement.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewElement.TabIndex = 9
        Me.cmdNewElement.Text = "New"
        Me.cmdNewElement.UseVisualStyleBackColor = True
        '
        'txtEleFunction
        '
        Me.txtEleFunction.Location = New System.Drawing.Point(172, 130)
        Me.txtEleFunction.Name = "txtEleFunction"
        Me.txtEleFunction.Size = New System.Drawing.Size(241, 21)
        Me.txtEleFunction.TabIndex = 8
        '
        'txtEleName
        '
        Me.txtEleName.Location = New System.Drawing.Point(172, 105)
        Me.txtEleName.Name = "txtEleName"
        Me.txtEleName.Size = New System.Drawing.Size(241, 21)
        Me.txtEleName.TabIndex = 7
        '
        'rbMachine
        '
        Me.rbMachine.AutoSize = True
        Me.rbMachine.Location = New System.Drawing.Point(26, 77)
        Me.rbMachine.Name = "rbMachine"
        Me.rbMachine.Size = New System.Drawing.Size(71, 17)
        Me.rbMachine.TabIndex = 6
        Me.rbMachine.TabStop = True
        Me.rbMachine.Text = "Machine"
        Me.rbMachine.UseVisualStyleBackColor = True
        '
        'rbEnv
        '
        Me.rbEnv.AutoSize = True
        Me.rbEnv.Location = New System.Drawing.Point(156, 55)
        Me.rbEnv.Name = "rbEnv"
        Me.rbEnv.Size = New System.Drawing.Size(97, 17)
        Me.rbEnv.TabIndex = 5
        Me.rbEnv.TabStop = True
        Me.rbEnv.Text = "Environment"
        Me.rbEnv.UseVisualStyleBackColor = True
        '
        'rbMaterial
        '
        Me.rbMaterial.AutoSize = True
        Me.rbMaterial.Location = New System.Drawing.Point(26, 55)
        Me.rbMaterial.Name = "rbMaterial"
        Me.rbMaterial.Size = New System.Drawing.Size(70, 17)
        Me.rbMaterial.TabIndex = 4
        Me.rbMaterial.TabStop = True
        Me.rbMaterial.Text = "Material"
        Me.rbMaterial.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(14, 133)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(131, 14)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Function of Element"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbMethod
        '
        Me.rbMethod.AutoSize = True
        Me.rbMethod.Location = New System.Drawing.Point(156, 31)
        Me.rbMethod.Name = "rbMethod"
        Me.rbMethod.Size = New System.Drawing.Size(66, 17)
        Me.rbMethod.TabIndex = 3
        Me.rbMethod.TabStop = True
        Me.rbMethod.Text = "Method"
        Me.rbMethod.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(14, 106)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(98, 14)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Element Name"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbMan
        '
        Me.rbMan.AutoSize = True
        Me.rbMan.Location = New System.Drawing.Point(26, 31)
        Me.rbMan.Name = "rbMan"
        Me.rbMan.Size = New System.Drawing.Size(48, 17)
        Me.rbMan.TabIndex = 2
        Me.rbMan.TabStop = True
        Me.rbMan.Text = "Man"
        Me.rbMan.UseVisualStyleBackColor = True
        '
        'gridOPNo
        '
        Me.gridOPNo.AllowUserToAddRows = False
        Me.gridOPNo.AllowUserToDeleteRows = False
        Me.gridOPNo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridOPNo.Location = New System.Drawing.Point(22, 20)
        Me.gridOPNo.Name = "gridOPNo"
        Me.gridOPNo.ReadOnly = True
        Me.gridOPNo.Size = New System.Drawing.Size(62, 214)
        Me.gridOPNo.TabIndex = 104
        '
        'Panel21
        '
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel21.Controls.Add(Me.lblMsgPanel21)
        Me.Panel21.Controls.Add(Me.lblPanel21)
        Me.Panel21.Controls.Add(Me.Label22)
        Me.Panel21.Controls.Add(Me.Label27)
        Me.Panel21.Controls.Add(Me.lblOpName)
        Me.Panel21.Controls.Add(Me.txtMachine)
        Me.Panel21.Controls.Add(Me.txtFn)
        Me.Panel21.Controls.Add(Me.txtOpName)
        Me.Panel21.Controls.Add(Me.Label35)
        Me.Panel21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel21.Location = New System.Drawing.Point(95, 10)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(282, 455)
        Me.Panel21.TabIndex = 87
        '
        'lblMsgPanel21
        '
        Me.lblMsgPanel21.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgPanel21.ForeColor = System.Drawing.Color.Red
        Me.lblMsgPanel21.Location = New System.Drawing.Point(11, 279)
        Me.lblMsgPanel21.Name = "lblMsgPanel21"
        Me.lblMsgPanel21.Size = New System.Drawing.Size(264, 108)
        Me.lblMsgPanel21.TabIndex = 105
        Me.lblMsgPanel21.Text = "Label34"
        '
        'lblPanel21
        '
        Me.lblPanel21.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel21.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel21.ForeColor = System.Drawing.Color.White
        Me.lblPanel21.Location = New System.Drawing.Point(15, -1)
        Me.lblPanel21.Name = "lblPanel21"
        Me.lblPanel21.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel21.TabIndex = 104
        Me.lblPanel21.Text = "3. Functional Analysis (Copied)"
        Me.lblPanel21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(11, 147)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(162, 14)
        Me.Label22.TabIndex = 86
        Me.Label22.Text = "Function of Process Step"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(11, 97)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 14)
        Me.Label27.TabIndex = 85
        Me.Label27.Text = "Machine"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOpName
        '
        Me.lblOpName.AutoSize = True
        Me.lblOpName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpName.Location = New System.Drawing.Point(11, 47)
        Me.lblOpName.Name = "lblOpName"
        Me.lblOpName.Size = New System.Drawing.Size(70, 14)
        Me.lblOpName.TabIndex = 84
        Me.lblOpName.Text = "Operation"
        Me.lblOpName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMachine
        '
        Me.txtMachine.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMachine.Location = New System.Drawing.Point(11, 118)
        Me.txtMachine.Name = "txtMachine"
        Me.txtMachine.ReadOnly = True
        Me.txtMachine.Size = New System.Drawing.Size(237, 22)
        Me.txtMachine.TabIndex = 91
        '
        'txtFn
        '
        Me.txtFn.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFn.Location = New System.Drawing.Point(11, 168)
        Me.txtFn.Name = "txtFn"
        Me.txtFn.ReadOnly = True
        Me.txtFn.Size = New System.Drawing.Size(237, 22)
        Me.txtFn.TabIndex = 90
        '
        'txtOpName
        '
        Me.txtOpName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpName.Location = New System.Drawing.Point(11, 68)
        Me.txtOpName.Name = "txtOpName"
        Me.txtOpName.ReadOnly = True
        Me.txtOpName.Size = New System.Drawing.Size(237, 22)
        Me.txtOpName.TabIndex = 89
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label35.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(21, 206)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(227, 42)
        Me.Label35.TabIndex = 99
        Me.Label35.Text = "To change these values, goto Menu > PAP >PDF"
        '
        'FM
        '
        Me.FM.Controls.Add(Me.lblMessage2)
        Me.FM.Controls.Add(Me.lstOP2)
        Me.FM.Controls.Add(Me.lstFM1)
        Me.FM.Controls.Add(Me.Panel31)
        Me.FM.Location = New System.Drawing.Point(4, 23)
        Me.FM.Name = "FM"
        Me.FM.Padding = New System.Windows.Forms.Padding(3)
        Me.FM.Size = New System.Drawing.Size(1758, 848)
        Me.FM.TabIndex = 0
        Me.FM.Text = "Failure Mode, Risk"
        Me.FM.UseVisualStyleBackColor = True
        '
        'lblMessage2
        '
        Me.lblMessage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.ForeColor = System.Drawing.Color.Red
        Me.lblMessage2.Location = New System.Drawing.Point(6, 271)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(398, 115)
        Me.lblMessage2.TabIndex = 104
        Me.lblMessage2.Text = "Message, if any"
        '
        'lstOP2
        '
        Me.lstOP2.FormattingEnabled = True
        Me.lstOP2.ItemHeight = 14
        Me.lstOP2.Location = New System.Drawing.Point(3, 7)
        Me.lstOP2.Name = "lstOP2"
        Me.lstOP2.Size = New System.Drawing.Size(82, 256)
        Me.lstOP2.TabIndex = 111
        '
        'lstFM1
        '
        Me.lstFM1.FormattingEnabled = True
        Me.lstFM1.ItemHeight = 14
        Me.lstFM1.Location = New System.Drawing.Point(105, 7)
        Me.lstFM1.Name = "lstFM1"
        Me.lstFM1.Size = New System.Drawing.Size(299, 256)
        Me.lstFM1.TabIndex = 110
        '
        'Panel31
        '
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel31.Controls.Add(Me.lblSCMark)
        Me.Panel31.Controls.Add(Me.cmbSCMark)
        Me.Panel31.Controls.Add(Me.cmdDuplicateFM)
        Me.Panel31.Controls.Add(Me.cmbSeverity2)
        Me.Panel31.Controls.Add(Me.txtMaxSeverity)
        Me.Panel31.Controls.Add(Me.lblSevRating2)
        Me.Panel31.Controls.Add(Me.lblSevRating1)
        Me.Panel31.Controls.Add(Me.wb1)
        Me.Panel31.Controls.Add(Me.cmdCloseRTB)
        Me.Panel31.Controls.Add(Me.cmdDefinitions)
        Me.Panel31.Controls.Add(Me.lblNEFM)
        Me.Panel31.Controls.Add(Me.lblPanel31_1)
        Me.Panel31.Controls.Add(Me.lblFM)
        Me.Panel31.Controls.Add(Me.txtFM)
        Me.Panel31.Controls.Add(Me.cmdNewFM)
        Me.Panel31.Controls.Add(Me.cmdSaveFM)
        Me.Panel31.Controls.Add(Me.lblPanel31_2)
        Me.Panel31.Controls.Add(Me.lblFE_Plant)
        Me.Panel31.Controls.Add(Me.cmdDeleteFM)
        Me.Panel31.Controls.Add(Me.lblFE_Customer)
        Me.Panel31.Controls.Add(Me.txtFE_Plant)
        Me.Panel31.Controls.Add(Me.cmbSeverity1)
        Me.Panel31.Controls.Add(Me.lblSev_3)
        Me.Panel31.Controls.Add(Me.lblSev_2)
        Me.Panel31.Controls.Add(Me.lblSev_1)
        Me.Panel31.Controls.Add(Me.lblMaxSeverity)
        Me.Panel31.Controls.Add(Me.lblFE_EU)
        Me.Panel31.Controls.Add(Me.txtFE_Customer)
        Me.Panel31.Controls.Add(Me.txtFE_EU)
        Me.Panel31.Controls.Add(Me.cmbSeverity3)
        Me.Panel31.Controls.Add(Me.Label41)
        Me.Panel31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel31.Location = New System.Drawing.Point(410, 3)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(420, 648)
        Me.Panel31.TabIndex = 105
        '
        'lblSCMark
        '
        Me.lblSCMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCMark.Location = New System.Drawing.Point(317, 58)
        Me.lblSCMark.Name = "lblSCMark"
        Me.lblSCMark.Size = New System.Drawing.Size(83, 42)
        Me.lblSCMark.TabIndex = 110
        Me.lblSCMark.Text = "Label46"
        '
        'cmbSCMark
        '
        Me.cmbSCMark.FormattingEnabled = True
        Me.cmbSCMark.Items.AddRange(New Object() {"None", "Star", "Diamond", "Solid Diamond", "Encircled S", "Encircled K", "Taiangle", "Solid Triangle", "Delta (Inverted Triangle)", "Sold Delta (Solid Inverted Triangle)", "Circled A "})
        Me.cmbSCMark.Location = New System.Drawing.Point(180, 58)
        Me.cmbSCMark.Name = "cmbSCMark"
        Me.cmbSCMark.Size = New System.Drawing.Size(121, 21)
        Me.cmbSCMark.TabIndex = 109
        '
        'cmdDuplicateFM
        '
        Me.cmdDuplicateFM.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDuplicateFM.Location = New System.Drawing.Point(155, 417)
        Me.cmdDuplicateFM.Name = "cmdDuplicateFM"
        Me.cmdDuplicateFM.Size = New System.Drawing.Size(75, 23)
        Me.cmdDuplicateFM.TabIndex = 108
        Me.cmdDuplicateFM.Text = "Duplicate"
        Me.cmdDuplicateFM.UseVisualStyleBackColor = True
        '
        'cmbSeverity2
        '
        Me.cmbSeverity2.FormattingEnabled = True
        Me.cmbSeverity2.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbSeverity2.Location = New System.Drawing.Point(234, 204)
        Me.cmbSeverity2.Name = "cmbSeverity2"
        Me.cmbSeverity2.Size = New System.Drawing.Size(67, 21)
        Me.cmbSeverity2.TabIndex = 105
        '
        'txtMaxSeverity
        '
        Me.txtMaxSeverity.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxSeverity.Location = New System.Drawing.Point(191, 288)
        Me.txtMaxSeverity.Name = "txtMaxSeverity"
        Me.txtMaxSeverity.ReadOnly = True
        Me.txtMaxSeverity.Size = New System.Drawing.Size(66, 23)
        Me.txtMaxSeverity.TabIndex = 98
        Me.txtMaxSeverity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSevRating2
        '
        Me.lblSevRating2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSevRating2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSevRating2.ForeColor = System.Drawing.Color.Black
        Me.lblSevRating2.Location = New System.Drawing.Point(54, 349)
        Me.lblSevRating2.Name = "lblSevRating2"
        Me.lblSevRating2.Size = New System.Drawing.Size(131, 23)
        Me.lblSevRating2.TabIndex = 91
        Me.lblSevRating2.Text = "Rating"
        '
        'lblSevRating1
        '
        Me.lblSevRating1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSevRating1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSevRating1.ForeColor = System.Drawing.Color.Black
        Me.lblSevRating1.Location = New System.Drawing.Point(54, 327)
        Me.lblSevRating1.Name = "lblSevRating1"
        Me.lblSevRating1.Size = New System.Drawing.Size(131, 23)
        Me.lblSevRating1.TabIndex = 91
        Me.lblSevRating1.Text = "Rating"
        '
        'wb1
        '
        Me.wb1.Location = New System.Drawing.Point(270, 342)
        Me.wb1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb1.Name = "wb1"
        Me.wb1.Size = New System.Drawing.Size(76, 58)
        Me.wb1.TabIndex = 98
        '
        'cmdCloseRTB
        '
        Me.cmdCloseRTB.Location = New System.Drawing.Point(258, 468)
        Me.cmdCloseRTB.Name = "cmdCloseRTB"
        Me.cmdCloseRTB.Size = New System.Drawing.Size(75, 23)
        Me.cmdCloseRTB.TabIndex = 97
        Me.cmdCloseRTB.Text = "Close"
        Me.cmdCloseRTB.UseVisualStyleBackColor = True
        '
        'cmdDefinitions
        '
        Me.cmdDefinitions.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDefinitions.Location = New System.Drawing.Point(324, 417)
        Me.cmdDefinitions.Name = "cmdDefinitions"
        Me.cmdDefinitions.Size = New System.Drawing.Size(82, 23)
        Me.cmdDefinitions.TabIndex = 95
        Me.cmdDefinitions.Text = "Definitions"
        Me.cmdDefinitions.UseVisualStyleBackColor = True
        '
        'lblNEFM
        '
        Me.lblNEFM.AutoSize = True
        Me.lblNEFM.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEFM.Location = New System.Drawing.Point(13, 368)
        Me.lblNEFM.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNEFM.Name = "lblNEFM"
        Me.lblNEFM.Size = New System.Drawing.Size(123, 16)
        Me.lblNEFM.TabIndex = 94
        Me.lblNEFM.Text = "New Failure Mode"
        '
        'lblPanel31_1
        '
        Me.lblPanel31_1.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel31_1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel31_1.ForeColor = System.Drawing.Color.White
        Me.lblPanel31_1.Location = New System.Drawing.Point(21, 4)
        Me.lblPanel31_1.Name = "lblPanel31_1"
        Me.lblPanel31_1.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel31_1.TabIndex = 81
        Me.lblPanel31_1.Text = "Failure Mode"
        Me.lblPanel31_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFM
        '
        Me.lblFM.AutoSize = True
        Me.lblFM.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFM.Location = New System.Drawing.Point(4, 33)
        Me.lblFM.Name = "lblFM"
        Me.lblFM.Size = New System.Drawing.Size(86, 14)
        Me.lblFM.TabIndex = 0
        Me.lblFM.Text = "Failure Mode"
        '
        'txtFM
        '
        Me.txtFM.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFM.Location = New System.Drawing.Point(101, 30)
        Me.txtFM.Name = "txtFM"
        Me.txtFM.Size = New System.Drawing.Size(212, 22)
        Me.txtFM.TabIndex = 2
        '
        'cmdNewFM
        '
        Me.cmdNewFM.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNewFM.Location = New System.Drawing.Point(7, 417)
        Me.cmdNewFM.Name = "cmdNewFM"
        Me.cmdNewFM.Size = New System.Drawing.Size(70, 23)
        Me.cmdNewFM.TabIndex = 92
        Me.cmdNewFM.Text = "New FM"
        Me.cmdNewFM.UseVisualStyleBackColor = True
        '
        'cmdSaveFM
        '
        Me.cmdSaveFM.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaveFM.Location = New System.Drawing.Point(81, 417)
        Me.cmdSaveFM.Name = "cmdSaveFM"
        Me.cmdSaveFM.Size = New System.Drawing.Size(70, 23)
        Me.cmdSaveFM.TabIndex = 92
        Me.cmdSaveFM.Text = "Save FM"
        Me.cmdSaveFM.UseVisualStyleBackColor = True
        '
        'lblPanel31_2
        '
        Me.lblPanel31_2.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel31_2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel31_2.ForeColor = System.Drawing.Color.White
        Me.lblPanel31_2.Location = New System.Drawing.Point(7, 91)
        Me.lblPanel31_2.Name = "lblPanel31_2"
        Me.lblPanel31_2.Size = New System.Drawing.Size(294, 19)
        Me.lblPanel31_2.TabIndex = 88
        Me.lblPanel31_2.Text = "Failure Effects (FE) and Risk Analysis"
        '
        'lblFE_Plant
        '
        Me.lblFE_Plant.AutoSize = True
        Me.lblFE_Plant.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFE_Plant.Location = New System.Drawing.Point(6, 124)
        Me.lblFE_Plant.Name = "lblFE_Plant"
        Me.lblFE_Plant.Size = New System.Drawing.Size(39, 14)
        Me.lblFE_Plant.TabIndex = 0
        Me.lblFE_Plant.Text = "Plant"
        Me.lblFE_Plant.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdDeleteFM
        '
        Me.cmdDeleteFM.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDeleteFM.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteFM.Location = New System.Drawing.Point(234, 417)
        Me.cmdDeleteFM.Name = "cmdDeleteFM"
        Me.cmdDeleteFM.Size = New System.Drawing.Size(86, 23)
        Me.cmdDeleteFM.TabIndex = 28
        Me.cmdDeleteFM.Text = "Delete FM"
        Me.cmdDeleteFM.UseVisualStyleBackColor = True
        '
        'lblFE_Customer
        '
        Me.lblFE_Customer.AutoSize = True
        Me.lblFE_Customer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFE_Customer.Location = New System.Drawing.Point(1, 180)
        Me.lblFE_Customer.Name = "lblFE_Customer"
        Me.lblFE_Customer.Size = New System.Drawing.Size(68, 14)
        Me.lblFE_Customer.TabIndex = 0
        Me.lblFE_Customer.Text = "Customer"
        Me.lblFE_Customer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFE_Plant
        '
        Me.txtFE_Plant.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFE_Plant.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFE_Plant.Location = New System.Drawing.Point(69, 124)
        Me.txtFE_Plant.Name = "txtFE_Plant"
        Me.txtFE_Plant.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_Plant.TabIndex = 2
        '
        'cmbSeverity1
        '
        Me.cmbSeverity1.FormattingEnabled = True
        Me.cmbSeverity1.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbSeverity1.Location = New System.Drawing.Point(234, 149)
        Me.cmbSeverity1.Name = "cmbSeverity1"
        Me.cmbSeverity1.Size = New System.Drawing.Size(67, 21)
        Me.cmbSeverity1.TabIndex = 89
        '
        'lblSev_3
        '
        Me.lblSev_3.AutoSize = True
        Me.lblSev_3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSev_3.Location = New System.Drawing.Point(6, 263)
        Me.lblSev_3.Name = "lblSev_3"
        Me.lblSev_3.Size = New System.Drawing.Size(102, 14)
        Me.lblSev_3.TabIndex = 5
        Me.lblSev_3.Text = "Severity Rating"
        Me.lblSev_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSev_2
        '
        Me.lblSev_2.AutoSize = True
        Me.lblSev_2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSev_2.Location = New System.Drawing.Point(6, 207)
        Me.lblSev_2.Name = "lblSev_2"
        Me.lblSev_2.Size = New System.Drawing.Size(102, 14)
        Me.lblSev_2.TabIndex = 5
        Me.lblSev_2.Text = "Severity Rating"
        Me.lblSev_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSev_1
        '
        Me.lblSev_1.AutoSize = True
        Me.lblSev_1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSev_1.Location = New System.Drawing.Point(6, 154)
        Me.lblSev_1.Name = "lblSev_1"
        Me.lblSev_1.Size = New System.Drawing.Size(102, 14)
        Me.lblSev_1.TabIndex = 5
        Me.lblSev_1.Text = "Severity Rating"
        Me.lblSev_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMaxSeverity
        '
        Me.lblMaxSeverity.AutoSize = True
        Me.lblMaxSeverity.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxSeverity.Location = New System.Drawing.Point(20, 288)
        Me.lblMaxSeverity.Name = "lblMaxSeverity"
        Me.lblMaxSeverity.Size = New System.Drawing.Size(165, 23)
        Me.lblMaxSeverity.TabIndex = 5
        Me.lblMaxSeverity.Text = "Max Severity: "
        Me.lblMaxSeverity.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFE_EU
        '
        Me.lblFE_EU.AutoSize = True
        Me.lblFE_EU.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFE_EU.Location = New System.Drawing.Point(1, 237)
        Me.lblFE_EU.Name = "lblFE_EU"
        Me.lblFE_EU.Size = New System.Drawing.Size(64, 14)
        Me.lblFE_EU.TabIndex = 5
        Me.lblFE_EU.Text = "End User"
        Me.lblFE_EU.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFE_Customer
        '
        Me.txtFE_Customer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFE_Customer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFE_Customer.Location = New System.Drawing.Point(69, 176)
        Me.txtFE_Customer.Name = "txtFE_Customer"
        Me.txtFE_Customer.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_Customer.TabIndex = 3
        '
        'txtFE_EU
        '
        Me.txtFE_EU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFE_EU.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFE_EU.Location = New System.Drawing.Point(69, 234)
        Me.txtFE_EU.Name = "txtFE_EU"
        Me.txtFE_EU.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_EU.TabIndex = 4
        '
        'cmbSeverity3
        '
        Me.cmbSeverity3.FormattingEnabled = True
        Me.cmbSeverity3.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbSeverity3.Location = New System.Drawing.Point(234, 261)
        Me.cmbSeverity3.Name = "cmbSeverity3"
        Me.cmbSeverity3.Size = New System.Drawing.Size(67, 21)
        Me.cmbSeverity3.TabIndex = 89
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(7, 65)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(66, 14)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "SC, if Any"
        '
        'cmdHide
        '
        Me.cmdHide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHide.Location = New System.Drawing.Point(12, 419)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(75, 23)
        Me.cmdHide.TabIndex = 91
        Me.cmdHide.Text = "Hide List"
        Me.cmdHide.UseVisualStyleBackColor = True
        '
        'cmdShow
        '
        Me.cmdShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShow.Location = New System.Drawing.Point(12, 390)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(75, 23)
        Me.cmdShow.TabIndex = 90
        Me.cmdShow.Text = "Show List"
        Me.cmdShow.UseVisualStyleBackColor = True
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.IndexTab)
        Me.TC1.Controls.Add(Me.Planning)
        Me.TC1.Controls.Add(Me.StrAnalysis)
        Me.TC1.Controls.Add(Me.FM)
        Me.TC1.Controls.Add(Me.FCRisk)
        Me.TC1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TC1.Location = New System.Drawing.Point(107, 46)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(1766, 875)
        Me.TC1.TabIndex = 87
        '
        'IndexTab
        '
        Me.IndexTab.Controls.Add(Me.Label29)
        Me.IndexTab.Controls.Add(Me.Label40)
        Me.IndexTab.Controls.Add(Me.lblStep3_Sub)
        Me.IndexTab.Controls.Add(Me.Label39)
        Me.IndexTab.Controls.Add(Me.lblStep2_Sub)
        Me.IndexTab.Controls.Add(Me.Label31)
        Me.IndexTab.Controls.Add(Me.lblStep1_Sub)
        Me.IndexTab.Controls.Add(Me.Label28)
        Me.IndexTab.Controls.Add(Me.lblStep6)
        Me.IndexTab.Controls.Add(Me.lblStep3)
        Me.IndexTab.Controls.Add(Me.lblStep5)
        Me.IndexTab.Controls.Add(Me.lblStep2)
        Me.IndexTab.Controls.Add(Me.lblStep4)
        Me.IndexTab.Controls.Add(Me.lblStep1)
        Me.IndexTab.Location = New System.Drawing.Point(4, 23)
        Me.IndexTab.Name = "IndexTab"
        Me.IndexTab.Size = New System.Drawing.Size(1758, 848)
        Me.IndexTab.TabIndex = 6
        Me.IndexTab.Text = "Index"
        Me.IndexTab.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(62, 422)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(592, 14)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "* To summarize and communicate the results of the Failure Mode and Effects Analysi" & _
            "s activity"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(62, 362)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(545, 14)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "* To determine actions to mitigate risk and assess the effectiveness of those act" & _
            "ions."
        '
        'lblStep3_Sub
        '
        Me.lblStep3_Sub.AutoSize = True
        Me.lblStep3_Sub.Location = New System.Drawing.Point(62, 182)
        Me.lblStep3_Sub.Name = "lblStep3_Sub"
        Me.lblStep3_Sub.Size = New System.Drawing.Size(756, 14)
        Me.lblStep3_Sub.TabIndex = 1
        Me.lblStep3_Sub.Text = "* To identify and breakdown the manufacturing system into Process items, Process " & _
            "steps, and Process Work Elements."
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(62, 302)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(695, 14)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "* To estimate risk by evaluating Severity, Occurrence and Detection, in order to " & _
            "prioritize the need for actions"
        '
        'lblStep2_Sub
        '
        Me.lblStep2_Sub.AutoSize = True
        Me.lblStep2_Sub.Location = New System.Drawing.Point(62, 122)
        Me.lblStep2_Sub.Name = "lblStep2_Sub"
        Me.lblStep2_Sub.Size = New System.Drawing.Size(756, 14)
        Me.lblStep2_Sub.TabIndex = 1
        Me.lblStep2_Sub.Text = "* To identify and breakdown the manufacturing system into Process items, Process " & _
            "steps, and Process Work Elements."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(62, 242)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(664, 14)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "* To identify failure causes, modes, and effects, and show their relationships to" & _
            " enable risk assessment."
        '
        'lblStep1_Sub
        '
        Me.lblStep1_Sub.AutoSize = True
        Me.lblStep1_Sub.Location = New System.Drawing.Point(62, 62)
        Me.lblStep1_Sub.Name = "lblStep1_Sub"
        Me.lblStep1_Sub.Size = New System.Drawing.Size(871, 14)
        Me.lblStep1_Sub.TabIndex = 1
        Me.lblStep1_Sub.Text = "* Project identification,  Project plan: InTent, Timing, Team, Tasks, Tools (5T)," & _
            " Analysis boundaries: What is included and excluded in FMEA"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(41, 390)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(399, 18)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Process FMEA 7th Step: Results Documentation"
        '
        'lblStep6
        '
        Me.lblStep6.AutoSize = True
        Me.lblStep6.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep6.Location = New System.Drawing.Point(41, 330)
        Me.lblStep6.Name = "lblStep6"
        Me.lblStep6.Size = New System.Drawing.Size(314, 18)
        Me.lblStep6.TabIndex = 0
        Me.lblStep6.Text = "Process FMEA 6th Step: Optimization"
        '
        'lblStep3
        '
        Me.lblStep3.AutoSize = True
        Me.lblStep3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep3.Location = New System.Drawing.Point(41, 150)
        Me.lblStep3.Name = "lblStep3"
        Me.lblStep3.Size = New System.Drawing.Size(350, 18)
        Me.lblStep3.TabIndex = 0
        Me.lblStep3.Text = "Process FMEA 3rd Step: Function Analysis"
        '
        'lblStep5
        '
        Me.lblStep5.AutoSize = True
        Me.lblStep5.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep5.Location = New System.Drawing.Point(41, 270)
        Me.lblStep5.Name = "lblStep5"
        Me.lblStep5.Size = New System.Drawing.Size(316, 18)
        Me.lblStep5.TabIndex = 0
        Me.lblStep5.Text = "Process FMEA 5th Step: Risk Analysis"
        '
        'lblStep2
        '
        Me.lblStep2.AutoSize = True
        Me.lblStep2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep2.Location = New System.Drawing.Point(41, 90)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(359, 18)
        Me.lblStep2.TabIndex = 0
        Me.lblStep2.Text = "Process FMEA 2nd Step: Structure Analysis"
        '
        'lblStep4
        '
        Me.lblStep4.AutoSize = True
        Me.lblStep4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep4.Location = New System.Drawing.Point(41, 210)
        Me.lblStep4.Name = "lblStep4"
        Me.lblStep4.Size = New System.Drawing.Size(336, 18)
        Me.lblStep4.TabIndex = 0
        Me.lblStep4.Text = "Process FMEA 4th Step: Failure Analysis"
        '
        'lblStep1
        '
        Me.lblStep1.AutoSize = True
        Me.lblStep1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep1.Location = New System.Drawing.Point(41, 30)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(413, 18)
        Me.lblStep1.TabIndex = 0
        Me.lblStep1.Text = "Process FMEA 1st Step: Planning and Preparation"
        '
        'Planning
        '
        Me.Planning.Controls.Add(Me.Panel11)
        Me.Planning.Controls.Add(Me.Panel12)
        Me.Planning.Location = New System.Drawing.Point(4, 23)
        Me.Planning.Name = "Planning"
        Me.Planning.Size = New System.Drawing.Size(1758, 848)
        Me.Planning.TabIndex = 2
        Me.Planning.Text = "Planning"
        Me.Planning.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.lbl8)
        Me.Panel11.Controls.Add(Me.Label32)
        Me.Panel11.Controls.Add(Me.Label33)
        Me.Panel11.Controls.Add(Me.Label34)
        Me.Panel11.Controls.Add(Me.lblFuntionItem)
        Me.Panel11.Controls.Add(Me.txtF3)
        Me.Panel11.Controls.Add(Me.txtF1)
        Me.Panel11.Controls.Add(Me.txtF2)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Controls.Add(Me.Label17)
        Me.Panel11.Controls.Add(Me.Label5)
        Me.Panel11.Controls.Add(Me.Label13)
        Me.Panel11.Controls.Add(Me.lblPanel11)
        Me.Panel11.Controls.Add(Me.Label16)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Controls.Add(Me.Label4)
        Me.Panel11.Controls.Add(Me.dtOriginDate)
        Me.Panel11.Controls.Add(Me.Label6)
        Me.Panel11.Controls.Add(Me.dtKeyDate)
        Me.Panel11.Controls.Add(Me.Label12)
        Me.Panel11.Controls.Add(Me.txtDrgRevNo)
        Me.Panel11.Controls.Add(Me.Label18)
        Me.Panel11.Controls.Add(Me.txtModel)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Controls.Add(Me.txtPartName)
        Me.Panel11.Controls.Add(Me.txtPartID)
        Me.Panel11.Controls.Add(Me.txtDrgNo)
        Me.Panel11.Controls.Add(Me.txtPartNo)
        Me.Panel11.Controls.Add(Me.txtModelYear)
        Me.Panel11.Controls.Add(Me.txtPlatform)
        Me.Panel11.Controls.Add(Me.lblMsgPanel11)
        Me.Panel11.Location = New System.Drawing.Point(17, 11)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(335, 712)
        Me.Panel11.TabIndex = 95
        '
        'lbl8
        '
        Me.lbl8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(66, 178)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(202, 67)
        Me.lbl8.TabIndex = 123
        Me.lbl8.Text = "Label8"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(32, 627)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 14)
        Me.Label32.TabIndex = 118
        Me.Label32.Text = "End User"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(32, 583)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(87, 14)
        Me.Label33.TabIndex = 120
        Me.Label33.Text = "Ship to Plant"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(32, 539)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(39, 14)
        Me.Label34.TabIndex = 119
        Me.Label34.Text = "Plant"
        '
        'lblFuntionItem
        '
        Me.lblFuntionItem.BackColor = System.Drawing.Color.DimGray
        Me.lblFuntionItem.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuntionItem.ForeColor = System.Drawing.Color.White
        Me.lblFuntionItem.Location = New System.Drawing.Point(43, 511)
        Me.lblFuntionItem.Name = "lblFuntionItem"
        Me.lblFuntionItem.Size = New System.Drawing.Size(249, 19)
        Me.lblFuntionItem.TabIndex = 117
        Me.lblFuntionItem.Text = " Function of Process Item (Part)"
        Me.lblFuntionItem.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtF3
        '
        Me.txtF3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF3.Location = New System.Drawing.Point(28, 644)
        Me.txtF3.Name = "txtF3"
        Me.txtF3.ReadOnly = True
        Me.txtF3.Size = New System.Drawing.Size(289, 22)
        Me.txtF3.TabIndex = 116
        '
        'txtF1
        '
        Me.txtF1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF1.Location = New System.Drawing.Point(28, 556)
        Me.txtF1.Name = "txtF1"
        Me.txtF1.ReadOnly = True
        Me.txtF1.Size = New System.Drawing.Size(289, 22)
        Me.txtF1.TabIndex = 114
        '
        'txtF2
        '
        Me.txtF2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF2.Location = New System.Drawing.Point(28, 600)
        Me.txtF2.Name = "txtF2"
        Me.txtF2.ReadOnly = True
        Me.txtF2.Size = New System.Drawing.Size(289, 22)
        Me.txtF2.TabIndex = 115
        '
        'Label24
        '
        Me.Label24.Enabled = False
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(122, 119)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(144, 32)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Enter PartID and press Enter to search"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(18, 94)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 14)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Part ID"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(32, 419)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 14)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Drg. Rev. No."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(47, 253)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 14)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Part Name"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Enabled = False
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(76, 309)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 14)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Model"
        '
        'lblPanel11
        '
        Me.lblPanel11.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel11.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel11.ForeColor = System.Drawing.Color.White
        Me.lblPanel11.Location = New System.Drawing.Point(18, 59)
        Me.lblPanel11.Name = "lblPanel11"
        Me.lblPanel11.Size = New System.Drawing.Size(299, 19)
        Me.lblPanel11.TabIndex = 81
        Me.lblPanel11.Text = "Part Basic Details"
        Me.lblPanel11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Enabled = False
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(62, 391)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 14)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Drg. No."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Enabled = False
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(34, 280)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 14)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Part Number"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(45, 334)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Model Year"
        '
        'dtOriginDate
        '
        Me.dtOriginDate.Enabled = False
        Me.dtOriginDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtOriginDate.Location = New System.Drawing.Point(127, 468)
        Me.dtOriginDate.Name = "dtOriginDate"
        Me.dtOriginDate.Size = New System.Drawing.Size(140, 22)
        Me.dtOriginDate.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(56, 449)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 14)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Key Date"
        '
        'dtKeyDate
        '
        Me.dtKeyDate.Enabled = False
        Me.dtKeyDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtKeyDate.Location = New System.Drawing.Point(127, 441)
        Me.dtKeyDate.Name = "dtKeyDate"
        Me.dtKeyDate.Size = New System.Drawing.Size(140, 22)
        Me.dtKeyDate.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(61, 363)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 14)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Platform"
        '
        'txtDrgRevNo
        '
        Me.txtDrgRevNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrgRevNo.Location = New System.Drawing.Point(127, 414)
        Me.txtDrgRevNo.Name = "txtDrgRevNo"
        Me.txtDrgRevNo.ReadOnly = True
        Me.txtDrgRevNo.Size = New System.Drawing.Size(140, 22)
        Me.txtDrgRevNo.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(42, 477)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 14)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Origin Date"
        '
        'txtModel
        '
        Me.txtModel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModel.Location = New System.Drawing.Point(127, 306)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.ReadOnly = True
        Me.txtModel.Size = New System.Drawing.Size(140, 22)
        Me.txtModel.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer Name"
        '
        'txtPartName
        '
        Me.txtPartName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartName.Location = New System.Drawing.Point(127, 252)
        Me.txtPartName.Name = "txtPartName"
        Me.txtPartName.ReadOnly = True
        Me.txtPartName.Size = New System.Drawing.Size(140, 22)
        Me.txtPartName.TabIndex = 4
        '
        'txtPartID
        '
        Me.txtPartID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartID.Location = New System.Drawing.Point(125, 94)
        Me.txtPartID.Name = "txtPartID"
        Me.txtPartID.Size = New System.Drawing.Size(140, 22)
        Me.txtPartID.TabIndex = 0
        '
        'txtDrgNo
        '
        Me.txtDrgNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrgNo.Location = New System.Drawing.Point(127, 387)
        Me.txtDrgNo.Name = "txtDrgNo"
        Me.txtDrgNo.ReadOnly = True
        Me.txtDrgNo.Size = New System.Drawing.Size(140, 22)
        Me.txtDrgNo.TabIndex = 8
        '
        'txtPartNo
        '
        Me.txtPartNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartNo.Location = New System.Drawing.Point(128, 279)
        Me.txtPartNo.Name = "txtPartNo"
        Me.txtPartNo.ReadOnly = True
        Me.txtPartNo.Size = New System.Drawing.Size(140, 22)
        Me.txtPartNo.TabIndex = 3
        '
        'txtModelYear
        '
        Me.txtModelYear.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModelYear.Location = New System.Drawing.Point(128, 333)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.ReadOnly = True
        Me.txtModelYear.Size = New System.Drawing.Size(140, 22)
        Me.txtModelYear.TabIndex = 6
        '
        'txtPlatform
        '
        Me.txtPlatform.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlatform.Location = New System.Drawing.Point(127, 360)
        Me.txtPlatform.Name = "txtPlatform"
        Me.txtPlatform.ReadOnly = True
        Me.txtPlatform.Size = New System.Drawing.Size(140, 22)
        Me.txtPlatform.TabIndex = 7
        '
        'lblMsgPanel11
        '
        Me.lblMsgPanel11.AutoSize = True
        Me.lblMsgPanel11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgPanel11.ForeColor = System.Drawing.Color.Red
        Me.lblMsgPanel11.Location = New System.Drawing.Point(18, 9)
        Me.lblMsgPanel11.Name = "lblMsgPanel11"
        Me.lblMsgPanel11.Size = New System.Drawing.Size(58, 16)
        Me.lblMsgPanel11.TabIndex = 121
        Me.lblMsgPanel11.Text = "Label34"
        '
        'Panel12
        '
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.lblCounter)
        Me.Panel12.Controls.Add(Me.GroupBox3)
        Me.Panel12.Controls.Add(Me.cmdExcel)
        Me.Panel12.Controls.Add(Me.cmdShowPnlCFT)
        Me.Panel12.Controls.Add(Me.GroupBox2)
        Me.Panel12.Controls.Add(Me.pnlCFT)
        Me.Panel12.Controls.Add(Me.Label44)
        Me.Panel12.Controls.Add(Me.txtFormatRevNo)
        Me.Panel12.Controls.Add(Me.Label45)
        Me.Panel12.Controls.Add(Me.Label30)
        Me.Panel12.Controls.Add(Me.txtFormatEffDate)
        Me.Panel12.Controls.Add(Me.txtFormatNo)
        Me.Panel12.Controls.Add(Me.gridRev)
        Me.Panel12.Controls.Add(Me.cmdRevDuplicate)
        Me.Panel12.Controls.Add(Me.cmbConfiLevel)
        Me.Panel12.Controls.Add(Me.Label25)
        Me.Panel12.Controls.Add(Me.txtDetails)
        Me.Panel12.Controls.Add(Me.cmbReasons)
        Me.Panel12.Controls.Add(Me.Label23)
        Me.Panel12.Controls.Add(Me.lblNERev)
        Me.Panel12.Controls.Add(Me.cmdRevDelete)
        Me.Panel12.Controls.Add(Me.cmdRevNew)
        Me.Panel12.Controls.Add(Me.cmdRevSave)
        Me.Panel12.Controls.Add(Me.Label14)
        Me.Panel12.Controls.Add(Me.txtCFT)
        Me.Panel12.Controls.Add(Me.txtProcessResp)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Controls.Add(Me.Label21)
        Me.Panel12.Controls.Add(Me.dtEffDate)
        Me.Panel12.Controls.Add(Me.dtStartDate)
        Me.Panel12.Controls.Add(Me.Label26)
        Me.Panel12.Controls.Add(Me.Label1)
        Me.Panel12.Controls.Add(Me.txtRevNo)
        Me.Panel12.Controls.Add(Me.Label19)
        Me.Panel12.Controls.Add(Me.txtDocNo)
        Me.Panel12.Controls.Add(Me.Label2)
        Me.Panel12.Controls.Add(Me.txtScope)
        Me.Panel12.Controls.Add(Me.Label20)
        Me.Panel12.Location = New System.Drawing.Point(364, 18)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(998, 660)
        Me.Panel12.TabIndex = 94
        '
        'lblCounter
        '
        Me.lblCounter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCounter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCounter.ForeColor = System.Drawing.Color.Black
        Me.lblCounter.Location = New System.Drawing.Point(661, 198)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(96, 118)
        Me.lblCounter.TabIndex = 102
        Me.lblCounter.Text = "Counter"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RB4)
        Me.GroupBox3.Controls.Add(Me.RB3)
        Me.GroupBox3.Location = New System.Drawing.Point(421, 198)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(222, 78)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Background colour for AP"
        '
        'RB4
        '
        Me.RB4.AutoSize = True
        Me.RB4.Location = New System.Drawing.Point(18, 38)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(42, 18)
        Me.RB4.TabIndex = 0
        Me.RB4.TabStop = True
        Me.RB4.Text = "No"
        Me.RB4.UseVisualStyleBackColor = True
        '
        'RB3
        '
        Me.RB3.AutoSize = True
        Me.RB3.Location = New System.Drawing.Point(18, 15)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(46, 18)
        Me.RB3.TabIndex = 0
        Me.RB3.TabStop = True
        Me.RB3.Text = "Yes"
        Me.RB3.UseVisualStyleBackColor = True
        '
        'cmdExcel
        '
        Me.cmdExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExcel.Location = New System.Drawing.Point(682, 168)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(75, 23)
        Me.cmdExcel.TabIndex = 13
        Me.cmdExcel.Text = "Export"
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'cmdShowPnlCFT
        '
        Me.cmdShowPnlCFT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdShowPnlCFT.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowPnlCFT.Location = New System.Drawing.Point(110, 124)
        Me.cmdShowPnlCFT.Name = "cmdShowPnlCFT"
        Me.cmdShowPnlCFT.Size = New System.Drawing.Size(17, 23)
        Me.cmdShowPnlCFT.TabIndex = 114
        Me.cmdShowPnlCFT.Text = "+"
        Me.cmdShowPnlCFT.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB2)
        Me.GroupBox2.Controls.Add(Me.RB1)
        Me.GroupBox2.Location = New System.Drawing.Point(421, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 78)
        Me.GroupBox2.TabIndex = 103
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Background colour for Headers"
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.Location = New System.Drawing.Point(18, 38)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(42, 18)
        Me.RB2.TabIndex = 0
        Me.RB2.TabStop = True
        Me.RB2.Text = "No"
        Me.RB2.UseVisualStyleBackColor = True
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.Location = New System.Drawing.Point(18, 15)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(46, 18)
        Me.RB1.TabIndex = 0
        Me.RB1.TabStop = True
        Me.RB1.Text = "Yes"
        Me.RB1.UseVisualStyleBackColor = True
        '
        'pnlCFT
        '
        Me.pnlCFT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCFT.Controls.Add(Me.cmdClosepnlCFT)
        Me.pnlCFT.Controls.Add(Me.cbCFT22)
        Me.pnlCFT.Controls.Add(Me.cbCFT21)
        Me.pnlCFT.Controls.Add(Me.cbCFT20)
        Me.pnlCFT.Controls.Add(Me.cbCFT19)
        Me.pnlCFT.Controls.Add(Me.cbCFT14)
        Me.pnlCFT.Controls.Add(Me.cbCFT18)
        Me.pnlCFT.Controls.Add(Me.cbCFT13)
        Me.pnlCFT.Controls.Add(Me.cbCFT6)
        Me.pnlCFT.Controls.Add(Me.cbCFT5)
        Me.pnlCFT.Controls.Add(Me.cbCFT17)
        Me.pnlCFT.Controls.Add(Me.cbCFT12)
        Me.pnlCFT.Controls.Add(Me.cbCFT4)
        Me.pnlCFT.Controls.Add(Me.cbCFT15)
        Me.pnlCFT.Controls.Add(Me.cbCFT11)
        Me.pnlCFT.Controls.Add(Me.cbCFT3)
        Me.pnlCFT.Controls.Add(Me.cbCFT10)
        Me.pnlCFT.Controls.Add(Me.cbCFT2)
        Me.pnlCFT.Controls.Add(Me.cbCFT16)
        Me.pnlCFT.Controls.Add(Me.cbCFT9)
        Me.pnlCFT.Controls.Add(Me.cbCFT8)
        Me.pnlCFT.Controls.Add(Me.cbCFT7)
        Me.pnlCFT.Controls.Add(Me.cbCFT1)
        Me.pnlCFT.Location = New System.Drawing.Point(431, 292)
        Me.pnlCFT.Name = "pnlCFT"
        Me.pnlCFT.Size = New System.Drawing.Size(143, 78)
        Me.pnlCFT.TabIndex = 113
        '
        'cmdClosepnlCFT
        '
        Me.cmdClosepnlCFT.Location = New System.Drawing.Point(344, 257)
        Me.cmdClosepnlCFT.Name = "cmdClosepnlCFT"
        Me.cmdClosepnlCFT.Size = New System.Drawing.Size(75, 23)
        Me.cmdClosepnlCFT.TabIndex = 1
        Me.cmdClosepnlCFT.Text = "Close"
        Me.cmdClosepnlCFT.UseVisualStyleBackColor = True
        '
        'cbCFT22
        '
        Me.cbCFT22.AutoSize = True
        Me.cbCFT22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT22.Location = New System.Drawing.Point(294, 195)
        Me.cbCFT22.Name = "cbCFT22"
        Me.cbCFT22.Size = New System.Drawing.Size(164, 18)
        Me.cbCFT22.TabIndex = 0
        Me.cbCFT22.Text = "SOP/ On Point Lesson"
        Me.cbCFT22.UseVisualStyleBackColor = True
        '
        'cbCFT21
        '
        Me.cbCFT21.AutoSize = True
        Me.cbCFT21.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT21.Location = New System.Drawing.Point(294, 171)
        Me.cbCFT21.Name = "cbCFT21"
        Me.cbCFT21.Size = New System.Drawing.Size(130, 18)
        Me.cbCFT21.TabIndex = 0
        Me.cbCFT21.Text = "Work Instruction"
        Me.cbCFT21.UseVisualStyleBackColor = True
        '
        'cbCFT20
        '
        Me.cbCFT20.AutoSize = True
        Me.cbCFT20.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT20.Location = New System.Drawing.Point(294, 147)
        Me.cbCFT20.Name = "cbCFT20"
        Me.cbCFT20.Size = New System.Drawing.Size(113, 18)
        Me.cbCFT20.TabIndex = 0
        Me.cbCFT20.Text = "Error Proofing"
        Me.cbCFT20.UseVisualStyleBackColor = True
        '
        'cbCFT19
        '
        Me.cbCFT19.AutoSize = True
        Me.cbCFT19.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT19.Location = New System.Drawing.Point(294, 123)
        Me.cbCFT19.Name = "cbCFT19"
        Me.cbCFT19.Size = New System.Drawing.Size(210, 18)
        Me.cbCFT19.TabIndex = 0
        Me.cbCFT19.Text = "Layered Process Audits (LPA)" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cbCFT19.UseVisualStyleBackColor = True
        '
        'cbCFT14
        '
        Me.cbCFT14.AutoSize = True
        Me.cbCFT14.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT14.Location = New System.Drawing.Point(294, 3)
        Me.cbCFT14.Name = "cbCFT14"
        Me.cbCFT14.Size = New System.Drawing.Size(162, 18)
        Me.cbCFT14.TabIndex = 0
        Me.cbCFT14.Text = "Testing (Internal Lab)"
        Me.cbCFT14.UseVisualStyleBackColor = True
        '
        'cbCFT18
        '
        Me.cbCFT18.AutoSize = True
        Me.cbCFT18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT18.Location = New System.Drawing.Point(294, 99)
        Me.cbCFT18.Name = "cbCFT18"
        Me.cbCFT18.Size = New System.Drawing.Size(229, 18)
        Me.cbCFT18.TabIndex = 0
        Me.cbCFT18.Text = "Statistical Process Control (SPC)" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cbCFT18.UseVisualStyleBackColor = True
        '
        'cbCFT13
        '
        Me.cbCFT13.AutoSize = True
        Me.cbCFT13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT13.Location = New System.Drawing.Point(15, 260)
        Me.cbCFT13.Name = "cbCFT13"
        Me.cbCFT13.Size = New System.Drawing.Size(239, 18)
        Me.cbCFT13.TabIndex = 0
        Me.cbCFT13.Text = "Third Party Inspection (Customer)"
        Me.cbCFT13.UseVisualStyleBackColor = True
        '
        'cbCFT6
        '
        Me.cbCFT6.AutoSize = True
        Me.cbCFT6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT6.Location = New System.Drawing.Point(15, 113)
        Me.cbCFT6.Name = "cbCFT6"
        Me.cbCFT6.Size = New System.Drawing.Size(131, 18)
        Me.cbCFT6.TabIndex = 0
        Me.cbCFT6.Text = "Patrol inspection"
        Me.cbCFT6.UseVisualStyleBackColor = True
        '
        'cbCFT5
        '
        Me.cbCFT5.AutoSize = True
        Me.cbCFT5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT5.Location = New System.Drawing.Point(15, 92)
        Me.cbCFT5.Name = "cbCFT5"
        Me.cbCFT5.Size = New System.Drawing.Size(163, 18)
        Me.cbCFT5.TabIndex = 0
        Me.cbCFT5.Text = "In-process Inspection"
        Me.cbCFT5.UseVisualStyleBackColor = True
        '
        'cbCFT17
        '
        Me.cbCFT17.AutoSize = True
        Me.cbCFT17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT17.Location = New System.Drawing.Point(294, 75)
        Me.cbCFT17.Name = "cbCFT17"
        Me.cbCFT17.Size = New System.Drawing.Size(314, 18)
        Me.cbCFT17.TabIndex = 0
        Me.cbCFT17.Text = "Process Capability Analysis (Cp, Cpk, Pp, Ppk)" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cbCFT17.UseVisualStyleBackColor = True
        '
        'cbCFT12
        '
        Me.cbCFT12.AutoSize = True
        Me.cbCFT12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT12.Location = New System.Drawing.Point(15, 239)
        Me.cbCFT12.Name = "cbCFT12"
        Me.cbCFT12.Size = New System.Drawing.Size(202, 18)
        Me.cbCFT12.TabIndex = 0
        Me.cbCFT12.Text = "Third Party Inspection (Self)"
        Me.cbCFT12.UseVisualStyleBackColor = True
        '
        'cbCFT4
        '
        Me.cbCFT4.AutoSize = True
        Me.cbCFT4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT4.Location = New System.Drawing.Point(15, 71)
        Me.cbCFT4.Name = "cbCFT4"
        Me.cbCFT4.Size = New System.Drawing.Size(220, 18)
        Me.cbCFT4.TabIndex = 0
        Me.cbCFT4.Text = "Third Party Test Cert (Supplier)"
        Me.cbCFT4.UseVisualStyleBackColor = True
        '
        'cbCFT15
        '
        Me.cbCFT15.AutoSize = True
        Me.cbCFT15.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT15.Location = New System.Drawing.Point(294, 27)
        Me.cbCFT15.Name = "cbCFT15"
        Me.cbCFT15.Size = New System.Drawing.Size(167, 18)
        Me.cbCFT15.TabIndex = 0
        Me.cbCFT15.Text = "Testing (Externall Lab)"
        Me.cbCFT15.UseVisualStyleBackColor = True
        '
        'cbCFT11
        '
        Me.cbCFT11.AutoSize = True
        Me.cbCFT11.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT11.Location = New System.Drawing.Point(15, 218)
        Me.cbCFT11.Name = "cbCFT11"
        Me.cbCFT11.Size = New System.Drawing.Size(173, 18)
        Me.cbCFT11.TabIndex = 0
        Me.cbCFT11.Text = "Pre-dispatch inspection"
        Me.cbCFT11.UseVisualStyleBackColor = True
        '
        'cbCFT3
        '
        Me.cbCFT3.AutoSize = True
        Me.cbCFT3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT3.Location = New System.Drawing.Point(15, 50)
        Me.cbCFT3.Name = "cbCFT3"
        Me.cbCFT3.Size = New System.Drawing.Size(185, 18)
        Me.cbCFT3.TabIndex = 0
        Me.cbCFT3.Text = "Supplier QMS certification"
        Me.cbCFT3.UseVisualStyleBackColor = True
        '
        'cbCFT10
        '
        Me.cbCFT10.AutoSize = True
        Me.cbCFT10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT10.Location = New System.Drawing.Point(15, 197)
        Me.cbCFT10.Name = "cbCFT10"
        Me.cbCFT10.Size = New System.Drawing.Size(125, 18)
        Me.cbCFT10.TabIndex = 0
        Me.cbCFT10.Text = "Final Inspection"
        Me.cbCFT10.UseVisualStyleBackColor = True
        '
        'cbCFT2
        '
        Me.cbCFT2.AutoSize = True
        Me.cbCFT2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT2.Location = New System.Drawing.Point(15, 29)
        Me.cbCFT2.Name = "cbCFT2"
        Me.cbCFT2.Size = New System.Drawing.Size(113, 18)
        Me.cbCFT2.TabIndex = 0
        Me.cbCFT2.Text = "Supplier audit"
        Me.cbCFT2.UseVisualStyleBackColor = True
        '
        'cbCFT16
        '
        Me.cbCFT16.AutoSize = True
        Me.cbCFT16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT16.Location = New System.Drawing.Point(294, 51)
        Me.cbCFT16.Name = "cbCFT16"
        Me.cbCFT16.Size = New System.Drawing.Size(217, 18)
        Me.cbCFT16.TabIndex = 0
        Me.cbCFT16.Text = "Jigs, Fixtures &  Periodic Checks"
        Me.cbCFT16.UseVisualStyleBackColor = True
        '
        'cbCFT9
        '
        Me.cbCFT9.AutoSize = True
        Me.cbCFT9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT9.Location = New System.Drawing.Point(15, 176)
        Me.cbCFT9.Name = "cbCFT9"
        Me.cbCFT9.Size = New System.Drawing.Size(122, 18)
        Me.cbCFT9.TabIndex = 0
        Me.cbCFT9.Text = "Setup Approval"
        Me.cbCFT9.UseVisualStyleBackColor = True
        '
        'cbCFT8
        '
        Me.cbCFT8.AutoSize = True
        Me.cbCFT8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT8.Location = New System.Drawing.Point(15, 155)
        Me.cbCFT8.Name = "cbCFT8"
        Me.cbCFT8.Size = New System.Drawing.Size(198, 18)
        Me.cbCFT8.TabIndex = 0
        Me.cbCFT8.Text = "First Article Inspection (FAI)" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cbCFT8.UseVisualStyleBackColor = True
        '
        'cbCFT7
        '
        Me.cbCFT7.AutoSize = True
        Me.cbCFT7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT7.Location = New System.Drawing.Point(15, 134)
        Me.cbCFT7.Name = "cbCFT7"
        Me.cbCFT7.Size = New System.Drawing.Size(199, 18)
        Me.cbCFT7.TabIndex = 0
        Me.cbCFT7.Text = "First off/ Last off Inspection"
        Me.cbCFT7.UseVisualStyleBackColor = True
        '
        'cbCFT1
        '
        Me.cbCFT1.AutoSize = True
        Me.cbCFT1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCFT1.Location = New System.Drawing.Point(15, 8)
        Me.cbCFT1.Name = "cbCFT1"
        Me.cbCFT1.Size = New System.Drawing.Size(153, 18)
        Me.cbCFT1.TabIndex = 0
        Me.cbCFT1.Text = "Incoming Inspection"
        Me.cbCFT1.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(359, 34)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 13)
        Me.Label44.TabIndex = 110
        Me.Label44.Text = "Rev. No."
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFormatRevNo
        '
        Me.txtFormatRevNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatRevNo.Location = New System.Drawing.Point(420, 33)
        Me.txtFormatRevNo.Name = "txtFormatRevNo"
        Me.txtFormatRevNo.Size = New System.Drawing.Size(100, 22)
        Me.txtFormatRevNo.TabIndex = 111
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(344, 53)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(67, 39)
        Me.Label45.TabIndex = 108
        Me.Label45.Text = "Format Rev Date"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(344, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 13)
        Me.Label30.TabIndex = 107
        Me.Label30.Text = "Format No."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFormatEffDate
        '
        Me.txtFormatEffDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatEffDate.Location = New System.Drawing.Point(420, 58)
        Me.txtFormatEffDate.Name = "txtFormatEffDate"
        Me.txtFormatEffDate.Size = New System.Drawing.Size(154, 22)
        Me.txtFormatEffDate.TabIndex = 112
        '
        'txtFormatNo
        '
        Me.txtFormatNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatNo.Location = New System.Drawing.Point(420, 8)
        Me.txtFormatNo.Name = "txtFormatNo"
        Me.txtFormatNo.Size = New System.Drawing.Size(143, 22)
        Me.txtFormatNo.TabIndex = 109
        '
        'gridRev
        '
        Me.gridRev.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRev.Location = New System.Drawing.Point(92, 356)
        Me.gridRev.Name = "gridRev"
        Me.gridRev.Size = New System.Drawing.Size(240, 150)
        Me.gridRev.TabIndex = 106
        '
        'cmdRevDuplicate
        '
        Me.cmdRevDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRevDuplicate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRevDuplicate.Location = New System.Drawing.Point(676, 74)
        Me.cmdRevDuplicate.Name = "cmdRevDuplicate"
        Me.cmdRevDuplicate.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevDuplicate.TabIndex = 105
        Me.cmdRevDuplicate.Text = "Duplicate"
        Me.cmdRevDuplicate.UseVisualStyleBackColor = True
        '
        'cmbConfiLevel
        '
        Me.cmbConfiLevel.FormattingEnabled = True
        Me.cmbConfiLevel.Items.AddRange(New Object() {"Business Use", "Proprietary", "Confidential"})
        Me.cmbConfiLevel.Location = New System.Drawing.Point(421, 87)
        Me.cmbConfiLevel.Name = "cmbConfiLevel"
        Me.cmbConfiLevel.Size = New System.Drawing.Size(121, 22)
        Me.cmbConfiLevel.TabIndex = 9
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(27, 315)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 13)
        Me.Label25.TabIndex = 99
        Me.Label25.Text = "Revision Details"
        '
        'txtDetails
        '
        Me.txtDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDetails.Location = New System.Drawing.Point(133, 310)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(235, 22)
        Me.txtDetails.TabIndex = 8
        '
        'cmbReasons
        '
        Me.cmbReasons.FormattingEnabled = True
        Me.cmbReasons.Items.AddRange(New Object() {"New PFMEA", "Operation Added", "Operation Deleted", "Sequence Changed", "Failure Mode(s) added/deleted", "Cause(s) added/Deleted", "Rating(s) revised", "Optimisation Competed", "FMEA Version changed", "Other"})
        Me.cmbReasons.Location = New System.Drawing.Point(133, 37)
        Me.cmbReasons.Name = "cmbReasons"
        Me.cmbReasons.Size = New System.Drawing.Size(170, 22)
        Me.cmbReasons.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(12, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 13)
        Me.Label23.TabIndex = 97
        Me.Label23.Text = "Reason for Revision"
        '
        'lblNERev
        '
        Me.lblNERev.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNERev.AutoSize = True
        Me.lblNERev.Location = New System.Drawing.Point(679, 131)
        Me.lblNERev.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNERev.Name = "lblNERev"
        Me.lblNERev.Size = New System.Drawing.Size(35, 14)
        Me.lblNERev.TabIndex = 93
        Me.lblNERev.Text = "New"
        '
        'cmdRevDelete
        '
        Me.cmdRevDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRevDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRevDelete.Location = New System.Drawing.Point(676, 107)
        Me.cmdRevDelete.Name = "cmdRevDelete"
        Me.cmdRevDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevDelete.TabIndex = 12
        Me.cmdRevDelete.Text = "Delete"
        Me.cmdRevDelete.UseVisualStyleBackColor = True
        '
        'cmdRevNew
        '
        Me.cmdRevNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRevNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRevNew.Location = New System.Drawing.Point(676, 11)
        Me.cmdRevNew.Name = "cmdRevNew"
        Me.cmdRevNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevNew.TabIndex = 10
        Me.cmdRevNew.Text = "New"
        Me.cmdRevNew.UseVisualStyleBackColor = True
        '
        'cmdRevSave
        '
        Me.cmdRevSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRevSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRevSave.Location = New System.Drawing.Point(676, 40)
        Me.cmdRevSave.Name = "cmdRevSave"
        Me.cmdRevSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevSave.TabIndex = 11
        Me.cmdRevSave.Text = "Save"
        Me.cmdRevSave.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "PMFEA No.:"
        '
        'txtCFT
        '
        Me.txtCFT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCFT.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFT.Location = New System.Drawing.Point(133, 95)
        Me.txtCFT.Multiline = True
        Me.txtCFT.Name = "txtCFT"
        Me.txtCFT.Size = New System.Drawing.Size(178, 54)
        Me.txtCFT.TabIndex = 3
        '
        'txtProcessResp
        '
        Me.txtProcessResp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProcessResp.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcessResp.Location = New System.Drawing.Point(133, 156)
        Me.txtProcessResp.Multiline = True
        Me.txtProcessResp.Name = "txtProcessResp"
        Me.txtProcessResp.Size = New System.Drawing.Size(178, 60)
        Me.txtProcessResp.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 54)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Cross Functional Team"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 74)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Scope"
        '
        'dtEffDate
        '
        Me.dtEffDate.Location = New System.Drawing.Point(133, 281)
        Me.dtEffDate.Name = "dtEffDate"
        Me.dtEffDate.Size = New System.Drawing.Size(102, 22)
        Me.dtEffDate.TabIndex = 7
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(133, 223)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(102, 22)
        Me.dtStartDate.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(362, 90)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 36)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Confi. Level"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 39)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Process Responsibility"
        '
        'txtRevNo
        '
        Me.txtRevNo.Location = New System.Drawing.Point(133, 252)
        Me.txtRevNo.Name = "txtRevNo"
        Me.txtRevNo.Size = New System.Drawing.Size(100, 22)
        Me.txtRevNo.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(12, 257)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "PFMEA Rev. No."
        '
        'txtDocNo
        '
        Me.txtDocNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDocNo.Location = New System.Drawing.Point(133, 8)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(100, 22)
        Me.txtDocNo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 226)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "PFMEA Start Date"
        '
        'txtScope
        '
        Me.txtScope.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtScope.Location = New System.Drawing.Point(133, 66)
        Me.txtScope.Name = "txtScope"
        Me.txtScope.Size = New System.Drawing.Size(170, 22)
        Me.txtScope.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 282)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "PFMEA Rev. Date"
        '
        'FCRisk
        '
        Me.FCRisk.Controls.Add(Me.lstOP3)
        Me.FCRisk.Controls.Add(Me.lstFM2)
        Me.FCRisk.Controls.Add(Me.Panel41)
        Me.FCRisk.Controls.Add(Me.Panel42)
        Me.FCRisk.Controls.Add(Me.Panel44)
        Me.FCRisk.Location = New System.Drawing.Point(4, 23)
        Me.FCRisk.Name = "FCRisk"
        Me.FCRisk.Size = New System.Drawing.Size(1758, 848)
        Me.FCRisk.TabIndex = 4
        Me.FCRisk.Text = " FC, Risk, Utilisation"
        Me.FCRisk.UseVisualStyleBackColor = True
        '
        'lstOP3
        '
        Me.lstOP3.FormattingEnabled = True
        Me.lstOP3.ItemHeight = 14
        Me.lstOP3.Location = New System.Drawing.Point(20, 15)
        Me.lstOP3.Name = "lstOP3"
        Me.lstOP3.Size = New System.Drawing.Size(66, 298)
        Me.lstOP3.TabIndex = 114
        '
        'lstFM2
        '
        Me.lstFM2.FormattingEnabled = True
        Me.lstFM2.ItemHeight = 14
        Me.lstFM2.Location = New System.Drawing.Point(104, 456)
        Me.lstFM2.Name = "lstFM2"
        Me.lstFM2.Size = New System.Drawing.Size(366, 88)
        Me.lstFM2.TabIndex = 113
        '
        'Panel41
        '
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel41.Controls.Add(Me.lblElements)
        Me.Panel41.Controls.Add(Me.lblAP)
        Me.Panel41.Controls.Add(Me.pnlFM)
        Me.Panel41.Controls.Add(Me.cmdDuplicateFC)
        Me.Panel41.Controls.Add(Me.lblMessage3)
        Me.Panel41.Controls.Add(Me.lblRatingCause2)
        Me.Panel41.Controls.Add(Me.lblRatingCause1)
        Me.Panel41.Controls.Add(Me.cmdNewFC)
        Me.Panel41.Controls.Add(Me.cmdDeleteFC)
        Me.Panel41.Controls.Add(Me.lblcmbdetection)
        Me.Panel41.Controls.Add(Me.lblNECause)
        Me.Panel41.Controls.Add(Me.cmdSaveFC)
        Me.Panel41.Controls.Add(Me.cmbDrating)
        Me.Panel41.Controls.Add(Me.cmbORating)
        Me.Panel41.Controls.Add(Me.lblCurrentDC)
        Me.Panel41.Controls.Add(Me.lblcmboccurrence)
        Me.Panel41.Controls.Add(Me.lblCurrentPC)
        Me.Panel41.Controls.Add(Me.lblFC)
        Me.Panel41.Controls.Add(Me.txtDC)
        Me.Panel41.Controls.Add(Me.txtPC)
        Me.Panel41.Controls.Add(Me.txtFC)
        Me.Panel41.Controls.Add(Me.lblPanel41)
        Me.Panel41.Location = New System.Drawing.Point(104, 14)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(705, 436)
        Me.Panel41.TabIndex = 112
        '
        'lblElements
        '
        Me.lblElements.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblElements.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblElements.Location = New System.Drawing.Point(303, 104)
        Me.lblElements.Name = "lblElements"
        Me.lblElements.Size = New System.Drawing.Size(370, 60)
        Me.lblElements.TabIndex = 115
        Me.lblElements.Text = "elements"
        '
        'lblAP
        '
        Me.lblAP.AutoSize = True
        Me.lblAP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAP.Location = New System.Drawing.Point(154, 230)
        Me.lblAP.Name = "lblAP"
        Me.lblAP.Size = New System.Drawing.Size(65, 16)
        Me.lblAP.TabIndex = 113
        Me.lblAP.Text = "Label46"
        '
        'pnlFM
        '
        Me.pnlFM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlFM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFM.Controls.Add(Me.lblInfo)
        Me.pnlFM.Controls.Add(Me.lblSCMark2)
        Me.pnlFM.Controls.Add(Me.txtSev)
        Me.pnlFM.Controls.Add(Me.Label10)
        Me.pnlFM.Location = New System.Drawing.Point(303, 41)
        Me.pnlFM.Name = "pnlFM"
        Me.pnlFM.Size = New System.Drawing.Size(370, 60)
        Me.pnlFM.TabIndex = 112
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(22, 7)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(118, 44)
        Me.lblInfo.TabIndex = 114
        Me.lblInfo.Text = "Label46"
        '
        'lblSCMark2
        '
        Me.lblSCMark2.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCMark2.Location = New System.Drawing.Point(212, 2)
        Me.lblSCMark2.Name = "lblSCMark2"
        Me.lblSCMark2.Size = New System.Drawing.Size(118, 56)
        Me.lblSCMark2.TabIndex = 113
        Me.lblSCMark2.Text = "Label46"
        Me.lblSCMark2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSev
        '
        Me.txtSev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSev.Location = New System.Drawing.Point(152, 73)
        Me.txtSev.Name = "txtSev"
        Me.txtSev.ReadOnly = True
        Me.txtSev.Size = New System.Drawing.Size(70, 22)
        Me.txtSev.TabIndex = 108
        '
        'Label10
        '
        Me.Label10.AutoEllipsis = True
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 75)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 14)
        Me.Label10.TabIndex = 97
        Me.Label10.Text = "Severity  Rating"
        '
        'cmdDuplicateFC
        '
        Me.cmdDuplicateFC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDuplicateFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDuplicateFC.Location = New System.Drawing.Point(217, 403)
        Me.cmdDuplicateFC.Name = "cmdDuplicateFC"
        Me.cmdDuplicateFC.Size = New System.Drawing.Size(75, 23)
        Me.cmdDuplicateFC.TabIndex = 111
        Me.cmdDuplicateFC.Text = "Duplicate"
        Me.cmdDuplicateFC.UseVisualStyleBackColor = True
        '
        'lblMessage3
        '
        Me.lblMessage3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMessage3.AutoSize = True
        Me.lblMessage3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage3.ForeColor = System.Drawing.Color.Red
        Me.lblMessage3.Location = New System.Drawing.Point(20, 380)
        Me.lblMessage3.Name = "lblMessage3"
        Me.lblMessage3.Size = New System.Drawing.Size(96, 13)
        Me.lblMessage3.TabIndex = 106
        Me.lblMessage3.Text = "Message, if any"
        '
        'lblRatingCause2
        '
        Me.lblRatingCause2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRatingCause2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRatingCause2.ForeColor = System.Drawing.Color.Black
        Me.lblRatingCause2.Location = New System.Drawing.Point(303, 235)
        Me.lblRatingCause2.Name = "lblRatingCause2"
        Me.lblRatingCause2.Size = New System.Drawing.Size(370, 60)
        Me.lblRatingCause2.TabIndex = 91
        Me.lblRatingCause2.Text = "Rating"
        '
        'lblRatingCause1
        '
        Me.lblRatingCause1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRatingCause1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRatingCause1.ForeColor = System.Drawing.Color.Black
        Me.lblRatingCause1.Location = New System.Drawing.Point(303, 168)
        Me.lblRatingCause1.Name = "lblRatingCause1"
        Me.lblRatingCause1.Size = New System.Drawing.Size(370, 60)
        Me.lblRatingCause1.TabIndex = 91
        Me.lblRatingCause1.Text = "Rating Decription:"
        '
        'cmdNewFC
        '
        Me.cmdNewFC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNewFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewFC.Location = New System.Drawing.Point(15, 403)
        Me.cmdNewFC.Name = "cmdNewFC"
        Me.cmdNewFC.Size = New System.Drawing.Size(90, 23)
        Me.cmdNewFC.TabIndex = 0
        Me.cmdNewFC.Text = "New FC"
        Me.cmdNewFC.UseVisualStyleBackColor = True
        '
        'cmdDeleteFC
        '
        Me.cmdDeleteFC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteFC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteFC.Location = New System.Drawing.Point(303, 403)
        Me.cmdDeleteFC.Name = "cmdDeleteFC"
        Me.cmdDeleteFC.Size = New System.Drawing.Size(90, 23)
        Me.cmdDeleteFC.TabIndex = 2
        Me.cmdDeleteFC.Text = "Delete FC"
        Me.cmdDeleteFC.UseVisualStyleBackColor = True
        '
        'lblcmbdetection
        '
        Me.lblcmbdetection.AutoEllipsis = True
        Me.lblcmbdetection.AutoSize = True
        Me.lblcmbdetection.Location = New System.Drawing.Point(8, 203)
        Me.lblcmbdetection.Name = "lblcmbdetection"
        Me.lblcmbdetection.Size = New System.Drawing.Size(115, 14)
        Me.lblcmbdetection.TabIndex = 97
        Me.lblcmbdetection.Text = " Detection Rating"
        '
        'lblNECause
        '
        Me.lblNECause.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNECause.AutoSize = True
        Me.lblNECause.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNECause.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNECause.Location = New System.Drawing.Point(404, 403)
        Me.lblNECause.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNECause.Name = "lblNECause"
        Me.lblNECause.Size = New System.Drawing.Size(131, 16)
        Me.lblNECause.TabIndex = 94
        Me.lblNECause.Text = "New Cause Mode"
        '
        'cmdSaveFC
        '
        Me.cmdSaveFC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveFC.Location = New System.Drawing.Point(116, 403)
        Me.cmdSaveFC.Name = "cmdSaveFC"
        Me.cmdSaveFC.Size = New System.Drawing.Size(90, 23)
        Me.cmdSaveFC.TabIndex = 1
        Me.cmdSaveFC.Text = "Save FC"
        Me.cmdSaveFC.UseVisualStyleBackColor = True
        '
        'cmbDrating
        '
        Me.cmbDrating.FormattingEnabled = True
        Me.cmbDrating.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbDrating.Location = New System.Drawing.Point(149, 203)
        Me.cmbDrating.Name = "cmbDrating"
        Me.cmbDrating.Size = New System.Drawing.Size(70, 22)
        Me.cmbDrating.TabIndex = 3
        '
        'cmbORating
        '
        Me.cmbORating.FormattingEnabled = True
        Me.cmbORating.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbORating.Location = New System.Drawing.Point(149, 122)
        Me.cmbORating.Name = "cmbORating"
        Me.cmbORating.Size = New System.Drawing.Size(70, 22)
        Me.cmbORating.TabIndex = 92
        '
        'lblCurrentDC
        '
        Me.lblCurrentDC.AutoSize = True
        Me.lblCurrentDC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentDC.Location = New System.Drawing.Point(11, 151)
        Me.lblCurrentDC.Name = "lblCurrentDC"
        Me.lblCurrentDC.Size = New System.Drawing.Size(208, 14)
        Me.lblCurrentDC.TabIndex = 82
        Me.lblCurrentDC.Text = "Current Detection Controls (DC)"
        '
        'lblcmboccurrence
        '
        Me.lblcmboccurrence.AutoSize = True
        Me.lblcmboccurrence.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcmboccurrence.Location = New System.Drawing.Point(12, 125)
        Me.lblcmboccurrence.Name = "lblcmboccurrence"
        Me.lblcmboccurrence.Size = New System.Drawing.Size(125, 14)
        Me.lblcmboccurrence.TabIndex = 82
        Me.lblcmboccurrence.Text = "Occurrence Rating "
        Me.lblcmboccurrence.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrentPC
        '
        Me.lblCurrentPC.AutoSize = True
        Me.lblCurrentPC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentPC.Location = New System.Drawing.Point(11, 79)
        Me.lblCurrentPC.Name = "lblCurrentPC"
        Me.lblCurrentPC.Size = New System.Drawing.Size(208, 14)
        Me.lblCurrentPC.TabIndex = 82
        Me.lblCurrentPC.Text = "Current Prevention Control (PC)"
        Me.lblCurrentPC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFC
        '
        Me.lblFC.AutoSize = True
        Me.lblFC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFC.Location = New System.Drawing.Point(11, 29)
        Me.lblFC.Name = "lblFC"
        Me.lblFC.Size = New System.Drawing.Size(122, 14)
        Me.lblFC.TabIndex = 82
        Me.lblFC.Text = "Failure Cause (FC)"
        Me.lblFC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDC
        '
        Me.txtDC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDC.Location = New System.Drawing.Point(14, 172)
        Me.txtDC.Name = "txtDC"
        Me.txtDC.Size = New System.Drawing.Size(255, 22)
        Me.txtDC.TabIndex = 2
        '
        'txtPC
        '
        Me.txtPC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPC.Location = New System.Drawing.Point(14, 97)
        Me.txtPC.Name = "txtPC"
        Me.txtPC.Size = New System.Drawing.Size(255, 22)
        Me.txtPC.TabIndex = 1
        '
        'txtFC
        '
        Me.txtFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFC.Location = New System.Drawing.Point(14, 49)
        Me.txtFC.Name = "txtFC"
        Me.txtFC.Size = New System.Drawing.Size(255, 22)
        Me.txtFC.TabIndex = 0
        '
        'lblPanel41
        '
        Me.lblPanel41.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel41.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel41.ForeColor = System.Drawing.Color.White
        Me.lblPanel41.Location = New System.Drawing.Point(20, 4)
        Me.lblPanel41.Name = "lblPanel41"
        Me.lblPanel41.Size = New System.Drawing.Size(499, 19)
        Me.lblPanel41.TabIndex = 81
        Me.lblPanel41.Text = "Failure Cause (FC), Risk Analysis"
        Me.lblPanel41.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel42
        '
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel42.Controls.Add(Me.cmbSCMark3)
        Me.Panel42.Controls.Add(Me.Label36)
        Me.Panel42.Controls.Add(Me.Label38)
        Me.Panel42.Controls.Add(Me.cmbNewORating)
        Me.Panel42.Controls.Add(Me.Label7)
        Me.Panel42.Controls.Add(Me.lblPC)
        Me.Panel42.Controls.Add(Me.txtNewAP)
        Me.Panel42.Controls.Add(Me.cmbNewDRating)
        Me.Panel42.Controls.Add(Me.txtOptiRemarks)
        Me.Panel42.Controls.Add(Me.txtOpti_Respo)
        Me.Panel42.Controls.Add(Me.cmbNewSRating)
        Me.Panel42.Controls.Add(Me.txtOpti_DC)
        Me.Panel42.Controls.Add(Me.dtOpti_Comp)
        Me.Panel42.Controls.Add(Me.lblOptiTargetDate)
        Me.Panel42.Controls.Add(Me.lblOpti_Responsible)
        Me.Panel42.Controls.Add(Me.lblDC)
        Me.Panel42.Controls.Add(Me.txtOpti_PC)
        Me.Panel42.Controls.Add(Me.Label11)
        Me.Panel42.Controls.Add(Me.lblStatus)
        Me.Panel42.Controls.Add(Me.lblPanel42)
        Me.Panel42.Controls.Add(Me.cmbStatus)
        Me.Panel42.Controls.Add(Me.dtOpti_Target)
        Me.Panel42.Controls.Add(Me.txtOpti_Actions)
        Me.Panel42.Controls.Add(Me.Label37)
        Me.Panel42.Controls.Add(Me.lblNewOccurrence)
        Me.Panel42.Controls.Add(Me.lblNewSeverity)
        Me.Panel42.Controls.Add(Me.lblNewDetection)
        Me.Panel42.Location = New System.Drawing.Point(879, 15)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(502, 436)
        Me.Panel42.TabIndex = 110
        '
        'cmbSCMark3
        '
        Me.cmbSCMark3.FormattingEnabled = True
        Me.cmbSCMark3.Items.AddRange(New Object() {"None", "Star", "Diamond", "Solid Diamond", "Encircled S", "Encircled K", "Taiangle", "Solid Triangle", "Delta (Inverted Triangle)", "Sold Delta (Solid Inverted Triangle)", "Circled A "})
        Me.cmbSCMark3.Location = New System.Drawing.Point(120, 327)
        Me.cmbSCMark3.Name = "cmbSCMark3"
        Me.cmbSCMark3.Size = New System.Drawing.Size(121, 22)
        Me.cmbSCMark3.TabIndex = 114
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(24, 330)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(66, 14)
        Me.Label36.TabIndex = 113
        Me.Label36.Text = "SC, if Any"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(285, 330)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(55, 14)
        Me.Label38.TabIndex = 106
        Me.Label38.Text = "New AP"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNewORating
        '
        Me.cmbNewORating.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewORating.FormattingEnabled = True
        Me.cmbNewORating.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewORating.Location = New System.Drawing.Point(310, 268)
        Me.cmbNewORating.Name = "cmbNewORating"
        Me.cmbNewORating.Size = New System.Drawing.Size(83, 22)
        Me.cmbNewORating.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 363)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 14)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Remarks, if Any"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPC
        '
        Me.lblPC.AutoSize = True
        Me.lblPC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPC.Location = New System.Drawing.Point(23, 31)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.Size = New System.Drawing.Size(88, 14)
        Me.lblPC.TabIndex = 82
        Me.lblPC.Text = "Prev. Control"
        Me.lblPC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNewAP
        '
        Me.txtNewAP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewAP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewAP.ForeColor = System.Drawing.Color.Black
        Me.txtNewAP.Location = New System.Drawing.Point(346, 321)
        Me.txtNewAP.Name = "txtNewAP"
        Me.txtNewAP.Size = New System.Drawing.Size(66, 23)
        Me.txtNewAP.TabIndex = 11
        Me.txtNewAP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbNewDRating
        '
        Me.cmbNewDRating.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewDRating.FormattingEnabled = True
        Me.cmbNewDRating.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewDRating.Location = New System.Drawing.Point(120, 296)
        Me.cmbNewDRating.Name = "cmbNewDRating"
        Me.cmbNewDRating.Size = New System.Drawing.Size(89, 22)
        Me.cmbNewDRating.TabIndex = 9
        '
        'txtOptiRemarks
        '
        Me.txtOptiRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOptiRemarks.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptiRemarks.Location = New System.Drawing.Point(23, 380)
        Me.txtOptiRemarks.Name = "txtOptiRemarks"
        Me.txtOptiRemarks.Size = New System.Drawing.Size(377, 22)
        Me.txtOptiRemarks.TabIndex = 12
        '
        'txtOpti_Respo
        '
        Me.txtOpti_Respo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpti_Respo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpti_Respo.Location = New System.Drawing.Point(120, 85)
        Me.txtOpti_Respo.Name = "txtOpti_Respo"
        Me.txtOpti_Respo.Size = New System.Drawing.Size(280, 22)
        Me.txtOpti_Respo.TabIndex = 2
        '
        'cmbNewSRating
        '
        Me.cmbNewSRating.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewSRating.FormattingEnabled = True
        Me.cmbNewSRating.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewSRating.Location = New System.Drawing.Point(120, 268)
        Me.cmbNewSRating.Name = "cmbNewSRating"
        Me.cmbNewSRating.Size = New System.Drawing.Size(83, 22)
        Me.cmbNewSRating.TabIndex = 7
        '
        'txtOpti_DC
        '
        Me.txtOpti_DC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpti_DC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpti_DC.Location = New System.Drawing.Point(120, 55)
        Me.txtOpti_DC.Name = "txtOpti_DC"
        Me.txtOpti_DC.Size = New System.Drawing.Size(280, 22)
        Me.txtOpti_DC.TabIndex = 1
        '
        'dtOpti_Comp
        '
        Me.dtOpti_Comp.Location = New System.Drawing.Point(140, 233)
        Me.dtOpti_Comp.Name = "dtOpti_Comp"
        Me.dtOpti_Comp.Size = New System.Drawing.Size(200, 22)
        Me.dtOpti_Comp.TabIndex = 6
        '
        'lblOptiTargetDate
        '
        Me.lblOptiTargetDate.AutoSize = True
        Me.lblOptiTargetDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptiTargetDate.Location = New System.Drawing.Point(23, 120)
        Me.lblOptiTargetDate.Name = "lblOptiTargetDate"
        Me.lblOptiTargetDate.Size = New System.Drawing.Size(156, 14)
        Me.lblOptiTargetDate.TabIndex = 82
        Me.lblOptiTargetDate.Text = "Target Completion Date"
        Me.lblOptiTargetDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOpti_Responsible
        '
        Me.lblOpti_Responsible.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpti_Responsible.Location = New System.Drawing.Point(23, 80)
        Me.lblOpti_Responsible.Name = "lblOpti_Responsible"
        Me.lblOpti_Responsible.Size = New System.Drawing.Size(92, 31)
        Me.lblOpti_Responsible.TabIndex = 82
        Me.lblOpti_Responsible.Text = "Responsible Person's Name"
        Me.lblOpti_Responsible.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDC
        '
        Me.lblDC.AutoSize = True
        Me.lblDC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDC.Location = New System.Drawing.Point(23, 58)
        Me.lblDC.Name = "lblDC"
        Me.lblDC.Size = New System.Drawing.Size(83, 14)
        Me.lblDC.TabIndex = 82
        Me.lblDC.Text = "Det. Control"
        Me.lblDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOpti_PC
        '
        Me.txtOpti_PC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpti_PC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpti_PC.Location = New System.Drawing.Point(120, 25)
        Me.txtOpti_PC.Name = "txtOpti_PC"
        Me.txtOpti_PC.Size = New System.Drawing.Size(280, 22)
        Me.txtOpti_PC.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(23, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(237, 14)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Action staken with details of evience"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(23, 152)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 14)
        Me.lblStatus.TabIndex = 105
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPanel42
        '
        Me.lblPanel42.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel42.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel42.ForeColor = System.Drawing.Color.White
        Me.lblPanel42.Location = New System.Drawing.Point(23, 0)
        Me.lblPanel42.Name = "lblPanel42"
        Me.lblPanel42.Size = New System.Drawing.Size(413, 19)
        Me.lblPanel42.TabIndex = 81
        Me.lblPanel42.Text = "Opimisation"
        Me.lblPanel42.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbStatus
        '
        Me.cmbStatus.FormattingEnabled = True
        Me.cmbStatus.Items.AddRange(New Object() {"Open", "Decision Pending", "Implementation pending", "Completed", "Not Implemented"})
        Me.cmbStatus.Location = New System.Drawing.Point(120, 148)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(280, 22)
        Me.cmbStatus.TabIndex = 4
        '
        'dtOpti_Target
        '
        Me.dtOpti_Target.Location = New System.Drawing.Point(200, 114)
        Me.dtOpti_Target.Name = "dtOpti_Target"
        Me.dtOpti_Target.Size = New System.Drawing.Size(200, 22)
        Me.dtOpti_Target.TabIndex = 3
        '
        'txtOpti_Actions
        '
        Me.txtOpti_Actions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpti_Actions.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpti_Actions.Location = New System.Drawing.Point(23, 200)
        Me.txtOpti_Actions.Name = "txtOpti_Actions"
        Me.txtOpti_Actions.Size = New System.Drawing.Size(377, 22)
        Me.txtOpti_Actions.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(23, 231)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(112, 14)
        Me.Label37.TabIndex = 108
        Me.Label37.Text = "Completion Date"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewOccurrence
        '
        Me.lblNewOccurrence.AutoSize = True
        Me.lblNewOccurrence.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewOccurrence.Location = New System.Drawing.Point(227, 268)
        Me.lblNewOccurrence.Name = "lblNewOccurrence"
        Me.lblNewOccurrence.Size = New System.Drawing.Size(77, 14)
        Me.lblNewOccurrence.TabIndex = 109
        Me.lblNewOccurrence.Text = "Occurrence"
        Me.lblNewOccurrence.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewSeverity
        '
        Me.lblNewSeverity.AutoSize = True
        Me.lblNewSeverity.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewSeverity.Location = New System.Drawing.Point(23, 268)
        Me.lblNewSeverity.Name = "lblNewSeverity"
        Me.lblNewSeverity.Size = New System.Drawing.Size(58, 14)
        Me.lblNewSeverity.TabIndex = 107
        Me.lblNewSeverity.Text = "Severity"
        Me.lblNewSeverity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewDetection
        '
        Me.lblNewDetection.AutoSize = True
        Me.lblNewDetection.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewDetection.Location = New System.Drawing.Point(23, 299)
        Me.lblNewDetection.Name = "lblNewDetection"
        Me.lblNewDetection.Size = New System.Drawing.Size(67, 14)
        Me.lblNewDetection.TabIndex = 110
        Me.lblNewDetection.Text = "Detection"
        Me.lblNewDetection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel44
        '
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel44.Controls.Add(Me.gridCauses)
        Me.Panel44.Location = New System.Drawing.Point(483, 447)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(606, 181)
        Me.Panel44.TabIndex = 106
        '
        'gridCauses
        '
        Me.gridCauses.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCauses.Location = New System.Drawing.Point(22, 8)
        Me.gridCauses.Name = "gridCauses"
        Me.gridCauses.Size = New System.Drawing.Size(503, 172)
        Me.gridCauses.TabIndex = 0
        '
        'gridParts
        '
        Me.gridParts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridParts.Location = New System.Drawing.Point(12, 72)
        Me.gridParts.Name = "gridParts"
        Me.gridParts.Size = New System.Drawing.Size(75, 285)
        Me.gridParts.TabIndex = 92
        '
        'frmFMEA5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1540, 845)
        Me.Controls.Add(Me.gridParts)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.TC1)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmFMEA5"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StrAnalysis.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        CType(Me.GridElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.FM.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.TC1.ResumeLayout(False)
        Me.IndexTab.ResumeLayout(False)
        Me.IndexTab.PerformLayout()
        Me.Planning.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlCFT.ResumeLayout(False)
        Me.pnlCFT.PerformLayout()
        CType(Me.gridRev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FCRisk.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.pnlFM.ResumeLayout(False)
        Me.pnlFM.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        CType(Me.gridCauses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
