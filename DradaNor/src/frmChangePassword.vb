' Dialog that checks a password change locally, then sends it through the business client taken
' from the integration bridge. Checks run in order (current password present, new one at least 8
' characters, confirmation matching, client available), and the first failure shows a red status
' message and stops. While the request runs, SetBusy disables every input and both buttons.
' Success closes the dialog with OK; failure re-enables the form and shows why.
Imports System.Drawing
Imports System.Windows.Forms
Imports Selrodex.Business.Client.Exceptions

Public Class frmChangePassword

    ''' <summary>
    ''' Blocks a second change request from starting while one is still awaited.
    ''' </summary>
    Private _busy As Boolean = False

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetStatus(text As String, isError As Boolean)
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.SeaGreen)
        lblStatus.Text = text
    End Sub

    ''' <summary>
    ''' Calling with False leaves the status text as it is, so the caller can show the outcome next.
    ''' </summary>
    Private Sub SetBusy(busy As Boolean, Optional msg As String = "")
        _busy = busy
        btnChange.Enabled = Not busy
        btnCancel.Enabled = Not busy
        txtCur.Enabled = Not busy
        txtNew.Enabled = Not busy
        txtConfirm.Enabled = Not busy
        If busy Then SetStatus(msg, False)
    End Sub

    Private Async Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        If _busy Then Return

        Dim current = txtCur.Text
        Dim newPw = txtNew.Text
        Dim confirm = txtConfirm.Text

        ' Clears any earlier message before the checks run again.
        SetStatus("", True)

        If String.IsNullOrEmpty(current) Then
            SetStatus("Enter your current password.", True)
            Return
        End If
        ' Counts characters, so "abc12345" (8) passes and "abc1234" (7) fails.
        If newPw.Length < 8 Then
            SetStatus("New password must be at least 8 characters.", True)
            Return
        End If
        If newPw <> confirm Then
            SetStatus("New password and confirmation do not match.", True)
            Return
        End If

        Dim client = SelrodexBusinessIntegrationBridge.GetClient()
        If client Is Nothing Then
            SetStatus("You are not signed in to SELRODEX Business.", True)
            Return
        End If

        SetBusy(True, "Changing password...")
        Dim succeeded As Boolean = False
        Dim failMessage As String = Nothing
        ' Both catches swallow the exception, so SetBusy(False) below always runs. Service errors
        ' show the server's message, and any other failure shows a generic connection hint.
        Try
            Await client.Auth.ChangePasswordAsync(current, newPw)
            succeeded = True
        Catch ex As SelrodexApiException
            failMessage = ex.Message
        Catch
            failMessage = "Could not reach the SELRODEX account service. Check your connection and try again."
        End Try
        SetBusy(False)

        If succeeded Then
            MessageBox.Show(Me, "Your password has been changed.", "SELRODEX Account",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            SetStatus(If(failMessage, "Could not change your password."), True)
        End If
    End Sub
End Class
