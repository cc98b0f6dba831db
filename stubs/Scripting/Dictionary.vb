' A working stand-in for the Scripting.Dictionary COM class (Microsoft Scripting Runtime), which the
' program makes with CreateObject("Scripting.Dictionary"). Mono's CreateObject finds it by its ProgId
' among the assemblies in the running program's folder. Only the members the program calls.

Namespace Scripting

    <System.Runtime.InteropServices.ProgId("Scripting.Dictionary")>
    Public Class Dictionary
        ' Keys are kept in the order they were added, as Scripting.Dictionary returns them.
        Private ReadOnly order As New List(Of Object)
        Private ReadOnly items As New System.Collections.Generic.Dictionary(Of Object, Object)

        Public Function Exists(Key As Object) As Boolean
            Return items.ContainsKey(Key)
        End Function

        ''' <summary>Fails for a key already there, as Scripting.Dictionary does.</summary>
        Public Sub Add(Key As Object, Item As Object)
            items.Add(Key, Item)
            order.Add(Key)
        End Sub

        ''' <summary>Reading a missing key adds it with no value; setting one adds it or replaces its value.</summary>
        Default Public Property Item(Key As Object) As Object
            Get
                If Not items.ContainsKey(Key) Then Add(Key, Nothing)
                Return items(Key)
            End Get
            Set(value As Object)
                If Not items.ContainsKey(Key) Then order.Add(Key)
                items(Key) = value
            End Set
        End Property

        Public Function Keys() As Object()
            Return order.ToArray()
        End Function
    End Class

End Namespace
