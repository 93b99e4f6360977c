' Drives the editor panes of a multi-tab profile form: selecting a row in a ListView takes the DTO
' stored in the row's Tag and hands it to a Bind*ToForm method, which records it as the current
' selection and fills the edit controls, while Nothing switches the pane into "new" mode with
' default values. Archived, open or role state decides which action buttons are shown. Tier-gated
' tabs replace their list with an upgrade card that is built once per TabPage, cached in
' _gateOverlays and later only updated, shown or hidden. Busy state is reference-counted, so
' overlapping operations restore the cursor only when the last one ends. Job file helpers manage
' the files pane and a local cache folder keyed by the selected job.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

#Region "Suppliers tab event handlers"

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Stores the supplier as the current selection before any control is touched. Nothing resets
    ''' every field and hides both archive and restore, because a supplier that is not yet saved has
    ''' nothing to archive.
    ''' </summary>
    Private Sub BindSupplierToForm(ByVal s As SupplierDto)
        _selectedSupplier = s

        If s Is Nothing Then
            grpSupplierEdit.Text = "New supplier"
            txtSupName.Text = ""
            txtSupContact.Text = ""
            txtSupEmail.Text = ""
            txtSupPhone.Text = ""
            txtSupWebsite.Text = ""
            txtSupPaymentTerms.Text = ""
            numSupLeadTime.Value = 0D
            txtSupNotes.Text = ""
            lblSupplierEditStatus.Text = ""
            cmdSupplierSave.Visible = True
            cmdSupplierArchive.Visible = False
            cmdSupplierRestore.Visible = False
            Exit Sub
        End If

        Dim archived As Boolean = s.ArchivedAt.HasValue
        grpSupplierEdit.Text = If(archived, "Edit supplier (archived)", "Edit supplier")
        txtSupName.Text = If(s.Name, "")
        txtSupContact.Text = If(s.ContactName, "")
        txtSupEmail.Text = If(s.Email, "")
        txtSupPhone.Text = If(s.Phone, "")
        txtSupWebsite.Text = If(s.Website, "")
        txtSupPaymentTerms.Text = If(s.PaymentTerms, "")
        ' Clamps the lead time into 0..999 before it reaches the NumericUpDown, whose Value setter
        ' throws when given a value outside its range. For example, 1500 becomes 999, -3 becomes 0
        ' and a missing value becomes 0.
        numSupLeadTime.Value = CDec(If(s.LeadTimeDays.HasValue, Math.Max(0, Math.Min(999, s.LeadTimeDays.Value)), 0))
        txtSupNotes.Text = If(s.Notes, "")
        lblSupplierEditStatus.Text = ""

        cmdSupplierSave.Visible = True
        ' For an existing supplier exactly one of Archive and Restore is visible, depending on
        ' whether ArchivedAt is set.
        cmdSupplierArchive.Visible = Not archived
        cmdSupplierRestore.Visible = archived
    End Sub

    ''' <summary>
    ''' Selects the first row whose tagged supplier has this public id and scrolls it into view. A
    ''' null or empty id, or no match, leaves the current selection untouched.
    ''' </summary>
    Private Sub SelectSupplierByPublicId(ByVal publicId As String)
        If String.IsNullOrEmpty(publicId) Then Exit Sub
        For Each li As ListViewItem In lstSuppliers.Items
            Dim s As SupplierDto = TryCast(li.Tag, SupplierDto)
            If s IsNot Nothing AndAlso s.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub
    #End If

#End Region

#Region "Equipment tab event handlers"

    ''' <summary>
    ''' With no selection the pane drops to new-machine mode. A row whose Tag is not an EquipmentDto
    ''' also ends up there, because TryCast returns Nothing.
    ''' </summary>
    Private Sub lstEquipment_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles lstEquipment.SelectedIndexChanged
        If lstEquipment.SelectedItems.Count = 0 Then
            BindEquipmentToForm(Nothing)
            Exit Sub
        End If
        BindEquipmentToForm(TryCast(lstEquipment.SelectedItems(0).Tag, EquipmentDto))
    End Sub

    Private Sub cmdAddEquipment_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles cmdAddEquipment.Click
        ' Clearing the selection can already raise SelectedIndexChanged, which binds Nothing. The
        ' explicit call covers the case where nothing was selected, so the event never fires.
        lstEquipment.SelectedItems.Clear()
        BindEquipmentToForm(Nothing)
        txtEqName.Focus()
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Mirrors BindSupplierToForm for machines. The current selection is stored in
    ''' _selectedEquipment, and the archived state decides whether Archive or Restore is shown.
    ''' </summary>
    Private Sub BindEquipmentToForm(ByVal eq As EquipmentDto)
        _selectedEquipment = eq

        If eq Is Nothing Then
            grpEquipmentEdit.Text = "New machine"
            txtEqName.Text = ""
            SelectEqCategoryInCombo("other")
            txtEqMake.Text = ""
            txtEqModel.Text = ""
            txtEqSerial.Text = ""
            ' Defaults the year to the current UTC year, clamped into the control's own
            ' Minimum..Maximum so that assigning Value cannot throw. If the year lies above
            ' Maximum, Maximum is shown instead.
            numEqYear.Value = Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(DateTime.UtcNow.Year)))
            txtEqLocation.Text = ""
            SelectEqStatusInCombo("active")
            numEqHours.Value = 0D
            txtEqNotes.Text = ""
            lblEquipmentEditStatus.Text = ""
            cmdEquipmentSave.Visible = True
            cmdEquipmentArchive.Visible = False
            cmdEquipmentRestore.Visible = False
            Exit Sub
        End If

        Dim archived As Boolean = eq.ArchivedAt.HasValue
        grpEquipmentEdit.Text = If(archived, "Edit machine (archived)", "Edit machine")
        txtEqName.Text = If(eq.Name, "")
        ' A missing category falls back to "other" and a missing status falls back to "active",
        ' matching the new-machine defaults.
        SelectEqCategoryInCombo(If(eq.Category, "other"))
        txtEqMake.Text = If(eq.Make, "")
        txtEqModel.Text = If(eq.Model, "")
        txtEqSerial.Text = If(eq.SerialNumber, "")
        numEqYear.Value = If(eq.YearAcquired Is Nothing,
                             Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(DateTime.UtcNow.Year))),
                             Math.Max(numEqYear.Minimum, Math.Min(numEqYear.Maximum, CDec(eq.YearAcquired.Value))))
        txtEqLocation.Text = If(eq.Location, "")
        SelectEqStatusInCombo(If(eq.Status, "active"))
        ' Run hours are floored at 0 and capped at the control's Maximum. Its Minimum is not
        ' consulted.
        numEqHours.Value = Math.Max(0D, Math.Min(numEqHours.Maximum, eq.HoursRunTotal))
        txtEqNotes.Text = If(eq.Notes, "")
        lblEquipmentEditStatus.Text = ""

        cmdEquipmentSave.Visible = True
        cmdEquipmentArchive.Visible = Not archived
        cmdEquipmentRestore.Visible = archived
    End Sub

    ''' <summary>
    ''' FindStringExact matches whole items and ignores case. An unknown or null value falls back to
    ''' the "other" item, and if that item is also absent the index is -1, which clears the
    ''' selection.
    ''' </summary>
    Private Sub SelectEqCategoryInCombo(ByVal value As String)
        Dim idx As Integer = cboEqCategory.FindStringExact(If(value, "other"))
        cboEqCategory.SelectedIndex = If(idx < 0, cboEqCategory.FindStringExact("other"), idx)
    End Sub

    ''' <summary>
    ''' Applies the same fallback scheme as the category combo, using "active" as the default item.
    ''' </summary>
    Private Sub SelectEqStatusInCombo(ByVal value As String)
        Dim idx As Integer = cboEqStatus.FindStringExact(If(value, "active"))
        cboEqStatus.SelectedIndex = If(idx < 0, cboEqStatus.FindStringExact("active"), idx)
    End Sub

    ''' <summary>
    ''' Maps API status codes to display labels. Unknown codes pass through unchanged and Nothing
    ''' becomes an empty string.
    ''' </summary>
    Private Shared Function PrettyEquipmentStatus(ByVal s As String) As String
        Select Case s
            Case "active" : Return "Active"
            Case "idle" : Return "Idle"
            Case "down" : Return "Down"
            Case "maintenance" : Return "Maint."
            Case "sold" : Return "Sold"
            Case "retired" : Return "Retired"
            Case Else : Return If(s, "")
        End Select
    End Function

    ''' <summary>
    ''' Returns after the first match, so if several rows share a public id only the earliest is
    ''' selected.
    ''' </summary>
    Private Sub SelectEquipmentByPublicId(ByVal publicId As String)
        If String.IsNullOrEmpty(publicId) Then Exit Sub
        For Each li As ListViewItem In lstEquipment.Items
            Dim eq As EquipmentDto = TryCast(li.Tag, EquipmentDto)
            If eq IsNot Nothing AndAlso eq.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
    End Sub
    #End If

#End Region

#Region "Team tab event handlers"

    ''' <summary>
    ''' Both fields are reset first, so a previous selection cannot survive a new one. At most one
    ''' TryCast succeeds, and a Tag of any other type leaves both fields as Nothing.
    ''' </summary>
    Private Sub lstTeam_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles lstTeam.SelectedIndexChanged
        _selectedTeamMember = Nothing
        _selectedTeamInvite = Nothing
        If lstTeam.SelectedItems.Count > 0 Then
            Dim li As ListViewItem = lstTeam.SelectedItems(0)
            ' A row's tag is either a member or a pending invitation.
            Dim rowTag = li.Tag
            _selectedTeamMember = TryCast(rowTag, TeamMemberDto)
            _selectedTeamInvite = TryCast(rowTag, PendingInvitationDto)
        End If
        UpdateTeamSelectionUI()
    End Sub

    ''' <summary>
    ''' Chooses one of three states: a member (checked first), a pending invite, or nothing. Each
    ''' state sets the visibility of all four action controls, so no control keeps a stale state
    ''' from an earlier selection.
    ''' </summary>
    Private Sub UpdateTeamSelectionUI()
        If _selectedTeamMember IsNot Nothing Then
            With _selectedTeamMember
                ' Shows the display name, or the email when the name is blank or whitespace.
                lblTeamSelectionPrompt.Text = "Selected: " &
                    If(String.IsNullOrWhiteSpace(.DisplayName), .Email, .DisplayName)
                ' A missing or unknown role selects "staff". If "staff" is also absent the index
                ' becomes -1.
                Dim rIdx As Integer = cboMemberRole.FindStringExact(If(.Role, "staff"))
                cboMemberRole.SelectedIndex = If(rIdx < 0, cboMemberRole.FindStringExact("staff"), rIdx)
                ' The owner can't be re-roled and the user can't remove
                ' themselves, so hide those controls for such rows.
                Dim canManage As Boolean = Not .IsOwner AndAlso Not .IsSelf
                cboMemberRole.Visible = canManage
                cmdMemberApplyRole.Visible = canManage
                cmdMemberRemove.Visible = canManage
                cmdMemberCancelInvite.Visible = False
            End With
        ElseIf _selectedTeamInvite IsNot Nothing Then
            lblTeamSelectionPrompt.Text = "Selected: invite to " & _selectedTeamInvite.Email
            cboMemberRole.Visible = False
            cmdMemberApplyRole.Visible = False
            cmdMemberRemove.Visible = False
            cmdMemberCancelInvite.Visible = True
        Else
            lblTeamSelectionPrompt.Text = "Selected: (none)"
            cboMemberRole.Visible = False
            cmdMemberApplyRole.Visible = False
            cmdMemberRemove.Visible = False
            cmdMemberCancelInvite.Visible = False
        End If
    End Sub

