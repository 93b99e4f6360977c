' Wraps the subscription endpoints through the shared ApiClient to read the current subscription
' and to open checkout or portal sessions. The two session calls post no body and return only the
' Url from the RedirectUrlDto reply, leaving navigation to the caller.
Imports Selrodex.Business.Client.Models

Namespace Subscriptions

    Public Class SubscriptionsClient

        Private ReadOnly _api As ApiClient

        Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function GetCurrentAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of SubscriptionDto)
            Return Await _api.GetAsync(Of SubscriptionDto)("/subscriptions/current", True, ct)
        End Function

        ''' <summary>
        ''' Differs from OpenPortalAsync only in the endpoint path.
        ''' </summary>
        Public Async Function StartCheckoutAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of String)
            Dim r = Await _api.PostAsync(Of RedirectUrlDto)(
                "/subscriptions/checkout-session", Nothing, True, ct)
            Return r.Url
        End Function

        Public Async Function OpenPortalAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of String)
            Dim r = Await _api.PostAsync(Of RedirectUrlDto)(
                "/subscriptions/portal-session", Nothing, True, ct)
            Return r.Url
        End Function

    End Class
End Namespace
