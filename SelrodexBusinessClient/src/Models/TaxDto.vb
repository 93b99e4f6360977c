' Maps a tax rate from JSON and derives two display values from it: an archived flag and a label.
Imports System.Text.Json.Serialization

Namespace Models
    Public Class TaxDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("name")> Public Property Name As String = String.Empty
        <JsonPropertyName("rate")> Public Property Rate As Decimal
        <JsonPropertyName("country")> Public Property Country As String
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("archived_at")> Public Property ArchivedAt As Date?
        <JsonPropertyName("created_at")> Public Property CreatedAt As Date
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As Date

        Public ReadOnly Property IsArchived As Boolean
            Get
                ' Archived status depends only on whether a timestamp is present; the value is
                ' never compared with the current time.
                Return ArchivedAt.HasValue
            End Get
        End Property

        Public ReadOnly Property DisplayLabel As String
            Get
                ' Rate is printed as a percentage with up to two decimals and no trailing zeros,
                ' so 10 shows "(10%)" and 7.5 shows "(7.5%)". A null Name becomes empty.
                Return $"{If(Name, "")} ({Rate.ToString("0.##")}%)"
            End Get
        End Property
    End Class
End Namespace
