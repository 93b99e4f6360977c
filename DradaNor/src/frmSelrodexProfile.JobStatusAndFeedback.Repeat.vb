' Handles four actions on the profile form: changing a job's status, sending user feedback with
' attachments, refreshing whichever tab is showing, and resending the account verification email.
' Each action goes through the shared `_client`. Job status changes and feedback set the form's
' busy state with `WithBusy(True, ...)` and clear it in a `Finally` block, so that state is reset
' on every outcome. Job status changes also reload the job list and put the selection back on the
' job that was changed.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Partial Public Class frmSelrodexProfile
    Inherits Form

    ' Wraps a job status action in a busy guard. Errors are shown in the
    ' status strip.
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function JobStatusTransition(action As Func(Of Task), busyMsg As String) As Task
        ' Returns a completed task without running the action when there is no client or no
        ' selected job.
        If _client Is Nothing OrElse _selectedJob Is Nothing Then Return
        ' The id is read before the reload, so the same job can be selected again by id afterward.
        Dim publicId = _selectedJob.PublicId
        WithBusy(True, busyMsg)
        Try
            Await action()
            ' The reload runs only after the action succeeds, so a failed action leaves the list
            ' as it was.
            Await ReloadJobsAsync()
            ' Keep the user's selection across the reload.
            SelectJobByPublicId(publicId)
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException When ex.StatusCode = 402
            ' Tier gate: show the plan prompt instead of a raw error string.
            HandleTierGate(lstJobs, ex, "Job pipeline is part of the Business plan.")
        Catch ex As Exception
            ShowStatus($"Status change failed: {ex.Message}", True)
        Finally
            ' Clears the busy state after success, after the 402 tier prompt and after any other
            ' failure alike.
            WithBusy(False, Nothing)
        End Try
    End Function
    #End If

    #If REPEAT Then ' another version of these members is built (README)
    ' Sends the user's feedback, with any attached files, through the client lib.
    Private Async Sub cmdFeedbackSubmit_Click(sender As Object, e As EventArgs) Handles cmdFeedbackSubmit.Click
        ' Both fields are trimmed, so text made only of whitespace counts as empty.
        Dim subject = txtFeedbackSubject.Text.Trim()
        Dim message = txtFeedbackMessage.Text.Trim()
        ' The subject is checked first, so when both fields are empty only the subject prompt is
        ' shown and it gets focus.
        If subject.Length = 0 Then
            SetFeedbackStatus("Please add a short summary first.", True)
            txtFeedbackSubject.Focus()
            Exit Sub
        End If
        If message.Length = 0 Then
            SetFeedbackStatus("Please describe what is going on.", True)
            txtFeedbackMessage.Focus()
            Exit Sub
        End If

        ' Index 1 gives "feature", and any other index, including -1 when nothing is selected,
        ' gives "bug".
        Dim kind = If(cmbFeedbackType.SelectedIndex = 1, "feature", "bug")

        ' Disabling the button keeps a second click from sending the feedback again while the
        ' await is pending.
        cmdFeedbackSubmit.Enabled = False
        WithBusy(True, "Sending feedback...")
        Try
            ' `SetUploadProgress` is passed as the callback for upload progress, along with the
            ' app name, app version and OS string.
            Await _client.Feedback.SubmitAsync(
                kind, subject, message,
                HostAppName(), HostAppVersion(), OsVersionString(),
                _feedbackAttachments,
                AddressOf SetUploadProgress)

            ' The inputs are cleared only after a successful send, so after a failure the user's
            ' text and files stay in place for a retry.
            txtFeedbackSubject.Clear()
            txtFeedbackMessage.Clear()
            ' The attachment list and its listbox are cleared together so they stay matched.
            _feedbackAttachments.Clear()
            lstFeedbackFiles.Items.Clear()
            SetFeedbackStatus("Sent! Thank you, we read every single one.", False)
            ShowStatus("Feedback sent to SELRODEX. Thank you!", False)
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException
            ' API errors show their message as is, while other failures get the "Could not send"
            ' prefix.
            SetFeedbackStatus(ex.Message, True)
        Catch ex As Exception
            SetFeedbackStatus($"Could not send: {ex.Message}", True)
        Finally
            WithBusy(False, Nothing)
            cmdFeedbackSubmit.Enabled = True
        End Try
    End Sub
    #End If

    ' Dispatch on the currently-selected tab to refresh its data.
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function LoadCurrentTabAsync() As Task
        ' Tabs are compared by reference, and any tab not listed here loads nothing.
        If tabs.SelectedTab Is tabAccount Then
            Await ReloadSupportCreditsAsync()
        ElseIf tabs.SelectedTab Is tabGetQuotes Then
            Await ReloadRequestsAsync()
        ElseIf tabs.SelectedTab Is tabJobs Then
            Await ReloadJobsAsync()
        ElseIf tabs.SelectedTab Is tabBrowse Then
            Await ReloadBrowseAsync()
        ElseIf tabs.SelectedTab Is tabMyBids Then
            Await ReloadMyBidsAsync()
        ElseIf tabs.SelectedTab Is tabClients Then
            Await ReloadClientsAsync()
        ElseIf tabs.SelectedTab Is tabStock Then
            Await ReloadStockAsync()
        ElseIf tabs.SelectedTab Is tabSuppliersList Then
            Await ReloadSuppliersAsync()
        ElseIf tabs.SelectedTab Is tabEquipment Then
            Await ReloadEquipmentAsync()
        ElseIf tabs.SelectedTab Is tabTeam Then
            Await ReloadTeamAsync()
        ElseIf tabs.SelectedTab Is tabFeedback Then
            ' Refresh the feedback capture buttons.
            RefreshFeedbackCaptureButtons()
        End If
    End Function
    #End If

    ' "Resend verification" button. Routes through Auth.ResendVerificationAsync.
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdResendVerify_Click(sender As Object, e As EventArgs) Handles cmdResendVerify.Click
        ' Exits without any message when the user is not signed in.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Exit Sub
        cmdResendVerify.Enabled = False
        lblVerifyStatus.ForeColor = Drawing.Color.DimGray
        lblVerifyStatus.Text = "Sending verification email..."
        Try
            Await _client.Auth.ResendVerificationAsync()
            lblVerifyStatus.ForeColor = Drawing.Color.SeaGreen
            lblVerifyStatus.Text = "Verification email sent. Check your inbox."
        Catch ex As Selrodex.Business.Client.Exceptions.EmailAlreadyVerifiedException
            lblVerifyStatus.ForeColor = Drawing.Color.SeaGreen
            lblVerifyStatus.Text = "Email is already verified. Hit Refresh to update this view."
        Catch ex As Selrodex.Business.Client.Exceptions.SelrodexApiException
            lblVerifyStatus.ForeColor = Drawing.Color.Firebrick
            lblVerifyStatus.Text = ex.Message
        Catch ex As Exception
            lblVerifyStatus.ForeColor = Drawing.Color.Firebrick
            lblVerifyStatus.Text = $"Could not reach the SELRODEX account service: {ex.Message}"
        Finally
            ' The button is re-enabled whatever the outcome, including when the email was already
            ' verified.
            cmdResendVerify.Enabled = True
        End Try
    End Sub
    #End If

End Class
