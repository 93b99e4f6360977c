' Gets the billing summary by passing a GET of /billing/summary to the injected ApiClient, which
' returns it as a BillingSummaryDto.
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Billing

    Public Class BillingClient

        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function GetSummaryAsync(Optional ct As CancellationToken = Nothing) As Task(Of BillingSummaryDto)
            Return Await _api.GetAsync(Of BillingSummaryDto)("/billing/summary", True, ct)
        End Function

    End Class

End Namespace
