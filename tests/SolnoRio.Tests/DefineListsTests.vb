' The Define menu's lists (Master > Define): each window is opened as frmMain opens it and driven
' through its own buttons; results are read from the window and from 08.Define.mdb.
Public Class DefineListsTests

    Private Shared Function Control(f As Form, name As String) As Control
        ' Find with True also searches nested containers; when no control has that name, the (0)
        ' index throws.
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Rows(table As String, Optional column As String = "Name") As List(Of String)
        ' AutoRecordNo order is the order rows were saved, so results compare in save order.
        Return Query("08.Define.mdb", "SELECT " & column & " FROM " & table & " ORDER BY AutoRecordNo")
    End Function

    Private Shared Function Items(list As ListBox) As List(Of String)
        Return list.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
    End Function

    ''' <summary>Types a name into txtName and presses Add New and Save, as for CFT, Machines and both method lists.</summary>
    Private Shared Sub AddByName(f As Form, box As String, name As String)
        ' cmdNew comes first so that Save adds a new row instead of changing the row selected in
        ' the list.
        DirectCast(Control(f, "cmdNew"), Button).PerformClick()
        Control(f, box).Text = name
        DirectCast(Control(f, "cmdSave"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub Customers_AreSavedEditedAndDeleted()
        FreshFolder()
        Dim f = OpenChild(Of frmCustomers)()
        Try
            f.txtName.Text = "Acme Motors" : f.txtLocation.Text = "Pune" : f.txtSCode.Text = "AM-101"
            f.cmdSave.PerformClick()
            f.cmdNew.PerformClick()
            f.txtName.Text = "Acme Motors" : f.txtLocation.Text = "Chennai" : f.txtSCode.Text = "AM-202"
            f.cmdSave.PerformClick()
            ' The same name with two locations is allowed, and the list shows each customer as
            ' "Name - Location".
            Assert.Equal({"Acme Motors - Pune", "Acme Motors - Chennai"}, Items(f.lstCustomers))
            Assert.Equal({"Pune", "Chennai"}, Rows("Customers", "Location"))

            ' Selecting a list entry loads its row into the boxes, so the Save below updates that
            ' row's SCode instead of adding a row.
            f.lstCustomers.SelectedIndex = 0
            Assert.Equal("AM-101", f.txtSCode.Text)
            f.txtSCode.Text = "AM-111"
            f.cmdSave.PerformClick()
            Assert.Equal({"AM-111", "AM-202"}, Rows("Customers", "SCode"))

            f.lstCustomers.SelectedIndex = 1
            Using answerer As New DialogAnswerer("Yes")
                f.cmdDelete.PerformClick()
            End Using
            Assert.Equal({"Pune"}, Rows("Customers", "Location"))
            Assert.Equal({"Acme Motors - Pune"}, Items(f.lstCustomers))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>Adds two rows, renames the first after picking it in the list, then deletes it.</summary>
    <Theory>
    <InlineData(GetType(frmCFT), "lstCFT", "txtName", "CFT", "Name")>
    <InlineData(GetType(frmMachines), "lstMachines", "txtMCName", "MachineList", "MachineName")>
    <InlineData(GetType(frmCMethods), "lstCMethods", "txtName", "ControlMethods", "Name")>
    <InlineData(GetType(frmEMethods), "lstEMethods", "txtName", "EvaluationMethods", "Name")>
    Public Sub ListRows_AreAddedRenamedAndDeleted(formType As Type, list As String, box As String, table As String, column As String)
        FreshFolder()
        ' The form comes from the theory data and is opened as frmMain's child through
        ' StartMain().OpenChildForm, the same path OpenChild takes.
        Dim f As Form = Activator.CreateInstance(formType)
        StartMain().OpenChildForm(f)
        Try
            Dim lst = DirectCast(Control(f, list), ListBox)
            AddByName(f, box, "First one")
            AddByName(f, box, "Second one")
            Assert.Equal({"First one", "Second one"}, Rows(table, column))
            ' Selecting row 0 before typing makes the Save rename that row instead of adding one.
            lst.SelectedIndex = 0
            Control(f, box).Text = "Renamed"
            DirectCast(Control(f, "cmdSave"), Button).PerformClick()
            Assert.Equal({"Renamed", "Second one"}, Items(lst))
            lst.SelectedIndex = 0
            Using answerer As New DialogAnswerer("Yes")
                DirectCast(Control(f, "cmdDelete"), Button).PerformClick()
            End Using
            Assert.Equal({"Second one"}, Rows(table, column))
            Assert.Equal({"Second one"}, Items(lst))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Symbols_CharacterAndCodeAreSavedPreviewedAndDeleted()
        FreshFolder()
        Dim f = OpenChild(Of frmSymbols)()
        Try
            f.txtDesription.Text = "Critical" : f.txtChrW.Text = "C"
            f.cmdSave.PerformClick()
            f.cmdNew.PerformClick()
            ' With SymbolType index 1, txtChrW holds a character code: "9733" is saved and listed
            ' as ChrW(9733). With the default index 0, "C" is kept as typed.
            f.cmbSymbolType.SelectedIndex = 1
            f.txtDesription.Text = "Star" : f.txtChrW.Text = "9733"
            f.cmdSave.PerformClick()
            Assert.Equal({"Critical - C", "Star - " & ChrW(9733)}, Items(f.lstSymbols))
            ' SymbolType is stored as the cmbSymbolType index.
            Assert.Equal({"0", "1"}, Rows("SpChr", "SymbolType"))

            f.lstSymbols.SelectedIndex = 1
            Assert.Equal(ChrW(9733).ToString(), f.lblSymbol.Text)
            Using answerer As New DialogAnswerer("Yes")
                f.cmdDelete.PerformClick()
                ' After the first delete only Critical is left, so index 0 selects it.
                f.lstSymbols.SelectedIndex = 0
                f.cmdDelete.PerformClick()
            End Using
            Assert.Empty(Rows("SpChr", "Description"))
            Assert.Empty(Items(f.lstSymbols))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ControlMethods_DefaultValuesWriteThe22Names()
        FreshFolder()
        Dim f = OpenChild(Of frmCMethods)()
        Try
            AddByName(f, "txtName", "My own method")
            ' "Yes" answers the confirmation and "OK" the message that follows. Afterwards the
            ' table holds exactly the 22 default names, starting with "Incoming Inspection", so
            ' the row added first is not kept.
            Using answerer As New DialogAnswerer("Yes", "OK")
                f.cmdDefaults.PerformClick()
            End Using
            Dim names = Rows("ControlMethods")
            Assert.Equal(22, names.Count)
            Assert.Equal("Incoming Inspection", names(0))
            Assert.Equal("SOP/ On Point Lesson", names(21))
            Assert.Equal(22, f.lstCMethods.Items.Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Theory>
    <InlineData(GetType(frmCFT), "CFT", "You may add only 22 CFT Members")>
    <InlineData(GetType(frmCMethods), "ControlMethods", "You cannot add more than 22 Control Methods.")>
    Public Sub TheTwentyThirdRowIsRefused(formType As Type, table As String, message As String)
        FreshFolder()
        Dim f As Form = Activator.CreateInstance(formType)
        StartMain().OpenChildForm(f)
        Try
            ' Twenty-two saves reach the limit, so the 23rd save shows exactly the given message
            ' and writes no row.
            For i = 1 To 22
                AddByName(f, "txtName", "Row " & i)
            Next
            Using answerer As New DialogAnswerer("OK")
                AddByName(f, "txtName", "Row 23")
                Assert.Equal({message}, answerer.Messages)
            End Using
            Assert.Equal(22, Rows(table).Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Theory>
    <InlineData(GetType(frmCustomers), "Customers")>
    <InlineData(GetType(frmCFT), "CFT")>
    <InlineData(GetType(frmSymbols), "SpChr")>
    <InlineData(GetType(frmMachines), "MachineList")>
    <InlineData(GetType(frmCMethods), "ControlMethods")>
    <InlineData(GetType(frmEMethods), "EvaluationMethods")>
    Public Sub AnEmptyFieldIsRefused(formType As Type, table As String)
        FreshFolder()
        Dim f As Form = Activator.CreateInstance(formType)
        StartMain().OpenChildForm(f)
        Try
            ' frmSymbols needs both boxes: a description alone is still refused.
            If f.Controls.Find("txtDesription", True).Length > 0 Then Control(f, "txtDesription").Text = "Only a description"
            DirectCast(Control(f, "cmdSave"), Button).PerformClick()
            ' The refusal is shown in lblStatus, starting with "Pl enter", and no row is written
            ' to the table.
            Assert.StartsWith("Pl enter", Control(f, "lblStatus").Text)
            Assert.Empty(Rows(table, "AutoRecordNo"))
        Finally
            f.Close()
        End Try
    End Sub
End Class
