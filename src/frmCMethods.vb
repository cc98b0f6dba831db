''' <summary>
''' Keeps the ControlMethods table and the list box in step: every handler opens the shared
''' recordset afresh, reads or writes it, closes it, and then reloads the list through
''' FillLstCMethods. The isNewCMethod flag decides whether Save adds a row or edits the row whose
''' AutoRecordNo is held in SelectedCMRecord.
''' </summary>
Public Class frmCMethods

    ''' <summary>
    ''' True means Save appends a row and Delete does nothing. False means both act on
    ''' SelectedCMRecord. Selecting a list item or completing a Save sets it to False, while Add New
    ''' and DefaultValues set it back to True.
    ''' </summary>
    Private isNewCMethod As Boolean = True
    ''' <summary>
    ''' A single recordset is reused by every handler. Each one closes it if it is still open (State
    ''' 1) before reopening, so an earlier Exit Sub that left it open does no harm.
    ''' </summary>
    Private rsCMethod As New ADODB.Recordset
    ''' <summary>
    ''' Holds the AutoRecordNo of the chosen row. It is -1 when nothing is selected or when the
    ''' row's key was null.
    ''' </summary>
    Private SelectedCMRecord As Integer
    Private SelectedCMName As String

    ''' <summary>
    ''' Order matters here. The list must be filled before DefaultValues runs, because DefaultValues
    ''' blanks the status labels that ShowCMDButtons has just set, so the form opens with an empty
    ''' status.
    ''' </summary>
    Private Sub frmCFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        FillLstCMethods()
        DefaultValues()
    End Sub
    ''' <summary>
    ''' Resets the form to new-record mode and stretches Label1 across the top of the panel as a
    ''' title bar.
    ''' </summary>
    Public Sub DefaultValues()
        isNewCMethod = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your own Conteol methods"
        lblNote.BorderStyle = BorderStyle.None
        lblTotalRecords.BorderStyle = BorderStyle.None
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
    End Sub

    ''' <summary>
    ''' The only place that ties the Delete button to the mode, so a new, unsaved entry can never be
    ''' deleted.
    ''' </summary>
    Public Sub ShowCMDButtons()
        If isNewCMethod = True Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewCMethod = True
        ShowCMDButtons()
        ' Clearing the box together with setting the flag means the next Save appends a row
        ' instead of overwriting the selection.
        txtName.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try ' Check if the text box is empty
            ' The check runs on the trimmed text, so a name made only of spaces is rejected too.
            If Trim(txtName.Text) = "" Then
                lblStatus.Text = "Pl enter Control Method name."
                Exit Sub
            End If

            If rsCMethod.State = 1 Then rsCMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from ControlMethods"
            ' The numbers 1 and 3 are the ADODB keyset cursor and optimistic lock, which give an
            ' accurate RecordCount and allow AddNew, Find and Delete on the open rows.
            rsCMethod.Open(QueryString, CN8, 1, 3)

            ' The 22-row cap is checked only for additions, so renaming still works on a full
            ' table. For example, with 21 rows a new one is accepted and makes 22, and the next
            ' add is refused.
            If isNewCMethod = True And rsCMethod.RecordCount >= 22 Then
                MsgBox("You cannot add more than 22 Control Methods.")
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
                Exit Sub
            End If

            If isNewCMethod = False Then
                If rsCMethod.RecordCount > 0 Then
                    rsCMethod.MoveFirst()
                    ' Find searches forward from the current row, so MoveFirst is needed to make
                    ' the whole table searchable. If no row matches, the cursor ends at EOF.
                    rsCMethod.Find("AutoRecordNo=" & SelectedCMRecord)
                    If rsCMethod.EOF = True Then
                        MsgBox("No record")
                        rsCMethod.Close()
                        If CN8.State = 1 Then CN8.Close()
                        Exit Sub
                    End If
                End If
            Else
                If isNewCMethod = True Then rsCMethod.AddNew()
            End If

            ' Set field values
            If Not txtName.Text = "" Then rsCMethod.Fields("Name").Value = Trim(txtName.Text)

            ' This writes the pending AddNew or edit to the table. An exception here lands in the
            ' Catch, and the list is not refreshed.
            rsCMethod.UpdateBatch()
            If isNewCMethod = True Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsCMethod.RecordCount
                ' Reads back the key of the row just added, taking it to be the last one. Storing
                ' it means a second Save edits this row instead of adding a duplicate.
                rsCMethod.MoveLast()
                SelectedCMRecord = CInt(Val(rsCMethod.Fields("AutoRecordNo").Value))
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsCMethod.RecordCount
            End If

            If rsCMethod.State = 1 Then
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

            ' After any successful save the form stays in edit mode on the saved row, so Delete
            ' becomes available at once.
            isNewCMethod = False
            ShowCMDButtons()
            Dim savedRecord As Integer = SelectedCMRecord
            FillLstCMethods()
            SelectedCMRecord = savedRecord
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the list from scratch. Each item carries the row's name as its display text and its
    ''' AutoRecordNo as its tag, and the selection handler later reads both back.
    ''' </summary>
    Public Sub FillLstCMethods()
        Try
            If rsCMethod.State = 1 Then rsCMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from ControlMethods"
            rsCMethod.Open(QueryString, CN8, 1, 3)

            ' An empty table clears the list and returns early. That path closes the recordset and
            ' the connection itself before returning.
            If rsCMethod.RecordCount = 0 Then
                lstCMethods.Items.Clear()
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
                Exit Sub
            End If

            lstCMethods.Items.Clear()
            rsCMethod.MoveFirst()
            Do While rsCMethod.EOF = False
                Dim recNo As Integer
                ' A null key becomes -1 and a null name becomes an empty string, so one bad row
                ' does not stop the whole list from loading.
                If IsDBNull(rsCMethod.Fields("AutoRecordNo").Value) = False Then
                    recNo = CInt(rsCMethod.Fields("AutoRecordNo").Value)

                Else
                    recNo = -1
                End If

                Dim itemName As String
                If IsDBNull(rsCMethod.Fields("Name").Value) = False Then
                    itemName = rsCMethod.Fields("Name").Value.ToString()
                Else
                    itemName = ""
                End If

                Dim item As New ItemWithTag(itemName, recNo)
                lstCMethods.Items.Add(item)

                rsCMethod.MoveNext()

            Loop
            ' The connection is closed only when the recordset was open, and both are closed once
            ' the list is built.
            If rsCMethod.State = 1 Then
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error populating lstCFT: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This is the only way into edit mode. It copies the item's tag and text into the selection
    ''' fields and puts the name in the box for renaming.
    ''' </summary>
    Private Sub lstCMethods_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCMethods.SelectedIndexChanged
        If lstCMethods.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = DirectCast(lstCMethods.SelectedItem, ItemWithTag)
            SelectedCMRecord = selectedItem.Tag
            SelectedCMName = selectedItem.DisplayText
            isNewCMethod = False
            ShowCMDButtons()
            txtName.Text = SelectedCMName
        Else
            ' When the selection clears, the stored key becomes -1, but the mode and the text box
            ' are left unchanged.
            SelectedCMRecord = -1
            SelectedCMName = ""
        End If
    End Sub


    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            ' Returns at once in new mode or when the stored key is 0, before asking the user
            ' anything.
            If isNewCMethod = True Or SelectedCMRecord = 0 Then Exit Sub
            If MsgBox("Are you sure to delete selected record?", vbYesNo) = vbNo Then Exit Sub

            If rsCMethod.State = 1 Then rsCMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from ControlMethods"
            rsCMethod.Open(QueryString, CN8, 1, 3)

            If rsCMethod.RecordCount = 0 Then
                MsgBox("No records in database for deletion.", vbExclamation)
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
                Exit Sub
            End If
            rsCMethod.MoveFirst()
            ' Deletes the row matched by key after rewinding to the first row, just as Save does
            ' when editing.
            rsCMethod.Find("AutoRecordNo=" & SelectedCMRecord)

            If rsCMethod.EOF = False Then
                rsCMethod.Delete()
            Else
                MsgBox("Record not found.", vbExclamation)
            End If
            lblTotalRecords.Text = "After deleting, total Recirds= " & rsCMethod.RecordCount
            If rsCMethod.State = 1 Then
                rsCMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

            ' After reloading, PerformClick runs cmdNew_Click, which switches to new mode and
            ' empties the text box, so the deleted name cannot be saved again as an edit.
            FillLstCMethods()
            cmdNew.PerformClick()
            ShowCMDButtons()
        Catch ex As Exception
            MessageBox.Show("Error populating lstCFT: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Existing rows are overwritten in table order with the standard names, and any missing rows
    ''' are then appended until there are 22. For example, with 5 rows, rows 1 to 5 get names 1 to 5
    ''' and 17 rows are added for names 6 to 22. With 30 rows, the first 22 are renamed and rows 23
    ''' to 30 keep their names.
    ''' </summary>
    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        Try
            If MsgBox("This action will replace list of control method defiend by you, if any. Are you sure to load default values?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            If rsCMethod.State = 1 Then rsCMethod.Close()
            Module1.ConnectCN8()
            Dim strQuery As String = "select * from ControlMethods"
            rsCMethod.Open(strQuery, CN8, 1, 3)
            Dim i As Byte = 1
            Dim methodExample As String = ""

            If rsCMethod.RecordCount > 0 Then
                rsCMethod.MoveFirst()
                ' The counter i is shared by both loops, so the second loop picks up at the first
                ' name that the existing rows did not cover.
                While rsCMethod.EOF = False And i <= 22
                    Select Case i
                        Case 1
                            methodExample = "Incoming Inspection"
                        Case 2
                            methodExample = "Supplier audit"
                        Case 3
                            methodExample = "Supplier QMS certification"
                        Case 4
                            methodExample = "Third Party Test Cert (Supplier)"
                        Case 5
                            methodExample = "In-process Inspection"
                        Case 6
                            methodExample = "Patrol inspection"
                        Case 7
                            methodExample = "First off/ Last off Inspection"
                        Case 8
                            methodExample = "First Article Inspection (FAI)"
                        Case 9
                            methodExample = "Setup Approval"
                        Case 10
                            methodExample = "Final Inspection"
                        Case 11
                            methodExample = "Pre-dispatch inspection"
                        Case 12
                            methodExample = "Third Party Inspection (Self)"
                        Case 13
                            methodExample = "Third Party Inspection (Customer)"
                        Case 14
                            methodExample = "Testing (Internal Lab)"
                        Case 15
                            methodExample = "Testing (Externall Lab)"
                        Case 16
                            methodExample = "Jigs, Fixtures & Periodic Checks"
                        Case 17
                            methodExample = "Process Capability Analysis (Cp, Cpk, Pp, Ppk)"
                        Case 18
                            methodExample = "Statistical Process Control (SPC)"
                        Case 19
                            methodExample = "Layered Process Audits (LPA)"
                        Case 20
                            methodExample = "Error Proofing"
                        Case 21
                            methodExample = "Work Instruction"
                        Case 22
                            methodExample = "SOP/ On Point Lesson"
                        ' Because both loops run only while i is at most 22, the Case Else branch
                        ' is never reached.
                        Case Else
                            methodExample = ""
                    End Select
                    rsCMethod.Fields("name").Value = methodExample
                    rsCMethod.Update()
                    rsCMethod.MoveNext()
                    i += 1
                End While
            End If

            ' This loop runs 22 minus the rewritten-row count times. It does not run at all when
            ' 22 or more rows already exist.
            While i <= 22
                Select Case i
                    Case 1
                        methodExample = "Incoming Inspection"
                    Case 2
                        methodExample = "Supplier audit"
                    Case 3
                        methodExample = "Supplier QMS certification"
                    Case 4
                        methodExample = "Third Party Test Cert (Supplier)"
                    Case 5
                        methodExample = "In-process Inspection"
                    Case 6
                        methodExample = "Patrol inspection"
                    Case 7
                        methodExample = "First off/ Last off Inspection"
                    Case 8
                        methodExample = "First Article Inspection (FAI)"
                    Case 9
                        methodExample = "Setup Approval"
                    Case 10
                        methodExample = "Final Inspection"
                    Case 11
                        methodExample = "Pre-dispatch inspection"
                    Case 12
                        methodExample = "Third Party Inspection (Self)"
                    Case 13
                        methodExample = "Third Party Inspection (Customer)"
                    Case 14
                        methodExample = "Testing (Internal Lab)"
                    Case 15
                        methodExample = "Testing (Externall Lab)"
                    Case 16
                        methodExample = "Jigs, Fixtures & Periodic Checks"
                    Case 17
                        methodExample = "Process Capability Analysis (Cp, Cpk, Pp, Ppk)"
                    Case 18
                        methodExample = "Statistical Process Control (SPC)"
                    Case 19
                        methodExample = "Layered Process Audits (LPA)"
                    Case 20
                        methodExample = "Error Proofing"
                    Case 21
                        methodExample = "Work Instruction"
                    Case 22
                        methodExample = "SOP/ On Point Lesson"
                    Case Else
                        methodExample = ""
                End Select
                rsCMethod.AddNew()
                rsCMethod.Fields("name").Value = methodExample
                rsCMethod.UpdateBatch()
                i += 1
            End While

            ' Only the recordset is closed here. FillLstCMethods reconnects on its own and closes
            ' the connection once it has loaded the list.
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
