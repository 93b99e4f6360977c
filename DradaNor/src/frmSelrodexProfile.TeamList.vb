' Handles the team and equipment actions of the profile form: refreshing the team list, inviting
' by email, changing a member's role and restoring equipment. Each action makes its server call
' through _client and, on success, re-reads the affected list so the screen shows the server's
' state. Invite and role change both end by calling ReloadTeamAsync. Every handler returns quietly
' when _client is Nothing, and role change and restore also need a current selection in
' _selectedTeamMember or _selectedEquipment. An HTTP 402 (Payment Required) response goes to
' HandleTierGate with a tier message, while any other failure is shown as text in a status label.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "Team state + load"

    Private Async Sub cmdRefreshTeam_Click(sender As Object, e As EventArgs) Handles cmdRefreshTeam.Click
        Await ReloadTeamAsync()
    End Sub

    ''' <summary>
    ''' Pulls a fresh snapshot from the server and re-renders lstTeam (current
    ''' members and outstanding invitations). Cycles the busy flag for the
    ''' duration of the call.
    ''' </summary>
    Private Async Function ReloadTeamAsync() As Task
        ' With no client this returns before WithBusy, so the busy flag is never raised.
        If _client Is Nothing Then Return
        WithBusy(True, "Loading team...")
        Try
            Dim snap = Await _client.Team.GetSnapshotAsync()
            ' This runs only after the snapshot call has succeeded, so the 402 path below never
            ' reaches it.
            ClearGateOverlay(tabTeam)
            lstTeam.BeginUpdate()
            lstTeam.Items.Clear()

            If snap IsNot Nothing Then
                ' _teamMyRole falls back to "staff" when the server sends no role, and it keeps
                ' its old value when the snapshot itself is Nothing.
                _teamMyRole = If(snap.MyRole, "staff")

                If snap.Members IsNot Nothing Then
                    For Each m As TeamMemberDto In snap.Members
                        Dim li As New ListViewItem(If(m.DisplayName, ""))
                        li.SubItems.Add(If(m.Email, ""))
                        li.SubItems.Add(If(m.Role, ""))
                        ' Owner takes precedence over self: a row with IsOwner=True and
                        ' IsSelf=True shows "Owner", and only the bold font marks it as the
                        ' current user.
                        li.SubItems.Add(If(m.IsOwner, "Owner", If(m.IsSelf, "You", "Member")))
                        If m.IsSelf Then li.Font = New Font(lstTeam.Font, FontStyle.Bold)
                        ' Member rows carry a TeamMemberDto in Tag while invitation rows carry a
                        ' PendingInvitationDto, so code reading Tag must tell them apart by type.
                        li.Tag = m
                        lstTeam.Items.Add(li)
                    Next
                End If

                If snap.PendingInvitations IsNot Nothing Then
                    For Each inv As PendingInvitationDto In snap.PendingInvitations
                        Dim li As New ListViewItem("(pending invite)")
                        li.SubItems.Add(If(inv.Email, ""))
                        li.SubItems.Add(If(inv.Role, ""))
                        li.SubItems.Add(If(inv.IsExpired, "Expired", "Pending"))
                        li.ForeColor = Color.DimGray
                        li.Tag = inv
                        lstTeam.Items.Add(li)
                    Next
                End If
            End If

            lstTeam.EndUpdate()
            ' The count covers members and invitations together: 3 members plus 2 invites gives "5
            ' team row(s)."
            ShowStatus(lstTeam.Items.Count.ToString() & " team row(s).", False)
            UpdateTeamSelectionUI()

            ' Default the role picker to "staff" if we haven't picked one yet.
            If cboInviteRole.SelectedIndex < 0 AndAlso cboInviteRole.Items.Count > 0 Then
                Dim idx = cboInviteRole.FindStringExact("staff")
                ' FindStringExact returns -1 when no item matches, so a list without "staff" falls
                ' back to its first item.
                cboInviteRole.SelectedIndex = If(idx >= 0, idx, 0)
            End If
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' The Finally block clears the busy flag on success, on 402 and on any other failure
            ' alike.
            WithBusy(False, Nothing)
        End Try
    End Function

#End Region

    ' ----------------------------------------------------------------
    ' Invite a new teammate by email.
    ' ----------------------------------------------------------------
#Region "Invite"

    Private Async Sub cmdInviteSend_Click(sender As Object, e As EventArgs) Handles cmdInviteSend.Click
        If _client Is Nothing Then Return
        Dim email = If(txtInviteEmail.Text, "").Trim()
        ' Only emptiness and the presence of "@" are checked, so " bob@x " passes once trimmed to
        ' "bob@x".
        If email.Length = 0 OrElse Not email.Contains("@") Then
            lblTeamEditStatus.ForeColor = Color.Firebrick
            lblTeamEditStatus.Text = "Enter a valid email address."
            txtInviteEmail.Focus()
            Return
        End If
        Dim role As String = If(cboInviteRole.SelectedItem IsNot Nothing, cboInviteRole.SelectedItem.ToString(), "staff")

        ' Disabling the button while the call is awaited stops a second click from sending a
        ' duplicate invite; Finally re-enables it on every path.
        cmdInviteSend.Enabled = False
        lblTeamEditStatus.ForeColor = Color.DimGray
        lblTeamEditStatus.Text = "Sending invite..."
        Try
            Await _client.Team.InviteAsync(email, role)
            lblTeamEditStatus.ForeColor = Color.SeaGreen
            lblTeamEditStatus.Text = "Invitation sent to " & email & "."
            txtInviteEmail.Text = ""
            ' ReloadTeamAsync catches its own errors and reports them through ShowStatus, so a
            ' failed refresh leaves the success message here unchanged.
            Await ReloadTeamAsync()
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Color.Firebrick
            lblTeamEditStatus.Text = "Invite failed: " & ex.Message
        Finally
            cmdInviteSend.Enabled = True
        End Try
    End Sub

#End Region

    ' ----------------------------------------------------------------
    ' Apply role for the selected member.
    ' ----------------------------------------------------------------
#Region "Role change"

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdMemberApplyRole_Click(sender As Object, e As EventArgs) Handles cmdMemberApplyRole.Click
        If _client Is Nothing OrElse _selectedTeamMember Is Nothing Then Return
        ' The member is copied to a local before any await, so the call and its message stay on
        ' the same member even if the selection changes during the reload.
        Dim member = _selectedTeamMember
        Dim role As String = If(cboMemberRole.SelectedItem IsNot Nothing, cboMemberRole.SelectedItem.ToString(), "staff")
        ' When the picker still shows the member's current role, the server call is skipped
        ' entirely.
        If role = member.Role Then
            lblTeamEditStatus.ForeColor = Color.DimGray
            lblTeamEditStatus.Text = "Role unchanged."
            Return
        End If

        cmdMemberApplyRole.Enabled = False
        lblTeamEditStatus.ForeColor = Color.DimGray
        lblTeamEditStatus.Text = "Updating role..."
        Try
            Await _client.Team.ChangeRoleAsync(member.AccountPublicId, role)
            lblTeamEditStatus.ForeColor = Color.SeaGreen
            lblTeamEditStatus.Text = "Role set to " & role & "."
            Await ReloadTeamAsync()
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Color.Firebrick
            lblTeamEditStatus.Text = "Role change failed: " & ex.Message
        Finally
            cmdMemberApplyRole.Enabled = True
        End Try
    End Sub
    #End If

#End Region


#Region "Equipment — restore"

    Private Async Sub cmdEquipmentRestore_Click(sender As Object, e As EventArgs) Handles cmdEquipmentRestore.Click
        If _client Is Nothing OrElse _selectedEquipment Is Nothing Then Return
        ' The id is captured before the awaits so the same item can be selected again after
        ' ReloadEquipmentAsync runs.
        Dim id = _selectedEquipment.PublicId

        cmdEquipmentRestore.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Restoring..."
        Try
            Await _client.Equipment.RestoreAsync(id)
            Await ReloadEquipmentAsync()
            ' Selection is restored by PublicId rather than by the old object, which is matched
            ' after the list has been reloaded.
            SelectEquipmentByPublicId(id)
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Restored."
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Restore failed: " & ex.Message
        Finally
            cmdEquipmentRestore.Enabled = True
        End Try
    End Sub

#End Region

End Class
