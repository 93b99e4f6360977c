' Fills the jobs tab: it loads the job list with its billing data, and for the selected job it
' lists that job's attached files and can cache one of them in a local folder. ReloadJobsAsync
' fetches clients on the first load only, then jobs, then billing indexed by job PublicId, and
' then renders. Selecting a row binds the job and starts LoadJobFilesAsync, which drops its result
' if the selection changed while it waited. State is shared through _client, _jobsClients,
' _jobsRows, _jobsBilling and _jobFiles.
Option Strict Off
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Imports SButton

Partial Public Class frmSelrodexProfile
    Inherits Form

    ' ============================================================
    ' Jobs
    ' ============================================================
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function ReloadJobsAsync() As Task
        ' Returns before WithBusy, so the busy state is never turned on here and the Finally block
        ' never runs.
        If _client Is Nothing Then Exit Function
        WithBusy(True, "Loading jobs...")
        Try
            ' A failed client fetch leaves an empty, non-Nothing list, so clients are not fetched
            ' again on later reloads and the combo is still filled.
            If _jobsClients Is Nothing Then
                Try
                    _jobsClients = Await _client.Clients.ListAsync(False, CancellationToken.None)
                Catch ex As Exception
                    _jobsClients = New List(Of ClientDto)()
                End Try
                PopulateClientsCombo()
            End If

            ' The two checkboxes decide whether completed and cancelled jobs are included.
            _jobsRows = Await _client.Jobs.ListAsync(chkJobsShowCompleted.Checked, chkJobsShowCancelled.Checked, Nothing, CancellationToken.None)

            ' Fetch the billing summary too and index it by the job's
            ' PublicId so RenderJobsList can look each row up directly.
            ' If the call fails, fall back to no billing data.
            Try
                Dim billing = Await _client.Billing.GetSummaryAsync(CancellationToken.None)
                If billing IsNot Nothing AndAlso billing.Jobs IsNot Nothing Then
                    _jobsBilling = New Dictionary(Of String, JobBillingSummaryDto)()
                    For Each entry In billing.Jobs
                        If entry Is Nothing OrElse String.IsNullOrEmpty(entry.JobPublicId) Then
                            Continue For
                        End If
                        ' Rows with no JobPublicId are skipped. If two entries share an id, the
                        ' later one overwrites the earlier one.
                        _jobsBilling(entry.JobPublicId) = entry
                    Next
                Else
                    _jobsBilling = Nothing
                End If
            Catch ex As Exception
                _jobsBilling = Nothing
            End Try

            ' Runs only after a successful load, so any tier-gate overlay left by an earlier 402
            ' is removed.
            ClearGateOverlay(tabJobs)
            RenderJobsList()
            ShowStatus($"{_jobsRows.Count.ToString} job(s).", False)

        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")

        Catch ex As Exception
            ShowStatus($"Load failed: {ex.Message}", True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

    Private Async Sub lstJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstJobs.SelectedIndexChanged
        If lstJobs.SelectedItems.Count = 0 Then
            ' With no row selected, the detail form and the files list are both cleared.
            BindJobToForm(Nothing)
            ClearJobFiles()
            Exit Sub
        End If
        ' TryCast returns Nothing if the Tag is not a JobDto. LoadJobFilesAsync then only clears
        ' the list and exits.
        Dim m = TryCast(lstJobs.SelectedItems(0).Tag, JobDto)
        BindJobToForm(m)
        ' Load the files attached to the selected job.
        Await LoadJobFilesAsync(m)
    End Sub
    #End If

    ' ============================================================
    ' Job detail panel - files list
    '
    ' Lists the files attached to the job. The Download button
    ' pulls the selected file into the local cache and the Open
    ' button opens it.
    ' ============================================================
    Private Async Function LoadJobFilesAsync(j As JobDto) As Task
        ' The list is cleared before the await, so files from the previously selected job are
        ' never shown while the new request is pending.
        ClearJobFiles()
        If j Is Nothing OrElse _client Is Nothing OrElse
            String.IsNullOrEmpty(j.PublicId) Then
            Exit Function
        End If
        Try
            Dim files = Await _client.Jobs.ListMarketplaceFilesAsync(j.PublicId, CancellationToken.None)
            ' If the user picked another job during the await, this older result is discarded and
            ' the list is left alone.
            If Not IsCurrentJob(j) Then Exit Function
            _jobFiles = files
        Catch ex As Exception
            If Not IsCurrentJob(j) Then Exit Function
            ' On failure the list ends up empty and the error shows in the status bar.
            _jobFiles = Nothing
            ShowStatus($"Loading files failed: {ex.Message}", True)
        End Try

        lstJobFiles.BeginUpdate()
        lstJobFiles.Items.Clear()
        If _jobFiles IsNot Nothing Then
            For Each f In _jobFiles
                Dim lvi As New ListViewItem(If(f.OriginalFilename, "(file)"))
                lvi.SubItems.Add(FormatFileSize(f.SizeBytes))
                ' A Kind of "message", in any letter case, is labelled Chat. Every other kind,
                ' including Nothing, is labelled Drawing.
                lvi.SubItems.Add(If(String.Equals(f.Kind, "message", StringComparison.OrdinalIgnoreCase),
                                    "Chat", "Drawing"))
                lvi.Tag = f
                lstJobFiles.Items.Add(lvi)
            Next
        End If
        lstJobFiles.EndUpdate()
        ' The folder button is enabled only when the job has at least one file.
        cmdJobFileOpenFolder.Enabled = _jobFiles IsNot Nothing AndAlso _jobFiles.Count > 0
    End Function

    ' Resolves (or materialises) the local cache path for a
    ' customer-attached file. A cached copy whose size matches
    ' the server's is reused; otherwise the file is downloaded
    ' again and overwrites the cached copy.
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function EnsureJobFileCachedAsync(f As QuoteFileDto) As Task(Of String)
        Dim dir As String = JobCacheDir()
        ' For example, id "abc" with filename "x.pdf" gives "abc_x.pdf" before sanitising, and a
        ' missing filename gives just "abc". The id prefix keeps files with the same name from
        ' different records apart.
        Dim safeName As String = MakeSafeFileName(If(f.OriginalFilename Is Nothing, f.PublicId, f.PublicId & "_" & f.OriginalFilename))
        Dim cachePath As String = Path.Combine(dir, safeName)

        If File.Exists(cachePath) AndAlso New FileInfo(cachePath).Length = f.SizeBytes Then
            Return cachePath
        End If

        Using dl = Await _client.Marketplace.Files.DownloadAsync(f.PublicId, CancellationToken.None)
            ' FileMode.Create truncates any stale cached copy, so the new download replaces it
            ' completely.
            Using fs As New FileStream(cachePath, FileMode.Create, FileAccess.Write, FileShare.None)
                Await dl.Stream.CopyToAsync(fs)
            End Using
        End Using
        Return cachePath
    End Function

    Private Async Sub cmdJobFileDownload_Click(sender As Object, e As EventArgs) Handles cmdJobFileDownload.Click
        Dim f As QuoteFileDto = SelectedJobFile()
        If f Is Nothing Then Exit Sub
        WithBusy(True, $"Downloading {If(f.OriginalFilename, "file")}...")
        Try
            Dim savedPath As String = Await EnsureJobFileCachedAsync(f)
            ShowStatus($"Saved to {savedPath}", False)
        Catch ex As Exception
            ShowStatus($"Download failed: {ex.Message}", True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdJobFileOpen_Click(sender As Object, e As EventArgs) Handles cmdJobFileOpen.Click
        Await OpenSelectedJobFileAsync()
    End Sub
    #End If

End Class
