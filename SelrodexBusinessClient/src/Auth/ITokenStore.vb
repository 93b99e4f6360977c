' Declares asynchronous, cancellable operations to load, save or clear one stored string token.
Imports System.Threading
Imports System.Threading.Tasks

Namespace Auth
Public Interface ITokenStore
    Function LoadAsync(Optional ct As CancellationToken = Nothing) As Task(Of String)
    Function SaveAsync(token As String, Optional ct As CancellationToken = Nothing) As Task
    Function ClearAsync(Optional ct As CancellationToken = Nothing) As Task
End Interface
End Namespace
