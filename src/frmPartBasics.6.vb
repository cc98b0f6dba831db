' A Windows form that declares ADODB recordset fields, each created with the form instance, builds
' its controls in the constructor, and frees its designer component list when disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPartBasics
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private rsParts As New ADODB.Recordset
    Private rsCount As New ADODB.Recordset
    Private rsOPNos As New ADODB.Recordset
    Private rsPFD As New ADODB.Recordset
    ''' <summary>
    ''' The numbered pairs are separate recordset objects, so each can hold its own query results at
    ''' the same time.
    ''' </summary>
    Private rsOPNos1 As New ADODB.Recordset
    Private rsOPNos2 As New ADODB.Recordset
    Private rsElements1 As New ADODB.Recordset
    Private rsElements2 As New ADODB.Recordset
    Private rsCP1 As New ADODB.Recordset
    Private rsCP2 As New ADODB.Recordset
    Private rsFModes1 As New ADODB.Recordset
    Private rsFModes2 As New ADODB.Recordset
    Private rsCauses1 As New ADODB.Recordset
    Private rsCauses2 As New ADODB.Recordset
    Private rsCust As New ADODB.Recordset

    ''' <summary>
    ''' InitializeComponent builds the form's controls, so it runs when the form is constructed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Form dispose even if disposing the component list throws.
        Try
            ' components is disposed only on explicit disposal, not during finalization, and is
            ' skipped when Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
