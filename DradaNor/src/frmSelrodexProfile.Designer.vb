Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelrodexProfile))
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.tabAccount = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAccountTitle = New System.Windows.Forms.Label()
        Me.lblEmailLabel = New System.Windows.Forms.Label()
        Me.lblEmailValue = New System.Windows.Forms.Label()
        Me.lblDisplayLabel = New System.Windows.Forms.Label()
        Me.lblDisplayValue = New System.Windows.Forms.Label()
        Me.lblVerifiedLabel = New System.Windows.Forms.Label()
        Me.lblVerifiedValue = New System.Windows.Forms.Label()
        Me.cmdSignOut = New SButton.CButton()
        Me.cmdRefreshAccount = New SButton.CButton()
        Me.cmdResendVerify = New SButton.CButton()
        Me.cmdSettings = New SButton.CButton()
        Me.cmdChangePassword = New SButton.CButton()
        Me.lblVerifyStatus = New System.Windows.Forms.Label()
        Me.lblPrioritySupportTitle = New System.Windows.Forms.Label()
        Me.lblBalanceLabel = New System.Windows.Forms.Label()
        Me.lblBalanceValue = New System.Windows.Forms.Label()
        Me.lblExpiryHint = New System.Windows.Forms.Label()
        Me.cmdBuyCredits = New SButton.CButton()
        Me.lnkViewInvoices = New System.Windows.Forms.LinkLabel()
        Me.lblCreditsStatus = New System.Windows.Forms.Label()
        Me.lblAiTokensTitle = New System.Windows.Forms.Label()
        Me.lblAiTokensLabel = New System.Windows.Forms.Label()
        Me.lblAiTokensValue = New System.Windows.Forms.Label()
        Me.lblAiTokensHint = New System.Windows.Forms.Label()
        Me.cmdBuyAiTokens = New SButton.CButton()
        Me.grpJobNotifications = New System.Windows.Forms.GroupBox()
        Me.lstJobNotifications = New System.Windows.Forms.ListView()
        Me.colNotifJob = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNotifClient = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNotifWhen = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lnkGotoJobs = New System.Windows.Forms.LinkLabel()
        Me.tabGetQuotes = New System.Windows.Forms.TabPage()
        Me.cmdPostRequest = New SButton.CButton()
        Me.cmdDeleteRequest = New SButton.CButton()
        Me.cmdRefreshQuotes = New SButton.CButton()
        Me.cmdOpenInBrowser = New SButton.CButton()
        Me.lstRequests = New System.Windows.Forms.ListView()
        Me.colReqTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colReqStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colReqResponses = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colReqDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblQuotesHint = New System.Windows.Forms.Label()
        Me.tabJobs = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJobsShowCompleted = New System.Windows.Forms.CheckBox()
        Me.chkJobsShowCancelled = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshJobs = New SButton.CButton()
        Me.cmdAddJob = New SButton.CButton()
        Me.lstJobs = New System.Windows.Forms.ListView()
        Me.colJobName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobClient = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobUnbilled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobBilled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobDue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobReminder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobPriority = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpJobFiles = New System.Windows.Forms.GroupBox()
        Me.lstJobFiles = New System.Windows.Forms.ListView()
        Me.colJobFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobFileFrom = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdJobFileOpen = New System.Windows.Forms.Button()
        Me.cmdJobFileDownload = New System.Windows.Forms.Button()
        Me.cmdJobFileOpenFolder = New System.Windows.Forms.Button()
        Me.grpJobEdit = New System.Windows.Forms.GroupBox()
        Me.lblJobNameLabel = New System.Windows.Forms.Label()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.lblJobClientLabel = New System.Windows.Forms.Label()
        Me.cboJobClient = New System.Windows.Forms.ComboBox()
        Me.lblJobDueLabel = New System.Windows.Forms.Label()
        Me.chkJobHasDue = New System.Windows.Forms.CheckBox()
        Me.dtpJobDue = New System.Windows.Forms.DateTimePicker()
        Me.lblJobReminderLabel = New System.Windows.Forms.Label()
        Me.chkJobHasReminder = New System.Windows.Forms.CheckBox()
        Me.dtpJobReminder = New System.Windows.Forms.DateTimePicker()
        Me.lblJobReminderOr = New System.Windows.Forms.Label()
        Me.lblJobReminderOffsetLabel = New System.Windows.Forms.Label()
        Me.numJobReminderOffset = New System.Windows.Forms.NumericUpDown()
        Me.lblJobPriorityLabel = New System.Windows.Forms.Label()
        Me.numJobPriority = New System.Windows.Forms.NumericUpDown()
        Me.lblJobRateLabel = New System.Windows.Forms.Label()
        Me.numJobRate = New System.Windows.Forms.NumericUpDown()
        Me.lblJobNotesLabel = New System.Windows.Forms.Label()
        Me.txtJobNotes = New System.Windows.Forms.TextBox()
        Me.cmdJobSave = New SButton.CButton()
        Me.cmdJobClone = New SButton.CButton()
        Me.cmdJobCancel = New SButton.CButton()
        Me.lblJobEditStatus = New System.Windows.Forms.Label()
        Me.cmdJobComplete = New SButton.CButton()
        Me.cmdJobReopen = New SButton.CButton()
        Me.tabClients = New System.Windows.Forms.TabPage()
        Me.cmdClientsOpenInBrowser = New SButton.CButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkClientsShowArchived = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshClients = New SButton.CButton()
        Me.cmdAddClient = New SButton.CButton()
        Me.lstClients = New System.Windows.Forms.ListView()
        Me.colCliName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliUnbilled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliBilled = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliEmail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpClientEdit = New System.Windows.Forms.GroupBox()
        Me.panClientEditScroll = New System.Windows.Forms.Panel()
        Me.lblClientNameLabel = New System.Windows.Forms.Label()
        Me.txtClientName = New System.Windows.Forms.TextBox()
        Me.lblClientCompanyLabel = New System.Windows.Forms.Label()
        Me.txtClientCompany = New System.Windows.Forms.TextBox()
        Me.lblClientContactLabel = New System.Windows.Forms.Label()
        Me.txtClientContact = New System.Windows.Forms.TextBox()
        Me.lblClientEmailLabel = New System.Windows.Forms.Label()
        Me.txtClientEmail = New System.Windows.Forms.TextBox()
        Me.lblClientPhoneLabel = New System.Windows.Forms.Label()
        Me.txtClientPhone = New System.Windows.Forms.TextBox()
        Me.lblClientAbnLabel = New System.Windows.Forms.Label()
        Me.txtClientAbn = New System.Windows.Forms.TextBox()
        Me.lblClientTaxesLabel = New System.Windows.Forms.Label()
        Me.chkClientTaxes = New System.Windows.Forms.CheckedListBox()
        Me.lblClientAddressLine1Label = New System.Windows.Forms.Label()
        Me.txtClientAddressLine1 = New System.Windows.Forms.TextBox()
        Me.lblClientAddressLine2Label = New System.Windows.Forms.Label()
        Me.txtClientAddressLine2 = New System.Windows.Forms.TextBox()
        Me.lblClientCityLabel = New System.Windows.Forms.Label()
        Me.txtClientCity = New System.Windows.Forms.TextBox()
        Me.lblClientStateLabel = New System.Windows.Forms.Label()
        Me.txtClientState = New System.Windows.Forms.TextBox()
        Me.lblClientPostalCodeLabel = New System.Windows.Forms.Label()
        Me.txtClientPostalCode = New System.Windows.Forms.TextBox()
        Me.lblClientCountryLabel = New System.Windows.Forms.Label()
        Me.txtClientCountry = New System.Windows.Forms.TextBox()
        Me.lblClientNotesLabel = New System.Windows.Forms.Label()
        Me.txtClientNotes = New System.Windows.Forms.TextBox()
        Me.cmdClientSave = New SButton.CButton()
        Me.cmdClientArchive = New SButton.CButton()
        Me.cmdClientRestore = New SButton.CButton()
        Me.lblClientEditStatus = New System.Windows.Forms.Label()
        Me.panClientEditBottomSpacer = New System.Windows.Forms.Panel()
        Me.tabStock = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkStockShowArchived = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshStock = New SButton.CButton()
        Me.cmdAddStock = New SButton.CButton()
        Me.lstStock = New System.Windows.Forms.ListView()
        Me.colStockName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockMaterial = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockOnHand = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockUnit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockReorder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStockLocation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpStockEdit = New System.Windows.Forms.GroupBox()
        Me.lblStockNameLabel = New System.Windows.Forms.Label()
        Me.txtStockName = New System.Windows.Forms.TextBox()
        Me.lblStockSkuLabel = New System.Windows.Forms.Label()
        Me.txtStockSku = New System.Windows.Forms.TextBox()
        Me.lblStockMaterialLabel = New System.Windows.Forms.Label()
        Me.cboStockMaterial = New System.Windows.Forms.ComboBox()
        Me.lblStockItemTypeLabel = New System.Windows.Forms.Label()
        Me.cboStockItemType = New System.Windows.Forms.ComboBox()
        Me.lblStockUnitLabel = New System.Windows.Forms.Label()
        Me.cboStockUnit = New System.Windows.Forms.ComboBox()
        Me.lblStockCostLabel = New System.Windows.Forms.Label()
        Me.numStockCost = New System.Windows.Forms.NumericUpDown()
        Me.lblStockReorderLabel = New System.Windows.Forms.Label()
        Me.numStockReorder = New System.Windows.Forms.NumericUpDown()
        Me.lblStockSupplierLabel = New System.Windows.Forms.Label()
        Me.cboStockSupplier = New System.Windows.Forms.ComboBox()
        Me.lblStockLocationLabel = New System.Windows.Forms.Label()
        Me.txtStockLocation = New System.Windows.Forms.TextBox()
        Me.lblStockOnHandLabel = New System.Windows.Forms.Label()
        Me.lblStockOnHandValue = New System.Windows.Forms.Label()
        Me.lblStockNotesLabel = New System.Windows.Forms.Label()
        Me.txtStockNotes = New System.Windows.Forms.TextBox()
        Me.cmdStockSave = New SButton.CButton()
        Me.cmdStockArchive = New SButton.CButton()
        Me.cmdStockRestore = New SButton.CButton()
        Me.lblStockEditStatus = New System.Windows.Forms.Label()
        Me.tabProducts = New System.Windows.Forms.TabPage()
        Me.cmdProductsOpenInBrowser = New SButton.CButton()
        Me.panProductsHeader = New System.Windows.Forms.Panel()
        Me.lblProductsHint = New System.Windows.Forms.Label()
        Me.chkProductsShowArchived = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshProducts = New SButton.CButton()
        Me.cmdAddProduct = New SButton.CButton()
        Me.lstProducts = New System.Windows.Forms.ListView()
        Me.colProductName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colProductSku = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colProductCategory = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colProductPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colProductUnit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpProductEdit = New System.Windows.Forms.GroupBox()
        Me.panProductEditScroll = New System.Windows.Forms.Panel()
        Me.lblProductNameLabel = New System.Windows.Forms.Label()
        Me.txtProductName = New System.Windows.Forms.TextBox()
        Me.lblProductSkuLabel = New System.Windows.Forms.Label()
        Me.txtProductSku = New System.Windows.Forms.TextBox()
        Me.lblProductCategoryLabel = New System.Windows.Forms.Label()
        Me.txtProductCategory = New System.Windows.Forms.TextBox()
        Me.lblProductPriceLabel = New System.Windows.Forms.Label()
        Me.txtProductPrice = New System.Windows.Forms.TextBox()
        Me.chkProductPriceIncGst = New System.Windows.Forms.CheckBox()
        Me.lblProductCostLabel = New System.Windows.Forms.Label()
        Me.txtProductCost = New System.Windows.Forms.TextBox()
        Me.lblProductUnitLabel = New System.Windows.Forms.Label()
        Me.cboProductUnit = New System.Windows.Forms.ComboBox()
        Me.lblProductMinutesLabel = New System.Windows.Forms.Label()
        Me.numProductMinutes = New System.Windows.Forms.NumericUpDown()
        Me.lblProductMaterialLabel = New System.Windows.Forms.Label()
        Me.cboProductMaterial = New System.Windows.Forms.ComboBox()
        Me.lblProductStockLabel = New System.Windows.Forms.Label()
        Me.cboProductStockItem = New System.Windows.Forms.ComboBox()
        Me.lblProductDesignFileLabel = New System.Windows.Forms.Label()
        Me.txtProductDesignFile = New System.Windows.Forms.TextBox()
        Me.cmdProductBrowseDesignFile = New System.Windows.Forms.Button()
        Me.lblProductDescriptionLabel = New System.Windows.Forms.Label()
        Me.txtProductDescription = New System.Windows.Forms.TextBox()
        Me.lblProductNotesLabel = New System.Windows.Forms.Label()
        Me.txtProductNotes = New System.Windows.Forms.TextBox()
        Me.cmdProductSave = New SButton.CButton()
        Me.cmdProductArchive = New SButton.CButton()
        Me.cmdProductRestore = New SButton.CButton()
        Me.lblProductEditStatus = New System.Windows.Forms.Label()
        Me.tabSuppliersList = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSuppliersShowArchived = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshSuppliers = New SButton.CButton()
        Me.cmdAddSupplier = New SButton.CButton()
        Me.lstSuppliers = New System.Windows.Forms.ListView()
        Me.colSupName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSupContact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSupPhone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSupEmail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSupLead = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpSupplierEdit = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblSupNameLabel = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSupName = New System.Windows.Forms.TextBox()
        Me.lblSupContactLabel = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSupContact = New System.Windows.Forms.TextBox()
        Me.lblSupEmailLabel = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSupEmail = New System.Windows.Forms.TextBox()
        Me.lblSupPhoneLabel = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSupPhone = New System.Windows.Forms.TextBox()
        Me.lblSupWebsiteLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSupWebsite = New System.Windows.Forms.TextBox()
        Me.lblSupPaymentTermsLabel = New System.Windows.Forms.Label()
        Me.txtSupPaymentTerms = New System.Windows.Forms.TextBox()
        Me.lblSupLeadTimeLabel = New System.Windows.Forms.Label()
        Me.numSupLeadTime = New System.Windows.Forms.NumericUpDown()
        Me.lblSupNotesLabel = New System.Windows.Forms.Label()
        Me.txtSupNotes = New System.Windows.Forms.TextBox()
        Me.cmdSupplierSave = New SButton.CButton()
        Me.cmdSupplierArchive = New SButton.CButton()
        Me.cmdSupplierRestore = New SButton.CButton()
        Me.lblSupplierEditStatus = New System.Windows.Forms.Label()
        Me.tabBrowse = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBrowseCountry = New System.Windows.Forms.Label()
        Me.txtBrowseCountry = New System.Windows.Forms.TextBox()
        Me.lblBrowseTag = New System.Windows.Forms.Label()
        Me.txtBrowseTag = New System.Windows.Forms.TextBox()
        Me.cmdRefreshBrowse = New SButton.CButton()
        Me.lstBrowse = New System.Windows.Forms.ListView()
        Me.colBrowseTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBrowseBy = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBrowseBudget = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBrowseNda = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBrowsePosted = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabMyBids = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdRefreshBids = New SButton.CButton()
        Me.lstMyBids = New System.Windows.Forms.ListView()
        Me.colBidRequest = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBidSubmitted = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabEquipment = New System.Windows.Forms.TabPage()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEquipmentShowArchived = New System.Windows.Forms.CheckBox()
        Me.cmdRefreshEquipment = New SButton.CButton()
        Me.cmdAddEquipment = New SButton.CButton()
        Me.lstEquipment = New System.Windows.Forms.ListView()
        Me.colEqName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colEqStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colEqHours = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colEqOverdue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpEquipmentEdit = New System.Windows.Forms.GroupBox()
        Me.lblEqNameLabel = New System.Windows.Forms.Label()
        Me.txtEqName = New System.Windows.Forms.TextBox()
        Me.lblEqCategoryLabel = New System.Windows.Forms.Label()
        Me.cboEqCategory = New System.Windows.Forms.ComboBox()
        Me.lblEqMakeLabel = New System.Windows.Forms.Label()
        Me.txtEqMake = New System.Windows.Forms.TextBox()
        Me.lblEqModelLabel = New System.Windows.Forms.Label()
        Me.txtEqModel = New System.Windows.Forms.TextBox()
        Me.lblEqSerialLabel = New System.Windows.Forms.Label()
        Me.txtEqSerial = New System.Windows.Forms.TextBox()
        Me.lblEqYearLabel = New System.Windows.Forms.Label()
        Me.numEqYear = New System.Windows.Forms.NumericUpDown()
        Me.lblEqLocationLabel = New System.Windows.Forms.Label()
        Me.txtEqLocation = New System.Windows.Forms.TextBox()
        Me.lblEqStatusLabel = New System.Windows.Forms.Label()
        Me.cboEqStatus = New System.Windows.Forms.ComboBox()
        Me.lblEqHoursLabel = New System.Windows.Forms.Label()
        Me.numEqHours = New System.Windows.Forms.NumericUpDown()
        Me.lblEqNotesLabel = New System.Windows.Forms.Label()
        Me.txtEqNotes = New System.Windows.Forms.TextBox()
        Me.cmdEquipmentSave = New SButton.CButton()
        Me.cmdEquipmentArchive = New SButton.CButton()
        Me.cmdEquipmentRestore = New SButton.CButton()
        Me.lblEquipmentEditStatus = New System.Windows.Forms.Label()
        Me.tabTeam = New System.Windows.Forms.TabPage()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdRefreshTeam = New SButton.CButton()
        Me.lstTeam = New System.Windows.Forms.ListView()
        Me.colTeamName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTeamEmail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTeamRole = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTeamStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblInvitePrompt = New System.Windows.Forms.Label()
        Me.txtInviteEmail = New System.Windows.Forms.TextBox()
        Me.cboInviteRole = New System.Windows.Forms.ComboBox()
        Me.lblTeamSelectionPrompt = New System.Windows.Forms.Label()
        Me.cboMemberRole = New System.Windows.Forms.ComboBox()
        Me.lblTeamEditStatus = New System.Windows.Forms.Label()
        Me.cmdInviteSend = New SButton.CButton()
        Me.cmdMemberApplyRole = New SButton.CButton()
        Me.cmdMemberRemove = New SButton.CButton()
        Me.cmdMemberCancelInvite = New SButton.CButton()
        Me.tabFeedback = New System.Windows.Forms.TabPage()
        Me.lblFeedbackType = New System.Windows.Forms.Label()
        Me.cmbFeedbackType = New System.Windows.Forms.ComboBox()
        Me.lblFeedbackSubject = New System.Windows.Forms.Label()
        Me.txtFeedbackSubject = New System.Windows.Forms.TextBox()
        Me.lblFeedbackHint = New System.Windows.Forms.Label()
        Me.txtFeedbackMessage = New System.Windows.Forms.TextBox()
        Me.cmdFeedbackSubmit = New SButton.CButton()
        Me.lblFeedbackStatus = New System.Windows.Forms.Label()
        Me.lblFeedbackAttachTitle = New System.Windows.Forms.Label()
        Me.lstFeedbackFiles = New System.Windows.Forms.ListView()
        Me.colFbFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFbFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdFeedbackAddFiles = New SButton.CButton()
        Me.cmdFeedbackRemoveFile = New SButton.CButton()
        Me.cmdFeedbackShotCommander = New SButton.CButton()
        Me.cmdFeedbackShotSuite = New SButton.CButton()
        Me.lblFeedbackShotHint = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tabs.SuspendLayout()
        Me.tabAccount.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpJobNotifications.SuspendLayout()
        Me.tabGetQuotes.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabJobs.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.grpJobFiles.SuspendLayout()
        Me.grpJobEdit.SuspendLayout()
        CType(Me.numJobReminderOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numJobPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numJobRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabClients.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.grpClientEdit.SuspendLayout()
        Me.panClientEditScroll.SuspendLayout()
        Me.tabStock.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.grpStockEdit.SuspendLayout()
        CType(Me.numStockCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStockReorder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProducts.SuspendLayout()
        Me.panProductsHeader.SuspendLayout()
        Me.grpProductEdit.SuspendLayout()
        Me.panProductEditScroll.SuspendLayout()
        CType(Me.numProductMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSuppliersList.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.grpSupplierEdit.SuspendLayout()
        CType(Me.numSupLeadTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBrowse.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.tabMyBids.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.tabEquipment.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.grpEquipmentEdit.SuspendLayout()
        CType(Me.numEqYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEqHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeam.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.tabFeedback.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.tabAccount)
        Me.tabs.Controls.Add(Me.tabGetQuotes)
        Me.tabs.Controls.Add(Me.tabJobs)
        Me.tabs.Controls.Add(Me.tabClients)
        Me.tabs.Controls.Add(Me.tabStock)
        Me.tabs.Controls.Add(Me.tabProducts)
        Me.tabs.Controls.Add(Me.tabSuppliersList)
        Me.tabs.Controls.Add(Me.tabBrowse)
        Me.tabs.Controls.Add(Me.tabMyBids)
        Me.tabs.Controls.Add(Me.tabEquipment)
        Me.tabs.Controls.Add(Me.tabTeam)
        Me.tabs.Controls.Add(Me.tabFeedback)
        Me.tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabs.Location = New System.Drawing.Point(0, 0)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(824, 537)
        Me.tabs.TabIndex = 0
        '
        'tabAccount
        '
        Me.tabAccount.BackColor = System.Drawing.Color.White
        Me.tabAccount.Controls.Add(Me.Panel1)
        Me.tabAccount.Controls.Add(Me.lblEmailLabel)
        Me.tabAccount.Controls.Add(Me.lblEmailValue)
        Me.tabAccount.Controls.Add(Me.lblDisplayLabel)
        Me.tabAccount.Controls.Add(Me.lblDisplayValue)
        Me.tabAccount.Controls.Add(Me.lblVerifiedLabel)
        Me.tabAccount.Controls.Add(Me.lblVerifiedValue)
        Me.tabAccount.Controls.Add(Me.cmdSignOut)
        Me.tabAccount.Controls.Add(Me.cmdResendVerify)
        Me.tabAccount.Controls.Add(Me.cmdSettings)
        Me.tabAccount.Controls.Add(Me.cmdChangePassword)
        Me.tabAccount.Controls.Add(Me.lblVerifyStatus)
        Me.tabAccount.Controls.Add(Me.lblPrioritySupportTitle)
        Me.tabAccount.Controls.Add(Me.lblBalanceLabel)
        Me.tabAccount.Controls.Add(Me.lblBalanceValue)
        Me.tabAccount.Controls.Add(Me.lblExpiryHint)
        Me.tabAccount.Controls.Add(Me.cmdBuyCredits)
        Me.tabAccount.Controls.Add(Me.lnkViewInvoices)
        Me.tabAccount.Controls.Add(Me.lblCreditsStatus)
        Me.tabAccount.Controls.Add(Me.lblAiTokensTitle)
        Me.tabAccount.Controls.Add(Me.lblAiTokensLabel)
        Me.tabAccount.Controls.Add(Me.lblAiTokensValue)
        Me.tabAccount.Controls.Add(Me.lblAiTokensHint)
        Me.tabAccount.Controls.Add(Me.cmdBuyAiTokens)
        Me.tabAccount.Controls.Add(Me.grpJobNotifications)
        Me.tabAccount.Location = New System.Drawing.Point(4, 24)
        Me.tabAccount.Name = "tabAccount"
        Me.tabAccount.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAccount.Size = New System.Drawing.Size(816, 509)
        Me.tabAccount.TabIndex = 0
        Me.tabAccount.Text = "Account"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.lblAccountTitle)
        Me.Panel1.Controls.Add(Me.cmdRefreshAccount)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(810, 47)
        Me.Panel1.TabIndex = 31
        '
        'lblAccountTitle
        '
        Me.lblAccountTitle.AutoSize = True
        Me.lblAccountTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblAccountTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblAccountTitle.Location = New System.Drawing.Point(9, 10)
        Me.lblAccountTitle.Name = "lblAccountTitle"
        Me.lblAccountTitle.Size = New System.Drawing.Size(188, 25)
        Me.lblAccountTitle.TabIndex = 0
        Me.lblAccountTitle.Text = "My SELRODEX Account"
        '
        'lblEmailLabel
        '
        Me.lblEmailLabel.AutoSize = True
        Me.lblEmailLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEmailLabel.Location = New System.Drawing.Point(15, 65)
        Me.lblEmailLabel.Name = "lblEmailLabel"
        Me.lblEmailLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblEmailLabel.TabIndex = 1
        Me.lblEmailLabel.Text = "Email"
        '
        'lblEmailValue
        '
        Me.lblEmailValue.AutoSize = True
        Me.lblEmailValue.Location = New System.Drawing.Point(155, 65)
        Me.lblEmailValue.Name = "lblEmailValue"
        Me.lblEmailValue.Size = New System.Drawing.Size(55, 15)
        Me.lblEmailValue.TabIndex = 2
        Me.lblEmailValue.Text = "(loading)"
        '
        'lblDisplayLabel
        '
        Me.lblDisplayLabel.AutoSize = True
        Me.lblDisplayLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblDisplayLabel.Location = New System.Drawing.Point(15, 89)
        Me.lblDisplayLabel.Name = "lblDisplayLabel"
        Me.lblDisplayLabel.Size = New System.Drawing.Size(80, 15)
        Me.lblDisplayLabel.TabIndex = 3
        Me.lblDisplayLabel.Text = "Display name"
        '
        'lblDisplayValue
        '
        Me.lblDisplayValue.AutoSize = True
        Me.lblDisplayValue.Location = New System.Drawing.Point(155, 89)
        Me.lblDisplayValue.Name = "lblDisplayValue"
        Me.lblDisplayValue.Size = New System.Drawing.Size(42, 15)
        Me.lblDisplayValue.TabIndex = 4
        Me.lblDisplayValue.Text = "(none)"
        '
        'lblVerifiedLabel
        '
        Me.lblVerifiedLabel.AutoSize = True
        Me.lblVerifiedLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVerifiedLabel.Location = New System.Drawing.Point(15, 113)
        Me.lblVerifiedLabel.Name = "lblVerifiedLabel"
        Me.lblVerifiedLabel.Size = New System.Drawing.Size(83, 15)
        Me.lblVerifiedLabel.TabIndex = 5
        Me.lblVerifiedLabel.Text = "Email verified"
        '
        'lblVerifiedValue
        '
        Me.lblVerifiedValue.AutoSize = True
        Me.lblVerifiedValue.Location = New System.Drawing.Point(155, 113)
        Me.lblVerifiedValue.Name = "lblVerifiedValue"
        Me.lblVerifiedValue.Size = New System.Drawing.Size(12, 15)
        Me.lblVerifiedValue.TabIndex = 6
        Me.lblVerifiedValue.Text = "?"
        '
        'cmdSignOut
        '
        Me.cmdSignOut.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdSignOut.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSignOut.Location = New System.Drawing.Point(688, 468)
        Me.cmdSignOut.Name = "cmdSignOut"
        Me.cmdSignOut.ShowTextEffects = False
        Me.cmdSignOut.Size = New System.Drawing.Size(120, 32)
        Me.cmdSignOut.TabIndex = 7
        Me.cmdSignOut.Text = "Sign out"
        Me.cmdSignOut.ThemeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'cmdRefreshAccount
        '
        Me.cmdRefreshAccount.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdRefreshAccount.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshAccount.Location = New System.Drawing.Point(680, 8)
        Me.cmdRefreshAccount.Name = "cmdRefreshAccount"
        Me.cmdRefreshAccount.ShowTextEffects = False
        Me.cmdRefreshAccount.Size = New System.Drawing.Size(120, 32)
        Me.cmdRefreshAccount.TabIndex = 8
        Me.cmdRefreshAccount.Text = "Refresh"
        Me.cmdRefreshAccount.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdResendVerify
        '
        Me.cmdResendVerify.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdResendVerify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResendVerify.Location = New System.Drawing.Point(10, 156)
        Me.cmdResendVerify.Name = "cmdResendVerify"
        Me.cmdResendVerify.ShowTextEffects = False
        Me.cmdResendVerify.Size = New System.Drawing.Size(200, 32)
        Me.cmdResendVerify.TabIndex = 9
        Me.cmdResendVerify.Text = "Re-send verification email"
        Me.cmdResendVerify.ThemeColor = System.Drawing.Color.Khaki
        Me.cmdResendVerify.Visible = False
        '
        'cmdSettings
        '
        Me.cmdSettings.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSettings.Location = New System.Drawing.Point(528, 468)
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.ShowTextEffects = False
        Me.cmdSettings.Size = New System.Drawing.Size(140, 32)
        Me.cmdSettings.TabIndex = 16
        Me.cmdSettings.Text = "Settings..."
        Me.cmdSettings.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdChangePassword
        '
        Me.cmdChangePassword.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdChangePassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangePassword.Location = New System.Drawing.Point(368, 468)
        Me.cmdChangePassword.Name = "cmdChangePassword"
        Me.cmdChangePassword.ShowTextEffects = False
        Me.cmdChangePassword.Size = New System.Drawing.Size(150, 32)
        Me.cmdChangePassword.TabIndex = 17
        Me.cmdChangePassword.Text = "Change password..."
        Me.cmdChangePassword.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'lblVerifyStatus
        '
        Me.lblVerifyStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblVerifyStatus.Location = New System.Drawing.Point(15, 133)
        Me.lblVerifyStatus.Name = "lblVerifyStatus"
        Me.lblVerifyStatus.Size = New System.Drawing.Size(331, 18)
        Me.lblVerifyStatus.TabIndex = 10
        '
        'lblPrioritySupportTitle
        '
        Me.lblPrioritySupportTitle.AutoSize = True
        Me.lblPrioritySupportTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrioritySupportTitle.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblPrioritySupportTitle.Location = New System.Drawing.Point(17, 206)
        Me.lblPrioritySupportTitle.Name = "lblPrioritySupportTitle"
        Me.lblPrioritySupportTitle.Size = New System.Drawing.Size(232, 25)
        Me.lblPrioritySupportTitle.TabIndex = 12
        Me.lblPrioritySupportTitle.Text = "Priority Support Balance"
        '
        'lblBalanceLabel
        '
        Me.lblBalanceLabel.AutoSize = True
        Me.lblBalanceLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBalanceLabel.Location = New System.Drawing.Point(19, 236)
        Me.lblBalanceLabel.Name = "lblBalanceLabel"
        Me.lblBalanceLabel.Size = New System.Drawing.Size(98, 15)
        Me.lblBalanceLabel.TabIndex = 13
        Me.lblBalanceLabel.Text = "Current balance:"
        '
        'lblBalanceValue
        '
        Me.lblBalanceValue.AutoSize = True
        Me.lblBalanceValue.Location = New System.Drawing.Point(159, 236)
        Me.lblBalanceValue.Name = "lblBalanceValue"
        Me.lblBalanceValue.Size = New System.Drawing.Size(55, 15)
        Me.lblBalanceValue.TabIndex = 14
        Me.lblBalanceValue.Text = "(loading)"
        '
        'lblExpiryHint
        '
        Me.lblExpiryHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblExpiryHint.Location = New System.Drawing.Point(17, 257)
        Me.lblExpiryHint.Name = "lblExpiryHint"
        Me.lblExpiryHint.Size = New System.Drawing.Size(297, 18)
        Me.lblExpiryHint.TabIndex = 15
        Me.lblExpiryHint.Text = "Credits expire 12 months from purchase date."
        '
        'cmdBuyCredits
        '
        Me.cmdBuyCredits.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdBuyCredits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuyCredits.Location = New System.Drawing.Point(17, 290)
        Me.cmdBuyCredits.Name = "cmdBuyCredits"
        Me.cmdBuyCredits.ShowTextEffects = False
        Me.cmdBuyCredits.Size = New System.Drawing.Size(160, 28)
        Me.cmdBuyCredits.TabIndex = 16
        Me.cmdBuyCredits.Text = "Buy credits"
        Me.cmdBuyCredits.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lnkViewInvoices
        '
        Me.lnkViewInvoices.AutoSize = True
        Me.lnkViewInvoices.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkViewInvoices.Location = New System.Drawing.Point(46, 480)
        Me.lnkViewInvoices.Name = "lnkViewInvoices"
        Me.lnkViewInvoices.Size = New System.Drawing.Size(123, 20)
        Me.lnkViewInvoices.TabIndex = 17
        Me.lnkViewInvoices.TabStop = True
        Me.lnkViewInvoices.Text = "View all invoices"
        '
        'lblCreditsStatus
        '
        Me.lblCreditsStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblCreditsStatus.Location = New System.Drawing.Point(19, 319)
        Me.lblCreditsStatus.Name = "lblCreditsStatus"
        Me.lblCreditsStatus.Size = New System.Drawing.Size(241, 19)
        Me.lblCreditsStatus.TabIndex = 18
        Me.lblCreditsStatus.Text = "-"
        '
        'lblAiTokensTitle
        '
        Me.lblAiTokensTitle.AutoSize = True
        Me.lblAiTokensTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAiTokensTitle.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblAiTokensTitle.Location = New System.Drawing.Point(17, 351)
        Me.lblAiTokensTitle.Name = "lblAiTokensTitle"
        Me.lblAiTokensTitle.Size = New System.Drawing.Size(152, 25)
        Me.lblAiTokensTitle.TabIndex = 19
        Me.lblAiTokensTitle.Text = "AI Relief Tokens"
        '
        'lblAiTokensLabel
        '
        Me.lblAiTokensLabel.AutoSize = True
        Me.lblAiTokensLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAiTokensLabel.Location = New System.Drawing.Point(19, 380)
        Me.lblAiTokensLabel.Name = "lblAiTokensLabel"
        Me.lblAiTokensLabel.Size = New System.Drawing.Size(98, 15)
        Me.lblAiTokensLabel.TabIndex = 20
        Me.lblAiTokensLabel.Text = "Current balance:"
        '
        'lblAiTokensValue
        '
        Me.lblAiTokensValue.AutoSize = True
        Me.lblAiTokensValue.Location = New System.Drawing.Point(159, 380)
        Me.lblAiTokensValue.Name = "lblAiTokensValue"
        Me.lblAiTokensValue.Size = New System.Drawing.Size(55, 15)
        Me.lblAiTokensValue.TabIndex = 21
        Me.lblAiTokensValue.Text = "(loading)"
        '
        'lblAiTokensHint
        '
        Me.lblAiTokensHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblAiTokensHint.Location = New System.Drawing.Point(19, 400)
        Me.lblAiTokensHint.Name = "lblAiTokensHint"
        Me.lblAiTokensHint.Size = New System.Drawing.Size(340, 20)
        Me.lblAiTokensHint.TabIndex = 22
        Me.lblAiTokensHint.Text = "Tokens expire 12 months after your latest top-up."
        '
        'cmdBuyAiTokens
        '
        Me.cmdBuyAiTokens.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdBuyAiTokens.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuyAiTokens.Location = New System.Drawing.Point(17, 425)
        Me.cmdBuyAiTokens.Name = "cmdBuyAiTokens"
        Me.cmdBuyAiTokens.ShowTextEffects = False
        Me.cmdBuyAiTokens.Size = New System.Drawing.Size(160, 28)
        Me.cmdBuyAiTokens.TabIndex = 23
        Me.cmdBuyAiTokens.Text = "Buy tokens"
        Me.cmdBuyAiTokens.ThemeColor = System.Drawing.Color.LightGreen
        '
        'grpJobNotifications
        '
        Me.grpJobNotifications.Controls.Add(Me.lstJobNotifications)
        Me.grpJobNotifications.Controls.Add(Me.lnkGotoJobs)
        Me.grpJobNotifications.Location = New System.Drawing.Point(368, 62)
        Me.grpJobNotifications.Name = "grpJobNotifications"
        Me.grpJobNotifications.Size = New System.Drawing.Size(440, 396)
        Me.grpJobNotifications.TabIndex = 30
        Me.grpJobNotifications.TabStop = False
        Me.grpJobNotifications.Text = "Jobs needing attention"
        Me.grpJobNotifications.Visible = False
        '
        'lstJobNotifications
        '
        Me.lstJobNotifications.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNotifJob, Me.colNotifClient, Me.colNotifWhen})
        Me.lstJobNotifications.FullRowSelect = True
        Me.lstJobNotifications.HideSelection = False
        Me.lstJobNotifications.Location = New System.Drawing.Point(6, 19)
        Me.lstJobNotifications.MultiSelect = False
        Me.lstJobNotifications.Name = "lstJobNotifications"
        Me.lstJobNotifications.Size = New System.Drawing.Size(428, 341)
        Me.lstJobNotifications.TabIndex = 0
        Me.lstJobNotifications.UseCompatibleStateImageBehavior = False
        Me.lstJobNotifications.View = System.Windows.Forms.View.Details
        '
        'colNotifJob
        '
        Me.colNotifJob.Text = "Job"
        Me.colNotifJob.Width = 153
        '
        'colNotifClient
        '
        Me.colNotifClient.Text = "Client"
        Me.colNotifClient.Width = 150
        '
        'colNotifWhen
        '
        Me.colNotifWhen.Text = "When"
        Me.colNotifWhen.Width = 95
        '
        'lnkGotoJobs
        '
        Me.lnkGotoJobs.AutoSize = True
        Me.lnkGotoJobs.Location = New System.Drawing.Point(7, 366)
        Me.lnkGotoJobs.Name = "lnkGotoJobs"
        Me.lnkGotoJobs.Size = New System.Drawing.Size(133, 15)
        Me.lnkGotoJobs.TabIndex = 1
        Me.lnkGotoJobs.TabStop = True
        Me.lnkGotoJobs.Text = "Open Jobs tab to review"
        '
        'tabGetQuotes
        '
        Me.tabGetQuotes.BackColor = System.Drawing.Color.White
        Me.tabGetQuotes.Controls.Add(Me.cmdPostRequest)
        Me.tabGetQuotes.Controls.Add(Me.cmdDeleteRequest)
        Me.tabGetQuotes.Controls.Add(Me.cmdRefreshQuotes)
        Me.tabGetQuotes.Controls.Add(Me.cmdOpenInBrowser)
        Me.tabGetQuotes.Controls.Add(Me.lstRequests)
        Me.tabGetQuotes.Controls.Add(Me.Panel2)
        Me.tabGetQuotes.Location = New System.Drawing.Point(4, 24)
        Me.tabGetQuotes.Name = "tabGetQuotes"
        Me.tabGetQuotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGetQuotes.Size = New System.Drawing.Size(816, 509)
        Me.tabGetQuotes.TabIndex = 1
        Me.tabGetQuotes.Text = "Get Quotes"
        '
        'cmdPostRequest
        '
        Me.cmdPostRequest.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdPostRequest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPostRequest.Location = New System.Drawing.Point(117, 58)
        Me.cmdPostRequest.Name = "cmdPostRequest"
        Me.cmdPostRequest.ShowTextEffects = False
        Me.cmdPostRequest.Size = New System.Drawing.Size(110, 32)
        Me.cmdPostRequest.TabIndex = 1
        Me.cmdPostRequest.Text = "Post a request"
        Me.cmdPostRequest.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdDeleteRequest
        '
        Me.cmdDeleteRequest.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdDeleteRequest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteRequest.Location = New System.Drawing.Point(231, 58)
        Me.cmdDeleteRequest.Name = "cmdDeleteRequest"
        Me.cmdDeleteRequest.ShowTextEffects = False
        Me.cmdDeleteRequest.Size = New System.Drawing.Size(110, 32)
        Me.cmdDeleteRequest.TabIndex = 2
        Me.cmdDeleteRequest.Text = "Delete request"
        Me.cmdDeleteRequest.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdRefreshQuotes
        '
        Me.cmdRefreshQuotes.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdRefreshQuotes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshQuotes.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshQuotes.Name = "cmdRefreshQuotes"
        Me.cmdRefreshQuotes.ShowTextEffects = False
        Me.cmdRefreshQuotes.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshQuotes.TabIndex = 2
        Me.cmdRefreshQuotes.Text = "Refresh"
        Me.cmdRefreshQuotes.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdOpenInBrowser
        '
        Me.cmdOpenInBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdOpenInBrowser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenInBrowser.Location = New System.Drawing.Point(683, 58)
        Me.cmdOpenInBrowser.Name = "cmdOpenInBrowser"
        Me.cmdOpenInBrowser.ShowTextEffects = False
        Me.cmdOpenInBrowser.Size = New System.Drawing.Size(125, 32)
        Me.cmdOpenInBrowser.TabIndex = 3
        Me.cmdOpenInBrowser.Text = "Open in browser"
        Me.cmdOpenInBrowser.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'lstRequests
        '
        Me.lstRequests.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRequests.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colReqTitle, Me.colReqStatus, Me.colReqResponses, Me.colReqDate})
        Me.lstRequests.FullRowSelect = True
        Me.lstRequests.GridLines = True
        Me.lstRequests.HideSelection = False
        Me.lstRequests.Location = New System.Drawing.Point(9, 100)
        Me.lstRequests.Name = "lstRequests"
        Me.lstRequests.Size = New System.Drawing.Size(798, 403)
        Me.lstRequests.TabIndex = 4
        Me.lstRequests.UseCompatibleStateImageBehavior = False
        Me.lstRequests.View = System.Windows.Forms.View.Details
        '
        'colReqTitle
        '
        Me.colReqTitle.Text = "Title"
        Me.colReqTitle.Width = 350
        '
        'colReqStatus
        '
        Me.colReqStatus.Text = "Status"
        Me.colReqStatus.Width = 100
        '
        'colReqResponses
        '
        Me.colReqResponses.Text = "NDA"
        Me.colReqResponses.Width = 80
        '
        'colReqDate
        '
        Me.colReqDate.Text = "Posted"
        Me.colReqDate.Width = 150
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Controls.Add(Me.lblQuotesHint)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(810, 47)
        Me.Panel2.TabIndex = 32
        '
        'lblQuotesHint
        '
        Me.lblQuotesHint.AutoSize = True
        Me.lblQuotesHint.BackColor = System.Drawing.Color.Transparent
        Me.lblQuotesHint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuotesHint.ForeColor = System.Drawing.Color.Navy
        Me.lblQuotesHint.Location = New System.Drawing.Point(7, 16)
        Me.lblQuotesHint.Name = "lblQuotesHint"
        Me.lblQuotesHint.Size = New System.Drawing.Size(576, 15)
        Me.lblQuotesHint.TabIndex = 0
        Me.lblQuotesHint.Text = "Quote requests you have posted to the SELRODEX marketplace. Click ""Post a request"" " &
    "to add a new one."
        '
        'tabJobs
        '
        Me.tabJobs.Controls.Add(Me.Panel3)
        Me.tabJobs.Controls.Add(Me.chkJobsShowCompleted)
        Me.tabJobs.Controls.Add(Me.chkJobsShowCancelled)
        Me.tabJobs.Controls.Add(Me.cmdRefreshJobs)
        Me.tabJobs.Controls.Add(Me.cmdAddJob)
        Me.tabJobs.Controls.Add(Me.lstJobs)
        Me.tabJobs.Controls.Add(Me.grpJobFiles)
        Me.tabJobs.Controls.Add(Me.grpJobEdit)
        Me.tabJobs.Location = New System.Drawing.Point(4, 24)
        Me.tabJobs.Name = "tabJobs"
        Me.tabJobs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabJobs.Size = New System.Drawing.Size(816, 509)
        Me.tabJobs.TabIndex = 9
        Me.tabJobs.Text = "Jobs"
        Me.tabJobs.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(810, 47)
        Me.Panel3.TabIndex = 33
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(510, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Your work queue. Add jobs with a due date and reminder, clone a previous job to r" &
    "epeat it."
        '
        'chkJobsShowCompleted
        '
        Me.chkJobsShowCompleted.AutoSize = True
        Me.chkJobsShowCompleted.Location = New System.Drawing.Point(237, 64)
        Me.chkJobsShowCompleted.Name = "chkJobsShowCompleted"
        Me.chkJobsShowCompleted.Size = New System.Drawing.Size(85, 19)
        Me.chkJobsShowCompleted.TabIndex = 3
        Me.chkJobsShowCompleted.Text = "Completed"
        Me.chkJobsShowCompleted.UseVisualStyleBackColor = True
        '
        'chkJobsShowCancelled
        '
        Me.chkJobsShowCancelled.AutoSize = True
        Me.chkJobsShowCancelled.Location = New System.Drawing.Point(328, 64)
        Me.chkJobsShowCancelled.Name = "chkJobsShowCancelled"
        Me.chkJobsShowCancelled.Size = New System.Drawing.Size(78, 19)
        Me.chkJobsShowCancelled.TabIndex = 4
        Me.chkJobsShowCancelled.Text = "Cancelled"
        Me.chkJobsShowCancelled.UseVisualStyleBackColor = True
        '
        'cmdRefreshJobs
        '
        Me.cmdRefreshJobs.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdRefreshJobs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshJobs.Location = New System.Drawing.Point(10, 57)
        Me.cmdRefreshJobs.Name = "cmdRefreshJobs"
        Me.cmdRefreshJobs.ShowTextEffects = False
        Me.cmdRefreshJobs.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshJobs.TabIndex = 1
        Me.cmdRefreshJobs.Text = "Refresh"
        Me.cmdRefreshJobs.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddJob
        '
        Me.cmdAddJob.ButtonTheme = SButton.CButton.Themes.Glass
        Me.cmdAddJob.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddJob.Location = New System.Drawing.Point(116, 57)
        Me.cmdAddJob.Name = "cmdAddJob"
        Me.cmdAddJob.ShowTextEffects = False
        Me.cmdAddJob.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddJob.TabIndex = 2
        Me.cmdAddJob.Text = "Add job"
        Me.cmdAddJob.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstJobs
        '
        Me.lstJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colJobName, Me.colJobClient, Me.colJobUnbilled, Me.colJobBilled, Me.colJobTotal, Me.colJobStatus, Me.colJobDue, Me.colJobReminder, Me.colJobPriority})
        Me.lstJobs.FullRowSelect = True
        Me.lstJobs.GridLines = True
        Me.lstJobs.HideSelection = False
        Me.lstJobs.Location = New System.Drawing.Point(10, 97)
        Me.lstJobs.MultiSelect = False
        Me.lstJobs.Name = "lstJobs"
        Me.lstJobs.Size = New System.Drawing.Size(472, 230)
        Me.lstJobs.TabIndex = 5
        Me.lstJobs.UseCompatibleStateImageBehavior = False
        Me.lstJobs.View = System.Windows.Forms.View.Details
        '
        'colJobName
        '
        Me.colJobName.Text = "Job"
        Me.colJobName.Width = 130
        '
        'colJobClient
        '
        Me.colJobClient.Text = "Client"
        Me.colJobClient.Width = 100
        '
        'colJobUnbilled
        '
        Me.colJobUnbilled.Text = "Unbilled"
        Me.colJobUnbilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colJobUnbilled.Width = 70
        '
        'colJobBilled
        '
        Me.colJobBilled.Text = "Billed"
        Me.colJobBilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colJobBilled.Width = 70
        '
        'colJobTotal
        '
        Me.colJobTotal.Text = "Total"
        Me.colJobTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colJobTotal.Width = 70
        '
        'colJobStatus
        '
        Me.colJobStatus.Text = "Status"
        Me.colJobStatus.Width = 70
        '
        'colJobDue
        '
        Me.colJobDue.Text = "Due"
        Me.colJobDue.Width = 75
        '
        'colJobReminder
        '
        Me.colJobReminder.Text = "Remind"
        Me.colJobReminder.Width = 75
        '
        'colJobPriority
        '
        Me.colJobPriority.Text = "Pri"
        Me.colJobPriority.Width = 68
        '
        'grpJobFiles
        '
        Me.grpJobFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpJobFiles.Controls.Add(Me.lstJobFiles)
        Me.grpJobFiles.Controls.Add(Me.cmdJobFileOpen)
        Me.grpJobFiles.Controls.Add(Me.cmdJobFileDownload)
        Me.grpJobFiles.Controls.Add(Me.cmdJobFileOpenFolder)
        Me.grpJobFiles.Location = New System.Drawing.Point(10, 340)
        Me.grpJobFiles.Name = "grpJobFiles"
        Me.grpJobFiles.Size = New System.Drawing.Size(472, 158)
        Me.grpJobFiles.TabIndex = 7
        Me.grpJobFiles.TabStop = False
        Me.grpJobFiles.Text = "Files for this job"
        '
        'lstJobFiles
        '
        Me.lstJobFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstJobFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colJobFileName, Me.colJobFileSize, Me.colJobFileFrom})
        Me.lstJobFiles.FullRowSelect = True
        Me.lstJobFiles.GridLines = True
        Me.lstJobFiles.HideSelection = False
        Me.lstJobFiles.Location = New System.Drawing.Point(10, 22)
        Me.lstJobFiles.MultiSelect = False
        Me.lstJobFiles.Name = "lstJobFiles"
        Me.lstJobFiles.Size = New System.Drawing.Size(330, 126)
        Me.lstJobFiles.TabIndex = 0
        Me.lstJobFiles.UseCompatibleStateImageBehavior = False
        Me.lstJobFiles.View = System.Windows.Forms.View.Details
        '
        'colJobFileName
        '
        Me.colJobFileName.Text = "File"
        Me.colJobFileName.Width = 190
        '
        'colJobFileSize
        '
        Me.colJobFileSize.Text = "Size"
        Me.colJobFileSize.Width = 70
        '
        'colJobFileFrom
        '
        Me.colJobFileFrom.Text = "From"
        '
        'cmdJobFileOpen
        '
        Me.cmdJobFileOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJobFileOpen.Location = New System.Drawing.Point(348, 22)
        Me.cmdJobFileOpen.Name = "cmdJobFileOpen"
        Me.cmdJobFileOpen.Size = New System.Drawing.Size(114, 30)
        Me.cmdJobFileOpen.TabIndex = 1
        Me.cmdJobFileOpen.Text = "Open in Suite"
        Me.cmdJobFileOpen.UseVisualStyleBackColor = True
        '
        'cmdJobFileDownload
        '
        Me.cmdJobFileDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJobFileDownload.Location = New System.Drawing.Point(348, 58)
        Me.cmdJobFileDownload.Name = "cmdJobFileDownload"
        Me.cmdJobFileDownload.Size = New System.Drawing.Size(114, 30)
        Me.cmdJobFileDownload.TabIndex = 2
        Me.cmdJobFileDownload.Text = "Download"
        Me.cmdJobFileDownload.UseVisualStyleBackColor = True
        '
        'cmdJobFileOpenFolder
        '
        Me.cmdJobFileOpenFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJobFileOpenFolder.Location = New System.Drawing.Point(348, 94)
        Me.cmdJobFileOpenFolder.Name = "cmdJobFileOpenFolder"
        Me.cmdJobFileOpenFolder.Size = New System.Drawing.Size(114, 30)
        Me.cmdJobFileOpenFolder.TabIndex = 3
        Me.cmdJobFileOpenFolder.Text = "Open folder"
        Me.cmdJobFileOpenFolder.UseVisualStyleBackColor = True
        '
        'grpJobEdit
        '
        Me.grpJobEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpJobEdit.Controls.Add(Me.lblJobNameLabel)
        Me.grpJobEdit.Controls.Add(Me.txtJobName)
        Me.grpJobEdit.Controls.Add(Me.lblJobClientLabel)
        Me.grpJobEdit.Controls.Add(Me.cboJobClient)
        Me.grpJobEdit.Controls.Add(Me.lblJobDueLabel)
        Me.grpJobEdit.Controls.Add(Me.chkJobHasDue)
        Me.grpJobEdit.Controls.Add(Me.dtpJobDue)
        Me.grpJobEdit.Controls.Add(Me.lblJobReminderLabel)
        Me.grpJobEdit.Controls.Add(Me.chkJobHasReminder)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub


End Class
