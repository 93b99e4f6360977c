Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Wire shape for one telemetry record of a tech running a job on
    ''' a specific machine. Mirrors JobRunResource. Sent up by the PA
    ''' client over the wire; the desktop UI typically reads run lists
    ''' for the active job when showing "last ran X" summaries.
    ''' </summary>
    Public Class JobRunDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("job_public_id")> Public Property JobPublicId As String = String.Empty
        <JsonPropertyName("job_name")> Public Property JobName As String = String.Empty
        <JsonPropertyName("account_email")> Public Property AccountEmail As String = String.Empty
        <JsonPropertyName("account_display_name")> Public Property AccountDisplayName As String
        <JsonPropertyName("shift_public_id")> Public Property ShiftPublicId As String
        <JsonPropertyName("started_at")> Public Property StartedAt As DateTime
        ''' <summary>
        ''' Nullable, so a JSON null deserializes to Nothing. A plain DateTime field like StartedAt
        ''' makes the reader throw on null.
        ''' </summary>
        <JsonPropertyName("ended_at")> Public Property EndedAt As Nullable(Of DateTime)
        <JsonPropertyName("duration_seconds")> Public Property DurationSeconds As Nullable(Of Long)
        ''' <summary>
        ''' These defaults apply only when the key is missing from the JSON. An explicit null
        ''' replaces them with Nothing.
        ''' </summary>
        <JsonPropertyName("source")> Public Property Source As String = "manual"
        <JsonPropertyName("status")> Public Property Status As String = "in_progress"
        <JsonPropertyName("gcode_filename")> Public Property GcodeFilename As String
        ''' <summary>
        ''' Nullable, so an absent count stays Nothing and can be told apart from zero.
        ''' </summary>
        <JsonPropertyName("line_count")> Public Property LineCount As Nullable(Of Integer)
        <JsonPropertyName("machine_label")> Public Property MachineLabel As String
        <JsonPropertyName("equipment_public_id")> Public Property EquipmentPublicId As String
        <JsonPropertyName("notes")> Public Property Notes As String
    End Class
End Namespace
