Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tabFeedback = New System.Windows.Forms.TabPage()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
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
        Me.tabAccount.Controls.Add(Me.cmdRefreshAccount)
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
        Me.lblEmailLabel.Location = New System.Drawing.Point(18, 112)
        Me.lblEmailLabel.Name = "lblEmailLabel"
        Me.lblEmailLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblEmailLabel.TabIndex = 1
        Me.lblEmailLabel.Text = "Email"
        '
        'lblEmailValue
        '
        Me.lblEmailValue.AutoSize = True
        Me.lblEmailValue.Location = New System.Drawing.Point(158, 112)
        Me.lblEmailValue.Name = "lblEmailValue"
        Me.lblEmailValue.Size = New System.Drawing.Size(55, 15)
        Me.lblEmailValue.TabIndex = 2
        Me.lblEmailValue.Text = "(loading)"
        '
        'lblDisplayLabel
        '
        Me.lblDisplayLabel.AutoSize = True
        Me.lblDisplayLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblDisplayLabel.Location = New System.Drawing.Point(18, 142)
        Me.lblDisplayLabel.Name = "lblDisplayLabel"
        Me.lblDisplayLabel.Size = New System.Drawing.Size(80, 15)
        Me.lblDisplayLabel.TabIndex = 3
        Me.lblDisplayLabel.Text = "Display name"
        '
        'lblDisplayValue
        '
        Me.lblDisplayValue.AutoSize = True
        Me.lblDisplayValue.Location = New System.Drawing.Point(158, 142)
        Me.lblDisplayValue.Name = "lblDisplayValue"
        Me.lblDisplayValue.Size = New System.Drawing.Size(42, 15)
        Me.lblDisplayValue.TabIndex = 4
        Me.lblDisplayValue.Text = "(none)"
        '
        'lblVerifiedLabel
        '
        Me.lblVerifiedLabel.AutoSize = True
        Me.lblVerifiedLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVerifiedLabel.Location = New System.Drawing.Point(18, 172)
        Me.lblVerifiedLabel.Name = "lblVerifiedLabel"
        Me.lblVerifiedLabel.Size = New System.Drawing.Size(83, 15)
        Me.lblVerifiedLabel.TabIndex = 5
        Me.lblVerifiedLabel.Text = "Email verified"
        '
        'lblVerifiedValue
        '
        Me.lblVerifiedValue.AutoSize = True
        Me.lblVerifiedValue.Location = New System.Drawing.Point(158, 172)
        Me.lblVerifiedValue.Name = "lblVerifiedValue"
        Me.lblVerifiedValue.Size = New System.Drawing.Size(12, 15)
        Me.lblVerifiedValue.TabIndex = 6
        Me.lblVerifiedValue.Text = "?"
        '
        'cmdSignOut
        '
        Me.cmdSignOut.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdRefreshAccount.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshAccount.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshAccount.Location = New System.Drawing.Point(14, 64)
        Me.cmdRefreshAccount.Name = "cmdRefreshAccount"
        Me.cmdRefreshAccount.ShowTextEffects = False
        Me.cmdRefreshAccount.Size = New System.Drawing.Size(120, 32)
        Me.cmdRefreshAccount.TabIndex = 8
        Me.cmdRefreshAccount.Text = "Refresh"
        Me.cmdRefreshAccount.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdResendVerify
        '
        Me.cmdResendVerify.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdResendVerify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResendVerify.Location = New System.Drawing.Point(14, 216)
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
        Me.cmdSettings.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdChangePassword.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.lblVerifyStatus.Location = New System.Drawing.Point(18, 192)
        Me.lblVerifyStatus.Name = "lblVerifyStatus"
        Me.lblVerifyStatus.Size = New System.Drawing.Size(331, 18)
        Me.lblVerifyStatus.TabIndex = 10
        '
        'lblPrioritySupportTitle
        '
        Me.lblPrioritySupportTitle.AutoSize = True
        Me.lblPrioritySupportTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrioritySupportTitle.Location = New System.Drawing.Point(16, 276)
        Me.lblPrioritySupportTitle.Name = "lblPrioritySupportTitle"
        Me.lblPrioritySupportTitle.Size = New System.Drawing.Size(232, 25)
        Me.lblPrioritySupportTitle.TabIndex = 12
        Me.lblPrioritySupportTitle.Text = "Priority Support Balance"
        '
        'lblBalanceLabel
        '
        Me.lblBalanceLabel.AutoSize = True
        Me.lblBalanceLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBalanceLabel.Location = New System.Drawing.Point(16, 310)
        Me.lblBalanceLabel.Name = "lblBalanceLabel"
        Me.lblBalanceLabel.Size = New System.Drawing.Size(95, 15)
        Me.lblBalanceLabel.TabIndex = 13
        Me.lblBalanceLabel.Text = "Current balance"
        '
        'lblBalanceValue
        '
        Me.lblBalanceValue.AutoSize = True
        Me.lblBalanceValue.Location = New System.Drawing.Point(156, 310)
        Me.lblBalanceValue.Name = "lblBalanceValue"
        Me.lblBalanceValue.Size = New System.Drawing.Size(55, 15)
        Me.lblBalanceValue.TabIndex = 14
        Me.lblBalanceValue.Text = "(loading)"
        '
        'lblExpiryHint
        '
        Me.lblExpiryHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblExpiryHint.Location = New System.Drawing.Point(16, 332)
        Me.lblExpiryHint.Name = "lblExpiryHint"
        Me.lblExpiryHint.Size = New System.Drawing.Size(297, 18)
        Me.lblExpiryHint.TabIndex = 15
        Me.lblExpiryHint.Text = "Credits expire 12 months from purchase date."
        '
        'cmdBuyCredits
        '
        Me.cmdBuyCredits.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdBuyCredits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuyCredits.Location = New System.Drawing.Point(16, 358)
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
        Me.lnkViewInvoices.Location = New System.Drawing.Point(191, 364)
        Me.lnkViewInvoices.Name = "lnkViewInvoices"
        Me.lnkViewInvoices.Size = New System.Drawing.Size(78, 15)
        Me.lnkViewInvoices.TabIndex = 17
        Me.lnkViewInvoices.TabStop = True
        Me.lnkViewInvoices.Text = "View invoices"
        '
        'lblCreditsStatus
        '
        Me.lblCreditsStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblCreditsStatus.Location = New System.Drawing.Point(21, 398)
        Me.lblCreditsStatus.Name = "lblCreditsStatus"
        Me.lblCreditsStatus.Size = New System.Drawing.Size(241, 19)
        Me.lblCreditsStatus.TabIndex = 18
        Me.lblCreditsStatus.Text = "-"
        '
        'grpJobNotifications
        '
        Me.grpJobNotifications.Controls.Add(Me.lstJobNotifications)
        Me.grpJobNotifications.Controls.Add(Me.lnkGotoJobs)
        Me.grpJobNotifications.Location = New System.Drawing.Point(366, 62)
        Me.grpJobNotifications.Name = "grpJobNotifications"
        Me.grpJobNotifications.Size = New System.Drawing.Size(442, 396)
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
        Me.lstJobNotifications.Location = New System.Drawing.Point(10, 22)
        Me.lstJobNotifications.MultiSelect = False
        Me.lstJobNotifications.Name = "lstJobNotifications"
        Me.lstJobNotifications.Size = New System.Drawing.Size(426, 341)
        Me.lstJobNotifications.TabIndex = 0
        Me.lstJobNotifications.UseCompatibleStateImageBehavior = False
        Me.lstJobNotifications.View = System.Windows.Forms.View.Details
        '
        'colNotifJob
        '
        Me.colNotifJob.Text = "Job"
        Me.colNotifJob.Width = 158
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
        Me.cmdPostRequest.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdDeleteRequest.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdRefreshQuotes.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.lblQuotesHint.Text = "Quote requests you have posted to the SELRODEX marketplace. Click ""Post a request"" to" &
    " add a new one."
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
        Me.Label1.Text = "Your work queue. Add jobs with a due date and reminder, clone a previous job to re" &
    "peat it."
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
        Me.cmdRefreshJobs.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.cmdAddJob.ButtonTheme = SButton.CButton.Themes.Flat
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
        Me.grpJobEdit.Controls.Add(Me.dtpJobReminder)
        Me.grpJobEdit.Controls.Add(Me.lblJobReminderOr)
        Me.grpJobEdit.Controls.Add(Me.lblJobReminderOffsetLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobReminderOffset)
        Me.grpJobEdit.Controls.Add(Me.lblJobPriorityLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobPriority)
        Me.grpJobEdit.Controls.Add(Me.lblJobRateLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobRate)
        Me.grpJobEdit.Controls.Add(Me.lblJobNotesLabel)
        Me.grpJobEdit.Controls.Add(Me.txtJobNotes)
        Me.grpJobEdit.Controls.Add(Me.cmdJobSave)
        Me.grpJobEdit.Controls.Add(Me.cmdJobClone)
        Me.grpJobEdit.Controls.Add(Me.cmdJobCancel)
        Me.grpJobEdit.Controls.Add(Me.lblJobEditStatus)
        Me.grpJobEdit.Controls.Add(Me.cmdJobComplete)
        Me.grpJobEdit.Controls.Add(Me.cmdJobReopen)
        Me.grpJobEdit.Location = New System.Drawing.Point(488, 87)
        Me.grpJobEdit.Name = "grpJobEdit"
        Me.grpJobEdit.Size = New System.Drawing.Size(322, 416)
        Me.grpJobEdit.TabIndex = 6
        Me.grpJobEdit.TabStop = False
        Me.grpJobEdit.Text = "Job details"
        '
        'lblJobNameLabel
        '
        Me.lblJobNameLabel.AutoSize = True
        Me.lblJobNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobNameLabel.Location = New System.Drawing.Point(10, 21)
        Me.lblJobNameLabel.Name = "lblJobNameLabel"
        Me.lblJobNameLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblJobNameLabel.TabIndex = 0
        Me.lblJobNameLabel.Text = "Name"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(10, 39)
        Me.txtJobName.MaxLength = 200
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(300, 23)
        Me.txtJobName.TabIndex = 1
        '
        'lblJobClientLabel
        '
        Me.lblJobClientLabel.AutoSize = True
        Me.lblJobClientLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobClientLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobClientLabel.Location = New System.Drawing.Point(10, 67)
        Me.lblJobClientLabel.Name = "lblJobClientLabel"
        Me.lblJobClientLabel.Size = New System.Drawing.Size(39, 15)
        Me.lblJobClientLabel.TabIndex = 2
        Me.lblJobClientLabel.Text = "Client"
        '
        'cboJobClient
        '
        Me.cboJobClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobClient.FormattingEnabled = True
        Me.cboJobClient.Location = New System.Drawing.Point(10, 85)
        Me.cboJobClient.Name = "cboJobClient"
        Me.cboJobClient.Size = New System.Drawing.Size(300, 23)
        Me.cboJobClient.TabIndex = 3
        '
        'lblJobDueLabel
        '
        Me.lblJobDueLabel.AutoSize = True
        Me.lblJobDueLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobDueLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobDueLabel.Location = New System.Drawing.Point(10, 119)
        Me.lblJobDueLabel.Name = "lblJobDueLabel"
        Me.lblJobDueLabel.Size = New System.Drawing.Size(30, 15)
        Me.lblJobDueLabel.TabIndex = 4
        Me.lblJobDueLabel.Text = "Due"
        '
        'chkJobHasDue
        '
        Me.chkJobHasDue.AutoSize = True
        Me.chkJobHasDue.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJobHasDue.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkJobHasDue.Location = New System.Drawing.Point(13, 137)
        Me.chkJobHasDue.Name = "chkJobHasDue"
        Me.chkJobHasDue.Size = New System.Drawing.Size(43, 19)
        Me.chkJobHasDue.TabIndex = 5
        Me.chkJobHasDue.Text = "set"
        Me.chkJobHasDue.UseVisualStyleBackColor = True
        '
        'dtpJobDue
        '
        Me.dtpJobDue.CustomFormat = "ddd dd MMM yyyy"
        Me.dtpJobDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpJobDue.Location = New System.Drawing.Point(60, 137)
        Me.dtpJobDue.Name = "dtpJobDue"
        Me.dtpJobDue.Size = New System.Drawing.Size(205, 23)
        Me.dtpJobDue.TabIndex = 6
        '
        'lblJobReminderLabel
        '
        Me.lblJobReminderLabel.AutoSize = True
        Me.lblJobReminderLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobReminderLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobReminderLabel.Location = New System.Drawing.Point(10, 167)
        Me.lblJobReminderLabel.Name = "lblJobReminderLabel"
        Me.lblJobReminderLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblJobReminderLabel.TabIndex = 7
        Me.lblJobReminderLabel.Text = "Reminder"
        '
        'chkJobHasReminder
        '
        Me.chkJobHasReminder.AutoSize = True
        Me.chkJobHasReminder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJobHasReminder.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkJobHasReminder.Location = New System.Drawing.Point(13, 190)
        Me.chkJobHasReminder.Name = "chkJobHasReminder"
        Me.chkJobHasReminder.Size = New System.Drawing.Size(43, 19)
        Me.chkJobHasReminder.TabIndex = 8
        Me.chkJobHasReminder.Text = "set"
        Me.chkJobHasReminder.UseVisualStyleBackColor = True
        '
        'dtpJobReminder
        '
        Me.dtpJobReminder.CustomFormat = "ddd dd MMM yyyy HH:mm"
        Me.dtpJobReminder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpJobReminder.Location = New System.Drawing.Point(60, 189)
        Me.dtpJobReminder.Name = "dtpJobReminder"
        Me.dtpJobReminder.Size = New System.Drawing.Size(205, 23)
        Me.dtpJobReminder.TabIndex = 9
        '
        'lblJobReminderOr
        '
        Me.lblJobReminderOr.AutoSize = True
        Me.lblJobReminderOr.ForeColor = System.Drawing.Color.DimGray
        Me.lblJobReminderOr.Location = New System.Drawing.Point(10, 217)
        Me.lblJobReminderOr.Name = "lblJobReminderOr"
        Me.lblJobReminderOr.Size = New System.Drawing.Size(166, 15)
        Me.lblJobReminderOr.TabIndex = 10
        Me.lblJobReminderOr.Text = "OR remind N days before due:"
        '
        'lblJobReminderOffsetLabel
        '
        Me.lblJobReminderOffsetLabel.AutoSize = True
        Me.lblJobReminderOffsetLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobReminderOffsetLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobReminderOffsetLabel.Location = New System.Drawing.Point(10, 241)
        Me.lblJobReminderOffsetLabel.Name = "lblJobReminderOffsetLabel"
        Me.lblJobReminderOffsetLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblJobReminderOffsetLabel.TabIndex = 11
        Me.lblJobReminderOffsetLabel.Text = "Days:"
        '
        'numJobReminderOffset
        '
        Me.numJobReminderOffset.Location = New System.Drawing.Point(50, 239)
        Me.numJobReminderOffset.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.numJobReminderOffset.Name = "numJobReminderOffset"
        Me.numJobReminderOffset.Size = New System.Drawing.Size(60, 23)
        Me.numJobReminderOffset.TabIndex = 12
        '
        'lblJobPriorityLabel
        '
        Me.lblJobPriorityLabel.AutoSize = True
        Me.lblJobPriorityLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobPriorityLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobPriorityLabel.Location = New System.Drawing.Point(135, 241)
        Me.lblJobPriorityLabel.Name = "lblJobPriorityLabel"
        Me.lblJobPriorityLabel.Size = New System.Drawing.Size(51, 15)
        Me.lblJobPriorityLabel.TabIndex = 13
        Me.lblJobPriorityLabel.Text = "Priority:"
        '
        'numJobPriority
        '
        Me.numJobPriority.Location = New System.Drawing.Point(190, 239)
        Me.numJobPriority.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numJobPriority.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numJobPriority.Name = "numJobPriority"
        Me.numJobPriority.Size = New System.Drawing.Size(60, 23)
        Me.numJobPriority.TabIndex = 14
        '
        'lblJobRateLabel
        '
        Me.lblJobRateLabel.AutoSize = True
        Me.lblJobRateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobRateLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobRateLabel.Location = New System.Drawing.Point(10, 279)
        Me.lblJobRateLabel.Name = "lblJobRateLabel"
        Me.lblJobRateLabel.Size = New System.Drawing.Size(91, 15)
        Me.lblJobRateLabel.TabIndex = 15
        Me.lblJobRateLabel.Text = "Rate ($ / hour):"
        '
        'numJobRate
        '
        Me.numJobRate.DecimalPlaces = 2
        Me.numJobRate.Location = New System.Drawing.Point(108, 277)
        Me.numJobRate.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numJobRate.Name = "numJobRate"
        Me.numJobRate.Size = New System.Drawing.Size(90, 23)
        Me.numJobRate.TabIndex = 16
        '
        'lblJobNotesLabel
        '
        Me.lblJobNotesLabel.AutoSize = True
        Me.lblJobNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobNotesLabel.Location = New System.Drawing.Point(10, 305)
        Me.lblJobNotesLabel.Name = "lblJobNotesLabel"
        Me.lblJobNotesLabel.Size = New System.Drawing.Size(43, 15)
        Me.lblJobNotesLabel.TabIndex = 17
        Me.lblJobNotesLabel.Text = "Notes:"
        '
        'txtJobNotes
        '
        Me.txtJobNotes.Location = New System.Drawing.Point(10, 323)
        Me.txtJobNotes.Multiline = True
        Me.txtJobNotes.Name = "txtJobNotes"
        Me.txtJobNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtJobNotes.Size = New System.Drawing.Size(300, 50)
        Me.txtJobNotes.TabIndex = 18
        '
        'cmdJobSave
        '
        Me.cmdJobSave.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdJobSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobSave.Location = New System.Drawing.Point(10, 381)
        Me.cmdJobSave.Name = "cmdJobSave"
        Me.cmdJobSave.ShowTextEffects = False
        Me.cmdJobSave.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobSave.TabIndex = 19
        Me.cmdJobSave.Text = "Save"
        Me.cmdJobSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdJobClone
        '
        Me.cmdJobClone.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdJobClone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobClone.Location = New System.Drawing.Point(85, 381)
        Me.cmdJobClone.Name = "cmdJobClone"
        Me.cmdJobClone.ShowTextEffects = False
        Me.cmdJobClone.Size = New System.Drawing.Size(60, 28)
        Me.cmdJobClone.TabIndex = 20
        Me.cmdJobClone.Text = "Clone"
        Me.cmdJobClone.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdJobCancel
        '
        Me.cmdJobCancel.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdJobCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobCancel.Location = New System.Drawing.Point(225, 381)
        Me.cmdJobCancel.Name = "cmdJobCancel"
        Me.cmdJobCancel.ShowTextEffects = False
        Me.cmdJobCancel.Size = New System.Drawing.Size(80, 28)
        Me.cmdJobCancel.TabIndex = 23
        Me.cmdJobCancel.Text = "Cancel"
        Me.cmdJobCancel.ThemeColor = System.Drawing.Color.LightCoral
        '
        'lblJobEditStatus
        '
        Me.lblJobEditStatus.AutoSize = True
        Me.lblJobEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblJobEditStatus.Location = New System.Drawing.Point(10, 403)
        Me.lblJobEditStatus.Name = "lblJobEditStatus"
        Me.lblJobEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblJobEditStatus.TabIndex = 24
        '
        'cmdJobComplete
        '
        Me.cmdJobComplete.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdJobComplete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobComplete.Location = New System.Drawing.Point(150, 381)
        Me.cmdJobComplete.Name = "cmdJobComplete"
        Me.cmdJobComplete.ShowTextEffects = False
        Me.cmdJobComplete.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobComplete.TabIndex = 21
        Me.cmdJobComplete.Text = "Complete"
        Me.cmdJobComplete.ThemeColor = System.Drawing.Color.LightYellow
        '
        'cmdJobReopen
        '
        Me.cmdJobReopen.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdJobReopen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobReopen.Location = New System.Drawing.Point(150, 382)
        Me.cmdJobReopen.Name = "cmdJobReopen"
        Me.cmdJobReopen.ShowTextEffects = False
        Me.cmdJobReopen.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobReopen.TabIndex = 22
        Me.cmdJobReopen.Text = "Reopen"
        Me.cmdJobReopen.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdJobReopen.Visible = False
        '
        'tabClients
        '
        Me.tabClients.Controls.Add(Me.cmdClientsOpenInBrowser)
        Me.tabClients.Controls.Add(Me.Panel4)
        Me.tabClients.Controls.Add(Me.chkClientsShowArchived)
        Me.tabClients.Controls.Add(Me.cmdRefreshClients)
        Me.tabClients.Controls.Add(Me.cmdAddClient)
        Me.tabClients.Controls.Add(Me.lstClients)
        Me.tabClients.Controls.Add(Me.grpClientEdit)
        Me.tabClients.Location = New System.Drawing.Point(4, 24)
        Me.tabClients.Name = "tabClients"
        Me.tabClients.Padding = New System.Windows.Forms.Padding(3)
        Me.tabClients.Size = New System.Drawing.Size(816, 509)
        Me.tabClients.TabIndex = 2
        Me.tabClients.Text = "Clients"
        Me.tabClients.UseVisualStyleBackColor = True
        '
        'cmdClientsOpenInBrowser
        '
        Me.cmdClientsOpenInBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClientsOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdClientsOpenInBrowser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientsOpenInBrowser.Location = New System.Drawing.Point(681, 58)
        Me.cmdClientsOpenInBrowser.Name = "cmdClientsOpenInBrowser"
        Me.cmdClientsOpenInBrowser.ShowTextEffects = False
        Me.cmdClientsOpenInBrowser.Size = New System.Drawing.Size(125, 32)
        Me.cmdClientsOpenInBrowser.TabIndex = 4
        Me.cmdClientsOpenInBrowser.Text = "Open in browser"
        Me.cmdClientsOpenInBrowser.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(810, 47)
        Me.Panel4.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(7, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(458, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Customers you bill work to. Full add / edit / archive flow lives on the web for n" &
    "ow."
        '
        'chkClientsShowArchived
        '
        Me.chkClientsShowArchived.AutoSize = True
        Me.chkClientsShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkClientsShowArchived.Name = "chkClientsShowArchived"
        Me.chkClientsShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkClientsShowArchived.TabIndex = 3
        Me.chkClientsShowArchived.Text = "Show archived"
        Me.chkClientsShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshClients
        '
        Me.cmdRefreshClients.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshClients.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshClients.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshClients.Name = "cmdRefreshClients"
        Me.cmdRefreshClients.ShowTextEffects = False
        Me.cmdRefreshClients.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshClients.TabIndex = 1
        Me.cmdRefreshClients.Text = "Refresh"
        Me.cmdRefreshClients.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddClient
        '
        Me.cmdAddClient.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdAddClient.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddClient.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddClient.Name = "cmdAddClient"
        Me.cmdAddClient.ShowTextEffects = False
        Me.cmdAddClient.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddClient.TabIndex = 2
        Me.cmdAddClient.Text = "Add client"
        Me.cmdAddClient.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstClients
        '
        Me.lstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstClients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCliName, Me.colCliUnbilled, Me.colCliBilled, Me.colCliTotal, Me.colCliCompany, Me.colCliEmail})
        Me.lstClients.FullRowSelect = True
        Me.lstClients.GridLines = True
        Me.lstClients.HideSelection = False
        Me.lstClients.Location = New System.Drawing.Point(10, 100)
        Me.lstClients.MultiSelect = False
        Me.lstClients.Name = "lstClients"
        Me.lstClients.Size = New System.Drawing.Size(371, 400)
        Me.lstClients.TabIndex = 2
        Me.lstClients.UseCompatibleStateImageBehavior = False
        Me.lstClients.View = System.Windows.Forms.View.Details
        '
        'colCliName
        '
        Me.colCliName.Text = "Client"
        Me.colCliName.Width = 140
        '
        'colCliUnbilled
        '
        Me.colCliUnbilled.Text = "Unbilled"
        Me.colCliUnbilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliUnbilled.Width = 70
        '
        'colCliBilled
        '
        Me.colCliBilled.Text = "Billed"
        Me.colCliBilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliBilled.Width = 70
        '
        'colCliTotal
        '
        Me.colCliTotal.Text = "Total"
        Me.colCliTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliTotal.Width = 70
        '
        'colCliCompany
        '
        Me.colCliCompany.Text = "Company"
        Me.colCliCompany.Width = 150
        '
        'colCliEmail
        '
        Me.colCliEmail.Text = "Email"
        Me.colCliEmail.Width = 170
        '
        'grpClientEdit
        '
        Me.grpClientEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpClientEdit.Controls.Add(Me.panClientEditScroll)
        Me.grpClientEdit.Location = New System.Drawing.Point(387, 93)
        Me.grpClientEdit.Name = "grpClientEdit"
        Me.grpClientEdit.Size = New System.Drawing.Size(422, 408)
        Me.grpClientEdit.TabIndex = 6
        Me.grpClientEdit.TabStop = False
        Me.grpClientEdit.Text = "Client details"
        '
        'panClientEditScroll
        '
        Me.panClientEditScroll.AutoScroll = True
        Me.panClientEditScroll.Controls.Add(Me.lblClientNameLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientName)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCompanyLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCompany)
        Me.panClientEditScroll.Controls.Add(Me.lblClientContactLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientContact)
        Me.panClientEditScroll.Controls.Add(Me.lblClientEmailLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientEmail)
        Me.panClientEditScroll.Controls.Add(Me.lblClientPhoneLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientPhone)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAbnLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAbn)
        Me.panClientEditScroll.Controls.Add(Me.lblClientTaxesLabel)
        Me.panClientEditScroll.Controls.Add(Me.chkClientTaxes)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAddressLine1Label)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAddressLine1)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAddressLine2Label)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAddressLine2)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCityLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCity)
        Me.panClientEditScroll.Controls.Add(Me.lblClientStateLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientState)
        Me.panClientEditScroll.Controls.Add(Me.lblClientPostalCodeLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientPostalCode)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCountryLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCountry)
        Me.panClientEditScroll.Controls.Add(Me.lblClientNotesLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientNotes)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientSave)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientArchive)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientRestore)
        Me.panClientEditScroll.Controls.Add(Me.lblClientEditStatus)
        Me.panClientEditScroll.Controls.Add(Me.panClientEditBottomSpacer)
        Me.panClientEditScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panClientEditScroll.Location = New System.Drawing.Point(3, 19)
        Me.panClientEditScroll.Name = "panClientEditScroll"
        Me.panClientEditScroll.Size = New System.Drawing.Size(416, 386)
        Me.panClientEditScroll.TabIndex = 0
        '
        'lblClientNameLabel
        '
        Me.lblClientNameLabel.AutoSize = True
        Me.lblClientNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientNameLabel.Location = New System.Drawing.Point(10, 22)
        Me.lblClientNameLabel.Name = "lblClientNameLabel"
        Me.lblClientNameLabel.Size = New System.Drawing.Size(88, 15)
        Me.lblClientNameLabel.TabIndex = 0
        Me.lblClientNameLabel.Text = "Display name *"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(10, 40)
        Me.txtClientName.MaxLength = 200
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(300, 23)
        Me.txtClientName.TabIndex = 1
        '
        'lblClientCompanyLabel
        '
        Me.lblClientCompanyLabel.AutoSize = True
        Me.lblClientCompanyLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCompanyLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCompanyLabel.Location = New System.Drawing.Point(10, 70)
        Me.lblClientCompanyLabel.Name = "lblClientCompanyLabel"
        Me.lblClientCompanyLabel.Size = New System.Drawing.Size(58, 15)
        Me.lblClientCompanyLabel.TabIndex = 2
        Me.lblClientCompanyLabel.Text = "Company"
        '
        'txtClientCompany
        '
        Me.txtClientCompany.Location = New System.Drawing.Point(10, 88)
        Me.txtClientCompany.MaxLength = 200
        Me.txtClientCompany.Name = "txtClientCompany"
        Me.txtClientCompany.Size = New System.Drawing.Size(300, 23)
        Me.txtClientCompany.TabIndex = 3
        '
        'lblClientContactLabel
        '
        Me.lblClientContactLabel.AutoSize = True
        Me.lblClientContactLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientContactLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientContactLabel.Location = New System.Drawing.Point(10, 118)
        Me.lblClientContactLabel.Name = "lblClientContactLabel"
        Me.lblClientContactLabel.Size = New System.Drawing.Size(91, 15)
        Me.lblClientContactLabel.TabIndex = 4
        Me.lblClientContactLabel.Text = "Contact person"
        '
        'txtClientContact
        '
        Me.txtClientContact.Location = New System.Drawing.Point(10, 136)
        Me.txtClientContact.MaxLength = 160
        Me.txtClientContact.Name = "txtClientContact"
        Me.txtClientContact.Size = New System.Drawing.Size(300, 23)
        Me.txtClientContact.TabIndex = 5
        '
        'lblClientEmailLabel
        '
        Me.lblClientEmailLabel.AutoSize = True
        Me.lblClientEmailLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientEmailLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientEmailLabel.Location = New System.Drawing.Point(10, 166)
        Me.lblClientEmailLabel.Name = "lblClientEmailLabel"
        Me.lblClientEmailLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblClientEmailLabel.TabIndex = 6
        Me.lblClientEmailLabel.Text = "Email"
        '
        'txtClientEmail
        '
        Me.txtClientEmail.Location = New System.Drawing.Point(10, 184)
        Me.txtClientEmail.MaxLength = 254
        Me.txtClientEmail.Name = "txtClientEmail"
        Me.txtClientEmail.Size = New System.Drawing.Size(300, 23)
        Me.txtClientEmail.TabIndex = 7
        '
        'lblClientPhoneLabel
        '
        Me.lblClientPhoneLabel.AutoSize = True
        Me.lblClientPhoneLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientPhoneLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientPhoneLabel.Location = New System.Drawing.Point(10, 214)
        Me.lblClientPhoneLabel.Name = "lblClientPhoneLabel"
        Me.lblClientPhoneLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblClientPhoneLabel.TabIndex = 8
        Me.lblClientPhoneLabel.Text = "Phone"
        '
        'txtClientPhone
        '
        Me.txtClientPhone.Location = New System.Drawing.Point(10, 232)
        Me.txtClientPhone.MaxLength = 64
        Me.txtClientPhone.Name = "txtClientPhone"
        Me.txtClientPhone.Size = New System.Drawing.Size(300, 23)
        Me.txtClientPhone.TabIndex = 9
        '
        'lblClientAbnLabel
        '
        Me.lblClientAbnLabel.AutoSize = True
        Me.lblClientAbnLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAbnLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAbnLabel.Location = New System.Drawing.Point(10, 262)
        Me.lblClientAbnLabel.Name = "lblClientAbnLabel"
        Me.lblClientAbnLabel.Size = New System.Drawing.Size(137, 15)
        Me.lblClientAbnLabel.TabIndex = 10
        Me.lblClientAbnLabel.Text = "ABN / Business number"
        '
        'txtClientAbn
        '
        Me.txtClientAbn.Location = New System.Drawing.Point(10, 280)
        Me.txtClientAbn.MaxLength = 32
        Me.txtClientAbn.Name = "txtClientAbn"
        Me.txtClientAbn.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAbn.TabIndex = 11
        '
        'lblClientTaxesLabel
        '
        Me.lblClientTaxesLabel.AutoSize = True
        Me.lblClientTaxesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientTaxesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientTaxesLabel.Location = New System.Drawing.Point(10, 310)
        Me.lblClientTaxesLabel.Name = "lblClientTaxesLabel"
        Me.lblClientTaxesLabel.Size = New System.Drawing.Size(97, 15)
        Me.lblClientTaxesLabel.TabIndex = 12
        Me.lblClientTaxesLabel.Text = "Applicable taxes"
        '
        'chkClientTaxes
        '
        Me.chkClientTaxes.CheckOnClick = True
        Me.chkClientTaxes.FormattingEnabled = True
        Me.chkClientTaxes.IntegralHeight = False
        Me.chkClientTaxes.Location = New System.Drawing.Point(10, 328)
        Me.chkClientTaxes.Name = "chkClientTaxes"
        Me.chkClientTaxes.Size = New System.Drawing.Size(380, 90)
        Me.chkClientTaxes.TabIndex = 13
        '
        'lblClientAddressLine1Label
        '
        Me.lblClientAddressLine1Label.AutoSize = True
        Me.lblClientAddressLine1Label.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAddressLine1Label.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAddressLine1Label.Location = New System.Drawing.Point(10, 425)
        Me.lblClientAddressLine1Label.Name = "lblClientAddressLine1Label"
        Me.lblClientAddressLine1Label.Size = New System.Drawing.Size(84, 15)
        Me.lblClientAddressLine1Label.TabIndex = 14
        Me.lblClientAddressLine1Label.Text = "Address line 1"
        '
        'txtClientAddressLine1
        '
        Me.txtClientAddressLine1.Location = New System.Drawing.Point(10, 443)
        Me.txtClientAddressLine1.MaxLength = 255
        Me.txtClientAddressLine1.Name = "txtClientAddressLine1"
        Me.txtClientAddressLine1.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAddressLine1.TabIndex = 15
        '
        'lblClientAddressLine2Label
        '
        Me.lblClientAddressLine2Label.AutoSize = True
        Me.lblClientAddressLine2Label.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAddressLine2Label.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAddressLine2Label.Location = New System.Drawing.Point(10, 473)
        Me.lblClientAddressLine2Label.Name = "lblClientAddressLine2Label"
        Me.lblClientAddressLine2Label.Size = New System.Drawing.Size(84, 15)
        Me.lblClientAddressLine2Label.TabIndex = 16
        Me.lblClientAddressLine2Label.Text = "Address line 2"
        '
        'txtClientAddressLine2
        '
        Me.txtClientAddressLine2.Location = New System.Drawing.Point(10, 491)
        Me.txtClientAddressLine2.MaxLength = 255
        Me.txtClientAddressLine2.Name = "txtClientAddressLine2"
        Me.txtClientAddressLine2.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAddressLine2.TabIndex = 17
        '
        'lblClientCityLabel
        '
        Me.lblClientCityLabel.AutoSize = True
        Me.lblClientCityLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCityLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCityLabel.Location = New System.Drawing.Point(10, 521)
        Me.lblClientCityLabel.Name = "lblClientCityLabel"
        Me.lblClientCityLabel.Size = New System.Drawing.Size(28, 15)
        Me.lblClientCityLabel.TabIndex = 18
        Me.lblClientCityLabel.Text = "City"
        '
        'txtClientCity
        '
        Me.txtClientCity.Location = New System.Drawing.Point(10, 539)
        Me.txtClientCity.MaxLength = 120
        Me.txtClientCity.Name = "txtClientCity"
        Me.txtClientCity.Size = New System.Drawing.Size(175, 23)
        Me.txtClientCity.TabIndex = 19
        '
        'lblClientStateLabel
        '
        Me.lblClientStateLabel.AutoSize = True
        Me.lblClientStateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientStateLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientStateLabel.Location = New System.Drawing.Point(195, 521)
        Me.lblClientStateLabel.Name = "lblClientStateLabel"
        Me.lblClientStateLabel.Size = New System.Drawing.Size(97, 15)
        Me.lblClientStateLabel.TabIndex = 20
        Me.lblClientStateLabel.Text = "State / Province"
        '
        'txtClientState
        '
        Me.txtClientState.Location = New System.Drawing.Point(195, 539)
        Me.txtClientState.MaxLength = 120
        Me.txtClientState.Name = "txtClientState"
        Me.txtClientState.Size = New System.Drawing.Size(115, 23)
        Me.txtClientState.TabIndex = 21
        '
        'lblClientPostalCodeLabel
        '
        Me.lblClientPostalCodeLabel.AutoSize = True
        Me.lblClientPostalCodeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientPostalCodeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientPostalCodeLabel.Location = New System.Drawing.Point(10, 569)
        Me.lblClientPostalCodeLabel.Name = "lblClientPostalCodeLabel"
        Me.lblClientPostalCodeLabel.Size = New System.Drawing.Size(70, 15)
        Me.lblClientPostalCodeLabel.TabIndex = 22
        Me.lblClientPostalCodeLabel.Text = "Postal code"
        '
        'txtClientPostalCode
        '
        Me.txtClientPostalCode.Location = New System.Drawing.Point(10, 587)
        Me.txtClientPostalCode.MaxLength = 32
        Me.txtClientPostalCode.Name = "txtClientPostalCode"
        Me.txtClientPostalCode.Size = New System.Drawing.Size(95, 23)
        Me.txtClientPostalCode.TabIndex = 23
        '
        'lblClientCountryLabel
        '
        Me.lblClientCountryLabel.AutoSize = True
        Me.lblClientCountryLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCountryLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCountryLabel.Location = New System.Drawing.Point(115, 569)
        Me.lblClientCountryLabel.Name = "lblClientCountryLabel"
        Me.lblClientCountryLabel.Size = New System.Drawing.Size(51, 15)
        Me.lblClientCountryLabel.TabIndex = 24
        Me.lblClientCountryLabel.Text = "Country"
        '
        'txtClientCountry
        '
        Me.txtClientCountry.Location = New System.Drawing.Point(115, 587)
        Me.txtClientCountry.MaxLength = 120
        Me.txtClientCountry.Name = "txtClientCountry"
        Me.txtClientCountry.Size = New System.Drawing.Size(195, 23)
        Me.txtClientCountry.TabIndex = 25
        '
        'lblClientNotesLabel
        '
        Me.lblClientNotesLabel.AutoSize = True
        Me.lblClientNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientNotesLabel.Location = New System.Drawing.Point(10, 617)
        Me.lblClientNotesLabel.Name = "lblClientNotesLabel"
        Me.lblClientNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblClientNotesLabel.TabIndex = 26
        Me.lblClientNotesLabel.Text = "Notes"
        '
        'txtClientNotes
        '
        Me.txtClientNotes.Location = New System.Drawing.Point(10, 635)
        Me.txtClientNotes.Multiline = True
        Me.txtClientNotes.Name = "txtClientNotes"
        Me.txtClientNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtClientNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtClientNotes.TabIndex = 27
        '
        'cmdClientSave
        '
        Me.cmdClientSave.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdClientSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientSave.Location = New System.Drawing.Point(10, 715)
        Me.cmdClientSave.Name = "cmdClientSave"
        Me.cmdClientSave.ShowTextEffects = False
        Me.cmdClientSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdClientSave.TabIndex = 28
        Me.cmdClientSave.Text = "Save"
        Me.cmdClientSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdClientArchive
        '
        Me.cmdClientArchive.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdClientArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientArchive.Location = New System.Drawing.Point(95, 715)
        Me.cmdClientArchive.Name = "cmdClientArchive"
        Me.cmdClientArchive.ShowTextEffects = False
        Me.cmdClientArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdClientArchive.TabIndex = 29
        Me.cmdClientArchive.Text = "Archive"
        Me.cmdClientArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdClientRestore
        '
        Me.cmdClientRestore.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdClientRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientRestore.Location = New System.Drawing.Point(95, 715)
        Me.cmdClientRestore.Name = "cmdClientRestore"
        Me.cmdClientRestore.ShowTextEffects = False
        Me.cmdClientRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdClientRestore.TabIndex = 30
        Me.cmdClientRestore.Text = "Restore"
        Me.cmdClientRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdClientRestore.Visible = False
        '
        'lblClientEditStatus
        '
        Me.lblClientEditStatus.AutoSize = True
        Me.lblClientEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblClientEditStatus.Location = New System.Drawing.Point(10, 755)
        Me.lblClientEditStatus.Name = "lblClientEditStatus"
        Me.lblClientEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblClientEditStatus.TabIndex = 31
        '
        'panClientEditBottomSpacer
        '
        Me.panClientEditBottomSpacer.Location = New System.Drawing.Point(10, 734)
        Me.panClientEditBottomSpacer.Name = "panClientEditBottomSpacer"
        Me.panClientEditBottomSpacer.Size = New System.Drawing.Size(300, 24)
        Me.panClientEditBottomSpacer.TabIndex = 32
        '
        'tabStock
        '
        Me.tabStock.Controls.Add(Me.Panel5)
        Me.tabStock.Controls.Add(Me.chkStockShowArchived)
        Me.tabStock.Controls.Add(Me.cmdRefreshStock)
        Me.tabStock.Controls.Add(Me.cmdAddStock)
        Me.tabStock.Controls.Add(Me.lstStock)
        Me.tabStock.Controls.Add(Me.grpStockEdit)
        Me.tabStock.Location = New System.Drawing.Point(4, 24)
        Me.tabStock.Name = "tabStock"
        Me.tabStock.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStock.Size = New System.Drawing.Size(816, 509)
        Me.tabStock.TabIndex = 3
        Me.tabStock.Text = "Stock"
        Me.tabStock.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(810, 47)
        Me.Panel5.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(7, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(435, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Materials and consumables in your inventory. Adjust qty on the web for now."
        '
        'chkStockShowArchived
        '
        Me.chkStockShowArchived.AutoSize = True
        Me.chkStockShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkStockShowArchived.Name = "chkStockShowArchived"
        Me.chkStockShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkStockShowArchived.TabIndex = 3
        Me.chkStockShowArchived.Text = "Show archived"
        Me.chkStockShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshStock
        '
        Me.cmdRefreshStock.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshStock.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshStock.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshStock.Name = "cmdRefreshStock"
        Me.cmdRefreshStock.ShowTextEffects = False
        Me.cmdRefreshStock.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshStock.TabIndex = 1
        Me.cmdRefreshStock.Text = "Refresh"
        Me.cmdRefreshStock.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddStock
        '
        Me.cmdAddStock.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdAddStock.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddStock.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddStock.Name = "cmdAddStock"
        Me.cmdAddStock.ShowTextEffects = False
        Me.cmdAddStock.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddStock.TabIndex = 2
        Me.cmdAddStock.Text = "Add item"
        Me.cmdAddStock.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstStock
        '
        Me.lstStock.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstStock.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStockName, Me.colStockMaterial, Me.colStockOnHand, Me.colStockUnit, Me.colStockReorder, Me.colStockLocation})
        Me.lstStock.FullRowSelect = True
        Me.lstStock.GridLines = True
        Me.lstStock.HideSelection = False
        Me.lstStock.Location = New System.Drawing.Point(10, 100)
        Me.lstStock.MultiSelect = False
        Me.lstStock.Name = "lstStock"
        Me.lstStock.Size = New System.Drawing.Size(467, 403)
        Me.lstStock.TabIndex = 2
        Me.lstStock.UseCompatibleStateImageBehavior = False
        Me.lstStock.View = System.Windows.Forms.View.Details
        '
        'colStockName
        '
        Me.colStockName.Text = "Item"
        Me.colStockName.Width = 156
        '
        'colStockMaterial
        '
        Me.colStockMaterial.Text = "Material"
        Me.colStockMaterial.Width = 100
        '
        'colStockOnHand
        '
        Me.colStockOnHand.Text = "On hand"
        Me.colStockOnHand.Width = 90
        '
        'colStockUnit
        '
        Me.colStockUnit.Text = "Unit"
        Me.colStockUnit.Width = 70
        '
        'colStockReorder
        '
        Me.colStockReorder.Text = "Reorder at"
        Me.colStockReorder.Width = 90
        '
        'colStockLocation
        '
        Me.colStockLocation.Text = "Location"
        Me.colStockLocation.Width = 110
        '
        'grpStockEdit
        '
        Me.grpStockEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStockEdit.Controls.Add(Me.lblStockNameLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockName)
        Me.grpStockEdit.Controls.Add(Me.lblStockSkuLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockSku)
        Me.grpStockEdit.Controls.Add(Me.lblStockMaterialLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockMaterial)
        Me.grpStockEdit.Controls.Add(Me.lblStockItemTypeLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockItemType)
        Me.grpStockEdit.Controls.Add(Me.lblStockUnitLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockUnit)
        Me.grpStockEdit.Controls.Add(Me.lblStockCostLabel)
        Me.grpStockEdit.Controls.Add(Me.numStockCost)
        Me.grpStockEdit.Controls.Add(Me.lblStockReorderLabel)
        Me.grpStockEdit.Controls.Add(Me.numStockReorder)
        Me.grpStockEdit.Controls.Add(Me.lblStockSupplierLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockSupplier)
        Me.grpStockEdit.Controls.Add(Me.lblStockLocationLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockLocation)
        Me.grpStockEdit.Controls.Add(Me.lblStockOnHandLabel)
        Me.grpStockEdit.Controls.Add(Me.lblStockOnHandValue)
        Me.grpStockEdit.Controls.Add(Me.lblStockNotesLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockNotes)
        Me.grpStockEdit.Controls.Add(Me.cmdStockSave)
        Me.grpStockEdit.Controls.Add(Me.cmdStockArchive)
        Me.grpStockEdit.Controls.Add(Me.cmdStockRestore)
        Me.grpStockEdit.Controls.Add(Me.lblStockEditStatus)
        Me.grpStockEdit.Location = New System.Drawing.Point(483, 92)
        Me.grpStockEdit.Name = "grpStockEdit"
        Me.grpStockEdit.Size = New System.Drawing.Size(322, 380)
        Me.grpStockEdit.TabIndex = 5
        Me.grpStockEdit.TabStop = False
        Me.grpStockEdit.Text = "Stock item details"
        '
        'lblStockNameLabel
        '
        Me.lblStockNameLabel.AutoSize = True
        Me.lblStockNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockNameLabel.Location = New System.Drawing.Point(10, 20)
        Me.lblStockNameLabel.Name = "lblStockNameLabel"
        Me.lblStockNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblStockNameLabel.TabIndex = 0
        Me.lblStockNameLabel.Text = "Name *"
        '
        'txtStockName
        '
        Me.txtStockName.Location = New System.Drawing.Point(10, 38)
        Me.txtStockName.MaxLength = 200
        Me.txtStockName.Name = "txtStockName"
        Me.txtStockName.Size = New System.Drawing.Size(200, 23)
        Me.txtStockName.TabIndex = 1
        '
        'lblStockSkuLabel
        '
        Me.lblStockSkuLabel.AutoSize = True
        Me.lblStockSkuLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockSkuLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockSkuLabel.Location = New System.Drawing.Point(220, 20)
        Me.lblStockSkuLabel.Name = "lblStockSkuLabel"
        Me.lblStockSkuLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblStockSkuLabel.TabIndex = 2
        Me.lblStockSkuLabel.Text = "SKU"
        '
        'txtStockSku
        '
        Me.txtStockSku.Location = New System.Drawing.Point(220, 38)
        Me.txtStockSku.MaxLength = 64
        Me.txtStockSku.Name = "txtStockSku"
        Me.txtStockSku.Size = New System.Drawing.Size(90, 23)
        Me.txtStockSku.TabIndex = 3
        '
        'lblStockMaterialLabel
        '
        Me.lblStockMaterialLabel.AutoSize = True
        Me.lblStockMaterialLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockMaterialLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockMaterialLabel.Location = New System.Drawing.Point(10, 66)
        Me.lblStockMaterialLabel.Name = "lblStockMaterialLabel"
        Me.lblStockMaterialLabel.Size = New System.Drawing.Size(81, 15)
        Me.lblStockMaterialLabel.TabIndex = 4
        Me.lblStockMaterialLabel.Text = "Material type"
        '
        'cboStockMaterial
        '
        Me.cboStockMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockMaterial.FormattingEnabled = True
        Me.cboStockMaterial.Location = New System.Drawing.Point(10, 84)
        Me.cboStockMaterial.Name = "cboStockMaterial"
        Me.cboStockMaterial.Size = New System.Drawing.Size(200, 23)
        Me.cboStockMaterial.TabIndex = 5
        '
        'lblStockItemTypeLabel
        '
        Me.lblStockItemTypeLabel.AutoSize = True
        Me.lblStockItemTypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockItemTypeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockItemTypeLabel.Location = New System.Drawing.Point(220, 66)
        Me.lblStockItemTypeLabel.Name = "lblStockItemTypeLabel"
        Me.lblStockItemTypeLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblStockItemTypeLabel.TabIndex = 6
        Me.lblStockItemTypeLabel.Text = "Item type"
        '
        'cboStockItemType
        '
        Me.cboStockItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockItemType.FormattingEnabled = True
        Me.cboStockItemType.Items.AddRange(New Object() {"material", "tool", "consumable", "part", "offcut"})
        Me.cboStockItemType.Location = New System.Drawing.Point(220, 84)
        Me.cboStockItemType.Name = "cboStockItemType"
        Me.cboStockItemType.Size = New System.Drawing.Size(90, 23)
        Me.cboStockItemType.TabIndex = 7
        '
        'lblStockUnitLabel
        '
        Me.lblStockUnitLabel.AutoSize = True
        Me.lblStockUnitLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockUnitLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockUnitLabel.Location = New System.Drawing.Point(10, 112)
        Me.lblStockUnitLabel.Name = "lblStockUnitLabel"
        Me.lblStockUnitLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblStockUnitLabel.TabIndex = 8
        Me.lblStockUnitLabel.Text = "Unit"
        '
        'cboStockUnit
        '
        Me.cboStockUnit.FormattingEnabled = True
        Me.cboStockUnit.Items.AddRange(New Object() {"ea", "m", "mm", "kg", "g", "L", "mL", "sheet", "roll", "box", "set"})
        Me.cboStockUnit.Location = New System.Drawing.Point(10, 130)
        Me.cboStockUnit.Name = "cboStockUnit"
        Me.cboStockUnit.Size = New System.Drawing.Size(80, 23)
        Me.cboStockUnit.TabIndex = 9
        '
        'lblStockCostLabel
        '
        Me.lblStockCostLabel.AutoSize = True
        Me.lblStockCostLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockCostLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockCostLabel.Location = New System.Drawing.Point(100, 112)
        Me.lblStockCostLabel.Name = "lblStockCostLabel"
        Me.lblStockCostLabel.Size = New System.Drawing.Size(76, 15)
        Me.lblStockCostLabel.TabIndex = 10
        Me.lblStockCostLabel.Text = "Cost ($/unit)"
        '
        'numStockCost
        '
        Me.numStockCost.DecimalPlaces = 2
        Me.numStockCost.Location = New System.Drawing.Point(100, 130)
        Me.numStockCost.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numStockCost.Name = "numStockCost"
        Me.numStockCost.Size = New System.Drawing.Size(110, 23)
        Me.numStockCost.TabIndex = 11
        '
        'lblStockReorderLabel
        '
        Me.lblStockReorderLabel.AutoSize = True
        Me.lblStockReorderLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockReorderLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockReorderLabel.Location = New System.Drawing.Point(220, 112)
        Me.lblStockReorderLabel.Name = "lblStockReorderLabel"
        Me.lblStockReorderLabel.Size = New System.Drawing.Size(67, 15)
        Me.lblStockReorderLabel.TabIndex = 12
        Me.lblStockReorderLabel.Text = "Reorder at"
        '
        'numStockReorder
        '
        Me.numStockReorder.DecimalPlaces = 2
        Me.numStockReorder.Location = New System.Drawing.Point(220, 130)
        Me.numStockReorder.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numStockReorder.Name = "numStockReorder"
        Me.numStockReorder.Size = New System.Drawing.Size(90, 23)
        Me.numStockReorder.TabIndex = 13
        '
        'lblStockSupplierLabel
        '
        Me.lblStockSupplierLabel.AutoSize = True
        Me.lblStockSupplierLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockSupplierLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockSupplierLabel.Location = New System.Drawing.Point(10, 158)
        Me.lblStockSupplierLabel.Name = "lblStockSupplierLabel"
        Me.lblStockSupplierLabel.Size = New System.Drawing.Size(53, 15)
        Me.lblStockSupplierLabel.TabIndex = 14
        Me.lblStockSupplierLabel.Text = "Supplier"
        '
        'cboStockSupplier
        '
        Me.cboStockSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockSupplier.FormattingEnabled = True
        Me.cboStockSupplier.Location = New System.Drawing.Point(10, 176)
        Me.cboStockSupplier.Name = "cboStockSupplier"
        Me.cboStockSupplier.Size = New System.Drawing.Size(300, 23)
        Me.cboStockSupplier.TabIndex = 15
        '
        'lblStockLocationLabel
        '
        Me.lblStockLocationLabel.AutoSize = True
        Me.lblStockLocationLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockLocationLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockLocationLabel.Location = New System.Drawing.Point(10, 204)
        Me.lblStockLocationLabel.Name = "lblStockLocationLabel"
        Me.lblStockLocationLabel.Size = New System.Drawing.Size(54, 15)
        Me.lblStockLocationLabel.TabIndex = 16
        Me.lblStockLocationLabel.Text = "Location"
        '
        'txtStockLocation
        '
        Me.txtStockLocation.Location = New System.Drawing.Point(10, 222)
        Me.txtStockLocation.MaxLength = 120
        Me.txtStockLocation.Name = "txtStockLocation"
        Me.txtStockLocation.Size = New System.Drawing.Size(200, 23)
        Me.txtStockLocation.TabIndex = 17
        '
        'lblStockOnHandLabel
        '
        Me.lblStockOnHandLabel.AutoSize = True
        Me.lblStockOnHandLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockOnHandLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockOnHandLabel.Location = New System.Drawing.Point(220, 204)
        Me.lblStockOnHandLabel.Name = "lblStockOnHandLabel"
        Me.lblStockOnHandLabel.Size = New System.Drawing.Size(53, 15)
        Me.lblStockOnHandLabel.TabIndex = 18
        Me.lblStockOnHandLabel.Text = "On hand"
        '
        'lblStockOnHandValue
        '
        Me.lblStockOnHandValue.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblStockOnHandValue.ForeColor = System.Drawing.Color.DimGray
        Me.lblStockOnHandValue.Location = New System.Drawing.Point(220, 222)
        Me.lblStockOnHandValue.Name = "lblStockOnHandValue"
        Me.lblStockOnHandValue.Size = New System.Drawing.Size(90, 23)
        Me.lblStockOnHandValue.TabIndex = 19
        Me.lblStockOnHandValue.Text = "-"
        '
        'lblStockNotesLabel
        '
        Me.lblStockNotesLabel.AutoSize = True
        Me.lblStockNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockNotesLabel.Location = New System.Drawing.Point(10, 250)
        Me.lblStockNotesLabel.Name = "lblStockNotesLabel"
        Me.lblStockNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblStockNotesLabel.TabIndex = 20
        Me.lblStockNotesLabel.Text = "Notes"
        '
        'txtStockNotes
        '
        Me.txtStockNotes.Location = New System.Drawing.Point(10, 268)
        Me.txtStockNotes.Multiline = True
        Me.txtStockNotes.Name = "txtStockNotes"
        Me.txtStockNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStockNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtStockNotes.TabIndex = 21
        '
        'cmdStockSave
        '
        Me.cmdStockSave.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdStockSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockSave.Location = New System.Drawing.Point(10, 342)
        Me.cmdStockSave.Name = "cmdStockSave"
        Me.cmdStockSave.ShowTextEffects = False
        Me.cmdStockSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdStockSave.TabIndex = 22
        Me.cmdStockSave.Text = "Save"
        Me.cmdStockSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdStockArchive
        '
        Me.cmdStockArchive.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdStockArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockArchive.Location = New System.Drawing.Point(95, 342)
        Me.cmdStockArchive.Name = "cmdStockArchive"
        Me.cmdStockArchive.ShowTextEffects = False
        Me.cmdStockArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdStockArchive.TabIndex = 23
        Me.cmdStockArchive.Text = "Archive"
        Me.cmdStockArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdStockRestore
        '
        Me.cmdStockRestore.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdStockRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockRestore.Location = New System.Drawing.Point(95, 340)
        Me.cmdStockRestore.Name = "cmdStockRestore"
        Me.cmdStockRestore.ShowTextEffects = False
        Me.cmdStockRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdStockRestore.TabIndex = 24
        Me.cmdStockRestore.Text = "Restore"
        Me.cmdStockRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdStockRestore.Visible = False
        '
        'lblStockEditStatus
        '
        Me.lblStockEditStatus.AutoSize = True
        Me.lblStockEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStockEditStatus.Location = New System.Drawing.Point(10, 378)
        Me.lblStockEditStatus.Name = "lblStockEditStatus"
        Me.lblStockEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblStockEditStatus.TabIndex = 25
        '
        'tabSuppliersList
        '
        Me.tabSuppliersList.Controls.Add(Me.Panel6)
        Me.tabSuppliersList.Controls.Add(Me.chkSuppliersShowArchived)
        Me.tabSuppliersList.Controls.Add(Me.cmdRefreshSuppliers)
        Me.tabSuppliersList.Controls.Add(Me.cmdAddSupplier)
        Me.tabSuppliersList.Controls.Add(Me.lstSuppliers)
        Me.tabSuppliersList.Controls.Add(Me.grpSupplierEdit)
        Me.tabSuppliersList.Location = New System.Drawing.Point(4, 24)
        Me.tabSuppliersList.Name = "tabSuppliersList"
        Me.tabSuppliersList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSuppliersList.Size = New System.Drawing.Size(816, 509)
        Me.tabSuppliersList.TabIndex = 4
        Me.tabSuppliersList.Text = "Suppliers"
        Me.tabSuppliersList.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(810, 47)
        Me.Panel6.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(7, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(323, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Vendors you buy material from. Edit and add on the web."
        '
        'chkSuppliersShowArchived
        '
        Me.chkSuppliersShowArchived.AutoSize = True
        Me.chkSuppliersShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkSuppliersShowArchived.Name = "chkSuppliersShowArchived"
        Me.chkSuppliersShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkSuppliersShowArchived.TabIndex = 3
        Me.chkSuppliersShowArchived.Text = "Show archived"
        Me.chkSuppliersShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshSuppliers
        '
        Me.cmdRefreshSuppliers.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshSuppliers.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshSuppliers.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshSuppliers.Name = "cmdRefreshSuppliers"
        Me.cmdRefreshSuppliers.ShowTextEffects = False
        Me.cmdRefreshSuppliers.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshSuppliers.TabIndex = 1
        Me.cmdRefreshSuppliers.Text = "Refresh"
        Me.cmdRefreshSuppliers.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddSupplier
        '
        Me.cmdAddSupplier.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdAddSupplier.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddSupplier.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddSupplier.Name = "cmdAddSupplier"
        Me.cmdAddSupplier.ShowTextEffects = False
        Me.cmdAddSupplier.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddSupplier.TabIndex = 2
        Me.cmdAddSupplier.Text = "Add supplier"
        Me.cmdAddSupplier.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstSuppliers
        '
        Me.lstSuppliers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSuppliers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSupName, Me.colSupContact, Me.colSupPhone, Me.colSupEmail, Me.colSupLead})
        Me.lstSuppliers.FullRowSelect = True
        Me.lstSuppliers.GridLines = True
        Me.lstSuppliers.HideSelection = False
        Me.lstSuppliers.Location = New System.Drawing.Point(10, 100)
        Me.lstSuppliers.MultiSelect = False
        Me.lstSuppliers.Name = "lstSuppliers"
        Me.lstSuppliers.Size = New System.Drawing.Size(468, 403)
        Me.lstSuppliers.TabIndex = 2
        Me.lstSuppliers.UseCompatibleStateImageBehavior = False
        Me.lstSuppliers.View = System.Windows.Forms.View.Details
        '
        'colSupName
        '
        Me.colSupName.Text = "Supplier"
        Me.colSupName.Width = 145
        '
        'colSupContact
        '
        Me.colSupContact.Text = "Contact"
        Me.colSupContact.Width = 128
        '
        'colSupPhone
        '
        Me.colSupPhone.Text = "Phone"
        Me.colSupPhone.Width = 102
        '
        'colSupEmail
        '
        Me.colSupEmail.Text = "Email"
        Me.colSupEmail.Width = 130
        '
        'colSupLead
        '
        Me.colSupLead.Text = "Lead (d)"
        Me.colSupLead.Width = 80
        '
        'grpSupplierEdit
        '
        Me.grpSupplierEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSupplierEdit.Controls.Add(Me.Label14)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupNameLabel)
        Me.grpSupplierEdit.Controls.Add(Me.Label13)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupName)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupContactLabel)
        Me.grpSupplierEdit.Controls.Add(Me.Label12)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupContact)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupEmailLabel)
        Me.grpSupplierEdit.Controls.Add(Me.Label11)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupEmail)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupPhoneLabel)
        Me.grpSupplierEdit.Controls.Add(Me.Label10)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupPhone)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupWebsiteLabel)
        Me.grpSupplierEdit.Controls.Add(Me.Label9)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupWebsite)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupPaymentTermsLabel)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupPaymentTerms)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupLeadTimeLabel)
        Me.grpSupplierEdit.Controls.Add(Me.numSupLeadTime)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupNotesLabel)
        Me.grpSupplierEdit.Controls.Add(Me.txtSupNotes)
        Me.grpSupplierEdit.Controls.Add(Me.cmdSupplierSave)
        Me.grpSupplierEdit.Controls.Add(Me.cmdSupplierArchive)
        Me.grpSupplierEdit.Controls.Add(Me.cmdSupplierRestore)
        Me.grpSupplierEdit.Controls.Add(Me.lblSupplierEditStatus)
        Me.grpSupplierEdit.Location = New System.Drawing.Point(484, 92)
        Me.grpSupplierEdit.Name = "grpSupplierEdit"
        Me.grpSupplierEdit.Size = New System.Drawing.Size(322, 380)
        Me.grpSupplierEdit.TabIndex = 4
        Me.grpSupplierEdit.TabStop = False
        Me.grpSupplierEdit.Text = "Supplier details"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label14.Location = New System.Drawing.Point(10, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Name *"
        '
        'lblSupNameLabel
        '
        Me.lblSupNameLabel.AutoSize = True
        Me.lblSupNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupNameLabel.Location = New System.Drawing.Point(10, 22)
        Me.lblSupNameLabel.Name = "lblSupNameLabel"
        Me.lblSupNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblSupNameLabel.TabIndex = 0
        Me.lblSupNameLabel.Text = "Name *"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label13.Location = New System.Drawing.Point(10, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 15)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Contact person"
        '
        'txtSupName
        '
        Me.txtSupName.Location = New System.Drawing.Point(10, 40)
        Me.txtSupName.MaxLength = 200
        Me.txtSupName.Name = "txtSupName"
        Me.txtSupName.Size = New System.Drawing.Size(300, 23)
        Me.txtSupName.TabIndex = 1
        '
        'lblSupContactLabel
        '
        Me.lblSupContactLabel.AutoSize = True
        Me.lblSupContactLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupContactLabel.Location = New System.Drawing.Point(10, 70)
        Me.lblSupContactLabel.Name = "lblSupContactLabel"
        Me.lblSupContactLabel.Size = New System.Drawing.Size(91, 15)
        Me.lblSupContactLabel.TabIndex = 2
        Me.lblSupContactLabel.Text = "Contact person"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label12.Location = New System.Drawing.Point(10, 118)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 15)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Email"
        '
        'txtSupContact
        '
        Me.txtSupContact.Location = New System.Drawing.Point(10, 88)
        Me.txtSupContact.MaxLength = 160
        Me.txtSupContact.Name = "txtSupContact"
        Me.txtSupContact.Size = New System.Drawing.Size(300, 23)
        Me.txtSupContact.TabIndex = 3
        '
        'lblSupEmailLabel
        '
        Me.lblSupEmailLabel.AutoSize = True
        Me.lblSupEmailLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupEmailLabel.Location = New System.Drawing.Point(10, 118)
        Me.lblSupEmailLabel.Name = "lblSupEmailLabel"
        Me.lblSupEmailLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblSupEmailLabel.TabIndex = 4
        Me.lblSupEmailLabel.Text = "Email"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label11.Location = New System.Drawing.Point(10, 166)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 15)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Phone"
        '
        'txtSupEmail
        '
        Me.txtSupEmail.Location = New System.Drawing.Point(10, 136)
        Me.txtSupEmail.MaxLength = 254
        Me.txtSupEmail.Name = "txtSupEmail"
        Me.txtSupEmail.Size = New System.Drawing.Size(300, 23)
        Me.txtSupEmail.TabIndex = 5
        '
        'lblSupPhoneLabel
        '
        Me.lblSupPhoneLabel.AutoSize = True
        Me.lblSupPhoneLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupPhoneLabel.Location = New System.Drawing.Point(10, 166)
        Me.lblSupPhoneLabel.Name = "lblSupPhoneLabel"
        Me.lblSupPhoneLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblSupPhoneLabel.TabIndex = 6
        Me.lblSupPhoneLabel.Text = "Phone"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label10.Location = New System.Drawing.Point(155, 166)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 15)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Website"
        '
        'txtSupPhone
        '
        Me.txtSupPhone.Location = New System.Drawing.Point(10, 184)
        Me.txtSupPhone.MaxLength = 64
        Me.txtSupPhone.Name = "txtSupPhone"
        Me.txtSupPhone.Size = New System.Drawing.Size(135, 23)
        Me.txtSupPhone.TabIndex = 7
        '
        'lblSupWebsiteLabel
        '
        Me.lblSupWebsiteLabel.AutoSize = True
        Me.lblSupWebsiteLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupWebsiteLabel.Location = New System.Drawing.Point(155, 166)
        Me.lblSupWebsiteLabel.Name = "lblSupWebsiteLabel"
        Me.lblSupWebsiteLabel.Size = New System.Drawing.Size(53, 15)
        Me.lblSupWebsiteLabel.TabIndex = 8
        Me.lblSupWebsiteLabel.Text = "Website"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label9.Location = New System.Drawing.Point(10, 214)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 15)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Payment terms"
        '
        'txtSupWebsite
        '
        Me.txtSupWebsite.Location = New System.Drawing.Point(155, 184)
        Me.txtSupWebsite.MaxLength = 255
        Me.txtSupWebsite.Name = "txtSupWebsite"
        Me.txtSupWebsite.Size = New System.Drawing.Size(155, 23)
        Me.txtSupWebsite.TabIndex = 9
        '
        'lblSupPaymentTermsLabel
        '
        Me.lblSupPaymentTermsLabel.AutoSize = True
        Me.lblSupPaymentTermsLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupPaymentTermsLabel.Location = New System.Drawing.Point(10, 214)
        Me.lblSupPaymentTermsLabel.Name = "lblSupPaymentTermsLabel"
        Me.lblSupPaymentTermsLabel.Size = New System.Drawing.Size(92, 15)
        Me.lblSupPaymentTermsLabel.TabIndex = 10
        Me.lblSupPaymentTermsLabel.Text = "Payment terms"
        '
        'txtSupPaymentTerms
        '
        Me.txtSupPaymentTerms.Location = New System.Drawing.Point(10, 232)
        Me.txtSupPaymentTerms.MaxLength = 64
        Me.txtSupPaymentTerms.Name = "txtSupPaymentTerms"
        Me.txtSupPaymentTerms.Size = New System.Drawing.Size(135, 23)
        Me.txtSupPaymentTerms.TabIndex = 11
        '
        'lblSupLeadTimeLabel
        '
        Me.lblSupLeadTimeLabel.AutoSize = True
        Me.lblSupLeadTimeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupLeadTimeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblSupLeadTimeLabel.Location = New System.Drawing.Point(155, 214)
        Me.lblSupLeadTimeLabel.Name = "lblSupLeadTimeLabel"
        Me.lblSupLeadTimeLabel.Size = New System.Drawing.Size(97, 15)
        Me.lblSupLeadTimeLabel.TabIndex = 12
        Me.lblSupLeadTimeLabel.Text = "Lead time (days)"
        '
        'numSupLeadTime
        '
        Me.numSupLeadTime.Location = New System.Drawing.Point(155, 232)
        Me.numSupLeadTime.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numSupLeadTime.Name = "numSupLeadTime"
        Me.numSupLeadTime.Size = New System.Drawing.Size(70, 23)
        Me.numSupLeadTime.TabIndex = 13
        '
        'lblSupNotesLabel
        '
        Me.lblSupNotesLabel.AutoSize = True
        Me.lblSupNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSupNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblSupNotesLabel.Location = New System.Drawing.Point(10, 262)
        Me.lblSupNotesLabel.Name = "lblSupNotesLabel"
        Me.lblSupNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblSupNotesLabel.TabIndex = 14
        Me.lblSupNotesLabel.Text = "Notes"
        '
        'txtSupNotes
        '
        Me.txtSupNotes.Location = New System.Drawing.Point(10, 280)
        Me.txtSupNotes.Multiline = True
        Me.txtSupNotes.Name = "txtSupNotes"
        Me.txtSupNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSupNotes.Size = New System.Drawing.Size(300, 50)
        Me.txtSupNotes.TabIndex = 15
        '
        'cmdSupplierSave
        '
        Me.cmdSupplierSave.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdSupplierSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupplierSave.Location = New System.Drawing.Point(10, 340)
        Me.cmdSupplierSave.Name = "cmdSupplierSave"
        Me.cmdSupplierSave.ShowTextEffects = False
        Me.cmdSupplierSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdSupplierSave.TabIndex = 16
        Me.cmdSupplierSave.Text = "Save"
        Me.cmdSupplierSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdSupplierArchive
        '
        Me.cmdSupplierArchive.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdSupplierArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupplierArchive.Location = New System.Drawing.Point(95, 340)
        Me.cmdSupplierArchive.Name = "cmdSupplierArchive"
        Me.cmdSupplierArchive.ShowTextEffects = False
        Me.cmdSupplierArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdSupplierArchive.TabIndex = 17
        Me.cmdSupplierArchive.Text = "Archive"
        Me.cmdSupplierArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdSupplierRestore
        '
        Me.cmdSupplierRestore.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdSupplierRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupplierRestore.Location = New System.Drawing.Point(95, 340)
        Me.cmdSupplierRestore.Name = "cmdSupplierRestore"
        Me.cmdSupplierRestore.ShowTextEffects = False
        Me.cmdSupplierRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdSupplierRestore.TabIndex = 18
        Me.cmdSupplierRestore.Text = "Restore"
        Me.cmdSupplierRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdSupplierRestore.Visible = False
        '
        'lblSupplierEditStatus
        '
        Me.lblSupplierEditStatus.AutoSize = True
        Me.lblSupplierEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblSupplierEditStatus.Location = New System.Drawing.Point(10, 378)
        Me.lblSupplierEditStatus.Name = "lblSupplierEditStatus"
        Me.lblSupplierEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblSupplierEditStatus.TabIndex = 19
        '
        'tabBrowse
        '
        Me.tabBrowse.Controls.Add(Me.Panel7)
        Me.tabBrowse.Controls.Add(Me.lblBrowseCountry)
        Me.tabBrowse.Controls.Add(Me.txtBrowseCountry)
        Me.tabBrowse.Controls.Add(Me.lblBrowseTag)
        Me.tabBrowse.Controls.Add(Me.txtBrowseTag)
        Me.tabBrowse.Controls.Add(Me.cmdRefreshBrowse)
        Me.tabBrowse.Controls.Add(Me.lstBrowse)
        Me.tabBrowse.Location = New System.Drawing.Point(4, 24)
        Me.tabBrowse.Name = "tabBrowse"
        Me.tabBrowse.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBrowse.Size = New System.Drawing.Size(816, 509)
        Me.tabBrowse.TabIndex = 4
        Me.tabBrowse.Text = "Browse marketplace"
        Me.tabBrowse.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(810, 47)
        Me.Panel7.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(7, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(577, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Open quote requests from other workshops. Double-click a row to view the request " &
    "and submit a bid."
        '
        'lblBrowseCountry
        '
        Me.lblBrowseCountry.AutoSize = True
        Me.lblBrowseCountry.Location = New System.Drawing.Point(9, 65)
        Me.lblBrowseCountry.Name = "lblBrowseCountry"
        Me.lblBrowseCountry.Size = New System.Drawing.Size(50, 15)
        Me.lblBrowseCountry.TabIndex = 1
        Me.lblBrowseCountry.Text = "Country"
        '
        'txtBrowseCountry
        '
        Me.txtBrowseCountry.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBrowseCountry.Location = New System.Drawing.Point(63, 59)
        Me.txtBrowseCountry.MaxLength = 2
        Me.txtBrowseCountry.Name = "txtBrowseCountry"
        Me.txtBrowseCountry.Size = New System.Drawing.Size(50, 23)
        Me.txtBrowseCountry.TabIndex = 1
        '
        'lblBrowseTag
        '
        Me.lblBrowseTag.AutoSize = True
        Me.lblBrowseTag.Location = New System.Drawing.Point(131, 65)
        Me.lblBrowseTag.Name = "lblBrowseTag"
        Me.lblBrowseTag.Size = New System.Drawing.Size(60, 15)
        Me.lblBrowseTag.TabIndex = 2
        Me.lblBrowseTag.Text = "Capability"
        '
        'txtBrowseTag
        '
        Me.txtBrowseTag.Location = New System.Drawing.Point(193, 59)
        Me.txtBrowseTag.Name = "txtBrowseTag"
        Me.txtBrowseTag.Size = New System.Drawing.Size(150, 23)
        Me.txtBrowseTag.TabIndex = 2
        '
        'cmdRefreshBrowse
        '
        Me.cmdRefreshBrowse.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshBrowse.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshBrowse.Location = New System.Drawing.Point(366, 58)
        Me.cmdRefreshBrowse.Name = "cmdRefreshBrowse"
        Me.cmdRefreshBrowse.ShowTextEffects = False
        Me.cmdRefreshBrowse.Size = New System.Drawing.Size(100, 28)
        Me.cmdRefreshBrowse.TabIndex = 3
        Me.cmdRefreshBrowse.Text = "Search"
        Me.cmdRefreshBrowse.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lstBrowse
        '
        Me.lstBrowse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBrowse.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colBrowseTitle, Me.colBrowseBy, Me.colBrowseBudget, Me.colBrowseNda, Me.colBrowsePosted})
        Me.lstBrowse.FullRowSelect = True
        Me.lstBrowse.GridLines = True
        Me.lstBrowse.HideSelection = False
        Me.lstBrowse.Location = New System.Drawing.Point(6, 91)
        Me.lstBrowse.Name = "lstBrowse"
        Me.lstBrowse.Size = New System.Drawing.Size(802, 412)
        Me.lstBrowse.TabIndex = 4
        Me.lstBrowse.UseCompatibleStateImageBehavior = False
        Me.lstBrowse.View = System.Windows.Forms.View.Details
        '
        'colBrowseTitle
        '
        Me.colBrowseTitle.Text = "Title"
        Me.colBrowseTitle.Width = 300
        '
        'colBrowseBy
        '
        Me.colBrowseBy.Text = "Posted by"
        Me.colBrowseBy.Width = 160
        '
        'colBrowseBudget
        '
        Me.colBrowseBudget.Text = "Budget"
        Me.colBrowseBudget.Width = 130
        '
        'colBrowseNda
        '
        Me.colBrowseNda.Text = "NDA"
        Me.colBrowseNda.Width = 70
        '
        'colBrowsePosted
        '
        Me.colBrowsePosted.Text = "Posted"
        Me.colBrowsePosted.Width = 90
        '
        'tabMyBids
        '
        Me.tabMyBids.Controls.Add(Me.Panel8)
        Me.tabMyBids.Controls.Add(Me.cmdRefreshBids)
        Me.tabMyBids.Controls.Add(Me.lstMyBids)
        Me.tabMyBids.Location = New System.Drawing.Point(4, 24)
        Me.tabMyBids.Name = "tabMyBids"
        Me.tabMyBids.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMyBids.Size = New System.Drawing.Size(816, 509)
        Me.tabMyBids.TabIndex = 5
        Me.tabMyBids.Text = "My bids"
        Me.tabMyBids.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BackgroundImage = CType(resources.GetObject("Panel8.BackgroundImage"), System.Drawing.Image)
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(810, 47)
        Me.Panel8.TabIndex = 37
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(7, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(441, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Bids you have submitted on other workshops' requests. Double-click to view."
        '
        'cmdRefreshBids
        '
        Me.cmdRefreshBids.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshBids.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshBids.Location = New System.Drawing.Point(8, 57)
        Me.cmdRefreshBids.Name = "cmdRefreshBids"
        Me.cmdRefreshBids.ShowTextEffects = False
        Me.cmdRefreshBids.Size = New System.Drawing.Size(100, 28)
        Me.cmdRefreshBids.TabIndex = 1
        Me.cmdRefreshBids.Text = "Refresh"
        Me.cmdRefreshBids.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lstMyBids
        '
        Me.lstMyBids.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMyBids.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colBidRequest, Me.colBidAmount, Me.colBidStatus, Me.colBidSubmitted})
        Me.lstMyBids.FullRowSelect = True
        Me.lstMyBids.GridLines = True
        Me.lstMyBids.HideSelection = False
        Me.lstMyBids.Location = New System.Drawing.Point(8, 91)
        Me.lstMyBids.Name = "lstMyBids"
        Me.lstMyBids.Size = New System.Drawing.Size(800, 412)
        Me.lstMyBids.TabIndex = 2
        Me.lstMyBids.UseCompatibleStateImageBehavior = False
        Me.lstMyBids.View = System.Windows.Forms.View.Details
        '
        'colBidRequest
        '
        Me.colBidRequest.Text = "Request"
        Me.colBidRequest.Width = 400
        '
        'colBidAmount
        '
        Me.colBidAmount.Text = "Your bid"
        Me.colBidAmount.Width = 140
        '
        'colBidStatus
        '
        Me.colBidStatus.Text = "Status"
        Me.colBidStatus.Width = 110
        '
        'colBidSubmitted
        '
        Me.colBidSubmitted.Text = "Submitted"
        Me.colBidSubmitted.Width = 120
        '
        'tabEquipment
        '
        Me.tabEquipment.Controls.Add(Me.Panel9)
        Me.tabEquipment.Controls.Add(Me.chkEquipmentShowArchived)
        Me.tabEquipment.Controls.Add(Me.cmdRefreshEquipment)
        Me.tabEquipment.Controls.Add(Me.cmdAddEquipment)
        Me.tabEquipment.Controls.Add(Me.lstEquipment)
        Me.tabEquipment.Controls.Add(Me.grpEquipmentEdit)
        Me.tabEquipment.Location = New System.Drawing.Point(4, 24)
        Me.tabEquipment.Name = "tabEquipment"
        Me.tabEquipment.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEquipment.Size = New System.Drawing.Size(816, 509)
        Me.tabEquipment.TabIndex = 5
        Me.tabEquipment.Text = "Equipment"
        Me.tabEquipment.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.Controls.Add(Me.Label7)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(3, 3)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(810, 47)
        Me.Panel9.TabIndex = 38
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(7, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(423, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Machines in your shop. Maintenance schedules and logs live on the cloud."
        '
        'chkEquipmentShowArchived
        '
        Me.chkEquipmentShowArchived.AutoSize = True
        Me.chkEquipmentShowArchived.Location = New System.Drawing.Point(252, 66)
        Me.chkEquipmentShowArchived.Name = "chkEquipmentShowArchived"
        Me.chkEquipmentShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkEquipmentShowArchived.TabIndex = 3
        Me.chkEquipmentShowArchived.Text = "Show archived"
        Me.chkEquipmentShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshEquipment
        '
        Me.cmdRefreshEquipment.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshEquipment.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshEquipment.Name = "cmdRefreshEquipment"
        Me.cmdRefreshEquipment.ShowTextEffects = False
        Me.cmdRefreshEquipment.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshEquipment.TabIndex = 1
        Me.cmdRefreshEquipment.Text = "Refresh"
        Me.cmdRefreshEquipment.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddEquipment
        '
        Me.cmdAddEquipment.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdAddEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddEquipment.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddEquipment.Name = "cmdAddEquipment"
        Me.cmdAddEquipment.ShowTextEffects = False
        Me.cmdAddEquipment.Size = New System.Drawing.Size(120, 32)
        Me.cmdAddEquipment.TabIndex = 2
        Me.cmdAddEquipment.Text = "Add machine"
        Me.cmdAddEquipment.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstEquipment
        '
        Me.lstEquipment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstEquipment.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colEqName, Me.colEqStatus, Me.colEqHours, Me.colEqOverdue})
        Me.lstEquipment.FullRowSelect = True
        Me.lstEquipment.GridLines = True
        Me.lstEquipment.HideSelection = False
        Me.lstEquipment.Location = New System.Drawing.Point(10, 100)
        Me.lstEquipment.MultiSelect = False
        Me.lstEquipment.Name = "lstEquipment"
        Me.lstEquipment.Size = New System.Drawing.Size(470, 403)
        Me.lstEquipment.TabIndex = 2
        Me.lstEquipment.UseCompatibleStateImageBehavior = False
        Me.lstEquipment.View = System.Windows.Forms.View.Details
        '
        'colEqName
        '
        Me.colEqName.Text = "Machine"
        Me.colEqName.Width = 180
        '
        'colEqStatus
        '
        Me.colEqStatus.Text = "Status"
        Me.colEqStatus.Width = 80
        '
        'colEqHours
        '
        Me.colEqHours.Text = "Hours"
        Me.colEqHours.Width = 70
        '
        'colEqOverdue
        '
        Me.colEqOverdue.Text = "Location"
        Me.colEqOverdue.Width = 110
        '
        'grpEquipmentEdit
        '
        Me.grpEquipmentEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqNameLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqName)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqCategoryLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.cboEqCategory)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqMakeLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqMake)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqModelLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqModel)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqSerialLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqSerial)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqYearLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.numEqYear)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqLocationLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqLocation)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqStatusLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.cboEqStatus)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqHoursLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.numEqHours)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEqNotesLabel)
        Me.grpEquipmentEdit.Controls.Add(Me.txtEqNotes)
        Me.grpEquipmentEdit.Controls.Add(Me.cmdEquipmentSave)
        Me.grpEquipmentEdit.Controls.Add(Me.cmdEquipmentArchive)
        Me.grpEquipmentEdit.Controls.Add(Me.cmdEquipmentRestore)
        Me.grpEquipmentEdit.Controls.Add(Me.lblEquipmentEditStatus)
        Me.grpEquipmentEdit.Location = New System.Drawing.Point(486, 92)
        Me.grpEquipmentEdit.Name = "grpEquipmentEdit"
        Me.grpEquipmentEdit.Size = New System.Drawing.Size(322, 379)
        Me.grpEquipmentEdit.TabIndex = 6
        Me.grpEquipmentEdit.TabStop = False
        Me.grpEquipmentEdit.Text = "Machine details"
        '
        'lblEqNameLabel
        '
        Me.lblEqNameLabel.AutoSize = True
        Me.lblEqNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqNameLabel.Location = New System.Drawing.Point(10, 20)
        Me.lblEqNameLabel.Name = "lblEqNameLabel"
        Me.lblEqNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblEqNameLabel.TabIndex = 0
        Me.lblEqNameLabel.Text = "Name *"
        '
        'txtEqName
        '
        Me.txtEqName.Location = New System.Drawing.Point(10, 38)
        Me.txtEqName.MaxLength = 200
        Me.txtEqName.Name = "txtEqName"
        Me.txtEqName.Size = New System.Drawing.Size(200, 23)
        Me.txtEqName.TabIndex = 1
        '
        'lblEqCategoryLabel
        '
        Me.lblEqCategoryLabel.AutoSize = True
        Me.lblEqCategoryLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqCategoryLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqCategoryLabel.Location = New System.Drawing.Point(220, 20)
        Me.lblEqCategoryLabel.Name = "lblEqCategoryLabel"
        Me.lblEqCategoryLabel.Size = New System.Drawing.Size(57, 15)
        Me.lblEqCategoryLabel.TabIndex = 2
        Me.lblEqCategoryLabel.Text = "Category"
        '
        'cboEqCategory
        '
        Me.cboEqCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEqCategory.FormattingEnabled = True
        Me.cboEqCategory.Items.AddRange(New Object() {"cnc-router", "cnc-mill", "cnc-lathe", "laser", "plasma", "waterjet", "3d-printer", "press", "welder", "sander", "compressor", "extractor", "hand-tool", "other"})
        Me.cboEqCategory.Location = New System.Drawing.Point(220, 38)
        Me.cboEqCategory.Name = "cboEqCategory"
        Me.cboEqCategory.Size = New System.Drawing.Size(90, 23)
        Me.cboEqCategory.TabIndex = 3
        '
        'lblEqMakeLabel
        '
        Me.lblEqMakeLabel.AutoSize = True
        Me.lblEqMakeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqMakeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqMakeLabel.Location = New System.Drawing.Point(10, 66)
        Me.lblEqMakeLabel.Name = "lblEqMakeLabel"
        Me.lblEqMakeLabel.Size = New System.Drawing.Size(38, 15)
        Me.lblEqMakeLabel.TabIndex = 4
        Me.lblEqMakeLabel.Text = "Make"
        '
        'txtEqMake
        '
        Me.txtEqMake.Location = New System.Drawing.Point(10, 84)
        Me.txtEqMake.MaxLength = 120
        Me.txtEqMake.Name = "txtEqMake"
        Me.txtEqMake.Size = New System.Drawing.Size(145, 23)
        Me.txtEqMake.TabIndex = 5
        '
        'lblEqModelLabel
        '
        Me.lblEqModelLabel.AutoSize = True
        Me.lblEqModelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqModelLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqModelLabel.Location = New System.Drawing.Point(165, 66)
        Me.lblEqModelLabel.Name = "lblEqModelLabel"
        Me.lblEqModelLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblEqModelLabel.TabIndex = 6
        Me.lblEqModelLabel.Text = "Model"
        '
        'txtEqModel
        '
        Me.txtEqModel.Location = New System.Drawing.Point(165, 84)
        Me.txtEqModel.MaxLength = 120
        Me.txtEqModel.Name = "txtEqModel"
        Me.txtEqModel.Size = New System.Drawing.Size(145, 23)
        Me.txtEqModel.TabIndex = 7
        '
        'lblEqSerialLabel
        '
        Me.lblEqSerialLabel.AutoSize = True
        Me.lblEqSerialLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqSerialLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqSerialLabel.Location = New System.Drawing.Point(10, 112)
        Me.lblEqSerialLabel.Name = "lblEqSerialLabel"
        Me.lblEqSerialLabel.Size = New System.Drawing.Size(85, 15)
        Me.lblEqSerialLabel.TabIndex = 8
        Me.lblEqSerialLabel.Text = "Serial number"
        '
        'txtEqSerial
        '
        Me.txtEqSerial.Location = New System.Drawing.Point(10, 130)
        Me.txtEqSerial.MaxLength = 100
        Me.txtEqSerial.Name = "txtEqSerial"
        Me.txtEqSerial.Size = New System.Drawing.Size(200, 23)
        Me.txtEqSerial.TabIndex = 9
        '
        'lblEqYearLabel
        '
        Me.lblEqYearLabel.AutoSize = True
        Me.lblEqYearLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqYearLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqYearLabel.Location = New System.Drawing.Point(220, 112)
        Me.lblEqYearLabel.Name = "lblEqYearLabel"
        Me.lblEqYearLabel.Size = New System.Drawing.Size(82, 15)
        Me.lblEqYearLabel.TabIndex = 10
        Me.lblEqYearLabel.Text = "Year acquired"
        '
        'numEqYear
        '
        Me.numEqYear.Location = New System.Drawing.Point(220, 130)
        Me.numEqYear.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.numEqYear.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.numEqYear.Name = "numEqYear"
        Me.numEqYear.Size = New System.Drawing.Size(90, 23)
        Me.numEqYear.TabIndex = 11
        Me.numEqYear.Value = New Decimal(New Integer() {2024, 0, 0, 0})
        '
        'lblEqLocationLabel
        '
        Me.lblEqLocationLabel.AutoSize = True
        Me.lblEqLocationLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqLocationLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqLocationLabel.Location = New System.Drawing.Point(10, 158)
        Me.lblEqLocationLabel.Name = "lblEqLocationLabel"
        Me.lblEqLocationLabel.Size = New System.Drawing.Size(54, 15)
        Me.lblEqLocationLabel.TabIndex = 12
        Me.lblEqLocationLabel.Text = "Location"
        '
        'txtEqLocation
        '
        Me.txtEqLocation.Location = New System.Drawing.Point(10, 176)
        Me.txtEqLocation.MaxLength = 120
        Me.txtEqLocation.Name = "txtEqLocation"
        Me.txtEqLocation.Size = New System.Drawing.Size(300, 23)
        Me.txtEqLocation.TabIndex = 13
        '
        'lblEqStatusLabel
        '
        Me.lblEqStatusLabel.AutoSize = True
        Me.lblEqStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqStatusLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqStatusLabel.Location = New System.Drawing.Point(10, 204)
        Me.lblEqStatusLabel.Name = "lblEqStatusLabel"
        Me.lblEqStatusLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblEqStatusLabel.TabIndex = 14
        Me.lblEqStatusLabel.Text = "Status"
        '
        'cboEqStatus
        '
        Me.cboEqStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEqStatus.FormattingEnabled = True
        Me.cboEqStatus.Items.AddRange(New Object() {"active", "idle", "down", "maintenance", "sold", "retired"})
        Me.cboEqStatus.Location = New System.Drawing.Point(10, 222)
        Me.cboEqStatus.Name = "cboEqStatus"
        Me.cboEqStatus.Size = New System.Drawing.Size(120, 23)
        Me.cboEqStatus.TabIndex = 15
        '
        'lblEqHoursLabel
        '
        Me.lblEqHoursLabel.AutoSize = True
        Me.lblEqHoursLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqHoursLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqHoursLabel.Location = New System.Drawing.Point(145, 204)
        Me.lblEqHoursLabel.Name = "lblEqHoursLabel"
        Me.lblEqHoursLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblEqHoursLabel.TabIndex = 16
        Me.lblEqHoursLabel.Text = "Hours run"
        '
        'numEqHours
        '
        Me.numEqHours.DecimalPlaces = 1
        Me.numEqHours.Location = New System.Drawing.Point(145, 222)
        Me.numEqHours.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numEqHours.Name = "numEqHours"
        Me.numEqHours.Size = New System.Drawing.Size(120, 23)
        Me.numEqHours.TabIndex = 17
        '
        'lblEqNotesLabel
        '
        Me.lblEqNotesLabel.AutoSize = True
        Me.lblEqNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqNotesLabel.Location = New System.Drawing.Point(10, 252)
        Me.lblEqNotesLabel.Name = "lblEqNotesLabel"
        Me.lblEqNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblEqNotesLabel.TabIndex = 18
        Me.lblEqNotesLabel.Text = "Notes"
        '
        'txtEqNotes
        '
        Me.txtEqNotes.Location = New System.Drawing.Point(10, 270)
        Me.txtEqNotes.Multiline = True
        Me.txtEqNotes.Name = "txtEqNotes"
        Me.txtEqNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEqNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtEqNotes.TabIndex = 19
        '
        'cmdEquipmentSave
        '
        Me.cmdEquipmentSave.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdEquipmentSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentSave.Location = New System.Drawing.Point(10, 340)
        Me.cmdEquipmentSave.Name = "cmdEquipmentSave"
        Me.cmdEquipmentSave.ShowTextEffects = False
        Me.cmdEquipmentSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdEquipmentSave.TabIndex = 20
        Me.cmdEquipmentSave.Text = "Save"
        Me.cmdEquipmentSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdEquipmentArchive
        '
        Me.cmdEquipmentArchive.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdEquipmentArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentArchive.Location = New System.Drawing.Point(95, 340)
        Me.cmdEquipmentArchive.Name = "cmdEquipmentArchive"
        Me.cmdEquipmentArchive.ShowTextEffects = False
        Me.cmdEquipmentArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdEquipmentArchive.TabIndex = 21
        Me.cmdEquipmentArchive.Text = "Archive"
        Me.cmdEquipmentArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdEquipmentRestore
        '
        Me.cmdEquipmentRestore.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdEquipmentRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentRestore.Location = New System.Drawing.Point(95, 340)
        Me.cmdEquipmentRestore.Name = "cmdEquipmentRestore"
        Me.cmdEquipmentRestore.ShowTextEffects = False
        Me.cmdEquipmentRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdEquipmentRestore.TabIndex = 22
        Me.cmdEquipmentRestore.Text = "Restore"
        Me.cmdEquipmentRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdEquipmentRestore.Visible = False
        '
        'lblEquipmentEditStatus
        '
        Me.lblEquipmentEditStatus.AutoSize = True
        Me.lblEquipmentEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblEquipmentEditStatus.Location = New System.Drawing.Point(10, 378)
        Me.lblEquipmentEditStatus.Name = "lblEquipmentEditStatus"
        Me.lblEquipmentEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblEquipmentEditStatus.TabIndex = 23
        '
        'tabTeam
        '
        Me.tabTeam.Controls.Add(Me.Panel10)
        Me.tabTeam.Controls.Add(Me.cmdRefreshTeam)
        Me.tabTeam.Controls.Add(Me.lstTeam)
        Me.tabTeam.Controls.Add(Me.lblInvitePrompt)
        Me.tabTeam.Controls.Add(Me.txtInviteEmail)
        Me.tabTeam.Controls.Add(Me.cboInviteRole)
        Me.tabTeam.Controls.Add(Me.lblTeamSelectionPrompt)
        Me.tabTeam.Controls.Add(Me.cboMemberRole)
        Me.tabTeam.Controls.Add(Me.lblTeamEditStatus)
        Me.tabTeam.Controls.Add(Me.cmdInviteSend)
        Me.tabTeam.Controls.Add(Me.cmdMemberApplyRole)
        Me.tabTeam.Controls.Add(Me.cmdMemberRemove)
        Me.tabTeam.Controls.Add(Me.cmdMemberCancelInvite)
        Me.tabTeam.Location = New System.Drawing.Point(4, 24)
        Me.tabTeam.Name = "tabTeam"
        Me.tabTeam.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTeam.Size = New System.Drawing.Size(816, 509)
        Me.tabTeam.TabIndex = 6
        Me.tabTeam.Text = "Team"
        Me.tabTeam.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BackgroundImage = CType(resources.GetObject("Panel10.BackgroundImage"), System.Drawing.Image)
        Me.Panel10.Controls.Add(Me.Label8)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 3)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(810, 47)
        Me.Panel10.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(7, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(427, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Members and pending invitations. Invite or change roles from the web app."
        '
        'cmdRefreshTeam
        '
        Me.cmdRefreshTeam.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdRefreshTeam.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshTeam.Location = New System.Drawing.Point(6, 56)
        Me.cmdRefreshTeam.Name = "cmdRefreshTeam"
        Me.cmdRefreshTeam.ShowTextEffects = False
        Me.cmdRefreshTeam.Size = New System.Drawing.Size(148, 32)
        Me.cmdRefreshTeam.TabIndex = 1
        Me.cmdRefreshTeam.Text = "Refresh list"
        Me.cmdRefreshTeam.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lstTeam
        '
        Me.lstTeam.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTeam.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTeamName, Me.colTeamEmail, Me.colTeamRole, Me.colTeamStatus})
        Me.lstTeam.FullRowSelect = True
        Me.lstTeam.GridLines = True
        Me.lstTeam.HideSelection = False
        Me.lstTeam.Location = New System.Drawing.Point(3, 94)
        Me.lstTeam.MultiSelect = False
        Me.lstTeam.Name = "lstTeam"
        Me.lstTeam.Size = New System.Drawing.Size(810, 377)
        Me.lstTeam.TabIndex = 2
        Me.lstTeam.UseCompatibleStateImageBehavior = False
        Me.lstTeam.View = System.Windows.Forms.View.Details
        '
        'colTeamName
        '
        Me.colTeamName.Text = "Display name"
        Me.colTeamName.Width = 240
        '
        'colTeamEmail
        '
        Me.colTeamEmail.Text = "Email"
        Me.colTeamEmail.Width = 280
        '
        'colTeamRole
        '
        Me.colTeamRole.Text = "Role"
        Me.colTeamRole.Width = 130
        '
        'colTeamStatus
        '
        Me.colTeamStatus.Text = "Status"
        Me.colTeamStatus.Width = 130
        '
        'lblInvitePrompt
        '
        Me.lblInvitePrompt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInvitePrompt.AutoSize = True
        Me.lblInvitePrompt.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblInvitePrompt.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblInvitePrompt.Location = New System.Drawing.Point(167, 65)
        Me.lblInvitePrompt.Name = "lblInvitePrompt"
        Me.lblInvitePrompt.Size = New System.Drawing.Size(121, 15)
        Me.lblInvitePrompt.TabIndex = 3
        Me.lblInvitePrompt.Text = "Invite new member:"
        '
        'txtInviteEmail
        '
        Me.txtInviteEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInviteEmail.Location = New System.Drawing.Point(295, 61)
        Me.txtInviteEmail.MaxLength = 254
        Me.txtInviteEmail.Name = "txtInviteEmail"
        Me.txtInviteEmail.Size = New System.Drawing.Size(280, 23)
        Me.txtInviteEmail.TabIndex = 4
        '
        'cboInviteRole
        '
        Me.cboInviteRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInviteRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInviteRole.FormattingEnabled = True
        Me.cboInviteRole.Items.AddRange(New Object() {"admin", "staff"})
        Me.cboInviteRole.Location = New System.Drawing.Point(582, 61)
        Me.cboInviteRole.Name = "cboInviteRole"
        Me.cboInviteRole.Size = New System.Drawing.Size(112, 23)
        Me.cboInviteRole.TabIndex = 5
        '
        'lblTeamSelectionPrompt
        '
        Me.lblTeamSelectionPrompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTeamSelectionPrompt.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTeamSelectionPrompt.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTeamSelectionPrompt.Location = New System.Drawing.Point(3, 478)
        Me.lblTeamSelectionPrompt.Name = "lblTeamSelectionPrompt"
        Me.lblTeamSelectionPrompt.Size = New System.Drawing.Size(451, 23)
        Me.lblTeamSelectionPrompt.TabIndex = 7
        Me.lblTeamSelectionPrompt.Text = "Selected: (none)"
        Me.lblTeamSelectionPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMemberRole
        '
        Me.cboMemberRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMemberRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMemberRole.FormattingEnabled = True
        Me.cboMemberRole.Items.AddRange(New Object() {"admin", "staff"})
        Me.cboMemberRole.Location = New System.Drawing.Point(463, 478)
        Me.cboMemberRole.Name = "cboMemberRole"
        Me.cboMemberRole.Size = New System.Drawing.Size(112, 23)
        Me.cboMemberRole.TabIndex = 8
        '
        'lblTeamEditStatus
        '
        Me.lblTeamEditStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTeamEditStatus.AutoSize = True
        Me.lblTeamEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblTeamEditStatus.Location = New System.Drawing.Point(13, 407)
        Me.lblTeamEditStatus.Name = "lblTeamEditStatus"
        Me.lblTeamEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblTeamEditStatus.TabIndex = 12
        '
        'cmdInviteSend
        '
        Me.cmdInviteSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInviteSend.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdInviteSend.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInviteSend.Location = New System.Drawing.Point(700, 59)
        Me.cmdInviteSend.Name = "cmdInviteSend"
        Me.cmdInviteSend.ShowTextEffects = False
        Me.cmdInviteSend.Size = New System.Drawing.Size(110, 26)
        Me.cmdInviteSend.TabIndex = 6
        Me.cmdInviteSend.Text = "Send invite"
        Me.cmdInviteSend.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdMemberApplyRole
        '
        Me.cmdMemberApplyRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberApplyRole.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdMemberApplyRole.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberApplyRole.Location = New System.Drawing.Point(585, 477)
        Me.cmdMemberApplyRole.Name = "cmdMemberApplyRole"
        Me.cmdMemberApplyRole.ShowTextEffects = False
        Me.cmdMemberApplyRole.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberApplyRole.TabIndex = 9
        Me.cmdMemberApplyRole.Text = "Change role"
        Me.cmdMemberApplyRole.ThemeColor = System.Drawing.Color.LightYellow
        '
        'cmdMemberRemove
        '
        Me.cmdMemberRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberRemove.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdMemberRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberRemove.Location = New System.Drawing.Point(701, 477)
        Me.cmdMemberRemove.Name = "cmdMemberRemove"
        Me.cmdMemberRemove.ShowTextEffects = False
        Me.cmdMemberRemove.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberRemove.TabIndex = 10
        Me.cmdMemberRemove.Text = "Remove member"
        Me.cmdMemberRemove.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdMemberCancelInvite
        '
        Me.cmdMemberCancelInvite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberCancelInvite.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdMemberCancelInvite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberCancelInvite.Location = New System.Drawing.Point(701, 477)
        Me.cmdMemberCancelInvite.Name = "cmdMemberCancelInvite"
        Me.cmdMemberCancelInvite.ShowTextEffects = False
        Me.cmdMemberCancelInvite.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberCancelInvite.TabIndex = 11
        Me.cmdMemberCancelInvite.Text = "Cancel invite"
        Me.cmdMemberCancelInvite.ThemeColor = System.Drawing.Color.LightCoral
        Me.cmdMemberCancelInvite.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(0, 537)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(8, 4, 8, 0)
        Me.lblStatus.Size = New System.Drawing.Size(824, 24)
        Me.lblStatus.TabIndex = 1
        '
        'tabFeedback
        '
        Me.tabFeedback.Controls.Add(Me.lblFeedbackType)
        Me.tabFeedback.Controls.Add(Me.cmbFeedbackType)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackSubject)
        Me.tabFeedback.Controls.Add(Me.txtFeedbackSubject)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackHint)
        Me.tabFeedback.Controls.Add(Me.txtFeedbackMessage)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackSubmit)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackStatus)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackAttachTitle)
        Me.tabFeedback.Controls.Add(Me.lstFeedbackFiles)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackAddFiles)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackRemoveFile)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackShotCommander)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackShotSuite)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackShotHint)
        Me.tabFeedback.Controls.Add(Me.Panel11)
        Me.tabFeedback.Location = New System.Drawing.Point(4, 24)
        Me.tabFeedback.Name = "tabFeedback"
        Me.tabFeedback.Size = New System.Drawing.Size(816, 509)
        Me.tabFeedback.TabIndex = 10
        Me.tabFeedback.Text = "Feedback!"
        Me.tabFeedback.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.BackgroundImage = CType(resources.GetObject("Panel11.BackgroundImage"), System.Drawing.Image)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(816, 47)
        Me.Panel11.TabIndex = 32
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(7, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(622, 15)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "We are extremely proactive to making sure you get the best value from this servic" &
    "e. Your feedback is critical!"
        '
        'lblFeedbackType
        '
        Me.lblFeedbackType.AutoSize = True
        Me.lblFeedbackType.Location = New System.Drawing.Point(12, 60)
        Me.lblFeedbackType.Name = "lblFeedbackType"
        Me.lblFeedbackType.Size = New System.Drawing.Size(151, 15)
        Me.lblFeedbackType.TabIndex = 33
        Me.lblFeedbackType.Text = "What are you sending us?"
        '
        'cmbFeedbackType
        '
        Me.cmbFeedbackType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFeedbackType.FormattingEnabled = True
        Me.cmbFeedbackType.Items.AddRange(New Object() {"A bug or problem", "A feature request or idea"})
        Me.cmbFeedbackType.Location = New System.Drawing.Point(12, 78)
        Me.cmbFeedbackType.Name = "cmbFeedbackType"
        Me.cmbFeedbackType.Size = New System.Drawing.Size(210, 23)
        Me.cmbFeedbackType.TabIndex = 34
        '
        'lblFeedbackSubject
        '
        Me.lblFeedbackSubject.AutoSize = True
        Me.lblFeedbackSubject.Location = New System.Drawing.Point(12, 110)
        Me.lblFeedbackSubject.Name = "lblFeedbackSubject"
        Me.lblFeedbackSubject.Size = New System.Drawing.Size(87, 15)
        Me.lblFeedbackSubject.TabIndex = 35
        Me.lblFeedbackSubject.Text = "Short summary"
        '
        'txtFeedbackSubject
        '
        Me.txtFeedbackSubject.Location = New System.Drawing.Point(12, 128)
        Me.txtFeedbackSubject.MaxLength = 200
        Me.txtFeedbackSubject.Name = "txtFeedbackSubject"
        Me.txtFeedbackSubject.Size = New System.Drawing.Size(448, 23)
        Me.txtFeedbackSubject.TabIndex = 36
        '
        'lblFeedbackHint
        '
        Me.lblFeedbackHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackHint.Location = New System.Drawing.Point(12, 158)
        Me.lblFeedbackHint.Name = "lblFeedbackHint"
        Me.lblFeedbackHint.Size = New System.Drawing.Size(448, 48)
        Me.lblFeedbackHint.TabIndex = 37
        Me.lblFeedbackHint.Text = "Tell us what you were doing, what happened and what you expected to happen. Paste" &
    " any error message text here exactly as it appears, it saves a lot of back and f" &
    "orth!"
        '
        'txtFeedbackMessage
        '
        Me.txtFeedbackMessage.AcceptsReturn = True
        Me.txtFeedbackMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFeedbackMessage.Location = New System.Drawing.Point(12, 208)
        Me.txtFeedbackMessage.MaxLength = 60000
        Me.txtFeedbackMessage.Multiline = True
        Me.txtFeedbackMessage.Name = "txtFeedbackMessage"
        Me.txtFeedbackMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFeedbackMessage.Size = New System.Drawing.Size(448, 246)
        Me.txtFeedbackMessage.TabIndex = 38
        '
        'cmdFeedbackSubmit
        '
        Me.cmdFeedbackSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackSubmit.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdFeedbackSubmit.Location = New System.Drawing.Point(12, 462)
        Me.cmdFeedbackSubmit.Name = "cmdFeedbackSubmit"
        Me.cmdFeedbackSubmit.ShowTextEffects = False
        Me.cmdFeedbackSubmit.Size = New System.Drawing.Size(170, 38)
        Me.cmdFeedbackSubmit.TabIndex = 39
        Me.cmdFeedbackSubmit.Text = "Send to SELRODEX"
        Me.cmdFeedbackSubmit.ThemeColor = System.Drawing.Color.MediumSeaGreen
        '
        'lblFeedbackStatus
        '
        Me.lblFeedbackStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackStatus.Location = New System.Drawing.Point(192, 462)
        Me.lblFeedbackStatus.Name = "lblFeedbackStatus"
        Me.lblFeedbackStatus.Size = New System.Drawing.Size(268, 38)
        Me.lblFeedbackStatus.TabIndex = 40
        Me.lblFeedbackStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFeedbackAttachTitle
        '
        Me.lblFeedbackAttachTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackAttachTitle.AutoSize = True
        Me.lblFeedbackAttachTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFeedbackAttachTitle.Location = New System.Drawing.Point(472, 60)
        Me.lblFeedbackAttachTitle.Name = "lblFeedbackAttachTitle"
        Me.lblFeedbackAttachTitle.Size = New System.Drawing.Size(78, 15)
        Me.lblFeedbackAttachTitle.TabIndex = 41
        Me.lblFeedbackAttachTitle.Text = "Attachments"
        '
        'lstFeedbackFiles
        '
        Me.lstFeedbackFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFeedbackFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFbFileName, Me.colFbFileSize})
        Me.lstFeedbackFiles.FullRowSelect = True
        Me.lstFeedbackFiles.HideSelection = False
        Me.lstFeedbackFiles.Location = New System.Drawing.Point(472, 80)
        Me.lstFeedbackFiles.Name = "lstFeedbackFiles"
        Me.lstFeedbackFiles.Size = New System.Drawing.Size(332, 180)
        Me.lstFeedbackFiles.TabIndex = 42
        Me.lstFeedbackFiles.UseCompatibleStateImageBehavior = False
        Me.lstFeedbackFiles.View = System.Windows.Forms.View.Details
        '
        'colFbFileName
        '
        Me.colFbFileName.Text = "File"
        Me.colFbFileName.Width = 225
        '
        'colFbFileSize
        '
        Me.colFbFileSize.Text = "Size"
        Me.colFbFileSize.Width = 80
        '
        'cmdFeedbackAddFiles
        '
        Me.cmdFeedbackAddFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackAddFiles.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdFeedbackAddFiles.Location = New System.Drawing.Point(472, 266)
        Me.cmdFeedbackAddFiles.Name = "cmdFeedbackAddFiles"
        Me.cmdFeedbackAddFiles.ShowTextEffects = False
        Me.cmdFeedbackAddFiles.Size = New System.Drawing.Size(160, 30)
        Me.cmdFeedbackAddFiles.TabIndex = 43
        Me.cmdFeedbackAddFiles.Text = "Attach files..."
        Me.cmdFeedbackAddFiles.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdFeedbackRemoveFile
        '
        Me.cmdFeedbackRemoveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackRemoveFile.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdFeedbackRemoveFile.Location = New System.Drawing.Point(644, 266)
        Me.cmdFeedbackRemoveFile.Name = "cmdFeedbackRemoveFile"
        Me.cmdFeedbackRemoveFile.ShowTextEffects = False
        Me.cmdFeedbackRemoveFile.Size = New System.Drawing.Size(160, 30)
        Me.cmdFeedbackRemoveFile.TabIndex = 44
        Me.cmdFeedbackRemoveFile.Text = "Remove selected"
        Me.cmdFeedbackRemoveFile.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdFeedbackShotCommander
        '
        Me.cmdFeedbackShotCommander.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackShotCommander.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdFeedbackShotCommander.Location = New System.Drawing.Point(472, 302)
        Me.cmdFeedbackShotCommander.Name = "cmdFeedbackShotCommander"
        Me.cmdFeedbackShotCommander.ShowTextEffects = False
        Me.cmdFeedbackShotCommander.Size = New System.Drawing.Size(332, 30)
        Me.cmdFeedbackShotCommander.TabIndex = 45
        Me.cmdFeedbackShotCommander.Text = "Attach a screenshot of SELRODEX Commander"
        Me.cmdFeedbackShotCommander.ThemeColor = System.Drawing.Color.Khaki
        '
        'cmdFeedbackShotSuite
        '
        Me.cmdFeedbackShotSuite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackShotSuite.ButtonTheme = SButton.CButton.Themes.Flat
        Me.cmdFeedbackShotSuite.Location = New System.Drawing.Point(472, 338)
        Me.cmdFeedbackShotSuite.Name = "cmdFeedbackShotSuite"
        Me.cmdFeedbackShotSuite.ShowTextEffects = False
        Me.cmdFeedbackShotSuite.Size = New System.Drawing.Size(332, 30)
        Me.cmdFeedbackShotSuite.TabIndex = 46
        Me.cmdFeedbackShotSuite.Text = "Attach a screenshot of SELRODEX Design Suite"
        Me.cmdFeedbackShotSuite.ThemeColor = System.Drawing.Color.Khaki
        '
        'lblFeedbackShotHint
        '
        Me.lblFeedbackShotHint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackShotHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackShotHint.Location = New System.Drawing.Point(472, 374)
        Me.lblFeedbackShotHint.Name = "lblFeedbackShotHint"
        Me.lblFeedbackShotHint.Size = New System.Drawing.Size(332, 62)
        Me.lblFeedbackShotHint.TabIndex = 47
        Me.lblFeedbackShotHint.Text = "One click grabs a clean screenshot of the app window and attaches it automaticall" &
    "y. Much easier to read than a phone photo of the screen!"
        '
        'frmSelrodexProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 561)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(840, 600)
        Me.Name = "frmSelrodexProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELRODEX Business - My Profile"
        Me.tabs.ResumeLayout(False)
        Me.tabAccount.ResumeLayout(False)
        Me.tabAccount.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpJobNotifications.ResumeLayout(False)
        Me.grpJobNotifications.PerformLayout()
        Me.tabGetQuotes.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabJobs.ResumeLayout(False)
        Me.tabJobs.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.grpJobFiles.ResumeLayout(False)
        Me.grpJobEdit.ResumeLayout(False)
        Me.grpJobEdit.PerformLayout()
        CType(Me.numJobReminderOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numJobPriority, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numJobRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabClients.ResumeLayout(False)
        Me.tabClients.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.grpClientEdit.ResumeLayout(False)
        Me.panClientEditScroll.ResumeLayout(False)
        Me.panClientEditScroll.PerformLayout()
        Me.tabStock.ResumeLayout(False)
        Me.tabStock.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.grpStockEdit.ResumeLayout(False)
        Me.grpStockEdit.PerformLayout()
        CType(Me.numStockCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStockReorder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSuppliersList.ResumeLayout(False)
        Me.tabSuppliersList.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.grpSupplierEdit.ResumeLayout(False)
        Me.grpSupplierEdit.PerformLayout()
        CType(Me.numSupLeadTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBrowse.ResumeLayout(False)
        Me.tabBrowse.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tabMyBids.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.tabEquipment.ResumeLayout(False)
        Me.tabEquipment.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.grpEquipmentEdit.ResumeLayout(False)
        Me.grpEquipmentEdit.PerformLayout()
        CType(Me.numEqYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEqHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeam.ResumeLayout(False)
        Me.tabTeam.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.tabFeedback.ResumeLayout(False)
        Me.tabFeedback.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
