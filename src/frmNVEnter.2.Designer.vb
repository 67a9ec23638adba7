Partial Class frmNVEnter
    Inherits System.Windows.Forms.Form

End Class
