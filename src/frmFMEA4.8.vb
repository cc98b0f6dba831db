Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    Private SelectedOPRecord3 As Integer  'selected op record in current tab..Fmea4 
    Private SelectedFMRecord2 As Integer   'Selected FM record 
    ''' <summary>
    ''' Zero means no saved cause is chosen; delete refuses to run while it is zero.
    ''' </summary>
    Private SelectedCauseRecord As Integer 'Selected Cause record



    Private Occurrence As Byte
    Private Detection As Byte
    ''' <summary>
    ''' These four are filled by getCauseRatings and are set to zero when the stored value is null
    ''' or negative.
    ''' </summary>
    Private MyORating As Byte   'Occurrence prior management actions ... PriorRate
    Private MyDRating As Byte

    Private MyNewORating As Byte
    Private MyNewDRating As Byte

    ''' <summary>
    ''' Loads the prior and new occurrence and detection ratings of the selected cause from
    ''' CauseRatingVer4 into the My*Rating fields, using a fresh CN7 connection that is closed
    ''' before returning.
    ''' </summary>
    Public Sub getCauseRatings()
        'this will open recordset of cause rating records

        MsgBox(SelectedCauseRecord)

        ' State 1 is adStateOpen; the recordset is closed first because ADO will not open an
        ' already open recordset.
        If rsTemporary.State = 1 Then
            rsTemporary.Close()
        End If

        ConnectCN7()

        ' The key is appended as a number, so a SelectedCauseRecord of 0 matches no rows and the
        ' prior ratings fall to zero.
        QueryString = "SELECT * FROM CauseRatingVer4 WHERE CauseRecordID = " & SelectedCauseRecord

        rsTemporary.Open(QueryString, CN7, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rsTemporary.RecordCount > 0 Then

            rsTemporary.MoveFirst()

            ' Only the first matching row is read; a null or negative value becomes 0, so a stored
            ' 7 gives 7 and a stored -1 gives 0.
            If Not (IsDBNull(rsTemporary.Fields("ORating").Value)) AndAlso rsTemporary.Fields("ORating").Value >= 0 Then
                MyORating = rsTemporary.Fields("ORating").Value
            Else
                MyORating = 0
            End If

            If Not (IsDBNull(rsTemporary.Fields("dRating").Value)) AndAlso rsTemporary.Fields("dRating").Value >= 0 Then
                MyDRating = rsTemporary.Fields("dRating").Value
            Else
                MyDRating = 0
            End If

            'in Version 4 the new ratings below are added

            If Not (IsDBNull(rsTemporary.Fields("NewORating").Value)) AndAlso rsTemporary.Fields("NewORating").Value >= 0 Then
                MyNewORating = rsTemporary.Fields("NewORating").Value
            Else
                MyNewORating = 0
            End If

            If Not (IsDBNull(rsTemporary.Fields("NewDRating").Value)) AndAlso rsTemporary.Fields("NewDRating").Value >= 0 Then
                MyNewDRating = rsTemporary.Fields("NewDRating").Value
            Else
                MyNewDRating = 0
            End If

        Else
            ' With no matching row the prior and new ratings are all reset.
            MyORating = 0
            MyDRating = 0
            MyNewORating = 0
            MyNewDRating = 0

        End If

        If rsTemporary.State = 1 Then
            rsTemporary.Close()
        End If

        ' The connection is closed too, so each call relies on ConnectCN7 to open it again.
        If CN7.State = 1 Then
            CN7.Close()
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form for entering a new cause, after a part and an operation have been chosen.
    ''' </summary>
    Private Sub cmdNewFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFC.Click
        If (SelectedPartRecord = 0) Then
            MsgBox("Pl select a part")
            Exit Sub
        End If


        If (SelectedOPRecord3 = 0) Then
            MsgBox("Pl select OP NO.")
            Exit Sub
        End If


        ' A zero key together with the flag makes the next save call AddNew instead of searching
        ' for an existing row.
        SelectedCauseRecord = 0  'as this is new really not using
        isNewFC = True           'true means command button is clicked Or new entry of a cause is entered

        ' Clears both panels and enables them so the user can type the new cause, its controls and
        ' its actions.
        ShowCMDButtons()
        ClearPanel41()
        Panel41.Enabled = True

        ClearPanel42()
        Panel42.Enabled = True
    End Sub
    ''' <summary>
    ''' Saves the cause shown in the panels, adding a row when isNewFC is set and otherwise editing
    ''' the row whose AutoRecordNo equals SelectedCauseRecord, then recalculates the ratings and
    ''' refreshes the cause grid.
    ''' </summary>
    Private Sub cmdSaveFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFC.Click
        'saves data for Failure cause of the selected failure mode
        'then the ratings are calculated by calculateRPN1 and CalculateRPN2

        Try

            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If

            If SelectedOPRecord3 = 0 Then
                MsgBox("Pl select OP NO.")
                Exit Sub
            End If

            ' A failure mode is required because its record key is written into the cause row as
            ' FMRecordID.
            If SelectedFMRecord2 = 0 Then
                MsgBox("Pl select a FM.")
                Exit Sub
            End If


            Dim countBlank As Byte
            countBlank = 0

            ' Only direct TextBox children of Panel41 are counted; combos, the date picker and
            ' Panel42 text boxes are not checked. For example, two empty boxes stop the save with
            ' "2 entries are blank."
            For Each ctrl As Control In Panel41.Controls

                If TypeOf ctrl Is TextBox Then
                    Dim txtbox As TextBox = ctrl

                    If txtbox.Text = String.Empty Then
                        countBlank = countBlank + 1

                    End If

                End If
            Next

            If countBlank > 0 Then

                MsgBox("Pl complete all entries.. " & countBlank & " entries are blank.")
                Exit Sub
            End If


            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
            End If

            ConnectCN6()

            ' All causes of the failure mode are loaded so an edit can Find its row within them
            ' and a new row can be added to the same set.
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2

            'open in all conditions
            rsFMCauses.Open(QueryString, CN6, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


            If isNewFC = False Then

                'finding record in recordset

                If rsFMCauses.RecordCount <> 0 Then
                    ' Find searches forward from the current row, so the cursor is moved to the
                    ' first row before searching.
                    rsFMCauses.MoveFirst()

                End If

                rsFMCauses.Find("AutoRecordNo=" & SelectedCauseRecord)

                ' When no row has that key, the handler returns without writing anything.
                If rsFMCauses.EOF = True Then
                    rsFMCauses.Close()
                    If CN6.State = 1 Then
                        CN6.Close()
                    End If
                    MsgBox("Pl select a cause")
                    Exit Sub
                End If

            Else
                ' Starts a new row that the field assignments below fill and UpdateBatch stores.
                rsFMCauses.AddNew() 'NEW RECORD

            End If

            'write Update values from the form fields to the recordset

            rsFMCauses.Fields("OPRecordID").Value = SelectedOPRecord3    'KEY PARENT VALUE

            rsFMCauses.Fields("FMRecordID").Value = SelectedFMRecord2    'KEY PARENT VALUE

            rsFMCauses.Fields("FC").Value = txtFC.Text

            rsFMCauses.Fields("PC").Value = txtPC.Text


            rsFMCauses.Fields("DC").Value = txtDC.Text
            rsFMCauses.Fields("Opti_PC").Value = txtOpti_PC.Text

            ' Of all the text fields, only this one has its leading and trailing spaces removed
            ' before it is stored.
            rsFMCauses.Fields("Opti_DC").Value = Trim(txtOpti_DC.Text) 'Trim removes the trailing and/or leading spaces

            rsFMCauses.Fields("Opti_Respo").Value = txtOpti_Respo.Text
            ' Taking .Date drops the time part, so only the chosen day is stored as the target.
            rsFMCauses.Fields("Opti_Target").Value = CDate(dtOpti_Target.Value.Date)

            rsFMCauses.Fields("ActionsTaken").Value = txtOpti_Actions.Text


            ' Each rating is stored as the zero-based combo index; with no selection (-1) the
            ' column is left unwritten.
            If cmbORatingVer4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("ORatingVer4").Value = cmbORatingVer4.SelectedIndex
            End If

            If cmbDratingVer4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("DRatingVer4").Value = cmbDratingVer4.SelectedIndex
            End If

            If cmbNewSRatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewSRatingVer4").Value = cmbNewSRatingV4.SelectedIndex
            End If

            If cmbNewORatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewORatingVer4").Value = cmbNewORatingV4.SelectedIndex
            End If

            If cmbNewDRatingV4.SelectedIndex >= 0 Then
                rsFMCauses.Fields("NewDRatingVer4").Value = cmbNewDRatingV4.SelectedIndex
            End If

            ' Sends the added or edited row to the database.
            rsFMCauses.UpdateBatch()

            Dim newCauseString As String
            newCauseString = ""


            If isNewFC = True Then
                ' The key of the new row is read from the last row of the set, which is taken to
                ' be the one just added; it becomes SelectedCauseRecord so later saves and the
                ' rating calculations use this cause.
                rsFMCauses.MoveLast()   'record pointer moved 2 add new
                'get the record no to link the control/action record
                SelectedCauseRecord = rsFMCauses.Fields("AutoRecordNo").Value 'we get the foreign key
                newCauseString = rsFMCauses.Fields("fc").Value

                lblMessage3.Text = "One new cause -" & newCauseString & ", for FM: " & SelectedFM2 & " and PatId=" & mPartID & " saved successfully."
            Else

                lblMessage3.Text = "Cause -" & SelectedCause & ", for FM: " & SelectedFM2 & " and PatId=" & mPartID & " edited and save  successfully."

            End If


            ' The recordset and connection are closed before the rating calculations run.
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
                If CN6.State = 1 Then
                    CN6.Close()
                End If   'only one record is inserted or edited here
            End If

            'RATING ARE calculated HERE
            calculateRPN1()

            ' Both calculations run only after the row is stored and SelectedCauseRecord holds its
            ' key.
            CalculateRPN2()

            ' Clearing the flag makes the next save edit this same cause instead of adding
            ' another.
            isNewFC = False
            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()
            End If
            If CN6.State = 1 Then
                CN6.Close()
            End If


            ' Refreshes the cause grid so it shows the saved row.
            FillgridCauses()

        Catch ex As Exception
            ' Any exception from validation onward is reported in a message box and the handler
            ' ends.
            MsgBox("An error occurred: " + ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Deletes the selected saved cause after the user confirms, then clears both panels and
    ''' switches the form back to new-cause mode.
    ''' </summary>
    Private Sub cmdDeleteFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFC.Click
        'delete failure cause code
        'then we delete Cause for selected FAilure mode FM

        Try

            If SelectedPartRecord = 0 Then
                MsgBox("Pl select a part")
                Exit Sub
            End If

            If SelectedOPRecord3 = 0 Then
                MsgBox("Pl select OP NO.")
                Exit Sub
            End If

            ' A cause that is still being entered, or no chosen cause at all, cannot be deleted.
            If (isNewFC Or SelectedCauseRecord = 0) Then
                MsgBox("Pl select a cause to delete")
                Exit Sub

            End If

            Dim yesNo As MsgBoxResult
            yesNo = MsgBox("Do you want to really delete record ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")

            If yesNo = MsgBoxResult.No Then
                Exit Sub
            End If


            ' Any recordset left open by an earlier step is closed, together with its connection,
            ' before reopening.
            If rsFMCauses.State = 1 Then

                rsFMCauses.Close()

                If CN6.State = 1 Then
                    CN6.Close()
                End If

            End If


            ConnectCN6()

            Dim QueryString As String

            ' Opens only the row with the selected key, so the delete touches a single cause.
            QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord


            rsFMCauses.Open(QueryString, CN6, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


            ' An empty result means the cause no longer exists, and the handler returns without a
            ' message.
            If rsFMCauses.EOF Then
                Exit Sub
            End If


            rsFMCauses.MoveFirst()

            ' Removes the current row, which is the one matching the selected key.
            rsFMCauses.Delete()

            lblMessage3.Text = "Cause : " & SelectedCause & " deleted sucessfully for FM=" & SelectedFM2

            FillgridCauses()

            If rsFMCauses.State = 1 Then
                rsFMCauses.Close()

                If CN6.State = 1 Then
                    CN6.Close()
                End If

            End If

            'reset screen and combos
            For Each ctrl As Control In Panel41.Controls

                ' Text boxes in both panels are emptied so the deleted cause is no longer shown.
                If TypeOf ctrl Is TextBox Then
                    Dim txtbox As TextBox = ctrl

                    txtbox.Text = String.Empty
                End If
            Next


            For Each ctrl As Control In Panel42.Controls

                If TypeOf ctrl Is TextBox Then
                    Dim txtbox As TextBox = ctrl

                    txtbox.Text = String.Empty
                End If
            Next

            ' Every rating combo goes back to its first entry, index 0, which a later save would
            ' store as rating index 0.
            cmbORatingVer4.SelectedIndex = 0
            cmbDratingVer4.SelectedIndex = 0

            cmbNewSRatingV4.SelectedIndex = 0
            cmbNewORatingV4.SelectedIndex = 0
            cmbNewDRatingV4.SelectedIndex = 0


            ' The flag is set so a following save adds a new row rather than looking for the
            ' deleted key.
            isNewFC = True
            ShowCMDButtons()
            FillgridCauses()

        Catch ex As Exception
            MsgBox("An error occurred: " + ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Shows occurrence guidance for the chosen rating in lblRatingCause1, with the header line
    ''' first and the band text after it.
    ''' </summary>
    Private Sub cmbOccurrence_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        lblRatingCause1.Text = "Occurrence :" & cmbORatingVer4.SelectedIndex & vbCrLf

        ' Adding 1 maps the zero-based index to a rating from 1 to 10; for example index 4 gives
        ' Case 5 and the "effective" text shared by ratings 4 and 5. With no selection (-1) the
        ' value is 0, no case matches, and only the header line is shown.
        Select Case cmbORatingVer4.SelectedIndex + 1

            Case 1

                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Technical: There is error proffing device installed to prevent occurrence of cause. Failure Mode cannot be physically produced due to the Failure Cause."

            Case 2, 3

                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Best Practices-Behavioral or Technical: Prevention controls are highly effective in preventing failure cause "

            Case 4, 5

                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral or Technical: Prevention controls are effective in  preventing failure cause."

            Case 6, 7

                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral or Technical: Prevention controls somewhat effective in preventing failure cause"

            Case 8, 9

                lblRatingCause1.Text = lblRatingCause1.Text & "Type of Control-Behavioral: Prevention controls will have little effect in preventing 8 failure cause."

            Case 10

                lblRatingCause1.Text = lblRatingCause1.Text & " Type of Control-None: No prevention controls for failure cause."

        End Select

    End Sub

    ''' <summary>
    ''' Shows detection guidance for the chosen rating in lblRatingCause1; unlike occurrence, every
    ''' rating from 1 to 10 has its own text.
    ''' </summary>
    Private Sub cmbDetection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        lblRatingCause1.Text = "Detection " & cmbDratingVer4.SelectedIndex & vbCrLf

        ' The index is shifted by one as for occurrence, so index 9 gives Case 10, the "cannot be
        ' detected" text.
        Select Case cmbDratingVer4.SelectedIndex + 1

            Case 1

                lblRatingCause1.Text = lblRatingCause1.Text & "The preventive measures in place are robust and effective to the extent that the failure mode, as originally designed or processed, cannot manifest physically. Additionally, the detection methods implemented have been demonstrated to consistently identify the failure mode or its root cause. High level of control and assurance in the design and manufacturing processes to prevent and identify potential issues."


            Case 2

                lblRatingCause1.Text = lblRatingCause1.Text & "Implementation of a machine-based detection method designed to identify the cause and prevent the production of a failure mode or discrepant part. It emphasizes the effectiveness and reliability of this detection method, supported by the plant's experience, error-proofing verifications, and other evidence, indicating a robust control mechanism in place to ensure the quality and integrity of the manufacturing process"


            Case 3

                lblRatingCause1.Text = lblRatingCause1.Text & "A machine-based automated detection method. This method is designed to identify a failure mode in real-time, halt further processing, and either label the product as discrepant or automatically redirect it to a reject unload area. The robust system in place ensures that the discrepant product is controlled, preventing its unintended release from the facility. This rating indicates a moderately effective detection and control mechanism."


            Case 4

                lblRatingCause1.Text = lblRatingCause1.Text & "A machine-based automated detection method capable of identifying the failure mode downstream. It can halt further processing, label the product as discrepant, and automatically move it forward in the process until reaching the designated reject unload area. The discrepant product is controlled by a robust system, preventing its release from the facility. This rating indicates a highly effective detection and control mechanism"


            Case 5

                lblRatingCause1.Text = lblRatingCause1.Text & "A machine-based detection method that can be semi-automated and includes notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause, which may involve checking product samples. This approach involves a combination of automated elements and human notifications or inspections for detecting and addressing potential failures."


            Case 6

                lblRatingCause1.Text = lblRatingCause1.Text & "A detection method that involves human inspection, which can be visual, tactile, or audible. It also mentions the use of manual gauging, whether in terms of attributes or variables, to identify the failure mode or its root cause. This approach includes human observations and manual measurements, potentially incorporating product sample checks to detect and address potential failures."


            Case 7

                lblRatingCause1.Text = lblRatingCause1.Text & "A machine-based detection method that can be either fully automated or semi-automated, with notifications through lights, buzzers, etc. Additionally, it mentions the use of inspection equipment like a coordinate measuring machine to identify a failure mode or its root cause. This approach relies on machinery, automation, and specialized equipment for detecting and addressing potential failures."

            Case 8

                lblRatingCause1.Text = lblRatingCause1.Text & "A detection method involving human inspection, which may include visual, tactile, or audible examinations. It also mentions the use of manual gauging, either based on attributes or variables, to identify the failure mode or its root cause. This approach involves human observations and manual measurements to detect and address potential failures."

            Case 9

                lblRatingCause1.Text = lblRatingCause1.Text & "Failure mode is challenging to identify through random or sporadic audits. This implies that the failure is not readily apparent or predictable during occasional or irregular inspection processes. It underscores the need for more systematic and targeted approaches to detect and address the specific failure mode effectively "

            Case 10

                lblRatingCause1.Text = lblRatingCause1.Text & " the failure mode either will not or cannot be detected. This implies a significant challenge in identifying the failure during inspections, suggesting limitations in the current detection methods or a fundamental difficulty in recognizing the specific failure mode. This situation may require a reassessment of detection strategies or the development of new methods to address the issue."

        End Select


    End Sub

    'new cause form text boxes to be cleared while adding new cause

    Public Sub ClearPanel41()

        ' Val reads the leading number of the severity text, so "8" gives 8 and empty text gives
        ' 0; the value is written back after the text boxes are cleared, which keeps the severity
        ' shown on the form.
        Dim mySev As Byte
        mySev = Val(txtSev.Text)

        For Each ctrl As Control In Panel41.Controls

            If TypeOf ctrl Is TextBox Then
                Dim txtbox As TextBox = ctrl

                txtbox.Text = String.Empty
            End If
        Next


        txtSev.Text = mySev

        For Each ctrl As Control In Panel41.Controls

            If TypeOf ctrl Is ComboBox Then
                Dim combo As ComboBox = ctrl

                ' Each combo in the panel is set to its first entry rather than to no selection.
                combo.SelectedIndex = 0

            End If

        Next

        For Each ctrl As Control In Panel41.Controls

            If TypeOf ctrl Is DateTimePicker Then
                Dim dt As DateTimePicker = ctrl

                ' The picker uses the DateForm format and starts at today, the date a save will
                ' store unless the user changes it.
                dt.CustomFormat = DateForm
                dt.Value = Date.Today

            End If

        Next

    End Sub

    ''' <summary>
    ''' Resets Panel42 the same way as ClearPanel41 does for Panel41, but with no severity value
    ''' kept.
    ''' </summary>
    Public Sub ClearPanel42()

        For Each ctrl As Control In Panel42.Controls

            If TypeOf ctrl Is TextBox Then
                Dim txtbox As TextBox = ctrl

                txtbox.Text = String.Empty
            End If
        Next


        For Each ctrl As Control In Panel42.Controls

            If TypeOf ctrl Is ComboBox Then
                Dim combo As ComboBox = ctrl

                combo.SelectedIndex = 0

            End If

        Next

        For Each ctrl As Control In Panel42.Controls

            If TypeOf ctrl Is DateTimePicker Then
                Dim dt As DateTimePicker = ctrl

                dt.CustomFormat = DateForm
                dt.Value = Date.Today

            End If

        Next

    End Sub
End Class
