Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabAccount As System.Windows.Forms.TabPage
    Friend WithEvents tabGetQuotes As System.Windows.Forms.TabPage
    Friend WithEvents tabJobs As System.Windows.Forms.TabPage
    Friend WithEvents tabClients As System.Windows.Forms.TabPage
    Friend WithEvents tabStock As System.Windows.Forms.TabPage
    Friend WithEvents tabSuppliersList As System.Windows.Forms.TabPage
    Friend WithEvents tabEquipment As System.Windows.Forms.TabPage
    Friend WithEvents tabTeam As System.Windows.Forms.TabPage

    Friend WithEvents lblAccountTitle As System.Windows.Forms.Label
    Friend WithEvents lblEmailLabel As System.Windows.Forms.Label
    Friend WithEvents lblEmailValue As System.Windows.Forms.Label
    Friend WithEvents lblDisplayLabel As System.Windows.Forms.Label
    Friend WithEvents lblDisplayValue As System.Windows.Forms.Label
    Friend WithEvents lblVerifiedLabel As System.Windows.Forms.Label
    Friend WithEvents lblVerifiedValue As System.Windows.Forms.Label
    Friend WithEvents cmdSignOut As SButton.CButton
    Friend WithEvents cmdRefreshAccount As SButton.CButton
    Friend WithEvents cmdResendVerify As SButton.CButton
    Friend WithEvents cmdSettings As SButton.CButton
    Friend WithEvents cmdChangePassword As SButton.CButton
    Friend WithEvents lblVerifyStatus As System.Windows.Forms.Label

    ' Job-notification inbox
    Friend WithEvents grpJobNotifications As System.Windows.Forms.GroupBox
    Friend WithEvents lstJobNotifications As System.Windows.Forms.ListView
    Friend WithEvents colNotifJob As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNotifClient As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNotifWhen As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnkGotoJobs As System.Windows.Forms.LinkLabel

    ' Credits / Priority Support section
    Friend WithEvents lblPrioritySupportTitle As System.Windows.Forms.Label
    Friend WithEvents lblBalanceLabel As System.Windows.Forms.Label
    Friend WithEvents lblBalanceValue As System.Windows.Forms.Label
    Friend WithEvents lblExpiryHint As System.Windows.Forms.Label
    Friend WithEvents cmdBuyCredits As SButton.CButton
    Friend WithEvents lnkViewInvoices As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCreditsStatus As System.Windows.Forms.Label

    ' Get Quotes tab
    Friend WithEvents lblAiTokensTitle As System.Windows.Forms.Label
    Friend WithEvents lblAiTokensLabel As System.Windows.Forms.Label
    Friend WithEvents lblAiTokensValue As System.Windows.Forms.Label
    Friend WithEvents lblAiTokensHint As System.Windows.Forms.Label
    Friend WithEvents cmdBuyAiTokens As SButton.CButton
    Friend WithEvents lblQuotesHint As System.Windows.Forms.Label
    Friend WithEvents cmdPostRequest As SButton.CButton
    Friend WithEvents cmdDeleteRequest As SButton.CButton
    Friend WithEvents cmdRefreshQuotes As SButton.CButton
    Friend WithEvents cmdOpenInBrowser As SButton.CButton
    Friend WithEvents lstRequests As System.Windows.Forms.ListView
    Friend WithEvents colReqTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReqStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReqDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReqResponses As System.Windows.Forms.ColumnHeader

    ' Clients tab
    Friend WithEvents cmdRefreshClients As SButton.CButton
    Friend WithEvents cmdAddClient As SButton.CButton
    Friend WithEvents chkClientsShowArchived As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClientsOpenInBrowser As SButton.CButton
    Friend WithEvents lstClients As System.Windows.Forms.ListView
    Friend WithEvents colCliName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCliCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCliEmail As System.Windows.Forms.ColumnHeader
End Class
