' Shows the user's stock in a dialog, filtered by the search box and the offcuts switch, and hands
' back the chosen item through PickedItem with DialogResult OK. On Load, ReloadAsync fetches the
' stock once through the client and keeps it in _allItems. RenderItems then rebuilds the list from
' that cached copy on every filter change, without calling the service again. _loading stops
' control events from rendering while a fetch is running. Each row's Tag carries its item, which
' cmdUse_Click reads back.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Public Class frmStockPicker

    ''' <summary>
    ''' Set only by cmdUse_Click, so it stays Nothing after Cancel or Escape.
    ''' </summary>
    Private _PickedItem As InventoryItemDto

    ''' <summary>
    ''' Passed in by the caller; if it is Nothing, ReloadAsync shows "Not signed in." and the list
    ''' stays empty.
    ''' </summary>
    Private ReadOnly _client As SelrodexBusinessClient
    ''' <summary>
    ''' Nothing until a load succeeds, which RenderItems treats as an empty list.
    ''' </summary>
    Private _allItems As List(Of InventoryItemDto)
    ''' <summary>
    ''' ReloadAsync resets this in Finally, so a failed load does not leave the filters dead.
    ''' </summary>
    Private _loading As Boolean

    ''' <summary>The stock item the user chose: its material, colour, supplier and
    ''' size fill the parts they are creating.</summary>
    Public ReadOnly Property PickedItem As InventoryItemDto
        Get
            Return _PickedItem
        End Get
    End Property

    Public Sub New(client As SelrodexBusinessClient)
        InitializeComponent()
        _client = client
    End Sub


    '==========================================================================
    ' List
    '==========================================================================

    ''' <summary>Redraws the list from the loaded stock, applying the search box,
    ''' the offcuts filter, and flagging anything below its reorder point.</summary>
    Private Sub RenderItems()
        lstItems.BeginUpdate()
        lstItems.Items.Clear()

        ' A whitespace-only search counts as no filter.
        Dim query = If(txtSearch.Text, "").Trim()

        If _allItems IsNot Nothing Then
            For Each it In _allItems
                If it.IsOffcut AndAlso Not chkOffcuts.Checked Then Continue For
                If query <> "" AndAlso Not Matches(it, query) Then Continue For

                Dim name = If(String.IsNullOrWhiteSpace(it.Name), it.PublicId, it.Name)
                Dim lvi As New ListViewItem(name & If(it.IsOffcut, "  (offcut)", ""))
                lvi.SubItems.Add(If(it.MaterialTypeName, ""))
                lvi.SubItems.Add(If(it.Color, ""))
                lvi.SubItems.Add(SizeText(it))
                lvi.SubItems.Add(If(it.SupplierName, ""))
                ' "0.##" gives at most two decimals and drops trailing zeros (3 shows "3", 2.456
                ' shows "2.46"), and the invariant culture always uses a dot; the unit follows
                ' only when one is set.
                lvi.SubItems.Add(it.QtyOnHand.ToString("0.##", Globalization.CultureInfo.InvariantCulture) &
                                 If(String.IsNullOrEmpty(it.Unit), "", " " & it.Unit))
                lvi.Tag = it

                ' The test is strictly below: with 5 on hand and a reorder point of 5 the row is
                ' not flagged, but with 4 it is; items without a reorder point are never flagged.
                If it.QtyReorderAt.HasValue AndAlso it.QtyOnHand < it.QtyReorderAt.Value Then
                    lvi.ForeColor = Color.DarkOrange
                End If

                lstItems.Items.Add(lvi)
            Next
        End If

        lstItems.EndUpdate()
        ' Clearing the list drops any selection, so the Use button must be re-checked after each
        ' redraw.
        UpdateUseState()
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search over seven text fields, skipping empty ones; one hit is
    ''' enough, so "oak" matches the colour "Dark Oak".
    ''' </summary>
    Private Shared Function Matches(it As InventoryItemDto, q As String) As Boolean
        Dim fields = {it.Name, it.MaterialTypeName, it.Color, it.SupplierName, it.Sku, it.Location, it.Finish}
        For Each f In fields
            If Not String.IsNullOrEmpty(f) AndAlso f.IndexOf(q, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Width x height x thickness of a stock item. Rod stock with only a
    ''' diameter shows that; blanks show length.</summary>
    Public Shared Function SizeText(it As InventoryItemDto) As String
        ' Missing or zero sizes are left out, and height wins over length. Width 600, length 2400,
        ' thickness 18 gives "600 x 2400 (L) x 18". Diameter is used only when nothing else is
        ' set, so diameter 25 alone gives "dia 25", and an item with no sizes gives "".
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim parts As New List(Of String)
        If it.WidthMm.HasValue AndAlso it.WidthMm.Value > 0 Then parts.Add(it.WidthMm.Value.ToString("0.##", inv))
        If it.HeightMm.HasValue AndAlso it.HeightMm.Value > 0 Then
            parts.Add(it.HeightMm.Value.ToString("0.##", inv))
        ElseIf it.LengthMm.HasValue AndAlso it.LengthMm.Value > 0 Then
            parts.Add(it.LengthMm.Value.ToString("0.##", inv) & " (L)")
        End If
        If it.ThicknessMm.HasValue AndAlso it.ThicknessMm.Value > 0 Then parts.Add(it.ThicknessMm.Value.ToString("0.##", inv))

        If parts.Count = 0 AndAlso it.DiameterMm.HasValue AndAlso it.DiameterMm.Value > 0 Then
            Return "dia " & it.DiameterMm.Value.ToString("0.##", inv)
        End If
        Return String.Join(" x ", parts)
    End Function


    '==========================================================================
    ' Search / filters / selection
    '==========================================================================

    Private Sub UpdateUseState()
        cmdUse.Enabled = (lstItems.SelectedItems.Count = 1)
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If Not _loading Then RenderItems()
    End Sub

    Private Sub chkOffcuts_CheckedChanged(sender As Object, e As EventArgs) Handles chkOffcuts.CheckedChanged
        If Not _loading Then RenderItems()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        UpdateUseState()
    End Sub

    Private Sub lstItems_DoubleClick(sender As Object, e As EventArgs) Handles lstItems.DoubleClick
        ' Double-click goes through the same path as the Use button.
        If lstItems.SelectedItems.Count = 1 Then cmdUse_Click(sender, e)
    End Sub


    '==========================================================================
    ' Action
    '==========================================================================

    Private Sub cmdUse_Click(sender As Object, e As EventArgs) Handles cmdUse.Click
        If lstItems.SelectedItems.Count <> 1 Then Exit Sub
        ' If a row's Tag is not an item, the dialog stays open.
        _PickedItem = TryCast(lstItems.SelectedItems(0).Tag, InventoryItemDto)
        If _PickedItem IsNot Nothing Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Escape always cancels. Enter picks only when Use is enabled and the search box lacks
        ' focus, so Enter pressed while typing goes to the text box.
        If keyData = Keys.Escape Then
            cmdCancel_Click(Nothing, EventArgs.Empty)
            Return True
        ElseIf keyData = Keys.Enter AndAlso cmdUse.Enabled AndAlso Not txtSearch.Focused Then
            cmdUse_Click(Nothing, EventArgs.Empty)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    '==========================================================================
    ' Load
    '==========================================================================

    Private Async Sub frmStockPicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Use stays off until the list is loaded and a row is picked.
        cmdUse.Enabled = False
        Await ReloadAsync()
    End Sub

    Private Async Function ReloadAsync() As Task
        If _client Is Nothing Then
            ShowStatus("Not signed in.", isError:=True)
            Return
        End If

        _loading = True
        ShowStatus("Loading stock...")
        Try
            ' Stock only: cutlist parts are not stock, and offcuts are shown or
            ' hidden by the offcuts switch.
            Dim items = Await _client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True, False, False, Nothing)
            ' A Nothing result counts as empty, and null entries are dropped. An item is kept if
            ' its ItemType is empty, "material" or "offcut" in any case, or if IsOffcut is set.
            _allItems = If(items, New List(Of InventoryItemDto)).
                Where(Function(it) it IsNot Nothing AndAlso
                        (String.IsNullOrEmpty(it.ItemType) OrElse
                         it.ItemType.Equals("material", StringComparison.OrdinalIgnoreCase) OrElse
                         it.ItemType.Equals("offcut", StringComparison.OrdinalIgnoreCase) OrElse
                         it.IsOffcut)).ToList()
            ' This calls RenderItems directly, so the list is drawn even though _loading is still
            ' True.
            RenderItems()
            ShowStatus(_allItems.Count.ToString() & " stock item(s). Manage them under My SELRODEX > Stock.")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ShowStatus("Stock tracking is part of the Business plan.", isError:=True)
        Catch ex As Exception
            ShowStatus("Could not load stock: " & ex.Message, isError:=True)
        Finally
            _loading = False
        End Try
    End Function

End Class
