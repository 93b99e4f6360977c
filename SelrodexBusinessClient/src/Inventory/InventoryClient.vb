' Wraps the inventory endpoints for material types, suppliers, stock takes and items behind async
' methods that share one ApiClient held in _api. Each method checks an id where it requires one,
' builds a relative path (plus a query string for list filters), and, for creates and updates, an
' anonymous-type payload whose member names match the snake_case fields sent. It then hands the
' path and payload to _api's GetAsync, PostAsync or PutAsync, always passing True as the third
' argument and forwarding the caller's cancellation token. Results come back as the typed DTOs
' from the Models namespace; archive and restore calls return only a Task.
Option Strict On
Option Explicit On

Imports System.Threading
Imports Selrodex.Business.Client.Models

Namespace Inventory

    ''' <summary>
    ''' Holds no state of its own beyond the ApiClient; methods do not cache results, so every call
    ''' goes to the server.
    ''' </summary>
    Public Class InventoryClient
        ''' <summary>
        ''' Set once in the constructor and used by every method, so all requests share whatever
        ''' configuration that ApiClient carries.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        ''' <summary>
        ''' Stores the given ApiClient as-is; nothing is sent until a method is called.
        ''' </summary>
        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ' ── Material types ─────────────────────────────────────────

        Public Async Function CreateMaterialTypeAsync(slug As String, name As String,
                                                      Optional category As String = "other",
                                                      Optional densityKgPerM3 As Decimal? = Nothing,
                                                      Optional msdsUrl As String = Nothing,
                                                      Optional ct As CancellationToken = Nothing) As Task(Of MaterialTypeDto)
            ' Omitted options still appear in the payload: category as "other", and density and
            ' MSDS link as null values. The snake_case member names here form the field names
            ' sent, so renaming them changes the request.
            Dim payload = New With {
                .slug = slug, .name = name, .category = category,
                .density_kg_per_m3 = densityKgPerM3, .msds_url = msdsUrl
            }
            Return Await _api.PostAsync(Of MaterialTypeDto)("/inventory/material-types", payload, True, ct)
        End Function

        ' ── Suppliers ─────────────────────────────────────────────

        Public Async Function ListSuppliersAsync(Optional includeArchived As Boolean = False,
                                                 Optional ct As CancellationToken = Nothing) As Task(Of List(Of SupplierDto))
            ' A false includeArchived leaves the parameter out entirely rather than sending
            ' include_archived=false, so the server's default listing applies.
            Dim path = If(includeArchived, "/inventory/suppliers?include_archived=true", "/inventory/suppliers")
            Return Await _api.GetAsync(Of List(Of SupplierDto))(path, True, ct)
        End Function

        Public Async Function GetSupplierAsync(publicId As String,
                                               Optional ct As CancellationToken = Nothing) As Task(Of SupplierDto)
            ' Nothing, empty and whitespace-only ids are rejected here with an ArgumentException
            ' before any request is made; the same guard recurs in the other id-based methods.
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            Return Await _api.GetAsync(Of SupplierDto)($"/inventory/suppliers/{publicId}", True, ct)
        End Function

        Public Async Function CreateSupplierAsync(name As String,
                                                  Optional contactName As String = Nothing,
                                                  Optional email As String = Nothing,
                                                  Optional phone As String = Nothing,
                                                  Optional website As String = Nothing,
                                                  Optional paymentTerms As String = Nothing,
                                                  Optional leadTimeDays As Integer? = Nothing,
                                                  Optional notes As String = Nothing,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of SupplierDto)
            ' Carries no address or account fields, unlike UpdateSupplierAsync; to record those,
            ' create the supplier and then send a full update.
            Dim payload = New With {
                .name = name, .contact_name = contactName, .email = email, .phone = phone,
                .website = website, .payment_terms = paymentTerms,
                .lead_time_days = leadTimeDays, .notes = notes
            }
            Return Await _api.PostAsync(Of SupplierDto)("/inventory/suppliers", payload, True, ct)
        End Function

        ' Full update of the supplier's editable fields. Fields left unset are
        ' sent as explicit nulls in the payload — callers wanting to preserve a
        ' value must re-send it.
        Public Async Function UpdateSupplierAsync(publicId As String, name As String,
                                                  Optional contactName As String = Nothing,
                                                  Optional email As String = Nothing,
                                                  Optional phone As String = Nothing,
                                                  Optional website As String = Nothing,
                                                  Optional addressLine1 As String = Nothing,
                                                  Optional city As String = Nothing,
                                                  Optional region As String = Nothing,
                                                  Optional postalCode As String = Nothing,
                                                  Optional country As String = Nothing,
                                                  Optional paymentTerms As String = Nothing,
                                                  Optional leadTimeDays As Integer? = Nothing,
                                                  Optional notes As String = Nothing,
                                                  Optional addressLine2 As String = Nothing,
                                                  Optional accountNumber As String = Nothing,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of SupplierDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' addressLine2 and accountNumber come after notes in the parameter list rather than
            ' beside the other address fields, so callers passing arguments by position must
            ' follow that order; named arguments avoid misplacing them. leadTimeDays is nullable,
            ' so leaving it out sends null rather than zero.
            Dim payload = New With {
                .name = name, .contact_name = contactName, .email = email, .phone = phone,
                .website = website, .address_line1 = addressLine1, .city = city,
                .region = region, .postal_code = postalCode, .country = country,
                .payment_terms = paymentTerms, .lead_time_days = leadTimeDays, .notes = notes,
                .address_line2 = addressLine2, .account_number = accountNumber
            }
            Return Await _api.PutAsync(Of SupplierDto)($"/inventory/suppliers/{publicId}", payload, True, ct)
        End Function

        Public Async Function ArchiveSupplierAsync(publicId As String,
                                                   Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' Posts with no body and discards the deserialized result; the returned Task finishes
            ' when the post does, leaving callers to refetch the supplier if they need its new
            ' state.
            Await _api.PostAsync(Of Object)($"/inventory/suppliers/{publicId}/archive", Nothing, True, ct)
        End Function

        Public Async Function RestoreSupplierAsync(publicId As String,
                                                   Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' Same shape as ArchiveSupplierAsync, posting to the restore path instead.
            Await _api.PostAsync(Of Object)($"/inventory/suppliers/{publicId}/restore", Nothing, True, ct)
        End Function

        ' ── Stock takes ────────────────────────────────────────────

        ' List all, or filter by status.
        Public Async Function ListStockTakesAsync(Optional status As String = Nothing,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of List(Of StockTakeDto))
            ' A blank status lists every stock take; otherwise the status is escaped with
            ' Uri.EscapeDataString, so "in progress" is sent as "status=in%20progress".
            Dim path = If(String.IsNullOrWhiteSpace(status),
                          "/inventory/stock-takes",
                          $"/inventory/stock-takes?status={Uri.EscapeDataString(status)}")
            Return Await _api.GetAsync(Of List(Of StockTakeDto))(path, True, ct)
        End Function

        Public Async Function GetStockTakeAsync(publicId As String,
                                                Optional ct As CancellationToken = Nothing) As Task(Of StockTakeDetailDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            Return Await _api.GetAsync(Of StockTakeDetailDto)($"/inventory/stock-takes/{publicId}", True, ct)
        End Function

        Public Async Function StartStockTakeAsync(Optional name As String = Nothing,
                                                  Optional notes As String = Nothing,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of StockTakeDetailDto)
            ' Both keys are always sent, as nulls when omitted. The response is the detail DTO, so
            ' the caller gets the new take in one round trip without a follow-up
            ' GetStockTakeAsync.
            Dim payload = New With {.name = name, .notes = notes}
            Return Await _api.PostAsync(Of StockTakeDetailDto)("/inventory/stock-takes", payload, True, ct)
        End Function

        Public Async Function UpdateStockTakeEntryAsync(takePublicId As String, entryId As Long,
                                                        countedQty As Decimal,
                                                        Optional notes As String = Nothing,
                                                        Optional ct As CancellationToken = Nothing) As Task(Of StockTakeEntryDto)
            ' countedQty goes out as counted_qty, the value recorded for the entry, unlike
            ' AdjustQtyAsync, which sends a qty_delta.
            Dim payload = New With {.counted_qty = countedQty, .notes = notes}
            ' The path is built by concatenation, with the Long entry id turned into its decimal
            ' text: take "abc" and entry 42 give "/inventory/stock-takes/abc/entries/42".
            Return Await _api.PutAsync(Of StockTakeEntryDto)("/inventory/stock-takes/" & takePublicId & "/entries/" & entryId, payload, True, ct)
        End Function

        Public Async Function CommitStockTakeAsync(publicId As String,
                                                   Optional ct As CancellationToken = Nothing) As Task(Of StockTakeDetailDto)
            ' Posts with no body and returns the take's detail as the server reports it after the
            ' commit.
            Return Await _api.PostAsync(Of StockTakeDetailDto)($"/inventory/stock-takes/{publicId}/commit", Nothing, True, ct)
        End Function

        Public Async Function CancelStockTakeAsync(publicId As String,
                                                   Optional ct As CancellationToken = Nothing) As Task(Of StockTakeDetailDto)
            ' Same shape as CommitStockTakeAsync, posting to the cancel path and returning the
            ' resulting detail.
            Return Await _api.PostAsync(Of StockTakeDetailDto)($"/inventory/stock-takes/{publicId}/cancel", Nothing, True, ct)
        End Function

        ' ── Items ─────────────────────────────────────────────────

        ' Builds the query string from the filters that are set.
        Public Async Function ListItemsAsync(Optional q As String = Nothing,
                                             Optional materialTypeSlug As String = Nothing,
                                             Optional itemType As String = Nothing,
                                             Optional supplierPublicId As String = Nothing,
                                             Optional includeOffcuts As Boolean = True,
                                             Optional includeArchived As Boolean = False,
                                             Optional lowStockOnly As Boolean = False,
                                             Optional ct As CancellationToken = Nothing) As Task(Of List(Of InventoryItemDto))
            ' Each filter that is set adds one "key=value" part; text filters are escaped, and
            ' Boolean filters are added only when true.
            Dim parts As New List(Of String)
            If Not String.IsNullOrWhiteSpace(q) Then parts.Add("q=" & Uri.EscapeDataString(q))
            If Not String.IsNullOrWhiteSpace(materialTypeSlug) Then parts.Add("material_type=" & Uri.EscapeDataString(materialTypeSlug))
            If Not String.IsNullOrWhiteSpace(itemType) Then parts.Add("item_type=" & Uri.EscapeDataString(itemType))
            If Not String.IsNullOrWhiteSpace(supplierPublicId) Then parts.Add("supplier=" & Uri.EscapeDataString(supplierPublicId))
            ' includeOffcuts defaults to True, so even a call with no arguments sends
            ' "?include_offcuts=true"; passing False leaves the parameter out rather than sending
            ' false.
            If includeOffcuts Then parts.Add("include_offcuts=true")
            If includeArchived Then parts.Add("include_archived=true")
            If lowStockOnly Then parts.Add("low_stock_only=true")
            ' With no parts there is no "?" at all. Example: q="oak ply" with lowStockOnly True
            ' gives "?q=oak%20ply&include_offcuts=true&low_stock_only=true", parts joined in the
            ' order they were added.
            Dim qs = If(parts.Count = 0, "", "?" & String.Join("&", parts))
            Return Await _api.GetAsync(Of List(Of InventoryItemDto))("/inventory/items" & qs, True, ct)
        End Function

        Public Async Function GetItemAsync(publicId As String,
                                           Optional ct As CancellationToken = Nothing) As Task(Of InventoryItemDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            Return Await _api.GetAsync(Of InventoryItemDto)($"/inventory/items/{publicId}", True, ct)
        End Function

        Public Async Function CreateItemAsync(name As String,
                                              Optional materialTypeSlug As String = Nothing,
                                              Optional itemType As String = "material",
                                              Optional sku As String = Nothing,
                                              Optional color As String = Nothing,
                                              Optional finish As String = Nothing,
                                              Optional thicknessMm As Decimal? = Nothing,
                                              Optional widthMm As Decimal? = Nothing,
                                              Optional heightMm As Decimal? = Nothing,
                                              Optional lengthMm As Decimal? = Nothing,
                                              Optional diameterMm As Decimal? = Nothing,
                                              Optional location As String = Nothing,
                                              Optional unit As String = "ea",
                                              Optional costCents As Long = 0,
                                              Optional currency As String = "AUD",
                                              Optional qtyOnHand As Decimal = 0D,
                                              Optional qtyReorderAt As Decimal? = Nothing,
                                              Optional supplierPublicId As String = Nothing,
                                              Optional notes As String = Nothing,
                                              Optional ct As CancellationToken = Nothing) As Task(Of InventoryItemDto)
            ' Omitted arguments fall back to itemType "material", unit "ea", costCents 0, currency
            ' "AUD" and qtyOnHand 0, while the nullable dimensions, reorder level and text fields
            ' go as nulls. Cost is a whole number of cents, so 12.50 is passed as 1250.
            Dim payload = New With {
                .name = name, .material_type_slug = materialTypeSlug, .item_type = itemType,
                .sku = sku, .color = color, .finish = finish,
                .thickness_mm = thicknessMm, .width_mm = widthMm, .height_mm = heightMm,
                .length_mm = lengthMm, .diameter_mm = diameterMm,
                .location = location, .unit = unit, .cost_cents = costCents, .currency = currency,
                .qty_on_hand = qtyOnHand, .qty_reorder_at = qtyReorderAt,
                .supplier_public_id = supplierPublicId, .notes = notes
            }
            Return Await _api.PostAsync(Of InventoryItemDto)("/inventory/items", payload, True, ct)
        End Function

        Public Async Function AdjustQtyAsync(publicId As String, qtyDelta As Decimal,
                                             Optional reason As String = "manual",
                                             Optional source As String = "commander",
                                             Optional notes As String = Nothing,
                                             Optional jobPublicId As String = Nothing,
                                             Optional ct As CancellationToken = Nothing) As Task(Of InventoryItemDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' qtyDelta is sent unchanged as qty_delta; its sign is not checked here, so a value
            ' such as -2.5 goes through as it stands. reason defaults to "manual" and source to
            ' "commander"; notes and jobPublicId go as nulls when omitted.
            Dim payload = New With {
                .qty_delta = qtyDelta, .reason = reason, .source = source,
                .notes = notes, .job_public_id = jobPublicId
            }
            ' Returns the item as the server reports it after the adjustment, so callers can read
            ' the resulting quantity from the response.
            Return Await _api.PostAsync(Of InventoryItemDto)($"/inventory/items/{publicId}/adjust-qty", payload, True, ct)
        End Function

        Public Async Function UpdateItemAsync(publicId As String, name As String,
                                              Optional materialTypeSlug As String = Nothing,
                                              Optional itemType As String = Nothing,
                                              Optional sku As String = Nothing,
                                              Optional color As String = Nothing,
                                              Optional finish As String = Nothing,
                                              Optional thicknessMm As Decimal? = Nothing,
                                              Optional widthMm As Decimal? = Nothing,
                                              Optional heightMm As Decimal? = Nothing,
                                              Optional lengthMm As Decimal? = Nothing,
                                              Optional diameterMm As Decimal? = Nothing,
                                              Optional location As String = Nothing,
                                              Optional ownedBy As String = Nothing,
                                              Optional unit As String = Nothing,
                                              Optional costCents As Long? = Nothing,
                                              Optional currency As String = Nothing,
                                              Optional qtyReorderAt As Decimal? = Nothing,
                                              Optional supplierPublicId As String = Nothing,
                                              Optional notes As String = Nothing,
                                              Optional ct As CancellationToken = Nothing) As Task(Of InventoryItemDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' Unlike CreateItemAsync, the payload has no qty_on_hand, so on-hand quantity changes
            ' go through AdjustQtyAsync or stock-take entries instead. It adds owned_by, and
            ' itemType, unit, currency and costCents (nullable here) default to Nothing, so an
            ' omitted value goes as null rather than the creation defaults.
            Dim payload = New With {
                .name = name, .material_type_slug = materialTypeSlug, .item_type = itemType,
                .sku = sku, .color = color, .finish = finish,
                .thickness_mm = thicknessMm, .width_mm = widthMm, .height_mm = heightMm,
                .length_mm = lengthMm, .diameter_mm = diameterMm,
                .location = location, .owned_by = ownedBy, .unit = unit,
                .cost_cents = costCents, .currency = currency, .qty_reorder_at = qtyReorderAt,
                .supplier_public_id = supplierPublicId, .notes = notes
            }
            ' Uses PUT with every field present in the payload, so a caller changing one field
            ' should first read the item with GetItemAsync and send the rest back.
            Return Await _api.PutAsync(Of InventoryItemDto)($"/inventory/items/{publicId}", payload, True, ct)
        End Function

        Public Async Function ArchiveItemAsync(publicId As String,
                                               Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' Posts with no body and ignores the response, as ArchiveSupplierAsync does for
            ' suppliers.
            Await _api.PostAsync(Of Object)($"/inventory/items/{publicId}/archive", Nothing, True, ct)
        End Function

        Public Async Function RestoreItemAsync(publicId As String,
                                               Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
            ' Mirror of ArchiveItemAsync, posting to the restore path.
            Await _api.PostAsync(Of Object)($"/inventory/items/{publicId}/restore", Nothing, True, ct)
        End Function

        ' ── Material types ─────────────────────────────────────────

        Public Async Function ListMaterialTypesAsync(Optional ct As CancellationToken = Nothing) As Task(Of List(Of MaterialTypeDto))
            ' Takes no filters or query string and returns the full list the server provides.
            Return Await _api.GetAsync(Of List(Of MaterialTypeDto))("/inventory/material-types", True, ct)
        End Function

    End Class

End Namespace
