' Holds application-wide state and ADO connections to a set of Jet database files, one connection
' per file, plus a small item type for list controls. Each ConnectCN routine closes its connection
' if it is open, resets the connection string, selects a client-side cursor and reopens it. This
' lets callers invoke a routine before each use without tracking whether the connection is already
' open. DeleteAnOPRecords reads OPNOToDelete, which the caller must set first, and reconnects four
' connections in turn to remove one operation's rows. CloseAllConnections closes whatever is still
' open.
Option Strict On
Option Explicit On
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.Office.Interop.Excel
Imports system.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Module Module1
    ''' <summary>
    ''' A .NET custom format pattern that puts the day before the month and uses a two-digit year.
    ''' </summary>
    Public DateForm As String = "dd/MM/yy"
    Public strCNString1 As String 'Part Basic Details
    Public strCNString2 As String 'PFD
    Public strCNString3 As String 'Revision Page
    Public strCNString4 As String 'CP
    Public strCNString5 As String 'PFMEA1
    Public strCNString6 As String 'PFMEA2
    Public strCNString7 As String 'PFMEA Rating
    Public strCNString8 As String 'TEAM Members
    Public strCNString100 As String 'Part List
    ''' <summary>
    ''' Each connection object exists from module load but stays closed until its ConnectCN routine
    ''' opens it; the numbers pair CN1 to CN8 and CN100 with the matching strCNString field.
    ''' </summary>
    Public CN1 As New ADODB.Connection
    Public CN2 As New ADODB.Connection
    Public CN3 As New ADODB.Connection
    Public CN4 As New ADODB.Connection
    Public CN5 As New ADODB.Connection
    Public CN6 As New ADODB.Connection
    Public CN7 As New ADODB.Connection
    Public CN8 As New ADODB.Connection
    Public CN100 As New ADODB.Connection
    Public rsOrg As New ADODB.Recordset
    Public rsPartBasics As New ADODB.Recordset

    Public isNew As Boolean
    Public mPartID As String
    Public NoOfFormOpen As Integer = 0
    Public SelectedPartRecord As Integer = 0
    Public Counter As Byte
    Public FormText As String = "SolnoRio, Version 1.0 "
    Public OrgName As String
    Public OrgAdd1 As String
    Public OrgAdd2 As String
    Public hasAdminLogged As Boolean
    ''' <summary>
    ''' Must be set before calling DeleteAnOPRecords; it is the only input that routine reads.
    ''' </summary>
    Public OPNOToDelete As Integer = 0
    Public QueryString As String
    Public DeleteQueryString As String


    Public SecondLanguageOption As Byte
    Public DisplayText As String
    Public SymbolType As Byte
    Public SymbolValue As String
    Public englishText As String
    Public hindiText As String
    Public tamilText As String
    Public punjabiText As String

    Public MyCustName As String
    Public MyCustLocation As String
    Public MyCustSCode As String

    Sub ConnectCN1()
        ' State 1 is ADO's open state, and ADO will not accept a new ConnectionString on an open
        ' connection, so the connection is closed before the string is reassigned.
        If CN1.State = 1 Then CN1.Close()
        ' The Data Source is a bare file name, so the file is resolved against the process's
        ' current working directory.
        strCNString1 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=01.PartBasics.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN1.ConnectionString = strCNString1
        ' With a client-side cursor, recordsets opened on this connection are managed by ADO's
        ' client cursor engine rather than by the provider.
        CN1.CursorLocation = CursorLocationEnum.adUseClient
        CN1.Open()
    End Sub
    Sub ConnectCN2()
        If CN2.State = 1 Then CN2.Close()
        strCNString2 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=02.PFD.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN2.ConnectionString = strCNString2
        CN2.CursorLocation = CursorLocationEnum.adUseClient
        CN2.Open()
    End Sub
    Sub ConnectCN3()
        If CN3.State = 1 Then CN3.Close()
        strCNString3 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=03.Revision.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN3.ConnectionString = strCNString3
        CN3.CursorLocation = CursorLocationEnum.adUseClient
        CN3.Open()
    End Sub
    Sub ConnectCN4()
        If CN4.State = 1 Then CN4.Close()
        strCNString4 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=04.CP.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN4.ConnectionString = strCNString4
        CN4.CursorLocation = CursorLocationEnum.adUseClient
        CN4.Open()
    End Sub
    Sub ConnectCN5()
        If CN5.State = 1 Then CN5.Close()
        strCNString5 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=05.PFMEA1.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN5.ConnectionString = strCNString5
        CN5.CursorLocation = CursorLocationEnum.adUseClient
        CN5.Open()
    End Sub
    Sub ConnectCN6()
        If CN6.State = 1 Then CN6.Close()
        strCNString6 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=06.PFMEA2.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN6.ConnectionString = strCNString6
        CN6.CursorLocation = CursorLocationEnum.adUseClient
        CN6.Open()
    End Sub

    Sub ConnectCN7()
        If CN7.State = 1 Then CN7.Close()
        strCNString7 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=07.PFMEARatingVer4.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN7.ConnectionString = strCNString7
        CN7.CursorLocation = CursorLocationEnum.adUseClient
        CN7.Open()
    End Sub
    Sub ConnectCN8()
        If CN8.State = 1 Then CN8.Close()
        strCNString8 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=08.Define.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN8.ConnectionString = strCNString8
        CN8.CursorLocation = CursorLocationEnum.adUseClient
        CN8.Open()
    End Sub
    Sub ConnectCN100()
        If CN100.State = 1 Then CN100.Close()
        ' Opens the same file as ConnectCN5 through a separate connection object, so each can be
        ' opened and closed independently.
        strCNString100 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=05.PFMEA1.mdb;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN100.ConnectionString = strCNString100
        CN100.CursorLocation = CursorLocationEnum.adUseClient
        CN100.Open()
    End Sub

    ''' <summary>
    ''' The four deletes run on separate connections with no shared transaction, so an exception in
    ''' a later step leaves the earlier deletes in place.
    ''' </summary>
    Sub DeleteAnOPRecords()
        ConnectCN2()
        CN2.Execute("DELETE FROM Elements WHERE OPRecordID = " & OPNOToDelete)
        ConnectCN4()
        ' The control-plan table keys the operation by OPNoRecord, while the other three tables
        ' use OPRecordID.
        CN4.Execute("DELETE FROM CP WHERE OPNoRecord = " & OPNOToDelete)
        ConnectCN5()
        CN5.Execute("DELETE FROM FModes WHERE OPRecordID = " & OPNOToDelete)
        ConnectCN6()
        CN6.Execute("DELETE FROM FMCauses WHERE OPRecordID = " & OPNOToDelete)

    End Sub
    ''' <summary>
    ''' The single Try means that an error closing one connection skips the closes after it; the
    ''' error is written to the console and not rethrown.
    ''' </summary>
    Sub CloseAllConnections()
        Try
            If CN1.State = 1 Then CN1.Close()
            If CN2.State = 1 Then CN2.Close()
            If CN3.State = 1 Then CN3.Close()
            If CN4.State = 1 Then CN4.Close()
            If CN5.State = 1 Then CN5.Close()
            If CN6.State = 1 Then CN6.Close()
            If CN7.State = 1 Then CN7.Close()
            Console.WriteLine("All database connections closed successfully.")
        Catch ex As Exception
            Console.WriteLine("Error closing connections: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pairs display text with an integer key, so a list control can show the text while code reads
    ''' Tag from the selected item to find the record.
    ''' </summary>
    Public Class ItemWithTag
        Private m_DisplayText As String
        Private m_Tag As Integer

        Public Sub New(ByVal displayText As String, ByVal tag As Integer)
            m_DisplayText = displayText
            m_Tag = tag
        End Sub

        Public ReadOnly Property DisplayText() As String
            Get
                Return m_DisplayText
            End Get
        End Property

        Public ReadOnly Property Tag() As Integer
            Get
                Return m_Tag
            End Get
        End Property

        ''' <summary>
        ''' List and combo boxes render items by calling ToString, so this override makes the
        ''' display text what the user sees.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_DisplayText
        End Function
    End Class

End Module
