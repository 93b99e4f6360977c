' Groups marketplace endpoints behind one entry object, whose constructor hands the same ApiClient
' to each area client it creates. NdasClient and MarketplaceTermsClient turn each call into a
' relative path and pass it, with the flag True and the cancellation token, to ApiClient.GetAsync
' or PostAsync. They return whatever result that call produces. Id and name checks run before any
' request, so a blank argument throws ArgumentException before ApiClient is called.
Imports System.Collections.Generic
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Marketplace

    ''' <summary>
    ''' The constructor sets all six properties once and they are read-only, so each area client
    ''' lives as long as this object and all of them receive the same ApiClient reference.
    ''' </summary>
    Public Class MarketplaceClient
        Public ReadOnly Property Requests As QuoteRequestsClient
        Public ReadOnly Property Responses As QuoteResponsesClient
        Public ReadOnly Property Messages As QuoteMessagesClient
        Public ReadOnly Property Files As QuoteFilesClient
        Public ReadOnly Property Ndas As NdasClient
        Public ReadOnly Property Terms As MarketplaceTermsClient

        Public Sub New(api As ApiClient)
            Requests = New QuoteRequestsClient(api)
            Responses = New QuoteResponsesClient(api)
            Messages = New QuoteMessagesClient(api)
            Files = New QuoteFilesClient(api)
            Ndas = New NdasClient(api)
            Terms = New MarketplaceTermsClient(api)
        End Sub
    End Class

    ' NDA status, signing and signers for a quote request.
    Public Class NdasClient
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ' NDA state of a quote request.
        Public Async Function GetStatusAsync(requestPublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of NdaStatusDto)
            ' The id is concatenated into the path as given, so "abc" yields
            ' "/quote-requests/abc/nda-status" with no escaping applied here.
            If String.IsNullOrWhiteSpace(requestPublicId) Then Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
            Return Await _api.GetAsync(Of NdaStatusDto)("/quote-requests/" & requestPublicId & "/nda-status", True, ct)
        End Function

        ' Signs the NDA for the request on behalf of the given legal name. Same
        ' response shape as GetStatusAsync.
        Public Async Function SignAsync(requestPublicId As String, legalName As String, Optional ct As CancellationToken = Nothing) As Task(Of NdaStatusDto)
            If String.IsNullOrWhiteSpace(requestPublicId) Then Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
            If String.IsNullOrWhiteSpace(legalName) Then Throw New ArgumentException("legalName is required.", NameOf(legalName))
            ' The anonymous object carries the name under the key legal_name and is handed to
            ' PostAsync as the request body.
            Dim body = New With {.legal_name = legalName}
            Return Await _api.PostAsync(Of NdaStatusDto)("/quote-requests/" & requestPublicId & "/nda-signatures", body, True, ct)
        End Function

        ' Signers of the NDA for the request.
        Public Async Function ListSignersAsync(requestPublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of List(Of NdaSignerDto))
            ' The same blank-id guard as the other NDA calls, so whitespace-only ids such as "  "
            ' are rejected too.
            If String.IsNullOrWhiteSpace(requestPublicId) Then Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
            Return Await _api.GetAsync(Of List(Of NdaSignerDto))("/quote-requests/" & requestPublicId & "/nda-signers", True, ct)
        End Function
    End Class

    ' Marketplace posting terms.
    Public Class MarketplaceTermsClient
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ' Current marketplace posting terms.
        Public Async Function GetCurrentAsync(Optional ct As CancellationToken = Nothing) As Task(Of MarketplacePostingTermsDto)
            ' Takes no identifier, so there is nothing to validate before the request.
            Return Await _api.GetAsync(Of MarketplacePostingTermsDto)("/marketplace/posting-terms", True, ct)
        End Function
    End Class
End Namespace
