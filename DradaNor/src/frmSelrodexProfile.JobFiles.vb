' Selecting a job binds it to the form and refills the file list from the job's marketplace files,
' each row tagged with its file record. Download, Open and double-click all take the selected row
' through one cache routine, which names the file after its public id and original filename in the
' job cache folder. A cached copy whose length matches the reported size is reused; otherwise the
' file is downloaded over it.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Partial Public Class frmSelrodexProfile
    Inherits Form

    Private Async Sub lstJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstJobs.SelectedIndexChanged
        ' With nothing selected, both the form and the file list are cleared, so no files from a
        ' previously selected job remain.
        If lstJobs.SelectedItems.Count = 0 Then
            BindJobToForm(Nothing)
            ClearJobFiles()
            Return
        End If
        Dim j = TryCast(lstJobs.SelectedItems(0).Tag, JobDto)
        BindJobToForm(j)
        Await LoadJobFilesAsync(j)
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function LoadJobFilesAsync(j As JobDto) As Task
        ClearJobFiles()
        ' A missing job, client or public id returns right after ClearJobFiles, so no request is
        ' made.
        If j Is Nothing OrElse _client Is Nothing OrElse String.IsNullOrEmpty(j.PublicId) Then Return
        Try
            ' A failed request is handled like having no files: the list ends up empty and the
            ' folder button disabled.
            Dim files = Await _client.Jobs.ListMarketplaceFilesAsync(j.PublicId, Threading.CancellationToken.None)
            If Not IsCurrentJob(j) Then Return
            _jobFiles = files
        Catch
            If Not IsCurrentJob(j) Then Return
            _jobFiles = Nothing
        End Try
        lstJobFiles.BeginUpdate()
        lstJobFiles.Items.Clear()
        If _jobFiles IsNot Nothing Then
            For Each f As QuoteFileDto In _jobFiles
                Dim item As New ListViewItem(If(f.OriginalFilename, "(file)"))
                item.SubItems.Add(FormatFileSize(f.SizeBytes))
                ' Server now returns "drawing" / "message" (chat enclosures); older
                ' accounts may still send the legacy "attachment" string.
                item.SubItems.Add(If(String.Equals(f.Kind, "message", StringComparison.OrdinalIgnoreCase), "Chat", "Drawing"))
                item.Tag = f
                lstJobFiles.Items.Add(item)
            Next
        End If
        lstJobFiles.EndUpdate()
        cmdJobFileOpenFolder.Enabled = (_jobFiles IsNot Nothing AndAlso _jobFiles.Count > 0)
    End Function
    #End If

    Private Function IsCurrentJob(j As JobDto) As Boolean
        Return lstJobs.SelectedItems.Count > 0 AndAlso lstJobs.SelectedItems(0).Tag Is j
    End Function

    Private Async Function EnsureJobFileCachedAsync(f As QuoteFileDto) As Task(Of String)
        Dim dir = JobCacheDir()
        Dim wantedName = If(f.OriginalFilename Is Nothing, f.PublicId, f.PublicId & "_" & f.OriginalFilename)
        Dim targetPath = System.IO.Path.Combine(dir, MakeSafeFileName(wantedName))
        Dim expectedBytes = f.SizeBytes
        ' Only the length is compared. For example, a cached 2048-byte file with SizeBytes 2048 is
        ' returned as it is, while any other length falls through and FileMode.Create truncates
        ' and rewrites the file.
        If System.IO.File.Exists(targetPath) Then
            Dim existingSize = New System.IO.FileInfo(targetPath).Length
            If existingSize = expectedBytes Then Return targetPath
        End If
        Using dl = Await _client.Marketplace.Files.DownloadAsync(f.PublicId, Threading.CancellationToken.None)
            Using fs As New System.IO.FileStream(targetPath, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
                Await dl.Stream.CopyToAsync(fs)
            End Using
        End Using
        Return targetPath
    End Function

    Private Async Sub cmdJobFileDownload_Click(sender As Object, e As EventArgs) Handles cmdJobFileDownload.Click
        Dim f = SelectedJobFile()
        If f Is Nothing Then Return
        ' WithBusy(True) is paired with WithBusy(False) in the Finally block, so the busy state
        ' ends whether the download succeeds or throws.
        WithBusy(True, "Downloading " & (If(f.OriginalFilename, "file")) & "...")
        Try
            Dim path = Await EnsureJobFileCachedAsync(f)
            ShowStatus("Saved to " & path, False)
        Catch ex As Exception
            ShowStatus("Download failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdJobFileOpen_Click(sender As Object, e As EventArgs) Handles cmdJobFileOpen.Click
        Await OpenSelectedJobFileAsync()
    End Sub

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub lstJobFiles_DoubleClick(sender As Object, e As EventArgs) Handles lstJobFiles.DoubleClick
        Await OpenSelectedJobFileAsync()
    End Sub
    #End If

    ''' <summary>
    ''' The Open button and double-click both use this routine: the file is cached first and then
    ''' launched, and an exception from either step becomes an error status.
    ''' </summary>
    Private Async Function OpenSelectedJobFileAsync() As Task
        Dim f = SelectedJobFile()
        If f Is Nothing Then Return
        WithBusy(True, "Opening " & (If(f.OriginalFilename, "file")) & "...")
        Try
            Dim path = Await EnsureJobFileCachedAsync(f)
            LaunchFile(path)
            ShowStatus("Opened " & System.IO.Path.GetFileName(path), False)
        Catch ex As Exception
            ShowStatus("Open failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

End Class
