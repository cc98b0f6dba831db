''' <summary>
''' Manages the list of CFT member names: the list box shows every row of the CFT table, and picking
''' an entry loads it for renaming or deletion. The isNewCFT flag holds the mode, and decides
''' whether Save appends a row or updates the row whose key is in SelectedCFTRecord. Every database
''' action reopens the shared rsCFT recordset over CN8 with a full select, then closes both, so
''' nothing stays open between clicks. After each save or delete the list is rebuilt from the table.
''' </summary>
Public Class frmCFT

    ''' <summary>
    ''' True means Save inserts a row; False means Save updates the row keyed by SelectedCFTRecord
    ''' and Delete is enabled.
    ''' </summary>
    Dim isNewCFT As Boolean = True
    Dim rsCFT As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited; -1 when the list has no selection or the row's key is
    ''' null.
    ''' </summary>
    Dim SelectedCFTRecord As Integer
    Dim SelectedCFTName As String

    Private Sub frmCFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        DefaultValues()
        FillLstCFT()
    End Sub

    Sub DefaultValues()

        isNewCFT = True
        ShowCMDButtons()

        cmdDelete.Enabled = False
        ' Stretches the heading label across the top of Panel1.
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width

        Label1.Text = "Define your own CFT Team here"
        lblStatus.Text = ""
        lblTotalRecords.Text = ""

        lblTotalRecords.BorderStyle = BorderStyle.None


    End Sub

    Sub ShowCMDButtons()
        'enable and disable button relevant to mode
        If isNewCFT Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record Mode"
            cmdDelete.Enabled = True

        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        isNewCFT = True
        ShowCMDButtons()
        txtName.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try


            If txtName.Text = "" Then
                lblStatus.Text = "Pl enter CFT Member name."
                Exit Sub
            End If


            ' State 1 means open; an open ADO recordset must be closed before Open can be called
            ' on it again.
            If rsCFT.State = 1 Then
                rsCFT.Close()
            End If

            ConnectCN8()

            QueryString = "select * from CFT"
            ' Cursor type 1 (keyset) and lock type 3 (optimistic) give an updatable recordset
            ' whose RecordCount is available.
            rsCFT.Open(QueryString, CN8, 1, 3)


            ' The cap applies only to inserts: with 22 rows stored a new member is refused, but
            ' any of the 22 can still be renamed.
            If isNewCFT AndAlso rsCFT.RecordCount >= 22 Then
                MsgBox("You may add only 22 CFT Members")
                rsCFT.Close()
                CN8.Close()
                Exit Sub
            End If


            If Not isNewCFT Then

                If rsCFT.RecordCount > 0 Then
                    ' Find searches forward from the current row, so the cursor starts at the
                    ' first row; for key 5 the criterion is AutoRecordNo=5, and EOF afterwards
                    ' means no row matched.
                    rsCFT.MoveFirst()
                    rsCFT.Find("AutoRecordNo=" & SelectedCFTRecord)

                    If rsCFT.EOF Then
                        MsgBox("No record")
                        rsCFT.Close()
                        CN8.Close()
                        Exit Sub
                    End If

                End If

            ElseIf isNewCFT Then
                rsCFT.AddNew()

            End If

            If txtName.Text <> "" Then
                ' The name is stored trimmed, so input "  Ann " is saved as "Ann".
                rsCFT.Fields("Name").Value = Trim(txtName.Text)
            End If


            ' Writes the pending insert or edit to the table.
            rsCFT.UpdateBatch()


            If isNewCFT Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsCFT.RecordCount

                ' The new row's key is taken from the last row so that a following Save edits this
                ' row instead of adding another.
                rsCFT.MoveLast()

                SelectedCFTRecord = Val(rsCFT.Fields("AutoRecordNo").Value)
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsCFT.RecordCount

            End If


            If rsCFT.State = 1 Then
                rsCFT.Close()

                If CN8.State = 1 Then
                    CN8.Close()
                End If

            End If

            ' After a save the form stays on the saved row in edit mode.
            isNewCFT = False
            ' FillLstCFT clears the list, which can raise SelectedIndexChanged with no selection
            ' and reset SelectedCFTRecord to -1. The key is therefore kept here and restored after
            ' the refill.
            Dim SavedCFTRecord As Integer = SelectedCFTRecord

            ShowCMDButtons()
            FillLstCFT()
            SelectedCFTRecord = SavedCFTRecord


        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub lstCFT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCFT.SelectedIndexChanged

        If Not lstCFT.SelectedItem Is Nothing Then


            ' List entries are the ItemWithTag objects built in FillLstCFT, with the row key in
            ' Tag and the name in DisplayText.
            Dim selectedComboItem As ItemWithTag = CType(lstCFT.SelectedItem, ItemWithTag)

            SelectedCFTRecord = selectedComboItem.Tag
            SelectedCFTName = selectedComboItem.DisplayText

            isNewCFT = False

            ShowCMDButtons()

            txtName.Text = SelectedCFTName

        Else
            ' With no selection there is no row for Save or Delete to target.
            SelectedCFTRecord = -1

            SelectedCFTName = ""

        End If

    End Sub

    Sub FillLstCFT()

        Dim AutoRecordNo As Integer
        Dim sCFTName As String

        If rsCFT.State = 1 Then
            rsCFT.Close()
        End If

        ConnectCN8()

        QueryString = "select * from CFT"
        rsCFT.Open(QueryString, CN8, 1, 3)

        If rsCFT.RecordCount = 0 Then
            lstCFT.Items.Clear()
            rsCFT.Close()
            CN8.Close()
        Else
            lstCFT.Items.Clear()
            rsCFT.MoveFirst()

            While Not rsCFT.EOF

                ' A null key becomes -1, which Delete refuses to act on.
                If Not IsDBNull(rsCFT.Fields("AutoRecordNo").Value) Then
                    AutoRecordNo = rsCFT.Fields("AutoRecordNo").Value
                Else
                    AutoRecordNo = -1
                End If

                If Not IsDBNull(rsCFT.Fields("Name").Value) Then
                    sCFTName = rsCFT.Fields("Name").Value.ToString
                Else
                    sCFTName = ""
                End If

                ' The key travels with the display name so that selecting the entry can recover
                ' which row it came from.
                Dim Item As New ItemWithTag(sCFTName, AutoRecordNo)
                lstCFT.Items.Add(Item)

                rsCFT.MoveNext()
            End While


            If rsCFT.State = 1 Then
                rsCFT.Close()

                If CN8.State = 1 Then
                    CN8.Close()
                End If

            End If

        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Delete is refused in new mode or when the selected key is 0 or -1.
        If (isNewCFT Or SelectedCFTRecord = 0 Or SelectedCFTRecord = -1) Then

            Exit Sub
        End If


        Dim Msg As MsgBoxResult

        Msg = MsgBox("Are you sure to delete selected record?", MsgBoxStyle.YesNo)
        If Msg = MsgBoxResult.No Then
            Exit Sub
        End If


        If rsCFT.State = 1 Then
            rsCFT.Close()
        End If

        ConnectCN8()

        QueryString = "select * from CFT"
        rsCFT.Open(QueryString, CN8, 1, 3)

        If rsCFT.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", MsgBoxStyle.Exclamation)
        Else

            rsCFT.MoveFirst()
            ' Same forward search as in Save, starting from the first row.
            rsCFT.Find("AutoRecordNo=" & SelectedCFTRecord)

            If Not rsCFT.EOF Then
                rsCFT.Delete()
            Else
                MsgBox("Record not found.", MsgBoxStyle.Exclamation)
            End If

            If rsCFT.State = 1 Then
                rsCFT.Close()

                If CN8.State = 1 Then
                    CN8.Close()
                End If

            End If

            ' Rebuilds the list without the deleted row, then returns to new-record mode with an
            ' empty name box.
            FillLstCFT()

            cmdNew.PerformClick()
            ShowCMDButtons()

        End If

    End Sub
End Class
