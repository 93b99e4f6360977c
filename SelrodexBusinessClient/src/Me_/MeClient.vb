Imports Selrodex.Business.Client.Models

Namespace Me_
    ''' <summary>
    ''' Thin client for the <c>/me</c> endpoints.
    ''' </summary>
    Public Class MeClient

        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Returns the basic account profile for the signed-in user.
        ''' </summary>
        Public Async Function GetAccountAsync(Optional ct As Threading.CancellationToken = Nothing) _
            As System.Threading.Tasks.Task(Of AccountDto)
            Return Await _api.GetAsync(Of AccountDto)("/me", True, ct)
        End Function

        ''' <summary>
        ''' Fetches the capability sub-roles (ops / sales / accounts / engineering).
        ''' Capabilities are informational only — `IsSelrodexStaff` is what gates elevated runtime
        ''' behaviour.
        ''' </summary>
        Public Async Function GetCapabilitiesAsync(Optional ct As Threading.CancellationToken = Nothing) _
            As System.Threading.Tasks.Task(Of CapabilitiesDto)
            Return Await _api.GetAsync(Of CapabilitiesDto)("/me/capabilities", True, ct)
        End Function

        ''' <summary>
        ''' Effective permissions bag for the signed-in user.
        ''' </summary>
        Public Async Function GetPermissionsAsync(Optional ct As Threading.CancellationToken = Nothing) _
            As System.Threading.Tasks.Task(Of MyPermissionsDto)
            Return Await _api.GetAsync(Of MyPermissionsDto)("/me/permissions", True, ct)
        End Function

        ''' <summary>
        ''' Replaces the caller's capability tag set wholesale. A null list is sent as an empty list.
        ''' </summary>
        Public Async Function SetCapabilitiesAsync(tags As IEnumerable(Of String),
                                                   Optional ct As Threading.CancellationToken = Nothing) _
            As System.Threading.Tasks.Task(Of CapabilitiesDto)
            ' The list replaces the whole stored set, so passing Nothing clears every tag rather
            ' than leaving them as they are. Copying into a List enumerates the input once, before
            ' the request is built, so a lazy sequence or one changed later cannot alter what is
            ' sent.
            Dim body = New With {.tags = If(tags Is Nothing, New List(Of String), New List(Of String)(tags))}
            ' Returns the tag set from the PUT response, so the caller needn't call
            ' GetCapabilitiesAsync again.
            Return Await _api.PutAsync(Of CapabilitiesDto)("/me/capabilities", body, True, ct)
        End Function

    End Class
End Namespace
