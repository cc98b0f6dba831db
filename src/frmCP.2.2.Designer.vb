Partial Class frmCP
    Inherits System.Windows.Forms.Form

End Class
