' Plain data classes that System.Text.Json fills from snake_case payloads, with initializers
' supplying defaults for keys that are absent. TeamSnapshotDto nests member and pending-invitation
' lists, and InviteResultDto wraps one PendingInvitationDto with its token. ShiftDto and
' TimeEntryDto leave their end time and duration null while a record is still open, and
' TimeEntryDto turns that into the computed IsRunning flag.
Imports System.Text.Json.Serialization

Namespace Models

    ' ─────────────────────────────────────────────────────────────────
    ' TeamDtos.vb — DTOs for the team-management and shift/timesheet
    ' pages. Property names use JsonPropertyName attributes.
    ' ─────────────────────────────────────────────────────────────────

    ''' <summary>One pending invite in a team snapshot.</summary>
    Public Class PendingInvitationDto
        <JsonPropertyName("id")> Public Property Id As Long
        <JsonPropertyName("email")> Public Property Email As String = String.Empty
        ''' <summary>
        ''' Falls back to "staff" only when the key is missing; a JSON null still sets Nothing.
        ''' </summary>
        <JsonPropertyName("role")> Public Property Role As String = "staff"
        <JsonPropertyName("invited_by_email")> Public Property InvitedByEmail As String
        <JsonPropertyName("expires_at")> Public Property ExpiresAt As Date
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
        ''' <summary>
        ''' Taken from the payload as sent, not recomputed from ExpiresAt, so the two can disagree
        ''' if the clock moves on after loading.
        ''' </summary>
        <JsonPropertyName("is_expired")> Public Property IsExpired As Boolean
    End Class

    ''' <summary>Team snapshot — members and pending invites together.</summary>
    Public Class TeamSnapshotDto
        <JsonPropertyName("org_name")> Public Property OrgName As String = String.Empty
        ''' <summary>
        ''' Starting with empty lists means a payload without these keys gives zero items to loop
        ''' over instead of Nothing, but an explicit JSON null still replaces them.
        ''' </summary>
        <JsonPropertyName("members")> Public Property Members As List(Of TeamMemberDto) = New List(Of TeamMemberDto)
        <JsonPropertyName("pending_invitations")> Public Property PendingInvitations As List(Of PendingInvitationDto) = New List(Of PendingInvitationDto)
        <JsonPropertyName("my_role")> Public Property MyRole As String = "staff"
    End Class

    ''' <summary>Result of an invite, with the invitation and its token.</summary>
    Public Class InviteResultDto
        ''' <summary>
        ''' Pre-built so code that reads Invitation fields does not hit Nothing when the key is
        ''' absent.
        ''' </summary>
        <JsonPropertyName("invitation")> Public Property Invitation As PendingInvitationDto = New PendingInvitationDto
        <JsonPropertyName("token")> Public Property Token As String = String.Empty
    End Class

    ''' <summary>One shift row (punch-clock event). A shift without an
    ''' end time is still open.</summary>
    Public Class ShiftDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("account_email")> Public Property AccountEmail As String = String.Empty
        <JsonPropertyName("account_display_name")> Public Property AccountDisplayName As String
        <JsonPropertyName("started_at")> Public Property StartedAt As Date
        ''' <summary>
        ''' Nothing while the shift is open, which is the open-shift rule from the summary above.
        ''' </summary>
        <JsonPropertyName("ended_at")> Public Property EndedAt As Date?
        ''' <summary>
        ''' Nullable like EndedAt, so an open shift can carry no duration value.
        ''' </summary>
        <JsonPropertyName("duration_seconds")> Public Property DurationSeconds As Long?
        <JsonPropertyName("started_via")> Public Property StartedVia As String = "web"
        <JsonPropertyName("ended_via")> Public Property EndedVia As String
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("auto_closed")> Public Property AutoClosed As Boolean
    End Class

    ''' <summary>One time entry on a job, with its own start/end, rate
    ''' and billing status.</summary>
    Public Class TimeEntryDto
        <JsonPropertyName("id")> Public Property Id As Long
        <JsonPropertyName("job_public_id")> Public Property JobPublicId As String = String.Empty
        <JsonPropertyName("job_name")> Public Property JobName As String = String.Empty
        <JsonPropertyName("started_at")> Public Property StartedAt As Date
        <JsonPropertyName("ended_at")> Public Property EndedAt As Date?
        <JsonPropertyName("duration_seconds")> Public Property DurationSeconds As Long?
        ''' <summary>
        ''' A whole number in cents, so 150 means 1.50 in Currency; Nothing means no rate is set.
        ''' </summary>
        <JsonPropertyName("rate_cents")> Public Property RateCents As Long?
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        <JsonPropertyName("status")> Public Property Status As String = "unbilled"
        <JsonPropertyName("source")> Public Property Source As String = String.Empty
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As Date

        ''' <summary>
        ''' Derived only from EndedAt: an entry with EndedAt = Nothing reports True. Having no
        ''' setter, it is written out on serialization under the name IsRunning but ignored when
        ''' reading.
        ''' </summary>
        Public ReadOnly Property IsRunning As Boolean
            Get
                Return Not EndedAt.HasValue
            End Get
        End Property
    End Class

End Namespace
