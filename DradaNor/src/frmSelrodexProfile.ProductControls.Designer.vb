Imports System.Windows.Forms

Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblStockOnHandLabel As Label
    Friend WithEvents lblStockOnHandValue As Label
    Friend WithEvents lblStockNotesLabel As Label
    Friend WithEvents txtStockNotes As TextBox
    Friend WithEvents cmdStockSave As SButton.CButton
    Friend WithEvents cmdStockArchive As SButton.CButton
    Friend WithEvents cmdStockRestore As SButton.CButton
    Friend WithEvents lblStockEditStatus As Label
    Friend WithEvents tabProducts As TabPage
    Friend WithEvents cmdProductsOpenInBrowser As SButton.CButton
    Friend WithEvents panProductsHeader As Panel
    Friend WithEvents lblProductsHint As Label
    Friend WithEvents chkProductsShowArchived As CheckBox
    Friend WithEvents cmdRefreshProducts As SButton.CButton
    Friend WithEvents cmdAddProduct As SButton.CButton
    Friend WithEvents lstProducts As ListView
    Friend WithEvents colProductName As ColumnHeader
    Friend WithEvents colProductSku As ColumnHeader
    Friend WithEvents colProductCategory As ColumnHeader
    Friend WithEvents colProductPrice As ColumnHeader
    Friend WithEvents colProductUnit As ColumnHeader
    Friend WithEvents grpProductEdit As GroupBox
    Friend WithEvents panProductEditScroll As Panel
    Friend WithEvents lblProductNameLabel As Label
    Friend WithEvents txtProductName As TextBox
    Friend WithEvents lblProductSkuLabel As Label
    Friend WithEvents txtProductSku As TextBox
    Friend WithEvents lblProductCategoryLabel As Label
    Friend WithEvents txtProductCategory As TextBox
    Friend WithEvents lblProductPriceLabel As Label
    Friend WithEvents txtProductPrice As TextBox
    Friend WithEvents chkProductPriceIncGst As CheckBox
    Friend WithEvents lblProductCostLabel As Label
    Friend WithEvents txtProductCost As TextBox
    Friend WithEvents lblProductUnitLabel As Label
    Friend WithEvents cboProductUnit As ComboBox
    Friend WithEvents lblProductMinutesLabel As Label
    Friend WithEvents numProductMinutes As NumericUpDown
    Friend WithEvents lblProductMaterialLabel As Label
    Friend WithEvents cboProductMaterial As ComboBox
    Friend WithEvents lblProductStockLabel As Label
    Friend WithEvents cboProductStockItem As ComboBox
    Friend WithEvents lblProductDesignFileLabel As Label
    Friend WithEvents txtProductDesignFile As TextBox
    Friend WithEvents cmdProductBrowseDesignFile As Button
    Friend WithEvents lblProductDescriptionLabel As Label
    Friend WithEvents txtProductDescription As TextBox
    Friend WithEvents lblProductNotesLabel As Label
    Friend WithEvents txtProductNotes As TextBox
    Friend WithEvents cmdProductSave As SButton.CButton
    Friend WithEvents cmdProductArchive As SButton.CButton
    Friend WithEvents cmdProductRestore As SButton.CButton
    Friend WithEvents lblProductEditStatus As Label
    Friend WithEvents cmdRefreshSuppliers As SButton.CButton
    Friend WithEvents cmdAddSupplier As SButton.CButton
    Friend WithEvents chkSuppliersShowArchived As CheckBox
    Friend WithEvents lstSuppliers As ListView
    Friend WithEvents colSupName As ColumnHeader
    Friend WithEvents colSupContact As ColumnHeader
    Friend WithEvents colSupPhone As ColumnHeader

End Class
