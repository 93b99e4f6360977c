' Handles the job buttons on the profile form: saving a new or existing job, cloning the selected
' job, and marking it complete, reopened or cancelled. Each handler first checks for a connected
' client. It then disables its button or flags the form busy, awaits the service call, reloads the
' job list and reselects the affected job by its public id. A 402 response goes to the tier-gate
' handler on the job list, and any other exception becomes a status message. The shared
' _selectedJob field decides whether a save creates a job or updates one.
Option Strict On
Option Explicit On
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ' Jobs tab. Split out for maintainability; Partial Class keeps every
    ' existing call site compiling without modification.

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdJobSave_Click(sender As Object, e As EventArgs) Handles cmdJobSave.Click
        ' With no client connected, nothing can be sent, so the click is ignored without any
        ' message.
        If _client Is Nothing Then Return
        ' A null Text becomes an empty string before Trim, so a name made only of spaces fails the
        ' required check below.
        Dim nameStr As String = If(txtJobName.Text, "").Trim()
        If nameStr.Length = 0 Then
            lblJobEditStatus.ForeColor = Drawing.Color.Firebrick
            lblJobEditStatus.Text = "Name is required."
            txtJobName.Focus()
            Return
        End If

        Dim clientPublicId As String = Nothing
        ' If nothing is picked, or the item is not a JobClientItem, clientPublicId stays Nothing
        ' and the job is sent with no client.
        Dim selected = TryCast(cboJobClient.SelectedItem, JobClientItem)
        If selected IsNot Nothing Then clientPublicId = selected.PublicId

        Dim dueUtc As DateTime? = Nothing
        ' The picker shows local time, which is converted to UTC. An unchecked box sends Nothing
        ' whatever the picker shows.
        If chkJobHasDue.Checked Then dueUtc = dtpJobDue.Value.ToUniversalTime()
        Dim reminderUtc As DateTime? = Nothing
        If chkJobHasReminder.Checked Then reminderUtc = dtpJobReminder.Value.ToUniversalTime()
        Dim reminderOffset As Integer? = Nothing
        ' A zero offset is sent as Nothing rather than 0.
        If numJobReminderOffset.Value > 0D Then reminderOffset = CInt(numJobReminderOffset.Value)
        Dim priority As Integer = CInt(numJobPriority.Value)
        ' The rate becomes whole cents. Decimal Math.Round uses banker's rounding, so 12.345
        ' becomes 1234.5 and then 1234, while 12.355 becomes 1235.5 and then 1236.
        Dim rateCents As Long = CLng(Math.Round(numJobRate.Value * 100D))
        ' Blank notes are sent as Nothing, and other notes are trimmed.
        Dim notes As String = If(String.IsNullOrWhiteSpace(txtJobNotes.Text), Nothing, txtJobNotes.Text.Trim())

        ' The button stays disabled until Finally, so a second click cannot start another save
        ' while this one is pending.
        cmdJobSave.Enabled = False
        lblJobEditStatus.ForeColor = Drawing.Color.DimGray
        lblJobEditStatus.Text = "Saving..."
        Try
            Dim saved As JobDto
            ' With no job selected the save creates a job. Otherwise it updates the selected job's
            ' PublicId.
            If _selectedJob Is Nothing Then
                ' New jobs ship in AUD; a future currency picker can thread a
                ' param through without breaking the contract.
                saved = Await _client.Jobs.CreateAsync(nameStr, clientPublicId, rateCents, "AUD", notes, dueUtc, reminderUtc, reminderOffset, priority)
            Else
                saved = Await _client.Jobs.UpdateAsync(_selectedJob.PublicId, nameStr, clientPublicId, rateCents, "AUD", notes, dueUtc, reminderUtc, reminderOffset, priority)
            End If
            lblJobEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblJobEditStatus.Text = "Saved."
            ' Reload before selection so the new/updated row exists in the
            ' intermediate _jobs snapshot. Otherwise SelectJob() looks up a
            ' stale _selectedJob.PublicId (new jobs) and early-returns,
            ' leaving _selectedJob pointing at the old DTO -- and the next
            ' Save would PUT to that old PublicId silently overwriting the
            ' first saved record.
            Await ReloadJobsAsync()
            SelectJobByPublicId(saved.PublicId)
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            ' Defence-in-depth tier gate (same pattern as cmdJobsRefresh_Click).
            HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            ' Any other failure leaves the form as it was, so the user can correct the fields and
            ' save again.
            lblJobEditStatus.ForeColor = Drawing.Color.Firebrick
            lblJobEditStatus.Text = "Save failed: " & ex.Message
        Finally
            ' Runs on success, failure and the tier-gate path alike, so the button is never left
            ' disabled.
            cmdJobSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdJobClone_Click(sender As Object, e As EventArgs) Handles cmdJobClone.Click
        ' Cloning needs a selected job as its source.
        If _client Is Nothing OrElse _selectedJob Is Nothing Then Return
        cmdJobClone.Enabled = False
        lblJobEditStatus.ForeColor = Drawing.Color.DimGray
        lblJobEditStatus.Text = "Cloning..."
        Try
            ' The returned DTO carries the copy's own PublicId, which is the one reselected below.
            Dim cloned = Await _client.Jobs.CloneAsync(_selectedJob.PublicId)
            ' Reload before selection so the clone row exists in the
            ' intermediate _jobs snapshot (otherwise SelectJob early-returns
            ' on the stale _selectedJob.PublicId and the next save writes
            ' back to the original).
            Await ReloadJobsAsync()
            SelectJobByPublicId(cloned.PublicId)
            lblJobEditStatus.ForeColor = Drawing.Color.SeaGreen
            lblJobEditStatus.Text = "Cloned. Set the due date for the new run."
            ' Focus moves to the due-date checkbox, matching the prompt to set a new date.
            chkJobHasDue.Focus()
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            ' Defence-in-depth tier gate (same pattern as cmdJobsRefresh_Click).
            HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            lblJobEditStatus.ForeColor = Drawing.Color.Firebrick
            lblJobEditStatus.Text = "Clone failed: " & ex.Message
        Finally
            cmdJobClone.Enabled = True
        End Try
    End Sub
    #End If

    ' Each status button shares the same shape: guard _selectedJob, flag busy
    ' via WithBusy, call the matching SDK method, refresh the list, reselect
    ' the same row.
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdJobComplete_Click(sender As Object, e As EventArgs) Handles cmdJobComplete.Click
        ' The lambda reads _selectedJob only when JobStatusTransition invokes it, after its guard,
        ' so a missing selection returns before any dereference.
        Await JobStatusTransition(Function() _client.Jobs.MarkCompleteAsync(_selectedJob.PublicId), "Marking complete...")
    End Sub

    Private Async Sub cmdJobReopen_Click(sender As Object, e As EventArgs) Handles cmdJobReopen.Click
        Await JobStatusTransition(Function() _client.Jobs.ReopenAsync(_selectedJob.PublicId), "Reopening...")
    End Sub

    Private Async Sub cmdJobCancel_Click(sender As Object, e As EventArgs) Handles cmdJobCancel.Click
        Await JobStatusTransition(Function() _client.Jobs.CancelAsync(_selectedJob.PublicId), "Cancelling...")
    End Sub
    #End If

    Private Async Function JobStatusTransition(action As Func(Of Task), busyMsg As String) As Task
        If _client Is Nothing OrElse _selectedJob Is Nothing Then Return
        ' The id is captured before the reload, so the row reselected is the one acted on,
        ' whatever _selectedJob holds afterwards.
        Dim publicId = _selectedJob.PublicId
        ' Every path through the Try reaches the matching WithBusy(False) in Finally.
        WithBusy(True, busyMsg)
        Try
            Await action()
            Await ReloadJobsAsync()
            SelectJobByPublicId(publicId)
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            ' Defence-in-depth tier gate (same pattern as cmdJobsRefresh_Click).
            HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            ' Status-change errors are reported through ShowStatus, not lblJobEditStatus as in
            ' save and clone.
            ShowStatus("Status change failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

End Class
