Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshBrowse_Click(sender As Object, e As EventArgs) Handles cmdRefreshBrowse.Click
        Await ReloadBrowseAsync()
    End Sub
    #End If

    Private Async Function ReloadBrowseAsync() As Task
        ' With no client this returns quietly, without touching the busy state.
        If _client Is Nothing Then Return
        WithBusy(True, "Loading marketplace...")
        Try
            Dim country = txtBrowseCountry.Text.Trim()
            Dim tag = txtBrowseTag.Text.Trim()
            ' Blank boxes are sent as Nothing, not as empty strings.
            Dim rows = Await _client.Marketplace.Requests.BrowseAsync(
                If(country.Length = 0, Nothing, country),
                Nothing,
                If(tag.Length = 0, Nothing, tag),
                50,
                Nothing)
            ' Cleared only after the call succeeds, so a 402 leaves the tier-gate overlay in
            ' place.
            ClearGateOverlay(tabBrowse)
            lstBrowse.BeginUpdate()
            lstBrowse.Items.Clear()
            For Each r In rows
                ' The Browse endpoint already strips your own public
                ' posts server-side (BL-020 follow-up), so anything
                ' in the response is fair game here. We still skip
                ' IsMine as a defence in depth -- if the server ever
                ' stopped filtering, the bid button would 403 with
                ' QuoteRequestIsMine for the caller (BL-020), which
                ' would be a confusing UX.
                If r.IsMine Then Continue For
                Dim item As New ListViewItem(r.Title)
                ' Empty names count as missing: org name, then display name, then "Anonymous".
                Dim org = If(Not String.IsNullOrEmpty(r.RequesterOrgName), r.RequesterOrgName,
                              If(Not String.IsNullOrEmpty(r.RequesterDisplayName),
                                 r.RequesterDisplayName, "Anonymous"))
                item.SubItems.Add(org)
                item.SubItems.Add(FormatBudget(r.BudgetMinCents, r.BudgetMaxCents, r.Currency))
                item.SubItems.Add(If(r.NdaRequired, "Required", ""))
                ' Converted to local time first, so the date shown follows the user's time zone.
                item.SubItems.Add(r.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd"))
                ' Tag holds PublicId so the row identifies the request independently of its
                ' displayed text.
                item.Tag = r.PublicId
                lstBrowse.Items.Add(item)
            Next
            lstBrowse.EndUpdate()
            ' Counts the list rather than rows, because IsMine rows were skipped and the two can
            ' differ.
            ShowStatus(lstBrowse.Items.Count.ToString() & " open request(s).", False)
        Catch apiEx As Selrodex.Business.Client.Exceptions.SelrodexApiException When apiEx.StatusCode = 402
            ' Business subscription required -- surface the missing
            ' feature so the upgrade path is obvious.
            HandleTierGate(lstBrowse, apiEx, "Browsing the marketplace requires Business.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' Runs on success, on the 402 gate and on any other failure, so the busy state is
            ' always cleared.
            WithBusy(False, Nothing)
        End Try
    End Function

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshBids_Click(sender As Object, e As EventArgs) Handles cmdRefreshBids.Click
        Await ReloadMyBidsAsync()
    End Sub

    Private Async Function ReloadMyBidsAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading your bids...")
        Try
            Dim rows = Await _client.Marketplace.Responses.ListMineAsync(Nothing)
            ClearGateOverlay(tabMyBids)
            lstMyBids.BeginUpdate()
            lstMyBids.Items.Clear()
            For Each r In rows
                Dim item As New ListViewItem(r.RequestTitle)
                item.SubItems.Add(FormatMoney(r.AmountCents, r.Currency))
                item.SubItems.Add(PrettyBidStatus(r.Status))
                item.SubItems.Add(r.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd"))
                ' Tag holds the public id of the request this bid belongs to, not an id of the bid
                ' itself.
                item.Tag = r.RequestPublicId
                lstMyBids.Items.Add(item)
            Next
            lstMyBids.EndUpdate()
            ShowStatus(rows.Count.ToString() & " bid(s).", False)
        Catch apiEx As Selrodex.Business.Client.Exceptions.SelrodexApiException When apiEx.StatusCode = 402
            HandleTierGate(lstMyBids, apiEx, "Marketplace bidding requires Business.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdRefreshClients_Click(sender As Object, e As EventArgs) Handles cmdRefreshClients.Click
        Await ReloadClientsAsync()
    End Sub
    #End If

    ' ── Clients tab (SELRODEX sales pipeline) ─────────────────────────

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub chkClientsShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientsShowArchived.CheckedChanged
        ' Toggling the archived filter reloads the list straight away.
        Await ReloadClientsAsync()
    End Sub
    #End If

End Class
