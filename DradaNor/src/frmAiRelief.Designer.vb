<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAiRelief
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAiRelief))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblTokens = New System.Windows.Forms.Label()
        Me.cmdBuyTokens = New SButton.CButton()
        Me.grpDescribe = New System.Windows.Forms.GroupBox()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.cmdGenerateImages = New SButton.CButton()
        Me.picResult1 = New System.Windows.Forms.PictureBox()
        Me.picResult2 = New System.Windows.Forms.PictureBox()
        Me.picResult3 = New System.Windows.Forms.PictureBox()
        Me.picResult4 = New System.Windows.Forms.PictureBox()
        Me.lblPickHint = New System.Windows.Forms.Label()
        Me.grpPicture = New System.Windows.Forms.GroupBox()
        Me.cmdPickImage = New SButton.CButton()
        Me.picSource = New System.Windows.Forms.PictureBox()
        Me.lblSourceInfo = New System.Windows.Forms.Label()
        Me.cmdGenerateRelief = New SButton.CButton()
        Me.cmdClose = New SButton.CButton()
        Me.prgBusy = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.dlgOpenImage = New System.Windows.Forms.OpenFileDialog()
        Me.pnlHeader.SuspendLayout()
        Me.grpDescribe.SuspendLayout()
        CType(Me.picResult1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResult2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResult3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResult4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPicture.SuspendLayout()
        CType(Me.picSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblHeaderText)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(824, 75)
        Me.pnlHeader.TabIndex = 0
        '
        'lblHeaderText
        '
        Me.lblHeaderText.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ForeColor = System.Drawing.Color.Navy
        Me.lblHeaderText.Location = New System.Drawing.Point(12, 42)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(762, 23)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "Describe a relief and pick one of four images, or use your own picture. The chose" &
    "n image becomes a depth picture ready to carve."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblTitle.Location = New System.Drawing.Point(10, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(188, 25)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "AI Relief Generator"
        '
        'lblTokens
        '
        Me.lblTokens.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTokens.ForeColor = System.Drawing.Color.Navy
        Me.lblTokens.Location = New System.Drawing.Point(16, 86)
        Me.lblTokens.Name = "lblTokens"
        Me.lblTokens.Size = New System.Drawing.Size(560, 30)
        Me.lblTokens.TabIndex = 1
        Me.lblTokens.Text = "Tokens: ..."
        Me.lblTokens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuyTokens
        '
        Me.cmdBuyTokens.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdBuyTokens.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBuyTokens.Location = New System.Drawing.Point(616, 84)
        Me.cmdBuyTokens.Name = "cmdBuyTokens"
        Me.cmdBuyTokens.ShowTextEffects = False
        Me.cmdBuyTokens.Size = New System.Drawing.Size(195, 32)
        Me.cmdBuyTokens.TabIndex = 2
        Me.cmdBuyTokens.Text = "Buy tokens..."
        Me.cmdBuyTokens.ThemeColor = System.Drawing.Color.Khaki
        '
        'grpDescribe
        '
        Me.grpDescribe.Controls.Add(Me.txtPrompt)
        Me.grpDescribe.Controls.Add(Me.cmdGenerateImages)
        Me.grpDescribe.Controls.Add(Me.picResult1)
        Me.grpDescribe.Controls.Add(Me.picResult2)
        Me.grpDescribe.Controls.Add(Me.picResult3)
        Me.grpDescribe.Controls.Add(Me.picResult4)
        Me.grpDescribe.Controls.Add(Me.lblPickHint)
        Me.grpDescribe.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpDescribe.Location = New System.Drawing.Point(16, 122)
        Me.grpDescribe.Name = "grpDescribe"
        Me.grpDescribe.Size = New System.Drawing.Size(410, 430)
        Me.grpDescribe.TabIndex = 3
        Me.grpDescribe.TabStop = False
        Me.grpDescribe.Text = "Describe what you want"
        '
        'txtPrompt
        '
        Me.txtPrompt.AcceptsReturn = True
        Me.txtPrompt.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.txtPrompt.Location = New System.Drawing.Point(12, 24)
        Me.txtPrompt.MaxLength = 1000
        Me.txtPrompt.Multiline = True
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPrompt.Size = New System.Drawing.Size(386, 64)
        Me.txtPrompt.TabIndex = 0
        '
        'cmdGenerateImages
        '
        Me.cmdGenerateImages.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdGenerateImages.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdGenerateImages.Location = New System.Drawing.Point(12, 96)
        Me.cmdGenerateImages.Name = "cmdGenerateImages"
        Me.cmdGenerateImages.ShowTextEffects = False
        Me.cmdGenerateImages.Size = New System.Drawing.Size(386, 32)
        Me.cmdGenerateImages.TabIndex = 1
        Me.cmdGenerateImages.Text = "Generate 4 images (4 tokens)"
        Me.cmdGenerateImages.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'picResult1
        '
        Me.picResult1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picResult1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picResult1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picResult1.Location = New System.Drawing.Point(12, 138)
        Me.picResult1.Name = "picResult1"
        Me.picResult1.Size = New System.Drawing.Size(190, 128)
        Me.picResult1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picResult1.TabIndex = 2
        Me.picResult1.TabStop = False
        '
        'picResult2
        '
        Me.picResult2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picResult2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picResult2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picResult2.Location = New System.Drawing.Point(208, 138)
        Me.picResult2.Name = "picResult2"
        Me.picResult2.Size = New System.Drawing.Size(190, 128)
        Me.picResult2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picResult2.TabIndex = 3
        Me.picResult2.TabStop = False
        '
        'picResult3
        '
        Me.picResult3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picResult3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picResult3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picResult3.Location = New System.Drawing.Point(12, 272)
        Me.picResult3.Name = "picResult3"
        Me.picResult3.Size = New System.Drawing.Size(190, 128)
        Me.picResult3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picResult3.TabIndex = 4
        Me.picResult3.TabStop = False
        '
        'picResult4
        '
        Me.picResult4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picResult4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picResult4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picResult4.Location = New System.Drawing.Point(208, 272)
        Me.picResult4.Name = "picResult4"
        Me.picResult4.Size = New System.Drawing.Size(190, 128)
        Me.picResult4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picResult4.TabIndex = 5
        Me.picResult4.TabStop = False
        '
        'lblPickHint
        '
        Me.lblPickHint.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblPickHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblPickHint.Location = New System.Drawing.Point(12, 404)
        Me.lblPickHint.Name = "lblPickHint"
        Me.lblPickHint.Size = New System.Drawing.Size(386, 20)
        Me.lblPickHint.TabIndex = 6
        Me.lblPickHint.Text = "Click an image to choose it. Double-click a picture to see it bigger."
        '
        'grpPicture
        '
        Me.grpPicture.Controls.Add(Me.cmdPickImage)
        Me.grpPicture.Controls.Add(Me.picSource)
        Me.grpPicture.Controls.Add(Me.lblSourceInfo)
        Me.grpPicture.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpPicture.Location = New System.Drawing.Point(436, 122)
        Me.grpPicture.Name = "grpPicture"
        Me.grpPicture.Size = New System.Drawing.Size(375, 430)
        Me.grpPicture.TabIndex = 4
        Me.grpPicture.TabStop = False
        Me.grpPicture.Text = "Or use your own picture"
        '
        'cmdPickImage
        '
        Me.cmdPickImage.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdPickImage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPickImage.Location = New System.Drawing.Point(12, 24)
        Me.cmdPickImage.Name = "cmdPickImage"
        Me.cmdPickImage.ShowTextEffects = False
        Me.cmdPickImage.Size = New System.Drawing.Size(351, 32)
        Me.cmdPickImage.TabIndex = 0
        Me.cmdPickImage.Text = "Choose a picture..."
        Me.cmdPickImage.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'picSource
        '
        Me.picSource.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSource.Location = New System.Drawing.Point(12, 66)
        Me.picSource.Name = "picSource"
        Me.picSource.Size = New System.Drawing.Size(351, 300)
        Me.picSource.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSource.TabIndex = 1
        Me.picSource.TabStop = False
        '
        'lblSourceInfo
        '
        Me.lblSourceInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblSourceInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblSourceInfo.Location = New System.Drawing.Point(12, 372)
        Me.lblSourceInfo.Name = "lblSourceInfo"
        Me.lblSourceInfo.Size = New System.Drawing.Size(351, 48)
        Me.lblSourceInfo.TabIndex = 2
        Me.lblSourceInfo.Text = "A clear subject on a plain background carves best. Pictures larger than 250 x 250" &
    " pixels only."
        '
        'cmdGenerateRelief
        '
        Me.cmdGenerateRelief.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdGenerateRelief.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdGenerateRelief.Location = New System.Drawing.Point(436, 562)
        Me.cmdGenerateRelief.Name = "cmdGenerateRelief"
        Me.cmdGenerateRelief.ShowTextEffects = False
        Me.cmdGenerateRelief.Size = New System.Drawing.Size(270, 36)
        Me.cmdGenerateRelief.TabIndex = 5
        Me.cmdGenerateRelief.Text = "Create relief (5 tokens)"
        Me.cmdGenerateRelief.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdClose
        '
        Me.cmdClose.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdClose.Location = New System.Drawing.Point(716, 562)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.ShowTextEffects = False
        Me.cmdClose.Size = New System.Drawing.Size(95, 36)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Close"
        Me.cmdClose.ThemeColor = System.Drawing.Color.LightCoral
        '
        'prgBusy
        '
        Me.prgBusy.Location = New System.Drawing.Point(16, 562)
        Me.prgBusy.MarqueeAnimationSpeed = 40
        Me.prgBusy.Name = "prgBusy"
        Me.prgBusy.Size = New System.Drawing.Size(410, 10)
        Me.prgBusy.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prgBusy.TabIndex = 7
        Me.prgBusy.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(16, 576)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(410, 22)
        Me.lblStatus.TabIndex = 8
        '
        'dlgOpenImage
        '
        Me.dlgOpenImage.Filter = "Pictures|*.png;*.jpg;*.jpeg;*.bmp;*.webp|All files|*.*"
        Me.dlgOpenImage.Title = "Choose a picture for the relief"
        '
        'frmAiRelief
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(824, 612)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.lblTokens)
        Me.Controls.Add(Me.cmdBuyTokens)
        Me.Controls.Add(Me.grpDescribe)
        Me.Controls.Add(Me.grpPicture)
        Me.Controls.Add(Me.cmdGenerateRelief)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.prgBusy)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAiRelief"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AI Relief Generator"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.grpDescribe.ResumeLayout(False)
        Me.grpDescribe.PerformLayout()
        CType(Me.picResult1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResult2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResult3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResult4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPicture.ResumeLayout(False)
        CType(Me.picSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblTokens As System.Windows.Forms.Label
    Friend WithEvents cmdBuyTokens As SButton.CButton
    Friend WithEvents grpDescribe As System.Windows.Forms.GroupBox
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents cmdGenerateImages As SButton.CButton
    Friend WithEvents picResult1 As System.Windows.Forms.PictureBox
    Friend WithEvents picResult2 As System.Windows.Forms.PictureBox
    Friend WithEvents picResult3 As System.Windows.Forms.PictureBox
    Friend WithEvents picResult4 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPickHint As System.Windows.Forms.Label
    Friend WithEvents grpPicture As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPickImage As SButton.CButton
    Friend WithEvents picSource As System.Windows.Forms.PictureBox
    Friend WithEvents lblSourceInfo As System.Windows.Forms.Label
    Friend WithEvents cmdGenerateRelief As SButton.CButton
    Friend WithEvents cmdClose As SButton.CButton
    Friend WithEvents prgBusy As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents dlgOpenImage As System.Windows.Forms.OpenFileDialog
End Class
