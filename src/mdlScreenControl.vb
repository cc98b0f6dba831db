Module mdlScreenControl
    Public MyScreenH, MyScreenW As Integer
    Public refScreenWidth As Integer = 1536
    Public refScreenHeight As Integer = 864

    ''' <summary>
    ''' Both values are the primary screen's full bounds, taskbar included. Call this before
    ''' ResizeForm.
    ''' </summary>
    Public Sub GetMyScreenSize()
        MyScreenW = Screen.PrimaryScreen.Bounds.Width
        MyScreenH = My.Computer.Screen.Bounds.Size.Height


    End Sub
    ''' <summary>
    ''' Makes frm an MDI child of frmMain and sizes its height to the saved screen size. Because Left is 5,
    ''' the width is frmMain's client width less 5, so the form ends at the client area's right edge.
    ''' </summary>
    Public Sub ResizeForm(ByRef frm As Form)
        frm.MdiParent = frmMain
        frm.Top = 0
        frm.Left = 5
        frm.Width = frmMain.ClientSize.Width - frm.Left
        frm.Height = MyScreenH
        frm.ControlBox = False
        frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
    End Sub

End Module
