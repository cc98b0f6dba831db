Partial Class frmFMEA5
    Inherits System.Windows.Forms.Form

End Class
