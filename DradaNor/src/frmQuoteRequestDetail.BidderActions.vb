' Handles the bidder's actions on a quote request: sending a message on the active bid, signing
' the NDA, submitting or withdrawing a bid, and downloading attached files. Each handler checks
' its input first, then disables its button or calls SetBusy around an awaited marketplace client
' call. Failures are reported through SetStatus or SetMsgStatus and are not rethrown. Actions that
' change server state set DataChanged and await ReloadAllAsync so the form shows the new state.
' The handlers read shared fields such as _client, _requestPublicId, _activeBidPublicId, _myBid
' and _ndaStatus.
Imports System.IO
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Partial Public Class frmQuoteRequestDetail
    Inherits Form

#Region "Bids & messages — submit / withdraw / send / download"

    Private Async Sub cmdSendMessage_Click(sender As Object, e As EventArgs) Handles cmdSendMessage.Click
        ' With no active bid there is no thread to post to, so the click does nothing and shows no
        ' message.
        If String.IsNullOrEmpty(_activeBidPublicId) Then Return
        Dim body As String = If(txtNewMessage.Text, "").Trim()
        If body.Length = 0 Then
            SetMsgStatus("Type a message first.", True)
            Return
        End If

        ' Disabling the button while the send is awaited blocks double sends, and Finally turns it
        ' back on even when the send fails.
        cmdSendMessage.Enabled = False
        Try
            SetMsgStatus("Sending...", False)
            Await _client.Marketplace.Messages.SendAsync(_activeBidPublicId, body)
            txtNewMessage.Clear()
            ' The box is cleared before the message list is refreshed, so the sent text doesn't
            ' stay in the input.
            LoadMessagesForActiveBidAsync()
        Catch ex As Exception
            SetMsgStatus("Send failed: " & ex.Message, True)
        Finally
            cmdSendMessage.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdSignNda_Click(sender As Object, e As EventArgs) Handles cmdSignNda.Click
        ' The signing dialog needs a download URL for the template, so a missing status or
        ' template id stops here.
        If _ndaStatus Is Nothing OrElse String.IsNullOrEmpty(_ndaStatus.TemplateFilePublicId) Then
            SetStatus("Requester has not uploaded the NDA document yet.", True)
            Return
        End If

        Dim downloadUrl As String = BuildDownloadUrl(_ndaStatus.TemplateFilePublicId)

        Using signForm As New frmSignNda(_client, _requestPublicId, downloadUrl)
            ' Only an OK result counts as a change; cancelling leaves DataChanged and the loaded
            ' data as they were.
            If signForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                DataChanged = True
                Await ReloadAllAsync()
            End If
        End Using
    End Sub

    Private Async Sub cmdSubmitBid_Click(sender As Object, e As EventArgs) Handles cmdSubmitBid.Click
        Dim amount As Decimal
        ' Invariant culture makes the period the decimal separator whatever the user's locale is;
        ' zero, negative and unparsable amounts are all rejected.
        If Not Decimal.TryParse(txtBidAmount.Text.Trim(), Globalization.NumberStyles.Number,
                                Globalization.CultureInfo.InvariantCulture, amount) OrElse amount <= 0 Then
            SetStatus("Amount must be greater than zero.", True)
            txtBidAmount.Focus()
            Return
        End If

        ' A blank lead time stays Nothing and is sent as absent; zero is accepted as a value.
        Dim leadDays As Integer? = Nothing
        If Not String.IsNullOrWhiteSpace(txtBidLeadTime.Text) Then
            Dim d As Integer
            If Integer.TryParse(txtBidLeadTime.Text.Trim(), d) AndAlso d >= 0 Then
                leadDays = d
            Else
                SetStatus("Lead time must be a positive whole number of days.", True)
                Return
            End If
        End If

        SetBusy(True, "Submitting bid...")
        Try
            ' Server contract uses currency_cents (BIGINT). Convert dollars → cents at
            ' the API boundary so the rest of the form stays in user-friendly dollars.
            Dim amountCents As Long = CLng(amount * 100D)
            Await _client.Marketplace.Responses.SubmitAsync(
                _requestPublicId,
                amountCents,
                Nothing,
                leadDays,
                If(String.IsNullOrWhiteSpace(txtBidMessage.Text), Nothing, txtBidMessage.Text.Trim()))
            DataChanged = True
            txtBidAmount.Clear() : txtBidLeadTime.Clear() : txtBidMessage.Clear()
            Await ReloadAllAsync()
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ShowBidUpgradePrompt(ex.Message)
            SetStatus("Business Plus subscription required to bid.", True)
        Catch ex As Exception
            SetStatus("Submit failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdWithdrawBid_Click(sender As Object, e As EventArgs) Handles cmdWithdrawBid.Click
        If _myBid Is Nothing Then Return
        ' Any answer other than Yes ends the handler before the server is called.
        If MessageBox.Show(Me, "Withdraw this bid?", "Withdraw",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        SetBusy(True, "Withdrawing...")
        Try
            Await _client.Marketplace.Responses.WithdrawAsync(_myBid.PublicId)
            DataChanged = True
            Await ReloadAllAsync()
        Catch ex As Exception
            SetStatus("Withdraw failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub

    Private Async Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        If lstFiles.SelectedItems.Count = 0 Then
            SetStatus("Select a file first.", True)
            Return
        End If
        ' Each list item's Tag holds the file's public id; items without a string Tag are silently
        ' skipped.
        Dim publicId As String = TryCast(lstFiles.SelectedItems(0).Tag, String)
        Dim filename As String = lstFiles.SelectedItems(0).Text
        If String.IsNullOrEmpty(publicId) Then Return

        SetBusy(True, "Downloading " & filename & "...")
        Try
            Using dl As DownloadedFile = Await _client.Marketplace.Files.DownloadAsync(publicId)
                ' GetFileName strips any folder part from the server's name, so the file can only
                ' go into the chosen folder; if the server gives no name, the list text is used.
                Dim actualName As String = Path.GetFileName(If(dl.FileName, filename))
                If String.IsNullOrEmpty(actualName) OrElse actualName = "." OrElse actualName = ".." Then
                    actualName = Path.GetFileName(filename)
                End If
                If String.IsNullOrEmpty(actualName) OrElse actualName = "." OrElse actualName = ".." Then
                    SetStatus("Download failed: the file has no usable name.", True)
                    ' Returning inside Try still runs Finally, so the busy state is cleared.
                    Return
                End If
                ' The user's Downloads folder is used when it exists; otherwise the Personal
                ' folder is used.
                Dim downloads As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                downloads = Path.Combine(downloads, "Downloads")
                If Not Directory.Exists(downloads) Then
                    downloads = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                Dim target As String = Path.Combine(downloads, actualName)
                ' UniquePath chooses the final name, and CreateNew then throws rather than
                ' overwrite if that path already exists.
                target = UniquePath(target)

                Using fs As New FileStream(target, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                    Await dl.Stream.CopyToAsync(fs)
                End Using
                ' The file is opened only after its stream is closed, so it has been fully
                ' written.
                OpenDownloadedFile(target)
            End Using
        Catch ex As Exception
            SetStatus("Download failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Sub
#End Region

End Class
