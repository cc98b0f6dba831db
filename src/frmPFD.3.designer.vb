Partial Class frmPFD
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPFD))
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lblMain = New System.Windows.Forms.Label
        Me.PFD = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPanel1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPartName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDrgNo = New System.Windows.Forms.TextBox
        Me.txtPartID = New System.Windows.Forms.TextBox
        Me.txtPartNo = New System.Windows.Forms.TextBox
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtPlatform = New System.Windows.Forms.TextBox
        Me.txtModelYear = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkManu = New System.Windows.Forms.CheckBox
        Me.txtSC = New System.Windows.Forms.TextBox
        Me.txtSourceVariation = New System.Windows.Forms.TextBox
        Me.lblMachine = New System.Windows.Forms.Label
        Me.cmbMachines = New System.Windows.Forms.ComboBox
        Me.cmdDuplicateOP = New System.Windows.Forms.Button
        Me.gridOPNo = New System.Windows.Forms.DataGridView
        Me.LblPanel2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblOPNo = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblMessage1 = New System.Windows.Forms.Label
        Me.lblNEOP = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmdDeleteOP = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSymbol2 = New System.Windows.Forms.Label
        Me.cmdNewOP = New System.Windows.Forms.Button
        Me.cmdSaveOP = New System.Windows.Forms.Button
        Me.lblOpName = New System.Windows.Forms.Label
        Me.txtOpNo = New System.Windows.Forms.TextBox
        Me.txtFn = New System.Windows.Forms.TextBox
        Me.txtOpName = New System.Windows.Forms.TextBox
        Me.cmbSymbol = New System.Windows.Forms.ComboBox
        Me.RevControl = New System.Windows.Forms.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.chkLegends = New System.Windows.Forms.CheckBox
        Me.cmdExcel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.lblCounter = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label44 = New System.Windows.Forms.Label
        Me.txtFormatRevNo = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtFormatEffDate = New System.Windows.Forms.TextBox
        Me.txtFormatNo = New System.Windows.Forms.TextBox
        Me.cmdDuplicateRev = New System.Windows.Forms.Button
        Me.lblMessage2 = New System.Windows.Forms.Label
        Me.lblNERev = New System.Windows.Forms.Label
        Me.cmbReasons = New System.Windows.Forms.ComboBox
        Me.lblReasons = New System.Windows.Forms.Label
        Me.gridPFDRev = New System.Windows.Forms.DataGridView
        Me.lblDetails = New System.Windows.Forms.Label
        Me.lblPFDNo = New System.Windows.Forms.Label
        Me.lblPFDREvNo = New System.Windows.Forms.Label
        Me.lblPanel4 = New System.Windows.Forms.Label
        Me.lblPFDRevDate = New System.Windows.Forms.Label
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.txtPFDNo = New System.Windows.Forms.TextBox
        Me.cmdRevDelete = New System.Windows.Forms.Button
        Me.txtPFDRevNo = New System.Windows.Forms.TextBox
        Me.dtPFDRevDate = New System.Windows.Forms.DateTimePicker
        Me.cmdRevNew = New System.Windows.Forms.Button
        Me.cmdRevSave = New System.Windows.Forms.Button
        Me.cmdHide = New System.Windows.Forms.Button
        Me.cmdShow = New System.Windows.Forms.Button
        Me.TC1 = New System.Windows.Forms.TabControl
        Me.gridParts = New System.Windows.Forms.DataGridView
        Me.PFD.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RevControl.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.gridPFDRev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC1.SuspendLayout()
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
        Me.cmdExit.Location = New System.Drawing.Point(1145, 11)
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
        Me.lblMain.Location = New System.Drawing.Point(8, 5)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(1128, 19)
        Me.lblMain.TabIndex = 81
        Me.lblMain.Text = "Label5"
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PFD
        '
        Me.PFD.Controls.Add(Me.Panel1)
        Me.PFD.Controls.Add(Me.Panel2)
        Me.PFD.Location = New System.Drawing.Point(4, 22)
        Me.PFD.Name = "PFD"
        Me.PFD.Padding = New System.Windows.Forms.Padding(3)
        Me.PFD.Size = New System.Drawing.Size(1411, 744)
        Me.PFD.TabIndex = 1
        Me.PFD.Text = "Process Flow Diagram"
        Me.PFD.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbl8)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblPanel1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.dtOriginDate)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.dtKeyDate)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtDrgRevNo)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.txtModel)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtPartName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtDrgNo)
        Me.Panel1.Controls.Add(Me.txtPartID)
        Me.Panel1.Controls.Add(Me.txtPartNo)
        Me.Panel1.Controls.Add(Me.txtLocation)
        Me.Panel1.Controls.Add(Me.txtPlatform)
        Me.Panel1.Controls.Add(Me.txtModelYear)
        Me.Panel1.Location = New System.Drawing.Point(7, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(359, 515)
        Me.Panel1.TabIndex = 86
        '
        'lbl8
        '
        Me.lbl8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Location = New System.Drawing.Point(116, 129)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(200, 75)
        Me.lbl8.TabIndex = 119
        Me.lbl8.Text = "l8"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(74, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Enter PartID and press 'Enter' to search"
        '
        'lblPanel1
        '
        Me.lblPanel1.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel1.ForeColor = System.Drawing.Color.White
        Me.lblPanel1.Location = New System.Drawing.Point(67, 2)
        Me.lblPanel1.Name = "lblPanel1"
        Me.lblPanel1.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel1.TabIndex = 83
        Me.lblPanel1.Text = "Part Details"
        Me.lblPanel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 14)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Part ID (Unique)"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(9, 363)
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
        Me.Label5.Location = New System.Drawing.Point(9, 207)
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
        Me.Label13.Location = New System.Drawing.Point(9, 259)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 14)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Model"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Enabled = False
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(9, 337)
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
        Me.Label15.Location = New System.Drawing.Point(9, 233)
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
        Me.Label4.Location = New System.Drawing.Point(9, 285)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Model Year"
        '
        'dtOriginDate
        '
        Me.dtOriginDate.Enabled = False
        Me.dtOriginDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtOriginDate.Location = New System.Drawing.Point(116, 415)
        Me.dtOriginDate.Name = "dtOriginDate"
        Me.dtOriginDate.Size = New System.Drawing.Size(140, 22)
        Me.dtOriginDate.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 389)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 14)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Key Date"
        '
        'dtKeyDate
        '
        Me.dtKeyDate.Enabled = False
        Me.dtKeyDate.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtKeyDate.Location = New System.Drawing.Point(116, 389)
        Me.dtKeyDate.Name = "dtKeyDate"
        Me.dtKeyDate.Size = New System.Drawing.Size(140, 22)
        Me.dtKeyDate.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 311)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 14)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Platform"
        '
        'txtDrgRevNo
        '
        Me.txtDrgRevNo.Enabled = False
        Me.txtDrgRevNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrgRevNo.Location = New System.Drawing.Point(116, 363)
        Me.txtDrgRevNo.Name = "txtDrgRevNo"
        Me.txtDrgRevNo.Size = New System.Drawing.Size(140, 22)
        Me.txtDrgRevNo.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(9, 415)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 14)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Origin Date"
        '
        'txtModel
        '
        Me.txtModel.Enabled = False
        Me.txtModel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModel.Location = New System.Drawing.Point(116, 259)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.Size = New System.Drawing.Size(140, 22)
        Me.txtModel.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Plant Location"
        '
        'txtPartName
        '
        Me.txtPartName.Enabled = False
        Me.txtPartName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartName.Location = New System.Drawing.Point(116, 207)
        Me.txtPartName.Name = "txtPartName"
        Me.txtPartName.Size = New System.Drawing.Size(140, 22)
        Me.txtPartName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer Name"
        '
        'txtDrgNo
        '
        Me.txtDrgNo.Enabled = False
        Me.txtDrgNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrgNo.Location = New System.Drawing.Point(116, 337)
        Me.txtDrgNo.Name = "txtDrgNo"
        Me.txtDrgNo.Size = New System.Drawing.Size(140, 22)
        Me.txtDrgNo.TabIndex = 8
        '
        'txtPartID
        '
        Me.txtPartID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartID.Location = New System.Drawing.Point(116, 51)
        Me.txtPartID.Name = "txtPartID"
        Me.txtPartID.Size = New System.Drawing.Size(140, 22)
        Me.txtPartID.TabIndex = 0
        '
        'txtPartNo
        '
        Me.txtPartNo.Enabled = False
        Me.txtPartNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartNo.Location = New System.Drawing.Point(116, 233)
        Me.txtPartNo.Name = "txtPartNo"
        Me.txtPartNo.Size = New System.Drawing.Size(140, 22)
        Me.txtPartNo.TabIndex = 3
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(116, 103)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(140, 22)
        Me.txtLocation.TabIndex = 1
        '
        'txtPlatform
        '
        Me.txtPlatform.Enabled = False
        Me.txtPlatform.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlatform.Location = New System.Drawing.Point(116, 311)
        Me.txtPlatform.Name = "txtPlatform"
        Me.txtPlatform.Size = New System.Drawing.Size(140, 22)
        Me.txtPlatform.TabIndex = 7
        '
        'txtModelYear
        '
        Me.txtModelYear.Enabled = False
        Me.txtModelYear.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModelYear.Location = New System.Drawing.Point(116, 285)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.Size = New System.Drawing.Size(140, 22)
        Me.txtModelYear.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkManu)
        Me.Panel2.Controls.Add(Me.txtSC)
        Me.Panel2.Controls.Add(Me.txtSourceVariation)
        Me.Panel2.Controls.Add(Me.lblMachine)
        Me.Panel2.Controls.Add(Me.cmbMachines)
        Me.Panel2.Controls.Add(Me.cmdDuplicateOP)
        Me.Panel2.Controls.Add(Me.gridOPNo)
        Me.Panel2.Controls.Add(Me.LblPanel2)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.lblOPNo)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.lblMessage1)
        Me.Panel2.Controls.Add(Me.lblNEOP)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.cmdDeleteOP)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.lblSymbol2)
        Me.Panel2.Controls.Add(Me.cmdNewOP)
        Me.Panel2.Controls.Add(Me.cmdSaveOP)
        Me.Panel2.Controls.Add(Me.lblOpName)
        Me.Panel2.Controls.Add(Me.txtOpNo)
        Me.Panel2.Controls.Add(Me.txtFn)
        Me.Panel2.Controls.Add(Me.txtOpName)
        Me.Panel2.Controls.Add(Me.cmbSymbol)
        Me.Panel2.Location = New System.Drawing.Point(372, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(954, 450)
        Me.Panel2.TabIndex = 31
        '
        'chkManu
        '
        Me.chkManu.AutoSize = True
        Me.chkManu.Location = New System.Drawing.Point(625, 230)
        Me.chkManu.Name = "chkManu"
        Me.chkManu.Size = New System.Drawing.Size(155, 17)
        Me.chkManu.TabIndex = 97
        Me.chkManu.Text = "Is It Manufacturing Process"
        Me.chkManu.UseVisualStyleBackColor = True
        '
        'txtSC
        '
        Me.txtSC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSC.Location = New System.Drawing.Point(625, 60)
        Me.txtSC.Multiline = True
        Me.txtSC.Name = "txtSC"
        Me.txtSC.Size = New System.Drawing.Size(169, 163)
        Me.txtSC.TabIndex = 96
        '
        'txtSourceVariation
        '
        Me.txtSourceVariation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSourceVariation.Location = New System.Drawing.Point(450, 60)
        Me.txtSourceVariation.Multiline = True
        Me.txtSourceVariation.Name = "txtSourceVariation"
        Me.txtSourceVariation.Size = New System.Drawing.Size(169, 163)
        Me.txtSourceVariation.TabIndex = 96
        '
        'lblMachine
        '
        Me.lblMachine.AutoSize = True
        Me.lblMachine.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachine.Location = New System.Drawing.Point(197, 140)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(58, 16)
        Me.lblMachine.TabIndex = 95
        Me.lblMachine.Text = "Label11"
        '
        'cmbMachines
        '
        Me.cmbMachines.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMachines.FormattingEnabled = True
        Me.cmbMachines.Location = New System.Drawing.Point(198, 116)
        Me.cmbMachines.Name = "cmbMachines"
        Me.cmbMachines.Size = New System.Drawing.Size(236, 24)
        Me.cmbMachines.TabIndex = 94
        '
        'cmdDuplicateOP
        '
        Me.cmdDuplicateOP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDuplicateOP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicateOP.Location = New System.Drawing.Point(161, 224)
        Me.cmdDuplicateOP.Name = "cmdDuplicateOP"
        Me.cmdDuplicateOP.Size = New System.Drawing.Size(94, 23)
        Me.cmdDuplicateOP.TabIndex = 93
        Me.cmdDuplicateOP.Text = "Duplicate"
        Me.cmdDuplicateOP.UseVisualStyleBackColor = True
        '
        'gridOPNo
        '
        Me.gridOPNo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridOPNo.Location = New System.Drawing.Point(27, 298)
        Me.gridOPNo.Name = "gridOPNo"
        Me.gridOPNo.Size = New System.Drawing.Size(371, 133)
        Me.gridOPNo.TabIndex = 0
        '
        'LblPanel2
        '
        Me.LblPanel2.BackColor = System.Drawing.Color.DimGray
        Me.LblPanel2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPanel2.ForeColor = System.Drawing.Color.White
        Me.LblPanel2.Location = New System.Drawing.Point(12, 0)
        Me.LblPanel2.Name = "LblPanel2"
        Me.LblPanel2.Size = New System.Drawing.Size(249, 19)
        Me.LblPanel2.TabIndex = 84
        Me.LblPanel2.Text = "Structure and Function Analysis"
        Me.LblPanel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(183, 75)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Function of Process Step (Required for FMEA VDA); Requirement of Process Step (Req" & _
            "uired for FMEA 4)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOPNo
        '
        Me.lblOPNo.AutoSize = True
        Me.lblOPNo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPNo.Location = New System.Drawing.Point(20, 32)
        Me.lblOPNo.Name = "lblOPNo"
        Me.lblOPNo.Size = New System.Drawing.Size(169, 16)
        Me.lblOPNo.TabIndex = 0
        Me.lblOPNo.Text = "Process Step/ Station #"
        Me.lblOPNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(293, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(105, 37)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = " Only integer values"
        Me.Label14.Visible = False
        '
        'lblMessage1
        '
        Me.lblMessage1.AutoSize = True
        Me.lblMessage1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage1.ForeColor = System.Drawing.Color.Red
        Me.lblMessage1.Location = New System.Drawing.Point(29, 251)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(112, 16)
        Me.lblMessage1.TabIndex = 92
        Me.lblMessage1.Text = "Message, if any"
        '
        'lblNEOP
        '
        Me.lblNEOP.AutoSize = True
        Me.lblNEOP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEOP.ForeColor = System.Drawing.Color.Black
        Me.lblNEOP.Location = New System.Drawing.Point(337, 225)
        Me.lblNEOP.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNEOP.Name = "lblNEOP"
        Me.lblNEOP.Size = New System.Drawing.Size(121, 16)
        Me.lblNEOP.TabIndex = 30
        Me.lblNEOP.Text = "New OP No Mode"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(28, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(161, 33)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Machine/ Infrastucture requierd"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(622, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "SC, if any"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDeleteOP
        '
        Me.cmdDeleteOP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDeleteOP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteOP.Location = New System.Drawing.Point(261, 225)
        Me.cmdDeleteOP.Name = "cmdDeleteOP"
        Me.cmdDeleteOP.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteOP.TabIndex = 7
        Me.cmdDeleteOP.Text = "Delete"
        Me.cmdDeleteOP.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(447, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Source of Variation"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSymbol2
        '
        Me.lblSymbol2.AutoSize = True
        Me.lblSymbol2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSymbol2.Location = New System.Drawing.Point(134, 88)
        Me.lblSymbol2.Name = "lblSymbol2"
        Me.lblSymbol2.Size = New System.Drawing.Size(55, 16)
        Me.lblSymbol2.TabIndex = 0
        Me.lblSymbol2.Text = "Symbol"
        Me.lblSymbol2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdNewOP
        '
        Me.cmdNewOP.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdNewOP.FlatAppearance.BorderSize = 3
        Me.cmdNewOP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNewOP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewOP.Location = New System.Drawing.Point(27, 224)
        Me.cmdNewOP.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdNewOP.Name = "cmdNewOP"
        Me.cmdNewOP.Size = New System.Drawing.Size(56, 23)
        Me.cmdNewOP.TabIndex = 5
        Me.cmdNewOP.Text = "&New"
        Me.cmdNewOP.UseVisualStyleBackColor = True
        '
        'cmdSaveOP
        '
        Me.cmdSaveOP.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdSaveOP.FlatAppearance.BorderSize = 3
        Me.cmdSaveOP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaveOP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveOP.Location = New System.Drawing.Point(94, 224)
        Me.cmdSaveOP.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSaveOP.Name = "cmdSaveOP"
        Me.cmdSaveOP.Size = New System.Drawing.Size(56, 23)
        Me.cmdSaveOP.TabIndex = 6
        Me.cmdSaveOP.Text = " Save"
        Me.cmdSaveOP.UseVisualStyleBackColor = True
        '
        'lblOpName
        '
        Me.lblOpName.AutoSize = True
        Me.lblOpName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpName.Location = New System.Drawing.Point(53, 60)
        Me.lblOpName.Name = "lblOpName"
        Me.lblOpName.Size = New System.Drawing.Size(136, 16)
        Me.lblOpName.TabIndex = 0
        Me.lblOpName.Text = "Proecss Step Name"
        Me.lblOpName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOpNo
        '
        Me.txtOpNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpNo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpNo.Location = New System.Drawing.Point(197, 28)
        Me.txtOpNo.Name = "txtOpNo"
        Me.txtOpNo.Size = New System.Drawing.Size(84, 23)
        Me.txtOpNo.TabIndex = 0
        '
        'txtFn
        '
        Me.txtFn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFn.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFn.Location = New System.Drawing.Point(197, 174)
        Me.txtFn.Name = "txtFn"
        Me.txtFn.Size = New System.Drawing.Size(237, 23)
        Me.txtFn.TabIndex = 4
        '
        'txtOpName
        '
        Me.txtOpName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOpName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpName.Location = New System.Drawing.Point(197, 58)
        Me.txtOpName.Name = "txtOpName"
        Me.txtOpName.Size = New System.Drawing.Size(237, 23)
        Me.txtOpName.TabIndex = 1
        '
        'cmbSymbol
        '
        Me.cmbSymbol.AutoCompleteCustomSource.AddRange(New String() {"Inspection", "Transport", "Operation (Value addition)", "Storage", ""})
        Me.cmbSymbol.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSymbol.FormattingEnabled = True
        Me.cmbSymbol.Items.AddRange(New Object() {"None", "Preparation", "Manual Process", "Operation", "Alternate Process", "Inspection (Decision)", "Movement", "Delay", "Storage", "Documentation only", "Operation with Inspection"})
        Me.cmbSymbol.Location = New System.Drawing.Point(197, 88)
        Me.cmbSymbol.Name = "cmbSymbol"
        Me.cmbSymbol.Size = New System.Drawing.Size(237, 24)
        Me.cmbSymbol.TabIndex = 2
        '
        'RevControl
        '
        Me.RevControl.Controls.Add(Me.Panel3)
        Me.RevControl.Controls.Add(Me.Panel4)
        Me.RevControl.Location = New System.Drawing.Point(4, 22)
        Me.RevControl.Name = "RevControl"
        Me.RevControl.Size = New System.Drawing.Size(1411, 744)
        Me.RevControl.TabIndex = 2
        Me.RevControl.Text = "Rev. Control"
        Me.RevControl.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.chkLegends)
        Me.Panel3.Controls.Add(Me.cmdExcel)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.lblCounter)
        Me.Panel3.Location = New System.Drawing.Point(624, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 393)
        Me.Panel3.TabIndex = 24
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Location = New System.Drawing.Point(26, 241)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Approved by, Prepared By"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(15, 63)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(67, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "In Footer"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(15, 31)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(111, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "At the End of PDF"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'chkLegends
        '
        Me.chkLegends.AutoSize = True
        Me.chkLegends.Location = New System.Drawing.Point(41, 200)
        Me.chkLegends.Name = "chkLegends"
        Me.chkLegends.Size = New System.Drawing.Size(67, 17)
        Me.chkLegends.TabIndex = 24
        Me.chkLegends.Text = "Legends"
        Me.chkLegends.UseVisualStyleBackColor = True
        '
        'cmdExcel
        '
        Me.cmdExcel.Location = New System.Drawing.Point(26, 12)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(122, 23)
        Me.cmdExcel.TabIndex = 0
        Me.cmdExcel.Text = "Export_Excel"
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 81)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Last Column in PDF"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(15, 55)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(68, 17)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Elements"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(15, 26)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(114, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Source of variation"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lblCounter
        '
        Me.lblCounter.AutoSize = True
        Me.lblCounter.Location = New System.Drawing.Point(50, 50)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(43, 13)
        Me.lblCounter.TabIndex = 22
        Me.lblCounter.Text = "counter"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label44)
        Me.Panel4.Controls.Add(Me.txtFormatRevNo)
        Me.Panel4.Controls.Add(Me.Label45)
        Me.Panel4.Controls.Add(Me.Label43)
        Me.Panel4.Controls.Add(Me.txtFormatEffDate)
        Me.Panel4.Controls.Add(Me.txtFormatNo)
        Me.Panel4.Controls.Add(Me.cmdDuplicateRev)
        Me.Panel4.Controls.Add(Me.lblMessage2)
        Me.Panel4.Controls.Add(Me.lblNERev)
        Me.Panel4.Controls.Add(Me.cmbReasons)
        Me.Panel4.Controls.Add(Me.lblReasons)
        Me.Panel4.Controls.Add(Me.gridPFDRev)
        Me.Panel4.Controls.Add(Me.lblDetails)
        Me.Panel4.Controls.Add(Me.lblPFDNo)
        Me.Panel4.Controls.Add(Me.lblPFDREvNo)
        Me.Panel4.Controls.Add(Me.lblPanel4)
        Me.Panel4.Controls.Add(Me.lblPFDRevDate)
        Me.Panel4.Controls.Add(Me.txtDetails)
        Me.Panel4.Controls.Add(Me.txtPFDNo)
        Me.Panel4.Controls.Add(Me.cmdRevDelete)
        Me.Panel4.Controls.Add(Me.txtPFDRevNo)
        Me.Panel4.Controls.Add(Me.dtPFDRevDate)
        Me.Panel4.Controls.Add(Me.cmdRevNew)
        Me.Panel4.Controls.Add(Me.cmdRevSave)
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(579, 523)
        Me.Panel4.TabIndex = 20
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(97, 56)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 13)
        Me.Label44.TabIndex = 98
        Me.Label44.Text = "Rev. No."
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFormatRevNo
        '
        Me.txtFormatRevNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatRevNo.Location = New System.Drawing.Point(158, 55)
        Me.txtFormatRevNo.Name = "txtFormatRevNo"
        Me.txtFormatRevNo.Size = New System.Drawing.Size(100, 20)
        Me.txtFormatRevNo.TabIndex = 99
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(48, 84)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(104, 13)
        Me.Label45.TabIndex = 96
        Me.Label45.Text = "Format Rev Date"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(82, 36)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 13)
        Me.Label43.TabIndex = 95
        Me.Label43.Text = "Format No."
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFormatEffDate
        '
        Me.txtFormatEffDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatEffDate.Location = New System.Drawing.Point(158, 80)
        Me.txtFormatEffDate.Name = "txtFormatEffDate"
        Me.txtFormatEffDate.Size = New System.Drawing.Size(154, 20)
        Me.txtFormatEffDate.TabIndex = 100
        '
        'txtFormatNo
        '
        Me.txtFormatNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormatNo.Location = New System.Drawing.Point(158, 30)
        Me.txtFormatNo.Name = "txtFormatNo"
        Me.txtFormatNo.Size = New System.Drawing.Size(143, 20)
        Me.txtFormatNo.TabIndex = 97
        '
        'cmdDuplicateRev
        '
        Me.cmdDuplicateRev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDuplicateRev.Location = New System.Drawing.Point(412, 117)
        Me.cmdDuplicateRev.Name = "cmdDuplicateRev"
        Me.cmdDuplicateRev.Size = New System.Drawing.Size(75, 23)
        Me.cmdDuplicateRev.TabIndex = 94
        Me.cmdDuplicateRev.Text = "Duplicate"
        Me.cmdDuplicateRev.UseVisualStyleBackColor = True
        '
        'lblMessage2
        '
        Me.lblMessage2.AutoSize = True
        Me.lblMessage2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.ForeColor = System.Drawing.Color.Red
        Me.lblMessage2.Location = New System.Drawing.Point(51, 268)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(96, 13)
        Me.lblMessage2.TabIndex = 93
        Me.lblMessage2.Text = "Message, if any"
        '
        'lblNERev
        '
        Me.lblNERev.AutoSize = True
        Me.lblNERev.Location = New System.Drawing.Point(420, 234)
        Me.lblNERev.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNERev.Name = "lblNERev"
        Me.lblNERev.Size = New System.Drawing.Size(67, 13)
        Me.lblNERev.TabIndex = 85
        Me.lblNERev.Text = "New Record"
        '
        'cmbReasons
        '
        Me.cmbReasons.FormattingEnabled = True
        Me.cmbReasons.Items.AddRange(New Object() {"New PFD", "Operation Added", "Operation Deleted", "Sequence Changed", "4M Elements revised", "Process Function Revised", "Other"})
        Me.cmbReasons.Location = New System.Drawing.Point(158, 155)
        Me.cmbReasons.Name = "cmbReasons"
        Me.cmbReasons.Size = New System.Drawing.Size(143, 21)
        Me.cmbReasons.TabIndex = 1
        '
        'lblReasons
        '
        Me.lblReasons.AutoSize = True
        Me.lblReasons.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReasons.Location = New System.Drawing.Point(22, 159)
        Me.lblReasons.Name = "lblReasons"
        Me.lblReasons.Size = New System.Drawing.Size(118, 13)
        Me.lblReasons.TabIndex = 0
        Me.lblReasons.Text = "reason for Revision"
        '
        'gridPFDRev
        '
        Me.gridPFDRev.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPFDRev.Location = New System.Drawing.Point(11, 359)
        Me.gridPFDRev.Name = "gridPFDRev"
        Me.gridPFDRev.Size = New System.Drawing.Size(240, 150)
        Me.gridPFDRev.TabIndex = 83
        '
        'lblDetails
        '
        Me.lblDetails.AutoSize = True
        Me.lblDetails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetails.Location = New System.Drawing.Point(42, 185)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(98, 13)
        Me.lblDetails.TabIndex = 0
        Me.lblDetails.Text = "Revision Details"
        '
        'lblPFDNo
        '
        Me.lblPFDNo.AutoSize = True
        Me.lblPFDNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPFDNo.Location = New System.Drawing.Point(83, 132)
        Me.lblPFDNo.Name = "lblPFDNo"
        Me.lblPFDNo.Size = New System.Drawing.Size(57, 13)
        Me.lblPFDNo.TabIndex = 0
        Me.lblPFDNo.Text = "PFD No.:"
        '
        'lblPFDREvNo
        '
        Me.lblPFDREvNo.AutoSize = True
        Me.lblPFDREvNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPFDREvNo.Location = New System.Drawing.Point(59, 213)
        Me.lblPFDREvNo.Name = "lblPFDREvNo"
        Me.lblPFDREvNo.Size = New System.Drawing.Size(81, 13)
        Me.lblPFDREvNo.TabIndex = 5
        Me.lblPFDREvNo.Text = "PFD Rev. No."
        '
        'lblPanel4
        '
        Me.lblPanel4.BackColor = System.Drawing.Color.DimGray
        Me.lblPanel4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanel4.ForeColor = System.Drawing.Color.White
        Me.lblPanel4.Location = New System.Drawing.Point(22, 8)
        Me.lblPanel4.Name = "lblPanel4"
        Me.lblPanel4.Size = New System.Drawing.Size(249, 19)
        Me.lblPanel4.TabIndex = 82
        Me.lblPanel4.Text = "Revision Control"
        Me.lblPanel4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPFDRevDate
        '
        Me.lblPFDRevDate.AutoSize = True
        Me.lblPFDRevDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPFDRevDate.Location = New System.Drawing.Point(51, 234)
        Me.lblPFDRevDate.Name = "lblPFDRevDate"
        Me.lblPFDRevDate.Size = New System.Drawing.Size(89, 13)
        Me.lblPFDRevDate.TabIndex = 0
        Me.lblPFDRevDate.Text = "PFD Rev. Date"
        '
        'txtDetails
        '
        Me.txtDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDetails.Location = New System.Drawing.Point(158, 182)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(235, 20)
        Me.txtDetails.TabIndex = 2
        '
        'txtPFDNo
        '
        Me.txtPFDNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPFDNo.Location = New System.Drawing.Point(158, 129)
        Me.txtPFDNo.Name = "txtPFDNo"
        Me.txtPFDNo.Size = New System.Drawing.Size(143, 20)
        Me.txtPFDNo.TabIndex = 0
        '
        'cmdRevDelete
        '
        Me.cmdRevDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevDelete.Location = New System.Drawing.Point(412, 151)
        Me.cmdRevDelete.Name = "cmdRevDelete"
        Me.cmdRevDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevDelete.TabIndex = 7
        Me.cmdRevDelete.Text = "Delete"
        Me.cmdRevDelete.UseVisualStyleBackColor = True
        '
        'txtPFDRevNo
        '
        Me.txtPFDRevNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPFDRevNo.Location = New System.Drawing.Point(158, 211)
        Me.txtPFDRevNo.Name = "txtPFDRevNo"
        Me.txtPFDRevNo.Size = New System.Drawing.Size(100, 20)
        Me.txtPFDRevNo.TabIndex = 3
        '
        'dtPFDRevDate
        '
        Me.dtPFDRevDate.Location = New System.Drawing.Point(158, 239)
        Me.dtPFDRevDate.Name = "dtPFDRevDate"
        Me.dtPFDRevDate.Size = New System.Drawing.Size(102, 20)
        Me.dtPFDRevDate.TabIndex = 4
        '
        'cmdRevNew
        '
        Me.cmdRevNew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevNew.Location = New System.Drawing.Point(412, 49)
        Me.cmdRevNew.Name = "cmdRevNew"
        Me.cmdRevNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevNew.TabIndex = 5
        Me.cmdRevNew.Text = "New"
        Me.cmdRevNew.UseVisualStyleBackColor = True
        '
        'cmdRevSave
        '
        Me.cmdRevSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRevSave.Location = New System.Drawing.Point(412, 83)
        Me.cmdRevSave.Name = "cmdRevSave"
        Me.cmdRevSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdRevSave.TabIndex = 6
        Me.cmdRevSave.Text = "Save"
        Me.cmdRevSave.UseVisualStyleBackColor = True
        '
        'cmdHide
        '
        Me.cmdHide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHide.Location = New System.Drawing.Point(12, 508)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(75, 23)
        Me.cmdHide.TabIndex = 89
        Me.cmdHide.Text = "Hide List"
        Me.cmdHide.UseVisualStyleBackColor = True
        '
        'cmdShow
        '
        Me.cmdShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShow.Location = New System.Drawing.Point(12, 479)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(75, 23)
        Me.cmdShow.TabIndex = 89
        Me.cmdShow.Text = "Show List"
        Me.cmdShow.UseVisualStyleBackColor = True
        '
        'TC1
        '
        Me.TC1.Controls.Add(Me.PFD)
        Me.TC1.Controls.Add(Me.RevControl)
        Me.TC1.Location = New System.Drawing.Point(109, 27)
        Me.TC1.Name = "TC1"
        Me.TC1.SelectedIndex = 0
        Me.TC1.Size = New System.Drawing.Size(1419, 770)
        Me.TC1.TabIndex = 83
        '
        'gridParts
        '
        Me.gridParts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridParts.Location = New System.Drawing.Point(11, 49)
        Me.gridParts.Name = "gridParts"
        Me.gridParts.Size = New System.Drawing.Size(75, 285)
        Me.gridParts.TabIndex = 93
        '
        'frmPFD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1540, 711)
        Me.Controls.Add(Me.gridParts)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.TC1)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPFD"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PFD.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.gridOPNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RevControl.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.gridPFDRev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TC1.ResumeLayout(False)
        CType(Me.gridParts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
