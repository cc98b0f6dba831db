Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Each record set is created with New when the form is built, so none of these fields is ever
    ''' Nothing.
    ''' </summary>
    Dim rsParts As New ADODB.Recordset
    Dim rsOPNos As New ADODB.Recordset
    Dim rsCP As New ADODB.Recordset
    Dim rsCPRev As New ADODB.Recordset
    Dim rsSCMark As New ADODB.Recordset
    Dim rsCMethods As New ADODB.Recordset
    Dim rsEMethods As New ADODB.Recordset
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so no characteristic symbol is chosen yet.
    ''' </summary>
    Dim scSymbol As String = ""

    ''' <summary>
    ''' InitializeComponent creates the designer's controls, so it runs before anything touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True, as on an explicit Dispose call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is always disposed, even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
