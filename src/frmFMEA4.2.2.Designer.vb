Partial Public Class frmFMEA4
    Inherits System.Windows.Forms.Form

End Class
