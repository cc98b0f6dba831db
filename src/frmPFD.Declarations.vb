Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports ADODB
Imports Utils
Imports Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Deceleration"
    ''' <summary>
    ''' Each Recordset is created empty when the form is built and stays with the form for its
    ''' lifetime. It has to be opened before its fields or record count are read, because ADO raises
    ''' an error on a closed recordset.
    ''' </summary>
    Dim rsParts As New Recordset
    Dim rsPFDRev As New Recordset
    Dim rsOPNos As New Recordset
    Dim rsElements As New Recordset
    Dim rsMachines As New Recordset
    Dim RSCount As New Recordset
    ''' <summary>
    ''' The record counters start at 0, so a part list that has not been loaded reads as empty.
    ''' </summary>
    Dim totalRecords As Integer = 0
    Dim currentRecordIndex As Integer = 0
    'Variables used for excel exporting
    ''' <summary>
    ''' selectedShape starts at 0 before any shape has been chosen.
    ''' </summary>
    Dim selectedShape As Integer = 0
#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything reads a control field. Until it does, every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the component container throws.
        ' Without it the form's own handle and controls would not be released.
        Try
            ' The components container is only touched when disposing is True, which is an
            ' explicit Dispose call. When disposing is False the call comes from the finalizer,
            ' and other managed objects may already be gone. The container can also be Nothing
            ' when the designer created no components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
