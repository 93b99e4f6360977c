' Handles the product editor and supplier list of a Windows Forms screen, calling the business
' client asynchronously. Save checks the fields in order, turns dollar text into cents, and
' creates or updates depending on whether a product is selected. After any change it reloads the
' product list and, for save and restore, selects the product again. Each action disables its
' button while the call runs, shows progress in the status label, and routes HTTP 402 to the
' plan-limit handler, 403 to the permission message and anything else to the status label. Small
' item classes pair an id with a label for combo boxes.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile


    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Wraps a tax for a checked list; ToString gives DisplayLabel, or an empty string when no tax
    ''' is wrapped, so the list never shows a null entry.
    ''' </summary>
    Private Class TaxCheckedItem
        Public ReadOnly Property Tax As TaxDto

        Public Sub New(t As TaxDto)
            ' Read-only auto-properties can only be set through their backing field in the
            ' constructor.
            _Tax = t
        End Sub

        Public Overrides Function ToString() As String
            Return If(Tax Is Nothing, "", Tax.DisplayLabel)
        End Function

    End Class
    #End If


    ''' <summary>
    ''' The combo box shows DisplayName through ToString, while save reads Slug from the selected
    ''' item.
    ''' </summary>
    Private NotInheritable Class StockMaterialItem
        Public ReadOnly Property Slug As String
        Public ReadOnly Property DisplayName As String

        Public Sub New(slug As String, displayName As String)
            _Slug = slug
            _DisplayName = displayName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function

    End Class


    ''' <summary>
    ''' Same pairing as the material item, keyed by a public id instead of a slug.
    ''' </summary>
    Private NotInheritable Class StockSupplierItem
        Public ReadOnly Property PublicId As String
        Public ReadOnly Property DisplayName As String

        Public Sub New(publicId As String, displayName As String)
            _PublicId = publicId
            _DisplayName = displayName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function

    End Class


    ''' <summary>
    ''' On save, the selected item's PublicId is sent as the product's stock link.
    ''' </summary>
    Private NotInheritable Class ProductStockLinkItem
        Public ReadOnly Property PublicId As String
        Public ReadOnly Property DisplayName As String

        Public Sub New(publicId As String, displayName As String)
            _PublicId = publicId
            _DisplayName = displayName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>
    ''' Pairs a client's public id with the name the list shows.
    ''' </summary>
    Private NotInheritable Class JobClientItem
        Public ReadOnly Property PublicId As String
        Public ReadOnly Property DisplayName As String

        Public Sub New(publicId As String, displayName As String)
            _PublicId = publicId
            _DisplayName = displayName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>
    ''' Fields are checked in order: name, then price, then cost. The first failure shows its
    ''' message, focuses that box and stops before any call is made.
    ''' </summary>
    Private Async Sub cmdProductSave_Click(sender As Object, e As EventArgs) Handles cmdProductSave.Click
        If _client Is Nothing Then Return
        ' If turns a Nothing Text into an empty string, so Trim cannot fail.
        Dim name = If(txtProductName.Text, "").Trim()
        If name.Length = 0 Then
            ShowProductEditError("Name is required.")
            txtProductName.Focus() : Return
        End If
        ' Amounts are held as whole cents in a nullable Long, as required by
        ' TryParseDollarsToCents.
        Dim price As Nullable(Of Long) = Nothing
        If Not TryParseDollarsToCents(txtProductPrice.Text, price) Then
            ShowProductEditError("Sell price must be an amount in dollars, like 12.50 (or blank for no price).")
            txtProductPrice.Focus() : Return
        End If
        Dim cost As Nullable(Of Long) = Nothing
        If Not TryParseDollarsToCents(txtProductCost.Text, cost) Then
            ShowProductEditError("Cost must be an amount in dollars, like 4.20 (or blank).")
            txtProductCost.Focus() : Return
        End If
        ' TryCast gives Nothing when nothing is selected, so no material slug is sent.
        Dim material = TryCast(cboProductMaterial.SelectedItem, StockMaterialItem)
        Dim materialSlug = If(material IsNot Nothing, material.Slug, Nothing)
        ' stock-link slot.
        Dim stockLink = TryCast(cboProductStockItem.SelectedItem, ProductStockLinkItem)
        Dim stockItemPublicId = If(stockLink IsNot Nothing, stockLink.PublicId, Nothing)

        ' A blank or whitespace-only unit falls back to "ea".
        Dim unit = If(String.IsNullOrWhiteSpace(cboProductUnit.Text), "ea", cboProductUnit.Text.Trim())
        ' Zero minutes sends no making time, and 12.5 sends 12.5. The CType makes both branches
        ' nullable; with a bare Nothing, If would infer Decimal and send 0 instead.
        Dim minutes As Nullable(Of Decimal) = If(numProductMinutes.Value > 0D, numProductMinutes.Value, CType(Nothing, Nullable(Of Decimal)))
        Dim sku = NullIfBlank(txtProductSku.Text)
        Dim category = NullIfBlank(txtProductCategory.Text)
        Dim designFile = NullIfBlank(txtProductDesignFile.Text)
        Dim description = NullIfBlank(txtProductDescription.Text)
        Dim notes = NullIfBlank(txtProductNotes.Text)
        Dim priceIncludesGst = chkProductPriceIncGst.Checked
        ' Editing keeps the product's existing currency; a new product, or one with a blank
        ' currency, gets "AUD".
        Dim currency = If(_selectedProduct IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(_selectedProduct.Currency),
        _selectedProduct.Currency, "AUD")

        ' Disabling the button stops a second save while the first is awaited; Finally turns it
        ' back on whatever the result.
        cmdProductSave.Enabled = False
        lblProductEditStatus.ForeColor = Color.DimGray
        lblProductEditStatus.Text = "Saving..."
        Try
            Dim result As ProductDto
            ' No selected product means create; otherwise the selected product's PublicId is
            ' updated.
            If _selectedProduct Is Nothing Then
                result = Await _client.Products.CreateAsync(name, sku, category, description, unit, price, cost, currency, priceIncludesGst, minutes, materialSlug, stockItemPublicId, designFile, notes)
            Else
                result = Await _client.Products.UpdateAsync(_selectedProduct.PublicId, name, sku, category, description, unit, price, cost, currency, priceIncludesGst, minutes, materialSlug, stockItemPublicId, designFile, notes)
            End If
            Await ReloadProductsAsync()
            ' Selection uses the id returned by the server, which is the only id a newly created
            ' product has.
            SelectProductByPublicId(result.PublicId)
            lblProductEditStatus.ForeColor = Color.SeaGreen
            lblProductEditStatus.Text = "Saved."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstProducts, ex, "Products and the price list are part of the Business plan.")
        Catch ex As SelrodexApiException When ex.StatusCode = 403
            ShowProductPermissionDenied(ex)
        Catch ex As Exception
            ShowProductEditError("Save failed: " + ex.Message)
        Finally
            cmdProductSave.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Archiving goes ahead only when the user answers Yes.
    ''' </summary>
    Private Async Sub cmdProductArchive_Click(sender As Object, e As EventArgs) Handles cmdProductArchive.Click
        If _client Is Nothing OrElse _selectedProduct Is Nothing Then Return
        If MessageBox.Show(Me, "Archive '" + _selectedProduct.Name + "'?" + vbCrLf + vbCrLf +
                           "Hidden from the default list. Tick 'Show archived' to find it again.",
                           "Archive product", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' The id is copied before any await, so the call targets the product that was confirmed.
        Dim publicId = _selectedProduct.PublicId
        cmdProductArchive.Enabled = False
        lblProductEditStatus.ForeColor = Color.DimGray
        lblProductEditStatus.Text = "Archiving..."
        Try
            Await _client.Products.ArchiveAsync(publicId)
            Await ReloadProductsAsync()   ' archived rows drop off the default (non-archived) list
            lblProductEditStatus.ForeColor = Color.SeaGreen
            lblProductEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstProducts, ex, "Products and the price list are part of the Business plan.")
        Catch ex As SelrodexApiException When ex.StatusCode = 403
            ShowProductPermissionDenied(ex)
        Catch ex As Exception
            ShowProductEditError("Archive failed: " + ex.Message)
        Finally
            cmdProductArchive.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Unlike archive, restore asks for no confirmation. The copied id is used again after the
    ''' reload to select the product.
    ''' </summary>
    Private Async Sub cmdProductRestore_Click(sender As Object, e As EventArgs) Handles cmdProductRestore.Click
        If _client Is Nothing OrElse _selectedProduct Is Nothing Then Return
        Dim publicId = _selectedProduct.PublicId
        cmdProductRestore.Enabled = False
        lblProductEditStatus.ForeColor = Color.DimGray
        lblProductEditStatus.Text = "Restoring..."
        Try
            Await _client.Products.RestoreAsync(publicId)
            Await ReloadProductsAsync()
            SelectProductByPublicId(publicId)   ' re-open it as normal/active
            lblProductEditStatus.ForeColor = Color.SeaGreen
            lblProductEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstProducts, ex, "Products and the price list are part of the Business plan.")
        Catch ex As SelrodexApiException When ex.StatusCode = 403
            ShowProductPermissionDenied(ex)
        Catch ex As Exception
            ShowProductEditError("Restore failed: " + ex.Message)
        Finally
            cmdProductRestore.Enabled = True
        End Try
    End Sub


#Region "Suppliers tab"

    ' -------- Navigation / filters --------------------------------------------------

    Private Async Sub cmdRefreshSuppliers_Click(sender As Object, e As EventArgs) Handles cmdRefreshSuppliers.Click
        ' Reloads the supplier list on demand.
        Await ReloadSuppliersAsync()
    End Sub

    ''' <summary>
    ''' Each toggle reloads the list so its contents match the archived filter.
    ''' </summary>
    Private Async Sub chkSuppliersShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuppliersShowArchived.CheckedChanged
        Await ReloadSuppliersAsync()
    End Sub


#End Region

End Class
