' Exports the selected part's process FMEA to a new Excel workbook with two sheets, the FMEA
' worksheet and a Revision History sheet. The handler first checks that the part has process
' steps. It then lays out header rows 1 to 7, fills them from PartBasicData and from the newest
' fmeaRev5 revision, and writes one block of rows for each process step, nested by failure mode
' and then by failure cause. Two counters track position on the sheet: rowcntr is the top row of
' the current step's block and rowctr is the number of rows used inside it. Each block is merged
' and formatted once its height is known, and any exception ends in the single Catch.
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click handler for the export button. Control runs straight down the Try block in this order:
    ''' a process-step check, the header layout, the header data, the per-step loop, and then the
    ''' revision sheet. Severity and AP values are read from form-level state (MaxSeverity, AP,
    ''' Occurrence, Detection and the Revised ratings) right after CalMaxSeverity and CalculateAP
    ''' are called. Several values carried between records (OPO, tempstr, FMRecordID, SCSym and the
    ''' Severity and Revised ratings) are only assigned when a field holds data. When a field is
    ''' empty they keep the value from an earlier record.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click

        Dim FMRecordID As Integer
        Dim tempstr As String
        Dim OPO As Integer
        ' Number of failure-mode groups written for the current step. A step with no modes still
        ' counts as 1, because it reserves one empty row.
        Dim iNumBars As Integer
        ' Top sheet row of the current step's block. It starts at 8, just under the column
        ' headings in row 7, and moves down by LastRow after each step.
        Dim rowcntr As Integer
        ' Rows already used inside the current step's block, so the row being written is always
        ' rowcntr + rowctr.
        Dim rowctr As Integer
        ' Rows used by the current failure mode: one per cause, or 1 when the mode has no causes.
        ' It sets how many rows columns E to G are merged over for that mode.
        Dim YesNoCounter As Integer
        Dim ExcelRange As Excel.Range
        Dim ExcelRng As Excel.Range
        ' Height in rows of the finished step block, taken as the larger of rowctr and iNumBars.
        Dim LastRow As Integer
        Dim colcntr As Integer
        Dim colcntr1 As Integer
        Dim CounterCell As Integer
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim SCSym As String
        Dim SCSym1 As Byte
        Dim SCInt As Integer
        Dim StatusVal As Byte
        Dim statusMsg As String
        Dim revisedStatus As String
        Dim confiMsg As String
        Dim MaxFMeaRev As Integer
        Dim OPOCntr As Integer
        Dim OPOLCntr As Integer
        Dim maxRowHt As Integer
        Dim tempRow As Double
        Dim HtRow As Integer
        Dim hh As Integer
        Dim tempLng As Integer
        Dim tempDbl As Double
        Dim tempstr1 As String
        Dim tempstr2 As String
        Dim FEPlantStr As String
        Dim FECustomerStr As String
        Dim FEEndUserStr As String
        Dim tempstr5 As String
        Dim tempstr6 As String
        Dim debugval As Integer
        Dim debugval1 As Integer
        Dim ElementType As Byte
        Dim EleString As String
        Dim EleChar As String
        Dim FNSTRING As String
        Dim AssyStr As String
        Dim AssyStrFn As String
        Dim ExcelRng1 As Excel.Range
        Dim ExcelRng1Fn As Excel.Range
        Dim eleKey As String
        Dim eleKey1 As String
        Dim eleKey2 As String
        Dim eleKey3 As String
        ' Set to 1 when the step has no failure modes and 2 when it has some. It only picks the
        ' Select Case branch below.
        Dim FModesCount As Byte
        ' Set to 21 when the failure mode has no causes and 22 when it has some. Like FModesCount,
        ' it only picks a branch.
        Dim FCAvailable As Byte
        Dim OpRECORD As Integer
        Dim RGBColor1, RGBColor2, RGBColor3 As Integer
        Try
            ' Zero means no part is selected. Nothing has been opened yet, so leaving here needs
            ' no cleanup.
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If
            Call ConnectCN2()
            ' This first query only checks that the part has process steps, so Excel is never
            ' started for a part without any. The recordset and connection are closed again right
            ' after the check, and the same query is opened once more before the step loop.
            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
            ' Keyset cursors are used throughout because their RecordCount gives the real number
            ' of rows, and the empty checks below depend on that.
            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOPNos.RecordCount = 0 Then
                MsgBox("No Process steps defined for this part.")
                rsOPNos.Close()
                If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN2.Close()
                End If
                Exit Sub
            End If
            If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsOPNos.Close()
                If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN2.Close()
                End If
            End If

            lblCounter.Text = "Creating new excel workbook. Please wait. 'Exit' button will remain disabled as long as exporting is in progress"
            ' A new Excel.Application starts hidden. It becomes visible only after both sheets are
            ' complete, near the end of the Try block.
            ExcelApp = New Excel.Application

            ExcelWorkbook = ExcelApp.Workbooks.Add
            ExcelWS1 = TryCast(ExcelWorkbook.Sheets(1), Excel.Worksheet)
            ' Screen updating, automatic recalculation and alerts stay off while the thousands of
            ' cell writes run. They are switched back on just before Excel is shown. With
            ' DisplayAlerts off, merging cells that already hold values does not stop for a
            ' prompt.
            With ExcelApp
                .ScreenUpdating = False
                .Calculation = Excel.XlCalculation.xlCalculationManual
                .DisplayAlerts = False
            End With
            With ExcelWS1.PageSetup
                .PaperSize = Excel.XlPaperSize.xlPaperA4
            End With
            With ExcelWS1
                .Name = "FMEA VDA"
            End With
            ' With UseSystemSeparators off, this Excel session uses "." as the decimal separator
            ' whatever the Windows regional setting, so numeric ratings written from code are read
            ' the same way.
            ExcelApp.UseSystemSeparators = False
            ExcelApp.DecimalSeparator = "."
            ' Margins are given in inches and converted with InchesToPoints, because PageSetup
            ' margins are measured in points: 0.5 in left and right, 1 in top, 0.7 in bottom.
            ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
            ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)
            ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
            ' Every column from A to AA first gets width 16. The next lines widen A to 19 and
            ' narrow the rating, AP and SC columns (G, J, L to N, V to Z) to 8.
            ExcelWS1.Columns("A:AA").ColumnWidth = 16

            ExcelWS1.Columns("A:A").ColumnWidth = 19
            ExcelWS1.Columns("G:G").ColumnWidth = 8
            ExcelWS1.Columns("J:J").ColumnWidth = 8
            ExcelWS1.Columns("L:N").ColumnWidth = 8
            ExcelWS1.Columns("V:Z").ColumnWidth = 8
            ' Row 1 becomes a single title cell spanning all 27 columns.
            ExcelWS1.Range("A1:AA1").Merge()
            ' Rows 2 to 5 form the header block. Labels sit in columns A, E, I, P and U, and each
            ' value goes into a merged area to the right (C:D, F:H, K:O, R:T, X:AA). The data code
            ' below writes into those areas through their top-left columns 3, 6, 11, 18 and 24.
            ExcelWS1.Range("A2:B2").Merge()

            ExcelWS1.Range("C2:D2").Merge()
            ' In row 2, E2:H2 and I2:O2 hold titles covering the Part and Function groups rather
            ' than a label and value pair.
            ExcelWS1.Range("E2:H2").Merge()
            ExcelWS1.Range("I2:O2").Merge()
            ExcelWS1.Range("P2:Q2").Merge()
            ExcelWS1.Range("R2:T2").Merge()
            ExcelWS1.Range("U2:W2").Merge()
            ExcelWS1.Range("X2:AA2").Merge()

            ExcelWS1.Range("A3:B3").Merge()
            ExcelWS1.Range("C3:D3").Merge()
            ExcelWS1.Range("F3:H3").Merge()
            ExcelWS1.Range("I3:J3").Merge()
            ExcelWS1.Range("K3:O3").Merge()
            ExcelWS1.Range("P3:Q3").Merge()
            ExcelWS1.Range("R3:T3").Merge()
            ExcelWS1.Range("U3:W3").Merge()
            ExcelWS1.Range("X3:AA3").Merge()

            ExcelWS1.Range("A4:B4").Merge()
            ExcelWS1.Range("C4:D4").Merge()

            ExcelWS1.Range("F4:H4").Merge()
            ExcelWS1.Range("I4:J4").Merge()
            ExcelWS1.Range("K4:O4").Merge()
            ExcelWS1.Range("P4:Q4").Merge()
            ExcelWS1.Range("R4:T4").Merge()
            ExcelWS1.Range("U4:W4").Merge()
            ExcelWS1.Range("X4:AA4").Merge()

            ExcelWS1.Range("A5:B5").Merge()
            ExcelWS1.Range("C5:D5").Merge()
            ExcelWS1.Range("F5:H5").Merge()
            ExcelWS1.Range("I5:J5").Merge()
            ExcelWS1.Range("K5:O5").Merge()
            ExcelWS1.Range("P5:Q5").Merge()
            ExcelWS1.Range("R5:T5").Merge()
            ExcelWS1.Range("u5:w5").Merge()
            ExcelWS1.Range("X5:AA5").Merge()

            ' P3:Q4 and R3:T4 are merged over the single-row merges made above for rows 3 and 4.
            ' The result is one two-row cell for the Cross Functional Team label and one for its
            ' value.
            ExcelWS1.Range("P3:Q4").Merge()
            ExcelWS1.Range("R3:T4").Merge()
            With ExcelWS1.Range("A1:AA1")
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Font.Bold = True
                .Font.Size = 14
                .Value = "Process Failure Mode and Effects Analysis (PFMEA)"
            End With
            With ExcelWS1.Range("A2:AA5")
                .HorizontalAlignment = Excel.Constants.xlLeft
                .VerticalAlignment = Excel.Constants.xlTop
            End With

            ' Cells(r, c) addresses the top-left cell of each merged area, which is the only cell
            ' of a merge that shows its value.
            ExcelWS1.Cells(2, 1) = "Company Name"
            ExcelWS1.Cells(3, 1) = "Plant Location"
            ExcelWS1.Cells(4, 1) = "Customer Name"
            ExcelWS1.Cells(5, 1) = "Model Year/ Platform"
            ExcelWS1.Cells(2, 5) = " Details of Part (Process Item)"

            ExcelWS1.Cells(3, 5) = " Part Name"
            ExcelWS1.Cells(4, 5) = " Part No."
            ExcelWS1.Cells(2, 9) = " Function of Part"

            ExcelWS1.Cells(3, 9) = " Own Plant"
            ExcelWS1.Cells(4, 9) = "Customer Plant"
            ExcelWS1.Cells(5, 9) = "End User"
            ExcelWS1.Cells(2, 16) = "Process Responsibility"
            ExcelWS1.Cells(3, 16) = "Cross Functional Team"
            ExcelWS1.Cells(5, 16) = "Confidentiality Level"
            ExcelWS1.Cells(2, 21) = "FMEA #"
            ExcelWS1.Cells(3, 21) = "FMEA Start Date"
            ExcelWS1.Cells(4, 21) = "PFMEA Rev No.:"
            ExcelWS1.Cells(5, 21) = "PFMEA Rev Date:"

            ' Thin borders go on the whole header, rows 1 to 7 across A to AA, including the cells
            ' of merged areas.
            With ExcelWS1.Range("A1:AA7").Borders
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .ColorIndex = Excel.Constants.xlAutomatic
                .TintAndShade = 0
                .Weight = Excel.XlBorderWeight.xlThin
            End With

            ' The row 6 bands line up with the row 7 headings below them: A:B is structure, C:D is
            ' function, E:N is failure and risk, and O:AA is optimization.
            ExcelWS1.Range("A6:B6").Merge()
            ExcelWS1.Range("C6:D6").Merge()
            ExcelWS1.Range("E6:N6").Merge()
            ExcelWS1.Range("O6:AA6").Merge()
            With ExcelWS1.Range("A6:AA6")
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Font.Bold = True

                .Font.Size = 11
            End With
            ExcelWS1.Cells(6, 1) = "Structure Analysis (Step 02)"
            ExcelWS1.Cells(6, 3) = " Functional Analysis (Step 03)"

            ExcelWS1.Cells(6, 5) = "Failure and Risk Analysis"
            ExcelWS1.Cells(6, 15) = "Optilmization"

            With ExcelWS1.Range("A7:AA7")
                .HorizontalAlignment = Excel.Constants.xlLeft
                .VerticalAlignment = Excel.Constants.xlTop
                .WrapText = True
            End With
            ' The row 7 headings fix the column numbers used later. 5 is the failure mode, 6 the
            ' effect, 7 severity, 8 to 12 cause, controls and ratings, 13 AP, 14 SC, 15 to 21
            ' actions, 22 to 26 revised ratings, SC and AP, and 27 remarks.
            ExcelWS1.Cells(7, 1) = "Process Step"
            ExcelWS1.Cells(7, 2) = "Process Work Elememen(s)"
            ExcelWS1.Cells(7, 3) = "Function of Process Step"
            ExcelWS1.Cells(7, 4) = "Function of Work Element"
            ExcelWS1.Cells(7, 5) = "Failure Mode of Process Step"
            ExcelWS1.Cells(7, 6) = "Failure Effect"
            ExcelWS1.Cells(7, 7) = "Sev. of FE"
            ExcelWS1.Cells(7, 8) = "Failure Cause of Work Element"
            ExcelWS1.Cells(7, 9) = "Current PC of FC"
            ExcelWS1.Cells(7, 10) = "Occ. Of FC"
            ExcelWS1.Cells(7, 11) = "Current DC of FC or FM"
            ExcelWS1.Cells(7, 12) = "Det of FC/FM"
            ExcelWS1.Cells(7, 13) = "AP"
            ExcelWS1.Cells(7, 14) = "SC"
            ExcelWS1.Cells(7, 15) = "Prevention Action"
            ExcelWS1.Cells(7, 16) = "Detection Action"
            ExcelWS1.Cells(7, 17) = "Responsible Person's Name"
            ExcelWS1.Cells(7, 18) = "Target Completion Date"
            ExcelWS1.Cells(7, 19) = "Status"
            ExcelWS1.Cells(7, 20) = "Action Taken with pointer to Evidence"
            ExcelWS1.Cells(7, 21) = "Completion Date"
            ExcelWS1.Cells(7, 22) = "Sev"
            ExcelWS1.Cells(7, 23) = "Occ."
            ExcelWS1.Cells(7, 24) = "Det"
            ExcelWS1.Cells(7, 25) = "SC"
            ExcelWS1.Cells(7, 26) = "AP"
            ExcelWS1.Cells(7, 27) = "Remarks"

            ExcelWS1.Cells(2, 5).HorizontalAlignment = Excel.Constants.xlCenter
            ExcelWS1.Cells(2, 5).VerticalAlignment = Excel.Constants.xlCenter
            ExcelWS1.Cells(2, 11).HorizontalAlignment = Excel.Constants.xlCenter
            ExcelWS1.Cells(2, 11).VerticalAlignment = Excel.Constants.xlCenter

            ' tempLng is the fill colour for every header label column. Like every other header
            ' fill, it is applied only when RB1 is checked, while the bold font is applied either
            ' way.
            tempLng = RGB(230, 230, 250)
            startCell = ExcelWS1.Cells(2, 1)

            endCell = ExcelWS1.Cells(5, 1)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = tempLng
            End If
            ExcelRng.Font.Bold = True

            startCell = ExcelWS1.Cells(2, 5)
            endCell = ExcelWS1.Cells(5, 5)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = tempLng
            End If
            ExcelRng.Font.Bold = True

            startCell = ExcelWS1.Cells(2, 9)
            endCell = ExcelWS1.Cells(5, 9)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = tempLng
            End If
            ExcelRng.Font.Bold = True

            startCell = ExcelWS1.Cells(2, 16)
            endCell = ExcelWS1.Cells(5, 16)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = tempLng
            End If
            ExcelRng.Font.Bold = True

            startCell = ExcelWS1.Cells(2, 21)
            endCell = ExcelWS1.Cells(5, 21)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = tempLng
            End If
            ExcelRng.Font.Bold = True
            ' The row 6 section bands get their own fill colours, also only when RB1 is checked.
            If RB1.Checked = True Then
                ExcelRng = ExcelWS1.Cells(6, 1)
                ExcelRng.Interior.Color = RGB(175, 238, 238)

                ExcelRng = ExcelWS1.Cells(6, 3)
                ExcelRng.Interior.Color = RGB(176, 224, 230)

                ExcelRng = ExcelWS1.Cells(6, 5)
                ExcelRng.Interior.Color = RGB(216, 191, 216)

                ExcelRng = ExcelWS1.Cells(6, 15)
                ExcelRng.Interior.Color = RGB(224, 192, 255)

            End If


            ' The row 7 headings across A to AA take the same fill as the label columns when RB1
            ' is checked and are always bold.
            startCell = ExcelWS1.Cells(7, 1)
            endCell = ExcelWS1.Cells(7, 27)
            ExcelRng = ExcelWS1.Range(startCell, endCell)
            If RB1.Checked = True Then
                ExcelRng.Interior.Color = RGB(230, 230, 250)
            End If
            ExcelRng.Font.Bold = True

            ' rsParts and CN1 are closed first in case they are still open, because ADO raises an
            ' error when Open is called on a recordset that is already open.
            If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsParts.Close()
                If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
            End If


            Call ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' MoveFirst assumes a PartBasicData row exists for the part. On an empty recordset it
            ' raises an error, and the export ends in the Catch.
            rsParts.MoveFirst()
            ExcelWS1.Cells(2, 3) = OrgName
            ' Each optional field is written only when it is neither DBNull nor empty. AndAlso
            ' short-circuits, so the string comparison never runs on a DBNull value.
            If IsDBNull(rsParts.Fields("PlantLocation").Value) = False AndAlso rsParts.Fields("PlantLocation").Value <> "" Then
                ExcelWS1.Cells(3, 3) = rsParts.Fields("PlantLocation").Value
            End If

            If IsDBNull(rsParts.Fields("Customer").Value) = False AndAlso rsParts.Fields("Customer").Value <> "" Then
                ExcelWS1.Cells(4, 3) = rsParts.Fields("Customer").Value
            End If

            tempstr1 = ""
            tempstr2 = ""
            ' Model year and platform share one cell, and a missing side is written as "None". For
            ' example, an empty ModelYear with Platform "X1" gives "None/X1".
            If IsDBNull(rsParts.Fields("ModelYear").Value) = False AndAlso rsParts.Fields("ModelYear").Value <> "" Then
                tempstr1 = rsParts.Fields("ModelYear").Value
            Else
                tempstr1 = "None"
            End If
            If IsDBNull(rsParts.Fields("Platform").Value) = False AndAlso rsParts.Fields("Platform").Value <> "" Then
                tempstr2 = rsParts.Fields("Platform").Value
            Else
                tempstr2 = "None"
            End If
            ExcelWS1.Cells(5, 3) = tempstr1 & "/" & tempstr2

            If IsDBNull(rsParts.Fields("PartName").Value) = False AndAlso rsParts.Fields("PartName").Value <> "" Then
                ExcelWS1.Cells(3, 6) = rsParts.Fields("PartName").Value
            End If
            If IsDBNull(rsParts.Fields("PartNo").Value) = False AndAlso rsParts.Fields("PartNo").Value <> "" Then
                ExcelWS1.Cells(4, 6) = rsParts.Fields("PartNo").Value
            End If
            ' F1, F2 and F3 fill the Function of Part value cells in rows 3 to 5, beside the Own
            ' Plant, Customer Plant and End User labels.
            If IsDBNull(rsParts.Fields("F1").Value) = False AndAlso rsParts.Fields("F1").Value <> "" Then
                ExcelWS1.Cells(3, 11) = rsParts.Fields("F1").Value
            End If
            If IsDBNull(rsParts.Fields("F2").Value) = False AndAlso rsParts.Fields("F2").Value <> "" Then
                ExcelWS1.Cells(4, 11) = rsParts.Fields("F2").Value
            End If

            If IsDBNull(rsParts.Fields("F3").Value) = False AndAlso rsParts.Fields("F3").Value <> "" Then
                ExcelWS1.Cells(5, 11) = rsParts.Fields("F3").Value
            End If

            If rsParts.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsParts.Close()
                If CN1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN1.Close()
                End If
            End If
            If rsFMEARev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMEARev.Close()
            End If
            If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN3.Close()
            End If

            Call ConnectCN3()
            ' The rows are ordered by EffDate, so MoveLast below lands on the revision with the
            ' latest effective date, and only that revision fills the header.
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsFMEARev.RecordCount <> 0 Then
                rsFMEARev.MoveLast()
                If IsDBNull(rsFMEARev.Fields("ProcRespo").Value) = False AndAlso rsFMEARev.Fields("ProcRespo").Value <> "" Then
                    ExcelWS1.Cells(2, 18) = rsFMEARev.Fields("ProcRespo").Value
                End If
                If IsDBNull(rsFMEARev.Fields("CFT").Value) = False AndAlso rsFMEARev.Fields("CFT").Value <> "" Then
                    ExcelWS1.Cells(3, 18) = rsFMEARev.Fields("CFT").Value
                End If

                ' Header mapping (stored one-based, as on the Revision History sheet): 1 is
                ' Business(Use), 2 Proprietary, 3 Confidential. Any other number leaves the cell blank.
                If IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) = False AndAlso rsFMEARev.Fields("ConfiLevel").Value <> "" Then
                    ' Val reads the leading number of the text and returns 0 for text that is not
                    ' numeric, so such a value matches no case.
                    tempDbl = Val(rsFMEARev.Fields("ConfiLevel").Value)
                    Select Case tempDbl
                        Case 1
                            ExcelWS1.Cells(5, 18) = " Business(Use)"
                        Case 2
                            ExcelWS1.Cells(5, 18) = " Proprietary"
                        Case 3
                            ExcelWS1.Cells(5, 18) = " Confidential"
                    End Select
                End If
                If IsDBNull(rsFMEARev.Fields("DocNo").Value) = False AndAlso rsFMEARev.Fields("DocNo").Value <> "" Then
                    ExcelWS1.Cells(2, 24) = rsFMEARev.Fields("DocNo").Value
                End If

                ' Dates are written as text formatted with DateForm, so Excel does not turn them
                ' into its own date format.
                If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then
                    ExcelWS1.Cells(3, 24).Value = Format((rsFMEARev.Fields("StartDate").Value), DateForm)
                End If
                If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False AndAlso rsFMEARev.Fields("RevNo").Value <> "" Then
                    ExcelWS1.Cells(4, 24) = rsFMEARev.Fields("RevNo").Value
                End If
                If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then

                    ExcelWS1.Cells(5, 24).Value = Format((rsFMEARev.Fields("EffDate").Value), DateForm)

                End If

            End If

            If rsFMEARev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMEARev.Close()

            End If
            If CN3.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN3.Close()
            End If


            tempstr = ""
            ' The first data row is 8, directly under the column headings.
            rowcntr = 8
            iNumBars = 0
            rowctr = 0
            YesNoCounter = 0
            LastRow = 0
            FModesCount = 0
            FCAvailable = 0
            FEPlantStr = ""
            FECustomerStr = ""
            FEEndUserStr = ""
            tempstr5 = ""
            OPO = 0

            ' Fill colours for AP values L, M and H. They are used only when RB3 is checked, in
            ' both the initial AP column M and the revised AP column Z.
            RGBColor1 = RGB(144, 238, 144)
            RGBColor2 = RGB(255, 255, 0)
            RGBColor3 = RGB(255, 0, 0)

            Call ConnectCN2()
            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"

            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOPNos.RecordCount = 0 Then
                MsgBox("No Process steps defined for this part.")
                Exit Sub
            End If
            rsOPNos.MoveFirst()
            ' One pass per process step, in OPNO order. Each pass writes a block that starts at
            ' rowcntr and is LastRow rows high.
            Do While rsOPNos.EOF = False
                rowctr = 0
                iNumBars = 0
                ' OpRECORD is the step's key into the Elements and FModes tables queried below.
                OpRECORD = rsOPNos.Fields("AutoRecordNo").Value

                ' OPO and tempstr are not reset per step, so a null or zero OPNO, or an empty
                ' OPName, keeps the value from the previous step.
                If IsDBNull(rsOPNos.Fields("OPNO").Value) = False AndAlso rsOPNos.Fields("OPNO").Value <> 0 Then
                    OPO = rsOPNos.Fields("OPNO").Value
                End If
                If IsDBNull(rsOPNos.Fields("OPName").Value) = False AndAlso rsOPNos.Fields("OPName").Value <> "" Then
                    tempstr = rsOPNos.Fields("OPName").Value

                End If

                lblCounter.Text = "Writing data for :" & OPO & "[" & tempstr & "]" & ". Please wait. Exit Button is disabled"
                ' Column A gets a label such as "OP #10 [Turning]". It is merged down the whole
                ' step block after the failure modes are written.
                ExcelWS1.Cells(rowcntr, 1).Value = "OP #" & OPO & " [" & tempstr & "]"

                If rsElements.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rsElements.Close()
                End If
                ' Elements are grouped by their type name. Because the query orders by
                ' ElementType, each group is created when its first element arrives in that order.
                QueryString = "SELECT * FROM Elements WHERE OPRecordID=" & OpRECORD & " ORDER BY ElementType"
                rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rsElements.RecordCount > 0 Then
                    rsElements.MoveFirst()
                    AssyStr = ""
                    AssyStrFn = ""
                    StartPos = 1
                    EndPos = 1
                    ' Scripting.Dictionary keeps its keys in insertion order. Both the
                    ' text-building loops and the bolding loops below depend on that order being
                    ' the same. dict gathers element names and dict2 gathers element functions,
                    ' each keyed by type name.
                    Dim dict As Object = CreateObject("Scripting.Dictionary")
                    Dim dict2 As Object = CreateObject("Scripting.Dictionary")
                    Do While rsElements.EOF = False
                        ElementType = 0
                        EleString = "Other"
                        ' A null ElementType stays 0 and falls into "Other", as does any number
                        ' outside 1 to 5. Assigning a value above 255 to the Byte raises an error
                        ' and ends the export.
                        If IsDBNull(rsElements.Fields("ElementType").Value) = False Then
                            ElementType = rsElements.Fields("ElementType").Value

                        End If
                        Select Case ElementType
                            Case 1
                                EleString = "Man"
                            Case 2
                                EleString = "Material"
                            Case 3
                                EleString = "Machine"
                            Case 4
                                EleString = "Method"
                            Case 5
                                EleString = "Environment"
                            Case Else
                                EleString = "Other"

                        End Select
                        EleChar = ""
                        If IsDBNull(rsElements.Fields("elename").Value) = False Then
                            EleChar = rsElements.Fields("elename").Value.ToString()

                        End If
                        FNSTRING = ""
                        If IsDBNull(rsElements.Fields("EleFunction").Value) = False Then
                            FNSTRING = rsElements.Fields("EleFunction").Value.ToString()

                        End If


                        ' The first element of a type creates the group even when its name is
                        ' empty. Later elements are appended with ", " only when they have a name.
                        ' For example, Man "Operator", Man "" and Man "Setter" give "Operator,
                        ' Setter".
                        If Not dict.Exists(EleString) Then
                            dict.Add(EleString, EleChar)

                        Else
                            If EleChar <> "" Then
                                dict(EleString) = dict(EleString) & ", " & EleChar
                            End If


                        End If

                        If Not dict2.Exists(EleString) Then
                            dict2.Add(EleString, FNSTRING)

                        Else
                            If FNSTRING <> "" Then
                                dict2(EleString) = dict2(EleString) & ", " & FNSTRING
                            End If


                        End If
                        rsElements.MoveNext()
                    Loop
                    ' The groups are joined one per line. For example, "Man: Operator, Setter"
                    ' followed by vbCrLf and then "Machine: Lathe".
                    For Each eleKey1 In dict.Keys
                        If AssyStr <> "" Then
                            AssyStr = AssyStr & vbCrLf
                        End If
                        AssyStr = AssyStr & eleKey1 & ": " & dict(eleKey1)

                    Next
                    For Each eleKey In dict2.Keys
                        If AssyStrFn <> "" Then
                            AssyStrFn = AssyStrFn & vbCrLf
                        End If
                        AssyStrFn = AssyStrFn & eleKey & ": " & dict2(eleKey)

                    Next
                    ' Column B holds the grouped element names and column D their functions.
                    ' Column C, the step's own function, is filled from processsteps after this
                    ' branch.
                    ExcelRng1 = ExcelWS1.Cells(rowcntr, 2)
                    ExcelRng1.Value = AssyStr
                    ExcelRng1Fn = ExcelWS1.Cells(rowcntr, 4)
                    ExcelRng1Fn.Value = AssyStrFn

                    ' Characters is 1-based, and the keys are walked in the same order used to
                    ' build AssyStr, so each offset lands on a group label. Each step moves
                    ' past "key: value" plus two characters for the vbCrLf line break. Example:
                    ' "Man" with "Op1, Op2" starts at 1, and the next key starts at 1 + 3 + 2 +
                    ' 8 + 2 = 16.
                    StartPos = 1
                    For Each eleKey2 In dict.Keys
                        ExcelRng1.Characters(StartPos, Len(eleKey2)).Font.Bold = True
                        StartPos = StartPos + (Len(eleKey2) + 2 + Len(dict(eleKey2)) + 2)
                    Next
                    EndPos = 1
                    ' The function text in column D is bolded with the same offset arithmetic as
                    ' the names in column B.
                    For Each eleKey3 In dict2.Keys
                        ExcelRng1Fn.Characters(EndPos, Len(eleKey3)).Font.Bold = True
                        EndPos = EndPos + (Len(eleKey3) + 2 + Len(dict2(eleKey3)) + 2)
                    Next
                Else
                    ' A step with no elements still gets placeholder text in columns B and D,
                    ' naming the OP number.
                    ExcelWS1.Cells(rowcntr, 2).Value = "No elements defined for OP: " & OPO
                    ExcelWS1.Cells(rowcntr, 4).Value = "No functions defined for OP: " & OPO
                End If
                If IsDBNull(rsOPNos.Fields("Function").Value) = False AndAlso rsOPNos.Fields("Function").Value <> "" Then
                    ExcelWS1.Cells(rowcntr, 3).Value = rsOPNos.Fields("Function").Value

                End If

                If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rsFModes1.Close()
                End If

                ' Failure modes are read per step over CN5, and ConnectCN5 is called again for
                ' every step.
                QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & OpRECORD & ""
                Call ConnectCN5()
                rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                If rsFModes1.RecordCount = 0 Then
                    FModesCount = 1
                Else
                    FModesCount = 2
                End If

                Select Case FModesCount

                    ' A step without failure modes reserves one empty row and counts as one group,
                    ' so the step block is never zero rows high.
                    Case 1
                        YesNoCounter = 1
                        iNumBars = 1
                        rowctr = rowctr + 1
                    Case 2
                        tempstr6 = ""
                        rsFModes1.MoveFirst()

                        YesNoCounter = 0
                        ' Each failure mode takes consecutive rows, one for each of its causes. It
                        ' starts at row rowcntr + rowctr as that value stands when the mode
                        ' begins.
                        Do While rsFModes1.EOF = False
                            ' FMRecordID keeps its previous value when AutoRecordNo is null or
                            ' zero, and it selects the causes queried below.
                            If IsDBNull(rsFModes1.Fields("AutoRecordNo").Value) = False AndAlso rsFModes1.Fields("AutoRecordNo").Value <> 0 Then
                                FMRecordID = rsFModes1.Fields("AutoRecordNo").Value
                            End If

                            If IsDBNull(rsFModes1.Fields("FM").Value) = False AndAlso rsFModes1.Fields("FM").Value <> "" Then
                                tempstr6 = rsFModes1.Fields("FM").Value
                                ' The failure mode text goes on the first row of the mode's span.
                                ' Columns E to G are merged over the whole span after the causes
                                ' are written.
                                ExcelWS1.Cells(rowcntr + rowctr, 5).Value = tempstr6
                            End If

                            FEPlantStr = ""
                            FECustomerStr = ""
                            FEEndUserStr = ""
                            If IsDBNull(rsFModes1.Fields("FEPlant").Value) = False AndAlso rsFModes1.Fields("FEPlant").Value <> "" Then
                                FEPlantStr = rsFModes1.Fields("FEPlant").Value
                            End If
                            If IsDBNull(rsFModes1.Fields("FECustomer").Value) = False AndAlso rsFModes1.Fields("FECustomer").Value <> "" Then
                                FECustomerStr = rsFModes1.Fields("FECustomer").Value
                            End If
                            If IsDBNull(rsFModes1.Fields("FEEndUser").Value) = False AndAlso rsFModes1.Fields("FEEndUser").Value <> "" Then
                                FEEndUserStr = rsFModes1.Fields("FEEndUser").Value
                            End If

                            ' A non-zero severity is appended in brackets, so "Scrap" with S1 = 7
                            ' becomes "Scrap[7]". Severity1 to Severity3 are only assigned for
                            ' non-zero ratings, so a zero or null rating leaves an earlier value
                            ' in place when CalMaxSeverity runs.
                            If IsDBNull(rsFModes1.Fields("S1").Value) = False AndAlso rsFModes1.Fields("S1").Value <> 0 Then
                                Severity1 = rsFModes1.Fields("S1").Value
                                FEPlantStr = FEPlantStr & "[" & Severity1 & "]"
                            End If
                            If IsDBNull(rsFModes1.Fields("S2").Value) = False AndAlso rsFModes1.Fields("S2").Value <> 0 Then
                                Severity2 = rsFModes1.Fields("S2").Value
                                FECustomerStr = FECustomerStr & "[" & Severity2 & "]"
                            End If

                            If IsDBNull(rsFModes1.Fields("S3").Value) = False AndAlso rsFModes1.Fields("S3").Value <> 0 Then
                                Severity3 = rsFModes1.Fields("S3").Value
                                FEEndUserStr = FEEndUserStr & "[" & Severity3 & "]"
                            End If

                            ' The effect cell holds three lines: plant, customer and end user.
                            ' Both + and & concatenate strings here.
                            tempstr5 = "Plant: " + FEPlantStr + vbCrLf + "Customer: " & FECustomerStr & vbCrLf & "EndUser: " & FEEndUserStr
                            ExcelWS1.Cells(1, 1).HorizontalAlignment = Excel.Constants.xlCenter

                            ExcelWS1.Cells(rowcntr + rowctr, 6).WrapText = True
                            ExcelWS1.Cells(rowcntr + rowctr, 6).Value = tempstr5
                            With ExcelWS1.Cells(rowcntr + rowctr, 6)
                                ' Characters is 1-based, and vbCrLf counts as two characters. The
                                ' first call bolds "Plant:". If FEPlantStr is "Scrap[7]", debugval
                                ' is 7 + 8 + 2 + 1 = 18, which bolds the 9 characters of
                                ' "Customer:". debugval1 finds "EndUser:" (8 characters) the same
                                ' way.
                                .Characters(Start:=1, Length:=6).Font.Bold = True
                                debugval = Len("Plant: " + FEPlantStr + vbCrLf) + 1
                                .Characters(Start:=debugval, Length:=9).Font.Bold = True
                                debugval1 = Len("Plant: " + FEPlantStr + vbCrLf + "Customer: " & FECustomerStr & vbCrLf) + 1
                                .Characters(Start:=debugval1, Length:=8).Font.Bold = True
                            End With
                            ' MaxSeverity is read right after CalMaxSeverity, and column G is
                            ' written only when it is above zero.
                            CalMaxSeverity()

                            If MaxSeverity > 0 Then
                                ExcelWS1.Cells(rowcntr + rowctr, 7).Value = MaxSeverity
                            End If
                            SCSym1 = 0
                            SCSym = ""
                            ' SCSymbolType 1 writes SCSymbolValue as text. Type 2 treats
                            ' SCSymbolValue as an integer character code shown through ChrW at
                            ' size 14, so "65" would show as "A". Any other type, or a code that
                            ' is not an integer, shows "-". SCSym1 is a Byte, so the type text
                            ' must convert to a number from 0 to 255.
                            If IsDBNull(rsFModes1.Fields("SCSymbolType").Value) = False AndAlso rsFModes1.Fields("SCSymbolType").Value <> "" Then
                                SCSym1 = rsFModes1.Fields("SCSymbolType").Value

                                If IsDBNull(rsFModes1.Fields("SCSymbolValue").Value) = False Then
                                    SCSym = rsFModes1.Fields("SCSymbolValue").Value.ToString()
                                End If
                                Select Case SCSym1
                                    Case 1
                                        ExcelWS1.Cells(rowcntr + rowctr, 14).Value = SCSym
                                    Case 2
                                        If Integer.TryParse(SCSym, SCInt) Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 14).Value = ChrW(SCInt).ToString
                                            ExcelWS1.Cells(rowcntr + rowctr, 14).Font.Size = 14
                                        Else
                                            ExcelWS1.Cells(rowcntr + rowctr, 14).Value = "-"
                                        End If
                                    Case Else
                                        ExcelWS1.Cells(rowcntr + rowctr, 14).Value = "-"
                                End Select
                            Else
                                ExcelWS1.Cells(rowcntr + rowctr, 14).Value = "-"
                            End If

                            ExcelWS1.Cells(rowcntr + rowctr, 14).HorizontalAlignment = Excel.Constants.xlCenter

                            'OK retrieve data from FMCAUSES here
                            If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then
                                rsFMCauses.Close()
                            End If
                            ' Causes are read per failure mode over CN6, and ConnectCN6 is called
                            ' again for every mode.
                            QueryString = "SELECT * FROM FMCauses WHERE " & " FMRecordID=" & FMRecordID & ""
                            Call ConnectCN6()
                            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                            If rsFMCauses.RecordCount = 0 Then
                                FCAvailable = 21
                            Else
                                FCAvailable = 22
                            End If

                            Select Case FCAvailable
                                ' A failure mode without causes still takes one row, which is
                                ' needed so its E to G merge spans at least one row.
                                Case 21
                                    YesNoCounter = 1
                                    rowctr = rowctr + 1
                                Case 22
                                    StatusVal = 0
                                    statusMsg = ""
                                    YesNoCounter = 0
                                    rsFMCauses.MoveFirst()

                                    ' Each cause fills one row, columns H to AA, at rowcntr +
                                    ' rowctr. rowctr moves on at the end of each pass.
                                    Do While rsFMCauses.EOF = False
                                        StatusVal = 0
                                        If IsDBNull(rsFMCauses.Fields("FC").Value) = False AndAlso rsFMCauses.Fields("FC").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 8).Value = rsFMCauses.Fields("FC").Value
                                        End If
                                        If IsDBNull(rsFMCauses.Fields("PC").Value) = False AndAlso rsFMCauses.Fields("PC").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 9).Value = rsFMCauses.Fields("PC").Value
                                        End If
                                        ' A null or zero occurrence sets Occurrence to 0 and
                                        ' leaves column J empty. The same rule applies to
                                        ' Detection and column L.
                                        If IsDBNull(rsFMCauses.Fields("ORating").Value) = False AndAlso rsFMCauses.Fields("ORating").Value <> 0 Then
                                            Occurrence = rsFMCauses.Fields("ORating").Value
                                            ExcelWS1.Cells(rowcntr + rowctr, 10).Value = Occurrence
                                        Else
                                            Occurrence = 0
                                        End If

                                        If IsDBNull(rsFMCauses.Fields("DC").Value) = False AndAlso rsFMCauses.Fields("DC").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 11).Value = rsFMCauses.Fields("DC").Value
                                        End If
                                        If IsDBNull(rsFMCauses.Fields("DRating").Value) = False AndAlso rsFMCauses.Fields("DRating").Value <> 0 Then
                                            Detection = rsFMCauses.Fields("DRating").Value
                                            ExcelWS1.Cells(rowcntr + rowctr, 12).Value = Detection
                                        Else
                                            Detection = 0
                                        End If

                                        ' isCalculateforExcel is set before every CalculateAP
                                        ' call, and AP is read right after into column M.
                                        isCalculateforExcel = True
                                        CalculateAP()

                                        ExcelRng = ExcelWS1.Cells(rowcntr + rowctr, 13)
                                        If RB3.Checked = True Then
                                            ' Select Case True runs the first branch whose test is
                                            ' true, so only the exact values L, M and H get a
                                            ' fill. Any other AP value leaves the cell unfilled.
                                            Select Case True
                                                Case AP = "L"
                                                    ExcelRng.Interior.Color = RGBColor1
                                                Case AP = "M"
                                                    ExcelRng.Interior.Color = RGBColor2
                                                Case AP = "H"
                                                    ExcelRng.Interior.Color = RGBColor3
                                            End Select
                                        End If

                                        ExcelRng.HorizontalAlignment = Excel.Constants.xlCenter
                                        ExcelRng.VerticalAlignment = Excel.Constants.xlCenter
                                        ExcelRng.Font.Bold = True


                                        ExcelRng.Font.Size = 11
                                        ExcelWS1.Cells(rowcntr + rowctr, 13).Value = AP

                                        If IsDBNull(rsFMCauses.Fields("Opti_PC").Value) = False AndAlso rsFMCauses.Fields("Opti_PC").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 15).Value = rsFMCauses.Fields("Opti_PC").Value
                                        End If

                                        If IsDBNull(rsFMCauses.Fields("Opti_DC").Value) = False AndAlso rsFMCauses.Fields("Opti_DC").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 16).Value = rsFMCauses.Fields("Opti_DC").Value
                                        End If
                                        If IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) = False AndAlso rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 17).Value = rsFMCauses.Fields("Opti_Respo").Value
                                        End If

                                        If IsDBNull(rsFMCauses.Fields("Opti_Target").Value) = False Then
                                            ExcelWS1.Cells(rowcntr + rowctr, 18).Value = rsFMCauses.Fields("Opti_Target").Value
                                        End If
                                        statusMsg = ""
                                        If IsDBNull(rsFMCauses.Fields("Opti_Status").Value) = False Then

                                            ' Val reads the leading number of the status text, and
                                            ' CByte raises an error for values outside 0 to 255,
                                            ' ending the export. Statuses 0 to 4 map to text, and
                                            ' any other number writes an empty cell.
                                            StatusVal = CByte(Val(rsFMCauses.Fields("Opti_Status").Value))
                                            Select Case StatusVal
                                                Case 0
                                                    statusMsg = "Open"
                                                Case 1
                                                    statusMsg = "Decision(Pending)"
                                                Case 2
                                                    statusMsg = "  Implementation (pending)"
                                                Case 3
                                                    statusMsg = "Completed"
                                                Case 4
                                                    statusMsg = "Not Implemented"
                                            End Select
                                            ExcelWS1.Cells(rowcntr + rowctr, 19).Value = statusMsg
                                        End If

                                        ' Only a completed action (status 3) fills the
                                        ' action-taken, completion-date, revised-rating,
                                        ' revised-AP and remarks columns, T to AA except Y.
                                        If StatusVal = 3 Then

                                            If IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) = False AndAlso rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                                                ExcelWS1.Cells(rowcntr + rowctr, 20).Value = rsFMCauses.Fields("ActionsTaken").Value
                                            End If

                                            If IsDBNull(rsFMCauses.Fields("CompletionDate").Value) = False Then
                                                ExcelWS1.Cells(rowcntr + rowctr, 21).Value = rsFMCauses.Fields("CompletionDate").Value
                                            End If

                                            ExcelWS1.Cells(rowcntr + rowctr, 21).Value = rsFMCauses.Fields("CompletionDate").Value

                                            If IsDBNull(rsFMCauses.Fields("CompletionDate").Value) = False Then
                                                ExcelWS1.Cells(rowcntr + rowctr, 21).Value = rsFMCauses.Fields("CompletionDate").Value
                                            End If

                                            ' RevisedSeverity, RevisedOccurrence and
                                            ' RevisedDetection are only assigned when the field is
                                            ' non-zero, so otherwise they keep whatever value they
                                            ' last held.
                                            If IsDBNull(rsFMCauses.Fields("NewSRating").Value) = False AndAlso rsFMCauses.Fields("NewSRating").Value <> 0 Then
                                                RevisedSeverity = rsFMCauses.Fields("NewSRating").Value

                                                ExcelWS1.Cells(rowcntr + rowctr, 22).Value = RevisedSeverity

                                            End If

                                            If IsDBNull(rsFMCauses.Fields("NewORating").Value) = False AndAlso rsFMCauses.Fields("NewORating").Value <> 0 Then
                                                RevisedOccurrence = rsFMCauses.Fields("NewORating").Value

                                                ExcelWS1.Cells(rowcntr + rowctr, 23).Value = RevisedOccurrence

                                            End If

                                            If IsDBNull(rsFMCauses.Fields("NewDRating").Value) = False AndAlso rsFMCauses.Fields("NewDRating").Value <> 0 Then
                                                RevisedDetection = rsFMCauses.Fields("NewDRating").Value

                                                ExcelWS1.Cells(rowcntr + rowctr, 24).Value = RevisedDetection

                                            End If
                                            ' AP is computed again from the revised ratings, and
                                            ' this result goes into column Z. CalMaxSeverity then
                                            ' gives MaxSeverity back to the mode's next cause.
                                            MaxSeverity = RevisedSeverity : Occurrence = RevisedOccurrence : Detection = RevisedDetection
                                            isCalculateforExcel = True
                                            CalculateAP()
                                            CalMaxSeverity()

                                            ' Column Z gets the revised AP, with the same RB3
                                            ' colour rule as column M.
                                            ExcelRng = ExcelWS1.Cells(rowcntr + rowctr, 26)
                                            If RB3.Checked = True Then
                                                Select Case True
                                                    Case AP = "L"
                                                        ExcelRng.Interior.Color = RGBColor1
                                                    Case AP = "M"
                                                        ExcelRng.Interior.Color = RGBColor2
                                                    Case AP = "H"
                                                        ExcelRng.Interior.Color = RGBColor3
                                                End Select
                                            End If
                                            ExcelWS1.Cells(rowcntr + rowctr, 26).Value = AP

                                            If IsDBNull(rsFMCauses.Fields("Remarks").Value) = False AndAlso rsFMCauses.Fields("Remarks").Value <> "" Then
                                                ExcelWS1.Cells(rowcntr + rowctr, 27).Value = rsFMCauses.Fields("Remarks").Value
                                            End If

                                        End If
                                        ' The cause's SC symbol goes in column Y using the same
                                        ' type 1 and type 2 rules as the mode's SC in column N,
                                        ' but at size 16.
                                        If IsDBNull(rsFMCauses.Fields("SCSymbolType").Value) = False AndAlso rsFMCauses.Fields("SCSymbolType").Value <> "" Then
                                            SCSym1 = rsFMCauses.Fields("SCSymbolType").Value

                                            If IsDBNull(rsFMCauses.Fields("SCSymbolValue").Value) = False Then
                                                SCSym = rsFMCauses.Fields("SCSymbolValue").Value.ToString()
                                            End If
                                            Select Case SCSym1
                                                Case 1
                                                    ExcelWS1.Cells(rowcntr + rowctr, 25).Value = SCSym
                                                Case 2
                                                    If Integer.TryParse(SCSym, SCInt) Then
                                                        ExcelWS1.Cells(rowcntr + rowctr, 25).Value = ChrW(SCInt).ToString
                                                        ExcelWS1.Cells(rowcntr + rowctr, 25).Font.Size = 16
                                                    Else
                                                        ExcelWS1.Cells(rowcntr + rowctr, 25).Value = "-"
                                                    End If
                                                Case Else
                                                    ExcelWS1.Cells(rowcntr + rowctr, 25).Value = "-"
                                            End Select
                                        Else
                                            ExcelWS1.Cells(rowcntr + rowctr, 25).Value = "-"

                                        End If
                                        ' YesNoCounter counts the rows of this mode, and rowctr
                                        ' counts the rows of the whole step block.
                                        YesNoCounter = YesNoCounter + 1
                                        rowctr = rowctr + 1
                                        rsFMCauses.MoveNext()
                                    Loop
                            End Select

                            ' Columns E to G (failure mode, effect, severity) are merged over the
                            ' mode's rows. For example, with rowcntr 8, rowctr 0 before the mode
                            ' and 3 causes, rowctr becomes 3 and the merge spans rows 8 to 10.
                            For CounterCell = 5 To 7
                                For colcntr1 = 1 To YesNoCounter
                                    startCell = ExcelWS1.Cells(rowcntr + rowctr - YesNoCounter, CounterCell)
                                    endCell = ExcelWS1.Cells(rowcntr + rowctr - 1, CounterCell)
                                    ExcelRange = ExcelWS1.Range(startCell, endCell)
                                    ExcelWS1.Range(startCell, endCell).MergeCells = True
                                    FormatSelectedRange(ExcelRange)
                                Next
                            Next
                            ' OPOCntr and OPOLCntr are the first and last sheet rows of the
                            ' failure mode just written.
                            OPOCntr = rowcntr + rowctr - YesNoCounter
                            OPOLCntr = rowcntr + rowctr - 1

                            maxRowHt = 0
                            HtRow = 0
                            ' Row heights are summed only when the mode spans more than one row
                            ' and stays inside the sheet's row range.
                            If OPOCntr < OPOLCntr AndAlso OPOCntr >= 1 AndAlso OPOLCntr <= ExcelWS1.Rows.Count Then
                                For HtRow = OPOCntr To OPOLCntr
                                    maxRowHt = maxRowHt + ExcelWS1.Rows(HtRow).RowHeight
                                Next
                            End If

                            ' A mode gets at least 88 points of total height. For example, three
                            ' rows of 15 points sum to 45, which is raised to 88 and then spread
                            ' evenly at about 29.33 points per row. A single-row mode keeps its
                            ' height, because the sum stays 0 and OPOCntr equals OPOLCntr.
                            If maxRowHt < 88 Then
                                maxRowHt = 88
                            End If

                            tempRow = 0
                            If maxRowHt = 88 Then
                                If OPOCntr <> OPOLCntr Then
                                    tempRow = maxRowHt / YesNoCounter

                                    For hh = OPOCntr To OPOLCntr
                                        ExcelWS1.Rows(hh).RowHeight = tempRow
                                    Next
                                End If
                            End If
                            ' Count the finished mode as one group, then move to the next mode of
                            ' this step.
                            iNumBars = iNumBars + 1
                            rsFModes1.MoveNext()
                        Loop

                End Select
                ' The step block is as tall as the rows its modes used. For example, two modes
                ' with 3 causes and 0 causes give rowctr 4 and iNumBars 2, so LastRow is 4 and the
                ' block covers rows 8 to 11.
                LastRow = IIf(rowctr > iNumBars, rowctr, iNumBars)

                ' Columns A to D (step, elements, step function, element functions) are merged
                ' down the full step block, so each step shows one cell per column.
                For colcntr = 1 To 4
                    startCell = ExcelWS1.Cells(rowcntr, colcntr)
                    endCell = ExcelWS1.Cells(rowcntr + LastRow - 1, colcntr)
                    ExcelRange = ExcelWS1.Range(startCell, endCell)
                    ExcelRange.Merge()
                    FormatSelectedRange(ExcelRange)
                Next

                ' Columns E to AA across the block are formatted without merging, since modes and
                ' causes there already have their own rows and merges.
                startCell = ExcelWS1.Cells(rowcntr, 5)
                endCell = ExcelWS1.Cells(rowcntr + LastRow - 1, 27)
                ExcelRange = ExcelWS1.Range(startCell, endCell)
                FormatSelectedRange(ExcelRange)

                ' The rating, SC and AP columns are centred as whole columns. This is repeated for
                ' every step and has the same result each time.
                ExcelWS1.Columns(13).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(14).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(22).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(23).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(25).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(26).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ' The next step's block starts directly below this one.
                rowcntr = rowcntr + LastRow
                rsOPNos.MoveNext()
            Loop
            ' After the loop, rowcntr is the first free row. The part ID goes there in small type,
            ' and the signature labels go three rows lower.
            ExcelWS1.Cells(rowcntr + 3, 2) = "Prepared By"
            ExcelWS1.Cells(rowcntr + 3, 14) = "Approved By"
            ExcelWS1.Cells(rowcntr, 1) = "Part ID : " & mPartID

            ExcelWS1.Cells(rowcntr, 1).Font.Size = 8

            ' &P and &N are Excel footer codes for the current page number and the total page
            ' count.
            ExcelWS1.PageSetup.CenterFooter = "Page : &P / &N"
            lblCounter.Text = "Writing Revision History. Pl wait"
            ' The revision sheet is added after the last existing sheet, so it follows whatever
            ' default sheets Workbooks.Add created.
            ExcelWS2 = ExcelWorkbook.Sheets.Add(After:=ExcelWorkbook.Sheets(ExcelWorkbook.Sheets.Count))
            ExcelWS2.Name = "Revision History"
            With ExcelWS2.PageSetup
                .PaperSize = Excel.XlPaperSize.xlPaperA4
            End With

            ExcelApp.UseSystemSeparators = False
            ExcelApp.DecimalSeparator = "."
            ExcelWS2.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS2.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS2.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
            ExcelWS2.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)
            ExcelWS2.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

            ' rsFMEARev was closed after the header read and is reopened here with the same part
            ' filter and EffDate order, listing revisions from the earliest effective date to the
            ' latest.
            If rsFMEARev.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMEARev.Close()
            End If
            Call ConnectCN3()
            QueryString = "SELECT * FROM FMEARev5 WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' The revision count sizes the bordered table before any rows are written.
            MaxFMeaRev = rsFMEARev.RecordCount

            If MaxFMeaRev > 0 Then
                ExcelWS2.Columns("A:A").ColumnWidth = 12
                ExcelWS2.Columns("B:B").ColumnWidth = 10
                ExcelWS2.Columns("C:C").ColumnWidth = 24
                ExcelWS2.Columns("D:D").ColumnWidth = 24

                ExcelWS2.Columns("E:E").ColumnWidth = 20
                ExcelWS2.Columns("F:F").ColumnWidth = 20
                ExcelWS2.Columns("G:G").ColumnWidth = 20
                ExcelWS2.Columns("H:H").ColumnWidth = 20

                ExcelWS2.Cells(3, 1) = "Doc. No.."
                ExcelWS2.Cells(3, 2) = "Scope"
                ExcelWS2.Cells(3, 3) = "Reason for Revision"
                ExcelWS2.Cells(3, 4) = "Revision Details"
                ExcelWS2.Cells(3, 5) = "Rev. No.:"
                ExcelWS2.Cells(3, 6) = "Start Date"
                ExcelWS2.Cells(3, 7) = "Eff Date"
                ExcelWS2.Cells(3, 8) = "Confidential Level"
                rowcntr = 4

                ' The bordered table spans the heading row 3 plus one row per revision. For
                ' example, two revisions give rows 3 to 5, columns A to H.
                startCell = ExcelWS2.Cells(3, 1)
                endCell = ExcelWS2.Cells(rowcntr + MaxFMeaRev - 1, 8)
                ExcelRange = ExcelWS2.Range(startCell, endCell)
                With ExcelRange
                    .HorizontalAlignment = Excel.Constants.xlLeft
                    .VerticalAlignment = Excel.Constants.xlCenter
                    .WrapText = True
                    .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Borders.ColorIndex = Excel.Constants.xlAutomatic
                    .Borders.TintAndShade = 0
                    .Borders.Weight = Excel.XlBorderWeight.xlThin
                End With

                rsFMEARev.MoveFirst()

                Do While rsFMEARev.EOF = False

                    If IsDBNull(rsFMEARev.Fields("DocNo").Value) = False AndAlso rsFMEARev.Fields("DocNo").Value <> "" Then
                        ExcelWS2.Cells(rowcntr, 1).Value = rsFMEARev.Fields("DocNo").Value
                    End If
                    If IsDBNull(rsFMEARev.Fields("Scope").Value) = False AndAlso rsFMEARev.Fields("Scope").Value <> "" Then

                        ExcelWS2.Cells(rowcntr, 2).Value = rsFMEARev.Fields("Scope").Value
                    End If

                    revisedStatus = ""

                    ' The Reason codes 0 to 9 map to fixed text. A negative value skips the cell,
                    ' and a number above 9 writes an empty string.
                    If IsDBNull(rsFMEARev.Fields("Reason").Value) = False AndAlso Val(rsFMEARev.Fields("Reason").Value) >= 0 Then
                        Select Case Val(rsFMEARev.Fields("Reason").Value)

                            Case 0
                                revisedStatus = "New FMEA"
                            Case 1
                                revisedStatus = "Operation Added"
                            Case 2
                                revisedStatus = "Operation Deleted"
                            Case 3
                                revisedStatus = "Sequence Changed"
                            Case 4
                                revisedStatus = "Failure Mode(s) Added/Deleted"
                            Case 5
                                revisedStatus = "Cause(s) Added/Deleted"
                            Case 6
                                revisedStatus = "Rating(s) Revised"
                            Case 7
                                revisedStatus = "Optimization Completed"
                            Case 8
                                revisedStatus = "FMEA Version changed"
                            Case 9
                                revisedStatus = "Other"

                        End Select

                        ExcelWS2.Cells(rowcntr, 3).Value = revisedStatus

                    End If

                    If IsDBNull(rsFMEARev.Fields("Details").Value) = False AndAlso rsFMEARev.Fields("Details").Value <> "" Then

                        ExcelWS2.Cells(rowcntr, 4).Value = rsFMEARev.Fields("Details").Value
                    End If

                    If IsDBNull(rsFMEARev.Fields("RevNo").Value) = False AndAlso rsFMEARev.Fields("RevNo").Value <> "" Then

                        ExcelWS2.Cells(rowcntr, 5).Value = rsFMEARev.Fields("RevNo").Value
                    End If
                    If IsDBNull(rsFMEARev.Fields("StartDate").Value) = False Then

                        ' CType to Date raises an error for a value that is not a date, ending the
                        ' export in the Catch.
                        ExcelWS2.Cells(rowcntr, 6).Value = Format(CType(rsFMEARev.Fields("StartDate").Value, Date), DateForm)

                    End If

                    If IsDBNull(rsFMEARev.Fields("EffDate").Value) = False Then

                        ExcelWS2.Cells(rowcntr, 7).Value = Format(CType(rsFMEARev.Fields("EffDate").Value, Date), DateForm)

                    End If

                    confiMsg = ""
                    ' The same 1 to 3 confidentiality codes as in the header map to text here.
                    ' This sheet uses the wording "Business Use", and any other non-negative value
                    ' writes an empty cell.
                    If IsDBNull(rsFMEARev.Fields("ConfiLevel").Value) = False AndAlso Val(rsFMEARev.Fields("ConfiLevel").Value) >= 0 Then
                        tempDbl = Val(rsFMEARev.Fields("ConfiLevel").Value)
                        If tempDbl = 1 Then
                            confiMsg = "Business Use"
                        ElseIf tempDbl = 2 Then
                            confiMsg = "Proprietary"
                        ElseIf tempDbl = 3 Then
                            confiMsg = "Confidential"
                        End If

                        ExcelWS2.Cells(rowcntr, 8).Value = confiMsg

                    End If


                    ' Each revision takes one row, in effective-date order, starting at row 4.
                    rowcntr = rowcntr + 1
                    rsFMEARev.MoveNext()
                Loop
            Else
                ' With no revisions, the table is not drawn and only this message is written in
                ' C3.
                ExcelWS2.Cells(3, 3).Value = "No FMEA revision hostory found for this part in database"
            End If


            ' The FMEA sheet is placed directly before Revision History, so the two sheets are
            ' adjacent with the FMEA sheet first.
            ExcelWS1.Move(Before:=ExcelWS2)
            ' These restore the settings switched off at the start, so the user gets normal
            ' recalculation, alerts and screen updates in the session they take over.
            With ExcelApp
                .Calculation = Excel.XlCalculation.xlCalculationAutomatic
                .DisplayAlerts = True
                .ScreenUpdating = True
            End With
            lblCounter.Text = "File created."
            ' Excel is handed to the user visible and maximised. The workbook is left unsaved, for
            ' the user to save.
            ExcelApp.Visible = True
            ExcelApp.WindowState = Excel.XlWindowState.xlMaximized
            ' The sheets, then the workbook, then the application are released and their variables
            ' cleared. Excel itself keeps running for the user.
            ReleaseObject(ExcelWS1)
            ReleaseObject(ExcelWS2)
            ReleaseObject(ExcelWorkbook)
            ReleaseObject(ExcelApp)
            ExcelWS1 = Nothing
            ExcelWS2 = Nothing
            ExcelWorkbook = Nothing
            ExcelApp = Nothing
            ' cmdExit is shown again here, or in the Catch when the export stops early.
            cmdExit.Visible = True
        Catch ex As Exception
            ' Every error in the block ends here, including database reads and ChrW or date
            ' conversion.
            ' The hidden workbook is closed unsaved and Excel quit.
            CloseExcelObjects(True)
            cmdExit.Visible = True
            ' The exception text is shown to the user after Excel has been closed and cmdExit
            ' restored.
            MsgBox("Note: Export stopped: " & ex.Message)
        End Try


    End Sub


End Class
