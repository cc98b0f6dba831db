' Holds helpers for the parts form: releasing Excel COM objects, list-box items that display one
' field while carrying a record number, and uniform Excel range formatting. Selecting a part
' copies its ID and record number into form state and refreshes the command buttons. An empty
' selection resets that state and marks a new part. A duplicate panel is centred and shown on
' request and hidden on cancel.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel
Imports System.Math
Imports Microsoft.Office.Core

Partial Public Class frmPartBasics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from ReleaseComObject is swallowed, and GC.Collect runs whether or not the
    ''' release succeeded.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' ToString returns PartID, so the list box shows the ID while AutoRecordNo travels with the
    ''' item for record lookups.
    ''' </summary>
    Public Class ListBoxItemWithTag
        Public PartID As String
        Public AutoRecordNo As Integer = 0
        Public Sub New(ByVal partID As String, ByVal autoRecordNo As Integer)
            Me.PartID = partID
            Me.AutoRecordNo = autoRecordNo
        End Sub
        Public Overrides Function ToString() As String
            Return PartID
        End Function
    End Class

    ''' <summary>
    ''' ToString returns Name, so only the name is displayed; Location, SCode and AutoRecordNo stay
    ''' attached to the item.
    ''' </summary>
    Public Class CustomerItemWithTag
        Public Name As String
        Public Location As String
        Public SCode As String
        Public AutoRecordNo As Integer = 0
        Public Sub New(ByVal name As String, ByVal location As String, ByVal sCode As String, ByVal autoRecordNo As Integer)
            Me.Name = name
            Me.Location = location
            Me.SCode = sCode
            Me.AutoRecordNo = autoRecordNo
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Applies left/centre alignment, text wrapping and thin, automatic-colour continuous lines to
    ''' every border of the range.
    ''' </summary>
    Public Sub FormatSelectedRange(ByVal selectedRange As Microsoft.Office.Interop.Excel.Range)
        With selectedRange

            .HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
            .VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
            .WrapText = True

            .Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .Borders.ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
            .Borders.TintAndShade = 0
            .Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
            .WrapText = True

        End With

    End Sub
    Private Sub lstParts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstParts.SelectedIndexChanged

        ' SelectedIndex is -1 when no row is selected, which switches the form into new-part mode.
        If lstParts.SelectedIndex <> -1 Then
            ' Assumes every list item is a ListBoxItemWithTag; any other item type makes CType
            ' throw.
            Dim selectedPart As ListBoxItemWithTag = CType(lstParts.SelectedItem, ListBoxItemWithTag)
            mPartID = selectedPart.PartID
            SelectedPartRecord = selectedPart.AutoRecordNo
            isNewPart = False
            ShowCMDButtons()
            lblMsgPanel3.Text = ""
            ShowSelectedPartID()
        Else
            isNewPart = True
            ShowCMDButtons()
            lblMsgPanel3.Text = "You clicked in a empty row."
            SelectedPartRecord = 0
            mPartID = ""
        End If

    End Sub

    Private Sub cmdShowPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowPanel.Click
        pnlDuplicate.Parent = Me
        ' Centring uses the panel's current size. For example, a working-area height of 1040 and a
        ' panel height of 300 give Top = 370.
        pnlDuplicate.Top = CInt((Screen.PrimaryScreen.WorkingArea.Height - pnlDuplicate.Height) / 2)
        pnlDuplicate.Left = CInt((Screen.PrimaryScreen.WorkingArea.Width - pnlDuplicate.Width) / 2)

        pnlDuplicate.Height = 300
        pnlDuplicate.Width = 272

        pnlDuplicate.BringToFront()
        pnlDuplicate.Visible = True
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        pnlDuplicate.Hide()
    End Sub

End Class
