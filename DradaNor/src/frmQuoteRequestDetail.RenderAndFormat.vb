' Turns the form's loaded state (_bidFiles, _allBids, _myBid, _request) into list, combo and
' text-box contents, and holds the formatting helpers those renders share. The Messages tab
' branches on _isOwner. An owner chooses among all bids through cboBidPicker, whose change handler
' sets _activeBidPublicId and calls LoadMessagesForActiveBidAsync; a bidder is pinned to their own
' bid. _activeBidPublicId and _messagesLoadedFor decide which conversation is shown and whether it
' must be fetched again. Browser and file launches catch their exceptions and report them through
' the status label instead.
Imports System.IO
Imports System.Text
Imports Selrodex.Business.Client.Models

Partial Public Class frmQuoteRequestDetail
    Inherits System.Windows.Forms.Form

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    ' ---------- sub-userform renders ----------

    Private Sub RenderBidFiles()
        ' BeginUpdate/EndUpdate stop the list repainting row by row while it is rebuilt; a null
        ' _bidFiles just leaves the list empty.
        lstBidFiles.BeginUpdate()
        lstBidFiles.Items.Clear()
        If _bidFiles IsNot Nothing Then
            For Each f In _bidFiles
                Dim item As New ListViewItem(f.OriginalFilename)
                item.SubItems.Add(FormatSize(f.SizeBytes))
                ' An empty owner name is shown as "." so the column never looks blank.
                item.SubItems.Add(If(String.IsNullOrEmpty(f.OwnerDisplayName), ".", f.OwnerDisplayName))
                item.SubItems.Add(f.UploadedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm"))
                ' The Tag keeps the file's PublicId, so a row maps back to its file without
                ' relying on the displayed name.
                item.Tag = f.PublicId
                lstBidFiles.Items.Add(item)
            Next
        End If
        lstBidFiles.EndUpdate()
    End Sub

    Private Sub lstBidFiles_DoubleClick(sender As Object, e As EventArgs) Handles lstBidFiles.DoubleClick
        ' Double-clicking a row runs the same code as the download button, so both paths behave
        ' the same.
        cmdBidFileDownload_Click(sender, e)
    End Sub

    Private Sub UpdateAcceptButtonState()
        Dim canAccept = False
        ' Accept is enabled only when all of these hold: the viewer owns the request, exactly one
        ' bid row is selected, that bid is "submitted", and the request is "open". Every other
        ' case, including a Tag with no matching bid, leaves it disabled.
        If _isOwner AndAlso lstBids.SelectedItems.Count = 1 Then
            Dim id = TryCast(lstBids.SelectedItems(0).Tag, String)
            Dim bid = If(_allBids Is Nothing, Nothing,
                         _allBids.FirstOrDefault(Function(x) x.PublicId = id))
            If bid IsNot Nothing AndAlso bid.Status = "submitted" Then
                If _request IsNot Nothing AndAlso
                   _request.Status = "open" Then
                    canAccept = True
                End If
            End If
        End If
        cmdAcceptBid.Enabled = canAccept
    End Sub

    ' ---------- Messages tab ----------

    Private Sub RenderMessagesTab(forceReload As Boolean)
        If _isOwner Then
            pnlBidPicker.Visible = True
            ' The current bid id is remembered before the picker is rebuilt so that the same bid
            ' can be selected again afterward.
            Dim selectedBidId = _activeBidPublicId

            cboBidPicker.BeginUpdate()
            cboBidPicker.Items.Clear()
            If _allBids IsNot Nothing Then
                For Each b In _allBids
                    cboBidPicker.Items.Add(New BidPickerItem(b))
                Next
            End If
            cboBidPicker.EndUpdate()

            ' With no bids, the active bid is cleared and all message controls are disabled, so
            ' nothing can be sent to a missing bid.
            If cboBidPicker.Items.Count = 0 Then
                _activeBidPublicId = Nothing
                txtConversation.Text = "No bids on this request yet."
                cmdSendMessage.Enabled = False
                cmdRefreshMessages.Enabled = False
                txtNewMessage.Enabled = False
                Return
            End If

            ' The default is the first bid. For example, if the remembered id belongs to the third
            ' item, newIdx becomes 2; if it is empty or no longer present, the index stays 0.
            Dim newIdx = 0
            If Not String.IsNullOrEmpty(selectedBidId) Then
                For i = 0 To cboBidPicker.Items.Count - 1
                    Dim it = CType(cboBidPicker.Items(i), BidPickerItem)
                    If it.PublicId = selectedBidId Then
                        newIdx = i
                        Exit For
                    End If
                Next
            End If
            ' The change handler loads messages when the selected index actually changes;
            ' forceReload asks for a load even when the index stays the same.
            cboBidPicker.SelectedIndex = newIdx
            If forceReload Then LoadMessagesForActiveBidAsync()
        Else
            pnlBidPicker.Visible = False
            If _myBid Is Nothing Then
                _activeBidPublicId = Nothing
                txtConversation.Text = "Submit a quote first. Messages will appear here once you have a bid in progress."
                cmdSendMessage.Enabled = False
                cmdRefreshMessages.Enabled = False
                txtNewMessage.Enabled = False
                Return
            End If
            _activeBidPublicId = _myBid.PublicId
            cmdSendMessage.Enabled = True
            cmdRefreshMessages.Enabled = True
            txtNewMessage.Enabled = True
            ' A bidder's conversation is fetched again only when forced or when the loaded
            ' conversation belongs to a different bid, so re-rendering the tab does not refetch
            ' it.
            If forceReload OrElse _messagesLoadedFor <> _activeBidPublicId Then
                LoadMessagesForActiveBidAsync()
            End If
        End If
    End Sub

    Private Sub cboBidPicker_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBidPicker.SelectedIndexChanged
        Dim it = TryCast(cboBidPicker.SelectedItem, BidPickerItem)
        ' A null selection (for example, while the list is empty) is ignored, so the active bid is
        ' not cleared by accident.
        If it Is Nothing Then Return
        _activeBidPublicId = it.PublicId
        cmdSendMessage.Enabled = True
        cmdRefreshMessages.Enabled = True
        txtNewMessage.Enabled = True
        LoadMessagesForActiveBidAsync()
    End Sub

    Private Sub RenderConversation(msgs As List(Of QuoteMessageDto))
        Dim sb As New StringBuilder()
        ' A null or empty list clears the conversation box.
        If msgs Is Nothing OrElse msgs.Count = 0 Then
            txtConversation.Text = ""
            Return
        End If

        For i = 0 To msgs.Count - 1
            Dim m = msgs(i)
            ' Falls back to "User #" followed by the account id when the sender has no display
            ' name.
            Dim who As String = If(String.IsNullOrEmpty(m.FromDisplayName),
                                   "User #" & m.FromAccountId,
                                   m.FromDisplayName)
            If m.IsMine Then who &= " (you)"
            Dim [when] As String = m.CreatedAt.ToLocalTime().ToString("yyyy-MM-dd HH:mm")

            ' The separator (blank line, 60 dashes, blank line) goes only between messages, never
            ' before the first one.
            If i > 0 Then
                sb.AppendLine()
                sb.AppendLine(New String("-"c, 60))
                sb.AppendLine()
            End If

            sb.Append(who).Append("  .  ").AppendLine([when])
            sb.AppendLine(If(m.Body, ""))
        Next

        txtConversation.Text = sb.ToString()
        ' Moving the caret to the end and scrolling keeps the newest message in view.
        txtConversation.SelectionStart = txtConversation.Text.Length
        txtConversation.ScrollToCaret()
    End Sub

    Private Sub cmdRefreshMessages_Click(sender As Object, e As EventArgs) Handles cmdRefreshMessages.Click
        LoadMessagesForActiveBidAsync()
    End Sub

    Private Sub ShowBidUpgradePrompt(serverMessage As String)
        ' The server's own message is inserted only when it is not blank, so no empty gap appears.
        Dim msg As String = "Bidding on quote requests is a Business Plus feature ($120/mo)." & vbCrLf & vbCrLf &
                            "Business Plus also unlocks staff clock-in / clock-out, multi-user team," & vbCrLf &
                            "equipment register, estimates / quote builder, and priority support." & vbCrLf & vbCrLf &
                            If(String.IsNullOrWhiteSpace(serverMessage), "", serverMessage & vbCrLf & vbCrLf) &
                            "Open the pricing page in your browser?"
        Dim ans As DialogResult = MessageBox.Show(Me, msg,
                                                 "Upgrade to Business Plus to bid",
                                                 MessageBoxButtons.YesNo,
                                                 MessageBoxIcon.Information,
                                                 MessageBoxDefaultButton.Button1)
        If ans = DialogResult.Yes Then
            Try
                ' If the browser cannot start, the failure is shown as a red status instead of an
                ' exception.
                Process.Start(frmSelrodexProfile.WebOrigin & "/pricing")
            Catch ex As Exception
                SetStatus("Could not open browser to pricing page.", True)
            End Try
        End If
    End Sub

    Private Sub lstFiles_DoubleClick(sender As Object, e As EventArgs) Handles lstFiles.DoubleClick
        cmdDownload_Click(sender, e)
    End Sub

    Private Sub cmdOpenInBrowser_Click(sender As Object, e As EventArgs) Handles cmdOpenInBrowser.Click
        Try
            ' The marketplace page address is built from the shared web origin and this request's
            ' public id.
            Process.Start(frmSelrodexProfile.WebOrigin & "/marketplace/" & _requestPublicId)
        Catch ex As Exception
            SetStatus("Could not open browser.", True)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    ' ---------- small helpers ----------

    Private Function BuildDownloadUrl(filePublicId As String) As String
        ' Builds a file's download address from the shared web origin and the file's public id.
        Return frmSelrodexProfile.WebOrigin & "/api/quote-files/" & filePublicId
    End Function

    Private Sub OpenDownloadedFile(destPath As String)
        ' The extension is lowercased so ".C3P" and ".c3p" are treated alike.
        Dim ext = IO.Path.GetExtension(destPath).ToLowerInvariant()
        Dim isCncFile = (ext = ".c3p" OrElse ext = ".c2p")

        If isCncFile Then
            SetStatus("Saved to " & destPath & ". Opening in SELRODEX Design Suite...")
        Else
            SetStatus("Saved to " & destPath)
        End If
        Try
            ' Starting the saved path opens it with whatever application is associated with its
            ' extension. On failure, CNC files get a red hint about setting up the association,
            ' and other files get a plain note.
            Process.Start(destPath)
        Catch ex As Exception
            If isCncFile Then
                SetStatus("Saved to " & destPath & ". Open SELRODEX Design Suite once so .c3p / .c2p files associate, then double-click the file.", True)
            Else
                SetStatus("Saved to " & destPath & ". Open it from your Downloads folder.")
            End If
        End Try
    End Sub

    Private Shared Function UniquePath(basePath As String) As String
        ' An unused path is returned as is. Otherwise "name (1).ext", "name (2).ext" and so on up
        ' to 1000 are tried; for example, report.pdf becomes report (1).pdf. If all of them exist,
        ' the original, already existing path is returned.
        If Not File.Exists(basePath) Then Return basePath
        Dim dir = Path.GetDirectoryName(basePath)
        Dim name = Path.GetFileNameWithoutExtension(basePath)
        Dim ext = Path.GetExtension(basePath)
        For i = 1 To 1000
            Dim candidate = Path.Combine(dir, $"{name} ({i}){ext}")
            If Not File.Exists(candidate) Then Return candidate
        Next
        Return basePath
    End Function

    Private Sub SetBusy(busy As Boolean, Optional message As String = Nothing)
        ' The message is shown only when going busy; clearing busy restores the cursor but leaves
        ' the status text in place.
        Cursor = If(busy, Cursors.AppStarting, Cursors.Default)
        If busy AndAlso message IsNot Nothing Then SetStatus(message)
    End Sub

    Private Sub SetStatus(text As String, Optional isError As Boolean = False)
        lblFormStatus.Text = text
        ' Errors are shown in red and normal messages in grey; SetMsgStatus applies the same rule
        ' to the Messages label.
        lblFormStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    Private Sub SetMsgStatus(text As String, Optional isError As Boolean = False)
        lblMsgStatus.Text = text
        lblMsgStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    Private Shared Function PrettyStatus(s As String) As String
        ' Maps the server's status codes to display text; an unknown code passes through unchanged
        ' and Nothing becomes an empty string.
        Select Case s
            Case "draft" : Return "Draft"
            Case "open" : Return "Open"
            Case "awarded" : Return "Awarded"
            Case "closed" : Return "Closed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return If(s, "")
        End Select
    End Function

    Private Shared Function StatusColor(s As String) As Color
        Select Case s
            Case "open" : Return Color.LightGreen
            Case "awarded" : Return Color.Plum
            ' Closed, cancelled and any unrecognised status all share the neutral grey.
            Case "closed", "cancelled" : Return Color.LightGray
            Case Else : Return Color.LightGray
        End Select
    End Function

    Private Shared Function PrettyBidStatus(s As String) As String
        Select Case s
            Case "submitted" : Return "Submitted"
            ' Accepted is shown in capitals so the winning bid stands out in the list.
            Case "accepted" : Return "ACCEPTED"
            Case "declined" : Return "Declined"
            Case "withdrawn" : Return "Withdrawn"
            Case Else : Return If(s, "")
        End Select
    End Function

    Private Shared Function FormatBudget(min As Long?, max As Long?, currency As String) As String
        ' Amounts are in cents and shown as whole units, with AUD as the default currency. For
        ' example, min 150000 and max 300000 give "$1500 to $3000 AUD"; only a max of 50000 gives
        ' "up to $500 AUD".
        If Not min.HasValue AndAlso Not max.HasValue Then Return "n/a"
        Dim c = If(String.IsNullOrEmpty(currency), "AUD", currency)
        If min.HasValue AndAlso max.HasValue Then
            Return $"${min.Value / 100.0:0} to ${max.Value / 100.0:0} {c}"
        ElseIf min.HasValue Then
            Return $"from ${min.Value / 100.0:0} {c}"
        Else
            Return $"up to ${max.Value / 100.0:0} {c}"
        End If
    End Function

    Private Shared Function FormatMoney(cents As Long, currency As String) As String
        ' Shows two decimals; for example, 12345 cents with no currency gives "123.45 AUD".
        Return $"{cents / 100.0:0.00} {If(String.IsNullOrEmpty(currency), "AUD", currency)}"
    End Function

    Private Shared Function FormatSize(bytes As Long) As String
        ' Uses binary thresholds. For example, 512 gives "512 B", 2048 gives "2.0 KB" and 3145728
        ' gives "3.00 MB".
        If bytes < 1024 Then Return bytes.ToString() & " B"
        If bytes < 1024 * 1024 Then Return (bytes / 1024.0).ToString("0.0") & " KB"
        Return (bytes / (1024.0 * 1024.0)).ToString("0.00") & " MB"
    End Function

    Private Shared Function GuessMime(filePath As String) As String
        ' A missing extension becomes an empty string and is lowercased before matching; anything
        ' not listed falls back to application/octet-stream.
        Select Case If(Path.GetExtension(filePath), "").ToLowerInvariant()
            Case ".pdf" : Return "application/pdf"
            Case ".doc" : Return "application/msword"
            Case ".docx" : Return "application/vnd.openxmlformats-officedocument.wordprocessingml.document"
            Case ".txt" : Return "text/plain"
            Case ".png" : Return "image/png"
            Case ".jpg", ".jpeg" : Return "image/jpeg"
            Case ".gif" : Return "image/gif"
            Case ".svg" : Return "image/svg+xml"
            Case ".dxf" : Return "application/dxf"
            Case ".dwg" : Return "application/acad"
            Case ".stl" : Return "model/stl"
            Case ".step", ".stp" : Return "application/step"
            Case ".iges", ".igs" : Return "application/iges"
            Case ".zip" : Return "application/zip"
            Case Else : Return "application/octet-stream"
        End Select
    End Function

End Class
