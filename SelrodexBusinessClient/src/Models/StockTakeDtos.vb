' Describes stock takes as JSON payloads: a summary of one take, one line per counted item, and a
' detail wrapper pairing a take with its entries. Defaults on the properties apply only when the
' incoming JSON omits a field.
Imports System.Text.Json.Serialization

Namespace Models

    Public Class StockTakeDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("name")> Public Property Name As String
        <JsonPropertyName("notes")> Public Property Notes As String
        ''' <summary>
        ''' A take starts out as in_progress unless the JSON supplies another status.
        ''' </summary>
        <JsonPropertyName("status")> Public Property Status As String = "in_progress"
        <JsonPropertyName("item_count")> Public Property ItemCount As Integer
        <JsonPropertyName("variance_count")> Public Property VarianceCount As Integer
        <JsonPropertyName("started_at")> Public Property StartedAt As DateTime
        <JsonPropertyName("committed_at")> Public Property CommittedAt As DateTime?
        <JsonPropertyName("cancelled_at")> Public Property CancelledAt As DateTime?
        <JsonPropertyName("started_by_account_email")> Public Property StartedByAccountEmail As String
        <JsonPropertyName("started_by_account_display_name")> Public Property StartedByAccountDisplayName As String
        <JsonPropertyName("committed_by_account_email")> Public Property CommittedByAccountEmail As String
    End Class

    Public Class StockTakeEntryDto
        <JsonPropertyName("entry_id")> Public Property EntryId As Long
        <JsonPropertyName("item_public_id")> Public Property ItemPublicId As String = String.Empty
        <JsonPropertyName("item_name")> Public Property ItemName As String = String.Empty
        <JsonPropertyName("item_sku")> Public Property ItemSku As String
        <JsonPropertyName("location")> Public Property Location As String
        <JsonPropertyName("unit")> Public Property Unit As String = "ea"
        <JsonPropertyName("expected_qty")> Public Property ExpectedQty As Decimal
        ''' <summary>
        ''' Nullable so that an item not yet counted stays distinct from a count of zero.
        ''' VarianceQty is likewise nullable and arrives from the server rather than being computed
        ''' here.
        ''' </summary>
        <JsonPropertyName("counted_qty")> Public Property CountedQty As Decimal?
        <JsonPropertyName("variance_qty")> Public Property VarianceQty As Decimal?
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("counted_at")> Public Property CountedAt As DateTime?
    End Class

    Public Class StockTakeDetailDto
        ''' <summary>
        ''' Both members are created up front, so code reading a detail can use Take and Entries
        ''' without a null check when the JSON leaves them out.
        ''' </summary>
        <JsonPropertyName("take")> Public Property Take As New StockTakeDto()
        <JsonPropertyName("entries")> Public Property Entries As New List(Of StockTakeEntryDto)()
    End Class

End Namespace
