' Handles the bid-file buttons, bid acceptance and loading of the message thread for the selected
' bid on the quote request detail form. Each handler reads its target from the form's lists or
' shared fields (_activeBidFilesPublicId, _activeBidPublicId, _allBids) and calls the marketplace
' client. After a change it sets DataChanged and reloads the file list or the whole form. Controls
' are disabled or the busy state is set while a call runs, and Finally blocks restore them.
' Failures are shown as status text or a message box and are not rethrown.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmQuoteRequestDetail
    Inherits Form

    Private Async Sub cmdBidFileAdd_Click(sender As Object, e As EventArgs) Handles cmdBidFileAdd.Click
        ' The field is copied into a local so the whole batch goes to the response that was active
        ' at click time, even if the field changes during the awaits below.
        Dim responsePublicId As String = _activeBidFilesPublicId
        If String.IsNullOrEmpty(responsePublicId) Then
            Exit Sub
        End If

        Dim picked As String() = Nothing
        Using dlg As New OpenFileDialog()
            dlg.Title = "Add sample files for this bid"
            dlg.Filter = "All files (*.*)|*.*"
            dlg.Multiselect = True
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            picked = dlg.FileNames
        End Using

        ' Add and remove stay disabled across the awaited uploads so no second batch or deletion
        ' can start, and Finally re-enables both even if an exception escapes.
        cmdBidFileAdd.Enabled = False
        cmdBidFileRemove.Enabled = False
        Try
            Dim failures As New List(Of String)
            For Each fp In picked
                ' A file that disappeared after it was picked is skipped silently and not listed
                ' in failures.
                If Not File.Exists(fp) Then Continue For
                Dim fi As New FileInfo(fp)
                ' 52428800 is 50 × 1024 × 1024 bytes, so a 60 MB file is reported as "(over 50
                ' MB)" and not sent, while a file of exactly that size is still uploaded.
                If fi.Length > 52428800L Then
                    failures.Add(fi.Name & " (over 50 MB)")
                    Continue For
                End If
                SetStatus("Uploading " & fi.Name & "...", False)
                ' The per-file Try lets the remaining files upload when one fails, and it collects
                ' that file's error for the summary.
                Try
                    Using stream As New FileStream(fp, FileMode.Open, FileAccess.Read, FileShare.Read)
                        Await _client.Marketplace.Files.UploadForResponseAsync(
                            responsePublicId, stream, Path.GetFileName(fp),
                            GuessMime(fp), "sample")
                    End Using
                Catch ex As Exception
                    failures.Add(fi.Name & ". " & ex.Message)
                End Try
            Next

            If failures.Count > 0 Then
                MessageBox.Show(Me, "Some files failed to upload:" & vbCrLf & vbCrLf & String.Join(vbCrLf, failures),
                                "Upload partial", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' This runs even when every file failed, so the list is refreshed whatever the
            ' outcome.
            DataChanged = True
            LoadBidFilesAsync()
            SetStatus("", False)
        Finally
            cmdBidFileAdd.Enabled = True
            cmdBidFileRemove.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdBidFileDownload_Click(sender As Object, e As EventArgs) Handles cmdBidFileDownload.Click
        If lstBidFiles.SelectedItems.Count = 0 Then
            SetStatus("Select a file first.", True)
            Exit Sub
        End If
        ' The item's Tag holds the file id, and its Text is the display name, which is used as the
        ' fallback file name.
        Dim fileId = TryCast(lstBidFiles.SelectedItems(0).Tag, String)
        Dim fileName = lstBidFiles.SelectedItems(0).Text
        If String.IsNullOrEmpty(fileId) Then Exit Sub

        SetBusy(True, "Downloading " & fileName & "...")
        Try
            Using df = Await _client.Marketplace.Files.DownloadAsync(fileId)
                ' Path.GetFileName strips any directory part from the server-supplied name, and an
                ' empty name, "." or ".." falls back to the list text.
                Dim suggested = Path.GetFileName(If(df.FileName, fileName))
                If String.IsNullOrEmpty(suggested) OrElse suggested = "." OrElse suggested = ".." Then
                    suggested = Path.GetFileName(fileName)
                End If
                ' Files are saved to the user's Downloads folder when it exists, otherwise to the
                ' Documents folder.
                Dim dlDir = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                dlDir = Path.Combine(dlDir, "Downloads")
                If Not Directory.Exists(dlDir) Then
                    dlDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                Dim targetPath = Path.Combine(dlDir, suggested)
                ' The full target path must sit directly in dlDir. Trailing separators are trimmed
                ' so the comparison matches GetDirectoryName's form, and a mismatch is caught
                ' below and shown as "Download failed".
                If Not String.Equals(Path.GetDirectoryName(Path.GetFullPath(targetPath)),
                                     Path.GetFullPath(dlDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar),
                                     StringComparison.OrdinalIgnoreCase) Then
                    Throw New IOException("Invalid file name.")
                End If
                targetPath = UniquePath(targetPath)

                ' CreateNew throws if a file already exists at the path, so an existing file is
                ' never overwritten.
                Using fs As New FileStream(targetPath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                    Await df.Stream.CopyToAsync(fs)
                End Using

                ' The file is opened only after the write stream has been disposed, so its
                ' contents are complete on disk.
                OpenDownloadedFile(targetPath)
            End Using
        Catch ex As Exception
            SetStatus("Download failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdBidFileRemove_Click(sender As Object, e As EventArgs) Handles cmdBidFileRemove.Click
        If lstBidFiles.SelectedItems.Count = 0 Then
            SetStatus("Select a file first.", True)
            Exit Sub
        End If
        Dim fileId = TryCast(lstBidFiles.SelectedItems(0).Tag, String)
        Dim fileName = lstBidFiles.SelectedItems(0).Text
        If String.IsNullOrEmpty(fileId) Then Exit Sub

        ' The default button is No, so pressing Enter does not remove the file.
        If MessageBox.Show(Me, "Remove """ & fileName & """ from this bid?", "Remove",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        SetBusy(True, "Removing " & fileName & "...")
        Try
            Await _client.Marketplace.Files.DeleteAsync(fileId)
            DataChanged = True
            LoadBidFilesAsync()
            SetStatus("", False)
        Catch ex As Exception
            SetStatus("Remove failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdAcceptBid_Click(sender As Object, e As EventArgs) Handles cmdAcceptBid.Click
        Dim bidPublicId As String = Nothing
        ' Only the owner can accept, and only with exactly one bid selected.
        If Not _isOwner OrElse lstBids.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        bidPublicId = TryCast(lstBids.SelectedItems(0).Tag, String)
        ' The cached bid record supplies the amount and bidder for the prompt, and a missing cache
        ' or an unmatched id ends the handler.
        Dim r = If(_allBids Is Nothing, Nothing, _allBids.FirstOrDefault(Function(x) x.PublicId = bidPublicId))
        If r Is Nothing OrElse String.IsNullOrEmpty(bidPublicId) Then
            Exit Sub
        End If
        ' The bidder label falls back from the organisation name to the display name, then to
        ' "this bidder".
        Dim bidder = If(Not String.IsNullOrEmpty(r.ResponderOrgName), r.ResponderOrgName,
                        If(Not String.IsNullOrEmpty(r.ResponderDisplayName), r.ResponderDisplayName, "this bidder"))
        Dim prompt = "Accept the " & FormatMoney(r.AmountCents, r.Currency) & " bid from " & bidder & "?" & vbCrLf & vbCrLf &
                     "The request will be awarded. All other bids on this request will be auto-declined."
        If MessageBox.Show(Me, prompt, "Accept bid", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        SetBusy(True, "Accepting bid...")
        Try
            Await _client.Marketplace.Responses.AcceptAsync(bidPublicId)
            DataChanged = True
            ' The whole form is reloaded because, as the prompt states, accepting awards the
            ' request and declines the other bids.
            Await ReloadAllAsync()
        Catch ex As Exception
            SetStatus("Accept failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdRefreshBids_Click(sender As Object, e As EventArgs) Handles cmdRefreshBids.Click
        Await ReloadAllAsync()
    End Sub

    Private Async Sub LoadMessagesForActiveBidAsync()
        If String.IsNullOrEmpty(_activeBidPublicId) Then Exit Sub
        ' The id is captured so that the check after the await can detect a switch to another bid.
        Dim bidPublicId = _activeBidPublicId
        SetMsgStatus("Loading conversation...", False)
        Try
            Dim list = Await _client.Marketplace.Messages.ListForResponseAsync(bidPublicId)
            ' If the user selected a different bid while the request was in flight, the stale
            ' result is dropped so it cannot overwrite the newer conversation.
            If bidPublicId <> _activeBidPublicId Then Exit Sub
            RenderConversation(list)
            _messagesLoadedFor = bidPublicId
            ' For example, 1 message gives "1 message." and 3 messages give "3 messages.".
            SetMsgStatus(If(list.Count = 0, "No messages yet. Start the conversation.",
                            $"{list.Count} message{If(list.Count = 1, "", "s")}."), False)
        Catch ex As Exception
            SetMsgStatus("Load failed: " & ex.Message, True)
        End Try
    End Sub

End Class
