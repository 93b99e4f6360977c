' Shows the signed-in account's support-time balance and its AI token balance, and acts on the
' user's quote requests, all through the client held in _client. Each balance loader leaves its
' labels untouched when there is no authenticated client. Each loader writes every failure into
' its own labels instead of throwing, so one failing call does not stop the other. Sign-out asks
' for confirmation, calls the service, raises the account-changed notice and closes the form.
' Deleting a request picks its action from the status text kept in the selected list item's Name,
' with the request id kept in its Tag.
Imports System.Runtime.InteropServices
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Platform
Imports Selrodex.Business.Client.Sync
Imports Selrodex.Business.Client.Win
Imports Newtonsoft.Json.Linq



Partial Public Class frmSelrodexProfile
    Inherits Form

    ' Support credits
    Private Async Function ReloadSupportCreditsAsync() As Task
        ' With no client or no sign-in this returns at once, so the labels keep whatever they
        ' showed before.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return

        ' The status label is cleared first so an error from an earlier load does not stay on
        ' screen after a successful reload.
        lblCreditsStatus.ForeColor = Color.DimGray
        lblCreditsStatus.Text = ""

        Try
            Dim credits As SupportCreditsDto = Await _client.Support.GetCreditsAsync()
            ' A null reply and a zero or negative balance are treated alike, as an empty balance.
            If credits Is Nothing OrElse credits.BalanceMinutes <= 0 Then
                lblBalanceValue.Text = "0h 00m (no credits)"
                ' Even with a zero balance, explain the expiry rule so users
                ' understand what happens to credits they haven't used yet.
                lblExpiryHint.ForeColor = Color.DimGray
                lblExpiryHint.Text = "Credits expire 12 months from purchase. Every new purchase extends the entire balance for another 12 months."
            Else
                ' The hours-and-minutes text comes from the DTO; with BalanceMinutes = 150 the
                ' label ends in "(150 min)".
                lblBalanceValue.Text = credits.BalanceHoursMinutes & " (" & _
                    credits.BalanceMinutes.ToString() & " min)"

                Dim localExpiry = credits.ExpiresAt
                If localExpiry.HasValue Then
                    Dim expiryLocal = localExpiry.Value.ToLocalTime()
                    ' The remaining time is floored in local time, so an expiry 2.5 days away
                    ' gives 2, and one 6 hours away gives 0.
                    Dim daysLeft = CInt(Math.Floor((expiryLocal - Date.Now).TotalDays))
                    Dim expiryStamp = "All credits expire " & expiryLocal.ToString("dd MMM yyyy")
                    ' Zero or negative days take the expired branch, so a final partial day
                    ' already shows as expired. 1 to 30 days shows orange, and only exactly 1 uses
                    ' the singular "day".
                    If daysLeft <= 0 Then
                        lblExpiryHint.ForeColor = Color.Firebrick
                        lblExpiryHint.Text = expiryStamp & " (EXPIRED). Buy any amount to reactivate all " & credits.BalanceMinutes.ToString() & " saved minutes."
                    ElseIf daysLeft <= 30 Then
                        lblExpiryHint.ForeColor = Color.DarkOrange
                        lblExpiryHint.Text = expiryStamp & " (" & daysLeft.ToString() & " day" & _
                            If(daysLeft = 1, "", "s") & " left). Buy any amount before then to preserve your entire balance."
                    Else
                        lblExpiryHint.ForeColor = Color.DimGray
                        lblExpiryHint.Text = expiryStamp & " (" & daysLeft.ToString() & " days left). Every purchase resets the expiry on the entire pool."
                    End If
                Else
                    lblExpiryHint.ForeColor = Color.DimGray
                    ' With no expiry date on a positive balance, only the general rule is shown.
                    lblExpiryHint.Text = "Credits expire 12 months from purchase."
                End If
            End If
        Catch ex As SelrodexApiException
            ' API exceptions show the service's own message. Any other exception gets a
            ' reachability prefix. In both cases the expiry hint keeps its previous text.
            lblBalanceValue.Text = "(error)"
            lblCreditsStatus.ForeColor = Color.Firebrick
            lblCreditsStatus.Text = ex.Message
        Catch ex As Exception
            lblBalanceValue.Text = "(error)"
            lblCreditsStatus.ForeColor = Color.Firebrick
            lblCreditsStatus.Text = "Could not reach the SELRODEX account service: " & ex.Message
        End Try
    End Function

    ' AI tokens (the monthly 3D-model credit). Kept entirely separate from the
    ' minute-based support credits above - a free user may have zero
    ' minutes but still hold free welcome tokens.
    Private Async Function ReloadAiTokensAsync() As Task
        ' Same guard as the support loader: with no authenticated client, nothing changes.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return

        Try
            Dim bal As AiTokenBalanceDto = Await _client.Ai.GetBalanceAsync()
            ' A null reply leaves both AI labels as they were.
            If bal Is Nothing Then Return

            ' Formatted display date is computed once so we
            ' dont repeat the same boilerplate on every branch.
            Dim localStamp As String = If(bal.ExpiresAt.HasValue,
                bal.ExpiresAt.Value.ToLocalTime().ToString("dd MMM yyyy"), "")
            ' Unlike the support credits, the days left come straight from the DTO and are not
            ' computed from the local clock.
            Dim daysLeft As Integer? = bal.DaysLeft

            ' (1) Grace window: the 12-month window lapsed, pool is frozen
            ' until the next top-up reactivates everything.
            If bal.Expired Then
                ' Expired is checked before Balance, so an expired pool always shows 0 tokens,
                ' whatever Balance holds. ExpiredBalance only picks which hint is shown.
                lblAiTokensValue.Text = "0 tokens (expired)"
                If bal.ExpiredBalance > 0 Then
                    lblAiTokensHint.ForeColor = Color.Firebrick
                    lblAiTokensHint.Text = "Your " & bal.ExpiredBalance & " tokens expired on " &
                        localStamp & ". Buy any pack to bring them all back for another 12 months."
                Else
                    lblAiTokensHint.ForeColor = Color.DimGray
                    lblAiTokensHint.Text = "Expired on " & localStamp &
                        ". Any purchase starts a fresh 12 months."
                End If
                Return
            End If

            ' (2) Active pool
            If bal.Balance <= 0 Then
                ' Never bought, run out, or welcome pack inactive in this env.
                lblAiTokensValue.Text = "0 tokens"
                ' This branch is reached only when the pool has not expired and its balance is
                ' zero or negative.
                lblAiTokensHint.ForeColor = Color.DimGray
                lblAiTokensHint.Text =
                    "4 tokens make four AI pictures, 5 make a relief. Buy tokens here, or from Generate 3D model in the Design Suite."
                Return
            End If

            ' For example, Balance 1 gives "1 token", and Balance 12 with IsFreeOnly gives "12
            ' tokens (free welcome tokens)".
            lblAiTokensValue.Text = bal.Balance.ToString() & If(bal.Balance = 1, " token", " tokens") &
                If(bal.IsFreeOnly, " (free welcome tokens)", "")

            ' The under-30-days warning takes priority over the monthly-allowance hint. Math.Max
            ' clamps negative values, so daysLeft = -2 shows "0 days left". The singular test uses
            ' the unclamped value.
            If daysLeft.HasValue AndAlso daysLeft.Value <= 30 Then
                lblAiTokensHint.ForeColor = Color.DarkOrange
                lblAiTokensHint.Text = "Expire " & localStamp & " (" & Math.Max(0, daysLeft.Value) & If(daysLeft.Value = 1, " day", " days") &
                    " left). Buy any pack before then to keep your whole balance."
            ElseIf bal.MonthlyAllowance > 0 Then
                ' Paid plan that also drip-feeds monthly credits; the expiry
                ' hint must not contradict that.
                lblAiTokensHint.ForeColor = Color.DimGray
                lblAiTokensHint.Text = "Expire " & localStamp & ". Your plan adds " &
                    bal.MonthlyAllowance & " every month, and every top-up extends the whole balance."
            ElseIf daysLeft.HasValue Then
                lblAiTokensHint.ForeColor = Color.DimGray
                ' Reached only with more than 30 days left and no monthly allowance, so the plural
                ' "days" always fits.
                lblAiTokensHint.Text = "Expire " & localStamp & " (" & daysLeft.Value &
                    " days left). Every purchase extends the whole balance another 12 months."
            Else
                lblAiTokensHint.ForeColor = Color.DimGray
                ' Used when the DTO gives neither a days-left value nor a monthly allowance.
                lblAiTokensHint.Text = "Tokens expire 12 months after your latest top-up."
            End If
        Catch ex As SelrodexApiException
            lblAiTokensValue.Text = "(error)"
            lblAiTokensHint.ForeColor = Color.Firebrick
            lblAiTokensHint.Text = ex.Message
        Catch ex As Exception
            lblAiTokensValue.Text = "(error)"
            lblAiTokensHint.ForeColor = Color.Firebrick
            lblAiTokensHint.Text = "Could not reach the SELRODEX account service: " & ex.Message
        End Try
    End Function

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdSignOut_Click(sender As Object, e As EventArgs) Handles cmdSignOut.Click
        ' Without a client the button does nothing and no prompt is shown.
        If _client Is Nothing Then Return
        If MessageBox.Show(Me, "Sign out of SELRODEX Business on this machine?", _
                           "Sign out", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        ' Busy state is set before the await, and the Finally block clears it on success and on
        ' failure.
        WithBusy(True, "Signing out...")
        Try
            Await _client.Auth.SignOutAsync()
            ' The account-changed notice is raised only after the service call succeeds. On
            ' failure the form stays open and shows the error.
            SelrodexBusinessIntegrationBridge.RaiseAccountChanged()
            Me.Close()
        Catch ex As Exception
            ShowStatus("Sign out failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Sub
    #End If

    ''' <summary>
    ''' Runs the same request-list reload that follows a successful cancel.
    ''' </summary>
    Private Async Sub cmdRefreshQuotes_Click(sender As Object, e As EventArgs) Handles cmdRefreshQuotes.Click
        Await ReloadRequestsAsync()
    End Sub

    ' ===== Quote-request actions =====
    ' Routes the user forward depending on state: open/draft still invite
    ' shops to bid (so we let the user cancel); requests already awarded
    ' to a shop can only be opened in the browser.

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdDeleteRequest_Click(sender As Object, e As EventArgs) _
        Handles cmdDeleteRequest.Click
        ' Only the first selected item is used, even if several are selected.
        If lstRequests.SelectedItems.Count = 0 Then
            MessageBox.Show(Me, "Select one of your requests from the list first, then click Delete.", _
                            "Delete request", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim item = lstRequests.SelectedItems(0)
        ' The Tag must hold the request id as a string. A missing, non-string or empty Tag makes
        ' the click a silent no-op.
        Dim rawId As String = TryCast(item.Tag, String)
        If String.IsNullOrEmpty(rawId) Then Return

        ' The status is trimmed and lowercased, so "Open " matches "open". A null Name becomes ""
        ' and falls through to Case Else.
        Dim st As String = (If(item.Name, "")).Trim().ToLowerInvariant()
        Select Case st
            Case "open", "draft"
                Dim ok = MessageBox.Show(Me, _
                    "Cancel and delete this quote request?" & vbCrLf & vbCrLf & _
                    "'" & item.Text & "'" & vbCrLf & vbCrLf & _
                    "Any shops that have already bid will be notified the job was cancelled " & _
                    "(their bids won't win). This can't be undone.", _
                    "Cancel request?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If ok <> DialogResult.Yes Then Return

                Try
                    ' If cancelling throws, the catch shows a message and returns without
                    ' reloading, so the list may still show the old status.
                    Await _client.Marketplace.Requests.CancelAsync(rawId)
                Catch ex As Exception
                    MessageBox.Show(Me, _
                        "Couldn't cancel this request - it may have just been accepted by a shop." & _
                        vbCrLf & vbCrLf & "Refresh the list to see its current state." & vbCrLf & vbCrLf & _
                        ex.Message, "Cancel failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End Try
                ' The status message and reload run only after the cancel succeeds.
                ShowStatus("Request cancelled. Any bidders have been notified.", False)
                Await ReloadRequestsAsync()

            Case "cancelled"
                MessageBox.Show(Me, "This request is already cancelled.", _
                                "Delete request", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case "closed"
                MessageBox.Show(Me, "This request is already closed.", _
                                "Delete request", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Every other status, including an empty one, is treated as awarded to a shop. The
            ' user can then choose to open the request in the browser.
            Case Else
                Dim ok = MessageBox.Show(Me, _
                    "This request is in progress - a shop has been awarded the job, so it can't be cancelled." &
                    vbCrLf & vbCrLf & _
                    "Open it in your browser to see who's doing it, the current status, and the conversation?", _
                    "Request in progress", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If ok <> DialogResult.Yes Then Return
                OpenRequestInBrowser(rawId)
        End Select
    End Sub
    #End If

End Class
