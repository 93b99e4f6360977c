<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerStepThrough()> _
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.tabsSettings = New System.Windows.Forms.TabControl()
        Me.tabSettingsGeneral = New System.Windows.Forms.TabPage()
        Me.lblCapsLabel = New System.Windows.Forms.Label()
        Me.lblCapsHint = New System.Windows.Forms.Label()
        Me.txtCaps = New System.Windows.Forms.TextBox()
        Me.cmdSaveCaps = New SButton.CButton()
        Me.lblCapsStatus = New System.Windows.Forms.Label()
        Me.tabSettingsTaxes = New System.Windows.Forms.TabPage()
        Me.cmdRefreshTaxes = New SButton.CButton()
        Me.cmdAddTax = New SButton.CButton()
        Me.chkTaxesShowArchived = New System.Windows.Forms.CheckBox()
        Me.lstTaxes = New System.Windows.Forms.ListView()
        Me.colTaxName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTaxRate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTaxCountry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpTaxEdit = New System.Windows.Forms.GroupBox()
        Me.lblTaxNameLabel = New System.Windows.Forms.Label()
        Me.txtTaxName = New System.Windows.Forms.TextBox()
        Me.lblTaxRateLabel = New System.Windows.Forms.Label()
        Me.numTaxRate = New System.Windows.Forms.NumericUpDown()
        Me.lblTaxCountryLabel = New System.Windows.Forms.Label()
        Me.txtTaxCountry = New System.Windows.Forms.TextBox()
        Me.lblTaxNotesLabel = New System.Windows.Forms.Label()
        Me.txtTaxNotes = New System.Windows.Forms.TextBox()
        Me.cmdTaxSave = New SButton.CButton()
        Me.cmdTaxArchive = New SButton.CButton()
        Me.cmdTaxRestore = New SButton.CButton()
        Me.lblTaxEditStatus = New System.Windows.Forms.Label()
        Me.panSettingsBottom = New System.Windows.Forms.Panel()
        Me.cmdSettingsClose = New SButton.CButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabsSettings.SuspendLayout()
        Me.tabSettingsGeneral.SuspendLayout()
        Me.tabSettingsTaxes.SuspendLayout()
        Me.grpTaxEdit.SuspendLayout()
        CType(Me.numTaxRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSettingsBottom.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabsSettings
        '
        Me.tabsSettings.Controls.Add(Me.tabSettingsGeneral)
        Me.tabsSettings.Controls.Add(Me.tabSettingsTaxes)
        Me.tabsSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabsSettings.Name = "tabsSettings"
        Me.tabsSettings.SelectedIndex = 0
        Me.tabsSettings.Size = New System.Drawing.Size(830, 575)
        Me.tabsSettings.TabIndex = 0
        '
        'tabSettingsGeneral
        '
        Me.tabSettingsGeneral.BackColor = System.Drawing.Color.White
        Me.tabSettingsGeneral.Controls.Add(Me.Panel1)
        Me.tabSettingsGeneral.Controls.Add(Me.lblCapsLabel)
        Me.tabSettingsGeneral.Controls.Add(Me.lblCapsHint)
        Me.tabSettingsGeneral.Controls.Add(Me.txtCaps)
        Me.tabSettingsGeneral.Controls.Add(Me.cmdSaveCaps)
        Me.tabSettingsGeneral.Controls.Add(Me.lblCapsStatus)
        Me.tabSettingsGeneral.Location = New System.Drawing.Point(4, 24)
        Me.tabSettingsGeneral.Name = "tabSettingsGeneral"
        Me.tabSettingsGeneral.Size = New System.Drawing.Size(822, 547)
        Me.tabSettingsGeneral.TabIndex = 1
        Me.tabSettingsGeneral.Text = "General"
        '
        'lblCapsLabel
        '
        Me.lblCapsLabel.AutoSize = True
        Me.lblCapsLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCapsLabel.ForeColor = System.Drawing.Color.Navy
        Me.lblCapsLabel.Location = New System.Drawing.Point(18, 71)
        Me.lblCapsLabel.Name = "lblCapsLabel"
        Me.lblCapsLabel.Size = New System.Drawing.Size(90, 15)
        Me.lblCapsLabel.TabIndex = 15
        Me.lblCapsLabel.Text = "Capability tags"
        '
        'lblCapsHint
        '
        Me.lblCapsHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblCapsHint.Location = New System.Drawing.Point(18, 91)
        Me.lblCapsHint.Name = "lblCapsHint"
        Me.lblCapsHint.Size = New System.Drawing.Size(770, 32)
        Me.lblCapsHint.TabIndex = 17
        Me.lblCapsHint.Text = "Manufacturing processes you do, comma-separated (laser, plasma, sheet-metal, anod" &
    "ising). Used to filter marketplace alerts to requests that match what you can bu" &
    "ild. Up to 20 tags, 40 characters each."
        '
        'txtCaps
        '
        Me.txtCaps.Location = New System.Drawing.Point(18, 129)
        Me.txtCaps.MaxLength = 1000
        Me.txtCaps.Name = "txtCaps"
        Me.txtCaps.Size = New System.Drawing.Size(640, 23)
        Me.txtCaps.TabIndex = 14
        '
        'cmdSaveCaps
        '
        Me.cmdSaveCaps.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdSaveCaps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveCaps.Location = New System.Drawing.Point(668, 127)
        Me.cmdSaveCaps.Name = "cmdSaveCaps"
        Me.cmdSaveCaps.ShowTextEffects = False
        Me.cmdSaveCaps.Size = New System.Drawing.Size(120, 28)
        Me.cmdSaveCaps.TabIndex = 16
        Me.cmdSaveCaps.Text = "Save tags"
        Me.cmdSaveCaps.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lblCapsStatus
        '
        Me.lblCapsStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblCapsStatus.Location = New System.Drawing.Point(18, 161)
        Me.lblCapsStatus.Name = "lblCapsStatus"
        Me.lblCapsStatus.Size = New System.Drawing.Size(770, 18)
        Me.lblCapsStatus.TabIndex = 18
        '
        'tabSettingsTaxes
        '
        Me.tabSettingsTaxes.BackColor = System.Drawing.Color.White
        Me.tabSettingsTaxes.Controls.Add(Me.Panel4)
        Me.tabSettingsTaxes.Controls.Add(Me.cmdRefreshTaxes)
        Me.tabSettingsTaxes.Controls.Add(Me.cmdAddTax)
        Me.tabSettingsTaxes.Controls.Add(Me.chkTaxesShowArchived)
        Me.tabSettingsTaxes.Controls.Add(Me.lstTaxes)
        Me.tabSettingsTaxes.Controls.Add(Me.grpTaxEdit)
        Me.tabSettingsTaxes.Location = New System.Drawing.Point(4, 24)
        Me.tabSettingsTaxes.Name = "tabSettingsTaxes"
        Me.tabSettingsTaxes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSettingsTaxes.Size = New System.Drawing.Size(822, 547)
        Me.tabSettingsTaxes.TabIndex = 0
        Me.tabSettingsTaxes.Text = "Taxes"
        '
        'cmdRefreshTaxes
        '
        Me.cmdRefreshTaxes.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdRefreshTaxes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshTaxes.Location = New System.Drawing.Point(13, 71)
        Me.cmdRefreshTaxes.Name = "cmdRefreshTaxes"
        Me.cmdRefreshTaxes.ShowTextEffects = False
        Me.cmdRefreshTaxes.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshTaxes.TabIndex = 1
        Me.cmdRefreshTaxes.Text = "Refresh"
        Me.cmdRefreshTaxes.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdAddTax
        '
        Me.cmdAddTax.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdAddTax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddTax.Location = New System.Drawing.Point(119, 71)
        Me.cmdAddTax.Name = "cmdAddTax"
        Me.cmdAddTax.ShowTextEffects = False
        Me.cmdAddTax.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddTax.TabIndex = 2
        Me.cmdAddTax.Text = "Add tax"
        Me.cmdAddTax.ThemeColor = System.Drawing.Color.LightGreen
        '
        'chkTaxesShowArchived
        '
        Me.chkTaxesShowArchived.AutoSize = True
        Me.chkTaxesShowArchived.Location = New System.Drawing.Point(260, 84)
        Me.chkTaxesShowArchived.Name = "chkTaxesShowArchived"
        Me.chkTaxesShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkTaxesShowArchived.TabIndex = 3
        Me.chkTaxesShowArchived.Text = "Show archived"
        Me.chkTaxesShowArchived.UseVisualStyleBackColor = True
        '
        'lstTaxes
        '
        Me.lstTaxes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTaxes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTaxName, Me.colTaxRate, Me.colTaxCountry})
        Me.lstTaxes.FullRowSelect = True
        Me.lstTaxes.HideSelection = False
        Me.lstTaxes.Location = New System.Drawing.Point(13, 109)
        Me.lstTaxes.MultiSelect = False
        Me.lstTaxes.Name = "lstTaxes"
        Me.lstTaxes.Size = New System.Drawing.Size(350, 419)
        Me.lstTaxes.TabIndex = 4
        Me.lstTaxes.UseCompatibleStateImageBehavior = False
        Me.lstTaxes.View = System.Windows.Forms.View.Details
        '
        'colTaxName
        '
        Me.colTaxName.Text = "Name"
        Me.colTaxName.Width = 130
        '
        'colTaxRate
        '
        Me.colTaxRate.Text = "Rate %"
        Me.colTaxRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTaxRate.Width = 70
        '
        'colTaxCountry
        '
        Me.colTaxCountry.Text = "Country"
        Me.colTaxCountry.Width = 130
        '
        'grpTaxEdit
        '
        Me.grpTaxEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTaxEdit.Controls.Add(Me.lblTaxNameLabel)
        Me.grpTaxEdit.Controls.Add(Me.txtTaxName)
        Me.grpTaxEdit.Controls.Add(Me.lblTaxRateLabel)
        Me.grpTaxEdit.Controls.Add(Me.numTaxRate)
        Me.grpTaxEdit.Controls.Add(Me.lblTaxCountryLabel)
        Me.grpTaxEdit.Controls.Add(Me.txtTaxCountry)
        Me.grpTaxEdit.Controls.Add(Me.lblTaxNotesLabel)
        Me.grpTaxEdit.Controls.Add(Me.txtTaxNotes)
        Me.grpTaxEdit.Controls.Add(Me.cmdTaxSave)
        Me.grpTaxEdit.Controls.Add(Me.cmdTaxArchive)
        Me.grpTaxEdit.Controls.Add(Me.cmdTaxRestore)
        Me.grpTaxEdit.Controls.Add(Me.lblTaxEditStatus)
        Me.grpTaxEdit.Location = New System.Drawing.Point(375, 103)
        Me.grpTaxEdit.Name = "grpTaxEdit"
        Me.grpTaxEdit.Size = New System.Drawing.Size(434, 425)
        Me.grpTaxEdit.TabIndex = 5
        Me.grpTaxEdit.TabStop = False
        Me.grpTaxEdit.Text = "Tax details"
        '
        'lblTaxNameLabel
        '
        Me.lblTaxNameLabel.AutoSize = True
        Me.lblTaxNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTaxNameLabel.Location = New System.Drawing.Point(10, 22)
        Me.lblTaxNameLabel.Name = "lblTaxNameLabel"
        Me.lblTaxNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblTaxNameLabel.TabIndex = 0
        Me.lblTaxNameLabel.Text = "Name *"
        '
        'txtTaxName
        '
        Me.txtTaxName.Location = New System.Drawing.Point(10, 40)
        Me.txtTaxName.MaxLength = 80
        Me.txtTaxName.Name = "txtTaxName"
        Me.txtTaxName.Size = New System.Drawing.Size(300, 23)
        Me.txtTaxName.TabIndex = 1
        '
        'lblTaxRateLabel
        '
        Me.lblTaxRateLabel.AutoSize = True
        Me.lblTaxRateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTaxRateLabel.Location = New System.Drawing.Point(10, 70)
        Me.lblTaxRateLabel.Name = "lblTaxRateLabel"
        Me.lblTaxRateLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblTaxRateLabel.TabIndex = 2
        Me.lblTaxRateLabel.Text = "Rate (%) *"
        '
        'numTaxRate
        '
        Me.numTaxRate.DecimalPlaces = 2
        Me.numTaxRate.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numTaxRate.Location = New System.Drawing.Point(10, 88)
        Me.numTaxRate.Name = "numTaxRate"
        Me.numTaxRate.Size = New System.Drawing.Size(100, 23)
        Me.numTaxRate.TabIndex = 3
        '
        'lblTaxCountryLabel
        '
        Me.lblTaxCountryLabel.AutoSize = True
        Me.lblTaxCountryLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTaxCountryLabel.Location = New System.Drawing.Point(10, 118)
        Me.lblTaxCountryLabel.Name = "lblTaxCountryLabel"
        Me.lblTaxCountryLabel.Size = New System.Drawing.Size(107, 15)
        Me.lblTaxCountryLabel.TabIndex = 4
        Me.lblTaxCountryLabel.Text = "Country (optional)"
        '
        'txtTaxCountry
        '
        Me.txtTaxCountry.Location = New System.Drawing.Point(10, 136)
        Me.txtTaxCountry.MaxLength = 120
        Me.txtTaxCountry.Name = "txtTaxCountry"
        Me.txtTaxCountry.Size = New System.Drawing.Size(300, 23)
        Me.txtTaxCountry.TabIndex = 5
        '
        'lblTaxNotesLabel
        '
        Me.lblTaxNotesLabel.AutoSize = True
        Me.lblTaxNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTaxNotesLabel.Location = New System.Drawing.Point(10, 166)
        Me.lblTaxNotesLabel.Name = "lblTaxNotesLabel"
        Me.lblTaxNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblTaxNotesLabel.TabIndex = 6
        Me.lblTaxNotesLabel.Text = "Notes"
        '
        'txtTaxNotes
        '
        Me.txtTaxNotes.Location = New System.Drawing.Point(10, 184)
        Me.txtTaxNotes.Multiline = True
        Me.txtTaxNotes.Name = "txtTaxNotes"
        Me.txtTaxNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaxNotes.Size = New System.Drawing.Size(390, 100)
        Me.txtTaxNotes.TabIndex = 7
        '
        'cmdTaxSave
        '
        Me.cmdTaxSave.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdTaxSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaxSave.Location = New System.Drawing.Point(10, 300)
        Me.cmdTaxSave.Name = "cmdTaxSave"
        Me.cmdTaxSave.ShowTextEffects = False
        Me.cmdTaxSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdTaxSave.TabIndex = 8
        Me.cmdTaxSave.Text = "Save"
        Me.cmdTaxSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdTaxArchive
        '
        Me.cmdTaxArchive.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdTaxArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaxArchive.Location = New System.Drawing.Point(95, 300)
        Me.cmdTaxArchive.Name = "cmdTaxArchive"
        Me.cmdTaxArchive.ShowTextEffects = False
        Me.cmdTaxArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdTaxArchive.TabIndex = 9
        Me.cmdTaxArchive.Text = "Archive"
        Me.cmdTaxArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdTaxRestore
        '
        Me.cmdTaxRestore.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdTaxRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaxRestore.Location = New System.Drawing.Point(95, 300)
        Me.cmdTaxRestore.Name = "cmdTaxRestore"
        Me.cmdTaxRestore.ShowTextEffects = False
        Me.cmdTaxRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdTaxRestore.TabIndex = 10
        Me.cmdTaxRestore.Text = "Restore"
        Me.cmdTaxRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdTaxRestore.Visible = False
        '
        'lblTaxEditStatus
        '
        Me.lblTaxEditStatus.AutoSize = True
        Me.lblTaxEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblTaxEditStatus.Location = New System.Drawing.Point(10, 340)
        Me.lblTaxEditStatus.Name = "lblTaxEditStatus"
        Me.lblTaxEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblTaxEditStatus.TabIndex = 11
        '
        'panSettingsBottom
        '
        Me.panSettingsBottom.BackColor = System.Drawing.Color.White
        Me.panSettingsBottom.Controls.Add(Me.cmdSettingsClose)
        Me.panSettingsBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panSettingsBottom.Location = New System.Drawing.Point(0, 575)
        Me.panSettingsBottom.Name = "panSettingsBottom"
        Me.panSettingsBottom.Size = New System.Drawing.Size(830, 46)
        Me.panSettingsBottom.TabIndex = 1
        '
        'cmdSettingsClose
        '
        Me.cmdSettingsClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSettingsClose.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdSettingsClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSettingsClose.Location = New System.Drawing.Point(710, 8)
        Me.cmdSettingsClose.Name = "cmdSettingsClose"
        Me.cmdSettingsClose.ShowTextEffects = False
        Me.cmdSettingsClose.Size = New System.Drawing.Size(110, 30)
        Me.cmdSettingsClose.TabIndex = 0
        Me.cmdSettingsClose.Text = "Close"
        Me.cmdSettingsClose.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(816, 49)
        Me.Panel4.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(7, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(500, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Named taxes (e.g. GST 10%) you apply to clients. Edits here update every client's " &
    "picker."
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(822, 49)
        Me.Panel1.TabIndex = 36
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "General My SELRODEX Settings"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 621)
        Me.Controls.Add(Me.tabsSettings)
        Me.Controls.Add(Me.panSettingsBottom)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.tabsSettings.ResumeLayout(False)
        Me.tabSettingsGeneral.ResumeLayout(False)
        Me.tabSettingsGeneral.PerformLayout()
        Me.tabSettingsTaxes.ResumeLayout(False)
        Me.tabSettingsTaxes.PerformLayout()
        Me.grpTaxEdit.ResumeLayout(False)
        Me.grpTaxEdit.PerformLayout()
        CType(Me.numTaxRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSettingsBottom.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabsSettings As TabControl
    Friend WithEvents tabSettingsTaxes As TabPage
    Friend WithEvents cmdRefreshTaxes As SButton.CButton
    Friend WithEvents cmdAddTax As SButton.CButton
    Friend WithEvents chkTaxesShowArchived As CheckBox
    Friend WithEvents lstTaxes As ListView
    Friend WithEvents colTaxName As ColumnHeader
    Friend WithEvents colTaxRate As ColumnHeader
    Friend WithEvents colTaxCountry As ColumnHeader
    Friend WithEvents grpTaxEdit As GroupBox
    Friend WithEvents lblTaxNameLabel As Label
    Friend WithEvents txtTaxName As TextBox
    Friend WithEvents lblTaxRateLabel As Label
    Friend WithEvents numTaxRate As NumericUpDown
    Friend WithEvents lblTaxCountryLabel As Label
    Friend WithEvents txtTaxCountry As TextBox
    Friend WithEvents lblTaxNotesLabel As Label
    Friend WithEvents txtTaxNotes As TextBox
    Friend WithEvents cmdTaxSave As SButton.CButton
    Friend WithEvents cmdTaxArchive As SButton.CButton
    Friend WithEvents cmdTaxRestore As SButton.CButton
    Friend WithEvents lblTaxEditStatus As Label
    Friend WithEvents panSettingsBottom As Panel
    Friend WithEvents cmdSettingsClose As SButton.CButton
    Friend WithEvents tabSettingsGeneral As TabPage
    Friend WithEvents lblCapsLabel As Label
    Friend WithEvents lblCapsHint As Label
    Friend WithEvents txtCaps As TextBox
    Friend WithEvents cmdSaveCaps As SButton.CButton
    Friend WithEvents lblCapsStatus As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
End Class
