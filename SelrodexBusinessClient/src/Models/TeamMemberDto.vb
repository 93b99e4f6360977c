' Maps one team member from JSON. Role falls back to "staff" when the key is absent, and
' AcceptedAt stays Nothing when no acceptance time is sent.
Imports System.Text.Json.Serialization

Namespace Models
    Public Class TeamMemberDto
        <JsonPropertyName("account_public_id")> Public Property AccountPublicId As String = String.Empty
        <JsonPropertyName("email")> Public Property Email As String = String.Empty
        <JsonPropertyName("display_name")> Public Property DisplayName As String
        <JsonPropertyName("role")> Public Property Role As String = "staff"
        ''' <summary>
        ''' IsOwner and IsSelf arrive from the server as flags separate from Role.
        ''' </summary>
        <JsonPropertyName("is_owner")> Public Property IsOwner As Boolean
        <JsonPropertyName("is_self")> Public Property IsSelf As Boolean
        <JsonPropertyName("accepted_at")> Public Property AcceptedAt As Date?
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
    End Class
End Namespace
