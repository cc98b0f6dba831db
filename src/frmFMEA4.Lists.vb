Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports ADODB
Imports System.Data.OleDb

Imports System.Windows.Forms
Imports System.Media
Imports System.Threading.Thread
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry that carries a description plus a symbol type and value; because ToString returns only
    ''' the description, a list or combo box shows just that text.
    ''' </summary>
    Public Class ComboBoxItemWithTag
        Public Description As String
        Public SymbolType As Byte
        Public SymbolValue As String

        Public Sub New(ByVal description As String, ByVal symbolType As Byte, ByVal symbolValue As String)
            Me.Description = description
            Me.SymbolType = symbolType
            Me.SymbolValue = symbolValue
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class


    ''' <summary>
    ''' Pairs an operation number with its record number; a list displays only OPNo.
    ''' </summary>
    Public Class OPNoItem
        Public Property OPNo As String
        Public Property AutoRecordNo As Integer

        Public Overrides Function ToString() As String
            Return OPNo
        End Function
    End Class

    ' Populate lstFM1 based on the selected OPRecordID
    Public Sub PopulateLstFM1()
        Try
            ' State 1 is adStateOpen; closing first lets Open run again on the same recordset
            ' object.
            If rsFModes1.State = 1 Then rsFModes1.Close()
            ConnectCN5()
            ' The integer is appended as text, so 12 yields "SELECT * FROM FModes WHERE
            ' OPRecordID=12".
            Dim sql As String = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord2

            rsFModes1.Open(sql, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' The list is cleared only after Open succeeds, so a failed query leaves the old
            ' entries shown.
            lstFM1.Items.Clear()

            ' An empty result skips the loop and leaves lstFM1 empty.
            If Not rsFModes1.EOF Then
                rsFModes1.MoveFirst()
                While Not rsFModes1.EOF
                    Dim fModeDisplay As String = rsFModes1.Fields("FM").Value.ToString()
                    Dim autoRecordNo As Integer

                    ' A null AutoRecordNo becomes -1, so the row still appears in the list, tagged
                    ' -1.
                    If Not IsDBNull(rsFModes1.Fields("AutoRecordNo").Value) Then
                        autoRecordNo = CInt(rsFModes1.Fields("AutoRecordNo").Value)
                    Else
                        autoRecordNo = -1
                    End If

                    Dim fModeItem As New ItemWithTag(fModeDisplay, autoRecordNo)
                    lstFM1.Items.Add(fModeItem)

                    rsFModes1.MoveNext()
                End While
            End If

            If rsFModes1.State = 1 Then rsFModes1.Close()
            If CN5.State = 1 Then CN5.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating lstFM1: " & ex.Message)
        End Try
    End Sub
    Private Sub lstFM1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFM1.SelectedIndexChanged
        If lstFM1.SelectedItem IsNot Nothing Then
            ' The tag holds the AutoRecordNo stored by PopulateLstFM1.
            Dim selectedItem As ItemWithTag = DirectCast(lstFM1.SelectedItem, ItemWithTag)
            SelectedFM1 = selectedItem.DisplayText
            SelectedFMRecord1 = selectedItem.Tag
            isnewFMode = False
            ShowCMDButtons()
            lblMessage2.Text = "You Selecetd FM :" & SelectedFM1 & ", for Op NO.: " & SelectedOPNo2 & " and PatId=" & mPartID & " for delete/edit/view"
            ' Runs last, after the name, record number and mode flag are set.
            ShowSelectedFMREcord1()

        Else
            ' With no selection, only isNewFC changes; isnewFMode keeps its last value.
            isNewFC = True
            ShowCMDButtons()

        End If

    End Sub
    ' Populate lstFM2 based on the selected OPRecordID
    Public Sub PopulateLstFM2()
        Try
            If rsFModes2.State = 1 Then rsFModes2.Close()
            ConnectCN5()
            ' Same query shape as PopulateLstFM1, but filtered by SelectedOPRecord3.
            Dim sql As String = "SELECT * FROM FModes WHERE OPRecordID=" & SelectedOPRecord3

            rsFModes2.Open(sql, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            lstFM2.Items.Clear()

            If Not rsFModes2.EOF Then
                rsFModes2.MoveFirst()
                While Not rsFModes2.EOF
                    Dim fModeDisplay As String = rsFModes2.Fields("FM").Value.ToString()
                    Dim autoRecordNo As Integer

                    If Not IsDBNull(rsFModes2.Fields("AutoRecordNo").Value) Then
                        autoRecordNo = CInt(rsFModes2.Fields("AutoRecordNo").Value)
                    Else
                        autoRecordNo = -1
                    End If

                    Dim fModeItem As New ItemWithTag(fModeDisplay, autoRecordNo)
                    lstFM2.Items.Add(fModeItem)

                    rsFModes2.MoveNext()
                End While
            End If

            If rsFModes2.State = 1 Then rsFModes2.Close()
            If CN5.State = 1 Then CN5.Close()
        Catch ex As Exception
            MessageBox.Show("Error populating lstFM2: " & ex.Message)
        End Try
    End Sub

    Private Sub lstFM2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFM2.SelectedIndexChanged
        If lstFM2.SelectedItem IsNot Nothing Then
            Dim selectedItem As ItemWithTag = DirectCast(lstFM2.SelectedItem, ItemWithTag)
            SelectedFM2 = selectedItem.DisplayText
            SelectedFMRecord2 = selectedItem.Tag
            lstFM2.Enabled = True

            ' isNewFC is set True even when an existing failure mode is picked.
            isNewFC = True
            ShowCMDButtons()
            lblInfo.Text = ""
            ' Chr(13) & Chr(10) puts the mode name on its own line under the label text.
            lblInfo.Text = "Failure ModeM :" & Chr(13) & Chr(10) & SelectedFM2
            Panel44.Enabled = True
            ' The panel and grid are emptied before FillgridCauses refills them, so no causes from
            ' the last mode remain.
            ClearPanel41()
            CleargridCauses()
            FillgridCauses()

            ' GetFMInfo must run before the copy so txtSev shows this mode's severity; a Byte of 8
            ' shows as "8".
            GetFMInfo()
            txtSev.Text = MaxSeverity
        Else
            ' Empty name and -1 tell later code that no mode is chosen, and Panel44 is disabled to
            ' match.
            SelectedFM2 = ""
            SelectedFMRecord2 = -1
            lblInfo.Text = ""
            lstFM2.Enabled = True
            isNewFC = True
            ShowCMDButtons()
            ClearPanel41()
            CleargridCauses()
            Panel44.Enabled = False

        End If


    End Sub

End Class
