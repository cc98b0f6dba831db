' A working stand-in for classic ADO (ADODB) over SQLite, because the Jet engine has no Linux form.
' This file holds the enums, Connection and Command. A Jet connection string's "Data Source=X.mdb"
' opens X.mdb in the current folder as an SQLite file. A missing X.mdb is made by running the script
' X.sql, taken from the current folder or from the running program's folder (or its Data subfolder).
' The Jet password is ignored. SQL is passed to SQLite as it is. Only the members the program calls
' are here, and the enum values are ADO's own.

Namespace ADODB
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
        adStateFetching = 8
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
        adAffectAll = 3
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
    End Enum

    Public Enum SearchDirectionEnum
        adSearchForward = 1
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Public Property ConnectionString As String
        ''' <summary>Kept only: every recordset here is client-side.</summary>
        Public Property CursorLocation As CursorLocationEnum
        Friend Db As SqliteConnection
        ''' <summary>As in ADO, closing the connection closes the recordsets opened on it.</summary>
        Friend ReadOnly OpenRecordsets As New List(Of Recordset)

        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim source As String = Regex.Match(ConnectionString, "Data Source=([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            Dim file As String = Path.GetFullPath(source)
            Dim script As String = Nothing
            If Not IO.File.Exists(file) Then
                Dim scriptName As String = Path.ChangeExtension(Path.GetFileName(source), ".sql")
                ' This library sits beside the program (AppDomain's BaseDirectory is a test runner's folder).
                Dim exeDir As String = Path.GetDirectoryName(GetType(Connection).Assembly.Location)
                script = {Directory.GetCurrentDirectory(), exeDir, Path.Combine(exeDir, "Data")}.
                    Select(Function(d) Path.Combine(d, scriptName)).FirstOrDefault(Function(p) IO.File.Exists(p))
                If script Is Nothing Then Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            End If
            Db = New SqliteConnection("Data Source=" & file)
            Db.Open()
            If script IsNot Nothing Then
                Try
                    Using tx = Db.BeginTransaction()
                        Run(IO.File.ReadAllText(script), {})
                        tx.Commit()
                    End Using
                Catch
                    ' A half-made file would be taken as a good database next time.
                    Close()
                    IO.File.Delete(file)
                    Throw
                End Try
            End If
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            For Each rs In OpenRecordsets.ToList()
                rs.Close()
            Next
            Db.Dispose()
            Db = Nothing
        End Sub

        Public Sub Execute(CommandText As String)
            Run(CommandText, {})
        End Sub

        ''' <summary>An SQLite command whose "?" placeholders are bound in order to values.</summary>
        Friend Function NewCommand(sql As String, values As IEnumerable(Of Object)) As SqliteCommand
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Dim cmd As SqliteCommand = Db.CreateCommand()
            cmd.CommandText = sql
            For Each v In values
                ' Dates are stored as ISO text, which sorts in date order and reads back as Date.
                If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                cmd.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
            Return cmd
        End Function

        Friend Sub Run(sql As String, values As IEnumerable(Of Object))
            Using cmd = NewCommand(sql, values)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Name As String, Type As DataTypeEnum, Direction As ParameterDirectionEnum, Size As Integer, Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function
    End Class

    ''' <summary>Only input parameters are used, so only the value is kept.</summary>
    Public Class Parameter
        Friend Value As Object
    End Class

    Public Class Parameters
        Friend ReadOnly Items As New List(Of Parameter)

        Public Sub Append(Item As Parameter)
            Items.Add(Item)
        End Sub
    End Class
End Namespace
