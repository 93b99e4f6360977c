Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

End Class
