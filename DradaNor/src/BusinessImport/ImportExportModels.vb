' Defines the in-memory model of a reviewable import, so nothing is written to the server here. A
' StagedImport owns the StagedRow list built from one source file. Each row carries its mapped
' values, a status and include decision, and, when matched, the public_id, name and live DTO of
' the existing record. ExistingData supplies those existing records. LoadAsync fetches them from
' the server for one import kind before rows are matched against them.
Imports System.Threading
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Namespace BusinessImport

''' <summary>
''' One row from a source file mapped onto a target entity's schema.
''' </summary>
Public Class StagedRow
    ''' <summary>Zero-based index within the import (stable across filters).</summary>
    Public Property Index As Integer
    ''' <summary>Nth data row read from the file, 1-based (the human row number).</summary>
    Public Property SourceRow As Integer
    ''' <summary>ImportKindDef.Key this row targets.</summary>
    Public Property Kind As String = ""
    ''' <summary>Mapped values, keyed by lower-case schema field key.</summary>
    Public Property Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Status and Include are plain fields with no defaults set here, so a new row starts at the
    ''' enum's zero value with Include False until the staging step decides them.
    ''' </summary>
    Public Property Status As StagedStatus
    Public Property Include As Boolean
    ''' <summary>public_id of the matched existing record, when updating.</summary>
    Public Property MatchPublicId As String
    Public Property MatchName As String
    ''' <summary>The matched existing DTO (live reference, used for preview/diff).</summary>
    Public Property Existing As Object
    Public Property Notes As New List(Of String)
    ''' <summary>Index of an earlier row this row duplicates (within one file), or -1.</summary>
    Public Property DuplicateOf As Integer
    ''' <summary>In-file ref (the row's position_number / SKU / code) — lets a
    ''' child sheet's "parent" column point at it by identity rather than name.</summary>
    Public Property Ref As String
    ''' <summary>
    ''' For stock rows: when the part was NOT matched during the in-app pass,
    ''' AddedFor carries who it was requested for — "CLIENT|name" or
    ''' "ORDER|public_id" — so reconciliation can post it to the right place
    ''' instead of losing it.
    ''' </summary>
    Public Property AddedFor As String
    ''' <summary>(stock) the supplier as it appeared in the file, before matching to a
    ''' supplier — the stable handle that supplier rows are identified by across imports.</summary>
    Public Property SupplierRef As String
    ''' <summary>(stock) public_id of the supplier this row's catalogue entry points at.</summary>
    Public Property SupplierPublicId As String
    ''' <summary>(product/stock) raw material name from the file, retained so it can be
    ''' settled a second time once material types exist.</summary>
    Public Property MaterialSlug As String
    ''' <summary>(product, derived) public_id of a supplier-materials row.</summary>
    Public Property StockItemPublicId As String
    ''' <summary>The row's display name (name or display_name), for dialogs/tabs.</summary>
    Public ReadOnly Property Name As String
        Get
            Dim v As Object = Nothing
            ' OrElse means display_name is consulted only when no "name" key exists at all. A
            ' "name" entry holding Nothing or a non-string still wins. For example, Values("name")
            ' = 42 yields "" rather than "42" or the display_name. TryCast returns Nothing for
            ' non-strings and & "" turns that into "". Lookups ignore case because of the
            ' dictionary's comparer.
            If Values.TryGetValue("name", v) OrElse Values.TryGetValue("display_name", v) Then
                Return TryCast(v, String) & ""
            End If
            Return ""
        End Get
    End Property
End Class

''' <summary>
''' A fully-staged import: every source row, decided and reviewable, before
''' anything is written to the server.
''' </summary>
Public Class StagedImport
    Public Property Id As String = ""
    Public Property Kind As ImportKindDef
    Public Property SourceName As String = ""
    Public Property SourcePath As String
    Public Property Rows As New List(Of StagedRow)
    ''' <summary>Data rows read from the file (before skip/validity filtering).</summary>
    Public Property RowsRead As Integer
    ''' <summary>Rows dropped for being empty or missing required fields.</summary>
    Public Property RowsSkipped As Integer
    ''' <summary>Import-level notes (file-level matching, unknown columns, ...).</summary>
    Public Property Notes As New List(Of String)
    ''' <summary>
    ''' Starts at "fill_blanks" unless the caller changes it.
    ''' </summary>
    Public Property MatchMode As String = "fill_blanks"
    ''' <summary>
    ''' Stamped in local time when the object is constructed, not when rows are read or committed.
    ''' </summary>
    Public Property CreatedAt As DateTime = DateTime.Now
    ''' <summary>Set once commit has completed.</summary>
    Public Property Committed As Boolean
    ''' <summary>Server-side business_import id, recorded on commit.</summary>
    Public Property ServerImportId As String
End Class

''' <summary>
''' Existing live records of one entity, used to match staged rows against.
''' </summary>
Public Class ExistingData
    ''' <summary>
    ''' Each list starts empty, and LoadAsync replaces only the ones its kind needs. Matching code
    ''' can iterate the others without null checks and simply finds nothing.
    ''' </summary>
    Public Property Clients As New List(Of ClientDto)
    Public Property Suppliers As New List(Of SupplierDto)
    Public Property Stock As New List(Of InventoryItemDto)
    Public Property Equipment As New List(Of EquipmentDto)
    Public Property Products As New List(Of ProductDto)
    Public Property MaterialTypes As New List(Of MaterialTypeDto)

    ''' <summary>
    ''' The awaits run one after another, so a multi-list kind costs several sequential round trips.
    ''' Every call passes CancellationToken.None, so a load cannot be cancelled once started.
    ''' </summary>
    Public Shared Async Function LoadAsync(client As SelrodexBusinessClient, kind As String) As Task(Of ExistingData)
        Dim d As New ExistingData
        ' Kind strings are matched exactly. A kind with no Case, or different casing, falls
        ' through and returns an ExistingData with all lists empty, which would make every row
        ' look unmatched.
        Select Case kind
            Case "client"
                d.Clients = Await client.Clients.ListAsync(False, CancellationToken.None)
            Case "supplier"
                d.Suppliers = Await client.Inventory.ListSuppliersAsync(False, CancellationToken.None)
            ' Stock rows also need suppliers and material types, because a row's supplier and
            ' material are resolved against those lists as well as the item itself.
            Case "stock"
                d.Stock = Await client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True, False, False, CancellationToken.None)
                d.Suppliers = Await client.Inventory.ListSuppliersAsync(False, CancellationToken.None)
                d.MaterialTypes = Await client.Inventory.ListMaterialTypesAsync(CancellationToken.None)
            Case "equipment"
                d.Equipment = Await client.Equipment.ListAsync(Nothing, Nothing, False, CancellationToken.None)
            ' Product loads stock too. Its ListItemsAsync call differs from the stock case only in
            ' the fifth argument, True there and False here, so the two kinds can receive
            ' different item sets.
            Case "product"
                d.Products = Await client.Products.ListAsync(False, Nothing, CancellationToken.None)
                d.Stock = Await client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, False, False, False, CancellationToken.None)
                d.MaterialTypes = Await client.Inventory.ListMaterialTypesAsync(CancellationToken.None)
        End Select
        Return d
    End Function
End Class

End Namespace
