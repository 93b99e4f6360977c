' Collects the details of a marketplace quote request, checks them, and either creates a new
' request or updates an existing one through the business client. In edit mode, when
' EditingPublicId is set, the Files and NDA groups are hidden and the form calls UpdateAsync.
' Otherwise it fetches the current posting terms, requires the user to accept them, calls
' CreateAsync, and then uploads the NDA and the queued files against the new request's PublicId.
' _queuedFiles and the lstFiles rows are kept as parallel lists in the same index order, so every
' add and remove must touch both.
Imports System.IO
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Public Class frmPostQuoteRequest

    ''' <summary>
    ''' Shared size cap of 50 MiB (52,428,800 bytes) for the NDA and for each queued file; the
    ''' messages shown to the user say "50 MB" to match.
    ''' </summary>
    Private Const MaxFileBytes As Long = 50L * 1024 * 1024

    ''' <summary>
    ''' May stay Nothing after the parameterless constructor; cmdPost_Click fetches a client from
    ''' the integration bridge on first use.
    ''' </summary>
    Private _client As SelrodexBusinessClient
    ''' <summary>
    ''' Full path of the chosen NDA document; cleared whenever the NDA checkbox is unticked.
    ''' </summary>
    Private _ndaFile As String
    ''' <summary>
    ''' Full paths of the files to upload, kept in the same order as the lstFiles rows.
    ''' </summary>
    Private _queuedFiles As New List(Of String)
    ''' <summary>
    ''' Holds the path only when the checkbox itself added the file, so unticking never removes a
    ''' file the user queued by hand.
    ''' </summary>
    Private _includedProjectPath As String = ""  ' non-empty when current project is in the queue

    ' Edit mode: when set, the form updates the existing request instead of posting a new one.
    Public Property EditingPublicId As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Used by callers that already hold a signed-in client, which skips the bridge lookup on post.
    ''' </summary>
    Public Sub New(client As SelrodexBusinessClient)
        InitializeComponent()
        _client = client
    End Sub

    ''' <summary>
    ''' Pre-populate from a caller with a ready-to-go payload. The user
    ''' still gets to edit before posting.
    ''' </summary>
    Public Sub Prefill(Optional title As String = Nothing,
                       Optional description As String = Nothing,
                       Optional capabilityTags As String = Nothing,
                       Optional filesToAttach As IEnumerable(Of String) = Nothing)
        ' Blank arguments leave the designer defaults in place rather than clearing a field.
        If Not String.IsNullOrWhiteSpace(title) Then txtTitle.Text = title
        If Not String.IsNullOrWhiteSpace(description) Then txtDesc.Text = description
        If Not String.IsNullOrWhiteSpace(capabilityTags) Then txtTags.Text = capabilityTags
        If filesToAttach IsNot Nothing Then
            For Each p In filesToAttach
                ' Each path goes through the same size and duplicate checks as a file picked by
                ' the user.
                AddFileToQueue(p)
            Next
        End If
    End Sub

    ''' <summary>Load an existing quote request DTO into the form so the
    ''' user can edit it.</summary>
    Public Sub PrefillFromRequest(req As Selrodex.Business.Client.Models.QuoteRequestDto)
        ' A Nothing request leaves every field untouched.
        If req Is Nothing Then Return
        txtTitle.Text = If(req.Title, "")
        txtDesc.Text = If(req.Description, "")
        ' Tags are joined with ", " so the result parses back into the same list with ParseTags.
        txtTags.Text = If(req.CapabilityTags IsNot Nothing, String.Join(", ", req.CapabilityTags), "")
        txtCurrency.Text = If(String.IsNullOrEmpty(req.Currency), "AUD", req.Currency)
        ' Cents are shown as dollars in invariant culture, so ParseDollars reads them back
        ' exactly; for example 12345 cents shows as "123.45".
        txtBudgetMin.Text = If(req.BudgetMinCents Is Nothing, "", (CDec(req.BudgetMinCents) / 100D).ToString(System.Globalization.CultureInfo.InvariantCulture))
        txtBudgetMax.Text = If(req.BudgetMaxCents Is Nothing, "", (CDec(req.BudgetMaxCents) / 100D).ToString(System.Globalization.CultureInfo.InvariantCulture))
        txtCountry.Text = If(req.LocationCountry, "")
        txtRegion.Text = If(req.LocationRegion, "")
        txtState.Text = If(req.LocationState, "")
        txtPostcode.Text = If(req.LocationPostcode, "")
        ' Delivery details: load stored values, but leave fields blank when
        ' nothing is stored so the user fills them now on edit.
        txtAddressLine.Text = If(req.LocationAddressLine, "")
        ' The stored text is compared trimmed and lower-cased, and the combo indexes match the
        ' mapping in cmdPost_Click: 0 is residential and 1 is commercial. Any other value leaves
        ' no selection, so the post checks force the user to choose.
        Dim addrType = If(req.DeliveryAddressType, "").Trim().ToLowerInvariant()
        Select Case addrType
            Case "residential"
                cmbAddressType.SelectedIndex = 0
            Case "commercial"
                cmbAddressType.SelectedIndex = 1
            Case Else
                cmbAddressType.SelectedIndex = -1
        End Select
        If req.DeliveryForkliftOnSite.HasValue Then
            ' Index 0 means a forklift is on site (True) and index 1 means none; no stored value
            ' leaves the combo empty so it must be answered.
            cmbForklift.SelectedIndex = If(req.DeliveryForkliftOnSite.Value, 0, 1)
        Else
            cmbForklift.SelectedIndex = -1
        End If
        txtDeliveryNotes.Text = If(req.DeliveryNotes, "")
        If req.DeadlineAt.HasValue Then
            chkUseDeadline.Checked = True
            ' Deadlines are stored in UTC and shown in local time here; cmdPost_Click converts
            ' them back with ToUniversalTime.
            dtpDeadline.Value = req.DeadlineAt.Value.ToLocalTime()
        Else
            chkUseDeadline.Checked = False
        End If
        ' Only the flag is loaded; in edit mode the NDA group is hidden, so no document is picked.
        chkNdaRequired.Checked = req.NdaRequired
    End Sub

    Private Sub frmPostQuoteRequest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Applies the shared header styling before the mode-specific text below overwrites the
        ' header label.
        BusinessFormChrome.ApplyChrome(Me, pnlHeader, lblHeaderText)
        If Not String.IsNullOrEmpty(EditingPublicId) Then
            Me.Text = "Edit quote request"
            lblHeaderText.Text = "Edit the quote request. Fabricators with active bids will see the change."
            cmdPost.Text = "Save changes"
            ' Files / NDA groups are not part of the edit API.
            grpFiles.Visible = False
            grpNda.Visible = False
            ' Re-anchor the Post button next to whatever's visible.
            Me.Height = pnlHeader.Height + grpFiles.Top + 90
            cmdPost.Top = grpFiles.Top + 10
            lblStatus.Top = grpFiles.Top + 17
        Else
            ' The include-project checkbox applies only to new posts, because files cannot be
            ' attached on edit.
            RefreshCurrentProjectCheckbox()
        End If
    End Sub

    Private Sub RefreshCurrentProjectCheckbox()
        ' With no current project available the checkbox is hidden, so the user cannot tick it.
        Dim info = CurrentProjectBridge.GetInfo()
        If info Is Nothing Then
            chkIncludeCurrentProject.Visible = False
            Return
        End If
        Dim label As String
        ' The label warns that a save will happen when the project has no file path or has unsaved
        ' changes; the CheckedChanged handler does that save.
        If String.IsNullOrEmpty(info.FilePath) Then
            Dim nm = If(String.IsNullOrEmpty(info.DisplayName), "(unsaved)", info.DisplayName)
            label = "Include current project: " & nm & " (will save first)"
        ElseIf info.IsDirty Then
            label = "Include current project: " & info.DisplayName & " (unsaved changes - will save first)"
        Else
            label = "Include current project: " & info.DisplayName
        End If
        chkIncludeCurrentProject.Text = label
        chkIncludeCurrentProject.Visible = True
    End Sub

    Private Sub chkIncludeCurrentProject_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeCurrentProject.CheckedChanged
        ' Setting Checked to False inside this handler raises it again through the unchecked
        ' branch. At those points _includedProjectPath is still empty, so that pass removes
        ' nothing.
        If chkIncludeCurrentProject.Checked Then
            ' Make sure the project is saved before we add it. An empty
            ' path from the bridge means it was not saved.
            Dim info = CurrentProjectBridge.GetInfo()
            If info Is Nothing Then
                chkIncludeCurrentProject.Checked = False
                Return
            End If
            Dim path = If(info.FilePath, "")
            ' An unsaved or dirty project is saved through the bridge first, so the file that gets
            ' uploaded matches what is open.
            If String.IsNullOrEmpty(path) OrElse info.IsDirty Then
                path = CurrentProjectBridge.PromptSave()
                If String.IsNullOrEmpty(path) Then
                    chkIncludeCurrentProject.Checked = False
                    ShowStatus("Project not saved; not included.", False)
                    Return
                End If
            End If
            ' Checks that the path really exists, whether it came from the bridge or from the save
            ' prompt, before it is queued.
            If Not File.Exists(path) Then
                chkIncludeCurrentProject.Checked = False
                ShowStatus("Could not find the saved project file. Not included.", True)
                Return
            End If
            ' AddFileToQueue may skip the file because it is too large or already queued.
            ' Comparing counts records the path only when it was really added.
            Dim countBefore = _queuedFiles.Count
            AddFileToQueue(path)
            If _queuedFiles.Count > countBefore Then _includedProjectPath = path
            ' Refreshes the label, which no longer shows "will save first" once the project has
            ' been saved.
            RefreshCurrentProjectCheckbox()
        Else
            ' Unchecked: drop the project from the queue if it's still there.
            If Not String.IsNullOrEmpty(_includedProjectPath) Then
                RemoveFromQueueByPath(_includedProjectPath)
                _includedProjectPath = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the first match found, scanning from the end and ignoring case; AddFileToQueue
    ''' blocks duplicates, so there is at most one match. The same index is removed from lstFiles to
    ''' keep the two lists aligned.
    ''' </summary>
    Private Sub RemoveFromQueueByPath(path As String)
        For i = _queuedFiles.Count - 1 To 0 Step -1
            If String.Equals(_queuedFiles(i), path, StringComparison.OrdinalIgnoreCase) Then
                _queuedFiles.RemoveAt(i)
                If i < lstFiles.Items.Count Then lstFiles.Items.RemoveAt(i)
                Return
            End If
        Next
    End Sub

    Private Sub chkNdaRequired_CheckedChanged(sender As Object, e As EventArgs) Handles chkNdaRequired.CheckedChanged
        ' The path box and Browse button are usable only while an NDA is required.
        txtNdaPath.Enabled = chkNdaRequired.Checked
        cmdBrowseNda.Enabled = chkNdaRequired.Checked
        If Not chkNdaRequired.Checked Then
            ' Unticking discards the chosen document, so ticking again means browsing again.
            _ndaFile = Nothing
            txtNdaPath.Text = ""
        End If
    End Sub

    Private Sub chkUseDeadline_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDeadline.CheckedChanged
        dtpDeadline.Enabled = chkUseDeadline.Checked
    End Sub

    Private Sub cmdBrowseNda_Click(sender As Object, e As EventArgs) Handles cmdBrowseNda.Click
        Using ofd As New OpenFileDialog()
            ofd.Title = "Choose NDA document"
            ofd.Filter = "Documents (*.pdf;*.doc;*.docx;*.txt)|*.pdf;*.doc;*.docx;*.txt|All files (*.*)|*.*"
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                Dim fi As New FileInfo(ofd.FileName)
                ' Too-large NDA files are rejected with a dialog, and any earlier choice stays in
                ' place.
                If fi.Length > MaxFileBytes Then
                    MessageBox.Show(Me, "NDA file exceeds 50 MB. Choose a smaller file.", "Too large", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                _ndaFile = ofd.FileName
                txtNdaPath.Text = ofd.FileName
            End If
        End Using
    End Sub

    Private Sub cmdAddFile_Click(sender As Object, e As EventArgs) Handles cmdAddFile.Click
        Using ofd As New OpenFileDialog()
            ofd.Title = "Add project files"
            ofd.Filter = "All files (*.*)|*.*"
            ofd.Multiselect = True
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                For Each f In ofd.FileNames
                    AddFileToQueue(f)
                Next
            End If
        End Using
    End Sub

    Private Sub cmdRemoveFile_Click(sender As Object, e As EventArgs) Handles cmdRemoveFile.Click
        ' Works from the last selected entry down, so each removal leaves the lower indices still
        ' pointing at the same rows in both lists.
        For i = lstFiles.SelectedIndices.Count - 1 To 0 Step -1
            Dim idx = lstFiles.SelectedIndices(i)
            _queuedFiles.RemoveAt(idx)
            lstFiles.Items.RemoveAt(idx)
        Next
    End Sub

    Private Sub AddFileToQueue(path As String)
        ' Blank or missing paths are ignored silently; only oversized files give a status message.
        If String.IsNullOrWhiteSpace(path) OrElse Not File.Exists(path) Then Return
        Dim fi As New FileInfo(path)
        If fi.Length > MaxFileBytes Then
            ShowStatus("Skipped " & fi.Name & " (over 50 MB).", True)
            Return
        End If
        ' Duplicates are found by comparing full paths, ignoring case, so the same file picked
        ' twice is queued once.
        If _queuedFiles.Any(Function(p) String.Equals(p, path, StringComparison.OrdinalIgnoreCase)) Then Return
        _queuedFiles.Add(path)
        Dim item As New ListViewItem(fi.Name)
        ' The second column shows the size formatted by FormatBytes, and the tooltip shows the
        ' full path.
        item.SubItems.Add(FormatBytes(fi.Length))
        item.ToolTipText = fi.FullName
        lstFiles.Items.Add(item)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Cancel tells the caller nothing was posted or saved.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Return
                ' Don't "click" posting a multi-line textbox; let the editor
                ' handle Enter. On any other control, primary action = Post.
                Dim ac = Me.ActiveControl
                ' Enter in a multi-line box such as the description still inserts a line break.
                If TypeOf ac Is TextBox AndAlso CType(ac, TextBox).Multiline Then
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
                ' Returning True swallows the key even while posting is disabled, so Enter cannot
                ' start a second post while one is in flight.
                If cmdPost.Enabled Then cmdPost_Click(Me, EventArgs.Empty)
                Return True
            Case Keys.Escape
                ' Escape closes only when Close is enabled, so it cannot cancel the form in the
                ' middle of a post.
                If cmdClose.Enabled Then cmdClose_Click(Me, EventArgs.Empty)
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Locks the actions that could start a second post, close the form or change the file queue
    ''' while an await is pending; the key handling checks the same Enabled flags.
    ''' </summary>
    Private Sub SetBusy(busy As Boolean)
        cmdPost.Enabled = Not busy
        cmdClose.Enabled = Not busy
        cmdAddFile.Enabled = Not busy
        cmdRemoveFile.Enabled = Not busy
        chkIncludeCurrentProject.Enabled = Not busy
    End Sub

    ''' <summary>Modal "terms must be agreed before posting" dialog:
    ''' scrollable terms, checkbox to tick, post button disabled until
    ''' ticked. Returns True if user agreed, False on cancel/close.</summary>
    Private Function ShowTermsAgreement(terms As MarketplacePostingTermsDto) As Boolean
        ' With no terms there is nothing to agree to, so this counts as a refusal and posting
        ' stops.
        If terms Is Nothing Then Return False
        Using dlg As New Form()
            dlg.Text = If(String.IsNullOrEmpty(terms.Title),
                          "Marketplace Terms",
                          terms.Title)
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ShowInTaskbar = False
            dlg.ClientSize = New Size(560, 520)

            Dim verLabel As New Label() With {
                .Text = "Version " & terms.Version,
                .AutoSize = True,
                .Left = 12,
                .Top = 12,
                .ForeColor = Color.Gray
            }

            ' Markdown body shown as plain text in a read-only multiline
            ' textbox with word wrap and a vertical scroll bar.
            Dim body As New TextBox() With {
                .Multiline = True,
                .ReadOnly = True,
                .ScrollBars = ScrollBars.Vertical,
                .WordWrap = True,
                .Left = 12,
                .Top = 36,
                .Width = 536,
                .Height = 384,
                .BackColor = Color.White,
                .TabStop = False,
                .Text = CleanTermsForDisplay(terms.BodyMarkdown)
            }
            ' Places the caret at the start so the dialog opens at the top of the terms.
            body.Select(0, 0)

            Dim agree As New CheckBox() With {
                .Text = "I have read and agree to the Terms for Posting a Job on the SELRODEX Marketplace.",
                .Left = 12,
                .Top = 428,
                .Width = 536,
                .Height = 40
            }

            ' The doubled ampersand shows a literal "&" instead of marking an access key. The
            ' button starts disabled, so Enter through AcceptButton does nothing until the box is
            ' ticked.
            Dim okBtn As New Button() With {
                .Text = "Agree && post",
                .DialogResult = DialogResult.OK,
                .Left = 352,
                .Top = 480,
                .Width = 116,
                .Height = 30,
                .Enabled = False
            }
            Dim cancelBtn As New Button() With {
                .Text = "Cancel",
                .DialogResult = DialogResult.Cancel,
                .Left = 476,
                .Top = 480,
                .Width = 72,
                .Height = 30
            }

            ' Ties the button to the checkbox, so unticking disables it again.
            AddHandler agree.CheckedChanged, Sub() okBtn.Enabled = agree.Checked

            dlg.Controls.AddRange(New Control() {verLabel, body, agree, okBtn, cancelBtn})
            dlg.AcceptButton = okBtn
            dlg.CancelButton = cancelBtn

            ' Closing the dialog with the title-bar button or Cancel returns a result other than
            ' OK, so it counts as not agreed.
            Return dlg.ShowDialog(Me) = DialogResult.OK
        End Using
    End Function

    ''' <summary>The body markdown uses **heading** lines. Strip the
    ''' asterisks for display so users don't see "**1. ...**".</summary>
    Private Shared Function CleanTermsForDisplay(body As String) As String
        If String.IsNullOrEmpty(body) Then Return String.Empty
        ' Every "**" is removed, wherever it appears in the text.
        Return body.Replace("**", "")
    End Function

    ''' <summary>
    ''' Turns dollar text into whole cents using invariant culture; blank, unparsable or negative
    ''' input gives Nothing. NumberStyles.Number accepts thousands separators, so "1,234.50" becomes
    ''' 123450. Math.Round rounds halves to even, so "12.345" becomes 1234.5 and then 1234 cents.
    ''' </summary>
    Private Shared Function ParseDollars(text As String) As Long?
        Dim t = (If(text, "")).Trim()
        If t.Length = 0 Then Return Nothing
        Dim d As Decimal
        If Not Decimal.TryParse(t,
                                Globalization.NumberStyles.Number,
                                Globalization.CultureInfo.InvariantCulture,
                                d) Then Return Nothing
        If d < 0D Then Return Nothing
        Return CLng(Math.Round(d * 100D))
    End Function

    Private Shared Function ParseTags(text As String) As List(Of String)
        ' Commas and semicolons both split tags; for example "Steel; Welding, steel ,, Laser"
        ' gives steel, welding, laser.
        Dim parts = If(text, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim result As New List(Of String)
        For Each p In parts
            Dim t = p.Trim().ToLowerInvariant()
            If t.Length = 0 Then Continue For
            If Not result.Contains(t) Then result.Add(t)
            ' Stops after 20 distinct tags; any later tags are dropped.
            If result.Count >= 20 Then Exit For
        Next
        Return result
    End Function

    Private Shared Function GuessMime(filePath As String) As String
        ' The extension is matched in lower case, and unknown extensions fall back to the generic
        ' binary type.
        Dim ext = If(Path.GetExtension(filePath), "").ToLowerInvariant()
        Select Case ext
            Case ".pdf" : Return "application/pdf"
            Case ".doc" : Return "application/msword"
            Case ".docx" : Return "application/vnd.openxmlformats-officedocument.wordprocessingml.document"
            Case ".txt" : Return "text/plain"
            Case ".png" : Return "image/png"
            Case ".jpg", ".jpeg" : Return "image/jpeg"
            Case ".gif" : Return "image/gif"
            Case ".svg" : Return "image/svg+xml"
            Case ".dxf" : Return "application/dxf"
            Case ".dwg" : Return "application/acad"
            Case ".stl" : Return "model/stl"
            Case ".step", ".stp" : Return "application/step"
            Case ".iges", ".igs" : Return "application/iges"
            Case ".zip" : Return "application/zip"
            Case Else : Return "application/octet-stream"
        End Select
    End Function

    ''' <summary>
    ''' The "/" operator divides as Double, so 1536 bytes shows as "1.5 KB" and 5,242,880 bytes as
    ''' "5.0 MB".
    ''' </summary>
    Private Shared Function FormatBytes(bytes As Long) As String
        If bytes < 1024 Then Return bytes & " B"
        If bytes < 1024 * 1024 Then Return (bytes / 1024).ToString("0.0") & " KB"
        Return (bytes / (1024.0 * 1024.0)).ToString("0.0") & " MB"
    End Function

    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        ' Errors show in red, and progress or information shows in grey.
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    Private Async Sub cmdPost_Click(sender As Object, e As EventArgs) Handles cmdPost.Click
        ' With no client from the constructor, the integration bridge supplies one; a missing or
        ' signed-out client stops before any checks run.
        If _client Is Nothing Then _client = SelrodexBusinessIntegrationBridge.GetClient()
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then
            ShowStatus("Not signed in.", True) : Return
        End If

        ' Required fields
        Dim title = txtTitle.Text.Trim()
        Dim description = txtDesc.Text.Trim()
        If String.IsNullOrEmpty(title) Then ShowStatus("Title is required.", True) : txtTitle.Focus() : Return
        If String.IsNullOrEmpty(description) Then ShowStatus("Description is required.", True) : txtDesc.Focus() : Return

        ' Budget validation
        Dim budgetMinCents = ParseDollars(txtBudgetMin.Text)
        Dim budgetMaxCents = ParseDollars(txtBudgetMax.Text)
        ' Text that was typed but failed to parse is reported, while an empty box is allowed and
        ' means no bound.
        If txtBudgetMin.Text.Trim().Length > 0 AndAlso budgetMinCents Is Nothing Then
            ShowStatus("Budget min must be a positive number.", True) : Return
        End If
        If txtBudgetMax.Text.Trim().Length > 0 AndAlso budgetMaxCents Is Nothing Then
            ShowStatus("Budget max must be a positive number.", True) : Return
        End If
        ' Checks the order only when both bounds were entered; min 500 and max 200 fails.
        If budgetMinCents IsNot Nothing AndAlso budgetMaxCents IsNot Nothing AndAlso budgetMaxCents < budgetMinCents Then
            ShowStatus("Budget max must be >= min.", True) : Return
        End If

        ' An NDA document is needed only when creating, because edit mode never uploads one.
        If String.IsNullOrEmpty(EditingPublicId) AndAlso chkNdaRequired.Checked AndAlso String.IsNullOrEmpty(_ndaFile) Then
            ShowStatus("Choose an NDA document or untick the NDA requirement.", True) : Return
        End If

        Dim country = txtCountry.Text.Trim().ToUpperInvariant()
        ' Country is optional, but if given it must be exactly two characters after trimming; it
        ' is sent only in that case.
        If country.Length <> 0 AndAlso country.Length <> 2 Then
            ShowStatus("Country must be a 2-letter ISO code (e.g. AU).", True) : Return
        End If

        ' Location: region (city / suburb), state / province and postcode
        ' are mandatory.
        Dim region = txtRegion.Text.Trim()
        Dim state = txtState.Text.Trim()
        Dim postcode = txtPostcode.Text.Trim()
        If region.Length = 0 Then
            ShowStatus("Region / city is required.", True) : Return
        End If
        If state.Length = 0 Then
            ShowStatus("State / province is required (e.g. QLD).", True) : Return
        End If
        If postcode.Length = 0 Then
            ShowStatus("Postcode is required.", True) : Return
        End If

        ' Delivery details are always required too - fabricators need them in
        ' order to price delivery / access.
        If cmbAddressType.SelectedIndex < 0 Then
            ShowStatus("Select the delivery address type (residential or commercial).", True)
            cmbAddressType.Focus()
            Return
        End If
        If cmbForklift.SelectedIndex < 0 Then
            ShowStatus("Select whether there is a forklift on site (yes or no).", True)
            cmbForklift.Focus()
            Return
        End If
        ' Maps the combo indexes the same way PrefillFromRequest does: index 0 is residential, and
        ' index 0 of the forklift box means a forklift is on site.
        Dim addressType = If(cmbAddressType.SelectedIndex = 0, "residential", "commercial")
        Dim forkliftOnSite As Boolean? = (cmbForklift.SelectedIndex = 0)
        Dim addressLine As String = Nothing
        Dim addrInput = txtAddressLine.Text.Trim()
        ' Blank address lines and notes are sent as Nothing rather than as empty strings.
        If addrInput.Length > 0 Then addressLine = addrInput
        Dim deliveryNotes As String = Nothing
        Dim notesInput = txtDeliveryNotes.Text.Trim()
        If notesInput.Length > 0 Then deliveryNotes = notesInput

        Dim tags = ParseTags(txtTags.Text)

        Dim deadlineUtc As DateTime? = Nothing
        If chkUseDeadline.Checked Then
            deadlineUtc = dtpDeadline.Value.ToUniversalTime()
        End If

        ' Fetch the active marketplace terms so the request records which
        ' version the user agreed to, and block posting until they accept.
        Dim termsVersion As String = Nothing
        ' Terms are fetched and accepted only for new posts, and the accepted Version goes to
        ' CreateAsync. On success the form stays busy and carries straight on to the create call
        ' below.
        If String.IsNullOrEmpty(EditingPublicId) Then
            SetBusy(True)
            Try
                Dim terms = Await _client.Marketplace.Terms.GetCurrentAsync()
                If Not ShowTermsAgreement(terms) Then
                    ShowStatus("You must accept the marketplace terms to post.", True)
                    ' Each early exit re-enables the buttons itself, because this Try has no
                    ' Finally.
                    SetBusy(False)
                    Return
                End If
                termsVersion = terms.Version
            Catch ex As Exception
                ShowStatus("Could not load the marketplace terms: " & ex.Message, True)
                SetBusy(False)
                Return
            End Try
        End If

        Me.Cursor = Cursors.AppStarting
        SetBusy(True)
        Try
            Dim isEdit = Not String.IsNullOrEmpty(EditingPublicId)
            ShowStatus(If(isEdit, "Saving changes...", "Posting request..."))
            Dim currency = txtCurrency.Text.Trim().ToUpperInvariant()
            ' An empty currency box defaults to AUD, the same default PrefillFromRequest uses.
            If currency.Length = 0 Then currency = "AUD"
            Dim createdRequest As QuoteRequestDto
            If isEdit Then
                createdRequest = Await _client.Marketplace.Requests.UpdateAsync(
                    EditingPublicId,
                    title,
                    description,
                    currency,
                    budgetMinCents,
                    budgetMaxCents,
                    deadlineUtc,
                    If(country.Length = 2, country, Nothing),
                    region,
                    state,
                    addressLine,
                    postcode,
                    addressType,
                    forkliftOnSite,
                    deliveryNotes,
                    Nothing,
                    Nothing,
                    tags,
                    chkNdaRequired.Checked)
            Else
                ' Any failure here lands in the outer Catch: the status shows the error and the
                ' form stays open with its input, so the user can retry.
                createdRequest = Await _client.Marketplace.Requests.CreateAsync(
                    title,
                    description,
                    currency,
                    budgetMinCents,
                    budgetMaxCents,
                    deadlineUtc,
                    If(country.Length = 2, country, Nothing),
                    region,
                    state,
                    addressLine,
                    postcode,
                    addressType,
                    forkliftOnSite,
                    deliveryNotes,
                    Nothing,
                    Nothing,
                    tags,
                    chkNdaRequired.Checked,
                    termsVersion)
            End If

            ' Edit path: skip NDA + file upload (UI already hidden).
            If isEdit Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
                Return
            End If

            ' The request exists by this point, so an NDA upload failure is reported but does not
            ' stop the file uploads or the close.
            If chkNdaRequired.Checked AndAlso Not String.IsNullOrEmpty(_ndaFile) Then
                ShowStatus("Uploading NDA...", False)
                Try
                    ' Files are opened read-only and shared for reading, so other programs can
                    ' keep them open during the upload.
                    Using fs As New FileStream(_ndaFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                        Await _client.Marketplace.Files.UploadForRequestAsync(
                            createdRequest.PublicId,
                            fs,
                            Path.GetFileName(_ndaFile),
                            GuessMime(_ndaFile),
                            "nda")
                    End Using
                Catch ex As Exception
                    MessageBox.Show(Me, "Request posted, but the NDA upload failed: " & ex.Message & vbCrLf & vbCrLf & "You can re-upload the NDA from the request page on the web.",
                                    "NDA upload failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If

            If _queuedFiles.Count > 0 Then
                Dim failed As New List(Of String)
                ' Uploads go one at a time in queue order, each tagged as a drawing. A failure is
                ' recorded with its file name and the loop goes on to the next file.
                For i = 0 To _queuedFiles.Count - 1
                    Dim p = _queuedFiles(i)
                    ShowStatus($"Uploading file {i + 1} of {_queuedFiles.Count}...", False)
                    Try
                        Using fs As New FileStream(p, FileMode.Open, FileAccess.Read, FileShare.Read)
                            Await _client.Marketplace.Files.UploadForRequestAsync(
                                createdRequest.PublicId,
                                fs,
                                Path.GetFileName(p),
                                GuessMime(p),
                                "drawing")
                        End Using
                    Catch ex As Exception
                        failed.Add(Path.GetFileName(p) & ". " & ex.Message)
                    End Try
                Next
                ' All failures are shown together in one message after the loop.
                If failed.Count > 0 Then
                    MessageBox.Show(Me, "Request posted, but some files failed to upload:" & vbCrLf & vbCrLf & String.Join(vbCrLf, failed) & vbCrLf & vbCrLf &
                                    "You can re-upload from the request page on the web.",
                                    "File upload partial", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            ' Reaches OK once the request has been created, even if some uploads failed.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ShowStatus("Post failed: " & ex.Message, True)
        Finally
            Me.Cursor = Cursors.Default
            SetBusy(False)
        End Try
    End Sub
End Class
