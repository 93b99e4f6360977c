' Handles the stock editor's save, archive and restore buttons and the Products view's refresh and
' archived filter. Each stock action exits early without a client, disables its own button while
' the inventory service call is awaited, reports progress and outcome in the shared status label,
' and re-enables the button in Finally. Save and restore reload the stock list and then reselect
' the affected item by public id, while archive only reloads. A 402 response goes to
' HandleTierGate instead of the generic failure message.
Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    Private Async Sub cmdStockSave_Click(sender As Object, e As EventArgs) Handles cmdStockSave.Click
        If _client Is Nothing Then Exit Sub
        ' Appending an empty string turns a Nothing Text into empty before Trim, so a
        ' whitespace-only name also counts as missing.
        Dim name = (txtStockName.Text & "").Trim()
        If name.Length = 0 Then
            lblStockEditStatus.ForeColor = Color.Firebrick
            lblStockEditStatus.Text = "Name is required."
            txtStockName.Focus()
            Exit Sub
        End If

        ' The null-conditional gives Nothing when the combo has no selection or holds another item
        ' type, so no material or supplier is sent.
        Dim materialSlug = TryCast(cboStockMaterial.SelectedItem, StockMaterialItem)?.Slug
        Dim supplierId = TryCast(cboStockSupplier.SelectedItem, StockSupplierItem)?.PublicId
        ' With no type selected the item is sent as "material", and a blank unit on the next line
        ' defaults to "ea".
        Dim itemType = If(cboStockItemType.SelectedItem IsNot Nothing, cboStockItemType.SelectedItem.ToString(), "material")
        Dim unit = If(String.IsNullOrWhiteSpace(cboStockUnit.Text), "ea", cboStockUnit.Text.Trim())
        Dim sku = NullIfBlank(txtStockSku.Text)
        Dim location = NullIfBlank(txtStockLocation.Text)
        Dim notes = NullIfBlank(txtStockNotes.Text)
        ' Converts the cost to whole cents; Math.Round on a Decimal rounds halves to even, so
        ' 12.345 becomes 1234.5 and then 1234, while 12.355 becomes 1236.
        Dim cents = CLng(Math.Round(numStockCost.Value * 100D))
        ' A zero or negative reorder level means no threshold; the CType is needed because If with
        ' a bare Nothing and a Decimal would infer Decimal and yield 0.
        Dim reorderThreshold As Decimal? = If(numStockReorder.Value <= 0, CType(Nothing, Decimal?), numStockReorder.Value)

        ' Disabling the button stops a second click from starting another request while this one
        ' is awaited.
        cmdStockSave.Enabled = False
        lblStockEditStatus.ForeColor = Color.DimGray
        lblStockEditStatus.Text = "Saving..."
        Try
            Dim saved As Selrodex.Business.Client.Models.InventoryItemDto

            ' No selected item means create, otherwise update by the selected public id; currency
            ' is always sent as AUD.
            If _selectedStock Is Nothing Then
                saved = Await _client.Inventory.CreateItemAsync(
                    name,
                    materialSlug,
                    itemType,
                    sku,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    location,
                    unit,
                    cents,
                    "AUD",
                    0D,
                    reorderThreshold,
                    supplierId,
                    notes)
            Else
                ' The update call takes a different positional argument list from the create call,
                ' so positions are not interchangeable between them.
                saved = Await _client.Inventory.UpdateItemAsync(
                    _selectedStock.PublicId,
                    name,
                    materialSlug,
                    itemType,
                    sku,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    Nothing,
                    location,
                    Nothing,
                    unit,
                    cents,
                    "AUD",
                    reorderThreshold,
                    supplierId,
                    notes)
            End If

            ' The reload is awaited before reselecting, so a newly created item is in the list
            ' when it is looked up by its returned public id.
            Await ReloadStockAsync()
            SelectStockByPublicId(saved.PublicId)
            lblStockEditStatus.ForeColor = Color.SeaGreen
            lblStockEditStatus.Text = "Saved."
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Color.Firebrick
            lblStockEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdStockSave.Enabled = True
        End Try
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdStockArchive_Click(sender As Object, e As EventArgs) Handles cmdStockArchive.Click
        If _client Is Nothing OrElse _selectedStock Is Nothing Then Exit Sub
        ' Any answer other than Yes leaves the item untouched.
        If MessageBox.Show(Me, "Archive '" & _selectedStock.Name & "'?" & vbCrLf & vbCrLf &
            "Hidden from the default list but its consumption history stays. Tick 'Show archived' to find it again.",
            "Archive stock item", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' The id is copied before any await, so the archive call uses the item the user confirmed
        ' even if the selection changes meanwhile.
        Dim stockId = _selectedStock.PublicId
        cmdStockArchive.Enabled = False
        lblStockEditStatus.ForeColor = Color.DimGray
        lblStockEditStatus.Text = "Archiving..."
        Try
            Await _client.Inventory.ArchiveItemAsync(stockId)
            ' Archive does not reselect; the success text is set only after the reload finishes.
            Await ReloadStockAsync()
            lblStockEditStatus.ForeColor = Color.SeaGreen
            lblStockEditStatus.Text = "Archived."
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Color.Firebrick
            lblStockEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            cmdStockArchive.Enabled = True
        End Try
    End Sub
    #End If

    Private Async Sub cmdStockRestore_Click(sender As Object, e As EventArgs) Handles cmdStockRestore.Click
        If _client Is Nothing OrElse _selectedStock Is Nothing Then Exit Sub
        Dim stockId = _selectedStock.PublicId
        cmdStockRestore.Enabled = False
        lblStockEditStatus.ForeColor = Color.DimGray
        lblStockEditStatus.Text = "Restoring..."
        Try
            Await _client.Inventory.RestoreItemAsync(stockId)
            Await ReloadStockAsync()
            ' Reselects with the id captured before the awaits, not with _selectedStock, which the
            ' reload may have replaced.
            SelectStockByPublicId(stockId)
            lblStockEditStatus.ForeColor = Color.SeaGreen
            lblStockEditStatus.Text = "Restored."
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Color.Firebrick
            lblStockEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            cmdStockRestore.Enabled = True
        End Try
    End Sub

    ' Toolbar Refresh button - drops the cached Products reference lists
    ' and reloads the Products view.
    Private Async Sub cmdRefreshProducts_Click(sender As Object, e As EventArgs) Handles cmdRefreshProducts.Click
        _productMaterialTypes = Nothing
        _productStockItems = Nothing
        ' Both cached lists are cleared before the reload starts, so it never runs with only one
        ' of them reset.
        Await ReloadProductsAsync()
    End Sub

    ' Toggle the archived filter on the Products view - reloads the list.
    Private Async Sub chkProductsShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkProductsShowArchived.CheckedChanged
        Await ReloadProductsAsync()
    End Sub

End Class