#End Region

#Region "Jobs tab"

    ' Tier-gate handler for gated tabs. Clears the destination ListView so the
    ' user doesn't see stale rows, then either falls back to the status line
    ' (when the list isn't on a tab page) or shows the in-page overlay.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Clears the list without repainting each removal. A Nothing target is allowed:
    ''' FindParentTabPage then returns Nothing and the message goes to the status line, where the
    ''' fallback is used only when ex.Message is Nothing. The ex argument must not be Nothing,
    ''' because ex.Message is read on both paths.
    ''' </summary>
    Private Sub HandleTierGate(ByVal target As ListView, ByVal ex As SelrodexApiException, ByVal fallback As String)
        If target IsNot Nothing Then
            target.BeginUpdate()
            target.Items.Clear()
            target.EndUpdate()
        End If

        Dim parentTab As TabPage = FindParentTabPage(target)
        If parentTab Is Nothing Then
            ShowStatus(If(ex.Message, fallback), isError:=True)
            Return
        End If

        ShowOrUpdateGateOverlay(parentTab, ex, fallback)
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain, starting with the control itself, and returns the nearest
    ''' enclosing TabPage. It returns Nothing for a Nothing input or for a control that sits on no
    ''' tab.
    ''' </summary>
    Private Function FindParentTabPage(ByVal c As Control) As TabPage
        Dim cur As Control = c
        While cur IsNot Nothing
            Dim tp As TabPage = TryCast(cur, TabPage)
            If tp IsNot Nothing Then Return tp
            cur = cur.Parent
        End While
        Return Nothing
    End Function
    #End If

    ' Shows the upgrade card for a gated tab, creating it on first use.
    ' business_plus_required and subscription_required get the Business Plus
    ' branding; any other code gets the Business branding.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Builds the overlay and card only on the first gate for a tab. Later calls find the card's
    ''' children by their Name strings and update their text and colour, so the names set here must
    ''' match the lookups in the Else branch.
    ''' </summary>
    Private Sub ShowOrUpdateGateOverlay(ByVal tabPage As TabPage,
        ByVal ex As SelrodexApiException, ByVal fallback As String)
        Dim isBusinessPlus As Boolean = (ex.Code = "business_plus_required" OrElse
                                          ex.Code = "subscription_required")
        Dim kickerText As String = If(isBusinessPlus, "Business Plus required", "Business plan required")
        Dim ctaText As String = If(isBusinessPlus, "Upgrade to Business Plus", "View pricing options")
        Dim kickerColor As Color = If(isBusinessPlus, Color.FromArgb(216, 27, 96), Color.FromArgb(170, 53, 195))
        Dim cardAccent As Color = If(isBusinessPlus, Color.FromArgb(253, 242, 248), Color.FromArgb(252, 244, 255))
        ' Unlike HandleTierGate's status fallback, an empty message also falls back here.
        Dim bodyText As String = If(String.IsNullOrEmpty(ex.Message), fallback, ex.Message)

        Dim overlay As Panel = Nothing
        If Not _gateOverlays.TryGetValue(tabPage, overlay) Then
            overlay = New Panel With {
                .Dock = DockStyle.Fill,
                .BackColor = Color.FromArgb(250, 250, 252),
                .Padding = New Padding(0)
            }
            ' Card — centred via Resize event below.
            Dim card As New Panel With {
                .Name = "cardInner",
                .Size = New Size(560, 230),
                .BackColor = cardAccent,
                .BorderStyle = BorderStyle.FixedSingle
            }
            ' Recentres the card on every resize while keeping at least 20 px on the left and 40
            ' px on top. With an 800x600 overlay the card sits at (120,185); with a 500-wide
            ' overlay (500-560)\2 = -30, so x becomes 20.
            AddHandler overlay.Resize, Sub(s, e)
                                           card.Location = New Point(
                                               Math.Max(20, (overlay.ClientSize.Width - card.Width) \ 2),
                                               Math.Max(40, (overlay.ClientSize.Height - card.Height) \ 2))
                                       End Sub

            Dim kicker As New Label With {
                .Name = "lblKicker",
                .AutoSize = True,
                .Font = New System.Drawing.Font("Segoe UI", 9.0F, System.Drawing.FontStyle.Bold),
                .ForeColor = kickerColor,
                .Location = New Point(20, 20),
                .Text = kickerText.ToUpperInvariant()
            }
            Dim heading As New Label With {
                .Name = "lblHeading",
                .AutoSize = False,
                .Font = New System.Drawing.Font("Segoe UI", 14.0F, System.Drawing.FontStyle.Bold),
                .ForeColor = Color.FromArgb(24, 24, 27),
                .Location = New Point(20, 45),
                .Size = New Size(520, 30),
                .Text = "This section is on the " & If(isBusinessPlus, "Business Plus", "Business") & " plan."
            }
            Dim body As New Label With {
                .Name = "lblBody",
                .AutoSize = False,
                .Font = New System.Drawing.Font("Segoe UI", 9.5F),
                .ForeColor = Color.FromArgb(82, 82, 91),
                .Location = New Point(20, 85),
                .Size = New Size(520, 70),
                .Text = bodyText
            }
            Dim cta As New Button With {
                .Name = "btnPricing",
                .Text = ctaText,
                .Location = New Point(20, 170),
                .Size = New Size(220, 36),
                .Font = New System.Drawing.Font("Segoe UI", 9.5F, System.Drawing.FontStyle.Bold),
                .BackColor = kickerColor,
                .ForeColor = Color.White,
                .FlatStyle = FlatStyle.Flat,
                .Cursor = Cursors.Hand
            }
            cta.FlatAppearance.BorderSize = 0
            ' Both the button and the "Compare plans" link go to the same handler. Its EventArgs
            ' parameter accepts the link's event arguments as well.
            AddHandler cta.Click, AddressOf OnPricingButtonClick

            Dim link As New LinkLabel With {
                .Name = "lnkCompare",
                .AutoSize = True,
                .Location = New Point(252, 180),
                .Text = "Compare plans"
            }
            AddHandler link.LinkClicked, AddressOf OnPricingButtonClick

            card.Controls.Add(kicker)
            card.Controls.Add(heading)
            card.Controls.Add(body)
            card.Controls.Add(cta)
            card.Controls.Add(link)

            overlay.Controls.Add(card)
            ' The overlay is filled to the whole page and brought to the front, so it covers the
            ' tab's existing controls instead of sitting behind them.
            tabPage.Controls.Add(overlay)
            overlay.BringToFront()
            ' Centre the card now so the first paint looks right.
            card.Location = New Point(
                Math.Max(20, (overlay.ClientSize.Width - card.Width) \ 2),
                Math.Max(40, (overlay.ClientSize.Height - card.Height) \ 2))
            _gateOverlays(tabPage) = overlay
        Else
            ' Missing children are skipped rather than failing. Only the card colour, kicker,
            ' heading, body and button are refreshed; the overlay background and the link keep
            ' their original settings.
            Dim card As Panel = TryCast(overlay.Controls("cardInner"), Panel)
            If card IsNot Nothing Then
                card.BackColor = cardAccent
                Dim kicker As Label = TryCast(card.Controls("lblKicker"), Label)
                If kicker IsNot Nothing Then
                    kicker.Text = kickerText.ToUpperInvariant()
                    kicker.ForeColor = kickerColor
                End If
                Dim heading As Label = TryCast(card.Controls("lblHeading"), Label)
                If heading IsNot Nothing Then
                    heading.Text = "This section is on the " & If(isBusinessPlus, "Business Plus", "Business") & " plan."
                End If
                Dim body As Label = TryCast(card.Controls("lblBody"), Label)
                If body IsNot Nothing Then body.Text = bodyText
                Dim cta As Button = TryCast(card.Controls("btnPricing"), Button)
                If cta IsNot Nothing Then
                    cta.Text = ctaText
                    cta.BackColor = kickerColor
                End If
            End If
        End If
        ' Both branches end here, so an overlay hidden by ClearGateOverlay becomes visible again.
        ' The status line is cleared so the card is the only message shown.
        overlay.Visible = True
        lblStatus.Text = ""
    End Sub
    #End If

    ''' <summary>
    ''' Opens the pricing page under WebOrigin. If starting the process fails, the link is copied to
    ''' the clipboard and the user is told. If that also fails, the error is swallowed and nothing
    ''' is shown.
    ''' </summary>
    Private Sub OnPricingButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Process.Start(WebOrigin & "/pricing")
        Catch
            Try
                Clipboard.SetText(WebOrigin & "/pricing")
                MessageBox.Show(Me,
                    "Could not open the browser. The pricing link has been copied to your clipboard: " &
                    WebOrigin & "/pricing",
                    "Open in browser",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
            Catch
            End Try
        End Try
    End Sub

    ' Hides the gate overlay on the given tab page, if one exists.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Hides the overlay instead of removing it, so the next ShowOrUpdateGateOverlay reuses the
    ''' cached panel. A tab without an overlay is ignored.
    ''' </summary>
    Private Sub ClearGateOverlay(ByVal tabPage As TabPage)
        If tabPage Is Nothing Then Return
        Dim overlay As Panel = Nothing
        If _gateOverlays.TryGetValue(tabPage, overlay) Then
            overlay.Visible = False
        End If
    End Sub
    #End If

    ' Bumps the busy count and toggles the busy cursor.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Calls must be paired, busy=True then busy=False. After two starts and one end the count is 1
    ''' and the AppStarting cursor stays. An extra end is floored at 0, so the counter never goes
    ''' negative.
    ''' </summary>
    Private Sub WithBusy(ByVal busy As Boolean, Optional ByVal message As String = Nothing)
        If busy Then
            _busyCount += 1
            Me.Cursor = Cursors.AppStarting
            ' A Nothing message leaves the current status text in place.
            If message IsNot Nothing Then ShowStatus(message, isError:=False)
        Else
            _busyCount = Math.Max(0, _busyCount - 1)
            If _busyCount = 0 Then Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Error text is drawn in Firebrick and normal text in DimGray, so each call sets both the text
    ''' and its colour.
    ''' </summary>
    Private Sub ShowStatus(ByVal text As String, Optional ByVal isError As Boolean = False)
        lblStatus.Text = text
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    ''' <summary>
    ''' Unlike PrettyJobStatus, an unknown or Nothing code is returned as is, so Nothing can reach
    ''' the caller.
    ''' </summary>
    Private Shared Function PrettyStatus(ByVal s As String) As String
        Select Case s
            Case "draft" : Return "Draft"
            Case "open" : Return "Open"
            Case "awarded" : Return "Awarded"
            Case "closed" : Return "Closed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return s
        End Select
    End Function
    #End If

    ' Rebuild cboJobClient from the cached clients list.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' The first item is always the internal placeholder with a Nothing public id. Clients without
    ''' a display name are listed by their public id.
    ''' </summary>
    Private Sub PopulateClientsCombo()
        cboJobClient.BeginUpdate()
        cboJobClient.Items.Clear()
        cboJobClient.Items.Add(New JobClientItem(Nothing, "(no client - internal)"))
        If _jobsClients IsNot Nothing Then
            For Each c As ClientDto In _jobsClients
                Dim label As String = If(String.IsNullOrWhiteSpace(c.DisplayName), c.PublicId, c.DisplayName)
                cboJobClient.Items.Add(New JobClientItem(c.PublicId, label))
            Next
        End If
        cboJobClient.EndUpdate()
        ' Clearing the items resets SelectedIndex to -1, so after a rebuild the placeholder ends
        ' up selected and any earlier choice is lost.
        If cboJobClient.Items.Count > 0 AndAlso cboJobClient.SelectedIndex < 0 Then
            cboJobClient.SelectedIndex = 0
        End If
    End Sub
    #End If

    ' Render _jobsRows into lstJobs.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Columns are filled in this order: name, client, unbilled, billed, total, status, due,
    ''' reminder and priority. Each row keeps its JobDto in Tag for the selection handlers. Grey for
    ''' completed or cancelled jobs takes precedence over the red used for jobs that need attention.
    ''' </summary>
    Private Sub RenderJobsList()
        lstJobs.BeginUpdate()
        lstJobs.Items.Clear()
        If _jobsRows IsNot Nothing Then
            For Each j As JobDto In _jobsRows
                Dim li As New ListViewItem(If(j.Name, ""))
                li.SubItems.Add(If(j.ClientDisplayName, ""))
                ' Billing rollup is looked up by the job's public id; jobs
                ' without an entry show dashes.
                Dim bill As JobBillingSummaryDto = Nothing
                If _jobsBilling IsNot Nothing AndAlso Not String.IsNullOrEmpty(j.PublicId) Then
                    _jobsBilling.TryGetValue(j.PublicId, bill)
                End If
                li.SubItems.Add(If(bill IsNot Nothing, FormatMoney(bill.UnbilledCents), "-"))
                li.SubItems.Add(If(bill IsNot Nothing, FormatMoney(bill.BilledCents), "-"))
                li.SubItems.Add(If(bill IsNot Nothing, FormatMoney(bill.TotalCents), "-"))
                li.SubItems.Add(PrettyJobStatus(j.Status))
                ' Dates are converted to local time and shown as weekday, day and abbreviated
                ' month, with no year. A missing date shows a dash.
                li.SubItems.Add(If(j.DueAt Is Nothing, "-", j.DueAt.Value.ToLocalTime().ToString("ddd dd MMM")))
                li.SubItems.Add(If(j.EffectiveReminderAt Is Nothing, "-", j.EffectiveReminderAt.Value.ToLocalTime().ToString("ddd dd MMM")))
                ' Priority 0 counts as unset and shows a dash, so negative and positive priorities
                ' stay visible.
                li.SubItems.Add(If(j.Priority = 0, "-", j.Priority.ToString()))
                li.Tag = j
                If j.Status = "completed" OrElse j.Status = "cancelled" Then
                    li.ForeColor = Color.DimGray
                ElseIf j.NeedsAttention Then
                    li.ForeColor = Color.Firebrick
                End If
                lstJobs.Items.Add(li)
            Next
        End If
        lstJobs.EndUpdate()
    End Sub

    Private Shared Function PrettyJobStatus(ByVal s As String) As String
        Select Case s
            Case "draft" : Return "Draft"
            Case "active" : Return "Active"
            Case "on_hold" : Return "On hold"
            Case "completed" : Return "Completed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return If(s, "")
        End Select
    End Function
    #End If

    ''' <summary>
    ''' Works the same way as the equipment Add button: it clears the selection, resets the pane and
    ''' focuses the name box.
    ''' </summary>
    Private Sub cmdAddJob_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles cmdAddJob.Click
        lstJobs.SelectedItems.Clear()
        BindJobToForm(Nothing)
        txtJobName.Focus()
    End Sub

    ''' <summary>
    ''' _suppressJobFormEvents is raised for the whole fill and lowered in Finally, so handlers that
    ''' check it can ignore these programmatic changes. Even if a setter throws, the flag never
    ''' stays set.
    ''' </summary>
    Private Sub BindJobToForm(ByVal j As JobDto)
        _selectedJob = j
        _suppressJobFormEvents = True
        Try
            If j Is Nothing Then
                grpJobEdit.Text = "New job"
                txtJobName.Text = ""
                SelectClientInCombo(Nothing)
                chkJobHasDue.Checked = False
                ' In new mode the due date is a week ahead and the reminder five days ahead. Both
                ' pickers start disabled until their checkbox is ticked.
                dtpJobDue.Value = DateTime.Today.AddDays(7)
                dtpJobDue.Enabled = False
                chkJobHasReminder.Checked = False
                dtpJobReminder.Value = DateTime.Today.AddDays(5)
                dtpJobReminder.Enabled = False
                numJobReminderOffset.Value = 0D
                numJobPriority.Value = 0D
                numJobRate.Value = 0D
                txtJobNotes.Text = ""
                lblJobEditStatus.Text = ""
                cmdJobSave.Visible = True
                cmdJobClone.Visible = False
                cmdJobComplete.Visible = False
                cmdJobReopen.Visible = False
                cmdJobCancel.Visible = False
            Else
                grpJobEdit.Text = "Edit job"
                txtJobName.Text = If(j.Name, "")
                SelectClientInCombo(j.ClientPublicId)
                chkJobHasDue.Checked = j.DueAt.HasValue
                dtpJobDue.Enabled = j.DueAt.HasValue
                If j.DueAt.HasValue Then
                    ' The stored UTC time is converted to local time and passed through
                    ' ClampToPickerRange before being assigned to the picker.
                    dtpJobDue.Value = ClampToPickerRange(j.DueAt.Value.ToLocalTime())
                Else
                    dtpJobDue.Value = DateTime.Today.AddDays(7)
                End If
                chkJobHasReminder.Checked = j.ReminderAt.HasValue
                dtpJobReminder.Enabled = j.ReminderAt.HasValue
                If j.ReminderAt.HasValue Then
                    dtpJobReminder.Value = ClampToPickerRange(j.ReminderAt.Value.ToLocalTime())
                Else
                    ' Without a reminder, the picker suggests two days before the due date (due on
                    ' the 10th gives the 8th), or five days from today when there is no due date.
                    dtpJobReminder.Value = If(j.DueAt Is Nothing,
                                              DateTime.Today.AddDays(5),
                                              j.DueAt.Value.ToLocalTime().AddDays(-2))
                End If
                ' The reminder offset is clamped to 0..365 and priority to -1000..1000 before
                ' reaching their NumericUpDowns.
                numJobReminderOffset.Value = If(j.ReminderOffsetDays Is Nothing,
                    0D,
                    Math.Max(0, Math.Min(365, j.ReminderOffsetDays.Value)))
                numJobPriority.Value = Math.Max(-1000, Math.Min(1000, j.Priority))
                ' The rate is stored in cents and shown in currency units, so 4550 cents displays
                ' as 45.50.
                numJobRate.Value = j.HourlyRateCents / 100D
                txtJobNotes.Text = If(j.Notes, "")
                lblJobEditStatus.Text = ""

                ' Open jobs offer Complete and Cancel, and closed jobs offer only Reopen. Clone
                ' appears only for saved jobs, never in new mode.
                Dim isOpen As Boolean = j.IsOpen
                cmdJobSave.Visible = True
                cmdJobClone.Visible = True
                cmdJobComplete.Visible = isOpen
                cmdJobReopen.Visible = Not isOpen
                cmdJobCancel.Visible = isOpen
            End If
        Finally
            _suppressJobFormEvents = False
        End Try
    End Sub

