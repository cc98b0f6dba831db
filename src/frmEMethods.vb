''' <summary>
''' Keeps the EvaluationMethods table of 08.Define.mdb and the list box in step, in the manner of
''' frmCMethods: every handler opens the shared recordset afresh, reads or writes it, closes it, and
''' then reloads the list through FillLstEMethods. The control plan offers these names in cmbEMethods
''' and stores the chosen one in CP.EvMethod.
''' </summary>
Public Class frmEMethods

    ''' <summary>
    ''' True means Save appends a row and Delete does nothing. False means both act on
    ''' SelectedEMRecord.
    ''' </summary>
    Private isNewEMethod As Boolean = True
    ''' <summary>
    ''' Shared by every handler in this form, so each one checks State before reopening it, because
    ''' ADO refuses to open a recordset that is already open.
    ''' </summary>
    Private rsEMethod As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited, taken from the selected list item's tag or, after
    ''' adding a row, from the last row of the reopened table.
    ''' </summary>
    Private SelectedEMRecord As Integer
    Private SelectedEMName As String

    Private Sub frmEMethods_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        ' The list is filled before DefaultValues, so the form opens in new-record mode with every
        ' stored method already listed.
        FillLstEMethods()
        DefaultValues()
    End Sub

    Public Sub DefaultValues()
        isNewEMethod = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your own Evaluation methods"
        lblTotalRecords.BorderStyle = BorderStyle.None
        ' ShowCMDButtons above wrote "New Record Mode" here; blanking it afterwards means the form
        ' opens with an empty status line.
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
    End Sub

    ''' <summary>
    ''' Call this after every change of isNewEMethod so that the status text and the Delete button
    ''' match the mode.
    ''' </summary>
    Public Sub ShowCMDButtons()
        If isNewEMethod = True Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the mode and the name box change; SelectedEMRecord keeps its old value, which Save
    ''' ignores while isNewEMethod is True.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewEMethod = True
        ShowCMDButtons()
        txtName.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            ' A blank or all-space name stops here, before any connection is opened.
            If Trim(txtName.Text) = "" Then
                lblStatus.Text = "Pl enter Evaluation Method."
                Exit Sub
            End If

            If rsEMethod.State = 1 Then rsEMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from EvaluationMethods"
            ' Cursor type 1 (keyset) and lock type 3 (optimistic) give a usable RecordCount and
            ' allow Find, AddNew and UpdateBatch.
            rsEMethod.Open(QueryString, CN8, 1, 3)

            If isNewEMethod = False Then
                If rsEMethod.RecordCount > 0 Then
                    rsEMethod.MoveFirst()
                    ' Find searches forward from the current row, which is why MoveFirst comes
                    ' first; a miss leaves the recordset at EOF.
                    rsEMethod.Find("AutoRecordNo=" & SelectedEMRecord)
                    If rsEMethod.EOF = True Then
                        MsgBox("No record")
                        rsEMethod.Close()
                        If CN8.State = 1 Then CN8.Close()
                        Exit Sub
                    End If
                End If
            Else
                rsEMethod.AddNew()
            End If

            rsEMethod.Fields("Name").Value = Trim(txtName.Text)
            rsEMethod.UpdateBatch()
            If isNewEMethod = True Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsEMethod.RecordCount
                ' The AutoRecordNo is read from the last row of the recordset and kept as the
                ' selection, so after the switch to edit mode below a second Save edits that row
                ' instead of adding another.
                rsEMethod.MoveLast()
                SelectedEMRecord = CInt(Val(rsEMethod.Fields("AutoRecordNo").Value))
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsEMethod.RecordCount
            End If

            If rsEMethod.State = 1 Then
                rsEMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

            ' After any successful save the form is in edit mode on the saved row, with Delete
            ' enabled.
            isNewEMethod = False
            ShowCMDButtons()
            FillLstEMethods()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the list; each item shows the name and carries the row's AutoRecordNo as its tag.
    ''' </summary>
    Public Sub FillLstEMethods()
        Try
            ' Closing first lets this run right after a handler that left the recordset open.
            If rsEMethod.State = 1 Then rsEMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from EvaluationMethods"
            rsEMethod.Open(QueryString, CN8, 1, 3)

            lstEMethods.Items.Clear()
            ' On an empty table EOF is already true, so MoveFirst is skipped along with the loop.
            If rsEMethod.RecordCount > 0 Then rsEMethod.MoveFirst()
            Do While rsEMethod.EOF = False
                ' The tag carries AutoRecordNo, which is how Save and Delete find the row again;
                ' the display text is the stored Name.
                Dim item As New ItemWithTag(rsEMethod.Fields("Name").Value.ToString(), CInt(rsEMethod.Fields("AutoRecordNo").Value))
                lstEMethods.Items.Add(item)
                rsEMethod.MoveNext()
            Loop
            If rsEMethod.State = 1 Then
                rsEMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error populating lstEMethods: " & ex.Message)
        End Try
    End Sub

    Private Sub lstEMethods_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEMethods.SelectedIndexChanged
        If lstEMethods.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = DirectCast(lstEMethods.SelectedItem, ItemWithTag)
            ' Selecting any item switches to edit mode; only cmdNew (or a delete) goes back to
            ' adding.
            SelectedEMRecord = selectedItem.Tag
            SelectedEMName = selectedItem.DisplayText
            isNewEMethod = False
            ShowCMDButtons()
            txtName.Text = SelectedEMName
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            ' Nothing is deleted in new-record mode or when no row has been chosen or saved yet
            ' (SelectedEMRecord 0).
            If isNewEMethod = True Or SelectedEMRecord = 0 Then Exit Sub
            If MsgBox("Are you sure to delete selected record?", vbYesNo) = vbNo Then Exit Sub

            If rsEMethod.State = 1 Then rsEMethod.Close()
            Module1.ConnectCN8()
            QueryString = "select * from EvaluationMethods"
            rsEMethod.Open(QueryString, CN8, 1, 3)

            If rsEMethod.RecordCount = 0 Then
                MsgBox("No records in database for deletion.", vbExclamation)
                rsEMethod.Close()
                If CN8.State = 1 Then CN8.Close()
                Exit Sub
            End If
            rsEMethod.MoveFirst()
            rsEMethod.Find("AutoRecordNo=" & SelectedEMRecord)
            If rsEMethod.EOF = False Then
                ' The row removed is the one Find reached; the count shown next is read from this
                ' same recordset.
                rsEMethod.Delete()
            Else
                MsgBox("Record not found.", vbExclamation)
            End If
            lblTotalRecords.Text = "After deleting, total Records= " & rsEMethod.RecordCount
            If rsEMethod.State = 1 Then
                rsEMethod.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

            FillLstEMethods()
            ' Runs cmdNew's handler, putting the form back into new-record mode with an empty
            ' name, because the deleted row can no longer be edited.
            cmdNew.PerformClick()
            ShowCMDButtons()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

End Class
