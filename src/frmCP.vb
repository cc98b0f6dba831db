Imports ADODB
Imports System.Math
Imports System.Convert
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Globalization.CultureInfo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbCM7 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCM6 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCM9 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCM22 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCM21 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCM20 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRP As System.Windows.Forms.Panel
    Friend WithEvents cmdClosepnlRP As System.Windows.Forms.Button
    ''' <summary>
    ''' In the same way, cbRP1 through cbRP20 are 20 CheckBox fields with every number present,
    ''' declared in no numeric order.
    ''' </summary>
    Friend WithEvents cbRP20 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP19 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP14 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP18 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP13 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP6 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP5 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP17 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP12 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP4 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP15 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP11 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP3 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP10 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP16 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP9 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP8 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP7 As System.Windows.Forms.CheckBox
    Friend WithEvents cbRP1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdShowpnlRP As System.Windows.Forms.Button
    ''' <summary>
    ''' cbPrintEPNo is a separate CheckBox outside the cbCM and cbRP runs, so a loop over either of
    ''' those prefixes would not include it.
    ''' </summary>
    Friend WithEvents cbPrintEPNo As System.Windows.Forms.CheckBox
    Friend WithEvents lblInteger As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents cmdClean1 As System.Windows.Forms.Button
    Friend WithEvents cmdClean2 As System.Windows.Forms.Button
    ''' <summary>
    ''' txtPower3 and txtPower2 are declared as Button despite their txt prefix. Code must treat
    ''' them as buttons, which raise Click and offer no editable text.
    ''' </summary>
    Friend WithEvents txtPower3 As System.Windows.Forms.Button
    Friend WithEvents txtPower2 As System.Windows.Forms.Button
    Friend WithEvents cmdDegree As System.Windows.Forms.Button
    Friend WithEvents cmdPlusMinus As System.Windows.Forms.Button
    Friend WithEvents cmdMu As System.Windows.Forms.Button
    Friend WithEvents cmbEMethods As System.Windows.Forms.ComboBox
    Friend WithEvents cmdExportCAids As System.Windows.Forms.Button
    Friend WithEvents cmdProductAudit As System.Windows.Forms.Button
    Friend WithEvents txtECNo As System.Windows.Forms.TextBox
    Friend WithEvents lblECNo As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label

    ''' <summary>
    ''' A class-level Dim is Private, and an Integer field starts at 0 until assigned.
    ''' </summary>
    Dim myOPNo As Integer     'OPNo
    ''' <summary>
    ''' An unassigned Integer is 0, which is also the index of a grid's first row, so this value
    ''' alone cannot tell "row 0 selected" from "nothing selected yet".
    ''' </summary>
    Dim SelectedOPNoRecord As Integer     'GridControlPlans selected row index
    ''' <summary>
    ''' SelectedCPRecord has the same default of 0 as SelectedOPNoRecord, with the same ambiguity
    ''' between row 0 and no selection.
    ''' </summary>
    Dim SelectedCPRecord As Integer
    ''' <summary>
    ''' Holds cpRev.AutoRecordNo, so it is an Integer like the other record keys.
    ''' </summary>
    Dim SelecetdCPRevRecord As Integer
    ''' <summary>
    ''' A Boolean field starts as False until code assigns it.
    ''' </summary>
    Dim isNewRev As Boolean     'New Revision

    ''' <summary>
    ''' isNewCP also defaults to False. It and isNewRev are independent fields, so nothing in their
    ''' declarations stops both from being True at once.
    ''' </summary>
    Dim isNewCP As Boolean  'New Control Plan

    'Materials needed for exporting

    Dim ExcelApp As Excel.Application
    ''' <summary>
    ''' The Excel objects are form-level fields, not locals. They start as Nothing and stay
    ''' referenced after any method that uses them returns, until they are set back to Nothing, so
    ''' their COM objects stay alive that long.
    ''' </summary>
    Dim ExcelWorkbook As Excel.Workbook
    ''' <summary>
    ''' Both names share the one As clause, so ExcelWS1 and ExcelWS2 are each an Excel.Worksheet.
    ''' </summary>
    Dim ExcelWS1, ExcelWS2 As Excel.Worksheet
    ''' <summary>
    ''' A DateTime field cannot be Nothing. It starts at DateTime.MinValue, so a check for an unset
    ''' value has to compare against that.
    ''' </summary>
    Dim dateValue As DateTime
    ''' <summary>
    ''' All three names are Excel.Range under the shared As clause and start as Nothing.
    ''' </summary>
    Dim startCell, endCell, SelectedRange As Excel.Range

End Class
