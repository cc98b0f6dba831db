Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Class frmPartBasics
    Inherits System.Windows.Forms.Form

    ' Excel objects

    ''' <summary>
    ''' Builds the parts sheet: row 1 is the title, row 2 the headers, rows 3 onward one part each,
    ''' then a total line. Nothing is written to Excel unless the table has parts and the user
    ''' answers Yes.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' prints the list of Categories to Excel Worksheet (WS1)
        ' Note: Transpose Records to Excel
        '            put the Caption of the Field name as the 1st Column (in column A or 1)
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            ' get the record
            ConnectCN1()
            ' A keyset cursor makes RecordCount return the real count, which the zero check, the
            ' prompt, the formatted range and the total line all use.
            rsParts.Open("SELECT * FROM PartBasicData", CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' if out then exit
            If rsParts.RecordCount = 0 Then
                ' With an empty table Excel is never started.
                MsgBox("No records. Exit")
                Exit Sub
            Else
                If MsgBox("There are " & rsParts.RecordCount & " parts in database. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Excel Export") = MsgBoxResult.No Then Exit Sub
            End If
            ' Connect to Excel
            ExcelApp = New Microsoft.Office.Interop.Excel.ApplicationClass
            Dim ExcelWorkbook As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
            Dim ExcelWS1 As Microsoft.Office.Interop.Excel.Worksheet = ExcelWorkbook.Sheets(1) '* set the sheet

            ExcelWS1.Name = "List of Parts" '* rename the sheet
            ' Redraw and recalculation stay off during the per-cell writes below. Both are
            ' restored before Excel is shown.
            ExcelApp.ScreenUpdating = False '* turn off screen update
            ExcelApp.Calculation = Excel.XlCalculation.xlCalculationManual '* do not fo formula calculation


            ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4 ' set paper to A4
            ' set margins
            ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1)
            ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)

            ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape ' change orientation to landscape

            ' Widths are in character units. Columns A to O match the 15 header cells in row 2.
            ExcelWS1.Columns("A:A").ColumnWidth = 8 '* make the column widths same as the fields
            ExcelWS1.Columns("B:B").ColumnWidth = 12 '* make the column widths same as the fields
            ExcelWS1.Columns("C:C").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("D:D").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("E:E").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("F:F").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("G:G").ColumnWidth = 8 '* make the column widths same as the fields
            ExcelWS1.Columns("H:H").ColumnWidth = 8 '* make the column widths same as the fields
            ExcelWS1.Columns("I:I").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("J:J").ColumnWidth = 12 '* make the column widths same as the fields
            ExcelWS1.Columns("K:K").ColumnWidth = 8 '* make the column widths same as the fields
            ExcelWS1.Columns("L:L").ColumnWidth = 10 '* make the column widths same as the fields
            ExcelWS1.Columns("M:M").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("N:N").ColumnWidth = 16 '* make the column widths same as the fields
            ExcelWS1.Columns("O:O").ColumnWidth = 16 '* make the column widths same as the fields


            ' Top Row
            ExcelWS1.Cells(2, 1) = "Sr. No."
            ExcelWS1.Cells(2, 2) = "PartID"
            ExcelWS1.Cells(2, 3) = "PlantLocation"
            ExcelWS1.Cells(2, 4) = "Customer"
            ExcelWS1.Cells(2, 5) = "PartName"
            ExcelWS1.Cells(2, 6) = "PartNo"
            ExcelWS1.Cells(2, 7) = "Model"
            ExcelWS1.Cells(2, 8) = "ModelYear"
            ExcelWS1.Cells(2, 9) = "Platform"
            ExcelWS1.Cells(2, 10) = "DrgNo"
            ExcelWS1.Cells(2, 11) = "DrgRevNo"
            ExcelWS1.Cells(2, 12) = "Drg Rev Date"
            ExcelWS1.Cells(2, 13) = "F1"
            ExcelWS1.Cells(2, 14) = "F2"
            ExcelWS1.Cells(2, 15) = "F3"
            Dim CellStyleColor As Integer = RGB(230, 230, 250) ' lavender
            ' - color the 2nd row of the Topics
            startCell = ExcelWS1.Cells(1, 1)
            ' Covers the title, header and data rows. For example, 50 parts gives A1:O52. The
            ' total line falls outside this range.
            endCell = ExcelWS1.Cells(rsParts.RecordCount + 2, 15)
            SelectedRange = ExcelWS1.Range(startCell, endCell)
            FormatSelectedRange(SelectedRange) ' Format the entire record
            startCell = ExcelWS1.Cells(2, 1)
            endCell = ExcelWS1.Cells(2, 15)
            SelectedRange = ExcelWS1.Range(startCell, endCell)
            ' RGB packs red + green*256 + blue*65536, which is the same layout Interior.Color
            ' expects.
            SelectedRange.Interior.Color = CellStyleColor ' 'change to lavender clour
            SelectedRange.Font.Bold = True
            ' Beg. Heading
            ' - merge and center the first row
            ExcelWS1.Range("A1:O1").Merge()
            ' After the merge, cell A1 stands for the whole A1:O1 area, so this formatting applies
            ' to the title.
            With CType(ExcelWS1.Cells(1, 1), Excel.Range)
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .Font.Bold = True
                .Font.Size = 14
                .Value = "List of Parts"
            End With
            ' end of Heading

            Dim ctr As Integer = 3 ' para sa Excel: row numbering. starts at row 3. leave Row 1 for company title, row 2 for the fields
            ' get the record

            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            ConnectCN1()
            rsParts.Open("SELECT * FROM PartBasicData", CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' Data starts at row 3, so the first record lands there.
            rsParts.MoveFirst()
            Do While Not rsParts.EOF
                ' list by columns
                ' col1 - Sr. No.
                ExcelWS1.Cells(ctr, 1).Value = ctr - 2 ' Sequence Nbr (start from row 3)
                ' col2 - PartID
                If Not IsDBNull(rsParts.Fields("PartID").Value) AndAlso rsParts.Fields("PartID").Value <> "" Then
                    ' The cell is set to text before the value is written, so Excel keeps leading
                    ' zeros and does not turn the ID into a number.
                    ExcelWS1.Cells(ctr, 2).NumberFormat = "@" ' set format to text before inserting data
                    ExcelWS1.Cells(ctr, 2).Value = rsParts.Fields("PartID").Value.ToString ' as text string
                End If
                ' col3 - PlantLocation
                If Not IsDBNull(rsParts.Fields("PlantLocation").Value) AndAlso rsParts.Fields("PlantLocation").Value <> "" Then
                    ExcelWS1.Cells(ctr, 3).Value = rsParts.Fields("PlantLocation").Value
                End If
                ' col4 - Customer
                If Not IsDBNull(rsParts.Fields("Customer").Value) AndAlso rsParts.Fields("Customer").Value <> "" Then
                    ExcelWS1.Cells(ctr, 4).Value = rsParts.Fields("Customer").Value
                End If
                ' col5 - PartName
                If Not IsDBNull(rsParts.Fields("PartName").Value) AndAlso rsParts.Fields("PartName").Value <> "" Then
                    ExcelWS1.Cells(ctr, 5).Value = rsParts.Fields("PartName").Value
                End If
                ' col6 - PartNo
                If Not IsDBNull(rsParts.Fields("PartNo").Value) AndAlso rsParts.Fields("PartNo").Value <> "" Then
                    ExcelWS1.Cells(ctr, 6).Value = rsParts.Fields("PartNo").Value
                End If
                ' col7 - Model
                If Not IsDBNull(rsParts.Fields("Model").Value) AndAlso rsParts.Fields("Model").Value <> "" Then
                    ExcelWS1.Cells(ctr, 7).Value = rsParts.Fields("Model").Value
                End If
                ' col8 - ModelYear
                If Not IsDBNull(rsParts.Fields("ModelYear").Value) AndAlso rsParts.Fields("ModelYear").Value <> "" Then
                    ExcelWS1.Cells(ctr, 8).Value = rsParts.Fields("ModelYear").Value
                End If
                ' col9 - Platform
                If Not IsDBNull(rsParts.Fields("Platform").Value) AndAlso rsParts.Fields("Platform").Value <> "" Then
                    ExcelWS1.Cells(ctr, 9).Value = rsParts.Fields("Platform").Value
                End If
                ' col10 - DrgNo
                If Not IsDBNull(rsParts.Fields("DrgNo").Value) AndAlso rsParts.Fields("DrgNo").Value <> "" Then
                    ExcelWS1.Cells(ctr, 10).Value = rsParts.Fields("DrgNo").Value
                End If
                ' col11 - DrgRevNo
                If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) AndAlso rsParts.Fields("DrgRevNo").Value <> "" Then
                    ExcelWS1.Cells(ctr, 11).Value = rsParts.Fields("DrgRevNo").Value
                End If
                ' col12 - Drg Rev Date
                If Not IsDBNull(rsParts.Fields("KeyDate").Value) Then
                    ExcelWS1.Cells(ctr, 12).Value = CDate(rsParts.Fields("KeyDate").Value)
                End If
                ' col13 - F1
                If Not IsDBNull(rsParts.Fields("F1").Value) AndAlso rsParts.Fields("F1").Value <> "" Then
                    ExcelWS1.Cells(ctr, 13).Value = rsParts.Fields("F1").Value
                End If
                ' col14 - F2
                If Not IsDBNull(rsParts.Fields("F2").Value) AndAlso rsParts.Fields("F2").Value <> "" Then
                    ExcelWS1.Cells(ctr, 14).Value = rsParts.Fields("F2").Value
                End If
                ' col15 - F3
                If Not IsDBNull(rsParts.Fields("F3").Value) AndAlso rsParts.Fields("F3").Value <> "" Then
                    ExcelWS1.Cells(ctr, 15).Value = rsParts.Fields("F3").Value
                End If


                ctr += 1 ' increment to the next row
                rsParts.MoveNext() ' go to next record
            Loop
            ' Display the total number of rows
            ExcelWS1.Cells(ctr + 1, 4).value = "**************End of Part List; (Total : " & rsParts.RecordCount & " parts) "
            ' State 1 is adStateOpen.
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()

            ' These are restored before the window is shown, so the user gets a normal live
            ' workbook.
            ExcelApp.ScreenUpdating = True '* turn on screen update
            ExcelApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic '*turn on calculation again
            ' Excel is left open and visible for the user to view, save or print.
            ExcelApp.Visible = True '* make Excel app visible
            ExcelApp.WindowState = Excel.XlWindowState.xlMaximized '* open Excel window in Maximized win mode
            ' release these objects
            ExcelApp = Nothing
            ExcelWorkbook = Nothing
            ExcelWS1 = Nothing
            CloseExcelObjects()
        Catch ex As Exception
            ' Any failure, including a bad date conversion, shows its message here and the hidden Excel is quit.
            Windows.Forms.MessageBox.Show("Error: " & ex.Message)
            If Not ExcelApp Is Nothing Then
                ExcelApp.DisplayAlerts = False
                ExcelApp.Quit()
                Marshal.ReleaseComObject(ExcelApp)
                ExcelApp = Nothing
            End If
        Finally
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on the class-level Excel fields. The workbook is closed without saving, Excel is
    ''' quit, and then the worksheet reference is released. Each field is set to Nothing, so a
    ''' second call does nothing.
    ''' </summary>
    Public Sub CloseExcelObjects()

        ' Close the workbook
        If Not ExcelWorkbook Is Nothing Then
            ' False discards unsaved changes without prompting.
            ExcelWorkbook.Close(False)
            Marshal.ReleaseComObject(ExcelWorkbook) ' explicitly release the COM object
            ExcelWorkbook = Nothing
        End If

        ' Quit the application
        If Not ExcelApp Is Nothing Then
            ExcelApp.Quit()
            Marshal.ReleaseComObject(ExcelApp) ' explicitly release the COM object
            ExcelApp = Nothing
        End If

        ' Release worksheet object
        If Not ExcelWS1 Is Nothing Then
            Marshal.ReleaseComObject(ExcelWS1)
            ExcelWS1 = Nothing
        End If
    End Sub


End Class
