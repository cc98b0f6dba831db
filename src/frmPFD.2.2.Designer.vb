Partial Class frmPFD
    Inherits System.Windows.Forms.Form

End Class
