Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a fixed layout of 20 rows and 14 columns that is not bound to data. Cells are filled
    ''' by index, and CleargridCauses blanks them again.
    ''' </summary>
    Public Sub SetgridCauses()
        With gridCauses
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            ' ReadOnly blocks editing in the grid, so a cause is changed only through the form's
            ' text boxes and combos, which CellClick fills via ShowSelectedCause.
            .ReadOnly = True
            .RowCount = 20
            .ColumnCount = 14
            gridCauses.ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .AllowUserToResizeRows = False
            ' Wrapping is set only on the cells of row 0; the other rows keep the default wrap
            ' mode.
            For Each cell As DataGridViewCell In gridCauses.Rows.Item(0).Cells
                cell.Style.WrapMode = DataGridViewTriState.True
            Next
            .Rows.Item(0).Height = 60
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)
            ' N3 applies only to numeric cell values: 2.5 shows as 2.500, and 1234.5 shows as
            ' 1,234.500 under a culture with comma grouping. Text values are shown unchanged.
            .DefaultCellStyle.Format = "N3"
            'Disabling sort option for all columns
            For i As Integer = 0 To .ColumnCount - 1
                ' Sorting is turned off so that clicking a header never reorders the rows.
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Assign Initial Column Width for all columns
            .Columns(0).Width = 40
            ' N0 drops the decimals that N3 would add to the record number, so 17 shows as 17
            ' rather than 17.000, even though the column is hidden below.
            gridCauses.Columns(0).DefaultCellStyle.Format = "N0"  'The RecordID
            ' The two date columns get the date format; under N3 a date would show as "N3".
            .Columns(8).DefaultCellStyle.Format = DateForm
            .Columns(11).DefaultCellStyle.Format = DateForm
            .Columns(0).Visible = False ' Hide the autonumber field
            .Columns(1).Width = 120
            .Columns(2).Width = 150
            .Columns(3).Width = 150
            .Columns(4).Width = 40
            .Columns(5).Width = 150
            .Columns(6).Width = 150
            .Columns(7).Width = 150
            .Columns(8).Width = 80
            .Columns(9).Width = 100
            .Columns(10).Width = 100
            .Columns(11).Width = 100
            .Columns(12).Width = 70
            .Columns(13).Width = 150

            ' Column order must match the indexes used elsewhere: CellClick reads index 0 as the
            ' record number and index 1 as the cause text.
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
    ''' Sets every cell to DBNull but keeps all rows, so the grid stays at its preallocated size.
    ''' CellClick then treats any row whose column 0 holds DBNull as empty and switches to
    ''' new-record mode.
    ''' </summary>
    Public Sub CleargridCauses()
        Dim i, j As Integer
        If gridCauses.Rows.Count > 0 Then
            For i = 0 To gridCauses.RowCount - 1
                For j = 0 To gridCauses.ColumnCount - 1
                    gridCauses.Rows(i).Cells(j).Value = System.DBNull.Value
                Next
            Next
        End If
    End Sub
    'Use the below code to format the cell decimal format
    Private Sub gridCauses_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        ' Custom drawing applies only to selected data cells. Header cells have index -1 and, like
        ' unselected cells, fall through to default painting.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
            ' Fill the cell background
            e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            ' Draw the cell content
            If e.Value IsNot Nothing Then
                ' Format the value to display with three decimal places
                Dim formattedValue As String = String.Format("{0:0.000}", e.Value)
                ' Text is drawn at a 2-pixel inset. The {0:0.000} format gives numbers three
                ' decimals (3 becomes 3.000, 0.12345 becomes 0.123), while string values are drawn
                ' as their plain text, and a DBNull value draws nothing visible.
                e.Graphics.DrawString(formattedValue, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
            End If
            ' Draw the cell borders
            Using pen As New Pen(Color.Black)
                ' Width and height are reduced by one pixel so the right and bottom edges fall
                ' inside CellBounds.
                e.Graphics.DrawRectangle(pen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
            End Using
            ' Handled = True stops the grid from painting this cell itself; without it, the
            ' default selection colours would be drawn over the white fill.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking a filled row loads that cause into the edit controls. Clicking an empty row, one
    ''' whose column 0 is Nothing, DBNull or blank, starts a new cause by pressing cmdNewFC.
    ''' </summary>
    Private Sub gridCauses_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridCauses.CellClick

        ' Header clicks report index -1 and are ignored.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim SelectedCell As DataGridViewCell = gridCauses.Rows(e.RowIndex).Cells(0)
            Dim SelectedCauseCell As DataGridViewCell = gridCauses.Rows(e.RowIndex).Cells(1)
            If SelectedCell.Value IsNot Nothing AndAlso SelectedCell.Value IsNot System.DBNull.Value AndAlso SelectedCell.Value.ToString.Trim <> "" Then
                ' Val reads the leading number of the text, so "42" and "42abc" both give 42.
                ' Non-numeric text gives 0, which ShowSelectedCause rejects with its prompt.
                SelectedCauseRecord = Val(SelectedCell.Value.ToString)
                SelectedCause = Trim(SelectedCauseCell.Value.ToString)
                isNewFC = False
                ' The record number and isNewFC are set before ShowCMDButtons and
                ' ShowSelectedCause are called, because ShowSelectedCause reads the shared field
                ' SelectedCauseRecord rather than taking an argument.
                ShowCMDButtons()
                lblMessage3.Text = "You Selected Cause: " & SelectedCause & " for FM: " & SelectedFM2 & " & for Op. No.: " & SelectedOPNo3
                Call ShowSelectedCause()
            Else
                Debug.Print("Empty cell clicked!")
                lblMessage3.Text = "You clicked in an empty cell. New record mode."
                ' PerformClick raises cmdNewFC's Click event as if the user had pressed the
                ' button, so that handler sets up new-record mode.
                Me.cmdNewFC.PerformClick()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads one FMCauses row by SelectedCauseRecord and fills the current-rating controls and
    ''' the colour-coded action priority. Only when the status index is 3 does it also fill the
    ''' completion fields and the post-action priority. The recordset and the CN6 connection are
    ''' opened and closed within the call.
    ''' </summary>
    Public Sub ShowSelectedCause()
        ' Clearing first puts every combo at index 0, so a blank
        ' database field leaves its control at that default instead of showing the previous cause.
        ClearPanel41()
        ' Colours are reset here so that an early exit leaves neutral backgrounds.
        lblAP.BackColor = Color.White
        txtNewAP.BackColor = Color.Wheat
        ' Or evaluates all three tests, and any zero record number is treated as nothing being
        ' selected.
        If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or SelectedCauseRecord = 0 Then
            MsgBox("Pl select a cause ")
            Exit Sub
        Else
            ClearPanel41()
            ClearPanel42()
            ' State 1 is adStateOpen, so a recordset left open by an earlier call is closed before
            ' it is reopened with the new query.
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
            ' A keyset cursor is used so that RecordCount returns the real row count; a
            ' forward-only cursor would report -1, and the zero check below could not detect a
            ' missing row.
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic) 'That is for validation
            ' When no row matches, the method returns with the panels already cleared.
            If rsFMCauses.RecordCount = 0 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then CN6.Close()
                Exit Sub
            End If
            ' Each text field is copied only when it is neither DBNull nor empty; otherwise the
            ' control keeps the blank that ClearPanel41 gave it.
            If Not IsDBNull(rsFMCauses.Fields("FC").Value) Then
                If rsFMCauses.Fields("FC").Value <> "" Then
                    txtFC.Text = rsFMCauses.Fields("FC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("PC").Value) Then
                If rsFMCauses.Fields("PC").Value <> "" Then
                    txtPC.Text = rsFMCauses.Fields("PC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("DC").Value) Then
                If rsFMCauses.Fields("DC").Value <> "" Then
                    txtDC.Text = rsFMCauses.Fields("DC").Value
                End If
            End If

            ' The cause's mark list is set back to the stored mark (stored type = item type + 1),
            ' so a later Save keeps it.
            If Not IsDBNull(rsFMCauses.Fields("SCSymbolType").Value) AndAlso Not IsDBNull(rsFMCauses.Fields("SCSymbolValue").Value) Then
                For Each item As Object In cmbSCMark3.Items
                    Dim mark As ComboBoxItemWithTag = TryCast(item, ComboBoxItemWithTag)
                    If mark IsNot Nothing AndAlso mark.SymbolType + 1 = Val(rsFMCauses.Fields("SCSymbolType").Value) AndAlso mark.SymbolValue = rsFMCauses.Fields("SCSymbolValue").Value.ToString Then cmbSCMark3.SelectedItem = mark
                Next
            End If

            ' Occurrence and Detection are class fields and are not reset here, so a DBNull or
            ' negative rating leaves the value from the previous cause or rating change in place.
            If Not IsDBNull(rsFMCauses.Fields("ORating").Value) Then
                If rsFMCauses.Fields("ORating").Value >= 0 Then
                    Occurrence = Val(rsFMCauses.Fields("Orating").Value)
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("DRating").Value) Then
                If rsFMCauses.Fields("DRating").Value >= 0 Then
                    Detection = Val(rsFMCauses.Fields("DRating").Value)
                End If
            End If

            ' The rating number doubles as the combo index: a rating of 4 selects item 4, so each
            ' combo list must be ordered with index equal to rating.
            cmbORating.SelectedIndex = Occurrence
            cmbDrating.SelectedIndex = Detection
            ' MaxSeverity is read back from txtSev, the failure mode's highest severity that
            ' lstFM2_SelectedIndexChanged shows.
            MaxSeverity = Val(txtSev.Text)
            ' CalculateAP is called only after MaxSeverity, Occurrence and Detection are set, and
            ' AP is read straight after it.
            CalculateAP()
            lblAP.Text = AP
            ' Select Case True runs the first branch whose test is True: "H" gives red, "M" gives
            ' yellow, "L" gives green, and any other value, including "?", gives white.
            Select Case True
                Case Trim(AP) = "L"
                    lblAP.BackColor = Color.Green
                Case Trim(AP) = "M"
                    lblAP.BackColor = Color.Yellow
                Case Trim(AP) = "H"
                    lblAP.BackColor = Color.Red
                Case Else
                    lblAP.BackColor = Color.White
            End Select
            ' AP is reset so that, when the status is not 3, it does not carry the current
            ' priority into later reads.
            AP = "?"
            If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) Then
                If rsFMCauses.Fields("Opti_PC").Value <> "" Then
                    txtOpti_PC.Text = rsFMCauses.Fields("Opti_PC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) Then
                If rsFMCauses.Fields("Opti_DC").Value <> "" Then
                    txtOpti_DC.Text = Trim(rsFMCauses.Fields("Opti_DC").Value)
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) Then
                If rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                    txtOpti_Respo.Text = rsFMCauses.Fields("Opti_Respo").Value
                End If
            End If
            ' Only the date part is kept, so a stored time such as 14:30 is dropped from the
            ' picker value.
            If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then
                dtOpti_Target.Value = rsFMCauses.Fields("Opti_Target").Value.Date
            End If
            Dim TmpStatus As Byte = 0
            ' The status number is used directly as the cmbStatus index, and ChangeStatus then
            ' enables or disables the completion controls from that index. A DBNull status leaves
            ' the combo at index 0 from ClearPanel41.
            If Not IsDBNull(rsFMCauses.Fields("Opti_Status").Value) Then
                If Val(rsFMCauses.Fields("Opti_Status").Value) >= 0.0 Then
                    TmpStatus = rsFMCauses.Fields("Opti_Status").Value
                    cmbStatus.SelectedIndex = TmpStatus
                    Call ChangeStatus()
                    ' Actions taken, completion date, remarks and new ratings are read only for
                    ' status 3. For any other status those controls stay disabled at the defaults
                    ' set by ClearPanel41.
                    If TmpStatus = 3 Then
                        If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) Then
                            If rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                                txtOpti_Actions.Text = rsFMCauses.Fields("ActionsTaken").Value
                            End If
                        End If
                        If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then
                            dtOpti_Comp.Value = rsFMCauses.Fields("CompletionDate").Value.Date
                        End If
                        If Not IsDBNull(rsFMCauses.Fields("Remarks").Value) Then
                            If rsFMCauses.Fields("Remarks").Value <> "" Then
                                txtOptiRemarks.Text = rsFMCauses.Fields("Remarks").Value
                            End If
                        End If
                        If Not IsDBNull(rsFMCauses.Fields("NewSRating").Value) Then
                            If rsFMCauses.Fields("NewSRating").Value >= 0 Then
                                cmbNewSRating.SelectedIndex = Val(rsFMCauses.Fields("NewSRating").Value)
                            End If
                        End If
                        If Not IsDBNull(rsFMCauses.Fields("NewORating").Value) Then
                            If rsFMCauses.Fields("NewORating").Value >= 0 Then
                                cmbNewORating.SelectedIndex = Val(rsFMCauses.Fields("NewORating").Value)
                            End If
                        End If
                        If Not IsDBNull(rsFMCauses.Fields("NewDRating").Value) Then
                            If rsFMCauses.Fields("NewDRating").Value >= 0 Then
                                cmbNewDRating.SelectedIndex = Val(rsFMCauses.Fields("NewDRating").Value)
                            End If
                        End If
                        ' The shared MaxSeverity, Occurrence and Detection fields are overwritten
                        ' with the new ratings (for example NewSRating 5, NewORating 3 and
                        ' NewDRating 2), so the second CalculateAP gives the post-action priority.
                        ' An empty new rating counts as 0 (not rated), as its combo shows.
                        ' After this point they no longer hold the current ratings.
                        If Not IsDBNull(rsFMCauses.Fields("NewORating").Value) Then Occurrence = rsFMCauses.Fields("NewORating").Value Else Occurrence = 0
                        If Not IsDBNull(rsFMCauses.Fields("NewDRating").Value) Then Detection = rsFMCauses.Fields("NewDRating").Value Else Detection = 0
                        If Not IsDBNull(rsFMCauses.Fields("NewSRating").Value) Then MaxSeverity = rsFMCauses.Fields("NewSRating").Value Else MaxSeverity = 0

                        CalculateAP()
                        ' The post-action priority uses the same colour mapping as lblAP, but
                        ' applies it to txtNewAP.
                        txtNewAP.Text = AP
                        Select Case True
                            Case Trim(AP) = "L"
                                txtNewAP.BackColor = Color.Green
                            Case Trim(AP) = "M"
                                txtNewAP.BackColor = Color.Yellow
                            Case Trim(AP) = "H"
                                txtNewAP.BackColor = Color.Red
                            Case Else
                                txtNewAP.BackColor = Color.White
                        End Select
                    End If
                End If
            End If
            ' The connection is closed only when the recordset was open, so both are released
            ' together at the end of a normal load.
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then
                    CN6.Close()
                End If
            End If

        End If 'For Checking the Record Validity
    End Sub

    ''' <summary>
    ''' Index 3 of cmbStatus is the only state that unlocks entry of actions taken, completion date,
    ''' new ratings and remarks. Every other index, including -1 for no selection, locks them.
    ''' </summary>
    Public Sub ChangeStatus()
        If cmbStatus.SelectedIndex = 3 Then
            txtOpti_Actions.Enabled = True
            dtOpti_Comp.Enabled = True
            cmbNewSRating.Enabled = True
            cmbNewORating.Enabled = True
            cmbNewDRating.Enabled = True
            txtNewAP.Enabled = True
            txtOptiRemarks.Enabled = True
        Else
            txtOpti_Actions.Enabled = False
            dtOpti_Comp.Enabled = False
            cmbNewSRating.Enabled = False
            cmbNewORating.Enabled = False
            cmbNewDRating.Enabled = False
            txtNewAP.Enabled = False
            txtOptiRemarks.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes guidance for the chosen occurrence rating into lblRatingCause1, then recomputes the
    ''' priority as a change to a current rating.
    ''' </summary>
    Private Sub cmbOccurrence_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbORating.SelectedIndexChanged

        'This sub displays how the selected occurrence is relevant to the scenario 
        lblRatingCause1.Text = "Occurrence :" & cmbORating.SelectedIndex & vbNewLine
        ' Index n stands for rating n, so index 5 writes "Occurrence :5" and falls in the 4 To 5
        ' band. Index 0 ("Select") and -1 match no case, so only the header is shown.
        Select Case cmbORating.SelectedIndex
            Case 1
                lblRatingCause1.Text = lblRatingCause1.Text + "Type of Control-Technical: There is error proffing device installed to prevent occurrence of cause. Failure Mode cannot be physically produced due to the Failure Cause."
            Case 2 To 3
                lblRatingCause1.Text = lblRatingCause1.Text + "Type of Control-Best Practices-Behavioral or Technical: Prevention controls are highly effective in preventing failure cause "

            Case 4 To 5
                lblRatingCause1.Text = lblRatingCause1.Text + "Type of Control-Behavioral or Technical: Prevention controls are effective in  preventing failure cause."
            Case 6 To 7
                lblRatingCause1.Text = lblRatingCause1.Text + "Type of Control-Behavioral or Technical: Prevention controls somewhat effective in preventing failure cause"

            Case 8 To 9
                lblRatingCause1.Text = lblRatingCause1.Text + "Type of Control-Behavioral: Prevention controls will have little effect in preventing 8 failure cause."

            Case Is = 10
                lblRatingCause1.Text = lblRatingCause1.Text + " Type of Control-None: No prevention controls for failure cause."
        End Select
        ' The flag is set to False before CalMaxSeverity and CalculateAP run, marking this as a
        ' current rating rather than a post-action one.
        isOptimisationRating = False
        If cmbORating.SelectedIndex > 0 Then
            Me.Occurrence = cmbORating.SelectedIndex
        Else
            Me.Occurrence = 0
        End If
        Call CalMaxSeverity()
        CalculateAP()
        Me.lblAP.Text = AP
        Call showAPColour1()

    End Sub


    ''' <summary>
    ''' Follows the same pattern as the occurrence handler, but has a separate guidance text for
    ''' each value.
    ''' </summary>
    Private Sub cmbDetection_SelectedIndexChanged(sender As Object, e As EventArgs)
        lblRatingCause1.Text = "Detection " & cmbDrating.SelectedIndex & vbNewLine
        ' Each index from 0 to 9 maps to its own case, so index 9 gives case 10, the text for a
        ' failure mode that cannot be detected. Index -1 matches no case.
        Select Case cmbDrating.SelectedIndex + 1
            Case 1
                lblRatingCause1.Text = lblRatingCause1.Text + "The preventive measures in place are robust and effective to the extent that the failure mode, as originally designed or processed, cannot manifest physically. Additionally, the detection methods implemented have been demonstrated to consistently identify the failure mode or its root cause. High level of control and assurance in the design and manufacturing processes to prevent and identify potential issues."

            Case 2
                lblRatingCause1.Text = lblRatingCause1.Text + "Implementation of a machine-based detection method designed to identify the cause and prevent the production of a failure mode or discrepant part. It emphasizes the effectiveness and reliability of this detection method, supported by the plant's experience, error-proofing verifications, and other evidence, indicating a robust control mechanism in place to ensure the quality and integrity of the manufacturing process"

            Case 3
                lblRatingCause1.Text = lblRatingCause1.Text + "A machine-based automated detection method. This method is designed to identify a failure mode in real-time, halt further processing, and either label the product as discrepant or automatically redirect it to a reject unload area. The robust system in place ensures that the discrepant product is controlled, preventing its unintended release from the facility. This rating indicates a moderately effective detection and control mechanism."

            Case 4
                lblRatingCause1.Text = lblRatingCause1.Text + "A machine-based automated detection method capable of identifying the failure mode downstream. It can halt further processing, label the product as discrepant, and automatically move it forward in the process until reaching the designated reject unload area. The discrepant product is controlled by a robust system, preventing its release from the facility. This rating indicates a highly effective detection and control mechanism"

            Case 5
                lblRatingCause1.Text = lblRatingCause1.Text + "A machine-based detection method that can be semi-automated and includes notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause, which may involve checking product samples. This approach involves a combination of automated elements and human notifications or inspections for detecting and addressing potential failures."

            Case 6
                lblRatingCause1.Text = lblRatingCause1.Text + "A detection method that involves human inspection, which can be visual, tactile, or audible. It also mentions the use of manual gauging, whether in terms of attributes or variables, to identify the failure mode or its root cause. This approach includes human observations and manual measurements, potentially incorporating product sample checks to detect and address potential failures."

            Case 7
                lblRatingCause1.Text = lblRatingCause1.Text + "A machine-based detection method that can be either fully automated or semi-automated, with notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause. This approach relies on machinery, automation, and specialized equipment for detecting and addressing potential failures."

            Case 8
                lblRatingCause1.Text = lblRatingCause1.Text + "A detection method involving human inspection, which may include visual, tactile, or audible examinations. It also mentions the use of manual gauging, either based on attributes or variables, to identify the failure mode or its root cause. This approach involves human observations and manual measurements to detect and address potential failures."

            Case 9
                lblRatingCause1.Text = lblRatingCause1.Text + "Failure mode is challenging to identify through random or sporadic audits. This implies that the failure is not readily apparent or predictable during occasional or irregular inspection processes. It underscores the need for more systematic and targeted approaches to detect and address the specific failure mode effectively "

            Case 10
                lblRatingCause1.Text = lblRatingCause1.Text + " the failure mode either will not or cannot be detected. This implies a significant challenge in identifying the failure during inspections, suggesting limitations in the current detection methods or a fundamental difficulty in recognizing the specific failure mode. This situation may require a reassessment of detection strategies or the development of new methods to address the issue."

        End Select
        ' Uses the same False flag and call order as the occurrence handler, so both current
        ' ratings go through CalMaxSeverity before CalculateAP.
        isOptimisationRating = False
        Call CalMaxSeverity()
        CalculateAP()

    End Sub


    ''' <summary>
    ''' The three post-action handlers only set the flag to True and recompute. They skip
    ''' CalMaxSeverity and write no guidance text.
    ''' </summary>
    Private Sub cmbNewSeverity_SelectedIndexChanged(sender As Object, e As EventArgs)
        isOptimisationRating = True
        CalculateAP()



    End Sub

    Private Sub cmbNewOccurrence_SelectedIndexChanged(sender As Object, e As EventArgs)

        isOptimisationRating = True
        CalculateAP()

    End Sub


    Private Sub cmbNewDetection_SelectedIndexChanged(sender As Object, e As EventArgs)
        isOptimisationRating = True
        CalculateAP()


    End Sub
    ''' <summary>
    ''' Reads the whole DocumentText, appends the fragment and assigns the result back, so each call
    ''' reloads the browser with the full page.
    ''' </summary>
    Private Sub AppendToWebBrowser(ByVal htmlText As String)
        wb1.DocumentText &= htmlText
    End Sub

    ''' <summary>
    ''' Resets only the direct children of Panel41, in three passes: text boxes to empty, combos to
    ''' index 0, and date pickers to today with the DateForm custom format.
    ''' </summary>
    Public Sub ClearPanel41()
        For Each anyCtrl As Control In Panel41.Controls
            If TypeOf anyCtrl Is TextBox Then
                With CType(anyCtrl, TextBox)
                    .Text = String.Empty
                End With
            End If
        Next
        For Each anyCtrl As Control In Panel41.Controls
            If TypeOf anyCtrl Is ComboBox Then
                With CType(anyCtrl, ComboBox)
                    ' Setting index 0 requires every combo in the panel to have at least one item;
                    ' otherwise setting it throws ArgumentOutOfRangeException.
                    .SelectedIndex = 0
                End With
            End If
        Next
        For Each anyCtrl As Control In Panel41.Controls
            If TypeOf anyCtrl Is DateTimePicker Then
                With CType(anyCtrl, DateTimePicker)
                    ' CustomFormat takes effect only when the picker's Format is Custom, while
                    ' today's date is applied in every case.
                    .CustomFormat = DateForm
                    .Value = Date.Today
                End With
            End If
        Next
    End Sub


End Class
