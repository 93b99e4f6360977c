<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSignNda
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignNda))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.cmdClose = New SButton.CButton()
        Me.lnkDownload = New System.Windows.Forms.LinkLabel()
        Me.lblLegal = New System.Windows.Forms.Label()
        Me.txtLegal = New System.Windows.Forms.TextBox()
        Me.chkAgree = New System.Windows.Forms.CheckBox()
        Me.cmdSign = New SButton.CButton()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblHeaderText)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(576, 52)
        Me.pnlHeader.TabIndex = 5
        '
        'lblHeaderText
        '
        Me.lblHeaderText.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ForeColor = System.Drawing.Color.Navy
        Me.lblHeaderText.Location = New System.Drawing.Point(12, 17)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(460, 23)
        Me.lblHeaderText.TabIndex = 0
        Me.lblHeaderText.Text = "Sign the NDA. Your name, timestamp and IP are recorded as evidence."
        '
        'cmdClose
        '
        Me.cmdClose.ButtonTheme = SButton.CButton.Themes.ArcLinux
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(373, 254)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.ShowTextEffects = False
        Me.cmdClose.Size = New System.Drawing.Size(187, 34)
        Me.cmdClose.TabIndex = 100
        Me.cmdClose.Text = "Cancel"
        Me.cmdClose.ThemeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lnkDownload
        '
        Me.lnkDownload.AutoSize = True
        Me.lnkDownload.Location = New System.Drawing.Point(20, 66)
        Me.lnkDownload.Name = "lnkDownload"
        Me.lnkDownload.Size = New System.Drawing.Size(150, 15)
        Me.lnkDownload.TabIndex = 0
        Me.lnkDownload.TabStop = True
        Me.lnkDownload.Text = "Download NDA document"
        '
        'lblLegal
        '
        Me.lblLegal.AutoSize = True
        Me.lblLegal.BackColor = System.Drawing.Color.Transparent
        Me.lblLegal.Location = New System.Drawing.Point(20, 100)
        Me.lblLegal.Name = "lblLegal"
        Me.lblLegal.Size = New System.Drawing.Size(99, 15)
        Me.lblLegal.TabIndex = 4
        Me.lblLegal.Text = "Full legal name *"
        '
        'txtLegal
        '
        Me.txtLegal.Location = New System.Drawing.Point(20, 120)
        Me.txtLegal.MaxLength = 200
        Me.txtLegal.Name = "txtLegal"
        Me.txtLegal.Size = New System.Drawing.Size(540, 21)
        Me.txtLegal.TabIndex = 1
        '
        'chkAgree
        '
        Me.chkAgree.BackColor = System.Drawing.Color.Transparent
        Me.chkAgree.Location = New System.Drawing.Point(20, 156)
        Me.chkAgree.Name = "chkAgree"
        Me.chkAgree.Size = New System.Drawing.Size(540, 60)
        Me.chkAgree.TabIndex = 2
        Me.chkAgree.Text = "I have read the NDA document above and I agree to its terms. I understand this co" & _
    "nstitutes a legally binding digital signature."
        Me.chkAgree.UseVisualStyleBackColor = False
        '
        'cmdSign
        '
        Me.cmdSign.ButtonTheme = SButton.CButton.Themes.ArcLinux
        Me.cmdSign.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSign.Location = New System.Drawing.Point(15, 254)
        Me.cmdSign.Name = "cmdSign"
        Me.cmdSign.ShowTextEffects = False
        Me.cmdSign.Size = New System.Drawing.Size(187, 34)
        Me.cmdSign.TabIndex = 3
        Me.cmdSign.Text = "Sign"
        Me.cmdSign.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(106, 222)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(376, 20)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmSignNda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(576, 300)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSign)
        Me.Controls.Add(Me.chkAgree)
        Me.Controls.Add(Me.txtLegal)
        Me.Controls.Add(Me.lblLegal)
        Me.Controls.Add(Me.lnkDownload)
        Me.Controls.Add(Me.pnlHeader)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSignNda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sign the NDA"
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlHeader As Panel
    Friend WithEvents lblHeaderText As Label
    Friend WithEvents cmdClose As SButton.CButton
    Friend WithEvents lnkDownload As LinkLabel
    Friend WithEvents lblLegal As Label
    Friend WithEvents txtLegal As TextBox
    Friend WithEvents chkAgree As CheckBox
    Friend WithEvents cmdSign As SButton.CButton
    Friend WithEvents lblStatus As Label
End Class
