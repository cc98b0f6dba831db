Imports System.Management
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

#Region "Events"

    Private Sub cmdExportCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportCP.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part")
            Exit Sub
        End If
        'Retrieve Process Sheets Numbers	
        If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then rsOPNos.Close() : If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()
        ' Both statements after Then on the line above belong to one single-line If, so CN2 is
        ' closed only when rsOPNos was open. ConnectCN2 then opens the connection used for the
        ' steps query.
        Call ConnectCN2()
        ' Steps are ordered by opno so the sheet lists operations in process order. The same query
        ' runs again just before the step rows are written.
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        '****Excel application intialisations 
        lblMsg2.Text = "Creating excel sheet. Pl wait"
        ' Creates a new Excel instance with a fresh workbook, which is not visible until the end.
        ' The first sheet becomes the Control Plan sheet, and the revision sheet is added later.
        ExcelApp = New Excel.Application
        Try
        ExcelWorkbook = ExcelApp.Workbooks.Add
        ExcelWS1 = TryCast(ExcelWorkbook.Sheets.Item(1), Excel.Worksheet)

        ' Screen updates, automatic recalculation and alert dialogs are switched off while the
        ' many merges and cell writes run. All three are restored just before Excel is made
        ' visible.
        ExcelApp.ScreenUpdating = False
        ExcelApp.Calculation = XlCalculation.xlCalculationManual
        ExcelApp.DisplayAlerts = False
        'Sheet properties
        ExcelWS1.Name = "Control Plan"
        ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
        ' Turning off system separators and forcing "." keeps the decimal point the same under any
        ' Windows regional setting. The same two settings are applied again for the revision
        ' sheet.
        ExcelApp.UseSystemSeparators = False
        ExcelApp.DecimalSeparator = "."
        ' InchesToPoints converts to the point units PageSetup uses, so 0.5 inch becomes 36 points
        ' and 1 inch becomes 72 points.
        ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
        ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)
        'A4 L: 297; W:210 mm

        ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

        ' Widths are in Excel character units. Columns A to P form the plan grid, and checking
        ' cbPrintEPNo adds column Q.
        ExcelWS1.Columns("A:A").ColumnWidth = 8
        ExcelWS1.Columns("B:B").ColumnWidth = 8
        ExcelWS1.Columns("C:C").ColumnWidth = 6
        ExcelWS1.Columns("D:D").ColumnWidth = 16
        ExcelWS1.Columns("E:E").ColumnWidth = 6
        ExcelWS1.Columns("F:F").ColumnWidth = 12
        ExcelWS1.Columns("G:G").ColumnWidth = 6
        ExcelWS1.Columns("H:H").ColumnWidth = 6
        ExcelWS1.Columns("I:I").ColumnWidth = 8
        ExcelWS1.Columns("J:J").ColumnWidth = 12
        ExcelWS1.Columns("K:K").ColumnWidth = 16
        ExcelWS1.Columns("L:L").ColumnWidth = 6
        ExcelWS1.Columns("M:M").ColumnWidth = 10
        ExcelWS1.Columns("N:N").ColumnWidth = 14
        ' With the error proof column, O holds the error proof number, P the action and Q the
        ' owner. Without it, O is the action and P the owner, which is why O and P take widths 18
        ' and 12 here.
        If cbPrintEPNo.Checked Then
            ExcelWS1.Columns("O:O").ColumnWidth = 10
            ExcelWS1.Columns("P:P").ColumnWidth = 18
            ExcelWS1.Columns("Q:Q").ColumnWidth = 12
        Else
            ExcelWS1.Columns("O:O").ColumnWidth = 18
            ExcelWS1.Columns("P:P").ColumnWidth = 12
        End If
        'Merge cells
        ExcelWS1.Range("A1:B3").Merge()
        ' Row 3 carries the four stage labels, each followed by one tick cell: C3:D3 then E3, F3
        ' then G3, H3:I3 then J3, and K3 then L3. The cell from M3 widens to O3 when column Q is
        ' present.
        ExcelWS1.Range("C3:D3").Merge()
        ExcelWS1.Range("H3:I3").Merge()
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("M3:N3").Merge()
        Else
            ExcelWS1.Range("M3:O3").Merge()
        End If
        ' The title block in rows 1 and 2 spans from C up to the format box. The format number,
        ' revision and date labels sit in the two right-most columns: P:Q with the error proof
        ' column, otherwise O:P.
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("C1:N2").Merge()
            ExcelWS1.Range("O1:P1").Merge()
            ExcelWS1.Range("O2:P2").Merge()
            ExcelWS1.Range("O3:P3").Merge()
        Else
            ExcelWS1.Range("C1:O2").Merge()
            ExcelWS1.Range("P1:Q1").Merge()
            ExcelWS1.Range("P2:Q2").Merge()
            ExcelWS1.Range("P3:Q3").Merge()
        End If

        ' Rows 4 to 8 form five lines of label and value pairs. A:B labels have C:E values, F:H
        ' labels have I:K values, and L:N (or L:O) labels have O:P (or P:Q) values.
        ExcelWS1.Range("A4:B4").Merge()
        ExcelWS1.Range("A5:B5").Merge()
        ExcelWS1.Range("A6:B6").Merge()
        ExcelWS1.Range("A7:B7").Merge()
        ExcelWS1.Range("A8:B8").Merge()
        ExcelWS1.Range("C4:E4").Merge()
        ExcelWS1.Range("C5:E5").Merge()
        ExcelWS1.Range("C6:E6").Merge()
        ExcelWS1.Range("C7:E7").Merge()
        ExcelWS1.Range("C8:E8").Merge()
        ExcelWS1.Range("F4:H4").Merge()
        ExcelWS1.Range("F5:H5").Merge()
        ExcelWS1.Range("F6:H6").Merge()
        ExcelWS1.Range("F7:H7").Merge()
        ExcelWS1.Range("F8:H8").Merge()
        ExcelWS1.Range("I4:K4").Merge()
        ExcelWS1.Range("I5:K5").Merge()
        ExcelWS1.Range("I6:K6").Merge()
        ExcelWS1.Range("I7:K7").Merge()
        ExcelWS1.Range("I8:K8").Merge()
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("L4:N4").Merge()
            ExcelWS1.Range("L5:N5").Merge()
            ExcelWS1.Range("L6:N6").Merge()
            ExcelWS1.Range("L7:N7").Merge()
            ExcelWS1.Range("L8:N8").Merge()
            ExcelWS1.Range("O4:P4").Merge()
            ExcelWS1.Range("O5:P5").Merge()
            ExcelWS1.Range("O6:P6").Merge()
            ExcelWS1.Range("O7:P7").Merge()
            ExcelWS1.Range("O8:P8").Merge()
        Else
            ExcelWS1.Range("L4:O4").Merge()
            ExcelWS1.Range("L5:O5").Merge()
            ExcelWS1.Range("L6:O6").Merge()
            ExcelWS1.Range("L7:O7").Merge()
            ExcelWS1.Range("L8:O8").Merge()
            ExcelWS1.Range("P4:Q4").Merge()
            ExcelWS1.Range("P5:Q5").Merge()
            ExcelWS1.Range("P6:Q6").Merge()
            ExcelWS1.Range("P7:Q7").Merge()
            ExcelWS1.Range("P8:Q8").Merge()
        End If
        ' Rows 9 to 11 are a three-row column header. Cells with a sub-heading in row 10 are
        ' split, while the rest span all three rows. E9:H9 groups number, product and process, and
        ' J9 spans the method columns up to N, or O when column Q exists.
        ExcelWS1.Range("A9:A11").Merge()
        ExcelWS1.Range("B9:C11").Merge()
        ExcelWS1.Range("D9:D11").Merge()
        ExcelWS1.Range("E9:H9").Merge()
        ExcelWS1.Range("E10:E11").Merge()
        ExcelWS1.Range("F10:F11").Merge()
        ExcelWS1.Range("G10:H11").Merge()
        ExcelWS1.Range("I9:I11").Merge()
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("J9:N9").Merge()
        Else
            ExcelWS1.Range("J9:O9").Merge()
        End If
        ExcelWS1.Range("J10:J11").Merge()
        ExcelWS1.Range("K10:K11").Merge()
        ' Sample spans L10:M10 in row 10 only, because row 11 below it holds separate Size and
        ' Frequency sub-headings.
        ExcelWS1.Range("L10:M10").Merge()
        ExcelWS1.Range("N10:N11").Merge()
        ' Each trailing column (error proof, action, owner) gets its own row 10 to 11 merge, so
        ' there is one extra merge when column Q exists.
        If cbPrintEPNo.Checked = True Then
            ExcelWS1.Range("O10:O11").Merge()
            ExcelWS1.Range("P10:P11").Merge()
            ExcelWS1.Range("Q10:Q11").Merge()
        Else
            ExcelWS1.Range("O10:O11").Merge()
            ExcelWS1.Range("P10:P11").Merge()
        End If

        'Cell Alignment
        Dim rctRange As Excel.Range
        ' The range covers rows 1 to 3 of the middle block, so the title and the stage labels are
        ' bold, 14 point and centred.
        If cbPrintEPNo.Checked = False Then
            rctRange = ExcelWS1.Range("C1:N3")
        Else
            rctRange = ExcelWS1.Range("C1:O3")
        End If
        rctRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
        rctRange.VerticalAlignment = XlVAlign.xlVAlignCenter
        rctRange.Font.Bold = True
        rctRange.Font.Size = 14
        'Set Titles
        lblMsg2.Text = "Writing Titles. Pl wait"
        ' Header label and value cells are left and top aligned with wrapping. Long labels such as
        ' the approval dates wrap inside their merged cells instead of spilling over.
        If cbPrintEPNo.Checked = False Then
            rctRange = ExcelWS1.Range("A4:P8")
        Else
            rctRange = ExcelWS1.Range("A4:Q8")
        End If
        rctRange.HorizontalAlignment = XlHAlign.xlHAlignLeft
        rctRange.VerticalAlignment = XlVAlign.xlVAlignTop
        rctRange.WrapText = True

        If cbPrintEPNo.Checked = False Then
            rctRange = ExcelWS1.Range("A9:P11")
        Else
            rctRange = ExcelWS1.Range("A9:Q11")
        End If
        rctRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
        rctRange.VerticalAlignment = XlVAlign.xlVAlignCenter
        rctRange.WrapText = True
        ' The same colour value is reused for the column-header band and for the M3 header cell.
        ' VB's RGB packs red in the low byte, which is the layout Excel's Interior.Color expects.
        Dim myLightYellow As Integer = RGB(230, 230, 250)
        rctRange.Interior.Color = myLightYellow
        rctRange.Font.Bold = True
        If cbPrintEPNo.Checked = False Then
            rctRange = ExcelWS1.Range("M3:N3")
        Else
            rctRange = ExcelWS1.Range("M3:O3")
        End If
        rctRange.Interior.Color = myLightYellow

        'Add border style to merged cell (Before setvalues to avoid Merge cells problem)
        If cbPrintEPNo.Checked = False Then
            ' Borders cover the whole header block from A1 to the last column of row 11. Step rows
            ' get their own borders as each step is written.
            rctRange = ExcelWS1.Range("A1:P11")
        Else
            rctRange = ExcelWS1.Range("A1:Q11")
        End If
        ApplyCustomBorder(rctRange)

        'Set values after merging the cells
        ExcelWS1.Range("C1").Value = "Control Plan"
        ' Each value goes to the top-left cell of its merged range, where Excel shows a merged
        ' range's content.
        ExcelWS1.Range("C3").Value = "Prototype"
        ExcelWS1.Range("F3").Value = "Pre-Launch"
        ExcelWS1.Range("H3").Value = "Safe Launch"
        ExcelWS1.Range("K3").Value = "Production"
        ' The format labels follow the format box, so they go to column O or column P depending on
        ' whether column Q exists.
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("O1").Value = "Format No."
            ExcelWS1.Range("O2").Value = "Format Rev No.:"
            ExcelWS1.Range("O3").Value = "Eff Date"

        Else
            ExcelWS1.Range("P1").Value = "Format No."
            ExcelWS1.Range("P2").Value = "Format Rev No.:"
            ExcelWS1.Range("P3").Value = "Ef fDate"
        End If

        ' Labels fill A4 to A8, the anchors of the A:B merges. F4 to F8 and L4 to L8 label the
        ' other two pairs.
        ExcelWS1.Range("A4").Value = "Supplier Plant"
        ExcelWS1.Range("A5").Value = "Part Name"
        ExcelWS1.Range("A6").Value = "Part No.:"
        ExcelWS1.Range("A7").Value = "Key Contact"
        ExcelWS1.Range("A8").Value = "Key Contact Phone"
        ExcelWS1.Range("F4").Value = "Customer"
        ExcelWS1.Range("F5").Value = "Supplier Code"
        ExcelWS1.Range("F6").Value = "Customer Part No."
        ExcelWS1.Range("F7").Value = "Cust. Part Rev #"
        ExcelWS1.Range("F8").Value = "Other Approval/Date (If Req'd.)"
        ExcelWS1.Range("L4").Value = "Control Plan #"
        ExcelWS1.Range("L5").Value = "Original Date"
        ExcelWS1.Range("L6").Value = "Control plan Rev No. Date"
        ExcelWS1.Range("L7").Value = "Customer Quality Appl Date(If Req’d)"
        ExcelWS1.Range("L8").Value = "Customer Engg App lDate (If Req'd)"

        ' Heading texts go into the anchor cell of each row 9 to 11 merge. The reaction plan
        ' heading moves to P9 when the error proof column is printed.
        ExcelWS1.Range("A9").Value = "Process No."
        ExcelWS1.Range("B9").Value = "Process Name/ Operation Description"
        ExcelWS1.Range("D9").Value = "Machine. Device Jig, Tools for Mfg."
        ExcelWS1.Range("E9").Value = "Characteristics"
        ExcelWS1.Range("I9").Value = "Spl Char.c Class"
        ExcelWS1.Range("J9").Value = " Method"
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("O9").Value = "Reaction Plan"
        Else
            ExcelWS1.Range("P9").Value = "Reaction Plan"
        End If

        ExcelWS1.Range("E10").Value = "No."
        ExcelWS1.Range("F10").Value = "Product"
        ExcelWS1.Range("G10").Value = "Process"
        ExcelWS1.Range("J10").Value = "Spec./Tolerance"
        ExcelWS1.Range("K10").Value = "Evaluation/Measurement Technique"
        ExcelWS1.Range("L10").Value = "Sample"
        ExcelWS1.Range("N10").Value = "Control Method"
        If cbPrintEPNo.Checked = False Then
            ExcelWS1.Range("O10").Value = "Action "
            ExcelWS1.Range("P10").Value = "Owner/Responsible"
        Else
            ExcelWS1.Range("O10").Value = "Error Proof #"
            ExcelWS1.Range("P10").Value = "Action"
            ExcelWS1.Range("Q10").Value = "Owner/Responsible"
        End If

        'Control Setting Header
        ExcelWS1.Range("L11").Value = "Size"
        ' L11 and M11 split the Sample heading into size and frequency. These match the SampleSize
        ' and Frequency fields written to columns 12 and 13 for each characteristic.
        ExcelWS1.Range("M11").Value = "Frequency   "

        '***Setup the CP Header
        'Print the CP Header data from Parts table
        If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close() : If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
        ' Same single-line If pattern as for CN2: CN1 is closed only when rsParts was open. It is
        ' then reopened for the part master query keyed by AutoRecordNo.
        Call ConnectCN1()
        QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
        rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        'Customise the excel print format
        If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
            ' Cells(4, 3) is C4, the value cell beside Supplier Plant. OrgName, MyCustName and
            ' MyCustSCode are written as they stand, with no database read here.
            ExcelWS1.Cells(4, 3) = OrgName          'Supplier Name
            If Not IsDBNull(rsParts.Fields("PartName").Value) Then
                If rsParts.Fields("PartName").Value <> "" Then
                    ExcelWS1.Cells(5, 3) = rsParts.Fields("PartName").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
                If rsParts.Fields("PartNo").Value <> "" Then
                    ExcelWS1.Cells(6, 3) = rsParts.Fields("PartNo").Value
                End If
            End If
            ExcelWS1.Cells(4, 9) = MyCustName       'Customer Name
            ExcelWS1.Cells(5, 9) = MyCustSCode      'Customer Supplier Code
            ' DrgNo and DrgRevNo go to I6 and I7, the value cells beside Customer Part No. and
            ' Cust. Part Rev #.
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
                If rsParts.Fields("DrgNo").Value <> "" Then
                    ExcelWS1.Cells(6, 9) = rsParts.Fields("DrgNo").Value
                End If
            End If
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
                If rsParts.Fields("DrgRevNo").Value <> "" Then
                    ExcelWS1.Cells(7, 9) = rsParts.Fields("DrgRevNo").Value
                End If
            End If
        End If
        ' The part recordset and CN1 are closed right after use, since nothing later reads them.
        If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close()
        If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()

        'Print theCP Revision details
        Dim ReasonVal As Byte = 0
        Dim ReasonText As String = ""
        Dim ECNO As String = ""
        Dim Note As String = ""
        ' As with the other connections, closing CN3 depends on rsCPRev being open.
        If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close() : If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
        Call ConnectCN3()
        ' Rows come back in ascending EffDate order, so the last row is the most recent revision.
        QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
        rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' EOF and BOF both true means the part has no revision rows. The header value cells then
        ' stay empty, and ECNO and Note stay empty, so the footer shows only the EC No. label.
        If Not (rsCPRev.EOF And rsCPRev.BOF) Then
            ' MoveLast positions on the latest revision, and every header value in this block
            ' comes from that single row.
            rsCPRev.MoveLast()
            Dim hdrCol As Integer = If(cbPrintEPNo.Checked, 16, 15)
            If Not IsDBNull(rsCPRev.Fields("FormatNo").Value) Then
                If rsCPRev.Fields("FormatNo").Value <> "" Then
                    ' Column 15 is O, or 16 (P) with the error proof column, used here for the right-hand header values in rows 1 to 8.
                    ExcelWS1.Cells(1, hdrCol) = "Format No.:" & rsCPRev.Fields("FormatNo").Value
                End If
            End If
            If Not IsDBNull(rsCPRev.Fields("FormatRevNo").Value) Then
                If rsCPRev.Fields("FormatRevNo").Value <> "" Then
                    ExcelWS1.Cells(2, hdrCol) = "Rev No.:" & rsCPRev.Fields("FormatRevNo").Value
                End If
            End If
            If Not IsDBNull(rsCPRev.Fields("FormatEffDate").Value) Then
                If rsCPRev.Fields("FormatEffDate").Value <> "" Then
                    ExcelWS1.Cells(3, hdrCol) = "Eff Date.:" & rsCPRev.Fields("FormatEffDate").Value
                End If
            End If
            ' E3, G3, J3 and L3 are the tick cells beside Prototype, Pre-Launch, Safe Launch and
            ' Production. They get the Wingdings font and a grey fill so the marker character
            ' written into them shows as a symbol.
            Dim myCBRanges() As String = {"E3", "G3", "J3", "L3"}
            For Each myItem As String In myCBRanges
                With ExcelWS1.Range(myItem)
                    .Font.Name = "Wingdings"
                    .Font.Size = 12
                    .HorizontalAlignment = XlHAlign.xlHAlignCenter
                    .Interior.Color = RGB(192, 192, 192)
                End With
            Next myItem
            ' Only CB1 is tested for DBNull. When it has a value, each of CB1 to CB4 that equals 1
            ' puts the marker in its stage cell, and any other value leaves the cell empty.
            If Not IsDBNull(rsCPRev.Fields("CB1").Value) Then  'Prototype
                ExcelWS1.Range("E3").Value = IIf(rsCPRev.Fields("CB1").Value = 1, "ü", "")
                ExcelWS1.Range("G3").Value = IIf(rsCPRev.Fields("CB2").Value = 1, "ü", "")
                ExcelWS1.Range("J3").Value = IIf(rsCPRev.Fields("CB3").Value = 1, "ü", "")
                ExcelWS1.Range("L3").Value = IIf(rsCPRev.Fields("CB4").Value = 1, "ü", "")
            End If
            If Not IsDBNull(rsCPRev.Fields("KeyContactName").Value) Then
                If rsCPRev.Fields("KeyContactName").Value <> "" Then
                    ExcelWS1.Cells(7, 3).Value = rsCPRev.Fields("KeyContactName").Value
                End If
            End If
            If Not IsDBNull(rsCPRev.Fields("KeyContactPhone").Value) Then
                If rsCPRev.Fields("KeyContactPhone").Value <> "" Then
                    ExcelWS1.Cells(8, 3).Value = rsCPRev.Fields("KeyContactPhone").Value
                End If
            End If
            ' OtherAppDate is written without DateForm formatting, so the cell shows the field
            ' value as returned.
            If Not IsDBNull(rsCPRev.Fields("OtherAppDate").Value) Then
                ExcelWS1.Cells(8, 9).Value = rsCPRev.Fields("OtherAppDate").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("CPNO").Value) Then
                If rsCPRev.Fields("CPNO").Value <> "" Then
                    ExcelWS1.Cells(4, hdrCol).Value = rsCPRev.Fields("CPno").Value
                End If
            End If
            ' DateForm is the format string used for every formatted date on both sheets.
            Dim CPOrigDate As Date
            If Not IsDBNull(rsCPRev.Fields("CPOrigDate").Value) Then
                CPOrigDate = CDate(rsCPRev.Fields("CPOrigDate").Value)
                ExcelWS1.Cells(5, hdrCol).Value = Format(CPOrigDate, DateForm)
            End If
            ' AndAlso skips the empty-string test when RevNo is DBNull. The cell shows revision
            ' and effective date: RevNo "3" gives "3 / " followed by EffDate in DateForm. A
            ' missing RevNo prints the literal "<Rev No>" in its place.
            Dim EffDateText As String = ""
            If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then EffDateText = Format(CDate(rsCPRev.Fields("EffDate").Value), DateForm)
            If Not IsDBNull(rsCPRev.Fields("RevNo").Value) AndAlso rsCPRev.Fields("RevNo").Value <> "" Then
                Dim myRevNo As String = rsCPRev.Fields("RevNo").Value
                ExcelWS1.Cells(6, hdrCol).Value = myRevNo & " / " & EffDateText
            Else
                ExcelWS1.Cells(6, hdrCol).Value = "<Rev No> / " & EffDateText
            End If
            If Not IsDBNull(rsCPRev.Fields("CustEnggAppDate").Value) Then
                ExcelWS1.Cells(8, hdrCol).Value = rsCPRev.Fields("CustEnggAppDate").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("CustQualApvlDate").Value) Then
                ExcelWS1.Cells(7, hdrCol).Value = rsCPRev.Fields("CustQualApvlDate").Value
            End If
            ' ECNO is set only when Reason is above zero. Reason 8 takes the ECNO field, or "N/a"
            ' when that is null or empty; every other reason gives "N/a". A null or zero Reason
            ' leaves ECNO empty.
            If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                If rsCPRev.Fields("Reason").Value > 0 Then
                    ReasonVal = rsCPRev.Fields("Reason").Value
                    If ReasonVal = 8 Then
                        If Not IsDBNull(rsCPRev.Fields("ECNO").Value) Then
                            If rsCPRev.Fields("ECNO").Value <> "" Then
                                ECNO = rsCPRev.Fields("ECNO").Value
                            Else : ECNO = "N/a"
                            End If
                        Else
                            ECNO = "N/a"
                        End If
                    Else
                        ECNO = "N/a"
                    End If
                End If
            End If
            ' Note is carried into the right footer on its own line below the EC number.
            If Not IsDBNull(rsCPRev.Fields("Note").Value) Then
                If rsCPRev.Fields("Note").Value <> "" Then
                    Note = rsCPRev.Fields("Note").Value
                End If
            End If
        End If
        Dim FooterReason As String = "EC No.: " & ECNO
        If Note <> "" Then FooterReason &= ControlChars.Lf & Note

        ' Line feeds make two-line footers. &P and &N are Excel footer codes for the current page
        ' and the total page count, so page 2 of 5 prints as "Page : 2 / 5".
        ExcelWS1.PageSetup.LeftFooter = "Legends Used" & ControlChars.Lf
        ExcelWS1.PageSetup.CenterFooter = "Page : &P / &N" & ControlChars.Lf
        ExcelWS1.PageSetup.RightFooter = "EC No.: " & ECNO & ControlChars.Lf & Note

        ' The header read from cpRev is complete; the same table is queried again later for the
        ' history sheet.
        If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close() : If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()

        'Set the process steps header data
        If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then rsOPNos.Close() : If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()
        ' The steps recordset is reopened so the loop below starts from a fresh keyset.
        Call ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' StartRow starts at 12, the first row below the three-row column header, and advances by
        ' each step's row count.
        Dim OrgOpno As String = ""
        Dim lastRec As Integer = 0
        Dim OPName As String = ""
        Dim StartRow As Integer = 12
        'Write data From CP table
        If rsOPNos.RecordCount <> 0 Then
            rsOPNos.MoveFirst()
            Do Until rsOPNos.EOF
                ' These values change only when the field is non-null and non-zero or non-empty,
                ' so a blank field keeps the previous step's value. SelectedOPNoRecord is the key
                ' for the CP query below.
                If Not IsDBNull(rsOPNos.Fields("OPNO").Value) Then If rsOPNos.Fields("OPNO").Value <> 0 Then myOPNo = rsOPNos.Fields("OPNO").Value
                If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then If rsOPNos.Fields("AutoRecordNo").Value <> 0 Then SelectedOPNoRecord = rsOPNos.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then If rsOPNos.Fields("OPName").Value <> "" Then OPName = rsOPNos.Fields("OPName").Value
                'Display message about the process given on the screen
                lblMsg2.Text = "Writing " & myOPNo & "[" & OPName & "]. Pl wait"
                'Process No and Name
                ExcelWS1.Cells(StartRow, 1).Value = myOPNo
                ExcelWS1.Cells(StartRow, 2).Value = OPName
                ' The machine, device or tool text goes to column D, which is merged down the
                ' step's rows.
                If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then
                    If rsOPNos.Fields("Machine").Value <> "" Then ExcelWS1.Cells(StartRow, 4).Value = rsOPNos.Fields("Machine").Value
                End If
                'Print CP data
                If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN4.Close() : If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then rsCP.Close()
                End If
                ' CN4 and rsCP are opened fresh for each step and closed at the end of the loop
                ' body, so each step reads only its own characteristics. In the check above, rsCP
                ' is closed only when CN4 was open.
                Call ConnectCN4()
                ' Ordering by CharType then CharNo writes characteristics grouped by type,
                ' numbered in order within each group.
                QueryString = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord & " ORDER BY CharType, CharNo"
                rsCP.Open(QueryString, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                ' lastRec is the number of sheet rows this step takes. A step with no
                ' characteristics still takes one row, so its number, name and machine are shown.
                lastRec = rsCP.RecordCount
                If lastRec = 0 Then lastRec = 1
                'Merge Contiunuous cells of same process number
                startCell = ExcelWS1.Cells(StartRow, 1)
                endCell = ExcelWS1.Cells(StartRow + lastRec - 1, 1)
                ExcelWS1.Range(startCell, endCell).Merge()  'Process No
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                startCell = ExcelWS1.Cells(StartRow, 2)
                endCell = ExcelWS1.Cells(StartRow + lastRec - 1, 3)
                ExcelWS1.Range(startCell, endCell).Merge()  'PROC NAME/OPR. DES
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                startCell = ExcelWS1.Cells(StartRow, 4)
                endCell = ExcelWS1.Cells(StartRow + lastRec - 1, 4)
                ExcelWS1.Range(startCell, endCell).Merge()  'Machine,Jig,tools and others
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                'Add borders of CP cells
                startCell = ExcelWS1.Cells(StartRow, 1)
                ' Borders and left-top wrapped alignment cover the step's block across the full
                ' width: to column 16 (P), or 17 (Q) with the error proof column.
                If cbPrintEPNo.Checked = False Then
                    endCell = ExcelWS1.Cells(StartRow + lastRec - 1, 16)
                Else
                    endCell = ExcelWS1.Cells(StartRow + lastRec - 1, 17)
                End If
                rctRange = ExcelWS1.Range(startCell, endCell)
                With rctRange
                    .Borders.LineStyle = XlLineStyle.xlContinuous
                    .Borders.ColorIndex = XlColorIndex.xlColorIndexAutomatic
                    .Borders.TintAndShade = 0
                    .Borders.Weight = XlBorderWeight.xlThin
                    .HorizontalAlignment = XlHAlign.xlHAlignLeft
                    .VerticalAlignment = XlVAlign.xlVAlignTop
                    .WrapText = True
                End With
                'Write CP data
                Dim jj As Byte = 0          'Used for Excel row count
                ' These are declared once per step, so within a step a row with a null
                ' SCSymbolValue reuses the symbol of the row before it.
                Dim SCTypeValue As Byte = 0
                Dim SCSymbol As String = ""
                Dim iSCSymbol As Integer
                If rsCP.RecordCount <> 0 Then
                    rsCP.MoveFirst()
                    Do Until rsCP.EOF
                        'Merge Char# and char
                        startCell = ExcelWS1.Cells(StartRow + jj, 7)
                        endCell = ExcelWS1.Cells(StartRow + jj, 8)
                        ExcelWS1.Range(startCell, endCell).Merge()  'Char No.
                        If Not IsDBNull(rsCP.Fields("CharNo").Value) Then
                            ' CharNo goes to column E only when it is non-zero.
                            If rsCP.Fields("CharNo").Value <> 0 Then ExcelWS1.Cells(StartRow + jj, 5) = rsCP.Fields("CharNo").Value
                        End If
                        ' CharType 1 puts the characteristic text in the product column F. Any
                        ' other non-zero type puts it in the merged process cell at G, and a null
                        ' or zero type writes no text.
                        If Not IsDBNull(rsCP.Fields("CharType").Value) Then
                            If rsCP.Fields("CharType").Value <> 0 Then
                                If rsCP.Fields("CharType").Value = 1 Then
                                    If Not IsDBNull(rsCP.Fields("char").Value) Then
                                        If rsCP.Fields("char").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 6) = rsCP.Fields("char").Value
                                    End If
                                Else
                                    If Not IsDBNull(rsCP.Fields("char").Value) Then
                                        If rsCP.Fields("char").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 7) = rsCP.Fields("char").Value
                                    End If
                                End If
                            End If
                        End If
                        If Not IsDBNull(rsCP.Fields("SCSymbolType").Value) Then
                            If rsCP.Fields("SCSymbolType").Value <> "" Then
                                SCTypeValue = rsCP.Fields("SCSymbolType").Value
                                If Not IsDBNull(rsCP.Fields("SCSymbolValue").Value) Then SCSymbol = rsCP.Fields("SCSymbolValue").Value.ToString
                                Select Case SCTypeValue
                                    Case 1       'Textual
                                        ExcelWS1.Cells(StartRow + jj, 9).Value = SCSymbol           'SC Class
                                    Case 2       'Wingdings
                                        ' TryParse guards the conversion: a value that is not an
                                        ' integer leaves the cell empty instead of raising an
                                        ' error.
                                        If Integer.TryParse(SCSymbol, iSCSymbol) = True Then
                                            ExcelWS1.Cells(StartRow + jj, 9).Value = ChrW(iSCSymbol).ToString
                                            ExcelWS1.Cells(StartRow + jj, 9).Font.Size = 14
                                        Else : ExcelWS1.Cells(StartRow + jj, 9).Value = ""
                                        End If
                                    Case Else
                                        ExcelWS1.Cells(StartRow + jj, 9).Value = ""
                                End Select
                            Else
                                ExcelWS1.Cells(StartRow + jj, 9).Value = ""

                            End If
                        Else
                            ExcelWS1.Cells(StartRow + jj, 9).Value = ""
                        End If
                        ExcelWS1.Cells(StartRow + jj, 9).Font.Name = "Arial Unicode MS"
                        ExcelWS1.Cells(StartRow + jj, 9).HorizontalAlignment = Excel.Constants.xlCenter
                        ' Spec, evaluation method, sample size, frequency and control method fill
                        ' columns J to N in both layouts.
                        If Not IsDBNull(rsCP.Fields("spec").Value) Then
                            If rsCP.Fields("spec").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 10) = rsCP.Fields("spec").Value
                        End If
                        If Not IsDBNull(rsCP.Fields("EvMethod").Value) Then
                            If rsCP.Fields("EvMethod").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 11) = rsCP.Fields("EvMethod").Value
                        End If
                        If Not IsDBNull(rsCP.Fields("SampleSize").Value) Then
                            If rsCP.Fields("SampleSize").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 12) = rsCP.Fields("SampleSize").Value
                        End If
                        If Not IsDBNull(rsCP.Fields("Frequency").Value) Then
                            If rsCP.Fields("Frequency").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 13) = rsCP.Fields("Frequency").Value
                        End If
                        If Not IsDBNull(rsCP.Fields("ControlMethod").Value) Then
                            If rsCP.Fields("ControlMethod").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 14) = rsCP.Fields("ControlMethod").Value
                        End If
                        ' Without the error proof column, reaction plan and owner go to O and P.
                        ' With it, EPNo takes O and they move to P and Q, matching the row 10
                        ' headings.
                        If cbPrintEPNo.Checked = False Then
                            If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) Then
                                If rsCP.Fields("ReactionPlan").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 15) = rsCP.Fields("ReactionPlan").Value
                            End If
                            If Not IsDBNull(rsCP.Fields("Owner").Value) Then
                                If rsCP.Fields("Owner").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 16) = rsCP.Fields("Owner").Value
                            End If
                        Else
                            If Not IsDBNull(rsCP.Fields("EPNo").Value) Then
                                If rsCP.Fields("EPNo").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 15) = rsCP.Fields("EPNo").Value
                            End If
                            If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) Then
                                If rsCP.Fields("ReactionPlan").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 16) = rsCP.Fields("ReactionPlan").Value
                            End If
                            If Not IsDBNull(rsCP.Fields("Owner").Value) Then
                                If rsCP.Fields("Owner").Value <> "" Then ExcelWS1.Cells(StartRow + jj, 17) = rsCP.Fields("Owner").Value
                            End If
                        End If
                        ' jj advances one row per characteristic, and MoveNext ends the loop at
                        ' EOF.
                        jj += 1
                        rsCP.MoveNext()
                    Loop
                Else
                    'Merge Char# and char
                    startCell = ExcelWS1.Cells(StartRow + jj, 7)
                    endCell = ExcelWS1.Cells(StartRow + jj, 8)
                    ExcelWS1.Range(startCell, endCell).Merge()  'Char No.
                End If
                ' CN4 and rsCP are left closed before the next step reopens them.
                If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN4.Close() : If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then rsCP.Close()
                End If
                ' StartRow moves to the first row after this step's block, which is lastRec rows
                ' long.
                StartRow = StartRow + lastRec
                rsOPNos.MoveNext()
            Loop
        End If
        'Add Part ID
        ExcelWS1.Cells(StartRow, 1) = "Part ID : " & mPartID
        ' The Part ID line lands in the first row after the last step, or in row 12 when there are
        ' no steps, and is set in 8 point.
        ExcelWS1.Cells(StartRow, 1).Font.Size = 8


        '***Export the Revision History as Another Sheet
        lblMsg2.Text = "Writing Revision History. Pl wait"
        'Adding new worshseet
        ExcelWS2 = ExcelWorkbook.Sheets.Add(After:=ExcelWorkbook.Sheets(ExcelWorkbook.Sheets.Count))
        ' The revision sheet is added after the current last sheet. The Control Plan sheet is
        ' moved before it at the end.
        ExcelWS2.Name = "Revision History"
        'Customise the excel print format
        ExcelWS2.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4

        ' The separator settings belong to the Excel application and are set again here along with
        ' the new sheet's page setup.
        ExcelApp.UseSystemSeparators = False
        ExcelApp.DecimalSeparator = "."
        ExcelWS2.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS2.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS2.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
        ExcelWS2.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)
        ExcelWS2.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
        ExcelWS2.Columns("A:A").ColumnWidth = 18
        ExcelWS2.Columns("B:B").ColumnWidth = 11
        ExcelWS2.Columns("C:C").ColumnWidth = 7
        ExcelWS2.Columns("D:D").ColumnWidth = 11
        ExcelWS2.Columns("E:E").ColumnWidth = 18
        ExcelWS2.Columns("F:F").ColumnWidth = 18
        ExcelWS2.Columns("G:G").ColumnWidth = 15
        ' Row 3 holds the column headings, row 2 holds the merged title, and revision rows start
        ' at row 4.
        ExcelWS2.Cells(3, 1) = "Type"
        ExcelWS2.Cells(3, 2) = "C.Plan No."
        ExcelWS2.Cells(3, 3) = "Rev No."
        ExcelWS2.Cells(3, 4) = "Rev Date"
        ExcelWS2.Cells(3, 5) = "Reason for Revision"
        ExcelWS2.Cells(3, 6) = "Revision Details"
        ExcelWS2.Cells(3, 7) = "Key Person"
        With ExcelWS2.Range(ExcelWS2.Cells(5, 1), ExcelWS2.Cells(5, 7))
            .WrapText = True
        End With
        ' StartRow is reused here as the next revision row on this sheet.
        StartRow = 4
        ' Only the recordset is closed here; CN3 was closed after the header read, and ConnectCN3
        ' opens it again.
        If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close()
        Call ConnectCN3()
        QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
        rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' lastRecNo sets how far down the bordered table reaches.
        Dim lastRecNo As Integer = rsCPRev.RecordCount
        'Print the header line
        startCell = ExcelWS2.Cells(3, 1)
        ' The bordered block runs from A3 to column G of the last revision row, so five revisions
        ' give A3:G8. With no revisions it is just the heading row A3:G3.
        endCell = ExcelWS2.Cells(StartRow + lastRecNo - 1, 7)
        rctRange = ExcelWS2.Range(startCell, endCell)
        With rctRange
            .HorizontalAlignment = XlHAlign.xlHAlignLeft
            .VerticalAlignment = XlVAlign.xlVAlignCenter
            .WrapText = True
            'Add borders
            .Borders.LineStyle = XlLineStyle.xlContinuous
            .Borders.ColorIndex = XlColorIndex.xlColorIndexAutomatic
            .Borders.TintAndShade = 0
            .Borders.Weight = XlBorderWeight.xlThin
        End With

        ' The title is merged across A2:G2, the full table width.
        ExcelWS2.Range("A2:G2").Merge()
        With ExcelWS2.Range("A2:G2")
            .HorizontalAlignment = XlHAlign.xlHAlignCenter
            .VerticalAlignment = XlVAlign.xlVAlignCenter
            .WrapText = True
            .Orientation = 0
            .Font.Bold = True
            .Font.Size = 14
            .Value = "Revision History"
        End With
        'Write the CP revision data
        If rsCPRev.RecordCount <> 0 Then
            rsCPRev.MoveFirst()
            Do Until rsCPRev.EOF
                ' RevType lists every non-zero stage flag in stage order. CB1 and CB4 set give
                ' "Prototype; Production", while CB1 and CB2 give "Prototype;Pre-Launch".
                Dim RevType As String = ""
                If Not IsDBNull(rsCPRev.Fields("CB1").Value) Then
                    If rsCPRev.Fields("CB1").Value <> 0 Then RevType = "Prototype"
                End If
                If Not IsDBNull(rsCPRev.Fields("CB2").Value) Then
                    If rsCPRev.Fields("CB2").Value <> 0 Then
                        If RevType <> "" Then RevType &= ";Pre-Launch" Else RevType = "Pre-Launch"
                    End If
                End If
                If Not IsDBNull(rsCPRev.Fields("CB3").Value) Then
                    If rsCPRev.Fields("CB3").Value <> 0 Then
                        If RevType <> "" Then RevType &= "; Safe Launch" Else RevType = "Safe Launch"
                    End If
                End If
                If Not IsDBNull(rsCPRev.Fields("CB4").Value) Then
                    If rsCPRev.Fields("CB4").Value <> 0 Then
                        If RevType <> "" Then RevType &= "; Production" Else RevType = "Production"
                    End If
                End If
                ExcelWS2.Cells(StartRow, 1).Value = RevType
                If Not IsDBNull(rsCPRev.Fields("CPNO").Value) Then
                    If rsCPRev.Fields("CPNO").Value <> "" Then ExcelWS2.Cells(StartRow, 2).Value = rsCPRev.Fields("CPNO").Value
                End If
                If Not IsDBNull(rsCPRev.Fields("RevNo").Value) Then
                    If rsCPRev.Fields("RevNo").Value <> "" Then ExcelWS2.Cells(StartRow, 3).Value = rsCPRev.Fields("RevNo").Value
                End If
                ' EffDate uses DateForm, as on the plan sheet; a null EffDate leaves the cell
                ' empty.
                If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then
                    ExcelWS2.Cells(StartRow, 4).Value = Format(CDate(rsCPRev.Fields("EffDate").Value), DateForm)
                End If
                ' Codes 1 to 8 map to fixed texts. ReasonText lives outside the loop, so a code
                ' outside 1 to 8 repeats the previous revision's text. Code 8 appends a non-empty
                ' ECNO in square brackets.
                If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                    If rsCPRev.Fields("Reason").Value > 0 Then
                        ReasonVal = rsCPRev.Fields("Reason").Value
                        Select Case ReasonVal
                            Case 1 : ReasonText = "New Document"
                            Case 2 : ReasonText = "Operation(Added)"
                            Case 3 : ReasonText = "Operation(Deleted)"
                            Case 4 : ReasonText = "Sequence(Changed)"
                            Case 5 : ReasonText = "4M Elements revised"
                            Case 6 : ReasonText = "Process Function Revised"
                            Case 7 : ReasonText = "Cotrols(redefined)"
                            Case 8 : ReasonText = "Engineering Change(Customer)"
                        End Select
                        If ReasonVal = 8 Then
                            If Not IsDBNull(rsCPRev.Fields("ECNO").Value) Then
                                If rsCPRev.Fields("ECNO").Value <> "" Then
                                    ECNO = rsCPRev.Fields("ECNO").Value
                                    ReasonText &= " [" & ECNO & "]"
                                End If
                            End If
                        End If
                        ExcelWS2.Cells(StartRow, 5).Value = ReasonText
                    End If
                End If
                ' Details and KeyContactName fill the revision details and key person columns F
                ' and G.
                If Not IsDBNull(rsCPRev.Fields("Details").Value) Then
                    If rsCPRev.Fields("Details").Value <> "" Then ExcelWS2.Cells(StartRow, 6).Value = rsCPRev.Fields("Details").Value
                End If
                If Not IsDBNull(rsCPRev.Fields("KeyContactName").Value) Then
                    If rsCPRev.Fields("KeyContactName").Value <> "" Then ExcelWS2.Cells(StartRow, 7).Value = rsCPRev.Fields("KeyContactName").Value
                End If
                StartRow += 1
                rsCPRev.MoveNext()
            Loop
        End If
        ' The history recordset and CN3 are closed once every revision is written.
        If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close() : If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()

        'rsOpNos has No.of Process Steps; 
        'rsCP = No.of Points in each distinct Process Step

        ExcelWS1.Move(Before:=ExcelWS2)
        ' The settings switched off at the start are restored before Excel is shown, so the user
        ' gets an instance that recalculates and raises alerts normally.
        ExcelApp.Calculation = XlCalculation.xlCalculationAutomatic
        ExcelApp.DisplayAlerts = True
        ExcelApp.ScreenUpdating = True
        ' Excel becomes visible and maximised. DoEvents lets the form process pending messages,
        ' and the thread sleeps 2000 ms before CloseExcelObjects is called.
        ExcelApp.Visible = True
        ExcelApp.WindowState = XlWindowState.xlMaximized
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(2000)

        CloseExcelObjects(False)
        ' cmdExit is shown only after the whole export has run.
        cmdExit.Visible = True
        Catch ex As Exception
            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then rsCP.Close()
            If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then CN4.Close()
            If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then rsOPNos.Close()
            If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then CN2.Close()
            If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then rsParts.Close()
            If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then CN1.Close()
            If rsCPRev.State = ADODB.ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then CN3.Close()
            CloseExcelObjects(ExcelApp IsNot Nothing AndAlso Not ExcelApp.Visible)
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

#End Region


End Class
