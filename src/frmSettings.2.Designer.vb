<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
                  Private Sub InitializeComponent()
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lblMain = New System.Windows.Forms.Label
        Me.pnlDt = New System.Windows.Forms.Panel
        Me.rbddMMMyyyy = New System.Windows.Forms.RadioButton
        Me.lblDateFormExample = New System.Windows.Forms.Label
        Me.cmdSaveDDMMYY = New System.Windows.Forms.Button
        Me.rbyyyyMMdd = New System.Windows.Forms.RadioButton
        Me.rbMMddyyyy = New System.Windows.Forms.RadioButton
        Me.rbddMMyyyy = New System.Windows.Forms.RadioButton
        Me.lblDateFormat = New System.Windows.Forms.Label
        Me.pnlOrg = New System.Windows.Forms.Panel
        Me.lblOrg = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdSaveOrg = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.txtAdd2 = New System.Windows.Forms.TextBox
        Me.txtAdd1 = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlSecondLanguage = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSaveLanguage = New System.Windows.Forms.Button
        Me.cmbLanguage = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPnlSecond = New System.Windows.Forms.Label
        Me.pnlDt.SuspendLayout()
        Me.pnlOrg.SuspendLayout()
        Me.pnlSecondLanguage.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(546, 566)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'lblMain
        '
        Me.lblMain.BackColor = System.Drawing.Color.DimGray
        Me.lblMain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain.ForeColor = System.Drawing.Color.White
        Me.lblMain.Location = New System.Drawing.Point(30, 9)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(49, 19)
        Me.lblMain.TabIndex = 81
        Me.lblMain.Text = "lblMain"
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlDt
        '
        Me.pnlDt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDt.Controls.Add(Me.rbddMMMyyyy)
        Me.pnlDt.Controls.Add(Me.lblDateFormExample)
        Me.pnlDt.Controls.Add(Me.cmdSaveDDMMYY)
        Me.pnlDt.Controls.Add(Me.rbyyyyMMdd)
        Me.pnlDt.Controls.Add(Me.rbMMddyyyy)
        Me.pnlDt.Controls.Add(Me.rbddMMyyyy)
        Me.pnlDt.Controls.Add(Me.lblDateFormat)
        Me.pnlDt.Location = New System.Drawing.Point(12, 364)
        Me.pnlDt.Name = "pnlDt"
        Me.pnlDt.Size = New System.Drawing.Size(648, 183)
        Me.pnlDt.TabIndex = 82
        '
        'rbddMMMyyyy
        '
        Me.rbddMMMyyyy.AutoSize = True
        Me.rbddMMMyyyy.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbddMMMyyyy.Location = New System.Drawing.Point(162, 63)
        Me.rbddMMMyyyy.Name = "rbddMMMyyyy"
        Me.rbddMMMyyyy.Size = New System.Drawing.Size(119, 20)
        Me.rbddMMMyyyy.TabIndex = 86
        Me.rbddMMMyyyy.TabStop = True
        Me.rbddMMMyyyy.Text = "dd/MMM/yyyy"
        Me.rbddMMMyyyy.UseVisualStyleBackColor = True
        '
        'lblDateFormExample
        '
        Me.lblDateFormExample.AutoSize = True
        Me.lblDateFormExample.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFormExample.Location = New System.Drawing.Point(56, 128)
        Me.lblDateFormExample.Name = "lblDateFormExample"
        Me.lblDateFormExample.Size = New System.Drawing.Size(76, 18)
        Me.lblDateFormExample.TabIndex = 85
        Me.lblDateFormExample.Text = "Today is"
        '
        'cmdSaveDDMMYY
        '
        Me.cmdSaveDDMMYY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveDDMMYY.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveDDMMYY.Location = New System.Drawing.Point(461, 62)
        Me.cmdSaveDDMMYY.Name = "cmdSaveDDMMYY"
        Me.cmdSaveDDMMYY.Size = New System.Drawing.Size(133, 23)
        Me.cmdSaveDDMMYY.TabIndex = 84
        Me.cmdSaveDDMMYY.Text = "Save Date Format"
        Me.cmdSaveDDMMYY.UseVisualStyleBackColor = True
        '
        'rbyyyyMMdd
        '
        Me.rbyyyyMMdd.AutoSize = True
        Me.rbyyyyMMdd.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbyyyyMMdd.Location = New System.Drawing.Point(20, 62)
        Me.rbyyyyMMdd.Name = "rbyyyyMMdd"
        Me.rbyyyyMMdd.Size = New System.Drawing.Size(108, 20)
        Me.rbyyyyMMdd.TabIndex = 83
        Me.rbyyyyMMdd.TabStop = True
        Me.rbyyyyMMdd.Text = "yyyy/mm/dd"
        Me.rbyyyyMMdd.UseVisualStyleBackColor = True
        '
        'rbMMddyyyy
        '
        Me.rbMMddyyyy.AutoSize = True
        Me.rbMMddyyyy.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMMddyyyy.Location = New System.Drawing.Point(162, 24)
        Me.rbMMddyyyy.Name = "rbMMddyyyy"
        Me.rbMMddyyyy.Size = New System.Drawing.Size(108, 20)
        Me.rbMMddyyyy.TabIndex = 83
        Me.rbMMddyyyy.TabStop = True
        Me.rbMMddyyyy.Text = "mm/dd/yyyy"
        Me.rbMMddyyyy.UseVisualStyleBackColor = True
        '
        'rbddMMyyyy
        '
        Me.rbddMMyyyy.AutoSize = True
        Me.rbddMMyyyy.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbddMMyyyy.Location = New System.Drawing.Point(20, 22)
        Me.rbddMMyyyy.Name = "rbddMMyyyy"
        Me.rbddMMyyyy.Size = New System.Drawing.Size(108, 20)
        Me.rbddMMyyyy.TabIndex = 83
        Me.rbddMMyyyy.TabStop = True
        Me.rbddMMyyyy.Text = "dd/mm/yyyy"
        Me.rbddMMyyyy.UseVisualStyleBackColor = True
        '
        'lblDateFormat
        '
        Me.lblDateFormat.BackColor = System.Drawing.Color.DimGray
        Me.lblDateFormat.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFormat.ForeColor = System.Drawing.Color.White
        Me.lblDateFormat.Location = New System.Drawing.Point(17, 0)
        Me.lblDateFormat.Name = "lblDateFormat"
        Me.lblDateFormat.Size = New System.Drawing.Size(49, 19)
        Me.lblDateFormat.TabIndex = 82
        Me.lblDateFormat.Text = "Date Format Options"
        Me.lblDateFormat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlOrg
        '
        Me.pnlOrg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOrg.Controls.Add(Me.lblOrg)
        Me.pnlOrg.Controls.Add(Me.Label4)
        Me.pnlOrg.Controls.Add(Me.cmdSaveOrg)
        Me.pnlOrg.Controls.Add(Me.lblMessage)
        Me.pnlOrg.Controls.Add(Me.txtAdd2)
        Me.pnlOrg.Controls.Add(Me.txtAdd1)
        Me.pnlOrg.Controls.Add(Me.txtName)
        Me.pnlOrg.Controls.Add(Me.Label3)
        Me.pnlOrg.Controls.Add(Me.Label5)
        Me.pnlOrg.Controls.Add(Me.Label6)
        Me.pnlOrg.Location = New System.Drawing.Point(12, 42)
        Me.pnlOrg.Name = "pnlOrg"
        Me.pnlOrg.Size = New System.Drawing.Size(648, 316)
        Me.pnlOrg.TabIndex = 83
        '
        'lblOrg
        '
        Me.lblOrg.BackColor = System.Drawing.Color.DimGray
        Me.lblOrg.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrg.ForeColor = System.Drawing.Color.White
        Me.lblOrg.Location = New System.Drawing.Point(67, 32)
        Me.lblOrg.Name = "lblOrg"
        Me.lblOrg.Size = New System.Drawing.Size(438, 19)
        Me.lblOrg.TabIndex = 22
        Me.lblOrg.Text = "Please fill your orgaanisation name and address here"
        Me.lblOrg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(215, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 21
        '
        'cmdSaveOrg
        '
        Me.cmdSaveOrg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveOrg.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveOrg.Location = New System.Drawing.Point(398, 168)
        Me.cmdSaveOrg.Name = "cmdSaveOrg"
        Me.cmdSaveOrg.Size = New System.Drawing.Size(166, 29)
        Me.cmdSaveOrg.TabIndex = 20
        Me.cmdSaveOrg.Text = "Save Organisation"
        Me.cmdSaveOrg.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(110, 249)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(31, 13)
        Me.lblMessage.TabIndex = 19
        Me.lblMessage.Text = "Hello"
        '
        'txtAdd2
        '
        Me.txtAdd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdd2.Location = New System.Drawing.Point(192, 121)
        Me.txtAdd2.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAdd2.Name = "txtAdd2"
        Me.txtAdd2.Size = New System.Drawing.Size(390, 24)
        Me.txtAdd2.TabIndex = 17
        Me.txtAdd2.Text = "Replace this text with Your Address (Line2)"
        '
        'txtAdd1
        '
        Me.txtAdd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdd1.Location = New System.Drawing.Point(192, 94)
        Me.txtAdd1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAdd1.Name = "txtAdd1"
        Me.txtAdd1.Size = New System.Drawing.Size(390, 24)
        Me.txtAdd1.TabIndex = 16
        Me.txtAdd1.Text = "Replace this text with Your Address (Line1)"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(192, 61)
        Me.txtName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(390, 24)
        Me.txtName.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(72, 125)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 18)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Address Line 2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(72, 97)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Address Line 1*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(72, 65)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Name*"
        '
        'pnlSecondLanguage
        '
        Me.pnlSecondLanguage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSecondLanguage.Controls.Add(Me.Label1)
        Me.pnlSecondLanguage.Controls.Add(Me.cmdSaveLanguage)
        Me.pnlSecondLanguage.Controls.Add(Me.cmbLanguage)
        Me.pnlSecondLanguage.Controls.Add(Me.Label2)
        Me.pnlSecondLanguage.Controls.Add(Me.lblPnlSecond)
        Me.pnlSecondLanguage.Location = New System.Drawing.Point(667, 42)
        Me.pnlSecondLanguage.Name = "pnlSecondLanguage"
        Me.pnlSecondLanguage.Size = New System.Drawing.Size(200, 316)
        Me.pnlSecondLanguage.TabIndex = 84
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 71)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Label1"
        '
        'cmdSaveLanguage
        '
        Me.cmdSaveLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveLanguage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveLanguage.Location = New System.Drawing.Point(22, 249)
        Me.cmdSaveLanguage.Name = "cmdSaveLanguage"
        Me.cmdSaveLanguage.Size = New System.Drawing.Size(120, 34)
        Me.cmdSaveLanguage.TabIndex = 109
        Me.cmdSaveLanguage.Text = "Save Language"
        Me.cmdSaveLanguage.UseVisualStyleBackColor = True
        '
        'cmbLanguage
        '
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Items.AddRange(New Object() {"None", "Hindi", "Punjabi", "Tamil"})
        Me.cmbLanguage.Location = New System.Drawing.Point(9, 65)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cmbLanguage.TabIndex = 108
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Secondar Language "
        '
        'lblPnlSecond
        '
        Me.lblPnlSecond.BackColor = System.Drawing.Color.DimGray
        Me.lblPnlSecond.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPnlSecond.ForeColor = System.Drawing.Color.White
        Me.lblPnlSecond.Location = New System.Drawing.Point(3, 9)
        Me.lblPnlSecond.Name = "lblPnlSecond"
        Me.lblPnlSecond.Size = New System.Drawing.Size(49, 19)
        Me.lblPnlSecond.TabIndex = 82
        Me.lblPnlSecond.Text = "Seconday Language Options"
        Me.lblPnlSecond.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1094, 765)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlSecondLanguage)
        Me.Controls.Add(Me.pnlOrg)
        Me.Controls.Add(Me.pnlDt)
        Me.Controls.Add(Me.lblMain)
        Me.Controls.Add(Me.cmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSettings"
        Me.pnlDt.ResumeLayout(False)
        Me.pnlDt.PerformLayout()
        Me.pnlOrg.ResumeLayout(False)
        Me.pnlOrg.PerformLayout()
        Me.pnlSecondLanguage.ResumeLayout(False)
        Me.pnlSecondLanguage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
