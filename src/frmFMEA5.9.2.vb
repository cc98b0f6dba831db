' Handles failure-mode editing for the FMEA form: saving and deleting failure modes for a chosen
' operation, showing a definitions page, and filling the operation lists used on two tab pages.
' Save and delete work through ADODB recordsets on the form-level connections CN5, CN6 and CN7,
' and close those connections when they finish. Shared form state decides each branch:
' SelectedPartRecord, SelectedOPRecord2/3 and SelectedFMRecord1 identify rows, with zero meaning
' nothing is selected, and isnewFMode chooses between insert and update. An operation must be
' picked in lstOP2 before a save can succeed, and after a save or delete ShowCMDButtons and
' PopulateLstFM1 refresh the buttons and the failure-mode list.
Imports System.Drawing.Printing
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Management
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the Panel31 entries as a failure mode of the operation in SelectedOPRecord2. It checks
    ''' the input, opens that operation's FModes rows, then either finds the existing row by
    ''' SelectedFMRecord1 or appends a new one, depending on isnewFMode. It writes the fields,
    ''' commits, closes the connection and refreshes the list. Any exception, including a failed
    ''' cast or database error, ends in the Catch message box.
    ''' </summary>
    Private Sub cmdSaveFM_Click(sender As Object, e As EventArgs) Handles cmdSaveFM.Click
        Try

            ' Zero in either id means no part or operation is selected. VB's Or evaluates both
            ' comparisons, which does no harm here.
            If SelectedPartRecord = 0 Or SelectedOPRecord2 = 0 Then
                MsgBox("Pl select a part and OPNo.")
                Exit Sub
            End If

            'Check if any text entry in Panel31 is blank
            Dim optStatus2 As Byte
            ' Counts only TextBoxes that sit directly in Panel31, not ones inside nested
            ' containers. A box holding only spaces is not String.Empty, so it passes. For
            ' example, two empty boxes produce "2 entries are blank."
            optStatus2 = 0

            For Each mycontrol As Control In Panel31.Controls
                If TypeOf mycontrol Is TextBox Then
                    Dim myTextBox As TextBox = CType(mycontrol, TextBox)
                    If myTextBox.Text = String.Empty Then
                        optStatus2 = optStatus2 + 1
                    End If
                End If
            Next

            If optStatus2 > 0 Then
                MsgBox("Pl complete all entries. " & CStr(optStatus2) & " entries are blank.")
                Exit Sub
            End If


            ' ADODB raises an error when Open is called on a recordset that is already open, so
            ' any earlier recordset is closed first. CN5 is closed only when the recordset was
            ' open.
            If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFModes1.Close()
                If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN5.Close()

                End If
            End If

            ConnectCN5()
            QueryString = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            ' A keyset cursor with optimistic locking gives a usable RecordCount and allows Find,
            ' AddNew and edits. Because only this operation's rows are loaded, Find in modify mode
            ' searches within the operation.
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' If the row is not found in modify mode, the method exits with nothing written. The
            ' open recordset and connection are then closed by the check at the start of the next
            ' save.
            If isnewFMode = False Then
                'Modify FM
                If rsFModes1.RecordCount > 0 Then
                    rsFModes1.MoveFirst()
                    ' Find searches forward from the current row, so MoveFirst makes the search
                    ' cover every loaded row.
                    rsFModes1.Find("AutoRecordNo=" & SelectedFMRecord1)
                    If rsFModes1.EOF Then
                        Exit Sub
                    End If
                End If
            End If

            If isnewFMode = True Then
                'Insert FM
                rsFModes1.AddNew()
            End If

            ' OPRecordID is written on updates too, which keeps the row tied to the currently
            ' selected operation.
            rsFModes1.Fields("OPRecordID").Value = SelectedOPRecord2
            ' Only the failure-mode text is trimmed; the three effect texts are stored exactly as
            ' typed.
            rsFModes1.Fields("FM").Value = Trim(txtFM.Text)
            rsFModes1.Fields("FEPlant").Value = txtFE_Plant.Text
            rsFModes1.Fields("FECustomer").Value = txtFE_Customer.Text
            rsFModes1.Fields("FEEndUser").Value = txtFE_EU.Text

            ' Index 0 counts as no rating, and the value stored is the list index itself, so the
            ' combo items must be ordered to match rating numbers; index 7, for example, stores 7.
            ' In modify mode, index 0 leaves the stored S1 value unchanged rather than clearing
            ' it. The same applies to S2 and S3 below.
            If cmbSeverity1.SelectedIndex <> 0 Then
                rsFModes1.Fields("S1").Value = Me.cmbSeverity1.SelectedIndex
            End If

            If cmbSeverity2.SelectedIndex <> 0 Then
                rsFModes1.Fields("S2").Value = Me.cmbSeverity2.SelectedIndex
            End If

            If cmbSeverity3.SelectedIndex <> 0 Then
                rsFModes1.Fields("S3").Value = Me.cmbSeverity3.SelectedIndex
            End If


            ' With index 0 or no selection, the symbol is cleared: type code 0 and an empty value.
            If cmbSCMark.SelectedIndex > 0 Then
                ' CType throws if the item is not a ComboBoxItemWithTag, and that exception goes
                ' to the Catch before anything is committed.
                Dim selectedItem As ComboBoxItemWithTag = CType(Me.cmbSCMark.SelectedItem, ComboBoxItemWithTag)

                If selectedItem IsNot Nothing Then
                    ' Store the value and type in database
                    Select Case selectedItem.SymbolType
                        ' Type codes stored are 1 for UnicodeScript, 2 for Wingdings and 0 for any
                        ' other kind, and the symbol value is always stored as text.
                        Case ComboBoxItemWithTag.SymbolTypeEnum.UnicodeScript
                            rsFModes1.Fields("SCSymbolType").Value = 1
                        Case ComboBoxItemWithTag.SymbolTypeEnum.Wingdings
                            rsFModes1.Fields("SCSymbolType").Value = 2
                        Case Else
                            rsFModes1.Fields("SCSymbolType").Value = 0
                    End Select

                    rsFModes1.Fields("SCSymbolValue").Value = selectedItem.SymbolValue.ToString()
                Else
                    rsFModes1.Fields("SCSymbolType").Value = 0
                    rsFModes1.Fields("SCSymbolValue").Value = ""
                End If
            Else
                rsFModes1.Fields("SCSymbolType").Value = 0
                rsFModes1.Fields("SCSymbolValue").Value = ""
            End If

            ' Commits the pending AddNew or the field edits of the current row to FModes.
            rsFModes1.UpdateBatch()

            If isnewFMode = True Then
                ' Reads the new row's AutoRecordNo from the last row, so the newly added row must
                ' sit last in the recordset. Storing it in SelectedFMRecord1 makes later saves and
                ' deletes target this row.
                rsFModes1.MoveLast()
                SelectedFMRecord1 = rsFModes1.Fields("AutoRecordNo").Value()

                lblMessage2.Text = "One new FM :" & Trim(txtFM.Text) & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " saved successfully."
            Else
                lblMessage2.Text = "One FM :(" & Trim(txtFM.Text) & ") for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " revised and saved successfully."
            End If

            ' Closing here releases CN5; the next database action reopens it through ConnectCN5.
            If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFModes1.Close()
                If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then
                    CN5.Close()

                End If
            End If

            ' Switching to modify mode makes a second Save click update the same row instead of
            ' inserting a duplicate.
            isnewFMode = False
            ShowCMDButtons()

            Panel41.Enabled = True
            PopulateLstFM1()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected failure mode and its dependent rows. It first counts matching rows in
    ''' FMCauses on CN6 and in SevRatingVer4 and CauseRatingVer4 on CN7. It then deletes the FModes
    ''' row and runs a DELETE only for tables whose count was above zero. Finally it puts the form
    ''' in new-entry mode and clears Panel31.
    ''' </summary>
    Private Sub cmdDeleteFM_Click(sender As Object, e As EventArgs) Handles cmdDeleteFM.Click
        Try
            ' Nothing is deleted in new-entry mode or when the part, operation or failure mode id
            ' is zero.
            If isnewFMode = True Or SelectedPartRecord = 0 Or SelectedFMRecord1 = 0 Or SelectedOPRecord2 = 0 Then
                Exit Sub
            End If

            Dim UserResponse As MsgBoxResult
            ' Only a No answer stops the deletion; Yes continues.
            UserResponse = MsgBox("Deleting this Failure mode will also delete associated record in other tables (Failure causes and ratings)", MsgBoxStyle.Question + vbYesNo, "Confirm Delete")
            If UserResponse = vbNo Then
                Exit Sub
            End If

            If rsFMCauses.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFMCauses.Close()
            End If

            'Count the number of records associated with this FMRecord1 in table FMCauses
            ConnectCN6()
            QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord1
            rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim FailureCauseRecordCount As Integer
            ' The count is used only to decide whether the matching DELETE runs later.
            FailureCauseRecordCount = rsFMCauses.RecordCount
            rsFMCauses.Close()


            'Count the number of records associated with this FMRecord1 in table SevRating in cn7
            Dim rsSevRating1 As Recordset
            rsSevRating1 = New Recordset

            If rsSevRating1.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsSevRating1.Close()
            End If
            ' One CN7 connection serves both rating-table counts and both rating DELETEs.
            ConnectCN7()
            QueryString = "SELECT * FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
            rsSevRating1.Open(QueryString, CN7, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim SRCount As Integer
            SRCount = rsSevRating1.RecordCount
            rsSevRating1.Close()

            'Count the number of records associated with this FMRecord1 in table CauseRating in cn7
            Dim rsCauseRating As Recordset
            rsCauseRating = New Recordset
            ' With a client-side cursor, RecordCount comes from the fetched rows; the severity
            ' count above uses the default cursor location.
            rsCauseRating.CursorLocation = CursorLocationEnum.adUseClient

            QueryString = "SELECT * FROM CauseRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
            rsCauseRating.Open(QueryString, CN7, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim CauseRateCount As Integer
            CauseRateCount = rsCauseRating.RecordCount
            rsCauseRating.Close()

            If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsFModes1.Close()
            End If
            ConnectCN5()
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            rsFModes1.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' If the FModes row no longer exists, all three connections are closed and no child
            ' rows are deleted.
            If rsFModes1.EOF = True Then
                rsFModes1.Close()
                CN5.Close()
                CN6.Close()
                CN7.Close()
                Exit Sub
            End If

            rsFModes1.MoveFirst()
            ' With optimistic locking, Delete removes the row at once, without a separate update
            ' call.
            rsFModes1.Delete()
            rsFModes1.Close()

            'Delete all FailureCause records
            If FailureCauseRecordCount > 0 Then
                Dim strSQL As String
                strSQL = "DELETE FROM FMCauses WHERE FMRecordID = " & SelectedFMRecord1
                CN6.Execute(strSQL)
            End If

            'Delete all SevRating
            If SRCount > 0 Then
                Dim strSQL As String
                strSQL = "DELETE FROM SevRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
                CN7.Execute(strSQL)
            End If

            'Delete all CauseRating records
            If CauseRateCount > 0 Then
                Dim strSQL As String
                strSQL = "DELETE FROM CauseRatingVer4 WHERE FMRecordID = " & SelectedFMRecord1
                CN7.Execute(strSQL)
            End If

            ' Each connection is closed only if it is open, so a connection that failed to open
            ' does not raise a second error.
            If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN5.Close()
            End If
            If CN6.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN6.Close()
            End If
            If CN7.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN7.Close()
            End If

            Dim Msg2 As String

            ' SelectedFM1 is the failure-mode name shown to the user; it is set elsewhere on the
            ' form.
            Msg2 = "Failure Mode: " & SelectedFM1 & " and associated records deleted successfully."
            MsgBox(Msg2, vbOKOnly + vbInformation, "Deletion Success")

            ' New-entry mode makes the next Save insert a new row. It also makes the guard above
            ' block a repeat delete of the same id.
            isnewFMode = True
            ShowCMDButtons()

            ' Clears every TextBox and every Label directly in Panel31, caption labels included.
            For Each mycontrol As Control In Panel31.Controls
                If TypeOf mycontrol Is TextBox Then
                    Dim myTextBox As TextBox = CType(mycontrol, TextBox)
                    myTextBox.Text = String.Empty
                ElseIf TypeOf mycontrol Is Label Then
                    Dim myLabel As Label = CType(mycontrol, Label)
                    myLabel.Text = String.Empty
                End If
            Next

            PopulateLstFM1()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Overlays wb1 on Panel31 to show the definitions text. The edit buttons are hidden while it
    ''' is visible, so no save or delete can happen, and cmdCloseRTB is shown to restore them.
    ''' </summary>
    Private Sub cmdDefinitions_Click(sender As Object, e As EventArgs) Handles cmdDefinitions.Click
        wb1.Visible = True
        wb1.BringToFront()
        wb1.Top = 0
        wb1.Left = 0
        ' The browser stops 50 pixels short of the panel bottom. The close button sits along the
        ' bottom edge at panel width minus twice its own width: for a 600-wide panel and a 75-wide
        ' button, Left is 450.
        wb1.Height = Panel31.Height - 50
        wb1.Width = Panel31.Width
        cmdNewFM.Visible = False
        cmdSaveFM.Visible = False    ' Stop saving records
        cmdDeleteFM.Visible = False
        cmdDefinitions.Visible = False
        cmdCloseRTB.Visible = True
        cmdCloseRTB.Left = Panel31.Width - (cmdCloseRTB.Width * 2)
        cmdCloseRTB.Top = Panel31.Height - (cmdCloseRTB.Height)

        Dim sBuffer4 As String
        ' The page is built as one HTML string of bold terms followed by explanations, separated
        ' by double line breaks.
        sBuffer4 = "<html><body>"

        sBuffer4 &= "<b>Vehicle:</b> Specifies that this pertains to a failure mode in the context of a vehicle, meaning an automobile or any other type of vehicle.<br><br>"

        sBuffer4 &= "<b>Slightly objectionable:</b><br>"
        sBuffer4 &= "This term suggests a mild level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that there are minor issues present that may be noticeable, but they do not significantly impact the overall user experience or perception. Users might perceive these issues, but they are unlikely to be a major cause for concern.<br><br>"

        sBuffer4 &= "<b>Moderately objectionable:</b><br>"
        sBuffer4 &= "This term indicates a moderate level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that there are noticeable issues that can moderately impact the user experience or perception. These issues may be more prominent than those considered 'slightly objectionable' and may require attention or improvement to enhance the overall product or service quality. Users are likely to be affected by these issues but may still find the experience acceptable to some extent.<br><br>"

        sBuffer4 &= "<b>Very objectionable:</b><br>"
        sBuffer4 &= "This term indicates a high level of undesirability or dissatisfaction. In the context of appearance, sound, vibration, harshness, or haptics, it implies that any issues related to these aspects would be highly noticeable and negatively impact the user experience or perception.<br><br>"

        sBuffer4 &= "<b>Appearance:</b><br>"
        sBuffer4 &= "Refers to the visual aspects of the product or system. Any failure mode that leads to a very objectionable appearance may include issues like visible defects, irregularities, or poor aesthetics.<br><br>"

        sBuffer4 &= "<b>Sound:</b><br>"
        sBuffer4 &= "Relates to any audible aspects. A failure mode in sound might involve noises, sounds, or disruptions that are perceived as highly objectionable by users.<br><br>"

        sBuffer4 &= "<b>Vibration:</b><br>"
        sBuffer4 &= "Refers to undesired movements or oscillations. A failure mode in vibration might involve excessive or uncomfortable shaking or vibrating that is considered very objectionable.<br><br>"

        sBuffer4 &= "<b>Harshness:</b><br>"
        sBuffer4 &= "This term often refers to an unpleasant or rough quality, and in the context of FMEA, it could encompass various negative experiences related to the product or system.<br><br>"

        sBuffer4 &= "<b>Haptics:</b><br>"
        sBuffer4 &= "Involves the sense of touch and the tactile feedback experienced by users. Failure modes related to haptics could include issues with touch interfaces, buttons, or any physical interactions that are perceived as very objectionable.<br><br>"

        sBuffer4 &= "<b>Primary Vehicle Function:</b><br>"
        sBuffer4 &= "Refers to a fundamental aspect of the vehicle that is crucial for normal driving. Examples include the engine, braking system, steering system, or any other component directly related to the basic operation and safety of the vehicle.<br><br>"

        sBuffer4 &= "<b>Secondary Function:</b><br>"
        sBuffer4 &= "Refers to features or functions of the vehicle that are not directly related to its primary purpose (such as transportation). Secondary functions could include aspects like entertainment systems, air conditioning, power windows, or other non-critical but important features.<br><br>"

        sBuffer4 &= "<b>Loss:</b><br>"
        sBuffer4 &= "Indicates a complete failure or absence of the secondary function. This means that the secondary function, which may not be critical for the basic operation of the vehicle but contributes to its overall functionality or user experience, is no longer available.<br><br>"

        sBuffer4 &= "<b>Degradation:</b><br>"
        sBuffer4 &= "Suggests a reduction in quality, effectiveness, or performance of the primary vehicle function. This implies that the function may still be operational, but its performance has declined.<br><br>"

        sBuffer4 &= "<b>Necessary for Normal Driving:</b><br>"
        sBuffer4 &= "Indicates that the affected function is integral to the standard, safe operation of the vehicle. In other words, the degradation of this function could impact the vehicle's ability to operate under normal driving conditions.<br><br>"


        sBuffer4 &= "<b>Expected Service Life:</b><br>"
        sBuffer4 &= "Specifies that this potential failure mode is considered over the anticipated lifespan of the vehicle. The degradation is expected to occur within the normal wear and tear limits over time.<br><br>"

        sBuffer4 &= "<b>Emissions Standards:</b><br>"
        sBuffer4 &= "Vehicles are often required to meet specific emissions standards to minimize environmental impact. Noncompliance in this area may result in higher levels of pollutants being released into the atmosphere.<br><br>"

        sBuffer4 &= "<b>Safety Regulations:</b><br>"
        sBuffer4 &= "Vehicles must adhere to safety standards to protect occupants and other road users. Noncompliance may involve issues with braking systems, airbags, crashworthiness, or other safety-critical components.<br><br>"

        sBuffer4 &= "<b>Fuel Efficiency Standards:</b><br>"
        sBuffer4 &= "In some regions, vehicles are required to meet certain fuel efficiency or energy consumption standards to promote sustainability and reduce environmental impact.<br><br>"

        sBuffer4 &= "<b>Registration and Licensing Regulations:</b><br>"
        sBuffer4 &= "Noncompliance with regulations related to vehicle registration, licensing, or documentation can lead to legal issues and penalties.<br><br>"

        sBuffer4 &= "<b>Noise Regulations:</b><br>"
        sBuffer4 &= "Some regions have regulations governing the permissible noise levels generated by vehicles. Noncompliance in this area may lead to noise pollution violations.<br><br>"

        sBuffer4 &= "<b>Vehicle Recalls:</b><br>"
        sBuffer4 &= "Noncompliance with safety standards or the identification of defects may lead to vehicle recalls to address potential hazards.<br><br>"


        sBuffer4 &= "<b>Affects Safe Operation:</b><br>"
        sBuffer4 &= "Implies that the identified failure mode has the potential to compromise the safe operation of the vehicle. This could include issues with critical components like brakes, steering, engine, or other systems necessary for the proper functioning of the vehicle.<br><br>"

        sBuffer4 &= "<b>Other Vehicles:</b><br>"
        sBuffer4 &= "Indicates that the consequences of the failure could extend beyond the affected vehicle to impact other vehicles on the road. This could result in increased risk of accidents or collisions.<br><br>"

        sBuffer4 &= "<b>Health of Driver or Passenger(s):</b><br>"
        sBuffer4 &= "Suggests that the failure mode poses a threat to the well-being of the individuals inside the vehicle. This could include risks of injury or harm to the driver and passengers.<br><br>"

        sBuffer4 &= "<b>Road Users:</b><br>"
        sBuffer4 &= "Refers to anyone using the road, including other drivers, cyclists, and motorcyclists. The failure mode may have consequences that affect the safety of these road users.<br><br>"

        sBuffer4 &= "<b>Pedestrians:</b><br>"
        sBuffer4 &= "Indicates that pedestrians may also be at risk due to the identified failure mode. This could include scenarios where the vehicle poses a danger to individuals walking near or across the road.<br><br>"


        sBuffer4 &= "</body></html>"

        ' DocumentText loads the string as the page; wb1.Document is not ready straight after Navigate.
        wb1.DocumentText = sBuffer4
    End Sub
    ''' <summary>
    ''' Reverses the visibility changes made by cmdDefinitions_Click. wb1 keeps its size and content
    ''' until the next open rebuilds the page.
    ''' </summary>
    Private Sub cmdCloseRTB_Click(sender As Object, e As EventArgs) Handles cmdCloseRTB.Click
        wb1.Visible = False
        cmdNewFM.Visible = True
        cmdSaveFM.Visible = True
        cmdDeleteFM.Visible = True
        cmdDefinitions.Visible = True
        cmdCloseRTB.Visible = False
    End Sub

    ''' <summary>
    ''' DropDownList style allows only values from the list. The first item is selected only in
    ''' combos that have items, so an empty combo keeps no selection.
    ''' </summary>
    Sub Defaults_Tabpage4()

        Me.cmbORating.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbDrating.DropDownStyle = ComboBoxStyle.DropDownList

        Me.cmbNewSRating.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbNewORating.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbNewDRating.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList

        If Me.cmbORating.Items.Count > 0 Then Me.cmbORating.SelectedIndex = 0
        If Me.cmbDrating.Items.Count > 0 Then Me.cmbDrating.SelectedIndex = 0
        If Me.cmbNewSRating.Items.Count > 0 Then Me.cmbNewSRating.SelectedIndex = 0
        If Me.cmbNewORating.Items.Count > 0 Then Me.cmbNewORating.SelectedIndex = 0
        If Me.cmbNewDRating.Items.Count > 0 Then Me.cmbNewDRating.SelectedIndex = 0

        If Me.cmbStatus.Items.Count > 0 Then Me.cmbStatus.SelectedIndex = 0

        Me.pnlCFT.Visible = False

    End Sub

    ''' <summary>
    ''' Lays out tab page index 4 from the sizes of Panel11 and the tab page. The order matters
    ''' because each control's position is derived from controls placed before it.
    ''' </summary>
    Sub Layout_TabPage4()

        lstOP3.Top = 2
        lstOP3.Height = Panel11.Height * 0.4
        lstOP3.Left = 10
        lstOP3.Width = Panel11.Width * 0.2

        Dim PanelWidth As Integer
        Dim PanelHeight As Integer
        ' Example: a tab page 1000 wide with lstOP3 200 wide gives PanelWidth 790, so Panel41 and
        ' Panel42 are each 395 wide.
        PanelWidth = TC1.TabPages(4).Width - (lstOP3.Width) - 10
        PanelHeight = TC1.TabPages(4).Height

        Panel41.Top = lstOP3.Top
        Panel41.Height = PanelHeight * 0.6
        Panel41.Left = lstOP3.Left + lstOP3.Width + 5
        Panel41.Width = PanelWidth * 0.5

        lblPanel41.Top = 0
        lblPanel41.Left = 0

        lblFC.Top = lblPanel41.Top + lblPanel41.Height + 5
        lblFC.Left = 14

        pnlFM.Top = lblFC.Top
        ' pnlFM is placed relative to txtFC, which is not repositioned here.
        pnlFM.Left = txtFC.Left + txtFC.Width + 10

        lblElements.Top = pnlFM.Top + pnlFM.Height + 2
        lblElements.Left = pnlFM.Left

        lblRatingCause1.Top = lblElements.Top + lblElements.Height + 2
        lblRatingCause1.Left = lblElements.Left
        lblRatingCause1.BorderStyle = BorderStyle.None

        lblRatingCause2.Top = lblRatingCause1.Top + lblRatingCause1.Height + 2
        lblRatingCause2.Left = lblElements.Left
        lblRatingCause2.BorderStyle = BorderStyle.None

        lstFM2.Top = lstOP3.Top + lstOP3.Height + 50
        lstFM2.Height = TC1.TabPages(4).Height - Panel41.Height - 5
        lstFM2.Left = lstOP3.Left
        lstFM2.Width = Panel11.Width * 0.2

        Panel42.Top = Panel41.Top
        Panel42.Height = Panel41.Height
        Panel42.Left = Panel41.Left + Panel41.Width + 2
        Panel42.Width = PanelWidth * 0.5

        lblPanel42.Top = 0
        lblPanel42.Left = 0
        lblPanel42.Width = Panel42.Width

        ' This second set of lstFM2 assignments overrides the earlier ones and gives lstFM2 its
        ' final position, below Panel41.
        lstFM2.Top = Panel41.Top + Panel41.Height + 5
        lstFM2.Height = TC1.TabPages(4).Height - (Panel41.Top + Panel41.Height) - 100
        lstFM2.Left = Panel41.Left
        lstFM2.Width = Panel41.Width * 0.4

        Panel44.Top = lstFM2.Top
        Panel44.Height = lstFM2.Height
        Panel44.Left = lstFM2.Left + lstFM2.Width + 5
        ' Panel44 spans from the right of lstFM2 to the right edge of Panel42. With both panels
        ' 395 wide and lstFM2 158 wide, its width is 395 + 395 + 5 - 158 = 637.
        Panel44.Width = Panel41.Width + Panel42.Width + 5 - lstFM2.Width

        ' The grid is inset 20 pixels from Panel44's width and height.
        gridCauses.Top = 5
        gridCauses.Height = Panel44.Height - 20
        gridCauses.Left = 2
        gridCauses.Width = Panel44.Width - 20

    End Sub
    ''' <summary>
    ''' Fills lstOP2 with one OPNoItem per processsteps row of the selected part, sorted by the opno
    ''' column in SQL. Each item carries the OPNo text and the row id that
    ''' lstOP2_SelectedIndexChanged reads.
    ''' </summary>
    Sub PopulateLstOP2()

        'Fill lstOP2 with the OPs of the selected part, ordered by OPNo

        ConnectCN2()

        Dim QueryString4 As String

        QueryString4 = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"

        Dim rsOPDistinct4 As Recordset
        rsOPDistinct4 = New Recordset
        rsOPDistinct4.Open(QueryString4, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        lstOP2.Items.Clear()
        ' The EOF check skips the loop when the part has no operations, which leaves the list
        ' empty.
        If Not rsOPDistinct4.EOF Then
            rsOPDistinct4.MoveFirst()
            Do While Not rsOPDistinct4.EOF = True
                Dim myOP4 As New OPNoItem
                myOP4.OPNo = rsOPDistinct4.Fields("OPNo").Value.ToString
                myOP4.AutoRecordNo = rsOPDistinct4.Fields("AutoRecordNo").Value

                Me.lstOP2.Items.Add(myOP4)
                rsOPDistinct4.MoveNext()
            Loop
        End If

        rsOPDistinct4.Close()
        rsOPDistinct4 = Nothing

    End Sub
    ''' <summary>
    ''' Sets SelectedOPNo2 and SelectedOPRecord2, which cmdSaveFM_Click and PopulateLstFM1 rely on,
    ''' and enables the editing panel. When the selection is cleared, the record id is set to 0, so
    ''' Save refuses until an operation is picked again.
    ''' </summary>
    Private Sub lstOP2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOP2.SelectedIndexChanged

        If Me.lstOP2.SelectedIndex <> -1 Then

            Dim mySelectedOP2 As OPNoItem = Me.lstOP2.SelectedItem

            SelectedOPNo2 = mySelectedOP2.OPNo
            SelectedOPRecord2 = mySelectedOP2.AutoRecordNo

            Panel31.Enabled = True
            lstFM1.Enabled = True

            lstFM1.Items.Clear()
            PopulateLstFM1()
        Else
            SelectedOPRecord2 = 0
            Panel31.Enabled = False
            lstFM1.Items.Clear()
            lstFM1.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Runs the same processsteps query as PopulateLstOP2, but fills lstOP3 for tab page index 4.
    ''' </summary>
    Sub PopulateLstOP3()

        ConnectCN2()
        Dim QueryString4 As String

        QueryString4 = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"

        Dim rsOPDistinct4 As Recordset
        rsOPDistinct4 = New Recordset
        rsOPDistinct4.Open(QueryString4, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        lstOP3.Items.Clear()
        If Not rsOPDistinct4.EOF Then
            rsOPDistinct4.MoveFirst()
            Do While Not rsOPDistinct4.EOF = True

                Dim myOP4 As New OPNoItem
                myOP4.OPNo = rsOPDistinct4.Fields("OPNo").Value.ToString
                myOP4.AutoRecordNo = rsOPDistinct4.Fields("AutoRecordNo").Value

                Me.lstOP3.Items.Add(myOP4)

                rsOPDistinct4.MoveNext()
            Loop
        End If

        rsOPDistinct4.Close()
        rsOPDistinct4 = Nothing

    End Sub
    ''' <summary>
    ''' Sets SelectedOPNo3 and SelectedOPRecord3, reloads lstFM2 for that operation, and clears the
    ''' causes grid and Panel41 before GetElements loads that operation's elements. gridCauses stays
    ''' disabled in both branches here.
    ''' </summary>
    Private Sub lstOP3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOP3.SelectedIndexChanged


        'Process and Product Characteristics table--------------------------------------

        If lstOP3.SelectedIndex <> -1 Then   'Point to OP item on lstOP3
            Dim mySelectedOP4 As OPNoItem = Me.lstOP3.SelectedItem

            SelectedOPNo3 = mySelectedOP4.OPNo
            SelectedOPRecord3 = mySelectedOP4.AutoRecordNo

            lblMessage3.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID

            Panel41.Enabled = True
            Panel44.Enabled = True
            Panel42.Enabled = True
            lstFM2.Items.Clear()

            PopulateLstFM2()

            lstFM2.Enabled = True
            gridCauses.Enabled = False

            CleargridCauses()
            ClearPanel41()

            lblElements.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID
            GetElements()

        Else   'User Clicked on null item
            ' With no selection, Panel41 stays enabled while the other panels and lists are
            ' disabled.
            lblMessage3.Text = "You clicked on an empty record."
            Panel41.Enabled = True
            Panel44.Enabled = False
            Panel42.Enabled = False
            lstFM2.Enabled = False
            gridCauses.Enabled = False

            CleargridCauses()
            ClearPanel41()
        End If
    End Sub

End Class
