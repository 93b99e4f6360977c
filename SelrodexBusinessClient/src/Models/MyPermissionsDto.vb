Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Mirrors the marketplace's App\Http\Resources\MyPermissionsResource:
    ''' has_org, org_id, role (owner / admin / member / billing_admin /
    ''' worker / contact), permissions (the subset the role grants).
    '''
    ''' Use the helper Has(key) to gate UI surfaces; the server enforces
    ''' the actual check on every authorized API call so a desktop bug
    ''' never grants anything the marketplace doesn't already allow.
    '''
    ''' owner / admin get every manageable action automatically because
    ''' the marketplace populates their permissions list with the full
    ''' catalogue. So a UI gate like
    '''   If permissions.Has("estimates.approve") then ...
    ''' Just works for both standard members (default subset) and
    ''' owners (every key).
    ''' </summary>
    Public Class MyPermissionsDto
        <JsonPropertyName("has_org")> Public Property HasOrg As Boolean
        <JsonPropertyName("org_id")> Public Property OrgId As Nullable(Of Long)
        <JsonPropertyName("role")> Public Property Role As String
        <JsonPropertyName("permissions")> Public Property Permissions As New List(Of String)()

        Public Function Has(key As String) As Boolean
            ' A JSON null for permissions replaces the empty-list default with Nothing, hence the
            ' check. Matching is exact and case-sensitive, unlike IsFullAccessRole.
            Return Permissions IsNot Nothing AndAlso Permissions.Contains(key)
        End Function

        ''' <summary>
        ''' Not marked JsonIgnore, so serializing this DTO writes it out as IsFullAccessRole.
        ''' Deserializing skips it because it has no setter.
        ''' </summary>
        Public ReadOnly Property IsFullAccessRole As Boolean
            Get
                Return String.Equals(Role, "owner", StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(Role, "admin", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
    End Class
End Namespace
