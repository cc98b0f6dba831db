' Loads and displays three grids on the form: the revision history of the selected part, the
' control-plan characteristics, and an operation-number list. FillGridRev reads cpRev rows through
' the shared ADODB connection CN3 and recordset rsCPRev. ShowCPRecord reads one CP row through CN4
' and rsCP into the edit panel. Both open their recordset, read it, and close it again before
' returning. Clicking a grid row reads the hidden record id in column 0 and either shows that
' record or, on an empty row, clicks the matching New button. The setup routines fix each grid's
' column count and order, and the fill and click code addresses cells by those column positions.
#Region "Imports Statements"
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports ADODB
Imports System.Drawing.Printing
#End Region

Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

#Region "Revison Grid"
    ''' <summary>
    ''' Rebuilds the revision grid for SelectedPartRecord, oldest EffDate first, writing one grid
    ''' row per cpRev record and leaving any null field as an empty cell.
    ''' </summary>
    Public Sub FillGridRev()
        Dim msg1 As String
        Dim r As Integer
        Dim msgRSN As String
        Dim rsn As Byte
        Try
            ' Values are blanked before reloading, so rows left over from a previously selected
            ' part never survive. A connection and recordset still open from an earlier call are
            ' closed first, so Open below can reuse the form-level rsCPRev.
            ClearGridRev()
            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If

            ' When no part is selected no query runs, rsCPRev stays closed, and the check below
            ' shows the no-history message.
            If SelectedPartRecord <> 0 Then
                ConnectCN3()
                QueryString = "SELECT * FROM cpRev WHERE PartIDRecord = " & SelectedPartRecord & " ORDER BY EffDate"
                rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            End If

            If rsCPRev.State <> 1 OrElse rsCPRev.RecordCount = 0 Then
                lblMsg2.Text = "No revison history for this part."
                Exit Sub
            End If
            r = 0
            ' The grid is padded so it always has blank rows: 5 records give 20 rows, and 30
            ' records give 32 rows with two empty rows at the end. Clicking one of those empty
            ' rows starts a new revision through GridRev_CellClick.
            If rsCPRev.RecordCount < 20 Then
                GridRev.RowCount = 20
            Else
                GridRev.RowCount = rsCPRev.RecordCount + 2
            End If

            rsCPRev.MoveFirst()
            msg1 = ""

            ' The r bound stops the loop from writing past the grid's last row even if the
            ' recordset holds more rows than were counted.
            Do While Not rsCPRev.EOF And r < GridRev.RowCount
                ' Column 0 holds the AutoRecordNo, the key that GridRev_CellClick reads back to
                ' select a revision.
                If Not IsDBNull(rsCPRev.Fields("AutoRecordNo").Value) Then GridRev.Rows(r).Cells(0).Value = rsCPRev.Fields("AutoRecordNo").Value
                If Not IsDBNull(rsCPRev.Fields("CPNo").Value) Then GridRev.Rows(r).Cells(1).Value = rsCPRev.Fields("CPNo").Value
                If Not IsDBNull(rsCPRev.Fields("CPOrigDate").Value) Then
                    ' dateValue and DateForm are form-level, so every date column is rendered with
                    ' the same format string.
                    dateValue = CDate(rsCPRev.Fields("CPOrigDate").Value)
                    GridRev.Rows(r).Cells(2).Value = dateValue.ToString(DateForm)
                End If
                If Not IsDBNull(rsCPRev.Fields("RevNo").Value) Then GridRev.Rows(r).Cells(3).Value = rsCPRev.Fields("RevNo").Value
                If Not IsDBNull(rsCPRev.Fields("EffDate").Value) Then
                    dateValue = CDate(rsCPRev.Fields("EffDate").Value)
                    GridRev.Rows(r).Cells(4).Value = dateValue.ToString(DateForm)
                End If
                ' A reason code outside 1 to 8 writes an empty string into column 5, while a null
                ' Reason leaves the cell untouched. A value that CByte cannot convert raises an
                ' error that ends the fill in the Catch block.
                rsn = 0
                msgRSN = ""
                If Not IsDBNull(rsCPRev.Fields("Reason").Value) Then
                    rsn = CByte(rsCPRev.Fields("Reason").Value)
                    Select Case rsn
                        Case 1 : msgRSN = "New Document"
                        Case 2 : msgRSN = "Operation(Added)"
                        Case 3 : msgRSN = "Operation(Deleted)"
                        Case 4 : msgRSN = "Sequence(Changed)"
                        Case 5 : msgRSN = "4M Elements revised"
                        Case 6 : msgRSN = "Process Function Revised"
                        Case 7 : msgRSN = "Cotrols(redefined)"
                        Case 8 : msgRSN = "Engineering Change(Customer)"
                    End Select
                    GridRev.Rows(r).Cells(5).Value = msgRSN
                End If

                If Not IsDBNull(rsCPRev.Fields("Details").Value) Then GridRev.Rows(r).Cells(6).Value = rsCPRev.Fields("Details").Value

                r = r + 1
                rsCPRev.MoveNext()
            Loop
            ' The Finally block repeats this close, so the connection is also released after the
            ' early Exit Sub and after an error.
            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If CN3.State = 1 Then
                CN3.Close()
                If rsCPRev.State = 1 Then rsCPRev.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Ignores header clicks, where RowIndex is -1. A filled row passes its column 0 id through Val
    ''' into SelecetdCPRevRecord, so "17" becomes 17, and clears isNewRev before ShowCPRevRecord
    ''' loads that revision. An empty row switches the form to new-revision entry instead.
    ''' </summary>
    Private Sub GridRev_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridRev.CellClick
        Dim selectedCell As DataGridViewCell
        Try
            If e.RowIndex >= 0 Then
                selectedCell = GridRev.Rows(e.RowIndex).Cells(0)
                If selectedCell.Value IsNot Nothing Then
                    SelecetdCPRevRecord = Val(selectedCell.Value.ToString())
                    isNewRev = False
                    ShowCMDButtons()
                    lblMsg2.Text = ""
                    ShowCPRevRecord()
                Else
                    lblMsg2.Text = "You clicked on empty cell (No record to edit)."
                    cmdRevNew.PerformClick()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Blanks every cell but keeps the row count, so the grid's size only changes when FillGridRev
    ''' sets RowCount.
    ''' </summary>
    Public Sub ClearGridRev()
        Dim Rw As Integer
        Dim COl As Integer
        If GridRev.Rows.Count > 0 Then
            For Rw = 0 To GridRev.RowCount - 1
                For COl = 0 To GridRev.ColumnCount - 1
                    GridRev.Rows(Rw).Cells(COl).Value = Nothing
                Next
            Next
        End If
    End Sub
#End Region

#Region "CP GRID"
    ''' <summary>
    ''' Lays out the characteristic grid as 11 fixed columns, with column 0 as the hidden record id
    ''' that GridCP_CellClick reads. The grid is read-only, so it is only for selecting records.
    ''' </summary>
    Public Sub SetGridCP()
        With GridCP
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            ' Gid Sheet Font
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .ReadOnly = True
            .RowCount = 10

            .ColumnCount = 11
            .RowHeadersVisible = False

            .Columns(0).Width = 40
            .Columns(0).Visible = False
            .Columns(1).Width = 50
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 120
            .Columns(5).Width = 150
            .Columns(6).Width = 150
            .Columns(7).Width = 80
            .Columns(8).Width = 80
            .Columns(9).Width = 200
            .Columns(10).Width = 300

            ' The N0 format applies only to numeric values; GridCP_CellFormatting below replaces
            ' it for any value whose text parses as an Integer.
            .Columns(1).DefaultCellStyle.Format = "N0"

            .Columns(0).Name = "ID"
            .Columns(1).Name = "ChNo."
            .Columns(2).Name = "Product Ch"
            .Columns(3).Name = "Process Ch"
            .Columns(4).Name = "Specification"
            .Columns(5).Name = "SC/CC Mark"
            .Columns(6).Name = "Evaluation Method"
            .Columns(7).Name = "Sample Size"
            .Columns(8).Name = "Frequency"
            .Columns(9).Name = "Control Method"
            .Columns(10).Name = "Reaction Plan"
        End With
    End Sub
    ''' <summary>
    ''' Shows column 1 as a plain integer without group separators: an Integer 1200 displays as
    ''' "1200" rather than the "1,200" that N0 would give. Text such as "3.5" fails TryParse and
    ''' falls back to the column's default formatting.
    ''' </summary>
    Private Sub GridCP_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles GridCP.CellFormatting
        Dim numericValue As Integer

        If e.ColumnIndex = 1 AndAlso e.Value IsNot Nothing Then
            If Integer.TryParse(e.Value.ToString(), numericValue) Then
                e.Value = numericValue.ToString()  ' Display as integer
                e.FormattingApplied = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes over painting of selected cells with a white background, black text and a one-pixel
    ''' black border instead of the default highlight. It draws e.Value, the raw cell value, so the
    ''' CellFormatting result is not used here. A numeric 5 is drawn as "5.000", while string values
    ''' ignore the numeric format and appear as stored.
    ''' </summary>
    Private Sub GridCP_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridCP.CellPainting

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso ((e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected) Then
            ' Paint cell background and erase default content
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then
                Dim cellText As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(cellText, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            Using cellBorderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(cellBorderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same blanking as ClearGridRev, applied to the characteristic grid.
    ''' </summary>
    Public Sub ClearGridCP()
        Dim Rw As Integer
        Dim COl As Integer
        If GridCP.Rows.Count > 0 Then
            For Rw = 0 To GridCP.RowCount - 1
                For COl = 0 To GridCP.ColumnCount - 1
                    GridCP.Rows(Rw).Cells(COl).Value = Nothing
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors GridRev_CellClick: a filled row sets SelectedCPRecord and clears isNewCP before
    ''' loading the record into the edit panel, and an empty row starts a new characteristic.
    ''' </summary>
    Private Sub GridCP_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridCP.CellClick
        Dim selectedCell As DataGridViewCell
        Try
            If e.RowIndex >= 0 Then
                selectedCell = GridCP.Rows(e.RowIndex).Cells(0)
                If selectedCell.Value IsNot Nothing Then
                    SelectedCPRecord = Val(selectedCell.Value.ToString())
                    isNewCP = False
                    ShowCMDButtons()
                    lblMsg1.Text = ""
                    ShowCPRecord()
                Else
                    cmdNewCP.PerformClick()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the edit panel, reads the single CP row with AutoRecordNo equal to SelectedCPRecord
    ''' on CN4, and copies its fields into the controls.
    ''' </summary>
    Public Sub ShowCPRecord()
        'Display Record from Query Data Set to Text Boxes
        Dim ctrl As Control
        Dim txt As TextBox
        Dim symbolType As Byte
        Dim symbolValue As String
        Dim value As Integer
        Try
            ' Only TextBox controls placed directly in Panel21 are cleared here. cmbType keeps its
            ' previous selection when CharType is null.
            For Each ctrl In Panel21.Controls
                If TypeOf ctrl Is TextBox Then
                    txt = CType(ctrl, TextBox)
                    txt.Text = String.Empty
                End If
            Next ctrl
            If rsCP.State = 1 Then
                rsCP.Close()
                If CN4.State = 1 Then CN4.Close()
            End If
            QueryString = "SELECT * FROM CP WHERE AutoRecordNo=" & SelectedCPRecord & " ORDER BY CharType, CharNo"
            ConnectCN4()
            rsCP.Open(QueryString, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsCP.RecordCount > 0 Then

                ' A CharNo of 0 is treated as unset and leaves txtChNo empty.
                If Not IsDBNull(rsCP.Fields("CharNo").Value) AndAlso rsCP.Fields("CharNo").Value <> 0 Then txtChNo.Text = rsCP.Fields("CharNo").Value
                ' CharType is stored starting at 1 and the combo index starts at 0, so CharType 2
                ' selects item index 1.
                If Not IsDBNull(rsCP.Fields("CharType").Value) Then cmbType.SelectedIndex = rsCP.Fields("CharType").Value - 1
                If Not IsDBNull(rsCP.Fields("Char").Value) AndAlso rsCP.Fields("Char").Value <> "" Then txtCh.Text = rsCP.Fields("Char").Value
                If Not IsDBNull(rsCP.Fields("Spec").Value) AndAlso rsCP.Fields("Spec").Value <> "" Then txtSpec.Text = rsCP.Fields("Spec").Value
                If Not IsDBNull(rsCP.Fields("SampleSize").Value) AndAlso rsCP.Fields("SampleSize").Value <> "" Then txtSampleSize.Text = rsCP.Fields("SampleSize").Value
                If Not IsDBNull(rsCP.Fields("Frequency").Value) AndAlso rsCP.Fields("Frequency").Value <> "" Then txtFreq.Text = rsCP.Fields("Frequency").Value
                If Not IsDBNull(rsCP.Fields("ControlMethod").Value) AndAlso rsCP.Fields("ControlMethod").Value <> "" Then txtControlMethod.Text = rsCP.Fields("ControlMethod").Value
                If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) AndAlso rsCP.Fields("ReactionPlan").Value <> "" Then txtRP.Text = rsCP.Fields("ReactionPlan").Value
                If Not IsDBNull(rsCP.Fields("Owner").Value) AndAlso rsCP.Fields("Owner").Value <> "" Then txtOwner.Text = rsCP.Fields("Owner").Value
                If Not IsDBNull(rsCP.Fields("EPNo").Value) AndAlso rsCP.Fields("EPNo").Value <> "" Then txtEPNo.Text = rsCP.Fields("EPNo").Value
                symbolType = 0
                symbolValue = ""
                ' Symbol type 1 shows SCSymbolValue as text. Type 2 treats it as a character code,
                ' so "65" shows ChrW(65), which is "A". Non-numeric text for type 2, any other
                ' type, or no type at all empties the label.
                If Not IsDBNull(rsCP.Fields("SCSymbolType").Value) AndAlso rsCP.Fields("SCSymbolType").Value <> "" Then
                    symbolType = CByte(rsCP.Fields("SCSymbolType").Value)
                    If Not IsDBNull(rsCP.Fields("SCSymbolValue").Value) Then
                        symbolValue = rsCP.Fields("SCSymbolValue").Value.ToString()
                    End If
                    Select Case symbolType
                        Case 1
                            lblSCMark.Text = symbolValue  ' Handle text-based symbol
                        Case 2
                            If Integer.TryParse(symbolValue, value) Then
                                lblSCMark.Text = ChrW(value).ToString()
                            Else
                                lblSCMark.Text = ""
                            End If
                        Case Else
                            lblSCMark.Text = ""
                    End Select
                Else
                    lblSCMark.Text = ""  ' Clear the label if no symbol
                End If
            Else
                lblSCMark.Text = ""
            End If
            ' Closed right after reading, so the next call, or another use of rsCP, starts with a
            ' closed recordset.
            If rsCP.State = 1 Then
                rsCP.Close()
                If CN4.State = 1 Then CN4.Close()
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
#End Region

#Region "OPNO.GRID - SETTINGS AND FORMAT SECTION"
    ''' <summary>
    ''' Sets up the operation-number grid with two columns: column 0 is a hidden id and column 1 is
    ''' the visible number. Sorting is disabled so rows stay in the order they are written.
    ''' </summary>
    Public Sub SetGridOPNO()
        Dim col As Integer
        With gridOPNo
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            ' Gid Sheet Font
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .ReadOnly = True
            .RowCount = 10

            .ColumnCount = 2
            .RowHeadersVisible = False
            For col = 0 To .ColumnCount - 1
                .Columns(col).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Columns(0).Width = 40
            .Columns(0).Visible = False
            .Columns(1).Width = 50
        End With
    End Sub
    ''' <summary>
    ''' Every numeric cell, including the hidden id column, is shown rounded with N0 grouping, so
    ''' 1234.6 displays as "1,235" under a culture that uses commas. Non-numeric values keep their
    ''' default display.
    ''' </summary>
    Private Sub gridOPNo_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles gridOPNo.CellFormatting
        Dim cellValue As Object
        Dim displayValue As String

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Retrieve the raw cell value
            cellValue = gridOPNo.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

            ' Check if the value is numeric
            If IsNumeric(cellValue) Then
                ' Format the number
                displayValue = String.Format("{0:N0}", Convert.ToDouble(cellValue))
                e.Value = displayValue
                e.FormattingApplied = True  ' Indicate that the value was formatted
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same selected-cell painting as GridCP_CellPainting, drawing the raw value with
    ''' three decimals, so a selected 10 appears as "10.000" even though it is shown unselected as
    ''' "10".
    ''' </summary>
    Private Sub gridOPNo_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles gridOPNo.CellPainting

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso ((e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected) Then
            ' Paint cell background and erase default content
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then
                Dim cellText As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(cellText, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            Using cellBorderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle(cellBorderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using

            e.Handled = True
        End If
    End Sub
#End Region

End Class
