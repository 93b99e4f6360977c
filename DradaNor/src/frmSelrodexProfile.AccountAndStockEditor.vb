' Presents a signed-in user's profile dialog: it shows account details, a job-alert card fed by
' the process-wide integration bridge, marketplace request and bid lists, editors for clients and
' stock items, and it opens portal pages by appending a path to WebOrigin. The client passed to
' the constructor is kept in _client and is handed to the settings, posting and detail dialogs; it
' also backs the email-verification gate. Changing tabs triggers lazy loading, and PreselectTab
' holds a tab choice until the form handle exists. The cached lists for taxes, material types and
' suppliers must be filled before the Bind and Populate methods run. _selectedClient and
' _selectedStock decide whether a save creates or updates a record. Bridge notifications are
' marshalled onto the UI thread and unsubscribed when the form closes.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Threading
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ' Origin for deep links into the web portal. Single source of truth so we can
    ' re-target this if the production hostname ever moves.
    Public Shared Property WebOrigin As String = "https://portal.example"

    ' When non-empty, names the tab that ApplyPreselectTab should activate.
    Public Property PreselectTab As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ' Create a new instance provided with the client
    Public Sub New(client As SelrodexBusinessClient)
        ' Chaining to the parameterless constructor runs InitializeComponent before the client is
        ' stored, so every control exists by the time any code can use _client.
        Me.New()

        ' Stays Nothing on designer-created instances; cmdSettings_Click and IsEmailVerified check
        ' for that case.
        _client = client

    End Sub

    ' Detaches the AccountChanged subscription. The bridge is process-wide; without this
    ' unsubscribe, every reopen of the dialog would stack another handler and we'd leak
    ' forms (and pump events into them).
    Private Sub frmSelrodexProfile_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            RemoveHandler SelrodexBusinessIntegrationBridge.AccountChanged, AddressOf OnBridgeAccountChanged
        Catch
            ' The handler may not be registered (e.g. client-less designer instance) – fail-soft.
        End Try
    End Sub

    ' Dispatches an AccountChanged event back onto the UI thread and refreshes the
    ' pinned Job notifications card. AccountChanged can fire from a background
    ' thread, so InvokeRequired may be true here.
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub OnBridgeAccountChanged(sender As Object, e As System.EventArgs)
        If Me.IsDisposed Then Return
        ' BeginInvoke queues the refresh and returns at once, so the background thread that raised
        ' the event never waits on the UI thread.
        If Me.InvokeRequired Then
            Try
                Me.BeginInvoke(New Action(AddressOf RefreshJobNotificationsCard))
            Catch
                ' Form torn down between the IsDisposed check and BeginInvoke – skip silently.
            End Try
        Else
            RefreshJobNotificationsCard()
        End If
    End Sub
    #End If

    ' Populates the pinned "Job notifications" card on the profile dialog from the
    ' bridge's upcoming jobs. Overdue jobs and jobs whose reminder is due are highlighted
    ' and counted as needing attention; at most 10 rows are shown.
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub RefreshJobNotificationsCard()
        ' An empty or missing job list hides the whole card rather than showing an empty list.
        Dim upcoming = SelrodexBusinessIntegrationBridge.GetUpcomingJobs()
        If upcoming Is Nothing OrElse upcoming.Count = 0 Then
            grpJobNotifications.Visible = False
            Return
        End If

        Dim overdueCount As Integer = 0
        Dim nowUtc = System.DateTime.UtcNow
        ' BeginUpdate/EndUpdate hold off repainting while the list is cleared and up to 10 rows
        ' are added.
        lstJobNotifications.BeginUpdate()
        lstJobNotifications.Items.Clear()
        For Each j As Selrodex.Business.Client.Models.JobDto In upcoming
            Dim li As New System.Windows.Forms.ListViewItem(If(j.Name, ""))
            li.SubItems.Add(If(j.ClientDisplayName, "(internal)"))
            Dim dueText = "-"
            ' Overdue is tested first, so a job that is past due and also past its reminder shows
            ' "OVERDUE" in Firebrick rather than "Reminder".
            If j.DueAt.HasValue AndAlso j.DueAt.Value <= nowUtc Then
                dueText = "OVERDUE"
                li.ForeColor = System.Drawing.Color.Firebrick
                overdueCount += 1
            ElseIf j.EffectiveReminderAt.HasValue AndAlso j.EffectiveReminderAt.Value <= nowUtc Then
                dueText = "Reminder"
                li.ForeColor = System.Drawing.Color.DarkOrange
                overdueCount += 1
            ElseIf j.DueAt.HasValue Then
                ' Times are compared in UTC but shown in local time; a future DueAt renders like
                ' "Fri 07 Mar", and a reminder-only job renders like "Soon: 07 Mar".
                dueText = j.DueAt.Value.ToLocalTime().ToString("ddd dd MMM")
            ElseIf j.EffectiveReminderAt.HasValue Then
                dueText = "Soon: " & j.EffectiveReminderAt.Value.ToLocalTime().ToString("dd MMM")
            End If
            li.SubItems.Add(dueText)
            ' The DTO kept in Tag lets lnkGotoJobs_LinkClicked recover the selected job's
            ' PublicId.
            li.Tag = j
            lstJobNotifications.Items.Add(li)
            ' The loop stops after the 10th row, so overdueCount counts only the rows shown, while
            ' the header uses the full list size. For example, 12 upcoming jobs with 3 flagged in
            ' the first 10 rows gives "12 jobs upcoming (3 need attention)".
            If lstJobNotifications.Items.Count >= 10 Then Exit For
        Next
        lstJobNotifications.EndUpdate()

        ' The plural suffix is empty only for exactly one job, which gives "1 job upcoming" but "2
        ' jobs upcoming".
        Dim headerSuffix = If(upcoming.Count = 1, "", "s")
        If overdueCount > 0 Then
            grpJobNotifications.Text = upcoming.Count.ToString() & " job" & headerSuffix & " upcoming (" & overdueCount & " need attention)"
        Else
            grpJobNotifications.Text = upcoming.Count.ToString() & " job" & headerSuffix & " upcoming"
        End If
        grpJobNotifications.Visible = True
    End Sub
    #End If

    ' "More" link on the notifications card. Jumps to the Jobs tab; if one of our rows
    ' is selected we also propagate that job's PublicId so the same job gets selected.
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub lnkGotoJobs_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGotoJobs.LinkClicked
        Dim jobToJumpTo As String = Nothing
        If lstJobNotifications.SelectedItems.Count > 0 Then
            ' TryCast returns Nothing for a row without a JobDto tag, and the jump then only
            ' switches tabs.
            Dim selJob = TryCast(lstJobNotifications.SelectedItems(0).Tag, Selrodex.Business.Client.Models.JobDto)
            If selJob IsNot Nothing Then jobToJumpTo = selJob.PublicId
        End If
        tabs.SelectedTab = tabJobs
        If Not String.IsNullOrEmpty(jobToJumpTo) Then
            ' The selection is posted rather than done at once, so the tab switch finishes
            ' processing before the job row is looked up.
            BeginInvoke(New Action(Sub() SelectJobByPublicId(jobToJumpTo)))
        End If
    End Sub
    #End If

    ' Selects the tab whose Name matches PreselectTab (case-insensitive), if any.
    Private Sub ApplyPreselectTab()
        If String.IsNullOrEmpty(PreselectTab) Then Return
        For Each tp As TabPage In tabs.TabPages
            ' The match is on the TabPage's Name, not its caption, and the first match wins.
            If String.Equals(tp.Name, PreselectTab, StringComparison.OrdinalIgnoreCase) Then
                tabs.SelectedTab = tp
                Exit For
            End If
        Next
    End Sub

    ' Lazy-loads the selected tab's data. The load is kept in _tabLoad for a caller to wait on.
    Private _tabLoad As Task = Task.CompletedTask
    Private Sub OnTabChanged(sender As Object, e As System.EventArgs)
        _tabLoad = LoadCurrentTabAsync()
    End Sub

    ' Selects the tab matching `kind` (client / supplier / stock / equipment / product)
    ' so the user lands directly on the records they want. Unknown kinds leave the
    ' currently-selected tab in place. Before the form handle exists the tab is only
    ' remembered in PreselectTab.
    Public Sub ShowRecords(kind As String)
        Dim target As TabPage = Nothing
        ' Trimming and lower-casing let " Client " and "CLIENT" both reach tabClients; a Nothing
        ' kind becomes "" and matches no case.
        Dim k As String = If(kind, "").Trim().ToLowerInvariant()
        Select Case k
            Case "client" : target = tabClients
            Case "supplier" : target = tabSuppliersList
            Case "stock" : target = tabStock
            Case "equipment" : target = tabEquipment
            Case "product" : target = tabProducts
        End Select

        ' A target page that is no longer in the tab control is ignored, the same as an unknown
        ' kind.
        If target IsNot Nothing AndAlso tabs.TabPages.Contains(target) Then
            If Not Me.IsHandleCreated Then
                ' Without a handle, selecting a tab now would be premature, so only the page Name
                ' is saved for ApplyPreselectTab to match later.
                PreselectTab = target.Name
            ElseIf tabs.SelectedTab Is target Then
                ' Already on this tab – force a reload so the freshest list is on screen.
                LoadCurrentTabAsync()
            Else
                ' A different tab is selected here; selecting the tab that is already current
                ' raises no change, so the branch above reloads explicitly.
                tabs.SelectedTab = target
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the AccountDto to the Account tab labels. A null account clears the fields
    ''' back to the "loading..." placeholder state.
    ''' </summary>
    Private Sub BindAccount(a As Selrodex.Business.Client.Models.AccountDto)
        ' The Nothing branch does not touch lblVerifyStatus or the verified label's colour; they
        ' keep whatever the last bound account set.
        If a Is Nothing Then
            lblEmailValue.Text = "(loading)"
            lblDisplayValue.Text = "(loading)"
            lblVerifiedValue.Text = ""
            cmdResendVerify.Visible = False
            Return
        End If

        lblEmailValue.Text = If(a.Email, "(unknown)")
        lblDisplayValue.Text = If(String.IsNullOrWhiteSpace(a.DisplayName), "(not set)", a.DisplayName)
        ' EmailVerified drives four things together: the label text, its colour, the Re-send
        ' button and the status hint.
        lblVerifiedValue.Text = If(a.EmailVerified, "Yes", "Not yet")
        lblVerifiedValue.ForeColor = If(a.EmailVerified, System.Drawing.Color.SeaGreen, System.Drawing.Color.DarkOrange)

        cmdResendVerify.Visible = Not a.EmailVerified
        lblVerifyStatus.Visible = Not a.EmailVerified
        If Not a.EmailVerified Then
            lblVerifyStatus.ForeColor = System.Drawing.Color.DimGray
            lblVerifyStatus.Text = "Check your inbox for the link, or click 'Re-send' to fire another one."
        Else
            lblVerifyStatus.Text = ""
        End If
    End Sub

    ' "Buy more AI tokens" opens the tokens page in the default browser where the
    ' checkout lives. Falls back to copying the URL to the clipboard with a status
    ' note if open fails.
    Private Sub cmdBuyAiTokens_Click(sender As Object, e As EventArgs) Handles cmdBuyAiTokens.Click
        Dim target As String = WebOrigin & "/tokens"
        Try
            ' UseShellExecute=True makes Windows open the URL with the default browser instead of
            ' trying to run it as a program.
            Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
            SetAiTokensHint("Pick a pack and pay in your browser, then click Refresh to see the new balance.", False)
        Catch
            ' A clipboard failure is swallowed on purpose, so the error hint below is still set.
            Try
                Clipboard.SetText(target)
            Catch
            End Try
            SetAiTokensHint("Could not open a browser. The tokens page link is on your clipboard.", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the tokens button to show either a next-step hint in DimGray or an error in
    ''' Firebrick.
    ''' </summary>
    Private Sub SetAiTokensHint(text As String, isError As Boolean)
        lblAiTokensHint.ForeColor = If(isError, System.Drawing.Color.Firebrick, System.Drawing.Color.DimGray)
        lblAiTokensHint.Text = text
    End Sub

    ' "Buy more credits" routes the user straight to the /support/credits portal page,
    ' with a clipboard fallback in case the browser refuses to launch.
    Private Sub cmdBuyCredits_Click(sender As Object, e As EventArgs) Handles cmdBuyCredits.Click
        Try
            ' On .NET Framework, Process.Start with a plain string uses shell execute by default,
            ' so the URL opens in the browser.
            Process.Start(WebOrigin & "/support/credits")
        Catch
            Try
                Clipboard.SetText(WebOrigin & "/support/credits")
                MessageBox.Show(Me, "Could not open the browser. The link has been copied to your clipboard: " & WebOrigin & "/support/credits", "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch
            End Try
        End Try
    End Sub

    ' "View invoices" sends the user to the portal /dashboard.
    Private Sub lnkViewInvoices_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkViewInvoices.LinkClicked
        Try
            ' A launch failure here is swallowed with no message or clipboard fallback.
            Process.Start(WebOrigin & "/dashboard")
        Catch
        End Try
    End Sub

    ' "Change password" opens the change-password dialog modally.
    Private Sub cmdChangePassword_Click(sender As Object, e As EventArgs) Handles cmdChangePassword.Click
        ' Using disposes the dialog after ShowDialog returns, because a modal form is not disposed
        ' when it closes.
        Using frm As New frmChangePassword()
            frm.ShowDialog(Me)
        End Using
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click
        ' The dialog needs the live client. If the form was opened without a
        ' client (designer-only), bail silently.
        If _client Is Nothing Then Return
        ' The tax cache is cleared however the settings dialog was closed, OK or Cancel.
        Using frm As New frmSettings(_client)
            frm.ShowDialog(Me)
        End Using
        ' Drop the tax cache so it gets reloaded with the saved settings.
        _clientTaxesCache = Nothing
    End Sub
    #End If

    Private Sub cmdOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdOpenInBrowser.Click
        Try
            Process.Start(WebOrigin & "/marketplace?tab=mine")
        Catch
            ShowStatus("Could not open browser.", True)
        End Try
    End Sub


    ''' <summary>
    ''' "New request" button: opens the post-quote-request wizard and reloads the
    ''' My-requests tab on success.
    ''' </summary>
    Private Sub cmdPostRequest_Click(sender As Object, e As EventArgs) Handles cmdPostRequest.Click
        ' The gate reads the client's live account state, not the Account tab labels, so it holds
        ' even when that tab was never opened.
        If Not IsEmailVerified() Then
            ShowVerifyEmailFirstMessage()
            Return
        End If
        Using frm As New frmPostQuoteRequest(_client)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' The list reloads only when the wizard reports OK; a cancelled wizard leaves it
                ' as it is.
                ReloadRequestsAsync()
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Opens the live portal page for a quote request in the user's default browser.
    ''' </summary>
    Private Sub OpenRequestInBrowser(publicId As String)
        Try
            Process.Start(WebOrigin & "/marketplace/" & publicId)
        Catch
            ShowStatus("Could not open browser.", True)
        End Try
    End Sub

    ''' <summary>
    ''' True once the user has clicked their verify-email link. Defaults to false when
    ''' we have no account loaded yet, which is the safe side for the gate.
    ''' </summary>
    Private Function IsEmailVerified() As Boolean
        ' Any missing link in the client → State → Account chain counts as unverified, so posting
        ' stays blocked until an account is loaded.
        If _client Is Nothing OrElse _client.State Is Nothing OrElse _client.State.Account Is Nothing Then
            Return False
        End If
        Return _client.State.Account.EmailVerified
    End Function

    Private Sub ShowVerifyEmailFirstMessage()
        MessageBox.Show(Me,
                        "Verify your email address before posting on the marketplace." & vbCrLf & vbCrLf &
                        "Open the Account tab on this dialog and click 'Re-send verification email', then click the link in your inbox.",
                        "Email verification required",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
        Try
            ' The tab switch is wrapped so that a failure to change tabs never hides the message
            ' that was just shown.
            tabs.SelectedTab = tabAccount
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Opens the portal page for the double-clicked row in a browser so the user can
    ''' drill down.
    ''' </summary>
    Private Sub lstRequests_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstRequests.MouseDoubleClick
        If lstRequests.SelectedItems.Count = 0 Then Return
        ' Rows in the My-requests list carry their request PublicId as a String Tag; rows without
        ' one are ignored.
        Dim pid As String = TryCast(lstRequests.SelectedItems(0).Tag, String)
        If String.IsNullOrEmpty(pid) Then Return
        Try
            ' My-requests rows open the portal page, while the browse and bid lists open the
            ' in-app detail dialog.
            Process.Start(WebOrigin & "/marketplace/" & pid)
        Catch
            ShowStatus("Could not open browser.", True)
        End Try
    End Sub


    ' Double-click on "Open to bid" / "Bids you've made" rows pops the in-app
    ' detail dialog.
    Private Sub lstBrowse_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstBrowse.MouseDoubleClick
        OpenSelectedRequest(lstBrowse)
    End Sub
    Private Sub lstMyBids_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstMyBids.MouseDoubleClick
        OpenSelectedRequest(lstMyBids)
    End Sub
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Shared by both marketplace lists; the only requirement is that each row's Tag is the
    ''' request's PublicId string.
    ''' </summary>
    Private Sub OpenSelectedRequest(list As ListView)
        If list.SelectedItems.Count = 0 Then Return
        Dim pid As String = TryCast(list.SelectedItems(0).Tag, String)
        If String.IsNullOrEmpty(pid) Then Return
        ' DataChanged is read inside the Using block, while the dialog object still exists, and a
        ' reload happens only when the dialog reports a change.
        Using frm As New frmQuoteRequestDetail(_client, pid)
            frm.ShowDialog(Me)
            ' After dismissal reload the current tab if the dialog changed anything.
            If frm.DataChanged Then LoadCurrentTabAsync()
        End Using
    End Sub

    ''' <summary>
    ''' Renders a budget band like "$500–$2000 AUD" for list view columns. Returns empty
    ''' string when neither bound is set so the column reads cleanly.
    ''' </summary>
    Private Shared Function FormatBudget(min As Long?, max As Long?, currency As String) As String
        ' Amounts are in cents. For example, min=50000 and max=200000 with no currency give
        ' "$500–$2000 AUD", min only gives "from $500 AUD", and neither gives "".
        If Not min.HasValue AndAlso Not max.HasValue Then Return ""
        Dim cur = If(String.IsNullOrEmpty(currency), "AUD", currency)
        If min.HasValue AndAlso max.HasValue Then
            ' The "0" format rounds to whole units, so 12345 cents shows as "$123".
            Return $"${min.Value / 100.0:0}–${max.Value / 100.0:0} {cur}"
        ElseIf min.HasValue Then
            Return $"from ${min.Value / 100.0:0} {cur}"
        Else
            Return $"up to ${max.Value / 100.0:0} {cur}"
        End If
    End Function
    #End If

    ' Formats a cent value as "x.xx ccc", defaulting the currency to AUD.
    Private Shared Function FormatMoney(cents As Long, currency As String) As String
        ' No thousands separator is used, so 123456 cents with "NZD" gives "1234.56 NZD", and a
        ' blank currency becomes AUD.
        Return $"{cents / 100.0:0.00} {If(String.IsNullOrEmpty(currency), "AUD", currency)}"
    End Function

    ' Renders a quantity without trailing ".00" so "4" shows as 4 not 4.00.
    ' Fractional values keep up to 2 dp.
    #If REPEAT Then ' another version of these members is built (README)
    Private Shared Function FormatQty(q As Decimal) As String
        ' Whole values print with no decimals, so 4.00 gives "4". Others use "0.##", so 2.5 gives
        ' "2.5" and 1.234 rounds to "1.23".
        If q = Math.Truncate(q) Then Return CLng(q).ToString()
        Return q.ToString("0.##")
    End Function
    #End If

    ' Maps a raw bid status string from the API into a display label.
    #If REPEAT Then ' another version of these members is built (README)
    Private Shared Function PrettyBidStatus(s As String) As String
        ' The match is exact and case-sensitive, so "Accepted" or any unknown status passes
        ' through unchanged, and Nothing becomes "".
        Select Case s
            Case "submitted" : Return "Submitted"
            Case "accepted" : Return "Accepted"
            Case "declined" : Return "Declined"
            Case "withdrawn" : Return "Withdrawn"
            Case Else : Return If(s, "")
        End Select
    End Function
    #End If

    Private Sub cmdClientsOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdClientsOpenInBrowser.Click
        ' The clients list page lives at /clients.
        Try
            ' Follows the same pattern as cmdBuyCredits: try the browser, then copy the URL to the
            ' clipboard and tell the user; a failure in the fallback is swallowed.
            Process.Start(WebOrigin & "/clients")
        Catch
            Try
                Clipboard.SetText(WebOrigin & "/clients")
                MessageBox.Show(Me, "Could not open the browser. The URL has been copied to your clipboard: " & WebOrigin & "/clients", "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch
            End Try
        End Try
    End Sub

    ' Formats a cent value as "$#,##0.00".
    Private Shared Function FormatMoney(cents As Long) As String
        ' This overload adds a "$" prefix and a thousands separator, so 123456 gives "$1,234.56".
        ' The two-argument version has neither.
        Return "$" & (cents / 100D).ToString("#,##0.00")
    End Function

    ' ---------- Clients tab editor ----------

    ' Mirrors the active client into the right-hand editor.
    Private Sub lstClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstClients.SelectedIndexChanged
        ' Deselecting a row also raises this event, so an empty selection, including the brief one
        ' when moving between rows, puts the editor into new-client mode.
        If lstClients.SelectedItems.Count = 0 Then
            BindClientToForm(Nothing)
            Return
        End If
        ' A row whose Tag is not a ClientDto binds Nothing, which also gives new-client mode.
        BindClientToForm(TryCast(lstClients.SelectedItems(0).Tag, Selrodex.Business.Client.Models.ClientDto))
    End Sub

    ' Clears the form for a brand-new client and detaches the current selection.
    Private Sub cmdAddClient_Click(sender As Object, e As EventArgs) Handles cmdAddClient.Click
        ' Clearing the selection may already rebind Nothing through SelectedIndexChanged; the
        ' explicit call covers the case where nothing was selected.
        lstClients.SelectedItems.Clear()
        BindClientToForm(Nothing)
        txtClientName.Focus()
    End Sub


    ' Writes (and clears) the right-hand form. Sets _selectedClient so the form knows
    ' whether Save means create or update. Archive/Restore visibility tracks the archived
    ' state. The taxes CheckedListBox is repopulated from the cache and ticked from the
    ' client's current AppliedTaxIds. _suppressClientFormEvents is set while the fields
    ' are populated.
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub BindClientToForm(c As Selrodex.Business.Client.Models.ClientDto)
        _selectedClient = c
        ' The flag stays set while the fields are filled, and Finally clears it even if binding
        ' throws.
        _suppressClientFormEvents = True
        Try
            chkClientTaxes.BeginUpdate()
            chkClientTaxes.Items.Clear()
            If _clientTaxesCache IsNot Nothing Then
                ' An ordinal set makes the tick test exact and case-sensitive on PublicId.
                Dim applied As New System.Collections.Generic.HashSet(Of String)(System.StringComparer.Ordinal)
                If c IsNot Nothing AndAlso c.AppliedTaxIds IsNot Nothing Then
                    For Each id In c.AppliedTaxIds : applied.Add(id) : Next
                End If
                ' Every cached tax is listed for any client, including a new one; only the ones in
                ' AppliedTaxIds are ticked.
                For Each t In _clientTaxesCache
                    Dim item As New TaxCheckedItem(t)
                    Dim isApplied = applied.Contains(t.PublicId)
                    chkClientTaxes.Items.Add(item, isApplied)
                Next
            End If
            chkClientTaxes.EndUpdate()

            If c Is Nothing Then
                grpClientEdit.Text = "New client"
                txtClientName.Text = ""
                txtClientCompany.Text = ""
                txtClientContact.Text = ""
                txtClientEmail.Text = ""
                txtClientPhone.Text = ""
                txtClientAbn.Text = ""
                txtClientAddressLine1.Text = ""
                txtClientAddressLine2.Text = ""
                txtClientCity.Text = ""
                txtClientState.Text = ""
                txtClientPostalCode.Text = ""
                txtClientCountry.Text = ""
                txtClientNotes.Text = ""
                lblClientEditStatus.Text = ""
                cmdClientSave.Visible = True
                ' A client that does not exist yet cannot be archived or restored, so both buttons
                ' are hidden.
                cmdClientArchive.Visible = False
                cmdClientRestore.Visible = False
                Return
            End If

            grpClientEdit.Text = If(c.IsArchived, "Edit client (archived)", "Edit client")
            txtClientName.Text = If(c.DisplayName, "")
            txtClientCompany.Text = If(c.Company, "")
            txtClientContact.Text = If(c.ContactName, "")
            txtClientEmail.Text = If(c.Email, "")
            txtClientPhone.Text = If(c.Phone, "")
            txtClientAbn.Text = If(c.Abn, "")
            txtClientAddressLine1.Text = If(c.AddressLine1, "")
            txtClientAddressLine2.Text = If(c.AddressLine2, "")
            txtClientCity.Text = If(c.AddressCity, "")
            txtClientState.Text = If(c.AddressState, "")
            txtClientPostalCode.Text = If(c.AddressPostalCode, "")
            txtClientCountry.Text = If(c.AddressCountry, "")
            txtClientNotes.Text = If(c.Notes, "")
            lblClientEditStatus.Text = ""
            cmdClientSave.Visible = True
            ' Archive and Restore are mutually exclusive and are chosen from c.IsArchived.
            cmdClientArchive.Visible = Not c.IsArchived
            cmdClientRestore.Visible = c.IsArchived
        Finally
            _suppressClientFormEvents = False
        End Try
    End Sub
    #End If

    ' Selects the row for a given client PublicId; does nothing if the row isn't present.
    Private Sub SelectClientByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each li As ListViewItem In lstClients.Items
            Dim c = TryCast(li.Tag, Selrodex.Business.Client.Models.ClientDto)
            ' Only the first matching row is selected; setting Selected raises
            ' SelectedIndexChanged, which binds that client into the editor.
            If c IsNot Nothing AndAlso c.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Return
            End If
        Next
    End Sub

    ' ---------- Stock editor ----------


    ' Empty string → null so blank inputs don't write empty strings to the wire.
    #If REPEAT Then ' another version of these members is built (README)
    Private Shared Function NullIfBlank(s As String) As String
        ' For example, "  abc " becomes "abc", while "   " or "" becomes Nothing.
        If String.IsNullOrWhiteSpace(s) Then Return Nothing
        Return s.Trim()
    End Function
    #End If


    ' Loads the cached MaterialType list into the combo, prefixed with a "(none)" entry.
    Private Sub PopulateMaterialTypesCombo()
        cboStockMaterial.BeginUpdate()
        cboStockMaterial.Items.Clear()

        ' The "(none)" row carries a Nothing slug, which SelectMaterialInCombo matches when an
        ' item has no material.
        cboStockMaterial.Items.Add(New StockMaterialItem(Nothing, "(none)"))
        If _stockMaterialTypes IsNot Nothing Then
            For Each mt In _stockMaterialTypes
                ' When a material type has no Name, its slug is used as the display text.
                cboStockMaterial.Items.Add(New StockMaterialItem(mt.PublicSlug, If(mt.Name, mt.PublicSlug)))
            Next
        End If

        cboStockMaterial.EndUpdate()
        ' Clearing the items leaves no selection, so this selects "(none)" rather than leaving the
        ' box blank.
        If cboStockMaterial.SelectedIndex < 0 AndAlso cboStockMaterial.Items.Count > 0 Then
            cboStockMaterial.SelectedIndex = 0
        End If
    End Sub

    ' Loads the cached Supplier list into the form's supplier combo, prefixed with
    ' "(none)". Only non-archived suppliers are selectable here (the form is for picking
    ' a live supplier link).
    Private Sub PopulateStockSuppliersCombo()
        cboStockSupplier.BeginUpdate()
        cboStockSupplier.Items.Clear()

        cboStockSupplier.Items.Add(New StockSupplierItem(Nothing, "(none)"))
        If _stockSuppliersCache IsNot Nothing Then
            For Each s In _stockSuppliersCache
                ' An item linked to an archived supplier finds no row here, so
                ' SelectStockSupplierInCombo falls back to "(none)".
                If Not s.ArchivedAt.HasValue Then
                    cboStockSupplier.Items.Add(New StockSupplierItem(s.PublicId, If(s.Name, s.PublicId)))
                End If
            Next
        End If

        cboStockSupplier.EndUpdate()
        If cboStockSupplier.SelectedIndex < 0 AndAlso cboStockSupplier.Items.Count > 0 Then
            cboStockSupplier.SelectedIndex = 0
        End If
    End Sub


    ' List selection → mirror into the form.
    Private Sub lstStock_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstStock.SelectedIndexChanged
        If lstStock.SelectedItems.Count = 0 Then
            BindStockToForm(Nothing)
            Return
        End If
        ' As with clients, a row without an InventoryItemDto tag binds Nothing and gives new-item
        ' mode.
        BindStockToForm(TryCast(lstStock.SelectedItems(0).Tag, Selrodex.Business.Client.Models.InventoryItemDto))
    End Sub


    ' Switch the form into "new item" mode. The unit defaults to "ea"; the user can
    ' change it.
    Private Sub cmdAddStock_Click(sender As Object, e As EventArgs) Handles cmdAddStock.Click
        lstStock.SelectedItems.Clear()
        BindStockToForm(Nothing)
        txtStockName.Focus()
    End Sub


    ' Writes (and clears) the right-hand form. Sets _selectedStock so the form knows
    ' whether Save means create (item is nothing) or update (item is non-nothing).
    Private Sub BindStockToForm(r As Selrodex.Business.Client.Models.InventoryItemDto)
        ' The Select*InCombo calls below only search rows that already exist, so the material and
        ' supplier combos must be populated before binding.
        _selectedStock = r
        If r Is Nothing Then
            grpStockEdit.Text = "New stock item"
            txtStockName.Text = ""
            txtStockSku.Text = ""
            SelectMaterialInCombo(Nothing)
            ' New items default to type "material" and unit "ea", the same defaults used when an
            ' existing item has those fields missing.
            SelectItemTypeInCombo("material")
            SelectUnitInCombo("ea")
            numStockCost.Value = 0
            numStockReorder.Value = 0
            SelectStockSupplierInCombo(Nothing)
            txtStockLocation.Text = ""
            lblStockOnHandValue.Text = "(new - 0)"
            txtStockNotes.Text = ""
            lblStockEditStatus.Text = ""
            cmdStockSave.Visible = True
            cmdStockArchive.Visible = False
            cmdStockRestore.Visible = False
            Return
        End If

        Dim isArchived = r.ArchivedAt.HasValue
        grpStockEdit.Text = If(isArchived, "Edit stock item (archived)", "Edit stock item")
        txtStockName.Text = If(r.Name, "")
        txtStockSku.Text = If(r.Sku, "")
        SelectMaterialInCombo(r.MaterialTypeSlug)
        SelectItemTypeInCombo(If(r.ItemType, "material"))
        SelectUnitInCombo(If(r.Unit, "ea"))
        ' Cents are shown as units, so 1250 shows as 12.50.
        numStockCost.Value = r.CostCents / 100D
        ' Clamp the nullable reorder level into the control's range. Nothing → 0 so the
        ' control stays at min.
        numStockReorder.Value = If(r.QtyReorderAt.HasValue, Math.Max(0D, Math.Min(numStockReorder.Maximum, r.QtyReorderAt.Value)), 0D)
        SelectStockSupplierInCombo(r.SupplierPublicId)
        txtStockLocation.Text = If(r.Location, "")
        ' For example, QtyOnHand 4.00 with unit "m" shows "4 m".
        lblStockOnHandValue.Text = FormatQty(r.QtyOnHand) & " " & r.Unit
        txtStockNotes.Text = If(r.Notes, "")
        lblStockEditStatus.Text = ""
        cmdStockSave.Visible = True
        cmdStockArchive.Visible = Not isArchived
        cmdStockRestore.Visible = isArchived
    End Sub

    ' Sets the material combo to the row whose Slug matches; falls back to the first
    ' row ("(none)") if the slug isn't in the combo.
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub SelectMaterialInCombo(slug As String)
        For i As Integer = 0 To cboStockMaterial.Items.Count - 1
            Dim item = TryCast(cboStockMaterial.Items(i), StockMaterialItem)
            ' String.Equals treats two Nothing values as equal, so a Nothing slug selects the
            ' "(none)" row at index 0.
            If item IsNot Nothing AndAlso String.Equals(item.Slug, slug, StringComparison.Ordinal) Then
                cboStockMaterial.SelectedIndex = i
                Return
            End If
        Next
        If cboStockMaterial.Items.Count > 0 Then cboStockMaterial.SelectedIndex = 0
    End Sub
    #End If


    ' Sets the item-type combo to the matching row, falling back to the first row
    ' for any unknown value.
    Private Sub SelectItemTypeInCombo(value As String)
        ' FindStringExact ignores case, so "Material" still finds a "material" row.
        Dim idx As Integer = cboStockItemType.FindStringExact(If(value, "material"))
        cboStockItemType.SelectedIndex = If(idx < 0, 0, idx)
    End Sub


    ' Sets the unit combo to the matching row (or types into the editable text when the
    ' unit isn't a preset).
    Private Sub SelectUnitInCombo(value As String)
        Dim idx As Integer = cboStockUnit.FindStringExact(If(value, "ea"))
        If idx >= 0 Then
            cboStockUnit.SelectedIndex = idx
        Else
            ' An editable combo accepts text that is not in its list, so an item's custom unit
            ' such as "roll" is kept as typed text.
            cboStockUnit.Text = If(value, "ea")
        End If
    End Sub

    ' Sets the supplier combo to the row matching the given PublicId; falls back to "(none)".
    #If REPEAT Then ' another version of these members is built (README)
    Private Sub SelectStockSupplierInCombo(publicId As String)
        For i As Integer = 0 To cboStockSupplier.Items.Count - 1
            Dim item = TryCast(cboStockSupplier.Items(i), StockSupplierItem)
            ' As with materials, a Nothing PublicId matches the "(none)" row, whose PublicId is
            ' Nothing.
            If item IsNot Nothing AndAlso String.Equals(item.PublicId, publicId, StringComparison.Ordinal) Then
                cboStockSupplier.SelectedIndex = i
                Return
            End If
        Next
        If cboStockSupplier.Items.Count > 0 Then cboStockSupplier.SelectedIndex = 0
    End Sub
    #End If

End Class
