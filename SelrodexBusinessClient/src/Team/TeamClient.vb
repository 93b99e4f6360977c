' Wraps the team endpoints of the shared ApiClient: reading the team snapshot, sending, accepting
' and cancelling invitations, and removing members or changing their role. Each method checks its
' required string argument, builds an anonymous request object where needed, and forwards it to
' `_api` with the flag set to True and the caller's token. Results come back as the DTO types from
' the Models namespace.
Imports System.Threading
Imports Selrodex.Business.Client.Models

Namespace Team
    Public Class TeamClient
        ''' <summary>
        ''' Injected once by the constructor and shared by every call, so all requests go through
        ''' the same ApiClient.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function GetSnapshotAsync(Optional ct As CancellationToken = Nothing) As Task(Of TeamSnapshotDto)
            Return Await _api.GetAsync(Of TeamSnapshotDto)("/team", True, ct)
        End Function

        Public Async Function InviteAsync(email As String, role As String, Optional ct As CancellationToken = Nothing) As Task(Of InviteResultDto)
            If String.IsNullOrWhiteSpace(email) Then Throw New ArgumentException("email required.", NameOf(email))
            ' `role` is not checked, so a null or empty role is sent as given.
            Dim req = New With {.email = email, .role = role}
            Return Await _api.PostAsync(Of InviteResultDto)("/team/invitations", req, True, ct)
        End Function

        Public Async Function AcceptInvitationAsync(token As String, Optional ct As CancellationToken = Nothing) As Task(Of TeamSnapshotDto)
            If String.IsNullOrWhiteSpace(token) Then Throw New ArgumentException("token required.", NameOf(token))
            Dim req = New With {.token = token}
            Return Await _api.PostAsync(Of TeamSnapshotDto)("/team/invitations/accept", req, True, ct)
        End Function

        Public Async Function CancelInvitationAsync(invitationId As Long, Optional ct As CancellationToken = Nothing) As Task
            ' The Long id is converted to text in the path, so 42 gives "/team/invitations/42".
            ' The `Object` type argument means no result is kept.
            Await _api.DeleteAsync(Of Object)("/team/invitations/" & invitationId, True, ct)
        End Function

        Public Async Function RemoveMemberAsync(accountPublicId As String, Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(accountPublicId) Then Throw New ArgumentException("accountPublicId required.", NameOf(accountPublicId))
            ' The id is appended verbatim, so "abc" gives "/team/members/abc".
            Await _api.DeleteAsync(Of Object)("/team/members/" & accountPublicId, True, ct)
        End Function

        Public Async Function ChangeRoleAsync(accountPublicId As String, role As String, Optional ct As CancellationToken = Nothing) As Task(Of TeamMemberDto)
            If String.IsNullOrWhiteSpace(accountPublicId) Then Throw New ArgumentException("accountPublicId required.", NameOf(accountPublicId))
            Dim req = New With {.role = role}
            ' The path for "abc" is "/team/members/abc/role", and the updated member is returned.
            Return Await _api.PutAsync(Of TeamMemberDto)("/team/members/" & accountPublicId & "/role", req, True, ct)
        End Function
    End Class
End Namespace
