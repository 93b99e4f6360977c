<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickJob
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuickJob))
    Me.lblName = New System.Windows.Forms.Label()
    Me.txtName = New System.Windows.Forms.TextBox()
    Me.lblRate = New System.Windows.Forms.Label()
    Me.txtRate = New System.Windows.Forms.TextBox()
    Me.chkDue = New System.Windows.Forms.CheckBox()
    Me.dtpDue = New System.Windows.Forms.DateTimePicker()
    Me.cmdOk = New SButton.CButton()
    Me.cmdCancel = New SButton.CButton()
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Panel4.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblName
    '
    Me.lblName.AutoSize = True
    Me.lblName.Location = New System.Drawing.Point(46, 61)
    Me.lblName.Name = "lblName"
    Me.lblName.Size = New System.Drawing.Size(61, 15)
    Me.lblName.TabIndex = 1
    Me.lblName.Text = "Job name:"
    '
    'txtName
    '
    Me.txtName.Location = New System.Drawing.Point(130, 58)
    Me.txtName.Name = "txtName"
    Me.txtName.Size = New System.Drawing.Size(252, 23)
    Me.txtName.TabIndex = 2
    '
    'lblRate
    '
    Me.lblRate.AutoSize = True
    Me.lblRate.Location = New System.Drawing.Point(29, 97)
    Me.lblRate.Name = "lblRate"
    Me.lblRate.Size = New System.Drawing.Size(78, 15)
    Me.lblRate.TabIndex = 3
    Me.lblRate.Text = "Hourly rate $:"
    '
    'txtRate
    '
    Me.txtRate.Location = New System.Drawing.Point(130, 94)
    Me.txtRate.Name = "txtRate"
    Me.txtRate.Size = New System.Drawing.Size(90, 23)
    Me.txtRate.TabIndex = 4
    '
    'chkDue
    '
    Me.chkDue.AutoSize = True
    Me.chkDue.Location = New System.Drawing.Point(19, 134)
    Me.chkDue.Name = "chkDue"
    Me.chkDue.Size = New System.Drawing.Size(100, 19)
    Me.chkDue.TabIndex = 5
    Me.chkDue.Text = "Set a due date"
    Me.chkDue.UseVisualStyleBackColor = True
    '
    'dtpDue
    '
    Me.dtpDue.Enabled = False
    Me.dtpDue.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpDue.Location = New System.Drawing.Point(130, 132)
    Me.dtpDue.Name = "dtpDue"
    Me.dtpDue.Size = New System.Drawing.Size(160, 23)
    Me.dtpDue.TabIndex = 6
    '
    'cmdOk
    '
    Me.cmdOk.ButtonTheme = SButton.CButton.Themes.EndeavourNEx
    Me.cmdOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmdOk.Location = New System.Drawing.Point(12, 188)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.ShowTextEffects = False
    Me.cmdOk.Size = New System.Drawing.Size(115, 34)
    Me.cmdOk.TabIndex = 7
    Me.cmdOk.Text = "Create"
    Me.cmdOk.ThemeColor = System.Drawing.Color.LightGreen
    '
    'cmdCancel
    '
    Me.cmdCancel.ButtonTheme = SButton.CButton.Themes.EndeavourNEx
    Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmdCancel.Location = New System.Drawing.Point(267, 188)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.ShowTextEffects = False
    Me.cmdCancel.Size = New System.Drawing.Size(115, 34)
    Me.cmdCancel.TabIndex = 8
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.ThemeColor = System.Drawing.Color.LightCoral
    '
    'Panel4
    '
    Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
    Me.Panel4.Controls.Add(Me.Label1)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel4.Location = New System.Drawing.Point(0, 0)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(400, 49)
    Me.Panel4.TabIndex = 37
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Navy
    Me.Label1.Location = New System.Drawing.Point(14, 14)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(200, 22)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Quick Add - New Job"
    '
    'frmQuickJob
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(400, 230)
    Me.Controls.Add(Me.Panel4)
    Me.Controls.Add(Me.lblName)
    Me.Controls.Add(Me.txtName)
    Me.Controls.Add(Me.lblRate)
    Me.Controls.Add(Me.txtRate)
    Me.Controls.Add(Me.chkDue)
    Me.Controls.Add(Me.dtpDue)
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.cmdCancel)
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmQuickJob"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "New job"
    Me.Panel4.ResumeLayout(False)
    Me.Panel4.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblName As Label
  Friend WithEvents txtName As TextBox
  Friend WithEvents lblRate As Label
  Friend WithEvents txtRate As TextBox
  Friend WithEvents chkDue As CheckBox
  Friend WithEvents dtpDue As DateTimePicker
  Friend WithEvents cmdOk As SButton.CButton
  Friend WithEvents cmdCancel As SButton.CButton
  Friend WithEvents Panel4 As Panel
  Friend WithEvents Label1 As Label
End Class
