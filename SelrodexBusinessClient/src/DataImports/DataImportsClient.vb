Imports System.Net.Http
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace DataImports

    ''' <summary>
    ''' Client class for managing data imports via the SELRODEX Business API.
    ''' </summary>
    Public Class DataImportsClient

        Private ReadOnly _api As ApiClient
        ''' <summary>
        ''' Shared by create and undo, which both go through SendLongAsync with five minutes allowed
        ''' instead of an ordinary request timeout.
        ''' </summary>
        Private Shared ReadOnly LongTimeout As TimeSpan = TimeSpan.FromMinutes(5)

        ''' <summary>Initializes a new instance of the <see cref="DataImportsClient"/> class.</summary>
        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Bulk create data rows from an import batch.
        ''' </summary>
        Public Async Function CreateAsync(rows As IEnumerable(Of ImportRowDto), Optional sourceName As String = Nothing, Optional via As String = Nothing, Optional ct As CancellationToken = Nothing) As Task(Of ImportBatchDto)
            ' Only Nothing is rejected; an empty sequence is still posted as an empty rows list.
            If rows Is Nothing Then Throw New ArgumentNullException(NameOf(rows))
            ' ToList enumerates a lazy sequence exactly once, here, before the request starts.
            Dim body = New With {
        .source_name = sourceName,
        .via = via,
        .rows = rows.ToList()
    }
            Return Await _api.SendLongAsync(Of ImportBatchDto)(HttpMethod.Post, "/imports", body, LongTimeout, ct).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Retrieves a list of data import batches.
        ''' </summary>
        Public Async Function ListAsync(Optional limit As Integer = 20, Optional ct As CancellationToken = Nothing) As Task(Of List(Of ImportBatchDto))
            ' The limit is clamped to 1..200: 0 becomes 1 and 500 becomes 200.
            Return Await _api.GetAsync(Of List(Of ImportBatchDto))("/imports?limit=" & Math.Max(1, Math.Min(200, limit)), True, ct).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Retrieves details of a specific data import batch.
        ''' </summary>
        Public Async Function GetAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of ImportBatchDto)
            ' Blank or whitespace ids fail before any request is sent, so the path never ends at
            ' "/imports/".
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            Return Await _api.GetAsync(Of ImportBatchDto)("/imports/" & publicId, True, ct).ConfigureAwait(False)
        End Function

        ''' <summary>
        ''' Undoes the effects of a specific data import batch.
        ''' </summary>
        Public Async Function UndoAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of ImportBatchDto)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
            ' Undo posts no body but gets the same five-minute allowance as a bulk create.
            Return Await _api.SendLongAsync(Of ImportBatchDto)(HttpMethod.Post, "/imports/" & publicId & "/undo", Nothing, LongTimeout, ct).ConfigureAwait(False)
        End Function

    End Class

End Namespace
