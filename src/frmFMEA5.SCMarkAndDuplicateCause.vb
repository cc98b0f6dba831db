Imports ADODB
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Element types as stored in Elements.ElementType (see FillgridElements).
    ''' </summary>
    Enum FCType As Byte
        Man = 1
        Material = 2
        Machine = 3
        Method = 4
        Environment = 5
    End Enum

    ''' <summary>
    ''' SCSymbolType as stored by cmdSaveFM/cmdSaveFC: 1 = text as it is, 2 = decimal character code.
    ''' </summary>
    Enum SCSymbol As Byte
        Text = 1
        Windings = 2
    End Enum

    ''' <summary>
    ''' Opti_Status as stored: the index of cmbStatus.
    ''' </summary>
    Enum FMStatus As Byte
        Open = 0
        DecisionPending = 1
        ImpPending = 2
        Completed = 3
        NotImplemented = 4
    End Enum

    ''' <summary>
    ''' Loads the special-characteristic marks from SpChr into cmbSCMark, with "None" first and one
    ''' tagged item per row, then selects index 0.
    ''' </summary>
    Sub FillcmbSCMark()
        Try
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then rsSCMark.Close()
            ConnectCN8()
            rsSCMark.Open("select * from SpChr", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The designer's plain strings are replaced even when SpChr is empty, so every item
            ' after "None" is a ComboBoxItemWithTag, as cmbSCMark_SelectedIndexChanged and the
            ' save routines expect.
            cmbSCMark.Items.Clear()
            cmbSCMark.Items.Add("None")
            Do While Not rsSCMark.EOF
                If Not IsDBNull(rsSCMark.Fields("Description").Value) Then
                    Dim description As String = CStr(rsSCMark.Fields("Description").Value)
                    Dim symbolType As Byte = CByte(rsSCMark.Fields("SymbolType").Value)
                    Dim symbolValue As String = CStr(rsSCMark.Fields("SymbolValue").Value)
                    cmbSCMark.Items.Add(New ComboBoxItemWithTag(description, symbolType, symbolValue))
                End If
                rsSCMark.MoveNext()
            Loop
            cmbSCMark.SelectedIndex = 0
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then
                rsSCMark.Close()
                If CN8.State = ObjectStateEnum.adStateOpen Then CN8.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the cause's S/C mark list (cmbSCMark3) the same items FillcmbSCMark put in cmbSCMark.
    ''' </summary>
    Sub FillcmbSCMark3()
        cmbSCMark3.Items.Clear()
        For Each item As Object In cmbSCMark.Items
            cmbSCMark3.Items.Add(item)
        Next
        If cmbSCMark3.Items.Count > 0 Then cmbSCMark3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies the selected cause into a new FMCauses row of the same failure mode (FC gets the
    ''' suffix "[Duplicated]"), selects the copy and reloads the causes grid.
    ''' </summary>
    Private Sub cmdDuplicateFC_Click(sender As Object, e As EventArgs) Handles cmdDuplicateFC.Click
        Try
            If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Or isNewFC = True Or SelectedCauseRecord = 0 Then
                MsgBox("Pl select a cause to duplicate")
                Exit Sub
            End If
            If rsFMCauses.State = 1 Then rsFMCauses.Close()
            ConnectCN6()
            Dim cmdCause As New ADODB.Command
            cmdCause.ActiveConnection = CN6
            cmdCause.CommandText = "SELECT * FROM FMCauses WHERE AutoRecordNo = ?"
            cmdCause.Parameters.Append(cmdCause.CreateParameter("AutoRecordNo", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedCauseRecord))
            rsFMCauses.Open(cmdCause, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsFMCauses.EOF Then
                rsFMCauses.Close()
                Exit Sub
            End If
            rsFMCauses.MoveFirst()

            Dim rsFMCauses1 As New ADODB.Recordset
            rsFMCauses1.Open("SELECT * FROM FMCauses WHERE 1=0", CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsFMCauses1.AddNew()
            For Each fieldName As String In {"OPRecordID", "FMRecordID", "FC", "PC", "DC", "ORating", "DRating", "Opti_PC", "Opti_DC",
                    "Opti_Respo", "Opti_Target", "Opti_Status", "ActionsTaken", "CompletionDate", "Remarks", "NewSRating",
                    "NewORating", "NewDRating", "SCSymbolType", "SCSymbolValue"}
                If Not IsDBNull(rsFMCauses.Fields(fieldName).Value) Then rsFMCauses1.Fields(fieldName).Value = rsFMCauses.Fields(fieldName).Value
            Next
            rsFMCauses1.Fields("FC").Value = rsFMCauses.Fields("FC").Value & "[Duplicated]"
            rsFMCauses1.UpdateBatch(AffectEnum.adAffectAll)
            ' The copy's own AutoRecordNo becomes the selection, so a later Save edits the copy.
            SelectedCauseRecord = rsFMCauses1.Fields("AutoRecordNo").Value
            rsFMCauses1.Close()
            rsFMCauses.Close()
            If CN6.State = 1 Then CN6.Close()

            lblMessage3.Text = "One cause  :(" & Trim(txtFC.Text) & ") for FM=" & SelectedFM2 & ";  Op No.: " & SelectedOPNo3 & " and PatId=" & mPartID & " duplicated and saved successfully."
            isNewFC = False
            ShowCMDButtons()
            CleargridCauses()
            FillgridCauses()
            ShowSelectedCause()
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
End Class
