' Drives the Account and My quotes tabs of the SELRODEX profile form: refreshing the signed-in
' account and its support-credit panel, signing out, and cancelling the user's own quote requests.
' Handlers that call the client bracket the call with WithBusy(True, ...) and WithBusy(False,
' Nothing) in a Finally block, so the busy state is cleared even when the call throws.
' ReloadRequestsAsync fills lstRequests with rows whose Tag holds the request's public id and
' whose Name holds its raw status. cmdDeleteRequest_Click reads both back to choose the request
' and to decide whether cancelling is allowed. Members inside the REPEAT blocks are compiled only
' when that symbol is defined.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

#Region "Account tab"

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshAccount_Click(sender As Object, e As EventArgs) Handles cmdRefreshAccount.Click
        ' Returns before WithBusy, so an absent or signed-out client leaves the busy state and the
        ' status untouched.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return

        WithBusy(True, "Refreshing account...")
        Try
            Dim account = Await _client.Auth.GetMeAsync()
            BindAccount(account)

            ' Reload the support-credit panel at the same time so the user
            ' sees a consistent snapshot of their state.
            Await ReloadSupportCreditsAsync()
            ' Reached even when the credit lookup failed, because ReloadSupportCreditsAsync
            ' catches its own errors and shows "(error)" in its panel instead.
            ShowStatus("Account refreshed.", False)
        Catch ex As Exception
            ' Reports failures from GetMeAsync or BindAccount; the credits panel keeps whatever it
            ' showed before.
            ShowStatus("Refresh failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Sub

    ''' <summary>
    '''     Pulls the current SELRODEX support-credit balance and populates
    '''     the "Support credits" panel on the Account tab. The label shows
    '''     the balance both as hours-plus-minutes and as raw minutes. On
    '''     failure the balance shows "(error)" and the reason is written
    '''     to the status label.
    ''' </summary>
    Private Async Function ReloadSupportCreditsAsync() As Task
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return

        ' Clearing the status first means a successful load after an earlier failure does not
        ' leave a stale red error message.
        lblCreditsStatus.ForeColor = System.Drawing.Color.DimGray
        lblCreditsStatus.Text = ""

        Try
            Dim credits As SupportCreditsDto = Await _client.Support.GetCreditsAsync()

            ' A missing DTO and a zero or negative balance are handled alike, and any ExpiresAt
            ' value is ignored in that case.
            If credits Is Nothing OrElse credits.BalanceMinutes <= 0 Then
                lblBalanceValue.Text = "0h 00m (no credits)"
                lblExpiryHint.ForeColor = System.Drawing.Color.DimGray
                lblExpiryHint.Text = "Credits expire 12 months from purchase. Every new purchase extends the entire balance for another 12 months."
                Return
            End If

            ' With 90 minutes the label is the DTO's BalanceHoursMinutes text followed by " (90
            ' min)".
            lblBalanceValue.Text = credits.BalanceHoursMinutes & " (" & credits.BalanceMinutes.ToString() & " min)"

            If credits.ExpiresAt.HasValue Then
                ' The expiry is converted to local time so the printed date and the day count both
                ' follow the user's clock.
                Dim expiryLocal As Date = credits.ExpiresAt.Value.ToLocalTime()
                ' Floor drops partial days: an expiry 2.9 days away gives 2, one 0.5 days away
                ' gives 0, and a past expiry gives a negative number.
                Dim daysLeft As Integer = CInt(Math.Floor((expiryLocal - Date.Now).TotalDays))
                Dim label As String = "All credits expire " & expiryLocal.ToString("dd MMM yyyy")

                ' A day count of zero is shown as EXPIRED even when the expiry moment is still a
                ' few hours away.
                If daysLeft <= 0 Then
                    lblExpiryHint.ForeColor = System.Drawing.Color.Firebrick
                    lblExpiryHint.Text = label & " (EXPIRED). Buy any amount to reactivate all " &
                                         credits.BalanceMinutes.ToString() & " saved minutes."
                ElseIf daysLeft <= 30 Then
                    ' Warns in orange for 1 to 30 days, and uses "day" without the "s" only when
                    ' exactly 1 day is left.
                    lblExpiryHint.ForeColor = System.Drawing.Color.DarkOrange
                    lblExpiryHint.Text = label & " (" & daysLeft.ToString() & " day" &
                                         If(daysLeft = 1, "", "s") & " left). Buy any amount before then to preserve your entire balance."
                Else
                    lblExpiryHint.ForeColor = System.Drawing.Color.DimGray
                    lblExpiryHint.Text = label & " (" & daysLeft.ToString() &
                                         " days left). Every purchase resets the expiry on the entire pool."
                End If
            Else
                lblExpiryHint.ForeColor = System.Drawing.Color.DimGray
                lblExpiryHint.Text = "Credits expire 12 months from purchase."
            End If
        Catch ex As SelrodexApiException
            ' API errors show their own message, while any other exception is labelled as a
            ' connection problem; the specific Catch has to stay above the general one or it would
            ' never be reached.
            lblBalanceValue.Text = "(error)"
            lblCreditsStatus.ForeColor = System.Drawing.Color.Firebrick
            lblCreditsStatus.Text = ex.Message
        Catch ex As Exception
            lblBalanceValue.Text = "(error)"
            lblCreditsStatus.ForeColor = System.Drawing.Color.Firebrick
            lblCreditsStatus.Text = "Could not reach the SELRODEX account service: " & ex.Message
        End Try
    End Function
    #End If

    Private Async Sub cmdSignOut_Click(sender As Object, e As EventArgs) Handles cmdSignOut.Click
        ' Only a missing client stops sign-out here; the authentication state is not checked.
        If _client Is Nothing Then Return

        If MessageBox.Show(Me,
                           "Sign out of SELRODEX Business on this machine?",
                           "Sign out",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        WithBusy(True, "Signing out...")
        Try
            ' The account-changed notice and Close run only after SignOutAsync succeeds; on
            ' failure the form stays open and shows the error.
            Await _client.Auth.SignOutAsync()
            ' Let the rest of the suite know the signed-in account changed.
            SelrodexBusinessIntegrationBridge.RaiseAccountChanged()
            Close()
        Catch ex As Exception
            ShowStatus("Sign out failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Sub

#End Region

#Region "My quotes tab"

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshQuotes_Click(sender As Object, e As EventArgs) Handles cmdRefreshQuotes.Click
        Await ReloadRequestsAsync()
    End Sub
    #End If

    Private Async Sub cmdDeleteRequest_Click(sender As Object, e As EventArgs) Handles cmdDeleteRequest.Click
        ' Clicking Delete without a selection only shows guidance, and no call is made to the
        ' client.
        If lstRequests.SelectedItems.Count = 0 Then
            MessageBox.Show(Me,
                            "Select one of your requests from the list first, then click Delete.",
                            "Delete request",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return
        End If

        ' Only the first selected row is acted on, even if several rows are selected.
        Dim item = lstRequests.SelectedItems(0)
        Dim publicId = TryCast(item.Tag, String)
        ' A row whose Tag is not a non-empty string is skipped without any message.
        If String.IsNullOrEmpty(publicId) Then Return

        ' Name carries the raw status that ReloadRequestsAsync stored. A null status becomes "",
        ' and the status is trimmed and lower-cased so " Open" matches "open". An empty status
        ' falls through to Case Else.
        Dim status = If(item.Name, "").Trim().ToLowerInvariant()
        Select Case status
            Case "open", "draft"
                ' Allowed - confirm and cancel.
            Case "cancelled"
                MessageBox.Show(Me,
                                "This request is already cancelled.",
                                "Delete request",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Return
            Case "closed"
                MessageBox.Show(Me,
                                "This request is already closed.",
                                "Delete request",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Return
            Case Else
                ' "awarded", "in_progress", "completed" or any status
                ' introduced server-side after this build. A job with a
                ' shop already attached must not be cancelled from the
                ' desktop.
                If MessageBox.Show(Me,
                                   "This request is in progress - a shop has been awarded the " &
                                   "job, so it can't be cancelled." & vbCrLf & vbCrLf &
                                   "Open it in your browser to see who's doing it, the " &
                                   "current status, and the conversation?",
                                   "Request in progress",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Information) = DialogResult.Yes Then

                    ' The public id from Tag is passed on, so the browser opens the same request
                    ' the user selected.
                    OpenRequestInBrowser(publicId)
                End If
                Return
        End Select

        ' Only open or draft requests reach this final warning; every other status has already
        ' returned above.
        If MessageBox.Show(Me,
                           "Cancel and delete this quote request?" & vbCrLf & vbCrLf &
                           "'" & item.Text & "'" & vbCrLf & vbCrLf &
                           "Any shops that have already bid will be notified the job " &
                           "was cancelled (their bids won't win). This can't be undone.",
                           "Cancel request?",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning) <> DialogResult.Yes Then Return

        Try
            Await _client.Marketplace.Requests.CancelAsync(publicId)
        Catch ex As Exception
            ' A shop may have accepted the job since the list was last
            ' refreshed; explain that without treating it as fatal.
            MessageBox.Show(Me,
                            "Couldn't cancel this request - it may have just been " &
                            "accepted by a shop." & vbCrLf & vbCrLf &
                            "Refresh the list to see its current state." & vbCrLf & vbCrLf &
                            ex.Message,
                            "Cancel failed",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            ' After a failed cancel the list is not reloaded, so it may show an out-of-date status
            ' until the user refreshes it.
            Return
        End Try

        ShowStatus("Request cancelled. Any bidders have been notified.", False)
        ' Reloading after a successful cancel refreshes the row's status. ReloadRequestsAsync
        ' handles its own busy state and errors, and its "request(s)" message replaces the success
        ' message just shown.
        Await ReloadRequestsAsync()
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function ReloadRequestsAsync() As Task
        If _client Is Nothing Then Return

        ' The busy state applies to the whole reload and is cleared in Finally.
        WithBusy(True, "Loading your requests...")
        Try
            Dim items = Await _client.Marketplace.Requests.ListMineAsync()

            lstRequests.BeginUpdate()
            ' The list is cleared before refilling, so repeated refreshes never duplicate rows.
            lstRequests.Items.Clear()
            For Each r In items
                ' Columns are added in the order title, status, NDA, created; the created time is
                ' shown in local time.
                Dim row As New ListViewItem(r.Title)
                row.SubItems.Add(PrettyStatus(r.Status))
                row.SubItems.Add(If(r.NdaRequired, "Required", "No"))
                row.SubItems.Add(r.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm"))
                ' Carry the public id in Tag so the Delete button can cancel
                ' the right request. Name carries the raw status string so
                ' the Delete handler can decide whether a cancel is allowed
                ' (open/draft only).
                row.Tag = r.PublicId
                ' A null server status is stored as "", which the Delete handler treats as in
                ' progress.
                row.Name = If(r.Status, "")
                lstRequests.Items.Add(row)
            Next
            lstRequests.EndUpdate()

            ' The count comes from the server result, so an empty list reports "0 request(s)."
            ShowStatus(items.Count.ToString() & " request(s).", False)
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function
    #End If

#End Region

End Class
