Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gridParts As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDuplicateOP As System.Windows.Forms.Button
    Friend WithEvents cmdDuplicateRev As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtFormatRevNo As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtFormatEffDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFormatNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' cmbSymbol, cmbReasons and cmbMachines are ComboBox controls. Unless DropDownStyle is
    ''' DropDownList, their Text can hold typed text that is not in the Items list, so Text and
    ''' SelectedItem can differ.
    ''' </summary>
    Friend WithEvents cmbMachines As System.Windows.Forms.ComboBox
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSourceVariation As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' RadioButton controls that share a parent container are mutually exclusive. Which of the four
    ''' buttons clear each other therefore depends on whether they sit in GroupBox1, GroupBox2 or
    ''' another container.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkLegends As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtSC As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkManu As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Integer fields start at 0 and Boolean fields at False when the form is created, so those are
    ''' the values read before any assignment.
    ''' </summary>
    Private SelectedOPRecord As Integer
    Private SelecetdRevID As Integer
    Private mOpNo As Integer
    ''' <summary>
    ''' IsNewRev and isNewOP are form-level flags, so a value set in one event handler is still
    ''' there when a later handler runs.
    ''' </summary>
    Private IsNewRev As Boolean
    Private isNewOP As Boolean
    ''' <summary>
    ''' The Excel fields hold COM objects from the Excel interop assembly. They stay Nothing until
    ''' assigned, and each held reference keeps its Excel object alive until it is released or
    ''' collected.
    ''' </summary>
    Private ExcelApp As Excel.Application
    Private ExcelWorkbook As Excel.Workbook
    Private ExcelWS1 As Excel.Worksheet
    Private ExcelWS2 As Excel.Worksheet
    ''' <summary>
    ''' shapeType uses the Office MsoAutoShapeType enumeration, the kind of value Excel's
    ''' Shapes.AddShape takes to pick a drawn shape.
    ''' </summary>
    Private shapeType As MsoAutoShapeType
    ''' <summary>
    ''' startCell, endCell and SelectedRange are Excel Range references. A Range belongs to the
    ''' worksheet it came from, so it cannot be used once that workbook is closed.
    ''' </summary>
    Private startCell As Excel.Range
    Private endCell As Excel.Range
    Private SelectedRange As Excel.Range

End Class
