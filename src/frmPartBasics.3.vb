Imports ADODB
Partial Public Class frmPartBasics
    Inherits System.Windows.Forms.Form


#Region " Duplication "

    Private Sub cmdDuplicate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDuplicate.Click

        pnlDuplicate.Visible = False

        Dim intNewPartIDRecord, intOPRecordID, intNewOPRecordID As Integer
        Dim intFMRecord, intNewFMRecord As Integer

        ' Ask for the Part ID for NEW Part..
        Dim strNewPartID As String = InputBox("Enter New Part ID", "User Input", "")

        'Exit if user hits cancel...
        If String.IsNullOrEmpty(strNewPartID) Then
            MsgBox("New Part ID cannot be empty.")
            Return
        End If

        Dim strSQL1, strSQL2 As String
        Dim rsCopy As ADODB.Recordset = New ADODB.Recordset
        Dim lngRecord As Integer

        'Save the Original record no of the source part to be duplicated
        lngRecord = SelectedPartRecord

        ConnectCN1()      'Processes Catalogue Database..

        'Check if the NEW part ID already exists in the CATALOGUE DB..
        'If so, ask the user to use a unique ID, exit..
        strSQL1 = "SELECT * FROM PartBasicData WHERE PartID = ?"
        ' State 1 means the recordset is open. Closing a recordset that is already closed raises
        ' an error, hence the checks before each Close.
        If rsParts.State = 1 Then rsParts.Close()
        Dim cmdCheck As New ADODB.Command
        cmdCheck.ActiveConnection = CN1
        cmdCheck.CommandText = strSQL1
        ' The size must be positive for a variable-length parameter, so an empty trimmed ID still
        ' gets 1. The check uses the trimmed ID: " AB1 " is sent as "AB1" with size 3.
        cmdCheck.Parameters.Append(cmdCheck.CreateParameter("PartID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Trim(strNewPartID))), Trim(strNewPartID)))
        rsParts.Open(cmdCheck, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' The new ID is checked before anything is written. If it is taken, nothing has been
        ' inserted yet.
        If Not rsParts.EOF Then
            MsgBox("The part ID (" & strNewPartID & ") already exist in database. Pl write a unique ID not used before")
            'CLose the parts recordset and the CN1
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            Return 'abort this routine
        End If

        'Get the exact AutoRecord no of the Selected part from the DB...  
        If rsParts.State = 1 Then rsParts.Close()
        strSQL1 = "SELECT * FROM PartBasicData WHERE AutoRecordNo = " & lngRecord
        If rsParts.State = 1 Then rsParts.Close()
        rsParts.Open(strSQL1, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ' The source part must still exist. Otherwise the routine stops before any row is added.
        If rsParts.EOF Then
            MsgBox("Error: Original Source Part Record (" & lngRecord & ") not found.")
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            Return 'Abort
        End If

        'Copy the selected to a new part with the "NEW" ID (in the SAME CATALOGUE DB)
        'CN1 connection is already open
        strSQL2 = "SELECT * FROM PartBasicData WHERE 1=0"
        If rsCopy.State = 1 Then rsCopy.Close()
        rsCopy.Open(strSQL2, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        rsCopy.AddNew()

        'Now copy the data from rsParts (selected part) into rsCOPY (new part ID)...
        With rsCopy
            .Fields("PartID").Value = Trim(strNewPartID)

            ' Cycle through the rsParts. rsParts is the resultset containing the source part record.
            ' rsCOPY is the empty recordset where the values from the rsParts need to be copied.
            Dim fld As Field
            For Each fld In rsParts.Fields
                ' AutoRecordNo is left for the database to assign. PartID already holds the ID the
                ' user entered.
                If (fld.Name <> "PartID") And (fld.Name <> "AutoRecordNo") Then
                    ' Null source values are not copied, so those columns keep the new record's
                    ' defaults.
                    If Not IsDBNull(fld.Value) Then
                        ' A source column that cannot be assigned in the target is skipped, and
                        ' copying carries on with the next column.
                        On Error Resume Next
                        .Fields(fld.Name).Value = fld.Value
                        On Error GoTo 0
                    End If
                End If
            Next fld

            .Update()
        End With
        ' Only rows added through this recordset are in it, because it was opened empty. So the
        ' last row is the one just saved, and its AutoRecordNo has been filled in by the database.
        rsCopy.MoveLast()

        'Get the exact AutoRecordNo of the new duplicated part created
        'this is needed to show the part after adding to the basic list...
        intNewPartIDRecord = rsCopy.Fields("AutoRecordNo").Value

        If rsCopy.State = 1 Then rsCopy.Close()


        'SINCE THE USER HAS NOT OPTED TO DUPLICATE ALL DATA...
        '......exit here
        If Not RB2.Checked Then
            MsgBox("As requeted, duplicated (Only part details) from " & mPartID & " to : " & strNewPartID)
            'Close the parts recordset and the CN1
            '------------------------------------------------------
            If rsParts.State = 1 Then rsParts.Close()
            If rsCopy.State = 1 Then rsCopy.Close()
            If CN1.State = 1 Then CN1.Close()
            FilllstParts()  'To Load the new part record 
            Return 'abort this routine
        End If


        'Prepare for copying Process Steps (RiskTreeGen DB)
        If rsPFD.State = 1 Then rsPFD.Close()

        ConnectCN2()    'RiskTreeGen
        ' Steps are found through the source part's AutoRecordNo, not through its PartID.
        strSQL1 = "SELECT * FROM ProcessSteps WHERE PartIDRecord = " & lngRecord
        rsPFD.Open(strSQL1, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        'Check if there are any PFD's...
        If rsPFD.EOF Then
            MsgBox("The parts details already duplicated. There are no operations defined for this part. Terminating process.")
            rsPFD.Close()
            If CN2.State = 1 Then CN2.Close()
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            FilllstParts()  'To Load the new part record 
            Return 'Abort
        End If

        If rsCopy.State = 1 Then rsCopy.Close()
        strSQL2 = "SELECT * FROM ProcessSteps WHERE 1=0"
        rsCopy.Open(strSQL2, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        Do While Not rsPFD.EOF   'This is to duplicate data from ProcessSteps Table
            'This code below will copy each OP 
            intOPRecordID = rsPFD.Fields("AutoRecordNo").Value    'to track the source elements
            ' OPNO is held in a Byte, so values outside 0 to 255 cannot be converted here.
            Dim bytOPNo As Byte = rsPFD.Fields("OPNO").Value      'to track the Op No. being copied

            rsCopy.AddNew()

            'new one added (actually copying stops with update() below)...
            'copying each process step....
            rsCopy.Fields("PartIDRecord").Value = intNewPartIDRecord

            Dim fld1 As Field
            For Each fld1 In rsPFD.Fields
                If (fld1.Name <> "AutoRecordNo") And (fld1.Name <> "PartIDRecord") Then
                    If Not IsDBNull(fld1.Value) Then
                        On Error Resume Next
                        rsCopy.Fields(fld1.Name).Value = fld1.Value
                        On Error GoTo 0
                    End If
                End If
            Next fld1

            'OP is added: 
            'Next step is to copy all elements for this OP into the new OP record..

            rsCopy.Update()
            ' The step must be saved before its children are copied. Its new AutoRecordNo becomes
            ' the parent key for the copied elements, control points and failure modes. rsCopy was
            ' opened empty before the loop, so MoveLast lands on the step just added.
            rsCopy.MoveLast()
            intNewOPRecordID = rsCopy.Fields("AutoRecordNo").Value

            lblMsgPanel3.Text = "Copying elements for OP: " & bytOPNo
            ' This lets the label repaint while the nested copy loops run.
            Application.DoEvents()

            'Close all recordsets if open

            If rsElements1.State = 1 Then rsElements1.Close()
            If rsElements2.State = 1 Then rsElements2.Close()

            strSQL1 = "SELECT * FROM Elements WHERE OPRecordID=" & intOPRecordID
            rsElements1.Open(strSQL1, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            strSQL2 = "SELECT * FROM Elements WHERE 1=0"
            rsElements2.Open(strSQL2, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


            If Not rsElements1.EOF Then
                rsElements1.MoveFirst()

                Do While Not rsElements1.EOF

                    rsElements2.AddNew()
                    rsElements2.Fields("OPRecordID").Value = intNewOPRecordID

                    Dim fld2 As Field
                    For Each fld2 In rsElements1.Fields
                        ' Elements are keyed by RecordID rather than AutoRecordNo. Both RecordID
                        ' and the parent link are left out of the field copy.
                        If (fld2.Name <> "OPRecordID") And (fld2.Name <> "RecordID") Then
                            If Not IsDBNull(fld2.Value) Then
                                On Error Resume Next
                                rsElements2.Fields(fld2.Name).Value = fld2.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next fld2

                    rsElements2.Update()

                    rsElements1.MoveNext()
                Loop
            End If
            rsElements1.Close()
            rsElements2.Close()


            'Copy the Control measures for this OP
            'Check if there are any CP's for this OP..
            If rsCP1.State = 1 Then rsCP1.Close()
            If rsCP2.State = 1 Then rsCP2.Close()

            ConnectCN4()        'For the PMT database..

            strSQL1 = "SELECT * FROM CP WHERE OPNoRecord=" & intOPRecordID
            rsCP1.Open(strSQL1, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            strSQL2 = "SELECT * FROM CP WHERE 1=0"
            rsCP2.Open(strSQL2, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not rsCP1.EOF Then
                rsCP1.MoveFirst()

                Do While Not rsCP1.EOF
                    'Duplicate each CP for this OP and paste into CP2 recordset 
                    'This code below will copy each CP 

                    'record of new part
                    rsCP2.AddNew()
                    rsCP2.Fields("PartIDRecord").Value = intNewPartIDRecord
                    'record of new OP
                    rsCP2.Fields("OPNoRecord").Value = intNewOPRecordID

                    Dim fld3 As Field
                    For Each fld3 In rsCP1.Fields
                        ' CP rows link to the step through OPNoRecord. OPRecordID is also skipped,
                        ' so no value in that column is carried over from the source.
                        If (fld3.Name <> "PartIDRecord") And (fld3.Name <> "OPRecordID") And (fld3.Name <> "OPNoRecord") And (fld3.Name <> "AutoRecordNo") Then
                            If Not IsDBNull(fld3.Value) Then
                                On Error Resume Next
                                rsCP2.Fields(fld3.Name).Value = fld3.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next fld3

                    rsCP2.Update()
                    rsCP1.MoveNext()
                Loop
            End If

            'Close the recordsets
            rsCP1.Close()
            rsCP2.Close()

            'Copy the failure modes for this OP
            'Check if there are any FM's for this OP..
            lblMsgPanel3.Text = "Copying Failure Modes for OP: " & bytOPNo
            Application.DoEvents()
            If rsFModes1.State = 1 Then rsFModes1.Close()
            If rsFModes2.State = 1 Then rsFModes2.Close()

            ' CN5 and CN6 are connected only when closed, so they stay open across steps and
            ' failure modes.
            If CN5.State = 0 Then ConnectCN5()   ' Connect to FMODeS database..

            strSQL1 = "SELECT * FROM FModes WHERE OPRecordID=" & intOPRecordID
            rsFModes1.Open(strSQL1, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            strSQL2 = "SELECT * FROM FModes WHERE 1=0"
            rsFModes2.Open(strSQL2, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not rsFModes1.EOF Then
                rsFModes1.MoveFirst()

                Do While Not rsFModes1.EOF

                    'Duplicate each FM for this OP and paste into rsFModes2 recordset 
                    intFMRecord = rsFModes1.Fields("AutoRecordNo").Value    'source FM record

                    rsFModes2.AddNew()
                    rsFModes2.Fields("OPRecordID").Value = intNewOPRecordID     'new OP record

                    ' Cycle through the FModes rst. rsFModes2 has to be the NEW and empty record 
                    ' ready to be saved with values...
                    Dim fld4 As Field
                    For Each fld4 In rsFModes1.Fields
                        If (fld4.Name <> "OPRecordID") And (fld4.Name <> "AutoRecordNo") Then
                            If Not IsDBNull(fld4.Value) Then
                                On Error Resume Next
                                rsFModes2.Fields(fld4.Name).Value = fld4.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next fld4

                    rsFModes2.Update()          'Copy done
                    ' rsFModes2 was opened empty for this step, so the last row is the failure
                    ' mode just saved.
                    rsFModes2.MoveLast()
                    'Get the FM number of this latest duplicate FM created..
                    intNewFMRecord = rsFModes2.Fields("AutoRecordNo").Value

                    'Now copy the Failure Causes for this OP-FM

                    If CN6.State = 0 Then ConnectCN6()

                    If rsCauses1.State = 1 Then rsCauses1.Close()
                    If rsCauses2.State = 1 Then rsCauses2.Close()

                    ' Causes are read per failure mode, so each mode gets only its own causes.
                    strSQL1 = "SELECT * FROM FMCauses WHERE FMRecordID=" & intFMRecord
                    rsCauses1.Open(strSQL1, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                    strSQL2 = "SELECT * FROM FMCauses WHERE 1=0"
                    rsCauses2.Open(strSQL2, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                    If Not rsCauses1.EOF Then
                        rsCauses1.MoveFirst()

                        Do While Not rsCauses1.EOF

                            rsCauses2.AddNew()

                            lblMsgPanel3.Text = "Duplicating Causes for FM: " & intFMRecord & " (OP: " & bytOPNo & ")"
                            Application.DoEvents()

                            ' Each copied cause points to both the new step and the new failure
                            ' mode, not to the source ones.
                            rsCauses2.Fields("OPRecordID").Value = intNewOPRecordID     'new OP record
                            rsCauses2.Fields("FMRecordID").Value = intNewFMRecord     'new FM record

                            Dim fld5 As Field
                            For Each fld5 In rsCauses1.Fields
                                If (fld5.Name <> "OPRecordID") And
                                    (fld5.Name <> "FMRecordID") And
                                    (fld5.Name <> "RecordID") Then
                                    'OPRecordID and FMRecordID of the new record are set above
                                    If Not IsDBNull(fld5.Value) Then
                                        On Error Resume Next
                                        rsCauses2.Fields(fld5.Name).Value = fld5.Value
                                        On Error GoTo 0
                                    End If
                                End If
                            Next fld5

                            rsCauses2.Update()          'Copy done

                            rsCauses1.MoveNext()
                        Loop
                    End If

                    rsCauses1.Close()
                    rsCauses2.Close()

                    rsFModes1.MoveNext()
                Loop
            End If

            rsFModes1.Close()
            rsFModes2.Close()

            rsPFD.MoveNext()        'next OP is fetched
        Loop

        MsgBox("Successfully duplicated Part and PFD data.")
        'Close the recordset and the connections...
        If rsParts.State = 1 Then rsParts.Close()
        If rsPFD.State = 1 Then rsPFD.Close()
        If rsCopy.State = 1 Then rsCopy.Close()
        If rsElements1.State = 1 Then rsElements1.Close()
        If rsElements2.State = 1 Then rsElements2.Close()
        If rsCP1.State = 1 Then rsCP1.Close()
        If rsCP2.State = 1 Then rsCP2.Close()
        If rsFModes1.State = 1 Then rsFModes1.Close()
        If rsFModes2.State = 1 Then rsFModes2.Close()
        If rsCauses1.State = 1 Then rsCauses1.Close()
        If rsCauses2.State = 1 Then rsCauses2.Close()

        '------------------------------------------
        If CN1.State = 1 Then CN1.Close()
        If CN2.State = 1 Then CN2.Close()
        If CN4.State = 1 Then CN4.Close()
        If CN5.State = 1 Then CN5.Close()
        If CN6.State = 1 Then CN6.Close()

        pnlDuplicate.Visible = False

        lblMsgPanel3.Text = "Part successfully duplicated with all documents from : " & mPartID & " to " & strNewPartID

        'REFRESH to show the new part (no matter which one is selected)
        FilllstParts()

    End Sub

#End Region

End Class
