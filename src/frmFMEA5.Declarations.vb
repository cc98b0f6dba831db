Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Each record set is created with the form, before the constructor body runs.
    ''' </summary>
    Dim rsParts As New ADODB.Recordset
    Dim rsOPNos As New ADODB.Recordset
    Dim rsFMEARev As New ADODB.Recordset
    Dim rsFModes1 As New ADODB.Recordset
    Dim rsFModes2 As New ADODB.Recordset
    Dim rsElements As New ADODB.Recordset
    Dim rsFMCauses As New ADODB.Recordset
    Dim rsSCMark As New ADODB.Recordset
    Dim rsCFT As New ADODB.Recordset
    ''' <summary>
    ''' Text state starts as empty strings rather than Nothing.
    ''' </summary>
    Dim AP As String = ""
    Dim StrElement As String = ""
    Dim AllElements As String = ""
    Dim QueryString As String = ""
    Dim strSCSymbol As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base form cleanup still runs even if disposing the
        ' component list throws.
        Try
            ' Components are released only on an explicit dispose, not on the finalizer path, and
            ' only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
