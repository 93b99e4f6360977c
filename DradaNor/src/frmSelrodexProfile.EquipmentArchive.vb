' Windows Forms handlers on the profile form archive and restore equipment-register machines and
' load the team tab and send team invitations, all through the shared `_client`. Each action
' follows the same path: check for a client, disable its button, show a grey status, await the
' client call, reload the affected list, then show green or red text. The button is re-enabled in
' `Finally`. A `SelrodexApiException` with status 402 always goes to `HandleTierGate` instead of
' the normal error text. Besides `_client`, the handlers share `_selectedEquipment` and
' `_teamMyRole`.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "Equipment register (Plus-only)"

    Private Async Sub cmdEquipmentArchive_Click(sender As Object, e As EventArgs) Handles cmdEquipmentArchive.Click
        ' Without a connected client and a selected machine there is nothing to act on, so the
        ' handler returns quietly.
        If _client Is Nothing OrElse _selectedEquipment Is Nothing Then Return
        ' Any answer other than Yes ends the handler before the button, status or server is
        ' touched.
        If MessageBox.Show(Me, $"Archive '{_selectedEquipment.Name}'?" & vbCrLf & vbCrLf &
                           "Hidden from the default list but maintenance history stays. " &
                           "Tick 'Show archived' to find it again.",
                           "Archive machine",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' The id is read once, before any await, so the same machine is used even if
        ' `_selectedEquipment` changes while the calls run.
        Dim publicId = _selectedEquipment.PublicId

        ' Disabling the button stops a second click from starting an overlapping request while
        ' this one is awaited.
        cmdEquipmentArchive.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Archiving..."
        Try
            ' The list is reloaded only after the archive call returns; if the call throws, the
            ' reload is skipped and the old list stays.
            Await _client.Equipment.ArchiveAsync(publicId)
            Await ReloadEquipmentAsync()
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = $"Archive failed: {ex.Message}"
        Finally
            ' Runs on success and on failure, so the button never stays disabled.
            cmdEquipmentArchive.Enabled = True
        End Try
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdEquipmentRestore_Click(sender As Object, e As EventArgs) Handles cmdEquipmentRestore.Click
        If _client Is Nothing OrElse _selectedEquipment Is Nothing Then Return
        Dim publicId = _selectedEquipment.PublicId

        cmdEquipmentRestore.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Restoring..."
        Try
            Await _client.Equipment.RestoreAsync(publicId)
            Await ReloadEquipmentAsync()
            ' After the reload, the restored machine is selected again by its saved id. Archive
            ' does not do this.
            SelectEquipmentByPublicId(publicId)
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Restored."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = $"Restore failed: {ex.Message}"
        Finally
            cmdEquipmentRestore.Enabled = True
        End Try
    End Sub
    #End If

#End Region

#Region "Team tab"

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshTeam_Click(sender As Object, e As EventArgs) Handles cmdRefreshTeam.Click
        Await ReloadTeamAsync()
    End Sub

    ''' <summary>
    ''' Loads the team snapshot and rebuilds the team list with members
    ''' and pending invitations.
    ''' </summary>
    Private Async Function ReloadTeamAsync() As Task
        If _client Is Nothing Then Return
        WithBusy(True, "Loading team...")
        Try
            ' The snapshot is fetched before the list is cleared, so a failed fetch leaves the
            ' previous rows visible.
            Dim snap = Await _client.Team.GetSnapshotAsync()
            ClearGateOverlay(tabTeam)
            ' Repainting is suspended while every row is rebuilt from scratch.
            lstTeam.BeginUpdate()
            lstTeam.Items.Clear()
            If snap IsNot Nothing Then
                ' A snapshot with no role defaults the user to "staff".
                _teamMyRole = If(snap.MyRole, "staff")
                If snap.Members IsNot Nothing Then
                    For Each m In snap.Members
                        Dim item As New ListViewItem(If(m.DisplayName, ""))
                        item.SubItems.Add(If(m.Email, ""))
                        item.SubItems.Add(If(m.Role, ""))
                        ' Owner takes precedence over self: the owner's own row reads "Owner" but
                        ' is still bold because `IsSelf` is set.
                        item.SubItems.Add(If(m.IsOwner, "Owner", If(m.IsSelf, "You", "Member")))
                        If m.IsSelf Then item.Font = New Font(lstTeam.Font, FontStyle.Bold)
                        ' Members and invitations share one list. A row is told apart by the type
                        ' of its `Tag` object and by the placeholder first column.
                        item.Tag = m
                        lstTeam.Items.Add(item)
                    Next
                End If
                If snap.PendingInvitations IsNot Nothing Then
                    For Each inv In snap.PendingInvitations
                        Dim item As New ListViewItem("(pending invite)")
                        item.SubItems.Add(If(inv.Email, ""))
                        item.SubItems.Add(If(inv.Role, ""))
                        item.SubItems.Add(If(inv.IsExpired, "Expired", "Pending"))
                        item.ForeColor = Color.DimGray
                        item.Tag = inv
                        lstTeam.Items.Add(item)
                    Next
                End If
            End If
            lstTeam.EndUpdate()
            ShowStatus($"{lstTeam.Items.Count} team row(s).", False)
            UpdateTeamSelectionUI()
            ' The default is set only when nothing is selected, so a user's choice survives
            ' reloads. `FindStringExact` returns -1 when "staff" is missing, and the code then
            ' falls back to index 0.
            If cboInviteRole.SelectedIndex < 0 AndAlso cboInviteRole.Items.Count > 0 Then
                Dim defaultIdx = cboInviteRole.FindStringExact("staff")
                cboInviteRole.SelectedIndex = If(defaultIdx < 0, 0, defaultIdx)
            End If
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            ShowStatus($"Load failed: {ex.Message}", True)
        Finally
            ' The busy state is cleared whether the load succeeded or failed.
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub cmdInviteSend_Click(sender As Object, e As EventArgs) Handles cmdInviteSend.Click
        If _client Is Nothing Then Return
        Dim email = If(txtInviteEmail.Text, "").Trim()
        ' This is only a light check. "a@" passes, while "" and "bob" are rejected before any
        ' request is sent.
        If email.Length = 0 OrElse Not email.Contains("@") Then
            lblTeamEditStatus.ForeColor = Color.Firebrick
            lblTeamEditStatus.Text = "Enter a valid email address."
            txtInviteEmail.Focus()
            Return
        End If
        ' With no role selected, the invite is sent as "staff".
        Dim role = If(cboInviteRole.SelectedItem IsNot Nothing, cboInviteRole.SelectedItem.ToString(), "staff")

        cmdInviteSend.Enabled = False
        lblTeamEditStatus.ForeColor = Color.DimGray
        lblTeamEditStatus.Text = "Sending invite..."
        Try
            Await _client.Team.InviteAsync(email, role)
            lblTeamEditStatus.ForeColor = Color.SeaGreen
            lblTeamEditStatus.Text = $"Invitation sent to {email}."
            ' The address is cleared only after a successful send, so on failure the text stays in
            ' the box for a retry.
            txtInviteEmail.Text = ""   ' clear input on success
            ' `ReloadTeamAsync` catches its own errors, so a failed reload shows in the form
            ' status and never reaches this handler's catch.
            Await ReloadTeamAsync()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Color.Firebrick
            lblTeamEditStatus.Text = $"Invite failed: {ex.Message}"
        Finally
            cmdInviteSend.Enabled = True
        End Try
    End Sub
    #End If

#End Region

End Class
