' PAP > PFMEA > FMEA Ver 4.0: frmFMEA4 opened as frmMain opens it and driven through its own
' controls; results are read from the window, the databases and the text the Excel stand-in writes.
Public Class FMEA4Tests

    ''' <summary>Part SHAFT-7 of customer Orbit Motors with steps OP 20 and OP 10 (inserted in that order); returns {part, OP10, OP20}.</summary>
    Private Shared Function Part() As Integer()
        ' The value AddRow returns is used as the record's key: it becomes PartIDRecord of the
        ' steps below and the first entry of the returned array.
        Dim p = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "SHAFT-7", "PartName", "Drive shaft", "PartNo", "DS-700",
                       "DrgNo", "DRG-77", "Customer", "Orbit Motors", "custPlantLocation", "Chennai", "PlantLocation", "Pune")
        ' The customer row matches the part's Customer and custPlantLocation; the window shows its
        ' Name, Location and SCode together in lbl8.
        AddRow("08.Define.mdb", "Customers", "Name", "Orbit Motors", "Location", "Chennai", "SCode", "ORB-C")
        ' OP 20 is added before OP 10, so step lists that show 10 then 20 prove they sort by OP
        ' number rather than by insertion order.
        Dim op20 = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", p, "OPNo", 20, "OPName", "Grinding", "Function", "Grind journal")
        Dim op10 = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", p, "OPNo", 10, "OPName", "Turning", "Function", "Turn OD")
        ' The order is part, OP 10, OP 20, so ids(1) is the first listed step and ids(2) the
        ' second, whatever order the rows were added in.
        Return {p, op10, op20}
    End Function

    Private Shared Sub ChoosePart(f As frmFMEA4, id As String)
        f.txtPartID.Text = id
        ' Pressing Enter (character 13) in the ID box runs the lookup; an ID with no part row
        ' answers with a message box.
        PressKey(f.txtPartID, ChrW(13))
    End Sub

    ''' <summary>Opens the causes tab on the given step and failure mode (list positions).</summary>
    Private Shared Sub ChooseMode(f As frmFMEA4, opIndex As Integer, fmIndex As Integer)
        ' Tab index 2 is the causes tab; Pump is called after the tab change and before the lists
        ' are set, as after every tab change in these tests.
        f.TC1.SelectedIndex = 2
        Pump()
        ' The step is chosen before the mode because lstFM2 offers the modes of the chosen step;
        ' opIndex 1 is OP 20, where the tests put their modes.
        f.lstOP3.SelectedIndex = opIndex
        f.lstFM2.SelectedIndex = fmIndex
    End Sub

    <Fact>
    Public Sub ChoosingAPart_ByIdOrFromTheList_ShowsHeaderCustomerRevisionsAndSteps()
        FreshFolder()
        Dim ids = Part()
        ' Reason is stored as the text "0", which the revision grid shows as "New FMEA".
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", ids(0), "DocNo", "PF-SH7", "Reason", "0", "RevNo", "00", "EffDate", #1/5/2026#)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ' The answerer records the messages the lookup raises, so the test can check that
            ' exactly one was shown.
            Using answerer As New DialogAnswerer()
                ChoosePart(f, "NO-SUCH")
                Assert.Equal("PartID not found.", answerer.Messages.Single())
            End Using
            ' Clicking the first grid row is the second way to choose a part, and it fills the
            ' same header fields.
            ClickCell(f.gridParts, 0)
            Assert.Equal({"Drive shaft", "DS-700", "DRG-77"}, {f.txtPartName.Text, f.txtPartNo.Text, f.txtDrgNo.Text})
            Assert.Equal("Orbit Motors" & vbCrLf & "Chennai" & vbCrLf & "ORB-C", f.lbl8.Text)
            ' Cells 1, 2 and 7 of the revision grid hold DocNo, the reason text and RevNo.
            Assert.Equal({"PF-SH7", "New FMEA", "00"}, {f.gridRev.Rows(0).Cells(1).Value, f.gridRev.Rows(0).Cells(2).Value, f.gridRev.Rows(0).Cells(7).Value})
            ' Steps come out as 10, 20 although OP 20 was inserted first.
            Assert.Equal({"10", "20"}, f.lstOP2.Items.Cast(Of Object).Select(Function(i) i.ToString()))

            f.cmdHide.PerformClick()
            Assert.False(f.gridParts.Visible)
            f.cmdShow.PerformClick()
            Assert.True(f.gridParts.Visible)
            f.TC1.SelectedIndex = 2
            Pump()
            ' The causes tab lists the same steps in the same order.
            Assert.Equal({"10", "20"}, f.lstOP3.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Revisions_AreSavedChosenDuplicatedAndDeleted_WithTheTeamFromThePicker()
        FreshFolder()
        Part()
        For Each name In {"Quality", "Production", "Maintenance"}
            AddRow("08.Define.mdb", "CFT", "Name", name)
        Next
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            ' Starting a new revision, choosing reason 4, blanking the scope and going back to
            ' reason 0 shows that reason 0 fills the scope with "Complete FMEA" again.
            f.cmdRevNew.PerformClick()
            f.cmbReasons.SelectedIndex = 4
            f.txtScope.Text = ""
            f.cmbReasons.SelectedIndex = 0
            Assert.Equal("Complete FMEA", f.txtScope.Text)
            ' The picker's check boxes take their captions from the CFT rows in insertion order.
            f.cmdShowPnlCFT.PerformClick()
            Assert.Equal({"Quality", "Production", "Maintenance"}, {f.cbCFT1.Text, f.cbCFT2.Text, f.cbCFT3.Text})
            f.cbCFT1.Checked = True : f.cbCFT3.Checked = True
            ' Closing the picker joins the checked names with ", " in box order, so boxes 1 and 3
            ' give "Quality, Maintenance".
            f.cmdClosepnlCFT.PerformClick()
            Assert.Equal("Quality, Maintenance", f.txtCFT.Text)
            f.txtDocNo.Text = "PF-SH7" : f.txtProcessResp.Text = "R. Iyer" : f.txtRevNo.Text = "00" : f.txtDetails.Text = "First issue"
            f.cmdRevSave.PerformClick()
            ' Reason is saved as the position in the reason list (0), and scope and team as the
            ' text shown.
            Assert.Equal({"PF-SH7|0|Complete FMEA|Quality, Maintenance|00"}, Query("03.Revision.mdb", "SELECT DocNo||'|'||Reason||'|'||Scope||'|'||CFT||'|'||RevNo FROM FMEARev5"))

            ' Duplicating adds a second row carrying RevNo 00; clicking it loads the copy, so the
            ' save below changes it instead of adding a third row.
            f.cmdRevDuplicate.PerformClick()
            ClickCell(f.gridRev, 1)
            Assert.Equal("00", f.txtRevNo.Text)
            f.cmbReasons.SelectedIndex = 4 : f.txtRevNo.Text = "01"
            f.cmdRevSave.PerformClick()
            ' Two rows, not three: the save updated the duplicate to reason 4 and RevNo 01, and
            ' the first row stayed 0|00.
            Assert.Equal({"0|00", "4|01"}, Query("03.Revision.mdb", "SELECT Reason||'|'||RevNo FROM FMEARev5 ORDER BY AutoRecordNo"))
            Assert.Equal("Failure Mode(s) Added/Deleted", f.gridRev.Rows(1).Cells(2).Value)

            ' "Yes" answers the delete confirmation; the chosen row, the copy, is the one removed.
            Using New DialogAnswerer("Yes")
                f.cmdRevDelete.PerformClick()
            End Using
            Assert.Equal({"00"}, Query("03.Revision.mdb", "SELECT RevNo FROM FMEARev5"))
            ' After the delete the grid's second row has no value in its first cell, so one
            ' revision is listed.
            Assert.Null(f.gridRev.Rows(1).Cells(0).Value)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FailureModes_AreCheckedSavedChosenDuplicatedAndDeletedWithTheirCauses()
        FreshFolder()
        Dim ids = Part()
        ' Two special-characteristic rows; the mark list shows "None" and then these descriptions
        ' in insertion order.
        AddRow("08.Define.mdb", "SpChr", "Description", "Critical", "SymbolType", 0, "SymbolValue", "CC")
        AddRow("08.Define.mdb", "SpChr", "Description", "Diamond", "SymbolType", 1, "SymbolValue", "9670")
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            ' Tab 1 is the failure-mode tab, and position 1 of its step list is OP 20, whose key
            ' is ids(2).
            f.TC1.SelectedIndex = 1
            Pump()
            f.lstOP2.SelectedIndex = 1
            f.cmdNewFM.PerformClick()
            f.txtFM.Text = "Journal undersize" : f.txtFE_Plant.Text = "Scrap" : f.txtFE_Customer.Text = "Loose fit"
            Using answerer As New DialogAnswerer()
                ' With the end-user effect still empty, the save stops, reports 1 blank entry and
                ' writes nothing.
                f.cmdSaveFM.PerformClick()
                Assert.Equal("Pl complete all entries. 1 entries are blank.", answerer.Messages.Single())
            End Using
            Assert.Empty(Query("05.PFMEA1.mdb", "SELECT FM FROM FModes"))

            f.txtFE_EU.Text = "Noise"
            ' SecondLanguageOption switches on the second severity label; Finally sets it back to
            ' 0 so the setting does not carry into later tests.
            SecondLanguageOption = 1
            ' The severity list's position equals the rating, so index 9 is severity 9, and both
            ' labels describe that rating.
            f.cmbSeverityV4.SelectedIndex = 9
            Assert.Equal("At plant; Severity 9" & vbCrLf & "Failure mode might result in regulatory non-compliance.", f.lblSevRating1.Text)
            Assert.StartsWith("फेलर मोड़ से नियामक", f.lblSevRating2.Text)
            Assert.Equal({"None", "Critical", "Diamond"}, f.cmbSCMark.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            ' Index 2 is Diamond. The saved SCSymbolType is 2, the list position, not the Diamond
            ' row's SymbolType 1; SCSymbolValue is its 9670.
            f.cmbSCMark.SelectedIndex = 2
            f.cmdSaveFM.PerformClick()
            Assert.Equal({ids(2) & "|Journal undersize|9|2|9670"}, Query("05.PFMEA1.mdb", "SELECT OPRecordID||'|'||FM||'|'||SRatingV4||'|'||SCSymbolType||'|'||SCSymbolValue FROM FModes"))

            ' Choosing the saved mode reloads its text, severity and mark; saving after an edit
            ' updates that row, as the single row in the next query shows.
            f.lstFM1.SelectedIndex = 0
            Assert.Equal({"Journal undersize", "9", "Diamond"}, {f.txtFM.Text, f.cmbSeverityV4.Text, f.cmbSCMark.Text})
            f.txtFE_Plant.Text = "Scrap and sort"
            f.cmdSaveFM.PerformClick()
            Assert.Equal({"Scrap and sort|2|9670"}, Query("05.PFMEA1.mdb", "SELECT FEPlant||'|'||SCSymbolType||'|'||SCSymbolValue FROM FModes"))

            ' The copy keeps the mode text with "[Duplicate]" appended and is listed after the
            ' original.
            f.cmdDuplicateFM.PerformClick()
            Assert.Equal({"Journal undersize", "Journal undersize[Duplicate]"}, f.lstFM1.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            ' The copy's key is found by its suffix so that a cause can be attached to it.
            Dim copy = CInt(Query("05.PFMEA1.mdb", "SELECT AutoRecordNo FROM FModes WHERE FM LIKE '%[Duplicate]'").Single())
            ' The copy is the chosen mode, so a save edits the copy and keeps the original.
            f.txtFE_Plant.Text = "Rework"
            f.cmdSaveFM.PerformClick()
            Assert.Equal({"Scrap and sort", "Rework"}, Query("05.PFMEA1.mdb", "SELECT FEPlant FROM FModes ORDER BY AutoRecordNo"))
            ' A cause tied to the copy lets the delete show that a mode's causes are removed with
            ' it.
            AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", ids(2), "FMRecordID", copy, "FC", "Gauge not mastered")
            f.lstFM1.SelectedIndex = 1
            ' The first answer confirms the delete; the second closes the report, whose text gives
            ' the number of cause rows removed.
            Using answerer As New DialogAnswerer("Yes", "OK")
                f.cmdDeleteFM.PerformClick()
                Assert.Contains("associated 1 causes records deleted", answerer.Messages(1))
            End Using
            Assert.Equal({"Journal undersize"}, Query("05.PFMEA1.mdb", "SELECT FM FROM FModes"))
            Assert.Empty(Query("06.PFMEA2.mdb", "SELECT FC FROM FMCauses"))
            ' After the delete the mode caption is back to plain "Failure Mode".
            Assert.Equal("Failure Mode", f.lblFM.Text)
        Finally
            SecondLanguageOption = 0
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Causes_AreCheckedSavedChosenDuplicatedAndDeleted_WithTheirRatingsAndRPNs()
        FreshFolder()
        Dim ids = Part()
        ' The mode sits on OP 20 (ids(2)) with severity 9, which the causes tab copies into
        ' txtSev.
        Dim fm = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Journal undersize", "SRatingV4", 9)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            ' Step position 1 is OP 20, and position 0 is its only mode.
            ChooseMode(f, 1, 0)
            Assert.Equal("9", f.txtSev.Text)
            f.cmdNewFC.PerformClick()
            f.txtFC.Text = "Wheel wear"
            Using answerer As New DialogAnswerer()
                ' With only the cause filled, the prevention and detection controls are the 2
                ' blank entries, and nothing is saved.
                f.cmdSaveFC.PerformClick()
                Assert.Equal("Pl complete all entries.. 2 entries are blank.", answerer.Messages.Single())
            End Using
            f.txtPC.Text = "Dresser every 50 parts" : f.txtDC.Text = "Air gauge"
            ' Rating list positions equal the ratings; the description label follows whichever
            ' rating changed last, first occurrence 7, then detection 6.
            f.cmbORatingVer4.SelectedIndex = 7
            Assert.Equal("Operator in-station detection via visual, tactile, or audible means, or post-processing via attribute gauging (go/no-go, torque checks).", f.lblRatingCause1.Text)
            f.cmbDratingVer4.SelectedIndex = 6
            Assert.Equal("Human-based detection through visual, tactile, or audible inspection.", f.lblRatingCause1.Text)
            ' RPN is severity times occurrence times detection: 9 × 7 × 6 = 378.
            Assert.Equal("378", f.lblRPN.Text)
            f.cmbNewSRatingV4.SelectedIndex = 9 : f.cmbNewORatingV4.SelectedIndex = 3 : f.cmbNewDRatingV4.SelectedIndex = 4
            ' The revised RPN uses the revised severity as well: 9 × 3 × 4 = 108.
            Assert.Equal("108", f.txtNewRPN.Text)
            f.txtOpti_Actions.Text = "Stopper replaced" : f.dtOpti_Comp.Value = #5/20/2024#
            f.cmdSaveFC.PerformClick()
            Assert.Equal({ids(2) & "|" & fm & "|Wheel wear|7|6|9|3|4|2024-05-20"},
                         Query("06.PFMEA2.mdb", "SELECT OPRecordID||'|'||FMRecordID||'|'||FC||'|'||ORatingVer4||'|'||DRatingVer4||'|'||NewSRatingVer4||'|'||NewORatingVer4||'|'||NewDRatingVer4||'|'||date(CompletionDate) FROM FMCauses"))

            f.cmdNewFC.PerformClick()
            ' A new cause clears the ratings, so the RPN shows "?" until all three are set again.
            Assert.Equal("?", f.lblRPN.Text)
            ' Clicking the saved cause reloads its ratings and recomputes both RPNs.
            ClickCell(f.gridCauses, 0)
            Assert.Equal({"Wheel wear", "7", "6", "378", "108"}, {f.txtFC.Text, f.cmbORatingVer4.Text, f.cmbDratingVer4.Text, f.lblRPN.Text, f.txtNewRPN.Text})
            f.cmdDuplicateFC.PerformClick()
            ' Cause copies get "[Duplicated]", unlike the "[Duplicate]" of modes, and land in the
            ' grid's second row.
            Assert.Equal("Wheel wear[Duplicated]", f.gridCauses.Rows(1).Cells(1).Value)
            ClickCell(f.gridCauses, 1)
            Using New DialogAnswerer("Yes")
                ' Deleting the chosen copy leaves only the original cause.
                f.cmdDeleteFC.PerformClick()
            End Using
            Assert.Equal({"Wheel wear"}, Query("06.PFMEA2.mdb", "SELECT FC FROM FMCauses"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExportToExcel_WritesTheModesCausesRatingsRPNsAndRevisions()
        FreshFolder()
        Dim ids = Part()
        ' There are two revisions; the sheet header shows the team, the document number and the
        ' latest RevNo, 01, and both revisions appear in the history sheet.
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", ids(0), "DocNo", "PF-SH7", "Reason", "0", "RevNo", "00", "EffDate", #1/5/2026#, "CFT", "Quality")
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", ids(0), "DocNo", "PF-SH7", "Reason", "4", "RevNo", "01", "EffDate", #3/5/2026#, "CFT", "Quality")
        ' The OP 20 mode has two causes and a mark stored as "CC", which the sheet prints as it
        ' stands; the OP 10 mode has one cause and no mark.
        Dim fm1 = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Journal undersize", "FEPlant", "Scrap", "SRatingV4", 9, "SCSymbolType", "1", "SCSymbolValue", "CC")
        Dim fm2 = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(1), "FM", "OD oversize", "SRatingV4", 7)
        AddRow("06.PFMEA2.mdb", "FMCauses", "FMRecordID", fm1, "FC", "Wheel wear", "ORatingVer4", 7, "DRatingVer4", 6, "NewSRatingVer4", 8, "NewORatingVer4", 3, "NewDRatingVer4", 4)
        AddRow("06.PFMEA2.mdb", "FMCauses", "FMRecordID", fm1, "FC", "Coolant drift", "ORatingVer4", 4, "DRatingVer4", 5)
        AddRow("06.PFMEA2.mdb", "FMCauses", "FMRecordID", fm2, "FC", "Insert worn", "ORatingVer4", 10, "DRatingVer4", 10)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            f.cmdExcel.PerformClick()
            ' Cells holding line breaks are quoted; each is read as one placeholder so that rows split cleanly.
            Dim text = System.Text.RegularExpressions.Regex.Replace(LastExportText(), """[^""]*""", "Q")
            ' Rows are split at CR LF and cells at tabs, so rows(i)(j) is row i, cell j of the
            ' exported text.
            Dim rows = text.Split({vbCrLf}, StringSplitOptions.None).Select(Function(r) r.Split(ControlChars.Tab)).ToList()
            ' The history sheet starts at the row whose first cell is its bracketed title, so the
            ' main sheet's rows all come before that index.
            Dim sheet2 = rows.FindIndex(Function(r) r(0) = "[Revision History]")
            Assert.Equal("[FMEA 4th Ed.]", rows(0)(0))
            ' Header cells: team at row 5, cell 11; document number at row 4, cell 17; latest
            ' RevNo at row 6, cell 17.
            Assert.Equal({"Quality", "PF-SH7", "01"}, {rows(5)(11), rows(4)(17), rows(6)(17)})
            ' Cause rows are those after row 10 with all 19 cells and a cause in cell 6. OP 10
            ' comes first although its mode was added second. RPNs are 7 × 10 × 10 = 700, 9 × 7 ×
            ' 6 = 378 and 9 × 4 × 5 = 180, and the revised RPN is 8 × 3 × 4 = 96. Causes with no
            ' revised ratings show 0s, and a mode's second cause leaves the mode cells blank.
            Assert.Equal({"OD oversize|7||Insert worn|10|10|700|0|0|0|0",
                          "Journal undersize|9|CC|Wheel wear|7|6|378|8|3|4|96",
                          "|||Coolant drift|4|5|180|0|0|0|0"},
                         rows.Skip(10).Take(sheet2 - 10).Where(Function(r) r.Length = 19 AndAlso r(6) <> "").
                             Select(Function(r) String.Join("|", r(2), r(4), r(5), r(6), r(8), r(10), r(11), r(15), r(16), r(17), r(18))))
            ' History rows start four rows below its title and show document number, reason text
            ' and RevNo; reason 4 reads "Failure Mode(s) Added/Deleted".
            Assert.Equal({"PF-SH7|New FMEA|00", "PF-SH7|Failure Mode(s) Added/Deleted|01"},
                         rows.Skip(sheet2 + 4).Take(2).Select(Function(r) r(0) & "|" & r(2) & "|" & r(4)))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RPN_IsSeverityTimesOccurrenceTimesDetection_OverTheWholeRange_AndQuestionMarkWhileARatingIsMissing()
        FreshFolder()
        Dim ids = Part()
        ' Three modes on OP 20, in the order Unrated (severity 0), Worst (10) and Mild (4); the
        ' causes tab lists them in that order.
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Unrated", "SRatingV4", 0)
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Worst", "SRatingV4", 10)
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Mild", "SRatingV4", 4)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            ' Mode position 1 is Worst, with severity 10.
            ChooseMode(f, 1, 1)
            ' Occurrence 10 with detection still at position 0 counts as a missing rating, so the
            ' RPN is "?".
            f.cmbORatingVer4.SelectedIndex = 10
            Assert.Equal("?", f.lblRPN.Text)
            f.cmbDratingVer4.SelectedIndex = 10
            ' 10 × 10 × 10 = 1000, the top of the range.
            Assert.Equal("1000", f.lblRPN.Text)
            ' Setting a rating back to position 0 returns the RPN to "?".
            f.cmbORatingVer4.SelectedIndex = 0
            Assert.Equal("?", f.lblRPN.Text)

            f.lstFM2.SelectedIndex = 2
            Assert.Equal("4", f.txtSev.Text)
            ' Mild at the bottom of the rating range: 4 × 1 × 1 = 4.
            f.cmbORatingVer4.SelectedIndex = 1 : f.cmbDratingVer4.SelectedIndex = 1
            Assert.Equal("4", f.lblRPN.Text)
            f.lstFM2.SelectedIndex = 0
            f.cmbORatingVer4.SelectedIndex = 5 : f.cmbDratingVer4.SelectedIndex = 5
            ' Unrated has severity 0, so even occurrence and detection of 5 give "?".
            Assert.Equal("?", f.lblRPN.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RevisedRPN_FollowsTheRevisedRatings_AndShowsQuestionMarkWhileOneIsMissing()
        FreshFolder()
        Dim ids = Part()
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(2), "FM", "Journal undersize", "SRatingV4", 9)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            ChooseMode(f, 1, 0)
            f.cmbNewSRatingV4.SelectedIndex = 10 : f.cmbNewORatingV4.SelectedIndex = 9
            ' Two revised ratings are set and the third is still missing, so the revised RPN is
            ' "?".
            Assert.Equal("?", f.txtNewRPN.Text)
            f.cmbNewDRatingV4.SelectedIndex = 8
            ' 10 × 9 × 8 = 720; the mode's own severity 9 plays no part in this product.
            Assert.Equal("720", f.txtNewRPN.Text)
            f.cmbNewSRatingV4.SelectedIndex = 0
            ' A revised severity at position 0 brings back "?".
            Assert.Equal("?", f.txtNewRPN.Text)
        Finally
            f.Close()
        End Try
    End Sub
    <Fact>
    Public Sub ChoosingAFailureMode_WithNoSymbolsDefined_ShowsItWithNoMark()
        FreshFolder()
        Dim ids = Part()
        ' The mode sits on OP 10 (ids(1)), position 0 of the step list, and no SpChr rows exist.
        AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(1), "FM", "OD oversize", "FEPlant", "Rework", "SRatingV4", 7)
        Dim f = OpenChild(Of frmFMEA4)()
        Try
            ChoosePart(f, "SHAFT-7")
            f.TC1.SelectedIndex = 1
            Pump()
            f.lstOP2.SelectedIndex = 0
            Using answerer As New DialogAnswerer()
                ' The answerer checks that choosing a mode while no symbols are defined raises no
                ' message box.
                f.lstFM1.SelectedIndex = 0
                Assert.Empty(answerer.Messages)
            End Using
            ' With no symbols the mark shows "None", and the mode's text, plant effect and
            ' severity still load.
            Assert.Equal({"OD oversize", "Rework", "7", "None"}, {f.txtFM.Text, f.txtFE_Plant.Text, f.cmbSeverityV4.Text, f.cmbSCMark.Text})
        Finally
            f.Close()
        End Try
    End Sub
End Class
