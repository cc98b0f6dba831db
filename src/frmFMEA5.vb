Imports System.Windows.Forms.Control
Imports System.Drawing.Drawing2D
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtMaxSeverity As System.Windows.Forms.TextBox
    Friend WithEvents lblSevRating2 As System.Windows.Forms.Label
    Friend WithEvents lblSevRating1 As System.Windows.Forms.Label
    Friend WithEvents wb1 As System.Windows.Forms.WebBrowser
    Friend WithEvents cmdCloseRTB As System.Windows.Forms.Button
    Friend WithEvents cmdDefinitions As System.Windows.Forms.Button
    Friend WithEvents lblNEFM As System.Windows.Forms.Label
    Friend WithEvents lblPanel31_1 As System.Windows.Forms.Label
    Friend WithEvents lblFM As System.Windows.Forms.Label
    Friend WithEvents txtFM As System.Windows.Forms.TextBox
    Friend WithEvents cmdNewFM As System.Windows.Forms.Button
    Friend WithEvents cmdSaveFM As System.Windows.Forms.Button
    Friend WithEvents lblPanel31_2 As System.Windows.Forms.Label
    Friend WithEvents lblFE_Plant As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteFM As System.Windows.Forms.Button
    Friend WithEvents lblFE_Customer As System.Windows.Forms.Label
    Friend WithEvents txtFE_Plant As System.Windows.Forms.TextBox
    Friend WithEvents cmbSeverity1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSev_3 As System.Windows.Forms.Label
    Friend WithEvents lblSev_2 As System.Windows.Forms.Label
    Friend WithEvents lblSev_1 As System.Windows.Forms.Label
    Friend WithEvents lblMaxSeverity As System.Windows.Forms.Label
    Friend WithEvents lblFE_EU As System.Windows.Forms.Label
    Friend WithEvents txtFE_Customer As System.Windows.Forms.TextBox
    Friend WithEvents txtFE_EU As System.Windows.Forms.TextBox
    Friend WithEvents cmbSeverity3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lstFM1 As System.Windows.Forms.ListBox
    Friend WithEvents lstOP2 As System.Windows.Forms.ListBox
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lblElements As System.Windows.Forms.Label
    Friend WithEvents lblMsgPanel11 As System.Windows.Forms.Label

    'FMEA Forms Part 001 - Global Declarations

    ''' <summary>
    ''' Integer fields start at 0, so a 0 in one of these Selected...Record fields cannot by itself
    ''' tell "nothing selected yet" apart from a genuine zero value.
    ''' </summary>
    Private SelectedRevRecord As Integer
    Private SelectedOPRecord1 As Integer
    Private SelectedOPRecord2 As Integer
    Private SelectedOPRecord3 As Integer
    Private SelectedFMRecord1 As Integer
    Private SelectedFMRecord2 As Integer

    Private SelectedCauseRecord As Integer
    Private SelectedElementRecord As Integer

    ''' <summary>
    ''' Both fields are declared As String and start as Nothing. VB's = operator treats Nothing as
    ''' equal to "", so a comparison such as SelectedFM1 = "" is True before the first assignment.
    ''' </summary>
    Private SelectedFM1 As String, SelectedFM2 As String
    Private SelectedCause As String

    ''' <summary>
    ''' All three names are Integer, because in VB.NET a trailing As clause applies to every name in
    ''' the list. Each starts at 0.
    ''' </summary>
    Private SelectedOPNo1, SelectedOPNo2, SelectedOPNo3 As Integer
    ''' <summary>
    ''' All five flags are Boolean and start as False, so the form begins with no new-record mode
    ''' set for revisions, elements, failure modes, risks or causes.
    ''' </summary>
    Private isNewRev, isNewElement, isnewFMode, isNewRisk, isNewFC As Boolean
    ''' <summary>
    ''' All nine ratings are Byte, because the trailing As clause covers every name in the list.
    ''' They are unsigned with a range of 0 to 255, and each starts at 0. VB keeps Byte arithmetic
    ''' in Byte with overflow checking, so an expression that multiplies these fields directly, such
    ''' as 10 * 10 * 10 = 1000, goes past 255 and throws OverflowException unless the operands are
    ''' first widened to Integer.
    ''' </summary>
    Private Severity1, Severity2, Severity3, MaxSeverity, Occurrence, Detection, RevisedSeverity, RevisedOccurrence, RevisedDetection As Byte
    ''' <summary>
    ''' Like the flags above, isOptimisationRating and isCalculateforExcel start as False and keep
    ''' whatever value was last assigned for as long as the form instance lives.
    ''' </summary>
    Private isOptimisationRating As Boolean
    Private isCalculateforExcel As Boolean

    'Excel Sheet
    Private ExcelApp As Excel.Application
    ''' <summary>
    ''' These Interop fields hold COM runtime callable wrappers. While the form keeps them
    ''' referenced, the Excel process they point to stays alive, and it does not exit until every
    ''' such reference is released or garbage-collected.
    ''' </summary>
    Private ExcelWorkbook As Excel.Workbook
    ''' <summary>
    ''' Both ExcelWS1 and ExcelWS2 are Excel.Worksheet, because a single As clause types every name
    ''' in the declaration. Each starts as Nothing.
    ''' </summary>
    Private ExcelWS1, ExcelWS2 As Excel.Worksheet
    ''' <summary>
    ''' startCell and endCell are single Excel ranges. Passing two Range objects to a worksheet's
    ''' Range property yields the rectangle between them; for example, A1 and C3 give a 3-by-3
    ''' block.
    ''' </summary>
    Private startCell As Excel.Range
    Private endCell As Excel.Range
    ''' <summary>
    ''' SelectedRange is an Excel.Range field that starts as Nothing. Like the other Interop fields,
    ''' it keeps its COM reference alive for as long as the form holds it.
    ''' </summary>
    Private SelectedRange As Excel.Range

End Class
