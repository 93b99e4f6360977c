' Declares the fields and controls of a tabbed desktop form for the workspace: one tab page each
' for the account, quote requests, browsing projects, bids, jobs, clients, stock, products,
' suppliers, equipment, team and feedback. Most record tabs repeat one layout: a ListView with its
' column headers, an editor GroupBox of input controls, Save, Archive and Restore buttons, an
' edit-status label, and a private field for the DTO being edited. Private lists keep lookup data
' such as taxes, material types, suppliers, stock items, clients and job files beside those
' selections. A single web-service client field and a busy counter are shared by every tab.
' Constants fix the window titles and the feedback attachment limits.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports System.Net.Http.Headers
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As an Integer rather than a Boolean, it can record more than one outstanding operation at a
    ''' time.
    ''' </summary>
    Private _busyCount As Integer

    ''' <summary>
    ''' Each tab keeps its own selected-record field (_selectedClient, _selectedStock,
    ''' _selectedProduct, _selectedSupplier, _selectedEquipment, _selectedJob, _selectedTeamMember).
    ''' A selection on one tab is therefore stored independently of every other tab's selection.
    ''' </summary>
    Private _selectedClient As ClientDto
    ''' <summary>
    ''' Only the client, product and job editors have a suppress flag, and each has its own Boolean,
    ''' so setting one leaves the others as they are. The stock, supplier and equipment editors have
    ''' no such field.
    ''' </summary>
    #If REPEAT Then ' another version of these members is built (README)
    Private _suppressClientFormEvents As Boolean
    #End If
    ''' <summary>
    ''' Form-wide and separate from _selectedClient, so this list does not change when a different
    ''' client is selected.
    ''' </summary>
    Private _clientTaxesCache As List(Of TaxDto)

#Region "Stock"
    Private _selectedStock As InventoryItemDto
    ''' <summary>
    ''' _stockMaterialTypes and _productMaterialTypes are two separate fields of the same
    ''' MaterialTypeDto list type, so assigning one leaves the other unchanged.
    ''' </summary>
    Private _stockMaterialTypes As List(Of MaterialTypeDto)
    ''' <summary>
    ''' Holds SupplierDto items for the stock tab, apart from _selectedSupplier on the suppliers
    ''' tab.
    ''' </summary>
    Private _stockSuppliersCache As List(Of SupplierDto)
#End Region

#Region "Products"
    Private _selectedProduct As ProductDto
    Private _suppressProductFormEvents As Boolean
    Private _productMaterialTypes As List(Of MaterialTypeDto)
    ''' <summary>
    ''' Uses InventoryItemDto, the same type as _selectedStock, so the product editor's stock
    ''' choices and the stock tab's records have the same shape.
    ''' </summary>
    Private _productStockItems As List(Of InventoryItemDto)
#End Region

#Region "Suppliers"
    Private _selectedSupplier As SupplierDto
#End Region

#Region "Equipment"
    Private _selectedEquipment As EquipmentDto
#End Region

#Region "Team"
    Private _selectedTeamMember As TeamMemberDto
    ''' <summary>
    ''' A pending invitation is a PendingInvitationDto, not a TeamMemberDto, so it is tracked in its
    ''' own field. Nothing in these declarations stops both this field and _selectedTeamMember from
    ''' being set at once.
    ''' </summary>
    Private _selectedTeamInvite As PendingInvitationDto
    #If REPEAT Then ' another version of these members is built (README)
    Private _teamMyRole As String
    #End If
#End Region


#Region "Jobs"
    ''' <summary>
    ''' Dictionary keys are unique, so each TabPage maps to at most one Panel. Adding a second Panel
    ''' for the same TabPage with Add throws; assigning it through the indexer replaces the first.
    ''' </summary>
    #If REPEAT Then ' another version of these members is built (README)
    Private _gateOverlays As Dictionary(Of TabPage, Panel)
    #End If
    Private _jobsRows As List(Of JobDto)
    ''' <summary>
    ''' Billing summaries are keyed by String, one summary per key. A lookup with a key that is not
    ''' present throws through the indexer, while TryGetValue returns False.
    ''' </summary>
    Private _jobsBilling As Dictionary(Of String, JobBillingSummaryDto)
    ''' <summary>
    ''' A ClientDto list kept for the jobs tab, separate from the clients tab's _selectedClient and
    ''' _clientTaxesCache.
    ''' </summary>
    Private _jobsClients As List(Of ClientDto)
    #If REPEAT Then ' another version of these members is built (README)
    Private _suppressJobFormEvents As Boolean
    #End If
    ''' <summary>
    ''' Job files are held as QuoteFileDto, the same DTO type used for quote files.
    ''' </summary>
    Private _jobFiles As List(Of QuoteFileDto)
#End Region
    ''' <summary>
    ''' ReadOnly fixes the list reference once it is assigned in the declaration or a constructor.
    ''' Items can still be added to and removed from the list afterwards.
    ''' </summary>
    #If REPEAT Then ' another version of these members is built (README)
    Private ReadOnly _feedbackAttachments As List(Of String)
    #End If
    Private _feedbackShotCount As Integer
    ''' <summary>
    ''' The two window titles are constants, so their text cannot be changed at run time.
    ''' </summary>
    Private Const CommanderWindowTitle As String = "SELRODEX Commander"

    Private Const DesignSuiteWindowTitle As String = "SELRODEX Design Suite"
    ''' <summary>
    ''' The three limits work together. Twelve files at the 50 MiB per-file cap would come to 600
    ''' MiB, which is three times the 200 MiB total. The total cap is therefore reached after four
    ''' full-size files (4 × 52,428,800 = 209,715,200 bytes).
    ''' </summary>
    Private Const FeedbackMaxFiles As Integer = 12
    ''' <summary>
    ''' 50 × 1024 × 1024 = 52,428,800 bytes. The L suffixes keep the whole product in Long
    ''' arithmetic, matching the constant's type.
    ''' </summary>
    Private Const FeedbackMaxFileBytes As Long = 50L * 1024L * 1024L
    ''' <summary>
    ''' 200 × 1024 × 1024 = 209,715,200 bytes. This fits in an Integer too, but it is typed Long so
    ''' it compares directly with file lengths, which FileInfo.Length reports as Long.
    ''' </summary>
    Private Const FeedbackMaxTotalBytes As Long = 200L * 1024L * 1024L

    ''' <summary>
    ''' An IContainer disposes every component added to it when the container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clients carry Unbilled, Billed and Total columns, the same three money columns the jobs list
    ''' declares.
    ''' </summary>
    Friend WithEvents colCliUnbilled As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCliBilled As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCliTotal As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpClientEdit As System.Windows.Forms.GroupBox
    Friend WithEvents lblClientNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientName As System.Windows.Forms.TextBox
    Friend WithEvents lblClientCompanyLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblClientContactLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientContact As System.Windows.Forms.TextBox
    Friend WithEvents lblClientEmailLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblClientPhoneLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblClientNotesLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientNotes As System.Windows.Forms.TextBox
    Friend WithEvents cmdClientSave As SButton.CButton
    Friend WithEvents cmdClientArchive As SButton.CButton
    Friend WithEvents cmdClientRestore As SButton.CButton
    Friend WithEvents lblClientEditStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' Only the client and product editors have a scroll Panel. The other editors place their
    ''' inputs directly in their GroupBox.
    ''' </summary>
    Friend WithEvents panClientEditScroll As System.Windows.Forms.Panel
    Friend WithEvents lblClientAbnLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The tax-number field is a free-text TextBox, so the control itself enforces no format.
    ''' </summary>
    Friend WithEvents txtClientAbn As System.Windows.Forms.TextBox
    Friend WithEvents lblClientTaxesLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox lets any number of its items be checked at once, so a client can carry
    ''' several taxes, or none.
    ''' </summary>
    Friend WithEvents chkClientTaxes As System.Windows.Forms.CheckedListBox

    Friend WithEvents lblClientAddressLine1Label As System.Windows.Forms.Label
    Friend WithEvents txtClientAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents lblClientAddressLine2Label As System.Windows.Forms.Label
    Friend WithEvents txtClientAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents lblClientCityLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientCity As System.Windows.Forms.TextBox
    Friend WithEvents lblClientStateLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientState As System.Windows.Forms.TextBox
    Friend WithEvents lblClientPostalCodeLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents lblClientCountryLabel As System.Windows.Forms.Label
    Friend WithEvents txtClientCountry As System.Windows.Forms.TextBox

    ''' <summary>
    ''' A Panel used only as bottom space in the client editor. It holds no data.
    ''' </summary>
    Friend WithEvents panClientEditBottomSpacer As System.Windows.Forms.Panel

#Region "Stock"
    '--- Stock tab controls ----------------------------------------------------
    Friend WithEvents cmdRefreshStock As SButton.CButton
    Friend WithEvents cmdAddStock As SButton.CButton
    Friend WithEvents chkStockShowArchived As System.Windows.Forms.CheckBox
    Friend WithEvents lstStock As System.Windows.Forms.ListView
    Friend WithEvents colStockName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockMaterial As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockOnHand As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockUnit As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockReorder As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStockLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpStockEdit As System.Windows.Forms.GroupBox
    Friend WithEvents lblStockNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtStockName As System.Windows.Forms.TextBox
    Friend WithEvents lblStockSkuLabel As System.Windows.Forms.Label
    Friend WithEvents txtStockSku As System.Windows.Forms.TextBox
    Friend WithEvents lblStockMaterialLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The material, item type, unit and supplier inputs are ComboBoxes. Depending on each box's
    ''' DropDownStyle, the user may be limited to the listed items or may also type free text.
    ''' </summary>
    Friend WithEvents cboStockMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents lblStockItemTypeLabel As System.Windows.Forms.Label
    Friend WithEvents cboStockItemType As System.Windows.Forms.ComboBox
    Friend WithEvents lblStockUnitLabel As System.Windows.Forms.Label
    Friend WithEvents cboStockUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblStockCostLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown holds a Decimal clamped between its Minimum and Maximum. Cost and reorder
    ''' level therefore cannot leave that range, whereas TextBox inputs can hold any text.
    ''' </summary>
    Friend WithEvents numStockCost As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStockReorderLabel As System.Windows.Forms.Label
    Friend WithEvents numStockReorder As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStockSupplierLabel As System.Windows.Forms.Label
    Friend WithEvents cboStockSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents lblStockLocationLabel As System.Windows.Forms.Label
    Friend WithEvents txtStockLocation As System.Windows.Forms.TextBox
#End Region

#Region "Products"
    '--- Products tab (Products list + editor) --------------------------------
#End Region
#Region "Suppliers"
    '--- Suppliers tab (Suppliers list + editor) ------------------------------
#End Region

#Region "Equipment"
    '--- Equipment tab (equipment list + editor) -----------------------------
#End Region

#Region "Team"
    '--- Team tab (members list + invite form) -------------------------------
#End Region

    '--- Shared status -------------------------------------------------------

    '--- Browse Projects -----------------------------------------------------

    '--- My Bids -------------------------------------------------------------

#Region "Jobs"
    '--- Jobs tab ------------------------------------------------------------
#End Region
#Region "Provide feedback"
    '--- Provide Feedback tab ------------------------------------------------

    '--- Provide Feedback tab — attachments + screenshots --------------------
#End Region
End Class
