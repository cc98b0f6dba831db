' The control plan window (C.Plan menu): each job is run as frmMain opens the window, through its
' own buttons, grids and keys; results are read from the window, the database and the export.
Public Class ControlPlanTests

    ''' <summary>A part with a customer, two steps and two revisions, plus a second part with nothing.</summary>
    Private Shared Function AddPart() As Integer()
        ' The part row below names this customer through Customer and custPlantLocation, and lbl8
        ' is expected to show this row's Name, Location and SCode on three lines.
        AddRow("08.Define.mdb", "Customers", "Name", "Acme Motors", "Location", "Pune", "SCode", "AM-101")
        ' The value AddRow returns is used as the record id that later rows point to through
        ' PartIDRecord, and it is also the first entry of the returned array.
        Dim part = AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "BRK-01", "PartName", "Bracket", "PartNo", "BR-100", "Customer", "Acme Motors", "custPlantLocation", "Pune", "PlantLocation", "Plant 1")
        ' ZZ-09 has no steps and no revisions, so choosing it checks that the step grid of the
        ' previous part is emptied.
        AddRow("01.PartBasics.mdb", "PartBasicData", "PartID", "ZZ-09", "PartName", "Other")
        ' The values returned for OP 10 and OP 20 become OPNoRecord in AddChars, so the order of
        ' these two rows matters there.
        Dim op10 = AddRow("02.PFD.mdb", "processsteps", "PartIDRecord", part, "OPNo", 10, "OPName", "Blanking", "Machine", "Press 1")
        Dim op20 = AddRow("02.PFD.mdb", "processsteps", "PartIDRecord", part, "OPNo", 20, "OPName", "Bending", "Machine", "Press 2")
        ' In the exported revision history, Reason 1 comes out as "Prototype" and Reason 2 as
        ' "Pre-Launch". The FormatEffDate text appears in the plan header after "Eff Date.:", and
        ' the revision test reads CB1 back as checked.
        AddRow("03.Revision.mdb", "cpRev", "PartIDRecord", part, "CPNo", "CP-7", "RevNo", "00", "EffDate", #1/5/2024#, "CPOrigDate", #1/5/2024#, "Reason", 1, "Details", "First issue", "CB1", 1, "CB2", 0, "CB3", 0, "CB4", 0, "FormatNo", "F-CP", "FormatRevNo", "3", "FormatEffDate", "01/01/2020")
        AddRow("03.Revision.mdb", "cpRev", "PartIDRecord", part, "CPNo", "CP-7", "RevNo", "01", "EffDate", #2/5/2024#, "CPOrigDate", #1/5/2024#, "Reason", 2, "Details", "OP 20 added", "CB1", 0, "CB2", 1, "CB3", 0, "CB4", 0, "KeyContactName", "R. Rao", "FormatNo", "F-CP", "FormatRevNo", "3", "FormatEffDate", "01/01/2020")
        ' Index 0 is the part, 1 is OP 10 and 2 is OP 20; AddChars depends on this order.
        Return {part, op10, op20}
    End Function

    ''' <summary>Raises a control's event as a user's action would, through its protected On... method.</summary>
    Private Shared Sub Raise(target As Control, method As String, e As EventArgs)
        ' The lookup uses the argument's runtime type with NonPublic, so it reaches protected
        ' overloads such as OnKeyPress(KeyPressEventArgs) or OnClick(EventArgs). When no method
        ' matches, m is Nothing and the Invoke below throws.
        Dim m = target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {e.GetType()}, Nothing)
        ' The same e object is passed in, so a handler that sets e.Handled is visible to the
        ' caller, and Key reads that flag.
        m.Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Key stands in for one typed character. The form's KeyPress handler runs first, and the text
    ''' changes only if that handler lets the character through.
    ''' </summary>
    Private Shared Sub Key(box As Control, c As Char)
        Dim e As New KeyPressEventArgs(c)
        Raise(box, "OnKeyPress", e)
        ' Raising OnKeyPress only fires the event and does not insert the character, so the
        ' character is appended here. Control characters such as ChrW(13) are never appended; they
        ' only reach the handler.
        If Not e.Handled AndAlso Not Char.IsControl(c) Then box.Text &= c
    End Sub

    ''' <summary>
    ''' Cell values go through Convert.ToString, and empty strings are then dropped, so blank or
    ''' Nothing cells, such as an empty trailing row, are not counted. For example, gridOPNo column
    ''' 1 gives {"10", "20"} for the part from AddPart.
    ''' </summary>
    Private Shared Function Column(grid As DataGridView, col As Integer) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(col).Value)).Where(Function(s) s <> "").ToList()
    End Function

    ''' <summary>
    ''' Row 0 of gridParts is BRK-01, because the parts are listed in the order they were added. The
    ''' function returns whatever SelectedPartRecord holds after the click.
    ''' </summary>
    Private Shared Function ChooseBracket(f As frmCP) As Integer
        ClickCell(f.gridParts, 0)
        Return SelectedPartRecord
    End Function

    ''' <summary>Fills the characteristic panel and presses Save.</summary>
    Private Shared Sub SaveChar(f As frmCP, chNo As String, type As Integer, text As String, spec As String)
        ' A save with only a number and a characteristic is refused with "Pl complete all
        ' entries", so every other box is filled here as well. Callers choose a part, click a step
        ' and press cmdNewCP before calling this.
        f.txtChNo.Text = chNo : f.cmbType.SelectedIndex = type
        f.txtCh.Text = text : f.txtSpec.Text = spec
        f.txtSampleSize.Text = "5" : f.txtFreq.Text = "Per shift" : f.txtControlMethod.Text = "SPC"
        f.txtRP.Text = "Stop" : f.txtOwner.Text = "Operator"
        f.cmdSaveCP.PerformClick()
    End Sub

    <Fact>
    Public Sub Part_IsChosenFromTheListOrByPartID()
        FreshFolder()
        AddPart()
        Dim f = OpenChild(Of frmCP)()
        Try
            ' Column 1 of gridParts holds the PartID, with the parts in the order they were added.
            Assert.Equal({"BRK-01", "ZZ-09"}, Column(f.gridParts, 1))
            ChooseBracket(f)
            Assert.Equal("Bracket", f.txtPartName.Text)
            Assert.Equal("BR-100", f.txtPartNo.Text)
            Assert.Equal("Acme Motors" & vbCrLf & "Pune" & vbCrLf & "AM-101", f.lbl8.Text)
            ' gridOPNo column 1 holds OPNo and GridRev column 3 holds RevNo, each in the order the
            ' rows were added.
            Assert.Equal({"10", "20"}, Column(f.gridOPNo, 1))
            Assert.Equal({"00", "01"}, Column(f.GridRev, 3))

            ' A part without steps clears the steps of the one before.
            f.txtPartID.Text = "ZZ-09"
            ' Enter in txtPartID loads the part typed in the box; the character itself is never
            ' added to the text.
            Key(f.txtPartID, ChrW(13))
            Assert.Equal("Other", f.txtPartName.Text)
            Assert.Empty(Column(f.gridOPNo, 1))
            Assert.True(f.gridOPNo.Enabled)
            ' Messages shown inside this block are collected in answerer.Messages, and exactly one
            ' is expected for the unknown PartID.
            Using answerer As New DialogAnswerer()
                f.txtPartID.Text = "NO-SUCH"
                Key(f.txtPartID, ChrW(13))
                Assert.Contains("PartID not found.", answerer.Messages.Single())
            End Using

            ' cmdHide and cmdShow switch whether gridParts is visible.
            f.cmdHide.PerformClick()
            Assert.False(f.gridParts.Visible)
            f.cmdShow.PerformClick()
            Assert.True(f.gridParts.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Revisions_AreAddedEditedDuplicatedAndDeleted()
        FreshFolder()
        AddPart()
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            f.TC1.SelectedTab = f.Revision
            ' A new revision takes CPNo and FormatNo from the part's existing revisions (CP-7 and
            ' F-CP).
            f.cmdRevNew.PerformClick()
            Assert.Equal("CP-7", f.txtCPNo.Text)
            Assert.Equal("F-CP", f.txtFormatNo.Text)
            f.txtCPRevNo.Text = "02"
            f.DtRevDate.Value = #3/5/2024#
            f.CB3.Checked = True
            ' Index 7 is stored as Reason 8, as the query below shows, so the stored reason is the
            ' list index plus one. This reason also enables txtECNo.
            f.cmbReasons.SelectedIndex = 7
            Assert.True(f.txtECNo.Enabled)
            f.txtECNo.Text = "EC-42" : f.txtDetails.Text = "Hole moved"
            f.txtKeyName.Text = "S. Iyer" : f.txtCustQAAppDate.Text = "QA ok 4/3"
            f.cmdRevSave.PerformClick()
            ' The || concatenation gives one string per row. The expected string holds Reason 8,
            ' the EC number, CB2 as 0 and CB3 as 1 from the checked box, and the free text of
            ' txtCustQAAppDate as CustQualApvlDate.
            Assert.Equal({"8|EC-42|0|1|QA ok 4/3"}, Query("03.Revision.mdb", "SELECT Reason || '|' || ECNo || '|' || CB2 || '|' || CB3 || '|' || CustQualApvlDate FROM cpRev WHERE RevNo = '02'"))
            Assert.Equal({"00", "01", "02"}, Column(f.GridRev, 3))

            ' Clicking row 0 loads revision 00 into the panel, so the next save changes that row
            ' instead of adding one. The query afterwards still finds three rows, with only the
            ' first one's contact changed.
            ClickCell(f.GridRev, 0)
            Assert.Equal("00", f.txtCPRevNo.Text)
            Assert.True(f.CB1.Checked)
            f.txtKeyName.Text = "A. Das"
            f.cmdRevSave.PerformClick()
            ' In AutoRecordNo order the rows are 00, 01 and 02; "R. Rao" comes from AddPart's row
            ' 01.
            Assert.Equal({"A. Das", "R. Rao", "S. Iyer"}, Query("03.Revision.mdb", "SELECT KeyContactName FROM cpRev ORDER BY AutoRecordNo"))

            ' The duplicate is a second row with RevNo 02, and the panel then shows its EC-42, not
            ' the 00 row that was just edited.
            f.cmdRevDuplicate.PerformClick()
            Assert.Equal({"00", "01", "02", "02"}, Column(f.GridRev, 3))
            Assert.Equal("EC-42", f.txtECNo.Text)
            Using answerer As New DialogAnswerer("Yes")
                ' "Yes" answers the delete confirmation. Afterwards one of the two 02 rows is gone
                ' and three rows remain.
                f.cmdRevDelete.PerformClick()
            End Using
            Assert.Equal({"00", "01", "02"}, Query("03.Revision.mdb", "SELECT RevNo FROM cpRev ORDER BY AutoRecordNo"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ControlPlanRows_AreSavedInOrderDuplicatedAndDeleted()
        FreshFolder()
        AddPart()
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            ' Row 0 of gridOPNo is OP 10, the step the new characteristics are saved under.
            ClickCell(f.gridOPNo, 0)
            Using answerer As New DialogAnswerer()
                f.cmdNewCP.PerformClick()
                f.txtChNo.Text = "1" : f.txtCh.Text = "Burr"
                f.cmdSaveCP.PerformClick()
                ' The refused save writes nothing, as the empty CP query after the block shows.
                Assert.Contains("Pl complete all entries", answerer.Messages.Single())
            End Using
            Assert.Empty(Query("04.CP.mdb", "SELECT AutoRecordNo FROM CP"))

            f.cmdNewCP.PerformClick()
            ' The arguments are the characteristic number, the cmbType index, the characteristic
            ' text and the specification.
            SaveChar(f, "1", 1, "Press tonnage", "40 T")
            f.cmdNewCP.PerformClick()
            SaveChar(f, "2", 0, "Hole dia", "10 mm")
            ' Product characteristics (type 1) come before process ones, then by number.
            Assert.Equal({"Hole dia"}, Column(f.GridCP, 2))
            Assert.Equal({"Press tonnage"}, Column(f.GridCP, 3))
            Assert.Equal({"2", "1"}, Column(f.GridCP, 1))

            ' Row 1 is Press tonnage; clicking it loads its text and its type index 1 into the
            ' panel.
            ClickCell(f.GridCP, 1)
            Assert.Equal("Press tonnage", f.txtCh.Text)
            Assert.Equal(1, f.cmbType.SelectedIndex)
            ' The copy is saved at once as a third CP row, with "[Duplicated]" appended to the
            ' characteristic.
            f.cmdDuplicateCP.PerformClick()
            Assert.Equal("Press tonnage[Duplicated]", f.txtCh.Text)
            Assert.Equal(3, Query("04.CP.mdb", "SELECT AutoRecordNo FROM CP").Count)
            Using answerer As New DialogAnswerer("Yes")
                ' The delete removes the copy loaded in the panel, leaving the first two rows in
                ' the order they were saved.
                f.cmdDeleteCP.PerformClick()
            End Using
            Assert.Equal({"Press tonnage", "Hole dia"}, Query("04.CP.mdb", "SELECT Char FROM CP ORDER BY AutoRecordNo"))

            f.txtChNo.Text = ""
            ' txtChNo's handler refuses the letter and lets the digit through, so typing "a" then
            ' "4" into an empty box leaves "4".
            Key(f.txtChNo, "a"c) : Key(f.txtChNo, "4"c)
            Assert.Equal("4", f.txtChNo.Text)
            ' A click on txtChNo shows lblInteger.
            Raise(f.txtChNo, "OnClick", EventArgs.Empty)
            Assert.True(f.lblInteger.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SCMarkAndEvaluationMethod_ComeFromDefineAndAreStored()
        FreshFolder()
        AddPart()
        ' With SymbolType 0 the value is the character itself ("S"). With SymbolType 1 the value
        ' is a character code stored as text ("9670"), which the window shows through ChrW, as the
        ' checks below expect.
        AddRow("08.Define.mdb", "SpChr", "Description", "Safety", "SymbolType", 0, "SymbolValue", "S")
        AddRow("08.Define.mdb", "SpChr", "Description", "Critical", "SymbolType", 1, "SymbolValue", "9670")
        AddRow("08.Define.mdb", "EvaluationMethods", "Name", "Vernier")
        AddRow("08.Define.mdb", "EvaluationMethods", "Name", "CMM")
        Dim f = OpenChild(Of frmCP)()
        Try
            ' cmbSCMark puts "None" before the SpChr descriptions, so index 2 is "Critical".
            ' cmbEMethods lists only the method names, in the order they were added.
            Assert.Equal({"None", "Safety", "Critical"}, f.cmbSCMark.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            Assert.Equal({"Vernier", "CMM"}, f.cmbEMethods.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            ChooseBracket(f)
            ClickCell(f.gridOPNo, 0)
            f.cmdNewCP.PerformClick()
            f.cmbSCMark.SelectedIndex = 2
            ' lblSCMark shows the description with the symbol in parentheses, turning code 9670
            ' into its character.
            Assert.Equal("Critical (" & ChrW(9670) & ")", f.lblSCMark.Text)
            f.cmbEMethods.SelectedIndex = 1
            SaveChar(f, "1", 0, "Hole dia", "10 mm")
            ' SCSymbolType is stored as the cmbSCMark index (2), not as SpChr's SymbolType (1),
            ' and the symbol is kept as the code text "9670".
            Assert.Equal({"2|9670|CMM"}, Query("04.CP.mdb", "SELECT SCSymbolType || '|' || SCSymbolValue || '|' || EvMethod FROM CP"))
            ' GridCP column 5 shows the mark as a character, not as its code.
            Assert.Equal({ChrW(9670).ToString()}, Column(f.GridCP, 5))

            ' Editing a saved row keeps its mark and method, which are shown in their lists.
            f.cmdNewCP.PerformClick()
            ' After cmdNewCP, clicking row 0 reloads the saved row and sets both lists from its
            ' stored values. The save below then updates that same row, so one row remains with
            ' the new spec.
            ClickCell(f.GridCP, 0)
            Assert.Equal(2, f.cmbSCMark.SelectedIndex)
            Assert.Equal("CMM", f.cmbEMethods.SelectedItem)
            f.txtSpec.Text = "10.5 mm"
            f.cmdSaveCP.PerformClick()
            Assert.Equal({"2|9670|CMM|10.5 mm"}, Query("04.CP.mdb", "SELECT SCSymbolType || '|' || SCSymbolValue || '|' || EvMethod || '|' || Spec FROM CP"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PickLists_FillTheControlMethodAndReactionPlanBoxes()
        FreshFolder()
        AddPart()
        ' The ControlMethods names become the captions of cbCM1, cbCM2 and cbCM3, in the order
        ' they were added. With no fourth name, cbCM4 stays hidden.
        For Each name In {"SPC", "Poka-yoke", "Visual"}
            AddRow("08.Define.mdb", "ControlMethods", "Name", name)
        Next
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            ClickCell(f.gridOPNo, 0)
            Assert.Equal("Visual", f.cbCM3.Text)
            f.cmdShowpnlCM.PerformClick()
            Assert.True(f.pnlCM.Visible)
            Assert.False(f.cbCM4.Visible)
            f.cbCM1.Checked = True : f.cbCM3.Checked = True
            ' Closing the panel joins the checked captions in box order with ", " into
            ' txtControlMethod, then unchecks the boxes.
            f.cmdClosepnlCM.PerformClick()
            Assert.Equal("SPC, Visual", f.txtControlMethod.Text)
            Assert.False(f.pnlCM.Visible)
            Assert.False(f.cbCM1.Checked)

            f.cmdShowpnlRP.PerformClick()
            f.cbRP1.Checked = True : f.cbRP7.Checked = True
            f.cmdClosepnlRP.PerformClick()
            ' No reaction-plan rows are added to 08.Define.mdb, so the expected text is built from
            ' the window's own captions, joined the same way.
            Assert.Equal(f.cbRP1.Text & ", " & f.cbRP7.Text, f.txtRP.Text)

            ' cmdClean1 empties txtControlMethod and cmdClean2 empties txtRP.
            f.cmdClean1.PerformClick()
            f.cmdClean2.PerformClick()
            Assert.Equal("", f.txtControlMethod.Text)
            Assert.Equal("", f.txtRP.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SymbolKeys_GoIntoTheSpecificationAtTheCursor()
        FreshFolder()
        AddPart()
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            ClickCell(f.gridOPNo, 0)
            f.txtSpec.Text = "A=10 mm"
            ' Position 4 is just after "A=10", so ² gives "A=10² mm". Then ± at position 0 gives
            ' "±A=10² mm", and ³ at the end gives "±A=10² mm³".
            f.txtSpec.SelectionStart = 4
            f.txtPower2.PerformClick()
            f.txtSpec.SelectionStart = 0
            f.cmdPlusMinus.PerformClick()
            f.txtSpec.SelectionStart = f.txtSpec.TextLength
            f.txtPower3.PerformClick()
            ' The cursor is not moved again, yet ° and µ follow ³, so each button leaves the
            ' cursor just after the character it inserted.
            f.cmdDegree.PerformClick()
            f.cmdMu.PerformClick()
            Assert.Equal("±A=10² mm³°µ", f.txtSpec.Text)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>The part of AddPart with three characteristics on its two steps, two of them product ones.</summary>
    Private Shared Sub AddChars()
        ' ids holds the part, OP 10 and OP 20, in that order.
        Dim ids = AddPart()
        ' Die clearance is CharNo 2 with CharType 2 and is added before CharNo 1 on the same step.
        ' The exports still list CharNo 1 first, and the product audit leaves this row out.
        AddRow("04.CP.mdb", "CP", "PartIDRecord", ids(0), "OPNoRecord", ids(1), "CharNo", 2, "CharType", 2, "Char", "Die clearance", "Spec", "0.1 mm", "SCSymbolType", "0", "EvMethod", "Feeler", "SampleSize", "1", "Frequency", "Per set-up", "ControlMethod", "Set-up check", "ReactionPlan", "Reset die", "Owner", "Setter", "EPNo", "None")
        AddRow("04.CP.mdb", "CP", "PartIDRecord", ids(0), "OPNoRecord", ids(1), "CharNo", 1, "CharType", 1, "Char", "Blank width", "Spec", "50±0.2", "SCSymbolType", "1", "SCSymbolValue", "S", "EvMethod", "Vernier", "SampleSize", "5", "Frequency", "Hourly", "ControlMethod", "SPC", "ReactionPlan", "Stop", "Owner", "Operator", "EPNo", "EP-3")
        ' An SCSymbolType "2" row with the code "9670" is exported as the character, while the
        ' SCSymbolType "1" row above is exported with its "S" as it is.
        AddRow("04.CP.mdb", "CP", "PartIDRecord", ids(0), "OPNoRecord", ids(2), "CharNo", 1, "CharType", 1, "Char", "Bend angle", "Spec", "90°±1°", "SCSymbolType", "2", "SCSymbolValue", "9670", "EvMethod", "Protractor", "SampleSize", "3", "Frequency", "Per lot", "ControlMethod", "Gauge", "ReactionPlan", "Segregate", "Owner", "Inspector", "EPNo", "None")
    End Sub

    ''' <summary>The rows of one sheet of the workbook the Excel stand-in wrote when it was shown.</summary>
    Private Shared Function ExportedSheet(name As String) As List(Of String())
        ' LastExportText holds the whole workbook: sheets are separated by a blank line, and each
        ' sheet starts with a "[name]" line.
        Dim text = LastExportText()
        ' Single throws when no block, or more than one, starts with that header, so a missing or
        ' repeated sheet fails the test.
        Dim block = text.Split({vbCrLf & vbCrLf}, StringSplitOptions.None).Single(Function(b) b.StartsWith("[" & name & "]"))
        ' Skip(1) drops the header line, and each row is split on tabs. Row and cell indexes
        ' therefore count from 0 within the sheet.
        Return block.Split({vbCrLf}, StringSplitOptions.None).Skip(1).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
    End Function

    <Fact>
    Public Sub ExportCP_WritesThePlanAndItsRevisionHistory()
        FreshFolder()
        AddChars()
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            f.TC1.SelectedTab = f.Revision
            ' With cbPrintEPNo checked, the plan gets the "Error Proof #" column: its header is at
            ' row 9, cell 14, and EP-3 is in cell 14 of the first data row.
            f.cbPrintEPNo.Checked = True
            f.cmdExportCP.PerformClick()
            Dim plan = ExportedSheet("Control Plan")
            Assert.Equal("Error Proof #", plan(9)(14))
            Assert.Equal("CP-7", plan(3)(15))
            Assert.Equal("Eff Date.:01/01/2020", plan(2)(15))
            ' Row 11 is the first data row, OP 10 with CharNo 1. CharType 1 text goes in cell 5,
            ' cells 6 and 7 are empty, and the S mark is in cell 8.
            Assert.Equal({"10", "Blanking", "", "Press 1", "1", "Blank width", "", "", "S", "50±0.2", "Vernier", "5", "Hourly", "SPC", "EP-3", "Stop", "Operator"}, plan(11))
            ' The CharType 2 row's text goes in cell 6, not cell 5.
            Assert.Equal("Die clearance", plan(12)(6))
            Assert.Equal({"20", "Bending", "", "Press 2", "1", "Bend angle", "", "", ChrW(9670).ToString()}, plan(13).Take(9))
            Dim history = ExportedSheet("Revision History")
            ' The history rows start at row 3, one per revision in RevNo order, with the reason
            ' first.
            Assert.Equal({"Prototype", "CP-7", "00"}, history(3).Take(3))
            Assert.Equal({"Pre-Launch", "CP-7", "01"}, history(4).Take(3))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExportCAidsAndProductAudit_ListTheCharacteristics()
        FreshFolder()
        AddChars()
        Dim f = OpenChild(Of frmCP)()
        Try
            ChooseBracket(f)
            f.TC1.SelectedTab = f.Revision
            f.cmdExportCAids.PerformClick()
            Dim aids = ExportedSheet("Control Aids")
            ' The Control Aids rows start at row 4, ordered by step and then by CharNo, and they
            ' include every characteristic whatever its type.
            Assert.Equal({"10", "Blanking", "1", "Blank width", "50±0.2", "Vernier", "SPC", "EP-3"}, aids(4))
            Assert.Equal({"10", "Blanking", "2", "Die clearance", "0.1 mm", "Feeler", "Set-up check", "None"}, aids(5))
            Assert.Equal({"20", "Bending", "1", "Bend angle", "90°±1°", "Protractor", "Gauge", "None"}, aids(6))

            f.cmdProductAudit.PerformClick()
            Dim audit = ExportedSheet("Product Audit")
            ' The Product Audit numbers its rows from 1, starting at row 5, and lists only the
            ' CharType 1 rows.
            Assert.Equal({"1", "10", "1", "Blank width", "50±0.2", "S", "Vernier", "5"}, audit(5).Take(8))
            Assert.Equal({"2", "20", "1", "Bend angle", "90°±1°", ChrW(9670).ToString(), "Protractor", "3"}, audit(6).Take(8))
            Assert.DoesNotContain(audit, Function(r) r.Contains("Die clearance"))
        Finally
            f.Close()
        End Try
    End Sub
End Class
