Imports System.Text.Json.Serialization

Namespace Models
''' <summary>
''' Shape of a feedback submission returned by the authenticated
''' feedback endpoints, enough fields for the client to render the
''' user's own bug report / feature request inside the app.
''' </summary>
Public Class FeedbackDto
    ''' <summary>
    ''' These defaults apply only when the key is absent; an explicit JSON null still sets Nothing.
    ''' </summary>
    <JsonPropertyName("public_id")>
    Public Property PublicId As String = String.Empty

    ''' <summary>"bug" or "feature".</summary>
    <JsonPropertyName("kind")>
    Public Property Kind As String = String.Empty

    <JsonPropertyName("subject")>
    Public Property Subject As String = String.Empty

    <JsonPropertyName("message")>
    Public Property Message As String = String.Empty

    <JsonPropertyName("app_name")>
    Public Property AppName As String

    <JsonPropertyName("app_version")>
    Public Property AppVersion As String

    <JsonPropertyName("os_version")>
    Public Property OsVersion As String

    ''' <summary>Operator-controlled workflow state. new | seen | in_progress | resolved | closed.</summary>
    <JsonPropertyName("status")>
    Public Property Status As String = "new"

    ''' <summary>Operator-only notes — empty when consumed via the user-scoped endpoint.</summary>
    <JsonPropertyName("admin_notes")>
    Public Property AdminNotes As String

    <JsonPropertyName("submitted_at")>
    Public Property SubmittedAt As DateTime?

    ''' <summary>
    ''' Non-nullable, unlike SubmittedAt: an absent key leaves DateTime.MinValue and a JSON null
    ''' fails deserialization.
    ''' </summary>
    <JsonPropertyName("created_at")>
    Public Property CreatedAt As DateTime

    <JsonPropertyName("account_email")>
    Public Property AccountEmail As String = String.Empty

    <JsonPropertyName("account_display_name")>
    Public Property AccountDisplayName As String

    ''' <summary>
    ''' Starts as an empty list so a response without "files" can still be iterated; an explicit
    ''' JSON null replaces it with Nothing.
    ''' </summary>
    <JsonPropertyName("files")>
    Public Property Files As New List(Of FeedbackFileDto)()

    ''' <summary>Convenience human-readable kind label.</summary>
    <JsonIgnore>
    Public ReadOnly Property KindLabel As String
        Get
            ' Any Kind other than "bug" in any letter case, including the empty default or
            ' Nothing, shows as "Feature request".
            Return If(String.Equals(Kind, "bug", StringComparison.OrdinalIgnoreCase),
                      "Bug report",
                      "Feature request")
        End Get
    End Property
End Class

Public Class FeedbackFileDto
    <JsonPropertyName("public_id")>
    Public Property PublicId As String = String.Empty

    <JsonPropertyName("original_filename")>
    Public Property OriginalFilename As String = String.Empty

    <JsonPropertyName("mime")>
    Public Property Mime As String = String.Empty

    <JsonPropertyName("size_bytes")>
    Public Property SizeBytes As Long

    <JsonPropertyName("uploaded_at")>
    Public Property UploadedAt As DateTime
End Class
End Namespace
