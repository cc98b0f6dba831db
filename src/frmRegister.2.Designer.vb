<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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
        Me.RTB2 = New System.Windows.Forms.RichTextBox
        Me.RTB1 = New System.Windows.Forms.RichTextBox
        Me.lblHkey = New System.Windows.Forms.Label
        Me.lblLkey = New System.Windows.Forms.Label
        Me.cmdValidate = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdCopyHkey = New System.Windows.Forms.Button
        Me.cmdPasteLKey = New System.Windows.Forms.Button
        Me.lblFirstMessage = New System.Windows.Forms.Label
        Me.L5 = New System.Windows.Forms.Label
        Me.cmdGenHKey = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtClear = New System.Windows.Forms.TextBox
        Me.cmdReset = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RTB2
        '
        Me.RTB2.Location = New System.Drawing.Point(106, 179)
        Me.RTB2.Name = "RTB2"
        Me.RTB2.Size = New System.Drawing.Size(553, 40)
        Me.RTB2.TabIndex = 16
        Me.RTB2.Text = ""
        '
        'RTB1
        '
        Me.RTB1.Location = New System.Drawing.Point(106, 94)
        Me.RTB1.Name = "RTB1"
        Me.RTB1.Size = New System.Drawing.Size(553, 32)
        Me.RTB1.TabIndex = 15
        Me.RTB1.Text = ""
        '
        'lblHkey
        '
        Me.lblHkey.AutoSize = True
        Me.lblHkey.Location = New System.Drawing.Point(16, 94)
        Me.lblHkey.Name = "lblHkey"
        Me.lblHkey.Size = New System.Drawing.Size(58, 13)
        Me.lblHkey.TabIndex = 17
        Me.lblHkey.Text = "Your HKey"
        '
        'lblLkey
        '
        Me.lblLkey.Location = New System.Drawing.Point(16, 182)
        Me.lblLkey.Name = "lblLkey"
        Me.lblLkey.Size = New System.Drawing.Size(84, 60)
        Me.lblLkey.TabIndex = 18
        Me.lblLkey.Text = "Enter Yiur License key  Here"
        '
        'cmdValidate
        '
        Me.cmdValidate.Location = New System.Drawing.Point(469, 225)
        Me.cmdValidate.Name = "cmdValidate"
        Me.cmdValidate.Size = New System.Drawing.Size(75, 23)
        Me.cmdValidate.TabIndex = 19
        Me.cmdValidate.Text = "&Validate"
        Me.cmdValidate.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(570, 225)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 20
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdCopyHkey
        '
        Me.cmdCopyHkey.Location = New System.Drawing.Point(214, 141)
        Me.cmdCopyHkey.Name = "cmdCopyHkey"
        Me.cmdCopyHkey.Size = New System.Drawing.Size(171, 23)
        Me.cmdCopyHkey.TabIndex = 82
        Me.cmdCopyHkey.Text = "&Copy Your HKey to Clipboard"
        Me.cmdCopyHkey.UseVisualStyleBackColor = True
        '
        'cmdPasteLKey
        '
        Me.cmdPasteLKey.Location = New System.Drawing.Point(282, 225)
        Me.cmdPasteLKey.Name = "cmdPasteLKey"
        Me.cmdPasteLKey.Size = New System.Drawing.Size(171, 23)
        Me.cmdPasteLKey.TabIndex = 82
        Me.cmdPasteLKey.Text = "&Paste License from Clipboard"
        Me.cmdPasteLKey.UseVisualStyleBackColor = True
        '
        'lblFirstMessage
        '
        Me.lblFirstMessage.AutoSize = True
        Me.lblFirstMessage.Location = New System.Drawing.Point(16, 58)
        Me.lblFirstMessage.Name = "lblFirstMessage"
        Me.lblFirstMessage.Size = New System.Drawing.Size(77, 13)
        Me.lblFirstMessage.TabIndex = 83
        Me.lblFirstMessage.Text = "License Status"
        '
        'L5
        '
        Me.L5.BackColor = System.Drawing.Color.DimGray
        Me.L5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L5.ForeColor = System.Drawing.Color.White
        Me.L5.Location = New System.Drawing.Point(16, 9)
        Me.L5.Name = "L5"
        Me.L5.Size = New System.Drawing.Size(191, 19)
        Me.L5.TabIndex = 84
        Me.L5.Text = "Please fill your orgaanisation name and address here"
        Me.L5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdGenHKey
        '
        Me.cmdGenHKey.Location = New System.Drawing.Point(106, 141)
        Me.cmdGenHKey.Name = "cmdGenHKey"
        Me.cmdGenHKey.Size = New System.Drawing.Size(86, 23)
        Me.cmdGenHKey.TabIndex = 85
        Me.cmdGenHKey.Text = "&GenerateHkey"
        Me.cmdGenHKey.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 242)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(10, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "."
        '
        'txtClear
        '
        Me.txtClear.Location = New System.Drawing.Point(368, 33)
        Me.txtClear.Name = "txtClear"
        Me.txtClear.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtClear.Size = New System.Drawing.Size(186, 20)
        Me.txtClear.TabIndex = 87
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(570, 33)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(75, 23)
        Me.cmdReset.TabIndex = 88
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 297)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.txtClear)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdGenHKey)
        Me.Controls.Add(Me.L5)
        Me.Controls.Add(Me.lblFirstMessage)
        Me.Controls.Add(Me.cmdPasteLKey)
        Me.Controls.Add(Me.cmdCopyHkey)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdValidate)
        Me.Controls.Add(Me.lblLkey)
        Me.Controls.Add(Me.lblHkey)
        Me.Controls.Add(Me.RTB2)
        Me.Controls.Add(Me.RTB1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRegister"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
