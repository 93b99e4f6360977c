Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

#Region "Team editing — change role + remove"

    ' Applies the selected member's role from the picker. Only
    ' fires the API call when the selection is actually different from
    ' the member's current role — saves a round-trip for the common
    ' "accidentally clicked Apply" case. Tier gating (402) bubbles up
    ' the same inline banner as invite sends.
    Private Async Sub cmdMemberApplyRole_Click(sender As Object, e As EventArgs) _
        Handles cmdMemberApplyRole.Click
        If _client Is Nothing OrElse _selectedTeamMember Is Nothing Then
            Return
        End If
        ' Copy the selection into a local so the role change, the status text and the reload all
        ' act on this member even if the selection field changes during the awaits.
        Dim target As TeamMemberDto = _selectedTeamMember
        ' With nothing picked in the role box, the requested role falls back to "staff".
        Dim newRole As String = If(cboMemberRole.SelectedItem IsNot Nothing, cboMemberRole.SelectedItem.ToString(), "staff")
        ' An unchanged role returns here, before the button is disabled or any API call is made.
        If newRole = target.Role Then
            lblTeamEditStatus.ForeColor = Drawing.Color.DimGray
            lblTeamEditStatus.Text = "Role unchanged."
            Return
        End If
        ' The button stays disabled while the call is in flight, so repeated clicks cannot send a
        ' second request.
        cmdMemberApplyRole.Enabled = False
        lblTeamEditStatus.ForeColor = Drawing.Color.DimGray
        lblTeamEditStatus.Text = "Updating role..."
        Try
            Await _client.Team.ChangeRoleAsync(target.AccountPublicId, newRole)
            lblTeamEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblTeamEditStatus.Text = "Role set to " & newRole & "."
            Await ReloadTeamAsync()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Drawing.Color.Firebrick
            lblTeamEditStatus.Text = "Role change failed: " & ex.Message
        Finally
            ' Finally re-enables the button on success, on the tier gate and on failure alike.
            cmdMemberApplyRole.Enabled = True
        End Try
    End Sub

    ' Confirms + fires RemoveMember. After a successful removal
    ' we reload the team list so the departing row drops off. 402 here
    ' is tone-aware — by the time the user can see the Remove button
    ' they've already seen the tier banner state, but the safety net
    ' is cheap to keep.
    Private Async Sub cmdMemberRemove_Click(sender As Object, e As EventArgs) _
        Handles cmdMemberRemove.Click
        If _client Is Nothing OrElse _selectedTeamMember Is Nothing Then
            Return
        End If
        Dim target As TeamMemberDto = _selectedTeamMember
        ' A blank or whitespace display name falls back to the member's email in the prompt.
        Dim displayHint As String = If(String.IsNullOrWhiteSpace(target.DisplayName), target.Email, target.DisplayName)
        Dim answer = MessageBox.Show(Me,
            "Remove " & displayHint & " from your team?" & vbCrLf & vbCrLf &
            "They lose access immediately. Job history they touched stays attached to them.",
            "Remove team member",
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        ' Any answer but Yes, including closing the box, ends here before any call is made.
        If answer <> DialogResult.Yes Then Return
        cmdMemberRemove.Enabled = False
        lblTeamEditStatus.ForeColor = Drawing.Color.DimGray
        lblTeamEditStatus.Text = "Removing..."
        Try
            Await _client.Team.RemoveMemberAsync(target.AccountPublicId)
            lblTeamEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblTeamEditStatus.Text = "Member removed."
            Await ReloadTeamAsync()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Drawing.Color.Firebrick
            lblTeamEditStatus.Text = "Remove failed: " & ex.Message
        Finally
            cmdMemberRemove.Enabled = True
        End Try
    End Sub

    ' Cancel a pending invite. Separate endpoint from the
    ' normal member remove (pending invites aren't members yet).
    Private Async Sub cmdMemberCancelInvite_Click(sender As Object, e As EventArgs) _
        Handles cmdMemberCancelInvite.Click
        If _client Is Nothing OrElse _selectedTeamInvite Is Nothing Then
            Return
        End If
        Dim target As PendingInvitationDto = _selectedTeamInvite
        cmdMemberCancelInvite.Enabled = False
        lblTeamEditStatus.ForeColor = Drawing.Color.DimGray
        lblTeamEditStatus.Text = "Cancelling invite..."
        Try
            ' Invitations are cancelled by their Id, not an AccountPublicId, because a pending
            ' invite has no member account yet.
            Await _client.Team.CancelInvitationAsync(target.Id)
            lblTeamEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblTeamEditStatus.Text = "Invitation cancelled."
            Await ReloadTeamAsync()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
        Catch ex As Exception
            lblTeamEditStatus.ForeColor = Drawing.Color.Firebrick
            lblTeamEditStatus.Text = "Cancel failed: " & ex.Message
        Finally
            cmdMemberCancelInvite.Enabled = True
        End Try
    End Sub

