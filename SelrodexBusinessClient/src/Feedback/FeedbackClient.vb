Imports System.IO
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Feedback
''' <summary>
''' Client for <c>/feedback</c>: sends a bug report or feature request, then uploads each
''' attached file to it.
''' </summary>
Public Class FeedbackClient
    Private ReadOnly _api As ApiClient

    Public Sub New(api As ApiClient)
        _api = api
    End Sub

    ''' <summary>
    ''' Creates the feedback and uploads the files at the given paths to it. progress, when given,
    ''' is told each step as (text, isError).
    ''' </summary>
    Public Async Function SubmitAsync(kind As String, subject As String, message As String,
                                      appName As String, appVersion As String, osVersion As String,
                                      attachmentPaths As IEnumerable(Of String),
                                      Optional progress As Action(Of String, Boolean) = Nothing,
                                      Optional ct As CancellationToken = Nothing) As Task(Of FeedbackDto)
        Dim body = New With {.kind = kind, .subject = subject, .message = message,
                             .app_name = appName, .app_version = appVersion, .os_version = osVersion}
        Dim created = Await _api.PostAsync(Of FeedbackDto)("/feedback", body, True, ct)
        Dim paths = If(attachmentPaths, Enumerable.Empty(Of String)()).ToList()
        For i = 0 To paths.Count - 1
            progress?.Invoke($"Uploading attachment {i + 1} of {paths.Count}: {Path.GetFileName(paths(i))}", False)
            Using stream As New FileStream(paths(i), FileMode.Open, FileAccess.Read, FileShare.Read)
                created.Files.Add(Await _api.UploadAsync(Of FeedbackFileDto)(
                    "/feedback/" & created.PublicId & "/files", stream, Path.GetFileName(paths(i)),
                    "application/octet-stream", Nothing, True, ct))
            End Using
        Next
        Return created
    End Function
End Class
End Namespace
