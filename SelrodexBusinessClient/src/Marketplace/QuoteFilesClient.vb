Imports System.IO
Imports System.Threading
Imports System.Threading.Tasks
Imports Selrodex.Business.Client.Models

Namespace Marketplace
''' <summary>
''' <para>Client for <c>/quote-files</c>. File attachments live polymorphically
''' on either a request or a response: the visitor uploads the model they want
''' quoted (request scope), then the maker uploads their proposed toolpath or
''' resume next to their quote (response scope). The shape of the API is
''' intentionally uniform — the only thing that changes between the two scopes
''' is which public key you supply in the URL.</para>
''' <para>Upload semantics mirror <see cref="PartFilesClient"/>: a
''' caller-provided <see cref="Stream"/>, file name (used for type detection),
''' MIME type, and an optional <c>kind</c> tag. Valid kinds at time of writing
''' are defined by the server: model / sketch / cad / photo / toolpath / resume
''' / revision_request / other.</para>
''' <para>All endpoints require authentication — quote-file access is gated to
''' participants of the parent request / response.</para>
''' </summary>
Public Class QuoteFilesClient
    Private ReadOnly _api As ApiClient

    Public Sub New(api As ApiClient)
        _api = api
    End Sub

    ''' <summary>
    ''' Returns every active file attached to the named request. The caller must
    ''' be the visitor, the request's vendor (when claimed) or any maker who
    ''' has submitted a response on the request — i.e. exactly the audience
    ''' that's allowed to see the quote itself.
    ''' </summary>
    Public Async Function ListForRequestAsync(requestPublicId As String,
                                              Optional ct As CancellationToken = Nothing) _
            As Task(Of List(Of QuoteFileDto))
        ' Whitespace-only ids are rejected before any call, so a URL such as "/quote-requests/
        ' /files" is never built. The id is concatenated as given.
        If String.IsNullOrWhiteSpace(requestPublicId) Then
            Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
        End If
        ' The list comes back exactly as GetAsync returns it, with no filtering or sorting here.
        Dim r = Await _api.GetAsync(Of List(Of QuoteFileDto))(
            "/quote-requests/" & requestPublicId & "/files", True, ct)
        Return r
    End Function

    ''' <summary>
    ''' Returns every active file attached to the named response (proposed
    ''' toolpath, supporting deck, …). Caller must be either the response
    ''' author (the maker) or the visitor whose request the response is
    ''' attached to.
    ''' </summary>
    Public Async Function ListForResponseAsync(responsePublicId As String,
                                               Optional ct As CancellationToken = Nothing) _
            As Task(Of List(Of QuoteFileDto))
        ' Same guard as the request listing. Only the path segment differs between the two scopes.
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        Dim r = Await _api.GetAsync(Of List(Of QuoteFileDto))(
            "/quote-responses/" & responsePublicId & "/files", True, ct)
        Return r
    End Function

    ''' <summary>
    ''' Uploads a new file attachment to a request.
    '''
    ''' <paramref name="kind"/> is a free-form tag; the recognised values
    ''' (case-sensitive) are: <c>model</c>, <c>sketch</c>, <c>cad</c>,
    ''' <c>photo</c>, <c>toolpath</c>, <c>resume</c>, <c>revision_request</c>,
    ''' <c>other</c>. Values are passed straight through; a null kind is sent
    ''' as <c>other</c>.
    ''' </summary>
    Public Async Function UploadForRequestAsync(requestPublicId As String,
                                                content As Stream,
                                                fileName As String,
                                                contentType As String,
                                                Optional kind As String = "other",
                                                Optional ct As CancellationToken = Nothing) _
            As Task(Of QuoteFileDto)
        ' Whitespace-only ids are rejected here too, before anything is sent, so the request never
        ' reaches the upload step.
        If String.IsNullOrWhiteSpace(requestPublicId) Then
            Throw New ArgumentException("requestPublicId is required.", NameOf(requestPublicId))
        End If
        ' Only the stream is checked for Nothing. fileName and contentType go to UploadAsync
        ' unchanged.
        If content Is Nothing Then
            Throw New ArgumentNullException(NameOf(content))
        End If
        ' Only Nothing is replaced. An omitted argument already defaults to "other", and an
        ' explicit Nothing also becomes "other". An empty or unrecognised kind is sent as given,
        ' so kind = "" posts an empty kind field.
        Dim fields As New Dictionary(Of String, String) From {{"kind", If(kind, "other")}}
        ' This method never disposes or rewinds content. The caller keeps ownership of the stream
        ' and chooses where reading starts.
        Dim r = Await _api.UploadAsync(Of QuoteFileDto)(
            "/quote-requests/" & requestPublicId & "/files",
            content, fileName, contentType, fields, True, ct)
        Return r
    End Function

    ''' <summary>
    ''' Uploads a new file attachment to a response. Symmetric to
    ''' <see cref="UploadForRequestAsync"/>. The maker side is
    ''' expected to call this with kind <c>toolpath</c> or <c>resume</c> once
    ''' they've produced their working copy, but <c>model</c> is also accepted
    ''' for makers who want to revise the source CAD inline.
    ''' </summary>
    Public Async Function UploadForResponseAsync(responsePublicId As String,
                                                 content As Stream,
                                                 fileName As String,
                                                 contentType As String,
                                                 Optional kind As String = "other",
                                                 Optional ct As CancellationToken = Nothing) _
            As Task(Of QuoteFileDto)
        If String.IsNullOrWhiteSpace(responsePublicId) Then
            Throw New ArgumentException("responsePublicId is required.", NameOf(responsePublicId))
        End If
        If content Is Nothing Then
            Throw New ArgumentNullException(NameOf(content))
        End If
        ' Same Nothing-to-"other" rule as the request upload. Any other string, including "", is
        ' sent as given.
        Dim fields As New Dictionary(Of String, String) From {{"kind", If(kind, "other")}}
        Dim r = Await _api.UploadAsync(Of QuoteFileDto)(
            "/quote-responses/" & responsePublicId & "/files",
            content, fileName, contentType, fields, True, ct)
        Return r
    End Function

    ''' <summary>
    ''' Downloads the latest active version of a quote file. Auth-gated with
    ''' the same participant rule as the list helpers. Returns the raw bytes
    ''' plus filename / MIME type so callers can write them straight to disk.
    ''' </summary>
    Public Async Function DownloadAsync(filePublicId As String,
                                        Optional ct As CancellationToken = Nothing) _
            As Task(Of DownloadedFile)
        If String.IsNullOrWhiteSpace(filePublicId) Then
            Throw New ArgumentException("filePublicId is required.", NameOf(filePublicId))
        End If
        ' The DownloadedFile from ApiClient is passed straight through. Bytes, name and MIME type
        ' are not altered here.
        Return Await _api.DownloadAsync("/quote-files/" & filePublicId, True, ct)
    End Function

    ''' <summary>
    ''' Deletes a quote file. Caller must be the attribution actor (the
    ''' visitor for a request file, the maker for a response file) or an
    ''' admin.
    ''' </summary>
    Public Async Function DeleteAsync(filePublicId As String,
                                      Optional ct As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(filePublicId) Then
            Throw New ArgumentException("filePublicId is required.", NameOf(filePublicId))
        End If
        ' Object is used as the type argument because the reply body is discarded. Callers only
        ' observe completion or an exception.
        Await _api.DeleteAsync(Of Object)("/quote-files/" & filePublicId, True, ct)
    End Function
End Class
End Namespace
