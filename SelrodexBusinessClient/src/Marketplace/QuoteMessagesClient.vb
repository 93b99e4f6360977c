Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Marketplace
''' <summary>
''' <para>Client for <c>/quote-responses/:publicId/messages</c>. Lightweight
''' back-and-forth chat strip rendered under each quote response. The endpoint
''' is symmetric for both sides of the conversation: a vendor bidding on a
''' request can ask clarifying questions on a maker's quote, and the maker can
''' reply / negotiate price next to the binding bid they posted.</para>
''' <para>Authorisation is enforced server-side: only the response author (the
''' maker bidding) or the visitor whose request the response is attached to can
''' list / send messages on a given response.</para>
''' </summary>
Public Class QuoteMessagesClient
    Private ReadOnly _api As ApiClient

    Public Sub New(api As ApiClient)
        _api = api
    End Sub

    ''' <summary>
    ''' Returns every message on the named response. Authorised
    ''' only for the response author (maker) and the request visitor (vendor) —
    ''' both ends of the conversation are first-class, so the same view is
    ''' rendered to both sides.
    ''' </summary>
    Public Async Function ListForResponseAsync(responsePublicId As String,
                                               Optional ct As CancellationToken = Nothing) _
            As Task(Of List(Of QuoteMessageDto))
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        ' The messages come back exactly as GetAsync returns them. No ordering is applied here, so
        ' callers rendering a chat rely on the server's order.
        Dim r = Await _api.GetAsync(Of List(Of QuoteMessageDto))(
            "/quote-responses/" & responsePublicId & "/messages", True, ct)
        Return r
    End Function

    ''' <summary>
    ''' Posts a new message on the named response. Body is plain text.
    ''' </summary>
    Public Async Function SendAsync(responsePublicId As String,
                                    body As String,
                                    Optional ct As CancellationToken = Nothing) _
            As Task(Of QuoteMessageDto)
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        ' The id is checked before the body, so when both are missing the exception names
        ' responsePublicId. A whitespace-only body is rejected, but any other body is sent
        ' untrimmed: " hi " keeps its spaces.
        If String.IsNullOrWhiteSpace(body) Then
            Throw New ArgumentException("body is required.", NameOf(body))
        End If
        ' The lowercase property name makes the serialised key "body". A camel-case naming policy
        ' would leave it unchanged.
        Dim payload = New With {.body = body}
        Dim r = Await _api.PostAsync(Of QuoteMessageDto)(
            "/quote-responses/" & responsePublicId & "/messages", payload, True, ct)
        Return r
    End Function
End Class
End Namespace
