Imports Microsoft.Office
Imports Microsoft.Office.Core

Partial Public Class frmPFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ForceQuit True discards the workbook and quits Excel; the default False releases this form's
    ''' references but leaves Excel running and visible for the user.
    ''' </summary>
    Public Sub CloseExcelObjects(Optional ByVal ForceQuit As Boolean = False)
        Try
            ' 1. Release worksheet objects
            ReleaseObject(ExcelWS2)
            ReleaseObject(ExcelWS1)
            ' 2. Quit and release the Workbook
            If Not ExcelWorkbook Is Nothing Then
                If ForceQuit Then
                    ExcelWorkbook.Close(SaveChanges:=False) ' Close the workbook without saving changes
                Else
                    ' Do not close the workbook so the user can deal with it manually
                End If
                ' The workbook reference is released in both branches, so after this call the form
                ' no longer holds it even when the workbook stays open.
                ReleaseObject(ExcelWorkbook)
            End If
            ' 3. Quit and release the Application
            If Not ExcelApp Is Nothing Then
                If ForceQuit Then
                    ' If the user did not "save" the workbook, or we're already done with
                    ' your work, close Excel
                    ExcelApp.Quit()
                Else
                    ' Excel should be visible in this case.  This gives the user a chance
                    ' to save their Excel workbook, etc..
                    ExcelApp.Visible = True
                    ' Setting UserControl hands Excel to the user, so it stays open after the last
                    ' COM reference from this form is released below.
                    ExcelApp.UserControl = True
                End If
                ReleaseObject(ExcelApp)
            End If
        Catch ex As Exception
            ' Any failure during cleanup is only shown to the user; the Finally block still runs
            ' the collections.
            MessageBox.Show("Error cleaning up Excel: " & ex.Message)
        Finally
            ' Collect and wait are run twice: the first pass queues finalizers of the released COM
            ' wrappers, the second collects whatever those finalizers freed, so Excel's process is
            ' not kept alive by lingering wrappers.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub
    ''' <summary>
    ''' ByRef lets this set the caller's field to Nothing, so later Is Nothing checks in
    ''' CloseExcelObjects skip objects already released; even if the release throws, the reference
    ''' is still cleared.
    ''' </summary>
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
    ''' RGB packs the components as R + G*256 + B*65536, the integer form Excel colour properties
    ''' take; for example (255,0,0) gives 255 and (0,0,255) gives 16711680.
    ''' </summary>
    Private Function ConvertColorToRGB(ByVal color As System.Drawing.Color) As Long
        Return RGB(color.R, color.G, color.B)
    End Function
    ''' <summary>
    ''' Adds one autoshape centred on a cell, with see-through fill, outline and text in the given
    ''' colours, and may add a downward arrow whose start is the shape's bottom centre.
    ''' </summary>
    Private Sub DrawFlowchartShape(ByVal sheet As Microsoft.Office.Interop.Excel.Worksheet, _
                                  ByVal shapeType As Integer, _
                                  ByVal row As Integer, ByVal col As Integer, _
                                  ByVal width As Double, ByVal height As Double, _
                                  ByVal text As String, _
                                  ByVal fontColor As System.Drawing.Color, _
                                  ByVal outlineColor As System.Drawing.Color, _
                                  Optional ByVal drawArrow As Boolean = False, _
                                  Optional ByVal isLastSymbol As Boolean = False)

        Try

            ' Cell position and size are read in points from Excel, the same unit AddShape
            ' expects.
            Dim cellLeft As Double = sheet.Cells(row, col).Left
            Dim cellTop As Double = sheet.Cells(row, col).Top
            Dim cellWidth As Double = sheet.Cells(row, col).Width
            Dim cellHeight As Double = sheet.Cells(row, col).Height

            ' Centres the shape on the cell: a cell at Left 48 and Width 64 with a shape Width of
            ' 40 gives 48 + (64 - 40) / 2 = 60; a shape taller than the cell gets a negative
            ' offset and overhangs the cell above and below.
            Dim shapeLeft As Double = cellLeft + (cellWidth - width) / 2
            Dim shapeTop As Double = cellTop + (cellHeight - height) / 2

            Dim newShape As Microsoft.Office.Interop.Excel.Shape = Nothing
            newShape = sheet.Shapes.AddShape(shapeType, shapeLeft, shapeTop, width, height)

            ' Transparency 1.0 makes the fill fully see-through, so only the outline and the text
            ' show over the grid.
            newShape.Fill.Transparency = 1.0
            newShape.Line.ForeColor.RGB = RGB(outlineColor.R, outlineColor.G, outlineColor.B)

            newShape.TextFrame.Characters().Text = text
            newShape.TextFrame.Characters().Font.Color = RGB(fontColor.R, fontColor.G, fontColor.B)

            ' The arrow choice comes from the form fields rather than drawArrow or isLastSymbol,
            ' so callers must keep currentRecordIndex and totalRecords current before each call.
            If currentRecordIndex < totalRecords Then
                Dim arrow As Microsoft.Office.Interop.Excel.Shape
                ' A straight connector starts at the shape's bottom centre and runs 18 points
                ' downward; with shapeLeft 60 and width 40 it runs along x = 80.
                arrow = sheet.Shapes.AddConnector(MsoConnectorType.msoConnectorStraight, shapeLeft + width / 2, shapeTop + height, shapeLeft + width / 2, shapeTop + height + 18)
                arrow.Line.BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
                arrow.Line.EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadTriangle
                arrow.Line.ForeColor.RGB = RGB(outlineColor.R, outlineColor.G, outlineColor.B)

                ReleaseObject(arrow)
            End If
            ' Both the arrow and the shape wrapper are released as soon as they are styled, so no
            ' per-shape COM references outlive this call.
            ReleaseObject(newShape)
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Only TextBox children directly inside Panel1 are blanked; controls nested in inner
    ''' containers are left as they are.
    ''' </summary>
    Public Sub ClearPanel1()
        For Each ctrl As Control In Panel1.Controls
            If TypeOf ctrl Is TextBox Then
                Dim txt As TextBox = CType(ctrl, TextBox)
                txt.Text = String.Empty

            End If
        Next
    End Sub
    Public Sub ClearPanel2()
        For Each ctrl As Control In Panel2.Controls
            If TypeOf ctrl Is TextBox Then
                Dim txt As TextBox = CType(ctrl, TextBox)
                txt.Text = String.Empty
            End If
        Next
        ' The revision date picker is reset to today in the date format DateForm, in both
        ' ClearPanel2 and ClearPanel4.
        dtPFDRevDate.CustomFormat = DateForm
        dtPFDRevDate.Value = Date.Today
    End Sub
    Public Sub ClearPanel4()
        For Each ctrl As Control In Panel4.Controls
            If TypeOf ctrl Is TextBox Then
                Dim txt As TextBox = CType(ctrl, TextBox)
                txt.Text = String.Empty
            End If
        Next
        dtPFDRevDate.CustomFormat = DateForm
        dtPFDRevDate.Value = Date.Today
        ' Choosing index 0 raises cmbReasons_SelectedIndexChanged when the index actually changes,
        ' which refills txtDetails with "New Document (Original)" after the text boxes were
        ' blanked.
        cmbReasons.SelectedIndex = 0
    End Sub

    Private Sub txtOpNo_Click(sender As Object, e As EventArgs) Handles txtOpNo.Click
        ' Label14 is shown only while txtOpNo is in use: a click shows it and leaving the box
        ' hides it.
        Label14.Visible = True
    End Sub

    Private Sub txtOpNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOpNo.KeyPress
        ' Allow control characters (e.g., Backspace)
        If Char.IsControl(e.KeyChar) Then
            Return
        End If
        ' Allow digits
        If Char.IsDigit(e.KeyChar) Then
            Return
        End If
        ' Allow a hyphen (-) at the start
        If e.KeyChar = "-"c AndAlso txtOpNo.TextLength = 0 AndAlso Not txtOpNo.Text.Contains("-") Then
            Return
        End If
        ' Suppress any other character
        e.Handled = True
    End Sub

    Private Sub txtOpNo_Leave(sender As Object, e As EventArgs) Handles txtOpNo.Leave
        Label14.Visible = False
    End Sub

    Private Sub cmdDuplicateOP_Click(sender As Object, e As EventArgs) Handles cmdDuplicateOP.Click
        Try
            If Me.SelectedOPRecord = 0 Then Exit Sub
            Dim rsOPNoDp As ADODB.Recordset
            rsOPNoDp = New ADODB.Recordset
            Dim sqlstr As String = ""

            ' State 1 is adStateOpen; the recordset is closed before being reopened on the
            ' selected step alone.
            If rsOPNos.State = 1 Then rsOPNos.Close()
            ConnectCN2()
            QueryString = "SELECT * FROM processsteps WHERE AutoRecordNo=" & Me.SelectedOPRecord
            rsOPNos.Open(QueryString, CN2, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOPNos.EOF Then Exit Sub

            ' The 1=0 condition returns no rows but gives a recordset with the processsteps
            ' columns, so AddNew can build the copy.
            sqlstr = "SELECT * FROM processsteps WHERE 1=0"
            rsOPNoDp.Open(sqlstr, CN2, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rsOPNoDp.AddNew()

            With rsOPNoDp
                ' Only non-null source values are copied, so null columns keep their database
                ' defaults in the new row; the copy's OPName gets "[Duplicated]" appended.
                If Not IsDBNull(rsOPNos.Fields("PartIDRecord").Value) Then .Fields("PartIDRecord").Value = rsOPNos.Fields("PartIDRecord").Value
                If Not IsDBNull(rsOPNos.Fields("OPNo").Value) Then .Fields("OPNo").Value = rsOPNos.Fields("OPNo").Value
                If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then .Fields("OPName").Value = rsOPNos.Fields("OPName").Value & "[Duplicated]"
                If Not IsDBNull(rsOPNos.Fields("Symbol").Value) Then .Fields("Symbol").Value = rsOPNos.Fields("Symbol").Value
                If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then .Fields("Machine").Value = rsOPNos.Fields("Machine").Value
                If Not IsDBNull(rsOPNos.Fields("Function").Value) Then .Fields("Function").Value = rsOPNos.Fields("Function").Value
                .UpdateBatch()
            End With
            ' The copy's own AutoRecordNo becomes the selected step, so a later Save edits the copy.
            Me.SelectedOPRecord = CInt(rsOPNoDp.Fields("AutoRecordNo").Value)
            rsOPNoDp.Close()
            lblMessage1.Text = "A new record with OP#  " & Trim(txtOpNo.Text) & " Duplicated successfully for Part ID=" & Trim(txtPartID.Text)
            Me.isNewOP = False
            ShowCMDButtons()
            If rsOPNos.State = 1 Then
                rsOPNos.Close()
                If CN2.State = 1 Then CN2.Close()
            End If
            ' The step grid is cleared and refilled after the connection is closed.
            CleargridOPNO()
            Call FillGridOPNo()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdDuplicateRev_Click(sender As Object, e As EventArgs) Handles cmdDuplicateRev.Click
        Try
            If rsPFDRev.State = 1 Then
                rsPFDRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            ConnectCN3()
            ' Rows for the current part are opened ordered by EffDate, and the new revision is
            ' appended from the Panel4 entries.
            Dim sqlstr As String = "SELECT * FROM PFDRev WHERE PartIDRecord=" & SelectedPartRecord & " ORDER BY EffDate"
            rsPFDRev.Open(sqlstr, CN3, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rsPFDRev.AddNew()
            rsPFDRev.Fields("PartIDRecord").Value = SelectedPartRecord

            rsPFDRev.Fields("PFDNo").Value = Trim(txtPFDNo.Text)
            rsPFDRev.Fields("Reason").Value = Trim(cmbReasons.Text)
            rsPFDRev.Fields("RevNo").Value = Trim(txtPFDRevNo.Text)
            rsPFDRev.Fields("EffDate").Value = dtPFDRevDate.Value.Date
            rsPFDRev.Fields("Details").Value = Trim(txtDetails.Text)
            rsPFDRev.Fields("FormatNo").Value = Trim(txtFormatNo.Text)
            rsPFDRev.Fields("FormatRevNo").Value = Trim(txtFormatRevNo.Text)
            rsPFDRev.Fields("FormatEffDate").Value = Trim(txtFormatEffDate.Text)
            rsPFDRev.UpdateBatch()
            ' The grid is enabled whenever the recordset holds rows after the save and disabled
            ' when it holds none.
            If rsPFDRev.RecordCount = 0 Then
                gridPFDRev.Enabled = False
            Else
                gridPFDRev.Enabled = True
            End If


            lblMessage2.Text = "A  record with Rev.#  " & Trim(txtPFDRevNo.Text) & " edited and saved successfully for Part ID" & mPartID
            Me.IsNewRev = False
            ShowCMDButtons()
            ' Recordset and CN3 are closed before FillgridPFDRev runs.
            If rsPFDRev.State = 1 Then
                rsPFDRev.Close()
                If CN3.State = 1 Then CN3.Close()
            End If
            FillgridPFDRev()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub gridOPNo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellContentClick

    End Sub


    Private Sub cmbReasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReasons.SelectedIndexChanged
        ' Index 0 fills the details text with a fixed description; any other reason blanks it, so
        ' typed details are lost when the reason changes.
        If Me.cmbReasons.SelectedIndex = 0 Then
            Me.txtDetails.Text = "New Document (Original)"
        Else
            Me.txtDetails.Text = ""
        End If
    End Sub
End Class
