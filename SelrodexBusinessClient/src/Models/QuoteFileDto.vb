Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Wire shape for one quote_files row - sketch / export / vendor doc
    ''' attached to a request (or a specific response). Mirrors the
    ''' marketplace's QuoteFileResource 1:1.
    ''' </summary>
    Public Class QuoteFileDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("original_filename")> Public Property OriginalFilename As String = String.Empty
        ''' <summary>
        ''' Long, so sizes above 2 GB fit.
        ''' </summary>
        <JsonPropertyName("size_bytes")> Public Property SizeBytes As Long
        <JsonPropertyName("mime")> Public Property Mime As String = "application/octet-stream"
        <JsonPropertyName("kind")> Public Property Kind As String = "other"
        <JsonPropertyName("scan_status")> Public Property ScanStatus As String = "clean"
        ''' <summary>
        ''' Both ids are optional with no default, so either may be Nothing; check each before using
        ''' it as a key.
        ''' </summary>
        <JsonPropertyName("request_public_id")> Public Property RequestPublicId As String
        <JsonPropertyName("response_public_id")> Public Property ResponsePublicId As String
        <JsonPropertyName("owner_display_name")> Public Property OwnerDisplayName As String
        <JsonPropertyName("is_mine")> Public Property IsMine As Boolean
        ''' <summary>
        ''' A JSON null here fails deserialization; a missing key leaves DateTime.MinValue.
        ''' </summary>
        <JsonPropertyName("uploaded_at")> Public Property UploadedAt As DateTime
    End Class
End Namespace
