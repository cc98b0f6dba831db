' A plain stand-in for Excel (a host program, not rebuilt here): it records what the program writes
' into cells and writes them out as text when Excel is shown (see Application.vb).
' This file holds the sheet and its ranges. A sheet keeps cell values, merged areas, column widths
' and row heights; formatting (fonts, fills, borders, alignment, page setup) is accepted and kept only
' on the object it was set on. Sizes are in points as in Excel: a column of the default width 8.43 is
' 48 points wide, a row 15 points high.

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet
        Friend Const MaxRows As Integer = 1048576, MaxColumns As Integer = 16384
        Private ReadOnly owner As Sheets
        Friend ReadOnly Values As New Dictionary(Of Long, Object)
        Friend ReadOnly Merges As New List(Of Range)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend ReadOnly Heights As New Dictionary(Of Integer, Double)

        Public Property Name As String
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property Shapes As New Shapes

        Friend Sub New(owner As Sheets)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns, "r"c)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns, "k"c)
            End Get
        End Property

        ''' <summary>Range("A1"), Range("A1:O1"), Range("A:A"), or the block spanning two ranges.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = If(TypeOf Cell1 Is Range, CType(Cell1, Range), Parse(CStr(Cell1)))
                If Cell2 Is Nothing Then Return a
                Dim b As Range = If(TypeOf Cell2 Is Range, CType(Cell2, Range), Parse(CStr(Cell2)))
                Return New Range(Me, Math.Min(a.Row1, b.Row1), Math.Min(a.Col1, b.Col1), Math.Max(a.Row2, b.Row2), Math.Max(a.Col2, b.Col2))
            End Get
        End Property

        Public Sub Move(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            owner.Place(Me, Before, After)
        End Sub

        ''' <summary>An A1-style address; a part with no row number means whole columns, one with no letters whole rows.</summary>
        Private Function Parse(address As String) As Range
            Dim r(1), c(1) As Integer
            Dim parts() As String = address.Replace("$", "").ToUpperInvariant().Split(":"c)
            For i As Integer = 0 To 1
                Dim part As String = parts(Math.Min(i, parts.Length - 1))
                Dim col As Integer = 0, row As Integer = 0
                For Each ch As Char In part
                    If Char.IsLetter(ch) Then col = col * 26 + AscW(ch) - 64 Else row = row * 10 + AscW(ch) - 48
                Next
                r(i) = If(row = 0, If(i = 0, 1, MaxRows), row)
                c(i) = If(col = 0, If(i = 0, 1, MaxColumns), col)
            Next
            Return New Range(Me, r(0), c(0), r(1), c(1))
        End Function

        Friend Shared Function Key(row As Integer, col As Integer) As Long
            Return CLng(row) * 65536 + col
        End Function

        Friend Function GetValue(row As Integer, col As Integer) As Object
            Dim v As Object = Nothing
            Values.TryGetValue(Key(row, col), v)
            Return v
        End Function

        Friend Sub SetValue(row As Integer, col As Integer, v As Object)
            If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                Values.Remove(Key(row, col))
            Else
                Values(Key(row, col)) = v
            End If
        End Sub

        ''' <summary>False for a cell inside a merged area other than its top-left cell, which Excel does not show.</summary>
        Friend Function Shows(row As Integer, col As Integer) As Boolean
            For Each m As Range In Merges
                If row >= m.Row1 AndAlso row <= m.Row2 AndAlso col >= m.Col1 AndAlso col <= m.Col2 AndAlso (row <> m.Row1 OrElse col <> m.Col1) Then Return False
            Next
            Return True
        End Function

        Friend Function ColumnPoints(col As Integer) As Double
            Dim w As Double
            If Not Widths.TryGetValue(col, w) Then w = 8.43
            Return If(w <= 0, 0, Math.Truncate(w * 7 + 5) * 0.75)
        End Function

        Friend Function RowPoints(row As Integer) As Double
            Dim h As Double
            If Not Heights.TryGetValue(row, h) Then h = 15
            Return h
        End Function
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        ' "c" a block of cells, "r" the rows of a sheet, "k" its columns: it decides what one index picks.
        Private ReadOnly kind As Char

        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Interior As New Interior
        Public ReadOnly Property Borders As New Borders
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property WrapText As Object
        Public Property Orientation As Object
        Public Property NumberFormat As Object

        Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, Optional row2 As Integer = 0, Optional col2 As Integer = 0, Optional kind As Char = "c"c)
            Me.Sheet = sheet
            Me.Row1 = row1
            Me.Col1 = col1
            Me.Row2 = If(row2 = 0, row1, row2)
            Me.Col2 = If(col2 = 0, col1, col2)
            Me.kind = kind
        End Sub

        ''' <summary>
        ''' Cells(r, c) is the cell at row r and column c from the range's top-left; Rows(n) and
        ''' Columns(n) are the n-th row or column; Columns("A:A") is that address. Assigning to it
        ''' (Cells(r, c) = v) sets the cell's value, as Excel's default member does.
        ''' </summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If TypeOf RowIndex Is String Then Return Sheet.Range(RowIndex)
                Dim n As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing Then Return New Range(Sheet, Row1 + n - 1, Col1 + CInt(ColumnIndex) - 1)
                If kind = "r"c Then Return New Range(Sheet, Row1 + n - 1, Col1, Row1 + n - 1, Col2)
                If kind = "k"c Then Return New Range(Sheet, Row1, Col1 + n - 1, Row2, Col1 + n - 1)
                Dim across As Integer = Col2 - Col1 + 1
                Return New Range(Sheet, Row1 + (n - 1) \ across, Col1 + (n - 1) Mod across)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ''' <summary>The top-left cell's value; setting it fills every cell of the range.</summary>
        Public Property Value As Object
            Get
                Return Sheet.GetValue(Row1, Col1)
            End Get
            Set(v As Object)
                If TypeOf v Is Range Then v = CType(v, Range).Value
                For r As Integer = Row1 To Row2
                    For c As Integer = Col1 To Col2
                        Sheet.SetValue(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If kind = "r"c Then Return Row2 - Row1 + 1
                If kind = "k"c Then Return Col2 - Col1 + 1
                Return (Row2 - Row1 + 1) * (Col2 - Col1 + 1)
            End Get
        End Property

        ''' <summary>Merging keeps only the top-left value, as Excel does.</summary>
        Public Sub Merge()
            Sheet.Merges.Add(Me)
            For r As Integer = Row1 To Row2
                For c As Integer = Col1 To Col2
                    If r <> Row1 OrElse c <> Col1 Then Sheet.SetValue(r, c, Nothing)
                Next
            Next
        End Sub

        Public Property MergeCells As Object
            Get
                Return Sheet.Merges.Exists(Function(m) Row1 >= m.Row1 AndAlso Row1 <= m.Row2 AndAlso Col1 >= m.Col1 AndAlso Col1 <= m.Col2)
            End Get
            Set(value As Object)
                If CBool(value) Then Merge()
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim w As Double
                If Not Sheet.Widths.TryGetValue(Col1, w) Then w = 8.43
                Return w
            End Get
            Set(value As Object)
                For c As Integer = Col1 To Col2
                    Sheet.Widths(c) = CDbl(value)
                Next
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Return Sheet.RowPoints(Row1)
            End Get
            Set(value As Object)
                For r As Integer = Row1 To Row2
                    Sheet.Heights(r) = CDbl(value)
                Next
            End Set
        End Property

        Public ReadOnly Property Left As Object
            Get
                Dim x As Double = 0
                For c As Integer = 1 To Col1 - 1
                    x += Sheet.ColumnPoints(c)
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Top As Object
            Get
                Dim y As Double = 0
                For r As Integer = 1 To Row1 - 1
                    y += Sheet.RowPoints(r)
                Next
                Return y
            End Get
        End Property

        Public ReadOnly Property Width As Object
            Get
                Dim x As Double = 0
                For c As Integer = Col1 To Col2
                    x += Sheet.ColumnPoints(c)
                Next
                Return x
            End Get
        End Property

        Public ReadOnly Property Height As Object
            Get
                Dim y As Double = 0
                For r As Integer = Row1 To Row2
                    y += Sheet.RowPoints(r)
                Next
                Return y
            End Get
        End Property

        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                Return New Characters(Nothing)
            End Get
        End Property
    End Class

    Public Class Font
        Public Property Bold As Object
        Public Property Size As Object
        Public Property Name As Object
        Public Property Color As Object
    End Class

    Public Class Interior
        Public Property Color As Object
    End Class

    Public Class Borders
        Public Property LineStyle As Object
        Public Property ColorIndex As Object
        Public Property TintAndShade As Object
        Public Property Weight As Object
    End Class

    Public Class PageSetup
        Public Property PaperSize As XlPaperSize
        Public Property Orientation As XlPageOrientation
        Public Property LeftMargin As Double
        Public Property RightMargin As Double
        Public Property TopMargin As Double
        Public Property BottomMargin As Double
        Public Property LeftFooter As String
        Public Property CenterFooter As String
        Public Property RightFooter As String
    End Class

End Namespace
