' Shared helpers for the tests: a fresh database folder per test, and an answerer for the
' program's modal message and input boxes, which would otherwise block a test.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport
    ' The test assembly's folder: under the runner's -noappdomain, BaseDirectory is the runner's own folder.
    Private ReadOnly DataFolder As String = Path.Combine(Path.GetDirectoryName(GetType(DialogAnswerer).Assembly.Location), "Data")

    ''' <summary>Closes every connection, makes a new temp folder holding the src/Data scripts and makes it current.</summary>
    Public Function FreshFolder() As String
        For Each cn In {CN1, CN2, CN3, CN4, CN5, CN6, CN7, CN8, CN100}
            If cn.State = 1 Then cn.Close()
        Next
        NoOfFormOpen = 0
        SelectedPartRecord = 0
        For Each f In ExportFiles()
            File.Delete(f)
        Next
        Dim dir As String = Path.Combine(Path.GetTempPath(), "solnorio-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f In Directory.GetFiles(DataFolder, "*.sql")
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Directory.SetCurrentDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Starts a new main window (the default instance, which the child windows use as their MDI
    ''' parent) as a returning trial user on this machine; the licence check runs as at any start.
    ''' Open a child window as a menu does: StartMain().OpenChildForm(New frmX).
    ''' </summary>
    Public Function StartMain() As frmMain
        GenerateKeys()
        SolnoRio.My.MySettings.Default.HKeyStored = HKey
        SolnoRio.My.MySettings.Default.InstallationDate = Date.Today
        SolnoRio.My.MySettings.Default.LastRunDate = Date.Today
        SolnoRio.My.MyProject.Forms.frmMain = Nothing
        Dim main As frmMain = SolnoRio.My.MyProject.Forms.frmMain
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>Starts the main window and opens a new T in it as its menu entry does.</summary>
    Public Function OpenChild(Of T As {Form, New})() As T
        Dim f As New T
        StartMain().OpenChildForm(f)
        Pump()
        Return f
    End Function

    ''' <summary>The files the Excel stand-in wrote (and printed) for this test process, oldest first.</summary>
    Private Function ExportFiles() As IEnumerable(Of String)
        Return Directory.GetFiles(Path.GetTempPath(), "SolnoRio-Excel-" & Process.GetCurrentProcess().Id & "-*.txt").
            OrderBy(Function(p) Val(p.Substring(p.LastIndexOf("-"c) + 1)))
    End Function

    ''' <summary>The text of the workbook the program showed last in this test.</summary>
    Public Function LastExportText() As String
        Return File.ReadAllText(ExportFiles().Last())
    End Function

    ''' <summary>Adds one row (column, value, column, value ...) through ADODB and returns its key.</summary>
    Public Function AddRow(mdb As String, table As String, ParamArray pairs As Object()) As Integer
        Dim cn As New ADODB.Connection With {.ConnectionString = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=" & mdb}
        cn.Open()
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM " & table & " WHERE 1=0", cn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        For i = 0 To pairs.Length - 1 Step 2
            rs.Fields(pairs(i)).Value = pairs(i + 1)
        Next
        rs.UpdateBatch()
        Dim key As Integer = rs.Fields(0).Value
        cn.Close()
        Return key
    End Function

    ''' <summary>Clicks a grid cell as a user does (the grid's CellClick event).</summary>
    Public Sub ClickCell(grid As DataGridView, row As Integer, Optional col As Integer = 1)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>Presses a key in a control as a user does (its KeyPress event).</summary>
    Public Sub PressKey(box As Control, c As Char)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(box, {New KeyPressEventArgs(c)})
    End Sub

    ''' <summary>Runs one SQL query on a database file of the current folder and returns the first column of each row.</summary>
    Public Function Query(mdb As String, sql As String) As List(Of String)
        Dim cn As New ADODB.Connection
        cn.ConnectionString = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=" & mdb
        cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cn.Open()
        Dim rs As New ADODB.Recordset
        rs.Open(sql, cn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        Dim result As New List(Of String)
        Do While Not rs.EOF
            result.Add(Convert.ToString(rs.Fields(0).Value))
            rs.MoveNext()
        Loop
        rs.Close()
        cn.Close()
        Return result
    End Function

    ''' <summary>Pumps the message loop for a while, so that timers and posted events run.</summary>
    Public Sub Pump(Optional milliseconds As Integer = 100)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub
End Module

''' <summary>
''' While it lives, answers each message box or input box that opens: it records the message,
''' types Input into an input box and presses the button whose text is the next of Answers
''' (the last one repeats). Mono's InputBox is a plain Form.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable
    Private WithEvents Tick As New Timer With {.Interval = 50}
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As String()
    Private answered As Integer
    Public Input As String = ""

    Public Sub New(ParamArray answers As String())
        Me.Answers = If(answers.Length = 0, {"OK"}, answers)
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim typeName As String = f.GetType().FullName
            If f.GetType().Assembly Is GetType(DialogAnswerer).Assembly Then Continue For
            If Not (typeName.EndsWith("MessageBoxForm") OrElse typeName.Contains("InputBox") OrElse f.GetType() Is GetType(Form)) Then Continue For
            If Not f.Visible Then Continue For
            Messages.Add(DialogText(f))
            Dim wanted As String = Answers(Math.Min(answered, Answers.Length - 1))
            answered += 1
            For Each box In AllControls(f).OfType(Of TextBox)()
                box.Text = Input
            Next
            Dim button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "").Equals(wanted, StringComparison.OrdinalIgnoreCase))
            If button IsNot Nothing Then button.PerformClick() Else f.Close()
        Next
    End Sub

    Private Shared Function DialogText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim text As String = If(field IsNot Nothing, Convert.ToString(field.GetValue(f)), "")
        For Each l In AllControls(f).OfType(Of Label)()
            text &= l.Text
        Next
        Return text
    End Function

    Private Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each inner In AllControls(c)
                Yield inner
            Next
        Next
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub
End Class
