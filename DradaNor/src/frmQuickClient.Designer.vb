<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickClient
  Inherits System.Windows.Forms.Form

  Private Sub InitializeComponent()
    Me.lblName = New System.Windows.Forms.Label()
    Me.txtName = New System.Windows.Forms.TextBox()
    Me.lblEmail = New System.Windows.Forms.Label()
    Me.txtEmail = New System.Windows.Forms.TextBox()
    Me.lblPhone = New System.Windows.Forms.Label()
    Me.txtPhone = New System.Windows.Forms.TextBox()
    Me.cmdOk = New SButton.CButton()
    Me.cmdCancel = New SButton.CButton()
    Me.SuspendLayout()
    Me.lblName.Location = New System.Drawing.Point(20, 21)
    Me.lblName.Size = New System.Drawing.Size(90, 15)
    Me.lblName.Text = "Client name:"
    Me.txtName.Location = New System.Drawing.Point(120, 18)
    Me.txtName.Size = New System.Drawing.Size(260, 23)
    Me.txtName.TabIndex = 0
    Me.lblEmail.Location = New System.Drawing.Point(20, 57)
    Me.lblEmail.Size = New System.Drawing.Size(90, 15)
    Me.lblEmail.Text = "Email:"
    Me.txtEmail.Location = New System.Drawing.Point(120, 54)
    Me.txtEmail.Size = New System.Drawing.Size(260, 23)
    Me.txtEmail.TabIndex = 1
    Me.lblPhone.Location = New System.Drawing.Point(20, 93)
    Me.lblPhone.Size = New System.Drawing.Size(90, 15)
    Me.lblPhone.Text = "Phone:"
    Me.txtPhone.Location = New System.Drawing.Point(120, 90)
    Me.txtPhone.Size = New System.Drawing.Size(160, 23)
    Me.txtPhone.TabIndex = 2
    Me.cmdOk.ButtonTheme = SButton.CButton.Themes.EndeavourNEx
    Me.cmdOk.Location = New System.Drawing.Point(20, 130)
    Me.cmdOk.Size = New System.Drawing.Size(115, 34)
    Me.cmdOk.TabIndex = 3
    Me.cmdOk.Text = "Create"
    Me.cmdOk.ThemeColor = System.Drawing.Color.LightGreen
    Me.cmdCancel.ButtonTheme = SButton.CButton.Themes.EndeavourNEx
    Me.cmdCancel.Location = New System.Drawing.Point(265, 130)
    Me.cmdCancel.Size = New System.Drawing.Size(115, 34)
    Me.cmdCancel.TabIndex = 4
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.ThemeColor = System.Drawing.Color.LightCoral
    Me.AcceptButton = Me.cmdOk
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(400, 180)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.lblEmail, Me.txtEmail, Me.lblPhone, Me.txtPhone, Me.cmdOk, Me.cmdCancel})
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "New client"
    Me.ResumeLayout(False)
  End Sub

  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents lblEmail As System.Windows.Forms.Label
  Friend WithEvents txtEmail As System.Windows.Forms.TextBox
  Friend WithEvents lblPhone As System.Windows.Forms.Label
  Friend WithEvents txtPhone As System.Windows.Forms.TextBox
  Friend WithEvents cmdOk As SButton.CButton
  Friend WithEvents cmdCancel As SButton.CButton
End Class
