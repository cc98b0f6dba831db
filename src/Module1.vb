Imports ADODB
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorLocationEnum

Module Module1
    ''' <summary>
    ''' Filled in by the matching ConnectCN procedure just before its connection opens, so each
    ''' string holds the last connection string used.
    ''' </summary>
    Public strCNString1, strCNString2, strCNString3, strCNString4, strCNString5, strCNString6, strCNString7, strCNString8, strCNString100 As String
    ''' <summary>
    ''' Each Connection is created once when the module loads and then reused. The matching
    ''' ConnectCN procedure reopens it, so all forms share one session per database file.
    ''' </summary>
    Public CN1 As New Connection
    Public CN2 As New Connection
    Public CN3 As New Connection
    Public CN4 As New Connection
    Public CN5 As New Connection
    Public CN6 As New Connection
    Public CN7 As New Connection
    Public CN8 As New Connection
    Public CN100 As New Connection
    Public rsOrg As New Recordset
    Public rsPartBasics As New Recordset
    Public isNew As Boolean
    Public mPartID As String
    ''' <summary>
    ''' Byte holds 0 to 255. With Visual Basic's default overflow checking, adding past 255 raises
    ''' an OverflowException.
    ''' </summary>
    Public Counter As Byte
    Public OrgName As String
    Public OrgAdd1 As String
    Public OrgAdd2 As String
    Public hasAdminLogged As Boolean
    Public NoOfFormOpen As Integer = 0
    Public SelectedPartRecord As Integer = 0
    Public FormText As String = "SolnoRio, Version 1.0 "
    Public DateForm As String = "dd/MM/yy"
    Public QueryString As String
    Public DeleteQueryString As String
    ''' <summary>
    ''' DeleteAnOPRecords reads this value, so set it before calling that procedure. Left at its
    ''' default of 0, the deletes target rows whose operation id is 0.
    ''' </summary>
    Public OPNOToDelete As Integer = 0

    Public SecondLanguageOption As Byte
    Public DisplayText As String
    Public SymbolType As Byte
    Public SymbolValue As String
    Public englishText, hindiText, tamilText, punjabiText As String
    Public MyCustName, MyCustLocation, MyCustSCode As String

    ''' <summary>
    ''' If the connection is open, it is closed first, so any form can call this repeatedly; ADO
    ''' raises an error if Open is called on a connection that is already open. The Data Source is a
    ''' relative path, so the .mdb file is found from the process's current directory.
    ''' </summary>
    Public Sub ConnectCN1()
        '''To Connect CN1
        If CN1.State = adStateOpen Then CN1.Close()
        strCNString1 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=01.PartBasics.mdb;Jet OLEDB:Database Password=<database-password>"
        CN1.ConnectionString = strCNString1
        ' Set before Open so that recordsets opened on this connection use the client-side cursor
        ' engine.
        CN1.CursorLocation = adUseClient
        CN1.Open()
    End Sub
    ''' <summary>
    ''' Same close-then-reopen pattern as ConnectCN1, for 02.PFD.mdb. DeleteAnOPRecords calls it
    ''' before deleting Elements rows.
    ''' </summary>
    Public Sub ConnectCN2()
        '''To Connect CN2
        If CN2.State = adStateOpen Then CN2.Close()
        strCNString2 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=02.PFD.mdb;Jet OLEDB:Database Password=<database-password>"
        CN2.ConnectionString = strCNString2
        CN2.CursorLocation = adUseClient
        CN2.Open()
    End Sub
    Public Sub ConnectCN3()
        '''To Connect CN3
        If CN3.State = adStateOpen Then CN3.Close()
        strCNString3 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=03.Revision.mdb;Jet OLEDB:Database Password=<database-password>"
        CN3.ConnectionString = strCNString3
        CN3.CursorLocation = adUseClient
        CN3.Open()
    End Sub
    ''' <summary>
    ''' Counts a part's rows in a revision table of 03.Revision.mdb (cpRev, fmeaRev5), through
    ''' the open CN3.
    ''' </summary>
    Public Function CountPartRevisions(table As String, partIDRecord As Integer) As Integer
        Dim cmdCount As New ADODB.Command
        cmdCount.ActiveConnection = CN3
        cmdCount.CommandText = "SELECT COUNT(*) FROM " & table & " WHERE PartIDRecord = ?"
        cmdCount.Parameters.Append(cmdCount.CreateParameter("PartIDRecord", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, partIDRecord))
        Dim rsCount As New Recordset
        rsCount.Open(cmdCount)
        CountPartRevisions = rsCount.Fields(0).Value
        rsCount.Close()
    End Function
    ''' <summary>
    ''' Same pattern for 04.CP.mdb, which holds the CP table cleared by DeleteAnOPRecords.
    ''' </summary>
    Public Sub ConnectCN4()
        '''To Connect CN4
        If CN4.State = adStateOpen Then CN4.Close()
        strCNString4 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=04.CP.mdb;Jet OLEDB:Database Password=<database-password>"
        CN4.ConnectionString = strCNString4
        CN4.CursorLocation = adUseClient
        CN4.Open()
    End Sub
    ''' <summary>
    ''' Same pattern for 05.PFMEA1.mdb, which holds the FModes table.
    ''' </summary>
    Public Sub ConnectCN5()
        '''To Connect CN5
        If CN5.State = adStateOpen Then CN5.Close()
        strCNString5 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=05.PFMEA1.mdb;Jet OLEDB:Database Password=<database-password>"
        CN5.ConnectionString = strCNString5
        CN5.CursorLocation = adUseClient
        CN5.Open()
    End Sub
    ''' <summary>
    ''' Same pattern for 06.PFMEA2.mdb, which holds the FMCauses table.
    ''' </summary>
    Public Sub ConnectCN6()
        '''To Connect CN6
        If CN6.State = adStateOpen Then CN6.Close()
        strCNString6 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=06.PFMEA2.mdb;Jet OLEDB:Database Password=<database-password>"
        CN6.ConnectionString = strCNString6
        CN6.CursorLocation = adUseClient
        CN6.Open()
    End Sub
    Public Sub ConnectCN7()
        '''To Connect CN7
        If CN7.State = adStateOpen Then CN7.Close()
        strCNString7 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=07.PFMEARatingVer4.mdb;Jet OLEDB:Database Password=<database-password>"
        CN7.ConnectionString = strCNString7
        CN7.CursorLocation = adUseClient
        CN7.Open()
    End Sub
    Public Sub ConnectCN8()
        '''To Connect CN8
        If CN8.State = adStateOpen Then CN8.Close()
        strCNString8 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=08.Define.mdb;Jet OLEDB:Database Password=<database-password>"
        CN8.ConnectionString = strCNString8
        CN8.CursorLocation = adUseClient
        CN8.Open()
    End Sub
    ''' <summary>
    ''' Opens 05.PFMEA1.mdb, the same file as ConnectCN5, on a separate Connection object, so both
    ''' can be open at the same time.
    ''' </summary>
    Public Sub ConnectCN100()
        '''To Connect CN100
        If CN100.State = adStateOpen Then CN100.Close()
        strCNString100 = "Provider=Microsoft.jet.OLEDB.4.0;Data Source=05.PFMEA1.mdb;Jet OLEDB:Database Password=<database-password>"
        CN100.ConnectionString = strCNString100
        CN100.CursorLocation = adUseClient
        CN100.Open()
    End Sub

    ''' <summary>
    ''' Removes one operation's rows from four databases, using the global OPNOToDelete as the key.
    ''' Each ConnectCN call closes and reopens its connection before the delete runs on it. The
    ''' statements run one by one with no transaction around them, so an exception on a later
    ''' statement leaves the earlier deletes in place. For example, with OPNOToDelete = 12, the
    ''' Elements step runs DELETE FROM Elements WHERE OPRecordID = 12.
    ''' </summary>
    Public Sub DeleteAnOPRecords()
        ConnectCN2()
        CN2.Execute("DELETE FROM Elements WHERE OPRecordID = " & OPNOToDelete)
        ConnectCN4()
        ' The CP table names its operation key OPNoRecord rather than OPRecordID.
        CN4.Execute("DELETE FROM CP WHERE OPNoRecord = " & OPNOToDelete)
        ConnectCN5()
        CN5.Execute("DELETE FROM FModes WHERE OPRecordID = " & OPNOToDelete)
        ConnectCN6()
        CN6.Execute("DELETE FROM FMCauses WHERE OPRecordID = " & OPNOToDelete)
    End Sub
    ''' <summary>
    ''' Closes CN1 through CN8 and CN100 inside one Try block. If any Close throws, the remaining closes are
    ''' skipped and the message goes to the console instead of reaching the caller.
    ''' </summary>
    Public Sub CloseAllConnections()
        Try
            ' Close CN1 if it's open
            If CN1.State = adStateOpen Then
                CN1.Close()
            End If

            ' Close CN2 if it's open
            If CN2.State = adStateOpen Then
                CN2.Close()
            End If

            ' Close CN3 if it's open
            If CN3.State = adStateOpen Then
                CN3.Close()
            End If

            ' Close CN4 if it's open
            If CN4.State = adStateOpen Then
                CN4.Close()
            End If

            ' Close CN5 if it's open
            If CN5.State = adStateOpen Then
                CN5.Close()
            End If

            ' Close CN6 if it's open
            If CN6.State = adStateOpen Then
                CN6.Close()
            End If

            ' Close CN7 if it's open
            If CN7.State = adStateOpen Then
                CN7.Close()
            End If

            ' Close CN8 if it's open
            If CN8.State = adStateOpen Then
                CN8.Close()
            End If

            ' Close CN100 if it's open
            If CN100.State = adStateOpen Then
                CN100.Close()
            End If

            Console.WriteLine("All database connections closed successfully.")

        Catch ex As Exception
            ' Handle any errors in closing the connections
            Console.WriteLine("Error closing connections: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs a display string with an integer key for list controls. ToString returns the text, so
    ''' a ComboBox or ListBox with no DisplayMember shows it, while Tag returns the key of the
    ''' selected item.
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

        Public Overrides Function ToString() As String
            Return m_DisplayText
        End Function
    End Class

End Module
