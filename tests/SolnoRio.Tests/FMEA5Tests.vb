' PAP > PFMEA > FMEA VDA: frmFMEA5 opened as frmMain opens it and driven through its own controls;
' results are read from the window, the databases and the text the Excel stand-in writes.
Public Class FMEA5Tests

    ''' <summary>Part "SHAFT-7" of customer Acme (Pune) with steps 10 Turning and 20 Grinding; returns part, step 10, step 20.</summary>
    Private Shared Function PartWithSteps() As Integer()
        ' The customer row matches the part's Customer and custPlantLocation, which the window
        ' combines with the SCode in lbl8.
        Dim part = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "SHAFT-7", "PartName", "Drive shaft", "PartNo", "DS-700",
                          "Customer", "Acme", "custPlantLocation", "Pune", "F1", "Transmit torque")
        AddRow("08.Define.mdb", "Customers", "Name", "Acme", "Location", "Pune", "SCode", "AC-9")
        ' Steps are added as OP 10 and then OP 20; each returned value is the key that elements
        ' and modes use as OPRecordID.
        Dim turning = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 10, "OPName", "Turning", "Machine", "Lathe", "Function", "Turn OD")
        Dim grinding = AddRow("02.PFD.mdb", "ProcessSteps", "PartIDRecord", part, "OPNo", 20, "OPName", "Grinding", "Machine", "Grinder", "Function", "Grind seat")
        Return {part, turning, grinding}
    End Function

    ''' <summary>PartWithSteps plus an element and a failure mode (severities 6, 5, 8) on step 10; returns part, step 10, mode.</summary>
    Private Shared Function PartWithMode() As Integer()
        Dim ids = PartWithSteps()
        ' ElementType 1 is shown as "Operator(Man)" on the causes tab.
        AddRow("02.PFD.mdb", "Elements", "OPRecordID", ids(1), "ElementType", 1, "EleName", "Operator", "EleFunction", "Load bar")
        ' Severities 6, 5 and 8 give a highest severity of 8, the value the causes tab uses. Mark
        ' type 2 with value 9733 exports as ChrW(9733).
        Dim mode = AddRow("05.PFMEA1.mdb", "FModes", "OPRecordID", ids(1), "FM", "OD oversize", "FEPlant", "Rework", "FECustomer", "Fit problem",
                          "FEEndUser", "Noise", "S1", 6, "S2", 5, "S3", 8, "SCSymbolType", "2", "SCSymbolValue", "9733")
        ' Returns part, OP 10 and the mode; the OP 20 key is not passed on.
        Return {ids(0), ids(1), mode}
    End Function

    Private Shared Function Column(grid As DataGridView, col As Integer) As List(Of String)
        ' Rows whose first cell is Nothing or DBNull are skipped, such as a grid's blank last row,
        ' so only filled rows count; the chosen cell is read as text, empty for null.
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(0).Value IsNot Nothing AndAlso Not IsDBNull(r.Cells(0).Value)).
            Select(Function(r) Convert.ToString(r.Cells(col).Value)).ToList()
    End Function

    ''' <summary>
    ''' The rows of one sheet of the workbook the Excel stand-in wrote when it was shown (cells with
    ''' line breaks come quoted, as in Excel's tab-delimited text; a blank line ends the sheet).
    ''' </summary>
    Private Shared Function ExportedSheet(name As String) As List(Of String())
        Dim text = LastExportText()
        ' Skips the title "[name]" and its CR LF: the brackets and the line break add 4 characters
        ' to the name, so pos lands on the sheet's first cell. The title must be present in the
        ' text.
        Dim pos = text.IndexOf("[" & name & "]" & vbCrLf) + name.Length + 4
        ' cell collects the current cell, cells the current row, and quoted tells whether the scan
        ' is inside a quoted cell.
        Dim rows As New List(Of String()), cells As New List(Of String), cell As String = "", quoted As Boolean = False
        Do While pos < text.Length
            Dim ch = text(pos)
            ' Inside quotes, a doubled quote stands for one quote character: one is kept and the
            ' second half is skipped.
            If quoted AndAlso ch = """"c AndAlso pos + 1 < text.Length AndAlso text(pos + 1) = """"c Then
                cell &= ch : pos += 1
            ElseIf ch = """"c Then
                ' Any other quote opens or closes a quoted cell and is not kept.
                quoted = Not quoted
            ElseIf quoted OrElse (ch <> ControlChars.Tab AndAlso ch <> ControlChars.Cr) Then
                ' Inside quotes, tabs and line breaks belong to the cell; outside quotes, only
                ' characters other than tab and CR do.
                cell &= ch
            Else
                ' A tab or CR outside quotes ends the cell, and a CR also ends the row.
                cells.Add(cell) : cell = ""
                If ch = ControlChars.Cr Then
                    ' The extra step passes over the LF that follows the CR.
                    rows.Add(cells.ToArray()) : cells.Clear() : pos += 1
                    ' A next line that starts with CR is blank and ends the sheet; for example
                    ' "a", tab, "b", CR LF, CR LF yields one row {a, b} and stops.
                    If pos + 1 < text.Length AndAlso text(pos + 1) = ControlChars.Cr Then Exit Do
                End If
            End If
            pos += 1
        Loop
        Return rows
    End Function

    <Fact>
    Public Sub ChoosingAPart_ShowsHeaderCustomerRevisionsAndSteps_AndAnUnknownIDSaysSo()
        FreshFolder()
        ' Two revisions, with confidentiality 2 and 3, which the grid shows as Proprietary and
        ' Confidential.
        Dim part = PartWithSteps()(0)
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", part, "DocNo", "PF-1", "RevNo", "0", "Reason", "0", "EffDate", #1/5/2024#, "ConfiLevel", "2")
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", part, "DocNo", "PF-1", "RevNo", "1", "Reason", "5", "EffDate", #6/1/2024#, "ConfiLevel", "3")
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ' The part is chosen by clicking its grid row; the header fields are read after
            ' switching to tab 1.
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 1
            Pump()
            Assert.Equal("Drive shaft", f.txtPartName.Text)
            Assert.Equal("Acme" & vbCrLf & "Pune" & vbCrLf & "AC-9", f.lbl8.Text)
            ' Revision column 7 holds RevNo and column 10 the confidentiality text; the step
            ' grid's column 1 holds the OP numbers.
            Assert.Equal({"0", "1"}, Column(f.gridRev, 7))
            Assert.Equal({"Proprietary", "Confidential"}, Column(f.gridRev, 10))
            Assert.Equal({"10", "20"}, Column(f.gridOPNo, 1))

            ' An unknown ID typed and confirmed with Enter (character 13) gives exactly one
            ' message.
            Using answerer As New DialogAnswerer()
                f.txtPartID.Text = "NO-SUCH"
                PressKey(f.txtPartID, ChrW(13))
                Assert.Equal("PartID not found.", answerer.Messages.Single())
            End Using

            f.cmdHide.PerformClick()
            Assert.False(f.gridParts.Visible)
            f.cmdShow.PerformClick()
            Assert.True(f.gridParts.Visible)
            ' Tab 3, the failure-mode tab, lists the same two steps.
            f.TC1.SelectedIndex = 3
            Pump()
            Assert.Equal({"10", "20"}, f.lstOP2.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Revisions_AreSavedChosenDuplicatedAndDeleted_AndTheTeamPickerListsCFT()
        FreshFolder()
        PartWithSteps()
        AddRow("08.Define.mdb", "CFT", "Name", "Asha")
        AddRow("08.Define.mdb", "CFT", "Name", "Ravi")
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 1
            Pump()
            ' The team picker's check boxes are captioned from the CFT rows once the revision tab
            ' is open.
            Assert.Equal({"Asha", "Ravi"}, {f.cbCFT1.Text, f.cbCFT2.Text})
            f.cmdShowPnlCFT.PerformClick()
            f.cbCFT1.Checked = True : f.cbCFT2.Checked = True
            ' Checked names are joined with ", " in box order.
            f.cmdClosepnlCFT.PerformClick()
            Assert.Equal("Asha, Ravi", f.txtCFT.Text)

            f.txtDocNo.Text = "PF-1" : f.txtRevNo.Text = "0" : f.txtDetails.Text = "Initial"
            ' Confidentiality is stored as list position plus one: position 1 saves 2
            ' (Proprietary) and position 2 saves 3 (Confidential).
            f.cmbConfiLevel.SelectedIndex = 1
            f.txtFormatNo.Text = "QF-5" : f.txtFormatRevNo.Text = "2" : f.txtFormatEffDate.Text = "01/04/2024"
            f.cmdRevSave.PerformClick()
            ' A new revision keeps the document and format fields but clears RevNo.
            f.cmdRevNew.PerformClick()
            Assert.Equal({"PF-1", "QF-5", ""}, {f.txtDocNo.Text, f.txtFormatNo.Text, f.txtRevNo.Text})
            f.txtRevNo.Text = "1" : f.txtDetails.Text = "Causes added"
            f.cmbConfiLevel.SelectedIndex = 2
            f.cmdRevSave.PerformClick()
            ' The second revision saves no team, and both carry the same format number, format
            ' revision and date.
            Assert.Equal({"0|Asha, Ravi|2|QF-5|2|01/04/2024", "1||3|QF-5|2|01/04/2024"},
                         Query("03.Revision.mdb", "SELECT RevNo || '|' || IFNULL(CFT, '') || '|' || ConfiLevel || '|' || FormatNo || '|' || FormatRevNo || '|' || FormatEffDate FROM FMEARev5 ORDER BY AutoRecordNo"))
            Assert.Equal({"Proprietary", "Confidential"}, Column(f.gridRev, 10))

            ' Clicking the first revision reloads its fields before it is duplicated.
            ClickCell(f.gridRev, 0)
            Assert.Equal({"0", "Initial", "Proprietary"}, {f.txtRevNo.Text, f.txtDetails.Text, f.cmbConfiLevel.Text})
            f.cmdRevDuplicate.PerformClick()
            ' The duplicate is added as a third row.
            Assert.Equal(3, Column(f.gridRev, 7).Count)
            ' The third row, the copy, is chosen and deleted, which leaves revisions 0 and 1.
            ClickCell(f.gridRev, 2)
            Using answerer As New DialogAnswerer("Yes")
                f.cmdRevDelete.PerformClick()
            End Using
            Assert.Equal({"0", "1"}, Query("03.Revision.mdb", "SELECT RevNo FROM FMEARev5 ORDER BY AutoRecordNo"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StructureElements_AreListedPerStepSavedChosenAndDeleted()
        FreshFolder()
        PartWithSteps()
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 2
            Pump()
            ' Clicking a step fills its name, machine and function, and a panel message that
            ' begins with its OP number.
            ClickCell(f.gridOPNo, 0)
            Assert.Equal({"Turning", "Lathe", "Turn OD"}, {f.txtOpName.Text, f.txtMachine.Text, f.txtFn.Text})
            Assert.StartsWith("OP: 10 ", f.lblMsgPanel21.Text)
            f.cmdNewElement.PerformClick()
            ' The radio button decides ElementType: Machine saves 3 and Environment saves 5, and
            ' the grid shows the type's name.
            f.rbMachine.Checked = True : f.txtEleName.Text = "Spindle" : f.txtEleFunction.Text = "Rotate bar"
            f.cmdSaveElement.PerformClick()
            f.cmdNewElement.PerformClick()
            f.rbEnv.Checked = True : f.txtEleName.Text = "Coolant" : f.txtEleFunction.Text = "Cool tool"
            f.cmdSaveElement.PerformClick()
            Assert.Equal({"3|Spindle|Rotate bar", "5|Coolant|Cool tool"},
                         Query("02.PFD.mdb", "SELECT ElementType || '|' || EleName || '|' || EleFunction FROM Elements ORDER BY AutoRecordNo"))
            Assert.Equal({"Machine", "Environment"}, Column(f.GridElements, 1))

            ' Clicking an element row sets its radio button and name again, so it can be edited or
            ' deleted.
            ClickCell(f.GridElements, 0)
            Assert.True(f.rbMachine.Checked)
            Assert.Equal("Spindle", f.txtEleName.Text)
            Using answerer As New DialogAnswerer("Yes")
                f.cmdDeleteElement.PerformClick()
            End Using
            Assert.Equal({"Coolant"}, Query("02.PFD.mdb", "SELECT EleName FROM Elements"))
            Assert.Equal({"Environment"}, Column(f.GridElements, 1))
            ' Elements belong to a step, and OP 20 lists none.
            ClickCell(f.gridOPNo, 1)
            Assert.Empty(Column(f.GridElements, 1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FailureModes_AreCheckedSavedWithSeveritiesAndMark_ChosenDuplicatedAndDeletedWithCauses()
        FreshFolder()
        PartWithSteps()
        AddRow("08.Define.mdb", "SpChr", "Description", "Critical", "SymbolType", 0, "SymbolValue", "CC")
        ' The mark list holds "None" and then the SpChr descriptions in insertion order.
        AddRow("08.Define.mdb", "SpChr", "Description", "Star", "SymbolType", 1, "SymbolValue", "9733")
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 3
            Pump()
            f.lstOP2.SelectedIndex = 0
            f.cmdNewFM.PerformClick()
            ' A new mode saved with every entry blank is refused, and nothing is written.
            Using answerer As New DialogAnswerer()
                f.cmdSaveFM.PerformClick()
                Assert.Contains("entries are blank", answerer.Messages.Single())
            End Using
            Assert.Empty(Query("05.PFMEA1.mdb", "SELECT FM FROM FModes"))

            f.txtFM.Text = "OD oversize" : f.txtFE_Plant.Text = "Rework" : f.txtFE_Customer.Text = "Fit problem" : f.txtFE_EU.Text = "Noise"
            ' Each severity list's position equals the rating; the highest of 6, 5 and 8 is 8, and
            ' the description label describes that one, the end-user severity.
            f.cmbSeverity1.SelectedIndex = 6 : f.cmbSeverity2.SelectedIndex = 5 : f.cmbSeverity3.SelectedIndex = 8
            Assert.Equal("8", f.txtMaxSeverity.Text)
            Assert.StartsWith("End User Experience; Severity: 8" & vbCrLf & "A critical function", f.lblSevRating1.Text)
            Assert.Equal({"None", "Critical", "Star"}, f.cmbSCMark.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            ' Position 2 is Star; the label shows the description followed by the symbol in
            ' parentheses, and the saved type is position 2, not the row's SymbolType 1.
            f.cmbSCMark.SelectedIndex = 2
            Assert.Equal("Star (" & ChrW(9733) & ")", f.lblSCMark.Text)
            f.cmdSaveFM.PerformClick()
            Assert.Equal({"OD oversize|6|5|8|2|9733"}, Query("05.PFMEA1.mdb", "SELECT FM || '|' || S1 || '|' || S2 || '|' || S3 || '|' || SCSymbolType || '|' || SCSymbolValue FROM FModes"))

            ' Starting a new mode and then picking the saved one shows that the fields, the
            ' highest severity and the mark are reloaded from the row.
            f.cmdNewFM.PerformClick()
            f.lstFM1.SelectedIndex = 0
            Assert.Equal({"OD oversize", "8", "Star"}, {f.txtFM.Text, f.txtMaxSeverity.Text, f.cmbSCMark.Text})
            f.txtFE_Plant.Text = "Rework of shaft"
            ' Saving a loaded mode updates its row and keeps the mark type.
            f.cmdSaveFM.PerformClick()
            Assert.Equal({"Rework of shaft|2"}, Query("05.PFMEA1.mdb", "SELECT FEPlant || '|' || SCSymbolType FROM FModes"))

            f.cmdDuplicateFM.PerformClick()
            ' The copy is the newest FModes row, so the highest key finds it.
            Dim copy = CInt(Query("05.PFMEA1.mdb", "SELECT Max(AutoRecordNo) FROM FModes").Single())
            AddRow("06.PFMEA2.mdb", "FMCauses", "FMRecordID", copy, "FC", "Coolant low")
            Assert.Equal(2, f.lstFM1.Items.Count)
            f.lstFM1.SelectedIndex = 1
            ' The first answer confirms the delete and the second closes the report; the copy and
            ' its one cause are both removed.
            Using answerer As New DialogAnswerer("Yes", "OK")
                f.cmdDeleteFM.PerformClick()
            End Using
            Assert.Equal({"1", "0"}, {Query("05.PFMEA1.mdb", "SELECT Count(*) FROM FModes")(0), Query("06.PFMEA2.mdb", "SELECT Count(*) FROM FMCauses")(0)})
            Assert.Equal(1, f.lstFM1.Items.Count)

            ' The definitions button shows the browser and its close button and hides itself;
            ' closing reverses all three.
            f.cmdDefinitions.PerformClick()
            Assert.True(f.wb1.Visible And f.cmdCloseRTB.Visible)
            Assert.False(f.cmdDefinitions.Visible)
            f.cmdCloseRTB.PerformClick()
            Assert.False(f.wb1.Visible)
            Assert.True(f.cmdDefinitions.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Causes_AreRatedSavedChosenDuplicatedOptimisedAndDeleted()
        FreshFolder()
        PartWithMode()
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 4
            Pump()
            ' Choosing step 10 lists its elements, where type 1 appears as "Operator(Man)".
            f.lstOP3.SelectedIndex = 0
            Assert.Contains("Operator(Man)", f.lblElements.Text)
            f.lstFM2.SelectedIndex = 0
            ' The causes tab takes the mode's highest severity, 8.
            Assert.Equal("8", f.txtSev.Text)
            f.cmdNewFC.PerformClick()
            Using answerer As New DialogAnswerer()
                f.cmdSaveFC.PerformClick()
                Assert.Contains("entries are blank", answerer.Messages.Single())
            End Using

            f.txtFC.Text = "Tool wear" : f.txtPC.Text = "Tool life counter" : f.txtDC.Text = "Air gauge"
            ' Detection is set first, so each occurrence below is rated with severity 8 and
            ' detection 7; the description label then follows occurrence 7.
            f.cmbDrating.SelectedIndex = 7
            f.cmbORating.SelectedIndex = 7
            Assert.StartsWith("Occurrence :7" & vbCrLf & "Type of Control-Behavioral or Technical: Prevention controls somewhat", f.lblRatingCause1.Text)
            ' With severity 8 and detection 7, the occurrence alone moves the action priority.
            For Each c In {"4 H Red", "3 M Yellow", "1 L Green"}
                ' The number at the start of each case is both the list position and the rating;
                ' the name of the AP label's back colour is checked as well.
                f.cmbORating.SelectedIndex = CInt(c.Split(" "c)(0))
                Assert.Equal(c, f.cmbORating.Text & " " & f.lblAP.Text & " " & f.lblAP.BackColor.Name)
            Next
            f.cmbORating.SelectedIndex = 4
            ' The cause is saved with occurrence 4, which gives H.
            f.cmdSaveFC.PerformClick()
            Assert.Equal({"Tool wear|4|7"}, Query("06.PFMEA2.mdb", "SELECT FC || '|' || ORating || '|' || DRating FROM FMCauses"))

            ClickCell(f.gridCauses, 0)
            ' Reloading the saved cause recomputes its AP: 8, 4, 7 gives H, as in the table test.
            Assert.Equal({"Tool wear", "4", "7", "H"}, {f.txtFC.Text, f.cmbORating.Text, f.cmbDrating.Text, f.lblAP.Text})
            Assert.True(f.cmdDuplicateFC.Enabled)
            ' The copy gets "[Duplicated]" and becomes the chosen cause, so the next save changes
            ' it.
            f.cmdDuplicateFC.PerformClick()
            Assert.Equal({"Tool wear", "Tool wear[Duplicated]"}, Column(f.gridCauses, 1))
            Assert.Equal("Tool wear[Duplicated]", f.txtFC.Text)

            f.txtFC.Text = "Insert chipping"
            ' Status position 3 enables the optimisation fields and is saved as Opti_Status 3.
            f.cmbStatus.SelectedIndex = 3
            Assert.True(f.txtOpti_Actions.Enabled And f.cmbNewORating.Enabled)
            f.txtOpti_Actions.Text = "Grade changed"
            ' Revised ratings 5, 4, 7 give M on yellow.
            f.cmbNewSRating.SelectedIndex = 5 : f.cmbNewORating.SelectedIndex = 4 : f.cmbNewDRating.SelectedIndex = 7
            Assert.Equal({"M", "Yellow"}, {f.txtNewAP.Text, f.txtNewAP.BackColor.Name})
            f.cmdSaveFC.PerformClick()
            ' The original keeps status 0 and revised occurrence 0; only the copy changed.
            Assert.Equal({"Tool wear|0|0", "Insert chipping|3|4"},
                         Query("06.PFMEA2.mdb", "SELECT FC || '|' || Opti_Status || '|' || NewORating FROM FMCauses ORDER BY AutoRecordNo"))
            ' The revised AP comes from the revised ratings; the failure mode keeps its severity 8.
            ClickCell(f.gridCauses, 1)
            Assert.Equal({"Insert chipping", "H", "M"}, {f.txtFC.Text, f.lblAP.Text, f.txtNewAP.Text})
            ' A new cause still shows the mode's severity 8.
            f.cmdNewFC.PerformClick()
            Assert.Equal("8", f.txtSev.Text)

            ' Deleting the first row leaves only the edited copy, in both the database and the
            ' grid.
            ClickCell(f.gridCauses, 0)
            Using answerer As New DialogAnswerer("Yes")
                f.cmdDeleteFC.PerformClick()
            End Using
            Assert.Equal({"Insert chipping"}, Query("06.PFMEA2.mdb", "SELECT FC FROM FMCauses"))
            Assert.Equal({"Insert chipping"}, Column(f.gridCauses, 1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Export_WritesModesCausesRatingsAndAPs_AndTheRevisionHistory()
        FreshFolder()
        Dim ids = PartWithMode()
        ' The first cause is Completed, with revised ratings 8, 2, 3 and remarks; the second stays
        ' Open with no revised ratings.
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", ids(1), "FMRecordID", ids(2), "FC", "Insert chipping", "PC", "Counter", "DC", "Gauge", "ORating", 7, "DRating", 5,
               "Opti_Status", 3, "ActionsTaken", "Grade changed", "NewSRating", 8, "NewORating", 2, "NewDRating", 3, "Remarks", "Closed")
        AddRow("06.PFMEA2.mdb", "FMCauses", "OPRecordID", ids(1), "FMRecordID", ids(2), "FC", "Tool wear", "PC", "Counter", "DC", "Gauge", "ORating", 7, "DRating", 5, "Opti_Status", 0)
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", ids(0), "DocNo", "PF-1", "RevNo", "0", "Reason", "0", "EffDate", #1/5/2024#, "ConfiLevel", "2")
        ' The latest revision has confidentiality 3, which the sheet header prints as "
        ' Confidential" with a leading space.
        AddRow("03.Revision.mdb", "FMEARev5", "PartIDRecord", ids(0), "DocNo", "PF-1", "RevNo", "1", "Reason", "5", "EffDate", #6/1/2024#, "ConfiLevel", "3")
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ClickCell(f.gridParts, 0)
            f.TC1.SelectedIndex = 1
            Pump()
            ' The export runs from the revision tab once the part is chosen.
            f.cmdExcel.PerformClick()
            Dim sheet = ExportedSheet("FMEA VDA")
            Assert.Equal(" Confidential", sheet(4)(17))
            ' Row 7 is the first data row, and its first cell names the step as "OP #10
            ' [Turning]".
            Assert.Equal("OP #10 [Turning]", sheet(7)(0))
            ' Cells hold the mode, highest severity 8, cause, occurrence 7, detection 5, AP H and
            ' the mark character for value 9733.
            Assert.Equal({"OD oversize", "8", "Insert chipping", "7", "5", "H", ChrW(9733)}, {sheet(7)(4), sheet(7)(6), sheet(7)(7), sheet(7)(9), sheet(7)(11), sheet(7)(12), sheet(7)(13)})
            ' A completed cause shows its status, the revised 8, 2, 3, their AP L and the remarks.
            Assert.Equal({"Completed", "8", "2", "3", "L", "Closed"}, {sheet(7)(18), sheet(7)(21), sheet(7)(22), sheet(7)(23), sheet(7)(25), sheet(7)(26)})
            ' An Open cause after a Completed one shows "Open" and none of the completion columns, only column Y's "-" (no mark).
            Assert.Equal({"Tool wear", "H", "Open-"}, {sheet(8)(7), sheet(8)(12), String.Concat(sheet(8).Skip(18))})
            ' OP 20, which has no modes, follows on row 9.
            Assert.StartsWith("OP #20 [Grinding]", sheet(9)(0))
            Dim history = ExportedSheet("Revision History")
            ' History rows start three rows below the title; cell 2 holds the reason text and cell
            ' 7 the confidentiality, and reason 5 reads "Cause(s) Added/Deleted".
            Assert.Equal({"New FMEA|Proprietary", "Cause(s) Added/Deleted|Confidential"},
                         history.Skip(3).Take(2).Select(Function(r) r(2) & "|" & r(7)))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CalculateAP_FollowsTheActionPriorityTable()
        FreshFolder()
        ' No part is chosen: the AP works from the severity box and the two rating lists alone.
        Dim f = OpenChild(Of frmFMEA5)()
        Try
            ' Severity, occurrence, detection and the expected action priority.
            For Each c In {"1 10 10 L", "3 7 10 L", "3 8 4 L", "3 8 5 M", "5 3 10 L", "5 4 6 L", "5 4 7 M", "5 6 1 L", "5 6 2 M",
                           "5 8 4 M", "5 8 5 H", "8 1 10 L", "8 3 4 L", "8 3 5 M", "8 4 6 M", "8 4 7 H", "8 6 1 M", "8 6 2 H", "8 9 1 H",
                           "10 1 10 L", "10 3 4 L", "10 3 6 M", "10 3 7 H", "10 5 1 M", "10 5 2 H", "10 6 1 H", "0 5 5 ?", "9 0 5 ?", "9 5 0 ?"}
                ' Each case is severity, occurrence, detection and the expected AP. Pairs such as
                ' 5 4 6 L and 5 4 7 M sit on either side of a boundary, and the last three show
                ' that any rating of 0 gives "?".
                Dim v = c.Split(" "c)
                ' Both ratings go to position 0 before the severity changes, so no rating left
                ' over from the previous case is combined with the new severity.
                f.cmbORating.SelectedIndex = 0 : f.cmbDrating.SelectedIndex = 0
                f.txtSev.Text = v(0)
                f.cmbORating.SelectedIndex = CInt(v(1))
                f.cmbDrating.SelectedIndex = CInt(v(2))
                ' The failure message names the case and what the label showed.
                Assert.True(v(3) = f.lblAP.Text, c & " gave " & f.lblAP.Text)
            Next
        Finally
            f.Close()
        End Try
    End Sub
End Class
