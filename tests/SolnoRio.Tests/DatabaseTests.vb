' Tests of Module1's database jobs, and of the rules of the ADO stand-in (stubs/ADODB) that the
' program rests on: new keys read back after UpdateBatch, Find, writes and deletes reaching the file.
Public Class DatabaseTests
    ''' <summary>Adds one row the way the program does: an empty "WHERE 1=0" recordset, AddNew, UpdateBatch.</summary>
    Private Shared Sub AddRow(cn As ADODB.Connection, table As String, column As String, value As Object)
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM " & table & " WHERE 1=0", cn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields(column).Value = value
        rs.UpdateBatch()
        rs.Close()
    End Sub

    <Fact>
    Public Sub ConnectCN1_MakesPartBasicsFromItsScriptWithTheOrgPlaceholderRow()
        FreshFolder()
        ConnectCN1()
        Assert.Equal(1, CN1.State)
        Assert.True(File.Exists("01.PartBasics.mdb"))
        rsOrg.Open("org", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rsOrg.MoveFirst()
        Assert.Equal("Replace this text with Your Company Name", rsOrg.Fields("orgname").Value)
        ' Reconnecting closes CN1, and with it the recordset, so it can be opened again.
        ConnectCN1()
        Assert.Equal(0, rsOrg.State)
        rsOrg.Open("org", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rsOrg.Close()
    End Sub

    <Fact>
    Public Sub ConnectCN8_InAFolderWithoutScripts_UsesTheScriptBesideTheProgram()
        For Each f In Directory.GetFiles(FreshFolder(), "*.sql")
            File.Delete(f)
        Next
        ConnectCN8()
        Assert.True(File.Exists("08.Define.mdb"))
    End Sub

    <Fact>
    Public Sub DeleteAnOPRecords_RemovesThatOperationsRowsAndKeepsAnothers()
        FreshFolder()
        ConnectCN2()
        ConnectCN4()
        ConnectCN5()
        ConnectCN6()
        For Each op In {12, 13}
            AddRow(CN2, "Elements", "OPRecordID", op)
            AddRow(CN4, "CP", "OPNoRecord", op)
            AddRow(CN5, "FModes", "OPRecordID", op)
            AddRow(CN6, "FMCauses", "OPRecordID", op)
        Next
        OPNOToDelete = 12
        DeleteAnOPRecords()
        OPNOToDelete = 0
        Assert.Equal({"13"}, Query("02.PFD.mdb", "SELECT OPRecordID FROM Elements"))
        Assert.Equal({"13"}, Query("04.CP.mdb", "SELECT OPNoRecord FROM CP"))
        Assert.Equal({"13"}, Query("05.PFMEA1.mdb", "SELECT OPRecordID FROM FModes"))
        Assert.Equal({"13"}, Query("06.PFMEA2.mdb", "SELECT OPRecordID FROM FMCauses"))
    End Sub

    <Fact>
    Public Sub Recordset_NewRowGetsItsKey_FindEditAndDeleteReachTheFile()
        FreshFolder()
        ConnectCN1()
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM PartBasicData WHERE 1=0", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("partid").Value = "O'Neil-1"
        rs.Fields("Keydate").Value = New Date(2024, 3, 5)
        rs.UpdateBatch()
        rs.MoveLast()
        Dim key As Integer = rs.Fields("AutoRecordNo").Value
        Assert.True(key > 0)
        rs.Close()

        rs.Open("SELECT * FROM PartBasicData", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.Find("PartID='O''Neil-1'")
        Assert.False(rs.EOF)
        Assert.Equal(key, rs.Fields("AutoRecordNo").Value)
        Assert.Equal(New Date(2024, 3, 5), rs.Fields("Keydate").Value)
        Assert.True(IsDBNull(rs.Fields("PartName").Value))
        rs.Fields("PartName").Value = "Pump"
        rs.Update()
        Assert.Equal({"Pump"}, Query("01.PartBasics.mdb", "SELECT PartName FROM PartBasicData"))

        rs.MoveFirst()
        rs.Find("AutoRecordNo=" & key)
        rs.Delete(ADODB.AffectEnum.adAffectCurrent)
        rs.Close()
        Assert.Empty(Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData"))
    End Sub
End Class
