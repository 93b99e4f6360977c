' Wraps the product endpoints of an HTTP API in typed async calls. Each call turns its arguments
' into a path, plus a request body for writes, and hands both to the shared ApiClient. Create and
' update build their body through one shared helper, so both send the same set of fields. Calls
' aimed at one product reject a blank publicId before any request is made. The class holds no
' state beyond the ApiClient it is given, and its calls need no set order.
Imports System.Threading
Imports Selrodex.Business.Client.Models

Namespace Products
    Public Class ProductsClient
        ''' <summary>
        ''' Every request goes through this client, and each call passes it True as the third
        ''' argument.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ' Body builder shared by create + update so both stay in sync.
        Private Shared Function BuildBody(
            name As String, sku As String, category As String,
            description As String, unit As String,
            sellPriceCents As Long?, costCents As Long?, currency As String,
            priceIncludesTax As Boolean,
            productionMinutes As Decimal?,
            materialTypeSlug As String, stockItemPublicId As String,
            designFile As String, notes As String) As Object
            ' The anonymous object uses snake_case property names, unlike the parameters. Every
            ' field is always present, so an argument the caller omits goes out as Nothing, or as
            ' False for priceIncludesTax, rather than being left out.
            Return New With {
                .name = name,
                .sku = sku,
                .category = category,
                .description = description,
                .unit = unit,
                .sell_price_cents = sellPriceCents,
                .cost_cents = costCents,
                .currency = currency,
                .price_includes_tax = priceIncludesTax,
                .production_minutes = productionMinutes,
                .material_type_slug = materialTypeSlug,
                .stock_item_public_id = stockItemPublicId,
                .design_file = designFile,
                .notes = notes
            }
        End Function

        Public Async Function ListAsync(Optional includeArchived As Boolean = False, Optional q As String = Nothing, Optional ct As CancellationToken = Nothing) As Task(Of List(Of ProductDto))
            ' include_archived is always sent, spelled out as true or false, even when it is left
            ' at its default.
            Dim path = "/products?include_archived=" & If(includeArchived, "true", "false")
            ' The search term is trimmed, then escaped, and added only when it has visible text.
            ' For example, q = "  red mug " produces
            ' "/products?include_archived=false&q=red%20mug", while q = "   " adds nothing.
            If Not String.IsNullOrWhiteSpace(q) Then path &= "&q=" & Uri.EscapeDataString(q.Trim())
            Return Await _api.GetAsync(Of List(Of ProductDto))(path, True, ct)
        End Function

        Public Async Function GetAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of ProductDto)
            ' The check runs first, so a blank or whitespace id throws before any path is built or
            ' request is sent.
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' The id is appended to the path exactly as given, with no trimming or escaping.
            Return Await _api.GetAsync(Of ProductDto)("/products/" & publicId, True, ct)
        End Function

        Public Async Function CreateAsync(name As String, Optional sku As String = Nothing, Optional category As String = Nothing,
                                           Optional description As String = Nothing, Optional unit As String = Nothing,
                                           Optional sellPriceCents As Long? = Nothing, Optional costCents As Long? = Nothing,
                                           Optional currency As String = Nothing, Optional priceIncludesTax As Boolean = False,
                                           Optional productionMinutes As Decimal? = Nothing,
                                           Optional materialTypeSlug As String = Nothing,
                                           Optional stockItemPublicId As String = Nothing,
                                           Optional designFile As String = Nothing,
                                           Optional notes As String = Nothing,
                                           Optional ct As CancellationToken = Nothing) As Task(Of ProductDto)
            ' Create does no validation of its own, so even a Nothing name reaches the body
            ' unchanged.
            Dim body = BuildBody(name, sku, category, description, unit, sellPriceCents, costCents, currency, priceIncludesTax,
                                 productionMinutes, materialTypeSlug, stockItemPublicId, designFile, notes)
            Return Await _api.PostAsync(Of ProductDto)("/products", body, True, ct)
        End Function

        ''' <summary>
        ''' This takes the same field list as CreateAsync. Because the shared body sends every
        ''' field, any field the caller leaves out is sent as Nothing instead of keeping its current
        ''' value.
        ''' </summary>
        Public Async Function UpdateAsync(publicId As String, name As String, Optional sku As String = Nothing, Optional category As String = Nothing,
                                           Optional description As String = Nothing, Optional unit As String = Nothing,
                                           Optional sellPriceCents As Long? = Nothing, Optional costCents As Long? = Nothing,
                                           Optional currency As String = Nothing, Optional priceIncludesTax As Boolean = False,
                                           Optional productionMinutes As Decimal? = Nothing,
                                           Optional materialTypeSlug As String = Nothing,
                                           Optional stockItemPublicId As String = Nothing,
                                           Optional designFile As String = Nothing,
                                           Optional notes As String = Nothing,
                                           Optional ct As CancellationToken = Nothing) As Task(Of ProductDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            Dim body = BuildBody(name, sku, category, description, unit, sellPriceCents, costCents, currency, priceIncludesTax,
                                 productionMinutes, materialTypeSlug, stockItemPublicId, designFile, notes)
            ' An update is a PUT to the product's own path, unlike the POST that creates a
            ' product.
            Return Await _api.PutAsync(Of ProductDto)("/products/" & publicId, body, True, ct)
        End Function

        Public Async Function ArchiveAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' The request is a POST with no body to an action path under the product. The typed
            ' result is awaited and then discarded.
            Await _api.PostAsync(Of Object)("/products/" & publicId & "/archive", Nothing, True, ct)
        End Function

        Public Async Function RestoreAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' This mirrors ArchiveAsync with the restore action path, including the same blank-id
            ' check.
            Await _api.PostAsync(Of Object)("/products/" & publicId & "/restore", Nothing, True, ct)
        End Function
    End Class
End Namespace
