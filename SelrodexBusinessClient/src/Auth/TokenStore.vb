' Keeps one refresh token string behind ITokenStore in two ways. DpapiTokenStore encrypts it with
' Windows DPAPI for the current user and stores it in a single file, while InMemoryTokenStore
' holds it in a field for the life of the object. Load returns Nothing when nothing has been
' saved, Save overwrites any earlier token, and Clear removes it.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Threading.Tasks

Namespace Auth

    ''' <summary>
    ''' Windows DPAPI-backed store for the refresh token. File:
    ''' %LOCALAPPDATA%\SELRODEX\business\token.bin (DataProtectionScope.CurrentUser).
    ''' </summary>
    Public Class DpapiTokenStore
        Implements ITokenStore

        Private ReadOnly _path As String

        ''' <summary>
        ''' This is the default location, under the user's local application data folder. Its
        ''' directory is created on the first save, not here.
        ''' </summary>
        Public Sub New()
            Dim dir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            _path = Path.Combine(dir, "SELRODEX", "business", "token.bin")
        End Sub

        ''' <summary>Test/advanced ctor — pass a custom file path.</summary>
        Public Sub New(filePath As String)
            If String.IsNullOrEmpty(filePath) Then Throw New ArgumentException("filePath must be non-empty.", NameOf(filePath))
            _path = filePath
        End Sub

        Public Async Function LoadAsync(Optional ct As CancellationToken = Nothing) As Task(Of String) Implements ITokenStore.LoadAsync
            ' A missing file means no token has been saved, so Nothing is returned instead of an
            ' error.
            If Not File.Exists(_path) Then Return Nothing
            Dim filePath = _path
            Dim protectedBytes = Await Task.Run(Function() File.ReadAllBytes(filePath), ct)
            ' Decryption runs on the calling thread after the file is read. Data protected by
            ' another Windows user, or changed on disk, makes Unprotect throw a
            ' CryptographicException.
            Dim plain = ProtectedData.Unprotect(protectedBytes, Nothing, DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(plain)
        End Function

        Public Async Function SaveAsync(token As String, Optional ct As CancellationToken = Nothing) As Task Implements ITokenStore.SaveAsync
            Dim dir = Path.GetDirectoryName(_path)
            ' A bare file name gives an empty directory, so creation is skipped and the file is
            ' written relative to the working directory.
            If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
            Dim protectedBytes = ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(token), Nothing, DataProtectionScope.CurrentUser)
            Dim filePath = _path
            Await Task.Run(Sub() File.WriteAllBytes(filePath, protectedBytes), ct)
        End Function

        Public Function ClearAsync(Optional ct As CancellationToken = Nothing) As Task Implements ITokenStore.ClearAsync
            ' The delete runs synchronously, a missing file is a no-op, and the cancellation token
            ' is not used.
            If File.Exists(_path) Then File.Delete(_path)
            Return Task.CompletedTask
        End Function

    End Class

    ''' <summary>No-persistence token store.</summary>
    Public Class InMemoryTokenStore
        Implements ITokenStore

        Private _token As String

        Public Function LoadAsync(Optional ct As CancellationToken = Nothing) As Task(Of String) Implements ITokenStore.LoadAsync
            Return Task.FromResult(_token)
        End Function

        Public Function SaveAsync(token As String, Optional ct As CancellationToken = Nothing) As Task Implements ITokenStore.SaveAsync
            _token = token
            Return Task.CompletedTask
        End Function

        Public Function ClearAsync(Optional ct As CancellationToken = Nothing) As Task Implements ITokenStore.ClearAsync
            _token = Nothing
            Return Task.CompletedTask
        End Function

    End Class

End Namespace
