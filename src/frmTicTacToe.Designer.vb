<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTicTacToe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTicTacToe))
        Me.cmdTicTacToeExit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdTicTacToeExit
        '
        Me.cmdTicTacToeExit.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.cmdTicTacToeExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdTicTacToeExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTicTacToeExit.Image = CType(resources.GetObject("cmdTicTacToeExit.Image"), System.Drawing.Image)
        Me.cmdTicTacToeExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdTicTacToeExit.Location = New System.Drawing.Point(401, 233)
        Me.cmdTicTacToeExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdTicTacToeExit.Name = "cmdTicTacToeExit"
        Me.cmdTicTacToeExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdTicTacToeExit.TabIndex = 1
        Me.cmdTicTacToeExit.Text = "E&xit"
        Me.cmdTicTacToeExit.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(2, 236)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Just to relax for few minutes. Do not make it a habit."
        '
        'frmTicTacToe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 308)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdTicTacToeExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTicTacToe"
        Me.Text = "frmTicTacToe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdTicTacToeExit As Button
    Friend WithEvents Label1 As Label
End Class
