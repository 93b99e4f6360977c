' Backs a business-tools form: it gates tabs behind upgrade cards, tracks a busy cursor, renders
' and edits jobs, handles job file helpers, and collects feedback with attachments and
' screenshots. Gate cards are built once per tab page and kept in _gateOverlays, so later denials
' refresh the same card in place and ClearGateOverlay only hides it. The jobs list is drawn from
' the _jobsRows and _jobsBilling snapshots, and the selected job is loaded into the editor while
' _suppressJobFormEvents is raised so the checkbox and offset handlers stay quiet. Feedback files,
' whether picked from disk or captured from an app window into the temp folder, all pass through
' AddFeedbackAttachment, which enforces the count, size and duplicate rules.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Net.Http
Imports System.Windows.Forms
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

#Region " Gate UI (subscription / upgrade overlay) "

    ''' <summary>
    ''' Shows an upgrade card on the given tab. The card is intentionally informative (so
    ''' users know what to expect when they upgrade) and centred in the tab area.
    ''' Cached so later taps reuse the existing card.
    ''' </summary>
    Private Sub ShowOrUpdateGateOverlay(tabPage As TabPage, ex As SelrodexApiException, fallback As String)
        ' Either of these two codes selects the higher-tier wording and colours. Any other code,
        ' including a null one, gets the Business plan variant.
        Dim isBizPlus = (ex.Code = "business_plus_required" OrElse ex.Code = "subscription_required")
        Dim kicker As String = If(isBizPlus, "Business Plus required", "Business plan required")
        Dim ctaText As String = If(isBizPlus, "Upgrade to Business Plus", "View pricing options")
        Dim kickerColor As Color = If(isBizPlus, Color.FromArgb(&HD8, &H1B, &H60), Color.FromArgb(&HAA, &H35, &HC3))
        Dim cardTint As Color = If(isBizPlus, Color.FromArgb(&HFD, &HF2, &HF8), Color.FromArgb(&HFC, &HF4, &HFF))
        ' The server's message wins when it is non-empty; otherwise the caller's fallback is used,
        ' so the body label never ends up blank.
        Dim bodyText As String = If(String.IsNullOrEmpty(ex.Message),
            fallback,
            ex.Message)

        ' Reuse an existing overlay if we already added one for this tab and just refresh
        ' its content so the message tracks the most recent denial reason.
        Dim existing As Panel = Nothing
        ' On a cache hit, each child is found by its Name, which is why every control built below
        ' is given one. Each lookup is TryCast-guarded, so renaming a control there silently stops
        ' it being refreshed here rather than throwing.
        If _gateOverlays.TryGetValue(tabPage, existing) Then
            Dim existingCard = TryCast(existing.Controls("cardInner"), Panel)
            If existingCard IsNot Nothing Then
                existingCard.BackColor = cardTint
                Dim existingKicker = TryCast(existingCard.Controls("lblKicker"), Label)
                If existingKicker IsNot Nothing Then
                    existingKicker.Text = kicker.ToUpperInvariant()
                    existingKicker.ForeColor = kickerColor
                End If
                Dim existingHeading = TryCast(existingCard.Controls("lblHeading"), Label)
                If existingHeading IsNot Nothing Then
                    existingHeading.Text = $"This section is on the {(If(isBizPlus, "Business Plus", "Business"))} plan."
                End If
                Dim existingBody = TryCast(existingCard.Controls("lblBody"), Label)
                If existingBody IsNot Nothing Then existingBody.Text = bodyText
                Dim ctaBtn = TryCast(existingCard.Controls("btnPricing"), Button)
                If ctaBtn IsNot Nothing Then
                    ctaBtn.Text = ctaText
                    ctaBtn.BackColor = kickerColor
                End If
            End If
            ' The overlay may have been hidden by ClearGateOverlay, so it is shown again. The
            ' status line is cleared so an older error does not sit beside the card.
            existing.Visible = True
            lblStatus.Text = ""
            Return
        End If

        ' Dock Fill covers the whole tab page, so once brought to front the gated controls
        ' underneath can be neither seen nor clicked.
        Dim overlay As New Panel() With {
            .Dock = DockStyle.Fill,
            .BackColor = Color.FromArgb(&HFA, &HFA, &HFC),
            .Padding = New Padding(0)
        }

        Dim card = New Panel() With {
            .Name = "cardInner",
            .Size = New Size(560, 230),
            .BackColor = cardTint,
            .BorderStyle = BorderStyle.FixedSingle
        }
        ' Recentres the card on every resize, and Math.Max keeps at least 20 px on the left and 40
        ' px on top. Example: an 800x600 overlay gives X=(800-560)\2=120 and Y=(600-230)\2=185,
        ' while a 500 px wide overlay gives (500-560)\2=-30, which becomes 20.
        AddHandler overlay.Resize, Sub()
                                       card.Location = New Point(Math.Max(20, (overlay.ClientSize.Width - card.Width) \ 2),
                                                                  Math.Max(40, (overlay.ClientSize.Height - card.Height) \ 2))
                                   End Sub

        ' The kicker is upper-cased both here and in the refresh path, so a reused card looks the
        ' same as a new one.
        Dim kickerLabel As New Label() With {
            .Name = "lblKicker",
            .AutoSize = True,
            .Font = New Font("Segoe UI", 9, FontStyle.Bold),
            .ForeColor = kickerColor,
            .Location = New Point(20, 20),
            .Text = kicker.ToUpperInvariant()
        }

        ' AutoSize is off and the width is 520 px (the 560 px card minus 20 px on each side), so a
        ' long heading wraps inside the card instead of widening it.
        Dim headingLabel As New Label() With {
            .Name = "lblHeading",
            .AutoSize = False,
            .Font = New Font("Segoe UI", 14, FontStyle.Bold),
            .ForeColor = Color.FromArgb(&H18, &H18, &H1B),
            .Location = New Point(20, 45),
            .Size = New Size(520, 30),
            .Text = $"This section is on the {(If(isBizPlus, "Business Plus", "Business"))} plan."
        }

        ' The body box is fixed at 70 px high and does not grow, so only the lines of a long
        ' server message that fit are shown.
        Dim bodyLabel As New Label() With {
            .Name = "lblBody",
            .AutoSize = False,
            .Font = New Font("Segoe UI", 9.5F),
            .ForeColor = Color.FromArgb(&H52, &H52, &H5B),
            .Location = New Point(20, 85),
            .Size = New Size(520, 70),
            .Text = bodyText
        }

        ' The button background carries the tier accent colour, and the refresh path updates both
        ' the text and the colour together.
        Dim pricingBtn As New Button() With {
            .Name = "btnPricing",
            .Text = ctaText,
            .Location = New Point(20, 170),
            .Size = New Size(220, 36),
            .Font = New Font("Segoe UI", 9.5F, FontStyle.Bold),
            .BackColor = kickerColor,
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Flat,
            .Cursor = Cursors.Hand
        }
        ' With a flat style and a zero border, the button renders as a solid block of the accent
        ' colour.
        pricingBtn.FlatAppearance.BorderSize = 0
        AddHandler pricingBtn.Click, AddressOf OnPricingButtonClick

        Dim compareLink As New LinkLabel() With {
            .Name = "lnkCompare",
            .AutoSize = True,
            .Location = New Point(252, 180),
            .Text = "Compare plans"
        }
        ' The link shares the button's handler; this works because LinkLabelLinkClickedEventArgs
        ' derives from EventArgs.
        AddHandler compareLink.LinkClicked, AddressOf OnPricingButtonClick

        card.Controls.Add(kickerLabel)
        card.Controls.Add(headingLabel)
        card.Controls.Add(bodyLabel)
        card.Controls.Add(pricingBtn)
        card.Controls.Add(compareLink)
        overlay.Controls.Add(card)

        tabPage.Controls.Add(overlay)
        ' Controls already on the tab were added earlier and sit above it in z-order, so the
        ' overlay must be raised to cover them.
        overlay.BringToFront()
        ' Position the card now that the overlay has been added so it lands in the centre.
        card.Location = New Point(Math.Max(20, (overlay.ClientSize.Width - card.Width) \ 2),
                                   Math.Max(40, (overlay.ClientSize.Height - card.Height) \ 2))

        ' The overlay is cached only after it is fully built. The key is the TabPage instance, so
        ' each tab keeps one overlay for the form's lifetime, and it is hidden rather than
        ' disposed when cleared.
        _gateOverlays(tabPage) = overlay
        overlay.Visible = True
        lblStatus.Text = ""
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Sub OnPricingButtonClick(sender As Object, e As EventArgs)
        ' Open the pricing page in the user's default browser. Falls back to a clipboard
        ' copy and a message when Shell execution is blocked (locked-down environments).
        Try
            ' On .NET Framework, Process.Start with a URL string goes through the shell, which
            ' opens it in whatever browser is registered.
            Process.Start(WebOrigin & "/pricing")
        Catch
            ' The inner Try also swallows clipboard failures, for example when another process
            ' holds the clipboard, so a click never surfaces an exception.
            Try
                Clipboard.SetText(WebOrigin & "/pricing")
                MessageBox.Show(Me, "Could not open the browser. The pricing link has been copied to your clipboard: " & WebOrigin & "/pricing",
                                "Open in browser", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch
            End Try
        End Try
    End Sub
    #End If

    ''' <summary>
    ''' A null tab or a tab without an overlay is a no-op. The hidden overlay stays in the
    ''' dictionary for the next ShowOrUpdateGateOverlay call to reuse.
    ''' </summary>
    Private Sub ClearGateOverlay(tabPage As TabPage)
        If tabPage Is Nothing Then Return
        Dim overlay As Panel = Nothing
        If _gateOverlays.TryGetValue(tabPage, overlay) Then
            overlay.Visible = False
        End If
    End Sub

#End Region

#Region " Status / busy "

    ''' <summary>
    ''' Busy calls are counted, so each WithBusy(True) needs a matching WithBusy(False), and the
    ''' cursor resets only when the outermost one ends. Example: two overlapping loads raise the
    ''' count to 2, and after the first finishes it is 1 and the cursor stays AppStarting. Extra
    ''' False calls cannot push the count below zero, and ending does not clear the status text.
    ''' </summary>
    Private Sub WithBusy(busy As Boolean, Optional message As String = Nothing)
        If busy Then
            _busyCount += 1
            Me.Cursor = Cursors.AppStarting
            If message IsNot Nothing Then
                ShowStatus(message)
            End If
        Else
            _busyCount = Math.Max(0, _busyCount - 1)
            If _busyCount = 0 Then
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Grey marks information and Firebrick marks an error. The gate overlay code also clears this
    ''' same label.
    ''' </summary>
    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

#End Region

#Region " Jobs tab "

    ''' <summary>
    ''' Unknown values are returned unchanged and null stays null, unlike PrettyJobStatus, which
    ''' turns null into an empty string.
    ''' </summary>
    Private Shared Function PrettyStatus(s As String) As String
        ' Customer-facing label for a SELRODEX.Business quote status (server returns
        ' draft / open / awarded / closed / cancelled; we present "Draft" etc.).
        Select Case s
            Case "draft" : Return "Draft"
            Case "open" : Return "Open"
            Case "awarded" : Return "Awarded"
            Case "closed" : Return "Closed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return s
        End Select
    End Function

    Private Sub PopulateClientsCombo()
        ' Reload the client picker from the most recent _clients snapshot. Keeps the
        ' "(no client)" sentinel at index 0 so a freshly-blanked combobox is selectable.
        cboJobClient.BeginUpdate()
        cboJobClient.Items.Clear()
        ' The sentinel carries a Nothing id, which SelectClientInCombo matches for jobs that have
        ' no client.
        cboJobClient.Items.Add(New JobClientItem(Nothing, "(no client - internal)"))
        If _jobsClients IsNot Nothing Then
            For Each c In _jobsClients
                ' A blank display name falls back to the public id, so every entry has visible
                ' text.
                Dim label As String = If(String.IsNullOrWhiteSpace(c.DisplayName), c.PublicId, c.DisplayName)
                cboJobClient.Items.Add(New JobClientItem(c.PublicId, label))
            Next
        End If
        cboJobClient.EndUpdate()
        ' Items.Clear leaves SelectedIndex at -1 and the sentinel always exists, so this resets
        ' the picker to the sentinel every time. Callers must call SelectClientInCombo afterwards
        ' to show a job's client.
        If cboJobClient.Items.Count > 0 AndAlso cboJobClient.SelectedIndex < 0 Then
            cboJobClient.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every row from _jobsRows and joins billing from _jobsBilling by PublicId. The order
    ''' of SubItems.Add calls must match the column order of lstJobs, and each row's Tag holds its
    ''' JobDto for SelectJobByPublicId to read back.
    ''' </summary>
    Private Sub RenderJobsList()
        lstJobs.BeginUpdate()
        lstJobs.Items.Clear()
        If _jobsRows IsNot Nothing Then
            For Each j In _jobsRows
                Dim item As New ListViewItem(If(j.Name, ""))
                item.SubItems.Add(If(j.ClientDisplayName, ""))
                Dim billing As JobBillingSummaryDto = Nothing
                If _jobsBilling IsNot Nothing AndAlso Not String.IsNullOrEmpty(j.PublicId) Then
                    _jobsBilling.TryGetValue(j.PublicId, billing)
                End If
                ' A job with no billing entry, or with no id, shows "-" in all three money columns
                ' rather than zero.
                item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.UnbilledCents), "-"))
                item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.BilledCents), "-"))
                item.SubItems.Add(If(billing IsNot Nothing, FormatMoney(billing.TotalCents), "-"))
                item.SubItems.Add(PrettyJobStatus(j.Status))
                ' Due and reminder dates are converted to local time and shown as day name, day
                ' and month with no year.
                item.SubItems.Add(If(j.DueAt.HasValue, j.DueAt.Value.ToLocalTime().ToString("ddd dd MMM"), "-"))
                item.SubItems.Add(If(j.EffectiveReminderAt.HasValue, j.EffectiveReminderAt.Value.ToLocalTime().ToString("ddd dd MMM"), "-"))    ' Reminder column
                ' A priority of zero counts as unranked and shows "-", so only ranked jobs stand
                ' out.
                item.SubItems.Add(If(j.Priority = 0, "-", j.Priority.ToString()))    ' Priority
                item.Tag = j
                ' Closed jobs go muted, "needs attention" gets a warning colour so the eye
                ' is drawn to active+overdue rows.
                If j.Status = "completed" OrElse j.Status = "cancelled" Then
                    item.ForeColor = Color.DimGray
                ElseIf j.NeedsAttention Then
                    item.ForeColor = Color.Firebrick
                End If
                lstJobs.Items.Add(item)
            Next
        End If
        lstJobs.EndUpdate()
    End Sub

    ''' <summary>
    ''' Null maps to an empty string, so a list subitem never receives null; other unknown codes
    ''' pass through as they are.
    ''' </summary>
    Private Shared Function PrettyJobStatus(s As String) As String
        Select Case s
            Case "draft" : Return "Draft"
            Case "active" : Return "Active"
            Case "on_hold" : Return "On hold"
            Case "completed" : Return "Completed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return If(s, "")
        End Select
    End Function

    #If REPEAT Then ' another version of these members is built (README)
    Private Sub cmdAddJob_Click(sender As Object, e As EventArgs) Handles cmdAddJob.Click
        ' Switch the editor to "New job" mode. The actual job is only created when the
        ' user clicks Save.
        lstJobs.SelectedItems.Clear()
        ' Passing Nothing switches the editor to new-job mode and also clears _selectedJob, so
        ' JobCacheDir falls back to its "misc" folder.
        BindJobToForm(Nothing)
        txtJobName.Focus()
    End Sub

    ''' <summary>
    ''' _selectedJob is set before any control changes. The suppression flag keeps the
    ''' CheckedChanged and ValueChanged handlers below from toggling pickers or zeroing the offset
    ''' during the load, and the Finally block resets it even on the early Return in the new-job
    ''' branch or on an exception. Because those handlers are suppressed, each picker's Enabled
    ''' state is set explicitly here.
    ''' </summary>
    Private Sub BindJobToForm(j As Selrodex.Business.Client.Models.JobDto)
        _selectedJob = j
        _suppressJobFormEvents = True
        Try
            If j Is Nothing Then
                grpJobEdit.Text = "New job"
                txtJobName.Text = ""
                SelectClientInCombo(Nothing)
                chkJobHasDue.Checked = False
                ' These are placeholder dates in disabled pickers: due one week out and reminder
                ' five days out, two days before that default due date.
                dtpJobDue.Value = Date.Today.AddDays(7)
                dtpJobDue.Enabled = False
                chkJobHasReminder.Checked = False
                dtpJobReminder.Value = Date.Today.AddDays(5)
                dtpJobReminder.Enabled = False
                numJobReminderOffset.Value = 0
                numJobPriority.Value = 0
                numJobRate.Value = 0D
                txtJobNotes.Text = ""
                lblJobEditStatus.Text = ""
                ' In "new job" mode the only action is Save.
                cmdJobSave.Visible = True
                cmdJobClone.Visible = False
                cmdJobComplete.Visible = False
                cmdJobReopen.Visible = False
                cmdJobCancel.Visible = False
                Return
            End If

            grpJobEdit.Text = "Edit job"
            txtJobName.Text = If(j.Name, "")
            SelectClientInCombo(j.ClientPublicId)
            chkJobHasDue.Checked = j.DueAt.HasValue
            dtpJobDue.Enabled = j.DueAt.HasValue
            If j.DueAt.HasValue Then
                dtpJobDue.Value = ClampToPickerRange(j.DueAt.Value.ToLocalTime())
            Else
                dtpJobDue.Value = Date.Today.AddDays(7)
            End If
            chkJobHasReminder.Checked = j.ReminderAt.HasValue
            dtpJobReminder.Enabled = j.ReminderAt.HasValue
            If j.ReminderAt.HasValue Then
                dtpJobReminder.Value = ClampToPickerRange(j.ReminderAt.Value.ToLocalTime())
            Else
                ' With no explicit reminder, the picker is preloaded to two days before the due
                ' date (or five days from today), but its checkbox stays unchecked and the picker
                ' disabled.
                dtpJobReminder.Value = If(j.DueAt.HasValue, j.DueAt.Value.ToLocalTime().AddDays(-2), Date.Today.AddDays(5))
            End If
            ' Both values are clamped before assignment because setting a NumericUpDown Value
            ' outside its Minimum and Maximum throws.
            numJobReminderOffset.Value = If(j.ReminderOffsetDays.HasValue, Math.Max(0, Math.Min(365, j.ReminderOffsetDays.Value)), 0)
            numJobPriority.Value = Math.Max(-1000, Math.Min(1000, j.Priority))
            ' The rate is stored in cents, so 4550 becomes 45.50. Converting to Decimal before
            ' dividing keeps the result exact.
            numJobRate.Value = CDec(j.HourlyRateCents) / 100D
            txtJobNotes.Text = If(j.Notes, "")
            lblJobEditStatus.Text = ""

            ' Open jobs offer Complete and Cancel, and other jobs offer Reopen. Save and Clone are
            ' shown for every existing job.
            Dim isOpen As Boolean = j.IsOpen
            cmdJobSave.Visible = True
            cmdJobClone.Visible = True
            cmdJobComplete.Visible = isOpen
            cmdJobReopen.Visible = Not isOpen
            cmdJobCancel.Visible = isOpen
        Finally
            _suppressJobFormEvents = False
        End Try
    End Sub
    #End If


#End Region

#Region " Jobs tab - Files "

    ''' <summary>
    ''' All three file buttons are disabled here, but the selection handler re-enables only Open and
    ''' Download, so Open Folder stays off until other code enables it.
    ''' </summary>
    Private Sub ClearJobFiles()
        _jobFiles = Nothing
        lstJobFiles.Items.Clear()
        cmdJobFileOpen.Enabled = False
        cmdJobFileDownload.Enabled = False
        cmdJobFileOpenFolder.Enabled = False
    End Sub

    ''' <summary>
    ''' Uses binary 1024 steps, and the decimal separator follows the current culture. Example: 1536
    ''' gives "1.5 KB" and 5242880 gives "5.00 MB"; anything under 1024 shows whole bytes.
    ''' </summary>
    Private Shared Function FormatFileSize(bytes As Long) As String
        If bytes < 1024 Then Return $"{bytes} B"
        If bytes < 1024 * 1024 Then Return $"{bytes / 1024D:0.0} KB"
        Return $"{bytes / (1024 * 1024D):0.00} MB"
    End Function

    #If REPEAT Then ' another version of these members is built (README)
    Private Sub lstJobFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstJobFiles.SelectedIndexChanged
        Dim hasSel As Boolean = lstJobFiles.SelectedItems.Count > 0
        cmdJobFileOpen.Enabled = hasSel
        cmdJobFileDownload.Enabled = hasSel
    End Sub
    #End If

    ''' <summary>
    ''' Reads only the first selected row. It returns Nothing when nothing is selected or the Tag is
    ''' not a QuoteFileDto.
    ''' </summary>
    Private Function SelectedJobFile() As QuoteFileDto
        If lstJobFiles.SelectedItems.Count = 0 Then Return Nothing
        Return TryCast(lstJobFiles.SelectedItems(0).Tag, QuoteFileDto)
    End Function

    #If REPEAT Then ' another version of these members is built (README)
    Private Function JobCacheDir() As String
        ' Each job gets its own subfolder under the local app-data jobcache folder so two
        ' jobs with a file of the same name don't trample each other.
        Dim root = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        ' When no job is selected or the job has no id yet, files go to a shared "misc" folder.
        Dim jobId = If(_selectedJob IsNot Nothing AndAlso Not String.IsNullOrEmpty(_selectedJob.PublicId),
                       _selectedJob.PublicId, "misc")
        Dim dir = Path.Combine(root, CommanderWindowTitle, "jobcache", jobId)
        ' CreateDirectory does nothing if the folder already exists, so every call returns a
        ' folder that exists.
        Directory.CreateDirectory(dir)
        Return dir
    End Function
    #End If

    ''' <summary>
    ''' Each invalid file-name character becomes an underscore, so "a:b?.nc" becomes "a_b_.nc".
    ''' Blank input yields "file".
    ''' </summary>
    Private Shared Function MakeSafeFileName(name As String) As String
        If String.IsNullOrWhiteSpace(name) Then Return "file"
        For Each c In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function

    Private Shared Sub LaunchFile(filePath As String)
        ' Backup/reference files (.c3p/.c2p/.dxf/.svg) are designs / drawings, so they
        ' prefer SSVecDraw.exe beside the main app. All other file types (STL models, GCode,
        ' and anything else) are opened in their registered Windows app via ShellExecute.
        Dim ext = Path.GetExtension(filePath).ToLowerInvariant()
        Dim designExts() As String = {".c3p", ".c2p", ".dxf", ".svg"}
        Dim designApp = Path.Combine(Application.StartupPath, "SSVecDraw.exe")
        ' If the design app is not beside the executable, design files fall through to their
        ' registered handler like any other file.
        If Array.IndexOf(designExts, ext) >= 0 AndAlso File.Exists(designApp) Then
            ' Shell execution is off, so the executable is started directly. The path is quoted so
            ' spaces in it survive as a single argument. Neither branch catches errors, so callers
            ' must handle exceptions from Process.Start.
            Process.Start(New ProcessStartInfo(designApp, """" & filePath & """") With {.UseShellExecute = False})
        Else
            Process.Start(New ProcessStartInfo(filePath) With {.UseShellExecute = True})
        End If
    End Sub

    Private Sub cmdJobFileOpenFolder_Click(sender As Object, e As EventArgs) Handles cmdJobFileOpenFolder.Click
        Try
            ' JobCacheDir creates the folder first, so the shell always has a real directory to
            ' open.
            Process.Start(New ProcessStartInfo(JobCacheDir()) With {.UseShellExecute = True})
        Catch ex As Exception
            ShowStatus("Could not open folder: " & ex.Message, True)
        End Try
    End Sub

    Private Shared Function ClampToPickerRange(d As Date) As Date
        ' Dates outside 1900..2100 fall back to today before they are bound to the picker.
        If d < New Date(1900, 1, 1) Then Return Date.Today
        ' The upper bound is the first day of 2100, so any later moment in that year also falls
        ' back to today.
        If d > New Date(2100, 1, 1) Then Return Date.Today
        Return d
    End Function

    Private Sub SelectClientInCombo(publicId As String)
        For i As Integer = 0 To cboJobClient.Items.Count - 1
            Dim item = TryCast(cboJobClient.Items(i), JobClientItem)
            ' Comparison is ordinal and case-sensitive. A Nothing id matches the sentinel because
            ' String.Equals treats two Nothing values as equal.
            If item IsNot Nothing AndAlso String.Equals(item.PublicId, publicId, StringComparison.Ordinal) Then
                cboJobClient.SelectedIndex = i
                Return
            End If
        Next
        ' An id that is not in the list, for example a client missing from the snapshot, falls
        ' back to the sentinel.
        If cboJobClient.Items.Count > 0 Then
            cboJobClient.SelectedIndex = 0
        End If
    End Sub

    Private Sub chkJobHasDue_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobHasDue.CheckedChanged
        ' Skipped during binding because BindJobToForm sets the picker's Enabled state itself.
        If Not _suppressJobFormEvents Then dtpJobDue.Enabled = chkJobHasDue.Checked
    End Sub

    Private Sub chkJobHasReminder_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobHasReminder.CheckedChanged
        If Not _suppressJobFormEvents Then
            dtpJobReminder.Enabled = chkJobHasReminder.Checked
            ' Checking the absolute reminder zeroes the offset. The ValueChanged it raises does
            ' nothing because the new value is not above zero, so the two handlers cannot loop.
            If chkJobHasReminder.Checked Then numJobReminderOffset.Value = 0
        End If
    End Sub

    Private Sub numJobReminderOffset_ValueChanged(sender As Object, e As EventArgs) Handles numJobReminderOffset.ValueChanged
        If _suppressJobFormEvents Then Return
        ' Typing a positive offset clears the absolute reminder flag, so the two never
        ' compete for the same reminder calculation.
        If numJobReminderOffset.Value > 0 AndAlso chkJobHasReminder.Checked Then
            ' Unchecking here raises the reminder CheckedChanged handler. That handler only
            ' disables the picker, since the box is now unchecked, and leaves the offset alone.
            chkJobHasReminder.Checked = False
            dtpJobReminder.Enabled = False
        End If
    End Sub

    Private Sub SelectJobByPublicId(publicId As String)
        ' An empty id is ignored. Otherwise only the first matching row is selected and scrolled
        ' into view.
        If String.IsNullOrEmpty(publicId) Then Return
        For Each item As ListViewItem In lstJobs.Items
            Dim j = TryCast(item.Tag, JobDto)
            If j IsNot Nothing AndAlso j.PublicId = publicId Then
                item.Selected = True
                item.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region " Feedback tab "

    Private Sub InitFeedbackTab()
        ' Default the picker to "Bug report".
        If cmbFeedbackType.SelectedIndex < 0 Then cmbFeedbackType.SelectedIndex = 0
    End Sub

    Private Sub cmbFeedbackType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFeedbackType.SelectedIndexChanged
        ' Index 0 = "Bug report"; index 1 = "Feature request". Tweak the helper text so
        ' the prompt matches what the user is actually telling us about.
        If cmbFeedbackType.SelectedIndex = 1 Then
            lblFeedbackHint.Text = "Describe the feature or improvement you would love to see, and how it would help your workflow. The more detail the better!"
        Else
            lblFeedbackHint.Text = "Tell us what you were doing, what happened and what you expected to happen. Paste any error message text here exactly as it appears, it saves a lot of back and forth!"
        End If
    End Sub

    Private Sub RefreshFeedbackCaptureButtons()
        ' Each button reflects only whether a matching window existed at the moment of the call.
        ' CaptureAppToAttachment checks again before capturing.
        cmdFeedbackShotCommander.Enabled = (WindowCapture.FindAppWindow(CommanderWindowTitle) <> IntPtr.Zero)
        cmdFeedbackShotSuite.Enabled = (WindowCapture.FindAppWindow(DesignSuiteWindowTitle) <> IntPtr.Zero)
    End Sub

    Private Sub SetFeedbackStatus(text As String, Optional isError As Boolean = False)
        lblFeedbackStatus.Text = text
        lblFeedbackStatus.ForeColor = If(isError, Color.Firebrick, Color.SeaGreen)
    End Sub

    Private Sub cmdFeedbackAddFiles_Click(sender As Object, e As EventArgs) Handles cmdFeedbackAddFiles.Click
        Using dlg As New OpenFileDialog()
            dlg.Title = "Attach files to your feedback"
            dlg.Filter = "All files (*.*)|*.*"
            dlg.Multiselect = True
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            ' Each chosen file goes through AddFeedbackAttachment separately, so one rejected file
            ' leaves the status showing that rejection while later files are still tried.
            For Each f In dlg.FileNames
                AddFeedbackAttachment(f)
            Next
        End Using
    End Sub

    Private Sub AddFeedbackAttachment(filePath As String)
        ' Checks the attachment caps (50 MB per file, 200 MB total, a maximum file count) so
        ' the user sees the constraint up front rather than only after the upload fails.
        Try
            ' Checks run in this order: count, duplicate path, existence, per-file size, then
            ' running total. A duplicate or missing file returns silently with no status message.
            If _feedbackAttachments.Count >= FeedbackMaxFiles Then
                SetFeedbackStatus($"Limit of {FeedbackMaxFiles} attachments reached.", True)
                Return
            End If
            ' Duplicate paths are compared without regard to case, which matches the
            ' case-insensitive removal in cmdFeedbackRemoveFile_Click.
            If _feedbackAttachments.Contains(filePath, StringComparer.OrdinalIgnoreCase) Then
                Return
            End If
            Dim fi As New FileInfo(filePath)
            If Not fi.Exists Then Return
            If fi.Length > FeedbackMaxFileBytes Then
                SetFeedbackStatus($"{Path.GetFileName(filePath)} is over the 50 MB per-file limit.", True)
                Return
            End If
            ' The total is re-read from disk on every add rather than cached. A file that has
            ' since vanished or cannot be read counts as zero.
            Dim totalBytes As Long = 0
            For Each f In _feedbackAttachments
                Try
                    totalBytes += New FileInfo(f).Length
                Catch
                    ' File may have been moved/deleted; skip it when totalling.
                End Try
            Next
            If totalBytes + fi.Length > FeedbackMaxTotalBytes Then
                SetFeedbackStatus("Attachments exceed the 200 MB total limit.", True)
                Return
            End If
            ' The backing list and the ListView are updated together. The item's Tag holds the
            ' full path that the remove handler uses to find the list entry.
            _feedbackAttachments.Add(filePath)
            Dim item As New ListViewItem(Path.GetFileName(filePath))
            item.SubItems.Add(FormatFeedbackBytes(fi.Length))
            item.Tag = filePath
            lstFeedbackFiles.Items.Add(item)
        Catch ex As Exception
            SetFeedbackStatus($"Could not attach: {ex.Message}", True)
        End Try
    End Sub

    Private Sub cmdFeedbackRemoveFile_Click(sender As Object, e As EventArgs) Handles cmdFeedbackRemoveFile.Click
        ' ToList takes a snapshot because removing items from the ListView while walking
        ' SelectedItems would change that collection mid-loop.
        For Each selected In lstFeedbackFiles.SelectedItems.Cast(Of ListViewItem)().ToList()
            Dim filePath = TryCast(selected.Tag, String)
            If filePath IsNot Nothing Then
                _feedbackAttachments.RemoveAll(Function(f) String.Equals(f, filePath, StringComparison.OrdinalIgnoreCase))
            End If
            lstFeedbackFiles.Items.Remove(selected)
        Next
    End Sub

    Private Sub cmdFeedbackShotCommander_Click(sender As Object, e As EventArgs) Handles cmdFeedbackShotCommander.Click
        CaptureAppToAttachment(CommanderWindowTitle, "Commander")
    End Sub

    Private Sub cmdFeedbackShotSuite_Click(sender As Object, e As EventArgs) Handles cmdFeedbackShotSuite.Click
        CaptureAppToAttachment(DesignSuiteWindowTitle, "Design Suite")
    End Sub

    Private Sub CaptureAppToAttachment(titlePrefix As String, label As String)
        ' Capture and silently attach. Many users send multiple screenshots when chasing
        ' down a single bug, so we save them sequentially with a timestamped name to make
        ' the chronological order obvious.
        Try
            Dim h = WindowCapture.FindAppWindow(titlePrefix)
            If h = IntPtr.Zero Then
                SetFeedbackStatus($"{label} does not appear to be open.", True)
                ' Refreshing here disables the button for the app that has just closed.
                RefreshFeedbackCaptureButtons()
                Return
            End If
            ' Using disposes the bitmap once it has been saved.
            Using bmp = WindowCapture.CaptureWindow(h)
                If bmp Is Nothing Then
                    SetFeedbackStatus($"Could not capture the {label} window.", True)
                    Return
                End If
                Dim tempDir = Path.Combine(Path.GetTempPath(), "SELRODEX Feedback")
                Directory.CreateDirectory(tempDir)
                ' The counter belongs to the form instance and is never reset, so two captures
                ' within the same second still get distinct file names.
                _feedbackShotCount += 1
                Dim fileName = $"{label} {DateTime.Now:yyyy-MM-dd HHmmss} ({_feedbackShotCount}).png"
                Dim dest = Path.Combine(tempDir, fileName)
                bmp.Save(dest, Imaging.ImageFormat.Png)
                ' The saved screenshot goes through the same attachment checks as any file picked
                ' from disk.
                AddFeedbackAttachment(dest)
                If _feedbackAttachments.Contains(dest, StringComparer.OrdinalIgnoreCase) Then
                    SetFeedbackStatus($"{label} screenshot attached.", False)
                End If
            End Using
        Catch ex As Exception
            SetFeedbackStatus($"Screenshot failed: {ex.Message}", True)
        End Try
    End Sub

#End Region


End Class
