' Handles the profile form's client restore and stock tab. Restoring sends the selected client's
' id to the API, rebuilds the client list and selects that client again. The stock tab reloads
' from either the refresh button or the archived checkbox through one shared loader. The loader
' fetches material types and suppliers into form-level caches the first time, then lists items
' into a list view. Each handler reports a 402 status through HandleTierGate and any other error
' as status text.
Option Strict On

Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ' =============================================================================================
    '  CLIENT EDITS
    ' =============================================================================================

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdClientRestore_Click(sender As Object, e As EventArgs) Handles cmdClientRestore.Click
        ' Restore the selected client, then reload the list and reselect it.
        If _client Is Nothing OrElse _selectedClient Is Nothing Then Return
        ' The id is copied first so the same client can be found and selected again after the list
        ' is rebuilt.
        Dim id As String = _selectedClient.PublicId
        ' Disabling the button blocks a second click while the awaits run, and the Finally block
        ' enables it again on every path.
        Me.cmdClientRestore.Enabled = False
        Me.lblClientEditStatus.ForeColor = Color.DimGray
        Me.lblClientEditStatus.Text = "Restoring..."
        Try
            ' The steps run in order (restore, reload, reselect), so the selection is made against
            ' the refreshed list.
            Await _client.Clients.RestoreAsync(id, Nothing)
            Await ReloadClientsAsync()
            SelectClientByPublicId(id)
            Me.lblClientEditStatus.ForeColor = Color.SeaGreen
            Me.lblClientEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(Me.lstClients, ex, "Clients are part of the Business plan.")
        Catch ex As Exception
            Me.lblClientEditStatus.ForeColor = Color.Firebrick
            Me.lblClientEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            Me.cmdClientRestore.Enabled = True
        End Try
    End Sub
    #End If

    ' =============================================================================================
    '  STOCK TAB
    ' =============================================================================================

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshStock_Click(sender As Object, e As EventArgs) Handles cmdRefreshStock.Click
        Await ReloadStockAsync()
    End Sub

    Private Async Sub chkStockShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkStockShowArchived.CheckedChanged
        Await ReloadStockAsync()
    End Sub

    ''' <summary>
    ''' Reloads the stock list. It runs when the refresh button is clicked and when the archived
    ''' checkbox changes, so checking the box re-queries instead of filtering the rows already
    ''' shown.
    ''' </summary>
    Private Async Function ReloadStockAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading stock...")
        Try
            ' Hydrate type + supplier dropdowns once per session. Failures are non-fatal --
            ' the dropdowns are simply left empty.
            If _stockMaterialTypes Is Nothing Then
                ' A Nothing cache means the list has not been fetched yet. If the fetch fails, the
                ' cache is set to an empty list, so later reloads do not try again.
                Try
                    _stockMaterialTypes = Await _client.Inventory.ListMaterialTypesAsync(Nothing)
                Catch
                    _stockMaterialTypes = New List(Of MaterialTypeDto)()
                End Try
                PopulateMaterialTypesCombo()
            End If
            If _stockSuppliersCache Is Nothing Then
                Try
                    _stockSuppliersCache = Await _client.Inventory.ListSuppliersAsync(False, Nothing)
                Catch
                    _stockSuppliersCache = New List(Of SupplierDto)()
                End Try
                PopulateStockSuppliersCombo()
            End If
            ' Default-select if nothing's chosen yet.
            If Me.cboStockItemType.SelectedIndex < 0 AndAlso Me.cboStockItemType.Items.Count > 0 Then
                ' The first type and unit are chosen only when nothing is selected, so a choice
                ' the user already made survives a reload.
                Me.cboStockItemType.SelectedIndex = 0
            End If
            If Me.cboStockUnit.Text = "" AndAlso Me.cboStockUnit.Items.Count > 0 Then
                Me.cboStockUnit.SelectedIndex = 0
            End If
            ' The archived checkbox's state is passed straight into the item query.
            Dim items = Await _client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True, Me.chkStockShowArchived.Checked, False, Nothing)
            ClearGateOverlay(Me.tabStock)
            Me.lstStock.BeginUpdate()
            Me.lstStock.Items.Clear()
            For Each item In items
                Dim row As New ListViewItem(If(item.Name, ""))
                row.SubItems.Add(If(item.MaterialTypeName, ""))
                row.SubItems.Add(FormatQty(item.QtyOnHand))
                row.SubItems.Add(If(item.Unit, ""))
                ' Items with no reorder threshold get an empty cell instead of a number.
                row.SubItems.Add(If(Not item.QtyReorderAt.HasValue, "", FormatQty(item.QtyReorderAt.Value)))
                row.SubItems.Add(If(item.Location, ""))
                ' Archived items always show grey, even when their stock is low. For an active
                ' item with 2 on hand and a reorder point of 5, the row turns orange. With 5 on
                ' hand it keeps the default colour, because the test is a strict less-than.
                If item.ArchivedAt.HasValue Then
                    row.ForeColor = Color.DimGray
                ElseIf item.QtyReorderAt.HasValue AndAlso item.QtyOnHand < item.QtyReorderAt.Value Then
                    ' Low-stock callout: qty_on_hand is below the reorder threshold. Dark
                    ' orange stands out without looking alarming.
                    row.ForeColor = Color.DarkOrange
                End If
                ' Each row keeps its DTO in Tag so code that reads the selection can get the item
                ' without another lookup.
                row.Tag = item
                Me.lstStock.Items.Add(row)
            Next
            Me.lstStock.EndUpdate()
            ShowStatus(items.Count.ToString() & " stock item(s).", False)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(Me.lstStock, ex, "Stock and inventory require an active subscription.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' Runs on success, on the tier-gate path and on other errors, so the busy state is
            ' always cleared.
            WithBusy(False, Nothing)
        End Try
    End Function
    #End If

End Class
