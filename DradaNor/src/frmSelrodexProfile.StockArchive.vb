' Event handlers on the profile form for stock items: saving (create or update), archiving and
' restoring, plus reloading the supplier list. Each stock handler returns early without a client
' or required selection, disables its own button, shows progress in lblStockEditStatus, awaits a
' call on _client.Inventory, then reloads the stock list. An HTTP 402 from the API goes to
' HandleTierGate with lstStock; any other exception shows its message in red. _selectedStock is
' shared state: Nothing means the save creates a new item, otherwise it names the item to update,
' archive or restore.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdStockSave_Click(sender As Object, e As EventArgs) Handles cmdStockSave.Click
        If _client Is Nothing Then Return
        ' Null text is turned into an empty string before Trim, so a blank or whitespace name
        ' stops here and no API call is made.
        Dim name = If(txtStockName.Text, "").Trim()
        If name.Length = 0 Then
            lblStockEditStatus.ForeColor = Drawing.Color.Firebrick
            lblStockEditStatus.Text = "Name is required."
            txtStockName.Focus()
            Return
        End If

        ' TryCast with ?. gives Nothing when nothing is selected or the item is of another type,
        ' so the slug or supplier is then sent as Nothing.
        Dim materialSlug = TryCast(cboStockMaterial.SelectedItem, StockMaterialItem)?.Slug
        Dim supplierPublicId = TryCast(cboStockSupplier.SelectedItem, StockSupplierItem)?.PublicId
        Dim itemType = If(cboStockItemType.SelectedItem IsNot Nothing, cboStockItemType.SelectedItem.ToString(), "material")
        Dim unit = If(String.IsNullOrWhiteSpace(cboStockUnit.Text), "ea", cboStockUnit.Text.Trim())
        Dim sku = NullIfBlank(txtStockSku.Text)
        Dim location = NullIfBlank(txtStockLocation.Text)
        Dim notes = NullIfBlank(txtStockNotes.Text)
        ' The amount is converted to whole cents, and CLng rounds halves to even: 12.345 becomes
        ' 1234.5, then 1234; 12.50 becomes 1250.
        Dim costCents = CLng(numStockCost.Value * 100D)
        ' A reorder value of zero is sent as Nothing, not 0.
        Dim reorderDecimal = If(numStockReorder.Value > 0, CType(numStockReorder.Value, Decimal?), CType(Nothing, Decimal?))

        ' The button stays disabled while the request is awaited, which blocks a second submit;
        ' Finally turns it back on whatever the outcome.
        cmdStockSave.Enabled = False
        lblStockEditStatus.ForeColor = Drawing.Color.DimGray
        lblStockEditStatus.Text = "Saving..."
        Try
            Dim result As InventoryItemDto
            ' The currency is fixed at "AUD" for both create and update.
            If _selectedStock Is Nothing Then
                result = Await _client.Inventory.CreateItemAsync(
                    name, materialSlug, itemType, sku, Nothing, Nothing,
                    Nothing, Nothing, Nothing, Nothing, Nothing,
                    location, unit, costCents, "AUD", 0D,
                    reorderDecimal, supplierPublicId, notes, Nothing)
            Else
                result = Await _client.Inventory.UpdateItemAsync(
                    _selectedStock.PublicId, name, materialSlug, itemType, sku, Nothing, Nothing,
                    Nothing, Nothing, Nothing, Nothing, Nothing,
                    location, Nothing, unit, costCents, "AUD",
                    reorderDecimal, supplierPublicId, notes, Nothing)
            End If
            lblStockEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblStockEditStatus.Text = "Saved."
            ' The list is reloaded first and the item re-selected by the ID the server returned,
            ' so a newly created item also ends up selected.
            Await ReloadStockAsync()
            SelectStockByPublicId(result.PublicId)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Drawing.Color.Firebrick
            lblStockEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdStockSave.Enabled = True
        End Try
    End Sub
    #End If

    Private Async Sub cmdStockArchive_Click(sender As Object, e As EventArgs) Handles cmdStockArchive.Click
        If _client Is Nothing OrElse _selectedStock Is Nothing Then Return
        Dim confirm = MessageBox.Show(Me,
            "Archive '" & _selectedStock.Name & "'?" & vbCrLf & vbCrLf & "Hidden from the default list but its consumption history stays. Tick 'Show archived' to find it again.",
            "Archive stock item",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question)
        If confirm <> DialogResult.Yes Then Return
        ' The ID is read before any await, so the archive call uses the item that was confirmed
        ' even if the reload changes the selection.
        Dim id = _selectedStock.PublicId
        cmdStockArchive.Enabled = False
        lblStockEditStatus.ForeColor = Drawing.Color.DimGray
        lblStockEditStatus.Text = "Archiving..."
        Try
            Await _client.Inventory.ArchiveItemAsync(id, Nothing)
            ' Nothing is re-selected after archiving, since the item is hidden from the default
            ' list.
            Await ReloadStockAsync()
            lblStockEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblStockEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Drawing.Color.Firebrick
            lblStockEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            cmdStockArchive.Enabled = True
        End Try
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdStockRestore_Click(sender As Object, e As EventArgs) Handles cmdStockRestore.Click
        If _client Is Nothing OrElse _selectedStock Is Nothing Then Return
        ' The ID is taken up front because it is needed again after the reload to select the
        ' restored item.
        Dim id = _selectedStock.PublicId
        cmdStockRestore.Enabled = False
        lblStockEditStatus.ForeColor = Drawing.Color.DimGray
        lblStockEditStatus.Text = "Restoring..."
        Try
            Await _client.Inventory.RestoreItemAsync(id, Nothing)
            Await ReloadStockAsync()
            SelectStockByPublicId(id)
            lblStockEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblStockEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstStock, ex, "Stock requires an active subscription.")
        Catch ex As Exception
            lblStockEditStatus.ForeColor = Drawing.Color.Firebrick
            lblStockEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            cmdStockRestore.Enabled = True
        End Try
    End Sub
    #End If

    ' ── Suppliers ─────────────────────

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshSuppliers_Click(sender As Object, e As EventArgs) Handles cmdRefreshSuppliers.Click
        Await ReloadSuppliersAsync()
    End Sub

    ''' <summary>
    ''' Toggling the archived filter reloads the supplier list, the same as the refresh button.
    ''' </summary>
    Private Async Sub chkSuppliersShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuppliersShowArchived.CheckedChanged
        Await ReloadSuppliersAsync()
    End Sub
    #End If
End Class
