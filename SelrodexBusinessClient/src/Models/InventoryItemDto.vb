' Holds one inventory item as exchanged in JSON, with each property bound to its snake_case key
' through JsonPropertyName so System.Text.Json can read and write it. Properties given initial
' values, such as ItemType, OwnedBy, Unit and Currency, keep those values when a payload omits the
' key, while nullable properties stay Nothing.
Imports System.Text.Json.Serialization

Namespace Models
''' <summary>
''' One inventory item as the client sees it.
''' </summary>
Public Class InventoryItemDto
    <JsonPropertyName("public_id")>
    Public Property PublicId As String = String.Empty

    ''' <summary>"material" | "finished_good"</summary>
    <JsonPropertyName("item_type")>
    Public Property ItemType As String = "material"

    <JsonPropertyName("material_type_slug")>
    Public Property MaterialTypeSlug As String

    <JsonPropertyName("material_type_name")>
    Public Property MaterialTypeName As String

    <JsonPropertyName("sku")>
    Public Property Sku As String

    <JsonPropertyName("name")>
    Public Property Name As String = String.Empty

    <JsonPropertyName("color")>
    Public Property Color As String

    <JsonPropertyName("finish")>
    Public Property Finish As String

    ''' <summary>
    ''' Nullable so a missing or null dimension reads as Nothing rather than zero; the other mm
    ''' dimensions below follow the same rule.
    ''' </summary>
    <JsonPropertyName("thickness_mm")>
    Public Property ThicknessMm As Decimal?

    <JsonPropertyName("width_mm")>
    Public Property WidthMm As Decimal?

    <JsonPropertyName("height_mm")>
    Public Property HeightMm As Decimal?

    <JsonPropertyName("length_mm")>
    Public Property LengthMm As Decimal?

    <JsonPropertyName("diameter_mm")>
    Public Property DiameterMm As Decimal?

    ''' <summary>Aisle/bin/shelf free-text.</summary>
    <JsonPropertyName("location")>
    Public Property Location As String

    ''' <summary>Token used for QR labels.</summary>
    <JsonPropertyName("qr_token")>
    Public Property QrToken As String

    <JsonPropertyName("is_offcut")>
    Public Property IsOffcut As Boolean

    <JsonPropertyName("parent_item_public_id")>
    Public Property ParentItemPublicId As String

    ''' <summary>"own" | "customer"</summary>
    <JsonPropertyName("owned_by")>
    Public Property OwnedBy As String = "own"

    ''' <summary>ea | m | m2 | m3 | sheet</summary>
    <JsonPropertyName("unit")>
    Public Property Unit As String = "ea"

    ''' <summary>
    ''' Money is kept as a whole number of minor units and is read together with Currency, so 1250
    ''' with "AUD" means 12.50.
    ''' </summary>
    <JsonPropertyName("cost_cents")>
    Public Property CostCents As Long

    <JsonPropertyName("currency")>
    Public Property Currency As String = "AUD"

    <JsonPropertyName("qty_on_hand")>
    Public Property QtyOnHand As Decimal

    ''' <summary>
    ''' Nothing means no reorder level was sent, unlike QtyOnHand, which falls back to 0.
    ''' </summary>
    <JsonPropertyName("qty_reorder_at")>
    Public Property QtyReorderAt As Decimal?

    <JsonPropertyName("supplier_public_id")>
    Public Property SupplierPublicId As String

    <JsonPropertyName("supplier_name")>
    Public Property SupplierName As String

    <JsonPropertyName("notes")>
    Public Property Notes As String

    <JsonPropertyName("description")>
    Public Property Description As String

    <JsonPropertyName("archived_at")>
    Public Property ArchivedAt As DateTime?

    ''' <summary>
    ''' Not nullable, so a payload without this key leaves DateTime.MinValue.
    ''' </summary>
    <JsonPropertyName("created_at")>
    Public Property CreatedAt As DateTime

    <JsonPropertyName("updated_at")>
    Public Property UpdatedAt As DateTime
End Class
End Namespace
