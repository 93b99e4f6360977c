Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelrodexProfile))
        Me.tabProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProducts.Size = New System.Drawing.Size(816, 509)
        Me.tabProducts.TabIndex = 11
        Me.tabProducts.Text = "Products"
        Me.tabProducts.UseVisualStyleBackColor = True
        '
        'cmdProductsOpenInBrowser
        '
        Me.cmdProductsOpenInBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProductsOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdProductsOpenInBrowser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProductsOpenInBrowser.Location = New System.Drawing.Point(681, 58)
        Me.cmdProductsOpenInBrowser.Name = "cmdProductsOpenInBrowser"
        Me.cmdProductsOpenInBrowser.ShowTextEffects = False
        Me.cmdProductsOpenInBrowser.Size = New System.Drawing.Size(125, 32)
        Me.cmdProductsOpenInBrowser.TabIndex = 4
        Me.cmdProductsOpenInBrowser.Text = "Open in browser"
        Me.cmdProductsOpenInBrowser.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'panProductsHeader
        '
        Me.panProductsHeader.BackgroundImage = CType(resources.GetObject("panProductsHeader.BackgroundImage"), System.Drawing.Image)
        Me.panProductsHeader.Controls.Add(Me.lblProductsHint)
        Me.panProductsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panProductsHeader.Location = New System.Drawing.Point(3, 3)
        Me.panProductsHeader.Name = "panProductsHeader"
        Me.panProductsHeader.Size = New System.Drawing.Size(810, 47)
        Me.panProductsHeader.TabIndex = 39
        '
        'lblProductsHint
        '
        Me.lblProductsHint.AutoSize = True
        Me.lblProductsHint.BackColor = System.Drawing.Color.Transparent
        Me.lblProductsHint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductsHint.ForeColor = System.Drawing.Color.Navy
        Me.lblProductsHint.Location = New System.Drawing.Point(7, 16)
        Me.lblProductsHint.Name = "lblProductsHint"
        Me.lblProductsHint.Size = New System.Drawing.Size(398, 15)
        Me.lblProductsHint.TabIndex = 0
        Me.lblProductsHint.Text = "What your shop sells: prices, units, materials and design files."
        '
        'chkProductsShowArchived
        '
        Me.chkProductsShowArchived.AutoSize = True
        Me.chkProductsShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkProductsShowArchived.Name = "chkProductsShowArchived"
        Me.chkProductsShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkProductsShowArchived.TabIndex = 3
        Me.chkProductsShowArchived.Text = "Show archived"
        Me.chkProductsShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshProducts
        '
        Me.cmdRefreshProducts.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdRefreshProducts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshProducts.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshProducts.Name = "cmdRefreshProducts"
        Me.cmdRefreshProducts.ShowTextEffects = False
        Me.cmdRefreshProducts.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshProducts.TabIndex = 1
        Me.cmdRefreshProducts.Text = "Refresh"
        Me.cmdRefreshProducts.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddProduct
        '
        Me.cmdAddProduct.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdAddProduct.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddProduct.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddProduct.Name = "cmdAddProduct"
        Me.cmdAddProduct.ShowTextEffects = False
        Me.cmdAddProduct.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddProduct.TabIndex = 2
        Me.cmdAddProduct.Text = "Add product"
        Me.cmdAddProduct.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstProducts
        '
        Me.lstProducts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstProducts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProductName, Me.colProductSku, Me.colProductCategory, Me.colProductPrice, Me.colProductUnit})
        Me.lstProducts.FullRowSelect = True
        Me.lstProducts.GridLines = True
        Me.lstProducts.HideSelection = False
        Me.lstProducts.Location = New System.Drawing.Point(10, 100)
        Me.lstProducts.MultiSelect = False
        Me.lstProducts.Name = "lstProducts"
        Me.lstProducts.Size = New System.Drawing.Size(410, 400)
        Me.lstProducts.TabIndex = 5
        Me.lstProducts.UseCompatibleStateImageBehavior = False
        Me.lstProducts.View = System.Windows.Forms.View.Details
        '
        'colProductName
        '
        Me.colProductName.Text = "Name"
        Me.colProductName.Width = 120
        '
        'colProductSku
        '
        Me.colProductSku.Text = "SKU"
        Me.colProductSku.Width = 65
        '
        'colProductCategory
        '
        Me.colProductCategory.Text = "Category"
        Me.colProductCategory.Width = 75
        '
        'colProductPrice
        '
        Me.colProductPrice.Text = "Price"
        Me.colProductPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colProductPrice.Width = 85
        '
        'colProductUnit
        '
        Me.colProductUnit.Text = "Unit"
        Me.colProductUnit.Width = 40
        '
        'grpProductEdit
        '
        Me.grpProductEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProductEdit.Controls.Add(Me.panProductEditScroll)
        Me.grpProductEdit.Location = New System.Drawing.Point(426, 93)
        Me.grpProductEdit.Name = "grpProductEdit"
        Me.grpProductEdit.Size = New System.Drawing.Size(383, 408)
        Me.grpProductEdit.TabIndex = 6
        Me.grpProductEdit.TabStop = False
        Me.grpProductEdit.Text = "Product details"
        '
        'panProductEditScroll
        '
        Me.panProductEditScroll.AutoScroll = True
        Me.panProductEditScroll.Controls.Add(Me.lblProductNameLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductName)
        Me.panProductEditScroll.Controls.Add(Me.lblProductSkuLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductSku)
        Me.panProductEditScroll.Controls.Add(Me.lblProductCategoryLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductCategory)
        Me.panProductEditScroll.Controls.Add(Me.lblProductPriceLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductPrice)
        Me.panProductEditScroll.Controls.Add(Me.chkProductPriceIncGst)
        Me.panProductEditScroll.Controls.Add(Me.lblProductCostLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductCost)
        Me.panProductEditScroll.Controls.Add(Me.lblProductUnitLabel)
        Me.panProductEditScroll.Controls.Add(Me.cboProductUnit)
        Me.panProductEditScroll.Controls.Add(Me.lblProductMinutesLabel)
        Me.panProductEditScroll.Controls.Add(Me.numProductMinutes)
        Me.panProductEditScroll.Controls.Add(Me.lblProductMaterialLabel)
        Me.panProductEditScroll.Controls.Add(Me.cboProductMaterial)
        Me.panProductEditScroll.Controls.Add(Me.lblProductStockLabel)
        Me.panProductEditScroll.Controls.Add(Me.cboProductStockItem)
        Me.panProductEditScroll.Controls.Add(Me.lblProductDesignFileLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductDesignFile)
        Me.panProductEditScroll.Controls.Add(Me.cmdProductBrowseDesignFile)
        Me.panProductEditScroll.Controls.Add(Me.lblProductDescriptionLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductDescription)
        Me.panProductEditScroll.Controls.Add(Me.lblProductNotesLabel)
        Me.panProductEditScroll.Controls.Add(Me.txtProductNotes)
        Me.panProductEditScroll.Controls.Add(Me.cmdProductSave)
        Me.panProductEditScroll.Controls.Add(Me.cmdProductArchive)
        Me.panProductEditScroll.Controls.Add(Me.cmdProductRestore)
        Me.panProductEditScroll.Controls.Add(Me.lblProductEditStatus)
        Me.panProductEditScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panProductEditScroll.Location = New System.Drawing.Point(3, 19)
        Me.panProductEditScroll.Name = "panProductEditScroll"
        Me.panProductEditScroll.Size = New System.Drawing.Size(377, 386)
        Me.panProductEditScroll.TabIndex = 0
        '
        'lblProductNameLabel
        '
        Me.lblProductNameLabel.AutoSize = True
        Me.lblProductNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductNameLabel.Location = New System.Drawing.Point(10, 10)
        Me.lblProductNameLabel.Name = "lblProductNameLabel"
        Me.lblProductNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblProductNameLabel.TabIndex = 0
        Me.lblProductNameLabel.Text = "Name *"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(10, 28)
        Me.txtProductName.MaxLength = 200
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(340, 23)
        Me.txtProductName.TabIndex = 1
        '
        'lblProductSkuLabel
        '
        Me.lblProductSkuLabel.AutoSize = True
        Me.lblProductSkuLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductSkuLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductSkuLabel.Location = New System.Drawing.Point(10, 58)
        Me.lblProductSkuLabel.Name = "lblProductSkuLabel"
        Me.lblProductSkuLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblProductSkuLabel.TabIndex = 2
        Me.lblProductSkuLabel.Text = "SKU"
        '
        'txtProductSku
        '
        Me.txtProductSku.Location = New System.Drawing.Point(10, 76)
        Me.txtProductSku.MaxLength = 64
        Me.txtProductSku.Name = "txtProductSku"
        Me.txtProductSku.Size = New System.Drawing.Size(160, 23)
        Me.txtProductSku.TabIndex = 3
        '
        'lblProductCategoryLabel
        '
        Me.lblProductCategoryLabel.AutoSize = True
        Me.lblProductCategoryLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductCategoryLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductCategoryLabel.Location = New System.Drawing.Point(180, 58)
        Me.lblProductCategoryLabel.Name = "lblProductCategoryLabel"
        Me.lblProductCategoryLabel.Size = New System.Drawing.Size(57, 15)
        Me.lblProductCategoryLabel.TabIndex = 4
        Me.lblProductCategoryLabel.Text = "Category"
        '
        'txtProductCategory
        '
        Me.txtProductCategory.Location = New System.Drawing.Point(180, 76)
        Me.txtProductCategory.MaxLength = 120
        Me.txtProductCategory.Name = "txtProductCategory"
        Me.txtProductCategory.Size = New System.Drawing.Size(170, 23)
        Me.txtProductCategory.TabIndex = 5
        '
        'lblProductPriceLabel
        '
        Me.lblProductPriceLabel.AutoSize = True
        Me.lblProductPriceLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductPriceLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductPriceLabel.Location = New System.Drawing.Point(10, 106)
        Me.lblProductPriceLabel.Name = "lblProductPriceLabel"
        Me.lblProductPriceLabel.Size = New System.Drawing.Size(80, 15)
        Me.lblProductPriceLabel.TabIndex = 6
        Me.lblProductPriceLabel.Text = "Sell price ($)"
        '
        'txtProductPrice
        '
        Me.txtProductPrice.Location = New System.Drawing.Point(10, 124)
        Me.txtProductPrice.MaxLength = 20
        Me.txtProductPrice.Name = "txtProductPrice"
        Me.txtProductPrice.Size = New System.Drawing.Size(110, 23)
        Me.txtProductPrice.TabIndex = 7
        '
        'chkProductPriceIncGst
        '
        Me.chkProductPriceIncGst.AutoSize = True
        Me.chkProductPriceIncGst.Location = New System.Drawing.Point(130, 126)
        Me.chkProductPriceIncGst.Name = "chkProductPriceIncGst"
        Me.chkProductPriceIncGst.Size = New System.Drawing.Size(126, 19)
        Me.chkProductPriceIncGst.TabIndex = 8
        Me.chkProductPriceIncGst.Text = "Price includes GST"
        Me.chkProductPriceIncGst.UseVisualStyleBackColor = True
        '
        'lblProductCostLabel
        '
        Me.lblProductCostLabel.AutoSize = True
        Me.lblProductCostLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductCostLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductCostLabel.Location = New System.Drawing.Point(10, 154)
        Me.lblProductCostLabel.Name = "lblProductCostLabel"
        Me.lblProductCostLabel.Size = New System.Drawing.Size(51, 15)
        Me.lblProductCostLabel.TabIndex = 9
        Me.lblProductCostLabel.Text = "Cost ($)"
        '
        'txtProductCost
        '
        Me.txtProductCost.Location = New System.Drawing.Point(10, 172)
        Me.txtProductCost.MaxLength = 20
        Me.txtProductCost.Name = "txtProductCost"
        Me.txtProductCost.Size = New System.Drawing.Size(110, 23)
        Me.txtProductCost.TabIndex = 10
        '
        'lblProductUnitLabel
        '
        Me.lblProductUnitLabel.AutoSize = True
        Me.lblProductUnitLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductUnitLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductUnitLabel.Location = New System.Drawing.Point(130, 154)
        Me.lblProductUnitLabel.Name = "lblProductUnitLabel"
        Me.lblProductUnitLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblProductUnitLabel.TabIndex = 11
        Me.lblProductUnitLabel.Text = "Unit"
        '
        'cboProductUnit
        '
        Me.cboProductUnit.FormattingEnabled = True
        Me.cboProductUnit.Items.AddRange(New Object() {"ea", "set", "m", "sheet", "hour"})
        Me.cboProductUnit.Location = New System.Drawing.Point(130, 172)
        Me.cboProductUnit.MaxLength = 32
        Me.cboProductUnit.Name = "cboProductUnit"
        Me.cboProductUnit.Size = New System.Drawing.Size(90, 23)
        Me.cboProductUnit.TabIndex = 12
        '
        'lblProductMinutesLabel
        '
        Me.lblProductMinutesLabel.AutoSize = True
        Me.lblProductMinutesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductMinutesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductMinutesLabel.Location = New System.Drawing.Point(230, 154)
        Me.lblProductMinutesLabel.Name = "lblProductMinutesLabel"
        Me.lblProductMinutesLabel.Size = New System.Drawing.Size(117, 15)
        Me.lblProductMinutesLabel.TabIndex = 13
        Me.lblProductMinutesLabel.Text = "Time to make (min)"
        '
        'numProductMinutes
        '
        Me.numProductMinutes.DecimalPlaces = 1
        Me.numProductMinutes.Location = New System.Drawing.Point(230, 172)
        Me.numProductMinutes.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numProductMinutes.Name = "numProductMinutes"
        Me.numProductMinutes.Size = New System.Drawing.Size(120, 23)
        Me.numProductMinutes.TabIndex = 14
        '
        'lblProductMaterialLabel
        '
        Me.lblProductMaterialLabel.AutoSize = True
        Me.lblProductMaterialLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductMaterialLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductMaterialLabel.Location = New System.Drawing.Point(10, 202)
        Me.lblProductMaterialLabel.Name = "lblProductMaterialLabel"
        Me.lblProductMaterialLabel.Size = New System.Drawing.Size(52, 15)
        Me.lblProductMaterialLabel.TabIndex = 15
        Me.lblProductMaterialLabel.Text = "Material"
        '
        'cboProductMaterial
        '
        Me.cboProductMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProductMaterial.FormattingEnabled = True
        Me.cboProductMaterial.Location = New System.Drawing.Point(10, 220)
        Me.cboProductMaterial.Name = "cboProductMaterial"
        Me.cboProductMaterial.Size = New System.Drawing.Size(340, 23)
        Me.cboProductMaterial.TabIndex = 16
        '
        'lblProductStockLabel
        '
        Me.lblProductStockLabel.AutoSize = True
        Me.lblProductStockLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductStockLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductStockLabel.Location = New System.Drawing.Point(10, 250)
        Me.lblProductStockLabel.Name = "lblProductStockLabel"
        Me.lblProductStockLabel.Size = New System.Drawing.Size(129, 15)
        Me.lblProductStockLabel.TabIndex = 17
        Me.lblProductStockLabel.Text = "Made from stock item"
        '
        'cboProductStockItem
        '
        Me.cboProductStockItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProductStockItem.FormattingEnabled = True
        Me.cboProductStockItem.Location = New System.Drawing.Point(10, 268)
        Me.cboProductStockItem.Name = "cboProductStockItem"
        Me.cboProductStockItem.Size = New System.Drawing.Size(340, 23)
        Me.cboProductStockItem.TabIndex = 18
        '
        'lblProductDesignFileLabel
        '
        Me.lblProductDesignFileLabel.AutoSize = True
        Me.lblProductDesignFileLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductDesignFileLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductDesignFileLabel.Location = New System.Drawing.Point(10, 298)
        Me.lblProductDesignFileLabel.Name = "lblProductDesignFileLabel"
        Me.lblProductDesignFileLabel.Size = New System.Drawing.Size(69, 15)
        Me.lblProductDesignFileLabel.TabIndex = 19
        Me.lblProductDesignFileLabel.Text = "Design file"
        '
        'txtProductDesignFile
        '
        Me.txtProductDesignFile.Location = New System.Drawing.Point(10, 316)
        Me.txtProductDesignFile.MaxLength = 512
        Me.txtProductDesignFile.Name = "txtProductDesignFile"
        Me.txtProductDesignFile.Size = New System.Drawing.Size(305, 23)
        Me.txtProductDesignFile.TabIndex = 20
        '
        'cmdProductBrowseDesignFile
        '
        Me.cmdProductBrowseDesignFile.Location = New System.Drawing.Point(320, 315)
        Me.cmdProductBrowseDesignFile.Name = "cmdProductBrowseDesignFile"
        Me.cmdProductBrowseDesignFile.Size = New System.Drawing.Size(30, 25)
        Me.cmdProductBrowseDesignFile.TabIndex = 21
        Me.cmdProductBrowseDesignFile.Text = "..."
        Me.cmdProductBrowseDesignFile.UseVisualStyleBackColor = True
        '
        'lblProductDescriptionLabel
        '
        Me.lblProductDescriptionLabel.AutoSize = True
        Me.lblProductDescriptionLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductDescriptionLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductDescriptionLabel.Location = New System.Drawing.Point(10, 346)
        Me.lblProductDescriptionLabel.Name = "lblProductDescriptionLabel"
        Me.lblProductDescriptionLabel.Size = New System.Drawing.Size(72, 15)
        Me.lblProductDescriptionLabel.TabIndex = 22
        Me.lblProductDescriptionLabel.Text = "Description"
        '
        'txtProductDescription
        '
        Me.txtProductDescription.Location = New System.Drawing.Point(10, 364)
        Me.txtProductDescription.Multiline = True
        Me.txtProductDescription.Name = "txtProductDescription"
        Me.txtProductDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProductDescription.Size = New System.Drawing.Size(340, 60)
        Me.txtProductDescription.TabIndex = 23
        '
        'lblProductNotesLabel
        '
        Me.lblProductNotesLabel.AutoSize = True
        Me.lblProductNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblProductNotesLabel.Location = New System.Drawing.Point(10, 432)
        Me.lblProductNotesLabel.Name = "lblProductNotesLabel"
        Me.lblProductNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblProductNotesLabel.TabIndex = 24
        Me.lblProductNotesLabel.Text = "Notes"
        '
        'txtProductNotes
        '
        Me.txtProductNotes.Location = New System.Drawing.Point(10, 450)
        Me.txtProductNotes.Multiline = True
        Me.txtProductNotes.Name = "txtProductNotes"
        Me.txtProductNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProductNotes.Size = New System.Drawing.Size(340, 60)
        Me.txtProductNotes.TabIndex = 25
        '
        'cmdProductSave
        '
        Me.cmdProductSave.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdProductSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProductSave.Location = New System.Drawing.Point(10, 522)
        Me.cmdProductSave.Name = "cmdProductSave"
        Me.cmdProductSave.ShowTextEffects = False
        Me.cmdProductSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdProductSave.TabIndex = 26
        Me.cmdProductSave.Text = "Save"
        Me.cmdProductSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdProductArchive
        '
        Me.cmdProductArchive.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdProductArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProductArchive.Location = New System.Drawing.Point(95, 522)
        Me.cmdProductArchive.Name = "cmdProductArchive"
        Me.cmdProductArchive.ShowTextEffects = False
        Me.cmdProductArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdProductArchive.TabIndex = 27
        Me.cmdProductArchive.Text = "Archive"
        Me.cmdProductArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdProductRestore
        '
        Me.cmdProductRestore.ButtonTheme = SButton.CButton.Themes.Aqua
        Me.cmdProductRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProductRestore.Location = New System.Drawing.Point(95, 522)
        Me.cmdProductRestore.Name = "cmdProductRestore"
        Me.cmdProductRestore.ShowTextEffects = False
        Me.cmdProductRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdProductRestore.TabIndex = 28
        Me.cmdProductRestore.Text = "Restore"
        Me.cmdProductRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdProductRestore.Visible = False
        '
        'lblProductEditStatus
        '
        Me.lblProductEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblProductEditStatus.Location = New System.Drawing.Point(10, 560)
        Me.lblProductEditStatus.Name = "lblProductEditStatus"
        Me.lblProductEditStatus.Size = New System.Drawing.Size(340, 45)
        Me.lblProductEditStatus.TabIndex = 29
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
        Me.cmdRefreshSuppliers.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.cmdAddSupplier.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.lstSuppliers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdSupplierSave.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.cmdSupplierArchive.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.cmdSupplierRestore.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.Label5.Text = "Open quote requests from other workshops. Double-click a row to view the request a" & _
    "nd submit a bid."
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
        Me.cmdRefreshBrowse.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.lstBrowse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdRefreshBids.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.lstMyBids.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdRefreshEquipment.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.cmdAddEquipment.ButtonTheme = SButton.CButton.Themes.Aqua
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
        Me.lstEquipment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
    End Sub

End Class
