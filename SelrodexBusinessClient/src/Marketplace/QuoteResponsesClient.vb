Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Marketplace
''' <summary>
''' Client for quote responses (bids): the bids on a request, the caller's own bids, and
''' submitting, withdrawing and accepting a bid.
''' </summary>
Public Class QuoteResponsesClient
    Private ReadOnly _api As ApiClient

    Public Sub New(api As ApiClient)
        _api = api
    End Sub

    ''' <summary>Every bid on the named request that the caller may see.</summary>
    Public Async Function ListForRequestAsync(requestPublicId As String,
                                              Optional ct As CancellationToken = Nothing) _
            As Task(Of List(Of QuoteResponseDto))
        If String.IsNullOrWhiteSpace(requestPublicId) Then
            Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
        End If
        Return Await _api.GetAsync(Of List(Of QuoteResponseDto))(
            "/quote-requests/" & requestPublicId & "/responses", True, ct)
    End Function

    ''' <summary>The bids the caller has submitted.</summary>
    Public Async Function ListMineAsync(Optional ct As CancellationToken = Nothing) As Task(Of List(Of QuoteResponseDto))
        Return Await _api.GetAsync(Of List(Of QuoteResponseDto))("/quote-responses", True, ct)
    End Function

    ''' <summary>
    ''' Submits a bid on the named request. A Nothing currency is left to the server's default.
    ''' </summary>
    Public Async Function SubmitAsync(requestPublicId As String,
                                      amountCents As Long,
                                      currency As String,
                                      leadTimeDays As Integer?,
                                      message As String,
                                      Optional ct As CancellationToken = Nothing) _
            As Task(Of QuoteResponseDto)
        If String.IsNullOrWhiteSpace(requestPublicId) Then
            Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
        End If
        Dim payload = New With {.amount_cents = amountCents, .currency = currency,
                                .lead_time_days = leadTimeDays, .message = message}
        Return Await _api.PostAsync(Of QuoteResponseDto)(
            "/quote-requests/" & requestPublicId & "/responses", payload, True, ct)
    End Function

    ''' <summary>Withdraws one of the caller's own bids.</summary>
    Public Async Function WithdrawAsync(responsePublicId As String, Optional ct As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        Await _api.PostAsync(Of Object)("/quote-responses/" & responsePublicId & "/withdraw", Nothing, True, ct)
    End Function

    ''' <summary>Accepts a bid on one of the caller's requests.</summary>
    Public Async Function AcceptAsync(responsePublicId As String, Optional ct As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        Await _api.PostAsync(Of Object)("/quote-responses/" & responsePublicId & "/accept", Nothing, True, ct)
    End Function
End Class
End Namespace
