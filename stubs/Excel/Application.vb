' A plain stand-in for Excel (a host program, not rebuilt here): it records what the program writes
' into cells and, when the program shows Excel (Visible = True), writes every sheet of every open
' workbook as tab-separated text to SolnoRio-Excel-<process>-<n>.txt in the temp folder, one file
' per workbook, and prints that file's path.
' File layout: a line "[sheet name]" heads each sheet (Excel forbids brackets in sheet names), then
' one line per row from row 1 to the last used row, cells from column 1 to the last used column
' separated by tabs; a cell holding a tab, line break or quote is quoted as Excel's own tab-delimited
' text is. A sheet with shapes ends with "[sheet name: shapes]" and a line per shape: its kind, a
' tab and its text. Sheets are separated by a blank line.


Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private Shared fileCount As Integer
        Private mVisible As Boolean

        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property ScreenUpdating As Boolean = True
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public Property DisplayAlerts As Boolean = True
        Public Property UseSystemSeparators As Boolean = True
        Public Property DecimalSeparator As String = "."
        Public Property WindowState As XlWindowState
        Public Property UserControl As Boolean

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        ''' <summary>Showing Excel writes the open workbooks out as text, once per showing.</summary>
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                If value AndAlso Not mVisible Then Export()
                mVisible = value
            End Set
        End Property

        Public Sub Quit()
            Workbooks.List.Clear()
        End Sub

        Private Sub Export()
            For Each book As Workbook In Workbooks.List
                If book.FileName Is Nothing Then
                    fileCount += 1
                    book.FileName = Path.Combine(Path.GetTempPath(), "SolnoRio-Excel-" & Process.GetCurrentProcess().Id & "-" & fileCount & ".txt")
                End If
                Dim text As New StringBuilder
                For Each sheet As Worksheet In book.Sheets.List
                    If text.Length > 0 Then text.Append(vbCrLf)
                    text.Append("[" & sheet.Name & "]" & vbCrLf)
                    Dim lastRow As Integer = 0, lastCol As Integer = 0
                    For Each cell As KeyValuePair(Of Long, Object) In sheet.Values
                        lastRow = Math.Max(lastRow, CInt(cell.Key \ 65536))
                        lastCol = Math.Max(lastCol, CInt(cell.Key Mod 65536))
                    Next
                    For r As Integer = 1 To lastRow
                        For c As Integer = 1 To lastCol
                            If c > 1 Then text.Append(vbTab)
                            If sheet.Shows(r, c) Then text.Append(CellText(sheet.GetValue(r, c)))
                        Next
                        text.Append(vbCrLf)
                    Next
                    If sheet.Shapes.List.Count > 0 Then
                        text.Append("[" & sheet.Name & ": shapes]" & vbCrLf)
                        For Each item As Shape In sheet.Shapes.List
                            text.Append(item.Kind & vbTab & CellText(item.TextFrame.Text) & vbCrLf)
                        Next
                    End If
                Next
                File.WriteAllText(book.FileName, text.ToString())
                Console.WriteLine("Excel workbook written as text: " & book.FileName)
            Next
        End Sub

        Private Shared Function CellText(value As Object) As String
            Dim s As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                s = ""
            ElseIf TypeOf value Is Date Then
                Dim d As Date = CDate(value)
                s = d.ToString(If(d.TimeOfDay.Ticks = 0, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
            ElseIf TypeOf value Is Boolean Then
                s = If(CBool(value), "TRUE", "FALSE")
            Else
                s = Convert.ToString(value, CultureInfo.InvariantCulture)
            End If
            If s.IndexOfAny(New Char() {ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, """"c}) >= 0 Then
                s = """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ''' <summary>A new workbook holds one empty sheet, Sheet1.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim book As New Workbook(Me)
            book.Sheets.Add()
            List.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly owner As Workbooks
        Friend FileName As String
        Public ReadOnly Property Sheets As New Sheets

        Friend Sub New(owner As Workbooks)
            Me.owner = owner
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            owner.List.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New List(Of Worksheet)
        Private made As Integer

        ''' <summary>By number from 1.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            made += 1
            Dim sheet As New Worksheet(Me) With {.Name = "Sheet" & made}
            Place(sheet, Before, After)
            Return sheet
        End Function

        ''' <summary>Puts the sheet after After, else before Before, else first.</summary>
        Friend Sub Place(sheet As Worksheet, Before As Object, After As Object)
            List.Remove(sheet)
            If After IsNot Nothing Then
                List.Insert(List.IndexOf(CType(After, Worksheet)) + 1, sheet)
            ElseIf Before IsNot Nothing Then
                List.Insert(List.IndexOf(CType(Before, Worksheet)), sheet)
            Else
                List.Insert(0, sheet)
            End If
        End Sub
    End Class

End Namespace
