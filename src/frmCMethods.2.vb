''' <summary>
''' Keeps a user-editable list of control method names in the ControlMethods table and lets the user
''' add, rename and delete entries, or reset them to a fixed set of 22 defaults. Every database
''' action uses the shared recordset rsCMethod on CN8. It closes the recordset if it is open, calls
''' ConnectCN8, opens "select * from ControlMethods", does its work, and then closes both the
''' recordset and the connection. After each change, FillLstCMethods reloads lstCMethods from the
''' table. Choosing a list item stores its AutoRecordNo in SelectedCMRecord and clears isNewCMethod,
''' and Save and Delete rely on these two fields to decide between inserting and updating, and to
''' find the target row.
''' </summary>
Public Class frmCMethods
    ''' <summary>
    ''' True means Save appends a new row and Delete does nothing. False means Save updates the row
    ''' whose AutoRecordNo equals SelectedCMRecord.
    ''' </summary>
    Dim isNewCMethod As Boolean = True
    ''' <summary>
    ''' One recordset is reused by every method, so each method closes it before reopening it with
    ''' its own query.
    ''' </summary>
    Dim rsCMethod As New ADODB.Recordset
    ''' <summary>
    ''' Holds the AutoRecordNo of the row being edited. It is 0 until a row is selected or saved,
    ''' and -1 after the list selection is cleared.
    ''' </summary>
    Dim SelectedCMRecord As Integer
    Dim SelectedCMName As String
    ''' <summary>
    ''' The list is filled before DefaultValues runs, so the form opens with all stored names shown
    ''' and in new-record mode.
    ''' </summary>
    Private Sub frmCFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        FillLstCMethods()
        DefaultValues()

    End Sub

    ''' <summary>
    ''' Resets the form to new-record mode and places the header label across the full width of
    ''' Panel1 at its top-left corner.
    ''' </summary>
    Sub DefaultValues()
        isNewCMethod = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your own Conteol methods"
        lblNote.BorderStyle = BorderStyle.None
        lblTotalRecords.BorderStyle = BorderStyle.None

        ' This replaces the "New Record Mode" text that ShowCMDButtons has just written, so the
        ' form first appears with an empty status.
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the current isNewCMethod state in the status label and in whether Delete is enabled,
    ''' so callers must set the flag before calling it.
    ''' </summary>
    Sub ShowCMDButtons()
        If isNewCMethod Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If
    End Sub

    
    ''' <summary>
    ''' Only the mode and the text box are reset. SelectedCMRecord keeps its old value, but Save
    ''' ignores it while isNewCMethod is True.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewCMethod = True
        ShowCMDButtons()
        txtName.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try
            If txtName.Text = "" Then
                lblStatus.Text = "Pl enter CFT Member name."
                Exit Sub
            End If


            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()

            End If

            ConnectCN8()
            QueryString = "select * from ControlMethods"
            rsCMethod.Open(QueryString, CN8, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' The limit of 22 applies only to inserts, so renaming is still allowed when the table
            ' is full. For example, with 22 rows, New followed by Save shows the message and
            ' closes both objects without adding anything.
            If isNewCMethod AndAlso rsCMethod.RecordCount >= 22 Then
                MsgBox("You cannot add more than 22 Control Methods.")
                rsCMethod.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
                Exit Sub
            End If

            ' In edit mode the target row is located by its key. Find searches forward from the
            ' current row, so MoveFirst makes it search the whole table, and it leaves EOF true
            ' when no row matches.
            If Not isNewCMethod Then
                If rsCMethod.RecordCount > 0 Then

                    rsCMethod.MoveFirst()
                    rsCMethod.Find("AutoRecordNo=" & SelectedCMRecord)

                    If rsCMethod.EOF Then
                        MsgBox("No record")
                        rsCMethod.Close()
                        If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
                        Exit Sub
                    End If

                End If
            End If

            ' AddNew makes the blank row current, so the Name assignment below goes into it rather
            ' than into the first existing row.
            If isNewCMethod Then
                rsCMethod.AddNew()

            End If

            If txtName.Text <> "" Then
                rsCMethod.Fields("Name").Value = Trim(txtName.Text)
            End If

            ' Writes the pending insert or edit to the table.
            rsCMethod.UpdateBatch()


            ' After an insert, the last row is read to get the generated AutoRecordNo. Storing it
            ' means a second Save click edits this row instead of adding a duplicate.
            If isNewCMethod Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsCMethod.RecordCount
                rsCMethod.MoveLast()
                SelectedCMRecord = Val(rsCMethod.Fields("AutoRecordNo").Value)
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsCMethod.RecordCount
            End If

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
            End If

            ' Switching to edit mode here is what makes the next Save update the row that was just
            ' saved.
            isNewCMethod = False
            ShowCMDButtons()
            ' Clearing lstCMethods inside FillLstCMethods can raise SelectedIndexChanged with no
            ' selection, which sets SelectedCMRecord to -1. Saving and restoring the value keeps
            ' the current row's key.
            Dim savedCMRecord As Integer = SelectedCMRecord
            FillLstCMethods()
            SelectedCMRecord = savedCMRecord

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Rebuilds lstCMethods with one ItemWithTag per row, in the order the recordset returns them.
    ''' Each item is built from the row's Name and AutoRecordNo, which the selection handler later
    ''' reads back as DisplayText and Tag.
    ''' </summary>
    Public Sub FillLstCMethods()
        Dim intID As Integer
        Dim strName As String
        Dim CMethodME As ItemWithTag

        Try

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()

            End If

            ConnectCN8()
            QueryString = "select * from ControlMethods"
            rsCMethod.Open(QueryString, CN8, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' With no rows the method returns here, after clearing the list and closing the
            ' recordset and connection.
            lstCMethods.Items.Clear()

            If rsCMethod.RecordCount = 0 Then
                rsCMethod.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
                Exit Sub
            End If

            rsCMethod.MoveFirst()
            Do Until rsCMethod.EOF

                ' A null key becomes -1 and a null name becomes an empty string, so every row
                ' still produces a list item.
                If Not IsDBNull(rsCMethod.Fields("AutoRecordNo").Value) Then
                    intID = rsCMethod.Fields("AutoRecordNo").Value
                Else
                    intID = -1
                End If

                If Not IsDBNull(rsCMethod.Fields("Name").Value) Then
                    strName = rsCMethod.Fields("Name").Value.ToString
                Else
                    strName = ""
                End If

                CMethodME = New ItemWithTag(strName, intID)
                lstCMethods.Items.Add(CMethodME)
                rsCMethod.MoveNext()

            Loop

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error populating lstCFT: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen item's key and name into the form state and the text box, then switches to
    ''' edit mode so Save updates that row and Delete is enabled.
    ''' </summary>
    Private Sub lstCMethods_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCMethods.SelectedIndexChanged


        If lstCMethods.SelectedItem IsNot Nothing Then
            Dim selectedCMItem As ItemWithTag
            selectedCMItem = CType(lstCMethods.SelectedItem, ItemWithTag)
            SelectedCMRecord = selectedCMItem.Tag
            SelectedCMName = selectedCMItem.DisplayText
            isNewCMethod = False
            ShowCMDButtons()
            txtName.Text = SelectedCMName
        Else
            SelectedCMRecord = -1
            SelectedCMName = ""
        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Try
            ' Nothing happens in new mode, or when no row has been selected or saved since the
            ' form loaded (key 0). A key of -1 passes this check and ends at "Record not found"
            ' below.
            If isNewCMethod Or SelectedCMRecord = 0 Then Exit Sub

            If MsgBox("Are you sure to delete selected record?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()
            End If

            ConnectCN8()
            QueryString = "select * from ControlMethods"

            rsCMethod.Open(QueryString, CN8, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If rsCMethod.RecordCount = 0 Then
                MsgBox("No records in database for deletion.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            rsCMethod.MoveFirst()

            ' Searches from the first row for the selected key. Only a matching row is deleted.
            rsCMethod.Find("AutoRecordNo=" & SelectedCMRecord)

            If Not rsCMethod.EOF Then
                rsCMethod.Delete()
            Else
                MsgBox("Record not found.", MsgBoxStyle.Exclamation)
            End If

            lblTotalRecords.Text = "After deleting, total Recirds= " & rsCMethod.RecordCount

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
            End If

            ' The list is reloaded from the table. PerformClick then runs cmdNew_Click, which
            ' returns the form to new mode and clears txtName.
            FillLstCMethods()
            cmdNew.PerformClick()
            ShowCMDButtons()

        Catch ex As Exception
            MessageBox.Show("Error populating lstCFT: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the stored names with the 22 built-in defaults. Existing rows are renamed in
    ''' recordset order, and rows are appended until 22 exist. For example, with 5 rows, rows 1–5
    ''' get defaults 1–5 and 17 rows are added for defaults 6–22. With 30 rows, the first 22 are
    ''' renamed, rows 23–30 keep their names, and nothing is added.
    ''' </summary>
    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        ' The counter never goes above 23, so a Byte is large enough.
        Dim countCMs As Byte
        Dim strSQLCMs As String
        Dim strCM As String

        Try

            If MsgBox("This action will replace list of control method defiend by you, if any. Are you sure to load default values?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            If rsCMethod.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsCMethod.Close()
            End If

            ConnectCN8()
            strSQLCMs = "select * from ControlMethods"

            rsCMethod.Open(strSQLCMs, CN8, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            countCMs = 1
            strCM = ""

            If rsCMethod.RecordCount > 0 Then
                rsCMethod.MoveFirst()

                ' Stops at the end of the existing rows or after the 22nd default, whichever comes
                ' first, and leaves countCMs at the next default position.
                Do Until rsCMethod.EOF Or countCMs > 22

                    Select Case countCMs
                        Case 1
                            strCM = "Incoming Inspection"
                        Case 2
                            strCM = "Supplier audit"
                        Case 3
                            strCM = "Supplier QMS certification"
                        Case 4
                            strCM = "Third Party Test Cert (Supplier)"
                        Case 5
                            strCM = "In-process Inspection"
                        Case 6
                            strCM = "Patrol inspection"
                        Case 7
                            strCM = "First off/ Last off Inspection"
                        Case 8
                            strCM = "First Article Inspection (FAI)"
                        Case 9
                            strCM = "Setup Approval"
                        Case 10
                            strCM = "Final Inspection"
                        Case 11
                            strCM = "Pre-dispatch inspection"
                        Case 12
                            strCM = "Third Party Inspection (Self)"
                        Case 13
                            strCM = "Third Party Inspection (Customer)"
                        Case 14
                            strCM = "Testing (Internal Lab)"
                        Case 15
                            strCM = "Testing (Externall Lab)"
                        Case 16
                            strCM = "Jigs, Fixtures & Periodic Checks"
                        Case 17
                            strCM = "Process Capability Analysis (Cp, Cpk, Pp, Ppk)"
                        Case 18
                            strCM = "Statistical Process Control (SPC)"
                        Case 19
                            strCM = "Layered Process Audits (LPA)"
                        Case 20
                            strCM = "Error Proofing"
                        Case 21
                            strCM = "Work Instruction"
                        Case 22
                            strCM = "SOP/ On Point Lesson"
                        Case Else
                            strCM = ""
                    End Select

                    rsCMethod.Fields("name").Value = strCM
                    ' Each renamed row is written as soon as its name is set, before the cursor
                    ' moves on.
                    rsCMethod.Update()

                    rsCMethod.MoveNext()
                    countCMs = countCMs + 1

                Loop

            End If

            ' Continues numbering from where the renaming loop stopped, so each default appears
            ' once. When 22 or more rows already exist, countCMs is 23 and this loop does not run.
            Do Until countCMs > 22

                Select Case countCMs
                    Case 1
                        strCM = "Incoming Inspection"
                    Case 2
                        strCM = "Supplier audit"
                    Case 3
                        strCM = "Supplier QMS certification"
                    Case 4
                        strCM = "Third Party Test Cert (Supplier)"
                    Case 5
                        strCM = "In-process Inspection"
                    Case 6
                        strCM = "Patrol inspection"
                    Case 7
                        strCM = "First off/ Last off Inspection"
                    Case 8
                        strCM = "First Article Inspection (FAI)"
                    Case 9
                        strCM = "Setup Approval"
                    Case 10
                        strCM = "Final Inspection"
                    Case 11
                        strCM = "Pre-dispatch inspection"
                    Case 12
                        strCM = "Third Party Inspection (Self)"
                    Case 13
                        strCM = "Third Party Inspection (Customer)"
                    Case 14
                        strCM = "Testing (Internal Lab)"
                    Case 15
                        strCM = "Testing (Externall Lab)"
                    Case 16
                        strCM = "Jigs, Fixtures & Periodic Checks"
                    Case 17
                        strCM = "Process Capability Analysis (Cp, Cpk, Pp, Ppk)"
                    Case 18
                        strCM = "Statistical Process Control (SPC)"
                    Case 19
                        strCM = "Layered Process Audits (LPA)"
                    Case 20
                        strCM = "Error Proofing"
                    Case 21
                        strCM = "Work Instruction"
                    Case 22
                        strCM = "SOP/ On Point Lesson"
                    Case Else
                        strCM = ""
                End Select

                ' Each missing default becomes a new row, and that row is written immediately with
                ' UpdateBatch.
                rsCMethod.AddNew()
                rsCMethod.Fields("name").Value = strCM
                rsCMethod.UpdateBatch()

                countCMs = countCMs + 1
            Loop

            ' Only the recordset is closed here. FillLstCMethods then reconnects and closes both
            ' the recordset and CN8 when it finishes.
            rsCMethod.Close()

            lstCMethods.Items.Clear()
            FillLstCMethods()

            MessageBox.Show("Values updated successfully!")


        Catch ex As Exception
            MessageBox.Show("Error populating lstCFT: " & ex.Message)
        End Try
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
