' Holds data shapes for a generation job as the JSON serializer reads them, plus a depth asset
' payload. Asset availability can arrive as an "assets" array kept as raw JSON or as per-asset
' boolean flags. GetKnownAssetKeys turns whichever form is present into one list of key strings.
' Status checks ignore letter case.
Imports System.Collections.Generic
Imports System.Text.Json
Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>Lightweight projection of a generation job for the editor.
    ''' Tokens are the number charged; Refunded is what went back.</summary>

    Public Class AiGenerationDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("kind")> Public Property Kind As String = String.Empty
        <JsonPropertyName("status")> Public Property Status As String = String.Empty
        <JsonPropertyName("prompt")> Public Property Prompt As String
        <JsonPropertyName("tokens_charged")> Public Property TokensCharged As Integer
        <JsonPropertyName("tokens_refunded")> Public Property TokensRefunded As Integer
        <JsonPropertyName("error")> Public Property [Error] As String
        <JsonPropertyName("images")> Public Property Images As New List(Of AiGeneratedImageDto)()

        <JsonPropertyName("has_source")> Public Property HasSource As Boolean
        <JsonPropertyName("has_depth")> Public Property HasDepth As Boolean
        <JsonPropertyName("depth_width")> Public Property DepthWidth As Integer
        <JsonPropertyName("depth_height")> Public Property DepthHeight As Integer

        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime
        <JsonPropertyName("completed_at")> Public Property CompletedAt As DateTime?

        ''' <summary>
        ''' Nullable so GetKnownAssetKeys can tell whether the flag form is present at all, which
        ''' plain Boolean flags cannot show.
        ''' </summary>
        <JsonPropertyName("has_depth16")> Public Property HasDepth16 As Boolean?
        ''' <summary>
        ''' Kept unparsed so each entry may be a string or an object; when the property is missing,
        ''' its ValueKind is Undefined rather than Array.
        ''' </summary>
        <JsonPropertyName("assets")> Public Property AssetsRaw As JsonElement

        ''' <summary>
        ''' Nothing means neither form was present, while an empty list means the array was present
        ''' but held no usable keys.
        ''' </summary>
        Public Function GetKnownAssetKeys() As List(Of String)
            Try
                If AssetsRaw.ValueKind = JsonValueKind.Array Then
                    Dim keys As New List(Of String)()
                    For Each item In AssetsRaw.EnumerateArray()
                        If item.ValueKind = JsonValueKind.String Then
                            keys.Add(item.GetString())
                        ElseIf item.ValueKind = JsonValueKind.Object Then
                            Dim keyProp As JsonElement
                            ' "key" is checked before "asset_key", and if "key" exists but is not
                            ' a string the entry is skipped with no fallback. Example: ["source",
                            ' {"asset_key":"depth"}, 5] yields source and depth.
                            If item.TryGetProperty("key", keyProp) OrElse item.TryGetProperty("asset_key", keyProp) Then
                                If keyProp.ValueKind = JsonValueKind.String Then
                                    keys.Add(keyProp.GetString())
                                End If
                            End If
                        End If
                    Next
                    Return keys
                End If
            Catch
            End Try

            ' Reached when AssetsRaw is not an array or reading it threw. Example: HasSource True,
            ' HasDepth False, HasDepth16 False gives only source.
            If HasDepth16.HasValue Then
                Dim legacyKeys As New List(Of String)()
                If HasSource Then legacyKeys.Add("source")
                If HasDepth Then legacyKeys.Add("depth")
                If HasDepth16.Value Then legacyKeys.Add("depth16")
                Return legacyKeys
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Both completed and failed count as finished; any other status, including the empty
        ''' default, does not.
        ''' </summary>
        Public ReadOnly Property IsFinished As Boolean
            Get
                Return String.Equals(Status, "completed", StringComparison.OrdinalIgnoreCase) _
                    OrElse String.Equals(Status, "failed", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property IsCompleted As Boolean
            Get
                Return String.Equals(Status, "completed", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
    End Class

    ''' <summary>Pass-through of a generated depth asset. Two variants share this
    ''' shape: 8-bit Key="depth", 16-bit Key="depth16".</summary>
    Public Class AiDepthDownload
        Public Property Key As String = String.Empty
        Public Property Bytes As Byte()

        ''' <summary>
        ''' Only "depth16", in any letter case, counts as 16-bit; every other key, including the
        ''' empty default, does not.
        ''' </summary>
        Public ReadOnly Property Is16Bit As Boolean
            Get
                Return String.Equals(Key, "depth16", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
    End Class
End Namespace
