Imports System.Text.Json.Serialization

Namespace Models
''' <summary>
''' One material-type entry. Read-only taxonomy used to
''' populate the inventory item editor's material-type dropdown.
''' </summary>
Public Class MaterialTypeDto
    <JsonPropertyName("public_slug")>
    Public Property PublicSlug As String = String.Empty

    <JsonPropertyName("name")>
    Public Property Name As String = String.Empty

    ''' <summary>lumber | panel | metal | plastic | foam | other | finished_good</summary>
    <JsonPropertyName("category")>
    Public Property Category As String = "other"

    ''' <summary>
    ''' Nothing when the server sends none, kept distinct from 0.
    ''' </summary>
    <JsonPropertyName("density_kg_per_m3")>
    Public Property DensityKgPerM3 As Decimal?

    <JsonPropertyName("msds_url")>
    Public Property MsdsUrl As String

    ''' <summary>
    ''' Reads as 0 when the key is absent, so such rows tie and their relative order depends on the
    ''' sort used.
    ''' </summary>
    <JsonPropertyName("sort_order")>
    Public Property SortOrder As Integer

    ''' <summary>True for server-seeded shared rows.</summary>
    <JsonPropertyName("is_global")>
    Public Property IsGlobal As Boolean

    <JsonPropertyName("created_at")>
    Public Property CreatedAt As DateTime
End Class
End Namespace
