Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdClosepnlCFT As System.Windows.Forms.Button
    ''' <summary>
    ''' The twenty-two cbCFT check boxes are declared out of numeric order. Code that addresses them
    ''' by number has to go by the digits in each name, not by their place in this list.
    ''' </summary>
    Friend WithEvents cbCFT22 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT21 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT20 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT19 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT14 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT18 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT13 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT6 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT5 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT17 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT12 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT4 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT15 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT11 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT3 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT10 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT16 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT9 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT8 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT7 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCFT1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdShowPnlCFT As System.Windows.Forms.Button
    ''' <summary>
    ''' The ListBox fields lstFM2, lstOP3, lstOP2 and lstFM1 report SelectedIndex -1 when no item is
    ''' selected. An index read from one of them must be checked for that before it is used as a row
    ''' position.
    ''' </summary>
    Friend WithEvents lstFM2 As System.Windows.Forms.ListBox
    Friend WithEvents lstOP3 As System.Windows.Forms.ListBox
    Friend WithEvents lstOP2 As System.Windows.Forms.ListBox
    Friend WithEvents lstFM1 As System.Windows.Forms.ListBox
    Friend WithEvents lbl8 As System.Windows.Forms.Label

    ''' <summary>
    ''' The one As Integer clause types all seven names, and each starts at 0. Because 0 is also the
    ''' first valid grid row, a stored 0 cannot by itself tell the first row from a position never
    ''' set.
    ''' </summary>
    Private SelectedRevRecord, SelectedOPRecord2, SelectedOPRecord3, _
    SelectedFMRecord1, SelectedFMRecord2, SelectedCauseRecord, SelectedElementRecord As Integer 'For storing the row number

    ''' <summary>
    ''' SelectedFM1, SelectedFM2 and SelectedCause share one As String clause and hold Nothing until
    ''' assigned.
    ''' </summary>
    Private SelectedFM1, SelectedFM2, SelectedCause As String 'For storing the Failure Modes currently selected
    ''' <summary>
    ''' SelectedOPNo2 and SelectedOPNo3 are Integer, so a value taken from a text control or a text
    ''' field must be converted before it is stored here.
    ''' </summary>
    Private SelectedOPNo2, SelectedOPNo3 As Integer 'For storing currently selected OP nos

    ''' <summary>
    ''' All three flags start False. Each stays as last set until code changes it, so a flag left
    ''' True after one save still holds for the next.
    ''' </summary>
    Private isNewRev, isnewFMode, isNewFC As Boolean 'To check whether the user wants to add or edit
    ''' <summary>
    ''' All nine names are Byte, which holds only 0 to 255, and every one starts at 0. With integer
    ''' overflow checks on, as they are by default in VB.NET, a result above 255 assigned to one of
    ''' them raises OverflowException instead of wrapping.
    ''' </summary>
    Private Severity1, Severity2, Severity3, MaxSeverity, Occurrence, _
        Detection, RevisedSeverity, RevisedOccurrence, RevisedDetection As Byte
    ''' <summary>
    ''' The My rating fields are Byte as well and start at 0. A rating that was never
    ''' assigned therefore reads the same as a stored 0.
    ''' </summary>
    Private MySeverityRating, MyORating, MyDRating, _
        MyNewORating, MyNewDRating As Byte 'To store existing ratings (if any)
    ''' <summary>
    ''' isOptimisationRating and isCalculateforExcel both start False and keep whatever value was
    ''' last assigned across calls.
    ''' </summary>
    Private isOptimisationRating, isCalculateforExcel As Boolean

    ''' <summary>
    ''' ExcelApp, ExcelWorkbook and the two worksheet fields are COM interop references kept at
    ''' class level, so they outlive any single method call. The Excel process behind ExcelApp keeps
    ''' running until Quit is called on it, and closing this form does not call it.
    ''' </summary>
    Private ExcelApp As Excel.Application
    Private ExcelWorkbook As Excel.Workbook
    ''' <summary>
    ''' ExcelWS1 and ExcelWS2 share one As Excel.Worksheet clause. Sheet, row and column indexes in
    ''' the Excel object model start at 1, unlike the zero-based grid rows above.
    ''' </summary>
    Private ExcelWS1, ExcelWS2 As Excel.Worksheet
    ''' <summary>
    ''' A Range belongs to the worksheet it was taken from. startCell and endCell can only be
    ''' combined into one range when both come from the same sheet.
    ''' </summary>
    Private startCell, endCell, SelectedRange As Microsoft.Office.Interop.Excel.Range

End Class
