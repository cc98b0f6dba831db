Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private SelectedElementRecord As Integer
    ''' <summary>
    ''' Only the last name carries As Byte, yet in VB.NET every name in the list is a Byte. Each
    ''' starts at 0 and holds only 0 to 255, and CByte on a value outside that range throws
    ''' OverflowException.
    ''' </summary>
    Private Severity2 As Byte
    Private Severity3 As Byte
    ''' <summary>
    ''' These are Byte for the same reason as the line above, so they start at 0 and are limited to
    ''' 0 to 255.
    ''' </summary>
    Private RevisedSeverity, RevisedOccurrence, RevisedDetection As Byte

    'Variables for Excel file

    'Variable which will hold all elements of System group

    'Variable used to form S/C symbol on the form which is used to populate database as well as to export excel sheet

    ''' <summary>
    ''' Field initialisers run after the base constructor and before the statements here. That
    ''' includes the As New recordsets and the Integer returned by RGB, so they already exist when
    ''' the body starts.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Form release its handle and child controls even when disposing
        ' the component container throws.
        Try
            ' AndAlso skips the call when components is Nothing. That happens when the form holds
            ' no non-control components, and calling Dispose on Nothing would throw
            ' NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
