Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Threading.Timer
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the failure mode whose AutoRecordNo is in SelectedFMRecord1 into a new FModes row
    ''' under the same operation, then refreshes lstFM1; any error is reported in a message box.
    ''' </summary>
    Private Sub cmdDuplicateFM_Click(sender As Object, e As EventArgs) Handles cmdDuplicateFM.Click
        Try
            Dim rsFModes2 As New ADODB.Recordset
            Dim SQLString As String = ""

            ConnectCN5()
            ' SelectedFMRecord1 must hold an existing AutoRecordNo; a zero or stale value finds no
            ' row and the method exits at the EOF check.
            QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord1
            ' Cursor type 1 and lock type 3 are the ADODB keyset cursor and optimistic lock, which
            ' give a recordset that can be updated.
            rsFModes1.Open(QueryString, CN5, 1, 3)
            If rsFModes1.EOF Then
                Exit Sub
            Else
                rsFModes1.MoveFirst()
            End If
            ' Initialize the Recordset
            SQLString = "SELECT * FROM FModes WHERE 1=0"
            ' WHERE 1=0 matches no rows, so this opens the FModes columns as an empty set that
            ' AddNew can extend without loading existing records.
            rsFModes2.Open(SQLString, CN5, 1, 3) ' Adjust cursor and lock types as necessary
            ' Add a new blank record
            rsFModes2.AddNew()
            ' Set the FieldsToCopy with a With statement
            With rsFModes2
                ' Only non-null source fields are copied, and null ones are left to the table's
                ' defaults. AutoRecordNo is never copied, so the new row gets its own key.
                If Not (IsDBNull(rsFModes1.Fields("OPRecordID").Value)) Then .Fields("OPRecordID").Value = rsFModes1.Fields("OPRecordID").Value
                ' The suffix marks the copy in the list; for example, "Burr on edge" becomes "Burr
                ' on edge[Duplicate]", with no space added.
                If Not (IsDBNull(rsFModes1.Fields("FM").Value)) Then .Fields("FM").Value = rsFModes1.Fields("FM").Value & "[Duplicate]"
                If Not (IsDBNull(rsFModes1.Fields("FEPlant").Value)) Then .Fields("FEPlant").Value = rsFModes1.Fields("FEPlant").Value
                If Not (IsDBNull(rsFModes1.Fields("FECustomer").Value)) Then .Fields("FECustomer").Value = rsFModes1.Fields("FECustomer").Value
                If Not (IsDBNull(rsFModes1.Fields("FEEndUser").Value)) Then .Fields("FEEndUser").Value = rsFModes1.Fields("FEEndUser").Value
                If Not (IsDBNull(rsFModes1.Fields("S1").Value)) Then .Fields("S1").Value = rsFModes1.Fields("S1").Value
                If Not (IsDBNull(rsFModes1.Fields("S2").Value)) Then .Fields("S2").Value = rsFModes1.Fields("S2").Value
                If Not (IsDBNull(rsFModes1.Fields("S3").Value)) Then .Fields("S3").Value = rsFModes1.Fields("S3").Value
                If Not (IsDBNull(rsFModes1.Fields("SCSymbolValue").Value)) Then .Fields("SCSymbolValue").Value = rsFModes1.Fields("SCSymbolValue").Value
                If Not (IsDBNull(rsFModes1.Fields("SCSymbolType").Value)) Then .Fields("SCSymbolType").Value = rsFModes1.Fields("SCSymbolType").Value
                If Not (IsDBNull(rsFModes1.Fields("SRatingV4").Value)) Then .Fields("SRatingV4").Value = rsFModes1.Fields("SRatingV4").Value

                ' UpdateBatch sends the pending AddNew to the database; nothing is written before
                ' this point.
                .UpdateBatch()
            End With
            rsFModes2.Close()
            ' State 1 is adStateOpen.
            If (rsFModes1.State = 1) Then
                rsFModes1.Close()   'if Recorset is open when ConnectCN re-deifned the Rs$
            End If
            ' The query is reopened from the source AutoRecordNo upward, in AutoRecordNo order;
            ' SelectedFMRecord1 is then read from the last row of that query.
            Dim cmdFM As New ADODB.Command
            cmdFM.ActiveConnection = CN5
            cmdFM.CommandText = "SELECT * FROM FModes WHERE AutoRecordNo>=? ORDER BY AutoRecordNo"
            cmdFM.Parameters.Append(cmdFM.CreateParameter("AutoRecordNo", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedFMRecord1))
            rsFModes1.Open(cmdFM, , 1, 3)
            rsFModes1.MoveLast()
            SelectedFMRecord1 = CInt(rsFModes1.Fields("AutoRecordNo").Value)
            isnewFMode = False
            ' With isnewFMode cleared, ShowCMDButtons works from an existing saved failure mode,
            ' and Panel41 is enabled again.
            ShowCMDButtons()
            Panel41.Enabled = True
            If (rsFModes1.State = 1) Then
                rsFModes1.Close()   'if Recorset is open when ConnectCN re-deifned the Rs$
                ' CN5 is closed only inside this branch, that is, only when rsFModes1 was still
                ' open.
                If (CN5.State = 1) Then CN5.Close()
            End If
            ' The message takes its text from txtFM as it stands now, not from the copied FM
            ' field.
            lblMessage2.Text = "One FM :(" & Trim(txtFM.Text) + ") for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " duplicated and saved successfully."
            ' lstFM1 is reloaded so that the new duplicate appears in it.
            PopulateLstFM1()
        Catch ex As Exception

            ' Handle the error
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try

    End Sub
    ''' <summary>
    ''' Copies the cause whose AutoRecordNo is in SelectedCauseRecord into a new FMCauses row, using
    ''' the same empty-set and AddNew pattern as cmdDuplicateFM_Click, then reloads the causes grid.
    ''' </summary>
    Private Sub cmdDuplicateFC_Click(sender As Object, e As EventArgs) Handles cmdDuplicateFC.Click
        Dim rsFMCauses1 As New ADODB.Recordset
        Dim SQLString As String = ""

        ConnectCN6()

        ' SelectedCauseRecord must hold an existing cause; if no row is found, the method exits at
        ' EOF without copying anything.
        QueryString = "SELECT * FROM FMCauses WHERE AutoRecordNo=" & SelectedCauseRecord
        rsFMCauses.Open(QueryString, CN6, 1, 3)
        If rsFMCauses.EOF Then
            Exit Sub
        Else
            rsFMCauses.MoveFirst()
        End If
        ' Initialize the Recordset
        SQLString = "SELECT * FROM FMCauses WHERE 1=0"
        ' The empty WHERE 1=0 set supplies the FMCauses columns for AddNew without reading any
        ' existing rows.
        rsFMCauses1.Open(SQLString, CN6, 1, 3) ' Adjust cursor and lock types as necessary
        ' Add a new blank record
        rsFMCauses1.AddNew()
        ' Set the FieldsToCopy with a With statement
        With rsFMCauses1
            If Not (IsDBNull(rsFMCauses.Fields("OPRecordID").Value)) Then .Fields("OPRecordID").Value = rsFMCauses.Fields("OPRecordID").Value
            ' OPRecordID and FMRecordID are copied, so the duplicate stays attached to the same
            ' operation and failure mode.
            If Not (IsDBNull(rsFMCauses.Fields("FMRecordID").Value)) Then .Fields("FMRecordID").Value = rsFMCauses.Fields("FMRecordID").Value
            ' This suffix is "[Duplicated]", not the "[Duplicate]" used for failure modes.
            If Not (IsDBNull(rsFMCauses.Fields("FC").Value)) Then .Fields("FC").Value = rsFMCauses.Fields("FC").Value & "[Duplicated]"
            If Not (IsDBNull(rsFMCauses.Fields("PC").Value)) Then .Fields("PC").Value = rsFMCauses.Fields("PC").Value
            If Not (IsDBNull(rsFMCauses.Fields("DC").Value)) Then .Fields("DC").Value = rsFMCauses.Fields("DC").Value
            If Not (IsDBNull(rsFMCauses.Fields("Opti_PC").Value)) Then .Fields("Opti_PC").Value = rsFMCauses.Fields("Opti_PC").Value
            If Not (IsDBNull(rsFMCauses.Fields("Opti_DC").Value)) Then .Fields("Opti_DC").Value = rsFMCauses.Fields("Opti_DC").Value
            If Not (IsDBNull(rsFMCauses.Fields("Opti_Respo").Value)) Then .Fields("Opti_Respo").Value = rsFMCauses.Fields("Opti_Respo").Value
            If Not (IsDBNull(rsFMCauses.Fields("Opti_Target").Value)) Then .Fields("Opti_Target").Value = rsFMCauses.Fields("Opti_Target").Value
            If Not (IsDBNull(rsFMCauses.Fields("ActionsTaken").Value)) Then .Fields("ActionsTaken").Value = rsFMCauses.Fields("ActionsTaken").Value
            ' Both the original and the revised S, O and D ratings are copied as they are, so the
            ' duplicate starts with the same risk values.
            If Not (IsDBNull(rsFMCauses.Fields("ORatingVer4").Value)) Then .Fields("ORatingVer4").Value = rsFMCauses.Fields("ORatingVer4").Value
            If Not (IsDBNull(rsFMCauses.Fields("DRatingVer4").Value)) Then .Fields("DRatingVer4").Value = rsFMCauses.Fields("DRatingVer4").Value
            If Not (IsDBNull(rsFMCauses.Fields("NewSRatingVer4").Value)) Then .Fields("NewSRatingVer4").Value = rsFMCauses.Fields("NewSRatingVer4").Value
            If Not (IsDBNull(rsFMCauses.Fields("NewORatingVer4").Value)) Then .Fields("NewORatingVer4").Value = rsFMCauses.Fields("NewORatingVer4").Value
            If Not (IsDBNull(rsFMCauses.Fields("NewDRatingVer4").Value)) Then .Fields("NewDRatingVer4").Value = rsFMCauses.Fields("NewDRatingVer4").Value
            .UpdateBatch()
        End With
        rsFMCauses1.Close()
        If (rsFMCauses.State = 1) Then
            rsFMCauses.Close()   'if Recorset is open when ConnectCN re-deifned the Rs$
        End If
        ' The query is reopened from the source AutoRecordNo upward, in AutoRecordNo order, and
        ' SelectedCauseRecord is read from its last row.
        Dim cmdFC As New ADODB.Command
        cmdFC.ActiveConnection = CN6
        cmdFC.CommandText = "SELECT * FROM FMCauses WHERE AutoRecordNo>=? ORDER BY AutoRecordNo"
        cmdFC.Parameters.Append(cmdFC.CreateParameter("AutoRecordNo", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, SelectedCauseRecord))
        rsFMCauses.Open(cmdFC, , 1, 3)
        rsFMCauses.MoveLast()
        SelectedCauseRecord = CInt(rsFMCauses.Fields("AutoRecordNo").Value)
        lblMessage3.Text = "One cause  :(" & Trim(txtFC.Text) + ") for FM=" & SelectedFM2 & ";  Op No.: " & SelectedOPNo3 & " and PatId=" & mPartID & " duplicated and saved successfully."
        isNewFC = False
        ShowCMDButtons()
        If (rsFMCauses.State = 1) Then
            rsFMCauses.Close()   'if Recorset is open when ConnectCN re-deifned the Rs$
        End If
        ' CN6 is closed whether or not rsFMCauses was open at this point.
        If (CN6.State = 1) Then CN6.Close()
        ' The grid is cleared and then filled again from the database, so it includes the new row.
        CleargridCauses()
        FillgridCauses()

    End Sub
    Private Sub cmbReasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReasons.SelectedIndexChanged
        ' Only index 0 fills in a scope; any other reason leaves txtScope as the user typed it.
        If cmbReasons.SelectedIndex = 0 Then
            txtScope.Text = "Complete FMEA"
        End If
    End Sub
    ''' <summary>
    ''' All three rating combo boxes call CalculateRPN2, so txtNewRPN follows any change to
    ''' severity, occurrence or detection.
    ''' </summary>
    Private Sub cmbNewSRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewSRatingV4.SelectedIndexChanged
        CalculateRPN2()
    End Sub
    Private Sub cmbNewORating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewORatingV4.SelectedIndexChanged
        CalculateRPN2()
    End Sub
    Private Sub cmbNewDRating_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNewDRatingV4.SelectedIndexChanged
        CalculateRPN2()
    End Sub
    ''' <summary>
    ''' Works out the revised risk priority number from the three new-rating combo boxes and shows
    ''' it in txtNewRPN, or "?" while any rating is missing.
    ''' </summary>
    Sub CalculateRPN2()
        If cmbNewSRatingV4.SelectedIndex >= 0 Then
            ' The SelectedIndex is taken as the rating itself, so index 0 counts as unrated, and
            ' -1 (nothing selected) is also turned into 0.
            MaxSeverity = cmbNewSRatingV4.SelectedIndex
        Else
            MaxSeverity = 0
        End If
        If cmbNewORatingV4.SelectedIndex >= 0 Then
            Occurrence = cmbNewORatingV4.SelectedIndex
        Else
            Occurrence = 0
        End If
        If cmbNewDRatingV4.SelectedIndex >= 0 Then
            Detection = cmbNewDRatingV4.SelectedIndex
        Else
            Detection = 0
        End If
        'Calculate the RPN
        If MaxSeverity > 0 AndAlso Occurrence > 0 AndAlso Detection > 0 Then
            ' CInt makes the product an Integer. Byte * Byte stays Byte and would overflow above
            ' 255, for example 10 * 10 * 10 = 1000.
            RPN = CInt(MaxSeverity) * Occurrence * Detection
            txtNewRPN.Text = RPN
        Else
            ' "?" tells the user the RPN is incomplete, so it is not confused with a real value of
            ' zero.
            txtNewRPN.Text = "?"
        End If
    End Sub
    ''' <summary>
    ''' Loads the special-characteristic marks from SpChr into cmbSCMark, with "None" first and one
    ''' tagged item per row, then selects index 0. Errors are shown in a message box.
    ''' </summary>
    Sub FillcmbSCMark()
        Try
            ' Check if the Recordset rsSCMark is open and close it if necessary
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then
                rsSCMark.Close()
                If CN8.State = ObjectStateEnum.adStateOpen Then
                    CN8.Close()
                End If
            End If
            ' Connect to the database
            ConnectCN8()
            ' Open the Recordset
            rsSCMark.Open("select * from SpChr", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The list is cleared and "None" added even for an empty table, so index 0 always
            ' exists for the resets that select it.
            cmbSCMark.Items.Clear()
            ' "None" sits at index 0, which cmbSCMark_SelectedIndexChanged treats as no mark;
            ' every later item is a ComboBoxItemWithTag.
            cmbSCMark.Items.Add("None")
            ' Check if the Recordset contains any records
            If rsSCMark.RecordCount = 0 Then Return
            ' Move to the first record
            rsSCMark.MoveFirst()
            ' Loop through the records and add to ComboBox
            Do While Not rsSCMark.EOF
                ' Rows with a null Description are skipped. In a row that is kept, a null
                ' SymbolType or SymbolValue makes CByte or CStr throw, which reaches the Catch
                ' with the list only partly filled.
                If Not IsDBNull(rsSCMark.Fields("Description").Value) Then
                    ' Create a ComboBoxItemWithTag object and add it to the ComboBox
                    Dim description As String = CStr(rsSCMark.Fields("Description").Value)
                    Dim symbolType As Byte = CByte(rsSCMark.Fields("SymbolType").Value)
                    Dim symbolValue As String = CStr(rsSCMark.Fields("SymbolValue").Value)
                    Dim item As New ComboBoxItemWithTag(description, symbolType, symbolValue)
                    cmbSCMark.Items.Add(item)
                End If
                ' Move to the next record
                rsSCMark.MoveNext()
            Loop
            ' Select the first item in the ComboBox (if it has any items)
            If cmbSCMark.Items.Count > 0 Then
                ' Clear left the index at -1, so setting it to 0 raises SelectedIndexChanged,
                ' which blanks lblSCMark.
                cmbSCMark.SelectedIndex = 0
            End If
            ' Clean up
            If rsSCMark.State = ObjectStateEnum.adStateOpen Then
                rsSCMark.Close()
                If CN8.State = ObjectStateEnum.adStateOpen Then
                    CN8.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    'when the combobox changed : populate the Label to draw the selectec special charac
    Private Sub cmbSCMark_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSCMark.SelectedIndexChanged
        ' Assume "Arial Unicode MS" font is installed on your machine
        lblSCMark.Font = New Font("Arial Unicode MS", lblSCMark.Font.Size)
        lblSCMark.Text = "" ' Reset the text
        ' Index 0 is "None". The cast is tried only for later items, all of which FillcmbSCMark
        ' adds as ComboBoxItemWithTag.
        If (cmbSCMark.SelectedIndex > 0) Then
            Dim selectedItem As ComboBoxItemWithTag = CType(cmbSCMark.SelectedItem, ComboBoxItemWithTag)
            If selectedItem IsNot Nothing Then

                ' SymbolType 0 shows SymbolValue as literal text, and 1 parses it as a decimal
                ' Unicode code point, so "65" shows "A". Any other type leaves the label blank.
                If selectedItem.SymbolType = 0 Then ' Text
                    lblSCMark.Text = selectedItem.Description & " (" & selectedItem.SymbolValue & ")"
                ElseIf selectedItem.SymbolType = 1 Then ' Unicode Scalar Value
                    Dim scalarValue As Integer
                    If Integer.TryParse(selectedItem.SymbolValue, scalarValue) Then
                        lblSCMark.Text = selectedItem.Description & " (" & ChrW(scalarValue) & ")"
                    Else
                        ' If SymbolValue does not parse as an integer, a placeholder is shown in
                        ' place of the symbol.
                        lblSCMark.Text = selectedItem.Description & " (Invalid Symbol Value)"
                    End If

                End If
            End If
        ElseIf (cmbSCMark.SelectedIndex = 0) Then '(None is selected
            lblSCMark.Text = "" 'make it blank

        End If

    End Sub
    ''' <summary>
    ''' Puts CFT Name values, in table order, onto checkboxes cbCFT1 to cbCFT22 in pnlCFT, showing
    ''' the boxes that get a name and hiding the rest.
    ''' </summary>
    Private Sub PopulatePnlCFT()
        Try
            ' Ensure the recordset is not already open
            If rsCFT.State = CInt(ObjectStateEnum.adStateOpen) Then rsCFT.Close()
            ConnectCN8()
            rsCFT.Open("select * from CFT ", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' Check if the Recordset contains any records
            If rsCFT.RecordCount = 0 Then
                ' An empty CFT table returns here and leaves the checkboxes as they were.
                Return
            Else
                rsCFT.MoveFirst()
            End If
            For count As Integer = 1 To 22
                Dim checkboxName As String = "cbCFT" & count.ToString()
                ' Controls(name) looks only at pnlCFT's direct children; a box not found there is
                ' skipped and uses up no row, so that row goes to the next box that is found.
                Dim checkbox = TryCast(pnlCFT.Controls(checkboxName), CheckBox)
                If checkbox IsNot Nothing Then
                    ' Once the rows run out, the remaining boxes are hidden; any rows after the
                    ' 22nd are never shown.
                    If Not rsCFT.EOF Then ' Make sure there are more rows
                        ' Convert retrieved value to a String, handling potential DBNull
                        Dim checkboxText As String = ""
                        If Not IsDBNull(rsCFT.Fields("Name").Value) Then
                            checkboxText = rsCFT.Fields("Name").Value.ToString()
                        End If
                        ' A null or empty name hides its box but still uses up that row.
                        If String.IsNullOrEmpty(checkboxText) Then
                            checkbox.Visible = False
                        Else
                            checkbox.Text = checkboxText
                            checkbox.Visible = True
                        End If
                        rsCFT.MoveNext() ' Move to the next record
                    Else
                        checkbox.Visible = False
                    End If
                End If
            Next
            If (rsCFT.State = 1) Then
                rsCFT.Close()   'if Recorset is open when ConnectCN re-deifned the Rs$
                If (CN8.State = 1) Then CN8.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error populating checkboxes: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the text of every checked CFT box into txtCFT, then unchecks all of them and hides
    ''' the panel.
    ''' </summary>
    Private Sub cmdClosepnlCFT_Click(sender As Object, e As EventArgs) Handles cmdClosepnlCFT.Click
        Try
            Dim selectedCause As String = ""

            ' Traverse through checkboxes in the panel to find the selected one
            For i As Integer = 1 To 22
                ' Find with True also searches nested containers, unlike the direct lookup in
                ' PopulatePnlCFT.
                Dim cb As CheckBox = CType(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)
                If cb IsNot Nothing AndAlso cb.Checked Then
                    If selectedCause <> "" Then selectedCause &= ", "
                    selectedCause &= cb.Text
                End If
            Next
            ' Update the txtCFT textbox
            If txtCFT.Text = "" Then
                ' Example: with txtCFT set to "Quality" and "Production" and "Maintenance"
                ' checked, the result is "Quality, Production, Maintenance"; names already present
                ' are added again.
                txtCFT.Text = selectedCause
            ElseIf selectedCause <> "" Then
                txtCFT.Text &= ", " & selectedCause
            End If
            ' Unselect all checkboxes in the CFT Panel
            For i As Integer = 1 To 22
                ' Unchecking every box means the panel opens next time with nothing checked, so
                ' earlier choices are not added a second time.
                Dim cb As CheckBox = CType(pnlCFT.Controls.Find("cbCFT" & i, True).FirstOrDefault(), CheckBox)
                If cb IsNot Nothing Then
                    cb.Checked = False
                End If
            Next
            ' Hide the panel
            pnlCFT.Visible = False
        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")
        End Try
    End Sub
    Private Sub cmdShowPnlCFT_Click(sender As Object, e As EventArgs) Handles cmdShowPnlCFT.Click
        ' The panel is sized from Panel12; for example, a Panel12 of 400 by 1000 gives 380 high by
        ' 650 wide, with the Double results rounded when assigned to the Integer properties.
        pnlCFT.Top = 10
        pnlCFT.Height = Panel12.Height * 0.95
        pnlCFT.Left = 36
        pnlCFT.Width = Panel12.Width * 0.65

        pnlCFT.Visible = True
        ' Bring pnlCFT to the front 
        pnlCFT.BringToFront()


    End Sub
    ''' <summary>
    ''' Lists the process steps of the part in SelectedPartRecord, ordered by opno. Each entry is an
    ''' OPNoItem that carries the displayed OPNo and its AutoRecordNo.
    ''' </summary>
    Sub PopulateLstOP2()
        ConnectCN2()
        Dim OPq As String
        OPq = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        Dim OPRs As ADODB.Recordset
        OPRs = New ADODB.Recordset
        OPRs.Open(OPq, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' The list is cleared even when no rows come back, so a part with no process steps shows
        ' an empty list.
        lstOP2.Items.Clear()
        If (OPRs.EOF = False) Then
            OPRs.MoveFirst()
            Do While (OPRs.EOF = False)
                Dim OPNoItem1 As New OPNoItem
                OPNoItem1.OPNo = OPRs.Fields("OPNo").Value.ToString() ' Displayed text
                OPNoItem1.AutoRecordNo = OPRs.Fields("AutoRecordNo").Value ' AutoRecordNo
                lstOP2.Items.Add(OPNoItem1)
                OPRs.MoveNext()
            Loop
        End If
        OPRs.Close()
        OPRs = Nothing
    End Sub
    Private Sub lstOP2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOP2.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, for example right after lstOP2 is cleared.
        If (lstOP2.SelectedIndex <> -1) Then
            Dim selectedItem As OPNoItem = CType(lstOP2.SelectedItem, OPNoItem)
            ' SelectedOPNo2 is an Integer, so the item's OPNo must convert to a whole number.
            SelectedOPNo2 = selectedItem.OPNo ' Actual OpNo number
            SelectedOPRecord2 = selectedItem.AutoRecordNo ' AutoRecordNumber

            Panel31.Enabled = True
            lstFM1.Enabled = True
            lblMessage2.Text = "OP: " & SelectedOPNo2 & " for Part ID: " & mPartID

            'Populate list of Failure Modes for the Selected Op: SelectedOPNumber
            lstFM1.Items.Clear()
            ' SelectedOPRecord2 and SelectedOPNo2 are set before PopulateLstFM1 refills the
            ' cleared failure-mode list for this operation.
            PopulateLstFM1()

        Else
            lblMessage2.Text = "You clicked on an empty record."
            ' Disabling Panel31 and lstFM1 blocks failure-mode work until an operation is
            ' selected.
            Panel31.Enabled = False
            lstFM1.Enabled = False
        End If
    End Sub

End Class
