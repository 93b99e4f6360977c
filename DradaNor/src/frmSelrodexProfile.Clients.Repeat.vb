' Runs the Clients tab of the profile form. It loads the client list with each client's billing
' figures into a list view, and it saves or archives the selected client through the online
' service. ReloadClientsAsync fills the tax cache once, then fetches the clients and a billing
' summary and joins them by public id. The save and archive handlers call it afterwards so the
' list matches the server. All three share _client and the status label, and each treats an HTTP
' 402 reply as a plan gate rather than an error.
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region " Clients editor "

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function ReloadClientsAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading clients...")
        Try
            Try
                ' The taxes are fetched only while the cache is Nothing. A failed fetch stores an
                ' empty list, so later reloads skip the fetch instead of trying again.
                If _clientTaxesCache Is Nothing Then
                    Try
                        _clientTaxesCache = Await _client.Taxes.ListAsync(False, Nothing)
                    Catch
                        _clientTaxesCache = New List(Of TaxDto)()
                    End Try
                End If

                ' Archived clients come back only while the "Show archived" box is ticked.
                Dim clients As List(Of ClientDto) = Await _client.Clients.ListAsync(chkClientsShowArchived.Checked, Nothing)
                Dim summaries As Dictionary(Of String, ClientBillingSummaryDto) = Nothing
                ' The billing summary is optional. If it fails, summaries stays Nothing and every
                ' money column shows "-", while the client rows still load.
                Try
                    Dim summary As BillingSummaryDto = Await _client.Billing.GetSummaryAsync(Nothing)
                    If summary IsNot Nothing AndAlso summary.Clients IsNot Nothing Then
                        summaries = New Dictionary(Of String, ClientBillingSummaryDto)()
                        For Each row As ClientBillingSummaryDto In summary.Clients
                            If row IsNot Nothing AndAlso Not String.IsNullOrEmpty(row.ClientPublicId) Then
                                ' The indexer is used rather than Add, so a repeated public id
                                ' replaces the earlier row instead of throwing, and the last row
                                ' wins.
                                summaries(row.ClientPublicId) = row
                            End If
                        Next
                    End If
                Catch
                End Try

                ' This runs only after the clients call has succeeded, so a gate from an earlier
                ' 402 is cleared only on a successful load.
                ClearGateOverlay(tabClients)
                lstClients.BeginUpdate()
                lstClients.Items.Clear()
                For Each c As ClientDto In clients
                    Dim item As New ListViewItem(If(c.DisplayName, ""))
                    Dim billing As ClientBillingSummaryDto = Nothing
                    If summaries IsNot Nothing AndAlso Not String.IsNullOrEmpty(c.PublicId) Then
                        summaries.TryGetValue(c.PublicId, billing)
                    End If
                    ' After the name column, sub-items are added in the order unbilled, billed,
                    ' total, company, email. A client with no summary row gets "-" in all three
                    ' money columns.
                    item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.UnbilledCents), "-"))
                    item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.BilledCents), "-"))
                    item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.TotalCents), "-"))
                    item.SubItems.Add(If(c.Company, ""))
                    item.SubItems.Add(If(c.Email, ""))
                    If c.IsArchived Then
                        item.ForeColor = Color.DimGray
                    End If
                    ' The ClientDto is kept on Tag so a selected row leads back to its full
                    ' record.
                    item.Tag = c
                    lstClients.Items.Add(item)
                Next
                lstClients.EndUpdate()
                ShowStatus(clients.Count.ToString() & " client(s).", False)
                ' This is reset only on a successful load, not when loading fails.
                _jobsClients = Nothing
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                HandleTierGate(lstClients, ex, "Clients are part of the back-office toolkit on the Business plan.")
            Catch ex As Exception
                ShowStatus("Load failed: " & ex.Message, True)
            End Try
        Finally
            ' Runs on success and on every caught failure, so the busy state is always turned off
            ' once it has been turned on.
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdClientSave_Click(sender As Object, e As EventArgs) Handles cmdClientSave.Click
        If _client Is Nothing Then Return
        Dim displayName As String = If(txtClientName.Text, "").Trim()
        If displayName.Length = 0 Then
            lblClientEditStatus.ForeColor = Color.Firebrick
            lblClientEditStatus.Text = "Display name is required."
            txtClientName.Focus()
            Return
        End If
        ' The display name alone is trimmed and required. The other fields each go through
        ' NullIfBlank before being sent.
        Dim company As String = NullIfBlank(txtClientCompany.Text)
        Dim contact As String = NullIfBlank(txtClientContact.Text)
        Dim email As String = NullIfBlank(txtClientEmail.Text)
        Dim phone As String = NullIfBlank(txtClientPhone.Text)
        Dim abn As String = NullIfBlank(txtClientAbn.Text)
        Dim line1 As String = NullIfBlank(txtClientAddressLine1.Text)
        Dim line2 As String = NullIfBlank(txtClientAddressLine2.Text)
        Dim city As String = NullIfBlank(txtClientCity.Text)
        Dim state As String = NullIfBlank(txtClientState.Text)
        Dim postalCode As String = NullIfBlank(txtClientPostalCode.Text)
        Dim country As String = NullIfBlank(txtClientCountry.Text)
        Dim notes As String = NullIfBlank(txtClientNotes.Text)
        Dim taxIds As New List(Of String)()
        For Each checkedObj As Object In chkClientTaxes.CheckedItems
            Dim taxItem As TaxCheckedItem = TryCast(checkedObj, TaxCheckedItem)
            ' Only checked entries whose tax has a non-blank public id are sent. Any other checked
            ' entry is skipped without a message.
            If taxItem IsNot Nothing AndAlso taxItem.Tax IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(taxItem.Tax.PublicId) Then
                taxIds.Add(taxItem.Tax.PublicId)
            End If
        Next

        ' The button stays disabled across the await, so a second click cannot send a duplicate
        ' create while the first is still running. Finally turns it back on.
        cmdClientSave.Enabled = False
        lblClientEditStatus.ForeColor = Color.DimGray
        lblClientEditStatus.Text = "Saving..."
        Try
            Try
                Dim saved As ClientDto
                ' With no selection this creates a new client; otherwise it updates the selected
                ' client by its public id.
                If _selectedClient Is Nothing Then
                    saved = Await _client.Clients.CreateAsync(displayName, contact, company, email, phone, abn, line1, line2, city, state, postalCode, country, notes, taxIds, Nothing)
                Else
                    saved = Await _client.Clients.UpdateAsync(_selectedClient.PublicId, displayName, contact, company, email, phone, abn, line1, line2, city, state, postalCode, country, notes, taxIds, Nothing)
                End If
                lblClientEditStatus.ForeColor = Color.SeaGreen
                lblClientEditStatus.Text = "Saved."
                ' The reload comes first so the saved row exists before it is selected. For
                ' example, creating "Acme" returns its PublicId, the reload rebuilds the rows, and
                ' SelectClientByPublicId then finds the new row.
                Await ReloadClientsAsync()
                SelectClientByPublicId(saved.PublicId)
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                HandleTierGate(lstClients, ex, "Clients are part of the Business plan.")
            Catch ex As Exception
                lblClientEditStatus.ForeColor = Color.Firebrick
                lblClientEditStatus.Text = "Save failed: " & ex.Message
            End Try
        Finally
            cmdClientSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdClientArchive_Click(sender As Object, e As EventArgs) Handles cmdClientArchive.Click
        ' OrElse stops before the dialog when there is no service client or no selection. Any
        ' answer other than Yes returns without archiving.
        If _client Is Nothing OrElse _selectedClient Is Nothing OrElse MessageBox.Show(Me, "Archive '" & _selectedClient.DisplayName & "'?" & vbCrLf & vbCrLf & "They'll be hidden from the default list but their job history stays intact." & vbCrLf & "Tick 'Show archived' to find them again.", "Archive client", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Return
        End If
        ' The id is read before any await, so the archive call targets the client named in the
        ' dialog.
        Dim publicId As String = _selectedClient.PublicId
        cmdClientArchive.Enabled = False
        lblClientEditStatus.ForeColor = Color.DimGray
        lblClientEditStatus.Text = "Archiving..."
        Try
            Try
                Await _client.Clients.ArchiveAsync(publicId, Nothing)
                ' Unless "Show archived" is ticked, the archived client drops out of the reloaded
                ' list.
                Await ReloadClientsAsync()
                ' ReloadClientsAsync reports its own failures on the status bar, not on this
                ' label, so "Archived." still shows if the reload fails.
                lblClientEditStatus.ForeColor = Color.SeaGreen
                lblClientEditStatus.Text = "Archived."
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                HandleTierGate(lstClients, ex, "Clients are part of the Business plan.")
            Catch ex As Exception
                lblClientEditStatus.ForeColor = Color.Firebrick
                lblClientEditStatus.Text = "Archive failed: " & ex.Message
            End Try
        Finally
            cmdClientArchive.Enabled = True
        End Try
    End Sub
    #End If

#End Region

End Class
