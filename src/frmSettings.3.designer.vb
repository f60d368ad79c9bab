Partial Class frmSettings
    Inherits System.Windows.Forms.Form

End Class
