Partial Class frmQuoteRequestDetail
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuoteRequestDetail))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblNdaPill = New System.Windows.Forms.Label()
        Me.lblMeta = New System.Windows.Forms.Label()
        Me.cmdEditRequest = New SButton.CButton()
        Me.cmdClose = New SButton.CButton()
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.tabDetails = New System.Windows.Forms.TabPage()
        Me.pnlNda = New System.Windows.Forms.Panel()
        Me.lblNdaTitle = New System.Windows.Forms.Label()
        Me.lblNdaBody = New System.Windows.Forms.Label()
        Me.cmdSignNda = New SButton.CButton()
        Me.lblTagsHeading = New System.Windows.Forms.Label()
        Me.lblTags = New System.Windows.Forms.Label()
        Me.lblDescriptionHeading = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.lblFilesHint = New System.Windows.Forms.Label()
        Me.cmdDownload = New SButton.CButton()
        Me.cmdAddRequestFile = New SButton.CButton()
        Me.cmdRemoveRequestFile = New SButton.CButton()
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.colFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileKind = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileOwner = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabBid = New System.Windows.Forms.TabPage()
        Me.pnlOwnerBidView = New System.Windows.Forms.Panel()
        Me.lblOwnerBidsTitle = New System.Windows.Forms.Label()
        Me.lblBidsHelp = New System.Windows.Forms.Label()
        Me.lstBids = New System.Windows.Forms.ListView()
        Me.colBidAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidLead = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidResponder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidWhen = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdAcceptBid = New SButton.CButton()
        Me.cmdRefreshBids = New SButton.CButton()
        Me.pnlSubmitBid = New System.Windows.Forms.Panel()
        Me.lblBidIntro = New System.Windows.Forms.Label()
        Me.lblBidAmount = New System.Windows.Forms.Label()
        Me.txtBidAmount = New System.Windows.Forms.TextBox()
        Me.lblBidCurrency = New System.Windows.Forms.Label()
        Me.lblBidLeadTime = New System.Windows.Forms.Label()
        Me.txtBidLeadTime = New System.Windows.Forms.TextBox()
        Me.lblBidMessage = New System.Windows.Forms.Label()
        Me.txtBidMessage = New System.Windows.Forms.TextBox()
        Me.cmdSubmitBid = New SButton.CButton()
        Me.pnlExistingBid = New System.Windows.Forms.Panel()
        Me.lblExistingBidTitle = New System.Windows.Forms.Label()
        Me.lblExistingBidBody = New System.Windows.Forms.Label()
        Me.cmdWithdrawBid = New SButton.CButton()
        Me.pnlBidFiles = New System.Windows.Forms.Panel()
        Me.lblBidFilesTitle = New System.Windows.Forms.Label()
        Me.lblBidFilesHint = New System.Windows.Forms.Label()
        Me.cmdBidFileAdd = New SButton.CButton()
        Me.cmdBidFileDownload = New SButton.CButton()
        Me.cmdBidFileRemove = New SButton.CButton()
        Me.lstBidFiles = New System.Windows.Forms.ListView()
        Me.colBfName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBfSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBfOwner = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBfUploaded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabMessages = New System.Windows.Forms.TabPage()
        Me.txtConversation = New System.Windows.Forms.TextBox()
        Me.pnlCompose = New System.Windows.Forms.Panel()
        Me.txtNewMessage = New System.Windows.Forms.TextBox()
        Me.cmdSendMessage = New SButton.CButton()
        Me.cmdRefreshMessages = New SButton.CButton()
        Me.lblMsgStatus = New System.Windows.Forms.Label()
        Me.pnlBidPicker = New System.Windows.Forms.Panel()
        Me.lblBidPicker = New System.Windows.Forms.Label()
        Me.cboBidPicker = New System.Windows.Forms.ComboBox()
        Me.lblBidPickerHint = New System.Windows.Forms.Label()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lblFormStatus = New System.Windows.Forms.Label()
        Me.cmdRefresh = New SButton.CButton()
        Me.cmdOpenInBrowser = New SButton.CButton()
        Me.pnlHeader.SuspendLayout()
        Me.tabs.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.pnlNda.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        Me.tabBid.SuspendLayout()
        Me.pnlOwnerBidView.SuspendLayout()
        Me.pnlSubmitBid.SuspendLayout()
        Me.pnlExistingBid.SuspendLayout()
        Me.pnlBidFiles.SuspendLayout()
        Me.tabMessages.SuspendLayout()
        Me.pnlCompose.SuspendLayout()
        Me.pnlBidPicker.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Controls.Add(Me.lblStatus)
        Me.pnlHeader.Controls.Add(Me.lblNdaPill)
        Me.pnlHeader.Controls.Add(Me.lblMeta)
        Me.pnlHeader.Controls.Add(Me.cmdEditRequest)
        Me.pnlHeader.Controls.Add(Me.cmdClose)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(929, 84)
        Me.pnlHeader.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoEllipsis = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(14, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(691, 28)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "(loading)"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.LightGray
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblStatus.Location = New System.Drawing.Point(14, 44)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(6, 2, 6, 2)
        Me.lblStatus.Size = New System.Drawing.Size(56, 19)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Status"
        '
        'lblNdaPill
        '
        Me.lblNdaPill.AutoSize = True
        Me.lblNdaPill.BackColor = System.Drawing.Color.MediumPurple
        Me.lblNdaPill.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblNdaPill.ForeColor = System.Drawing.Color.White
        Me.lblNdaPill.Location = New System.Drawing.Point(94, 44)
        Me.lblNdaPill.Name = "lblNdaPill"
        Me.lblNdaPill.Padding = New System.Windows.Forms.Padding(6, 2, 6, 2)
        Me.lblNdaPill.Size = New System.Drawing.Size(94, 19)
        Me.lblNdaPill.TabIndex = 2
        Me.lblNdaPill.Text = "NDA required"
        Me.lblNdaPill.Visible = False
        '
        'lblMeta
        '
        Me.lblMeta.AutoSize = True
        Me.lblMeta.BackColor = System.Drawing.Color.Transparent
        Me.lblMeta.ForeColor = System.Drawing.Color.DimGray
        Me.lblMeta.Location = New System.Drawing.Point(14, 68)
        Me.lblMeta.Name = "lblMeta"
        Me.lblMeta.Size = New System.Drawing.Size(0, 15)
        Me.lblMeta.TabIndex = 3
        '
        'cmdEditRequest
        '
        Me.cmdEditRequest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditRequest.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdEditRequest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditRequest.Location = New System.Drawing.Point(716, 12)
        Me.cmdEditRequest.Name = "cmdEditRequest"
        Me.cmdEditRequest.ShowTextEffects = False
        Me.cmdEditRequest.Size = New System.Drawing.Size(100, 34)
        Me.cmdEditRequest.TabIndex = 199
        Me.cmdEditRequest.Text = "Edit"
        Me.cmdEditRequest.ThemeColor = System.Drawing.Color.LightBlue
        Me.cmdEditRequest.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(826, 12)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.ShowTextEffects = False
        Me.cmdClose.Size = New System.Drawing.Size(94, 34)
        Me.cmdClose.TabIndex = 200
        Me.cmdClose.Text = "Close"
        Me.cmdClose.ThemeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.tabDetails)
        Me.tabs.Controls.Add(Me.tabFiles)
        Me.tabs.Controls.Add(Me.tabBid)
        Me.tabs.Controls.Add(Me.tabMessages)
        Me.tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabs.Location = New System.Drawing.Point(0, 84)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(929, 525)
        Me.tabs.TabIndex = 0
        '
        'tabDetails
        '
        Me.tabDetails.BackColor = System.Drawing.Color.White
        Me.tabDetails.Controls.Add(Me.pnlNda)
        Me.tabDetails.Controls.Add(Me.lblTagsHeading)
        Me.tabDetails.Controls.Add(Me.lblTags)
        Me.tabDetails.Controls.Add(Me.lblDescriptionHeading)
        Me.tabDetails.Controls.Add(Me.txtDescription)
        Me.tabDetails.Location = New System.Drawing.Point(4, 24)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(921, 497)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.Text = "Details"
        '
        'pnlNda
        '
        Me.pnlNda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNda.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.pnlNda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNda.Controls.Add(Me.lblNdaTitle)
        Me.pnlNda.Controls.Add(Me.lblNdaBody)
        Me.pnlNda.Controls.Add(Me.cmdSignNda)
        Me.pnlNda.Location = New System.Drawing.Point(13, 12)
        Me.pnlNda.Name = "pnlNda"
        Me.pnlNda.Size = New System.Drawing.Size(895, 90)
        Me.pnlNda.TabIndex = 0
        Me.pnlNda.Visible = False
        '
        'lblNdaTitle
        '
        Me.lblNdaTitle.AutoSize = True
        Me.lblNdaTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblNdaTitle.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblNdaTitle.Location = New System.Drawing.Point(12, 10)
        Me.lblNdaTitle.Name = "lblNdaTitle"
        Me.lblNdaTitle.Size = New System.Drawing.Size(264, 16)
        Me.lblNdaTitle.TabIndex = 0
        Me.lblNdaTitle.Text = "This request requires you to sign an NDA"
        '
        'lblNdaBody
        '
        Me.lblNdaBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNdaBody.BackColor = System.Drawing.Color.Transparent
        Me.lblNdaBody.Location = New System.Drawing.Point(12, 32)
        Me.lblNdaBody.Name = "lblNdaBody"
        Me.lblNdaBody.Size = New System.Drawing.Size(745, 40)
        Me.lblNdaBody.TabIndex = 1
        Me.lblNdaBody.Text = "Read the NDA document then digitally sign with your full legal name. After signing" &
    " you can view attached files and submit a quote."
        '
        'cmdSignNda
        '
        Me.cmdSignNda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSignNda.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdSignNda.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSignNda.Location = New System.Drawing.Point(760, 28)
        Me.cmdSignNda.Name = "cmdSignNda"
        Me.cmdSignNda.ShowTextEffects = False
        Me.cmdSignNda.Size = New System.Drawing.Size(120, 34)
        Me.cmdSignNda.TabIndex = 2
        Me.cmdSignNda.Text = "Sign NDA"
        Me.cmdSignNda.ThemeColor = System.Drawing.Color.MediumPurple
        '
        'lblTagsHeading
        '
        Me.lblTagsHeading.AutoSize = True
        Me.lblTagsHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblTagsHeading.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblTagsHeading.ForeColor = System.Drawing.Color.DimGray
        Me.lblTagsHeading.Location = New System.Drawing.Point(13, 115)
        Me.lblTagsHeading.Name = "lblTagsHeading"
        Me.lblTagsHeading.Size = New System.Drawing.Size(84, 15)
        Me.lblTagsHeading.TabIndex = 1
        Me.lblTagsHeading.Text = "CAPABILITIES"
        '
        'lblTags
        '
        Me.lblTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTags.BackColor = System.Drawing.Color.Transparent
        Me.lblTags.Location = New System.Drawing.Point(13, 132)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.Size = New System.Drawing.Size(895, 20)
        Me.lblTags.TabIndex = 2
        '
        'lblDescriptionHeading
        '
        Me.lblDescriptionHeading.AutoSize = True
        Me.lblDescriptionHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblDescriptionHeading.Font = New System.Drawing.Font("Arial", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblDescriptionHeading.ForeColor = System.Drawing.Color.DimGray
        Me.lblDescriptionHeading.Location = New System.Drawing.Point(13, 165)
        Me.lblDescriptionHeading.Name = "lblDescriptionHeading"
        Me.lblDescriptionHeading.Size = New System.Drawing.Size(84, 15)
        Me.lblDescriptionHeading.TabIndex = 3
        Me.lblDescriptionHeading.Text = "DESCRIPTION"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Location = New System.Drawing.Point(13, 182)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(895, 302)
        Me.txtDescription.TabIndex = 4
        '
        'tabFiles
        '
        Me.tabFiles.BackColor = System.Drawing.Color.White
        Me.tabFiles.Controls.Add(Me.lblFilesHint)
        Me.tabFiles.Controls.Add(Me.cmdDownload)
        Me.tabFiles.Controls.Add(Me.cmdAddRequestFile)
        Me.tabFiles.Controls.Add(Me.cmdRemoveRequestFile)
        Me.tabFiles.Controls.Add(Me.lstFiles)
        Me.tabFiles.Location = New System.Drawing.Point(4, 24)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(921, 497)
        Me.tabFiles.TabIndex = 1
        Me.tabFiles.Text = "Files"
        '
        'lblFilesHint
        '
        Me.lblFilesHint.AutoSize = True
        Me.lblFilesHint.BackColor = System.Drawing.Color.Transparent
        Me.lblFilesHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFilesHint.Location = New System.Drawing.Point(10, 16)
        Me.lblFilesHint.Name = "lblFilesHint"
        Me.lblFilesHint.Size = New System.Drawing.Size(425, 15)
        Me.lblFilesHint.TabIndex = 0
        Me.lblFilesHint.Text = "Drawings, specifications and reference photos uploaded by the requester."
        '
        'cmdDownload
        '
        Me.cmdDownload.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdDownload.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdDownload.Location = New System.Drawing.Point(10, 40)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.ShowTextEffects = False
        Me.cmdDownload.Size = New System.Drawing.Size(120, 30)
        Me.cmdDownload.TabIndex = 1
        Me.cmdDownload.Text = "Download"
        Me.cmdDownload.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddRequestFile
        '
        Me.cmdAddRequestFile.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdAddRequestFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAddRequestFile.Location = New System.Drawing.Point(140, 40)
        Me.cmdAddRequestFile.Name = "cmdAddRequestFile"
        Me.cmdAddRequestFile.ShowTextEffects = False
        Me.cmdAddRequestFile.Size = New System.Drawing.Size(120, 30)
        Me.cmdAddRequestFile.TabIndex = 2
        Me.cmdAddRequestFile.Text = "Add files..."
        Me.cmdAddRequestFile.ThemeColor = System.Drawing.Color.LightGreen
        Me.cmdAddRequestFile.Visible = False
        '
        'cmdRemoveRequestFile
        '
        Me.cmdRemoveRequestFile.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdRemoveRequestFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveRequestFile.Location = New System.Drawing.Point(270, 40)
        Me.cmdRemoveRequestFile.Name = "cmdRemoveRequestFile"
        Me.cmdRemoveRequestFile.ShowTextEffects = False
        Me.cmdRemoveRequestFile.Size = New System.Drawing.Size(120, 30)
        Me.cmdRemoveRequestFile.TabIndex = 3
        Me.cmdRemoveRequestFile.Text = "Remove"
        Me.cmdRemoveRequestFile.ThemeColor = System.Drawing.Color.Gainsboro
        Me.cmdRemoveRequestFile.Visible = False
        '
        'lstFiles
        '
        Me.lstFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colFileSize, Me.colFileKind, Me.colFileOwner})
        Me.lstFiles.FullRowSelect = True
        Me.lstFiles.GridLines = True
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(8, 80)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(905, 411)
        Me.lstFiles.TabIndex = 4
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        Me.lstFiles.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File name"
        Me.colFileName.Width = 400
        '
        'colFileSize
        '
        Me.colFileSize.Text = "Size"
        Me.colFileSize.Width = 100
        '
        'colFileKind
        '
        Me.colFileKind.Text = "Kind"
        Me.colFileKind.Width = 80
        '
        'colFileOwner
        '
        Me.colFileOwner.Text = "Owner"
        Me.colFileOwner.Width = 180
        '
        'tabBid
        '
        Me.tabBid.BackColor = System.Drawing.Color.White
        Me.tabBid.Controls.Add(Me.pnlOwnerBidView)
        Me.tabBid.Controls.Add(Me.pnlSubmitBid)
        Me.tabBid.Controls.Add(Me.pnlExistingBid)
        Me.tabBid.Controls.Add(Me.pnlBidFiles)
        Me.tabBid.Location = New System.Drawing.Point(4, 24)
        Me.tabBid.Name = "tabBid"
        Me.tabBid.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBid.Size = New System.Drawing.Size(921, 497)
        Me.tabBid.TabIndex = 2
        Me.tabBid.Text = "Bid"
        '
        'pnlOwnerBidView
        '
        Me.pnlOwnerBidView.BackColor = System.Drawing.Color.Transparent
        Me.pnlOwnerBidView.Controls.Add(Me.lblOwnerBidsTitle)
        Me.pnlOwnerBidView.Controls.Add(Me.lblBidsHelp)
        Me.pnlOwnerBidView.Controls.Add(Me.lstBids)
        Me.pnlOwnerBidView.Controls.Add(Me.cmdAcceptBid)
        Me.pnlOwnerBidView.Controls.Add(Me.cmdRefreshBids)
        Me.pnlOwnerBidView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOwnerBidView.Location = New System.Drawing.Point(3, 3)
        Me.pnlOwnerBidView.Name = "pnlOwnerBidView"
        Me.pnlOwnerBidView.Size = New System.Drawing.Size(915, 316)
        Me.pnlOwnerBidView.TabIndex = 0
        Me.pnlOwnerBidView.Visible = False
        '
        'lblOwnerBidsTitle
        '
        Me.lblOwnerBidsTitle.AutoSize = True
        Me.lblOwnerBidsTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblOwnerBidsTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblOwnerBidsTitle.Location = New System.Drawing.Point(13, 12)
        Me.lblOwnerBidsTitle.Name = "lblOwnerBidsTitle"
        Me.lblOwnerBidsTitle.Size = New System.Drawing.Size(162, 19)
        Me.lblOwnerBidsTitle.TabIndex = 0
        Me.lblOwnerBidsTitle.Text = "Bids on this request"
        '
        'lblBidsHelp
        '
        Me.lblBidsHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBidsHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblBidsHelp.ForeColor = System.Drawing.Color.DimGray
        Me.lblBidsHelp.Location = New System.Drawing.Point(13, 36)
        Me.lblBidsHelp.Name = "lblBidsHelp"
        Me.lblBidsHelp.Size = New System.Drawing.Size(889, 36)
        Me.lblBidsHelp.TabIndex = 1
        Me.lblBidsHelp.Text = "Accepting a bid awards the job. The other bids are auto-declined. Use the Message" &
    "s tab to chat with a bidder before you decide."
        '
        'lstBids
        '
        Me.lstBids.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBids.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colBidAmount, Me.colBidLead, Me.colBidStatus, Me.colBidResponder, Me.colBidWhen})
        Me.lstBids.FullRowSelect = True
        Me.lstBids.GridLines = True
        Me.lstBids.HideSelection = False
        Me.lstBids.Location = New System.Drawing.Point(13, 78)
        Me.lstBids.Name = "lstBids"
        Me.lstBids.Size = New System.Drawing.Size(889, 180)
        Me.lstBids.TabIndex = 2
        Me.lstBids.UseCompatibleStateImageBehavior = False
        Me.lstBids.View = System.Windows.Forms.View.Details
        '
        'colBidAmount
        '
        Me.colBidAmount.Text = "Amount"
        Me.colBidAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colBidAmount.Width = 120
        '
        'colBidLead
        '
        Me.colBidLead.Text = "Lead time"
        Me.colBidLead.Width = 90
        '
        'colBidStatus
        '
        Me.colBidStatus.Text = "Status"
        Me.colBidStatus.Width = 100
        '
        'colBidResponder
        '
        Me.colBidResponder.Text = "Responder"
        Me.colBidResponder.Width = 260
        '
        'colBidWhen
        '
        Me.colBidWhen.Text = "Submitted"
        Me.colBidWhen.Width = 180
        '
        'cmdAcceptBid
        '
        Me.cmdAcceptBid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAcceptBid.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdAcceptBid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAcceptBid.Location = New System.Drawing.Point(746, 268)
        Me.cmdAcceptBid.Name = "cmdAcceptBid"
        Me.cmdAcceptBid.ShowTextEffects = False
        Me.cmdAcceptBid.Size = New System.Drawing.Size(156, 36)
        Me.cmdAcceptBid.TabIndex = 1
        Me.cmdAcceptBid.Text = "Accept selected bid"
        Me.cmdAcceptBid.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdRefreshBids
        '
        Me.cmdRefreshBids.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRefreshBids.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdRefreshBids.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRefreshBids.Location = New System.Drawing.Point(13, 268)
        Me.cmdRefreshBids.Name = "cmdRefreshBids"
        Me.cmdRefreshBids.ShowTextEffects = False
        Me.cmdRefreshBids.Size = New System.Drawing.Size(100, 36)
        Me.cmdRefreshBids.TabIndex = 2
        Me.cmdRefreshBids.Text = "Refresh"
        Me.cmdRefreshBids.ThemeColor = System.Drawing.Color.LightBlue
        '
        'pnlSubmitBid
        '
        Me.pnlSubmitBid.BackColor = System.Drawing.Color.Transparent
        Me.pnlSubmitBid.Controls.Add(Me.lblBidIntro)
        Me.pnlSubmitBid.Controls.Add(Me.lblBidAmount)
        Me.pnlSubmitBid.Controls.Add(Me.txtBidAmount)
        Me.pnlSubmitBid.Controls.Add(Me.lblBidCurrency)
        Me.pnlSubmitBid.Controls.Add(Me.lblBidLeadTime)
        Me.pnlSubmitBid.Controls.Add(Me.txtBidLeadTime)
        Me.pnlSubmitBid.Controls.Add(Me.lblBidMessage)
        Me.pnlSubmitBid.Controls.Add(Me.txtBidMessage)
        Me.pnlSubmitBid.Controls.Add(Me.cmdSubmitBid)
        Me.pnlSubmitBid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSubmitBid.Location = New System.Drawing.Point(3, 3)
        Me.pnlSubmitBid.Name = "pnlSubmitBid"
        Me.pnlSubmitBid.Size = New System.Drawing.Size(915, 316)
        Me.pnlSubmitBid.TabIndex = 1
        '
        'lblBidIntro
        '
        Me.lblBidIntro.AutoSize = True
        Me.lblBidIntro.BackColor = System.Drawing.Color.Transparent
        Me.lblBidIntro.ForeColor = System.Drawing.Color.DimGray
        Me.lblBidIntro.Location = New System.Drawing.Point(13, 12)
        Me.lblBidIntro.Name = "lblBidIntro"
        Me.lblBidIntro.Size = New System.Drawing.Size(671, 15)
        Me.lblBidIntro.TabIndex = 0
        Me.lblBidIntro.Text = "Submit your quote. The requester sees your bid alongside others. Competing fabrica" &
    "tors cannot see what you quoted."
        '
        'lblBidAmount
        '
        Me.lblBidAmount.AutoSize = True
        Me.lblBidAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblBidAmount.Location = New System.Drawing.Point(13, 45)
        Me.lblBidAmount.Name = "lblBidAmount"
        Me.lblBidAmount.Size = New System.Drawing.Size(59, 15)
        Me.lblBidAmount.TabIndex = 1
        Me.lblBidAmount.Text = "Amount *"
        '
        'txtBidAmount
        '
        Me.txtBidAmount.Location = New System.Drawing.Point(13, 64)
        Me.txtBidAmount.Name = "txtBidAmount"
        Me.txtBidAmount.Size = New System.Drawing.Size(150, 21)
        Me.txtBidAmount.TabIndex = 2
        '
        'lblBidCurrency
        '
        Me.lblBidCurrency.AutoSize = True
        Me.lblBidCurrency.BackColor = System.Drawing.Color.Transparent
        Me.lblBidCurrency.Location = New System.Drawing.Point(170, 67)
        Me.lblBidCurrency.Name = "lblBidCurrency"
        Me.lblBidCurrency.Size = New System.Drawing.Size(31, 15)
        Me.lblBidCurrency.TabIndex = 3
        Me.lblBidCurrency.Text = "AUD"
        '
        'lblBidLeadTime
        '
        Me.lblBidLeadTime.AutoSize = True
        Me.lblBidLeadTime.BackColor = System.Drawing.Color.Transparent
        Me.lblBidLeadTime.Location = New System.Drawing.Point(250, 45)
        Me.lblBidLeadTime.Name = "lblBidLeadTime"
        Me.lblBidLeadTime.Size = New System.Drawing.Size(101, 15)
        Me.lblBidLeadTime.TabIndex = 4
        Me.lblBidLeadTime.Text = "Lead time (days)"
        '
        'txtBidLeadTime
        '
        Me.txtBidLeadTime.Location = New System.Drawing.Point(250, 64)
        Me.txtBidLeadTime.Name = "txtBidLeadTime"
        Me.txtBidLeadTime.Size = New System.Drawing.Size(120, 21)
        Me.txtBidLeadTime.TabIndex = 5
        '
        'lblBidMessage
        '
        Me.lblBidMessage.AutoSize = True
        Me.lblBidMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblBidMessage.Location = New System.Drawing.Point(13, 100)
        Me.lblBidMessage.Name = "lblBidMessage"
        Me.lblBidMessage.Size = New System.Drawing.Size(59, 15)
        Me.lblBidMessage.TabIndex = 6
        Me.lblBidMessage.Text = "Message"
        '
        'txtBidMessage
        '
        Me.txtBidMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBidMessage.Location = New System.Drawing.Point(13, 120)
        Me.txtBidMessage.Multiline = True
        Me.txtBidMessage.Name = "txtBidMessage"
        Me.txtBidMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBidMessage.Size = New System.Drawing.Size(889, 138)
        Me.txtBidMessage.TabIndex = 7
        '
        'cmdSubmitBid
        '
        Me.cmdSubmitBid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSubmitBid.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdSubmitBid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSubmitBid.Location = New System.Drawing.Point(762, 268)
        Me.cmdSubmitBid.Name = "cmdSubmitBid"
        Me.cmdSubmitBid.ShowTextEffects = False
        Me.cmdSubmitBid.Size = New System.Drawing.Size(140, 36)
        Me.cmdSubmitBid.TabIndex = 8
        Me.cmdSubmitBid.Text = "Submit quote"
        Me.cmdSubmitBid.ThemeColor = System.Drawing.Color.LightGreen
        '
        'pnlExistingBid
        '
        Me.pnlExistingBid.BackColor = System.Drawing.Color.Transparent
        Me.pnlExistingBid.Controls.Add(Me.lblExistingBidTitle)
        Me.pnlExistingBid.Controls.Add(Me.lblExistingBidBody)
        Me.pnlExistingBid.Controls.Add(Me.cmdWithdrawBid)
        Me.pnlExistingBid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExistingBid.Location = New System.Drawing.Point(3, 3)
        Me.pnlExistingBid.Name = "pnlExistingBid"
        Me.pnlExistingBid.Size = New System.Drawing.Size(915, 316)
        Me.pnlExistingBid.TabIndex = 2
        Me.pnlExistingBid.Visible = False
        '
        'lblExistingBidTitle
        '
        Me.lblExistingBidTitle.AutoSize = True
        Me.lblExistingBidTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblExistingBidTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblExistingBidTitle.Location = New System.Drawing.Point(13, 16)
        Me.lblExistingBidTitle.Name = "lblExistingBidTitle"
        Me.lblExistingBidTitle.Size = New System.Drawing.Size(72, 19)
        Me.lblExistingBidTitle.TabIndex = 0
        Me.lblExistingBidTitle.Text = "Your bid"
        '
        'lblExistingBidBody
        '
        Me.lblExistingBidBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExistingBidBody.BackColor = System.Drawing.Color.Transparent
        Me.lblExistingBidBody.Location = New System.Drawing.Point(13, 48)
        Me.lblExistingBidBody.Name = "lblExistingBidBody"
        Me.lblExistingBidBody.Size = New System.Drawing.Size(889, 210)
        Me.lblExistingBidBody.TabIndex = 1
        '
        'cmdWithdrawBid
        '
        Me.cmdWithdrawBid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWithdrawBid.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdWithdrawBid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdWithdrawBid.Location = New System.Drawing.Point(762, 268)
        Me.cmdWithdrawBid.Name = "cmdWithdrawBid"
        Me.cmdWithdrawBid.ShowTextEffects = False
        Me.cmdWithdrawBid.Size = New System.Drawing.Size(140, 36)
        Me.cmdWithdrawBid.TabIndex = 2
        Me.cmdWithdrawBid.Text = "Withdraw bid"
        Me.cmdWithdrawBid.ThemeColor = System.Drawing.Color.Gainsboro
        '
        'pnlBidFiles
        '
        Me.pnlBidFiles.BackColor = System.Drawing.Color.Transparent
        Me.pnlBidFiles.Controls.Add(Me.lblBidFilesTitle)
        Me.pnlBidFiles.Controls.Add(Me.lblBidFilesHint)
        Me.pnlBidFiles.Controls.Add(Me.cmdBidFileAdd)
        Me.pnlBidFiles.Controls.Add(Me.cmdBidFileDownload)
        Me.pnlBidFiles.Controls.Add(Me.cmdBidFileRemove)
        Me.pnlBidFiles.Controls.Add(Me.lstBidFiles)
        Me.pnlBidFiles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBidFiles.Location = New System.Drawing.Point(3, 319)
        Me.pnlBidFiles.Name = "pnlBidFiles"
        Me.pnlBidFiles.Size = New System.Drawing.Size(915, 175)
        Me.pnlBidFiles.TabIndex = 3
        Me.pnlBidFiles.Visible = False
        '
        'lblBidFilesTitle
        '
        Me.lblBidFilesTitle.AutoSize = True
        Me.lblBidFilesTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblBidFilesTitle.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblBidFilesTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblBidFilesTitle.Location = New System.Drawing.Point(13, 6)
        Me.lblBidFilesTitle.Name = "lblBidFilesTitle"
        Me.lblBidFilesTitle.Size = New System.Drawing.Size(211, 16)
        Me.lblBidFilesTitle.TabIndex = 0
        Me.lblBidFilesTitle.Text = "Sample files attached to this bid"
        '
        'lblBidFilesHint
        '
        Me.lblBidFilesHint.BackColor = System.Drawing.Color.Transparent
        Me.lblBidFilesHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblBidFilesHint.Location = New System.Drawing.Point(13, 26)
        Me.lblBidFilesHint.Name = "lblBidFilesHint"
        Me.lblBidFilesHint.Size = New System.Drawing.Size(761, 18)
        Me.lblBidFilesHint.TabIndex = 1
        Me.lblBidFilesHint.Text = "Photos of similar work, reference quotes, supplementary drawings. Visible only to" &
    " the requester and you. 50 MB per file."
        '
        'cmdBidFileAdd
        '
        Me.cmdBidFileAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBidFileAdd.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdBidFileAdd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBidFileAdd.Location = New System.Drawing.Point(13, 140)
        Me.cmdBidFileAdd.Name = "cmdBidFileAdd"
        Me.cmdBidFileAdd.ShowTextEffects = False
        Me.cmdBidFileAdd.Size = New System.Drawing.Size(120, 28)
        Me.cmdBidFileAdd.TabIndex = 2
        Me.cmdBidFileAdd.Text = "Add files..."
        Me.cmdBidFileAdd.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdBidFileDownload
        '
        Me.cmdBidFileDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBidFileDownload.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdBidFileDownload.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBidFileDownload.Location = New System.Drawing.Point(141, 140)
        Me.cmdBidFileDownload.Name = "cmdBidFileDownload"
        Me.cmdBidFileDownload.ShowTextEffects = False
        Me.cmdBidFileDownload.Size = New System.Drawing.Size(100, 28)
        Me.cmdBidFileDownload.TabIndex = 3
        Me.cmdBidFileDownload.Text = "Download"
        Me.cmdBidFileDownload.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdBidFileRemove
        '
        Me.cmdBidFileRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBidFileRemove.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdBidFileRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBidFileRemove.Location = New System.Drawing.Point(249, 140)
        Me.cmdBidFileRemove.Name = "cmdBidFileRemove"
        Me.cmdBidFileRemove.ShowTextEffects = False
        Me.cmdBidFileRemove.Size = New System.Drawing.Size(100, 28)
        Me.cmdBidFileRemove.TabIndex = 4
        Me.cmdBidFileRemove.Text = "Remove"
        Me.cmdBidFileRemove.ThemeColor = System.Drawing.Color.Gainsboro
        '
        'lstBidFiles
        '
        Me.lstBidFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBidFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colBfName, Me.colBfSize, Me.colBfOwner, Me.colBfUploaded})
        Me.lstBidFiles.FullRowSelect = True
        Me.lstBidFiles.GridLines = True
        Me.lstBidFiles.HideSelection = False
        Me.lstBidFiles.Location = New System.Drawing.Point(13, 48)
        Me.lstBidFiles.Name = "lstBidFiles"
        Me.lstBidFiles.Size = New System.Drawing.Size(889, 83)
        Me.lstBidFiles.TabIndex = 5
        Me.lstBidFiles.UseCompatibleStateImageBehavior = False
        Me.lstBidFiles.View = System.Windows.Forms.View.Details
        '
        'colBfName
        '
        Me.colBfName.Text = "File name"
        Me.colBfName.Width = 360
        '
        'colBfSize
        '
        Me.colBfSize.Text = "Size"
        Me.colBfSize.Width = 90
        '
        'colBfOwner
        '
        Me.colBfOwner.Text = "Owner"
        Me.colBfOwner.Width = 180
        '
        'colBfUploaded
        '
        Me.colBfUploaded.Text = "Uploaded"
        Me.colBfUploaded.Width = 130
        '
        'tabMessages
        '
        Me.tabMessages.BackColor = System.Drawing.Color.White
        Me.tabMessages.Controls.Add(Me.txtConversation)
        Me.tabMessages.Controls.Add(Me.pnlCompose)
        Me.tabMessages.Controls.Add(Me.pnlBidPicker)
        Me.tabMessages.Location = New System.Drawing.Point(4, 24)
        Me.tabMessages.Name = "tabMessages"
        Me.tabMessages.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMessages.Size = New System.Drawing.Size(921, 497)
        Me.tabMessages.TabIndex = 3
        Me.tabMessages.Text = "Messages"
        '
        'txtConversation
        '
        Me.txtConversation.BackColor = System.Drawing.Color.White
        Me.txtConversation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConversation.Location = New System.Drawing.Point(3, 41)
        Me.txtConversation.Multiline = True
        Me.txtConversation.Name = "txtConversation"
        Me.txtConversation.ReadOnly = True
        Me.txtConversation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConversation.Size = New System.Drawing.Size(915, 354)
        Me.txtConversation.TabIndex = 0
        '
        'pnlCompose
        '
        Me.pnlCompose.BackColor = System.Drawing.Color.Transparent
        Me.pnlCompose.Controls.Add(Me.txtNewMessage)
        Me.pnlCompose.Controls.Add(Me.cmdSendMessage)
        Me.pnlCompose.Controls.Add(Me.cmdRefreshMessages)
        Me.pnlCompose.Controls.Add(Me.lblMsgStatus)
        Me.pnlCompose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCompose.Location = New System.Drawing.Point(3, 395)
        Me.pnlCompose.Name = "pnlCompose"
        Me.pnlCompose.Size = New System.Drawing.Size(915, 99)
        Me.pnlCompose.TabIndex = 1
        '
        'txtNewMessage
        '
        Me.txtNewMessage.AcceptsReturn = True
        Me.txtNewMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewMessage.Location = New System.Drawing.Point(2, 6)
        Me.txtNewMessage.Multiline = True
        Me.txtNewMessage.Name = "txtNewMessage"
        Me.txtNewMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNewMessage.Size = New System.Drawing.Size(808, 63)
        Me.txtNewMessage.TabIndex = 0
        '
        'cmdSendMessage
        '
        Me.cmdSendMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSendMessage.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdSendMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSendMessage.Location = New System.Drawing.Point(814, 7)
        Me.cmdSendMessage.Name = "cmdSendMessage"
        Me.cmdSendMessage.ShowTextEffects = False
        Me.cmdSendMessage.Size = New System.Drawing.Size(94, 30)
        Me.cmdSendMessage.TabIndex = 1
        Me.cmdSendMessage.Text = "Send"
        Me.cmdSendMessage.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdRefreshMessages
        '
        Me.cmdRefreshMessages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefreshMessages.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdRefreshMessages.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRefreshMessages.Location = New System.Drawing.Point(814, 43)
        Me.cmdRefreshMessages.Name = "cmdRefreshMessages"
        Me.cmdRefreshMessages.ShowTextEffects = False
        Me.cmdRefreshMessages.Size = New System.Drawing.Size(94, 26)
        Me.cmdRefreshMessages.TabIndex = 2
        Me.cmdRefreshMessages.Text = "Refresh"
        Me.cmdRefreshMessages.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lblMsgStatus
        '
        Me.lblMsgStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMsgStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblMsgStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblMsgStatus.Location = New System.Drawing.Point(12, 75)
        Me.lblMsgStatus.Name = "lblMsgStatus"
        Me.lblMsgStatus.Size = New System.Drawing.Size(891, 18)
        Me.lblMsgStatus.TabIndex = 3
        '
        'pnlBidPicker
        '
        Me.pnlBidPicker.BackColor = System.Drawing.Color.Transparent
        Me.pnlBidPicker.Controls.Add(Me.lblBidPicker)
        Me.pnlBidPicker.Controls.Add(Me.cboBidPicker)
        Me.pnlBidPicker.Controls.Add(Me.lblBidPickerHint)
        Me.pnlBidPicker.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBidPicker.Location = New System.Drawing.Point(3, 3)
        Me.pnlBidPicker.Name = "pnlBidPicker"
        Me.pnlBidPicker.Size = New System.Drawing.Size(915, 38)
        Me.pnlBidPicker.TabIndex = 2
        Me.pnlBidPicker.Visible = False
        '
        'lblBidPicker
        '
        Me.lblBidPicker.AutoSize = True
        Me.lblBidPicker.BackColor = System.Drawing.Color.Transparent
        Me.lblBidPicker.Location = New System.Drawing.Point(12, 11)
        Me.lblBidPicker.Name = "lblBidPicker"
        Me.lblBidPicker.Size = New System.Drawing.Size(85, 15)
        Me.lblBidPicker.TabIndex = 0
        Me.lblBidPicker.Text = "Conversation:"
        '
        'cboBidPicker
        '
        Me.cboBidPicker.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBidPicker.Location = New System.Drawing.Point(110, 8)
        Me.cboBidPicker.Name = "cboBidPicker"
        Me.cboBidPicker.Size = New System.Drawing.Size(350, 23)
        Me.cboBidPicker.TabIndex = 1
        '
        'lblBidPickerHint
        '
        Me.lblBidPickerHint.AutoSize = True
        Me.lblBidPickerHint.BackColor = System.Drawing.Color.Transparent
        Me.lblBidPickerHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblBidPickerHint.Location = New System.Drawing.Point(470, 11)
        Me.lblBidPickerHint.Name = "lblBidPickerHint"
        Me.lblBidPickerHint.Size = New System.Drawing.Size(340, 15)
        Me.lblBidPickerHint.TabIndex = 2
        Me.lblBidPickerHint.Text = "(one thread per bid, both sides see the same conversation)"
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.Controls.Add(Me.lblFormStatus)
        Me.pnlStatus.Controls.Add(Me.cmdRefresh)
        Me.pnlStatus.Controls.Add(Me.cmdOpenInBrowser)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStatus.Location = New System.Drawing.Point(0, 609)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(929, 48)
        Me.pnlStatus.TabIndex = 2
        '
        'lblFormStatus
        '
        Me.lblFormStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFormStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblFormStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblFormStatus.Name = "lblFormStatus"
        Me.lblFormStatus.Padding = New System.Windows.Forms.Padding(12, 14, 12, 0)
        Me.lblFormStatus.Size = New System.Drawing.Size(685, 42)
        Me.lblFormStatus.TabIndex = 0
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefresh.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdRefresh.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRefresh.Location = New System.Drawing.Point(824, 4)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.ShowTextEffects = False
        Me.cmdRefresh.Size = New System.Drawing.Size(100, 39)
        Me.cmdRefresh.TabIndex = 1
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdOpenInBrowser
        '
        Me.cmdOpenInBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Color
        Me.cmdOpenInBrowser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOpenInBrowser.Location = New System.Drawing.Point(691, 4)
        Me.cmdOpenInBrowser.Name = "cmdOpenInBrowser"
        Me.cmdOpenInBrowser.ShowTextEffects = False
        Me.cmdOpenInBrowser.Size = New System.Drawing.Size(127, 39)
        Me.cmdOpenInBrowser.TabIndex = 2
        Me.cmdOpenInBrowser.Text = "Open in browser"
        Me.cmdOpenInBrowser.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'frmQuoteRequestDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(929, 657)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlStatus)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(945, 696)
        Me.Name = "frmQuoteRequestDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quote request"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.tabs.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        Me.tabDetails.PerformLayout()
        Me.pnlNda.ResumeLayout(False)
        Me.pnlNda.PerformLayout()
        Me.tabFiles.ResumeLayout(False)
        Me.tabFiles.PerformLayout()
        Me.tabBid.ResumeLayout(False)
        Me.pnlOwnerBidView.ResumeLayout(False)
        Me.pnlOwnerBidView.PerformLayout()
        Me.pnlSubmitBid.ResumeLayout(False)
        Me.pnlSubmitBid.PerformLayout()
        Me.pnlExistingBid.ResumeLayout(False)
        Me.pnlExistingBid.PerformLayout()
        Me.pnlBidFiles.ResumeLayout(False)
        Me.pnlBidFiles.PerformLayout()
        Me.tabMessages.ResumeLayout(False)
        Me.tabMessages.PerformLayout()
        Me.pnlCompose.ResumeLayout(False)
        Me.pnlCompose.PerformLayout()
        Me.pnlBidPicker.ResumeLayout(False)
        Me.pnlBidPicker.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
