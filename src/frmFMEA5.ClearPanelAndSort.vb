Imports ADODB
Imports System.Resources

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    Public Sub ClearPanel42()
        ' Only direct children of Panel42 are visited, so controls inside nested containers keep
        ' their values.
        For Each c As Control In Panel42.Controls
            If TypeOf c Is TextBox Then
                Dim t As TextBox = CType(c, TextBox)
                t.Text = String.Empty
            End If
        Next
        For Each c As Control In Panel42.Controls
            If TypeOf c Is ComboBox Then
                Dim r As ComboBox = CType(c, ComboBox)
                ' Requires each combo to hold at least one item, because setting SelectedIndex to
                ' 0 on an empty list throws ArgumentOutOfRangeException.
                r.SelectedIndex = 0
            End If
        Next
        For Each c As Control In Panel42.Controls
            If TypeOf c Is DateTimePicker Then
                Dim dtp As DateTimePicker = CType(c, DateTimePicker)
                dtp.CustomFormat = DateForm
                dtp.Value = DateTime.Today
            End If
        Next
    End Sub

    Private Sub GridElements_SortCompare(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) _
                  Handles GridElements.SortCompare
        If e.Column.Index = 1 Then
            ' Convert.ToString turns Nothing and DBNull into an empty string, so both count as
            ' empty and sort after any text in ascending order.
            If String.IsNullOrEmpty(Convert.ToString(e.CellValue1)) Then
                e.SortResult = If(String.IsNullOrEmpty(Convert.ToString(e.CellValue2)), 0, 1)
            ElseIf String.IsNullOrEmpty(Convert.ToString(e.CellValue2)) Then
                e.SortResult = -1
            Else
                ' Culture-sensitive, case-sensitive comparison of the two texts.
                e.SortResult = String.Compare(e.CellValue1.ToString(), _
                                                      e.CellValue2.ToString())
            End If
            ' Setting Handled makes the grid use SortResult instead of its default comparison;
            ' other columns still get the default.
            e.Handled = True
        End If
    End Sub

End Class
