' Implements a settings dialog for managing tax rates held by a remote service and the account's
' capability tags. ReloadTaxesAsync fills the list view and stores each TaxDto in its item's Tag.
' Selecting an item passes that DTO to BindTaxToForm, which sets _selectedTax. Save, archive and
' restore read _selectedTax to pick the call and the id, then reload the list and, for save and
' restore, re-select the item by PublicId. A 402 status from the service is shown as a
' plan-required notice, and capability tags are read from and written back to the client's cached
' account state.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Public Class frmSettings

    Private ReadOnly _client As SelrodexBusinessClient
    ''' <summary>
    ''' Nothing means the editor is in "new tax" mode, so Save creates a tax instead of updating
    ''' one.
    ''' </summary>
    Private _selectedTax As TaxDto
    ''' <summary>
    ''' Set to True only while BindTaxToForm writes the controls, and reset in its Finally block
    ''' even if a write throws.
    ''' </summary>
    Private _suppressTaxFormEvents As Boolean = False
    ''' <summary>
    ''' Makes the tax list load only on the first Shown of this form instance.
    ''' </summary>
    Private _initialLoadDone As Boolean = False

    Public Sub New(client As SelrodexBusinessClient)
        InitializeComponent()
        If client Is Nothing Then Throw New ArgumentNullException(NameOf(client))
        _client = client
    End Sub

    Private Sub cmdSettingsClose_Click(sender As Object, e As EventArgs) Handles cmdSettingsClose.Click
        ' The caller always gets OK, whether or not anything was saved.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ' ─── Taxes tab ────────────────────────────────────────────────────────

    Private Sub lstTaxes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTaxes.SelectedIndexChanged
        ' A ListView also raises this event when an item is deselected, so moving between items
        ' briefly binds Nothing before binding the new item.
        If lstTaxes.SelectedItems.Count = 0 Then
            BindTaxToForm(Nothing)
            Return
        End If
        ' If the Tag is not a TaxDto, TryCast yields Nothing and the form falls back to "new tax"
        ' mode.
        BindTaxToForm(TryCast(lstTaxes.SelectedItems(0).Tag, TaxDto))
    End Sub

    Private Sub cmdAddTax_Click(sender As Object, e As EventArgs) Handles cmdAddTax.Click
        ' Clear the list selection and seed an "add new" form.
        lstTaxes.SelectedItems.Clear()
        ' Bound explicitly because clearing an empty selection raises no event.
        BindTaxToForm(Nothing)
        txtTaxName.Focus()
    End Sub

    Private Sub BindTaxToForm(t As TaxDto)
        _selectedTax = t
        _suppressTaxFormEvents = True
        Try
            If t Is Nothing Then
                grpTaxEdit.Text = "New tax"
                txtTaxName.Text = ""
                numTaxRate.Value = 0
                txtTaxCountry.Text = ""
                txtTaxNotes.Text = ""
                lblTaxEditStatus.Text = ""
                cmdTaxSave.Visible = True
                cmdTaxArchive.Visible = False
                cmdTaxRestore.Visible = False
            Else
                grpTaxEdit.Text = If(t.IsArchived, "Edit tax (archived)", "Edit tax")
                txtTaxName.Text = If(t.Name, "")
                ' Clamps to the control's range so assigning Value cannot throw; with a Maximum of
                ' 100, a rate of 150 shows as 100, and saving would then send 100.
                Dim r As Decimal = t.Rate
                If r < numTaxRate.Minimum Then r = numTaxRate.Minimum
                If r > numTaxRate.Maximum Then r = numTaxRate.Maximum
                numTaxRate.Value = r
                txtTaxCountry.Text = If(t.Country, "")
                txtTaxNotes.Text = If(t.Notes, "")
                lblTaxEditStatus.Text = ""
                cmdTaxSave.Visible = True
                ' Exactly one of Archive and Restore is shown, chosen by IsArchived.
                cmdTaxArchive.Visible = Not t.IsArchived
                cmdTaxRestore.Visible = t.IsArchived
            End If
        Finally
            _suppressTaxFormEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' The reload creates new DTOs, so the item is found by PublicId rather than by reference.
    ''' Selecting it raises SelectedIndexChanged, which rebinds the form to the fresh DTO. Null or
    ''' empty ids do nothing, and only the first match is selected.
    ''' </summary>
    Private Sub SelectTaxByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each it As ListViewItem In lstTaxes.Items
            Dim t = TryCast(it.Tag, TaxDto)
            If t IsNot Nothing AndAlso t.PublicId = publicId Then
                it.Selected = True
                it.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

    Private Async Sub cmdTaxSave_Click(sender As Object, e As EventArgs) Handles cmdTaxSave.Click
        If _client Is Nothing Then Return
        ' A blank name is rejected before any request is sent.
        Dim name = If(txtTaxName.Text, "").Trim()
        If name.Length = 0 Then
            lblTaxEditStatus.ForeColor = Color.Firebrick
            lblTaxEditStatus.Text = "Name is required."
            txtTaxName.Focus()
            Return
        End If
        Dim rate = numTaxRate.Value
        ' Blank country and notes are sent as Nothing; other values are trimmed.
        Dim country As String = NullIfBlank(txtTaxCountry.Text)
        Dim notes As String = NullIfBlank(txtTaxNotes.Text)
        ' Disabled during the await so repeated clicks cannot send duplicate requests.
        cmdTaxSave.Enabled = False
        lblTaxEditStatus.ForeColor = Color.DimGray
        lblTaxEditStatus.Text = "Saving..."
        Try
            Dim saved As TaxDto
            If _selectedTax Is Nothing Then
                saved = Await _client.Taxes.CreateAsync(name, rate, country, notes)
            Else
                saved = Await _client.Taxes.UpdateAsync(_selectedTax.PublicId, name, rate, country, notes)
            End If
            Await ReloadTaxesAsync()
            ' Must come before the status text is set, because the rebind it triggers clears
            ' lblTaxEditStatus.
            SelectTaxByPublicId(saved.PublicId)
            lblTaxEditStatus.ForeColor = Color.SeaGreen
            lblTaxEditStatus.Text = "Saved."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            lblTaxEditStatus.Text = ""
            MessageBox.Show(Me, "Taxes are part of the Business plan.",
                            "Business plan required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            lblTaxEditStatus.ForeColor = Color.Firebrick
            lblTaxEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdTaxSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdTaxArchive_Click(sender As Object, e As EventArgs) Handles cmdTaxArchive.Click
        If _client Is Nothing OrElse _selectedTax Is Nothing Then Return
        ' Any answer other than Yes cancels without a request.
        If MessageBox.Show(Me,
                "Archive '" & _selectedTax.Name & "'?" & vbCrLf & vbCrLf &
                "Clients already assigned to this tax keep their assignments, but it'll disappear from the picker on the Clients tab." & vbCrLf &
                "Tick 'Show archived' to find it again.",
                "Archive tax", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' The id is captured before awaiting, because selection events during the reload can
        ' replace _selectedTax.
        Dim id = _selectedTax.PublicId
        cmdTaxArchive.Enabled = False
        lblTaxEditStatus.ForeColor = Color.DimGray
        lblTaxEditStatus.Text = "Archiving..."
        Try
            Await _client.Taxes.ArchiveAsync(id)
            ' Unlike save and restore, no item is re-selected afterwards, so the "Archived." text
            ' stays visible.
            Await ReloadTaxesAsync()
            lblTaxEditStatus.ForeColor = Color.SeaGreen
            lblTaxEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            lblTaxEditStatus.Text = ""
            MessageBox.Show(Me, "Taxes are part of the Business plan.",
                            "Business plan required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            lblTaxEditStatus.ForeColor = Color.Firebrick
            lblTaxEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            cmdTaxArchive.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdTaxRestore_Click(sender As Object, e As EventArgs) Handles cmdTaxRestore.Click
        If _client Is Nothing OrElse _selectedTax Is Nothing Then Return
        ' The id is captured before the awaits for the same reason as in archive.
        Dim id = _selectedTax.PublicId
        cmdTaxRestore.Enabled = False
        lblTaxEditStatus.ForeColor = Color.DimGray
        lblTaxEditStatus.Text = "Restoring..."
        Try
            Await _client.Taxes.RestoreAsync(id)
            Await ReloadTaxesAsync()
            ' Re-selecting rebinds the form to the restored DTO, so the Archive button reappears.
            SelectTaxByPublicId(id)
            lblTaxEditStatus.ForeColor = Color.SeaGreen
            lblTaxEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            lblTaxEditStatus.Text = ""
            MessageBox.Show(Me, "Taxes are part of the Business plan.",
                            "Business plan required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            lblTaxEditStatus.ForeColor = Color.Firebrick
            lblTaxEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            cmdTaxRestore.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' "  FR " becomes "FR", and "   " or Nothing becomes Nothing.
    ''' </summary>
    Private Shared Function NullIfBlank(s As String) As String
        If String.IsNullOrWhiteSpace(s) Then Return Nothing
        Return s.Trim()
    End Function

    ' ─── Capability tags ────────────────────────────────────────────────

    Private Sub LoadCapabilities()
        ' Reads only the client's cached state; no request is made.
        If _client Is Nothing OrElse _client.State Is Nothing Then
            txtCaps.Text = ""
            Return
        End If
        Dim acct = _client.State.Account
        If acct Is Nothing OrElse acct.CapabilityTags Is Nothing OrElse acct.CapabilityTags.Count = 0 Then
            txtCaps.Text = ""
        Else
            ' Joined with ", ", which cmdSaveCaps_Click splits back into tags.
            txtCaps.Text = String.Join(", ", acct.CapabilityTags)
        End If
    End Sub

    Private Async Sub cmdSaveCaps_Click(sender As Object, e As EventArgs) Handles cmdSaveCaps.Click
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return
        Dim raw = If(txtCaps.Text, "")
        ' "VAT; vat, Audit ,," splits into "VAT", " vat", " Audit " and " ". After trimming and
        ' lowercasing, the duplicate "vat" and the empty part are dropped, leaving vat and audit.
        Dim parts = raw.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim cleaned As New List(Of String)
        For Each p In parts
            Dim t = p.Trim().ToLowerInvariant()
            If t.Length = 0 Then Continue For
            If Not cleaned.Contains(t) Then cleaned.Add(t)
            ' Stops at 20 unique tags, and later parts are ignored without notice.
            If cleaned.Count >= 20 Then Exit For
        Next
        cmdSaveCaps.Enabled = False
        lblCapsStatus.ForeColor = Color.DimGray
        lblCapsStatus.Text = "Saving..."
        Try
            Dim r = Await _client.Profile.SetCapabilitiesAsync(cleaned)
            ' The tags returned by the service replace what the user typed.
            txtCaps.Text = String.Join(", ", r.Tags)
            ' Updating the cached account makes LoadCapabilities show the saved tags the next time
            ' the form is shown.
            If _client.State.Account IsNot Nothing Then _client.State.Account.CapabilityTags = r.Tags
            lblCapsStatus.ForeColor = Color.SeaGreen
            ' One tag gives "Saved 1 tag." and three give "Saved 3 tags.".
            lblCapsStatus.Text = "Saved " & r.Tags.Count & " tag" & If(r.Tags.Count = 1, ".", "s.")
        Catch ex As Exception
            lblCapsStatus.ForeColor = Color.Firebrick
            lblCapsStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdSaveCaps.Enabled = True
        End Try
    End Sub

    ' ─── Load on open ───────────────────────────────────────────────────

    Private Async Sub frmSettings_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Capabilities are refreshed on every Shown, but taxes only on the first.
        LoadCapabilities()
        If _initialLoadDone Then Return
        _initialLoadDone = True
        Await ReloadTaxesAsync()
    End Sub

    ' ─── Loader ────────────────────────────────────────────────────────

    Private Async Sub cmdRefreshTaxes_Click(sender As Object, e As EventArgs) Handles cmdRefreshTaxes.Click
        Await ReloadTaxesAsync()
    End Sub

    Private Async Sub chkTaxesShowArchived_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chkTaxesShowArchived.CheckedChanged
        ' Reloads with the new archived filter, which is read inside ReloadTaxesAsync.
        Await ReloadTaxesAsync()
    End Sub

    Private Async Function ReloadTaxesAsync() As Task
        If _client Is Nothing Then Return
        cmdRefreshTaxes.Enabled = False
        Try
            ' The checkbox state is passed as the list call's flag; the returned items then
            ' replace the whole list.
            Dim r = Await _client.Taxes.ListAsync(chkTaxesShowArchived.Checked)
            lstTaxes.BeginUpdate()
            lstTaxes.Items.Clear()
            For Each t In r
                Dim lvi As New ListViewItem(If(t.Name, ""))
                ' "0.##" keeps at most two decimals and drops trailing zeros: 20 gives "20" and
                ' 8.333 gives "8.33".
                lvi.SubItems.Add(t.Rate.ToString("0.##"))
                lvi.SubItems.Add(If(t.Country, ""))
                If t.IsArchived Then lvi.ForeColor = Color.DimGray
                ' The selection handler reads the DTO back from the Tag.
                lvi.Tag = t
                lstTaxes.Items.Add(lvi)
            Next
            lstTaxes.EndUpdate()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ' Every tax action awaits this method, so a 402 here can show this notice in addition
            ' to the caller's own handling.
            MessageBox.Show(Me, "Taxes are part of the Business plan. Upgrade to manage tax rates per client.",
                            "Business plan required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(Me, "Load failed: " & ex.Message, "Taxes", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            cmdRefreshTaxes.Enabled = True
        End Try
    End Function

End Class