#End Region

#Region "Job files"

    ' Clear the files pane and disable the file action buttons.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Also disables the open-folder button, which the selection handler below never touches.
    ''' </summary>
    Private Sub ClearJobFiles()
        _jobFiles = Nothing
        lstJobFiles.Items.Clear()
        cmdJobFileOpen.Enabled = False
        cmdJobFileDownload.Enabled = False
        cmdJobFileOpenFolder.Enabled = False
    End Sub

    ''' <summary>
    ''' Uses 1024-based units. For example, 1023 gives "1023 B", 1536 gives "1.5 KB" and 1048576
    ''' gives "1.00 MB", with the decimal separator taken from the current culture.
    ''' </summary>
    Private Shared Function FormatFileSize(ByVal bytes As Long) As String
        If bytes < 1024 Then Return bytes.ToString() & " B"
        If bytes < 1024 * 1024 Then Return (CDec(bytes) / 1024D).ToString("0.0") & " KB"
        Return (CDec(bytes) / (1024D * 1024D)).ToString("0.00") & " MB"
    End Function
    #End If

    ''' <summary>
    ''' Only Open and Download follow the selection; the open-folder button keeps whatever state it
    ''' was last given.
    ''' </summary>
    Private Sub lstJobFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles lstJobFiles.SelectedIndexChanged
        Dim hasSel As Boolean = lstJobFiles.SelectedItems.Count > 0
        cmdJobFileOpen.Enabled = hasSel
        cmdJobFileDownload.Enabled = hasSel
    End Sub

    ' Returns the currently-selected file's QuoteFileDto, or Nothing.
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Returns Nothing when no row is selected or when the first selected row's Tag is not a
    ''' QuoteFileDto.
    ''' </summary>
    Private Function SelectedJobFile() As QuoteFileDto
        If lstJobFiles.SelectedItems.Count = 0 Then Return Nothing
        Return TryCast(lstJobFiles.SelectedItems(0).Tag, QuoteFileDto)
    End Function
    #End If

    ' Cache directory: %LocalAppData%\{CommanderWindowTitle}\jobcache\{jobPublicId}\
    Private Function JobCacheDir() As String
        ' Uses "misc" when no job is selected or the job has no public id. CreateDirectory also
        ' creates missing parent folders and does nothing if the folder exists, so the returned
        ' path always exists, although each call touches the file system.
        Dim baseDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim jobPublicId As String = If(_selectedJob IsNot Nothing AndAlso
                                       Not String.IsNullOrEmpty(_selectedJob.PublicId),
                                       _selectedJob.PublicId, "misc")
        Dim dir As String = IO.Path.Combine(baseDir, CommanderWindowTitle, "jobcache", jobPublicId)
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

#End Region

End Class
