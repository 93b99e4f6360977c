' Wraps the time-entry endpoints of the business API as typed async calls. Each call goes through
' one shared ApiClient with authentication required and the caller's cancellation token passed on.
' All status changes go through SetStatusAsync; the billed, unbilled and cancel shortcuts only
' supply a fixed status word. Routes are built from the numeric entry id or the job's public id,
' and request bodies are anonymous objects with snake_case property names. Blank job ids and blank
' statuses are rejected locally before any request is sent.
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace TimeEntries
    Public Class TimeEntriesClient
        ''' <summary>
        ''' Injected once and shared by every request; the constructor does not check it.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' The status word passed here is sent exactly as written, so its spelling must match what
        ''' the status endpoint accepts.
        ''' </summary>
        Public Function MarkBilledAsync(entryId As Long, Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            Return SetStatusAsync(entryId, "billed", ct)
        End Function

        Public Function MarkUnbilledAsync(entryId As Long, Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            Return SetStatusAsync(entryId, "unbilled", ct)
        End Function

        Public Function CancelAsync(entryId As Long, Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            Return SetStatusAsync(entryId, "cancelled", ct)
        End Function

        ''' <summary>
        ''' Because the function is Async, a blank status faults the returned task instead of
        ''' throwing at the call, so the ArgumentException appears when the caller awaits.
        ''' </summary>
        Public Async Function SetStatusAsync(entryId As Long, status As String,
                                             Optional ct As CancellationToken = Nothing) As Task(Of TimeEntryDto)
            If String.IsNullOrWhiteSpace(status) Then Throw New ArgumentException("status is required.", NameOf(status))
            ' The id is appended as text: entryId 42 posts to "/time-entries/42/status" with a
            ' body holding only the status field.
            Return Await _api.PostAsync(Of TimeEntryDto)("/time-entries/" & entryId & "/status",
                                                         New With {.status = status}, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function GetActiveAsync(Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            ' The route carries no id, so the result depends only on the authenticated caller.
            Return Await _api.GetAsync(Of TimeEntryDto)("/time-entries/active", requireAuth:=True, ct:=ct)
        End Function

        Public Async Function ListMineAsync(Optional ct As CancellationToken = Nothing) _
                As Task(Of List(Of TimeEntryDto))
            Return Await _api.GetAsync(Of List(Of TimeEntryDto))("/time-entries/mine", requireAuth:=True, ct:=ct)
        End Function

        Public Async Function ListForJobAsync(jobPublicId As String,
                                              Optional ct As CancellationToken = Nothing) _
                As Task(Of List(Of TimeEntryDto))
            If String.IsNullOrWhiteSpace(jobPublicId) Then _
                Throw New ArgumentException("jobPublicId is required.", NameOf(jobPublicId))
            ' The public id is concatenated as given: "AB12" becomes "/jobs/AB12/time-entries".
            Return Await _api.GetAsync(Of List(Of TimeEntryDto))("/jobs/" & jobPublicId & "/time-entries",
                                                                 requireAuth:=True, ct:=ct)
        End Function

        Public Async Function StartTimerAsync(jobPublicId As String, Optional notes As String = Nothing,
                                              Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            If String.IsNullOrWhiteSpace(jobPublicId) Then _
                Throw New ArgumentException("jobPublicId is required.", NameOf(jobPublicId))
            ' Notes is optional, and the property is included in the body even when it is Nothing.
            Return Await _api.PostAsync(Of TimeEntryDto)("/time-entries/start",
                                                         New With {.job_public_id = jobPublicId, .notes = notes},
                                                         requireAuth:=True, ct:=ct)
        End Function

        Public Async Function StopTimerAsync(entryId As Long,
                                             Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            ' The stop request carries no body; the entry id in the route is all it sends.
            Return Await _api.PostAsync(Of TimeEntryDto)("/time-entries/" & entryId & "/stop",
                                                         Nothing, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function LogManualAsync(jobPublicId As String, startedAt As DateTime,
                                             endedAt As DateTime, Optional notes As String = Nothing,
                                             Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            ' Only the job id is validated; nothing here checks that endedAt comes after
            ' startedAt.
            If String.IsNullOrWhiteSpace(jobPublicId) Then _
                Throw New ArgumentException("jobPublicId is required.", NameOf(jobPublicId))
            Return Await _api.PostAsync(Of TimeEntryDto)("/time-entries/manual",
                                                         New With {
                                                             .job_public_id = jobPublicId,
                                                             .started_at = startedAt,
                                                             .ended_at = endedAt,
                                                             .notes = notes
                                                         }, requireAuth:=True, ct:=ct)
        End Function

        ''' <summary>
        ''' Unlike LogManualAsync, endedAt is nullable here, so Nothing can be sent for the end
        ''' time.
        ''' </summary>
        Public Async Function UpdateAsync(entryId As Long, startedAt As DateTime,
                                          endedAt As DateTime?, Optional notes As String = Nothing,
                                          Optional ct As CancellationToken = Nothing) _
                As Task(Of TimeEntryDto)
            ' All three fields are always sent, so leaving out notes sends Nothing for notes
            ' rather than leaving the field out.
            Return Await _api.PutAsync(Of TimeEntryDto)("/time-entries/" & entryId,
                                                        New With {
                                                            .started_at = startedAt,
                                                            .ended_at = endedAt,
                                                            .notes = notes
                                                        }, requireAuth:=True, ct:=ct)
        End Function

        Public Async Function DeleteAsync(entryId As Long, Optional ct As CancellationToken = Nothing) As Task
            ' The response is read as Object and discarded, so the caller only learns whether the
            ' call completed or faulted.
            Await _api.DeleteAsync(Of Object)("/time-entries/" & entryId, requireAuth:=True, ct:=ct)
        End Function
    End Class
End Namespace
