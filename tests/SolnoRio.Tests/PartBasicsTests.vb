' Master > PartBasics: frmPartBasics opened as frmMain opens it and driven through its own controls;
' results are read from the window, the database files and the text the Excel stand-in writes.
Public Class PartBasicsTests

    ''' <summary>
    ''' Fills the five fields Save insists on. The defaults let a test name only the ones it varies,
    ''' as NewPart_WithAnExistingID_IsRefused does with name.
    ''' </summary>
    Private Shared Sub FillRequired(f As frmPartBasics, id As String, Optional no As String = "N-1", Optional name As String = "Bracket",
                                    Optional drg As String = "D-1", Optional rev As String = "A")
        f.txtPartID.Text = id : f.txtPartNo.Text = no : f.txtPartName.Text = name : f.txtDrgNo.Text = drg : f.txtDrgRevNo.Text = rev
    End Sub

    ''' <summary>
    ''' Returns the parts list's entries as text, in the order shown.
    ''' </summary>
    Private Shared Function Items(f As frmPartBasics) As List(Of String)
        Return f.lstParts.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
    End Function

    ''' <summary>Part "A-1" with two steps; the first has an element, a control plan row and a failure
    ''' mode with two causes, the second a failure mode with one cause; plus three revision rows.</summary>
    Private Shared Function PartWithDocuments() As Integer
        ' Totals are 2 steps, 1 element, 1 control plan row, 2 failure modes and 3 causes, the
        ' counts the delete message must report. The second step has OPNo 300, so ORDER BY OPNo
        ' puts Turning first. Each cause carries both its step's and its mode's record number.
        Dim part = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "A-1", "PartNo", "N-1", "PartName", "Bracket", "DrgNo", "D-1", "DrgRevNo", "A")
        Dim op10 = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 10, "OPName", "Turning")
        Dim op20 = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 300, "OPName", "Check")
        AddRow("02.PFD.mdb", "Elements", "OPRecordID", op10, "EleName", "Operator")
        AddRow("04.CP.mdb", "CP", "PartIDRecord", part, "OPNoRecord", op10, "Char", "OD")
        Dim fm1 = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", op10, "FM", "OD oversize")
        Dim fm2 = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", op20, "FM", "Missed check")
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", op10, "FMRecordID", fm1, "FC", "Tool wear")
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", op10, "FMRecordID", fm1, "FC", "Wrong offset")
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", op20, "FMRecordID", fm2, "FC", "Gauge worn")
        AddRow("03.Revision.mdb", "PFDRev", "PartIDRecord", part, "RevNo", "0")
        AddRow("03.Revision.mdb", "CpRev", "PartIDRecord", part, "RevNo", "0")
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", part, "RevNo", "0")
        Return part
    End Function

    <Fact>
    Public Sub PartsList_ShowsHidesAndChoosingOrTypingAPartFillsTheWindow()
        FreshFolder()
        AddRow("08.Define.mdb", "Customers", "Name", "Acme", "Location", "Pune", "SCode", "AC-9")
        ' P-200 is added before P-100, yet the list shows P-100 first, so the list is sorted by
        ' ID.
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-200", "PartName", "Housing", "Customer", "Acme", "custPlantLocation", "Pune",
               "F1", "Holds shaft", "F2", "Fits gearbox", "F3", "Quiet ride")
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-100", "PartName", "Bracket")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            Assert.Equal({"P-100", "P-200"}, Items(f))
            f.cmdHide.PerformClick()
            Assert.False(f.lstParts.Visible)
            f.cmdShow.PerformClick()
            Assert.True(f.lstParts.Visible)

            ' Index 1 is P-200. Choosing it fills the name, the customer block with SCode from
            ' Customers, and F1 to F3, and it marks the window Edit Mode.
            f.lstParts.SelectedIndex = 1
            Assert.Equal("Housing", f.txtPartName.Text)
            Assert.Equal("Acme" & vbCrLf & "Pune" & vbCrLf & "AC-9", f.lbl8.Text)
            Assert.Equal({"Holds shaft", "Fits gearbox", "Quiet ride"}, {f.txtF1.Text, f.txtF2.Text, f.txtF3.Text})
            Assert.Equal("Edit Mode", f.lblNEPart.Text)

            f.txtPartID.Text = "P-100"
            ' Enter after typing P-100 loads that part. P-100 has no F1 to F3, so the boxes left
            ' over from P-200 are emptied.
            PressKey(f.txtPartID, ChrW(13))
            Assert.Equal("Bracket", f.txtPartName.Text)
            Assert.Equal({"", "", ""}, {f.txtF1.Text, f.txtF2.Text, f.txtF3.Text})
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewPart_IsSavedWithEveryFieldAndBothDates()
        FreshFolder()
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            f.cmdNewPart.PerformClick()
            FillRequired(f, "P-1", "BR-100", "Bracket", "D-7", "B")
            f.txtLocation.Text = "Plant 2" : f.txtModel.Text = "Rover" : f.txtModelYear.Text = "2025" : f.txtPlatform.Text = "X1"
            f.txtIntPartNo.Text = "Brkt" : f.txtF1.Text = "Holds" : f.txtF2.Text = "Fits" : f.txtF3.Text = "Safe"
            f.dtKeyDate.Value = #3/15/2024# : f.dtOriginDate.Value = #11/2/2023#
            ' Save after New inserts one row with every box and both dates, lists the part, and
            ' switches the window to Edit Mode.
            f.cmdSave.PerformClick()

            Dim cols = {"PartID", "PartNo", "PartName", "DrgNo", "DrgRevNo", "PlantLocation", "Model", "ModelYear", "Platform", "intPartNo", "F1", "F2", "F3"}
            Assert.Equal({"P-1", "BR-100", "Bracket", "D-7", "B", "Plant 2", "Rover", "2025", "X1", "Brkt", "Holds", "Fits", "Safe"},
                         cols.Select(Function(c) Query("01.PartBasics.mdb", "SELECT " & c & " FROM PartBasicData").Single()))
            Assert.Equal(#3/15/2024#, CDate(Query("01.PartBasics.mdb", "SELECT Keydate FROM PartBasicData").Single()))
            Assert.Equal(#11/2/2023#, CDate(Query("01.PartBasics.mdb", "SELECT Origindate FROM PartBasicData").Single()))
            Assert.Equal({"P-1"}, Items(f))
            Assert.Equal("Edit Mode", f.lblNEPart.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Save_RefusesEachEmptyRequiredField()
        FreshFolder()
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            Dim required = {f.txtPartID, f.txtPartNo, f.txtPartName, f.txtDrgNo, f.txtDrgRevNo}
            Dim messages = {"Please fill unique Part ID", "Please fill Part Number", "Please fill Part Name", "Please fill Drawing Number", "Please fill Drawing Revision Number"}
            ' Each pass refills all five fields and then blanks one with spaces. Whitespace alone
            ' therefore counts as empty, and each message belongs to exactly one field, checked in
            ' field order.
            For i = 0 To required.Length - 1
                FillRequired(f, "P-1")
                required(i).Text = "  "
                Using answerer As New DialogAnswerer()
                    f.cmdSave.PerformClick()
                    Assert.Equal(messages(i), answerer.Messages.Single())
                End Using
            Next
            ' None of the five refused saves left a row behind.
            Assert.Empty(Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewPart_WithAnExistingID_IsRefused()
        FreshFolder()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-1", "PartName", "Bracket")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            f.cmdNewPart.PerformClick()
            ' P-1 is already stored, so the save is refused and the stored row keeps its name
            ' Bracket.
            FillRequired(f, "P-1", name:="Other")
            Using answerer As New DialogAnswerer()
                f.cmdSave.PerformClick()
                Assert.StartsWith("This part ID already exists", answerer.Messages.Single())
            End Using
            Assert.Equal({"Bracket"}, Query("01.PartBasics.mdb", "SELECT PartName FROM PartBasicData"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChangingAPartsID_IsSavedOnlyWhenConfirmed()
        FreshFolder()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-1", "PartNo", "N-1", "PartName", "Bracket", "DrgNo", "D-1", "DrgRevNo", "A")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            ' Changing the ID of a listed part asks first. No leaves P-1 stored; Yes renames the
            ' same row, and the list follows.
            f.lstParts.SelectedIndex = 0
            f.txtPartID.Text = "P-9"
            Using answerer As New DialogAnswerer("No")
                f.cmdSave.PerformClick()
                Assert.StartsWith("You have changed PartID", answerer.Messages.Single())
            End Using
            Assert.Equal({"P-1"}, Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData"))
            ' The box still holds P-9 from above, so the second click repeats the same save.
            Using answerer As New DialogAnswerer("Yes")
                f.cmdSave.PerformClick()
            End Using
            Assert.Equal({"P-9"}, Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData"))
            Assert.Equal({"P-9"}, Items(f))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CustomerCombo_OffersDefinedCustomersAndTheChoiceIsStored()
        FreshFolder()
        AddRow("08.Define.mdb", "Customers", "Name", "Acme", "Location", "Pune", "SCode", "AC-9")
        AddRow("08.Define.mdb", "Customers", "Name", "Bolt", "Location", "Chennai", "SCode", "BT-2")
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "Q-1", "PartName", "Cover", "Customer", "Acme", "custPlantLocation", "Pune")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            ' The combo starts with a Select item and then lists each defined customer, so index 2
            ' is Bolt. Bolt's location, Chennai, is taken from Customers and stored as
            ' custPlantLocation.
            Assert.Equal({"Select", "Acme", "Bolt"}, f.cmbCustomers.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            f.cmdNewPart.PerformClick()
            FillRequired(f, "P-1")
            f.cmbCustomers.SelectedIndex = 2
            f.cmdSave.PerformClick()
            Assert.Equal({"Bolt"}, Query("01.PartBasics.mdb", "SELECT Customer FROM PartBasicData WHERE PartID = 'P-1'"))
            Assert.Equal({"Chennai"}, Query("01.PartBasics.mdb", "SELECT custPlantLocation FROM PartBasicData WHERE PartID = 'P-1'"))
            ' Viewing a part of another customer, then New, still saves the customer the combo shows.
            f.lstParts.SelectedIndex = f.lstParts.Items.Count - 1
            f.cmdNewPart.PerformClick()
            FillRequired(f, "P-2")
            f.cmdSave.PerformClick()
            Assert.Equal("Bolt", Query("01.PartBasics.mdb", "SELECT Customer FROM PartBasicData WHERE PartID = 'P-2'").Single())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Delete_CountsAsksAndRemovesThePartWithAllItsRows()
        FreshFolder()
        Dim part = PartWithDocuments()
        ' A second part, B-1, with its own step and failure mode, shows that the delete removes
        ' only A-1's rows.
        Dim other = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "B-1")
        Dim otherOP = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", other, "OPNo", 10)
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", otherOP, "FM", "Kept")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            ' Index 0 is A-1 in the sorted list. Answering No leaves both parts in place.
            f.lstParts.SelectedIndex = 0
            Using answerer As New DialogAnswerer("No")
                f.cmdDelete.PerformClick()
            End Using
            Assert.Equal({"A-1", "B-1"}, Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData ORDER BY PartID"))

            ' Answered Yes, then OK. The first message must give the counts built by
            ' PartWithDocuments.
            Using answerer As New DialogAnswerer("Yes", "OK")
                f.cmdDelete.PerformClick()
                For Each counted In {"2 Process Step(s)", "1 Element(s)", "1 Control Plan Entry(s)", "2 Failure Mode(s)", "3 Failure Cause(s)"}
                    Assert.Contains(counted, answerer.Messages(0))
                Next
            End Using
            Assert.Equal({"B-1"}, Items(f))
            Assert.Equal({"B-1"}, Query("01.PartBasics.mdb", "SELECT PartID FROM PartBasicData"))
            ' Query returns text, so B-1's step is compared with CStr(otherOP). Its failure mode,
            ' Kept, also stays.
            Assert.Equal({CStr(otherOP)}, Query("02.PFD.mdb", "SELECT AutoRecordNo FROM ProcessSteps"))
            Assert.Empty(Query("02.PFD.mdb", "SELECT * FROM Elements"))
            Assert.Empty(Query("04.CP.mdb", "SELECT * FROM CP"))
            Assert.Equal({"Kept"}, Query("05.PFMEA1.mdb", "SELECT FM FROM FModes"))
            Assert.Empty(Query("06.PFMEA2.mdb", "SELECT * FROM FMCauses"))
            ' A-1's revision rows go from all three revision tables.
            For Each table In {"PFDRev", "CpRev", "FMEARev5"}
                Assert.Empty(Query("03.Revision.mdb", "SELECT * FROM " & table & " WHERE PartIDRecord=" & part))
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DuplicateAllDocuments_CopiesEachChildUnderItsNewParent()
        FreshFolder()
        Dim part = PartWithDocuments()
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            f.lstParts.SelectedIndex = 0
            ' Opening the duplicate panel selects RB2, which copies all documents. The answerer's
            ' Input, A-2, is the new part ID.
            f.cmdShowPanel.PerformClick()
            Assert.True(f.RB2.Checked)
            Using answerer As New DialogAnswerer() With {.Input = "A-2"}
                f.cmdDuplicate.PerformClick()
            End Using
            Assert.Equal({"A-1", "A-2"}, Items(f))
            Dim copy = CInt(Query("01.PartBasics.mdb", "SELECT AutoRecordNo FROM PartBasicData WHERE PartID='A-2'").Single())
            Assert.Equal({"Bracket"}, Query("01.PartBasics.mdb", "SELECT PartName FROM PartBasicData WHERE AutoRecordNo=" & copy))
            ' Every child is looked up through the copy's new record numbers. Steps are found by
            ' PartIDRecord; the element, the control plan row and the failure modes by the new
            ' step numbers; and the causes by both the new step and the new mode. A copy still
            ' pointing at A-1's rows would fail these checks.
            Dim ops = Query("02.PFD.mdb", "SELECT AutoRecordNo FROM ProcessSteps WHERE PartIDRecord=" & copy & " ORDER BY OPNo")
            Assert.Equal({"Turning", "Check"}, Query("02.PFD.mdb", "SELECT OPName FROM ProcessSteps WHERE PartIDRecord=" & copy & " ORDER BY OPNo"))
            Assert.Equal({"Operator"}, Query("02.PFD.mdb", "SELECT EleName FROM Elements WHERE OPRecordID=" & ops(0)))
            Assert.Equal({"OD"}, Query("04.CP.mdb", "SELECT Char FROM CP WHERE PartIDRecord=" & copy & " AND OPNoRecord=" & ops(0)))
            Dim fm1 = Query("05.PFMEA1.mdb", "SELECT AutoRecordNo FROM FModes WHERE FM='OD oversize' AND OPRecordID=" & ops(0)).Single()
            Dim fm2 = Query("05.PFMEA1.mdb", "SELECT AutoRecordNo FROM FModes WHERE FM='Missed check' AND OPRecordID=" & ops(1)).Single()
            Assert.Equal({"Tool wear", "Wrong offset"}, Query("06.PFMEA2.mdb", "SELECT FC FROM FMCauses WHERE OPRecordID=" & ops(0) & " AND FMRecordID=" & fm1 & " ORDER BY FC"))
            Assert.Equal({"Gauge worn"}, Query("06.PFMEA2.mdb", "SELECT FC FROM FMCauses WHERE OPRecordID=" & ops(1) & " AND FMRecordID=" & fm2))
            ' A-1 still has its 2 steps, and its 3 causes plus 3 copies make 6.
            Assert.Equal(2, Query("02.PFD.mdb", "SELECT * FROM ProcessSteps WHERE PartIDRecord=" & part).Count)
            Assert.Equal(6, Query("06.PFMEA2.mdb", "SELECT * FROM FMCauses").Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DuplicatePartOnlyOrAPartWithoutSteps_CopiesNoDocumentsAndAnExistingIDIsRefused()
        FreshFolder()
        PartWithDocuments()
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            f.lstParts.SelectedIndex = 0
            f.cmdShowPanel.PerformClick()
            ' RB1 copies the part only. Input A-1 is an existing ID: the refusal comes as the
            ' second message, Messages(1), and no part is added.
            f.RB1.Checked = True
            Using answerer As New DialogAnswerer() With {.Input = "A-1"}
                f.cmdDuplicate.PerformClick()
                Assert.StartsWith("The part ID (A-1) already exist", answerer.Messages(1))
            End Using
            Assert.Equal({"A-1"}, Items(f))
            ' The panel is opened again before the next duplicate. A-3 gives a second Bracket row
            ' but still 2 steps in all, so no documents were copied.
            f.cmdShowPanel.PerformClick()
            Using answerer As New DialogAnswerer() With {.Input = "A-3"}
                f.cmdDuplicate.PerformClick()
            End Using
            Assert.Equal({"A-1", "A-3"}, Items(f))
            Assert.Equal({"Bracket", "Bracket"}, Query("01.PartBasics.mdb", "SELECT PartName FROM PartBasicData"))
            Assert.Equal(2, Query("02.PFD.mdb", "SELECT * FROM ProcessSteps").Count)

            ' All documents of a part that has no process steps: only the part is copied, and listed.
            f.lstParts.SelectedIndex = 1
            ' Index 1 is now A-3, the copy with no process steps.
            f.cmdShowPanel.PerformClick()
            f.RB2.Checked = True
            Using answerer As New DialogAnswerer() With {.Input = "A-4"}
                f.cmdDuplicate.PerformClick()
            End Using
            Assert.Equal({"A-1", "A-3", "A-4"}, Items(f))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrintList_ExportsOneRowPerPart()
        FreshFolder()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-1", "PartName", "Bracket", "Customer", "Acme", "KeyDate", #3/15/2024#, "F3", "Safe")
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "P-2", "PartName", "Housing", "PartNo", "H-2")
        Dim f = OpenChild(Of frmPartBasics)()
        Try
            ' The print asks one question, answered Yes, and the list is then read back as export
            ' text.
            Using answerer As New DialogAnswerer("Yes")
                f.cmdPrint.PerformClick()
            End Using
            Dim lines = LastExportText().Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("[List of Parts]", lines(0))
            Assert.Equal("Sr. No.|PartID|PlantLocation|Customer|PartName|PartNo|Model|ModelYear|Platform|DrgNo|DrgRevNo|Drg Rev Date|F1|F2|F3", lines(2).Replace(vbTab, "|"))
            ' All 15 columns are written even when empty. The KeyDate value appears under Drg Rev
            ' Date in year-month-day form, and F3 sits in the last column.
            Assert.Equal("1|P-1||Acme|Bracket|||||||2024-03-15|||Safe", lines(3).Replace(vbTab, "|"))
            Assert.Equal("2|P-2|||Housing|H-2|||||||||", lines(4).Replace(vbTab, "|"))
            Assert.Contains("(Total : 2 parts)", lines(6))
        Finally
            f.Close()
        End Try
    End Sub
End Class
