' Drives part of the profile dialog: an upcoming-jobs card, browser links, marketplace request
' handling and the client, stock and supplier editors. Account changes from
' SelrodexBusinessIntegrationBridge can arrive on any thread, so they are marshalled to the UI
' thread before RefreshJobNotificationsCard rebuilds the card. Selecting a row in a list binds its
' Tag object into the matching edit panel; an empty selection binds Nothing, which resets the
' panel to a blank "new" record. The binders depend on state filled elsewhere: _clientTaxesCache
' supplies the tax checklist, and the stock combos must be populated before the Select*InCombo
' helpers can find entries. Shared static formatters turn cents, quantities and status codes into
' display text.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
	Inherits Form

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Shared base that every browser path in this file is appended to, so changing it affects
	''' every instance of the form at once.
	''' </summary>
	Public Shared Property WebOrigin As String = "https://portal.example"

	''' <summary>
	''' Matched case-insensitively against TabPage.Name by ApplyPreselectTab; Nothing or empty keeps
	''' the current tab.
	''' </summary>
	Public Property PreselectTab As String
	#End If

	''' <summary>
	''' True only while BindClientToForm is writing fields; its Finally block clears it even on the
	''' early Return or an exception.
	''' </summary>
	Private _suppressClientFormEvents As Boolean = False
	Private _teamMyRole As String = "staff"
	Private _gateOverlays As New Dictionary(Of TabPage, Panel)()
	Private _suppressJobFormEvents As Boolean = False
	Private _feedbackAttachments As New List(Of String)()

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Leaves _client as Nothing, so IsEmailVerified returns False and cmdSettings_Click does
	''' nothing.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	Public Sub New(client As SelrodexBusinessClient)
		InitializeComponent()
		_client = client
	End Sub

	''' <summary>
	''' AccountChanged is reached through the type, so it is shared and would keep calling into this
	''' form after it closes unless the handler is removed here; any removal failure is swallowed.
	''' </summary>
	Private Sub frmSelrodexProfile_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		Try
			RemoveHandler SelrodexBusinessIntegrationBridge.AccountChanged, AddressOf OnBridgeAccountChanged
		Catch
		End Try
	End Sub
	#End If

	''' <summary>
	''' The IsDisposed check stops a late event from touching dead controls. BeginInvoke queues the
	''' refresh without blocking the raising thread, and the Catch absorbs the failure when the
	''' window handle is already gone.
	''' </summary>
	Private Sub OnBridgeAccountChanged(sender As Object, e As EventArgs)
		If Not Me.IsDisposed Then
			If Me.InvokeRequired Then
				Try
					Me.BeginInvoke(New Action(AddressOf RefreshJobNotificationsCard))
				Catch
				End Try
			Else
				RefreshJobNotificationsCard()
			End If
		End If
	End Sub

	''' <summary>
	''' Hides the card when the bridge returns Nothing or an empty list, and otherwise lists at most
	''' 10 jobs. The header counts every job, but attentionCount only counts listed rows: with 12
	''' jobs and 3 overdue among the first 10, it reads "12 jobs upcoming (3 need attention)".
	''' </summary>
	Private Sub RefreshJobNotificationsCard()
		Dim jobs As IReadOnlyList(Of JobDto) = SelrodexBusinessIntegrationBridge.GetUpcomingJobs()
		If jobs Is Nothing OrElse jobs.Count = 0 Then
			grpJobNotifications.Visible = False
			Return
		End If
		Dim attentionCount As Integer = 0
		' Due and reminder times are compared against UTC now, so they must be UTC values;
		' ToLocalTime is applied only when formatting dates for display.
		Dim nowUtc As DateTime = DateTime.UtcNow
		lstJobNotifications.BeginUpdate()
		lstJobNotifications.Items.Clear()
		For Each job As JobDto In jobs
			Dim item As New ListViewItem(If(job.Name, ""))
			item.SubItems.Add(If(job.ClientDisplayName, "(internal)"))
			Dim whenText As String = "-"
			' The tests run in priority order: overdue beats a passed reminder, which beats a
			' future due date, which beats a future reminder. A job with none of these shows "-".
			If job.DueAt.HasValue AndAlso job.DueAt.Value <= nowUtc Then
				whenText = "OVERDUE"
				item.ForeColor = Color.Firebrick
				attentionCount += 1
			ElseIf job.EffectiveReminderAt.HasValue AndAlso job.EffectiveReminderAt.Value <= nowUtc Then
				whenText = "Reminder"
				item.ForeColor = Color.DarkOrange
				attentionCount += 1
			ElseIf job.DueAt.HasValue Then
				' Prints the abbreviated weekday, the two-digit day and the abbreviated month in
				' the current culture.
				whenText = job.DueAt.Value.ToLocalTime().ToString("ddd dd MMM")
			ElseIf job.EffectiveReminderAt.HasValue Then
				whenText = "Soon: " & job.EffectiveReminderAt.Value.ToLocalTime().ToString("dd MMM")
			End If
			item.SubItems.Add(whenText)
			item.Tag = job
			lstJobNotifications.Items.Add(item)
			' The check runs after the Add, so the loop stops with exactly 10 rows.
			If lstJobNotifications.Items.Count >= 10 Then
				Exit For
			End If
		Next
		lstJobNotifications.EndUpdate()
		' Only a count of exactly 1 drops the "s": 0 gives "0 jobs", but that case never reaches
		' this line.
		Dim countText As String = jobs.Count.ToString() & " job" & If(jobs.Count = 1, "", "s")
		If attentionCount > 0 Then
			grpJobNotifications.Text = countText & " upcoming (" & CStr(attentionCount) & " need attention)"
		Else
			grpJobNotifications.Text = countText & " upcoming"
		End If
		grpJobNotifications.Visible = True
	End Sub

	''' <summary>
	''' The public id is read before the tab switch because the tab change may rebuild lists. With
	''' no usable selection, the handler only switches tabs and never awaits the load.
	''' </summary>
	Private Async Sub lnkGotoJobs_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGotoJobs.LinkClicked
		Dim jobPublicId As String = Nothing
		If lstJobNotifications.SelectedItems.Count > 0 Then
			Dim job As JobDto = TryCast(lstJobNotifications.SelectedItems(0).Tag, JobDto)
			If job IsNot Nothing Then
				jobPublicId = job.PublicId
			End If
		End If
		tabs.SelectedTab = tabJobs
		If Not String.IsNullOrEmpty(jobPublicId) Then
			' The selection waits for the load that the tab change started, which rebuilds the
			' list and would drop a selection made before it.
			Await _tabLoad
			SelectJobByPublicId(jobPublicId)
		End If
	End Sub

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Stops at the first page whose Name matches, so when names collide the earlier tab wins.
	''' </summary>
	Private Sub ApplyPreselectTab()
		If String.IsNullOrEmpty(PreselectTab) Then Return
		For Each page As TabPage In tabs.TabPages
			If String.Equals(page.Name, PreselectTab, StringComparison.OrdinalIgnoreCase) Then
				tabs.SelectedTab = page
				Return
			End If
		Next
	End Sub

	''' <summary>
	''' The returned task is not awaited here; the load runs on its own, and lnkGotoJobs waits on it
	''' through _tabLoad.
	''' </summary>
	Private Sub OnTabChanged(sender As Object, e As EventArgs)
		LoadCurrentTabAsync()
	End Sub

	''' <summary>
	''' Nothing means the account has not arrived yet, so the labels show "(loading)" and the
	''' re-send button stays hidden until a real account is bound.
	''' </summary>
	Private Sub BindAccount(account As AccountDto)
		If account Is Nothing Then
			lblEmailValue.Text = "(loading)"
			lblDisplayValue.Text = "(loading)"
			lblVerifiedValue.Text = ""
			cmdResendVerify.Visible = False
			Return
		End If
		lblEmailValue.Text = If(account.Email, "(unknown)")
		lblDisplayValue.Text = If(String.IsNullOrWhiteSpace(account.DisplayName), "(not set)", account.DisplayName)
		lblVerifiedValue.Text = If(account.EmailVerified, "Yes", "Not yet")
		lblVerifiedValue.ForeColor = If(account.EmailVerified, Color.SeaGreen, Color.DarkOrange)
		cmdResendVerify.Visible = Not account.EmailVerified
		lblVerifyStatus.Visible = Not account.EmailVerified
		' Unverified accounts keep the colour and hint set here and leave early; verified accounts
		' fall through and clear the hint text.
		If Not account.EmailVerified Then
			lblVerifyStatus.ForeColor = Color.DimGray
			lblVerifyStatus.Text = "Check your inbox for the link, or click 'Re-send' to fire another one."
			Return
		End If
		lblVerifyStatus.Text = ""
	End Sub

	''' <summary>
	''' When the shell cannot open the link, the URL is copied and the user is told. The inner Catch
	''' swallows clipboard or message box failures, because the clipboard can be locked by another
	''' process.
	''' </summary>
	Private Sub cmdBuyCredits_Click(sender As Object, e As EventArgs) Handles cmdBuyCredits.Click
		Try
			Process.Start(WebOrigin & "/support/credits")
		Catch ex As Exception
			Try
				Clipboard.SetText(WebOrigin & "/support/credits")
				MessageBox.Show(Me, "Could not open the browser. The link has been copied to your clipboard: " & WebOrigin & "/support/credits", "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Catch
			End Try
		End Try
	End Sub

	''' <summary>
	''' Unlike the credits link, a failure here is ignored without any message.
	''' </summary>
	Private Sub lnkViewInvoices_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkViewInvoices.LinkClicked
		Try
			Process.Start(WebOrigin & "/dashboard")
		Catch
		End Try
	End Sub

	''' <summary>
	''' Using disposes the modal dialog once ShowDialog returns.
	''' </summary>
	Private Sub cmdChangePassword_Click(sender As Object, e As EventArgs) Handles cmdChangePassword.Click
		Using dlg As New frmChangePassword()
			dlg.ShowDialog(Me)
		End Using
	End Sub
	#End If

	''' <summary>
	''' Setting _clientTaxesCache to Nothing after the settings dialog drops the cached tax list;
	''' until it is filled again, BindClientToForm leaves the tax checklist empty.
	''' </summary>
	Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click
		If _client IsNot Nothing Then
			Using dlg As New frmSettings(_client)
				dlg.ShowDialog(Me)
			End Using
			_clientTaxesCache = Nothing
		End If
	End Sub

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Browser failures are reported through ShowStatus with the error flag instead of a message
	''' box.
	''' </summary>
	Private Sub cmdOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdOpenInBrowser.Click
		Try
			Process.Start(WebOrigin & "/marketplace?tab=mine")
		Catch ex As Exception
			ShowStatus("Could not open browser.", True)
		End Try
	End Sub

	''' <summary>
	''' Posting is gated on a verified email. The requests list reloads only when the dialog returns
	''' OK, so cancelling the dialog costs no fetch.
	''' </summary>
	Private Sub cmdPostRequest_Click(sender As Object, e As EventArgs) Handles cmdPostRequest.Click
		If Not IsEmailVerified() Then
			ShowVerifyEmailFirstMessage()
			Return
		End If
		Using dlg As New frmPostQuoteRequest(_client)
			If dlg.ShowDialog(Me) = DialogResult.OK Then
				ReloadRequestsAsync()
			End If
		End Using
	End Sub

	Private Sub OpenRequestInBrowser(publicId As String)
		Try
			Process.Start(WebOrigin & "/marketplace/" & publicId)
		Catch ex As Exception
			ShowStatus("Could not open browser.", True)
		End Try
	End Sub

	''' <summary>
	''' Any missing link in the _client.State.Account chain counts as unverified.
	''' </summary>
	Private Function IsEmailVerified() As Boolean
		If _client Is Nothing OrElse _client.State Is Nothing OrElse _client.State.Account Is Nothing Then
			Return False
		End If
		Return _client.State.Account.EmailVerified
	End Function

	''' <summary>
	''' The tab switch is wrapped in Try so that a failure there does not undo the message the user
	''' has already seen.
	''' </summary>
	Private Sub ShowVerifyEmailFirstMessage()
		MessageBox.Show(Me, "Verify your email address before posting on the marketplace." & vbCrLf & vbCrLf & "Open the Account tab on this dialog and click 'Re-send verification email', then click the link in your inbox.", "Email verification required", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Try
			tabs.SelectedTab = tabAccount
		Catch
		End Try
	End Sub

	''' <summary>
	''' The Tag holds the request public id as a string; a missing or non-string tag makes the
	''' double-click do nothing.
	''' </summary>
	Private Sub lstRequests_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstRequests.MouseDoubleClick
		If lstRequests.SelectedItems.Count = 0 Then Return
		Dim requestId As String = TryCast(lstRequests.SelectedItems(0).Tag, String)
		If String.IsNullOrEmpty(requestId) Then Return
		Try
			Process.Start(WebOrigin & "/marketplace/" & requestId)
		Catch ex As Exception
			ShowStatus("Could not open browser.", True)
		End Try
	End Sub

	''' <summary>
	''' Browse and bid lists share one handler path, so both open the in-app detail dialog rather
	''' than the browser.
	''' </summary>
	Private Sub lstBrowse_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstBrowse.MouseDoubleClick
		OpenSelectedRequest(lstBrowse)
	End Sub

	Private Sub lstMyBids_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstMyBids.MouseDoubleClick
		OpenSelectedRequest(lstMyBids)
	End Sub
	#End If

	''' <summary>
	''' The current tab reloads only when the detail dialog reports DataChanged, which avoids a
	''' fetch after view-only visits.
	''' </summary>
	Private Sub OpenSelectedRequest(list As ListView)
		If list.SelectedItems.Count = 0 Then Return
		Dim requestId As String = TryCast(list.SelectedItems(0).Tag, String)
		If String.IsNullOrEmpty(requestId) Then Return
		Using detail As New frmQuoteRequestDetail(_client, requestId)
			detail.ShowDialog(Me)
			If detail.DataChanged Then
				LoadCurrentTabAsync()
			End If
		End Using
	End Sub

	''' <summary>
	''' Amounts are in cents and VB "/" yields a Double, so the "0" format rounds to whole units.
	''' For example, min 150000, max 250000 and a null currency give "$1500–$2500 AUD"; only max
	''' 9950 gives "up to $100 AUD"; neither value gives "".
	''' </summary>
	Private Shared Function FormatBudget(min As Long?, max As Long?, currency As String) As String
		If Not min.HasValue AndAlso Not max.HasValue Then
			Return ""
		End If
		Dim cur As String = If(String.IsNullOrEmpty(currency), "AUD", currency)
		If min.HasValue AndAlso max.HasValue Then
			Return String.Format("${0:0}–${1:0} {2}", min.Value / 100, max.Value / 100, cur)
		ElseIf min.HasValue Then
			Return String.Format("from ${0:0} {1}", min.Value / 100, cur)
		Else
			Return String.Format("up to ${0:0} {1}", max.Value / 100, cur)
		End If
	End Function

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Keeps two decimals and puts the currency after the amount: 12345 with "USD" gives "123.45
	''' USD"; an empty currency becomes "AUD".
	''' </summary>
	Private Shared Function FormatMoney(cents As Long, currency As String) As String
		Return String.Format("{0:0.00} {1}", cents / 100, If(String.IsNullOrEmpty(currency), "AUD", currency))
	End Function
	#End If

	''' <summary>
	''' Whole values drop the decimals, so 3.0 gives "3"; other values keep at most two places, so
	''' 2.5 gives "2.5" and 1.234 gives "1.23".
	''' </summary>
	Private Shared Function FormatQty(q As Decimal) As String
		If q = Math.Truncate(q) Then
			Return Convert.ToInt64(q).ToString()
		End If
		Return q.ToString("0.##")
	End Function

	''' <summary>
	''' Matching is exact and case-sensitive; unknown codes pass through unchanged and Nothing
	''' becomes "".
	''' </summary>
	Private Shared Function PrettyBidStatus(s As String) As String
		Select Case s
			Case "submitted"
				Return "Submitted"
			Case "accepted"
				Return "Accepted"
			Case "declined"
				Return "Declined"
			Case "withdrawn"
				Return "Withdrawn"
			Case Else
				Return If(s, "")
		End Select
	End Function

	#If REPEAT Then ' another version of these members is built (README)
	Private Sub cmdClientsOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdClientsOpenInBrowser.Click
		Try
			Process.Start(WebOrigin & "/clients")
		Catch ex As Exception
			Try
				Clipboard.SetText(WebOrigin & "/clients")
				MessageBox.Show(Me, "Could not open the browser. The URL has been copied to your clipboard: " & WebOrigin & "/clients", "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Catch
			End Try
		End Try
	End Sub

	''' <summary>
	''' Uses decimal division and the current culture's separators: 123456 gives "$1,234.56" in an
	''' English culture, and negative cents keep their sign.
	''' </summary>
	Private Shared Function FormatMoney(cents As Long) As String
		Return "$" & (CDec(cents) / 100D).ToString("#,##0.00")
	End Function

	''' <summary>
	''' A Tag that is not a ClientDto also yields Nothing here, which shows the blank new-client
	''' form.
	''' </summary>
	Private Sub lstClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstClients.SelectedIndexChanged
		If lstClients.SelectedItems.Count = 0 Then
			BindClientToForm(Nothing)
			Return
		End If
		BindClientToForm(TryCast(lstClients.SelectedItems(0).Tag, ClientDto))
	End Sub

	''' <summary>
	''' Clearing a selection that is already empty raises no SelectedIndexChanged, so the explicit
	''' BindClientToForm call makes sure the form is blanked in that case too.
	''' </summary>
	Private Sub cmdAddClient_Click(sender As Object, e As EventArgs) Handles cmdAddClient.Click
		lstClients.SelectedItems.Clear()
		BindClientToForm(Nothing)
		txtClientName.Focus()
	End Sub
	#End If

	''' <summary>
	''' Stores the client in _selectedClient, then rebuilds the tax checklist from _clientTaxesCache
	''' and ticks each tax whose PublicId appears in AppliedTaxIds. When the cache is Nothing, the
	''' list is left empty even for a client that has taxes.
	''' </summary>
	Private Sub BindClientToForm(c As ClientDto)
		_selectedClient = c
		_suppressClientFormEvents = True
		Try
			chkClientTaxes.BeginUpdate()
			chkClientTaxes.Items.Clear()
			If _clientTaxesCache IsNot Nothing Then
				' Ordinal comparison makes tax ids case-sensitive; duplicate ids in AppliedTaxIds
				' collapse harmlessly in the set.
				Dim appliedIds As New HashSet(Of String)(StringComparer.Ordinal)
				If c IsNot Nothing AndAlso c.AppliedTaxIds IsNot Nothing Then
					For Each taxId As String In c.AppliedTaxIds
						appliedIds.Add(taxId)
					Next
				End If
				For Each tax As TaxDto In _clientTaxesCache
					Dim item As New TaxCheckedItem(tax)
					Dim isChecked As Boolean = appliedIds.Contains(tax.PublicId)
					chkClientTaxes.Items.Add(item, isChecked)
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
				cmdClientArchive.Visible = False
				cmdClientRestore.Visible = False
				' Returning inside Try still runs Finally, so the suppress flag is reset on this
				' path as well.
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
			cmdClientArchive.Visible = Not c.IsArchived
			cmdClientRestore.Visible = c.IsArchived
		Finally
			_suppressClientFormEvents = False
		End Try
	End Sub

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Setting Selected raises lstClients_SelectedIndexChanged, which binds the found client; an
	''' unknown id leaves the selection unchanged.
	''' </summary>
	Private Sub SelectClientByPublicId(publicId As String)
		If String.IsNullOrEmpty(publicId) Then Return
		For Each item As ListViewItem In lstClients.Items
			Dim client As ClientDto = TryCast(item.Tag, ClientDto)
			If client IsNot Nothing AndAlso client.PublicId = publicId Then
				item.Selected = True
				item.EnsureVisible()
				Return
			End If
		Next
	End Sub
	#End If

	''' <summary>
	''' Turns whitespace-only input into Nothing and trims everything else, so "  " gives Nothing
	''' and " Acme " gives "Acme".
	''' </summary>
	Private Shared Function NullIfBlank(s As String) As String
		If String.IsNullOrWhiteSpace(s) Then
			Return Nothing
		End If
		Return s.Trim()
	End Function

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' The "(none)" entry has a Nothing slug and is always index 0, which is what
	''' SelectMaterialInCombo(Nothing) and its fallback pick; a type without a Name is shown by its
	''' slug.
	''' </summary>
	Private Sub PopulateMaterialTypesCombo()
		cboStockMaterial.BeginUpdate()
		cboStockMaterial.Items.Clear()
		cboStockMaterial.Items.Add(New StockMaterialItem(Nothing, "(none)"))
		If _stockMaterialTypes IsNot Nothing Then
			For Each materialType As MaterialTypeDto In _stockMaterialTypes
				cboStockMaterial.Items.Add(New StockMaterialItem(materialType.PublicSlug, If(materialType.Name, materialType.PublicSlug)))
			Next
		End If
		cboStockMaterial.EndUpdate()
		' Items.Clear leaves no selection, so index 0 ("(none)") is chosen whenever nothing else
		' was selected.
		If cboStockMaterial.SelectedIndex < 0 AndAlso cboStockMaterial.Items.Count > 0 Then
			cboStockMaterial.SelectedIndex = 0
		End If
	End Sub

	''' <summary>
	''' Archived suppliers are left out, so a stock item linked to one finds no match and shows
	''' "(none)".
	''' </summary>
	Private Sub PopulateStockSuppliersCombo()
		cboStockSupplier.BeginUpdate()
		cboStockSupplier.Items.Clear()
		cboStockSupplier.Items.Add(New StockSupplierItem(Nothing, "(none)"))
		If _stockSuppliersCache IsNot Nothing Then
			For Each supplier As SupplierDto In _stockSuppliersCache
				If Not supplier.ArchivedAt.HasValue Then
					cboStockSupplier.Items.Add(New StockSupplierItem(supplier.PublicId, If(supplier.Name, supplier.PublicId)))
				End If
			Next
		End If
		cboStockSupplier.EndUpdate()
		If cboStockSupplier.SelectedIndex < 0 AndAlso cboStockSupplier.Items.Count > 0 Then
			cboStockSupplier.SelectedIndex = 0
		End If
	End Sub

	Private Sub lstStock_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstStock.SelectedIndexChanged
		If lstStock.SelectedItems.Count = 0 Then
			BindStockToForm(Nothing)
			Return
		End If
		BindStockToForm(TryCast(lstStock.SelectedItems(0).Tag, InventoryItemDto))
	End Sub

	Private Sub cmdAddStock_Click(sender As Object, e As EventArgs) Handles cmdAddStock.Click
		lstStock.SelectedItems.Clear()
		BindStockToForm(Nothing)
		txtStockName.Focus()
	End Sub

	''' <summary>
	''' Unlike the client binder, this sets no suppress flag while it writes the fields.
	''' </summary>
	Private Sub BindStockToForm(r As InventoryItemDto)
		_selectedStock = r
		If r Is Nothing Then
			grpStockEdit.Text = "New stock item"
			txtStockName.Text = ""
			txtStockSku.Text = ""
			SelectMaterialInCombo(Nothing)
			SelectItemTypeInCombo("material")
			SelectUnitInCombo("ea")
			numStockCost.Value = 0D
			numStockReorder.Value = 0D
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

		Dim isArchived As Boolean = r.ArchivedAt.HasValue
		grpStockEdit.Text = If(isArchived, "Edit stock item (archived)", "Edit stock item")
		txtStockName.Text = If(r.Name, "")
		txtStockSku.Text = If(r.Sku, "")
		SelectMaterialInCombo(r.MaterialTypeSlug)
		SelectItemTypeInCombo(If(r.ItemType, "material"))
		SelectUnitInCombo(If(r.Unit, "ea"))
		numStockCost.Value = CDec(r.CostCents) / 100D
		' Clamps into 0..Maximum because assigning an out-of-range Value to a NumericUpDown
		' throws; with Maximum 1000, a stored 2500 shows 1000 and -3 shows 0.
		numStockReorder.Value = If(r.QtyReorderAt.HasValue, Math.Max(0D, Math.Min(numStockReorder.Maximum, r.QtyReorderAt.Value)), 0D)
		SelectStockSupplierInCombo(r.SupplierPublicId)
		txtStockLocation.Text = If(r.Location, "")
		' Concatenating a Nothing Unit yields just the quantity followed by a trailing space.
		lblStockOnHandValue.Text = FormatQty(r.QtyOnHand) & " " & r.Unit
		txtStockNotes.Text = If(r.Notes, "")
		lblStockEditStatus.Text = ""
		cmdStockSave.Visible = True
		cmdStockArchive.Visible = Not isArchived
		cmdStockRestore.Visible = isArchived
	End Sub
	#End If

	''' <summary>
	''' Ordinal match, so slugs are case-sensitive; String.Equals treats two Nothings as equal,
	''' which makes Nothing land on "(none)". Unknown slugs also fall back to index 0.
	''' </summary>
	Private Sub SelectMaterialInCombo(slug As String)
		For i As Integer = 0 To cboStockMaterial.Items.Count - 1
			Dim entry As StockMaterialItem = TryCast(cboStockMaterial.Items(i), StockMaterialItem)
			If entry IsNot Nothing AndAlso String.Equals(entry.Slug, slug, StringComparison.Ordinal) Then
				cboStockMaterial.SelectedIndex = i
				Return
			End If
		Next
		If cboStockMaterial.Items.Count > 0 Then
			cboStockMaterial.SelectedIndex = 0
		End If
	End Sub

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' FindStringExact ignores case; a value with no match selects the first entry.
	''' </summary>
	Private Sub SelectItemTypeInCombo(value As String)
		Dim idx As Integer = cboStockItemType.FindStringExact(If(value, "material"))
		cboStockItemType.SelectedIndex = If(idx < 0, 0, idx)
	End Sub

	''' <summary>
	''' A unit that is not in the list is written into Text instead of being replaced, so
	''' nonstandard units survive the bind.
	''' </summary>
	Private Sub SelectUnitInCombo(value As String)
		Dim idx As Integer = cboStockUnit.FindStringExact(If(value, "ea"))
		If idx >= 0 Then
			cboStockUnit.SelectedIndex = idx
			Return
		End If
		cboStockUnit.Text = If(value, "ea")
	End Sub
	#End If

	''' <summary>
	''' Same lookup as the material combo, but keyed on supplier public id; Nothing matches the
	''' "(none)" entry at index 0.
	''' </summary>
	Private Sub SelectStockSupplierInCombo(publicId As String)
		For i As Integer = 0 To cboStockSupplier.Items.Count - 1
			Dim entry As StockSupplierItem = TryCast(cboStockSupplier.Items(i), StockSupplierItem)
			If entry IsNot Nothing AndAlso String.Equals(entry.PublicId, publicId, StringComparison.Ordinal) Then
				cboStockSupplier.SelectedIndex = i
				Return
			End If
		Next
		If cboStockSupplier.Items.Count > 0 Then
			cboStockSupplier.SelectedIndex = 0
		End If
	End Sub

	#If REPEAT Then ' another version of these members is built (README)
	''' <summary>
	''' Selecting the row raises lstStock_SelectedIndexChanged, which binds the item through
	''' BindStockToForm.
	''' </summary>
	Private Sub SelectStockByPublicId(publicId As String)
		If String.IsNullOrEmpty(publicId) Then Return
		For Each item As ListViewItem In lstStock.Items
			Dim stock As InventoryItemDto = TryCast(item.Tag, InventoryItemDto)
			If stock IsNot Nothing AndAlso stock.PublicId = publicId Then
				item.Selected = True
				item.EnsureVisible()
				Return
			End If
		Next
	End Sub

	''' <summary>
	''' A Tag that is not a SupplierDto is bound as Nothing, the same as an empty selection.
	''' </summary>
	Private Sub lstSuppliers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSuppliers.SelectedIndexChanged
		If lstSuppliers.SelectedItems.Count = 0 Then
			BindSupplierToForm(Nothing)
			Return
		End If
		BindSupplierToForm(TryCast(lstSuppliers.SelectedItems(0).Tag, SupplierDto))
	End Sub
	#End If

	' + New supplier -> blank form, focus name.
	#If REPEAT Then ' another version of these members is built (README)
	Private Sub cmdAddSupplier_Click(sender As Object, e As EventArgs) Handles cmdAddSupplier.Click
		lstSuppliers.SelectedItems.Clear()
		BindSupplierToForm(Nothing)
		txtSupName.Focus()
	End Sub
	#End If

End Class
