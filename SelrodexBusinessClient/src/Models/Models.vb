' Defines the JSON data shapes exchanged with the service, mapped to snake_case keys by
' System.Text.Json through JsonPropertyName attributes. It covers account, auth, capability,
' error-envelope and billing-summary payloads. String and list initializers act as defaults when a
' key is absent, while properties without one stay Nothing. A few read-only properties are
' computed from the deserialized fields rather than read from JSON.
Imports System.Text.Json.Serialization

Namespace Models

    ' ── Account ──────────────────────────────────────────────────────────────────

    Public Class AccountDto
        ''' <summary>
        ''' These initializers apply only when the key is missing; an explicit JSON null still
        ''' overwrites them with Nothing.
        ''' </summary>
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("email")> Public Property Email As String = String.Empty
        <JsonPropertyName("email_verified")> Public Property EmailVerified As Boolean
        ''' <summary>
        ''' Unlike PublicId and Email, these have no initializer, so they are Nothing when absent.
        ''' </summary>
        <JsonPropertyName("display_name")> Public Property DisplayName As String
        <JsonPropertyName("org_name")> Public Property OrgName As String
        <JsonPropertyName("capability_tags")> Public Property CapabilityTags As New List(Of String)
        ' Membership fields.
        <JsonPropertyName("is_support_agent")> Public Property IsSupportAgent As Boolean
        <JsonPropertyName("is_admin")> Public Property IsAdmin As Boolean
        <JsonPropertyName("is_master")> Public Property IsMaster As Boolean
        ''' <summary>
        ''' Left at DateTime.MinValue if the key is absent.
        ''' </summary>
        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime

        ''' <summary>
        ''' True for any support-staff role (support / admin / master). Capability sub-roles do
        ''' NOT influence this.
        ''' </summary>
        <JsonIgnore> Public ReadOnly Property IsSelrodexStaff As Boolean
            Get
                ' Recomputed on every read from the three membership flags; for example, IsAdmin
                ' True with the others False gives True. CapabilityTags play no part, and
                ' JsonIgnore keeps this value out of serialized output.
                Return IsSupportAgent OrElse IsAdmin OrElse IsMaster
            End Get
        End Property
    End Class

    ' ── Error ────────────────────────────────────────────────────────────────────

    Public Class ApiErrorEnvelopeDto
        ''' <summary>
        ''' Nothing when the response body has no "error" key, so callers must check before reading
        ''' Code or Message.
        ''' </summary>
        <JsonPropertyName("error")> Public Property [Error] As ApiErrorDto
    End Class

    Public Class ApiErrorDto
        ''' <summary>
        ''' The "unknown" default stands in when the server omits a code.
        ''' </summary>
        <JsonPropertyName("code")> Public Property Code As String = "unknown"
        <JsonPropertyName("message")> Public Property Message As String = String.Empty
        ''' <summary>
        ''' Has no initializer, so it is Nothing unless the payload includes "fields".
        ''' </summary>
        <JsonPropertyName("fields")> Public Property Fields As Dictionary(Of String, String())
    End Class

    ' ── Auth response ────────────────────────────────────────────────────────────

    Public Class AuthResponseDto
        <JsonPropertyName("account")> Public Property Account As New AccountDto
        <JsonPropertyName("access_token")> Public Property AccessToken As String = String.Empty
        <JsonPropertyName("access_token_expires_at")> Public Property AccessTokenExpiresAt As DateTime
        <JsonPropertyName("refresh_token")> Public Property RefreshToken As String = String.Empty
        <JsonPropertyName("refresh_token_expires_at")> Public Property RefreshTokenExpiresAt As DateTime
    End Class

    ' ── Capabilities ─────────────────────────────────────────────────────────────

    Public Class CapabilitiesDto
        <JsonPropertyName("tags")> Public Property Tags As New List(Of String)
    End Class

    ' ── Billing ──────────────────────────────────────────────────────────────────

    Public Class BillingSummaryDto
        ''' <summary>
        ''' "AUD" is used only when the payload has no currency key.
        ''' </summary>
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        ''' <summary>
        ''' Clients and Jobs have no initializer and stay Nothing when absent, unlike the empty
        ''' lists in AccountDto and CapabilitiesDto.
        ''' </summary>
        <JsonPropertyName("clients")> Public Property Clients As List(Of ClientBillingSummaryDto)
        <JsonPropertyName("jobs")> Public Property Jobs As List(Of JobBillingSummaryDto)
    End Class

    Public Class ClientBillingSummaryDto
        <JsonPropertyName("client_public_id")> Public Property ClientPublicId As String = String.Empty
        <JsonPropertyName("client_display_name")> Public Property ClientDisplayName As String = String.Empty
        <JsonPropertyName("unbilled_cents")> Public Property UnbilledCents As Long
        <JsonPropertyName("billed_cents")> Public Property BilledCents As Long
        <JsonPropertyName("total_cents")> Public Property TotalCents As Long
        <JsonPropertyName("total_seconds")> Public Property TotalSeconds As Long
        Public ReadOnly Property TotalHours As Double
            Get
                ' Dividing by 3600.0 forces floating-point division, so 5400 seconds gives 1.5
                ' rather than a truncated 1. Without JsonIgnore, this property is also written out
                ' when the object is serialized.
                Return TotalSeconds / 3600.0
            End Get
        End Property
    End Class

    Public Class JobBillingSummaryDto
        <JsonPropertyName("job_public_id")> Public Property JobPublicId As String = String.Empty
        <JsonPropertyName("job_name")> Public Property JobName As String = String.Empty
        ''' <summary>
        ''' Unlike ClientBillingSummaryDto, this client id has no default and may be Nothing.
        ''' </summary>
        <JsonPropertyName("client_public_id")> Public Property ClientPublicId As String
        <JsonPropertyName("client_display_name")> Public Property ClientDisplayName As String
        <JsonPropertyName("unbilled_cents")> Public Property UnbilledCents As Long
        <JsonPropertyName("billed_cents")> Public Property BilledCents As Long
        <JsonPropertyName("total_cents")> Public Property TotalCents As Long
        <JsonPropertyName("total_seconds")> Public Property TotalSeconds As Long
        Public ReadOnly Property TotalHours As Double
            Get
                Return TotalSeconds / 3600.0
            End Get
        End Property
    End Class

End Namespace
