' Holds one quote response as sent by the server, each property bound to its snake_case JSON key.
' It links back to its request through RequestPublicId and carries the request title for display.
' The price is a whole-cent Long in Currency, which keeps AUD when the key is absent.
Imports System.Text.Json.Serialization

Namespace Models
    Public Class QuoteResponseDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("request_public_id")> Public Property RequestPublicId As String = String.Empty
        <JsonPropertyName("request_title")> Public Property RequestTitle As String = String.Empty
        <JsonPropertyName("status")> Public Property Status As String = String.Empty
        <JsonPropertyName("amount_cents")> Public Property AmountCents As Long
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        ''' <summary>
        ''' Nothing when no lead time is sent, which is distinct from zero days.
        ''' </summary>
        <JsonPropertyName("lead_time_days")> Public Property LeadTimeDays As Integer?
        <JsonPropertyName("message")> Public Property Message As String
        <JsonPropertyName("responder_display_name")> Public Property ResponderDisplayName As String
        <JsonPropertyName("responder_org_name")> Public Property ResponderOrgName As String
        <JsonPropertyName("is_mine")> Public Property IsMine As Boolean
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As Date
    End Class
End Namespace
