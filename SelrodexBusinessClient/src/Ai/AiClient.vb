' Wraps the AI module's REST endpoints on top of a shared ApiClient: token balance, packs, terms
' and checkout, plus image and relief generations and asset downloads. Each generation method
' posts a start request and then hands the returned generation to WaitForAsync. WaitForAsync polls
' GetGenerationAsync until the generation is finished, pacing and bounding the loop with
' PollInterval and PollTimeout. DownloadDepthAsync asks DepthKeysToTry for an ordered list of
' asset keys and downloads them through DownloadAsync. It falls back to the next key on any error
' that IsFallbackWorthy allows.
Imports System.IO
Imports System.Threading
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

Namespace Ai

    ''' <summary>
    ''' Client for the AI module: token balance, packs, terms, checkout,
    ''' generations (image → relief, upload → relief), polling, and the
    ''' depth-picture download.
    ''' </summary>
    Public Class AiClient
        ''' <summary>
        ''' Every request in this class goes through this one instance, which is set once in the
        ''' constructor.
        ''' </summary>
        Private ReadOnly _api As ApiClient

        ''' <summary>How long a generation is polled before giving up.</summary>
        Public Property PollTimeout As TimeSpan = TimeSpan.FromSeconds(180)

        ''' <summary>Pause between polls.</summary>
        Public Property PollInterval As TimeSpan = TimeSpan.FromMilliseconds(1200)

        Public Sub New(api As ApiClient)
            _api = api
        End Sub

        ' ----- Balance / packs / terms ----------------------------------------

        Public Async Function GetBalanceAsync(Optional ct As CancellationToken = Nothing) As Task(Of AiTokenBalanceDto)
            Return Await _api.GetAsync(Of AiTokenBalanceDto)("/ai/tokens", True, ct)
        End Function

        Public Async Function GetPacksAsync(Optional ct As CancellationToken = Nothing) As Task(Of List(Of AiTokenPackDto))
            Return Await _api.GetAsync(Of List(Of AiTokenPackDto))("/ai/tokens/packs", True, ct)
        End Function

        Public Async Function GetTermsAsync(Optional ct As CancellationToken = Nothing) As Task(Of AiTokenTermsDto)
            Return Await _api.GetAsync(Of AiTokenTermsDto)("/ai/tokens/terms", True, ct)
        End Function

        ''' <summary>Starts a checkout for a token pack.</summary>
        Public Async Function CreateCheckoutAsync(packId As String,
                                                  acceptedTermsVersion As String,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of AiCheckoutDto)
            ' The anonymous object's property names (packId, acceptedTermsVersion) are what
            ' ApiClient receives as the request body.
            Return Await _api.PostAsync(Of AiCheckoutDto)(
                "/ai/tokens/checkout", New With {.packId = packId, .acceptedTermsVersion = acceptedTermsVersion}, True, ct)
        End Function

        ' ----- Generations -----------------------------------------------------

        ''' <summary>Generates images from a prompt. Returns the finished generation.</summary>
        Public Async Function GenerateImagesAsync(prompt As String, Optional ct As CancellationToken = Nothing) As Task(Of AiGenerationDto)
            Dim started = Await _api.PostAsync(Of AiGenerationDto)(
                "/ai/generations/images", New With {.prompt = prompt}, True, ct)
            ' If the start response is already finished, WaitForAsync returns it at once without
            ' polling.
            Return Await WaitForAsync(started, ct)
        End Function

        ''' <summary>Generates relief from an image of a completed image set. Returns the finished generation.</summary>
        Public Async Function GenerateReliefAsync(sourceGenerationPublicId As String, imageIndex As Integer,
                                                  Optional ct As CancellationToken = Nothing) As Task(Of AiGenerationDto)
            Dim started = Await _api.PostAsync(Of AiGenerationDto)(
                "/ai/generations/relief",
                New With {.sourceGenerationPublicId = sourceGenerationPublicId, .imageIndex = imageIndex}, True, ct)
            Return Await WaitForAsync(started, ct)
        End Function

        ''' <summary>Uploads an image file and generates relief from it.</summary>
        Public Async Function GenerateReliefFromFileAsync(filePath As String,
                                                          Optional ct As CancellationToken = Nothing) As Task(Of AiGenerationDto)
            Dim started As AiGenerationDto
            ' The file is opened for reading but still lets other readers open it. A missing file
            ' throws here, before any request is sent. The stream is closed once the upload
            ' returns, before polling begins.
            Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                started = Await _api.UploadAsync(Of AiGenerationDto)(
                    "/ai/generations/relief/upload", stream,
                    Path.GetFileName(filePath), MimeFor(filePath), Nothing, True, ct)
            End Using
            Return Await WaitForAsync(started, ct)
        End Function

        ''' <summary>One generation by id.</summary>
        Public Async Function GetGenerationAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task(Of AiGenerationDto)
            ' Escaping keeps an id that contains "/" or "?" inside a single path segment.
            Return Await _api.GetAsync(Of AiGenerationDto)($"/ai/generations/{Uri.EscapeDataString(publicId)}", True, ct)
        End Function

        ' ----- Asset download ----------------------------------------------------

        ''' <summary>An asset's bytes (depth pictures included).</summary>
        Public Async Function DownloadAsync(publicId As String, assetKey As String,
                                            Optional ct As CancellationToken = Nothing) As Task(Of Byte())
            ' The whole asset is buffered into memory. The response is disposed after the copy, so
            ' the returned array is the only copy the caller holds.
            Using asset = Await _api.DownloadAsync($"/ai/generations/{Uri.EscapeDataString(publicId)}/assets/{Uri.EscapeDataString(assetKey)}", True, ct)
                Using ms As New MemoryStream()
                    Await asset.Stream.CopyToAsync(ms)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

        ''' <summary>Best-quality depth download for a generation (see DepthKeysToTry).</summary>
        Public Async Function DownloadDepthAsync(gen As AiGenerationDto,
                                                 Optional ct As CancellationToken = Nothing) As Task(Of AiDepthDownload)
            If gen Is Nothing Then Throw New ArgumentNullException(NameOf(gen))
            ' Example: known keys {"depth16", "png"} give {depth16, depth}. A 404 on depth16 is
            ' caught because it is not the last key and 404 is fallback-worthy, so depth is tried
            ' next.
            Dim keys = DepthKeysToTry(gen.GetKnownAssetKeys())
            For i = 0 To keys.Length - 1
                ' Only errors on a key before the last are swallowed. On the last key, any
                ' exception and any empty result reach the caller.
                Dim last As Boolean = (i = keys.Length - 1)
                Try
                    Dim bytes = Await DownloadAsync(gen.PublicId, keys(i), ct)
                    If bytes IsNot Nothing AndAlso bytes.Length > 0 Then
                        Return New AiDepthDownload With {.Key = keys(i), .Bytes = bytes}
                    End If
                    ' An empty body on a key before the last simply moves on to the next key
                    ' without raising anything.
                    If last Then Throw New SelrodexApiException(502, "download_empty", "The platform sent an empty depth picture.")
                Catch ex As SelrodexApiException When Not last AndAlso IsFallbackWorthy(ex.StatusCode)
                    ' Fall back to the next depth key.
                End Try
            Next
            Throw New SelrodexApiException(404, "not_found", "The relief has no depth picture.")
        End Function

        ''' <summary>
        ''' Asset keys are matched against these values case-insensitively and after trimming.
        ''' </summary>
        Public Const Depth16Key As String = "depth16"
        Public Const DepthKey As String = "depth"

        ''' <summary>
        ''' Depth keys to try in order: depth16 first when it is known (or when
        ''' nothing is known), then plain depth.
        ''' </summary>
        Public Shared Function DepthKeysToTry(knownAssetKeys As IEnumerable(Of String)) As String()
            ' When nothing is known about the assets, depth16 is still tried first, with plain
            ' depth as the fallback.
            If knownAssetKeys Is Nothing Then Return {Depth16Key, DepthKey}
            For Each k In knownAssetKeys
                ' A null entry counts as an empty string, and " Depth16 " matches after trimming.
                If String.Equals((If(k, "")).Trim(), Depth16Key, StringComparison.OrdinalIgnoreCase) Then
                    Return {Depth16Key, DepthKey}
                End If
            Next
            ' When depth16 is not listed, it is never requested, which avoids one request that
            ' would fail.
            Return {DepthKey}
        End Function

        ''' <summary>
        ''' Whether a download status is worth trying the next key for.
        ''' Auth failures (401, 403) are final — retrying with another
        ''' key would fail the same way.
        ''' </summary>
        Public Shared Function IsFallbackWorthy(statusCode As Integer) As Boolean
            ' Every other status, such as 404, 500 or 502, returns True.
            Return statusCode <> 401 AndAlso statusCode <> 403
        End Function

        ' ----- Polling ------------------------------------------------------------

        ''' <summary>Polls until the generation is finished; throws on failure or timeout.</summary>
        Private Async Function WaitForAsync(gen As AiGenerationDto, ct As CancellationToken) As Task(Of AiGenerationDto)
            If gen Is Nothing Then Throw New SelrodexApiException(500, "generation_missing", "The platform did not return a generation.")
            ' The deadline is fixed once and checked before each sleep. The total wait can
            ' therefore exceed PollTimeout by up to one interval plus one request. With the
            ' defaults of 180 s and 1.2 s, that means roughly 150 polls at most.
            Dim deadline = DateTime.UtcNow + PollTimeout
            Dim current = gen
            While Not current.IsFinished
                If DateTime.UtcNow > deadline Then
                    Throw New SelrodexApiException(504, "generation_timeout", "The generation is taking longer than expected. It will finish on the platform; try again in a minute.")
                End If
                ' Cancelling ct ends the wait here with a cancellation exception instead of a
                ' SelrodexApiException.
                Await Task.Delay(PollInterval, ct)
                ' Every poll uses the id from the start response, even if a later response carries
                ' a different object.
                current = Await GetGenerationAsync(gen.PublicId, ct)
            End While
            ' A generation that is finished but not completed counts as failed. The server's error
            ' text is used when it is not blank.
            If Not current.IsCompleted Then
                Throw New SelrodexApiException(422, "generation_failed",
                    If(String.IsNullOrWhiteSpace(current.[Error]), "The generation failed.", current.[Error]))
            End If
            Return current
        End Function

        Private Shared Function MimeFor(filePath As String) As String
            ' A path with no extension gives an empty string, which falls through to PNG. For
            ' example, "photo.JPG" lowercases to ".jpg" and maps to image/jpeg.
            Select Case Path.GetExtension(filePath).ToLowerInvariant()
                Case ".jpg", ".jpeg" : Return "image/jpeg"
                Case ".bmp" : Return "image/bmp"
                Case ".webp" : Return "image/webp"
                Case ".gif" : Return "image/gif"
                Case Else : Return "image/png"
            End Select
        End Function

    End Class

End Namespace
