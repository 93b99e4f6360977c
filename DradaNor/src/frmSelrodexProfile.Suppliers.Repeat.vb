' Drives the Suppliers tab of the profile form against the Selrodex inventory client: loading the
' list, saving edits, archiving and restoring. Each action checks for a client, shows progress in
' the status label or busy state, calls the API, then reloads the list through
' ReloadSuppliersAsync so the view matches the server. Save and restore then reselect the affected
' supplier by public id. A 402 response from any call goes to HandleTierGate over lstSuppliers
' instead of showing an error message.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    ' --------------------------------------------------------------------
    '  Suppliers tab
    ' --------------------------------------------------------------------

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Rebuilds lstSuppliers from the server. The Finally clears the busy state on success and on
    ''' failure alike.
    ''' </summary>
    Private Async Function ReloadSuppliersAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading suppliers...")
        Try
            ' The Show archived checkbox is passed as the filter, so archived suppliers come back
            ' only while it is ticked.
            Dim rows = Await _client.Inventory.ListSuppliersAsync(chkSuppliersShowArchived.Checked, Nothing)
            ' A successful load removes any gate overlay left by an earlier 402.
            ClearGateOverlay(tabSuppliersList)
            lstSuppliers.BeginUpdate()
            lstSuppliers.Items.Clear()
            For Each s In rows
                ' A null field becomes an empty cell so the five columns stay aligned: name,
                ' contact, phone, email, lead time.
                Dim item As New ListViewItem(If(s.Name, ""))
                item.SubItems.Add(If(s.ContactName, ""))
                item.SubItems.Add(If(s.Phone, ""))
                item.SubItems.Add(If(s.Email, ""))
                item.SubItems.Add(If(s.LeadTimeDays.HasValue, s.LeadTimeDays.Value.ToString(), ""))
                ' Archived rows stay in the list but are greyed, which can only happen while Show
                ' archived is ticked.
                If s.ArchivedAt.HasValue Then item.ForeColor = Color.DimGray
                ' The Tag keeps the whole supplier record for later use by the selection code.
                item.Tag = s
                lstSuppliers.Items.Add(item)
            Next
            lstSuppliers.EndUpdate()
            ShowStatus(rows.Count.ToString() & " supplier(s).", False)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdSupplierSave_Click(sender As Object, e As EventArgs) Handles cmdSupplierSave.Click
        If _client Is Nothing Then Return
        ' Only the name is required, and it is trimmed. Whitespace alone fails here before the
        ' button is disabled, so no re-enable is needed.
        Dim name = If(txtSupName.Text, "").Trim()
        If name.Length = 0 Then
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Name is required."
            txtSupName.Focus()
            Return
        End If
        ' Blank optional fields are sent as null rather than as empty text.
        Dim contact = NullIfBlank(txtSupContact.Text)
        Dim email = NullIfBlank(txtSupEmail.Text)
        Dim phone = NullIfBlank(txtSupPhone.Text)
        Dim website = NullIfBlank(txtSupWebsite.Text)
        Dim terms = NullIfBlank(txtSupPaymentTerms.Text)
        ' A lead time of 0 or less means none, so 0 sends Nothing and 14 sends 14.
        Dim lead As Integer? = If(numSupLeadTime.Value <= 0, CType(Nothing, Integer?), CType(numSupLeadTime.Value, Integer))
        Dim notes = NullIfBlank(txtSupNotes.Text)
        cmdSupplierSave.Enabled = False
        lblSupplierEditStatus.ForeColor = Color.DimGray
        lblSupplierEditStatus.Text = "Saving..."
        Try
            Dim result As SupplierDto
            ' With no supplier selected the form creates one, otherwise it updates the selected
            ' supplier's public id.
            If _selectedSupplier Is Nothing Then
                result = Await _client.Inventory.CreateSupplierAsync(
                    name, contact, email, phone, website, terms, lead, notes, Nothing)
            Else
                ' The five Nothing arguments fill positional parameters between website and
                ' payment terms.
                result = Await _client.Inventory.UpdateSupplierAsync(
                    _selectedSupplier.PublicId, name, contact, email, phone, website,
                    Nothing, Nothing, Nothing, Nothing, Nothing,
                    terms, lead, notes, Nothing)
            End If
            lblSupplierEditStatus.ForeColor = Color.SeaGreen
            lblSupplierEditStatus.Text = "Saved."
            ' The reload rebuilds every list item, so the saved supplier is reselected only after
            ' it finishes.
            Await ReloadSuppliersAsync()
            SelectSupplierByPublicId(result.PublicId)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Save failed: " & ex.Message
        Finally
            ' Runs after success, a 402 or any other error, so the button is never left disabled.
            cmdSupplierSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdSupplierArchive_Click(sender As Object, e As EventArgs) Handles cmdSupplierArchive.Click
        If _client Is Nothing OrElse _selectedSupplier Is Nothing Then Return
        ' Any answer other than Yes cancels before any state changes.
        If MessageBox.Show(Me, "Archive '" & _selectedSupplier.Name & "'?" & vbCrLf & vbCrLf &
                           "They'll be hidden from the default list but their history stays. Tick 'Show archived' to find them again.",
                           "Archive supplier", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' The id is copied before the awaits, so the call uses the supplier that was confirmed.
        Dim pid = _selectedSupplier.PublicId
        cmdSupplierArchive.Enabled = False
        lblSupplierEditStatus.ForeColor = Color.DimGray
        lblSupplierEditStatus.Text = "Archiving..."
        Try
            Await _client.Inventory.ArchiveSupplierAsync(pid, Nothing)
            ' The archived supplier is not reselected, since the reloaded list may hide it.
            Await ReloadSuppliersAsync()
            lblSupplierEditStatus.ForeColor = Color.SeaGreen
            lblSupplierEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            cmdSupplierArchive.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdSupplierRestore_Click(sender As Object, e As EventArgs) Handles cmdSupplierRestore.Click
        If _client Is Nothing OrElse _selectedSupplier Is Nothing Then Return
        Dim pid = _selectedSupplier.PublicId
        cmdSupplierRestore.Enabled = False
        lblSupplierEditStatus.ForeColor = Color.DimGray
        lblSupplierEditStatus.Text = "Restoring..."
        Try
            Await _client.Inventory.RestoreSupplierAsync(pid, Nothing)
            Await ReloadSuppliersAsync()
            ' Reselecting after the reload keeps the restored supplier in the edit view.
            SelectSupplierByPublicId(pid)
            lblSupplierEditStatus.ForeColor = Color.SeaGreen
            lblSupplierEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            cmdSupplierRestore.Enabled = True
        End Try
    End Sub
    #End If

End Class
