' Stand-in for the host program's sign-in window (the real one belongs to the host app that
' loads this program). A plain dialog: email and password, Sign in or Sign up through the client.
Imports Selrodex.Business.Client

Public Class HostSignIn
    Inherits Form

    Private ReadOnly _client As SelrodexBusinessClient
    Friend ReadOnly txtEmail As New TextBox With {.Left = 90, .Top = 15, .Width = 220}
    Friend ReadOnly txtPassword As New TextBox With {.Left = 90, .Top = 45, .Width = 220, .UseSystemPasswordChar = True}
    Friend ReadOnly cmdSignIn As New Button With {.Text = "Sign in", .Left = 90, .Top = 80, .Width = 105}
    Friend ReadOnly cmdSignUp As New Button With {.Text = "Sign up", .Left = 205, .Top = 80, .Width = 105}
    Friend ReadOnly lblStatus As New Label With {.Left = 15, .Top = 115, .Width = 300, .Height = 40}

    Public Sub New(client As SelrodexBusinessClient)
        _client = client
        Text = "Sign in to SELRODEX Business"
        ClientSize = New Size(330, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Controls.AddRange(New Control() {New Label With {.Text = "Email:", .Left = 15, .Top = 18, .Width = 70}, txtEmail,
                                         New Label With {.Text = "Password:", .Left = 15, .Top = 48, .Width = 70}, txtPassword,
                                         cmdSignIn, cmdSignUp, lblStatus})
        AddHandler cmdSignIn.Click, Async Sub() Await SubmitAsync(False)
        AddHandler cmdSignUp.Click, Async Sub() Await SubmitAsync(True)
    End Sub

    Friend Async Function SubmitAsync(signUp As Boolean) As Task
        lblStatus.Text = If(signUp, "Signing up...", "Signing in...")
        Try
            If signUp Then
                Await _client.Auth.SignUpAsync(txtEmail.Text.Trim(), txtPassword.Text)
            Else
                Await _client.Auth.SignInAsync(txtEmail.Text.Trim(), txtPassword.Text)
            End If
            DialogResult = DialogResult.OK
        Catch ex As Exception
            lblStatus.Text = ex.Message
        End Try
    End Function

    ''' <summary>Shows the window until the person signs in or closes it; True when signed in.</summary>
    Public Shared Function Show(owner As IWin32Window, client As SelrodexBusinessClient) As Boolean
        Using dlg As New HostSignIn(client)
            dlg.ShowDialog(owner)
        End Using
        Return client.IsAuthenticated
    End Function
End Class
