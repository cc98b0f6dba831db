Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 0 of each revision row holds the key. Val reads its leading number, so "12abc" gives
    ''' 12 and text with no leading digits gives 0.
    ''' </summary>
    Private Sub GridRev_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridRev.CellClick
        Try
            If e.RowIndex >= 0 Then
                Dim cell As DataGridViewCell = GridRev.Rows(e.RowIndex).Cells(0)
                If cell.Value IsNot Nothing Then
                    SelecetdCPRevRecord = CInt(Val(cell.Value.ToString()))
                    isNewRev = False
                    ShowCMDButtons()
                    lblMsg2.Text = ""
                    ShowCPRevRecord()
                Else
                    ' Clearing a grid leaves blank rows behind. A click on one of them is taken as
                    ' a request for a new revision, so the new-revision button is pressed in code.
                    lblMsg2.Text = "You clicked on empty cell (No record to edit)."
                    cmdRevNew.PerformClick()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Empties every cell but keeps the row count. The blank rows this leaves are the ones the
    ''' click handler treats as empty.
    ''' </summary>
    Public Sub ClearGridRev()
        Dim r, c As Integer
        If GridRev.Rows.Count > 0 Then
            For r = 0 To GridRev.RowCount - 1
                For c = 0 To GridRev.ColumnCount - 1
                    GridRev.Rows(r).Cells(c).Value = Nothing
                Next c
            Next r
        End If
    End Sub
    ''' <summary>
    ''' Lays out the characteristic grid with 11 columns. Column 0 is hidden and holds the record
    ''' key that GridCP_CellClick reads back, so the column order here must match whatever code
    ''' fills the grid.
    ''' </summary>
    Public Sub SetGridCP()
        With GridCP
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .ReadOnly = True
            ' Only the starting size; code that fills the grid can change it.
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


            ' N0 shows whole numbers with group separators. GridCP_CellFormatting handles the
            ' usual case before this format is reached.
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
    ''' Values in the characteristic-number column that parse as whole integers are shown as plain
    ''' integers. For example "7" is shown as "7" and "1200" as "1200" with no separator. Values
    ''' that fail the parse, such as "3.5", fall through to the grid's normal formatting.
    ''' </summary>
    Private Sub GridCP_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles GridCP.CellFormatting
        If e.ColumnIndex = 1 Then
            If e.Value IsNot Nothing Then
                Dim intVal As Integer
                If Integer.TryParse(e.Value.ToString(), intVal) Then
                    e.Value = intVal.ToString()
                    e.FormattingApplied = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives a selected cell a white background, black text and a one-pixel black border instead of
    ''' the default selection colours. Setting Handled stops the default painting from drawing over
    ''' it.
    ''' </summary>
    Private Sub GridCP_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridCP.CellPainting

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then
                ' e.Value is the raw cell value, not the formatted one. A numeric value gets three
                ' decimals, so 5 is drawn as "5.000", while a string is drawn unchanged.
                Dim formattedValue As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(formattedValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            Using p As New Pen(Color.Black)
                ' Width and height are reduced by one so the right and bottom edges fall inside
                ' the cell and are not clipped.
                e.Graphics.DrawRectangle(p, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True
        End If
    End Sub
    Public Sub ClearGridCP()
        Dim r, c As Integer
        If GridCP.Rows.Count > 0 Then
            For r = 0 To GridCP.RowCount - 1
                For c = 0 To GridCP.ColumnCount - 1
                    GridCP.Rows(r).Cells(c).Value = Nothing
                Next c
            Next r
        End If
    End Sub
    ''' <summary>
    ''' The hidden column 0 holds the characteristic's AutoRecordNo, and Val turns it into the key
    ''' used by ShowCPRecord. A row with no key starts a new entry through the new-characteristic
    ''' button.
    ''' </summary>
    Private Sub GridCP_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridCP.CellClick
        Try
            If e.RowIndex >= 0 Then
                Dim cell As DataGridViewCell = GridCP.Rows(e.RowIndex).Cells(0)
                If cell.Value IsNot Nothing Then
                    SelectedCPRecord = CInt(Val(cell.Value.ToString()))
                    ' An existing record is now selected, so the form leaves new-entry mode before
                    ' ShowCMDButtons runs.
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
    ''' Loads the single characteristic whose AutoRecordNo equals SelectedCPRecord into the detail
    ''' panel. The recordset and its connection are opened for this read and closed again
    ''' afterwards.
    ''' </summary>
    Public Sub ShowCPRecord()
        Try
            ' Blanks every text box first, so a field that is null or empty in this record shows
            ' blank rather than the previous record's value.
            For Each ctrl As Control In Panel21.Controls
                If TypeOf ctrl Is TextBox Then
                    Dim t As TextBox = CType(ctrl, TextBox)
                    t.Text = String.Empty
                End If
            Next
            ' A recordset left open by an earlier call is closed before it is reopened, because an
            ' open ADODB recordset cannot be opened again.
            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCP.Close()
                If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN4.Close()
                End If
            End If
            QueryString = "SELECT * FROM CP WHERE AutoRecordNo=" & SelectedCPRecord & " ORDER BY CharType, CharNo"
            ConnectCN4()
            rsCP.Open(QueryString, CN4, ADODB.CursorTypeEnum.adOpenKeyset,
                                     ADODB.LockTypeEnum.adLockOptimistic)

            ' Only the current record is read. The key filter should give at most one row, and a
            ' zero count only resets the mark label.
            If rsCP.RecordCount > 0 Then
                If Not IsDBNull(rsCP.Fields("CharNo").Value) AndAlso rsCP.Fields("CharNo").Value <> 0 Then
                    txtChNo.Text = rsCP.Fields("CharNo").Value
                End If
                If Not IsDBNull(rsCP.Fields("CharType").Value) Then
                    ' CharType is stored from 1 upward and the combo is indexed from 0, so a
                    ' CharType of 1 selects the first entry and 3 selects the third.
                    cmbType.SelectedIndex = rsCP.Fields("CharType").Value - 1
                End If
                If Not IsDBNull(rsCP.Fields("Char").Value) AndAlso rsCP.Fields("Char").Value <> "" Then
                    txtCh.Text = rsCP.Fields("Char").Value
                End If
                If Not IsDBNull(rsCP.Fields("Spec").Value) AndAlso rsCP.Fields("Spec").Value <> "" Then
                    txtSpec.Text = rsCP.Fields("Spec").Value
                End If
                If Not IsDBNull(rsCP.Fields("SampleSize").Value) AndAlso rsCP.Fields("SampleSize").Value <> "" Then
                    txtSampleSize.Text = rsCP.Fields("SampleSize").Value
                End If
                If Not IsDBNull(rsCP.Fields("Frequency").Value) AndAlso rsCP.Fields("Frequency").Value <> "" Then
                    txtFreq.Text = rsCP.Fields("Frequency").Value
                End If
                If Not IsDBNull(rsCP.Fields("ControlMethod").Value) AndAlso rsCP.Fields("ControlMethod").Value <> "" Then
                    txtControlMethod.Text = rsCP.Fields("ControlMethod").Value
                End If
                If Not IsDBNull(rsCP.Fields("ReactionPlan").Value) AndAlso rsCP.Fields("ReactionPlan").Value <> "" Then
                    txtRP.Text = rsCP.Fields("ReactionPlan").Value
                End If
                If Not IsDBNull(rsCP.Fields("Owner").Value) AndAlso rsCP.Fields("Owner").Value <> "" Then
                    txtOwner.Text = rsCP.Fields("Owner").Value
                End If
                If Not IsDBNull(rsCP.Fields("EPNo").Value) AndAlso rsCP.Fields("EPNo").Value <> "" Then
                    txtEPNo.Text = rsCP.Fields("EPNo").Value
                End If
                ' The stored evaluation method and mark are selected in their lists as well, since
                ' cmdSaveCP_Click saves them from the lists when the row is edited.
                If Not IsDBNull(rsCP.Fields("EvMethod").Value) Then cmbEMethods.SelectedIndex = cmbEMethods.Items.IndexOf(rsCP.Fields("EvMethod").Value.ToString())
                If cmbSCMark.Items.Count > 0 Then cmbSCMark.SelectedIndex = 0
                ' The special-characteristic mark is stored as a type plus a value. Type 1 shows
                ' the value as text, and type 2 treats it as a character code. Any other type, or
                ' a missing type, clears the label.
                Dim SCType As Byte = 0
                Dim SCValue As String = ""
                If Not IsDBNull(rsCP.Fields("SCSymbolType").Value) AndAlso rsCP.Fields("SCSymbolType").Value <> "" Then
                    SCType = CByte(rsCP.Fields("SCSymbolType").Value)
                    If Not IsDBNull(rsCP.Fields("SCSymbolValue").Value) Then
                        SCValue = rsCP.Fields("SCSymbolValue").Value.ToString()
                    End If
                    For Each item As Object In cmbSCMark.Items
                        Dim tagged As ComboBoxItemWithTag = TryCast(item, ComboBoxItemWithTag)
                        If tagged IsNot Nothing AndAlso tagged.SymbolType + 1 = SCType AndAlso tagged.SymbolValue = SCValue Then cmbSCMark.SelectedItem = item
                    Next
                    Select Case SCType
                        Case 1
                            lblSCMark.Text = SCValue 'it is a text so display it 
                        Case 2
                            Dim asc As Integer
                            If Integer.TryParse(SCValue, asc) Then
                                ' With type 2, a stored value of "65" is parsed to 65 and shown as
                                ' ChrW(65), which is "A". A value that is not an integer leaves
                                ' the label empty.
                                lblSCMark.Text = ChrW(asc).ToString()
                            Else
                                lblSCMark.Text = ""
                            End If
                        Case Else
                            lblSCMark.Text = ""
                    End Select
                Else
                    lblSCMark.Text = ""
                End If
            Else
                lblSCMark.Text = ""
            End If
            ' Closes the recordset and connection on the success path. If an exception is raised
            ' earlier, they stay open until the next call closes them at the top.
            If rsCP.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCP.Close()
                If CN4.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN4.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")

        End Try
    End Sub
    ''' <summary>
    ''' Lays out the operation list with two columns. Column 0 is a hidden record key read by
    ''' gridOPNo_CellClick, and column 1 is the operation number shown to the user.
    ''' </summary>
    Public Sub SetGridOPNO()

        With gridOPNo
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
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
            ' Sorting is turned off so rows keep the order in which FillGridOPNO wrote them, which
            ' is opno order.
            For c As Integer = 0 To .ColumnCount - 1
                .Columns(c).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Next
            .Columns(0).Width = 40
            .Columns(0).Visible = False
            .Columns(1).Width = 50
        End With
    End Sub
    ''' <summary>
    ''' Any numeric cell is shown with N0, which rounds and groups digits. For example "1250"
    ''' becomes "1,250" and "10.6" becomes "11", with separators following the current culture.
    ''' </summary>
    Private Sub gridOPNo_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridOPNo.CellFormatting
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim cellValue As Object = gridOPNo.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If IsNumeric(cellValue) Then
                Dim formattedValue As String = String.Format("{0:N0}", Convert.ToDouble(cellValue))
                e.Value = formattedValue
                e.FormattingApplied = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints selected cells the same way as GridCP_CellPainting: white fill, raw value drawn with
    ''' three decimals when numeric, black border, and default painting suppressed.
    ''' </summary>
    Private Sub gridOPNo_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridOPNo.CellPainting
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            If e.Value IsNot Nothing Then
                Dim formattedValue As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(formattedValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            Using p As New Pen(Color.Black)
                e.Graphics.DrawRectangle(p, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lists the process steps of the part in SelectedPartRecord, ordered by opno. The hidden
    ''' column gets each step's AutoRecordNo and the visible column gets its opno.
    ''' </summary>
    Public Sub FillGridOPNO()
        Try
            Dim i As Integer = 0

            ' Zero means no part has been chosen, so nothing is queried.
            If SelectedPartRecord = 0 Then
                MsgBox("Pl select Part ID")
                Exit Sub
            End If

            ' An earlier call that found no rows leaves the recordset open, because the close at
            ' the end only runs when rows were found. This check closes it before the reopen.
            If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsOPNos.Close()
                If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN2.Close()
                End If
            End If

            ConnectCN2()

            QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " ORDER BY opno"
            rsOPNos.Open(QueryString, CN2, ADODB.CursorTypeEnum.adOpenKeyset,
                                    ADODB.LockTypeEnum.adLockOptimistic)

            If rsOPNos.RecordCount = 0 Then
                lblMsg1.Text = "No record for this PartID"
                ClearGridOPNO()
            Else
                ' The grid never drops below 20 rows, and otherwise gets two spare rows. For
                ' example 5 steps give 20 rows and 25 steps give 27. The unused rows stay blank
                ' and count as empty clicks.
                If rsOPNos.RecordCount < 20 Then
                    gridOPNo.RowCount = 20
                Else
                    gridOPNo.RowCount = rsOPNos.RecordCount + 2
                End If

                rsOPNos.MoveFirst()
                ' Clearing runs after the row count is set, so leftover values from a previous
                ' part are wiped from every row, including rows beyond the new data.
                ClearGridOPNO()
                While Not rsOPNos.EOF
                    If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then
                        gridOPNo.Rows(i).Cells(0).Value = rsOPNos.Fields("AutoRecordNo").Value
                    End If
                    If Not IsDBNull(rsOPNos.Fields("opno").Value) Then
                        ' opno is stored as text. gridOPNo_CellFormatting still formats it when
                        ' the text is numeric.
                        gridOPNo.Rows(i).Cells(1).Value = rsOPNos.Fields("opno").Value.ToString()
                    End If

                    i += 1
                    rsOPNos.MoveNext()
                End While
                ' After the loop the grid is the only copy of the data, because the recordset and
                ' connection are closed here.
                If rsOPNos.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rsOPNos.Close()
                    If CN2.State = ADODB.ObjectStateEnum.adStateOpen Then
                        CN2.Close()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Empties every cell of the operation grid and keeps its rows. FillGridOPNO relies on this to
    ''' remove the previous part's steps.
    ''' </summary>
    Public Sub ClearGridOPNO()
        Dim r, c As Integer
        If gridOPNo.Rows.Count > 0 Then
            For r = 0 To gridOPNo.RowCount - 1
                For c = 0 To gridOPNo.ColumnCount - 1
                    gridOPNo.Rows(r).Cells(c).Value = Nothing
                Next c
            Next r
        End If
    End Sub
    ''' <summary>
    ''' Picking an operation stores its record key, puts the form into new-characteristic mode,
    ''' enables both detail panels and then calls ShowOPNoRecord and FillGridCP with the new
    ''' SelectedOPNoRecord. Those two calls must come after the assignment, since they run with the
    ''' key just set.
    ''' </summary>
    Private Sub gridOPNo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridOPNo.CellClick
        If e.RowIndex >= 0 Then
            Dim cell As DataGridViewCell = gridOPNo.Rows(e.RowIndex).Cells(0)
            If cell.Value IsNot Nothing Then
                SelectedOPNoRecord = CInt(Val(cell.Value.ToString()))
                isNewCP = True
                ShowCMDButtons()
                lblMsgPanel1.Text = ""
                Panel21.Enabled = True
                Panel22.Enabled = True
                ShowOPNoRecord()
                FillGridCP()
            Else
                ' A blank row disables both panels, so no entry can be made until a real operation
                ' is chosen.
                Panel21.Enabled = False
                Panel22.Enabled = False
                lblMsgPanel1.Text = "You clicked in an empty cell. Pl select an OP to proceed"
            End If

        End If
    End Sub
End Class
