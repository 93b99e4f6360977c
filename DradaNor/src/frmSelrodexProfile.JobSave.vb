' Job workflow handlers for the profile form: opening a job's attached file, saving the job
' header, cloning a job and changing its status. Each handler disables its button or marks the
' form busy, calls `_client.Jobs` (or the file cache), and restores the UI in a `Finally` block.
' After a save or clone, the job list is reloaded and the returned job is reselected by its
' `PublicId`. `_client` and `_selectedJob` are shared state that the handlers read but do not set.
Imports System.IO
Imports System.Threading
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    ''' <summary>
    ''' Double-clicking the file list opens the selected file, the same as the open action.
    ''' </summary>
    Private Async Sub lstJobFiles_DoubleClick(sender As Object, e As EventArgs) _
        Handles lstJobFiles.DoubleClick
        Await OpenSelectedJobFileAsync()
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Only compiled when `REPEAT` is defined. Gets the file into the local cache, then launches
    ''' it, and reports failures in the status bar rather than throwing.
    ''' </summary>
    Private Async Function OpenSelectedJobFileAsync() As Task
        Dim file = SelectedJobFile()
        If file Is Nothing Then Return
        ' When `OriginalFilename` is `Nothing`, the busy text falls back to the word "file".
        WithBusy(True, "Opening " & If(file.OriginalFilename, "file") & "...")
        Try
            Dim localPath = Await EnsureJobFileCachedAsync(file)
            LaunchFile(localPath)
            ShowStatus("Opened " & Path.GetFileName(localPath), False)
        Catch ex As Exception
            ShowStatus("Open failed: " & ex.Message, True)
        Finally
            ' Clearing the busy state in `Finally` keeps the form usable after a failed download
            ' or launch.
            WithBusy(False, Nothing)
        End Try
    End Function
    #End If
#Region "  Job workflow buttons  "

    ''' <summary>
    '''     Save the job header. Create when no job is selected, update otherwise.
    ''' </summary>
    Private Async Sub cmdJobSave_Click(sender As Object, e As EventArgs) _
        Handles cmdJobSave.Click
        If (_client Is Nothing) Then Return
        ' `If(..., "")` guards against a `Nothing` text before `Trim`, so a name made only of
        ' whitespace fails the required check.
        Dim name = If(txtJobName.Text, "").Trim()
        If name.Length = 0 Then
            lblJobEditStatus.ForeColor = Color.Firebrick
            lblJobEditStatus.Text = "Name is required."
            txtJobName.Focus()
            Return
        End If

        ' Evaluates to `Nothing` when no client is picked or the item is not a `JobClientItem`, so
        ' the job is saved without a client.
        Dim clientId = TryCast(cboJobClient.SelectedItem, JobClientItem)?.PublicId
        Dim dueAt As DateTime? = Nothing
        ' Dates are sent in UTC; an unchecked box sends `Nothing`.
        If chkJobHasDue.Checked Then dueAt = dtpJobDue.Value.ToUniversalTime()
        Dim reminderAt As DateTime? = Nothing
        If chkJobHasReminder.Checked Then reminderAt = dtpJobReminder.Value.ToUniversalTime()
        Dim remOffset As Integer? = Nothing
        ' An offset of 0 is treated as no reminder offset.
        If numJobReminderOffset.Value > 0 Then remOffset = CInt(numJobReminderOffset.Value)
        Dim priority = CInt(numJobPriority.Value)
        ' Converts dollars to whole cents. `Math.Round` on a `Decimal` rounds halves to even, so
        ' 12.345 becomes 1234.5 and then 1234.
        Dim rateCents = CLng(Math.Round(numJobRate.Value * 100))
        Dim notes = If(String.IsNullOrWhiteSpace(txtJobNotes.Text), Nothing,
                       txtJobNotes.Text.Trim)

        ' Disabling the button blocks a second save while one is in flight; `Finally` re-enables
        ' it.
        cmdJobSave.Enabled = False
        lblJobEditStatus.ForeColor = Color.DimGray
        lblJobEditStatus.Text = "Saving..."
        Try
            Dim result As JobDto
            ' With no job selected the header is created, otherwise the selected job is updated;
            ' the currency is always "AUD".
            If _selectedJob Is Nothing Then
                result = Await _client.Jobs.CreateAsync(name, clientId,
                                                        rateCents, "AUD",
                                                        notes,
                                                        dueAt, reminderAt,
                                                        remOffset,
                                                        priority, CancellationToken.None)
            Else
                result = Await _client.Jobs.UpdateAsync(_selectedJob.PublicId, name, clientId,
                                                        rateCents, "AUD", notes,
                                                        dueAt, reminderAt, remOffset, priority,
                                                        CancellationToken.None)
            End If
            ' Reloading before selecting by the returned id makes a newly created job the current
            ' selection.
            Await ReloadJobsAsync()
            SelectJobByPublicId(result.PublicId)
            lblJobEditStatus.ForeColor = Color.SeaGreen
            lblJobEditStatus.Text = "Saved."
        Catch apiEx As SelrodexApiException When apiEx.StatusCode = 402
            HandleTierGate(lstJobs, apiEx, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            lblJobEditStatus.ForeColor = Color.Firebrick
            lblJobEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdJobSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdJobClone_Click(sender As Object, e As EventArgs) _
        Handles cmdJobClone.Click
        If _client Is Nothing OrElse _selectedJob Is Nothing Then Return

        cmdJobClone.Enabled = False
        lblJobEditStatus.ForeColor = Color.DimGray
        lblJobEditStatus.Text = "Cloning..."
        Try
            ' The clone gets a new id, which is reselected after the reload; focus then moves to
            ' the due date for the new run.
            Dim clone = Await _client.Jobs.CloneAsync(_selectedJob.PublicId, CancellationToken.None)
            Await ReloadJobsAsync()
            SelectJobByPublicId(clone.PublicId)
            lblJobEditStatus.ForeColor = Color.SeaGreen
            lblJobEditStatus.Text = "Cloned. Set the due date for the new run."
            chkJobHasDue.Focus()
        Catch apiEx As SelrodexApiException When apiEx.StatusCode = 402
            HandleTierGate(lstJobs, apiEx, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            lblJobEditStatus.ForeColor = Color.Firebrick
            lblJobEditStatus.Text = "Clone failed: " & ex.Message
        Finally
            cmdJobClone.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdJobComplete_Click(sender As Object, e As EventArgs) _
        Handles cmdJobComplete.Click
        ' The lambda defers the API call to `JobStatusTransition`, and `_selectedJob` is read only
        ' when the lambda runs.
        Await JobStatusTransition(Function() _client.Jobs.CompleteAsync(_selectedJob.PublicId), "Marking complete...")
    End Sub

    Private Async Sub cmdJobReopen_Click(sender As Object, e As EventArgs) _
        Handles cmdJobReopen.Click
        Await JobStatusTransition(Function() _client.Jobs.ReopenAsync(_selectedJob.PublicId), "Reopening...")
    End Sub

    Private Async Sub cmdJobCancel_Click(sender As Object, e As EventArgs) _
        Handles cmdJobCancel.Click
        Await JobStatusTransition(Function() _client.Jobs.CancelAsync(_selectedJob.PublicId), "Cancelling...")
    End Sub

#End Region
End Class
