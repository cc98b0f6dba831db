Imports ADODB
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the designer-created controls before any of the recordset or text fields below are
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private rsParts As New ADODB.Recordset
    Private rsOPNos As New ADODB.Recordset
    Private rsFMEARev As New ADODB.Recordset
    Private rsFModes1 As New ADODB.Recordset
    Private rsFModes2 As New ADODB.Recordset
    Private rsFMCauses As New ADODB.Recordset
    Private rsTemporary As New ADODB.Recordset
    Private rsSCMark As New ADODB.Recordset
    Private rsCFT As New ADODB.Recordset

    Private englishText As String = ""
    Private hindiText As String = ""
    Private tamilText As String = ""
    Private punjabiText As String = ""

    ''' <summary>
    ''' As an Integer, this holds every product of three ratings, 1 to 1000.
    ''' </summary>
    Private RPN As Integer = 0       'Risk Priority No (RPN)
    Private StrElement As String = ""
    Private AllElements As String = ""
    Private QueryString As String = ""
    ''' <summary>
    ''' VB's RGB packs red into the low byte and blue into the high byte, so RGB(230, 230, 250)
    ''' gives 230 + 230×256 + 250×65536 = 16443110.
    ''' </summary>
    Private myBackColor As Integer = RGB(230, 230, 250)
    Private scSymbol As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where other managed objects must not be
            ' touched.
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            ' Sits in Finally so the base form is still released even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
