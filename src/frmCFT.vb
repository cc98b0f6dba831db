Public Class frmCFT

    ''' <summary>
    ''' Mode flag read by ShowCMDButtons and cmdSave_Click: True makes the next save append a row,
    ''' False makes it edit the row whose key is in SelectedCFTRecord.
    ''' </summary>
    Dim isNewCFT As Boolean = True
    ''' <summary>
    ''' One recordset shared by save, delete and list filling; each of them closes it if it is still
    ''' open, then reopens it on the whole CFT table.
    ''' </summary>
    Dim rsCFT As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the member being edited, taken from the selected list item's tag or read
    ''' back after an add; set to -1 when the selection is cleared.
    ''' </summary>
    Dim SelectedCFTRecord As Integer
    Dim SelectedCFTName As String

    ''' <summary>
    ''' Defaults are applied before the list is filled, so the form opens in new-record mode with
    ''' Delete disabled.
    ''' </summary>
    Private Sub frmCFT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        DefaultValues()
        FillLstCFT()
    End Sub

    ''' <summary>
    ''' Label1 is stretched across the top of the panel to act as a title bar.
    ''' </summary>
    Sub DefaultValues()
        isNewCFT = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your own CFT Team here"
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Keeps the status text and the Delete button in step with isNewCFT; call it after every
    ''' change to that flag.
    ''' </summary>
    Sub ShowCMDButtons()
        If isNewCFT = True Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record Mode"
            cmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The list selection and SelectedCFTRecord are left as they are; only the flag makes the next
    ''' save add a row.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewCFT = True
        ShowCMDButtons()
        txtName.Text = ""
    End Sub

    ''' <summary>
    ''' Steps run in order: reopen the table, check the limit for adds only, position on or add a
    ''' row, write the trimmed name, commit, close, then reload the list.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try

            ' This test runs on the trimmed text, so text of only spaces is refused.
            If (Trim(txtName.Text) = "") Then
                lblStatus.Text = "Pl enter CFT Member name."
                Exit Sub
            End If

            If (rsCFT.State = 1) Then
                rsCFT.Close()
            End If

            ConnectCN8()
            QueryString = "select * from CFT"
            rsCFT.Open(QueryString, CN8, 1, 3)
            ' The limit counts every row in the table, so with 22 rows an add is refused but edits
            ' still go through.
            If isNewCFT = True AndAlso rsCFT.RecordCount >= 22 Then
                MsgBox("You may add only 22 CFT Members")
                CloseCFTConnection()
                Exit Sub
            End If

            If isNewCFT = False Then
                ' Find searches from the current row, so the cursor is moved to the first row
                ' first; EOF afterwards means no row has the selected key.
                If rsCFT.RecordCount > 0 Then
                    rsCFT.MoveFirst()
                    rsCFT.Find("AutoRecordNo=" & SelectedCFTRecord)
                    If rsCFT.EOF = True Then
                        MsgBox("No record")
                        CloseCFTConnection()
                        Exit Sub
                    End If
                End If

            ElseIf isNewCFT = True Then
                rsCFT.AddNew()
            End If

            If (txtName.Text) <> "" Then
                rsCFT.Fields("Name").Value = Trim(txtName.Text)
            End If

            rsCFT.UpdateBatch()
            ' After an add, the key is read from the last row so the following saves edit this
            ' member instead of adding another.
            If isNewCFT = True Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsCFT.RecordCount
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
            isNewCFT = False
            ShowCMDButtons()
            Dim savedCFTRecord As Integer = SelectedCFTRecord
            FillLstCFT()
            SelectedCFTRecord = savedCFTRecord

        Catch ex As System.Exception
            ' A pending add or edit is dropped first, as ADO will not close a recordset mid-edit.
            If rsCFT.State = 1 AndAlso rsCFT.EditMode <> ADODB.EditModeEnum.adEditNone Then rsCFT.CancelUpdate()
            CloseCFTConnection()
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub CloseCFTConnection()
        If rsCFT.State = 1 Then
            rsCFT.Close()
        End If
        If CN8 IsNot Nothing AndAlso CN8.State = 1 Then
            CN8.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each list item carries the display name and the row key; picking one loads the name and
    ''' switches to edit mode.
    ''' </summary>
    Private Sub lstCFT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCFT.SelectedIndexChanged
        If Not (lstCFT.SelectedItem Is Nothing) Then

            Dim selectedItem As ItemWithTag = CType(lstCFT.SelectedItem, ItemWithTag)
            SelectedCFTRecord = selectedItem.Tag
            SelectedCFTName = selectedItem.DisplayText
            isNewCFT = False
            ShowCMDButtons()
            txtName.Text = SelectedCFTName

        Else

            ' A cleared selection does not change isNewCFT.
            SelectedCFTRecord = -1
            SelectedCFTName = ""

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch; a null key becomes -1 and a null name becomes empty text, so
    ''' a row with key 7 and no name shows as a blank item tagged 7.
    ''' </summary>
    Sub FillLstCFT()

        If (rsCFT.State = 1) Then
            rsCFT.Close()
        End If
        ConnectCN8()
        QueryString = "select * from CFT"
        rsCFT.Open(QueryString, CN8, 1, 3)
        If rsCFT.RecordCount = 0 Then
            lstCFT.Items.Clear()
            CloseCFTConnection()
            Exit Sub
        End If
        lstCFT.Items.Clear()
        rsCFT.MoveFirst()
        While rsCFT.EOF = False
            '...Loading CFT List from the Database ........
            Dim AutoRecordNo As Integer
            Dim Name As String
            If Not (IsDBNull(rsCFT.Fields("AutoRecordNo").Value)) Then
                AutoRecordNo = rsCFT.Fields("AutoRecordNo").Value
            Else
                AutoRecordNo = -1
            End If
            If Not (IsDBNull(rsCFT.Fields("Name").Value)) Then
                Name = rsCFT.Fields("Name").Value.ToString
            Else
                Name = ""
            End If
            Dim Item As ItemWithTag = New ItemWithTag(Name, AutoRecordNo)
            lstCFT.Items.Add(Item)
            rsCFT.MoveNext()
        End While
        If rsCFT.State = 1 Then
            rsCFT.Close()
            If CN8.State = 1 Then
                CN8.Close()
            End If
        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' 0 is the field's default before any selection or save has set a key.
        If isNewCFT = True Or SelectedCFTRecord = 0 Then
            Exit Sub
        End If
        If MsgBox("Are you sure to delete selected record?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If (rsCFT.State = 1) Then
            rsCFT.Close()
        End If
        ConnectCN8()
        QueryString = "select * from CFT"
        rsCFT.Open(QueryString, CN8, 1, 3)
        If rsCFT.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", MsgBoxStyle.Exclamation)
            CloseCFTConnection()
            Exit Sub
        End If
        rsCFT.MoveFirst()
        rsCFT.Find("AutoRecordNo=" & SelectedCFTRecord)
        If rsCFT.EOF = False Then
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
        ' Clicking Add New after the reload returns the form to new-record mode with an empty name
        ' box.
        FillLstCFT()
        cmdNew.PerformClick()
        ShowCMDButtons()

    End Sub
End Class
