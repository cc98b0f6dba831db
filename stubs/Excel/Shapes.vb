' A plain stand-in for Excel (a host program, not rebuilt here): it records what the program writes
' into cells and writes them out as text when Excel is shown (see Application.vb).
' This file holds a sheet's drawn shapes. Each shape keeps its kind and text, which the text export
' lists under the sheet. Its position is not kept; fill and line settings are kept on the shape only.


Namespace Microsoft.Office.Interop.Excel

    Public Class Shapes
        Friend ReadOnly List As New List(Of Shape)

        Public Function AddShape(Type As MsoAutoShapeType, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return Add(New Shape With {.Kind = Type.ToString()})
        End Function

        Public Function AddConnector(Type As MsoConnectorType, BeginX As Single, BeginY As Single, EndX As Single, EndY As Single) As Shape
            Return Add(New Shape With {.Kind = Type.ToString()})
        End Function

        Private Function Add(item As Shape) As Shape
            List.Add(item)
            Return item
        End Function
    End Class

    Public Class Shape
        Friend Kind As String
        Public ReadOnly Property Fill As New FillFormat
        Public ReadOnly Property Line As New LineFormat
        Public ReadOnly Property TextFrame As New TextFrame
    End Class

    Public Class FillFormat
        Public Property Transparency As Single
    End Class

    Public Class LineFormat
        Public ReadOnly Property ForeColor As New ColorFormat
        Public Property BeginArrowheadStyle As MsoArrowheadStyle
        Public Property EndArrowheadStyle As MsoArrowheadStyle
    End Class

    Public Class ColorFormat
        Public Property RGB As Integer
    End Class

    Public Class TextFrame
        Friend Text As String = ""

        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Return New Characters(Me)
        End Function
    End Class

    ''' <summary>Characters of a shape's text frame (its Text is the shape's text) or of a cell (only Font is used).</summary>
    Public Class Characters
        Private ReadOnly frame As TextFrame
        Public ReadOnly Property Font As New Font

        Friend Sub New(frame As TextFrame)
            Me.frame = frame
        End Sub

        Public Property Text As String
            Get
                Return frame.Text
            End Get
            Set(value As String)
                frame.Text = value
            End Set
        End Property
    End Class

End Namespace
