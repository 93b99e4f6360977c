' Wraps the tax-rate endpoints of an injected ApiClient: list, fetch, create, update, archive and
' restore, each making exactly one call on a /taxes path. The class keeps no state beyond that
' client, so its methods can be called in any order. Methods taking a publicId throw
' ArgumentException for a null, empty or whitespace id before sending any request. Archive and
' restore post to sub-paths with no body and return only when the call finishes.
Imports System.Threading
Imports Selrodex.Business.Client.Models

Namespace Taxes

    ''' <summary>
    ''' Tax/VAT rate taxonomy CRUD.
    ''' </summary>
    Public Class TaxesClient

        ''' <summary>
        ''' Every request in this class goes through this client, with True as the third argument
        ''' each time.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function ListAsync(Optional includeArchived As Boolean = False,
                                        Optional ct As CancellationToken = Nothing) As Task(Of List(Of TaxDto))
            ' The query flag is added only when asked for, so ListAsync(True) requests
            ' "/taxes?include_archived=true" and the default requests "/taxes".
            Dim path = If(includeArchived, "/taxes?include_archived=true", "/taxes")
            Return Await _api.GetAsync(Of List(Of TaxDto))(path, True, ct)
        End Function

        Public Async Function GetAsync(publicId As String,
                                       Optional ct As CancellationToken = Nothing) As Task(Of TaxDto)
            ' Rejecting a blank id here means a bare "/taxes/" path is never requested.
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            Return Await _api.GetAsync(Of TaxDto)("/taxes/" & publicId, True, ct)
        End Function

        Public Async Function CreateAsync(name As String,
                                          rate As Decimal,
                                          Optional country As String = Nothing,
                                          Optional notes As String = Nothing,
                                          Optional ct As CancellationToken = Nothing) As Task(Of TaxDto)
            ' Create and update build the same four-member body, and the anonymous type carries
            ' country and notes even when they are Nothing.
            Dim body = New With {name, rate, country, notes}
            Return Await _api.PostAsync(Of TaxDto)("/taxes", body, True, ct)
        End Function

        Public Async Function UpdateAsync(publicId As String,
                                          name As String,
                                          rate As Decimal,
                                          Optional country As String = Nothing,
                                          Optional notes As String = Nothing,
                                          Optional ct As CancellationToken = Nothing) As Task(Of TaxDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            Dim body = New With {name, rate, country, notes}
            Return Await _api.PutAsync(Of TaxDto)("/taxes/" & publicId, body, True, ct)
        End Function

        Public Async Function ArchiveAsync(publicId As String,
                                           Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' The result is typed as Object and discarded, so callers get only completion or an
            ' exception.
            Await _api.PostAsync(Of Object)("/taxes/" & publicId & "/archive", Nothing, True, ct)
        End Function

        Public Async Function RestoreAsync(publicId As String,
                                           Optional ct As CancellationToken = Nothing) As Task
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            Await _api.PostAsync(Of Object)("/taxes/" & publicId & "/restore", Nothing, True, ct)
        End Function

    End Class

End Namespace
