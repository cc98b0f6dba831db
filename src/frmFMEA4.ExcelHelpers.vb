Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a thin continuous automatic-colour border on every edge of every cell in the range.
    ''' </summary>
    Public Sub ApplyCustomBorder(ByVal selectedRange As Microsoft.Office.Interop.Excel.Range)
        With selectedRange.Borders
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
            .TintAndShade = 0
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
        End With
    End Sub

    ''' <summary>
    ''' With ForceQuit the workbook is closed without saving and Excel quits; otherwise Excel stays
    ''' visible for the user. In both cases this form's references are released.
    ''' </summary>
    Public Sub CloseExcelObjects(Optional ByVal ForceQuit As Boolean = False)
        Try
            ReleaseObject(ExcelWS2)
            ReleaseObject(ExcelWS1)
            If Not ExcelWorkbook Is Nothing Then
                If ForceQuit Then ExcelWorkbook.Close(False, Type.Missing, Type.Missing)
                ReleaseObject(ExcelWorkbook)
            End If
            If Not ExcelApp Is Nothing Then
                If ForceQuit Then
                    ExcelApp.Quit()
                Else
                    ExcelApp.Visible = True
                    ExcelApp.UserControl = True
                End If
                ReleaseObject(ExcelApp)
            End If
        Catch ex As Exception
            MessageBox.Show("Error cleaning up Excel: " & ex.Message)
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ''' <summary>
    ''' ByRef clears the caller's field, even when the release throws.
    ''' </summary>
    Private Sub ReleaseObject(ByRef obj As Object)
        Try
            If Not obj Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            obj = Nothing
        End Try
    End Sub

End Class
