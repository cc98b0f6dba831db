' Partial Windows form whose fields hold ADODB recordsets and query strings shared across the
' form; construction builds the designer controls and disposal releases them.
Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each recordset field gets its own new Recordset when the form is created, and the strings
    ''' start empty.
    ''' </summary>
    Dim rsParts, rsOPNos, rsFMEARev As New Recordset, rsFModes1, rsFModes2, rsElements, rsFMCauses, rsSCMark, rsCFT As New Recordset, AP As String = "", StrElement As String = "", AllElements As String = "", QueryString As String = "", scSymbol As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form's cleanup still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

End Class
