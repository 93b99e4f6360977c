' Fills the profile form's list views from the marketplace client: the user's own quote requests,
' other buyers' open requests filtered by country and tag, and the user's bids. Each reload
' returns at once when _client is Nothing, runs between WithBusy(True) and a WithBusy(False) in
' Finally, rebuilds its list inside BeginUpdate/EndUpdate, and reports a count or error through
' ShowStatus. The browse and bid loads treat an API status 402 as a subscription gate handled by
' HandleTierGate, and clear the tab's gate overlay once a fetch succeeds. Button clicks and the
' archived checkbox start reloads through Async Sub handlers.
Option Strict Off
Option Explicit On

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing
Imports System.Threading.Tasks
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

#Region "===== REQUESTS (buyer side) ====="

    ''' <summary>
    ''' Unlike the browse and bid loads, this one has no 402 catch, so every failure goes to the
    ''' general handler.
    ''' </summary>
    Private Async Function ReloadRequestsAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading your requests...")
        Try
            Dim items = Await _client.Marketplace.Requests.ListMineAsync()
            lstRequests.BeginUpdate()
            lstRequests.Items.Clear()
            For Each q In items
                Dim li As New ListViewItem(q.Title)
                li.SubItems.Add(PrettyStatus(q.Status))
                li.SubItems.Add(If(q.NdaRequired, "Required", "No"))
                ' This column keeps hours and minutes, while the browse and bid lists show only
                ' the date.
                li.SubItems.Add(q.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm"))
                ' Each row's Tag carries the request's public id.
                li.Tag = q.PublicId
                li.Name = If(q.Status, "")   ' carry raw status
                lstRequests.Items.Add(li)
            Next
            lstRequests.EndUpdate()
            ' Every fetched item gets a row here, so items.Count matches the row count.
            ShowStatus(items.Count.ToString() & " request(s).")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False)
        End Try
    End Function

#End Region

#Region "===== MARKETPLACE (supplier side) ====="

    Private Async Sub cmdRefreshBrowse_Click(sender As Object, e As EventArgs) Handles cmdRefreshBrowse.Click
        Await ReloadBrowseAsync()
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function ReloadBrowseAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading marketplace...")
        Try
            Dim country = txtBrowseCountry.Text.Trim()
            Dim tag = txtBrowseTag.Text.Trim()
            ' Empty boxes become Nothing so those filters are left out rather than sent as empty
            ' text; the second argument is always Nothing and a fixed 50 is passed last.
            Dim items = Await _client.Marketplace.Requests.BrowseAsync(
                If(country.Length = 0, Nothing, country),
                Nothing,
                If(tag.Length = 0, Nothing, tag),
                50)
            ' The overlay is cleared only after the fetch returns, so a gate stays in place when
            ' the call throws.
            ClearGateOverlay(tabBrowse)
            lstBrowse.BeginUpdate()
            lstBrowse.Items.Clear()
            For Each q In items
                ' Skip the user's own requests.
                If q.IsMine Then Continue For
                Dim li As New ListViewItem(q.Title)
                ' The buyer column falls back from org name to display name to "Anonymous"; an
                ' empty org name with display name "Shop A" shows "Shop A".
                Dim buyer As String = If(Not String.IsNullOrEmpty(q.RequesterOrgName), q.RequesterOrgName,
                                         If(Not String.IsNullOrEmpty(q.RequesterDisplayName), q.RequesterDisplayName, "Anonymous"))
                li.SubItems.Add(buyer)
                li.SubItems.Add(FormatBudget(q.BudgetMinCents, q.BudgetMaxCents, q.Currency))
                li.SubItems.Add(If(q.NdaRequired, "Required", ""))
                li.SubItems.Add(q.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd"))
                li.Tag = q.PublicId
                lstBrowse.Items.Add(li)
            Next
            lstBrowse.EndUpdate()
            ' Counts rows rather than fetched items because the user's own requests are skipped;
            ' 50 fetched with 3 own gives "47 open request(s).".
            ShowStatus(lstBrowse.Items.Count.ToString() & " open request(s).")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstBrowse, ex, "Browsing the marketplace requires Business.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False)
        End Try
    End Function
    #End If

    Private Async Sub cmdRefreshBids_Click(sender As Object, e As EventArgs) Handles cmdRefreshBids.Click
        Await ReloadMyBidsAsync()
    End Sub

    Private Async Function ReloadMyBidsAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading your bids...")
        Try
            Dim items = Await _client.Marketplace.Responses.ListMineAsync()
            ClearGateOverlay(tabMyBids)
            lstMyBids.BeginUpdate()
            lstMyBids.Items.Clear()
            For Each r In items
                Dim li As New ListViewItem(r.RequestTitle)
                li.SubItems.Add(FormatMoney(r.AmountCents, r.Currency))
                li.SubItems.Add(PrettyBidStatus(r.Status))
                li.SubItems.Add(r.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd"))
                ' Tag holds the public id of the request the bid answers.
                li.Tag = r.RequestPublicId
                lstMyBids.Items.Add(li)
            Next
            lstMyBids.EndUpdate()
            ShowStatus(items.Count.ToString() & " bid(s).")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstMyBids, ex, "Marketplace bidding requires Business.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False)
        End Try
    End Function

#End Region

#Region "===== CLIENTS ====="

    Private Async Sub cmdRefreshClients_Click(sender As Object, e As EventArgs) Handles cmdRefreshClients.Click
        Await ReloadClientsAsync()
    End Sub

    ''' <summary>
    ''' Each toggle of the checkbox starts a fresh client reload, just like the refresh button.
    ''' </summary>
    Private Async Sub chkClientsShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientsShowArchived.CheckedChanged
        Await ReloadClientsAsync()
    End Sub

#End Region

End Class
