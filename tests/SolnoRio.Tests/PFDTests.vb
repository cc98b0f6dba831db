' PAP > PFD: frmPFD opened as frmMain opens it and driven through its own controls; results are
' read from the window, the databases and the text the Excel stand-in writes.
Public Class PFDTests

    ''' <summary>A part "PFD-A" with three steps (inserted out of order) and two revisions.</summary>
    Private Shared Function PartWithStepsAndRevisions() As Integer
        ' AddRow returns the new row's record number, which is used here as the foreign key:
        ' PartIDRecord for steps and revisions, OPRecordID for the element. The Customers row in
        ' 08.Define.mdb matches the part's Customer and custPlantLocation, so the window can show
        ' its SCode. Only the Turning step, OP 20, has an element.
        Dim part = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "PFD-A", "PartName", "Bracket", "PartNo", "BR-100",
                          "DrgNo", "D-7", "Customer", "Acme", "custPlantLocation", "Pune")
        AddRow("08.Define.mdb", "Customers", "Name", "Acme", "Location", "Pune", "SCode", "AC-9")
        Dim turning = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 20, "OPName", "Turning", "Symbol", 3, "Machine", "Lathe", "Function", "Turn OD")
        AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 30, "OPName", "Final check", "Symbol", 5, "Machine", "Gauge", "Function", "Check OD")
        AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 10, "OPName", "Receive bar", "Symbol", 8, "Machine", "Rack", "Function", "Store bar")
        AddRow("02.PFD.mdb", "Elements", "OPRecordID", turning, "ElementType", 1, "EleName", "Operator")
        AddRow("03.Revision.mdb", "PFDRev", "PartIDRecord", part, "PFDNo", "PFD-001", "RevNo", "0", "EffDate", #1/5/2024#, "Reason", "New PFD", "Details", "New Document (Original)")
        AddRow("03.Revision.mdb", "PFDRev", "PartIDRecord", part, "PFDNo", "PFD-001", "RevNo", "1", "EffDate", #6/1/2024#, "Reason", "Operation Added", "Details", "OP 30 added")
        Return part
    End Function

    ''' <summary>
    ''' Returns the displayed text of one column, top to bottom. Rows whose first cell is Nothing,
    ''' such as a grid's blank new row, are left out. FormattedValue gives what the user sees, so a
    ''' symbol column yields names like "Operation" rather than stored numbers.
    ''' </summary>
    Private Shared Function Column(grid As DataGridView, col As Integer) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(0).Value IsNot Nothing).
            Select(Function(r) Convert.ToString(r.Cells(col).FormattedValue)).ToList()
    End Function

    ''' <summary>
    ''' Controls.Find with True searches nested containers as well. Indexing (0) fails when no
    ''' control has that name, and DirectCast fails when the control is not a Button.
    ''' </summary>
    Private Shared Function Button(f As Form, name As String) As Button
        Return DirectCast(f.Controls.Find(name, True)(0), Button)
    End Function

    ''' <summary>
    ''' Adds one step the way a user would: New, fill the boxes, pick the symbol by combo index,
    ''' pick the machine, then Save. FindStringExact returns -1 for a name not in the list, which
    ''' leaves no machine chosen; passing "" this way is how the Receive bar step is saved with an
    ''' empty Machine.
    ''' </summary>
    Private Shared Sub AddStep(f As frmPFD, opNo As String, name As String, symbol As Integer, machine As String, fn As String)
        Button(f, "cmdNewOP").PerformClick()
        f.txtOpNo.Text = opNo : f.txtOpName.Text = name : f.txtFn.Text = fn
        f.cmbSymbol.SelectedIndex = symbol
        f.cmbMachines.SelectedIndex = f.cmbMachines.FindStringExact(machine)
        f.cmdSaveOP.PerformClick()
    End Sub

    ''' <summary>Runs the export and returns the text the Excel stand-in wrote for the workbook.</summary>
    Private Shared Function Export(f As frmPFD) As String
        ' The export is read back as plain text, so the tests check it with string searches and
        ' line splits.
        f.cmdExcel.PerformClick()
        Return LastExportText()
    End Function

    <Fact>
    Public Sub ChoosingAPart_FromTheListOrByID_ShowsItsDetailsStepsAndRevisions()
        FreshFolder()
        PartWithStepsAndRevisions()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "PFD-B", "PartName", "Housing")
        Dim f = OpenChild(Of frmPFD)()
        Try
            ' The first row of the part list is PFD-A, the part with steps. Its steps come back in
            ' OPNo order 10, 20, 30 although they were inserted 20, 30, 10. The symbol column
            ' shows 8, 3 and 5 as Storage, Operation and Inspection (Decision).
            ClickCell(f.gridParts, 0)
            Assert.Equal("Bracket", f.txtPartName.Text)
            ' lbl8 joins the part's customer, its plant location and the SCode found in Customers,
            ' one per line.
            Assert.Equal("Acme" & vbCrLf & "Pune" & vbCrLf & "AC-9", f.lbl8.Text)
            Assert.Equal({"10", "20", "30"}, Column(f.gridOPNo, 1))
            Assert.Equal({"Receive bar", "Turning", "Final check"}, Column(f.gridOPNo, 3))
            Assert.Equal({"Storage", "Operation", "Inspection (Decision)"}, Column(f.gridOPNo, 2))
            ' Column 2 of the revision grid holds RevNo, in the order the two revisions were
            ' added.
            Assert.Equal({"0", "1"}, Column(f.gridPFDRev, 2))

            f.txtPartID.Text = "PFD-B"
            ' ChrW(13) is the Enter key; typing an ID and pressing it loads that part. PFD-B has
            ' no steps or revisions, so both grids empty out.
            PressKey(f.txtPartID, ChrW(13))
            Assert.Equal("Housing", f.txtPartName.Text)
            Assert.Empty(Column(f.gridOPNo, 1))
            Assert.Empty(Column(f.gridPFDRev, 1))

            ' An unknown ID shows one message and keeps the part already on screen.
            Using answerer As New DialogAnswerer()
                f.txtPartID.Text = "NO-SUCH"
                PressKey(f.txtPartID, ChrW(13))
                Assert.Equal("PartID not found.", answerer.Messages.Single())
            End Using
            Assert.Equal("Housing", f.txtPartName.Text)

            ' cmdHide and cmdShow only toggle the part grid; the chosen part stays loaded.
            f.cmdHide.PerformClick()
            Assert.False(f.gridParts.Visible)
            f.cmdShow.PerformClick()
            Assert.True(f.gridParts.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProcessSteps_AreCheckedSavedLoadedEditedAndDuplicated()
        FreshFolder()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "PFD-A")
        AddRow("08.Define.mdb", "MachineList", "MachineName", "Lathe")
        AddRow("08.Define.mdb", "MachineList", "MachineName", "Gauge")
        Dim f = OpenChild(Of frmPFD)()
        Try
            ClickCell(f.gridParts, 0)
            Using answerer As New DialogAnswerer()
                ' A step with an empty name is refused with one message naming the missing field,
                ' and nothing reaches ProcessSteps.
                AddStep(f, "10", "", 3, "Lathe", "Turn OD")
                Assert.Contains("Process Step Name", answerer.Messages.Single())
            End Using
            Assert.Empty(Query("02.PFD.mdb", "SELECT OPName FROM ProcessSteps"))

            ' The symbol combo index is what ends up in Symbol, as the query below shows: index 3
            ' is saved as 3 and shown as Operation.
            AddStep(f, "20", "Turning", 3, "Lathe", "Turn OD")
            AddStep(f, "10", "Receive bar", 8, "", "Store bar")
            AddStep(f, "30", "Final check", 5, "Gauge", "Check OD")
            Assert.Equal({"Receive bar||8|Store bar", "Turning|Lathe|3|Turn OD", "Final check|Gauge|5|Check OD"},
                         Query("02.PFD.mdb", "SELECT OPName || '|' || Machine || '|' || Symbol || '|' || ""Function"" FROM ProcessSteps ORDER BY OPNo"))
            Assert.Equal({"Receive bar", "Turning", "Final check"}, Column(f.gridOPNo, 3))
            Assert.Equal({"Storage", "Operation", "Inspection (Decision)"}, Column(f.gridOPNo, 2))

            ' Row 1 of the OPNo-sorted grid is OP 20, so its fields load into the boxes, and Save
            ' then updates that row instead of adding one.
            ClickCell(f.gridOPNo, 1)
            Assert.Equal({"20", "Turning", "Operation", "Lathe", "Turn OD"}, {f.txtOpNo.Text, f.txtOpName.Text, f.cmbSymbol.Text, f.cmbMachines.Text, f.txtFn.Text})
            f.txtOpName.Text = "Turning OD"
            f.cmdSaveOP.PerformClick()
            Assert.Equal({"Receive bar", "Turning OD", "Final check"}, Query("02.PFD.mdb", "SELECT OPName FROM ProcessSteps ORDER BY OPNo"))

            ' Duplicate adds a copy with the same OPNo and "[Duplicated]" appended to the name.
            ' Ordering by AutoRecordNo puts the original first, since the copy gets the higher
            ' number.
            f.cmdDuplicateOP.PerformClick()
            Assert.Equal({"Turning OD", "Turning OD[Duplicated]"}, Query("02.PFD.mdb", "SELECT OPName FROM ProcessSteps WHERE OPNo = 20 ORDER BY AutoRecordNo"))
            Assert.Equal(4, Column(f.gridOPNo, 1).Count)
            ' The copy is the chosen step, so a save edits the copy and keeps the original.
            f.txtOpName.Text = "Turning ID"
            f.cmdSaveOP.PerformClick()
            Assert.Equal({"Turning OD", "Turning ID"}, Query("02.PFD.mdb", "SELECT OPName FROM ProcessSteps WHERE OPNo = 20 ORDER BY AutoRecordNo"))

            ' New empties the text boxes and sets the symbol combo to None.
            Button(f, "cmdNewOP").PerformClick()
            Assert.Equal("", f.txtOpName.Text & f.txtOpNo.Text & f.txtFn.Text)
            Assert.Equal("None", f.cmbSymbol.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAStep_CountsItsDependentRowsAndRemovesThemAll()
        FreshFolder()
        Dim part = PartWithStepsAndRevisions()
        ' The Turning step's record number is looked up. Then a control plan row, a failure mode
        ' and a cause are hung from it; the cause is tied to both the step and the mode. The
        ' element comes from PartWithStepsAndRevisions.
        Dim turning = CInt(Query("02.PFD.mdb", "SELECT AutoRecordNo FROM ProcessSteps WHERE OPNo = 20").Single())
        AddRow("04.CP.mdb", "CP", "OPNoRecord", turning, "PartIDRecord", part)
        Dim mode = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", turning)
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", turning, "FMRecordID", mode)
        Dim f = OpenChild(Of frmPFD)()
        Try
            ClickCell(f.gridParts, 0)
            ClickCell(f.gridOPNo, 1)
            ' The first dialog is answered Yes and is the one that must carry the counts of each
            ' kind of dependent row; the second is answered OK.
            Using answerer As New DialogAnswerer("Yes", "OK")
                f.cmdDeleteOP.PerformClick()
                For Each count In {"1 Element(s)", "1 Control Plan Entry(s)", "1 Failure Mode(s)", "1 Failure Cause(s)"}
                    Assert.Contains(count, answerer.Messages(0))
                Next
            End Using
            ' Only OP 20 goes, and its rows in all four dependent tables go with it. Count(*)
            ' comes back as the text "0" because Query returns strings.
            Assert.Equal({"10", "30"}, Query("02.PFD.mdb", "SELECT OPNo FROM ProcessSteps ORDER BY OPNo"))
            Assert.Equal({"0", "0", "0", "0"}, {Query("02.PFD.mdb", "SELECT Count(*) FROM Elements")(0), Query("04.CP.mdb", "SELECT Count(*) FROM CP")(0),
                                               Query("05.PFMEA1.mdb", "SELECT Count(*) FROM FModes")(0), Query("06.PFMEA2.mdb", "SELECT Count(*) FROM FMCauses")(0)})
            Assert.Equal({"10", "30"}, Column(f.gridOPNo, 1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Revisions_AreAddedChosenEditedDuplicatedAndDeleted()
        FreshFolder()
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "PFD-A")
        Dim f = OpenChild(Of frmPFD)()
        Try
            ClickCell(f.gridParts, 0)
            ' Tab index 1 holds the revision controls, and Pump lets the tab switch finish before
            ' they are used.
            f.TC1.SelectedIndex = 1
            Pump()
            ' Picking a reason rewrites txtDetails. Index 1 empties it, even over typed text, and
            ' index 0 fills in "New Document (Original)". Once saved, index 0 reads as "New PFD"
            ' and index 1 as "Operation Added".
            f.cmdRevNew.PerformClick()
            f.txtDetails.Text = "typed"
            f.cmbReasons.SelectedIndex = 1
            Assert.Equal("", f.txtDetails.Text)
            f.cmbReasons.SelectedIndex = 0
            Assert.Equal("New Document (Original)", f.txtDetails.Text)
            f.txtPFDNo.Text = "PFD-001" : f.txtPFDRevNo.Text = "0" : f.dtPFDRevDate.Value = #1/5/2024#
            f.cmdRevSave.PerformClick()

            ' A second New keeps the PFD number of the revision before it.
            f.cmdRevNew.PerformClick()
            Assert.Equal("PFD-001", f.txtPFDNo.Text)
            f.cmbReasons.SelectedIndex = 1
            Assert.Equal("", f.txtDetails.Text)
            f.txtDetails.Text = "OP 30 added" : f.txtPFDRevNo.Text = "1" : f.dtPFDRevDate.Value = #6/1/2024#
            f.cmdRevSave.PerformClick()
            ' Revisions are ordered by EffDate, so the one with the earlier date comes first.
            Assert.Equal({"0|New PFD|New Document (Original)", "1|Operation Added|OP 30 added"},
                         Query("03.Revision.mdb", "SELECT RevNo || '|' || Reason || '|' || Details FROM PFDRev ORDER BY EffDate"))
            Assert.Equal({"0", "1"}, Column(f.gridPFDRev, 2))

            ' Choosing row 0 loads revision 0. Setting only FormatNo and saving updates that row
            ' and leaves revision 1's FormatNo empty.
            ClickCell(f.gridPFDRev, 0)
            Assert.Equal({"0", "New PFD", "New Document (Original)"}, {f.txtPFDRevNo.Text, f.cmbReasons.Text, f.txtDetails.Text})
            f.txtFormatNo.Text = "F-7"
            f.cmdRevSave.PerformClick()
            Assert.Equal({"F-7", ""}, Query("03.Revision.mdb", "SELECT FormatNo FROM PFDRev ORDER BY EffDate"))

            ' Duplicate copies the chosen revision, revision 0 with FormatNo F-7, but takes the
            ' revision number and date from the boxes. A third row, 2, appears last by date.
            f.txtPFDRevNo.Text = "2" : f.dtPFDRevDate.Value = #12/1/2024#
            f.cmdDuplicateRev.PerformClick()
            Assert.Equal({"0", "1", "2"}, Column(f.gridPFDRev, 2))
            Assert.Equal({"F-7", "", "F-7"}, Query("03.Revision.mdb", "SELECT FormatNo FROM PFDRev ORDER BY EffDate"))

            ' Row 2 is that copy. With the delete answered Yes, it leaves both the table and the
            ' grid.
            ClickCell(f.gridPFDRev, 2)
            Using answerer As New DialogAnswerer("Yes")
                f.cmdRevDelete.PerformClick()
            End Using
            Assert.Equal({"0", "1"}, Query("03.Revision.mdb", "SELECT RevNo FROM PFDRev ORDER BY EffDate"))
            Assert.Equal({"0", "1"}, Column(f.gridPFDRev, 2))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Export_WritesEachStepInOrder_WithElementsApprovalsAtTheEndAndLegends()
        FreshFolder()
        PartWithStepsAndRevisions()
        Dim f = OpenChild(Of frmPFD)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 1
            Pump()
            ' In these checks RadioButton2 brings the Elements column, RadioButton3 puts Prepared
            ' By and Approved By at the end, and chkLegends adds the legend block.
            f.RadioButton2.Checked = True
            f.RadioButton3.Checked = True
            f.chkLegends.Checked = True
            Dim text = Export(f)
            ' Text before "[Revision History]" belongs to the PFD sheet. If the marker were
            ' missing, IndexOf would return -1 and Substring would throw.
            Dim pfd = text.Substring(0, text.IndexOf("[Revision History]"))
            Dim lines = pfd.Split({vbCrLf}, StringSplitOptions.None)
            ' The three rows after the header are the steps in OPNo order, with the symbol column
            ' empty. Only Turning, the step with an element, has "Man: Operator" in the last
            ' column.
            Assert.Equal({"10" & vbTab & vbTab & "Receive bar" & vbTab & "Rack" & vbTab & "Store bar" & vbTab,
                          "20" & vbTab & vbTab & "Turning" & vbTab & "Lathe" & vbTab & "Turn OD" & vbTab & "Man: Operator",
                          "30" & vbTab & vbTab & "Final check" & vbTab & "Gauge" & vbTab & "Check OD" & vbTab},
                         lines.SkipWhile(Function(l) Not l.StartsWith("OP No.")).Skip(1).Take(3))
            Assert.Contains("OP No." & vbTab & "Symbol" & vbTab & "Process Step" & vbTab & "Machine/ Infrastructure" & vbTab & "Function of Process Step" & vbTab & "Elements", pfd)
            Assert.Contains("Prepared By" & vbTab & vbTab & vbTab & "Approved By", pfd)
            ' Under "[PFD: shapes]" each step gives a shape with its OPNo, and each gap between
            ' steps gives a straight connector. Three steps and two connectors make the first 5
            ' lines, with symbols 8, 3 and 5 drawn as the Merge, Oval and Decision shapes. Ten
            ' more non-empty lines follow.
            Dim shapes = lines.SkipWhile(Function(l) l <> "[PFD: shapes]").Skip(1).Where(Function(l) l <> "").ToList()
            Assert.Equal({"msoShapeFlowchartMerge" & vbTab & "10", "msoConnectorStraight" & vbTab, "msoShapeOval" & vbTab & "20",
                          "msoConnectorStraight" & vbTab, "msoShapeFlowchartDecision" & vbTab & "30"}, shapes.Take(5))
            Assert.Equal(10, shapes.Count - 5)
            Assert.Contains("Legends", pfd)
            Assert.Contains(vbTab & "Operation with Inspection" & vbTab, pfd)
            ' The revision line is searched in the whole text, with the date formatted by
            ' DateForm.
            Assert.Contains("PFD-001" & vbTab & "1" & vbTab & Format(#6/1/2024#, DateForm) & vbTab & "Operation Added" & vbTab & "OP 30 added", text)
            Assert.Equal("Exported 3 step(s) to Excel.", f.lblCounter.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Export_WithSourceOfVariationFooterApprovalsAndNoLegends_WritesNoneOfThoseCells()
        FreshFolder()
        PartWithStepsAndRevisions()
        Dim f = OpenChild(Of frmPFD)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 1
            Pump()
            ' These are the other choices: RadioButton1 writes a Source of Variation column, and
            ' RadioButton4 leaves the approvals out. Without legends the word Legends never
            ' appears, and the element name Operator appears nowhere in the text.
            f.RadioButton1.Checked = True
            f.RadioButton4.Checked = True
            f.chkLegends.Checked = False
            Dim text = Export(f)
            Assert.Contains("Source of Variation", text)
            Assert.DoesNotContain("Operator", text)
            Assert.DoesNotContain("Prepared By", text)
            Assert.DoesNotContain("Legends", text)
        Finally
            f.Close()
        End Try
    End Sub
End Class
