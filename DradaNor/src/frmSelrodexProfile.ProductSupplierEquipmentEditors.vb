' Drives the editor panes of a business profile form: the selected row in each list view (stock,
' products, suppliers, equipment, team) is read back from that row's Tag object and copied into
' the tab's edit controls. An empty selection or an Add button puts the pane into its blank "new"
' state. Each pane keeps its current record in a private field, which is Nothing while a new
' record is being created, and shows Archive or Restore according to that record's archived state.
' Money moves between integer cents in the DTOs and culture-formatted dollar text in the text
' boxes. The lookup-by-id helpers select a row, which raises the list's selection event and so
' rebinds the editor. When a tier gate error arrives, the affected list is emptied and a gate
' overlay or a status message is shown.
Imports System.Globalization
Imports System.IO
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Shared by every instance of the form. The products button appends "/products" directly to
    ''' this value, so it is used as a bare origin with no trailing path.
    ''' </summary>
    Public Shared Property WebOrigin As String
    #End If

    ' Product editor state
    '' Cached reference data for the product editor's material and stock dropdowns.

    '' Currently selected supplier and equipment rows.

    '' Team tab state. We cache the currently-selected team member/invite so the action buttons
    '' (change role / remove / cancel invite) know which row they're acting on, and we keep the
    '' member-vs-invite distinction so the button set can swap accordingly.

