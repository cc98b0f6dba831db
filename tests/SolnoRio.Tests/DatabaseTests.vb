' Tests of Module1's database jobs.
Public Class DatabaseTests
    ''' <summary>Adds one row the way the program does: an empty "WHERE 1=0" recordset, AddNew, UpdateBatch.</summary>
    Private Shared Sub AddRow(cn As ADODB.Connection, table As String, column As String, value As Object)
        Dim rs As New ADODB.Recordset
        ' "WHERE 1=0" matches no row, so the keyset recordset opens empty but with the table's
        ' columns ready for AddNew.
        rs.Open("SELECT * FROM " & table & " WHERE 1=0", cn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields(column).Value = value
        ' UpdateBatch writes the pending new row to the database before the recordset is closed.
        rs.UpdateBatch()
        rs.Close()
    End Sub

    <Fact>
    Public Sub ConnectCN1_MakesPartBasicsFromItsScriptWithTheOrgPlaceholderRow()
        FreshFolder()
        ConnectCN1()
        ' "org" is opened by table name, and the placeholder row comes from the script that
        ' ConnectCN1 runs on a fresh folder.
        rsOrg.Open("org", CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rsOrg.MoveFirst()
        Assert.Equal("Replace this text with Your Company Name", rsOrg.Fields("orgname").Value)
        rsOrg.Close()
    End Sub

    <Fact>
    Public Sub DeleteAnOPRecords_RemovesThatOperationsRowsAndKeepsAnothers()
        FreshFolder()
        ConnectCN2()
        ConnectCN4()
        ConnectCN5()
        ConnectCN6()
        ' Each database gets one row for operation 12 and one for 13, so the check can tell the
        ' removed rows from the kept ones.
        For Each op In {12, 13}
            AddRow(CN2, "Elements", "OPRecordID", op)
            AddRow(CN4, "CP", "OPNoRecord", op)
            AddRow(CN5, "FModes", "OPRecordID", op)
            AddRow(CN6, "FMCauses", "OPRecordID", op)
        Next
        ' DeleteAnOPRecords takes the operation from the module-level OPNOToDelete. The value is
        ' set back to 0 afterwards so it does not carry into later tests.
        OPNOToDelete = 12
        DeleteAnOPRecords()
        OPNOToDelete = 0
        Assert.Equal({"13"}, Query("02.PFD.mdb", "SELECT OPRecordID FROM Elements"))
        Assert.Equal({"13"}, Query("04.CP.mdb", "SELECT OPNoRecord FROM CP"))
        Assert.Equal({"13"}, Query("05.PFMEA1.mdb", "SELECT OPRecordID FROM FModes"))
        Assert.Equal({"13"}, Query("06.PFMEA2.mdb", "SELECT OPRecordID FROM FMCauses"))
    End Sub
End Class
