Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Mirrors the marketplace's QuoteMessageResource. Two-way chat between
    ''' buyer and seller on a quote_response thread; auto-injected events
    ''' (revise / reject / approve) arrive here with from_account_id = 0
    ''' and the system body text the marketplace stamped before sending.
    ''' </summary>
    Public Class QuoteMessageDto
        <JsonPropertyName("id")> Public Property Id As Long
        <JsonPropertyName("request_public_id")> Public Property RequestPublicId As String = String.Empty
        <JsonPropertyName("response_public_id")> Public Property ResponsePublicId As String
        <JsonPropertyName("from_account_id")> Public Property FromAccountId As Long
        <JsonPropertyName("from_display_name")> Public Property FromDisplayName As String
        <JsonPropertyName("body")> Public Property Body As String = String.Empty
        ''' <summary>
        ''' Taken from the payload rather than derived from FromAccountId, so it reflects the
        ''' account the server answered for.
        ''' </summary>
        <JsonPropertyName("is_mine")> Public Property IsMine As Boolean
        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime
        ''' <summary>
        ''' Nullable, so a JSON null maps to Nothing. CreatedAt and Id cannot take null without
        ''' failing deserialization.
        ''' </summary>
        <JsonPropertyName("read_at")> Public Property ReadAt As Nullable(Of DateTime)
    End Class
End Namespace
