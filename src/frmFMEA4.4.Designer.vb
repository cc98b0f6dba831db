Partial Class frmFMEA4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFMEA4))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblMain = New System.Windows.Forms.Label
        Me.FM = New System.Windows.Forms.TabPage
        Me.lblMessage2 = New System.Windows.Forms.Label
        Me.lstOP2 = New System.Windows.Forms.ListBox
        Me.lstFM1 = New System.Windows.Forms.ListBox
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.lblSCMark = New System.Windows.Forms.Label
        Me.cmbSCMark = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.cmbSeverityV4 = New System.Windows.Forms.ComboBox
        Me.cmdDuplicateFM = New System.Windows.Forms.Button
        Me.lblSevRating2 = New System.Windows.Forms.Label
        Me.lblSevRating1 = New System.Windows.Forms.Label
        Me.lblNEFM = New System.Windows.Forms.Label
        Me.lblPanel31_1 = New System.Windows.Forms.Label
        Me.lblFM = New System.Windows.Forms.Label
        Me.txtFM = New System.Windows.Forms.TextBox
        Me.cmdNewFM = New System.Windows.Forms.Button
        Me.cmdSaveFM = New System.Windows.Forms.Button
        Me.lblPanel31_2 = New System.Windows.Forms.Label
        Me.lblFE_Plant = New System.Windows.Forms.Label
        Me.cmdDeleteFM = New System.Windows.Forms.Button
        Me.lblFE_Customer = New System.Windows.Forms.Label
        Me.txtFE_Plant = New System.Windows.Forms.TextBox
        Me.lblMaxSeverity = New System.Windows.Forms.Label
        Me.lblFE_EU = New System.Windows.Forms.Label
        Me.txtFE_Customer = New System.Windows.Forms.TextBox
        Me.txtFE_EU = New System.Windows.Forms.TextBox
        Me.cmdHide = New System.Windows.Forms.Button
        Me.cmdShow = New System.Windows.Forms.Button
        Me.TC1 = New System.Windows.Forms.TabControl
        Me.Planning = New System.Windows.Forms.TabPage
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.lbl8 = New System.Windows.Forms.Label
        Me.lblMsgPanel11 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblPanel11 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtOriginDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.dtKeyDate = New System.Windows.Forms.DateTimePicker
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtDrgRevNo = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtModel = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPartName = New System.Windows.Forms.TextBox
        Me.txtPartID = New System.Windows.Forms.TextBox
        Me.txtDrgNo = New System.Windows.Forms.TextBox
        Me.txtPartNo = New System.Windows.Forms.TextBox
        Me.txtModelYear = New System.Windows.Forms.TextBox
        Me.txtPlatform = New System.Windows.Forms.TextBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.cmdShowPnlCFT = New System.Windows.Forms.Button
        Me.pnlCFT = New System.Windows.Forms.Panel
        Me.cmdClosepnlCFT = New System.Windows.Forms.Button
        Me.cbCFT22 = New System.Windows.Forms.CheckBox
        Me.cbCFT21 = New System.Windows.Forms.CheckBox
        Me.cbCFT20 = New System.Windows.Forms.CheckBox
        Me.cbCFT19 = New System.Windows.Forms.CheckBox
        Me.cbCFT14 = New System.Windows.Forms.CheckBox
        Me.cbCFT18 = New System.Windows.Forms.CheckBox
        Me.cbCFT13 = New System.Windows.Forms.CheckBox
        Me.cbCFT6 = New System.Windows.Forms.CheckBox
        Me.cbCFT5 = New System.Windows.Forms.CheckBox
        Me.cbCFT17 = New System.Windows.Forms.CheckBox
        Me.cbCFT12 = New System.Windows.Forms.CheckBox
        Me.cbCFT4 = New System.Windows.Forms.CheckBox
        Me.cbCFT15 = New System.Windows.Forms.CheckBox
        Me.cbCFT11 = New System.Windows.Forms.CheckBox
        Me.cbCFT3 = New System.Windows.Forms.CheckBox
        Me.cbCFT10 = New System.Windows.Forms.CheckBox
        Me.cbCFT2 = New System.Windows.Forms.CheckBox
        Me.cbCFT16 = New System.Windows.Forms.CheckBox
        Me.cbCFT9 = New System.Windows.Forms.CheckBox
        Me.cbCFT8 = New System.Windows.Forms.CheckBox
        Me.cbCFT7 = New System.Windows.Forms.CheckBox
        Me.cbCFT1 = New System.Windows.Forms.CheckBox
        Me.cmdRevDuplicate = New System.Windows.Forms.Button
        Me.gbExport = New System.Windows.Forms.GroupBox
        Me.lblC = New System.Windows.Forms.Label
        Me.cmdExcel = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.cmbReasons = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.gridRev = New System.Windows.Forms.DataGridView
        Me.lblNERev = New System.Windows.Forms.Label
        Me.cmdRevDelete = New System.Windows.Forms.Button
        Me.cmdRevNew = New System.Windows.Forms.Button
        Me.cmdRevSave = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCFT = New System.Windows.Forms.TextBox
        Me.txtProcessResp = New System.Windows.Forms.TextBox
        Me.lblPanel12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.dtEffDate = New System.Windows.Forms.DateTimePicker
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtRevNo = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtScope = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.FCRisk = New System.Windows.Forms.TabPage
        Me.lstOP3 = New System.Windows.Forms.ListBox
        Me.lstFM2 = New System.Windows.Forms.ListBox
        Me.Panel42 = New System.Windows.Forms.Panel
        Me.Label38 = New System.Windows.Forms.Label
        Me.cmbNewORatingV4 = New System.Windows.Forms.ComboBox
        Me.lblPC = New System.Windows.Forms.Label
        Me.txtNewRPN = New System.Windows.Forms.TextBox
        Me.cmbNewDRatingV4 = New System.Windows.Forms.ComboBox
        Me.txtOpti_Respo = New System.Windows.Forms.TextBox
        Me.cmbNewSRatingV4 = New System.Windows.Forms.ComboBox
        Me.txtOpti_DC = New System.Windows.Forms.TextBox
        Me.dtOpti_Comp = New System.Windows.Forms.DateTimePicker
        Me.lblOptiTargetDate = New System.Windows.Forms.Label
        Me.lblOpti_Responsible = New System.Windows.Forms.Label
        Me.lblDC = New System.Windows.Forms.Label
        Me.txtOpti_PC = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblPanel42 = New System.Windows.Forms.Label
        Me.dtOpti_Target = New System.Windows.Forms.DateTimePicker
        Me.txtOpti_Actions = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.lblNewOccurrence = New System.Windows.Forms.Label
        Me.lblNewSeverity = New System.Windows.Forms.Label
        Me.lblNewDetection = New System.Windows.Forms.Label
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.gridCauses = New System.Windows.Forms.DataGridView
        Me.Panel41 = New System.Windows.Forms.Panel
        Me.pnlFM = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblSCMark2 = New System.Windows.Forms.Label
        Me.txtSev = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmdDuplicateFC = New System.Windows.Forms.Button
        Me.lblRPN = New System.Windows.Forms.Label
        Me.lblMessage3 = New System.Windows.Forms.Label
        Me.lblRatingCause2 = New System.Windows.Forms.Label
        Me.lblRatingCause1 = New System.Windows.Forms.Label
        Me.cmdNewFC = New System.Windows.Forms.Button
        Me.cmdDeleteFC = New System.Windows.Forms.Button
        Me.lblcmbdetection = New System.Windows.Forms.Label
        Me.lblNECause = New System.Windows.Forms.Label
        Me.cmdSaveFC = New System.Windows.Forms.Button
        Me.cmbDratingVer4 = New System.Windows.Forms.ComboBox
        Me.cmbORatingVer4 = New System.Windows.Forms.ComboBox
        Me.lblAP1 = New System.Windows.Forms.Label
        Me.lblCurrentDC = New System.Windows.Forms.Label
        Me.lblcmboccurrence = New System.Windows.Forms.Label
        Me.lblCurrentPC = New System.Windows.Forms.Label
        Me.lblFC = New System.Windows.Forms.Label
        Me.txtDC = New System.Windows.Forms.TextBox
        Me.txtPC = New System.Windows.Forms.TextBox
        Me.txtFC = New System.Windows.Forms.TextBox
        Me.lblPanel41 = New System.Windows.Forms.Label
        Me.gridParts = New System.Windows.Forms.DataGridView
        Me.FM.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.TC1.SuspendLayout()
        Me.Planning.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pnlCFT.SuspendLayout()
        Me.gbExport.SuspendLayout()
        CType(Me.gridRev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FCRisk.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel44.SuspendLayout()
        CType(Me.gridCauses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel41.SuspendLayout()
        Me.pnlFM.SuspendLayout()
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
        Me.lblMessage2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.ForeColor = System.Drawing.Color.Red
        Me.lblMessage2.Location = New System.Drawing.Point(30, 309)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(169, 178)
        Me.lblMessage2.TabIndex = 104
        Me.lblMessage2.Text = "Message, if any"
        '
        'lstOP2
        '
        Me.lstOP2.FormattingEnabled = True
        Me.lstOP2.ItemHeight = 14
        Me.lstOP2.Location = New System.Drawing.Point(23, 6)
        Me.lstOP2.Name = "lstOP2"
        Me.lstOP2.Size = New System.Drawing.Size(82, 256)
        Me.lstOP2.TabIndex = 113
        '
        'lstFM1
        '
        Me.lstFM1.FormattingEnabled = True
        Me.lstFM1.ItemHeight = 14
        Me.lstFM1.Location = New System.Drawing.Point(128, 17)
        Me.lstFM1.Name = "lstFM1"
        Me.lstFM1.Size = New System.Drawing.Size(299, 256)
        Me.lstFM1.TabIndex = 112
        '
        'Panel31
        '
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel31.Controls.Add(Me.lblSCMark)
        Me.Panel31.Controls.Add(Me.cmbSCMark)
        Me.Panel31.Controls.Add(Me.Label41)
        Me.Panel31.Controls.Add(Me.cmbSeverityV4)
        Me.Panel31.Controls.Add(Me.cmdDuplicateFM)
        Me.Panel31.Controls.Add(Me.lblSevRating2)
        Me.Panel31.Controls.Add(Me.lblSevRating1)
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
        Me.Panel31.Controls.Add(Me.lblMaxSeverity)
        Me.Panel31.Controls.Add(Me.lblFE_EU)
        Me.Panel31.Controls.Add(Me.txtFE_Customer)
        Me.Panel31.Controls.Add(Me.txtFE_EU)
        Me.Panel31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel31.Location = New System.Drawing.Point(459, 17)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(420, 648)
        Me.Panel31.TabIndex = 105
        '
        'lblSCMark
        '
        Me.lblSCMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCMark.Location = New System.Drawing.Point(234, 62)
        Me.lblSCMark.Name = "lblSCMark"
        Me.lblSCMark.Size = New System.Drawing.Size(160, 28)
        Me.lblSCMark.TabIndex = 113
        Me.lblSCMark.Text = "Label46"
        '
        'cmbSCMark
        '
        Me.cmbSCMark.FormattingEnabled = True
        Me.cmbSCMark.Location = New System.Drawing.Point(101, 66)
        Me.cmbSCMark.Name = "cmbSCMark"
        Me.cmbSCMark.Size = New System.Drawing.Size(121, 21)
        Me.cmbSCMark.TabIndex = 112
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(14, 66)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(66, 14)
        Me.Label41.TabIndex = 111
        Me.Label41.Text = "SC, if Any"
        '
        'cmbSeverityV4
        '
        Me.cmbSeverityV4.FormattingEnabled = True
        Me.cmbSeverityV4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbSeverityV4.Location = New System.Drawing.Point(153, 222)
        Me.cmbSeverityV4.Name = "cmbSeverityV4"
        Me.cmbSeverityV4.Size = New System.Drawing.Size(121, 21)
        Me.cmbSeverityV4.TabIndex = 109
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
        'lblSevRating2
        '
        Me.lblSevRating2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSevRating2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSevRating2.ForeColor = System.Drawing.Color.Black
        Me.lblSevRating2.Location = New System.Drawing.Point(14, 332)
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
        Me.lblSevRating1.Location = New System.Drawing.Point(14, 303)
        Me.lblSevRating1.Name = "lblSevRating1"
        Me.lblSevRating1.Size = New System.Drawing.Size(131, 23)
        Me.lblSevRating1.TabIndex = 91
        Me.lblSevRating1.Text = "Rating"
        '
        'lblNEFM
        '
        Me.lblNEFM.AutoSize = True
        Me.lblNEFM.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEFM.Location = New System.Drawing.Point(14, 380)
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
        Me.lblPanel31_1.Location = New System.Drawing.Point(14, 4)
        Me.lblPanel31_1.Name = "lblPanel31_1"
        Me.lblPanel31_1.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel31_1.TabIndex = 81
        Me.lblPanel31_1.Text = "04. Failure  Analysis"
        Me.lblPanel31_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFM
        '
        Me.lblFM.AutoSize = True
        Me.lblFM.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFM.Location = New System.Drawing.Point(14, 33)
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
        Me.lblPanel31_2.Location = New System.Drawing.Point(14, 104)
        Me.lblPanel31_2.Name = "lblPanel31_2"
        Me.lblPanel31_2.Size = New System.Drawing.Size(294, 19)
        Me.lblPanel31_2.TabIndex = 88
        Me.lblPanel31_2.Text = "Failure Effects (FE) and Risk Analysis"
        '
        'lblFE_Plant
        '
        Me.lblFE_Plant.AutoSize = True
        Me.lblFE_Plant.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFE_Plant.Location = New System.Drawing.Point(14, 126)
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
        Me.lblFE_Customer.Location = New System.Drawing.Point(14, 158)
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
        Me.txtFE_Plant.Location = New System.Drawing.Point(87, 126)
        Me.txtFE_Plant.Name = "txtFE_Plant"
        Me.txtFE_Plant.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_Plant.TabIndex = 2
        '
        'lblMaxSeverity
        '
        Me.lblMaxSeverity.AutoSize = True
        Me.lblMaxSeverity.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxSeverity.Location = New System.Drawing.Point(4, 225)
        Me.lblMaxSeverity.Name = "lblMaxSeverity"
        Me.lblMaxSeverity.Size = New System.Drawing.Size(127, 18)
        Me.lblMaxSeverity.TabIndex = 5
        Me.lblMaxSeverity.Text = "Max Severity: "
        Me.lblMaxSeverity.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFE_EU
        '
        Me.lblFE_EU.AutoSize = True
        Me.lblFE_EU.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFE_EU.Location = New System.Drawing.Point(14, 185)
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
        Me.txtFE_Customer.Location = New System.Drawing.Point(87, 154)
        Me.txtFE_Customer.Name = "txtFE_Customer"
        Me.txtFE_Customer.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_Customer.TabIndex = 3
        '
        'txtFE_EU
        '
        Me.txtFE_EU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFE_EU.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFE_EU.Location = New System.Drawing.Point(87, 182)
        Me.txtFE_EU.Name = "txtFE_EU"
        Me.txtFE_EU.Size = New System.Drawing.Size(319, 22)
        Me.txtFE_EU.TabIndex = 4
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
        Me.TC1.Controls.Add(Me.Planning)
        Me.TC1.Controls.Add(Me.FM)
        Me.TC1.Controls.Add(Me.FCRisk)
        Me.TC1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TC1.Location = New System.Drawing.Point(107, 46)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(1766, 875)
        Me.TC1.TabIndex = 87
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
        Me.Panel11.Controls.Add(Me.lblMsgPanel11)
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
        Me.Panel11.Location = New System.Drawing.Point(17, 11)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(335, 659)
        Me.Panel11.TabIndex = 95
        '
        'lbl8
        '
        Me.lbl8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(61, 172)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(226, 90)
        Me.lbl8.TabIndex = 122
        Me.lbl8.Text = "Label8"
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
        Me.Label17.Location = New System.Drawing.Point(48, 456)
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
        Me.Label5.Location = New System.Drawing.Point(63, 276)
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
        Me.Label13.Location = New System.Drawing.Point(92, 336)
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
        Me.Label16.Location = New System.Drawing.Point(78, 426)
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
        Me.Label15.Location = New System.Drawing.Point(50, 306)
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
        Me.Label4.Location = New System.Drawing.Point(61, 366)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Model Year"
        '
        'dtOriginDate
        '
        Me.dtOriginDate.Enabled = False
        Me.dtOriginDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtOriginDate.Location = New System.Drawing.Point(143, 516)
        Me.dtOriginDate.Name = "dtOriginDate"
        Me.dtOriginDate.Size = New System.Drawing.Size(140, 22)
        Me.dtOriginDate.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(72, 486)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 14)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Key Date"
        '
        'dtKeyDate
        '
        Me.dtKeyDate.Enabled = False
        Me.dtKeyDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtKeyDate.Location = New System.Drawing.Point(143, 486)
        Me.dtKeyDate.Name = "dtKeyDate"
        Me.dtKeyDate.Size = New System.Drawing.Size(140, 22)
        Me.dtKeyDate.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(77, 396)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 14)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Platform"
        '
        'txtDrgRevNo
        '
        Me.txtDrgRevNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrgRevNo.Location = New System.Drawing.Point(143, 456)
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
        Me.Label18.Location = New System.Drawing.Point(58, 516)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 14)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Origin Date"
        '
        'txtModel
        '
        Me.txtModel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModel.Location = New System.Drawing.Point(143, 336)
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
        Me.Label3.Location = New System.Drawing.Point(28, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer Name"
        '
        'txtPartName
        '
        Me.txtPartName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartName.Location = New System.Drawing.Point(144, 276)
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
        Me.txtDrgNo.Location = New System.Drawing.Point(143, 426)
        Me.txtDrgNo.Name = "txtDrgNo"
        Me.txtDrgNo.ReadOnly = True
        Me.txtDrgNo.Size = New System.Drawing.Size(140, 22)
        Me.txtDrgNo.TabIndex = 8
        '
        'txtPartNo
        '
        Me.txtPartNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartNo.Location = New System.Drawing.Point(144, 306)
        Me.txtPartNo.Name = "txtPartNo"
        Me.txtPartNo.ReadOnly = True
        Me.txtPartNo.Size = New System.Drawing.Size(140, 22)
        Me.txtPartNo.TabIndex = 3
        '
        'txtModelYear
        '
        Me.txtModelYear.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModelYear.Location = New System.Drawing.Point(144, 366)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.ReadOnly = True
        Me.txtModelYear.Size = New System.Drawing.Size(140, 22)
        Me.txtModelYear.TabIndex = 6
        '
        'txtPlatform
        '
        Me.txtPlatform.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlatform.Location = New System.Drawing.Point(143, 396)
        Me.txtPlatform.Name = "txtPlatform"
        Me.txtPlatform.ReadOnly = True
        Me.txtPlatform.Size = New System.Drawing.Size(140, 22)
        Me.txtPlatform.TabIndex = 7
        '
        'Panel12
        '
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.cmdShowPnlCFT)
        Me.Panel12.Controls.Add(Me.pnlCFT)
        Me.Panel12.Controls.Add(Me.cmdRevDuplicate)
        Me.Panel12.Controls.Add(Me.gbExport)
        Me.Panel12.Controls.Add(Me.Label25)
        Me.Panel12.Controls.Add(Me.txtDetails)
        Me.Panel12.Controls.Add(Me.cmbReasons)
        Me.Panel12.Controls.Add(Me.Label23)
        Me.Panel12.Controls.Add(Me.gridRev)
        Me.Panel12.Controls.Add(Me.lblNERev)
        Me.Panel12.Controls.Add(Me.cmdRevDelete)
        Me.Panel12.Controls.Add(Me.cmdRevNew)
        Me.Panel12.Controls.Add(Me.cmdRevSave)
        Me.Panel12.Controls.Add(Me.Label14)
        Me.Panel12.Controls.Add(Me.txtCFT)
        Me.Panel12.Controls.Add(Me.txtProcessResp)
        Me.Panel12.Controls.Add(Me.lblPanel12)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Controls.Add(Me.Label21)
        Me.Panel12.Controls.Add(Me.dtEffDate)
        Me.Panel12.Controls.Add(Me.dtStartDate)
        Me.Panel12.Controls.Add(Me.Label1)
        Me.Panel12.Controls.Add(Me.txtRevNo)
        Me.Panel12.Controls.Add(Me.Label19)
        Me.Panel12.Controls.Add(Me.txtDocNo)
        Me.Panel12.Controls.Add(Me.Label2)
        Me.Panel12.Controls.Add(Me.txtScope)
        Me.Panel12.Controls.Add(Me.Label20)
        Me.Panel12.Location = New System.Drawing.Point(364, 18)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(909, 660)
        Me.Panel12.TabIndex = 94
        '
        'cmdShowPnlCFT
        '
        Me.cmdShowPnlCFT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdShowPnlCFT.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowPnlCFT.Location = New System.Drawing.Point(121, 140)
        Me.cmdShowPnlCFT.Name = "cmdShowPnlCFT"
        Me.cmdShowPnlCFT.Size = New System.Drawing.Size(17, 23)
        Me.cmdShowPnlCFT.TabIndex = 115
        Me.cmdShowPnlCFT.Text = "+"
        Me.cmdShowPnlCFT.UseVisualStyleBackColor = True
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
        Me.pnlCFT.Location = New System.Drawing.Point(401, 227)
        Me.pnlCFT.Name = "pnlCFT"
        Me.pnlCFT.Size = New System.Drawing.Size(93, 42)
        Me.pnlCFT.TabIndex = 114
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
        'cmdRevDuplicate
        '
        Me.cmdRevDuplicate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevDuplicate.Location = New System.Drawing.Point(392, 115)
        Me.cmdRevDuplicate.Name = "cmdRevDuplicate"
        Me.cmdRevDuplicate.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevDuplicate.TabIndex = 105
        Me.cmdRevDuplicate.Text = "Duplicate"
        Me.cmdRevDuplicate.UseVisualStyleBackColor = True
        '
        'gbExport
        '
        Me.gbExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gbExport.Controls.Add(Me.lblC)
        Me.gbExport.Controls.Add(Me.cmdExcel)
        Me.gbExport.Location = New System.Drawing.Point(544, 25)
        Me.gbExport.Name = "gbExport"
        Me.gbExport.Size = New System.Drawing.Size(338, 321)
        Me.gbExport.TabIndex = 104
        Me.gbExport.TabStop = False
        Me.gbExport.Text = "Export to Excel"
        '
        'lblC
        '
        Me.lblC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC.ForeColor = System.Drawing.Color.Black
        Me.lblC.Location = New System.Drawing.Point(26, 55)
        Me.lblC.Name = "lblC"
        Me.lblC.Size = New System.Drawing.Size(296, 64)
        Me.lblC.TabIndex = 102
        Me.lblC.Text = "Counter"
        '
        'cmdExcel
        '
        Me.cmdExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExcel.Location = New System.Drawing.Point(101, 147)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(165, 26)
        Me.cmdExcel.TabIndex = 13
        Me.cmdExcel.Text = "Export to Excel"
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(31, 335)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 13)
        Me.Label25.TabIndex = 99
        Me.Label25.Text = "Revision Details"
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(150, 331)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(235, 22)
        Me.txtDetails.TabIndex = 8
        '
        'cmbReasons
        '
        Me.cmbReasons.FormattingEnabled = True
        Me.cmbReasons.Items.AddRange(New Object() {"New PFMEA", "Operation Added", "Operation Deleted", "Sequence Changed", "Failure Mode(s) added/deleted", "Cause(s) added/Deleted", "Rating(s) revised", "Optimisation Competed", "FMEA Version changed", "Other"})
        Me.cmbReasons.Location = New System.Drawing.Point(152, 52)
        Me.cmbReasons.Name = "cmbReasons"
        Me.cmbReasons.Size = New System.Drawing.Size(170, 22)
        Me.cmbReasons.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(31, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 13)
        Me.Label23.TabIndex = 97
        Me.Label23.Text = "Reason for Revision"
        '
        'gridRev
        '
        Me.gridRev.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridRev.Location = New System.Drawing.Point(20, 365)
        Me.gridRev.Name = "gridRev"
        Me.gridRev.Size = New System.Drawing.Size(875, 286)
        Me.gridRev.TabIndex = 94
        '
        'lblNERev
        '
        Me.lblNERev.AutoSize = True
        Me.lblNERev.Location = New System.Drawing.Point(389, 184)
        Me.lblNERev.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNERev.Name = "lblNERev"
        Me.lblNERev.Size = New System.Drawing.Size(138, 14)
        Me.lblNERev.TabIndex = 93
        Me.lblNERev.Text = "New Revision Record"
        '
        'cmdRevDelete
        '
        Me.cmdRevDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevDelete.Location = New System.Drawing.Point(392, 148)
        Me.cmdRevDelete.Name = "cmdRevDelete"
        Me.cmdRevDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevDelete.TabIndex = 12
        Me.cmdRevDelete.Text = "Delete"
        Me.cmdRevDelete.UseVisualStyleBackColor = True
        '
        'cmdRevNew
        '
        Me.cmdRevNew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevNew.Location = New System.Drawing.Point(392, 47)
        Me.cmdRevNew.Name = "cmdRevNew"
        Me.cmdRevNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevNew.TabIndex = 10
        Me.cmdRevNew.Text = "New"
        Me.cmdRevNew.UseVisualStyleBackColor = True
        '
        'cmdRevSave
        '
        Me.cmdRevSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevSave.Location = New System.Drawing.Point(392, 81)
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
        Me.Label14.Location = New System.Drawing.Point(31, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "PMFEA No.:"
        '
        'txtCFT
        '
        Me.txtCFT.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFT.Location = New System.Drawing.Point(152, 109)
        Me.txtCFT.Multiline = True
        Me.txtCFT.Name = "txtCFT"
        Me.txtCFT.Size = New System.Drawing.Size(178, 54)
        Me.txtCFT.TabIndex = 3
        '
        'txtProcessResp
        '
        Me.txtProcessResp.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcessResp.Location = New System.Drawing.Point(154, 171)
        Me.txtProcessResp.Multiline = True
        Me.txtProcessResp.Name = "txtProcessResp"
        Me.txtProcessResp.Size = New System.Drawing.Size(178, 60)
        Me.txtProcessResp.TabIndex = 4
        '
        'lblPanel12
        '
        Me.lblPanel12.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel12.ForeColor = System.Drawing.Color.White
        Me.lblPanel12.Location = New System.Drawing.Point(17, 3)
        Me.lblPanel12.Name = "lblPanel12"
        Me.lblPanel12.Size = New System.Drawing.Size(299, 19)
        Me.lblPanel12.TabIndex = 81
        Me.lblPanel12.Text = "Planning and Preparation (Scope/ Revison Details)"
        Me.lblPanel12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(31, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 54)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Cross Functional Team"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(31, 90)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Scope"
        '
        'dtEffDate
        '
        Me.dtEffDate.Location = New System.Drawing.Point(150, 296)
        Me.dtEffDate.Name = "dtEffDate"
        Me.dtEffDate.Size = New System.Drawing.Size(102, 22)
        Me.dtEffDate.TabIndex = 7
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(154, 240)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(102, 22)
        Me.dtStartDate.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 39)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Process Responsibility"
        '
        'txtRevNo
        '
        Me.txtRevNo.Location = New System.Drawing.Point(152, 268)
        Me.txtRevNo.Name = "txtRevNo"
        Me.txtRevNo.Size = New System.Drawing.Size(100, 22)
        Me.txtRevNo.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(31, 273)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "PFMEA Rev. No."
        '
        'txtDocNo
        '
        Me.txtDocNo.Location = New System.Drawing.Point(152, 24)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(100, 22)
        Me.txtDocNo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 242)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "PFMEA Start Date"
        '
        'txtScope
        '
        Me.txtScope.Location = New System.Drawing.Point(152, 81)
        Me.txtScope.Name = "txtScope"
        Me.txtScope.Size = New System.Drawing.Size(170, 22)
        Me.txtScope.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(31, 298)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "PFMEA Rev. Date"
        '
        'FCRisk
        '
        Me.FCRisk.Controls.Add(Me.lstOP3)
        Me.FCRisk.Controls.Add(Me.lstFM2)
        Me.FCRisk.Controls.Add(Me.Panel42)
        Me.FCRisk.Controls.Add(Me.Panel44)
        Me.FCRisk.Controls.Add(Me.Panel41)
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
        Me.lstOP3.Location = New System.Drawing.Point(22, 7)
        Me.lstOP3.Name = "lstOP3"
        Me.lstOP3.Size = New System.Drawing.Size(66, 298)
        Me.lstOP3.TabIndex = 115
        '
        'lstFM2
        '
        Me.lstFM2.FormattingEnabled = True
        Me.lstFM2.ItemHeight = 14
        Me.lstFM2.Location = New System.Drawing.Point(149, 456)
        Me.lstFM2.Name = "lstFM2"
        Me.lstFM2.Size = New System.Drawing.Size(303, 172)
        Me.lstFM2.TabIndex = 114
        '
        'Panel42
        '
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel42.Controls.Add(Me.Label38)
        Me.Panel42.Controls.Add(Me.cmbNewORatingV4)
        Me.Panel42.Controls.Add(Me.lblPC)
        Me.Panel42.Controls.Add(Me.txtNewRPN)
        Me.Panel42.Controls.Add(Me.cmbNewDRatingV4)
        Me.Panel42.Controls.Add(Me.txtOpti_Respo)
        Me.Panel42.Controls.Add(Me.cmbNewSRatingV4)
        Me.Panel42.Controls.Add(Me.txtOpti_DC)
        Me.Panel42.Controls.Add(Me.dtOpti_Comp)
        Me.Panel42.Controls.Add(Me.lblOptiTargetDate)
        Me.Panel42.Controls.Add(Me.lblOpti_Responsible)
        Me.Panel42.Controls.Add(Me.lblDC)
        Me.Panel42.Controls.Add(Me.txtOpti_PC)
        Me.Panel42.Controls.Add(Me.Label11)
        Me.Panel42.Controls.Add(Me.lblPanel42)
        Me.Panel42.Controls.Add(Me.dtOpti_Target)
        Me.Panel42.Controls.Add(Me.txtOpti_Actions)
        Me.Panel42.Controls.Add(Me.Label37)
        Me.Panel42.Controls.Add(Me.lblNewOccurrence)
        Me.Panel42.Controls.Add(Me.lblNewSeverity)
        Me.Panel42.Controls.Add(Me.lblNewDetection)
        Me.Panel42.Location = New System.Drawing.Point(816, 6)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(502, 436)
        Me.Panel42.TabIndex = 110
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(26, 324)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 14)
        Me.Label38.TabIndex = 106
        Me.Label38.Text = "New RPN"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNewORatingV4
        '
        Me.cmbNewORatingV4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewORatingV4.FormattingEnabled = True
        Me.cmbNewORatingV4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewORatingV4.Location = New System.Drawing.Point(310, 268)
        Me.cmbNewORatingV4.Name = "cmbNewORatingV4"
        Me.cmbNewORatingV4.Size = New System.Drawing.Size(83, 22)
        Me.cmbNewORatingV4.TabIndex = 8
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
        'txtNewRPN
        '
        Me.txtNewRPN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewRPN.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewRPN.ForeColor = System.Drawing.Color.Black
        Me.txtNewRPN.Location = New System.Drawing.Point(120, 321)
        Me.txtNewRPN.Name = "txtNewRPN"
        Me.txtNewRPN.Size = New System.Drawing.Size(66, 23)
        Me.txtNewRPN.TabIndex = 11
        Me.txtNewRPN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbNewDRatingV4
        '
        Me.cmbNewDRatingV4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewDRatingV4.FormattingEnabled = True
        Me.cmbNewDRatingV4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewDRatingV4.Location = New System.Drawing.Point(120, 296)
        Me.cmbNewDRatingV4.Name = "cmbNewDRatingV4"
        Me.cmbNewDRatingV4.Size = New System.Drawing.Size(89, 22)
        Me.cmbNewDRatingV4.TabIndex = 9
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
        'cmbNewSRatingV4
        '
        Me.cmbNewSRatingV4.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewSRatingV4.FormattingEnabled = True
        Me.cmbNewSRatingV4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbNewSRatingV4.Location = New System.Drawing.Point(120, 268)
        Me.cmbNewSRatingV4.Name = "cmbNewSRatingV4"
        Me.cmbNewSRatingV4.Size = New System.Drawing.Size(83, 22)
        Me.cmbNewSRatingV4.TabIndex = 7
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
        Me.Label11.Text = "Actions taken with details of evience"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'Panel41
        '
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel41.Controls.Add(Me.pnlFM)
        Me.Panel41.Controls.Add(Me.cmdDuplicateFC)
        Me.Panel41.Controls.Add(Me.lblRPN)
        Me.Panel41.Controls.Add(Me.lblMessage3)
        Me.Panel41.Controls.Add(Me.lblRatingCause2)
        Me.Panel41.Controls.Add(Me.lblRatingCause1)
        Me.Panel41.Controls.Add(Me.cmdNewFC)
        Me.Panel41.Controls.Add(Me.cmdDeleteFC)
        Me.Panel41.Controls.Add(Me.lblcmbdetection)
        Me.Panel41.Controls.Add(Me.lblNECause)
        Me.Panel41.Controls.Add(Me.cmdSaveFC)
        Me.Panel41.Controls.Add(Me.cmbDratingVer4)
        Me.Panel41.Controls.Add(Me.cmbORatingVer4)
        Me.Panel41.Controls.Add(Me.lblAP1)
        Me.Panel41.Controls.Add(Me.lblCurrentDC)
        Me.Panel41.Controls.Add(Me.lblcmboccurrence)
        Me.Panel41.Controls.Add(Me.lblCurrentPC)
        Me.Panel41.Controls.Add(Me.lblFC)
        Me.Panel41.Controls.Add(Me.txtDC)
        Me.Panel41.Controls.Add(Me.txtPC)
        Me.Panel41.Controls.Add(Me.txtFC)
        Me.Panel41.Controls.Add(Me.lblPanel41)
        Me.Panel41.Location = New System.Drawing.Point(149, 5)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(631, 436)
        Me.Panel41.TabIndex = 105
        '
        'pnlFM
        '
        Me.pnlFM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlFM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFM.Controls.Add(Me.lblInfo)
        Me.pnlFM.Controls.Add(Me.lblSCMark2)
        Me.pnlFM.Controls.Add(Me.txtSev)
        Me.pnlFM.Controls.Add(Me.Label10)
        Me.pnlFM.Location = New System.Drawing.Point(342, 32)
        Me.pnlFM.Name = "pnlFM"
        Me.pnlFM.Size = New System.Drawing.Size(261, 103)
        Me.pnlFM.TabIndex = 112
        '
        'lblInfo
        '
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(14, 5)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(124, 56)
        Me.lblInfo.TabIndex = 114
        Me.lblInfo.Text = "Label46"
        '
        'lblSCMark2
        '
        Me.lblSCMark2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSCMark2.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCMark2.Location = New System.Drawing.Point(139, 5)
        Me.lblSCMark2.Name = "lblSCMark2"
        Me.lblSCMark2.Size = New System.Drawing.Size(119, 56)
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
        Me.cmdDuplicateFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDuplicateFC.Location = New System.Drawing.Point(309, 344)
        Me.cmdDuplicateFC.Name = "cmdDuplicateFC"
        Me.cmdDuplicateFC.Size = New System.Drawing.Size(75, 23)
        Me.cmdDuplicateFC.TabIndex = 111
        Me.cmdDuplicateFC.Text = "Duplicate"
        Me.cmdDuplicateFC.UseVisualStyleBackColor = True
        '
        'lblRPN
        '
        Me.lblRPN.AutoSize = True
        Me.lblRPN.BackColor = System.Drawing.Color.Transparent
        Me.lblRPN.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRPN.Location = New System.Drawing.Point(209, 255)
        Me.lblRPN.Name = "lblRPN"
        Me.lblRPN.Size = New System.Drawing.Size(35, 18)
        Me.lblRPN.TabIndex = 107
        Me.lblRPN.Text = "rpn"
        '
        'lblMessage3
        '
        Me.lblMessage3.AutoSize = True
        Me.lblMessage3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage3.ForeColor = System.Drawing.Color.Red
        Me.lblMessage3.Location = New System.Drawing.Point(385, 408)
        Me.lblMessage3.Name = "lblMessage3"
        Me.lblMessage3.Size = New System.Drawing.Size(96, 13)
        Me.lblMessage3.TabIndex = 106
        Me.lblMessage3.Text = "Message, if any"
        '
        'lblRatingCause2
        '
        Me.lblRatingCause2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRatingCause2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRatingCause2.ForeColor = System.Drawing.Color.Black
        Me.lblRatingCause2.Location = New System.Drawing.Point(331, 232)
        Me.lblRatingCause2.Name = "lblRatingCause2"
        Me.lblRatingCause2.Size = New System.Drawing.Size(197, 97)
        Me.lblRatingCause2.TabIndex = 91
        Me.lblRatingCause2.Text = "Rating"
        '
        'lblRatingCause1
        '
        Me.lblRatingCause1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRatingCause1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRatingCause1.ForeColor = System.Drawing.Color.Black
        Me.lblRatingCause1.Location = New System.Drawing.Point(342, 149)
        Me.lblRatingCause1.Name = "lblRatingCause1"
        Me.lblRatingCause1.Size = New System.Drawing.Size(197, 74)
        Me.lblRatingCause1.TabIndex = 91
        Me.lblRatingCause1.Text = "Rating Decription:"
        '
        'cmdNewFC
        '
        Me.cmdNewFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewFC.Location = New System.Drawing.Point(103, 344)
        Me.cmdNewFC.Name = "cmdNewFC"
        Me.cmdNewFC.Size = New System.Drawing.Size(90, 23)
        Me.cmdNewFC.TabIndex = 0
        Me.cmdNewFC.Text = "New FC"
        Me.cmdNewFC.UseVisualStyleBackColor = True
        '
        'cmdDeleteFC
        '
        Me.cmdDeleteFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteFC.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteFC.Location = New System.Drawing.Point(429, 344)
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
        Me.lblNECause.AutoSize = True
        Me.lblNECause.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNECause.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNECause.Location = New System.Drawing.Point(27, 406)
        Me.lblNECause.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNECause.Name = "lblNECause"
        Me.lblNECause.Size = New System.Drawing.Size(131, 16)
        Me.lblNECause.TabIndex = 94
        Me.lblNECause.Text = "New Cause Mode"
        '
        'cmdSaveFC
        '
        Me.cmdSaveFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveFC.Location = New System.Drawing.Point(212, 344)
        Me.cmdSaveFC.Name = "cmdSaveFC"
        Me.cmdSaveFC.Size = New System.Drawing.Size(90, 23)
        Me.cmdSaveFC.TabIndex = 1
        Me.cmdSaveFC.Text = "Save FC"
        Me.cmdSaveFC.UseVisualStyleBackColor = True
        '
        'cmbDratingVer4
        '
        Me.cmbDratingVer4.FormattingEnabled = True
        Me.cmbDratingVer4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbDratingVer4.Location = New System.Drawing.Point(188, 201)
        Me.cmbDratingVer4.Name = "cmbDratingVer4"
        Me.cmbDratingVer4.Size = New System.Drawing.Size(70, 22)
        Me.cmbDratingVer4.TabIndex = 3
        '
        'cmbORatingVer4
        '
        Me.cmbORatingVer4.FormattingEnabled = True
        Me.cmbORatingVer4.Items.AddRange(New Object() {"Select", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbORatingVer4.Location = New System.Drawing.Point(149, 122)
        Me.cmbORatingVer4.Name = "cmbORatingVer4"
        Me.cmbORatingVer4.Size = New System.Drawing.Size(70, 22)
        Me.cmbORatingVer4.TabIndex = 92
        '
        'lblAP1
        '
        Me.lblAP1.AutoEllipsis = True
        Me.lblAP1.AutoSize = True
        Me.lblAP1.BackColor = System.Drawing.Color.Transparent
        Me.lblAP1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAP1.Location = New System.Drawing.Point(24, 255)
        Me.lblAP1.Name = "lblAP1"
        Me.lblAP1.Size = New System.Drawing.Size(43, 18)
        Me.lblAP1.TabIndex = 82
        Me.lblAP1.Text = "RPN"
        Me.lblAP1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lblPanel41.Location = New System.Drawing.Point(20, 0)
        Me.lblPanel41.Name = "lblPanel41"
        Me.lblPanel41.Size = New System.Drawing.Size(499, 19)
        Me.lblPanel41.TabIndex = 81
        Me.lblPanel41.Text = "Failure Cause (FC), Risk Analysis"
        Me.lblPanel41.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gridParts
        '
        Me.gridParts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridParts.Location = New System.Drawing.Point(12, 72)
        Me.gridParts.Name = "gridParts"
        Me.gridParts.Size = New System.Drawing.Size(75, 285)
        Me.gridParts.TabIndex = 92
        '
        'frmFMEA4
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
        Me.Name = "frmFMEA4"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.FM.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.TC1.ResumeLayout(False)
        Me.Planning.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.pnlCFT.ResumeLayout(False)
        Me.pnlCFT.PerformLayout()
        Me.gbExport.ResumeLayout(False)
        CType(Me.gridRev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FCRisk.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        CType(Me.gridCauses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.pnlFM.ResumeLayout(False)
        Me.pnlFM.PerformLayout()
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
