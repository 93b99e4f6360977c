' Loads the open tab's data and handles the account and feedback actions through the shared
' _client. The tab loader awaits the reload routine for the selected tab. The click handlers send
' feedback with its attachments, resend the verification email and re-fetch account details. Each
' handler disables its button or shows the busy state while a call is pending, and restores it in
' Finally so a failed call leaves the controls usable.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions


Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    ' ============================================================
    '  MAIN LOADER - waits for the selected tab to finish
    ' ============================================================

    Private Async Function LoadCurrentTabAsync() As Task
        ' Only one branch runs. On the account tab, support credits load fully before AI tokens
        ' start, and a tab not listed here loads nothing.
        If tabs.SelectedTab Is tabAccount Then
            Await ReloadSupportCreditsAsync()
            Await ReloadAiTokensAsync()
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
        ElseIf tabs.SelectedTab Is tabProducts Then
            Await ReloadProductsAsync()
        ElseIf tabs.SelectedTab Is tabSuppliersList Then
            Await ReloadSuppliersAsync()
        ElseIf tabs.SelectedTab Is tabEquipment Then
            Await ReloadEquipmentAsync()
        ElseIf tabs.SelectedTab Is tabTeam Then
            Await ReloadTeamAsync()
        ElseIf tabs.SelectedTab Is tabFeedback Then
            ' The feedback tab has no server data to load, so it only resyncs its capture buttons.
            RefreshFeedbackCaptureButtons()
        End If
    End Function


#Region "Feedback"

    Private Async Sub cmdFeedbackSubmit_Click(sender As Object, e As EventArgs) Handles cmdFeedbackSubmit.Click
        ' Both fields are trimmed, so whitespace-only input counts as empty. The subject is
        ' checked before the message, and focus goes to the first empty field.
        Dim subject = txtFeedbackSubject.Text.Trim()
        Dim message = txtFeedbackMessage.Text.Trim()
        If subject.Length = 0 Then
            SetFeedbackStatus("Please add a short summary first.", isError:=True)
            txtFeedbackSubject.Focus()
            Exit Sub
        End If
        If message.Length = 0 Then
            SetFeedbackStatus("Please describe what is going on.", isError:=True)
            txtFeedbackMessage.Focus()
            Exit Sub
        End If

        ' Feature request vs the default bug report - the dropdown decides.
        Dim feedbackType = If(cmbFeedbackType.SelectedIndex = 1, "feature", "bug")

        ' The button stays disabled until Finally, which blocks a second submit while this one is
        ' pending.
        cmdFeedbackSubmit.Enabled = False
        WithBusy(True, "Sending feedback...")
        Try
            ' SetFeedbackStatus is passed as a callback, so the client can write progress into the
            ' same status line while the feedback is sent.
            Await _client.Feedback.SubmitAsync(feedbackType, subject, message, _
                                               HostAppName(), HostAppVersion(), OsVersionString(), _
                                               _feedbackAttachments, AddressOf SetFeedbackStatus)

            ' Success - reset the capture area and confirm.
            txtFeedbackSubject.Clear()
            txtFeedbackMessage.Clear()
            _feedbackAttachments.Clear()
            lstFeedbackFiles.Items.Clear()
            SetFeedbackStatus("Sent! Thank you, we read every single one.", isError:=False)
            ShowStatus("Feedback sent to SELRODEX. Thank you!", isError:=False)
        Catch ex As SelrodexApiException
            ' On any error the subject, message and attachments are kept so the user can retry.
            ' API errors show their own message unchanged, while other errors get a "Could not
            ' send" prefix.
            SetFeedbackStatus(ex.Message, isError:=True)
        Catch ex As Exception
            SetFeedbackStatus("Could not send: " & ex.Message, isError:=True)
        Finally
            WithBusy(False)
            cmdFeedbackSubmit.Enabled = True
        End Try
    End Sub

#End Region

#Region "Email verification (Account tab)"

    Private Async Sub cmdResendVerify_Click(sender As Object, e As EventArgs) Handles cmdResendVerify.Click
        ' Without a signed-in client the click does nothing and shows no message.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return

        cmdResendVerify.Enabled = False
        lblVerifyStatus.ForeColor = Drawing.Color.DimGray
        lblVerifyStatus.Text = "Sending verification email..."
        Try
            ' EmailAlreadyVerifiedException is caught before the broader handlers and shown in
            ' green, because an address that is already verified is not treated as a failure.
            Await _client.Auth.ResendVerificationAsync()
            lblVerifyStatus.ForeColor = Drawing.Color.SeaGreen
            lblVerifyStatus.Text = "Verification email sent. Check your inbox."
        Catch ex As EmailAlreadyVerifiedException
            lblVerifyStatus.ForeColor = Drawing.Color.SeaGreen
            lblVerifyStatus.Text = "Email is already verified. Hit Refresh to update this view."
        Catch ex As SelrodexApiException
            lblVerifyStatus.ForeColor = Drawing.Color.Firebrick
            lblVerifyStatus.Text = ex.Message
        Catch ex As Exception
            lblVerifyStatus.ForeColor = Drawing.Color.Firebrick
            lblVerifyStatus.Text = "Could not reach the SELRODEX account service: " & ex.Message
        Finally
            cmdResendVerify.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdRefreshAccount_Click(sender As Object, e As EventArgs) Handles cmdRefreshAccount.Click
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then Return
        WithBusy(True, "Refreshing account...")
        Try
            ' The fresh account is bound before credits and tokens reload. If any step throws, the
            ' later steps are skipped and a single status message reports the failure.
            Dim account = Await _client.Auth.GetMeAsync()
            BindAccount(account)
            Await ReloadSupportCreditsAsync()
            Await ReloadAiTokensAsync()
            ShowStatus("Account refreshed.", isError:=False)
        Catch ex As Exception
            ShowStatus("Refresh failed: " & ex.Message, isError:=True)
        Finally
            WithBusy(False)
        End Try
    End Sub

#End Region

End Class
