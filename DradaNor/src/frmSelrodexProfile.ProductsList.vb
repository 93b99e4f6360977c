' Refreshes the products list from the service, first loading material types and stock items into
' fields that are fetched only while they are still Nothing, so later reloads skip them. The busy
' state covers the whole load and is cleared in Finally. A 402 response from the API goes to the
' plan notice, and any other failure is reported in the status bar.
Imports System.Linq
Imports System.Net.Http
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Imports Newtonsoft.Json.Linq

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "Products"

    ' ── Load / Reload ────────────────────────────────────────────────────────
    Private Async Function ReloadProductsAsync() As Task

        If _client Is Nothing Then Return

        WithBusy(True, "Loading products...")
        Try
            ' Load material types and stock items once
            If _productMaterialTypes Is Nothing Then
                Try
                    _productMaterialTypes = Await _client.Inventory.ListMaterialTypesAsync
                Catch
                    ' The field stays Nothing, so the next reload tries the fetch again.
                End Try
                PopulateProductMaterialCombo()
            End If
            If _productStockItems Is Nothing Then
                Try
                    _productStockItems = Await _client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True)
                Catch
                    ' Same rule as the material types.
                End Try
                PopulateProductStockCombo()
            End If

            ' Default unit to first item if nothing selected
            If cboProductUnit.Text = "" AndAlso cboProductUnit.Items.Count > 0 Then
                cboProductUnit.SelectedIndex = 0
            End If

            Dim products = Await _client.Products.ListAsync(chkProductsShowArchived.Checked)
            ' Runs only after the product list call succeeds, so a 402 leaves the gate overlay in
            ' place.
            ClearGateOverlay(tabProducts)

            lstProducts.BeginUpdate()
            lstProducts.Items.Clear()
            For Each p As ProductDto In products
                Dim item As New ListViewItem(If(p.Name, ""))
                item.SubItems.Add(If(p.Sku, ""))
                item.SubItems.Add(If(p.Category, ""))
                item.SubItems.Add(FormatProductPrice(p))
                item.SubItems.Add(If(p.Unit, ""))
                If p.IsArchived Then item.ForeColor = Drawing.Color.DimGray
                item.Tag = p
                lstProducts.Items.Add(item)
            Next
            lstProducts.EndUpdate()
            ShowStatus(products.Count.ToString & " product(s).")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstProducts, ex, "Products and the price list are part of the Business plan.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' Runs on every path, including the 402 and failure paths.
            WithBusy(False)
        End Try
    End Function

#End Region

End Class
