' Handles the profile window's team and job actions by calling the Team, Jobs, Clients and Billing
' services on _client and showing the results on the form. Each team action disables its button,
' shows a grey progress message, awaits the server, and reloads the team list on success. The
' refresh button and both job filter checkboxes all go through ReloadJobsAsync. It loads the
' client list once, fetches jobs using the current filters, and indexes billing figures by job ID.
' A 402 response is sent to HandleTierGate instead of appearing as an ordinary error.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile
   Inherits System.Windows.Forms.Form

   ' ---- Team management ----

   #If REPEAT Then ' another version of these members is built (README)
   Private Async Sub cmdMemberRemove_Click(sender As Object, e As EventArgs) Handles cmdMemberRemove.Click
      If _client Is Nothing OrElse _selectedTeamMember Is Nothing Then Return
      ' Copies the selection into a local, so the prompt and the removal refer to the same member
      ' even if the field changes during the awaits.
      Dim m = _selectedTeamMember
      ' Falls back to the email when the display name is blank. Any answer other than Yes returns
      ' before anything is disabled.
      If MessageBox.Show(Me, $"Remove {If(String.IsNullOrWhiteSpace(m.DisplayName), m.Email, m.DisplayName)} from your team?" & vbCrLf & vbCrLf &
                         "They lose access immediately. Job history they touched stays attached to them.",
                         "Remove team member", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return

      ' Show in-progress feedback - Remove fires a billing event server-
      ' side which can take a few seconds, so the button just clicking
      ' and nothing visible happening felt broken. Disable while the
      ' round-trip is outstanding so double-clicks can't fan out into
      ' two removals.
      cmdMemberRemove.Enabled = False
      lblTeamEditStatus.ForeColor = Color.DimGray
      lblTeamEditStatus.Text = "Removing..."

      Try
         Await _client.Team.RemoveMemberAsync(m.AccountPublicId)
         lblTeamEditStatus.ForeColor = Color.SeaGreen
         lblTeamEditStatus.Text = "Member removed."
         Await ReloadTeamAsync()
      Catch ex As SelrodexApiException When ex.StatusCode = 402
         HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
      Catch ex As Exception
         lblTeamEditStatus.ForeColor = Color.Firebrick
         lblTeamEditStatus.Text = "Remove failed: " & ex.Message
      Finally
         ' Runs after success, the tier gate or a failure, so the button is never left disabled.
         cmdMemberRemove.Enabled = True
      End Try
   End Sub

   Private Async Sub cmdMemberCancelInvite_Click(sender As Object, e As EventArgs) Handles cmdMemberCancelInvite.Click
      If _client Is Nothing OrElse _selectedTeamInvite Is Nothing Then Return
      Dim inv = _selectedTeamInvite
      ' Unlike removal, cancelling an invitation asks for no confirmation.
      cmdMemberCancelInvite.Enabled = False
      lblTeamEditStatus.ForeColor = Color.DimGray
      lblTeamEditStatus.Text = "Cancelling invite..."
      Try
         Await _client.Team.CancelInvitationAsync(inv.Id)
         lblTeamEditStatus.ForeColor = Color.SeaGreen
         lblTeamEditStatus.Text = "Invitation cancelled."
         Await ReloadTeamAsync()
      Catch ex As SelrodexApiException When ex.StatusCode = 402
         HandleTierGate(lstTeam, ex, "Multi-user team management requires Business Plus.")
      Catch ex As Exception
         lblTeamEditStatus.ForeColor = Color.Firebrick
         lblTeamEditStatus.Text = "Cancel failed: " & ex.Message
      Finally
         cmdMemberCancelInvite.Enabled = True
      End Try
   End Sub
   #End If


   ' =====================================================================
   '  JOBS TAB
   ' =====================================================================

   #If REPEAT Then ' another version of these members is built (README)
   Private Async Sub cmdRefreshJobs_Click(sender As Object, e As EventArgs) Handles cmdRefreshJobs.Click
      Await ReloadJobsAsync()
   End Sub

   Private Async Sub chkJobsShowCompleted_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobsShowCompleted.CheckedChanged
      Await ReloadJobsAsync()
   End Sub

   Private Async Sub chkJobsShowCancelled_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobsShowCancelled.CheckedChanged
      Await ReloadJobsAsync()
   End Sub
   #End If

   Private Async Function ReloadJobsAsync() As Task
      If _client Is Nothing Then Return
      WithBusy(True, "Loading jobs...")
      Try
         ' Nothing means the client list hasn't been loaded yet. A failed fetch leaves it so,
         ' and the next reload tries again.
         If _jobsClients Is Nothing Then
            Try
               _jobsClients = Await _client.Clients.ListAsync(False)
            Catch
            End Try
            PopulateClientsCombo()
         End If

         ' The two checkbox states are passed as the completed and cancelled filters, so toggling
         ' either one fetches the jobs again.
         _jobsRows = Await _client.Jobs.ListAsync(chkJobsShowCompleted.Checked,
                                                  chkJobsShowCancelled.Checked,
                                                  Nothing)

         ' Pull the billing summary too so the Jobs grid can render
         ' estimate-vs-actual.
         Try
            ' Billing is optional. Any failure here leaves _jobsBilling as Nothing, and the job
            ' list still renders.
            Dim summary = Await _client.Billing.GetSummaryAsync()
            If summary IsNot Nothing AndAlso summary.Jobs IsNot Nothing Then
               _jobsBilling = New Dictionary(Of String, JobBillingSummaryDto)()
               For Each jb In summary.Jobs
                  If jb IsNot Nothing AndAlso Not String.IsNullOrEmpty(jb.JobPublicId) Then
                     ' Assigning by key instead of using Add means a duplicate JobPublicId keeps
                     ' the last entry instead of throwing. Entries with no ID are skipped.
                     _jobsBilling(jb.JobPublicId) = jb
                  End If
               Next
            Else
               _jobsBilling = Nothing
            End If
         Catch
            _jobsBilling = Nothing
         End Try

         ' Removes any earlier tier-gate overlay once the jobs have loaded.
         ClearGateOverlay(tabJobs)
         RenderJobsList()
         ShowStatus($"{_jobsRows.Count} job(s).", False)
      Catch ex As SelrodexApiException When ex.StatusCode = 402
         HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")
      Catch ex As Exception
         ShowStatus("Load failed: " & ex.Message, True)
      Finally
         ' Ends the busy state whichever path the load took.
         WithBusy(False, Nothing)
      End Try
   End Function

End Class
