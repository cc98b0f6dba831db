Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the special-characteristic marks of Define > Symbols (SpChr) into cmbSCMark, "None"
    ''' first and then one ComboBoxItemWithTag per row.
    ''' </summary>
    Sub FillcmbSCMark()
        Try
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then rsSCMark.Close()
            ConnectCN8()
            rsSCMark.Open("select * from SpChr", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            cmbSCMark.Items.Clear()
            ' "None" sits at index 0; cmdSaveCP_Click stores no mark for it.
            cmbSCMark.Items.Add("None")
            Do While Not rsSCMark.EOF
                If Not IsDBNull(rsSCMark.Fields("Description").Value) Then
                    Dim item As New ComboBoxItemWithTag(CStr(rsSCMark.Fields("Description").Value), CByte(rsSCMark.Fields("SymbolType").Value), CStr(rsSCMark.Fields("SymbolValue").Value))
                    cmbSCMark.Items.Add(item)
                End If
                rsSCMark.MoveNext()
            Loop
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then rsSCMark.Close()
            If CN8.State = ObjectStateEnum.adStateOpen Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the names of Define > Evaluation Methods into cmbEMethods as plain strings, since
    ''' cmdSaveCP_Click stores the selected item itself in CP.EvMethod.
    ''' </summary>
    Sub FillcmbEMethods()
        Try
            If rsEMethods.State = ObjectStateEnum.adStateOpen Then rsEMethods.Close()
            ConnectCN8()
            rsEMethods.Open("select * from EvaluationMethods", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            cmbEMethods.Items.Clear()
            Do While Not rsEMethods.EOF
                If Not IsDBNull(rsEMethods.Fields("Name").Value) Then cmbEMethods.Items.Add(rsEMethods.Fields("Name").Value.ToString())
                rsEMethods.MoveNext()
            Loop
            If rsEMethods.State = ObjectStateEnum.adStateOpen Then rsEMethods.Close()
            If CN8.State = ObjectStateEnum.adStateOpen Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the Define > Control Methods names, in table order, onto cbCM1 to cbCM22 in pnlCM,
    ''' showing the boxes that get a name and hiding the rest.
    ''' </summary>
    Private Sub PopulatePnlCM()
        Try
            If rsCMethods.State = ObjectStateEnum.adStateOpen Then rsCMethods.Close()
            ConnectCN8()
            rsCMethods.Open("select * from ControlMethods", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            For count As Integer = 1 To 22
                Dim checkbox = TryCast(pnlCM.Controls("cbCM" & count.ToString()), CheckBox)
                If checkbox IsNot Nothing Then
                    If Not rsCMethods.EOF Then
                        Dim checkboxText As String = ""
                        If Not IsDBNull(rsCMethods.Fields("Name").Value) Then checkboxText = rsCMethods.Fields("Name").Value.ToString()
                        checkbox.Text = checkboxText
                        checkbox.Visible = Not String.IsNullOrEmpty(checkboxText)
                        rsCMethods.MoveNext()
                    Else
                        checkbox.Visible = False
                    End If
                End If
            Next
            If rsCMethods.State = ObjectStateEnum.adStateOpen Then rsCMethods.Close()
            If CN8.State = ObjectStateEnum.adStateOpen Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating checkboxes: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the part details of Panel1 and the customer label, and with them the
    ''' characteristic panel and grid of Panel2.
    ''' </summary>
    Public Sub ClearPanel1()
        For Each ctrl As Control In Panel1.Controls
            If TypeOf ctrl Is TextBox Then CType(ctrl, TextBox).Text = String.Empty
        Next
        lbl8.Text = ""
        ClearPanel21()
        ClearGridCP()
    End Sub

    ''' <summary>
    ''' Blanks the revision panel: text boxes, stage flags, revision date to today and the reason
    ''' back to index 0, which refills txtDetails through cmbReasons_SelectedIndexChanged.
    ''' </summary>
    Public Sub ClearPanel3()
        For Each ctrl As Control In Panel3.Controls
            If TypeOf ctrl Is TextBox Then CType(ctrl, TextBox).Text = String.Empty
        Next
        CB1.Checked = False
        CB2.Checked = False
        CB3.Checked = False
        CB4.Checked = False
        DtRevDate.CustomFormat = DateForm
        DtRevDate.Value = Date.Today
        cmbReasons.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Blanks the characteristic entry panel; the S/C mark is reset by the callers.
    ''' </summary>
    Public Sub ClearPanel21()
        For Each ctrl As Control In Panel21.Controls
            If TypeOf ctrl Is TextBox Then CType(ctrl, TextBox).Text = String.Empty
        Next
        cmbType.SelectedIndex = 0
        cmbEMethods.SelectedIndex = -1
        lblSCMark.Text = ""
    End Sub

    ''' <summary>
    ''' Thin continuous borders in the automatic colour on every cell of the range.
    ''' </summary>
    Public Sub ApplyCustomBorder(ByVal selectedRange As Excel.Range)
        With selectedRange
            .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            .Borders.ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
            .Borders.TintAndShade = 0
            .Borders.Weight = Excel.XlBorderWeight.xlThin
        End With
    End Sub

    ''' <summary>
    ''' ForceQuit True discards the workbook and quits Excel; False releases this form's references
    ''' and leaves Excel visible for the user.
    ''' </summary>
    Public Sub CloseExcelObjects(Optional ByVal ForceQuit As Boolean = False)
        Try
            ReleaseObject(ExcelWS2)
            ReleaseObject(ExcelWS1)
            If Not ExcelWorkbook Is Nothing Then
                If ForceQuit Then ExcelWorkbook.Close(SaveChanges:=False)
                ReleaseObject(ExcelWorkbook)
            End If
            If Not ExcelApp Is Nothing Then
                If ForceQuit Then
                    ExcelApp.Quit()
                Else
                    ExcelApp.Visible = True
                    ExcelApp.UserControl = True
                End If
                ReleaseObject(ExcelApp)
            End If
        Catch ex As Exception
            MessageBox.Show("Error cleaning up Excel: " & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    Private Sub ReleaseObject(ByRef obj As Object)
        Try
            If Not obj Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the chosen mark in lblSCMark: SymbolType 0 shows SymbolValue as text, 1 reads it as a
    ''' character code; "None" (index 0) leaves the label blank.
    ''' </summary>
    Private Sub cmbSCMark_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSCMark.SelectedIndexChanged
        lblSCMark.Font = New Font("Arial Unicode MS", lblSCMark.Font.Size)
        lblSCMark.Text = ""
        If cmbSCMark.SelectedIndex > 0 Then
            Dim selectedItem As ComboBoxItemWithTag = TryCast(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
            If selectedItem IsNot Nothing Then
                If selectedItem.SymbolType = 0 Then
                    lblSCMark.Text = selectedItem.Description & " (" & selectedItem.SymbolValue & ")"
                ElseIf selectedItem.SymbolType = 1 Then
                    Dim scalarValue As Integer
                    If Integer.TryParse(selectedItem.SymbolValue, scalarValue) Then
                        lblSCMark.Text = selectedItem.Description & " (" & ChrW(scalarValue) & ")"
                    Else
                        lblSCMark.Text = selectedItem.Description & " (Invalid Symbol Value)"
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmdShowpnlCM_Click(sender As Object, e As EventArgs) Handles cmdShowpnlCM.Click
        pnlCM.Top = 10
        pnlCM.Left = 36
        pnlCM.Visible = True
        pnlCM.BringToFront()
    End Sub

    Private Sub cmdClosepnlCM_Click(sender As Object, e As EventArgs) Handles cmdClosepnlCM.Click
        AppendTicked(pnlCM, "cbCM", 22, txtControlMethod)
    End Sub

    Private Sub cmdClean1_Click(sender As Object, e As EventArgs) Handles cmdClean1.Click
        txtControlMethod.Text = ""
    End Sub

    Private Sub cmdShowpnlRP_Click(sender As Object, e As EventArgs) Handles cmdShowpnlRP.Click
        pnlRP.Top = 10
        pnlRP.Left = 36
        pnlRP.Visible = True
        pnlRP.BringToFront()
    End Sub

    Private Sub cmdClosepnlRP_Click(sender As Object, e As EventArgs) Handles cmdClosepnlRP.Click
        AppendTicked(pnlRP, "cbRP", 20, txtRP)
    End Sub

    ''' <summary>
    ''' Appends the ticked boxes' texts (prefix1 to prefix + count) to the text box, unticks them and
    ''' hides the pick-list panel.
    ''' </summary>
    Private Sub AppendTicked(panel As Panel, prefix As String, count As Integer, box As TextBox)
        Try
            Dim selected As String = ""
            For i As Integer = 1 To count
                Dim cb As CheckBox = CType(panel.Controls.Find(prefix & i, True).FirstOrDefault(), CheckBox)
                If cb IsNot Nothing AndAlso cb.Checked Then
                    If selected <> "" Then selected &= ", "
                    selected &= cb.Text
                    cb.Checked = False
                End If
            Next
            If box.Text = "" Then
                box.Text = selected
            ElseIf selected <> "" Then
                box.Text &= ", " & selected
            End If
            panel.Visible = False
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub

    Private Sub cmdClean2_Click(sender As Object, e As EventArgs) Handles cmdClean2.Click
        txtRP.Text = ""
    End Sub

    ' Symbol keys: each puts its character into the specification at the cursor.
    Private Sub txtPower2_Click(sender As Object, e As EventArgs) Handles txtPower2.Click
        txtSpec.SelectedText = "²"
        txtSpec.Focus()
    End Sub

    Private Sub txtPower3_Click(sender As Object, e As EventArgs) Handles txtPower3.Click
        txtSpec.SelectedText = "³"
        txtSpec.Focus()
    End Sub

    Private Sub cmdDegree_Click(sender As Object, e As EventArgs) Handles cmdDegree.Click
        txtSpec.SelectedText = "°"
        txtSpec.Focus()
    End Sub

    Private Sub cmdPlusMinus_Click(sender As Object, e As EventArgs) Handles cmdPlusMinus.Click
        txtSpec.SelectedText = "±"
        txtSpec.Focus()
    End Sub

    Private Sub cmdMu_Click(sender As Object, e As EventArgs) Handles cmdMu.Click
        txtSpec.SelectedText = "µ"
        txtSpec.Focus()
    End Sub

    Private Sub txtChNo_Click(sender As Object, e As EventArgs) Handles txtChNo.Click
        ' lblInteger is the hint for this box.
        lblInteger.Visible = True
    End Sub

    Private Sub txtChNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtChNo.KeyPress
        ' CharNo is stored through Val, so only digits (and Backspace) are taken.
        If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Return
        e.Handled = True
    End Sub

    Private Sub txtPartNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartNo.KeyPress
        ' The part number comes from Part Basics and is not saved here, so typing is refused.
        e.Handled = True
    End Sub

    Private Sub gridOPNo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellContentClick
        ' gridOPNo_CellClick already handles every click on a cell, its content included.
    End Sub

    ''' <summary>
    ''' Saves a copy of the selected characteristic row ("[Duplicated]" added to its text) and
    ''' selects the copy for editing.
    ''' </summary>
    Private Sub cmdDuplicateCP_Click(sender As Object, e As EventArgs) Handles cmdDuplicateCP.Click
        Try
            If SelectedCPRecord = 0 Then Exit Sub
            Dim rsCPDp As New ADODB.Recordset
            If rsCP.State = 1 Then rsCP.Close()
            If CN4.State = 1 Then CN4.Close()
            ConnectCN4()
            Dim cmdCP As New ADODB.Command
            cmdCP.ActiveConnection = CN4
            cmdCP.CommandText = "SELECT * FROM CP WHERE AutoRecordNo = ?"
            cmdCP.Parameters.Append(cmdCP.CreateParameter("AutoRecordNo", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedCPRecord))
            rsCP.Open(cmdCP, , 1, 3)
            If rsCP.EOF Then Exit Sub
            rsCPDp.Open("SELECT * FROM CP WHERE 1=0", CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsCPDp.AddNew()
            For Each f As String In {"PartIDRecord", "OPNoRecord", "CharNo", "CharType", "Char", "Spec", "SCSymbolType", "SCSymbolValue", "EvMethod", "SampleSize", "Frequency", "ControlMethod", "ReactionPlan", "Owner", "EPNo"}
                If Not IsDBNull(rsCP.Fields(f).Value) Then rsCPDp.Fields(f).Value = rsCP.Fields(f).Value
            Next
            If Not IsDBNull(rsCP.Fields("Char").Value) Then rsCPDp.Fields("Char").Value = rsCP.Fields("Char").Value & "[Duplicated]"
            rsCPDp.UpdateBatch()
            SelectedCPRecord = rsCPDp.Fields("AutoRecordNo").Value
            rsCPDp.Close()
            If rsCP.State = 1 Then rsCP.Close()
            If CN4.State = 1 Then CN4.Close()
            lblMsg1.Text = "A CP record duplicated successfully for Part ID=" & mPartID
            isNewCP = False
            ShowCMDButtons()
            FillGridCP()
            ShowCPRecord()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the part's latest revision (by EffDate) into a new cpRev row and selects the copy
    ''' for editing.
    ''' </summary>
    Private Sub cmdRevDuplicate_Click(sender As Object, e As EventArgs) Handles cmdRevDuplicate.Click
        Try
            If SelectedPartRecord = 0 Then
                MsgBox("Please select a part")
                Exit Sub
            End If
            Dim rsCPRev1 As New ADODB.Recordset
            If rsCPRev.State = 1 Then rsCPRev.Close()
            If CN3.State = 1 Then CN3.Close()
            ConnectCN3()
            Dim cmdRev As New ADODB.Command
            cmdRev.ActiveConnection = CN3
            cmdRev.CommandText = "SELECT * FROM cpRev WHERE PartIDRecord = ? ORDER BY EffDate"
            cmdRev.Parameters.Append(cmdRev.CreateParameter("PartIDRecord", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedPartRecord))
            rsCPRev.Open(cmdRev, , 1, 3)
            If rsCPRev.EOF Then
                lblMsg2.Text = "No revision to duplicate for this part."
                Exit Sub
            End If
            rsCPRev.MoveLast()
            rsCPRev1.Open("SELECT * FROM cpRev WHERE 1=0", CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsCPRev1.AddNew()
            For Each f As String In {"PartIDRecord", "CB1", "CB2", "CB3", "CB4", "CPNo", "CPOrigDate", "RevNo", "EffDate", "Reason", "ECNo", "Details", "KeyContactName", "KeyContactPhone", "SuppPlantAppDate", "CustEnggAppDate", "CustQualApvlDate", "OtherAppDate", "FormatNo", "FormatRevNo", "FormatEffDate", "Note"}
                If Not IsDBNull(rsCPRev.Fields(f).Value) Then rsCPRev1.Fields(f).Value = rsCPRev.Fields(f).Value
            Next
            rsCPRev1.UpdateBatch()
            SelecetdCPRevRecord = rsCPRev1.Fields("AutoRecordNo").Value
            rsCPRev1.Close()
            If rsCPRev.State = 1 Then rsCPRev.Close()
            If CN3.State = 1 Then CN3.Close()
            lblMsg2.Text = "A revision record duplicated successfully for Part ID=" & mPartID
            isNewRev = False
            ShowCMDButtons()
            FillGridRev()
            ShowCPRevRecord()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Starts the control aids and product audit sheets: a new workbook whose A4 landscape sheet
    ''' is named title and carries title, bold and centred, over columns 1 to lastCol of row 1.
    ''' </summary>
    Private Sub OpenExportSheet(title As String, lastCol As Integer)
        lblMsg2.Text = "Creating excel sheet. Pl wait"
        ExcelApp = New Excel.Application
        ExcelWorkbook = ExcelApp.Workbooks.Add
        ExcelWS1 = ExcelWorkbook.Sheets(1)
        ExcelApp.ScreenUpdating = False
        ExcelWS1.Name = title
        ExcelWS1.PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
        ExcelWS1.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
        ExcelWS1.Range(ExcelWS1.Cells(1, 1), ExcelWS1.Cells(1, lastCol)).Merge()
        ExcelWS1.Range("A1").Value = title
        ExcelWS1.Range("A1").Font.Bold = True
        ExcelWS1.Range("A1").Font.Size = 14
        ExcelWS1.Range("A1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
    End Sub

    ''' <summary>
    ''' The table shared by the control aids and product audit sheets: vTitle in row headerRow, then,
    ''' for each step of the part in opno order, the CP rows cpQuery gives (its one parameter is the
    ''' step's AutoRecordNo), one sheet row each, filled by writeRow from rsOPNos and rsCP. The
    ''' table gets wrapped text and borders, and Excel is shown. Returns the number of rows written.
    ''' </summary>
    Private Function ExportCharacteristicRows(cpQuery As String, headerRow As Integer, vTitle() As String, writeRow As Action(Of Integer)) As Integer
        Dim lastCol As Integer = vTitle.Length
        For i As Integer = 0 To lastCol - 1
            ExcelWS1.Cells(headerRow, i + 1).Value = vTitle(i)
        Next
        With ExcelWS1.Range(ExcelWS1.Cells(headerRow, 1), ExcelWS1.Cells(headerRow, lastCol))
            .Font.Bold = True
            .Interior.Color = RGB(230, 230, 250)
        End With
        Dim RowNo As Integer = headerRow + 1
        Dim cmdOP As New ADODB.Command
        If rsOPNos.State = 1 Then rsOPNos.Close()
        If CN2.State = 1 Then CN2.Close()
        ConnectCN2()
        cmdOP.ActiveConnection = CN2
        cmdOP.CommandText = "SELECT * FROM processsteps WHERE PartIDRecord = ? ORDER BY opno"
        cmdOP.Parameters.Append(cmdOP.CreateParameter("PartIDRecord", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedPartRecord))
        rsOPNos.Open(cmdOP, , 1, 3)
        Do While Not rsOPNos.EOF
            If rsCP.State = 1 Then rsCP.Close()
            If CN4.State = 1 Then CN4.Close()
            ConnectCN4()
            Dim cmdCP As New ADODB.Command
            cmdCP.ActiveConnection = CN4
            cmdCP.CommandText = cpQuery
            cmdCP.Parameters.Append(cmdCP.CreateParameter("OPNoRecord", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, rsOPNos.Fields("AutoRecordNo").Value))
            rsCP.Open(cmdCP, , 1, 3)
            Do While Not rsCP.EOF
                writeRow(RowNo)
                RowNo += 1
                rsCP.MoveNext()
            Loop
            rsOPNos.MoveNext()
        Loop
        If rsCP.State = 1 Then rsCP.Close()
        If CN4.State = 1 Then CN4.Close()
        If rsOPNos.State = 1 Then rsOPNos.Close()
        If CN2.State = 1 Then CN2.Close()

        SelectedRange = ExcelWS1.Range(ExcelWS1.Cells(headerRow, 1), ExcelWS1.Cells(RowNo - 1, lastCol))
        SelectedRange.WrapText = True
        SelectedRange.VerticalAlignment = Excel.XlVAlign.xlVAlignTop
        ApplyCustomBorder(SelectedRange)
        ExcelApp.ScreenUpdating = True
        ExcelApp.Visible = True
        Return RowNo - headerRow - 1
    End Function

    ''' <summary>
    ''' Exports the control aids of the part, built like cmdExportCP_Click: one row per
    ''' characteristic, in step (opno) order, with the evaluation / measurement technique, control
    ''' method and error proof # that control it.
    ''' </summary>
    Private Sub cmdExportCAids_Click(sender As Object, e As EventArgs) Handles cmdExportCAids.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part")
            Exit Sub
        End If
        Try
            OpenExportSheet("Control Aids", 8)
            ExcelWS1.Columns("A:A").ColumnWidth = 8
            ExcelWS1.Columns("B:B").ColumnWidth = 20
            ExcelWS1.Columns("C:C").ColumnWidth = 6
            ExcelWS1.Columns("D:H").ColumnWidth = 22
            ExcelWS1.Range("A2").Value = "Part ID : " & mPartID
            ExcelWS1.Range("C2").Value = "Part Name : " & txtPartName.Text
            ExcelWS1.Range("E2").Value = "Part No.: " & txtPartNo.Text
            ExcelWS1.Range("G2").Value = "Customer : " & MyCustName
            Dim vTitle() As String = {"Process No.", "Process Name", "Ch. No.", "Characteristic", "Spec./Tolerance", "Evaluation/Measurement Technique", "Control Method", "Error Proof #"}
            Dim count As Integer = ExportCharacteristicRows("SELECT * FROM CP WHERE OPNoRecord = ? ORDER BY CharType, CharNo", 4, vTitle,
                Sub(RowNo)
                    ExcelWS1.Cells(RowNo, 1).Value = rsOPNos.Fields("OPNo").Value
                    ExcelWS1.Cells(RowNo, 2).Value = rsOPNos.Fields("OPName").Value
                    ExcelWS1.Cells(RowNo, 3).Value = rsCP.Fields("CharNo").Value
                    ExcelWS1.Cells(RowNo, 4).Value = rsCP.Fields("Char").Value
                    ExcelWS1.Cells(RowNo, 5).Value = rsCP.Fields("Spec").Value
                    ExcelWS1.Cells(RowNo, 6).Value = rsCP.Fields("EvMethod").Value
                    ExcelWS1.Cells(RowNo, 7).Value = rsCP.Fields("ControlMethod").Value
                    ExcelWS1.Cells(RowNo, 8).Value = rsCP.Fields("EPNo").Value
                End Sub)
            lblMsg2.Text = "Control aids exported: " & count & " characteristic(s)."
            CloseExcelObjects(False)
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Exports a product audit check sheet, built like cmdExportCP_Click: one row per product
    ''' characteristic (CharType 1) in step order, with its specification, S/C mark, evaluation
    ''' method and sample size, and blank columns for the observed value and the OK / NOK verdict.
    ''' </summary>
    Private Sub cmdProductAudit_Click(sender As Object, e As EventArgs) Handles cmdProductAudit.Click
        If SelectedPartRecord = 0 Then
            MsgBox("Pl select a part")
            Exit Sub
        End If
        Try
            OpenExportSheet("Product Audit", 10)
            ExcelWS1.Columns("A:C").ColumnWidth = 8
            ExcelWS1.Columns("D:E").ColumnWidth = 22
            ExcelWS1.Columns("F:F").ColumnWidth = 8
            ExcelWS1.Columns("G:G").ColumnWidth = 20
            ExcelWS1.Columns("H:J").ColumnWidth = 12
            ExcelWS1.Range("A2").Value = "Part ID : " & mPartID
            ExcelWS1.Range("D2").Value = "Part Name : " & txtPartName.Text
            ExcelWS1.Range("G2").Value = "Part No.: " & txtPartNo.Text
            ExcelWS1.Range("I2").Value = "Customer : " & MyCustName
            ExcelWS1.Range("A3").Value = "Audit Date :"
            ExcelWS1.Range("G3").Value = "Auditor :"
            Dim vTitle() As String = {"Sr. No.", "Process No.", "Ch. No.", "Product Characteristic", "Spec./Tolerance", "SC/CC Mark", "Evaluation/Measurement Technique", "Sample Size", "Observed Value", "OK / NOK"}
            Dim count As Integer = ExportCharacteristicRows("SELECT * FROM CP WHERE OPNoRecord = ? AND CharType = 1 ORDER BY CharNo", 5, vTitle,
                Sub(RowNo)
                    Dim iCh As Integer
                    ExcelWS1.Cells(RowNo, 1).Value = RowNo - 5
                    ExcelWS1.Cells(RowNo, 2).Value = rsOPNos.Fields("OPNo").Value
                    ExcelWS1.Cells(RowNo, 3).Value = rsCP.Fields("CharNo").Value
                    ExcelWS1.Cells(RowNo, 4).Value = rsCP.Fields("Char").Value
                    ExcelWS1.Cells(RowNo, 5).Value = rsCP.Fields("Spec").Value
                    ' Stored mark type 1 is text and 2 a character code, as in cmdExportCP_Click.
                    Select Case Val(rsCP.Fields("SCSymbolType").Value & "")
                        Case 1
                            ExcelWS1.Cells(RowNo, 6).Value = rsCP.Fields("SCSymbolValue").Value
                        Case 2
                            If Integer.TryParse(rsCP.Fields("SCSymbolValue").Value & "", iCh) Then ExcelWS1.Cells(RowNo, 6).Value = ChrW(iCh).ToString
                    End Select
                    ExcelWS1.Cells(RowNo, 7).Value = rsCP.Fields("EvMethod").Value
                    ExcelWS1.Cells(RowNo, 8).Value = rsCP.Fields("SampleSize").Value
                End Sub)
            lblMsg2.Text = "Product audit exported: " & count & " product characteristic(s)."
            CloseExcelObjects(False)
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

End Class