#Region "Stock tab (read-only, gated by inventory_import_export)"

    ''' <summary>
    ''' Selects the first row whose InventoryItemDto tag has a matching PublicId and scrolls it into
    ''' view. Rows with other tags are skipped. A null or empty id, or no match, leaves the
    ''' selection as it was.
    ''' </summary>
    Private Sub SelectStockByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each li As ListViewItem In lstStock.Items
            Dim d = TryCast(li.Tag, InventoryItemDto)
            If d IsNot Nothing AndAlso d.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Products tab (gated by catalog)"

    ''' <summary>
    ''' Process.Start on a URL opens it with the shell's default handler. If that throws, the inner
    ''' Try copies the URL and explains; if the clipboard also fails, the click ends silently, so no
    ''' exception escapes this handler.
    ''' </summary>
    Private Sub cmdProductsOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdProductsOpenInBrowser.Click
        ' Opens the products page in the browser. Falls back to a clipboard copy if the
        ' browser launch is blocked.
        Try
            System.Diagnostics.Process.Start(WebOrigin & "/products")
        Catch
            Try
                Clipboard.SetText(WebOrigin & "/products")
                MessageBox.Show(Me, "Could not open the browser. The URL has been copied to your clipboard: " & WebOrigin & "/products", "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Formats a ProductDto's sell price as a dollar string ("$25.00 inc" etc.).
    ''' Returns blank when the API didn't send a value (no price set yet).
    ''' </summary>
    Private Shared Function FormatProductPrice(p As ProductDto) As String
        ' Only HasValue is checked, so a price of zero cents is still formatted; only a missing
        ' product or an unset price gives blank.
        If p Is Nothing OrElse Not p.SellPriceCents.HasValue Then Return ""
        Return FormatMoney(p.SellPriceCents.Value) & If(p.PriceIncludesTax, " inc", "")
    End Function

    ''' <summary>
    ''' Fills the product editor's material-type combo with the cached list. The top row is
    ''' the sentinel "(none)" so the user can clear the link without selecting a real material.
    ''' </summary>
    Private Sub PopulateProductMaterialCombo()
        ' BeginUpdate/EndUpdate batch the redraw while the list is rebuilt. Clear also drops any
        ' synthetic row that SelectProductMaterialInCombo appended, so each rebuild returns to the
        ' cached list plus the sentinel.
        cboProductMaterial.BeginUpdate()
        cboProductMaterial.Items.Clear()
        ' Index 0 is always the "(none)" sentinel with a Nothing slug.
        ' SelectProductMaterialInCombo selects it when a product has no material.
        cboProductMaterial.Items.Add(New StockMaterialItem(Nothing, "(none)"))
        If _productMaterialTypes IsNot Nothing Then
            For Each m In _productMaterialTypes
                ' A material with a blank name shows its slug instead, so no row is empty.
                cboProductMaterial.Items.Add(New StockMaterialItem(m.PublicSlug, If(String.IsNullOrWhiteSpace(m.Name), m.PublicSlug, m.Name)))
            Next
        End If
        cboProductMaterial.EndUpdate()
        ' Clearing the items resets SelectedIndex to -1, so after a rebuild this lands on the
        ' sentinel rather than leaving the combo blank.
        If cboProductMaterial.SelectedIndex < 0 AndAlso cboProductMaterial.Items.Count > 0 Then
            cboProductMaterial.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills the product editor's stock-usage combo from the cached inventory items
    ''' (archived items filtered out). "(none)" is the sentinel for products that don't
    ''' directly use one stock item.
    ''' </summary>
    Private Sub PopulateProductStockCombo()
        ' Same rebuild pattern as the material combo. Any synthetic link row added by
        ' SelectProductStockInCombo is discarded here.
        cboProductStockItem.BeginUpdate()
        cboProductStockItem.Items.Clear()
        cboProductStockItem.Items.Add(New ProductStockLinkItem(Nothing, "(none)"))
        If _productStockItems IsNot Nothing Then
            For Each si In _productStockItems
                ' Archived stock items are skipped. A product still linked to one is therefore
                ' shown through the synthetic row that SelectProductStockInCombo appends, labelled
                ' with the product's own StockItemName.
                If si.ArchivedAt.HasValue Then Continue For
                cboProductStockItem.Items.Add(New ProductStockLinkItem(si.PublicId, If(String.IsNullOrWhiteSpace(si.Name), si.PublicId, si.Name)))
            Next
        End If
        cboProductStockItem.EndUpdate()
        If cboProductStockItem.SelectedIndex < 0 AndAlso cboProductStockItem.Items.Count > 0 Then
            cboProductStockItem.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection, which also happens briefly between deselecting one row and selecting
    ''' another, puts the editor in new-product mode. Otherwise the first selected row is bound; a
    ''' tag that is not a ProductDto becomes Nothing through TryCast and also blanks the editor.
    ''' </summary>
    Private Sub lstProducts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProducts.SelectedIndexChanged
        If lstProducts.SelectedItems.Count = 0 Then
            BindProductToForm(Nothing)
            Return
        End If
        BindProductToForm(TryCast(lstProducts.SelectedItems(0).Tag, ProductDto))
    End Sub

    ''' <summary>
    ''' Clearing the selection fires SelectedIndexChanged, which already binds Nothing. The explicit
    ''' call covers the case where nothing was selected, so no event fires.
    ''' </summary>
    Private Sub cmdAddProduct_Click(sender As Object, e As EventArgs) Handles cmdAddProduct.Click
        lstProducts.SelectedItems.Clear()
        BindProductToForm(Nothing)
        txtProductName.Focus()
    End Sub

    ''' <summary>
    ''' Loads a catalog DTO into the editor (when non-nil) or blanks the editor for a "new
    ''' product" flow.
    ''' </summary>
    Private Sub BindProductToForm(p As ProductDto)
        _selectedProduct = p
        _suppressProductFormEvents = True
        Try
            If p Is Nothing Then
                grpProductEdit.Text = "New product"
                txtProductName.Text = ""
                txtProductSku.Text = ""
                txtProductCategory.Text = ""
                txtProductPrice.Text = ""
                chkProductPriceIncGst.Checked = False
                txtProductCost.Text = ""
                SelectProductUnitInCombo("ea")
                numProductMinutes.Value = 0D
                SelectProductMaterialInCombo(Nothing, Nothing)
                SelectProductStockInCombo(Nothing, Nothing)
                txtProductDesignFile.Text = ""
                txtProductDescription.Text = ""
                txtProductNotes.Text = ""
                lblProductEditStatus.Text = ""
                cmdProductSave.Visible = True
                ' A new product has nothing to archive or restore, so only Save shows.
                cmdProductArchive.Visible = False
                cmdProductRestore.Visible = False
            Else
                grpProductEdit.Text = If(p.IsArchived, "Edit product (archived)", "Edit product")
                txtProductName.Text = If(p.Name, "")
                txtProductSku.Text = If(p.Sku, "")
                txtProductCategory.Text = If(p.Category, "")
                ' Cents become dollar text: a SellPriceCents of 2599 shows as 25.99, and an unset
                ' price shows blank rather than 0.00.
                txtProductPrice.Text = CentsToDollarText(p.SellPriceCents)
                chkProductPriceIncGst.Checked = p.PriceIncludesTax
                txtProductCost.Text = CentsToDollarText(p.CostCents)
                SelectProductUnitInCombo(p.Unit)
                ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum..Maximum,
                ' so the stored minutes are clamped between 0 and the control's Maximum. With a
                ' Maximum of 600, a stored 900 shows as 600 and a negative value shows as 0.
                numProductMinutes.Value = If(p.ProductionMinutes.HasValue,
                    Math.Max(0D, Math.Min(numProductMinutes.Maximum, p.ProductionMinutes.Value)),
                    0D)
                SelectProductMaterialInCombo(p.MaterialTypeSlug, p.MaterialTypeName)
                SelectProductStockInCombo(p.StockItemPublicId, p.StockItemName)
                txtProductDesignFile.Text = If(p.DesignFile, "")
                txtProductDescription.Text = If(p.Description, "")
                txtProductNotes.Text = If(p.Notes, "")
                lblProductEditStatus.Text = ""

                cmdProductSave.Visible = True
                ' For an existing product, exactly one of Archive and Restore shows, chosen by
                ' IsArchived.
                cmdProductArchive.Visible = Not p.IsArchived
                cmdProductRestore.Visible = p.IsArchived
            End If
        Finally
            _suppressProductFormEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Selects the matching item in the unit combo by exact-string match. Falls back to "ea"
    ''' when the row's unit is blank, and to a typed-in entry when the unit is not in the list.
    ''' </summary>
    Private Sub SelectProductUnitInCombo(value As String)
        ' Blank or Nothing means "ea". Otherwise surrounding spaces are trimmed, so " kg " is
        ' looked up as "kg". FindStringExact ignores case, so "EA" still selects an "ea" item.
        Dim want = If(String.IsNullOrWhiteSpace(value), "ea", value.Trim())
        Dim idx = cboProductUnit.FindStringExact(want)
        If idx >= 0 Then
            cboProductUnit.SelectedIndex = idx
        Else
            '' Type-in fallback - keeps the unknown value visible in the combo.
            cboProductUnit.Text = want
        End If
    End Sub

    ''' <summary>
    ''' Picks the material-type combo row by slug. If the product references a slug not in the
    ''' list, we add a synthetic row so the value is kept.
    ''' </summary>
    Private Sub SelectProductMaterialInCombo(slug As String, displayName As String)
        ' Slugs are matched ignoring case, so "Acrylic-3mm" finds "acrylic-3mm". A miss appends a
        ' row built from the slug and the product's material name, so the product's value stays
        ' selected and visible. A later bind of the same slug finds that row in the loop and does
        ' not add it again. The row stays until PopulateProductMaterialCombo clears the list.
        If Not String.IsNullOrWhiteSpace(slug) Then
            For i = 0 To cboProductMaterial.Items.Count - 1
                Dim s = TryCast(cboProductMaterial.Items(i), StockMaterialItem)
                If s IsNot Nothing AndAlso String.Equals(s.Slug, slug, StringComparison.OrdinalIgnoreCase) Then
                    cboProductMaterial.SelectedIndex = i
                    Return
                End If
            Next
            Dim synthetic = New StockMaterialItem(slug, If(String.IsNullOrWhiteSpace(displayName), slug, displayName))
            ' Items.Add returns the new row's index, which is selected directly.
            cboProductMaterial.SelectedIndex = cboProductMaterial.Items.Add(synthetic)
        ElseIf cboProductMaterial.Items.Count > 0 Then
            cboProductMaterial.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Picks the stock-usage combo row by linking PublicId. Same fallback contract as
    ''' SelectProductMaterialInCombo().
    ''' </summary>
    Private Sub SelectProductStockInCombo(publicId As String, displayName As String)
        ' Unlike the material lookup, ids are compared case-sensitively (Ordinal). The miss branch
        ' is what keeps links to archived items, which PopulateProductStockCombo leaves out of the
        ' list.
        If Not String.IsNullOrWhiteSpace(publicId) Then
            For i = 0 To cboProductStockItem.Items.Count - 1
                Dim s = TryCast(cboProductStockItem.Items(i), ProductStockLinkItem)
                If s IsNot Nothing AndAlso String.Equals(s.PublicId, publicId, StringComparison.Ordinal) Then
                    cboProductStockItem.SelectedIndex = i
                    Return
                End If
            Next
            Dim synthetic = New ProductStockLinkItem(publicId, If(String.IsNullOrWhiteSpace(displayName), publicId, displayName))
            cboProductStockItem.SelectedIndex = cboProductStockItem.Items.Add(synthetic)
        ElseIf cboProductStockItem.Items.Count > 0 Then
            cboProductStockItem.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Cents -> "12.34" textbox string, formatted with the current culture.
    ''' </summary>
    Private Shared Function CentsToDollarText(cents As Long?) As String
        ' Examples: 2599 cents gives 25.99 and 5 cents gives 0.05. The current culture chooses the
        ' decimal separator, so a comma-decimal culture shows 25,99, which TryParseDollarsToCents
        ' reads back with the same culture.
        If Not cents.HasValue Then Return ""
        Return (CDec(cents.Value) / 100D).ToString("0.00", CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' The culture to read a typed amount in. A dot before the last one or two digits is a decimal
    ''' point even where the current culture groups thousands with dots: "12.50", but not "1.250".
    ''' </summary>
    Friend Shared Function AmountCulture(text As String) As CultureInfo
        Return If(System.Text.RegularExpressions.Regex.IsMatch(text, "\.\d{1,2}$"), CultureInfo.InvariantCulture, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' User-typed text -> integer cents. Strips dollar signs and spaces before parsing.
    ''' Blank input gives no value; returns False on unparseable or out-of-range input.
    ''' </summary>
    Private Shared Function TryParseDollarsToCents(text As String, ByRef cents As Long?) As Boolean
        ' cents is reset first, so a False return never leaves an earlier value in the caller's
        ' variable.
        cents = Nothing
        Dim trimmed = (If(text, "")).Trim().Replace("$", "").Replace(" ", "")
        ' Blank input counts as success with cents Nothing. Callers must check both results: True
        ' with Nothing means "no value", and False means the text was rejected.
        If trimmed.Length = 0 Then Return True
        Dim d As Decimal
        ' The amount's own culture is tried first, and the invariant culture only if that fails.
        ' NumberStyles.Number allows a sign, group separators and a decimal point, but not a
        ' currency symbol, which is why "$" is stripped above.
        If Not Decimal.TryParse(trimmed, System.Globalization.NumberStyles.Number, AmountCulture(trimmed), d) AndAlso
           Not Decimal.TryParse(trimmed, System.Globalization.NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
            Return False
        End If
        '' Reasonable upper bound (100M); larger values are almost certainly user error or sample data.
        If d < 0D OrElse d > 100000000D Then Return False
        ' Half-cents round away from zero. For example, "$1 234.565" is stripped to 1234.565,
        ' multiplied to 123456.5, and stored as 123457 cents.
        cents = CLng(Math.Round(d * 100D, MidpointRounding.AwayFromZero))
        Return True
    End Function

    ''' <summary>
    ''' Single error sink for the product editor. Writes the supplied text to the status label in
    ''' red so users can see why the save didn't take.
    ''' </summary>
    Private Sub ShowProductEditError(text As String)
        ' Later binds blank only the label's text.
        lblProductEditStatus.ForeColor = Color.Firebrick
        lblProductEditStatus.Text = text
    End Sub

    ''' <summary>
    ''' Shows a permission error from a product call in the editor's status label, with a
    ''' default message when the API sent none.
    ''' </summary>
    Private Sub ShowProductPermissionDenied(ex As SelrodexApiException)
        ' A message that is only whitespace counts as missing, so the default explanation is shown
        ' instead.
        ShowProductEditError(If(String.IsNullOrWhiteSpace(ex.Message),
            "You do not have permission to manage products. Your organisation owner or admin can give it to you on the SELRODEX Business website (Team).",
            ex.Message))
    End Sub

    ''' <summary>
    ''' Opens a file dialog and assigns the chosen file path to the Design File textbox. No
    ''' upload happens here - the file is just a path reference.
    ''' </summary>
    Private Sub cmdProductBrowseDesignFile_Click(sender As Object, e As EventArgs) Handles cmdProductBrowseDesignFile.Click
        ' Using disposes the dialog on every exit, including the early Return when the user
        ' cancels.
        Using dlg As New OpenFileDialog()
            dlg.Title = "Choose the design file for this product"
            dlg.Filter = "Design files (*.c3p, *.svg, *.dxf)|*.c3p;*.svg;*.dxf|All files (*.*)|*.*"
            ' Seeding the dialog from the current text is best-effort: Path methods can throw on
            ' malformed text, and any failure just opens the dialog with its defaults. A bare name
            ' such as "part.svg" has no directory, so nothing is seeded.
            Try
                Dim existing = (If(txtProductDesignFile.Text, "")).Trim()
                If existing.Length > 0 Then
                    Dim dir = Path.GetDirectoryName(existing)
                    If Not String.IsNullOrEmpty(dir) AndAlso Directory.Exists(dir) Then
                        dlg.InitialDirectory = dir
                        dlg.FileName = Path.GetFileName(existing)
                    End If
                End If
            Catch
            End Try
            ' Cancelling leaves the existing path unchanged.
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            txtProductDesignFile.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Setting Selected raises lstProducts_SelectedIndexChanged, so a successful lookup also binds
    ''' the found product into the editor.
    ''' </summary>
    Private Sub SelectProductByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each li As ListViewItem In lstProducts.Items
            Dim d = TryCast(li.Tag, ProductDto)
            If d IsNot Nothing AndAlso d.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Suppliers tab (gated by suppliers module)"

    ''' <summary>
    ''' Same contract as the products list: no selection binds the blank new-supplier state.
    ''' </summary>
    Private Sub lstSuppliers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSuppliers.SelectedIndexChanged
        If lstSuppliers.SelectedItems.Count = 0 Then
            BindSupplierToForm(Nothing)
            Return
        End If
        BindSupplierToForm(TryCast(lstSuppliers.SelectedItems(0).Tag, SupplierDto))
    End Sub

    Private Sub cmdAddSupplier_Click(sender As Object, e As EventArgs) Handles cmdAddSupplier.Click
        lstSuppliers.SelectedItems.Clear()
        BindSupplierToForm(Nothing)
        txtSupName.Focus()
    End Sub

    ''' <summary>
    ''' The archived state comes from ArchivedAt having a value. The early Return keeps the
    ''' blank-state branch separate from the edit branch.
    ''' </summary>
    Private Sub BindSupplierToForm(s As SupplierDto)
        _selectedSupplier = s
        If s Is Nothing Then
            grpSupplierEdit.Text = "New supplier"
            txtSupName.Text = ""
            txtSupContact.Text = ""
            txtSupEmail.Text = ""
            txtSupPhone.Text = ""
            txtSupWebsite.Text = ""
            txtSupPaymentTerms.Text = ""
            numSupLeadTime.Value = 0D
            txtSupNotes.Text = ""
            lblSupplierEditStatus.Text = ""
            cmdSupplierSave.Visible = True
            cmdSupplierArchive.Visible = False
            cmdSupplierRestore.Visible = False
            Return
        End If
        Dim isArchived = s.ArchivedAt.HasValue
        grpSupplierEdit.Text = If(isArchived, "Edit supplier (archived)", "Edit supplier")
        txtSupName.Text = If(s.Name, "")
        txtSupContact.Text = If(s.ContactName, "")
        txtSupEmail.Text = If(s.Email, "")
        txtSupPhone.Text = If(s.Phone, "")
        txtSupWebsite.Text = If(s.Website, "")
        txtSupPaymentTerms.Text = If(s.PaymentTerms, "")
        ' Lead time is clamped to 0..999 before it is assigned, so 1200 days shows as 999 and -3
        ' shows as 0. New Decimal converts the integer for NumericUpDown.Value.
        numSupLeadTime.Value = If(s.LeadTimeDays.HasValue,
            New Decimal(Math.Max(0, Math.Min(999, s.LeadTimeDays.Value))),
            0D)
        txtSupNotes.Text = If(s.Notes, "")
        lblSupplierEditStatus.Text = ""

        cmdSupplierSave.Visible = True
        cmdSupplierArchive.Visible = Not isArchived
        cmdSupplierRestore.Visible = isArchived
    End Sub

    ''' <summary>
    ''' Selecting a match rebinds the supplier editor through lstSuppliers_SelectedIndexChanged.
    ''' </summary>
    Private Sub SelectSupplierByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each li As ListViewItem In lstSuppliers.Items
            Dim d = TryCast(li.Tag, SupplierDto)
            If d IsNot Nothing AndAlso d.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Equipment tab (gated by equipment)"

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Same contract as the products list. A tag that is not an EquipmentDto binds the blank
    ''' new-machine state.
    ''' </summary>
    Private Sub lstEquipment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstEquipment.SelectedIndexChanged
        If lstEquipment.SelectedItems.Count = 0 Then
            BindEquipmentToForm(Nothing)
            Return
        End If
        BindEquipmentToForm(TryCast(lstEquipment.SelectedItems(0).Tag, EquipmentDto))
    End Sub

    Private Sub cmdAddEquipment_Click(sender As Object, e As EventArgs) Handles cmdAddEquipment.Click
        lstEquipment.SelectedItems.Clear()
        BindEquipmentToForm(Nothing)
        txtEqName.Focus()
    End Sub
    #End If

    Private Sub BindEquipmentToForm(eq As EquipmentDto)
        _selectedEquipment = eq
        If eq Is Nothing Then
            grpEquipmentEdit.Text = "New machine"
            txtEqName.Text = ""
            ' A new machine starts in the "other" category with the "active" status.
            SelectEqCategoryInCombo("other")
            txtEqMake.Text = ""
            txtEqModel.Text = ""
            txtEqSerial.Text = ""
            ' Defaults to the current UTC year, clamped into the control's range because Value
            ' throws outside Minimum..Maximum.
            numEqYear.Value = Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(DateTime.UtcNow.Year)))
            txtEqLocation.Text = ""
            SelectEqStatusInCombo("active")
            numEqHours.Value = 0D
            txtEqNotes.Text = ""
            lblEquipmentEditStatus.Text = ""
            cmdEquipmentSave.Visible = True
            cmdEquipmentArchive.Visible = False
            cmdEquipmentRestore.Visible = False
            Return
        End If
        Dim isArchived = eq.ArchivedAt.HasValue
        grpEquipmentEdit.Text = If(isArchived, "Edit machine (archived)", "Edit machine")
        txtEqName.Text = If(eq.Name, "")
        ' A missing category or status falls back to "other" or "active". A value not in the list
        ' falls back again inside the select helpers.
        SelectEqCategoryInCombo(If(eq.Category, "other"))
        txtEqMake.Text = If(eq.Make, "")
        txtEqModel.Text = If(eq.Model, "")
        txtEqSerial.Text = If(eq.SerialNumber, "")
        ' A stored year is clamped the same way. With no stored year, the field shows the current
        ' year rather than a blank.
        numEqYear.Value = If(eq.YearAcquired.HasValue,
            Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(eq.YearAcquired.Value))),
            Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(DateTime.UtcNow.Year))))
        txtEqLocation.Text = If(eq.Location, "")
        SelectEqStatusInCombo(If(eq.Status, "active"))
        ' Hours are clamped between 0 and the control's Maximum before they are assigned.
        numEqHours.Value = Math.Max(0D, Math.Min(numEqHours.Maximum, eq.HoursRunTotal))
        txtEqNotes.Text = If(eq.Notes, "")
        lblEquipmentEditStatus.Text = ""

        cmdEquipmentSave.Visible = True
        cmdEquipmentArchive.Visible = Not isArchived
        cmdEquipmentRestore.Visible = isArchived
    End Sub

    ''' <summary>
    ''' FindStringExact ignores case. If neither the value nor "other" is in the list, SelectedIndex
    ''' becomes -1 and the combo shows no selection.
    ''' </summary>
    Private Sub SelectEqCategoryInCombo(value As String)
        Dim idx = cboEqCategory.FindStringExact(If(value, "other"))
        cboEqCategory.SelectedIndex = If(idx >= 0, idx, cboEqCategory.FindStringExact("other"))
    End Sub

    ''' <summary>
    ''' Same fallback as the category helper, with "active" as the default status.
    ''' </summary>
    Private Sub SelectEqStatusInCombo(value As String)
        Dim idx = cboEqStatus.FindStringExact(If(value, "active"))
        cboEqStatus.SelectedIndex = If(idx >= 0, idx, cboEqStatus.FindStringExact("active"))
    End Sub

    '' Pretty-prints the equipment status code for the list view ("active"/"idle"/"down"/
    '' "maintenance"/"sold"/"retired" displayed as a capitalised word).
    Private Shared Function PrettyEquipmentStatus(s As String) As String
        ' Codes other than the six listed are shown as received, and Nothing shows as blank.
        Select Case s
            Case "active" : Return "Active"
            Case "idle" : Return "Idle"
            Case "down" : Return "Down"
            Case "maintenance" : Return "Maint."
            Case "sold" : Return "Sold"
            Case "retired" : Return "Retired"
            Case Else : Return If(s, "")
        End Select
    End Function

    ''' <summary>
    ''' A successful match rebinds the equipment editor through lstEquipment_SelectedIndexChanged.
    ''' </summary>
    Private Sub SelectEquipmentByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each li As ListViewItem In lstEquipment.Items
            Dim d = TryCast(li.Tag, EquipmentDto)
            If d IsNot Nothing AndAlso d.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Team tab (admin gated)"

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Tracks the selected team member or invitation so action buttons (change role / remove /
    ''' cancel invite) know which row they're acting on.
    ''' </summary>
    Private Sub lstTeam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTeam.SelectedIndexChanged
        ' Both fields are cleared before the tag is read, so a stale member or invite never
        ' survives a selection change. TryCast leaves whichever field does not match the tag's
        ' type as Nothing.
        _selectedTeamMember = Nothing
        _selectedTeamInvite = Nothing
        If lstTeam.SelectedItems.Count > 0 Then
            Dim tag = lstTeam.SelectedItems(0).Tag
            _selectedTeamMember = TryCast(tag, TeamMemberDto)
            _selectedTeamInvite = TryCast(tag, PendingInvitationDto)
        End If
        UpdateTeamSelectionUI()
    End Sub

    ''' <summary>
    ''' The member branch is checked first. With neither a member nor an invite selected, every
    ''' action control is hidden.
    ''' </summary>
    Private Sub UpdateTeamSelectionUI()
        If _selectedTeamMember IsNot Nothing Then
            Dim m = _selectedTeamMember
            ' A blank display name falls back to the email.
            lblTeamSelectionPrompt.Text = "Selected: " & If(String.IsNullOrWhiteSpace(m.DisplayName), m.Email, m.DisplayName)
            ' The combo entry is chosen from the member's role, falling back to "staff" when the
            ' role is Nothing or not in the list.
            Dim idx = cboMemberRole.FindStringExact(If(m.Role, "staff"))
            cboMemberRole.SelectedIndex = If(idx >= 0, idx, cboMemberRole.FindStringExact("staff"))
            ' Owner and self rows stay read-only.
            Dim canEdit = Not m.IsOwner AndAlso Not m.IsSelf
            cboMemberRole.Visible = canEdit
            cmdMemberApplyRole.Visible = canEdit
            cmdMemberRemove.Visible = canEdit
            cmdMemberCancelInvite.Visible = False
        ElseIf _selectedTeamInvite IsNot Nothing Then
            lblTeamSelectionPrompt.Text = "Selected: invite to " & _selectedTeamInvite.Email
            cboMemberRole.Visible = False
            cmdMemberApplyRole.Visible = False
            cmdMemberRemove.Visible = False
            cmdMemberCancelInvite.Visible = True
        Else
            lblTeamSelectionPrompt.Text = "Selected: (none)"
            cboMemberRole.Visible = False
            cmdMemberApplyRole.Visible = False
            cmdMemberRemove.Visible = False
            cmdMemberCancelInvite.Visible = False
        End If
    End Sub
    #End If

#End Region

#Region "Tier-gating UI helper"

    ''' <summary>
    ''' Clears the target list so previously-loaded data doesn't masquerade as still available,
    ''' then shows the gate overlay on the list's tab page, or a status message when the list
    ''' is not on a tab.
    ''' </summary>
    Private Sub HandleTierGate(target As ListView, ex As SelrodexApiException, fallback As String)
        ' A Nothing target skips the clear. Because FindParentTabPage returns Nothing for it, it
        ' also ends in the status message.
        If target IsNot Nothing Then
            target.BeginUpdate()
            target.Items.Clear()
            target.EndUpdate()
        End If

        ' The nearest enclosing TabPage decides where the gate is shown.
        Dim tabPage = FindParentTabPage(target)
        If tabPage Is Nothing Then
            ' The fallback text is used only when the exception message is Nothing; an empty
            ' message is passed through as is.
            ShowStatus(If(ex.Message, fallback), True)
            Return
        End If

        ShowOrUpdateGateOverlay(tabPage, ex, fallback)
    End Sub

    '' Walks up the parent chain to find the nearest TabPage ancestor of control c. Returns
    '' Nothing when the control is not on any tab.
    Private Function FindParentTabPage(c As Control) As TabPage
        ' The walk starts at c itself, so a TabPage passed in is returned as is. The loop ends at
        ' a control with no Parent.
        Dim cur = c
        While cur IsNot Nothing
            Dim tp = TryCast(cur, TabPage)
            If tp IsNot Nothing Then Return tp
            cur = cur.Parent
        End While
        Return Nothing
    End Function

#End Region

End Class
