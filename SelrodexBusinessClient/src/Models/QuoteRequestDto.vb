' Carries one quote request as exchanged in JSON with the server, binding each snake_case key to a
' property through JsonPropertyName. Money is held as whole cents in Long values beside a separate
' currency code. Optional facts such as budget bounds, deadline, delivery flags and coordinates
' are nullable, so an absent value stays distinct from zero or False. IsOpen is worked out on the
' client from Status rather than read from the payload.
Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>Quote request - client-facing DTO.</summary>
    Public Class QuoteRequestDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("title")> Public Property Title As String = String.Empty
        <JsonPropertyName("description")> Public Property Description As String = String.Empty
        <JsonPropertyName("status")> Public Property Status As String = String.Empty
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        ''' <summary>
        ''' Both bounds are optional and in cents, so 150000 means 1500.00 in Currency, and either
        ''' may be Nothing without the other.
        ''' </summary>
        <JsonPropertyName("budget_min_cents")> Public Property BudgetMinCents As Long?
        <JsonPropertyName("budget_max_cents")> Public Property BudgetMaxCents As Long?
        <JsonPropertyName("deadline_at")> Public Property DeadlineAt As Date?
        <JsonPropertyName("location_country")> Public Property LocationCountry As String
        <JsonPropertyName("location_region")> Public Property LocationRegion As String
        <JsonPropertyName("location_state")> Public Property LocationState As String
        <JsonPropertyName("location_address_line")> Public Property LocationAddressLine As String
        <JsonPropertyName("location_postcode")> Public Property LocationPostcode As String
        ' Delivery fields.
        <JsonPropertyName("delivery_address_type")> Public Property DeliveryAddressType As String
        <JsonPropertyName("delivery_forklift_on_site")> Public Property DeliveryForkliftOnSite As Boolean?
        <JsonPropertyName("delivery_notes")> Public Property DeliveryNotes As String
        <JsonPropertyName("location_lat")> Public Property LocationLat As Decimal?
        <JsonPropertyName("location_lng")> Public Property LocationLng As Decimal?
        ''' <summary>
        ''' Starts as an empty list, so a payload without this key still yields a list to enumerate;
        ''' an explicit JSON null would replace it with Nothing.
        ''' </summary>
        <JsonPropertyName("capability_tags")> Public Property CapabilityTags As New List(Of String)
        <JsonPropertyName("nda_required")> Public Property NdaRequired As Boolean
        <JsonPropertyName("nda_template_file_public_id")> Public Property NdaTemplateFilePublicId As String
        <JsonPropertyName("requester_display_name")> Public Property RequesterDisplayName As String
        <JsonPropertyName("requester_org_name")> Public Property RequesterOrgName As String
        <JsonPropertyName("is_mine")> Public Property IsMine As Boolean
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As Date

        Public ReadOnly Property IsOpen As Boolean
            Get
                ' The match is exact and case-sensitive, so "Open" or a Nothing status gives
                ' False.
                Return Status = "open"
            End Get
        End Property
    End Class
End Namespace