#End Region

#Region "Jobs tab data load + display (flat Jobs tab)"

    ' Re-fires the /jobs call with the spin filters. Doesn't
    ' cache because the call is cheap + filters change constantly.
    Private Async Sub cmdRefreshJobs_Click(sender As Object, e As EventArgs) _
        Handles cmdRefreshJobs.Click
        Await ReloadJobsAsync()
    End Sub

    ' Filter toggles reload the flat jobs list so the checkbox
    ' feels immediate.
    Private Async Sub chkJobsShowCompleted_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkJobsShowCompleted.CheckedChanged
        ' CheckedChanged also fires when code sets the box, so a programmatic change reloads the
        ' jobs list too.
        Await ReloadJobsAsync()
    End Sub

    ' See chkJobsShowCompleted_CheckedChanged.
    Private Async Sub chkJobsShowCancelled_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkJobsShowCancelled.CheckedChanged
        Await ReloadJobsAsync()
    End Sub

#End Region

        #If REPEAT Then ' another version of these members is built (README)
        ''' <summary>
        ''' This handler is Async Sub, so the form shows once the first Await starts and tab data
        ''' fills in afterwards.
        ''' </summary>
        Private Async Sub frmSelrodexProfile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            BusinessFormChrome.ApplyChrome(Me, Nothing, Nothing)
            ' A client assigned before Load is kept; the bridge is asked only when none is set.
            If _client Is Nothing Then _client = SelrodexBusinessIntegrationBridge.GetClient()
            ' Returning here means the tab and account-change handlers below are never attached
            ' for a signed-out window.
            If _client Is Nothing OrElse Not _client.IsAuthenticated Then
                ShowStatus("Not signed in.", True)
                Return
            End If

            ' Initial render from State.Account.
            BindAccount(_client.State.Account)
            ' Build the feedback category radios + load
            ' Show Feedback add-on gate.
            InitFeedbackTab()
            ' This runs before the SelectedIndexChanged handler is attached, so a tab switch made
            ' here does not reach OnTabChanged. The LoadCurrentTabAsync call at the end loads that
            ' tab instead.
            ApplyPreselectTab()
            ' Lazy data load per tab — subscribe before fire so the Team
            ' tab catches the very first click. The handler re-loads the
            ' current tab's data on every switch.
            AddHandler tabs.SelectedIndexChanged, AddressOf OnTabChanged
            AddHandler SelrodexBusinessIntegrationBridge.AccountChanged, AddressOf OnBridgeAccountChanged

            ' The Job Notifications summary card is part of the Account
            ' tab. Render once on load so the user sees counts immediately
            ' without needing to click into the Job Notifications menu item.
            RefreshJobNotificationsCard()

            ' Kick off the support-credits fetch once so the
            ' warning banner can render instantly on subsequent
            ' SelectedIndexChanged without re-hitting the server. Runs
            ' in background; the next LoadCurrentTabAsync run picks up
            ' the cached value (or the banner refreshes once the fetch
            ' completes).
            ReloadSupportCreditsAsync()

            ' Kick off the active tab's data load. This must happen BEFORE
            ' the caller starts BeginInvoke'ing FocusInvitePublicId so focus
            ' flows cleanly into the Team tab's populated invite list.
            Await LoadCurrentTabAsync()
        End Sub
        #End If

End Class
