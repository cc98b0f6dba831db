' Lets the user pick an operation in lstOP2, then lists the failure modes stored under that
' operation's record in lstFM1, and lists the failure modes for the record in SelectedOPRecord3 in
' lstFM2. Each list item carries display text plus the row's AutoRecordNo. The selection handlers
' copy these into form-level fields that drive the panels, the messages and the causes grid. Both
' loaders call ConnectCN5, use the shared connection CN5, and close it and their recordset once
' the list is built.
Imports ADODB
Partial Public Class frmFMEA4
    Inherits Form

    ''' <summary>
    ''' Pairs a description with a symbol type and value; ToString returns only Description, so a
    ''' ComboBox shows that text while the other fields travel with the item.
    ''' </summary>
    Public Class ComboBoxItemWithTag
        Public Description As String
        Public SymbolType As Byte
        Public SymbolValue As String

        Public Sub New(description As String, symbolType As Byte, symbolValue As String)
            Me.Description = description
            Me.SymbolType = symbolType
            Me.SymbolValue = symbolValue
        End Sub

        ' Optional: Override ToString to control the display in the ComboBox
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>
    ''' List item for an operation: OPNo is the visible text and AutoRecordNo is the database record
    ''' id behind it.
    ''' </summary>
    Public Class OPNoItem
        Public Property OPNo As String ' Display text
        Public Property AutoRecordNo As Integer ' Tag value

        Public Overrides Function ToString() As String
            Return OPNo ' Display the formatted OPNo
        End Function
    End Class

    Private Sub lstOP2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOP2.SelectedIndexChanged
        If lstOP2.SelectedIndex <> -1 Then
            Dim selectedItem As OPNoItem = CType(lstOP2.SelectedItem, OPNoItem)
            ' CInt throws if the OPNo text is not numeric.
            SelectedOPNo2 = CInt(selectedItem.OPNo)
            ' This AutoRecordNo becomes the OPRecordID filter used by PopulateLstFM1.
            SelectedOPRecord2 = selectedItem.AutoRecordNo ' Store OPNo and AutoRecordNo, the tag becomes recordID
            Panel31.Enabled = True
            lstFM1.Enabled = True
            lblMessage2.Text = "OP: " & SelectedOPNo2 _
                   & " for Part ID: " _
                   & mPartID

            lstFM1.Items.Clear()
            PopulateLstFM1()
        Else
            lblMessage2.Text = "You clicked on an empty record."
            Panel31.Enabled = False
            lstFM1.Enabled = False
        End If
    End Sub

    Public Sub PopulateLstFM1()
        Try
            ' Reopening a recordset that is still open raises an error, so any earlier open state
            ' is closed first.
            If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes1.Close() 'mISO

            ConnectCN5()
            ' The id is concatenated into the SQL, so a record id of 17 gives "SELECT * FROM
            ' FModes WHERE OPRecordID=17".
            Dim QSQL As String = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2
            rsFModes1.Open(QSQL, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic) 'mISO
            lstFM1.Items.Clear() 'mISO

            If rsFModes1.EOF = False Then
                rsFModes1.MoveFirst() 'mISO
                While rsFModes1.EOF = False 'mISO
                    Dim itemText As String = rsFModes1.Fields("FM").Value.ToString() 'mISO
                    Dim itemTag As Integer 'mISO
                    ' A null AutoRecordNo gives the item a tag of -1, so the row is still listed.
                    If Not IsDBNull(rsFModes1.Fields("AutoRecordNo").Value) Then 'mISO
                        itemTag = CInt(rsFModes1.Fields("AutoRecordNo").Value) 'mISO
                    Else
                        itemTag = -1 ' Or some default value
                    End If

                    Dim newItem As New ItemWithTag(itemText, itemTag)
                    lstFM1.Items.Add(newItem) 'mISO
                    rsFModes1.MoveNext() 'mISO
                End While
            End If

            ' The recordset and connection are closed after filling; the list items already hold
            ' their own text and id.
            If rsFModes1.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes1.Close() 'mISO
            If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN5.Close() 'mISO
            End If

        Catch ex As Exception 'mISO
            ' On failure the user sees the message, and a recordset left open here is closed by
            ' the state check on the next call.
            MessageBox.Show("Error populating lstFM1: " & ex.Message)
        End Try
    End Sub


    Private Sub lstFM1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFM1.SelectedIndexChanged
        If lstFM1.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = CType(lstFM1.SelectedItem, ItemWithTag)
            ' The mode text and its record id are stored for the edit, delete and view routines.
            SelectedFM1 = selectedItem.DisplayText ' SHOW the FMode
            SelectedFMRecord1 = selectedItem.Tag  ' Access the Tag (record ID) -- connected FMs RecordID

            ' This is cleared before ShowCMDButtons so the buttons reflect an existing mode rather
            ' than a new one.
            isnewFMode = False
            ShowCMDButtons()
            lblMessage2.Text = "You Selecetd FM :" & SelectedFM1 & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " for delete/edit/view"
            ShowSelectedFMREcord1()
        Else
            ' With no selection, the form is switched to new-cause mode before the buttons are
            ' refreshed.
            isNewFC = True
            ShowCMDButtons()
        End If
    End Sub

    Public Sub PopulateLstFM2()
        Try
            If rsFModes2.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes2.Close() 'mISO

            ConnectCN5()
            ' This list is keyed on SelectedOPRecord3, not on the operation chosen in lstOP2.
            Dim QSQL As String = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord3
            rsFModes2.Open(QSQL, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic) 'mISO
            lstFM2.Items.Clear() 'mISO

            If rsFModes2.EOF = False Then
                rsFModes2.MoveFirst() 'mISO
                While rsFModes2.EOF = False 'mISO
                    Dim itemText As String = rsFModes2.Fields("FM").Value.ToString() 'mISO
                    Dim itemTag As Integer 'mISO
                    If Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value) Then 'mISO
                        itemTag = CInt(rsFModes2.Fields("AutoRecordNo").Value) 'mISO
                    Else
                        itemTag = -1 ' Or some default value
                    End If

                    Dim newItem As New ItemWithTag(itemText, itemTag)
                    lstFM2.Items.Add(newItem) 'mISO
                    rsFModes2.MoveNext() 'mISO
                End While
            End If

            If rsFModes2.State = ADODB.ObjectStateEnum.adStateOpen Then rsFModes2.Close() 'mISO
            If CN5.State = ADODB.ObjectStateEnum.adStateOpen Then
                CN5.Close() 'mISO
            End If

        Catch ex As Exception 'mISO
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub

    Private Sub lstFM2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFM2.SelectedIndexChanged
        If lstFM2.SelectedItem IsNot Nothing Then
            ' Cast the selected item to the custom type
            Dim selectedItem As ItemWithTag = CType(lstFM2.SelectedItem, ItemWithTag)
            ' Access the display text and tag values
            SelectedFM2 = selectedItem.DisplayText ' SHOW the FMode
            SelectedFMRecord2 = selectedItem.Tag  ' Access the Tag (record ID) -- connected Failure MECHANISM CAUSES RecordID

            lstFM2.Enabled = True

            ' The new-cause flag is set before ShowCMDButtons reads it.
            isNewFC = True
            ShowCMDButtons()
            lblInfo.Text = ""
            lblInfo.Text = "Failure ModeM :" & vbCrLf &
                SelectedFM2
            Panel44.Enabled = True
            ' The order is: clear the panel and the causes grid, refill the grid for the selected
            ' mode, call GetFMInfo, then copy MaxSeverity as it stands into txtSev.
            ClearPanel41()
            CleargridCauses()
            FillgridCauses()
            GetFMInfo()
            txtSev.Text = MaxSeverity


        Else
            ' On deselection the fields reset to "" and -1, the same -1 used for missing record
            ' ids.
            SelectedFM2 = ""
            SelectedFMRecord2 = -1

            lblInfo.Text = ""
            lstFM2.Enabled = True
            isNewFC = True
            ShowCMDButtons()
            ClearPanel41()
            CleargridCauses()
            ' The causes panel is disabled until a failure mode is chosen again.
            Panel44.Enabled = False

        End If
    End Sub


End Class
