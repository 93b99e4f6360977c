' Drives the Clients tab of the profile form: loading the client list through the API object held
' in _client, and saving or archiving the client chosen in the editor. ReloadClientsAsync fetches
' the tax catalogue once, then the client list and a billing summary, and joins the summary to the
' list by public id to fill the money columns. The save and archive handlers call the API, then
' await ReloadClientsAsync so the list reflects the change. Save then reselects the saved record
' by its public id. Each entry point returns early when _client is Nothing, and a 402 status goes
' to HandleTierGate instead of a plain error message.
Imports System.Threading
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "Clients tab"

    ''' <summary>
    ''' Populate the Clients tab list from the CRM endpoints. Shows the
    ''' columns for a one-glance list: display name, live un-/billed and
    ''' total figures pulled from the billing summary (falls back to "-"
    ''' when no summary is available for the client), company and email.
    ''' Also caches the tax catalogue for the editor checkbox list.
    ''' </summary>
    Private Async Function ReloadClientsAsync() As Task
        ' Without an API object nothing can be fetched; returning here, before WithBusy(True),
        ' leaves no busy state needing to be cleared.
        If _client Is Nothing Then
            Return
        End If

        ' Paired with WithBusy(False) in Finally, so the busy state is cleared on the success,
        ' plan-gate and error paths alike.
        WithBusy(True, "Loading clients...")
        Try
            ' Tax catalogue is pulled once; later reloads reuse the cache.
            If _clientTaxesCache Is Nothing Then
                Try
                    _clientTaxesCache = Await _client.Taxes.ListAsync(False, CancellationToken.None)
                Catch
                    ' The cache stays Nothing, so the next reload tries the fetch again.
                End Try
            End If

            ' The Show archived checkbox decides whether archived clients are returned; those rows
            ' are dimmed further down.
            Dim clients As List(Of ClientDto) =
                Await _client.Clients.ListAsync(chkClientsShowArchived.Checked, CancellationToken.None)

            ' Billing-summary aggregate gives us per-client unbilled and
            ' total-billed figures without an N+1 roundtrip storm. Not a
            ' fatal failure — the money columns just show "-" on error.
            Dim perClient As Dictionary(Of String, ClientBillingSummaryDto) = Nothing
            Try
                Dim summary As BillingSummaryDto =
                    Await _client.Billing.GetSummaryAsync(CancellationToken.None)
                ' A null summary or a null Clients collection leaves perClient as Nothing, which
                ' makes every money column show "-".
                If summary IsNot Nothing AndAlso summary.Clients IsNot Nothing Then
                    perClient = New Dictionary(Of String, ClientBillingSummaryDto)()
                    For Each c As ClientBillingSummaryDto In summary.Clients
                        ' Entries without a public id can't be matched to a client row, so they
                        ' are skipped; a repeated id overwrites the earlier entry, so the last one
                        ' wins.
                        If c Is Nothing OrElse String.IsNullOrEmpty(c.ClientPublicId) Then
                            Continue For
                        End If
                        perClient(c.ClientPublicId) = c
                    Next
                End If
            Catch
            End Try

            ' Removes any plan-gate overlay left by an earlier 402, so a successful load shows the
            ' list again.
            ClearGateOverlay(tabClients)
            ' BeginUpdate and EndUpdate batch the clear and the refill into one repaint instead of
            ' one per row.
            lstClients.BeginUpdate()
            lstClients.Items.Clear()
            For Each c As ClientDto In clients
                ' Subitems are added in the order unbilled, billed, total, company, email after
                ' the display name; a missing name, company or email becomes an empty cell rather
                ' than Nothing.
                Dim item As New ListViewItem(If(c.DisplayName, ""))
                Dim bs As ClientBillingSummaryDto = Nothing
                ' Example: a client with PublicId "c1" and a summary entry for "c1" shows its
                ' three formatted figures. A client with no public id, or with no matching entry,
                ' shows "-" in all three money columns.
                If perClient IsNot Nothing AndAlso Not String.IsNullOrEmpty(c.PublicId) Then
                    perClient.TryGetValue(c.PublicId, bs)
                End If

                item.SubItems.Add(If(bs IsNot Nothing, FormatMoney(bs.UnbilledCents), "-"))
                item.SubItems.Add(If(bs IsNot Nothing, FormatMoney(bs.BilledCents), "-"))
                item.SubItems.Add(If(bs IsNot Nothing, FormatMoney(bs.TotalCents), "-"))
                item.SubItems.Add(If(c.Company, ""))
                item.SubItems.Add(If(c.Email, ""))

                If c.IsArchived Then
                    item.ForeColor = Color.DimGray
                End If

                ' The row keeps the whole ClientDto in Tag, so code working with the list can
                ' reach the record behind a row.
                item.Tag = c
                lstClients.Items.Add(item)
            Next
            lstClients.EndUpdate()

            ' The count covers every client returned by the server, including archived ones when
            ' Show archived is ticked.
            ShowStatus(clients.Count.ToString() & " client(s).", False)
            ' Drop the cached client list of the jobs view so it is reloaded.
            _jobsClients = Nothing
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ' A 402 status is treated as a plan gate on the list, not as a load failure.
            HandleTierGate(lstClients, ex, "Clients are part of the back-office toolkit on the Business plan.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdClientSave_Click(sender As Object, e As EventArgs) Handles cmdClientSave.Click
        If _client Is Nothing Then
            Return
        End If

        ' The display name is the only required field; a name made only of whitespace trims to
        ' empty and is rejected.
        Dim displayName As String = If(txtClientName.Text, "").Trim()
        If displayName.Length = 0 Then
            lblClientEditStatus.ForeColor = Color.Firebrick
            lblClientEditStatus.Text = "Display name is required."
            txtClientName.Focus()
            Return
        End If

        ' Optional fields go through NullIfBlank before being sent, rather than being sent as raw
        ' editor text.
        Dim company As String = NullIfBlank(txtClientCompany.Text)
        Dim contactName As String = NullIfBlank(txtClientContact.Text)
        Dim contactEmail As String = NullIfBlank(txtClientEmail.Text)
        Dim contactPhone As String = NullIfBlank(txtClientPhone.Text)
        Dim abn As String = NullIfBlank(txtClientAbn.Text)
        Dim addressLine1 As String = NullIfBlank(txtClientAddressLine1.Text)
        Dim addressLine2 As String = NullIfBlank(txtClientAddressLine2.Text)
        Dim city As String = NullIfBlank(txtClientCity.Text)
        Dim state As String = NullIfBlank(txtClientState.Text)
        Dim postalCode As String = NullIfBlank(txtClientPostalCode.Text)
        Dim country As String = NullIfBlank(txtClientCountry.Text)
        Dim notes As String = NullIfBlank(txtClientNotes.Text)

        ' Only checked entries that are TaxCheckedItem, carry a Tax and have a non-blank tax
        ' public id are collected. An empty list is still sent when nothing is ticked.
        Dim selectedTaxIds As New List(Of String)()
        For Each item As Object In chkClientTaxes.CheckedItems
            Dim taxItem = TryCast(item, TaxCheckedItem)
            If taxItem IsNot Nothing AndAlso taxItem.Tax IsNot Nothing AndAlso
               Not String.IsNullOrWhiteSpace(taxItem.Tax.PublicId) Then
                selectedTaxIds.Add(taxItem.Tax.PublicId)
            End If
        Next

        ' The button stays disabled while the request runs, so a second click can't send a
        ' duplicate create or update; Finally re-enables it.
        cmdClientSave.Enabled = False
        lblClientEditStatus.ForeColor = Color.DimGray
        lblClientEditStatus.Text = "Saving..."

        Try
            Dim saved As ClientDto
            ' No selected client means the editor holds a new record, so a create is sent;
            ' otherwise the selected client is updated by its public id.
            If _selectedClient Is Nothing Then
                saved = Await _client.Clients.CreateAsync(displayName,
                                                         contactName,
                                                         company,
                                                         contactEmail,
                                                         contactPhone,
                                                         abn,
                                                         addressLine1,
                                                         addressLine2,
                                                         city,
                                                         state,
                                                         postalCode,
                                                         country,
                                                         notes,
                                                         selectedTaxIds,
                                                         CancellationToken.None)
            Else
                saved = Await _client.Clients.UpdateAsync(_selectedClient.PublicId,
                                                         displayName,
                                                         contactName,
                                                         company,
                                                         contactEmail,
                                                         contactPhone,
                                                         abn,
                                                         addressLine1,
                                                         addressLine2,
                                                         city,
                                                         state,
                                                         postalCode,
                                                         country,
                                                         notes,
                                                         selectedTaxIds,
                                                         CancellationToken.None)
            End If

            ' Reload runs first because it clears and rebuilds the rows; the saved record can only
            ' be reselected among the new rows. ReloadClientsAsync reports its own failures in the
            ' status bar, so the Catch blocks below see errors from the create or update call.
            Await ReloadClientsAsync()
            SelectClientByPublicId(saved.PublicId)
            lblClientEditStatus.ForeColor = Color.SeaGreen
            lblClientEditStatus.Text = "Saved."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ' Clears "Saving..." so it doesn't linger beside the plan-gate message.
            lblClientEditStatus.Text = String.Empty
            HandleTierGate(lstClients, ex, "Clients are part of the Business plan.")
        Catch ex As Exception
            lblClientEditStatus.ForeColor = Color.Firebrick
            lblClientEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdClientSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdClientArchive_Click(sender As Object, e As EventArgs) Handles cmdClientArchive.Click
        If _client Is Nothing OrElse _selectedClient Is Nothing Then
            Return
        End If

        ' Anything other than Yes cancels, and no request is made.
        If MessageBox.Show(Me,
                          "Archive '" & _selectedClient.DisplayName & "'?" & vbCrLf & vbCrLf &
                          "They'll be hidden from the default list but their job " &
                          "history stays intact." & vbCrLf &
                          "Tick 'Show archived' to find them again.",
                          "Archive client",
                          MessageBoxButtons.YesNo,
                          MessageBoxIcon.Question) <> DialogResult.Yes Then
            Return
        End If

        ' The id is captured before the await, so the archive call targets the client named in the
        ' confirmation dialog.
        Dim targetId As String = _selectedClient.PublicId
        cmdClientArchive.Enabled = False
        lblClientEditStatus.ForeColor = Color.DimGray
        lblClientEditStatus.Text = "Archiving..."
        Try
            Await _client.Clients.ArchiveAsync(targetId, CancellationToken.None)
            ' Unless Show archived is ticked, the archived client drops out of the reloaded list.
            Await ReloadClientsAsync()
            lblClientEditStatus.ForeColor = Color.SeaGreen
            lblClientEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            lblClientEditStatus.Text = String.Empty
            HandleTierGate(lstClients, ex, "Clients are part of the Business plan.")
        Catch ex As Exception
            lblClientEditStatus.ForeColor = Color.Firebrick
            lblClientEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            ' Finally re-enables the button on every path, including the plan-gate and error
            ' paths.
            cmdClientArchive.Enabled = True
        End Try
    End Sub

#End Region

End Class
