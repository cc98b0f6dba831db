Option Strict Off

Imports System.Drawing.Printing
Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Management
Imports ADODB

' ============================================================================================
'  Table: MachineList:
' -------------------------------------------------------------------
' AutoRecordNo (.Number)
' MachineName (.Text)
'=========================================================

Public Class frmMachines

    ''' <summary>
    ''' True makes the form open in add mode.
    ''' </summary>
    Private isNewMachine As Boolean = True
    Dim rsMachines As New Recordset
    ''' <summary>
    ''' 0 stands for no selected record.
    ''' </summary>
    Dim SelectedMachineRecord As Int32
    Dim SelecetdMachine As String

    ' <summary>
    ' Handles tasks when form is loaded 
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub frmDefineMachines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mdlScreenControl.ResizeForm(Me)

        FilllstMachines()
        DefaultValues()
    End Sub

    ''' <summary>
    ''' Display mode of form when form initializes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DefaultValues()
        isNewMachine = True
        ShowCMDButtons()
        cmdDelete.Enabled = False

        Label1.Top = 0
        Label1.Left = 0
        ' The header label is stretched across the full panel width.
        Label1.Width = Me.Panel1.Width
        Label1.Text = "Define your own Machine List here"
        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None

    End Sub

    ''' <summary>
    ''' Create a new recordset
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open_rsMachines()
        Try
            ' Open raises an error on a Recordset that is already open, so any earlier one is
            ' closed before reopening.
            If rsMachines.State() = ADODB.ObjectStateEnum.adStateOpen Then
                rsMachines.Close()
                If CN8.State() = ADODB.ObjectStateEnum.adStateOpen Then
                    CN8.Close()
                End If
            End If
            ConnectCN8()
            ' A keyset cursor gives a usable RecordCount and, with optimistic locking, lets this
            ' recordset add, edit and delete rows of MachineList.
            rsMachines.Open("select * from MachineList ", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Close current Recordset
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Close_rsMachines()
        If rsMachines.State() = ADODB.ObjectStateEnum.adStateOpen Then
            rsMachines.Close()
        End If
        If CN8.State() = ADODB.ObjectStateEnum.adStateOpen Then
            CN8.Close()
        End If
    End Sub

    ''' <summary>
    ''' Get record information when a record is selected from the listbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstMachines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMachines.SelectedIndexChanged
        ' Index -1 occurs when nothing is selected or the list has just been cleared, and the edit
        ' fields are left as they are.
        If lstMachines.SelectedIndex <> -1 Then
            Dim SelectedItem As ItemWithTag = CType(lstMachines.SelectedItem, ItemWithTag)
            SelecetdMachine = SelectedItem.DisplayText ' selected machine name
            ' Tag holds the AutoRecordNo stored by FilllstMachines. Save and Delete locate the row
            ' by this key.
            SelectedMachineRecord = SelectedItem.Tag  '' selected RecordNo (tool tag) 
            isNewMachine = False
            ShowCMDButtons()
            txtMCName.Text = SelecetdMachine
            lblStatus.Text = " (Edit /View/Delete Mode)"
        End If
    End Sub

    ''' <summary>
    ''' Displays appropriate buttons at screen based on task
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowCMDButtons()
        If isNewMachine Then
            lblStatus.Text = "New Record Mode"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record"
            cmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Initializes the form for adding new record
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        isNewMachine = True
        ShowCMDButtons()
        txtMCName.Text = ""
    End Sub


    ''' <summary>
    ''' Initiates procedure to save a record (adding a new or editing an existing record)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' ================================
        ' ADO Program to edit Records
        '1. Create reocrdset
        '2. Open recordset
        '3. If not new then find the selected record
        '4. If new then create new record in recordset
        '5. Verify fields for entry
        '6. Update recordset
        '7. Reoprt operation performed
        '8. Set command button display
        ' ================================


        '1  '' Create reocrd set
        Try

            ' An empty name stops here, before the recordset is opened, so nothing is written.
            If txtMCName.Text = "" Then
                lblStatus.Text = "Pl enter machine name."
                Exit Sub
            End If


            '2 '' Open recordset
            Open_rsMachines()

            '3 '' If not new then find the selected record
            If isNewMachine = False Then
                If rsMachines.RecordCount > 0 Then
                    rsMachines.MoveFirst()
                    ' Find searches forward from the current row, so MoveFirst must come first. A
                    ' failed search leaves the recordset at EOF.
                    rsMachines.Find("AutoRecordNo=" & SelectedMachineRecord)
                    If rsMachines.EOF Then
                        MsgBox("No record")
                        Close_rsMachines()
                        Exit Sub
                    End If
                End If
                '4 '' If new then create new record in recordset
            ElseIf isNewMachine Then
                rsMachines.AddNew()
            End If

            '5  '' Verify fields for entry
            If txtMCName.Text <> "" Then
                rsMachines("MachineName").Value = Trim(txtMCName.Text)
            End If

            ' 6 Update recordset
            rsMachines.UpdateBatch()

            '7 Reoprt operation performed
            If isNewMachine Then
                lblTotalRecords.Text = "A new record saved successfully. Total Records:" & rsMachines.RecordCount
                rsMachines.MoveLast()
                ' The new row's AutoRecordNo is read back so that Delete, and a later Save (now in
                ' edit mode), can find this row. The added row is taken to be the last one in the
                ' recordset.
                SelectedMachineRecord = rsMachines("AutoRecordNo").Value
            Else
                lblTotalRecords.Text = "A record edited and saved successfully. Total Records:" & rsMachines.RecordCount
            End If
            ' Once saved, the record counts as existing, so pressing Save again updates it instead
            ' of adding another row.
            isNewMachine = False
            '8 '' Set command button display
            ShowCMDButtons()

            If rsMachines.State() = ADODB.ObjectStateEnum.adStateOpen Then
                rsMachines.Close()
                If CN3.State() = ADODB.ObjectStateEnum.adStateOpen Then
                    CN3.Close()
                End If
            End If

            ' The list is reloaded from the table so it shows the saved name.
            FilllstMachines()

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Initiate procedure to delete a record from database
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        ' =================================
        ' 1. Check before delete
        '2. Open rsMachines
        '3. Move reocrd pone
        ' =================================

        If isNewMachine = True Or SelectedMachineRecord = 0 Then
            ' Deleting needs an existing record. A key of 0 means no row has been picked.
            Exit Sub
        End If

        ' Only an explicit Yes continues, and the recordset is not opened until confirmation.
        If MsgBox("Are you sure to delete selected record?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        '2  '' open record set
        Open_rsMachines()
        If rsMachines.State() <> ADODB.ObjectStateEnum.adStateOpen Then
            Close_rsMachines()
            Exit Sub
        End If

        If rsMachines.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", MsgBoxStyle.Exclamation)
            Close_rsMachines()
        Else
            '3
            rsMachines.MoveFirst()
            rsMachines.Find("AutoRecordNo=" & SelectedMachineRecord)
            If Not rsMachines.EOF Then
                rsMachines.Delete()
            Else
                MsgBox("Record not found.", MsgBoxStyle.Exclamation)
            End If

            '4
            lblTotalRecords.Text = "After deleting, total: records= " & rsMachines.RecordCount

            Call Close_rsMachines()

            FilllstMachines()

            ' PerformClick runs cmdNew_Click, which returns the form to new mode and clears the
            ' deleted name from the text box.
            cmdNew.PerformClick()

            ShowCMDButtons()

        End If

    End Sub

    ''' <summary>
    ''' Event to close the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the Machines listbox on display by reading the information from database
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FilllstMachines()
        ' ======================================================================================================
        '   TABLE    : MachineList
        '   FIELDS   : AutoRecordNo,MachineName
        ' =========================================================

        Try
            '1 
            Call Open_rsMachines()

            ' Clearing the list sets SelectedIndex to -1, which the selection handler ignores.
            lstMachines.Items.Clear()

            ' MoveFirst raises an error on an empty recordset, so it only runs when there is at
            ' least one row.
            If Not rsMachines.EOF Then rsMachines.MoveFirst()
            While Not rsMachines.EOF
                Dim AutoRecordNo As Integer = rsMachines("AutoRecordNo").Value
                ' ToString turns a null MachineName into an empty string for display.
                Dim MachineName As String = rsMachines("MachineName").Value.ToString
                Dim item As New ItemWithTag(MachineName, AutoRecordNo)
                lstMachines.Items.Add(item)

                rsMachines.MoveNext()
            End While
            If rsMachines.State() = ADODB.ObjectStateEnum.adStateOpen Then rsMachines.Close()
            If CN8.State() = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating lstMachines: " & ex.Message)
        End Try

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
    ''' <summary>
    ''' Pairs a machine name with its AutoRecordNo. A ListBox displays ToString, which returns the
    ''' name.
    ''' </summary>
    Class ListBoxItemWithTag
        Public MachineName As String ' notice two public variables
        Public AutoRecordNo As Integer
        Sub New(ByVal machineName As String, ByVal autoRecordNo As Integer)
            MyBase.New()
            Me.MachineName = machineName
            Me.AutoRecordNo = autoRecordNo
        End Sub

        ' the machine name is what is displayed in the listbox
        Public Overrides Function ToString() As String
            Return MachineName
        End Function
    End Class
End Class
