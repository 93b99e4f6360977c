Imports System.Collections.Generic
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Jobs
    ''' <summary>
    ''' Typed client for /jobs/{id}/files and /job-files/{id}, addressed by PublicId.
    ''' Only metadata calls are covered: listing, registering a file already on disk and deleting.
    ''' </summary>
    Public Class JobFilesClient

        Private ReadOnly _api As ApiClient

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' Rejects null, empty and whitespace-only ids before any request is made. The exception
        ''' always names publicId, whatever the caller's own argument is called.
        ''' </summary>
        Private Shared Sub RequirePublicId(publicId As String)
            If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId is required.", NameOf(publicId))
        End Sub

        ''' <summary>
        ''' Lists the file containers attached to a job.
        ''' </summary>
        Public Async Function ListAsync(jobPublicId As String, Optional ct As CancellationToken = Nothing) As Task(Of List(Of JobFileDto))
            RequirePublicId(jobPublicId)
            Return Await _api.GetAsync(Of List(Of JobFileDto))("/jobs/" & jobPublicId & "/files", True, ct)
        End Function

        ''' <summary>
        ''' Registers a file that is already on disk as a job file without uploading it.
        ''' The local path is sent together with this machine's name.
        ''' </summary>
        Public Async Function RegisterLocalAsync(jobPublicId As String, localPath As String, originalFilename As String, _
                                                  Optional kind As String = Nothing, Optional sizeBytes As Long? = Nothing, _
                                                  Optional ct As CancellationToken = Nothing) As Task(Of JobFileDto)
            RequirePublicId(jobPublicId)
            If String.IsNullOrWhiteSpace(localPath) Then Throw New ArgumentException("localPath is required.", NameOf(localPath))
            If String.IsNullOrWhiteSpace(originalFilename) Then Throw New ArgumentException("originalFilename is required.", NameOf(originalFilename))

            ' A local path only identifies a file together with the machine that holds it.
            ' Environment.MachineName makes that machine always the one running this code.
            Dim body = New With {
                .local_machine_id = System.Environment.MachineName,
                .local_path = localPath,
                .original_filename = originalFilename,
                .kind = kind,
                .size_bytes = sizeBytes
            }
            ' localPath is never opened or checked here. Only the strings and numbers above are
            ' posted, so no bytes of the file leave this machine.
            Return Await _api.PostAsync(Of JobFileDto)("/jobs/" & jobPublicId & "/files/register-local", body, True, ct)
        End Function

        ''' <summary>
        ''' Deletes a job file container.
        ''' </summary>
        Public Async Function DeleteAsync(filePublicId As String, Optional ct As CancellationToken = Nothing) As Task
            RequirePublicId(filePublicId)
            ' The response body is discarded, and the task completes with no value.
            Await _api.DeleteAsync(Of Object)("/job-files/" & filePublicId, True, ct)
        End Function
    End Class
End Namespace
