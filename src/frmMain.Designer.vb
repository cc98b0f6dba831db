<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MS1 = New System.Windows.Forms.MenuStrip()
        Me.MasterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PartBasicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CFTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReactionPlansToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlMethodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EvaluationMethodsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PAPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PFDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PFMEAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Version4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FMEAVDAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CPlanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TicTacToeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrganisationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VariableGaugesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StudiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BiasIndependentSampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StabiliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RangeMethodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AverageAndRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossedAnovaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NestedAnovaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CrossTabulationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyticalStudyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblMain01 = New System.Windows.Forms.Label()
        Me.lblMain02 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbQC7 = New System.Windows.Forms.RadioButton()
        Me.rbFMEA = New System.Windows.Forms.RadioButton()
        Me.rbMSA = New System.Windows.Forms.RadioButton()
        Me.rbSPC = New System.Windows.Forms.RadioButton()
        Me.rbIATF16949 = New System.Windows.Forms.RadioButton()
        Me.lbldate = New System.Windows.Forms.Label()
        Me.lblWeekday = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MS1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MS1
        '
        Me.MS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MasterToolStripMenuItem1, Me.PAPToolStripMenuItem, Me.ExtraToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MS1.Location = New System.Drawing.Point(0, 0)
        Me.MS1.Name = "MS1"
        Me.MS1.Size = New System.Drawing.Size(1540, 24)
        Me.MS1.TabIndex = 2
        Me.MS1.Text = "MS1"
        '
        'MasterToolStripMenuItem1
        '
        Me.MasterToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PartBasicsToolStripMenuItem, Me.RegisterToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.DefineToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MasterToolStripMenuItem1.Name = "MasterToolStripMenuItem1"
        Me.MasterToolStripMenuItem1.Size = New System.Drawing.Size(55, 20)
        Me.MasterToolStripMenuItem1.Text = "Master"
        '
        'PartBasicsToolStripMenuItem
        '
        Me.PartBasicsToolStripMenuItem.Name = "PartBasicsToolStripMenuItem"
        Me.PartBasicsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PartBasicsToolStripMenuItem.Text = "PartBasics"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'DefineToolStripMenuItem
        '
        Me.DefineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustomersToolStripMenuItem, Me.CFTToolStripMenuItem, Me.SymbolsToolStripMenuItem, Me.MachinesToolStripMenuItem, Me.ReactionPlansToolStripMenuItem, Me.ControlMethodsToolStripMenuItem, Me.EvaluationMethodsToolStripMenuItem1})
        Me.DefineToolStripMenuItem.Name = "DefineToolStripMenuItem"
        Me.DefineToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DefineToolStripMenuItem.Text = "Define"
        '
        'CustomersToolStripMenuItem
        '
        Me.CustomersToolStripMenuItem.Name = "CustomersToolStripMenuItem"
        Me.CustomersToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CustomersToolStripMenuItem.Text = "Customers"
        '
        'CFTToolStripMenuItem
        '
        Me.CFTToolStripMenuItem.Name = "CFTToolStripMenuItem"
        Me.CFTToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CFTToolStripMenuItem.Text = "CFT"
        '
        'SymbolsToolStripMenuItem
        '
        Me.SymbolsToolStripMenuItem.Name = "SymbolsToolStripMenuItem"
        Me.SymbolsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SymbolsToolStripMenuItem.Text = "Symbols"
        '
        'MachinesToolStripMenuItem
        '
        Me.MachinesToolStripMenuItem.Name = "MachinesToolStripMenuItem"
        Me.MachinesToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.MachinesToolStripMenuItem.Text = "Machines"
        '
        'ReactionPlansToolStripMenuItem
        '
        Me.ReactionPlansToolStripMenuItem.Enabled = False
        Me.ReactionPlansToolStripMenuItem.Name = "ReactionPlansToolStripMenuItem"
        Me.ReactionPlansToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ReactionPlansToolStripMenuItem.Text = "Reaction Plans"
        '
        'ControlMethodsToolStripMenuItem
        '
        Me.ControlMethodsToolStripMenuItem.Name = "ControlMethodsToolStripMenuItem"
        Me.ControlMethodsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ControlMethodsToolStripMenuItem.Text = "Control Methods"
        '
        'EvaluationMethodsToolStripMenuItem1
        '
        Me.EvaluationMethodsToolStripMenuItem1.Name = "EvaluationMethodsToolStripMenuItem1"
        Me.EvaluationMethodsToolStripMenuItem1.Size = New System.Drawing.Size(179, 22)
        Me.EvaluationMethodsToolStripMenuItem1.Text = "Evaluation Methods"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'PAPToolStripMenuItem
        '
        Me.PAPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PFDToolStripMenuItem, Me.PFMEAToolStripMenuItem, Me.CPlanToolStripMenuItem})
        Me.PAPToolStripMenuItem.Name = "PAPToolStripMenuItem"
        Me.PAPToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.PAPToolStripMenuItem.Text = "PAP "
        '
        'PFDToolStripMenuItem
        '
        Me.PFDToolStripMenuItem.Name = "PFDToolStripMenuItem"
        Me.PFDToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.PFDToolStripMenuItem.Text = "PFD"
        '
        'PFMEAToolStripMenuItem
        '
        Me.PFMEAToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Version4ToolStripMenuItem, Me.FMEAVDAToolStripMenuItem})
        Me.PFMEAToolStripMenuItem.Name = "PFMEAToolStripMenuItem"
        Me.PFMEAToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.PFMEAToolStripMenuItem.Text = "PFMEA"
        '
        'Version4ToolStripMenuItem
        '
        Me.Version4ToolStripMenuItem.Name = "Version4ToolStripMenuItem"
        Me.Version4ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.Version4ToolStripMenuItem.Text = "FMEA Ver 4.0"
        '
        'FMEAVDAToolStripMenuItem
        '
        Me.FMEAVDAToolStripMenuItem.Name = "FMEAVDAToolStripMenuItem"
        Me.FMEAVDAToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.FMEAVDAToolStripMenuItem.Text = "FMEA VDA"
        '
        'CPlanToolStripMenuItem
        '
        Me.CPlanToolStripMenuItem.Name = "CPlanToolStripMenuItem"
        Me.CPlanToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.CPlanToolStripMenuItem.Text = "C.Plan"
        '
        'ExtraToolStripMenuItem
        '
        Me.ExtraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TicTacToeToolStripMenuItem})
        Me.ExtraToolStripMenuItem.Name = "ExtraToolStripMenuItem"
        Me.ExtraToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ExtraToolStripMenuItem.Text = "Extra"
        '
        'TicTacToeToolStripMenuItem
        '
        Me.TicTacToeToolStripMenuItem.Name = "TicTacToeToolStripMenuItem"
        Me.TicTacToeToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.TicTacToeToolStripMenuItem.Text = "Tic-Tac-Toe"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.HelpToolStripMenuItem.Text = "About"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'MasterToolStripMenuItem
        '
        Me.MasterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrganisationToolStripMenuItem, Me.VariableGaugesToolStripMenuItem})
        Me.MasterToolStripMenuItem.Name = "MasterToolStripMenuItem"
        Me.MasterToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.MasterToolStripMenuItem.Text = "Master"
        '
        'OrganisationToolStripMenuItem
        '
        Me.OrganisationToolStripMenuItem.Name = "OrganisationToolStripMenuItem"
        Me.OrganisationToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.OrganisationToolStripMenuItem.Text = "Organisation"
        '
        'VariableGaugesToolStripMenuItem
        '
        Me.VariableGaugesToolStripMenuItem.Name = "VariableGaugesToolStripMenuItem"
        Me.VariableGaugesToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.VariableGaugesToolStripMenuItem.Text = "Variable Gauges"
        '
        'StudiesToolStripMenuItem
        '
        Me.StudiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BiasIndependentSampleToolStripMenuItem, Me.LinearityToolStripMenuItem, Me.StabiliToolStripMenuItem, Me.ToolStripSeparator1, Me.GRRToolStripMenuItem, Me.ToolStripSeparator2, Me.CrossTabulationToolStripMenuItem, Me.AnalyticalStudyToolStripMenuItem})
        Me.StudiesToolStripMenuItem.Name = "StudiesToolStripMenuItem"
        Me.StudiesToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.StudiesToolStripMenuItem.Text = "MSA Studies"
        '
        'BiasIndependentSampleToolStripMenuItem
        '
        Me.BiasIndependentSampleToolStripMenuItem.Name = "BiasIndependentSampleToolStripMenuItem"
        Me.BiasIndependentSampleToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.BiasIndependentSampleToolStripMenuItem.Text = "Bias-Independent Sample"
        '
        'LinearityToolStripMenuItem
        '
        Me.LinearityToolStripMenuItem.Name = "LinearityToolStripMenuItem"
        Me.LinearityToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LinearityToolStripMenuItem.Text = "Linearity"
        '
        'StabiliToolStripMenuItem
        '
        Me.StabiliToolStripMenuItem.Name = "StabiliToolStripMenuItem"
        Me.StabiliToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.StabiliToolStripMenuItem.Text = "Stability"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(206, 6)
        '
        'GRRToolStripMenuItem
        '
        Me.GRRToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RangeMethodToolStripMenuItem, Me.AverageAndRangeToolStripMenuItem, Me.CrossedAnovaToolStripMenuItem, Me.NestedAnovaToolStripMenuItem})
        Me.GRRToolStripMenuItem.Name = "GRRToolStripMenuItem"
        Me.GRRToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.GRRToolStripMenuItem.Text = "GRR"
        '
        'RangeMethodToolStripMenuItem
        '
        Me.RangeMethodToolStripMenuItem.Name = "RangeMethodToolStripMenuItem"
        Me.RangeMethodToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.RangeMethodToolStripMenuItem.Text = "Range Method"
        '
        'AverageAndRangeToolStripMenuItem
        '
        Me.AverageAndRangeToolStripMenuItem.Name = "AverageAndRangeToolStripMenuItem"
        Me.AverageAndRangeToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AverageAndRangeToolStripMenuItem.Text = "Average and Range"
        '
        'CrossedAnovaToolStripMenuItem
        '
        Me.CrossedAnovaToolStripMenuItem.Name = "CrossedAnovaToolStripMenuItem"
        Me.CrossedAnovaToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.CrossedAnovaToolStripMenuItem.Text = "Crossed Anova"
        '
        'NestedAnovaToolStripMenuItem
        '
        Me.NestedAnovaToolStripMenuItem.Name = "NestedAnovaToolStripMenuItem"
        Me.NestedAnovaToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.NestedAnovaToolStripMenuItem.Text = "Nested Anova"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(206, 6)
        '
        'CrossTabulationToolStripMenuItem
        '
        Me.CrossTabulationToolStripMenuItem.Name = "CrossTabulationToolStripMenuItem"
        Me.CrossTabulationToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.CrossTabulationToolStripMenuItem.Text = "Cross Tabulation"
        '
        'AnalyticalStudyToolStripMenuItem
        '
        Me.AnalyticalStudyToolStripMenuItem.Name = "AnalyticalStudyToolStripMenuItem"
        Me.AnalyticalStudyToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.AnalyticalStudyToolStripMenuItem.Text = "Analytical Study"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(41, 315)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(48, 16)
        Me.lblUser.TabIndex = 6
        Me.lblUser.Text = "User: "
        '
        'lblLicense
        '
        Me.lblLicense.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.ForeColor = System.Drawing.Color.Black
        Me.lblLicense.Location = New System.Drawing.Point(41, 331)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(385, 106)
        Me.lblLicense.TabIndex = 10
        Me.lblLicense.Text = "License Status:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(41, 129)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(118, 18)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "Did you know?"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(41, 197)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(385, 118)
        Me.lblInfo.TabIndex = 13
        Me.lblInfo.Text = "Label1"
        '
        'lblMain01
        '
        Me.lblMain01.AutoSize = True
        Me.lblMain01.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain01.Location = New System.Drawing.Point(41, 59)
        Me.lblMain01.Name = "lblMain01"
        Me.lblMain01.Size = New System.Drawing.Size(82, 25)
        Me.lblMain01.TabIndex = 15
        Me.lblMain01.Text = "Label1"
        '
        'lblMain02
        '
        Me.lblMain02.AutoSize = True
        Me.lblMain02.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain02.Location = New System.Drawing.Point(41, 86)
        Me.lblMain02.Name = "lblMain02"
        Me.lblMain02.Size = New System.Drawing.Size(82, 25)
        Me.lblMain02.TabIndex = 15
        Me.lblMain02.Text = "Label1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbQC7)
        Me.Panel1.Controls.Add(Me.rbFMEA)
        Me.Panel1.Controls.Add(Me.rbMSA)
        Me.Panel1.Controls.Add(Me.rbSPC)
        Me.Panel1.Controls.Add(Me.rbIATF16949)
        Me.Panel1.Location = New System.Drawing.Point(41, 150)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(391, 44)
        Me.Panel1.TabIndex = 17
        '
        'rbQC7
        '
        Me.rbQC7.AutoSize = True
        Me.rbQC7.Location = New System.Drawing.Point(281, 14)
        Me.rbQC7.Name = "rbQC7"
        Me.rbQC7.Size = New System.Drawing.Size(69, 17)
        Me.rbQC7.TabIndex = 0
        Me.rbQC7.TabStop = True
        Me.rbQC7.Text = "QC Tools"
        Me.rbQC7.UseVisualStyleBackColor = True
        '
        'rbFMEA
        '
        Me.rbFMEA.AutoSize = True
        Me.rbFMEA.Location = New System.Drawing.Point(221, 14)
        Me.rbFMEA.Name = "rbFMEA"
        Me.rbFMEA.Size = New System.Drawing.Size(54, 17)
        Me.rbFMEA.TabIndex = 0
        Me.rbFMEA.TabStop = True
        Me.rbFMEA.Text = "FMEA"
        Me.rbFMEA.UseVisualStyleBackColor = True
        '
        'rbMSA
        '
        Me.rbMSA.AutoSize = True
        Me.rbMSA.Location = New System.Drawing.Point(155, 14)
        Me.rbMSA.Name = "rbMSA"
        Me.rbMSA.Size = New System.Drawing.Size(48, 17)
        Me.rbMSA.TabIndex = 0
        Me.rbMSA.TabStop = True
        Me.rbMSA.Text = "MSA"
        Me.rbMSA.UseVisualStyleBackColor = True
        '
        'rbSPC
        '
        Me.rbSPC.AutoSize = True
        Me.rbSPC.Location = New System.Drawing.Point(103, 14)
        Me.rbSPC.Name = "rbSPC"
        Me.rbSPC.Size = New System.Drawing.Size(46, 17)
        Me.rbSPC.TabIndex = 0
        Me.rbSPC.TabStop = True
        Me.rbSPC.Text = "SPC"
        Me.rbSPC.UseVisualStyleBackColor = True
        '
        'rbIATF16949
        '
        Me.rbIATF16949.AutoSize = True
        Me.rbIATF16949.Location = New System.Drawing.Point(16, 14)
        Me.rbIATF16949.Name = "rbIATF16949"
        Me.rbIATF16949.Size = New System.Drawing.Size(81, 17)
        Me.rbIATF16949.TabIndex = 0
        Me.rbIATF16949.TabStop = True
        Me.rbIATF16949.Text = "IATF 16949"
        Me.rbIATF16949.UseVisualStyleBackColor = True
        '
        'lbldate
        '
        Me.lbldate.AutoSize = True
        Me.lbldate.BackColor = System.Drawing.Color.White
        Me.lbldate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldate.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldate.Location = New System.Drawing.Point(41, 459)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(84, 27)
        Me.lbldate.TabIndex = 19
        Me.lbldate.Text = "Label1"
        '
        'lblWeekday
        '
        Me.lblWeekday.AutoSize = True
        Me.lblWeekday.BackColor = System.Drawing.Color.White
        Me.lblWeekday.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWeekday.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeekday.Location = New System.Drawing.Point(41, 489)
        Me.lblWeekday.Name = "lblWeekday"
        Me.lblWeekday.Size = New System.Drawing.Size(84, 27)
        Me.lblWeekday.TabIndex = 19
        Me.lblWeekday.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(363, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 12)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "[It changes daily]"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BackgroundImage = My.Resources.Resources.BG03
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1540, 822)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblWeekday)
        Me.Controls.Add(Me.lbldate)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblMain02)
        Me.Controls.Add(Me.lblMain01)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.MS1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MS1.ResumeLayout(False)
        Me.MS1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MS1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrganisationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VariableGaugesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StudiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BiasIndependentSampleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinearityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StabiliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GRRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CrossTabulationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyticalStudyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RangeMethodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AverageAndRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrossedAnovaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NestedAnovaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents PartBasicsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PAPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PFDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PFMEAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CPlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Version4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FMEAVDAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TicTacToeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlMethodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReactionPlansToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EvaluationMethodsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblMain01 As System.Windows.Forms.Label
    Friend WithEvents lblMain02 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbIATF16949 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSPC As System.Windows.Forms.RadioButton
    Friend WithEvents rbFMEA As System.Windows.Forms.RadioButton
    Friend WithEvents rbMSA As System.Windows.Forms.RadioButton
    Friend WithEvents rbQC7 As System.Windows.Forms.RadioButton
    Friend WithEvents lbldate As System.Windows.Forms.Label
    Friend WithEvents lblWeekday As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
