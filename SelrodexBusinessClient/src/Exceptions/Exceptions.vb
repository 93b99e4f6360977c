' Defines an exception hierarchy where each error carries an HTTP status code and a string error
' code alongside its message. The base class stores both as read-only properties, set once in its
' constructors. Two intermediate classes group auth and billing failures. Each leaf class fixes
' its own status and code, so callers supply only a message. Handlers can catch at the leaf, group
' or base level.
Namespace Exceptions

    ''' <summary>
    ''' Base exception for all Selrodex API errors.
    ''' </summary>
    Public Class SelrodexApiException
        Inherits Exception
        ''' <summary>
        ''' Set only by the constructors and never validated, so any integer is kept as given.
        ''' </summary>
        Public ReadOnly Property StatusCode As Integer
        ''' <summary>
        ''' This is the machine-readable identifier; the leaf classes use lower snake-case values.
        ''' Code should branch on it rather than on the message text.
        ''' </summary>
        Public ReadOnly Property Code As String
        Public Sub New(statusCode As Integer, code As String, message As String)
            MyBase.New(message)
            Me.StatusCode = statusCode
            Me.Code = code
        End Sub
        ''' <summary>
        ''' This overload keeps the wrapped exception as InnerException. No subclass exposes a
        ''' matching overload, so wrapping a cause is only possible with the base class itself.
        ''' </summary>
        Public Sub New(statusCode As Integer, code As String, message As String, inner As Exception)
            MyBase.New(message, inner)
            Me.StatusCode = statusCode
            Me.Code = code
        End Sub
    End Class

    ' ── Auth exceptions ──────────────────────────────────────────────────────

    Public Class SelrodexAuthException : Inherits SelrodexApiException
        ''' <summary>
        ''' Takes the status and code from the caller, so each leaf auth class can pass in its own
        ''' fixed pair.
        ''' </summary>
        Public Sub New(statusCode As Integer, code As String, message As String)
            MyBase.New(statusCode, code, message)
        End Sub
    End Class

    ''' <summary>
    ''' The 409 status is shared with EmailAlreadyVerifiedException, so only Code separates these
    ''' two.
    ''' </summary>
    Public Class EmailAlreadyExistsException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(409, "email_already_exists", message)
        End Sub
    End Class

    Public Class InvalidCredentialsException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(401, "invalid_credentials", message)
        End Sub
    End Class

    Public Class AccountDisabledException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(403, "account_disabled", message)
        End Sub
    End Class

    ''' <summary>
    ''' InvalidCredentials, RefreshTokenInvalid and RefreshTokenReuse all use 401. StatusCode alone
    ''' cannot tell them apart.
    ''' </summary>
    Public Class RefreshTokenInvalidException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(401, "refresh_token_invalid", message)
        End Sub
    End Class

    Public Class RefreshTokenReuseException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(401, "refresh_token_reuse", message)
        End Sub
    End Class

    ''' <summary>
    ''' EmailVerificationTokenInvalid, PasswordResetTokenInvalid and WeakPassword share 400; their
    ''' codes differ.
    ''' </summary>
    Public Class EmailVerificationTokenInvalidException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(400, "email_verification_token_invalid", message)
        End Sub
    End Class

    Public Class EmailAlreadyVerifiedException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(409, "email_already_verified", message)
        End Sub
    End Class

    ''' <summary>
    ''' The 403 status is shared with AccountDisabledException, so a check on 403 alone matches
    ''' both.
    ''' </summary>
    Public Class EmailNotVerifiedException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(403, "email_not_verified", message)
        End Sub
    End Class

    Public Class PasswordResetTokenInvalidException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(400, "password_reset_token_invalid", message)
        End Sub
    End Class

    Public Class WeakPasswordException : Inherits SelrodexAuthException
        Public Sub New(message As String)
            MyBase.New(400, "weak_password", message)
        End Sub
    End Class

    ''' <summary>
    ''' Inherits SelrodexApiException directly, not SelrodexAuthException, so a handler catching
    ''' SelrodexAuthException does not see rate limiting even though it sits among the auth errors.
    ''' </summary>
    Public Class RateLimitExceededException : Inherits SelrodexApiException
        Public Sub New(message As String)
            MyBase.New(429, "rate_limit_exceeded", message)
        End Sub
    End Class

    ' ── Billing exceptions ───────────────────────────────────────────────────

    Public Class SelrodexBillingException : Inherits SelrodexApiException
        ''' <summary>
        ''' Passes the caller's status and code through unchanged, as the auth group does, so the
        ''' leaves below set their own values.
        ''' </summary>
        Public Sub New(statusCode As Integer, code As String, message As String)
            MyBase.New(statusCode, code, message)
        End Sub
    End Class

    ''' <summary>
    ''' Uses 503, the one 5xx status in the billing group; every other billing error is 4xx.
    ''' </summary>
    Public Class StripeNotConfiguredException : Inherits SelrodexBillingException
        Public Sub New(message As String)
            MyBase.New(503, "stripe_not_configured", message)
        End Sub
    End Class

    Public Class SubscriptionAlreadyActiveException : Inherits SelrodexBillingException
        Public Sub New(message As String)
            MyBase.New(409, "subscription_already_active", message)
        End Sub
    End Class

    Public Class NoSubscriptionException : Inherits SelrodexBillingException
        Public Sub New(message As String)
            MyBase.New(404, "no_subscription", message)
        End Sub
    End Class

    ''' <summary>
    ''' This shares 404 with NoSubscriptionException, so a handler must check Code to know which
    ''' resource was missing.
    ''' </summary>
    Public Class NoOrganizationException : Inherits SelrodexBillingException
        Public Sub New(message As String)
            MyBase.New(404, "no_organization", message)
        End Sub
    End Class

End Namespace
