' Wraps the job-run endpoints of ApiClient in typed calls that open a run, close it as completed
' or aborted, and read runs back. Each method checks its PublicId argument before any request,
' builds the URL and, for posts, an anonymous body object, then awaits the shared ApiClient.
' CompleteAsync, AbortAsync and GetAsync address a run by its own PublicId, while StartAsync and
' the list filter take the job's.
Imports System.Collections.Generic
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Jobs
    ''' <summary>
    ''' Typed client for /job-runs/*, the ledger of runs performed for a job.
    ''' </summary>
    Public Class JobRunsClient

        Private ReadOnly _api As ApiClient

        ''' <summary>
        ''' The ApiClient is stored as given and shared by every call; there is no null check here,
        ''' so a missing client shows up only when a method runs.
        ''' </summary>
        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Rejects null, empty and whitespace-only IDs with ArgumentException before a URL is
        ''' built, so a blank ID never turns "/job-runs/" &amp; id into the collection path.
        ''' </summary>
        Private Shared Sub RequirePublicId(publicId As String)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
        End Sub

        ''' <summary>
        ''' Opens a new run on a job.
        ''' </summary>
        Public Async Function StartAsync(jobPublicId As String, source As String, _
                                         Optional gcodeFilename As String = Nothing, _
                                         Optional lineCount As Integer? = Nothing, _
                                         Optional machineLabel As String = Nothing, _
                                         Optional equipmentPublicId As String = Nothing, _
                                         Optional notes As String = Nothing, _
                                         Optional ct As CancellationToken = Nothing) As Task(Of JobRunDto)
            ' Only the job ID is checked; source and every optional argument go into the body as
            ' given, Nothing included.
            RequirePublicId(jobPublicId)
            Dim body = New With {
                .job_public_id = jobPublicId,
                .source = source,
                .gcode_filename = gcodeFilename,
                .line_count = lineCount,
                .machine_label = machineLabel,
                .equipment_public_id = equipmentPublicId,
                .notes = notes
            }
            Return Await _api.PostAsync(Of JobRunDto)("/job-runs", body, True, ct)
        End Function

        ''' <summary>
        ''' Marks a run as completed and returns the updated run.
        ''' </summary>
        Public Async Function CompleteAsync(runPublicId As String, Optional notes As String = Nothing, _
                                            Optional ct As CancellationToken = Nothing) As Task(Of JobRunDto)
            RequirePublicId(runPublicId)
            ' The body is sent even when notes is Nothing, so the request always carries a notes
            ' field.
            Dim body = New With {.notes = notes}
            Return Await _api.PostAsync(Of JobRunDto)("/job-runs/" & runPublicId & "/complete", body, True, ct)
        End Function

        ''' <summary>
        ''' Marks a run as aborted and returns the updated run.
        ''' </summary>
        Public Async Function AbortAsync(runPublicId As String, Optional reason As String = Nothing, _
                                         Optional notes As String = Nothing, _
                                         Optional ct As CancellationToken = Nothing) As Task(Of JobRunDto)
            RequirePublicId(runPublicId)
            Dim body = New With {.reason = reason, .notes = notes}
            Return Await _api.PostAsync(Of JobRunDto)("/job-runs/" & runPublicId & "/abort", body, True, ct)
        End Function

        ''' <summary>
        ''' Lists runs, optionally filtered by job and by status.
        ''' </summary>
        Public Async Function ListAsync(Optional jobPublicId As String = Nothing, _
                                        Optional status As String = Nothing, _
                                        Optional ct As CancellationToken = Nothing) As Task(Of List(Of JobRunDto))
            ' Each filter is added only when non-blank and escaped, e.g. job "a b" with status
            ' "open" gives "/job-runs?job=a%20b&status=open".
            Dim qs As New List(Of String)
            If Not String.IsNullOrWhiteSpace(jobPublicId) Then qs.Add("job=" & Uri.EscapeDataString(jobPublicId))
            If Not String.IsNullOrWhiteSpace(status) Then qs.Add("status=" & Uri.EscapeDataString(status))
            Dim url = "/job-runs"
            ' With no filters the bare "/job-runs" is requested, without a trailing "?".
            If qs.Count > 0 Then url &= "?" & String.Join("&", qs)
            Return Await _api.GetAsync(Of List(Of JobRunDto))(url, True, ct)
        End Function

        ''' <summary>
        ''' Fetches a single run by PublicId.
        ''' </summary>
        Public Async Function GetAsync(runPublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of JobRunDto)
            RequirePublicId(runPublicId)
            Return Await _api.GetAsync(Of JobRunDto)("/job-runs/" & runPublicId, True, ct)
        End Function
    End Class
End Namespace
