Imports Microsoft.Office.Interop
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    Private Sub cmbReasons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReasons.SelectedIndexChanged
        ' Every reselection overwrites text the user typed, and SelectedIndex -1 (nothing picked)
        ' also clears it.
        If cmbReasons.SelectedIndex = 0 Then txtDetails.Text = "New Document (Original)" Else txtDetails.Text = ""
        If cmbReasons.SelectedIndex = 7 Then
            lblECNo.Enabled = True
            txtECNo.Enabled = True
        Else
            lblECNo.Enabled = False
            txtECNo.Enabled = False
        End If
    End Sub

    Public Class ComboBoxItemWithTag

        Public Description As String
        Public SymbolType As Byte
        Public SymbolValue As String

        Public Sub New(ByVal description As String, ByVal symbolType As Byte, ByVal symbolValue As String)
            Me.Description = description
            Me.SymbolType = symbolType
            Me.SymbolValue = symbolValue
        End Sub

        ''' <summary>
        ''' The ComboBox displays each item by its ToString, so only Description is shown and
        ''' SymbolType and SymbolValue stay hidden.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Description
        End Function

    End Class

End Class
