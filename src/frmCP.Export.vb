' Exports the selected part's control plan to a new Excel workbook with two sheets. The click
' handler first lays out and labels header rows 1–11 of the "Control Plan" sheet. It fills them
' from PartBasicData and from the latest cpRev row, then walks processsteps in opno order and
' writes each step's CP rows as a block below the header, merging the operation columns across
' that block. It then appends a "Revision History" sheet listing every cpRev row, puts the control
' plan sheet first and shows Excel. The form-level recordset/connection pairs (rsOPNos/CN2,
' rsParts/CN1, rsCPRev/CN3, rsCP/CN4) are closed before each reopen, and the Catch closes all of
' them.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic

Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Ticking cbPrintEPNo inserts an "Error Proof #" column at O, so every column from the
    ''' reaction plan onward moves one to the right (P becomes Q). This is why most ranges below
    ''' have two variants. Cells are addressed both by letter ranges and by Cells(row, column)
    ''' numbers, where column 15 is O, 16 is P and 17 is Q.
    ''' </summary>
    Private Sub cmdExportCP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExportCP.Click
        Dim startCell As Excel.Range
        Dim endCell As Excel.Range
        Dim AllRng As Excel.Range
        Dim someRange As Excel.Range
        Dim TitleColor As Integer
        Dim TitleRowNo As Integer
        Dim AnOpName As String
        Dim myReasonText As String
        Dim cp As String
        Dim RowCounter As Integer
        Dim cpCounter As Byte
        Dim RevRowCount As Integer
        Dim myECNo As String
        Dim myNOte As String
        Dim CPEffDate As Date
        Dim MyRevNo As String
        Dim myReason As Byte
        Dim myType As Byte
        Dim mySCVal As String
        Dim CPType As String
        Dim iCh As Integer
        Dim CheckCell As String

        ' Zero means no part is selected, so the handler returns before any database or Excel work
        ' starts.
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part")
            Exit Sub
        End If

        ' A recordset left open by earlier use is closed before it is reopened. Its connection is
        ' closed only inside this branch, so a connection whose recordset is already closed is
        ' left as it is.
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If

        ConnectCN2()
        ' SelectedPartRecord is a number that is concatenated straight into the SQL text.
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"

        rsOPNos.Open(QueryString, CN2, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        lblMsg2.Text = "Creating excel sheet. Pl wait"

        ' The Excel instance is created before the Try, so ExcelApp is already set when the Catch
        ' tests it.
        ExcelApp = New Excel.Application
        Try
        ' Workbooks.Add creates a workbook with the application's default sheets. The first of
        ' these becomes the control plan sheet.
        ExcelWorkbook = ExcelApp.Workbooks.Add
        ExcelWS1 = ExcelWorkbook.Sheets(1)
        ' Screen updating, automatic calculation and alerts stay off while thousands of cell
        ' writes run. Only the success path at the end of the Try turns them back on. Alerts off
        ' also lets Merge drop the contents of non-top-left cells without asking.
        ExcelApp.ScreenUpdating = False
        ExcelApp.Calculation = Excel.XlCalculation.xlCalculationManual
        ExcelApp.DisplayAlerts = False
        ExcelWS1.Name = "Control Plan"
        ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
        ' Forcing "." as the decimal separator makes numeric text written to cells read the same
        ' whatever the Windows regional setting is.
        ExcelApp.UseSystemSeparators = False
        ExcelApp.DecimalSeparator = "."

        ' InchesToPoints converts inches to points at 72 per inch, so 0.5 gives 36 points of
        ' margin and 1 gives 72.
        ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
        ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)

        ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

        ' Widths are in Excel character units. Columns A–N are the same in both layouts.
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

        ' With the Error Proof column the last three columns are O (Error Proof #), P (Action) and
        ' Q (Owner). Without it they are O (Action) and P (Owner).
        If cbPrintEPNo.Checked Then
            ExcelWS1.Columns("O:O").ColumnWidth = 10
            ExcelWS1.Columns("P:P").ColumnWidth = 18
            ExcelWS1.Columns("Q:Q").ColumnWidth = 12
        Else
            ExcelWS1.Columns("O:O").ColumnWidth = 18
            ExcelWS1.Columns("P:P").ColumnWidth = 12
        End If

        'Merge
        ExcelWS1.Range("A1:B3").Merge()
        ' Row 3 holds the plan-type labels C3:D3 Prototype, F3 Pre-Launch, H3:I3 Safe Launch and
        ' K3 Production. The single cells E3, G3, J3 and L3 after them are marker cells, and M3:N3
        ' (M3:O3) is a shaded blank.
        ExcelWS1.Range("C3:D3").Merge()
        ExcelWS1.Range("H3:I3").Merge()
        If Not cbPrintEPNo.Checked Then
            ExcelWS1.Range("M3:N3").Merge()
        Else
            ExcelWS1.Range("M3:O3").Merge()
        End If

        If Not cbPrintEPNo.Checked Then
            ' C1:N2 (C1:O2) is the large title area. The last two columns form three single-row
            ' cells for format number, format revision and effective date in rows 1–3.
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

        ' Rows 4–8 form label/value pairs. A:B labels go with C:E values, F:H labels with I:K
        ' values, and L:N (L:O) labels with O:P (P:Q) values. The value cells are filled later
        ' from Cells(row, 3), Cells(row, 9) and Cells(row, HeadCol).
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

        If Not cbPrintEPNo.Checked Then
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

        ExcelWS1.Range("A9:A11").Merge()
        ExcelWS1.Range("B9:C11").Merge()
        ExcelWS1.Range("D9:D11").Merge()
        ExcelWS1.Range("E9:H9").Merge()
        ExcelWS1.Range("E10:E11").Merge()
        ExcelWS1.Range("F10:F11").Merge()
        ExcelWS1.Range("G10:H11").Merge()
        ExcelWS1.Range("I9:I11").Merge()
        If Not cbPrintEPNo.Checked Then
            ExcelWS1.Range("J9:N9").Merge()
        Else
            ExcelWS1.Range("J9:O9").Merge()
        End If
        ExcelWS1.Range("J10:J11").Merge()
        ExcelWS1.Range("K10:K11").Merge()
        ExcelWS1.Range("L10:M10").Merge()
        ExcelWS1.Range("N10:N11").Merge()
        If cbPrintEPNo.Checked Then
            ExcelWS1.Range("O10:O11").Merge()
            ExcelWS1.Range("P10:P11").Merge()
            ExcelWS1.Range("Q10:Q11").Merge()
        Else
            ExcelWS1.Range("O10:O11").Merge()
            ExcelWS1.Range("P10:P11").Merge()
        End If

        ' AllRng is reused to format one header range after another. Only the title area and row 3
        ' get centred, bold, 14-point text.
        If Not cbPrintEPNo.Checked Then
            AllRng = ExcelWS1.Range("C1:N3")
        Else
            AllRng = ExcelWS1.Range("C1:O3")
        End If
        AllRng.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        AllRng.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

        AllRng.Font.Bold = True
        AllRng.Font.Size = 14
        lblMsg2.Text = "Writing Titles. Pl wait"


        If Not cbPrintEPNo.Checked Then
            ' The rows 4–8 label/value cells align top-left and wrap, so long part or customer
            ' names grow the row height instead of spilling over.
            AllRng = ExcelWS1.Range("A4:P8")
        Else
            AllRng = ExcelWS1.Range("A4:Q8")
        End If
        AllRng.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
        AllRng.VerticalAlignment = Excel.XlVAlign.xlVAlignTop

        AllRng.WrapText = True

        If Not cbPrintEPNo.Checked Then
            AllRng = ExcelWS1.Range("A9:P11")
        Else
            AllRng = ExcelWS1.Range("A9:Q11")
        End If
        AllRng.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        AllRng.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

        AllRng.WrapText = True
        ' VB's RGB packs red into the low byte, which is the same integer layout Excel's
        ' Interior.Color expects. The result is a pale fill for the heading rows and the blank at
        ' the end of row 3.
        TitleColor = RGB(230, 230, 250)
        AllRng.Interior.Color = TitleColor

        AllRng.Font.Bold = True

        If Not cbPrintEPNo.Checked Then
            AllRng = ExcelWS1.Range("M3:N3")
        Else
            AllRng = ExcelWS1.Range("M3:O3")
        End If
        AllRng.Interior.Color = TitleColor

        If Not cbPrintEPNo.Checked Then
            ' The border covers the whole header block from A1 to the last used column in row 11.
            AllRng = ExcelWS1.Range("A1:P11")
        Else
            AllRng = ExcelWS1.Range("A1:Q11")
        End If

        ApplyCustomBorder(AllRng)

        ' Each label is written to the top-left cell of its merged area, because that is the only
        ' cell whose value a merged range shows.
        ExcelWS1.Range("C1").Value = "Control Plan"
        ExcelWS1.Range("C3").Value = "Prototype"

        ExcelWS1.Range("F3").Value = "Pre-Launch"
        ExcelWS1.Range("H3").Value = "Safe Launch"
        ExcelWS1.Range("K3").Value = "Production"

        If Not cbPrintEPNo.Checked Then
            ' These bare labels are overwritten with label-plus-value text when a revision record
            ' supplies the values.
            ExcelWS1.Range("O1").Value = "Format No."
            ExcelWS1.Range("O2").Value = "Format Rev No.:"
            ExcelWS1.Range("O3").Value = "Eff Date"
        Else
            ExcelWS1.Range("P1").Value = "Format No."
            ExcelWS1.Range("P2").Value = "Format Rev No.:"
            ExcelWS1.Range("P3").Value = "Ef fDate"
        End If

        ' Labels for the left value column C4:C8: organisation, part name, part number, key
        ' contact and phone.
        ExcelWS1.Range("A4").Value = "Supplier Plant"
        ExcelWS1.Range("A5").Value = "Part Name"
        ExcelWS1.Range("A6").Value = "Part No.:"
        ExcelWS1.Range("A7").Value = "Key Contact"
        ExcelWS1.Range("A8").Value = "Key Contact Phone"

        'C4 has been merged earlier
        ExcelWS1.Range("F4").Value = "Customer"
        'F4 has already been merged above
        ExcelWS1.Range("F5").Value = "Supplier Code"
        'F5 has already been merged above
        ExcelWS1.Range("F6").Value = "Customer Part No."
        'F6 has already been merged above
        ExcelWS1.Range("F7").Value = "Cust. Part Rev #"
        ExcelWS1.Range("F8").Value = "Other Approval/Date (If Req'd.)"

        'I4 has already been merged earlier
        ExcelWS1.Range("L4").Value = "Control Plan #"
        ' Labels for the right value column, whose rows 4–8 are filled at HeadCol: plan number,
        ' original date, revision/date, quality approval and engineering approval.
        ExcelWS1.Range("L5").Value = "Original Date"
        ExcelWS1.Range("L6").Value = "Control plan Rev No. Date"
        ExcelWS1.Range("L7").Value = "Customer Quality Appl Date(If Req’d)"
        ExcelWS1.Range("L8").Value = "Customer Engg App lDate (If Req'd)"
        ExcelWS1.Range("A9").Value = "Process No."
        ExcelWS1.Range("B9").Value = "Process Name/ Operation Description"
        ExcelWS1.Range("D9").Value = "Machine. Device Jig, Tools for Mfg."
        ExcelWS1.Range("E9").Value = "Characteristics"
        ExcelWS1.Range("I9").Value = "Spl Char.c Class"
        ExcelWS1.Range("J9").Value = " Method"

        If Not cbPrintEPNo.Checked Then
            ExcelWS1.Range("O9").Value = "Reaction Plan"
        Else
            ExcelWS1.Range("P9").Value = "Reaction Plan"
        End If

        ' Row 10 sub-headings sit under the row 9 group headings. L10:M10 is merged so that Sample
        ' spans Size (L11) and Frequency (M11).
        ExcelWS1.Range("E10").Value = "No."
        ExcelWS1.Range("F10").Value = "Product"
        ExcelWS1.Range("G10").Value = "Process"
        ExcelWS1.Range("J10").Value = "Spec./Tolerance"
        ExcelWS1.Range("K10").Value = "Evaluation/Measurement Technique"
        ExcelWS1.Range("L10").Value = "Sample"
        ExcelWS1.Range("N10").Value = "Control Method"

        If Not cbPrintEPNo.Checked Then
            ExcelWS1.Range("O10").Value = "Action "
            ExcelWS1.Range("P10").Value = "Owner/Responsible"
        Else
            ExcelWS1.Range("O10").Value = "Error Proof #"
            ExcelWS1.Range("P10").Value = "Action"
            ExcelWS1.Range("Q10").Value = "Owner/Responsible"
        End If


        ExcelWS1.Range("L11").Value = "Size"
        ExcelWS1.Range("M11").Value = "Frequency   "

        ' rsParts and CN1 are reopened fresh for the single part row that is read below.
        If rsParts.State = 1 Then
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End If

        ConnectCN1()
        ' AutoRecordNo in PartBasicData is matched against the same selected record number used
        ' for processsteps and cpRev.
        QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
        rsParts.Open(QueryString, CN1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        ' State 1 is ADO's open state. OrgName, MyCustName and MyCustSCode are form-level values
        ' and are written whether or not the part fields are filled.
        If rsParts.State = 1 Then
            ExcelWS1.Cells(4, 3) = OrgName
            ' The null test is kept apart from the empty-string test so that the string comparison
            ' only ever sees a non-null value. Each field is written only when it has text,
            ' otherwise the cell stays blank.
            If Not IsDBNull(rsParts.Fields("PartName").Value) Then
                If rsParts.Fields("PartName").Value <> "" Then ExcelWS1.Cells(5, 3) = rsParts.Fields("PartName").Value
            End If
            If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
                If rsParts.Fields("PartNo").Value <> "" Then ExcelWS1.Cells(6, 3) = rsParts.Fields("PartNo").Value
            End If
            ExcelWS1.Cells(4, 9) = MyCustName
            ExcelWS1.Cells(5, 9) = MyCustSCode
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
                If rsParts.Fields("DrgNo").Value <> "" Then ExcelWS1.Cells(6, 9) = rsParts.Fields("DrgNo").Value
            End If
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
                If rsParts.Fields("DrgRevNo").Value <> "" Then ExcelWS1.Cells(7, 9) = rsParts.Fields("DrgRevNo").Value
            End If
        End If
        ' The part data is fully read, so its recordset and connection are released before the
        ' revision query opens.
        If rsParts.State = 1 Then rsParts.Close()
        If CN1.State = 1 Then CN1.Close()
        ' These defaults feed the page footer. If no revision row exists, or its Reason is null or
        ' 0, the footer shows "EC No.: " with nothing after it.
        myReason = 0
        myReasonText = ""
        myECNo = ""
        myNOte = ""
        If rsCPRev.State = 1 Then
            rsCPRev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        'Obtain last rev
        ConnectCN3()
        ' Ascending EffDate order puts the most recent effective revision last, which MoveLast
        ' then selects for the header values.
        QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
        rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)


        ' EOF and BOF are both true only for an empty recordset. In that case every header value
        ' cell from the revision stays blank and the marker cells are not styled.
        If Not (rsCPRev.EOF And rsCPRev.BOF) Then
            rsCPRev.MoveLast()
            ' The header values go in column O, or P when the Error Proof # column is added.
            Dim HeadCol As Integer = If(cbPrintEPNo.Checked, 16, 15)
            If Not IsDBNull(rsCPRev.Fields("FormatNo").Value) Then
                ' This replaces the bare label written earlier in O1 (P1) with the label plus
                ' its value.
                If rsCPRev.Fields("FormatNo").Value <> "" Then ExcelWS1.Cells(1, HeadCol) = "Format No.:" & rsCPRev.Fields("FormatNo").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("FormatRevNo").Value) Then
                If rsCPRev.Fields("FormatRevNo").Value <> "" Then ExcelWS1.Cells(2, HeadCol) = "Rev No.:" & rsCPRev.Fields("FormatRevNo").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("FormatEffDate").Value) Then
                If rsCPRev.Fields("FormatEffDate").Value <> "" Then ExcelWS1.Cells(3, HeadCol) = "Eff Date.:" & rsCPRev.Fields("FormatEffDate").Value
            End If

            ' The four marker cells beside the plan-type labels get their symbol font, size,
            ' centring and grey fill before their values are written.
            Dim vCheckRng() As String = {"E3", "G3", "J3", "L3"}
            For Each CheckCell In vCheckRng
                someRange = ExcelWS1.Range(CheckCell)
                someRange.Font.Name = "Wingdings"
                someRange.Font.Size = 12
                someRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                someRange.Interior.Color = RGB(192, 192, 192)
            Next

            If Not IsDBNull(rsCPRev.Fields("CB1").Value) Then
                ' CB1–CB4 drive the markers for Prototype (E3), Pre-Launch (G3), Safe Launch (J3)
                ' and Production (L3). A field equal to exactly 1 writes the marker character, and
                ' any other value clears the cell.
                ExcelWS1.Range("E3").Value = IIf(rsCPRev.Fields("CB1").Value = 1, "ü", "")
                ExcelWS1.Range("G3").Value = IIf(rsCPRev.Fields("CB2").Value = 1, "ü", "")
                ExcelWS1.Range("J3").Value = IIf(rsCPRev.Fields("CB3").Value = 1, "ü", "")
                ExcelWS1.Range("L3").Value = IIf(rsCPRev.Fields("CB4").Value = 1, "ü", "")
            End If

            If Not IsDBNull(rsCPRev.Fields("KeyContactName").Value) Then
                ' The key contact name and phone come from the latest revision, not from the part
                ' record, and fill C7 and C8.
                If rsCPRev.Fields("KeyContactName").Value <> "" Then ExcelWS1.Cells(7, 3).Value = rsCPRev.Fields("KeyContactName").Value
            End If

            If Not IsDBNull(rsCPRev.Fields("KeyContactPhone").Value) Then
                If rsCPRev.Fields("KeyContactPhone").Value <> "" Then ExcelWS1.Cells(8, 3).Value = rsCPRev.Fields("KeyContactPhone").Value
            End If

            If Not IsDBNull(rsCPRev.Fields("OtherAppDate").Value) Then
                ' OtherAppDate goes into I8 as stored, with no empty-string check and no DateForm
                ' formatting.
                ExcelWS1.Cells(8, 9).Value = rsCPRev.Fields("OtherAppDate").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("CPNO").Value) Then
                ' The control plan number fills the row 4 value cell beside the "Control Plan #"
                ' label.
                If rsCPRev.Fields("CPNO").Value <> "" Then ExcelWS1.Cells(4, HeadCol).Value = rsCPRev.Fields("CPno").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("CPOrigDate").Value) Then
                ' The original date is converted to a Date and then formatted with the form-level
                ' DateForm pattern for row 5.
                CPEffDate = rsCPRev.Fields("CPOrigDate").Value
                ExcelWS1.Cells(5, HeadCol).Value = Format(CPEffDate, DateForm)
            End If
            ' AndAlso stops the empty-string test from running on a null RevNo. When RevNo is null
            ' or empty, the "<Rev No>" placeholder is shown with the date.
            ' A null EffDate leaves the date part empty.
            Dim EffDateText As String = ""
            If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then EffDateText = Format(CDate(rsCPRev.Fields("EffDate").Value), DateForm)
            If Not IsDBNull(rsCPRev.Fields("RevNo").Value) AndAlso rsCPRev.Fields("RevNo").Value <> "" Then
                MyRevNo = rsCPRev.Fields("RevNo").Value
                ' For example, RevNo "3" with a null EffDate produces "3 / " in row 6.
                ExcelWS1.Cells(6, HeadCol).Value = MyRevNo & " / " & EffDateText
            Else
                ExcelWS1.Cells(6, HeadCol).Value = "<Rev No> / " & EffDateText
            End If
            If Not IsDBNull(rsCPRev.Fields("CustEnggAppDate").Value) Then
                ' Row 8 gets the engineering approval date and row 7 the quality approval date,
                ' matching the labels in L8 and L7. Both are written as stored.
                ExcelWS1.Cells(8, HeadCol).Value = rsCPRev.Fields("CustEnggAppDate").Value
            End If
            If Not IsDBNull(rsCPRev.Fields("CustQualApvlDate").Value) Then
                ExcelWS1.Cells(7, HeadCol).Value = rsCPRev.Fields("CustQualApvlDate").Value
            End If

            'Pick up the EC No. if the last reason is an engineering change, else N/a

            If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                ' Reason code 8 is the engineering-change case, which also has the code-to-text
                ' table in the revision history loop. For example, Reason 8 with ECNO "E12" sets
                ' myECNo to "E12", Reason 8 with a blank ECNO gives "N/a", and Reason 5 gives
                ' "N/a". A null or zero Reason leaves myECNo empty.
                If rsCPRev.Fields("Reason").Value > 0 Then
                    myReason = rsCPRev.Fields("Reason").Value
                    If myReason = 8 Then
                        If Not IsDBNull(rsCPRev.Fields("ECNO").Value) AndAlso rsCPRev.Fields("ECNO").Value <> "" Then
                            myECNo = rsCPRev.Fields("ECNO").Value
                        Else
                            myECNo = "N/a"

                        End If
                    Else
                        myECNo = "N/a"

                    End If

                End If

            End If

            ' The note becomes the second line of the right footer.
            If Not IsDBNull(rsCPRev.Fields("Note").Value) Then
                If rsCPRev.Fields("Note").Value <> "" Then
                    myNOte = rsCPRev.Fields("Note").Value
                End If
            End If

        End If

        ' &P and &N are Excel footer codes for the current page number and the page count. vbLf
        ' starts a new footer line.
        ExcelWS1.PageSetup.LeftFooter = "Legends Used" & vbLf
        ExcelWS1.PageSetup.CenterFooter = "Page : &P / &N" & vbLf
        ExcelWS1.PageSetup.RightFooter = "EC No.: " & myECNo & vbLf & myNOte

        ' The revision recordset is closed here and opened again for the Revision History sheet.
        If rsCPRev.State = 1 Then
            rsCPRev.Close()
            If CN3.State = 1 Then CN3.Close()
        End If

        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If
        'NOW GET THE OPnOS TO BE WRITTEN

        ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        ' A keyset cursor gives RecordCount the real number of rows. The count test below and the
        ' per-step block sizing both depend on that.
        rsOPNos.Open(QueryString, CN2, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        'Get a list of op nos
        'For each op no write its cp rows, merging the op columns into one block.
        cp = ""
        ' Row 12 is the first row after the header block. TitleRowNo then moves down by each
        ' step's block height.
        RowCounter = 0
        AnOpName = ""
        TitleRowNo = 12
        If rsOPNos.RecordCount <> 0 Then
            rsOPNos.MoveFirst()
            Do While Not rsOPNos.EOF
                ' When OPNO, AutoRecordNo or OPName is null or zero/blank, the variable keeps its
                ' value from the previous step, because these variables are not reset inside the
                ' loop.
                If Not IsDBNull(rsOPNos.Fields("OPNO").Value) Then
                    If rsOPNos.Fields("OPNO").Value <> 0 Then myOPNo = rsOPNos.Fields("OPNO").Value
                End If

                If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then
                    ' SelectedOPNoRecord is the key the CP query below uses to find this step's
                    ' characteristic rows.
                    If rsOPNos.Fields("AutoRecordNo").Value <> 0 Then SelectedOPNoRecord = rsOPNos.Fields("AutoRecordNo").Value
                End If

                If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then
                    If rsOPNos.Fields("OPName").Value <> "" Then AnOpName = rsOPNos.Fields("OPName").Value
                End If
                lblMsg2.Text = "Writing " & myOPNo & "[" & AnOpName & "]. Pl wait"

                ' The operation number, name and machine are written to the block's top row before
                ' the merge, so merging keeps them as the merged cells' values.
                ExcelWS1.Cells(TitleRowNo, 1).Value = myOPNo
                ExcelWS1.Cells(TitleRowNo, 2).value = AnOpName
                If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then
                    If rsOPNos.Fields("Machine").Value <> "" Then ExcelWS1.Cells(TitleRowNo, 4).Value = rsOPNos.Fields("Machine").Value
                End If

                If CN4.State = 1 Then
                    CN4.Close()
                    If rsCP.State = 1 Then rsCP.Close()
                End If

                ConnectCN4()
                ' Rows are grouped by CharType and numbered by CharNo inside each group. CharType
                ' decides below whether a characteristic lands in the Product or the Process
                ' column.
                QueryString = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord & " ORDER BY CharType, CharNo"
                rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                ' The block height equals the step's CP row count, with a minimum of 1 so that a
                ' step with no CP rows still takes a row. For example, 3 rows at TitleRowNo 12
                ' merge A12:A14, B12:C14 and D12:D14, and the next step starts at row 15.
                RowCounter = rsCP.RecordCount
                If RowCounter = 0 Then RowCounter = 1

                startCell = ExcelWS1.Cells(TitleRowNo, 1)
                endCell = ExcelWS1.Cells(TitleRowNo + RowCounter - 1, 1)
                ExcelWS1.Range(startCell, endCell).Merge()
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                startCell = ExcelWS1.Cells(TitleRowNo, 2)
                endCell = ExcelWS1.Cells(TitleRowNo + RowCounter - 1, 3)
                ExcelWS1.Range(startCell, endCell).Merge()
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                startCell = ExcelWS1.Cells(TitleRowNo, 4)
                endCell = ExcelWS1.Cells(TitleRowNo + RowCounter - 1, 4)
                ExcelWS1.Range(startCell, endCell).Merge()
                ExcelWS1.Range(startCell, endCell).MergeCells = True

                'Putting border around region

                startCell = ExcelWS1.Cells(TitleRowNo, 1)
                ' The block border runs across every used column, up to P, or up to Q with the
                ' Error Proof column.
                If Not cbPrintEPNo.Checked Then
                    endCell = ExcelWS1.Cells(TitleRowNo + RowCounter - 1, 16)
                Else
                    endCell = ExcelWS1.Cells(TitleRowNo + RowCounter - 1, 17)
                End If

                AllRng = ExcelWS1.Range(startCell, endCell)
                ' Border Weight 2 is Excel's thin weight. The whole block aligns top-left and
                ' wraps, so the merged operation cells show their text at the block's top.
                With AllRng
                    .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Borders.ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                    .Borders.TintAndShade = 0
                    .Borders.Weight = 2
                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

                    .VerticalAlignment = Excel.XlVAlign.xlVAlignTop

                    .WrapText = True

                End With


                'Now cycle through these merged cells, once for each cp
                cpCounter = 0  'This will count the cp for the current opno
                ' myType and mySCVal are reset once per step, not once per CP row.
                myType = 0
                mySCVal = ""
                If rsCP.RecordCount <> 0 Then
                    rsCP.MoveFirst()
                    Do While Not rsCP.EOF

                        'WORK ON THE SC

                        startCell = ExcelWS1.Cells(TitleRowNo + cpCounter, 7)
                        endCell = ExcelWS1.Cells(TitleRowNo + cpCounter, 8)
                        ExcelWS1.Range(startCell, endCell).Merge()

                        If Not IsDBNull(rsCP.Fields("CharNo").Value) Then
                            If rsCP.Fields("CharNo").Value <> 0 Then ExcelWS1.Cells(TitleRowNo + cpCounter, 5) = rsCP.Fields("CharNo").Value
                        End If

                        ' CharType 1 writes the characteristic text to column F (Product), and any
                        ' other non-zero type writes it to column G (Process). A null or zero
                        ' CharType writes neither.
                        If Not IsDBNull(rsCP.Fields("CharType").Value) Then
                            If rsCP.Fields("CharType").Value <> 0 Then
                                If rsCP.Fields("CharType").Value = 1 Then
                                    If Not IsDBNull(rsCP.Fields("char").Value) Then
                                        If rsCP.Fields("char").Value <> "" Then
                                            ExcelWS1.Cells(TitleRowNo + cpCounter, 6) = rsCP.Fields("char").Value
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(rsCP.Fields("char").Value) Then
                                        If rsCP.Fields("char").Value <> "" Then
                                            ExcelWS1.Cells(TitleRowNo + cpCounter, 7) = rsCP.Fields("char").Value
                                        End If
                                    End If
                                End If
                            End If
                        End If


                        If Not IsDBNull(rsCP.Fields("SCSymbolType").Value) Then
                            If rsCP.Fields("SCSymbolType").Value <> "" Then
                                myType = rsCP.Fields("SCSymbolType").Value
                                If Not IsDBNull(rsCP.Fields("SCSymbolValue").Value) Then mySCVal = rsCP.Fields("SCSymbolValue").Value.ToString
                                Select Case myType
                                    Case 1
                                        ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = mySCVal
                                    Case 2
                                        If Integer.TryParse(mySCVal, iCh) Then
                                            ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = ChrW(iCh).ToString
                                            ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Font.Size = 14
                                        Else
                                            ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = ""
                                        End If
                                    Case Else
                                        ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = ""
                                End Select
                            Else
                                ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = ""
                            End If
                        Else
                            ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Value = ""
                        End If

                        ExcelWS1.Cells(TitleRowNo + cpCounter, 9).Font.Name = "Arial Unicode MS"
                        ExcelWS1.Cells(TitleRowNo + cpCounter, 9).HorizontalAlignment = Excel.Constants.xlCenter

                        ' Columns J to N take, in order, the specification, evaluation method,
                        ' sample size, frequency and control method. Each is written only when
                        ' non-null and non-empty.
                        If Not IsDBNull(rsCP.Fields("spec").Value) Then
                            If rsCP.Fields("spec").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 10) = rsCP.Fields("spec").Value
                        End If


                        If Not IsDBNull(rsCP.Fields("EvMethod").Value) Then
                            If rsCP.Fields("EvMethod").Value <> "" Then
                                ExcelWS1.Cells(TitleRowNo + cpCounter, 11) = rsCP.Fields("EvMethod").Value
                            End If

                        End If

                        If Not IsDBNull(rsCP.Fields("SampleSize").Value) Then
                            If rsCP.Fields("SampleSize").Value <> "" Then
                                ExcelWS1.Cells(TitleRowNo + cpCounter, 12) = rsCP.Fields("SampleSize").Value
                            End If

                        End If

                        If Not IsDBNull(rsCP.Fields("Frequency").Value) Then
                            If rsCP.Fields("Frequency").Value <> "" Then
                                ExcelWS1.Cells(TitleRowNo + cpCounter, 13) = rsCP.Fields("Frequency").Value
                            End If

                        End If

                        If Not IsDBNull(rsCP.Fields("ControlMethod").Value) Then
                            If rsCP.Fields("ControlMethod").Value <> "" Then
                                ExcelWS1.Cells(TitleRowNo + cpCounter, 14) = rsCP.Fields("ControlMethod").Value
                            End If

                        End If


                        ' Without the Error Proof column, the reaction plan goes to O (15) and the
                        ' owner to P (16). With it, EPNo takes O and the reaction plan and owner
                        ' shift to P (16) and Q (17).
                        If Not cbPrintEPNo.Checked Then
                            If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) Then
                                If rsCP.Fields("ReactionPlan").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 15) = rsCP.Fields("ReactionPlan").Value
                            End If

                            If Not IsDBNull(rsCP.Fields("Owner").Value) Then
                                If rsCP.Fields("Owner").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 16) = rsCP.Fields("Owner").Value
                            End If
                        Else
                            If Not IsDBNull(rsCP.Fields("EPNo").Value) Then
                                If rsCP.Fields("EPNo").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 15) = rsCP.Fields("EPNo").Value
                            End If

                            If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) Then
                                If rsCP.Fields("ReactionPlan").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 16) = rsCP.Fields("ReactionPlan").Value
                            End If

                            If Not IsDBNull(rsCP.Fields("Owner").Value) Then
                                If rsCP.Fields("Owner").Value <> "" Then ExcelWS1.Cells(TitleRowNo + cpCounter, 17) = rsCP.Fields("Owner").Value
                            End If

                        End If

                        ' cpCounter is a Byte and moves the write position down one row for each
                        ' CP record.
                        cpCounter = cpCounter + 1
                        rsCP.MoveNext()
                    Loop
                Else
                    ' With no CP rows, only the block's single row gets its G:H merge. cpCounter
                    ' is still 0 here.
                    startCell = ExcelWS1.Cells(TitleRowNo + cpCounter, 7)
                    endCell = ExcelWS1.Cells(TitleRowNo + cpCounter, 8)
                    ExcelWS1.Range(startCell, endCell).Merge()
                End If

                If CN4.State = 1 Then
                    CN4.Close()
                    If rsCP.State = 1 Then rsCP.Close()
                End If
                ' The next step starts directly below this block, so blocks never overlap.
                TitleRowNo = TitleRowNo + RowCounter
                rsOPNos.MoveNext()
            Loop
        End If

        ' After the last block, TitleRowNo points to the first free row, where the part ID note is
        ' written in small type.
        ExcelWS1.Cells(TitleRowNo, 1) = "Part ID : " & mPartID
        ExcelWS1.Cells(TitleRowNo, 1).Font.Size = 8


        lblMsg2.Text = "Writing Revision History. Pl wait"

        ' Adding after the current last sheet appends the revision sheet at the end of the
        ' workbook.
        ExcelWS2 = ExcelWorkbook.Sheets.Add(After:=ExcelWorkbook.Sheets(ExcelWorkbook.Sheets.Count))
        ExcelWS2.Name = "Revision History"


        ExcelWS2.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
        ExcelApp.UseSystemSeparators = False
        ExcelApp.DecimalSeparator = "."

        ExcelWS2.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS2.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
        ExcelWS2.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
        ExcelWS2.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)

        ExcelWS2.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape


        ' The revision sheet has seven columns, A–G. Row 2 holds the title, row 3 the column
        ' headings, and data starts at row 4.
        ExcelWS2.Columns("A:A").ColumnWidth = 18
        ExcelWS2.Columns("B:B").ColumnWidth = 11
        ExcelWS2.Columns("C:C").ColumnWidth = 7
        ExcelWS2.Columns("D:D").ColumnWidth = 11
        ExcelWS2.Columns("E:E").ColumnWidth = 18
        ExcelWS2.Columns("F:F").ColumnWidth = 18
        ExcelWS2.Columns("G:G").ColumnWidth = 15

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

        ' Revision rows start at row 4, directly under the headings in row 3.
        TitleRowNo = 4

        If rsCPRev.State = 1 Then rsCPRev.Close()

        ConnectCN3()
        QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
        ' The keyset cursor again gives RecordCount the real row count, which sizes the bordered
        ' table before any row is written.
        rsCPRev.Open(QueryString, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)


        RevRowCount = rsCPRev.RecordCount

        startCell = ExcelWS2.Cells(3, 1)
        ' The bordered area runs from the heading row down to the last data row. For example, 3
        ' revisions give A3:G6, and none gives only the headings, A3:G3.
        endCell = ExcelWS2.Cells(TitleRowNo + RevRowCount - 1, 7)

        AllRng = ExcelWS2.Range(startCell, endCell)
        With AllRng
            .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
            .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

            .WrapText = True
            .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            .Borders.ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
            .Borders.TintAndShade = 0
            .Borders.Weight = 2
        End With

        ExcelWS2.Range("A2:G2").Merge()


        With ExcelWS2.Range("A2:G2")
            .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
            .WrapText = True

            ' Orientation 0 keeps the title text horizontal.
            .Orientation = 0
            .Font.Bold = True
            .Font.Size = 14
            .Value = "Revision History"


            ' Revisions are listed oldest first, because of the EffDate ordering.
            If rsCPRev.RecordCount <> 0 Then
                rsCPRev.MoveFirst()
                Do While Not rsCPRev.EOF
                    ' CPType joins the names of the non-zero flags in the order Prototype,
                    ' Pre-Launch, Safe Launch, Production. For example, CB1 and CB3 give
                    ' "Prototype; Safe Launch", while CB1 and CB2 give "Prototype;Pre-Launch"
                    ' without a space. Here any non-zero value counts, whereas the header markers
                    ' need exactly 1.
                    CPType = ""
                    If Not IsDBNull(rsCPRev.Fields("CB1").Value) Then
                        If rsCPRev.Fields("CB1").Value <> 0 Then
                            CPType = "Prototype"
                        End If
                    End If

                    If Not IsDBNull(rsCPRev.Fields("CB2").Value) Then
                        If rsCPRev.Fields("CB2").Value <> 0 Then
                            If CPType <> "" Then
                                CPType = CPType & ";Pre-Launch"
                            Else
                                CPType = "Pre-Launch"
                            End If
                        End If

                    End If

                    If Not IsDBNull(rsCPRev.Fields("CB3").Value) Then
                        If rsCPRev.Fields("CB3").Value <> 0 Then
                            If CPType <> "" Then
                                CPType = CPType & "; Safe Launch"
                            Else
                                CPType = "Safe Launch"
                            End If
                        End If

                    End If

                    If Not IsDBNull(rsCPRev.Fields("CB4").Value) Then
                        If rsCPRev.Fields("CB4").Value <> 0 Then
                            If CPType <> "" Then
                                CPType = CPType & "; Production"
                            Else
                                CPType = "Production"
                            End If
                        End If

                    End If


                    ExcelWS2.Cells(TitleRowNo, 1).Value = CPType

                    If Not IsDBNull(rsCPRev.Fields("CPNO").Value) Then
                        If rsCPRev.Fields("CPNO").Value <> "" Then
                            ExcelWS2.Cells(TitleRowNo, 2).Value = rsCPRev.Fields("CPNO").Value
                        End If
                    End If
                    If Not IsDBNull(rsCPRev.Fields("RevNo").Value) Then
                        If rsCPRev.Fields("RevNo").Value <> "" Then
                            ExcelWS2.Cells(TitleRowNo, 3).Value = rsCPRev.Fields("RevNo").Value
                        End If
                    End If

                    If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then
                        ' EffDate is converted with CDate and then formatted with DateForm, the
                        ' same way as the date in the header's row 6.
                        ExcelWS2.Cells(TitleRowNo, 4).Value = Format(CDate(rsCPRev.Fields("EffDate").Value), DateForm)
                    End If

                    ' Codes 1–8 each have a reason text. For code 8, a non-empty ECNO is appended
                    ' in brackets, so ECNO "E12" gives "Engineering Change(Customer) [E12]". The
                    ' reason column is written only when Reason is greater than 0.
                    If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                        If rsCPRev.Fields("Reason").Value > 0 Then
                            myReason = rsCPRev.Fields("Reason").Value
                            Select Case myReason
                                Case Is = 1
                                    myReasonText = "New Document"
                                Case Is = 2
                                    myReasonText = "Operation(Added)"
                                Case Is = 3
                                    myReasonText = "Operation(Deleted)"
                                Case Is = 4
                                    myReasonText = "Sequence(Changed)"
                                Case Is = 5
                                    myReasonText = "4M Elements revised"
                                Case Is = 6
                                    myReasonText = "Process Function Revised"
                                Case Is = 7
                                    myReasonText = "Cotrols(redefined)"

                                Case Is = 8
                                    myReasonText = "Engineering Change(Customer)"

                            End Select
                            If myReason = 8 Then
                                If Not IsDBNull(rsCPRev.Fields("ECNO").Value) Then
                                    If rsCPRev.Fields("ECNO").Value <> "" Then
                                        myECNo = rsCPRev.Fields("ECNO").Value
                                        myReasonText = myReasonText & " [" & myECNo & "]"
                                    End If
                                End If
                            End If
                            ExcelWS2.Cells(TitleRowNo, 5).Value = myReasonText
                        End If
                    End If


                    If Not IsDBNull(rsCPRev.Fields("Details").Value) Then
                        If rsCPRev.Fields("Details").Value <> "" Then
                            ExcelWS2.Cells(TitleRowNo, 6).Value = rsCPRev.Fields("Details").Value
                        End If
                    End If

                    If Not IsDBNull(rsCPRev.Fields("KeyContactName").Value) Then
                        If rsCPRev.Fields("KeyContactName").Value <> "" Then
                            ExcelWS2.Cells(TitleRowNo, 7).Value = rsCPRev.Fields("KeyContactName").Value
                        End If
                    End If

                    ' Each revision takes exactly one row, matching the RevRowCount used to size
                    ' the bordered area.
                    TitleRowNo = TitleRowNo + 1
                    rsCPRev.MoveNext()
                Loop
            End If

            If rsCPRev.State = 1 Then
                rsCPRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If

        End With

        ' Worksheet.Move with a sheet argument moves the control plan sheet in front of that
        ' sheet, so the control plan comes before the revision history.
        ExcelWS1.Move(ExcelWS2)
        ' Calculation, alerts and screen updating are restored before Excel is shown to the user.
        ExcelApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic
        ExcelApp.DisplayAlerts = True
        ExcelApp.ScreenUpdating = True
        ExcelApp.Visible = True
        ExcelApp.WindowState = Excel.XlWindowState.xlMaximized
        ' Pending window messages are processed, then the thread waits 2000 ms before
        ' CloseExcelObjects is called with False.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)
        CloseExcelObjects(False)
        ' The exit button appears only after a successful export.
        cmdExit.Visible = True
        Exit Sub
        Catch ex As Exception
            ' An export that fails releases the recordsets and connections and quits the hidden Excel.
            If rsCP.State = 1 Then rsCP.Close()
            If CN4.State = 1 Then CN4.Close()
            If rsOPNos.State = 1 Then rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            If rsCPRev.State = 1 Then rsCPRev.Close()
            If CN3.State = 1 Then CN3.Close()
            ' The flag is True only when Excel was created and has not been made visible yet. A
            ' failure after Excel was shown passes False.
            CloseExcelObjects(ExcelApp IsNot Nothing AndAlso Not ExcelApp.Visible)
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

End Class
