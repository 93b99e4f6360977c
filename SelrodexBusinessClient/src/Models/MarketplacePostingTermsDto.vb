Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Listing-terms version the buyer agrees to when POSTING a quote
    ''' request. Fetched from /api/marketplace/posting-terms.
    ''' </summary>
    Public Class MarketplacePostingTermsDto
        ''' <summary>
        ''' Empty when the key is absent.
        ''' </summary>
        <JsonPropertyName("version")> Public Property Version As String = String.Empty
        <JsonPropertyName("audience")> Public Property Audience As String = String.Empty
        <JsonPropertyName("title")> Public Property Title As String = String.Empty
        <JsonPropertyName("body_markdown")> Public Property BodyMarkdown As String = String.Empty
        ''' <summary>
        ''' Not nullable: a JSON null here makes deserialization fail, while a missing key leaves
        ''' DateTime.MinValue.
        ''' </summary>
        <JsonPropertyName("effective_at")> Public Property EffectiveAt As DateTime
    End Class
End Namespace
