' Exports the FMEA of the selected part to a new Excel workbook through COM interop, reading the
' data with ADODB recordsets. The click handler first checks that the part has process steps. It
' then lays out a fixed header and two heading rows on the first sheet and fills the header from
' PartBasicData and the latest fmeaRev5 row. Next it walks each process step, each failure mode of
' that step from FModes, and each cause of that mode from FMCauses, writing one row per cause and
' merging cells so each step and each mode spans its rows. A second sheet lists all revisions by
' effective date. Excel screen updating, calculation and alerts stay off until the workbook is
' shown, and any exception is sent to CloseExcelObjects(True) and a message box.
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Depends on form-level state rather than locals. SelectedPartRecord picks the part. The
    ''' recordsets rsOPNos, rsParts, rsFMEARev, rsFModes1 and rsFMCauses, the Excel objects,
    ''' startCell, endCell and several rating values are fields, so each recordset is closed before
    ''' it is reopened with a new query.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ' Scratch handle that is pointed at one block after another for alignment and borders;
        ' nothing is kept in it between blocks.
        Dim ExcelRange As Excel.Range
        Try
            ' Zero means no part is selected, so the handler returns before touching the database
            ' or Excel.
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If
            ConnectCN2()
            ' The selected record number is concatenated straight into the SQL text; steps come
            ' back in ascending opno order.
            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
            ' A keyset cursor gives a real RecordCount, which the empty check below depends on.
            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' This first open only checks that steps exist; the rows are queried again and read
            ' after the header has been built.
            If rsOPNos.RecordCount = 0 Then
                MsgBox("No Process steps defined for this part.")
                Exit Sub
            End If
            ' State 1 is adStateOpen. Closing the recordset and its connection here lets both be
            ' reopened cleanly for the row-writing pass.
            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
            ' lblC is the progress label and is rewritten at each stage; the Exit button is made
            ' visible only once the export finishes.
            lblC.Text = "Creating new excel workbook. Please wait. 'Exit' button will remain disabled as long as exporting is in progress"
            ' Starts a new Excel instance with a new workbook, whose first sheet becomes the FMEA
            ' sheet.
            ExcelApp = New Excel.ApplicationClass
            ExcelWorkbook = ExcelApp.Workbooks.Add
            ExcelWS1 = TryCast(ExcelWorkbook.Sheets(1), Excel.Worksheet)
            ' Turning off screen updating, automatic recalculation and alert prompts lets the
            ' thousands of single-cell writes below run without redraws or dialogs; all three are
            ' restored just before the workbook is shown.
            ExcelApp.ScreenUpdating = False
            ExcelApp.Calculation = Excel.XlCalculation.xlCalculationManual
            ExcelApp.DisplayAlerts = False

            'FMEA Section 1
            ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
            ExcelWS1.Name = "FMEA 4th Ed."
            ' Forces "." as the decimal separator in this Excel instance, whatever the Windows
            ' locale specifies.
            ExcelApp.UseSystemSeparators = False
            ExcelApp.DecimalSeparator = "."
            ' InchesToPoints converts the inch margins to points; the bottom margin works out to
            ' 1/2 + 1/5 = 0.7 inch.
            ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(1 / 2)
            ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(1 / 2)
            ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
            ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(1 / 2 + 1 / 5)
            ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

            ' Widths for columns A to S, which are the sheet columns 1 to 19 that the data loop
            ' addresses by number. The width-6 columns hold single ratings, the class symbol and
            ' the RPN values.
            ExcelWS1.Columns("A:A").ColumnWidth = 19
            ExcelWS1.Columns("B:B").ColumnWidth = 16
            ExcelWS1.Columns("C:C").ColumnWidth = 16
            ExcelWS1.Columns("D:D").ColumnWidth = 19
            ExcelWS1.Columns("E:E").ColumnWidth = 6
            ExcelWS1.Columns("F:F").ColumnWidth = 6
            ExcelWS1.Columns("G:G").ColumnWidth = 18
            ExcelWS1.Columns("H:H").ColumnWidth = 18
            ExcelWS1.Columns("I:I").ColumnWidth = 6
            ExcelWS1.Columns("J:J").ColumnWidth = 18
            ExcelWS1.Columns("K:K").ColumnWidth = 6
            ExcelWS1.Columns("L:L").ColumnWidth = 6
            ExcelWS1.Columns("M:M").ColumnWidth = 18
            ExcelWS1.Columns("N:N").ColumnWidth = 18
            ExcelWS1.Columns("O:O").ColumnWidth = 18
            ExcelWS1.Columns("P:P").ColumnWidth = 6
            ExcelWS1.Columns("Q:Q").ColumnWidth = 6
            ExcelWS1.Columns("R:R").ColumnWidth = 6
            ExcelWS1.Columns("S:S").ColumnWidth = 6

            ' Rows 1 to 3 hold a logo cell in A, the title across B:O, and label/value pairs for
            ' the format details in P:Q and R:S.
            ExcelWS1.Range("A1:A3").Merge()
            ExcelWS1.Range("B1:O3").Merge()
            ExcelWS1.Range("P1:Q1").Merge()
            ExcelWS1.Range("P2:Q2").Merge()
            ExcelWS1.Range("P3:Q3").Merge()
            ExcelWS1.Range("R1:S1").Merge()
            ExcelWS1.Range("R2:S2").Merge()
            ExcelWS1.Range("R3:S3").Merge()

            ' Each of rows 4 to 7 pairs a label area with a merged value area: A with B:D, E:F
            ' with G:I, J:K with L:O, and P:Q with R:S.
            ExcelWS1.Range("B4:D4").Merge()
            ExcelWS1.Range("B5:D5").Merge()
            ExcelWS1.Range("B6:D6").Merge()
            ExcelWS1.Range("B7:D7").Merge()

            ExcelWS1.Range("E4:F4").Merge()
            ExcelWS1.Range("E5:F5").Merge()
            ExcelWS1.Range("E6:F6").Merge()
            ExcelWS1.Range("E7:F7").Merge()

            ExcelWS1.Range("G4:I4").Merge()
            ExcelWS1.Range("G5:I5").Merge()
            ExcelWS1.Range("G6:I6").Merge()
            ExcelWS1.Range("G7:I7").Merge()

            ExcelWS1.Range("J4:K4").Merge()
            ' The team entry spans three rows, with the label in J5:K7 and the value in L5:O7, so
            ' only L5 is ever written for it.
            ExcelWS1.Range("J5:K7").Merge()
            ExcelWS1.Range("L4:O4").Merge()
            ExcelWS1.Range("L5:O7").Merge()

            ExcelWS1.Range("P4:Q4").Merge()
            ExcelWS1.Range("P5:Q5").Merge()
            ExcelWS1.Range("P6:Q6").Merge()
            ExcelWS1.Range("P7:Q7").Merge()

            ExcelWS1.Range("R4:S4").Merge()
            ExcelWS1.Range("R5:S5").Merge()
            ExcelWS1.Range("R6:S6").Merge()
            ExcelWS1.Range("R7:S7").Merge()

            ' Rows 8 and 9 form the column heading. Most headings merge down both rows, while
            ' H8:K8 and P8:S8 are group titles over the sub-headings written into row 9.
            ExcelWS1.Range("A8:A9").Merge()
            ExcelWS1.Range("B8:B9").Merge()
            ExcelWS1.Range("C8:C9").Merge()
            ExcelWS1.Range("D8:D9").Merge()
            ExcelWS1.Range("E8:E9").Merge()
            ExcelWS1.Range("F8:F9").Merge()
            ExcelWS1.Range("G8:G9").Merge()
            ExcelWS1.Range("H8:K8").Merge()
            ExcelWS1.Range("L8:L9").Merge()
            ExcelWS1.Range("M8:M9").Merge()
            ExcelWS1.Range("N8:N9").Merge()
            ExcelWS1.Range("O8:O9").Merge()
            ExcelWS1.Range("P8:S8").Merge()
            lblC.Text = "Writing Titles. Pl wait"
            ' A merged area shows the text of its top-left cell, so only that cell of each area is
            ' written.
            ExcelWS1.Range("A1").Value = "LOGO"
            ExcelWS1.Range("B1").Value = "Process FMEA (As per AIAG FMEA Manual (4th Ed.)"
            ExcelWS1.Range("p1").Value = "Format No"
            ExcelWS1.Range("P2").Value = "Format Rev No"
            ExcelWS1.Range("P3").Value = "Rev Eff Date"

            ExcelWS1.Range("A4").Value = "Company Name"
            ExcelWS1.Range("A5").Value = "Plant location"
            ExcelWS1.Range("A6").Value = "Customer Name"
            ExcelWS1.Range("A7").Value = "Model Year/ Platform"

            ExcelWS1.Range("E4").Value = "Part Name"
            ExcelWS1.Range("E5").Value = "Part No."
            ExcelWS1.Range("E6").Value = "Cust Drg. No."

            'Data related to F/M Header
            ExcelWS1.Range("J4").Value = "Process Responsibility"
            ExcelWS1.Range("J5").Value = "Cross Functional Team"

            ExcelWS1.Range("P4").Value = "FMEA #"
            ExcelWS1.Range("P5").Value = "FMEA Start Date"
            ExcelWS1.Range("P6").Value = "PFMEA Rev No.:"
            ExcelWS1.Range("P7").Value = "PFMEA Rev Date"

            ExcelWS1.Range("A8").Value = "Process Step"
            ExcelWS1.Range("B8").Value = "Requirement of Process Step"
            ExcelWS1.Range("C8").Value = "Failure Mode of Process Step"
            ExcelWS1.Range("D8").Value = "Failure Effect"
            ExcelWS1.Range("E8").Value = "Severity"
            ExcelWS1.Range("F8").Value = "Classification"
            ExcelWS1.Range("G8").Value = "Potential Cause(s) of Failure"
            ExcelWS1.Range("H8").Value = "Current Process"
            ExcelWS1.Range("L8").Value = "RPN"
            ExcelWS1.Range("M8").Value = "Recommended Action"
            ExcelWS1.Range("N8").Value = "Responsibility/ Completion Date"
            ExcelWS1.Range("O8").Value = "Action Taken /Completion Date"
            ExcelWS1.Range("P8").Value = "Action Results"

            ' Sub-headings under the two group titles: H to K for the current controls with their
            ' occurrence and detection ratings, and P to S for the revised severity, occurrence,
            ' detection and RPN.
            ExcelWS1.Range("H9").Value = "Prevention Controls"
            ExcelWS1.Range("I9").Value = "Occurrence"
            ExcelWS1.Range("J9").Value = "Detection Control"
            ExcelWS1.Range("K9").Value = "Detection"
            ExcelWS1.Range("P9").Value = "Severity"
            ExcelWS1.Range("Q9").Value = "Occurrence"
            ExcelWS1.Range("R9").Value = "Detection"
            ExcelWS1.Range("S9").Value = "RPN"

            'address cells
            ExcelRange = ExcelWS1.Range("A1:O3")
            ' The logo and title block is centered, bold and 14 point.
            ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
            ExcelRange.Font.Bold = True
            ExcelRange.Font.Size = 14

            ExcelRange = ExcelWS1.Range("P1:S3")
            ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
            ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelRange.WrapText = True

            ExcelRange = ExcelWS1.Range("A4:S7")
            ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
            ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelRange.WrapText = True

            ExcelRange = ExcelWS1.Range("A8:S9")
            ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
            ExcelRange.WrapText = True

            ' Headings over the width-6 rating columns are turned upward so they fit.
            ExcelWS1.Range("E8").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("F8").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("I9").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("K9").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("P9").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("Q9").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("R9").Orientation = Excel.XlOrientation.xlUpward
            ExcelWS1.Range("S9").Orientation = Excel.XlOrientation.xlUpward
            ExcelRange = ExcelWS1.Range("A1:S9")
            ' ApplyCustomBorder receives the whole header block, rows 1 to 9, in one call.
            ApplyCustomBorder(ExcelRange)
            ExcelRange = ExcelWS1.Range("A8:S9")
            ' myBackColor fills only the two heading rows.
            ExcelRange.Interior.Color = myBackColor

            'End of Data-----
            If rsParts.State = 1 Then
                ' If rsParts was left open, it and CN1 are closed first so the open below starts
                ' on a fresh connection.
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If
            ConnectCN1()
            ' Reads the part record whose AutoRecordNo equals the selected record, then positions
            ' on its first row.
            QueryString = "SELECT * FROM PartBasicData WHERE AutoRecordNo=" & SelectedPartRecord
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsParts.MoveFirst()
            ' OrgName is written unconditionally. Each part field after it is written only when it
            ' is neither DBNull nor an empty string; otherwise its value cell stays blank.
            ExcelWS1.Range("B4").Value = OrgName
            If Not IsDBNull(rsParts.Fields("PlantLocation").Value) AndAlso rsParts.Fields("PlantLocation").Value <> "" Then
                ExcelWS1.Range("B5").Value = rsParts.Fields("PlantLocation").Value
            End If
            If Not IsDBNull(rsParts.Fields("Customer").Value) AndAlso rsParts.Fields("Customer").Value <> "" Then
                ExcelWS1.Range("B6").Value = rsParts.Fields("Customer").Value
            End If
            ' A missing model year or platform becomes "None", so B7 always shows both halves; an
            ' empty model year with platform "P2" gives "None/P2".
            Dim myModelYear As String = ""
            Dim myPlatform As String = ""
            If Not IsDBNull(rsParts.Fields("ModelYear").Value) AndAlso rsParts.Fields("ModelYear").Value <> "" Then
                myModelYear = rsParts.Fields("ModelYear").Value
            Else : myModelYear = "None"
            End If
            If Not IsDBNull(rsParts.Fields("Platform").Value) AndAlso rsParts.Fields("Platform").Value <> "" Then
                myPlatform = rsParts.Fields("Platform").Value
            Else : myPlatform = "None"
            End If
            ExcelWS1.Range("B7").Value = myModelYear & "/" & myPlatform

            If Not IsDBNull(rsParts.Fields("PartName").Value) AndAlso rsParts.Fields("PartName").Value <> "" Then
                ExcelWS1.Range("G4").Value = rsParts.Fields("PartName").Value
            End If
            If Not IsDBNull(rsParts.Fields("PartNo").Value) AndAlso rsParts.Fields("PartNo").Value <> "" Then
                ExcelWS1.Range("G5").Value = rsParts.Fields("PartNo").Value
            End If
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) AndAlso rsParts.Fields("DrgNo").Value <> "" Then
                ExcelWS1.Range("G6").Value = rsParts.Fields("DrgNo").Value
            End If

            ' The part data has been copied, so the recordset and connection are released before
            ' the revision query.
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If

            'Header Details..from table fmearev5
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            ' CN3 is closed and then reopened by ConnectCN3, so the revision query runs on a fresh
            ' connection.
            If CN3.State = 1 Then CN3.Close()
            ConnectCN3()
            ' Ascending EffDate order makes MoveLast land on the revision with the latest
            ' effective date, and only that revision fills the header.
            QueryString = "SELECT * FROM fmeaRev5 WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' With no revision rows, the value cells L4, L5 and R1 to R7 stay empty.
            If rsFMEARev.RecordCount > 0 Then
                rsFMEARev.MoveLast()
                If Not IsDBNull(rsFMEARev.Fields("ProcRespo").Value) AndAlso rsFMEARev.Fields("ProcRespo").Value <> "" Then
                    ExcelWS1.Range("L4").Value = rsFMEARev.Fields("ProcRespo").Value
                End If
                If Not IsDBNull(rsFMEARev.Fields("CFT").Value) AndAlso rsFMEARev.Fields("CFT").Value <> "" Then
                    ExcelWS1.Range("L5").Value = rsFMEARev.Fields("CFT").Value
                End If
                If Not IsDBNull(rsFMEARev.Fields("FormatNo").Value) AndAlso rsFMEARev.Fields("FormatNo").Value <> "" Then
                    ExcelWS1.Range("R1").Value = rsFMEARev.Fields("FormatNo").Value
                End If
                If Not IsDBNull(rsFMEARev.Fields("FormatRevNo").Value) AndAlso rsFMEARev.Fields("FormatRevNo").Value <> "" Then
                    ExcelWS1.Range("R2").Value = rsFMEARev.Fields("FormatRevNo").Value
                End If
                If Not IsDBNull(rsFMEARev.Fields("FormatEffDate").Value) AndAlso rsFMEARev.Fields("FormatEffDate").Value <> "" Then
                    ExcelWS1.Range("R3").Value = rsFMEARev.Fields("FormatEffDate").Value
                End If


                If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) AndAlso rsFMEARev.Fields("DocNo").Value <> "" Then
                    ExcelWS1.Range("R4").Value = rsFMEARev.Fields("DocNo").Value
                End If
                ' The date fields are checked only for DBNull, not for empty text, and are
                ' formatted with DateForm.
                If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then
                    ExcelWS1.Range("R5").Value = Format(rsFMEARev.Fields("StartDate").Value, DateForm)
                End If
                If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) AndAlso rsFMEARev.Fields("RevNo").Value <> "" Then
                    ExcelWS1.Range("R6").Value = rsFMEARev.Fields("RevNo").Value
                End If
                If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then
                    ExcelWS1.Range("R7").Value = Format(rsFMEARev.Fields("EffDate").Value, DateForm)
                End If
            End If
            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            ' Closed again because the revision sheet later reopens the same recordset with its
            ' own query.
            If CN3.State = 1 Then CN3.Close()

            'Start with  process steps..one process step/row
            Dim MyOPName As String = ""
            ' Row 10 is the first row under the two heading rows. MyRowNo always points at the
            ' first row of the process step being written.
            Dim MyRowNo As Integer = 10
            Dim MySNo, OPCounter, myCurRow, myFirstRow, myLastRow As Integer
            Dim ProcessStepCounter As Integer = 0
            Dim MaxRows As Integer = 0
            Dim SeCounter As Integer = 0
            Dim TotalRowsPerOPNo As Integer = 0
            ' pscFlag and myFlag2 only choose between the no-rows branch and the rows branch of
            ' the two nested queries.
            Dim pscFlag As Byte = 0
            Dim myFlag2 As Byte = 0
            Dim StartCol As Integer
            Dim FEPlant As String = ""
            Dim FECustomer As String = ""
            Dim FEEndUser As String = ""
            Dim FECPLEList As String = ""
            Dim OPNo As Integer = 0
            Dim colorGreen As Integer = RGB(144, 238, 144)
            Dim colorYellow As Integer = RGB(255, 255, 0)
            Dim colorRed As Integer = RGB(255, 0, 0)
            Dim RowIndex, ColIndex As Integer
            Dim SCSTRatingVer4 As Byte
            Dim SCSTStringValue As String
            Dim Opi_PreventControls As String
            Dim Opti_DetectControls As String
            Dim NewOccurrence, NewDetection As Byte
            Dim OPI_ColNo As Integer
            Dim iFromRow As Integer
            Dim selectedRow As Integer
            Dim totalRowHeight As Integer
            Dim RPNValue As Integer
            Dim iRow As Integer
            Dim FMCounter As Integer
            Dim SelectedFMRecord As Integer
            Dim MyRecCount As Integer
            ' Second open of the same steps query, this time to write the rows.
            ConnectCN2()
            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
            rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOPNos.RecordCount = 0 Then
                MsgBox("No Process steps defined for this part.")
                Exit Sub
            Else
                rsOPNos.MoveFirst()
            End If
            ' One pass per process step. MaxRows counts the rows this step has used so far, so
            ' MyRowNo + MaxRows is always the row being written.
            Do While Not rsOPNos.EOF
                MaxRows = 0
                ProcessStepCounter = 0
                ' The step's AutoRecordNo is the key matched against OPRecordID in FModes.
                OPI_ColNo = rsOPNos.Fields("AutoRecordNo").Value
                ' OPNo and MyOPName are not reset per step, so a null or zero number, or a null or
                ' empty name, keeps the value from the previous step in the label.
                If Not IsDBNull(rsOPNos.Fields("OPNO").Value) AndAlso rsOPNos.Fields("OPNO").Value <> 0 Then OPNo = rsOPNos.Fields("OPNO").Value
                If Not IsDBNull(rsOPNos.Fields("OPName").Value) AndAlso rsOPNos.Fields("OPName").Value <> "" Then MyOPName = rsOPNos.Fields("OPName").Value
                lblC.Text = "Writing data for :" & OPNo & "[" & MyOPName & "]. Please wait. Exit Button is disabled"
                ' Column 1 gets a label such as "OP #20 [Turning]" for number 20 and name
                ' "Turning". Column 1 and the function in column 2 are later merged down over
                ' every row of the step.
                ExcelWS1.Cells(MyRowNo, 1).Value = "OP #" & OPNo & " [" & MyOPName & "]"

                'Function..
                If Not IsDBNull(rsOPNos.Fields("Function").Value) AndAlso rsOPNos.Fields("Function").Value <> "" Then
                    ExcelWS1.Cells(MyRowNo, 2).Value = rsOPNos.Fields("Function").Value
                End If

                'Failure Mode..from fmodes
                If rsFModes1.State = 1 Then rsFModes1.Close()
                QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & OPI_ColNo & ""
                ConnectCN5()
                rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                ' pscFlag 1 means the step has no failure modes; 2 means it has at least one.
                If rsFModes1.RecordCount = 0 Then
                    pscFlag = 1
                Else : pscFlag = 2
                End If
                Select Case pscFlag
                    Case 1
                        ' A step without failure modes still takes one row, so its label and
                        ' function have a place and TotalRowsPerOPNo is 1.
                        SeCounter = 1
                        ProcessStepCounter = 1
                        MaxRows = MaxRows + 1
                    Case 2
                        Dim MyStr1 As String = ""
                        ' Each failure mode gets a block of consecutive rows, one per cause,
                        ' starting at the current row.
                        rsFModes1.MoveFirst()
                        SeCounter = 0
                        Do While Not rsFModes1.EOF
                            ' A null or zero AutoRecordNo leaves SelectedFMRecord at its previous
                            ' value, and that value drives the cause query below.
                            If Not IsDBNull(rsFModes1.Fields("AutoRecordNo").Value) AndAlso rsFModes1.Fields("AutoRecordNo").Value <> 0 Then
                                SelectedFMRecord = rsFModes1.Fields("AutoRecordNo").Value
                            End If
                            If Not IsDBNull(rsFModes1.Fields("FM").Value) AndAlso rsFModes1.Fields("FM").Value <> "" Then
                                MyStr1 = rsFModes1.Fields("FM").Value
                                ' The failure mode text goes into column 3 of the first row of the
                                ' mode's block; the merge below stretches it over the whole block.
                                ExcelWS1.Cells(MyRowNo + MaxRows, 3).Value = MyStr1
                            End If
                            'Effects
                            Dim i, j, ienum As Integer
                            i = 0 : j = 0 : ienum = 0
                            ' The effect texts are reset for each failure mode, so a missing field
                            ' appears as an empty labelled line rather than the previous mode's
                            ' text.
                            FEPlant = "" : FECustomer = "" : FEEndUser = ""
                            If Not IsDBNull(rsFModes1.Fields("FEPlant").Value) AndAlso rsFModes1.Fields("FEPlant").Value <> "" Then
                                FEPlant = rsFModes1.Fields("FEPlant").Value
                            End If
                            If Not IsDBNull(rsFModes1.Fields("FECustomer").Value) AndAlso rsFModes1.Fields("FECustomer").Value <> "" Then
                                FECustomer = rsFModes1.Fields("FECustomer").Value
                            End If
                            If Not IsDBNull(rsFModes1.Fields("FEEndUser").Value) AndAlso rsFModes1.Fields("FEEndUser").Value <> "" Then
                                FEEndUser = rsFModes1.Fields("FEEndUser").Value
                            End If
                            ' The three effects are joined into three labelled lines in one cell,
                            ' separated by vbCrLf.
                            FECPLEList = "Plant: " & FEPlant & vbCrLf & "Customer: " & FECustomer & vbCrLf & "EndUser: " & FEEndUser
                            ExcelWS1.Cells(MyRowNo + MaxRows, 4).WrapText = True
                            ExcelWS1.Cells(MyRowNo + MaxRows, 4).Value = FECPLEList
                            With ExcelWS1.Cells(MyRowNo + MaxRows, 4)
                                ' The labels are bolded by character position: "Plant:" is the
                                ' first 6 characters, "Customer:" is 9 and "EndUser:" is 8.
                                .Characters(Start:=1, Length:=6).Font.Bold = True
                                ' Each later label starts one past the length of all text before
                                ' it. With FEPlant "Rust", "Plant: Rust" plus the two-character
                                ' vbCrLf is 13 long, so "Customer:" starts at 14.
                                StartCol = Len("Plant: " & FEPlant & vbCrLf) + 1
                                .Characters(Start:=StartCol, Length:=9).Font.Bold = True
                                StartCol = Len("Plant: " & FEPlant & vbCrLf & "Customer: " & FECustomer & vbCrLf) + 1
                                .Characters(Start:=StartCol, Length:=8).Font.Bold = True
                            End With


                            'Severity for the FailureMode for the OPNo level..
                            If Not IsDBNull(rsFModes1.Fields("SRatingV4").Value) AndAlso Val(rsFModes1.Fields("SRatingV4").Value) >= 0 Then
                                MaxSeverity = Val(rsFModes1.Fields("SRatingV4").Value)
                            End If
                            ExcelWS1.Cells(MyRowNo + MaxRows, 5).Value = MaxSeverity.ToString

                            '-----S/class Symbol
                            SCSTRatingVer4 = 0
                            ' Both symbol values are reset per failure mode so that nothing
                            ' carries over from the previous mode.
                            SCSTStringValue = ""
                            If Not IsDBNull(rsFModes1.Fields("SCSymbolType").Value) AndAlso rsFModes1.Fields("SCSymbolType").Value <> "" Then
                                ' The type field is converted implicitly to Byte here, so it has
                                ' to hold a whole number from 0 to 255.
                                SCSTRatingVer4 = rsFModes1.Fields("SCSymbolType").Value
                                If Not IsDBNull(rsFModes1.Fields("SCSymbolValue").Value) Then
                                    SCSTStringValue = rsFModes1.Fields("SCSymbolValue").Value.ToString
                                End If
                                ' Type 1 writes the stored value as text. Type 2 treats the value
                                ' as a character code and writes that character at 14 point, so
                                ' "65" gives "A". Any other type, or a code that does not parse,
                                ' leaves the cell empty.
                                Select Case SCSTRatingVer4
                                    Case 1
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 6).Value = SCSTStringValue
                                    Case 2
                                        ' iRow serves only as the target of the parse.
                                        If Integer.TryParse(SCSTStringValue, iRow) = True Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 6).Value = ChrW(iRow).ToString
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 6).Font.Size = 14
                                        Else : ExcelWS1.Cells(MyRowNo + MaxRows, 6).Value = ""
                                        End If

                                    Case Else
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 6).Value = ""
                                End Select
                            Else : ExcelWS1.Cells(MyRowNo + MaxRows, 6).Value = ""
                            End If
                            ExcelWS1.Cells(MyRowNo + MaxRows, 6).HorizontalAlignment = Excel.Constants.xlCenter

                            'Prevention Controls, Detect Controls, and O & D rating
                            If rsFMCauses.State = 1 Then rsFMCauses.Close()
                            ' Causes of the current failure mode. myFlag2 21 means there are none,
                            ' and 22 means there is at least one.
                            QueryString = "SELECT * FROM FMCauses WHERE  FMRecordID=" & SelectedFMRecord & ""
                            ConnectCN6()
                            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                            If rsFMCauses.RecordCount = 0 Then
                                myFlag2 = 21
                            Else : myFlag2 = 22
                            End If
                            Select Case myFlag2
                                Case 21
                                    ' A failure mode without causes still takes one row, and
                                    ' SeCounter 1 makes the merge below cover just that row.
                                    SeCounter = 1
                                    MaxRows = MaxRows + 1
                                Case 22
                                    Dim Spaces As Byte = 0
                                    Dim StrDummy2 As String = ""
                                    SeCounter = 0
                                    rsFMCauses.MoveFirst()
                                    ' One row per cause. SeCounter counts this mode's causes and
                                    ' MaxRows advances with it, so both grow by one for each
                                    ' cause.
                                    Do While Not rsFMCauses.EOF
                                        ' SelectedCauseRecord is form-level and is set to each
                                        ' cause's key in turn.
                                        SelectedCauseRecord = rsFMCauses.Fields("AutoRecordNo").Value
                                        If Not IsDBNull(rsFMCauses.Fields("FC").Value) AndAlso rsFMCauses.Fields("FC").Value <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 7).Value = rsFMCauses.Fields("FC").Value
                                        End If
                                        If Not IsDBNull(rsFMCauses.Fields("PC").Value) AndAlso rsFMCauses.Fields("PC").Value <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 8).Value = rsFMCauses.Fields("PC").Value
                                        End If

                                        ' the DetectControls
                                        If Not IsDBNull(rsFMCauses.Fields("DC").Value) AndAlso rsFMCauses.Fields("DC").Value <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 10).Value = rsFMCauses.Fields("DC").Value
                                        End If
                                        ' The two string variables are reused as scratch for three
                                        ' pairs. The optimised prevention/detection controls go to
                                        ' column 13, responsibility/target to 14, and actions
                                        ' taken/completion date to 15. Each cell is written as
                                        ' "first/second" only when both halves are non-empty.
                                        Opi_PreventControls = "" : Opti_DetectControls = ""
                                        If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) AndAlso rsFMCauses.Fields("Opti_PC").Value <> "" Then Opi_PreventControls = rsFMCauses.Fields("Opti_PC").Value
                                        If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) AndAlso rsFMCauses.Fields("Opti_DC").Value <> "" Then Opti_DetectControls = rsFMCauses.Fields("Opti_DC").Value
                                        If Opi_PreventControls <> "" AndAlso Opti_DetectControls <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 13).Value = Opi_PreventControls & "/" & Opti_DetectControls
                                        End If
                                        Opi_PreventControls = "" : Opti_DetectControls = ""
                                        If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) AndAlso rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                                            Opi_PreventControls = rsFMCauses.Fields("Opti_Respo").Value
                                        End If
                                        ' Opti_Target and CompletionDate are checked only for
                                        ' DBNull before being converted to String.
                                        If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then Opti_DetectControls = rsFMCauses.Fields("Opti_Target").Value
                                        If Opi_PreventControls <> "" AndAlso Opti_DetectControls <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 14).Value = Opi_PreventControls & "/" & Opti_DetectControls
                                        End If
                                        Opi_PreventControls = "" : Opti_DetectControls = ""
                                        If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) AndAlso rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                                            Opi_PreventControls = rsFMCauses.Fields("ActionsTaken").Value
                                        End If
                                        If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then Opti_DetectControls = rsFMCauses.Fields("CompletionDate").Value
                                        If Opi_PreventControls <> "" AndAlso Opti_DetectControls <> "" Then
                                            ExcelWS1.Cells(MyRowNo + MaxRows, 15).Value = Opi_PreventControls & "/" & Opti_DetectControls
                                        End If

                                        'For O and D Ratings for the causes..
                                        If Not IsDBNull(rsFMCauses.Fields("ORatingVer4").Value) AndAlso Val(rsFMCauses.Fields("ORatingVer4").Value) >= 0 Then
                                            Occurrence = Val(rsFMCauses.Fields("ORatingVer4").Value)
                                        Else : Occurrence = 0
                                        End If

                                        If Not IsDBNull(rsFMCauses.Fields("DRatingVer4").Value) AndAlso Val(rsFMCauses.Fields("DRatingVer4").Value) >= 0 Then
                                            Detection = Val(rsFMCauses.Fields("DRatingVer4").Value)
                                        Else : Detection = 0
                                        End If

                                        ExcelWS1.Cells(MyRowNo + MaxRows, 9).Value = Occurrence
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 11).Value = Detection
                                        ' The current RPN is severity × occurrence × detection,
                                        ' using the failure mode's severity; ratings of 7, 4 and 3
                                        ' give 84. Any rating of 0 makes the RPN 0.
                                        RPNValue = Val(MaxSeverity) * Val(Occurrence) * Val(Detection)
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 12).Value = RPNValue


                                        ' General format makes the ratings and RPN show as plain
                                        ' numbers.
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 9).NumberFormat = "General"
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 11).NumberFormat = "General"
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 12).NumberFormat = "General"

                                        ' End of Current Risk priority
                                        'Revised..
                                        RevisedSeverity = 0 : Occurrence = 0 : Detection = 0
                                        ' The same form-level variables now hold the revised
                                        ' ratings from the New…Ver4 fields, each falling back to 0
                                        ' when null or negative.
                                        If Not IsDBNull(rsFMCauses.Fields("NewSRatingVer4").Value) AndAlso Val(rsFMCauses.Fields("NewSRatingVer4").Value) >= 0 Then
                                            RevisedSeverity = Val(rsFMCauses.Fields("NewSRatingVer4").Value)
                                        Else : RevisedSeverity = 0
                                        End If
                                        If Not IsDBNull(rsFMCauses.Fields("NewORatingVer4").Value) AndAlso Val(rsFMCauses.Fields("NewORatingVer4").Value) >= 0 Then
                                            Occurrence = Val(rsFMCauses.Fields("NewORatingVer4").Value)
                                        Else : Occurrence = 0
                                        End If
                                        If Not IsDBNull(rsFMCauses.Fields("NewDRatingVer4").Value) AndAlso Val(rsFMCauses.Fields("NewDRatingVer4").Value) >= 0 Then
                                            Detection = Val(rsFMCauses.Fields("NewDRatingVer4").Value)
                                        Else : Detection = 0
                                        End If
                                        ' The revised RPN goes in column 19; revised ratings of 7,
                                        ' 2 and 3 give 42.
                                        RPNValue = Val(RevisedSeverity) * Val(Occurrence) * Val(Detection)
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 16).Value = RevisedSeverity
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 17).Value = Occurrence
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 18).Value = Detection
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 19).Value = RPNValue

                                        ExcelWS1.Cells(MyRowNo + MaxRows, 16).NumberFormat = "General"
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 17).NumberFormat = "General"
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 18).NumberFormat = "General"
                                        ExcelWS1.Cells(MyRowNo + MaxRows, 19).NumberFormat = "General"

                                        SeCounter = SeCounter + 1
                                        MaxRows = MaxRows + 1
                                        rsFMCauses.MoveNext()
                                    Loop
                            End Select

                            'Now the merging code.. for rsfmCauses
                            For iColNo As Integer = 3 To 6
                                ' Columns 3 to 6 (failure mode, effect, severity, class) are
                                ' merged over this mode's SeCounter rows. Because MaxRows is
                                ' already past the last cause, the block ends at MaxRows - 1. With
                                ' MyRowNo 10, a first mode with two causes covers rows 10 and 11,
                                ' and a second mode with three causes ends with MaxRows 5 and
                                ' SeCounter 3, covering rows 12 to 14. The range does not depend
                                ' on iRowNo.
                                For iRowNo As Integer = 1 To SeCounter
                                    startCell = ExcelWS1.Cells(MyRowNo + MaxRows - SeCounter, iColNo)
                                    endCell = ExcelWS1.Cells(MyRowNo + MaxRows - 1, iColNo)
                                    ExcelRange = ExcelWS1.Range(startCell, endCell)
                                    ExcelWS1.Range(startCell, endCell).MergeCells = True
                                    ApplyCustomBorder(ExcelRange)
                                Next
                            Next
                            'Autofit..code..
                            myFirstRow = MyRowNo + MaxRows - SeCounter
                            ' The same block of rows is used for the height adjustment.
                            myLastRow = MyRowNo + MaxRows - 1
                            totalRowHeight = 0 : selectedRow = 0
                            ' Row heights are summed only when the block has more than one row, so
                            ' a single row keeps a total of 0 here.
                            If myFirstRow < myLastRow AndAlso myFirstRow >= 1 AndAlso myLastRow <= ExcelWS1.Rows.Count Then
                                For selectedRow = myFirstRow To myLastRow
                                    totalRowHeight = totalRowHeight + ExcelWS1.Rows(selectedRow).RowHeight
                                Next
                            End If

                            ' The block is given at least 88 points (22 × 4) in total. When the
                            ' sum is 88 or less, it becomes 88 and is split evenly: three rows of
                            ' 15 points sum to 45, so each row is set to 88 / 3 ≈ 29.3. Blocks
                            ' above 88, and single rows, keep their heights.
                            If totalRowHeight < 22 * 4 Then totalRowHeight = 22 * 4
                            Dim RowHeight As Double = 0
                            If totalRowHeight = 22 * 4 Then
                                If myFirstRow <> myLastRow Then
                                    RowHeight = totalRowHeight / SeCounter
                                    For myC As Integer = myFirstRow To myLastRow
                                        ExcelWS1.Rows(myC).RowHeight = RowHeight
                                    Next
                                End If
                            End If
                            ' ProcessStepCounter counts the failure modes written for this step.
                            ProcessStepCounter = ProcessStepCounter + 1
                            rsFModes1.MoveNext()
                        Loop
                End Select

                'Merging operation to OpNo level for the first two columns
                TotalRowsPerOPNo = IIf(MaxRows > ProcessStepCounter, MaxRows, ProcessStepCounter)
                ' TotalRowsPerOPNo, the larger of MaxRows and ProcessStepCounter, sets how far
                ' down the label and function columns are merged and how far MyRowNo then
                ' advances.
                For colNo As Integer = 1 To 2
                    startCell = ExcelWS1.Cells(MyRowNo, colNo)
                    endCell = ExcelWS1.Cells(MyRowNo + TotalRowsPerOPNo - 1, colNo)
                    ExcelRange = ExcelWS1.Range(startCell, endCell)
                    ExcelRange.Merge()
                    ExcelRange.WrapText = True
                    ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
                    ApplyCustomBorder(ExcelRange)
                Next
                'Alignment and borders for the remaining columns of the OpNo
                startCell = ExcelWS1.Cells(MyRowNo, 3)
                ' The rest of the step block, columns 3 to 19, gets left/top alignment, wrapping
                ' and borders without merging.
                endCell = ExcelWS1.Cells(MyRowNo + TotalRowsPerOPNo - 1, 19)
                ExcelRange = ExcelWS1.Range(startCell, endCell)
                ExcelRange.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                ExcelRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
                ExcelRange.WrapText = True
                ApplyCustomBorder(ExcelRange)

                'Modifying unbound columns.Center them
                ExcelWS1.Columns(5).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ' Whole rating and class columns are centered. This overrides the left alignment
                ' just applied to those cells and also applies to every row written later.
                ExcelWS1.Columns(6).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(9).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(11).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(16).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(17).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(18).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                ExcelWS1.Columns(19).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

                ' The next step starts directly below the last row of this one.
                MyRowNo = MyRowNo + TotalRowsPerOPNo
                rsOPNos.MoveNext()
            Loop
            ' MyRowNo is now the first row after the table. The part ID goes there in 8 point, and
            ' the signature captions go three rows lower.
            ExcelWS1.Cells(MyRowNo + 3, 2) = "Prepared By"
            ExcelWS1.Cells(MyRowNo + 3, 14) = "Approved By"
            ExcelWS1.Cells(MyRowNo, 1) = "Part ID : " & mPartID
            ExcelWS1.Cells(MyRowNo, 1).Font.Size = 8
            ' &P and &N are Excel footer codes for the current page and the total page count.
            ExcelWS1.PageSetup.CenterFooter = "Page : &P / &N"
            lblC.Text = "Writing Revision History. Pl wait"
            '----Revision Data
            ExcelWS2 = ExcelWorkbook.Sheets.Add(After:=ExcelWorkbook.Sheets(ExcelWorkbook.Sheets.Count))
            ' The revision sheet is added after whatever sheets the new workbook already had.
            ExcelWS2.Name = "Revision History"
            ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
            ExcelApp.UseSystemSeparators = False
            ExcelApp.DecimalSeparator = "."
            ' The revision sheet uses the same margins and landscape layout as the FMEA sheet.
            ExcelWS2.PageSetup.LeftMargin = ExcelApp.InchesToPoints(1 / 2)
            ExcelWS2.PageSetup.RightMargin = ExcelApp.InchesToPoints(1 / 2)
            ExcelWS2.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
            ExcelWS2.PageSetup.BottomMargin = ExcelApp.InchesToPoints(1 / 2 + 1 / 5)
            ExcelWS2.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

            If rsFMEARev.State = 1 Then rsFMEARev.Close()
            ConnectCN3()
            ' All revisions of the part, oldest effective date first, so they are listed in date
            ' order.
            QueryString = "SELECT * FROM FMEARev5 WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
            rsFMEARev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The count decides both whether the empty-history message is shown and how many rows
            ' receive borders.
            MyRecCount = rsFMEARev.RecordCount
            If MyRecCount > 0 Then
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
                MyRowNo = 4
                startCell = ExcelWS2.Cells(3, 1)
                ' The bordered range runs from header row 3 to the last data row. With 3
                ' revisions, rows 4 to 6 hold data and the range is A3:H6.
                endCell = ExcelWS2.Cells(MyRowNo + MyRecCount - 1, 8)
                ExcelRange = ExcelWS2.Range(startCell, endCell)
                With ExcelRange
                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                    .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                    .WrapText = True
                    .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Borders.ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                    .Borders.TintAndShade = 0
                    .Borders.Weight = Excel.XlBorderWeight.xlThin
                End With
                ' One row per revision starting at row 4, with MyRowNo reused as the row cursor.
                rsFMEARev.MoveFirst()
                Do While Not rsFMEARev.EOF
                    If Not IsDBNull(rsFMEARev.Fields("DocNo").Value) AndAlso rsFMEARev.Fields("DocNo").Value <> "" Then
                        ExcelWS2.Cells(MyRowNo, 1).Value = rsFMEARev.Fields("DocNo").Value
                    End If
                    If Not IsDBNull(rsFMEARev.Fields("Scope").Value) AndAlso rsFMEARev.Fields("Scope").Value <> "" Then
                        ExcelWS2.Cells(MyRowNo, 2).Value = rsFMEARev.Fields("Scope").Value
                    End If
                    If Not IsDBNull(rsFMEARev.Fields("Reason").Value) AndAlso rsFMEARev.Fields("Reason").Value <> "" Then
                        ExcelWS2.Cells(MyRowNo, 3).Value = rsFMEARev.Fields("Reason").Value
                    End If
                    Dim myRChange As String = ""
                    ' A numeric Reason is read as a code from 0 to 9 and replaces the raw text
                    ' written just above with its label. A number outside 0 to 9 matches no case,
                    ' and the empty string is written instead.
                    If Not IsDBNull(rsFMEARev.Fields("Reason").Value) AndAlso Val(rsFMEARev.Fields("Reason").Value) >= 0 Then
                        Select Case Val(rsFMEARev.Fields("Reason").Value)
                            Case 0
                                myRChange = "New FMEA"
                            Case 1
                                myRChange = "Operation Added"
                            Case 2
                                myRChange = "Operation Deleted"
                            Case 3
                                myRChange = "Sequence Changed"
                            Case 4
                                myRChange = "Failure Mode(s) Added/Deleted"
                            Case 5
                                myRChange = "Cause(s) Added/Deleted"
                            Case 6
                                myRChange = "Rating(s) Revised"
                            Case 7
                                myRChange = "Optimization Completed"
                            Case 8
                                myRChange = "FMEA Version changed"
                            Case 9
                                myRChange = "Other"
                        End Select
                        ExcelWS2.Cells(MyRowNo, 3).Value = myRChange
                    End If

                    If Not IsDBNull(rsFMEARev.Fields("Details").Value) AndAlso rsFMEARev.Fields("Details").Value <> "" Then
                        ExcelWS2.Cells(MyRowNo, 4).Value = rsFMEARev.Fields("Details").Value
                    End If
                    If Not IsDBNull(rsFMEARev.Fields("RevNo").Value) AndAlso rsFMEARev.Fields("RevNo").Value <> "" Then
                        ExcelWS2.Cells(MyRowNo, 5).Value = rsFMEARev.Fields("RevNo").Value
                    End If
                    If Not IsDBNull(rsFMEARev.Fields("StartDate").Value) Then
                        ' CDate converts the field before it is formatted with DateForm.
                        ExcelWS2.Cells(MyRowNo, 6).Value = Format(CDate(rsFMEARev.Fields("StartDate").Value), DateForm)
                    End If
                    If Not IsDBNull(rsFMEARev.Fields("EffDate").Value) Then
                        ExcelWS2.Cells(MyRowNo, 7).Value = Format(CDate(rsFMEARev.Fields("EffDate").Value), DateForm)
                    End If
                    MyRowNo = MyRowNo + 1
                    rsFMEARev.MoveNext()
                Loop
            Else : ExcelWS2.Cells(3, 3).Value = "No FMEA revision hostory found for this part in database"
            End If

            ' Places the FMEA sheet in front of the revision sheet.
            ExcelWS1.Move(Before:=ExcelWS2)
            ' Restores the three settings switched off at the start, then shows Excel maximized.
            ExcelApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic
            ExcelApp.DisplayAlerts = True
            ExcelApp.ScreenUpdating = True
            ExcelApp.Visible = True
            ExcelApp.WindowState = Excel.XlWindowState.xlMaximized
            ' DoEvents lets the form repaint, and the two-second pause gives Excel time to appear
            ' before CloseExcelObjects runs with False.
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(2000)
            CloseExcelObjects(False)
            ' The Exit button becomes visible only after the export has run to completion.
            cmdExit.Visible = True
        Catch ex As Exception
            ' Any exception in the Try block, whether from SQL, a recordset field, a type
            ' conversion or an Excel call, ends here. CloseExcelObjects is called with True, and
            ' then the exception message is shown.
            CloseExcelObjects(True)
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
End Class
