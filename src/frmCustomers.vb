''' <summary>
''' Keeps the Customers table of 08.Define.mdb editable from one form. Each row is a customer Name,
''' its Location and the supplier code (SCode) given to us by that customer; the same Name may be
''' entered once for each Location. Part Basics offers these rows in its customer list and shows the
''' SCode in the part's customer line. Picking an entry puts the form in edit mode on that row's
''' AutoRecordNo; in new mode Save appends a row. Every action reopens the shared recordset on CN8.
''' </summary>
Public Class frmCustomers

    ''' <summary>
    ''' True means Save appends a row and Delete is disabled; False means Save and Delete act on
    ''' SelectedCustomerRecord.
    ''' </summary>
    Dim isNewCustomer As Boolean = True
    Dim rsCustomers As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited; 0 until a row is selected or saved.
    ''' </summary>
    Dim SelectedCustomerRecord As Integer

    Private Sub frmCustomers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        FilllstCustomers()
        DefaultValues()
    End Sub

    Sub DefaultValues()
        isNewCustomer = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your Customers here"
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None
    End Sub

    Sub Open_rsCustomers()
        Try
            If rsCustomers.State = 1 Then rsCustomers.Close()
            ConnectCN8()
            rsCustomers.Open("select * from Customers", CN8, 1, 3)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub Close_rsCustomers()
        If rsCustomers.State = 1 Then rsCustomers.Close()
        If CN8.State = 1 Then CN8.Close()
    End Sub

    Sub ShowCMDButtons()
        If isNewCustomer Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each item shows "Name - Location", so two locations of one customer can be told apart, and
    ''' carries the row's AutoRecordNo as its tag.
    ''' </summary>
    Sub FilllstCustomers()
        Try
            Open_rsCustomers()
            lstCustomers.Items.Clear()
            If rsCustomers.RecordCount > 0 Then rsCustomers.MoveFirst()
            Do While rsCustomers.EOF = False
                Dim item As New ItemWithTag(rsCustomers.Fields("Name").Value.ToString() & " - " & rsCustomers.Fields("Location").Value.ToString(),
                                            CInt(rsCustomers.Fields("AutoRecordNo").Value))
                lstCustomers.Items.Add(item)
                rsCustomers.MoveNext()
            Loop
            Close_rsCustomers()
        Catch ex As Exception
            MessageBox.Show("Error populating lstCustomers: " & ex.Message)
        End Try
    End Sub

    Private Sub lstCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomers.SelectedIndexChanged
        If lstCustomers.SelectedIndex = -1 Then Exit Sub
        SelectedCustomerRecord = DirectCast(lstCustomers.SelectedItem, ItemWithTag).Tag
        isNewCustomer = False
        ShowCMDButtons()
        ShowSelectedCustomer()
    End Sub

    ''' <summary>
    ''' Finds the selected row by key and copies its three values into the boxes.
    ''' </summary>
    Sub ShowSelectedCustomer()
        Open_rsCustomers()
        If rsCustomers.RecordCount > 0 Then
            rsCustomers.MoveFirst()
            rsCustomers.Find("AutoRecordNo=" & SelectedCustomerRecord)
            If rsCustomers.EOF = False Then
                txtName.Text = rsCustomers.Fields("Name").Value.ToString()
                txtLocation.Text = rsCustomers.Fields("Location").Value.ToString()
                txtSCode.Text = rsCustomers.Fields("SCode").Value.ToString()
            End If
        End If
        Close_rsCustomers()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewCustomer = True
        ShowCMDButtons()
        txtName.Text = ""
        txtLocation.Text = ""
        txtSCode.Text = ""
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If Trim(txtName.Text) = "" Then
                lblStatus.Text = "Pl enter customer name."
                Exit Sub
            End If
            Open_rsCustomers()

            If isNewCustomer = False Then
                If rsCustomers.RecordCount > 0 Then
                    rsCustomers.MoveFirst()
                    rsCustomers.Find("AutoRecordNo=" & SelectedCustomerRecord)
                    If rsCustomers.EOF Then
                        MsgBox("No record")
                        Close_rsCustomers()
                        Exit Sub
                    End If
                End If
            Else
                rsCustomers.AddNew()
            End If

            ' Location and SCode are written even when empty, so clearing a box clears the value.
            rsCustomers.Fields("Name").Value = Trim(txtName.Text)
            rsCustomers.Fields("Location").Value = Trim(txtLocation.Text)
            rsCustomers.Fields("SCode").Value = Trim(txtSCode.Text)
            rsCustomers.UpdateBatch()

            If isNewCustomer Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsCustomers.RecordCount
                rsCustomers.MoveLast()
                SelectedCustomerRecord = CInt(rsCustomers.Fields("AutoRecordNo").Value)
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsCustomers.RecordCount
            End If
            Close_rsCustomers()

            isNewCustomer = False
            ShowCMDButtons()
            FilllstCustomers()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If isNewCustomer = True Or SelectedCustomerRecord = 0 Then Exit Sub
        If MsgBox("Are you sure to delete selected record?", vbYesNo) = vbNo Then Exit Sub

        Open_rsCustomers()
        If rsCustomers.State <> 1 Then Exit Sub
        If rsCustomers.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", vbExclamation)
            Close_rsCustomers()
            Exit Sub
        End If
        rsCustomers.MoveFirst()
        rsCustomers.Find("AutoRecordNo=" & SelectedCustomerRecord)
        If rsCustomers.EOF = False Then
            rsCustomers.Delete()
        Else
            MsgBox("Record not found.", vbExclamation)
        End If
        lblTotalRecords.Text = "After deleting, total: records= " & rsCustomers.RecordCount
        Close_rsCustomers()
        FilllstCustomers()
        cmdNew.PerformClick()
        ShowCMDButtons()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

End Class
