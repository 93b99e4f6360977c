<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChangePassword
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblCur As System.Windows.Forms.Label
    Friend WithEvents txtCur As System.Windows.Forms.TextBox
    Friend WithEvents lblNew As System.Windows.Forms.Label
    Friend WithEvents txtNew As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents txtConfirm As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
    Private Sub InitializeComponent()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblCur = New System.Windows.Forms.Label()
        Me.txtCur = New System.Windows.Forms.TextBox()
        Me.lblNew = New System.Windows.Forms.Label()
        Me.txtNew = New System.Windows.Forms.TextBox()
        Me.lblConfirm = New System.Windows.Forms.Label()
        Me.txtConfirm = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.Location = New System.Drawing.Point(16, 14)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(352, 24)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Change your SELRODEX Business password"
        '
        'lblCur
        '
        Me.lblCur.AutoSize = True
        Me.lblCur.Location = New System.Drawing.Point(18, 50)
        Me.lblCur.Name = "lblCur"
        Me.lblCur.Size = New System.Drawing.Size(105, 15)
        Me.lblCur.TabIndex = 1
        Me.lblCur.Text = "Current password"
        '
        'txtCur
        '
        Me.txtCur.Location = New System.Drawing.Point(20, 69)
        Me.txtCur.Name = "txtCur"
        Me.txtCur.Size = New System.Drawing.Size(348, 23)
        Me.txtCur.TabIndex = 2
        Me.txtCur.UseSystemPasswordChar = True
        '
        'lblNew
        '
        Me.lblNew.AutoSize = True
        Me.lblNew.Location = New System.Drawing.Point(18, 102)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(216, 15)
        Me.lblNew.TabIndex = 3
        Me.lblNew.Text = "New password (at least 8 characters)"
        '
        'txtNew
        '
        Me.txtNew.Location = New System.Drawing.Point(20, 121)
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Size = New System.Drawing.Size(348, 23)
        Me.txtNew.TabIndex = 4
        Me.txtNew.UseSystemPasswordChar = True
        '
        'lblConfirm
        '
        Me.lblConfirm.AutoSize = True
        Me.lblConfirm.Location = New System.Drawing.Point(18, 154)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(132, 15)
        Me.lblConfirm.TabIndex = 5
        Me.lblConfirm.Text = "Confirm new password"
        '
        'txtConfirm
        '
        Me.txtConfirm.Location = New System.Drawing.Point(20, 173)
        Me.txtConfirm.Name = "txtConfirm"
        Me.txtConfirm.Size = New System.Drawing.Size(348, 23)
        Me.txtConfirm.TabIndex = 6
        Me.txtConfirm.UseSystemPasswordChar = True
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.Firebrick
        Me.lblStatus.Location = New System.Drawing.Point(18, 205)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(350, 34)
        Me.lblStatus.TabIndex = 7
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(20, 246)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(170, 34)
        Me.btnChange.TabIndex = 8
        Me.btnChange.Text = "Change password"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(278, 246)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 34)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.btnChange
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(388, 296)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.lblCur)
        Me.Controls.Add(Me.txtCur)
        Me.Controls.Add(Me.lblNew)
        Me.Controls.Add(Me.txtNew)
        Me.Controls.Add(Me.lblConfirm)
        Me.Controls.Add(Me.txtConfirm)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
