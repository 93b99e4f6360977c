Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ' ---- Jobs tab ----
    ' ---- Account tab: Priority Support card ----
    ' ---- Get Quotes tab ----
    ' ---- Clients tab ----
End Class
