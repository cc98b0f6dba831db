' Loads one failure cause from the FMCauses table into two panels of the form, shows its action
' priority (AP) as a coloured L/M/H value, and refreshes that priority when ratings change.
' ShowSelectedCause clears both panels, opens rsFMCauses over CN6 for a single AutoRecordNo, and
' copies fields into controls. It then passes ratings to CalculateAP through the shared
' Occurrence, Detection and MaxSeverity variables and reads the shared AP back. The rating
' handlers set isOptimisationRating before calling CalculateAP, so the original and post-action
' ratings are told apart. ChangeStatus enables the action-result controls only for status index 3.
Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    Public Sub ShowSelectedCause()
        ' Runs before the selection check, so Panel41 is emptied even when no cause is selected.
        ClearPanel41()
        lblAP.BackColor = Color.White
        txtNewAP.BackColor = Color.Wheat
        ' Or is not short-circuit, so all three selections are tested; a zero in any of them stops
        ' the load with a message.
        If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or SelectedCauseRecord = 0 Then
            MsgBox("Pl select a cause ")
        Else
            Call ClearPanel41()
            Call ClearPanel42()
            ' State 1 is adStateOpen; a recordset left open by an earlier call must be closed
            ' before Open can reuse it.
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            Call ConnectCN6()
            ' SelectedCauseRecord is concatenated straight into the SQL as a number, so exactly
            ' one row is expected.
            QueryString = "SELECT * FROM FMCauses WHERE " & "AutoRecordNo=" & SelectedCauseRecord
            ' A keyset cursor makes RecordCount report the real row count; a forward-only cursor
            ' would return -1 and skip the empty check below.
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' With no matching row, both panels stay cleared and the recordset and connection are
            ' closed before leaving.
            If rsFMCauses.RecordCount = 0 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then CN6.Close()
                Exit Sub
            End If
            ' Text fields are copied only when non-null and non-empty; otherwise the box keeps the
            ' empty text set by the clear routines.
            If Not IsDBNull(rsFMCauses.Fields("FC").Value) AndAlso rsFMCauses.Fields("FC").Value <> "" Then txtFC.Text = rsFMCauses.Fields("FC").Value
            If Not IsDBNull(rsFMCauses.Fields("PC").Value) AndAlso rsFMCauses.Fields("PC").Value <> "" Then txtPC.Text = rsFMCauses.Fields("PC").Value
            If Not IsDBNull(rsFMCauses.Fields("DC").Value) AndAlso rsFMCauses.Fields("DC").Value <> "" Then txtDC.Text = rsFMCauses.Fields("DC").Value
            ' Occurrence and Detection are not reset here, so a null rating leaves the value from
            ' the previous cause in place.
            If Not IsDBNull(rsFMCauses.Fields("ORating").Value) AndAlso rsFMCauses.Fields("ORating").Value >= 0 Then Occurrence = Val(rsFMCauses.Fields("Orating").Value)
            If Not IsDBNull(rsFMCauses.Fields("DRating").Value) AndAlso rsFMCauses.Fields("DRating").Value >= 0 Then Detection = Val(rsFMCauses.Fields("DRating").Value)
            ' Each stored rating is used directly as the combo index, so every combo needs at
            ' least rating+1 items or the assignment throws.
            cmbORating.SelectedIndex = Occurrence
            cmbDrating.SelectedIndex = Detection

            ' CalculateAP reads MaxSeverity, so it is refreshed from txtSev first; Val turns empty
            ' text into 0.
            MaxSeverity = Val(txtSev.Text)
            Call CalculateAP()
            lblAP.Text = AP


            ' Select Case True takes the first branch whose test holds; Trim lets "L " still count
            ' as L, and any other AP gives white.
            Select Case True
                Case (Trim(AP) = "L")
                    lblAP.BackColor = Color.Green
                Case (Trim(AP) = "M")
                    lblAP.BackColor = Color.Yellow
                Case (Trim(AP) = "H")
                    lblAP.BackColor = Color.Red
                Case Else
                    lblAP.BackColor = Color.White
            End Select

            ' AP is overwritten after display so a later reader of the shared value does not
            ' mistake this original priority for a fresh result.
            AP = "?"
            If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) AndAlso rsFMCauses.Fields("Opti_PC").Value <> "" Then txtOpti_PC.Text = rsFMCauses.Fields("Opti_PC").Value
            If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) AndAlso rsFMCauses.Fields("Opti_DC").Value <> "" Then txtOpti_DC.Text = Trim(rsFMCauses.Fields("Opti_DC").Value)
            If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) AndAlso rsFMCauses.Fields("Opti_Respo").Value <> "" Then txtOpti_Respo.Text = rsFMCauses.Fields("Opti_Respo").Value
            ' Only the date part of the stored target is shown, dropping any time of day.
            If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then dtOpti_Target.Value = rsFMCauses.Fields("Opti_Target").Value.Date

            Dim Status As Byte = 0
            ' The Val check turns a non-numeric status into 0 before the comparison; negative
            ' statuses leave the status combo at its cleared index 0.
            If Not IsDBNull(rsFMCauses.Fields("Opti_Status").Value) AndAlso Val(rsFMCauses.Fields("Opti_Status").Value) >= 0 Then
                Status = rsFMCauses.Fields("Opti_Status").Value
                cmbStatus.SelectedIndex = Status
                ' Must follow the index assignment, because ChangeStatus enables or disables the
                ' result controls from cmbStatus.SelectedIndex.
                Call ChangeStatus()

                ' Action results and new ratings are loaded only for status 3, the one status that
                ' ChangeStatus leaves editable.
                If Status = 3 Then
                    If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) AndAlso rsFMCauses.Fields("ActionsTaken").Value <> "" Then txtOpti_Actions.Text = rsFMCauses.Fields("ActionsTaken").Value
                    If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then dtOpti_Comp.Value = rsFMCauses.Fields("CompletionDate").Value.Date
                    If Not IsDBNull(rsFMCauses.Fields("Remarks").Value) AndAlso rsFMCauses.Fields("Remarks").Value <> "" Then txtOptiRemarks.Text = rsFMCauses.Fields("Remarks").Value
                    If Not IsDBNull(rsFMCauses.Fields("NewSRating").Value) AndAlso rsFMCauses.Fields("NewSRating").Value >= 0 Then cmbNewSRating.SelectedIndex = Val(rsFMCauses.Fields("NewSRating").Value)
                    If Not IsDBNull(rsFMCauses.Fields("NewORating").Value) AndAlso rsFMCauses.Fields("NewORating").Value >= 0 Then cmbNewORating.SelectedIndex = Val(rsFMCauses.Fields("NewORating").Value)
                    If Not IsDBNull(rsFMCauses.Fields("NewDRating").Value) AndAlso rsFMCauses.Fields("NewDRating").Value >= 0 Then cmbNewDRating.SelectedIndex = Val(rsFMCauses.Fields("NewDRating").Value)

                    ' The post-action ratings replace Occurrence and Detection so CalculateAP
                    ' yields the new priority; severity still comes from txtSev, not from
                    ' NewSRating.
                    If Not IsDBNull(rsFMCauses.Fields("NewORating").Value) Then Occurrence = Val(rsFMCauses.Fields("NewORating").Value)
                    If Not IsDBNull(rsFMCauses.Fields("NewDRating").Value) Then Detection = Val(rsFMCauses.Fields("NewDRating").Value)
                    MaxSeverity = Val(txtSev.Text)
                    Call CalculateAP()
                    txtNewAP.Text = AP

                    Select Case True
                        Case (Trim(AP) = "L")
                            txtNewAP.BackColor = Color.Green
                        Case (Trim(AP) = "M")
                            txtNewAP.BackColor = Color.Yellow
                        Case (Trim(AP) = "H")
                            txtNewAP.BackColor = Color.Red
                        Case Else
                            txtNewAP.BackColor = Color.White
                    End Select

                End If
            End If


            ' The connection is closed only when the recordset was still open, which it always is
            ' on this path.
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then CN6.Close()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Index 3 enables all seven action-result controls and any other index disables them; the
    ''' controls keep their values either way.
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
    ''' The label shows the raw index, but the text is chosen by index+1; e.g. index 4 gives case 5
    ''' and the "effective" text, while index -1 matches no case and adds no text.
    ''' </summary>
    Private Sub cmbOccurrence_SelectedIndexChanged(sender As Object, e As EventArgs)

        lblRatingCause1.Text = "Occurrence :" & cmbORating.SelectedIndex & vbCrLf
        Select Case cmbORating.SelectedIndex + 1
            Case 1
                lblRatingCause1.Text += "Type of Control-Technical: There is error proffing device installed to prevent occurrence of cause. Failure Mode cannot be physically produced due to the Failure Cause."
            Case 2, 3
                lblRatingCause1.Text += "Type of Control-Best Practices-Behavioral or Technical: Prevention controls are highly effective in preventing failure cause "
            Case 4, 5
                lblRatingCause1.Text += "Type of Control-Behavioral or Technical: Prevention controls are effective in  preventing failure cause."
            Case 6, 7
                lblRatingCause1.Text += "Type of Control-Behavioral or Technical: Prevention controls somewhat effective in preventing failure cause"
            Case 8, 9
                lblRatingCause1.Text += "Type of Control-Behavioral: Prevention controls will have little effect in preventing 8 failure cause."
            Case 10
                lblRatingCause1.Text += " Type of Control-None: No prevention controls for failure cause."
        End Select

        ' The flag is cleared before recalculating so CalculateAP works on the original ratings;
        ' CalMaxSeverity runs first so severity is current.
        isOptimisationRating = False
        CalMaxSeverity()
        Call CalculateAP()
    End Sub

    Private Sub cmbDetection_SelectedIndexChanged(sender As Object, e As EventArgs)

        ' Same pattern as the occurrence handler: index 0 maps to detection rating 1, and each of
        ' the ten ratings has its own text.
        lblRatingCause1.Text = "Detection " & cmbDrating.SelectedIndex & vbCrLf
        Select Case cmbDrating.SelectedIndex + 1
            Case 1
                lblRatingCause1.Text += "The preventive measures in place are robust and effective to the extent that the failure mode, as originally designed or processed, cannot manifest physically. Additionally, the detection methods implemented have been demonstrated to consistently identify the failure mode or its root cause. High level of control and assurance in the design and manufacturing processes to prevent and identify potential issues."
            Case 2
                lblRatingCause1.Text += "Implementation of a machine-based detection method designed to identify the cause and prevent the production of a failure mode or discrepant part. It emphasizes the effectiveness and reliability of this detection method, supported by the plant's experience, error-proofing verifications, and other evidence, indicating a robust control mechanism in place to ensure the quality and integrity of the manufacturing process"
            Case 3
                lblRatingCause1.Text += "A machine-based automated detection method. This method is designed to identify a failure mode in real-time, halt further processing, and either label the product as discrepant or automatically redirect it to a reject unload area. The robust system in place ensures that the discrepant product is controlled, preventing its unintended release from the facility. This rating indicates a moderately effective detection and control mechanism."
            Case 4
                lblRatingCause1.Text += "A machine-based automated detection method capable of identifying the failure mode downstream. It can halt further processing, label the product as discrepant, and automatically move it forward in the process until reaching the designated reject unload area. The discrepant product is controlled by a robust system, preventing its release from the facility. This rating indicates a highly effective detection and control mechanism"
            Case 5
                lblRatingCause1.Text += "A machine-based detection method that can be semi-automated and includes notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause, which may involve checking product samples. This approach involves a combination of automated elements and human notifications or inspections for detecting and addressing potential failures."
            Case 6
                lblRatingCause1.Text += "A detection method that involves human inspection, which can be visual, tactile, or audible. It also mentions the use of manual gauging, whether in terms of attributes or variables, to identify the failure mode or its root cause. This approach includes human observations and manual measurements, potentially incorporating product sample checks to detect and address potential failures."
            Case 7
                lblRatingCause1.Text += "A machine-based detection method that can be either fully automated or semi-automated, with notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause. This approach relies on machinery, automation, and specialized equipment for detecting and addressing potential failures."
            Case 8
                lblRatingCause1.Text += "A detection method involving human inspection, which may include visual, tactile, or audible examinations. It also mentions the use of manual gauging, either based on attributes or variables, to identify the failure mode or its root cause. This approach involves human observations and manual measurements to detect and address potential failures."
            Case 9
                lblRatingCause1.Text += "Failure mode is challenging to identify through random or sporadic audits. This implies that the failure is not readily apparent or predictable during occasional or irregular inspection processes. It underscores the need for more systematic and targeted approaches to detect and address the specific failure mode effectively "
            Case 10
                lblRatingCause1.Text += " the failure mode either will not or cannot be detected. This implies a significant challenge in identifying the failure during inspections, suggesting limitations in the current detection methods or a fundamental difficulty in recognizing the specific failure mode. This situation may require a reassessment of detection strategies or the development of new methods to address the issue."
        End Select

        ' Marks this as an original-rating change, then refreshes severity and priority in the
        ' same order as the occurrence handler.
        isOptimisationRating = False
        CalMaxSeverity()
        Call CalculateAP()
    End Sub

    ''' <summary>
    ''' The three new-rating handlers set the flag to True and skip CalMaxSeverity, leaving
    ''' CalculateAP to work on the post-action ratings.
    ''' </summary>
    Private Sub cmbNewSeverity_SelectedIndexChanged(sender As Object, e As EventArgs)

        isOptimisationRating = True
        Call CalculateAP()
    End Sub

    Private Sub cmbNewOccurrence_SelectedIndexChanged(sender As Object, e As EventArgs)
        isOptimisationRating = True
        Call CalculateAP()
    End Sub

    Private Sub cmbNewDetection_SelectedIndexChanged(sender As Object, e As EventArgs)
        isOptimisationRating = True
        Call CalculateAP()
    End Sub

    ''' <summary>
    ''' Assigning DocumentText reloads the whole browser document, so every append re-renders
    ''' everything shown so far.
    ''' </summary>
    Private Sub AppendToWebBrowser(htmlText As String)
        ' Append the new HTML text to the current document text
        wb1.DocumentText += htmlText
    End Sub


    ''' <summary>
    ''' Three passes over Panel41 reset text boxes, then combo boxes, then date pickers; only direct
    ''' children are visited, not controls inside nested containers.
    ''' </summary>
    Public Sub ClearPanel41()
        For Each ctl As Control In Panel41.Controls
            If TypeOf ctl Is TextBox Then
                Dim txt As TextBox = CType(ctl, TextBox)
                txt.Text = String.Empty
            End If
        Next
        ' Set after the text-box pass, so severity survives the wipe if txtSev sits in Panel41.
        txtSev.Text = MaxSeverity
        For Each ctl As Control In Panel41.Controls
            If TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = CType(ctl, ComboBox)
                ' Setting index 0 throws ArgumentOutOfRangeException on an empty combo, so every
                ' combo in the panel needs at least one item.
                cb.SelectedIndex = 0
            End If
        Next
        For Each ctl As Control In Panel41.Controls
            If TypeOf ctl Is DateTimePicker Then
                Dim dtp As DateTimePicker = CType(ctl, DateTimePicker)
                ' Each picker gets the shared DateForm format and today's date, so a null date in
                ' the record leaves today showing.
                dtp.CustomFormat = DateForm
                dtp.Value = Date.Today
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same three-pass reset as ClearPanel41, but for Panel42 and without restoring a severity
    ''' value.
    ''' </summary>
    Public Sub ClearPanel42()
        For Each ctl As Control In Panel42.Controls
            If TypeOf ctl Is TextBox Then
                Dim txt As TextBox = CType(ctl, TextBox)
                txt.Text = String.Empty
            End If
        Next
        For Each ctl As Control In Panel42.Controls
            If TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = CType(ctl, ComboBox)
                cb.SelectedIndex = 0
            End If
        Next
        For Each ctl As Control In Panel42.Controls
            If TypeOf ctl Is DateTimePicker Then
                Dim dtp As DateTimePicker = CType(ctl, DateTimePicker)
                dtp.CustomFormat = DateForm
                dtp.Value = Date.Today
            End If
        Next
    End Sub

    Private Sub GridElements_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles GridElements.SortCompare
        ' Only column 1 gets custom ordering; other columns keep the grid's default comparison
        ' because Handled stays False.
        If e.Column.Index = 1 Then

            ' An empty first cell returns 1 and an empty second cell returns -1, so blanks sort
            ' after non-empty values when the first cell is not also blank.
            If e.CellValue1 Is Nothing OrElse String.IsNullOrEmpty(e.CellValue1.ToString()) Then
                e.SortResult = 1
            ElseIf e.CellValue2 Is Nothing OrElse String.IsNullOrEmpty(e.CellValue2.ToString()) Then
                e.SortResult = -1
            Else
                ' Non-empty values are compared as strings with String.Compare, so "10" sorts
                ' before "9".
                e.SortResult = [String].Compare(e.CellValue1.ToString(), e.CellValue2.ToString())
            End If

            ' Handled tells the grid to use SortResult instead of its own comparison.
            e.Handled = True
        End If
    End Sub

End Class
