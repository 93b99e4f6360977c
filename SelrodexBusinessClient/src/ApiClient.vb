' Area clients send every request through these helpers, and each helper passes SendAsync a
' factory for the request body rather than the body itself. SendAsync runs one attempt at a time,
' each under its own timeout. On each attempt it adds the bearer token it reads from AuthState,
' and on a 401 it awaits the handler given to SetOnUnauthorized before building and sending the
' request again. A successful response goes to ReadJsonAsync or, for downloads, is buffered whole;
' a failed one is read by ToExceptionAsync and thrown. No renewal retry happens until
' SetOnUnauthorized has been called.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.Json
Imports Selrodex.Business.Client.Auth
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

''' <summary>
''' The one HTTP channel every area client shares: JSON in snake_case, the bearer token from
''' AuthState, one retry after the session is renewed on a 401, and API errors turned into the
''' types in Exceptions.
''' </summary>
Public Class ApiClient
    Implements IDisposable

    ''' <summary>
    ''' Applied per attempt through a linked CancellationTokenSource in SendAsync, so a request that
    ''' is retried after a 401 can take up to twice this long in total.
    ''' </summary>
    Private Shared ReadOnly DefaultTimeout As TimeSpan = TimeSpan.FromSeconds(100)

    ''' <summary>
    ''' Used both to write request bodies and to read responses; case-insensitive matching lets
    ''' response names that differ only in case still bind.
    ''' </summary>
    Friend Shared ReadOnly JsonOptions As New JsonSerializerOptions With {
        .PropertyNamingPolicy = SnakeCaseLowerNamingPolicy.Instance,
        .PropertyNameCaseInsensitive = True
    }

    Private ReadOnly _base As String
    Private ReadOnly _state As AuthState
    ''' <summary>
    ''' HttpClient's own timeout is switched off so that it cannot cut short SendLongAsync; every
    ''' limit comes from the cancellation set up in SendAsync instead.
    ''' </summary>
    Private ReadOnly _http As New HttpClient With {.Timeout = System.Threading.Timeout.InfiniteTimeSpan}
    ''' <summary>
    ''' Stays Nothing until SetOnUnauthorized is called, and while it is Nothing a 401 is turned
    ''' straight into an exception.
    ''' </summary>
    Private _onUnauthorized As Func(Of CancellationToken, Task)

    Public Sub New(apiBase As Uri, state As AuthState)
        ' Paths are joined by plain concatenation and begin with "/", so trimming the trailing
        ' slash keeps exactly one: a base ending "/v1/" becomes "/v1", and "/feedback" then gives
        ' "/v1/feedback".
        _base = apiBase.ToString().TrimEnd("/"c)
        _state = state
    End Sub

    ''' <summary>Called once when an authenticated request comes back 401, before it is retried.</summary>
    Public Sub SetOnUnauthorized(handler As Func(Of CancellationToken, Task))
        ' Replaces any earlier handler, because only one is kept.
        _onUnauthorized = handler
    End Sub

    ''' <summary>
    ''' The four verb helpers differ only in method and body; Get and Delete send no content, and
    ''' all four use DefaultTimeout.
    ''' </summary>
    Public Function GetAsync(Of T)(path As String, requireAuth As Boolean, ct As CancellationToken) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Get, path, Nothing, requireAuth, DefaultTimeout, ct)
    End Function

    Public Function PostAsync(Of T)(path As String, body As Object, requireAuth As Boolean, ct As CancellationToken) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Post, path, body, requireAuth, DefaultTimeout, ct)
    End Function

    Public Function PutAsync(Of T)(path As String, body As Object, requireAuth As Boolean, ct As CancellationToken) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Put, path, body, requireAuth, DefaultTimeout, ct)
    End Function

    Public Function DeleteAsync(Of T)(path As String, requireAuth As Boolean, ct As CancellationToken) As Task(Of T)
        Return SendJsonAsync(Of T)(HttpMethod.Delete, path, Nothing, requireAuth, DefaultTimeout, ct)
    End Function

    ''' <summary>An authenticated request allowed to run for the given time instead of the usual one.</summary>
    Public Function SendLongAsync(Of T)(method As HttpMethod, path As String, body As Object, timeout As TimeSpan, ct As CancellationToken) As Task(Of T)
        ' Always sent with requireAuth True, so it takes part in the 401 renewal.
        Return SendJsonAsync(Of T)(method, path, body, True, timeout, ct)
    End Function

    ''' <summary>
    ''' Posts the stream as the multipart part "file", with each entry of fields as a form field.
    ''' The stream is read from its current position and is neither closed nor rewound.
    ''' </summary>
    Public Async Function UploadAsync(Of T)(path As String, content As Stream, fileName As String, contentType As String,
                                            fields As Dictionary(Of String, String), requireAuth As Boolean,
                                            ct As CancellationToken) As Task(Of T)
        ' The stream is copied into bytes once because the retry in SendAsync builds the content
        ' again, and a stream that cannot seek could not be read a second time.
        Dim bytes As Byte()
        Using ms As New MemoryStream()
            Await content.CopyToAsync(ms)
            bytes = ms.ToArray()
        End Using
        ' Each call returns a new form around the same bytes, so every attempt sends identical
        ' content.
        Dim build = Function() As HttpContent
                        Dim form As New MultipartFormDataContent()
                        If fields IsNot Nothing Then
                            For Each kv In fields
                                ' A Nothing value is still sent, as an empty field, rather than
                                ' skipped.
                                form.Add(New StringContent(If(kv.Value, "")), kv.Key)
                            Next
                        End If
                        Dim file As New ByteArrayContent(bytes)
                        file.Headers.ContentType = New MediaTypeHeaderValue(If(String.IsNullOrEmpty(contentType), "application/octet-stream", contentType))
                        form.Add(file, "file", fileName)
                        Return form
                    End Function
        Using resp = Await SendAsync(HttpMethod.Post, path, build, requireAuth, DefaultTimeout, ct)
            Return Await ReadJsonAsync(Of T)(resp)
        End Using
    End Function

    ''' <summary>The whole body in memory, with the name from Content-Disposition.</summary>
    Public Async Function DownloadAsync(path As String, requireAuth As Boolean, ct As CancellationToken) As Task(Of DownloadedFile)
        ' A GET with no body; the factory returns Nothing, and no content is attached.
        Using resp = Await SendAsync(HttpMethod.Get, path, Function() Nothing, requireAuth, DefaultTimeout, ct)
            ' The body is buffered before End Using disposes the response, so the returned
            ' MemoryStream does not depend on the response.
            Dim bytes = Await resp.Content.ReadAsByteArrayAsync()
            Dim disposition = resp.Content.Headers.ContentDisposition
            ' The encoded FileNameStar is preferred over FileName, and surrounding quotes are
            ' trimmed. The name is Nothing when there is no Content-Disposition header.
            Dim name = If(disposition?.FileNameStar, disposition?.FileName)?.Trim(""""c)
            Return New DownloadedFile(New MemoryStream(bytes), name,
                                      resp.Content.Headers.ContentType?.MediaType, resp.Content.Headers.ContentLength)
        End Using
    End Function

    Private Async Function SendJsonAsync(Of T)(method As HttpMethod, path As String, body As Object, requireAuth As Boolean,
                                              timeout As TimeSpan, ct As CancellationToken) As Task(Of T)
        ' The body is serialized by its runtime type, so anonymous objects and derived types write
        ' all their properties; a Nothing body sends no content.
        Dim build = Function() As HttpContent
                        If body Is Nothing Then Return Nothing
                        Return New StringContent(JsonSerializer.Serialize(body, body.GetType(), JsonOptions), Encoding.UTF8, "application/json")
                    End Function
        Using resp = Await SendAsync(method, path, build, requireAuth, timeout, ct)
            Return Await ReadJsonAsync(Of T)(resp)
        End Using
    End Function

    ''' <summary>
    ''' Sends the request and returns a successful response. A 401 on an authenticated request
    ''' renews the session once through the handler and sends the request again.
    ''' </summary>
    Private Async Function SendAsync(method As HttpMethod, path As String, buildContent As Func(Of HttpContent),
                                     requireAuth As Boolean, timeout As TimeSpan, ct As CancellationToken) As Task(Of HttpResponseMessage)
        ' Allows one renewal per call, so a second 401 becomes an exception instead of another
        ' loop.
        Dim retried As Boolean = False
        Do
            ' Either the caller's token or the timeout cancels the attempt. A timeout therefore
            ' surfaces as a cancellation exception, not as a SelrodexApiException.
            Using cts = CancellationTokenSource.CreateLinkedTokenSource(ct)
                cts.CancelAfter(timeout)
                ' The content is built anew on every attempt because a request message cannot be
                ' sent twice.
                Dim req As New HttpRequestMessage(method, _base & path) With {.Content = buildContent()}
                ' The token is read on every attempt so that the retry uses the token the handler
                ' has just renewed. An empty token sends no header even when requireAuth is True.
                Dim token = _state.AccessToken
                If requireAuth AndAlso Not String.IsNullOrEmpty(token) Then
                    req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", token)
                End If
                Dim resp = Await _http.SendAsync(req, cts.Token)
                ' The caller owns the returned response and must dispose it, as every caller here
                ' does with Using.
                If resp.IsSuccessStatusCode Then Return resp
                Dim canRetry = requireAuth AndAlso Not retried AndAlso _onUnauthorized IsNot Nothing
                If resp.StatusCode = Net.HttpStatusCode.Unauthorized AndAlso canRetry Then
                    resp.Dispose()
                    retried = True
                    ' The handler gets the caller's token, not the timeout one, so renewal is not
                    ' bounded by this request's timeout; if it throws, the exception propagates
                    ' and no retry happens.
                    Await _onUnauthorized(ct)
                    Continue Do
                End If
                ' Disposes the failed response once its error body has been read.
                Using resp
                    Throw Await ToExceptionAsync(resp)
                End Using
            End Using
        Loop
    End Function

    Private Shared Async Function ReadJsonAsync(Of T)(resp As HttpResponseMessage) As Task(Of T)
        Dim text = Await resp.Content.ReadAsStringAsync()
        ' An empty or blank body returns the default of T, which is Nothing for reference types
        ' such as Object.
        If String.IsNullOrWhiteSpace(text) Then Return Nothing
        Return JsonSerializer.Deserialize(Of T)(text, JsonOptions)
    End Function

    ''' <summary>Reads the error envelope and picks the exception its code names.</summary>
    Private Shared Async Function ToExceptionAsync(resp As HttpResponseMessage) As Task(Of SelrodexApiException)
        Dim status = CInt(resp.StatusCode)
        Dim text = Await resp.Content.ReadAsStringAsync()
        Dim err As ApiErrorDto = Nothing
        Try
            ' A body that is not the JSON envelope, including an empty one, leaves err as Nothing.
            err = JsonSerializer.Deserialize(Of ApiErrorEnvelopeDto)(text, JsonOptions)?.Error
        Catch ex As JsonException
        End Try
        ' Falls back to a code built from the status, for example 503 with no envelope gives code
        ' "http_503" and, without a reason phrase, message "HTTP 503".
        If err Is Nothing Then Return New SelrodexApiException(status, "http_" & status, If(resp.ReasonPhrase, "HTTP " & status))
        Dim msg = err.Message
        ' Each named exception here is built from the message alone; only the fallback and Case
        ' Else carry the status and code.
        Select Case err.Code
            Case "email_already_exists" : Return New EmailAlreadyExistsException(msg)
            Case "invalid_credentials" : Return New InvalidCredentialsException(msg)
            Case "account_disabled" : Return New AccountDisabledException(msg)
            Case "refresh_token_invalid" : Return New RefreshTokenInvalidException(msg)
            Case "refresh_token_reuse" : Return New RefreshTokenReuseException(msg)
            Case "email_verification_token_invalid" : Return New EmailVerificationTokenInvalidException(msg)
            Case "email_already_verified" : Return New EmailAlreadyVerifiedException(msg)
            Case "email_not_verified" : Return New EmailNotVerifiedException(msg)
            Case "password_reset_token_invalid" : Return New PasswordResetTokenInvalidException(msg)
            Case "weak_password" : Return New WeakPasswordException(msg)
            Case "rate_limit_exceeded" : Return New RateLimitExceededException(msg)
            Case "stripe_not_configured" : Return New StripeNotConfiguredException(msg)
            Case "subscription_already_active" : Return New SubscriptionAlreadyActiveException(msg)
            Case "no_subscription" : Return New NoSubscriptionException(msg)
            Case "no_organization" : Return New NoOrganizationException(msg)
            Case "import_invalid"
                ' The row errors stand in the envelope as error.errors.
                Dim rows As List(Of ImportRowErrorDto) = Nothing
                ' The raw text is parsed a second time to reach error.errors; when errors is
                ' absent, rows stays Nothing.
                Using doc = JsonDocument.Parse(text)
                    Dim list As JsonElement
                    If doc.RootElement.GetProperty("error").TryGetProperty("errors", list) Then
                        rows = JsonSerializer.Deserialize(Of List(Of ImportRowErrorDto))(list.GetRawText(), JsonOptions)
                    End If
                End Using
                Return New ImportInvalidException(msg, rows)
            Case Else : Return New SelrodexApiException(status, err.Code, msg)
        End Select
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ends the shared HttpClient, after which any further request through this instance fails.
        _http.Dispose()
    End Sub

End Class
