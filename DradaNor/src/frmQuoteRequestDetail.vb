' Shows one quote request in a dialog and adapts it to whether the viewer owns the request or is a
' responder. The render methods only read the request, NDA status, file and bid fields and push
' them into controls. On the owner path the form lists every bid. On the responder path it shows
' either the viewer's existing bid or a submit form, locked by email verification, the NDA and the
' request status. SyncBidFilesPanel decides which bid's sample files are shown and calls
' LoadBidFilesAsync only when that bid changes or its files are not yet loaded. A saved edit sets
' DataChanged and calls ReloadAllAsync.
Imports System.Text
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmQuoteRequestDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used for the edit dialog and the email-verification check. It stays Nothing when the
    ''' parameterless constructor is used.
    ''' </summary>
    Private _client As SelrodexBusinessClient
    Private _requestPublicId As String

    Private _request As QuoteRequestDto
    Private _ndaStatus As NdaStatusDto
    Private _files As List(Of QuoteFileDto)
    ''' <summary>
    ''' Every bid, rendered only on the owner path by RenderOwnerBidsList.
    ''' </summary>
    Private _allBids As List(Of QuoteResponseDto)
    ''' <summary>
    ''' The viewer's own bid. Nothing means the responder has not bid yet, which makes
    ''' RenderBidSection show the submit form.
    ''' </summary>
    Private _myBid As QuoteResponseDto

    ''' <summary>
    ''' Ownership flag that drives RenderBidSection and SyncBidFilesPanel, while the other render
    ''' methods check _request.IsMine instead.
    ''' </summary>
    Private _isOwner As Boolean
    Private _activeBidPublicId As String
    Private _messagesLoadedFor As String

    ''' <summary>
    ''' Bid whose files the panel currently shows. It is cleared when the panel hides, so the next
    ''' bid picked always triggers a load.
    ''' </summary>
    Private _activeBidFilesPublicId As String
    ''' <summary>
    ''' Compared with the selected bid in SyncBidFilesPanel. Any mismatch causes LoadBidFilesAsync
    ''' to be called again.
    ''' </summary>
    Private _bidFilesLoadedFor As String
    Private _bidFiles As List(Of QuoteFileDto)

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdBidFileDownload As SButton.CButton
    Friend WithEvents cmdBidFileRemove As SButton.CButton
    Friend WithEvents tabMessages As System.Windows.Forms.TabPage
    Friend WithEvents pnlBidPicker As System.Windows.Forms.Panel
    Friend WithEvents lblBidPicker As System.Windows.Forms.Label
    Friend WithEvents cboBidPicker As System.Windows.Forms.ComboBox
    Friend WithEvents lblBidPickerHint As System.Windows.Forms.Label
    Friend WithEvents pnlCompose As System.Windows.Forms.Panel
    Friend WithEvents txtNewMessage As System.Windows.Forms.TextBox
    Friend WithEvents cmdSendMessage As SButton.CButton
    Friend WithEvents cmdRefreshMessages As SButton.CButton
    Friend WithEvents lblMsgStatus As System.Windows.Forms.Label
    Friend WithEvents txtConversation As System.Windows.Forms.TextBox
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblFormStatus As System.Windows.Forms.Label
    Friend WithEvents cmdRefresh As SButton.CButton
    Friend WithEvents cmdOpenInBrowser As SButton.CButton

    ''' <summary>True when anything was changed in this dialog, so the
    ''' calling list can reload after the dialog closes.</summary>
    Public Property DataChanged As Boolean = False

    ''' <summary>
    ''' Leaves _client and _requestPublicId as Nothing, so emailGate in RenderBidSection evaluates
    ''' False.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal client As SelrodexBusinessClient, ByVal requestPublicId As String)
        InitializeComponent()
        _client = client
        _requestPublicId = requestPublicId
    End Sub

    Private Sub RenderRequest()
        ' Nothing is rendered until the request has been loaded, so the labels keep their previous
        ' text.
        If _request Is Nothing Then Exit Sub
        Me.Text = "Quote request. " & _request.Title
        lblTitle.Text = _request.Title
        lblStatus.Text = PrettyStatus(_request.Status)
        lblStatus.BackColor = StatusColor(_request.Status)
        lblStatus.ForeColor = Color.Black
        lblNdaPill.Visible = _request.NdaRequired
        ' Placed 8 pixels right of the status label, so this line must run after the status text
        ' and colour are set.
        lblNdaPill.Left = lblStatus.Right + 8

        Dim meta As New StringBuilder
        ' Falls back from organisation to display name to "Anonymous". For example, an empty org
        ' name with display name "Sam" shows "By Sam".
        Dim org As String = If(Not String.IsNullOrEmpty(_request.RequesterOrgName), _request.RequesterOrgName,
                               If(Not String.IsNullOrEmpty(_request.RequesterDisplayName), _request.RequesterDisplayName, "Anonymous"))
        meta.Append("By ").Append(org)
        meta.Append("   .   Posted ").Append(_request.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd"))
        ' A budget appears when either bound is present. FormatBudget receives both nullable
        ' values and handles a one-sided range.
        If _request.BudgetMinCents.HasValue OrElse _request.BudgetMaxCents.HasValue Then
            meta.Append("   .   Budget ").Append(FormatBudget(_request.BudgetMinCents, _request.BudgetMaxCents, _request.Currency))
        End If
        If _request.DeadlineAt.HasValue Then
            meta.Append("   .   Due ").Append(_request.DeadlineAt.Value.ToLocalTime().ToString("yyyy-MM-dd"))
        End If
        If Not String.IsNullOrEmpty(_request.LocationRegion) OrElse Not String.IsNullOrEmpty(_request.LocationCountry) Then
            Dim region As String = If(_request.LocationRegion, "")
            Dim country As String = If(_request.LocationCountry, "")
            ' Trim strips stray separators when one part is empty. Region "NSW" with no country
            ' gives "NSW, ", which trims to "NSW". No region with country "Australia" gives ",
            ' Australia", which trims to "Australia".
            meta.Append("   .   ").Append((region & ", " & country).Trim(","c, " "c))
        End If
        lblMeta.Text = meta.ToString()

        txtDescription.Text = If(_request.Description, "")
        ' Shows "(none)" for both a null tag list and an empty one.
        lblTags.Text = If(_request.CapabilityTags IsNot Nothing AndAlso _request.CapabilityTags.Count > 0,
                          String.Join(", ", _request.CapabilityTags), "(none)")

        ' An empty currency on the request is displayed as AUD next to the bid amount.
        lblBidCurrency.Text = If(String.IsNullOrEmpty(_request.Currency), "AUD", _request.Currency)
        ' Editing is offered only to the owner, and only while the status is exactly "open" or
        ' "draft".
        cmdEditRequest.Visible = _request.IsMine AndAlso (_request.Status = "open" OrElse _request.Status = "draft")
        cmdAddRequestFile.Visible = _request.IsMine
        cmdRemoveRequestFile.Visible = _request.IsMine
    End Sub

    ' ── Owner edit flow ──────────────────────────────────────────────────

    Private Sub cmdEditRequest_Click(sender As Object, e As EventArgs) Handles cmdEditRequest.Click
        ' Repeats the visibility rule, so the edit dialog cannot open for a request the viewer
        ' does not own.
        If _request Is Nothing OrElse Not _request.IsMine Then Exit Sub
        Using f As New frmPostQuoteRequest(_client)
            f.EditingPublicId = _request.PublicId
            f.PrefillFromRequest(_request)
            ' DataChanged is set only when the edit dialog returns OK. A cancelled edit leaves the
            ' caller's list untouched.
            If f.ShowDialog(Me) = DialogResult.OK Then
                DataChanged = True
                ' Reload everything so the details panel shows the saved values.
                ReloadAllAsync()
            End If
        End Using
    End Sub

    ' ── NDA section ──────────────────────────────────────────────────────

    Private Sub RenderNda()
        ' The NDA panel appears only to non-owners of an NDA-required request. The owner has
        ' nothing to sign.
        If _request Is Nothing OrElse Not _request.NdaRequired Then
            pnlNda.Visible = False
            Exit Sub
        End If
        If _request.IsMine Then
            pnlNda.Visible = False
            Exit Sub
        End If
        ' If SignedAt is missing, GetValueOrDefault yields the default DateTime, and that default
        ' is what the date text shows.
        If _ndaStatus IsNot Nothing AndAlso _ndaStatus.HasSigned Then
            pnlNda.BackColor = Color.FromArgb(220, 255, 230)
            lblNdaTitle.Text = "NDA signed"
            lblNdaBody.Text = "You signed on " & _ndaStatus.SignedAt.GetValueOrDefault().ToLocalTime().ToString("yyyy-MM-dd HH:mm") &
                              ". Files and the quote form are unlocked."
            cmdSignNda.Visible = False
            pnlNda.Visible = True
            Exit Sub
        End If
        pnlNda.BackColor = Color.FromArgb(255, 247, 220)
        lblNdaTitle.Text = "This request requires you to sign an NDA"
        ' With no NDA status or no template file, the unsigned panel still shows, but the sign
        ' button is disabled below.
        If _ndaStatus Is Nothing OrElse String.IsNullOrEmpty(_ndaStatus.TemplateFilePublicId) Then
            lblNdaBody.Text = "The requester has marked this NDA-protected but has not uploaded the NDA document yet. Check back later."
        Else
            lblNdaBody.Text = "Read the NDA document then digitally sign with your full legal name. " &
                              "After signing you can view attached files and submit a quote."
        End If
        cmdSignNda.Visible = True
        cmdSignNda.Enabled = (_ndaStatus IsNot Nothing AndAlso Not String.IsNullOrEmpty(_ndaStatus.TemplateFilePublicId))
        pnlNda.Visible = True
    End Sub

    ' ── Files list ───────────────────────────────────────────────────────

    Private Sub RenderFiles()
        ' BeginUpdate and EndUpdate stop the list repainting for each added row.
        lstFiles.BeginUpdate()
        lstFiles.Items.Clear()
        If _files IsNot Nothing Then
            For Each f As QuoteFileDto In _files
                Dim item As New ListViewItem(f.OriginalFilename)
                item.SubItems.Add(FormatSize(f.SizeBytes))
                ' A file with no Kind is listed as "other".
                item.SubItems.Add(If(f.Kind, "other"))
                item.SubItems.Add(If(Not String.IsNullOrEmpty(f.OwnerDisplayName), f.OwnerDisplayName, "."))
                ' Each row's Tag holds the file PublicId, so selection handlers can identify the
                ' file without the row text.
                item.Tag = f.PublicId
                lstFiles.Items.Add(item)
            Next
        End If
        lstFiles.EndUpdate()
    End Sub

    ' ── Bid section visibility logic ─────────────────────────────────────

    Private Sub RenderBidSection()
        If _request Is Nothing Then Exit Sub

        ' The owner never sees the submit or existing-bid panels, only the full bid list.
        If _isOwner Then
            pnlSubmitBid.Visible = False
            pnlExistingBid.Visible = False
            pnlOwnerBidView.Visible = True
            RenderOwnerBidsList()
            Exit Sub
        End If

        pnlOwnerBidView.Visible = False

        ' Locks the form when the NDA is required and the status is missing or CanSubmitQuote is
        ' False. This checks CanSubmitQuote, not HasSigned.
        Dim ndaGate As Boolean = _request.NdaRequired AndAlso (_ndaStatus Is Nothing OrElse Not _ndaStatus.CanSubmitQuote)
        ' Any status other than exactly "open" blocks new quotes, including "draft".
        Dim statusGate As Boolean = (_request.Status <> "open")
        ' Applies only when the account is known and EmailVerified is False. A missing client,
        ' state or account does not lock the form.
        Dim emailGate As Boolean = (_client IsNot Nothing AndAlso _client.State IsNot Nothing AndAlso
                                    _client.State.Account IsNot Nothing AndAlso _client.State.Account.EmailVerified = False)

        ' An existing bid takes precedence over every gate, so a bid stays visible after the
        ' request closes.
        If _myBid IsNot Nothing Then
            pnlSubmitBid.Visible = False
            pnlExistingBid.Visible = True
            lblExistingBidTitle.Text = "Your bid"
            lblExistingBidBody.Text = FormatMoney(_myBid.AmountCents, _myBid.Currency) & "    " & PrettyBidStatus(_myBid.Status) &
                                      vbCrLf & vbCrLf &
                                      "Lead time: " & (If(_myBid.LeadTimeDays.HasValue, _myBid.LeadTimeDays.Value & " days", "(not specified)")) & vbCrLf &
                                      "Submitted: " & _myBid.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm") & vbCrLf &
                                      vbCrLf &
                                      "Your message:" & vbCrLf &
                                      If(_myBid.Message, "(none)")
            ' Withdrawal is offered only while the bid is still "submitted".
            cmdWithdrawBid.Visible = (_myBid.Status = "submitted")
            SyncBidFilesPanel()
            Exit Sub
        End If

        pnlExistingBid.Visible = False
        pnlSubmitBid.Visible = True
        SyncBidFilesPanel()

        ' The gates are checked in order: email, then NDA, then status. Only the first match is
        ' shown. For example, an unverified email on a closed request shows the email message.
        If emailGate Then
            lblBidIntro.Text = "Verify your email address before submitting a quote. " &
                               "Open My SELRODEX, click Account, then Re-send verification email."
            cmdSubmitBid.Enabled = False
            txtBidAmount.Enabled = False
            txtBidLeadTime.Enabled = False
            txtBidMessage.Enabled = False
        ElseIf ndaGate Then
            lblBidIntro.Text = "Sign the NDA on the Details tab before submitting a quote."
            cmdSubmitBid.Enabled = False
            txtBidAmount.Enabled = False
            txtBidLeadTime.Enabled = False
            txtBidMessage.Enabled = False
        ElseIf statusGate Then
            lblBidIntro.Text = "This request is no longer accepting quotes."
            cmdSubmitBid.Enabled = False
            txtBidAmount.Enabled = False
            txtBidLeadTime.Enabled = False
            txtBidMessage.Enabled = False
        Else
            lblBidIntro.Text = "Submit your quote. The requester sees your bid alongside others. Competing fabricators cannot see what you quoted."
            cmdSubmitBid.Enabled = True
            txtBidAmount.Enabled = True
            txtBidLeadTime.Enabled = True
            txtBidMessage.Enabled = True
        End If
    End Sub

    ' ── Owner-side bid list rendering ────────────────────────────────────

    Private Sub RenderOwnerBidsList()
        lstBids.BeginUpdate()
        lstBids.Items.Clear()
        If _allBids IsNot Nothing Then
            For Each b As QuoteResponseDto In _allBids
                Dim item As New ListViewItem(FormatMoney(b.AmountCents, b.Currency))
                item.SubItems.Add(If(b.LeadTimeDays.HasValue, b.LeadTimeDays.Value & " days", "."))
                item.SubItems.Add(PrettyBidStatus(b.Status))
                Dim responder As String = If(Not String.IsNullOrEmpty(b.ResponderOrgName), b.ResponderOrgName,
                                            If(Not String.IsNullOrEmpty(b.ResponderDisplayName), b.ResponderDisplayName, "(unknown)"))
                item.SubItems.Add(responder)
                item.SubItems.Add(b.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm"))
                item.Tag = b.PublicId
                ' Accepted bids get a green background. Declined and withdrawn bids are greyed.
                ' Other statuses keep the default colours.
                If b.Status = "accepted" Then item.BackColor = Color.FromArgb(220, 255, 230)
                If b.Status = "declined" OrElse b.Status = "withdrawn" Then item.ForeColor = Color.DimGray
                lstBids.Items.Add(item)
            Next
        End If
        lstBids.EndUpdate()
        ' Repopulating clears the selection, so the accept button and files panel are re-synced to
        ' that empty state.
        UpdateAcceptButtonState()
        SyncBidFilesPanel()
    End Sub

    Private Sub lstBids_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBids.SelectedIndexChanged
        UpdateAcceptButtonState()
        SyncBidFilesPanel()
    End Sub

    ''' <summary>
    ''' Works out which bid's files to show. For the owner, it is the single selected bid. For a
    ''' responder, it is their own bid, editable only while "submitted".
    ''' </summary>
    Private Sub SyncBidFilesPanel()
        Dim bidPublicId As String = Nothing
        Dim canEdit As Boolean = False

        If _isOwner Then
            ' The owner needs exactly one selected row in a visible bid list. Multi-selection
            ' hides the files panel.
            If pnlOwnerBidView.Visible AndAlso lstBids.SelectedItems.Count = 1 Then
                bidPublicId = TryCast(lstBids.SelectedItems(0).Tag, String)
            End If
        Else
            If _myBid IsNot Nothing Then
                bidPublicId = _myBid.PublicId
                ' The owner never gets add or remove buttons. A responder gets them only for a bid
                ' that is still "submitted".
                canEdit = (_myBid.Status = "submitted")
            End If
        End If

        ' With no bid, the panel hides and the active id is cleared, so re-selecting the same bid
        ' later reloads its files.
        If String.IsNullOrEmpty(bidPublicId) Then
            pnlBidFiles.Visible = False
            _activeBidFilesPublicId = Nothing
            Exit Sub
        End If

        pnlBidFiles.Visible = True
        cmdBidFileAdd.Visible = canEdit
        cmdBidFileRemove.Visible = canEdit
        lblBidFilesTitle.Text = If(_isOwner, "Sample files attached to selected bid", "Sample files attached to your bid")
        lblBidFilesHint.Text = If(canEdit,
            "Photos of similar work, reference quotes, supplementary drawings. Visible only to the requester and you. 50 MB per file.",
            "Visible only to the requester and the responder.")

        ' Switching from bid A to bid B loads B. Re-syncing on B after its files arrived makes no
        ' call. If _bidFilesLoadedFor has not caught up yet, another load is issued.
        If bidPublicId <> _activeBidFilesPublicId OrElse bidPublicId <> _bidFilesLoadedFor Then
            _activeBidFilesPublicId = bidPublicId
            LoadBidFilesAsync()
        End If
    End Sub

End Class
