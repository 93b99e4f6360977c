' Restores an archived client and loads the stock list for the profile form. Both flows call the
' backend through the shared _client and then refresh their list. A 402 response goes to
' HandleTierGate with a plan message, and any other failure is shown as a status text. Stock
' loading fills the material-type and supplier caches once, rebuilds lstStock and clears
' _productStockItems so that the product view reloads.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "CLIENT EDIT MODE"

    ' -----------------------------------------------------------------------
    ' Clients tab upgrades: delete + restore (backend archive model).
    ' -----------------------------------------------------------------------

    Private Async Sub cmdClientRestore_Click(sender As Object, e As EventArgs) Handles cmdClientRestore.Click
        ' Needs both a connected client and a selected row, otherwise the click does nothing.
        If _client Is Nothing OrElse _selectedClient Is Nothing Then Return
        ' PublicId is captured first because reloading replaces the list and its selection; it is
        ' used afterwards to reselect the same client.
        Dim publicId = _selectedClient.PublicId
        cmdClientRestore.Enabled = False
        lblClientEditStatus.ForeColor = Color.DimGray
        lblClientEditStatus.Text = "Restoring..."
        Try
            Await _client.Clients.RestoreAsync(publicId)
            Await ReloadClientsAsync()
            SelectClientByPublicId(publicId)
            lblClientEditStatus.ForeColor = Color.SeaGreen
            lblClientEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            lblClientEditStatus.Text = String.Empty
            ' 402 means the plan does not cover clients, so the list gets the upgrade notice
            ' instead of an error text.
            HandleTierGate(lstClients, ex, "Clients are part of the Business plan.")
        Catch ex As Exception
            lblClientEditStatus.ForeColor = Color.Firebrick
            lblClientEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            ' The button comes back whether the restore succeeded, was gated or failed.
            cmdClientRestore.Enabled = True
        End Try
    End Sub

#End Region

#Region "STOCK TAB"

    Private Async Sub cmdRefreshStock_Click(sender As Object, e As EventArgs) Handles cmdRefreshStock.Click
        Await ReloadStockAsync()
    End Sub

    Private Async Sub chkStockShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkStockShowArchived.CheckedChanged
        Await ReloadStockAsync()
    End Sub

    Private Async Function ReloadStockAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading stock...")
        Try
            ' Reference data (rarely changes within a session) - load once and keep.
            If _stockMaterialTypes Is Nothing Then
                ' A failed lookup leaves the cache Nothing, so the combo holds only "(none)" and
                ' the next refresh tries the call again.
                Try
                    _stockMaterialTypes = Await _client.Inventory.ListMaterialTypesAsync()
                Catch
                End Try
                PopulateMaterialTypesCombo()
            End If
            If _stockSuppliersCache Is Nothing Then
                Try
                    _stockSuppliersCache = Await _client.Inventory.ListSuppliersAsync(False)
                Catch
                End Try
                PopulateStockSuppliersCombo()
            End If
            ' Defaults the item type and unit pickers to their first entry only when nothing is
            ' chosen yet, leaving a user's choice alone.
            If cboStockItemType.SelectedIndex < 0 AndAlso cboStockItemType.Items.Count > 0 Then
                cboStockItemType.SelectedIndex = 0
            End If
            If cboStockUnit.Text = "" AndAlso cboStockUnit.Items.Count > 0 Then
                cboStockUnit.SelectedIndex = 0
            End If

            ' Passes the archived checkbox state, which is why toggling it triggers a full reload.
            Dim items = Await _client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing,
                True,
                chkStockShowArchived.Checked, False)

            ' Any earlier upgrade overlay is removed only once the items call succeeds.
            ClearGateOverlay(tabStock)
            lstStock.BeginUpdate()
            lstStock.Items.Clear()
            For Each i In items
                ' Null text fields become empty strings, and a missing reorder level leaves its
                ' column blank.
                Dim lvi As New ListViewItem(If(i.Name, ""))
                lvi.SubItems.Add(If(i.MaterialTypeName, ""))
                lvi.SubItems.Add(FormatQty(i.QtyOnHand))
                lvi.SubItems.Add(If(i.Unit, ""))
                lvi.SubItems.Add(If(Not i.QtyReorderAt.HasValue, "", FormatQty(i.QtyReorderAt.Value)))
                lvi.SubItems.Add(If(i.Location, ""))
                ' Archived rows greyed; low-stock flag painted amber (matches
                ' desktop's Color.DarkOrange when QtyOnHand < QtyReorderAt).
                If i.ArchivedAt.HasValue Then
                    lvi.ForeColor = Color.DimGray
                ElseIf i.QtyReorderAt.HasValue AndAlso i.QtyOnHand < i.QtyReorderAt.Value Then
                    ' Only non-archived rows reach this test. With a reorder level of 5, 3 on hand
                    ' turns amber but exactly 5 does not, since the test is strictly less than.
                    lvi.ForeColor = Color.DarkOrange
                End If
                lvi.Tag = i
                lstStock.Items.Add(lvi)
            Next
            lstStock.EndUpdate()
            ShowStatus(items.Count.ToString() & " stock item(s).", False)
            ' Invalidate product workstation grid so next visit reloads with
            ' fresh balance (e.g. after adding/consuming stock).
            _productStockItems = Nothing
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ' Only the items call can raise this here, because the two reference lookups catch
            ' their own errors.
            HandleTierGate(lstStock, ex, "Stock and inventory require an active subscription.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' Busy state is cleared on success, gate or error.
            WithBusy(False, Nothing)
        End Try
    End Function

#End Region


End Class
