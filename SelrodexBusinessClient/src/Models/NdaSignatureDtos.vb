Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Local mirrors of the marketplace's NdaStatusResource and related
    ''' shapes. Kept as POCOs so the Selrodex.Business.Client assembly stays
    ''' dependency-free; the desktop ViewModel maps these onto Observation-
    ''' ready VM types.
    ''' </summary>
    Public Class NdaStatusDto
        ''' <summary>
        ''' Booleans absent from the payload deserialize as False.
        ''' </summary>
        <JsonPropertyName("required")> Public Property Required As Boolean
        <JsonPropertyName("has_signed")> Public Property HasSigned As Boolean
        ''' <summary>
        ''' Nullable, so null from the server maps to Nothing. NdaSignerDto.SignedAt is a plain
        ''' DateTime and would make deserialization throw on null.
        ''' </summary>
        <JsonPropertyName("signed_at")> Public Property SignedAt As Nullable(Of DateTime)
        <JsonPropertyName("template_file_public_id")> Public Property TemplateFilePublicId As String
        <JsonPropertyName("can_view_files")> Public Property CanViewFiles As Boolean
        <JsonPropertyName("can_submit_quote")> Public Property CanSubmitQuote As Boolean
        <JsonPropertyName("reason_blocked")> Public Property ReasonBlocked As String
    End Class

    Public Class NdaSignerDto
        ''' <summary>
        ''' Only this field defaults to empty; the others stay Nothing when absent.
        ''' </summary>
        <JsonPropertyName("responder_public_id")> Public Property ResponderPublicId As String = String.Empty
        <JsonPropertyName("responder_display_name")> Public Property ResponderDisplayName As String
        <JsonPropertyName("legal_name")> Public Property LegalName As String
        <JsonPropertyName("signed_at")> Public Property SignedAt As DateTime
    End Class
End Namespace
