' Wraps the /clients endpoints of the HTTP API in typed async methods. Each method builds a path,
' and for create and update an anonymous body, then hands it to the ApiClient given at
' construction, forwarding the cancellation token and passing True as the third argument every
' time. Methods that take a publicId reject a null, empty or whitespace value with
' ArgumentException before any request is made. Archive and restore post with no body and discard
' the response, so callers see only completion or an exception.
Imports System.Threading
Imports Selrodex.Business.Client.Models

Namespace Clients

    ''' <summary>
    ''' Clients endpoints.
    ''' </summary>
    Public Class ClientsClient
        ''' <summary>
        ''' Held for the object's lifetime and shared with the facade's other endpoint clients; this
        ''' class neither creates nor disposes it.
        ''' </summary>
        Private ReadOnly _api As ApiClient
        Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function ListAsync(Optional includeArchived As Boolean = False, Optional ct As CancellationToken = Nothing) As Task(Of List(Of ClientDto))
            ' The query flag is added only when includeArchived is True; False sends the bare path
            ' with no include_archived parameter at all.
            Dim path = If(includeArchived, "/clients?include_archived=true", "/clients")
            ' The deserialized list is returned as is, with no filtering or null check here.
            Dim rows = Await _api.GetAsync(Of List(Of ClientDto))(path, True, ct)
            Return rows
        End Function

        Public Async Function GetAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of ClientDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' publicId is appended to the path exactly as given, so "abc123" becomes
            ' /clients/abc123.
            Return Await _api.GetAsync(Of ClientDto)("/clients/" & publicId, True, ct)
        End Function

        Public Async Function CreateAsync(displayName As String,
                                           Optional contactName As String = Nothing,
                                           Optional company As String = Nothing,
                                           Optional email As String = Nothing,
                                           Optional phone As String = Nothing,
                                           Optional abn As String = Nothing,
                                           Optional addressLine1 As String = Nothing,
                                           Optional addressLine2 As String = Nothing,
                                           Optional addressCity As String = Nothing,
                                           Optional addressState As String = Nothing,
                                           Optional addressPostalCode As String = Nothing,
                                           Optional addressCountry As String = Nothing,
                                           Optional notes As String = Nothing,
                                           Optional taxIds As IEnumerable(Of String) = Nothing,
                                           Optional ct As CancellationToken = Nothing) As Task(Of ClientDto)
            ' The snake_case member names of this anonymous object are the only field names the
            ' body carries, so renaming one changes what is sent. Every field is present even when
            ' its argument was omitted, in which case it holds Nothing. taxIds is copied with
            ' ToList, so a lazy sequence is enumerated once, here at call time, and Nothing stays
            ' Nothing rather than becoming an empty list.
            Dim body = New With {
                .display_name = displayName,
                .contact_name = contactName,
                .company = company,
                .email = email,
                .phone = phone,
                .abn = abn,
                .address_line1 = addressLine1,
                .address_line2 = addressLine2,
                .address_city = addressCity,
                .address_state = addressState,
                .address_postal_code = addressPostalCode,
                .address_country = addressCountry,
                .notes = notes,
                .tax_ids = If(taxIds Is Nothing, Nothing, taxIds.ToList())
            }
            ' Posts to the collection path and returns the created client as deserialized by
            ' ApiClient.
            Return Await _api.PostAsync(Of ClientDto)("/clients", body, True, ct)
        End Function

        Public Async Function UpdateAsync(publicId As String,
                                           displayName As String,
                                           Optional contactName As String = Nothing,
                                           Optional company As String = Nothing,
                                           Optional email As String = Nothing,
                                           Optional phone As String = Nothing,
                                           Optional abn As String = Nothing,
                                           Optional addressLine1 As String = Nothing,
                                           Optional addressLine2 As String = Nothing,
                                           Optional addressCity As String = Nothing,
                                           Optional addressState As String = Nothing,
                                           Optional addressPostalCode As String = Nothing,
                                           Optional addressCountry As String = Nothing,
                                           Optional notes As String = Nothing,
                                           Optional taxIds As IEnumerable(Of String) = Nothing,
                                           Optional ct As CancellationToken = Nothing) As Task(Of ClientDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' Same body shape as CreateAsync, so a change to one field list belongs in the other
            ' too. Arguments left out still appear, as Nothing, so the request carries every field
            ' whether or not it was passed.
            Dim body = New With {
                .display_name = displayName,
                .contact_name = contactName,
                .company = company,
                .email = email,
                .phone = phone,
                .abn = abn,
                .address_line1 = addressLine1,
                .address_line2 = addressLine2,
                .address_city = addressCity,
                .address_state = addressState,
                .address_postal_code = addressPostalCode,
                .address_country = addressCountry,
                .notes = notes,
                .tax_ids = If(taxIds Is Nothing, Nothing, taxIds.ToList())
            }
            ' Sends the body with PUT to the item path and returns the updated client.
            Return Await _api.PutAsync(Of ClientDto)("/clients/" & publicId, body, True, ct)
        End Function

        Public Async Function ArchiveAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' Typed as Object because the response is not used; Nothing is passed as the body.
            Await _api.PostAsync(Of Object)("/clients/" & publicId & "/archive", Nothing, True, ct)
        End Function

        Public Async Function RestoreAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' Same as ArchiveAsync except for the /restore suffix.
            Await _api.PostAsync(Of Object)("/clients/" & publicId & "/restore", Nothing, True, ct)
        End Function
    End Class

End Namespace
