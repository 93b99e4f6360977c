' Manages the supplier tab of the profile form: it loads suppliers from the online service into a
' list view, saves the edit fields as a new or updated supplier, and archives or restores the
' selected one. Each supplier action first checks that a client exists, then shows progress, calls
' the service and reloads the list through ReloadSuppliersAsync. After a save or restore, the
' affected row is selected again by its public id. A 402 response from any supplier call goes to
' HandleTierGate on the supplier list, and other errors show their message. _selectedSupplier
' decides between create and update, and it is the target of archive and restore.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile
    Inherits Form

    ' ---------------- Suppliers ----------------

    Private Async Function ReloadSuppliersAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading suppliers...")
        Try
            ' The Show archived checkbox is read on every reload, so toggling it only takes effect
            ' the next time the list is queried.
            Dim rows = Await _client.Inventory.ListSuppliersAsync(chkSuppliersShowArchived.Checked)
            ' A successful load removes any gate overlay left on the list by an earlier 402
            ' response.
            ClearGateOverlay(tabSuppliersList)
            lstSuppliers.BeginUpdate()
            lstSuppliers.Items.Clear()
            For Each s In rows
                ' Null fields become empty strings so each row fills the same columns in order:
                ' name, contact, phone, email and lead time.
                Dim it As New ListViewItem(If(s.Name, ""))
                it.SubItems.Add(If(s.ContactName, ""))
                it.SubItems.Add(If(s.Phone, ""))
                it.SubItems.Add(If(s.Email, ""))
                it.SubItems.Add(If(s.LeadTimeDays.HasValue, s.LeadTimeDays.Value.ToString(), ""))
                ' Archived suppliers stay in the list when they are included, but they are greyed
                ' out to tell them apart.
                If s.ArchivedAt.HasValue Then it.ForeColor = Color.DimGray
                ' The row keeps its DTO in Tag, so later code can read the supplier from the row
                ' without another call.
                it.Tag = s
                lstSuppliers.Items.Add(it)
            Next
            lstSuppliers.EndUpdate()
            ' With three rows returned, the status reads "3 supplier(s).".
            ShowStatus(rows.Count.ToString() & " supplier(s).", False)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' The busy state is cleared in Finally, so a failed or gated load doesn't leave the
            ' form looking busy.
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdSupplierSave_Click(sender As Object, e As EventArgs) Handles cmdSupplierSave.Click
        If _client Is Nothing Then Return
        ' The If guards against null text, and Trim makes a name of only spaces count as empty.
        Dim supplierName = If(txtSupName.Text, "").Trim()
        If supplierName.Length = 0 Then
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Name is required."
            txtSupName.Focus()
            Return
        End If

        Dim contact = NullIfBlank(txtSupContact.Text)
        Dim email = NullIfBlank(txtSupEmail.Text)
        Dim phone = NullIfBlank(txtSupPhone.Text)
        Dim website = NullIfBlank(txtSupWebsite.Text)
        Dim terms = NullIfBlank(txtSupPaymentTerms.Text)
        ' A lead time of 0 is sent as Nothing (not set), while 14 is sent as 14, so a zero lead
        ' time can't be stored from this form.
        Dim leadTime As Integer? = If(numSupLeadTime.Value > 0, New Integer?(CInt(numSupLeadTime.Value)), Nothing)
        Dim notes = NullIfBlank(txtSupNotes.Text)

        ' The button stays disabled until Finally runs, which stops a second click from sending a
        ' duplicate save.
        cmdSupplierSave.Enabled = False
        lblSupplierEditStatus.ForeColor = Color.DimGray
        lblSupplierEditStatus.Text = "Saving..."
        Try
            Dim saved As SupplierDto
            If _selectedSupplier Is Nothing Then
                saved = Await _client.Inventory.CreateSupplierAsync(
                    supplierName, contact, email, phone,
                    website, terms,
                    leadTime, notes)
            Else
                ' The address fields and account number are taken from the selected supplier
                ' rather than from edit fields, so they are sent back as they were last loaded.
                saved = Await _client.Inventory.UpdateSupplierAsync(
                    _selectedSupplier.PublicId, supplierName,
                    contact, email, phone,
                    website,
                    _selectedSupplier.AddressLine1,
                    _selectedSupplier.City,
                    _selectedSupplier.Region,
                    _selectedSupplier.PostalCode,
                    _selectedSupplier.Country,
                    terms,
                    leadTime, notes,
                    _selectedSupplier.AddressLine2,
                    _selectedSupplier.AccountNumber)
            End If
            ' The list is reloaded before selecting so that a newly created supplier has a row to
            ' select.
            Await ReloadSuppliersAsync()
            SelectSupplierByPublicId(saved.PublicId)
            lblSupplierEditStatus.ForeColor = Color.SeaGreen
            lblSupplierEditStatus.Text = "Saved."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstSuppliers, ex, "Suppliers require an active subscription.")
        Catch ex As Exception
            lblSupplierEditStatus.ForeColor = Color.Firebrick
            lblSupplierEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdSupplierSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdSupplierArchive_Click(sender As Object, e As EventArgs) Handles cmdSupplierArchive.Click
        If _client Is Nothing OrElse _selectedSupplier Is Nothing Then Return
        ' Any answer other than Yes cancels the archive.
        If MessageBox.Show(Me,
            "Archive '" & _selectedSupplier.Name & "'?" & vbCrLf & vbCrLf &
            "They'll be hidden from the default list but their history stays. " &
            "Tick 'Show archived' to find them again.",
            "Archive supplier",
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        ' The public id is captured before the awaits, because the reload can change which
        ' supplier is selected.
        Dim pid = _selectedSupplier.PublicId
        cmdSupplierArchive.Enabled = False
        lblSupplierEditStatus.ForeColor = Color.DimGray
        lblSupplierEditStatus.Text = "Archiving..."
        Try
            Await _client.Inventory.ArchiveSupplierAsync(pid)
            ' The row isn't selected again, because with Show archived unticked the archived
            ' supplier drops out of the list.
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
            Await _client.Inventory.RestoreSupplierAsync(pid)
            Await ReloadSuppliersAsync()
            ' The captured id is used here because the reload may have changed the selection.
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

    ' ---------------- Equipment ----------------

    Private Async Sub cmdRefreshEquipment_Click(sender As Object, e As EventArgs) Handles cmdRefreshEquipment.Click
        Await ReloadEquipmentAsync()
    End Sub

End Class
