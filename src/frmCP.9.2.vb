' Pairs display text with a symbol type and value for combo box entries, and updates the details
' text and ECNo fields when the reasons selection changes.
Imports System.ComponentModel

Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    Public Class ComboBoxItemWithTag
        Public Description As String
        Public SymbolType As Byte
        Public SymbolValue As String

        Public Sub New(ByVal descriptionText As String, ByVal symbolTypeCode As Byte, ByVal symbolValueText As String)
            Me.Description = descriptionText
            Me.SymbolType = symbolTypeCode
            Me.SymbolValue = symbolValueText
        End Sub

        ''' <summary>
        ''' Combo boxes show an item's ToString result, so entries display Description.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Description
        End Function
    End Class

    Private Sub cmbReasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReasons.SelectedIndexChanged
        ' Any index but 0, including -1 for no selection, clears the details.
        If cmbReasons.SelectedIndex = 0 Then
            txtDetails.Text = "New Document (Original)"
        Else
            txtDetails.Text = ""
        End If

        ' ECNo stays disabled except at index 7.
        If cmbReasons.SelectedIndex = 7 Then
            lblECNo.Enabled = True
            txtECNo.Enabled = True
        Else
            lblECNo.Enabled = False
            txtECNo.Enabled = False
        End If
    End Sub

End Class
