' Defines data shapes for a bulk import, read and written by System.Text.Json under snake_case
' names. ImportRowDto describes one entity by kind, action, identifiers and a flat field map. The
' other four types hold per-row outcomes, batch totals with the batch's rows, an undo tally and
' per-row errors. Because Fields is typed as Object, its values come back as JsonElement after
' deserialization rather than as strings or numbers.
Imports System.Collections.Generic
Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>One entity in an import: Kind + Action + PublicId + Ref + flat Fields
    ''' keyed by column name.</summary>
    Public Class ImportRowDto
        <JsonPropertyName("kind")> Public Property Kind As String = String.Empty
        ''' <summary>
        ''' A row built without setting Action is serialized as a create.
        ''' </summary>
        <JsonPropertyName("action")> Public Property Action As String = "create"
        ''' <summary>
        ''' PublicId and Ref have no default and stay Nothing unless set, unlike Kind, which starts
        ''' empty.
        ''' </summary>
        <JsonPropertyName("public_id")> Public Property PublicId As String
        <JsonPropertyName("ref")> Public Property Ref As String
        ''' <summary>
        ''' On serialization each value is written according to its runtime type.
        ''' </summary>
        <JsonPropertyName("fields")> Public Property Fields As New Dictionary(Of String, Object)()
    End Class

    Public Class ImportRowResultDto
        <JsonPropertyName("index")> Public Property Index As Integer
        <JsonPropertyName("kind")> Public Property Kind As String
        <JsonPropertyName("action")> Public Property Action As String
        <JsonPropertyName("public_id")> Public Property PublicId As String
        <JsonPropertyName("name")> Public Property Name As String
        ''' <summary>
        ''' Warnings has no initializer, so it is Nothing when the JSON omits it.
        ''' </summary>
        <JsonPropertyName("warnings")> Public Property Warnings As List(Of String)
    End Class

    Public Class ImportUndoSummaryDto
        <JsonPropertyName("deleted")> Public Property Deleted As Integer
        <JsonPropertyName("archived")> Public Property Archived As Integer
        <JsonPropertyName("restored")> Public Property Restored As Integer
        <JsonPropertyName("partial")> Public Property [Partial] As Integer
        <JsonPropertyName("kept")> Public Property Kept As Integer
        <JsonPropertyName("gone")> Public Property Gone As Integer
        ''' <summary>
        ''' Notes is the only member here that starts as an empty list; the counts are zero when
        ''' absent.
        ''' </summary>
        <JsonPropertyName("notes")> Public Property Notes As New List(Of String)()
    End Class

    Public Class ImportBatchDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime
        <JsonPropertyName("source_name")> Public Property SourceName As String
        <JsonPropertyName("via")> Public Property Via As String
        <JsonPropertyName("row_count")> Public Property RowCount As Integer
        <JsonPropertyName("created_count")> Public Property CreatedCount As Integer
        <JsonPropertyName("updated_count")> Public Property UpdatedCount As Integer
        <JsonPropertyName("kinds")> Public Property Kinds As New Dictionary(Of String, Integer)()
        ''' <summary>
        ''' Nothing when the JSON omits or nulls it; Undo and Rows likewise have no initializer and
        ''' may be Nothing.
        ''' </summary>
        <JsonPropertyName("undone_at")> Public Property UndoneAt As DateTime?
        <JsonPropertyName("undo")> Public Property Undo As ImportUndoSummaryDto
        <JsonPropertyName("rows")> Public Property Rows As List(Of ImportRowResultDto)
    End Class

    Public Class ImportRowErrorDto
        <JsonPropertyName("index")> Public Property Index As Integer
        <JsonPropertyName("field")> Public Property Field As String
        ''' <summary>
        ''' Message starts empty, while Field stays Nothing when the JSON omits it.
        ''' </summary>
        <JsonPropertyName("message")> Public Property Message As String = String.Empty
    End Class
End Namespace
