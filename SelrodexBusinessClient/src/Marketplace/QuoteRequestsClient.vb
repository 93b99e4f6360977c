' Exposes quote-request operations as async methods that build a relative path and, where needed,
' an anonymous payload object, then pass them to the injected ApiClient's GetAsync, PostAsync or
' PutAsync with the flag True and the caller's cancellation token. Methods that address a single
' request check the public id first through RequirePublicId, so a blank id fails locally with
' ArgumentException before any call is made. The payload property names are written in snake_case,
' and those are the member names handed to the ApiClient. The class keeps no state besides the
' ApiClient reference, so its methods can be called in any order.
Imports System.Globalization
Imports Selrodex.Business.Client.Models

Namespace Marketplace
    Public Class QuoteRequestsClient
        ''' <summary>
        ''' The only shared state: set once by the constructor and used by every request method.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Rejects Nothing, an empty string and whitespace-only values such as "  ". Any other
        ''' value is accepted and later appended to the path exactly as given.
        ''' </summary>
        Private Shared Sub RequirePublicId(publicId As String)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", "publicId")
        End Sub

        ''' <summary>
        ''' Sends a GET to /quote-requests with no query string and returns the deserialized list.
        ''' </summary>
        Public Async Function ListMineAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of List(Of QuoteRequestDto))
            Return Await _api.GetAsync(Of List(Of QuoteRequestDto))("/quote-requests", True, ct)
        End Function

        Public Async Function BrowseAsync(Optional country As String = Nothing, Optional region As String = Nothing,
                                    Optional capabilityTag As String = Nothing, Optional limit As Integer = 50,
                                    Optional ct As Threading.CancellationToken = Nothing) _
            As Task(Of List(Of QuoteRequestDto))
            ' Gathers query pairs in a fixed order (country, region, tag, limit). A filter is
            ' added only when it is non-blank, and each value is escaped with
            ' Uri.EscapeDataString.
            Dim qs As New List(Of String)()
            If Not String.IsNullOrWhiteSpace(country) Then qs.Add("country=" & Uri.EscapeDataString(country))
            If Not String.IsNullOrWhiteSpace(region) Then qs.Add("region=" & Uri.EscapeDataString(region))
            If Not String.IsNullOrWhiteSpace(capabilityTag) Then qs.Add("tag=" & Uri.EscapeDataString(capabilityTag))
            ' The limit is sent only when it is positive and differs from 50. Passing 20 adds
            ' "limit=20", while 50, 0 or -5 add nothing. InvariantCulture keeps the digits free of
            ' culture formatting.
            If limit > 0 AndAlso limit <> 50 Then qs.Add("limit=" & limit.ToString(CultureInfo.InvariantCulture))
            Dim path = "/quote-requests/browse"
            ' For example, country "NZ" with tag "cnc milling" gives
            ' "/quote-requests/browse?country=NZ&tag=cnc%20milling". With no filters, the bare
            ' path is used with no "?".
            If qs.Count > 0 Then path &= "?" & String.Join("&", qs)
            Return Await _api.GetAsync(Of List(Of QuoteRequestDto))(path, True, ct)
        End Function

        Public Async Function GetAsync(publicId As String,
                                 Optional ct As Threading.CancellationToken = Nothing) _
            As Task(Of QuoteRequestDto)
            RequirePublicId(publicId)
            ' The checked id is concatenated directly onto the path.
            Return Await _api.GetAsync(Of QuoteRequestDto)("/quote-requests/" & publicId, True, ct)
        End Function

        Public Async Function CreateAsync(title As String, description As String,
                                    Optional currency As String = Nothing,
                                    Optional budgetMinCents As Long? = Nothing,
                                    Optional budgetMaxCents As Long? = Nothing,
                                    Optional deadlineAt As DateTime? = Nothing,
                                    Optional locationCountry As String = Nothing,
                                    Optional locationRegion As String = Nothing,
                                    Optional locationState As String = Nothing,
                                    Optional locationAddressLine As String = Nothing,
                                    Optional locationPostcode As String = Nothing,
                                    Optional deliveryAddressType As String = Nothing,
                                    Optional deliveryForkliftOnSite As Boolean? = Nothing,
                                    Optional deliveryNotes As String = Nothing,
                                    Optional locationLat As Decimal? = Nothing,
                                    Optional locationLng As Decimal? = Nothing,
                                    Optional capabilityTags As IEnumerable(Of String) = Nothing,
                                    Optional ndaRequired As Boolean = False,
                                    Optional acceptedTermsVersion As String = Nothing,
                                    Optional ct As Threading.CancellationToken = Nothing) _
            As Task(Of QuoteRequestDto)
            ' Optional arguments the caller omits stay Nothing in the payload. Capability tags are
            ' copied into a List, so the sequence is enumerated once, here. A Nothing sequence
            ' stays Nothing, which is different from an empty list. nda_required is always present
            ' and defaults to False.
            Dim payload = New With {
                .title = title,
                .description = description,
                .currency = currency,
                .budget_min_cents = budgetMinCents,
                .budget_max_cents = budgetMaxCents,
                .deadline_at = deadlineAt,
                .location_country = locationCountry,
                .location_region = locationRegion,
                .location_state = locationState,
                .location_address_line = locationAddressLine,
                .location_postcode = locationPostcode,
                .delivery_address_type = deliveryAddressType,
                .delivery_forklift_on_site = deliveryForkliftOnSite,
                .delivery_notes = deliveryNotes,
                .location_lat = locationLat,
                .location_lng = locationLng,
                .capability_tags = If(capabilityTags Is Nothing, Nothing, New List(Of String)(capabilityTags)),
                .nda_required = ndaRequired,
                .accepted_terms_version = acceptedTermsVersion
            }
            ' Sends a POST with the payload to /quote-requests and returns the request as
            ' deserialized from the response.
            Return Await _api.PostAsync(Of QuoteRequestDto)("/quote-requests", payload, True, ct)
        End Function

        Public Async Function UpdateAsync(publicId As String, title As String, description As String,
                                    Optional currency As String = Nothing,
                                    Optional budgetMinCents As Long? = Nothing,
                                    Optional budgetMaxCents As Long? = Nothing,
                                    Optional deadlineAt As DateTime? = Nothing,
                                    Optional locationCountry As String = Nothing,
                                    Optional locationRegion As String = Nothing,
                                    Optional locationState As String = Nothing,
                                    Optional locationAddressLine As String = Nothing,
                                    Optional locationPostcode As String = Nothing,
                                    Optional deliveryAddressType As String = Nothing,
                                    Optional deliveryForkliftOnSite As Boolean? = Nothing,
                                    Optional deliveryNotes As String = Nothing,
                                    Optional locationLat As Decimal? = Nothing,
                                    Optional locationLng As Decimal? = Nothing,
                                    Optional capabilityTags As IEnumerable(Of String) = Nothing,
                                    Optional ndaRequired As Boolean = False,
                                    Optional ct As Threading.CancellationToken = Nothing) _
            As Task(Of QuoteRequestDto)
            RequirePublicId(publicId)
            ' Carries the same fields as CreateAsync except accepted_terms_version. Every property
            ' is present on each call, so omitted optionals go as Nothing and nda_required goes as
            ' False unless the caller passes True.
            Dim payload = New With {
                .title = title,
                .description = description,
                .currency = currency,
                .budget_min_cents = budgetMinCents,
                .budget_max_cents = budgetMaxCents,
                .deadline_at = deadlineAt,
                .location_country = locationCountry,
                .location_region = locationRegion,
                .location_state = locationState,
                .location_address_line = locationAddressLine,
                .location_postcode = locationPostcode,
                .delivery_address_type = deliveryAddressType,
                .delivery_forklift_on_site = deliveryForkliftOnSite,
                .delivery_notes = deliveryNotes,
                .location_lat = locationLat,
                .location_lng = locationLng,
                .capability_tags = If(capabilityTags Is Nothing, Nothing, New List(Of String)(capabilityTags)),
                .nda_required = ndaRequired
            }
            ' Sends a PUT to /quote-requests/{publicId} and returns the deserialized result.
            Return Await _api.PutAsync(Of QuoteRequestDto)("/quote-requests/" & publicId, payload, True, ct)
        End Function

        Public Async Function CloseAsync(publicId As String, Optional ct As Threading.CancellationToken = Nothing) As Task
            RequirePublicId(publicId)
            ' Sends a POST with no body to the close action. The Object result is awaited and then
            ' discarded, so the caller sees only completion or an exception.
            Await _api.PostAsync(Of Object)("/quote-requests/" & publicId & "/close", Nothing, True, ct)
        End Function

        Public Async Function CancelAsync(publicId As String, Optional ct As Threading.CancellationToken = Nothing) As Task
            RequirePublicId(publicId)
            ' Works the same way as CloseAsync, but targets the cancel action path.
            Await _api.PostAsync(Of Object)("/quote-requests/" & publicId & "/cancel", Nothing, True, ct)
        End Function

    End Class
End Namespace
