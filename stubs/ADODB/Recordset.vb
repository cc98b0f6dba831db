' A working stand-in for the classic ADO Recordset over SQLite: the Jet engine has no Linux form.
' It is a client-side cursor. Open loads every row. Moving off an edited row, or calling Update or
' UpdateBatch, writes it back to the source table (the bare table name, or the table after FROM).
' The row is found by the table's INTEGER PRIMARY KEY column, or by all of its old values where the
' table has none. Values come back as their column's declared type (Jet's types: a Long is an
' Integer, a DATE column gives a Date) and a NULL comes back as DBNull.Value. Field names are
' matched without regard to case, as in Jet.

Namespace ADODB
    Public Class Recordset
        Private Cn As Connection
        Private Table As String
        Private KeyAt As Integer = -1
        Friend ReadOnly Names As New List(Of String)
        Private ReadOnly Types As New List(Of String)
        Private ReadOnly Rows As New List(Of Object())
        Private Pos As Integer
        ''' <summary>The current row was removed by Delete; the next MoveNext stays where it is.</summary>
        Private Deleted As Boolean
        Private IsNewRow As Boolean
        Private Original As Object()
        Private ReadOnly Changed As New List(Of Integer)

        ''' <summary>Kept only: every recordset here is client-side.</summary>
        Public Property CursorLocation As CursorLocationEnum

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(Cn Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Pos >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                ' Only an empty recordset gives True here, whereas ADO also sets BOF when the
                ' position is before the first record.
                Return Rows.Count = 0
            End Get
        End Property

        ''' <summary>Source is SQL text, a bare table name or a Command (whose connection is then used).</summary>
        Public Sub Open(Source As Object, Optional ActiveConnection As Connection = Nothing,
                        Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            ' CursorType, LockType and Options are ignored, so every recordset can be edited and
            ' written back, whereas ADO refuses edits under its default read-only lock.
            If Cn IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim sql As String
            Dim values As New List(Of Object)
            If TypeOf Source Is Command Then
                Dim cmd = DirectCast(Source, Command)
                sql = cmd.CommandText
                ActiveConnection = cmd.ActiveConnection
                values = cmd.Parameters.Items.Select(Function(p) p.Value).ToList()
            Else
                sql = CStr(Source).Trim()
                If Not sql.Contains(" ") Then sql = "SELECT * FROM [" & sql & "]"
            End If
            Table = Regex.Match(sql, "\bFROM\s+\[?(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim declared As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim key As String = Nothing
            Using info = ActiveConnection.NewCommand("PRAGMA table_info([" & Table & "])", {}), reader = info.ExecuteReader()
                While reader.Read()
                    declared(CStr(reader("name"))) = CStr(reader("type"))
                    If CLng(reader("pk")) = 1 AndAlso CStr(reader("type")).ToUpperInvariant().Contains("INT") Then key = CStr(reader("name"))
                End While
            End Using
            Using cmd = ActiveConnection.NewCommand(sql, values), reader = cmd.ExecuteReader()
                For i = 0 To reader.FieldCount - 1
                    Names.Add(reader.GetName(i))
                    Types.Add(If(declared.ContainsKey(reader.GetName(i)), declared(reader.GetName(i)), ""))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i = 0 To reader.FieldCount - 1
                        row(i) = ToType(reader.GetValue(i), Types(i))
                    Next
                    Rows.Add(row)
                End While
            End Using
            KeyAt = If(key Is Nothing, -1, Ordinal(key, False))
            Cn = ActiveConnection
            Cn.OpenRecordsets.Add(Me)
            Pos = 0
        End Sub

        Public Sub Close()
            If Cn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Cn.OpenRecordsets.Remove(Me)
            Cn = Nothing
            Names.Clear() : Types.Clear() : Rows.Clear() : Changed.Clear()
            Pos = 0 : Deleted = False : IsNewRow = False : Original = Nothing
        End Sub

        Public Sub MoveFirst()
            MoveTo(0)
        End Sub

        Public Sub MoveLast()
            MoveTo(Rows.Count - 1)
        End Sub

        Private Sub MoveTo(index As Integer)
            Update()
            If Rows.Count = 0 Then Throw New InvalidOperationException(NoCurrentRecord)
            Pos = index : Deleted = False
        End Sub

        Public Sub MoveNext()
            Update()
            If Deleted Then Deleted = False : Return
            If EOF Then Throw New InvalidOperationException(NoCurrentRecord)
            Pos += 1
        End Sub

        ''' <summary>Criteria is "Column=number" or "Column='text'" (text compared without regard to
        ''' case); the search starts at the current row. With no match the recordset is at EOF.</summary>
        Public Sub Find(Criteria As String, Optional SkipRows As Integer = 0, Optional SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward)
            Update()
            ' SearchDirection is ignored and the search always runs forward, and only an equality
            ' criterion is read. ADO can also search backward, ending at BOF with no match, and
            ' accepts operators such as <, > and LIKE.
            Dim m = Regex.Match(Criteria, "^\s*\[?(\w+)\]?\s*=\s*(.*?)\s*$")
            Dim col As Integer = Ordinal(m.Groups(1).Value)
            Dim wanted As String = m.Groups(2).Value
            Dim isText As Boolean = wanted.StartsWith("'")
            If isText Then wanted = wanted.Substring(1, wanted.Length - 2).Replace("''", "'")
            Dim start As Integer = If(Deleted, Pos, Pos + SkipRows)
            Deleted = False
            For i = start To Rows.Count - 1
                Dim v As Object = Rows(i)(col)
                If IsDBNull(v) Then Continue For
                If isText AndAlso String.Equals(CStr(v), wanted, StringComparison.OrdinalIgnoreCase) Then Pos = i : Return
                If Not isText AndAlso IsNumeric(v) AndAlso CDbl(v) = Val(wanted) Then Pos = i : Return
            Next
            Pos = Rows.Count
        End Sub

        Public Sub AddNew()
            Update()
            Rows.Add(Enumerable.Repeat(Of Object)(DBNull.Value, Names.Count).ToArray())
            Pos = Rows.Count - 1 : Deleted = False
            IsNewRow = True
        End Sub

        ''' <summary>Writes the current row back to the source table if it is new or changed.</summary>
        Public Sub Update()
            If Not IsNewRow AndAlso Changed.Count = 0 Then Return
            Dim row As Object() = Rows(Pos)
            If IsNewRow Then
                Dim cols As String = String.Join(", ", Changed.Select(Function(i) "[" & Names(i) & "]"))
                Dim marks As String = String.Join(", ", Changed.Select(Function(i) "?"))
                Cn.Run(If(Changed.Count = 0, "INSERT INTO [" & Table & "] DEFAULT VALUES",
                          "INSERT INTO [" & Table & "] (" & cols & ") VALUES (" & marks & ")"), Changed.Select(Function(i) row(i)))
                If KeyAt >= 0 Then
                    Using cmd = Cn.NewCommand("SELECT last_insert_rowid()", {})
                        row(KeyAt) = CInt(cmd.ExecuteScalar())
                    End Using
                End If
            Else
                Dim sets As String = String.Join(", ", Changed.Select(Function(i) "[" & Names(i) & "] = ?"))
                Cn.Run("UPDATE [" & Table & "] SET " & sets & Where(), Changed.Select(Function(i) row(i)).Concat(WhereValues(Original)))
            End If
            IsNewRow = False : Original = Nothing : Changed.Clear()
        End Sub

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                If IsNewRow Then Return EditModeEnum.adEditAdd
                Return If(Changed.Count = 0, EditModeEnum.adEditNone, EditModeEnum.adEditInProgress)
            End Get
        End Property

        ''' <summary>Drops a row added by AddNew, or puts back the old values of an edited row.</summary>
        Public Sub CancelUpdate()
            If IsNewRow Then
                Rows.RemoveAt(Pos)
            ElseIf Original IsNot Nothing Then
                Rows(Pos) = Original
            End If
            IsNewRow = False : Original = Nothing : Changed.Clear()
        End Sub

        Public Sub UpdateBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            ' AffectRecords is ignored and only the current row's pending change is written. In
            ' ADO a batch update writes every changed row, but here moving off a row has already
            ' written it.
            Update()
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            ' AffectRecords is ignored and the row leaves the table at once, whereas ADO under
            ' batch-optimistic locking waits for UpdateBatch before deleting it from the source.
            CurrentRow()
            If Not IsNewRow Then Cn.Run("DELETE FROM [" & Table & "]" & Where(), WhereValues(If(Original, Rows(Pos))))
            Rows.RemoveAt(Pos)
            Deleted = True : IsNewRow = False : Original = Nothing : Changed.Clear()
        End Sub

        Private Function Where() As String
            If KeyAt >= 0 Then Return " WHERE [" & Names(KeyAt) & "] = ?"
            Return " WHERE " & String.Join(" AND ", Names.Select(Function(n) "[" & n & "] IS ?"))
        End Function

        Private Function WhereValues(row As Object()) As IEnumerable(Of Object)
            Return If(KeyAt >= 0, {row(KeyAt)}, row)
        End Function

        Private Function CurrentRow() As Object()
            If Deleted OrElse Pos < 0 OrElse Pos >= Rows.Count Then Throw New InvalidOperationException(NoCurrentRecord)
            Return Rows(Pos)
        End Function

        Private Const NoCurrentRecord As String = "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record."

        Friend Function Ordinal(index As Object, Optional required As Boolean = True) As Integer
            Dim i As Integer
            If TypeOf index Is String Then
                i = Names.FindIndex(Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
            Else
                i = CInt(index)
            End If
            If required AndAlso (i < 0 OrElse i >= Names.Count) Then
                Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            End If
            Return i
        End Function

        Friend Function GetValue(index As Integer) As Object
            Return CurrentRow()(index)
        End Function

        Friend Sub SetValue(index As Integer, value As Object)
            Dim row As Object() = CurrentRow()
            If index = KeyAt Then Throw New InvalidOperationException("Field '" & Names(index) & "' cannot be updated.")
            Dim converted As Object = ToType(value, Types(index))
            If Not IsNewRow AndAlso Original Is Nothing Then Original = CType(row.Clone(), Object())
            row(index) = converted
            If Not Changed.Contains(index) Then Changed.Add(index)
        End Sub

        ''' <summary>Converts a value to the .NET type Jet gives a column of this declared type.</summary>
        Private Shared Function ToType(value As Object, declared As String) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            Dim t As String = declared.ToUpperInvariant()
            If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("MEMO") Then Return CStr(value)
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return CDate(value)
            If t.Contains("BOOL") OrElse t.Contains("BIT") OrElse t.Contains("YESNO") Then Return CBool(value)
            If t.Contains("BYTE") OrElse t.Contains("TINYINT") Then Return CByte(value)
            If t.Contains("SMALLINT") OrElse t.Contains("SHORT") Then Return CShort(value)
            If t.Contains("INT") OrElse t.Contains("LONG") OrElse t.Contains("COUNTER") Then Return CInt(value)
            If t.Contains("REAL") OrElse t.Contains("DOUBLE") OrElse t.Contains("FLOAT") Then Return CDbl(value)
            If t.Contains("SINGLE") Then Return CSng(value)
            If t.Contains("DEC") OrElse t.Contains("NUM") OrElse t.Contains("CURRENCY") OrElse t.Contains("MONEY") Then Return CDec(value)
            ' An expression such as Count(*): Jet's counts are Integer.
            If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
            Return value
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable
        Private ReadOnly Rs As Recordset

        Friend Sub New(rs As Recordset)
            Me.Rs = rs
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(Rs, Rs.Ordinal(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Rs.Names.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(0, Count).Select(Function(i) New Field(Rs, i)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>One column of the recordset; Value reads and writes the current row.</summary>
    Public Class Field
        Private ReadOnly Rs As Recordset
        Private ReadOnly Index As Integer

        Friend Sub New(rs As Recordset, index As Integer)
            Me.Rs = rs
            Me.Index = index
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Rs.Names(Index)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Rs.GetValue(Index)
            End Get
            Set(value As Object)
                Rs.SetValue(Index, value)
            End Set
        End Property
    End Class
End Namespace
