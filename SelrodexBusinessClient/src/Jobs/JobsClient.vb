' Wraps the job endpoints of an HTTP API in typed async methods. Each method builds a relative
' path, plus a query string or an anonymous payload where needed, and hands the request to the
' shared ApiClient with authentication required. Methods that address a single job first check its
' public id, so a blank id fails locally with ArgumentException before any request is made. Create
' and Update send the same set of fields. The lifecycle actions (complete, reopen, cancel) post no
' body and ignore the response, while clone returns the resulting job.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net.Http
Imports System.Text.Json
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Jobs
    Public Class JobsClient
        ''' <summary>
        ''' The only state this class holds; every request below is sent through this client.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Shared guard that rejects null, empty or whitespace-only ids. Because of it, a call like
        ''' GetAsync("  ") throws before a "/jobs/  " path is ever built.
        ''' </summary>
        Private Shared Sub RequirePublicId(publicId As String)
            If String.IsNullOrWhiteSpace(publicId) Then
                Throw New ArgumentException("publicId is required.", NameOf(publicId))
            End If
        End Sub

        Public Async Function ListUpcomingAsync(Optional days As Integer = 14, Optional ct As CancellationToken = Nothing) As Task(Of List(Of JobDto))
            ' Days is clamped to at least 1, so 0 or -5 both request days=1, while 30 is sent as
            ' 30.
            Dim path = $"/jobs/notifications/upcoming?days={Math.Max(1, days).ToString()}"
            Return Await _api.GetAsync(Of List(Of JobDto))(path, requireAuth:=True, ct:=ct)
        End Function

        ''' <summary>
        ''' Returns the files listed under the marketplace-files route of the given job, after the
        ''' id check.
        ''' </summary>
        Public Async Function ListMarketplaceFilesAsync(jobPublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of List(Of QuoteFileDto))
            RequirePublicId(jobPublicId)
            Dim path = $"/jobs/{jobPublicId}/marketplace-files"
            Return Await _api.GetAsync(Of List(Of QuoteFileDto))(path, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function ListAsync(Optional includeCompleted As Boolean = False, Optional includeCancelled As Boolean = False, Optional clientPublicId As String = Nothing, Optional ct As CancellationToken = Nothing) As Task(Of List(Of JobDto))
            ' Only flags set to True and a non-blank client id become parameters, and false flags
            ' are left out rather than sent as false. For example, includeCancelled=True with
            ' client "a b" yields "/jobs?include_cancelled=true&client=a%20b", and with no options
            ' the path stays "/jobs".
            Dim query As New List(Of String)()
            If includeCompleted Then query.Add("include_completed=true")
            If includeCancelled Then query.Add("include_cancelled=true")
            If Not String.IsNullOrWhiteSpace(clientPublicId) Then query.Add("client=" & Uri.EscapeDataString(clientPublicId))

            Dim path = "/jobs"
            If query.Count > 0 Then
                path &= "?" & String.Join("&", query)
            End If

            Return Await _api.GetAsync(Of List(Of JobDto))(path, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function GetAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of JobDto)
            ' Fetches a single job by its public id after the same guard used by the other per-job
            ' methods.
            RequirePublicId(publicId)
            Return Await _api.GetAsync(Of JobDto)($"/jobs/{publicId}", requireAuth:=True, ct:=ct)
        End Function

        Public Async Function CreateAsync(name As String,
                                          Optional clientPublicId As String = Nothing,
                                          Optional hourlyRateCents As Long? = Nothing,
                                          Optional currency As String = Nothing,
                                          Optional notes As String = Nothing,
                                          Optional dueAt As DateTime? = Nothing,
                                          Optional reminderAt As DateTime? = Nothing,
                                          Optional reminderOffsetDays As Integer? = Nothing,
                                          Optional priority As Integer? = Nothing,
                                          Optional ct As CancellationToken = Nothing) As Task(Of JobDto)
            ' Every field is placed in the payload even when its argument is Nothing. Whether
            ' those nulls are sent or dropped therefore depends on how ApiClient serializes the
            ' anonymous object. The rate is expressed in whole cents as a Long.
            Dim payload = New With {
                .name = name,
                .client_public_id = clientPublicId,
                .hourly_rate_cents = hourlyRateCents,
                .currency = currency,
                .notes = notes,
                .due_at = dueAt,
                .reminder_at = reminderAt,
                .reminder_offset_days = reminderOffsetDays,
                .priority = priority
            }
            Return Await _api.PostAsync(Of JobDto)("/jobs", payload, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function UpdateAsync(publicId As String,
                                          name As String,
                                          Optional clientPublicId As String = Nothing,
                                          Optional hourlyRateCents As Long? = Nothing,
                                          Optional currency As String = Nothing,
                                          Optional notes As String = Nothing,
                                          Optional dueAt As DateTime? = Nothing,
                                          Optional reminderAt As DateTime? = Nothing,
                                          Optional reminderOffsetDays As Integer? = Nothing,
                                          Optional priority As Integer? = Nothing,
                                          Optional ct As CancellationToken = Nothing) As Task(Of JobDto)
            RequirePublicId(publicId)
            ' Builds the same full field set as create. Optional arguments left out become Nothing
            ' here, so the payload carries nulls for every field the caller did not pass.
            Dim payload = New With {
                .name = name,
                .client_public_id = clientPublicId,
                .hourly_rate_cents = hourlyRateCents,
                .currency = currency,
                .notes = notes,
                .due_at = dueAt,
                .reminder_at = reminderAt,
                .reminder_offset_days = reminderOffsetDays,
                .priority = priority
            }
            Return Await _api.PutAsync(Of JobDto)($"/jobs/{publicId}", payload, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function CompleteAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            RequirePublicId(publicId)
            ' Posts with no body and discards the Object result. The task simply completes when
            ' the request finishes, and any failure surfaces from ApiClient.
            Await _api.PostAsync(Of Object)($"/jobs/{publicId}/complete", Nothing, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function ReopenAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            RequirePublicId(publicId)
            ' Same no-body pattern as complete, aimed at the reopen route.
            Await _api.PostAsync(Of Object)($"/jobs/{publicId}/reopen", Nothing, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function CancelAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
            RequirePublicId(publicId)
            ' Same no-body pattern, aimed at the cancel route.
            Await _api.PostAsync(Of Object)($"/jobs/{publicId}/cancel", Nothing, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function CloneAsync(sourcePublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of JobDto)
            RequirePublicId(sourcePublicId)
            ' Unlike the other actions, clone returns the JobDto that the server responds with.
            Return Await _api.PostAsync(Of JobDto)($"/jobs/{sourcePublicId}/clone", Nothing, requireAuth:=True, ct:=ct)
        End Function
    End Class
End Namespace
