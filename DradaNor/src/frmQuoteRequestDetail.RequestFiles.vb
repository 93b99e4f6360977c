' Event handlers on the quote request form that let the user add files to a request, remove one,
' and refresh the view. Uploads and removals go through the marketplace file client, keyed by the
' request's public id or by a file id kept in each list item's Tag. Each successful path sets
' DataChanged and then calls ReloadAllAsync, so the file list shown always comes from a fresh
' pull.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmQuoteRequestDetail
    Inherits System.Windows.Forms.Form

    ' ── File upload (Add files) ──────────────────────────────────────────
    Private Async Sub cmdAddRequestFile_Click(sender As Object, e As EventArgs) _
            Handles cmdAddRequestFile.Click
        ' Only the owner with a known request id can upload; otherwise the click does nothing.
        If Not _isOwner OrElse String.IsNullOrEmpty(_requestPublicId) Then Return
        Dim paths As String() = Nothing
        Using dlg As New OpenFileDialog()
            dlg.Title = "Add files to this quote request"
            dlg.Filter = "All files (*.*)|*.*"
            dlg.Multiselect = True
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            paths = dlg.FileNames
        End Using

        ' Both file buttons stay disabled for the whole run so a second click can't start
        ' overlapping uploads or removals; Finally re-enables them even if the reload throws.
        cmdAddRequestFile.Enabled = False
        cmdRemoveRequestFile.Enabled = False
        Try
            Dim failures As New List(Of String)
            For Each p In paths
                ' Files that disappeared after the dialog closed are skipped with no failure
                ' entry.
                If Not System.IO.File.Exists(p) Then Continue For
                Dim fi As New System.IO.FileInfo(p)
                ' The limit is 52,428,800 bytes, so a file of exactly that size is still uploaded.
                If fi.Length > 50L * 1024 * 1024 Then
                    failures.Add(fi.Name & " (over 50 MB)")
                    Continue For
                End If
                SetStatus("Uploading " & fi.Name & "...", False)
                Try
                    Using fs As New System.IO.FileStream(p, System.IO.FileMode.Open, _
                                                         System.IO.FileAccess.Read, _
                                                         System.IO.FileShare.Read)
                        Await _client.Marketplace.Files.UploadForRequestAsync( _
                            _requestPublicId, fs, _
                            System.IO.Path.GetFileName(p), _
                            GuessMime(p), "drawing")
                    End Using
                Catch ex As Exception
                    ' One failed upload does not stop the loop; its name and error are collected
                    ' for the single summary box.
                    failures.Add(System.IO.Path.GetFileName(p) & ". " & ex.Message)
                End Try
            Next
            If failures.Count > 0 Then
                MessageBox.Show(Me, "Some files failed to upload:" & vbCrLf & vbCrLf & _
                    String.Join(vbCrLf, failures), "Upload partial", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' This runs even when every file failed or was skipped.
            DataChanged = True
            Await ReloadAllAsync()
        Finally
            cmdAddRequestFile.Enabled = True
            cmdRemoveRequestFile.Enabled = True
        End Try
    End Sub

    ' ── Remove selected request file (owner only, deletes server side) ───
    Private Async Sub cmdRemoveRequestFile_Click(sender As Object, e As EventArgs) _
            Handles cmdRemoveRequestFile.Click
        If Not _isOwner Then Return
        If lstFiles.SelectedItems.Count = 0 Then
            SetStatus("Select a file first.", True) : Return
        End If
        ' Tag holds the server file id; only the first selected item is removed, even if several
        ' are selected.
        Dim fid As String = TryCast(lstFiles.SelectedItems(0).Tag, String)
        Dim name As String = lstFiles.SelectedItems(0).Text
        If String.IsNullOrEmpty(fid) Then Return
        ' The default button is No, so pressing Enter keeps the file.
        If MessageBox.Show(Me, "Remove """ & name & """ from this request?", _
                           "Remove", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
           <> DialogResult.Yes Then Return
        SetBusy(True, "Removing " & name & "...")
        Try
            Await _client.Marketplace.Files.DeleteAsync(fid)
            DataChanged = True
            Await ReloadAllAsync()
        Catch ex As Exception
            ' Errors raised by the reload after a successful delete are also reported here as a
            ' failed remove.
            SetStatus("Remove failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    ' ── Refresh (re-pull everything) ─────────────────────────────────────
    Private Async Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        Await ReloadAllAsync()
    End Sub

End Class
