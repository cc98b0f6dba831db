''' <summary>
''' Keeps the MachineList table editable from one form. The list box is refilled from the table when
''' the form loads and after each save or delete, and each entry carries its row's AutoRecordNo.
''' Picking an entry puts the form in edit mode and remembers that key, so Save finds that row and
''' overwrites its MachineName; in new mode Save appends a row instead. isNewMachine and
''' SelectedMachineRecord link selection, Add New, Save and Delete. Every database action reopens
''' the shared recordset first, so none relies on a cursor position left by another.
''' </summary>
Public Class frmMachines
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True means Save inserts a row and Delete is disabled; False means Save updates the row keyed
    ''' by SelectedMachineRecord.
    ''' </summary>
    Dim isNewMachine As Boolean = True
    ''' <summary>
    ''' Shared by every database action and reopened by each one through Open_rsMachines.
    ''' </summary>
    Dim rsMachines As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited; it stays 0 until a row is selected or saved, and
    ''' Delete refuses to act on 0.
    ''' </summary>
    Dim SelectedMachineRecord As Integer
    Dim SelecetdMachine As String

    Private Sub frmDefineMachines_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResizeForm(Me)
        ' The list is filled before the defaults are set, so the form opens in new-record mode
        ' with nothing selected.
        FilllstMachines()
        DefaultValues()
    End Sub

    Sub DefaultValues()

        'Here sets all values in form
        isNewMachine = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your own Machine List here"
        ' Blanks the status text that ShowCMDButtons just set, so the form opens with an empty
        ' status line.
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None

    End Sub

    Sub Open_rsMachines()
        Try
            ' A recordset still open from an earlier action is closed first, so the query below
            ' always starts on a fresh cursor.
            If rsMachines.State = 1 Then
                rsMachines.Close()
                If CN8.State = 1 Then CN8.Close() ' if the connection is still open, close it
            End If
            Call ConnectCN8()
            ' Cursor type 1 is keyset and lock type 3 is optimistic, which lets RecordCount, Find,
            ' AddNew and Delete work on the whole table.
            rsMachines.Open("select * from MachineList ", CN8, 1, 3)
        Catch ex As Exception
            ' The error is only shown here and is not passed back to the caller.
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub Close_rsMachines()
        If rsMachines.State = 1 Then rsMachines.Close()
        If CN8.State = 1 Then CN8.Close()
    End Sub

    Private Sub lstMachines_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMachines.SelectedIndexChanged
        If lstMachines.SelectedIndex <> -1 Then


            Dim selectedItem As ItemWithTag = DirectCast(lstMachines.SelectedItem, ItemWithTag)
            SelecetdMachine = selectedItem.DisplayText ' item to be deleted
            ' The Tag holds the row key, which Save and Delete pass to Find as "AutoRecordNo="
            ' followed by the number.
            SelectedMachineRecord = selectedItem.Tag   'get AutoRecordNo into SelectedMachineRecord

            isNewMachine = False
            ShowCMDButtons()
            txtMCName.Text = SelecetdMachine   ' display Name
            ' Replaces the "Edit Record" text that ShowCMDButtons set on the line above.
            lblStatus.Text = " (Edit /View/Delete Mode)"

        End If

    End Sub
    Sub ShowCMDButtons()
        If isNewMachine Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewMachine = True
        ShowCMDButtons()

        txtMCName.Text = ""

    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try

            If Trim(txtMCName.Text) = "" Then
                lblStatus.Text = "Pl enter machine name."
                Exit Sub

            End If
            Call Open_rsMachines()

            'edit a existing record
            If isNewMachine = False Then


                If rsMachines.RecordCount > 0 Then
                    ' In case user want to delete or edit again
                    rsMachines.MoveFirst()
                    ' Find searches forward from the current row, which is why MoveFirst runs
                    ' first; a missing key leaves the recordset at EOF.
                    rsMachines.Find("AutoRecordNo=" & SelectedMachineRecord)
                    If rsMachines.EOF Then
                        MsgBox("No record", vbOKOnly)
                        Call Close_rsMachines()
                        Exit Sub
                    End If

                End If


            ElseIf isNewMachine Then
                ' Save a new record
                rsMachines.AddNew()
            End If

            If txtMCName.Text <> "" Then
                rsMachines("MachineName").Value = Trim(txtMCName.Text)
            End If

            rsMachines.UpdateBatch()


            If isNewMachine Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsMachines.RecordCount

                ' Set the focus on that new record
                rsMachines.MoveLast()
                ' Reads back the new row's key and then clears isNewMachine, so pressing Save
                ' again edits this row instead of adding a second one.
                SelectedMachineRecord = rsMachines("AutoRecordNo").Value
            Else

                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsMachines.RecordCount
            End If

            isNewMachine = False
            ShowCMDButtons()

            If rsMachines.State = 1 Then
                rsMachines.Close()
                If CN8.State = 1 Then CN8.Close()
            End If

            'reload machine list
            FilllstMachines()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Or evaluates both tests; either new mode or no remembered key ends the delete before the
        ' user is asked.
        If isNewMachine = True Or SelectedMachineRecord = 0 Then
            Exit Sub
        ElseIf MsgBox("Are you sure to delete selected record?", vbYesNo) = vbNo Then
            Exit Sub
        End If

        Call Open_rsMachines()
        If rsMachines.State <> 1 Then Exit Sub

        If rsMachines.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", vbExclamation)
            Call Close_rsMachines()

        Else

            rsMachines.MoveFirst()
            rsMachines.Find("AutoRecordNo=" & SelectedMachineRecord)

            If rsMachines.EOF = False Then

                ' With optimistic locking this removes the current row found by Find.
                rsMachines.Delete()

            Else
                MsgBox("Record not found.", MsgBoxStyle.Exclamation)
            End If
            lblTotalRecords.Text = ("After deleting, total: records= " & rsMachines.RecordCount)
            Call Close_rsMachines()
            FilllstMachines()
            'press cmdNew to go to new data entry
            cmdNew.PerformClick()
            ShowCMDButtons()
        End If

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Me.Close()
    End Sub

    Sub FilllstMachines()
        Try

            Call Open_rsMachines() 'open a recordset
            Dim MachineName As String
            Dim AutoRecordNo As Integer
            lstMachines.Items.Clear()
            ' MoveFirst raises an error on an empty recordset, so it runs only when rows exist;
            ' with no rows EOF is already true, the loop is skipped and the list stays empty.
            If rsMachines.RecordCount > 0 Then rsMachines.MoveFirst()

            While rsMachines.EOF = False

                ' Get machine name and autorecordno from the recordset
                AutoRecordNo = rsMachines("AutoRecordNo").Value
                MachineName = rsMachines("MachineName").Value.ToString()

                'Add string and tag into listbox
                Dim item As New ItemWithTag(MachineName, AutoRecordNo)
                lstMachines.Items.Add(item)


                'Locate next record
                rsMachines.MoveNext()
            End While

            'close connection
            If rsMachines.State = 1 Then
                rsMachines.Close()
            End If
            If CN8.State = 1 Then
                CN8.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error populating lstMachines: " & ex.Message)
        End Try

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' ListBox shows an item's ToString text, so this type would show MachineName while keeping
    ''' AutoRecordNo alongside it.
    ''' </summary>
    Public Class ListBoxItemWithTag
        ' We add a tag to the name
        Public MachineName As String
        Public AutoRecordNo As Integer

        Public Sub New(ByVal machineName As String, ByVal autoRecordNo As Integer)
            Me.MachineName = machineName
            Me.AutoRecordNo = autoRecordNo
        End Sub

        ' Return name to the ListBox
        Public Overrides Function ToString() As String
            Return MachineName
        End Function

    End Class

End Class
