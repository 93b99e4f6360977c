' Maps product records to and from JSON through System.Text.Json, binding each snake_case field
' name to a property and deriving the archived state from the archive timestamp.
Imports System.Text.Json.Serialization

Namespace Models
Public Class ProductDto
    <JsonPropertyName("public_id")>
    Public Property PublicId As String = String.Empty
    <JsonPropertyName("name")>
    Public Property Name As String = String.Empty
    <JsonPropertyName("sku")>
    Public Property Sku As String
    <JsonPropertyName("category")>
    Public Property Category As String
    <JsonPropertyName("description")>
    Public Property Description As String
    ''' <summary>
    ''' When the JSON omits unit or currency, the initializers leave "ea" and "AUD" in place, but an
    ''' explicit null still overwrites them with Nothing.
    ''' </summary>
    <JsonPropertyName("unit")>
    Public Property Unit As String = "ea"
    ''' <summary>
    ''' Money fields are nullable whole numbers, so a missing price stays Nothing rather than
    ''' becoming zero.
    ''' </summary>
    <JsonPropertyName("sell_price_cents")>
    Public Property SellPriceCents As Long?
    <JsonPropertyName("cost_cents")>
    Public Property CostCents As Long?
    <JsonPropertyName("currency")>
    Public Property Currency As String = "AUD"
    <JsonPropertyName("price_includes_tax")>
    Public Property PriceIncludesTax As Boolean
    <JsonPropertyName("production_minutes")>
    Public Property ProductionMinutes As Decimal?
    <JsonPropertyName("material_type_slug")>
    Public Property MaterialTypeSlug As String
    <JsonPropertyName("material_type_name")>
    Public Property MaterialTypeName As String
    <JsonPropertyName("stock_item_public_id")>
    Public Property StockItemPublicId As String
    <JsonPropertyName("stock_item_name")>
    Public Property StockItemName As String
    <JsonPropertyName("design_file")>
    Public Property DesignFile As String
    <JsonPropertyName("notes")>
    Public Property Notes As String
    <JsonPropertyName("archived_at")>
    Public Property ArchivedAt As DateTime?
    <JsonPropertyName("created_at")>
    Public Property CreatedAt As DateTime
    <JsonPropertyName("updated_at")>
    Public Property UpdatedAt As DateTime
    ''' <summary>
    ''' Any ArchivedAt value counts as archived, and null means active; with no attribute, it is
    ''' written under its own name on serialization but never read back.
    ''' </summary>
    Public ReadOnly Property IsArchived As Boolean
        Get
            Return ArchivedAt.HasValue
        End Get
    End Property
End Class
End Namespace
