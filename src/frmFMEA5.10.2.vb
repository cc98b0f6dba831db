' Loads and shows FMEA data for the form's current selections, reading the database through ADODB
' recordsets. Element names for the selected operation go into a label. Severities and the
' special-characteristic mark for the selected failure mode go into shared fields and a label. The
' causes of that failure mode go into a 14-column grid that SetgridCauses lays out and
' CleargridCauses blanks before each fill. Each loader closes its recordset and connection if they
' are open, reconnects, queries by the selected record ID, and closes both again afterwards. A
' click on a grid row either selects that cause or switches to new-record mode.
Imports ADODB
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one text block listing every element of the selected operation and shows it in
    ''' lblElements. The block starts with a header line, then has one line per element in the form
    ''' name(Type), for example a Man element named Operator gives "Operator(Man)".
    ''' </summary>
    Sub GetElements()

        Dim ElementType As Byte

        ' With no part or no operation selected there is nothing to query, so the label is left as
        ' it was.
        If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Then
            Exit Sub
        End If

        ' Closing any earlier recordset and connection first lets the same shared objects be
        ' reopened without an "already open" error.
        If rsElements.State = adStateOpen Then
            rsElements.Close()
        End If

        If CN2.State = adStateOpen Then
            CN2.Close()
        End If

        ' The header is shown at once, so the label still names the operation if the query returns
        ' nothing.
        AllElements = "Elements for OP  # " & CStr(SelectedOPNo3) & ", Part ID:" & mPartID & vbCrLf
        Me.lblElements.Text = AllElements

        ConnectCN2()
        QueryString = "SELECT * FROM Elements WHERE  OPRecordID = " & CStr(SelectedOPRecord3) & " ORDER BY ElementType"
        ' A keyset cursor is used so RecordCount below reports the real row count instead of -1.
        rsElements.Open(QueryString, CN2, adOpenKeyset, adLockOptimistic)

        ' If the open did not succeed, the method leaves with the header only.
        If rsElements.State = adStateClosed Then
            Exit Sub
        End If

        If rsElements.RecordCount > 0 Then

            rsElements.MoveFirst()

            While Not rsElements.EOF

                If Not IsDBNull(rsElements.Fields("ElementType").Value) Then
                    ElementType = rsElements.Fields("ElementType").Value
                End If

                ' Maps the stored numeric type to the word shown in brackets; ORDER BY ElementType
                ' keeps elements of one type together in the list.
                Select Case ElementType

                    Case oEnumElementType.emMan
                        StrElement = "Man"
                    Case oEnumElementType.emMaterial
                        StrElement = "Material"
                    Case oEnumElementType.emMachine
                        StrElement = "Machine"
                    Case oEnumElementType.emMethod
                        StrElement = "Method"
                    Case oEnumElementType.emEnvironment
                        StrElement = "Environment"
                End Select

                AllElements = AllElements + rsElements.Fields("elename").Value & "(" & StrElement & ")" & vbCrLf

                rsElements.MoveNext()
            End While

            Me.lblElements.Text = AllElements

        Else
            ' The empty case replaces the header entirely instead of appending to it.
            AllElements = "No elements defined for  " & CStr(SelectedOPNo3)
            Me.lblElements.Text = AllElements

        End If

        If rsElements.State = adStateOpen Then
            rsElements.Close()
        End If

        If CN2.State = adStateOpen Then
            CN2.Close()
        End If


    End Sub

    ''' <summary>
    ''' Reads the selected failure mode's three severities into shared fields, derives MaxSeverity,
    ''' and shows its SC mark in lblSCMark2.
    ''' </summary>
    Sub GetFMInfo()

        'Sub to get S and SC

        Dim SCSymbolType As Byte
        Dim SCSymbolValue As String
        Dim I As Integer
        Dim P As Char

        ' CN5 is closed only inside this branch, so a connection left open without an open
        ' recordset is not touched here.
        If rsFModes2.State = adStateOpen Then
            rsFModes2.Close()
            If CN5.State = adStateOpen Then
                CN5.Close()
            End If
        End If

        ConnectCN5()
        ' AutoRecordNo is matched against SelectedFMRecord2, so at most one failure-mode row is
        ' read.
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & CStr(SelectedFMRecord2)
        rsFModes2.Open(QueryString, CN5, adOpenKeyset, adLockOptimistic)

        ' A null or zero severity both become 0; 0 means "not rated" in the check below.
        If (Not IsDBNull(rsFModes2.Fields("S1").Value)) AndAlso rsFModes2.Fields("S1").Value <> 0 Then
            Severity1 = rsFModes2.Fields("S1").Value
        Else
            Severity1 = 0
        End If

        If (Not IsDBNull(rsFModes2.Fields("S2").Value)) AndAlso rsFModes2.Fields("S2").Value <> 0 Then
            Severity2 = rsFModes2.Fields("S2").Value
        Else
            Severity2 = 0
        End If

        If (Not IsDBNull(rsFModes2.Fields("S3").Value)) AndAlso rsFModes2.Fields("S3").Value <> 0 Then
            Severity3 = rsFModes2.Fields("S3").Value
        Else
            Severity3 = 0
        End If

        'If all severities > 0 then
        If Not (Severity1 = 0 OrElse Severity2 = 0 OrElse Severity3 = 0) Then
            MaxSeverity = Severity1
            If Severity2 > MaxSeverity Then
                MaxSeverity = Severity2
            End If

            If Severity3 > MaxSeverity Then
                MaxSeverity = Severity3
            End If
        Else
            MaxSeverity = 0
        End If


        ' Reset for each call, so a row without a symbol type clears the label instead of keeping
        ' the previous mark.
        SCSymbolType = 0 'Initialize
        SCSymbolValue = ""
        If (Not IsDBNull(rsFModes2.Fields("SCSymbolType").Value)) AndAlso rsFModes2.Fields("SCSymbolType").Value <> "" Then
            SCSymbolType = rsFModes2.Fields("SCSymbolType").Value
            If Not IsDBNull(rsFModes2.Fields("SCSymbolValue").Value) Then
                SCSymbolValue = rsFModes2.Fields("SCSymbolValue").Value.ToString
            End If

            ' A text symbol is shown as stored. A basic symbol stores a character code as a number
            ' string, which is turned into that one character. Any other type, or a code that does
            ' not parse, leaves the label empty.
            Select Case SCSymbolType

                Case mEnumSCSymbolType.text
                    Me.lblSCMark2.Text = SCSymbolValue
                Case mEnumSCSymbolType.BasicSymbol
                    If Integer.TryParse(SCSymbolValue, I) Then
                        P = ChrW(I)
                        Me.lblSCMark2.Text = P.ToString
                    Else
                        Me.lblSCMark2.Text = ""
                    End If
                Case Else
                    Me.lblSCMark2.Text = ""
            End Select

        Else
            Me.lblSCMark2.Text = ""
        End If


        If rsFModes2.State = adStateOpen Then
            rsFModes2.Close()
            If CN5.State = adStateOpen Then
                CN5.Close()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills gridCauses with every cause of the selected failure mode, one row per FMCauses record,
    ''' in recordset order.
    ''' </summary>
    Sub FillgridCauses()
        'Sub to fill the FM table Cause details for Selected OP & Selected FM
        Dim SCSymbolType As Byte
        Dim SCSymbolValue As String
        Dim lNoRows As Byte

        ' All three selections must be set; otherwise the grid keeps its current contents.
        If SelectedPartRecord = 0 Or SelectedOPNo3 = 0 Or SelectedFMRecord2 = 0 Then
            Exit Sub
        End If

        ' Blanking first matters because the loop below writes a cell only when its field has a
        ' value, so cells from the previously shown failure mode would otherwise remain.
        CleargridCauses()


        If rsFMCauses.State = adStateOpen Then
            rsFMCauses.Close()

            If CN6.State = adStateOpen Then
                CN6.Close()
            End If

        End If

        ConnectCN6()

        QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & CStr(SelectedFMRecord2)
        rsFMCauses.Open(QueryString, CN6, adOpenKeyset, adLockOptimistic)

        ' With no causes, only a message is set and the method returns.
        If rsFMCauses.RecordCount = 0 Then
            lblMessage3.Text = " No cause(s) in database for FM: " & SelectedFM2
            Exit Sub

        Else

            Me.gridCauses.Enabled = True

            ' The grid keeps at least 20 rows, and otherwise has two spare rows past the data. For
            ' example, 7 causes gives 20 rows and 25 causes gives 27. Empty rows are what
            ' CellClick treats as new-record mode.
            If rsFMCauses.RecordCount < 20 Then
                Me.gridCauses.RowCount = 20
            Else
                Me.gridCauses.RowCount = rsFMCauses.RecordCount + 2
            End If

            lNoRows = 0
            rsFMCauses.MoveFirst()

            ' The row counter also bounds the loop, so writes never go past the grid's last row.
            Do While Not rsFMCauses.EOF And lNoRows < gridCauses.RowCount

                'get recordsetno
                If (Not IsDBNull(rsFMCauses.Fields("AutoRecordNo").Value)) AndAlso _
                rsFMCauses.Fields("AutoRecordNo").Value <> 0 Then
                    ' Column 0 is hidden and holds the record number that CellClick reads back to
                    ' identify the cause.
                    Me.gridCauses.Rows(lNoRows).Cells(0).Value = rsFMCauses.Fields("AutoRecordNo").Value
                End If

                'getFC
                If (Not IsDBNull(rsFMCauses.Fields("FC").Value)) AndAlso _
                                rsFMCauses.Fields("FC").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(1).Value = rsFMCauses.Fields("FC").Value
                End If

                'getPC
                If (Not IsDBNull(rsFMCauses.Fields("PC").Value)) AndAlso _
                                rsFMCauses.Fields("PC").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(2).Value = rsFMCauses.Fields("PC").Value
                End If
                'getDC
                If (Not IsDBNull(rsFMCauses.Fields("DC").Value)) AndAlso _
                                rsFMCauses.Fields("DC").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(3).Value = rsFMCauses.Fields("DC").Value
                End If

                'get Prevention Action
                If (Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value)) AndAlso _
                                rsFMCauses.Fields("Opti_PC").Value <> "" Then
                    ' Column 4 is skipped here; nothing in this method writes to it.
                    Me.gridCauses.Rows(lNoRows).Cells(5).Value = rsFMCauses.Fields("Opti_PC").Value
                End If

                If (Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value)) AndAlso _
                                rsFMCauses.Fields("Opti_DC").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(6).Value = Trim(rsFMCauses.Fields("Opti_DC").Value)
                End If

                If (Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value)) AndAlso _
                                rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(7).Value = rsFMCauses.Fields("Opti_Respo").Value
                End If

                If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then
                    ' .Date drops the time of day so only the calendar date is shown.
                    Me.gridCauses.Rows(lNoRows).Cells(8).Value = rsFMCauses.Fields("Opti_Target").Value.[Date]
                End If

                SCSymbolType = 0 'Initialize
                SCSymbolValue = ""

                ' Null or negative status values leave the Status cell blank. Other values are
                ' converted to a Byte and mapped to a label, and a value matching no case writes
                ' an empty string.
                If Not ((IsDBNull(rsFMCauses.Fields("Opti_Status").Value)) OrElse (Val(rsFMCauses.Fields("Opti_Status").Value) < 0)) Then
                    SCSymbolType = rsFMCauses.Fields("Opti_Status").Value
                    Select Case SCSymbolType

                        Case mEnumOptiStatus.Open
                            SCSymbolValue = "Open"
                        Case mEnumOptiStatus.PendingDecision
                            SCSymbolValue = "Decision Pending"
                        Case mEnumOptiStatus.PendingImplementation
                            SCSymbolValue = "Implementation pending"
                        Case mEnumOptiStatus.Complete
                            SCSymbolValue = "Completed"
                        Case mEnumOptiStatus.NotImplemented
                            SCSymbolValue = "Not Implemented"
                    End Select

                    Me.gridCauses.Rows(lNoRows).Cells(9).Value = SCSymbolValue

                End If

                If (Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value)) AndAlso _
                                rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(10).Value = rsFMCauses.Fields("ActionsTaken").Value
                End If
                If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then
                    Me.gridCauses.Rows(lNoRows).Cells(11).Value = rsFMCauses.Fields("CompletionDate").Value.[Date]
                End If

                If (Not IsDBNull(rsFMCauses.Fields("SC2").Value)) AndAlso _
                                rsFMCauses.Fields("SC2").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(12).Value = rsFMCauses.Fields("SC2").Value
                End If
                If (Not IsDBNull(rsFMCauses.Fields("Remarks").Value)) AndAlso _
                                rsFMCauses.Fields("Remarks").Value <> "" Then
                    Me.gridCauses.Rows(lNoRows).Cells(13).Value = rsFMCauses.Fields("Remarks").Value
                End If

                lNoRows = lNoRows + 1
                rsFMCauses.MoveNext()
            Loop


            If rsFMCauses.State = adStateOpen Then
                rsFMCauses.Close()

                If CN6.State = adStateOpen Then
                    CN6.Close()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lays out gridCauses as a fixed 14-column, read-only, unsortable table with 20 starting rows.
    ''' FillgridCauses and CleargridCauses depend on this column order.
    ''' </summary>
    Sub SetgridCauses()
        ' Configuring gridCauses
        With gridCauses
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            ' ReadOnly with AllowUserToAddRows off means rows come only from code, and editing
            ' goes through the form's other controls.
            .ReadOnly = True
            .RowCount = 20
            .ColumnCount = 14 'RecordNo, FC, PC, DC, SC mark, actions and their status

            Me.gridCauses.ScrollBars = ScrollBars.Both

            .AllowUserToAddRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .AllowUserToResizeRows = False
            ' Wrapping is set only on the cells of row 0, which exists because RowCount was set to
            ' 20 just above.
            For Each lcell As DataGridViewCell In Me.gridCauses.Rows(0).Cells
                lcell.Style.WrapMode = DataGridViewTriState.True
            Next
            .Rows(0).Height = 60
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)

            ' N3 is applied to every cell by default. It affects numeric values only; column 0
            ' overrides it with N0 so record numbers show without decimals.
            .DefaultCellStyle.Format = "N3"

            For I As Integer = 0 To (.ColumnCount - 1)
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Columns(0).Width = 40 'RecordNo - not visible to user
            gridCauses.Columns(0).DefaultCellStyle.Format = "N0"
            .Columns(0).Visible = False

            .Columns(1).Width = 120
            .Columns(2).Width = 150
            .Columns(3).Width = 150
            .Columns(4).Width = 40 'to hold image 15
            .Columns(5).Width = 150
            .Columns(6).Width = 150
            .Columns(7).Width = 150
            .Columns(8).Width = 80 'date
            .Columns(9).Width = 100
            .Columns(10).Width = 100
            .Columns(11).Width = 100
            .Columns(12).Width = 70 'to hold post action image 15
            .Columns(13).Width = 150

            .Columns(0).HeaderText = "RecordID"
            .Columns(1).HeaderText = "Failure Cause"
            .Columns(2).HeaderText = "Current PC of FC"
            .Columns(3).HeaderText = "Current DC of FC or FM"
            .Columns(4).HeaderText = "SC, if any"
            .Columns(5).HeaderText = "Prevention Action"
            .Columns(6).HeaderText = "Detection Action"
            .Columns(7).HeaderText = "Responsible Person Name"
            .Columns(8).HeaderText = "Target Date"
            .Columns(9).HeaderText = "Status"
            .Columns(10).HeaderText = "Actions taken"
            .Columns(11).HeaderText = "Completion Date"
            .Columns(12).HeaderText = "SC, if any"
            .Columns(13).HeaderText = "Remarks"

        End With

    End Sub

    ''' <summary>
    ''' Sets every existing cell to DBNull, leaving row and column counts unchanged. CellClick then
    ''' treats those rows as empty.
    ''' </summary>
    Sub CleargridCauses()
        Dim I As Integer
        Dim J As Integer

        If Me.gridCauses.Rows.Count > 0 Then
            For I = 0 To (Me.gridCauses.RowCount - 1)
                For J = 0 To (Me.gridCauses.ColumnCount - 1)
                    Me.gridCauses.Rows(I).Cells(J).Value = DBNull.Value
                Next J
            Next I
        End If


    End Sub

    ''' <summary>
    ''' Owner-draws a selected cell: white background, its value as text, and a one-pixel black
    ''' border. The default selection painting is suppressed through e.Handled. Header cells (index
    ''' -1) and unselected cells keep default painting.
    ''' </summary>
    Private Sub gridCauses_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            e.Graphics.FillRectangle(New SolidBrush(Color.White), e.CellBounds)

            If e.Value IsNot Nothing Then
                ' The "0.000" format gives three decimals only for numeric values; a string value
                ' passes through unchanged.
                Dim s As String = String.Format("{0:0.000}", e.Value)
                e.Graphics.DrawString(s, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If

            Using pen As New Pen(Color.Black)

                ' Width and height are reduced by 1 so the right and bottom edges fall inside the
                ' cell bounds.
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            e.Handled = True

        End If

    End Sub 'ends cell painting event

    ''' <summary>
    ''' Decides from the hidden column 0 of the clicked row whether it holds a saved cause. If it
    ''' does, that cause becomes the current selection; if not, new-record mode starts.
    ''' </summary>
    Private Sub gridCauses_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCauses.CellClick
        Dim cell0, cell1 As DataGridViewCell
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            ' The row's ID and name are read whichever column was clicked, so any cell of a filled
            ' row selects it.
            cell0 = gridCauses.Rows(e.RowIndex).Cells(0)
            cell1 = gridCauses.Rows(e.RowIndex).Cells(1)

            If (cell0.Value IsNot Nothing) AndAlso (Not IsDBNull(cell0.Value)) AndAlso (cell0.Value.ToString.Trim <> "") Then

                ' Val tolerates formatted text in the cell, and CInt then turns the result into
                ' the record ID used by the selection.
                SelectedCauseRecord = CInt(Val(cell0.Value.ToString))
                SelectedCause = Trim(cell1.Value.ToString)
                ' Clearing isNewFC marks the following actions as acting on the existing cause,
                ' not a new one.
                isNewFC = False

                ShowCMDButtons()

                Me.lblMessage3.Text = "You Selected Cause: " & SelectedCause & " for FM: " & SelectedFM2 & " & for Op. No.: " & CStr(SelectedOPNo3)

                ShowSelectedCause()


            Else 'this is for empty cell
                Debug.Print("Empty cell clicked!")
                lblMessage3.Text = "You clicked in an empty cell. New record mode."
                ' Clicking the new-cause button from code runs the same handler as a user click.
                cmdNewFC.PerformClick()
            End If


        End If

    End Sub

End Class
