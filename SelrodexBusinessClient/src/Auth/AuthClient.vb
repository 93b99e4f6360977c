' Wraps the account and authentication endpoints of ApiClient and keeps the shared AuthState
' (access token, its expiry, account) in step with the refresh token held in ITokenStore. Sign-up,
' sign-in and refresh all pass the server's AuthResponseDto through ApplyAsync, which updates the
' state and then saves the new refresh token. The constructor registers RefreshAsync as
' ApiClient's unauthorized callback, so refreshes can start from callers or from ApiClient. A
' single-slot semaphore runs them one at a time. TryResumeAsync restores a session from a stored
' refresh token.
Imports System.Threading
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Namespace Auth
    Public Class AuthClient
        Private ReadOnly _api As ApiClient
        Private ReadOnly _state As AuthState
        Private ReadOnly _tokenStore As ITokenStore
        ''' <summary>
        ''' Initial and maximum count of 1 let only one refresh run at a time, so a waiting caller
        ''' loads the token the previous refresh saved.
        ''' </summary>
        Private ReadOnly _refreshLock As New SemaphoreSlim(1, 1)

        Public Sub New(api As ApiClient, state As AuthState, tokenStore As ITokenStore)
            _api = api : _state = state : _tokenStore = tokenStore
            ' ApiClient gets a callback that runs RefreshAsync with the cancellation token it is
            ' given; when it is invoked is up to ApiClient.
            _api.SetOnUnauthorized(Function(ct As CancellationToken) RefreshAsync(ct))
        End Sub

        Public Async Function GetMeAsync(Optional ct As CancellationToken = Nothing) As Task(Of AccountDto)
            ' The third argument is True on calls that need a signed-in account and False on
            ' public ones such as sign-in, sign-up and password reset.
            Dim a = Await _api.GetAsync(Of AccountDto)("/me", True, ct)
            _state.Account = a : Return a
        End Function

        Public Async Function VerifyEmailAsync(token As String, Optional ct As CancellationToken = Nothing) As Task
            Await _api.PostAsync(Of Object)("/auth/verify-email", New With {.token = token}, False, ct)
            ' The cached account is reloaded only for a signed-in user. Any reload failure is
            ' swallowed, so a successful verification is never reported as a failure.
            If _state.IsAuthenticated Then
                Try
                    Await GetMeAsync(ct)
                Catch
                End Try
            End If
        End Function

        Public Async Function ResendVerificationAsync(Optional ct As CancellationToken = Nothing) As Task
            Await _api.PostAsync(Of Object)("/auth/resend-verification", Nothing, True, ct)
        End Function

        Public Async Function ForgotPasswordAsync(email As String, Optional ct As CancellationToken = Nothing) As Task
            Await _api.PostAsync(Of Object)("/auth/forgot-password", New With {.email = email}, False, ct)
        End Function

        Public Async Function ResetPasswordAsync(token As String, newPassword As String, Optional ct As CancellationToken = Nothing) As Task
            Await _api.PostAsync(Of Object)("/auth/reset-password", New With {.token = token, .password = newPassword}, False, ct)
        End Function

        Public Async Function ChangePasswordAsync(currentPassword As String, newPassword As String,
                                                  Optional ct As CancellationToken = Nothing) As Task
            Await _api.PostAsync(Of Object)("/auth/change-password",
                                            New With {.current_password = currentPassword, .new_password = newPassword},
                                            True, ct)
        End Function

        Private Async Function ApplyAsync(resp As AuthResponseDto) As Task
            ' The in-memory state is set before the save, so if SaveAsync throws, the new access
            ' token is already in use.
            _state.AccessToken = resp.AccessToken
            _state.AccessExpiresAt = resp.AccessTokenExpiresAt
            _state.Account = resp.Account
            ' Not cancellable: the server has already replaced the stored token.
            Await _tokenStore.SaveAsync(resp.RefreshToken, CancellationToken.None)
        End Function

        Public Async Function TryResumeAsync(Optional ct As CancellationToken = Nothing) As Task(Of AccountDto)
            Dim stored = Await _tokenStore.LoadAsync(ct)
            ' With no stored token there is no session to resume, and Nothing is returned without
            ' a network call.
            If String.IsNullOrEmpty(stored) Then Return Nothing
            Dim tokenInvalid As Boolean = False
            Dim reuseEx As RefreshTokenReuseException = Nothing
            ' The two expected failures are recorded rather than handled inside Catch, because VB
            ' does not allow Await in a Catch block. Other exceptions propagate and leave the
            ' stored token in place.
            Try
                Await RefreshAsync(ct)
            Catch ex As RefreshTokenInvalidException
                tokenInvalid = True
            Catch ex As RefreshTokenReuseException
                reuseEx = ex
            End Try
            If tokenInvalid Then
                ' An invalid token ends the session quietly. The caller sees Nothing, the same as
                ' having no stored token.
                Await _tokenStore.ClearAsync(ct) : _state.Clear() : Return Nothing
            End If
            If reuseEx IsNot Nothing Then
                ' Token reuse also wipes local state, but it is rethrown so the caller can tell it
                ' apart from a plain sign-out.
                Await _tokenStore.ClearAsync(ct) : _state.Clear() : Throw reuseEx
            End If
            Return _state.Account
        End Function

        Public Async Function SignUpAsync(email As String, password As String,
                Optional displayName As String = Nothing, Optional ct As CancellationToken = Nothing) As Task(Of AccountDto)
            Dim resp = Await _api.PostAsync(Of AuthResponseDto)(
                "/auth/signup", New With {.email = email, .password = password, .display_name = displayName}, False, ct)
            Await ApplyAsync(resp)
            Return resp.Account
        End Function

        Public Async Function SignInAsync(email As String, password As String,
                Optional ct As CancellationToken = Nothing) As Task(Of AccountDto)
            Dim resp = Await _api.PostAsync(Of AuthResponseDto)(
                "/auth/signin", New With {.email = email, .password = password}, False, ct)
            Await ApplyAsync(resp)
            Return resp.Account
        End Function

        Public Async Function RefreshAsync(Optional ct As CancellationToken = Nothing) As Task
            Await _refreshLock.WaitAsync(ct)
            Try
                ' The token is loaded inside the lock, so a caller that waited reads the token
                ' saved by the refresh before it.
                Dim stored = Await _tokenStore.LoadAsync(ct)
                If String.IsNullOrEmpty(stored) Then _
                    Throw New RefreshTokenInvalidException("No refresh token stored locally.")
                Dim resp = Await _api.PostAsync(Of AuthResponseDto)(
                    "/auth/refresh", New With {.refresh_token = stored}, False, ct)
                Await ApplyAsync(resp)
            Finally
                _refreshLock.Release()
            End Try
        End Function

        Public Async Function SignOutAsync(Optional ct As CancellationToken = Nothing) As Task
            ' Only SelrodexApiException from the server call is ignored, so local sign-out still
            ' happens. Any other exception skips the clearing below.
            Try
                Await _api.PostAsync(Of Object)("/auth/signout", Nothing, True, ct)
            Catch ex As SelrodexApiException
            End Try
            _state.Clear()
            Await _tokenStore.ClearAsync(ct)
        End Function
    End Class
End Namespace
