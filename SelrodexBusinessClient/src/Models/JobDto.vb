Imports System.Text.Json.Serialization

Namespace Models

    Public Class JobDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("name")> Public Property Name As String = String.Empty
        <JsonPropertyName("status")> Public Property Status As String = String.Empty
        ''' <summary>
        ''' Money is held as a whole number of cents in a Long. Currency defaults to AUD when the
        ''' JSON omits it.
        ''' </summary>
        <JsonPropertyName("hourly_rate_cents")> Public Property HourlyRateCents As Long
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("client_public_id")> Public Property ClientPublicId As String
        <JsonPropertyName("client_display_name")> Public Property ClientDisplayName As String
        <JsonPropertyName("due_at")> Public Property DueAt As DateTime?
        <JsonPropertyName("reminder_at")> Public Property ReminderAt As DateTime?
        <JsonPropertyName("reminder_offset_days")> Public Property ReminderOffsetDays As Integer?
        <JsonPropertyName("effective_reminder_at")> Public Property EffectiveReminderAt As DateTime?
        <JsonPropertyName("priority")> Public Property Priority As Integer
        <JsonPropertyName("completed_at")> Public Property CompletedAt As DateTime?
        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As DateTime

        Public ReadOnly Property IsOpen As Boolean
            Get
                ' This is an exact, case-sensitive match against three status strings, so anything
                ' else, including the empty default, counts as not open.
                Return Status = "draft" OrElse Status = "active" OrElse Status = "on_hold"
            End Get
        End Property

        Public ReadOnly Property NeedsAttention As Boolean
            Get
                Dim now As DateTime = DateTime.UtcNow
                ' Both checks compare against the current UTC time, and a timestamp at or before
                ' now returns True. For example, a job due an hour ago with no reminder returns
                ' True. Status and CompletedAt are not consulted.
                If EffectiveReminderAt.HasValue AndAlso EffectiveReminderAt.Value <= now Then
                    Return True
                End If
                If DueAt.HasValue AndAlso DueAt.Value <= now Then
                    Return True
                End If
                Return False
            End Get
        End Property
    End Class

End Namespace
