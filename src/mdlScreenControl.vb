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
    ''' Makes frm an MDI child of frmMain and sizes it to the saved screen size. Because Left is 5,
    ''' a 1920-pixel-wide screen gives a form spanning 5 to 1925.
    ''' </summary>
    Public Sub ResizeForm(ByRef frm As Form)
        frm.MdiParent = frmMain
        frm.Top = 0
        frm.Left = 5
        frm.Width = MyScreenW
        frm.Height = MyScreenH
        frm.ControlBox = False
        frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
    End Sub

End Module
