<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPostQuoteRequest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPostQuoteRequest))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.cmdClose = New SButton.CButton()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.lblBudgetMin = New System.Windows.Forms.Label()
        Me.txtBudgetMin = New System.Windows.Forms.TextBox()
        Me.lblBudgetMax = New System.Windows.Forms.Label()
        Me.txtBudgetMax = New System.Windows.Forms.TextBox()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.txtCurrency = New System.Windows.Forms.TextBox()
        Me.lblDeadline = New System.Windows.Forms.Label()
        Me.dtpDeadline = New System.Windows.Forms.DateTimePicker()
        Me.chkUseDeadline = New System.Windows.Forms.CheckBox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.lblRegion = New System.Windows.Forms.Label()
        Me.txtRegion = New System.Windows.Forms.TextBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.lblPostcode = New System.Windows.Forms.Label()
        Me.txtPostcode = New System.Windows.Forms.TextBox()
        Me.grpDelivery = New System.Windows.Forms.GroupBox()
        Me.lblAddressLine = New System.Windows.Forms.Label()
        Me.txtAddressLine = New System.Windows.Forms.TextBox()
        Me.lblAddrType = New System.Windows.Forms.Label()
        Me.cmbAddressType = New System.Windows.Forms.ComboBox()
        Me.lblForklift = New System.Windows.Forms.Label()
        Me.cmbForklift = New System.Windows.Forms.ComboBox()
        Me.lblDeliveryNotes = New System.Windows.Forms.Label()
        Me.txtDeliveryNotes = New System.Windows.Forms.TextBox()
        Me.lblTags = New System.Windows.Forms.Label()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.lblTagsHint = New System.Windows.Forms.Label()
        Me.grpFiles = New System.Windows.Forms.GroupBox()
        Me.cmdAddFile = New SButton.CButton()
        Me.cmdRemoveFile = New SButton.CButton()
        Me.lblFilesHint = New System.Windows.Forms.Label()
        Me.chkIncludeCurrentProject = New System.Windows.Forms.CheckBox()
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.colFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpNda = New System.Windows.Forms.GroupBox()
        Me.chkNdaRequired = New System.Windows.Forms.CheckBox()
        Me.lblNdaFile = New System.Windows.Forms.Label()
        Me.txtNdaPath = New System.Windows.Forms.TextBox()
        Me.cmdBrowseNda = New SButton.CButton()
        Me.lblNdaHint = New System.Windows.Forms.Label()
        Me.cmdPost = New SButton.CButton()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlPostQuote = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlHeader.SuspendLayout()
        Me.grpDelivery.SuspendLayout()
        Me.grpFiles.SuspendLayout()
        Me.grpNda.SuspendLayout()
        Me.pnlPostQuote.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblHeaderText)
        Me.pnlHeader.Controls.Add(Me.cmdClose)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(674, 52)
        Me.pnlHeader.TabIndex = 23
        '
        'lblHeaderText
        '
        Me.lblHeaderText.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ForeColor = System.Drawing.Color.Navy
        Me.lblHeaderText.Location = New System.Drawing.Point(12, 17)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(540, 23)
        Me.lblHeaderText.TabIndex = 0
        Me.lblHeaderText.Text = "Post a quote request. Fabricators on the marketplace will see this and submit bid" &
    "s."
        '
        'cmdClose
        '
        Me.cmdClose.ButtonTheme = SButton.CButton.Themes.App3
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(575, 10)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.ShowTextEffects = False
        Me.cmdClose.Size = New System.Drawing.Size(94, 34)
        Me.cmdClose.TabIndex = 100
        Me.cmdClose.Text = "Close"
        Me.cmdClose.ThemeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(11, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(39, 15)
        Me.lblTitle.TabIndex = 22
        Me.lblTitle.Text = "Title *"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(11, 29)
        Me.txtTitle.MaxLength = 200
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(620, 21)
        Me.txtTitle.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(11, 64)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(80, 15)
        Me.lblDesc.TabIndex = 21
        Me.lblDesc.Text = "Description *"
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsReturn = True
        Me.txtDesc.Location = New System.Drawing.Point(11, 83)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(620, 100)
        Me.txtDesc.TabIndex = 1
        '
        'lblBudgetMin
        '
        Me.lblBudgetMin.AutoSize = True
        Me.lblBudgetMin.Location = New System.Drawing.Point(11, 196)
        Me.lblBudgetMin.Name = "lblBudgetMin"
        Me.lblBudgetMin.Size = New System.Drawing.Size(71, 15)
        Me.lblBudgetMin.TabIndex = 20
        Me.lblBudgetMin.Text = "Budget min"
        '
        'txtBudgetMin
        '
        Me.txtBudgetMin.Location = New System.Drawing.Point(11, 215)
        Me.txtBudgetMin.Name = "txtBudgetMin"
        Me.txtBudgetMin.Size = New System.Drawing.Size(120, 21)
        Me.txtBudgetMin.TabIndex = 2
        '
        'lblBudgetMax
        '
        Me.lblBudgetMax.AutoSize = True
        Me.lblBudgetMax.Location = New System.Drawing.Point(151, 196)
        Me.lblBudgetMax.Name = "lblBudgetMax"
        Me.lblBudgetMax.Size = New System.Drawing.Size(75, 15)
        Me.lblBudgetMax.TabIndex = 19
        Me.lblBudgetMax.Text = "Budget max"
        '
        'txtBudgetMax
        '
        Me.txtBudgetMax.Location = New System.Drawing.Point(151, 215)
        Me.txtBudgetMax.Name = "txtBudgetMax"
        Me.txtBudgetMax.Size = New System.Drawing.Size(120, 21)
        Me.txtBudgetMax.TabIndex = 3
        '
        'lblCurrency
        '
        Me.lblCurrency.AutoSize = True
        Me.lblCurrency.Location = New System.Drawing.Point(291, 196)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(59, 15)
        Me.lblCurrency.TabIndex = 18
        Me.lblCurrency.Text = "Currency"
        '
        'txtCurrency
        '
        Me.txtCurrency.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCurrency.Location = New System.Drawing.Point(291, 215)
        Me.txtCurrency.MaxLength = 3
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(70, 21)
        Me.txtCurrency.TabIndex = 4
        Me.txtCurrency.Text = "AUD"
        '
        'lblDeadline
        '
        Me.lblDeadline.AutoSize = True
        Me.lblDeadline.Location = New System.Drawing.Point(391, 196)
        Me.lblDeadline.Name = "lblDeadline"
        Me.lblDeadline.Size = New System.Drawing.Size(56, 15)
        Me.lblDeadline.TabIndex = 17
        Me.lblDeadline.Text = "Deadline"
        '
        'dtpDeadline
        '
        Me.dtpDeadline.Enabled = False
        Me.dtpDeadline.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDeadline.Location = New System.Drawing.Point(446, 215)
        Me.dtpDeadline.Name = "dtpDeadline"
        Me.dtpDeadline.Size = New System.Drawing.Size(185, 21)
        Me.dtpDeadline.TabIndex = 6
        '
        'chkUseDeadline
        '
        Me.chkUseDeadline.AutoSize = True
        Me.chkUseDeadline.BackColor = System.Drawing.Color.Transparent
        Me.chkUseDeadline.Location = New System.Drawing.Point(391, 217)
        Me.chkUseDeadline.Name = "chkUseDeadline"
        Me.chkUseDeadline.Size = New System.Drawing.Size(45, 19)
        Me.chkUseDeadline.TabIndex = 5
        Me.chkUseDeadline.Text = "Set"
        Me.chkUseDeadline.UseVisualStyleBackColor = False
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.Location = New System.Drawing.Point(11, 254)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(51, 15)
        Me.lblCountry.TabIndex = 16
        Me.lblCountry.Text = "Country"
        '
        'txtCountry
        '
        Me.txtCountry.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCountry.Location = New System.Drawing.Point(11, 273)
        Me.txtCountry.MaxLength = 2
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(60, 21)
        Me.txtCountry.TabIndex = 7
        Me.txtCountry.Text = "AU"
        '
        'lblRegion
        '
        Me.lblRegion.AutoSize = True
        Me.lblRegion.Location = New System.Drawing.Point(91, 254)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(75, 15)
        Me.lblRegion.TabIndex = 15
        Me.lblRegion.Text = "Region / city"
        '
        'txtRegion
        '
        Me.txtRegion.Location = New System.Drawing.Point(91, 273)
        Me.txtRegion.MaxLength = 120
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(200, 21)
        Me.txtRegion.TabIndex = 8
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(300, 254)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(37, 15)
        Me.lblState.TabIndex = 42
        Me.lblState.Text = "State"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(300, 273)
        Me.txtState.MaxLength = 80
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(95, 21)
        Me.txtState.TabIndex = 9
        '
        'lblPostcode
        '
        Me.lblPostcode.AutoSize = True
        Me.lblPostcode.Location = New System.Drawing.Point(405, 254)
        Me.lblPostcode.Name = "lblPostcode"
        Me.lblPostcode.Size = New System.Drawing.Size(61, 15)
        Me.lblPostcode.TabIndex = 43
        Me.lblPostcode.Text = "Postcode"
        '
        'txtPostcode
        '
        Me.txtPostcode.Location = New System.Drawing.Point(405, 273)
        Me.txtPostcode.MaxLength = 20
        Me.txtPostcode.Name = "txtPostcode"
        Me.txtPostcode.Size = New System.Drawing.Size(100, 21)
        Me.txtPostcode.TabIndex = 10
        '
        'grpDelivery
        '
        Me.grpDelivery.BackColor = System.Drawing.Color.Transparent
        Me.grpDelivery.Controls.Add(Me.lblAddressLine)
        Me.grpDelivery.Controls.Add(Me.txtAddressLine)
        Me.grpDelivery.Controls.Add(Me.lblAddrType)
        Me.grpDelivery.Controls.Add(Me.cmbAddressType)
        Me.grpDelivery.Controls.Add(Me.lblForklift)
        Me.grpDelivery.Controls.Add(Me.cmbForklift)
        Me.grpDelivery.Controls.Add(Me.lblDeliveryNotes)
        Me.grpDelivery.Controls.Add(Me.txtDeliveryNotes)
        Me.grpDelivery.Location = New System.Drawing.Point(11, 308)
        Me.grpDelivery.Name = "grpDelivery"
        Me.grpDelivery.Size = New System.Drawing.Size(620, 168)
        Me.grpDelivery.TabIndex = 11
        Me.grpDelivery.TabStop = False
        Me.grpDelivery.Text = "Delivery details (shown to fabricators so they can price delivery / access)"
        '
        'lblAddressLine
        '
        Me.lblAddressLine.AutoSize = True
        Me.lblAddressLine.BackColor = System.Drawing.Color.Transparent
        Me.lblAddressLine.Location = New System.Drawing.Point(12, 24)
        Me.lblAddressLine.Name = "lblAddressLine"
        Me.lblAddressLine.Size = New System.Drawing.Size(314, 15)
        Me.lblAddressLine.TabIndex = 0
        Me.lblAddressLine.Text = "Street address (optional - shared only with the winner)"
        '
        'txtAddressLine
        '
        Me.txtAddressLine.Location = New System.Drawing.Point(12, 42)
        Me.txtAddressLine.MaxLength = 200
        Me.txtAddressLine.Name = "txtAddressLine"
        Me.txtAddressLine.Size = New System.Drawing.Size(596, 21)
        Me.txtAddressLine.TabIndex = 0
        '
        'lblAddrType
        '
        Me.lblAddrType.AutoSize = True
        Me.lblAddrType.BackColor = System.Drawing.Color.Transparent
        Me.lblAddrType.Location = New System.Drawing.Point(12, 75)
        Me.lblAddrType.Name = "lblAddrType"
        Me.lblAddrType.Size = New System.Drawing.Size(90, 15)
        Me.lblAddrType.TabIndex = 1
        Me.lblAddrType.Text = "Address type *"
        '
        'cmbAddressType
        '
        Me.cmbAddressType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddressType.FormattingEnabled = True
        Me.cmbAddressType.Items.AddRange(New Object() {"Residential", "Commercial"})
        Me.cmbAddressType.Location = New System.Drawing.Point(115, 72)
        Me.cmbAddressType.Name = "cmbAddressType"
        Me.cmbAddressType.Size = New System.Drawing.Size(140, 23)
        Me.cmbAddressType.TabIndex = 1
        '
        'lblForklift
        '
        Me.lblForklift.AutoSize = True
        Me.lblForklift.BackColor = System.Drawing.Color.Transparent
        Me.lblForklift.Location = New System.Drawing.Point(279, 75)
        Me.lblForklift.Name = "lblForklift"
        Me.lblForklift.Size = New System.Drawing.Size(102, 15)
        Me.lblForklift.TabIndex = 2
        Me.lblForklift.Text = "Forklift on site? *"
        '
        'cmbForklift
        '
        Me.cmbForklift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForklift.FormattingEnabled = True
        Me.cmbForklift.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbForklift.Location = New System.Drawing.Point(400, 72)
        Me.cmbForklift.Name = "cmbForklift"
        Me.cmbForklift.Size = New System.Drawing.Size(90, 23)
        Me.cmbForklift.TabIndex = 2
        '
        'lblDeliveryNotes
        '
        Me.lblDeliveryNotes.AutoSize = True
        Me.lblDeliveryNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblDeliveryNotes.Location = New System.Drawing.Point(12, 104)
        Me.lblDeliveryNotes.Name = "lblDeliveryNotes"
        Me.lblDeliveryNotes.Size = New System.Drawing.Size(349, 15)
        Me.lblDeliveryNotes.TabIndex = 3
        Me.lblDeliveryNotes.Text = "Delivery notes (optional - gate codes, time windows, access)"
        '
        'txtDeliveryNotes
        '
        Me.txtDeliveryNotes.AcceptsReturn = True
        Me.txtDeliveryNotes.Location = New System.Drawing.Point(12, 122)
        Me.txtDeliveryNotes.MaxLength = 1000
        Me.txtDeliveryNotes.Multiline = True
        Me.txtDeliveryNotes.Name = "txtDeliveryNotes"
        Me.txtDeliveryNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDeliveryNotes.Size = New System.Drawing.Size(596, 36)
        Me.txtDeliveryNotes.TabIndex = 3
        '
        'lblTags
        '
        Me.lblTags.AutoSize = True
        Me.lblTags.Location = New System.Drawing.Point(11, 490)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.Size = New System.Drawing.Size(90, 15)
        Me.lblTags.TabIndex = 14
        Me.lblTags.Text = "Capability tags"
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(11, 509)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(620, 21)
        Me.txtTags.TabIndex = 9
        '
        'lblTagsHint
        '
        Me.lblTagsHint.AutoSize = True
        Me.lblTagsHint.BackColor = System.Drawing.Color.Transparent
        Me.lblTagsHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblTagsHint.Location = New System.Drawing.Point(11, 534)
        Me.lblTagsHint.Name = "lblTagsHint"
        Me.lblTagsHint.Size = New System.Drawing.Size(408, 15)
        Me.lblTagsHint.TabIndex = 13
        Me.lblTagsHint.Text = "Comma-separated, e.g. laser, plasma, sheet-metal, anodising. Up to 20."
        '
        'grpFiles
        '
        Me.grpFiles.BackColor = System.Drawing.Color.Transparent
        Me.grpFiles.Controls.Add(Me.cmdAddFile)
        Me.grpFiles.Controls.Add(Me.cmdRemoveFile)
        Me.grpFiles.Controls.Add(Me.lblFilesHint)
        Me.grpFiles.Controls.Add(Me.chkIncludeCurrentProject)
        Me.grpFiles.Controls.Add(Me.lstFiles)
        Me.grpFiles.Location = New System.Drawing.Point(11, 560)
        Me.grpFiles.Name = "grpFiles"
        Me.grpFiles.Size = New System.Drawing.Size(620, 282)
        Me.grpFiles.TabIndex = 10
        Me.grpFiles.TabStop = False
        Me.grpFiles.Text = "Project files (optional, uploaded after posting)"
        '
        'cmdAddFile
        '
        Me.cmdAddFile.ButtonTheme = SButton.CButton.Themes.App3
        Me.cmdAddFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddFile.Location = New System.Drawing.Point(12, 20)
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.ShowTextEffects = False
        Me.cmdAddFile.Size = New System.Drawing.Size(94, 26)
        Me.cmdAddFile.TabIndex = 0
        Me.cmdAddFile.Text = "Add files..."
        Me.cmdAddFile.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdRemoveFile
        '
        Me.cmdRemoveFile.ButtonTheme = SButton.CButton.Themes.App3
        Me.cmdRemoveFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveFile.Location = New System.Drawing.Point(114, 20)
        Me.cmdRemoveFile.Name = "cmdRemoveFile"
        Me.cmdRemoveFile.ShowTextEffects = False
        Me.cmdRemoveFile.Size = New System.Drawing.Size(94, 26)
        Me.cmdRemoveFile.TabIndex = 1
        Me.cmdRemoveFile.Text = "Remove"
        Me.cmdRemoveFile.ThemeColor = System.Drawing.Color.Gainsboro
        '
        'lblFilesHint
        '
        Me.lblFilesHint.AutoSize = True
        Me.lblFilesHint.BackColor = System.Drawing.Color.Transparent
        Me.lblFilesHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFilesHint.Location = New System.Drawing.Point(216, 26)
        Me.lblFilesHint.Name = "lblFilesHint"
        Me.lblFilesHint.Size = New System.Drawing.Size(261, 15)
        Me.lblFilesHint.TabIndex = 2
        Me.lblFilesHint.Text = "Drawings, photos, references. 50 MB per file."
        '
        'chkIncludeCurrentProject
        '
        Me.chkIncludeCurrentProject.AutoSize = True
        Me.chkIncludeCurrentProject.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCurrentProject.Location = New System.Drawing.Point(12, 52)
        Me.chkIncludeCurrentProject.Name = "chkIncludeCurrentProject"
        Me.chkIncludeCurrentProject.Size = New System.Drawing.Size(155, 19)
        Me.chkIncludeCurrentProject.TabIndex = 3
        Me.chkIncludeCurrentProject.Text = "Include current project"
        Me.chkIncludeCurrentProject.UseVisualStyleBackColor = False
        Me.chkIncludeCurrentProject.Visible = False
        '
        'lstFiles
        '
        Me.lstFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colFileSize})
        Me.lstFiles.FullRowSelect = True
        Me.lstFiles.GridLines = True
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(12, 78)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(596, 195)
        Me.lstFiles.TabIndex = 2
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        Me.lstFiles.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File"
        Me.colFileName.Width = 480
        '
        'colFileSize
        '
        Me.colFileSize.Text = "Size"
        Me.colFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colFileSize.Width = 90
        '
        'grpNda
        '
        Me.grpNda.BackColor = System.Drawing.Color.Transparent
        Me.grpNda.Controls.Add(Me.chkNdaRequired)
        Me.grpNda.Controls.Add(Me.lblNdaFile)
        Me.grpNda.Controls.Add(Me.txtNdaPath)
        Me.grpNda.Controls.Add(Me.cmdBrowseNda)
        Me.grpNda.Controls.Add(Me.lblNdaHint)
        Me.grpNda.Location = New System.Drawing.Point(11, 850)
        Me.grpNda.Name = "grpNda"
        Me.grpNda.Size = New System.Drawing.Size(620, 115)
        Me.grpNda.TabIndex = 11
        Me.grpNda.TabStop = False
        Me.grpNda.Text = "NDA protection"
        '
        'chkNdaRequired
        '
        Me.chkNdaRequired.AutoSize = True
        Me.chkNdaRequired.BackColor = System.Drawing.Color.Transparent
        Me.chkNdaRequired.Location = New System.Drawing.Point(12, 22)
        Me.chkNdaRequired.Name = "chkNdaRequired"
        Me.chkNdaRequired.Size = New System.Drawing.Size(394, 19)
        Me.chkNdaRequired.TabIndex = 0
        Me.chkNdaRequired.Text = "Require fabricators to sign an NDA before viewing files or quoting"
        Me.chkNdaRequired.UseVisualStyleBackColor = False
        '
        'lblNdaFile
        '
        Me.lblNdaFile.AutoSize = True
        Me.lblNdaFile.Location = New System.Drawing.Point(12, 52)
        Me.lblNdaFile.Name = "lblNdaFile"
        Me.lblNdaFile.Size = New System.Drawing.Size(91, 15)
        Me.lblNdaFile.TabIndex = 1
        Me.lblNdaFile.Text = "NDA document"
        '
        'txtNdaPath
        '
        Me.txtNdaPath.Enabled = False
        Me.txtNdaPath.Location = New System.Drawing.Point(110, 49)
        Me.txtNdaPath.Name = "txtNdaPath"
        Me.txtNdaPath.ReadOnly = True
        Me.txtNdaPath.Size = New System.Drawing.Size(400, 21)
        Me.txtNdaPath.TabIndex = 1
        '
        'cmdBrowseNda
        '
        Me.cmdBrowseNda.ButtonTheme = SButton.CButton.Themes.App3
        Me.cmdBrowseNda.Enabled = False
        Me.cmdBrowseNda.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseNda.Location = New System.Drawing.Point(518, 47)
        Me.cmdBrowseNda.Name = "cmdBrowseNda"
        Me.cmdBrowseNda.ShowTextEffects = False
        Me.cmdBrowseNda.Size = New System.Drawing.Size(85, 26)
        Me.cmdBrowseNda.TabIndex = 2
        Me.cmdBrowseNda.Text = "Browse..."
        Me.cmdBrowseNda.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lblNdaHint
        '
        Me.lblNdaHint.BackColor = System.Drawing.Color.Transparent
        Me.lblNdaHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblNdaHint.Location = New System.Drawing.Point(12, 78)
        Me.lblNdaHint.Name = "lblNdaHint"
        Me.lblNdaHint.Size = New System.Drawing.Size(596, 30)
        Me.lblNdaHint.TabIndex = 3
        Me.lblNdaHint.Text = "PDF / DOC / DOCX / TXT, max 50 MB. Fabricators download this and sign digitally wi" &
    "th their full legal name before they can see your files or submit a quote."
        '
        'cmdPost
        '
        Me.cmdPost.ButtonTheme = SButton.CButton.Themes.App3
        Me.cmdPost.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPost.Location = New System.Drawing.Point(511, 974)
        Me.cmdPost.Name = "cmdPost"
        Me.cmdPost.ShowTextEffects = False
        Me.cmdPost.Size = New System.Drawing.Size(120, 34)
        Me.cmdPost.TabIndex = 12
        Me.cmdPost.Text = "Post request"
        Me.cmdPost.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(11, 976)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(477, 23)
        Me.lblStatus.TabIndex = 0
        '
        'pnlPostQuote
        '
        Me.pnlPostQuote.AutoScroll = True
        Me.pnlPostQuote.Controls.Add(Me.lblStatus)
        Me.pnlPostQuote.Controls.Add(Me.cmdPost)
        Me.pnlPostQuote.Controls.Add(Me.grpNda)
        Me.pnlPostQuote.Controls.Add(Me.grpFiles)
        Me.pnlPostQuote.Controls.Add(Me.grpDelivery)
        Me.pnlPostQuote.Controls.Add(Me.lblTagsHint)
        Me.pnlPostQuote.Controls.Add(Me.txtTags)
        Me.pnlPostQuote.Controls.Add(Me.lblTags)
        Me.pnlPostQuote.Controls.Add(Me.txtRegion)
        Me.pnlPostQuote.Controls.Add(Me.lblState)
        Me.pnlPostQuote.Controls.Add(Me.txtState)
        Me.pnlPostQuote.Controls.Add(Me.lblPostcode)
        Me.pnlPostQuote.Controls.Add(Me.txtPostcode)
        Me.pnlPostQuote.Controls.Add(Me.lblRegion)
        Me.pnlPostQuote.Controls.Add(Me.txtCountry)
        Me.pnlPostQuote.Controls.Add(Me.lblCountry)
        Me.pnlPostQuote.Controls.Add(Me.dtpDeadline)
        Me.pnlPostQuote.Controls.Add(Me.chkUseDeadline)
        Me.pnlPostQuote.Controls.Add(Me.lblDeadline)
        Me.pnlPostQuote.Controls.Add(Me.txtCurrency)
        Me.pnlPostQuote.Controls.Add(Me.lblCurrency)
        Me.pnlPostQuote.Controls.Add(Me.txtBudgetMax)
        Me.pnlPostQuote.Controls.Add(Me.lblBudgetMax)
        Me.pnlPostQuote.Controls.Add(Me.txtBudgetMin)
        Me.pnlPostQuote.Controls.Add(Me.lblBudgetMin)
        Me.pnlPostQuote.Controls.Add(Me.txtDesc)
        Me.pnlPostQuote.Controls.Add(Me.lblDesc)
        Me.pnlPostQuote.Controls.Add(Me.txtTitle)
        Me.pnlPostQuote.Controls.Add(Me.lblTitle)
        Me.pnlPostQuote.Controls.Add(Me.Panel1)
        Me.pnlPostQuote.Location = New System.Drawing.Point(3, 56)
        Me.pnlPostQuote.Name = "pnlPostQuote"
        Me.pnlPostQuote.Size = New System.Drawing.Size(668, 678)
        Me.pnlPostQuote.TabIndex = 24
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(3, 810)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(42, 29)
        Me.Panel1.TabIndex = 23
        '
        'frmPostQuoteRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(674, 736)
        Me.Controls.Add(Me.pnlPostQuote)
        Me.Controls.Add(Me.pnlHeader)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPostQuoteRequest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Post a quote request"
        Me.pnlHeader.ResumeLayout(False)
        Me.grpDelivery.ResumeLayout(False)
        Me.grpDelivery.PerformLayout()
        Me.grpFiles.ResumeLayout(False)
        Me.grpFiles.PerformLayout()
        Me.grpNda.ResumeLayout(False)
        Me.grpNda.PerformLayout()
        Me.pnlPostQuote.ResumeLayout(False)
        Me.pnlPostQuote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As Panel
    Friend WithEvents lblHeaderText As Label
    Friend WithEvents cmdClose As SButton.CButton
    Friend WithEvents lblTitle As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents lblDesc As Label
    Friend WithEvents txtDesc As TextBox
    Friend WithEvents lblBudgetMin As Label
    Friend WithEvents txtBudgetMin As TextBox
    Friend WithEvents lblBudgetMax As Label
    Friend WithEvents txtBudgetMax As TextBox
    Friend WithEvents lblCurrency As Label
    Friend WithEvents txtCurrency As TextBox
    Friend WithEvents lblDeadline As Label
    Friend WithEvents dtpDeadline As DateTimePicker
    Friend WithEvents chkUseDeadline As CheckBox
    Friend WithEvents lblCountry As Label
    Friend WithEvents txtCountry As TextBox
    Friend WithEvents lblRegion As Label
    Friend WithEvents txtRegion As TextBox
    Friend WithEvents lblState As Label
    Friend WithEvents txtState As TextBox
    Friend WithEvents lblPostcode As Label
    Friend WithEvents txtPostcode As TextBox
    Friend WithEvents grpDelivery As GroupBox
    Friend WithEvents lblAddressLine As Label
    Friend WithEvents txtAddressLine As TextBox
    Friend WithEvents lblAddrType As Label
    Friend WithEvents cmbAddressType As ComboBox
    Friend WithEvents lblForklift As Label
    Friend WithEvents cmbForklift As ComboBox
    Friend WithEvents lblDeliveryNotes As Label
    Friend WithEvents txtDeliveryNotes As TextBox
    Friend WithEvents lblTags As Label
    Friend WithEvents txtTags As TextBox
    Friend WithEvents lblTagsHint As Label
    Friend WithEvents grpFiles As GroupBox
    Friend WithEvents cmdAddFile As SButton.CButton
    Friend WithEvents cmdRemoveFile As SButton.CButton
    Friend WithEvents lblFilesHint As Label
    Friend WithEvents lstFiles As ListView
    Friend WithEvents chkIncludeCurrentProject As CheckBox
    Friend WithEvents colFileName As ColumnHeader
    Friend WithEvents colFileSize As ColumnHeader
    Friend WithEvents grpNda As GroupBox
    Friend WithEvents chkNdaRequired As CheckBox
    Friend WithEvents lblNdaFile As Label
    Friend WithEvents txtNdaPath As TextBox
    Friend WithEvents cmdBrowseNda As SButton.CButton
    Friend WithEvents lblNdaHint As Label
    Friend WithEvents cmdPost As SButton.CButton
    Friend WithEvents lblStatus As Label
    Friend WithEvents pnlPostQuote As Panel
    Friend WithEvents Panel1 As Panel
End Class
