' Keeps the session's access token, its expiry and the account in memory, guarding every read and
' write with one private lock. Callers set the values separately, check IsAuthenticated, and call
' Clear to drop them all at once.
Namespace Auth

    ''' <summary>Thread-safe holder for the in-memory access token and account.</summary>
    Public Class AuthState

        ''' <summary>
        ''' All accessors share this lock, but each one locks on its own, so reading the token and
        ''' then the expiry takes two acquisitions and another thread may change the state in
        ''' between.
        ''' </summary>
        Private ReadOnly _lock As New Object()
        Private _accessToken As String
        Private _accessExpiresAt As DateTime
        Private _account As Models.AccountDto

        Public Property AccessToken As String
            Get
                SyncLock _lock
                    Return _accessToken
                End SyncLock
            End Get
            Set(value As String)
                SyncLock _lock
                    _accessToken = value
                End SyncLock
            End Set
        End Property

        Public Property AccessExpiresAt As DateTime
            Get
                SyncLock _lock
                    Return _accessExpiresAt
                End SyncLock
            End Get
            Set(value As DateTime)
                SyncLock _lock
                    _accessExpiresAt = value
                End SyncLock
            End Set
        End Property

        Public Property Account As Models.AccountDto
            Get
                SyncLock _lock
                    Return _account
                End SyncLock
            End Get
            Set(value As Models.AccountDto)
                SyncLock _lock
                    _account = value
                End SyncLock
            End Set
        End Property

        ''' <summary>
        ''' This is true only when the token is non-empty; the expiry is not checked here.
        ''' </summary>
        Public ReadOnly Property IsAuthenticated As Boolean
            Get
                SyncLock _lock
                    Return Not String.IsNullOrEmpty(_accessToken)
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' All three fields are reset under one lock, so no reader sees a partial clear. The expiry
        ''' becomes DateTime's default value.
        ''' </summary>
        Public Sub Clear()
            SyncLock _lock
                _accessToken = Nothing
                _accessExpiresAt = Nothing
                _account = Nothing
            End SyncLock
        End Sub

    End Class

End Namespace
