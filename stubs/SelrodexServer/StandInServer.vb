' Stand-in for the Selrodex Business REST server (stubs/, not the real service), which cannot be
' had here. It answers the routes that the client library calls on 127.0.0.1, keeps what is
' created in memory (and in store.json under the data folder when one is given), and answers
' errors in the {"error":{"code","message"}} envelope that the library reads.
' Sign-in is a plain stand-in: tokens for accounts registered here; the mails of the real service
' (verification and reset tokens) are written to the console. Billing answers unpaid: no plan, no
' AI tokens, no support credits, checkout not configured, and the paid areas answer 402 (Gate).
' Only the tests set Paid.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Partial Public Class StandInServer
    Implements IDisposable

    Private ReadOnly _listener As New HttpListener()
    Private ReadOnly _file As String
    Private ReadOnly _db As JObject

    ''' <summary>A paid plan (Business Plus) with AI tokens. Nothing in the stand-in sets it; only the tests do.</summary>
    Friend Paid As Boolean

    Public Sub New(port As Integer, Optional dataFolder As String = Nothing)
        If Not String.IsNullOrEmpty(dataFolder) Then
            Directory.CreateDirectory(dataFolder)
            _file = Path.Combine(dataFolder, "store.json")
        End If
        _db = If(_file IsNot Nothing AndAlso File.Exists(_file), JObject.Parse(File.ReadAllText(_file)), New JObject())
        _listener.Prefixes.Add($"http://127.0.0.1:{port}/")
    End Sub

    Public Sub Start()
        _listener.Start()
        Task.Run(Sub()
                     While _listener.IsListening
                         Try
                             Dim ctx = _listener.GetContext()
                             Task.Run(Sub() Serve(ctx))
                         Catch ex As Exception
                             Exit While
                         End Try
                     End While
                 End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub

    Private Class ApiError
        Inherits Exception
        Public ReadOnly Status As Integer, Code As String, Extra As JObject
        Sub New(status As Integer, code As String, message As String, Optional extra As JObject = Nothing)
            MyBase.New(message)
            Me.Status = status : Me.Code = code : Me.Extra = extra
        End Sub
    End Class

    ''' <summary>A file answer of a download route.</summary>
    Private Class Download
        Public Bytes As Byte(), Name As String, Mime As String
    End Class

    Private Class Req
        Public Method As String
        Public Seg As String()
        Public Query As Specialized.NameValueCollection
        Public Body As New JObject()
        Public FileName As String, FileMime As String, FileBytes As Byte()
        Public Account As JObject
        Public Token As String

        Function Q(name As String) As String
            Return Query(name)
        End Function

        Function S(name As String) As String
            Return Body.Value(Of String)(name)
        End Function

        Function [Is](method As String, ParamArray parts As String()) As Boolean
            If Me.Method <> method OrElse Seg.Length <> parts.Length Then Return False
            For i = 0 To parts.Length - 1
                If parts(i) <> "*" AndAlso parts(i) <> Seg(i) Then Return False
            Next
            Return True
        End Function
    End Class

    Private Sub Serve(ctx As HttpListenerContext)
        Dim status = 200
        Dim result As Object = Nothing
        Try
            Dim r = Read(ctx.Request)
            SyncLock _db
                SignedIn(r)
                result = Route(r)
                If r.Method <> "GET" AndAlso _file IsNot Nothing Then File.WriteAllText(_file, _db.ToString())
            End SyncLock
        Catch ex As ApiError
            status = ex.Status
            Dim err As New JObject From {{"code", ex.Code}, {"message", ex.Message}}
            If ex.Extra IsNot Nothing Then err.Merge(ex.Extra)
            result = New JObject From {{"error", err}}
        Catch ex As Exception
            status = 500
            result = New JObject From {{"error", New JObject From {{"code", "server_error"}, {"message", ex.Message}}}}
        End Try
        Dim resp = ctx.Response
        resp.StatusCode = status
        Dim bytes As Byte() = Nothing
        Dim dl = TryCast(result, Download)
        If dl IsNot Nothing Then
            bytes = dl.Bytes
            resp.ContentType = dl.Mime
            resp.AddHeader("Content-Disposition", $"attachment; filename=""{dl.Name}""")
        ElseIf result IsNot Nothing Then
            bytes = Encoding.UTF8.GetBytes(CType(result, JToken).ToString(Newtonsoft.Json.Formatting.None))
            resp.ContentType = "application/json"
        End If
        If bytes IsNot Nothing Then
            resp.ContentLength64 = bytes.Length
            resp.OutputStream.Write(bytes, 0, bytes.Length)
        End If
        resp.Close()
    End Sub

    Private Shared Function Read(http As HttpListenerRequest) As Req
        Dim r As New Req With {.Method = http.HttpMethod, .Query = http.QueryString}
        r.Seg = http.Url.AbsolutePath.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Uri.UnescapeDataString(s)).ToArray()
        Dim auth = http.Headers("Authorization")
        If auth IsNot Nothing AndAlso auth.StartsWith("Bearer ") Then r.Token = auth.Substring(7)
        Dim bytes As Byte()
        Using ms As New MemoryStream()
            http.InputStream.CopyTo(ms)
            bytes = ms.ToArray()
        End Using
        If bytes.Length = 0 Then Return r
        Dim type = If(http.ContentType, "")
        If type.StartsWith("multipart/form-data") Then
            ReadMultipart(r, bytes, type.Substring(type.IndexOf("boundary=") + 9).Trim(""""c))
        Else
            Dim body = TryCast(JToken.Parse(Encoding.UTF8.GetString(bytes)), JObject)
            If body IsNot Nothing Then r.Body = body
        End If
        Return r
    End Function

    ''' <summary>Form fields go into Body; the part "file" into FileName, FileMime and FileBytes.</summary>
    Private Shared Sub ReadMultipart(r As Req, bytes As Byte(), boundary As String)
        Dim latin = Encoding.GetEncoding(28591)
        For Each part In latin.GetString(bytes).Split({"--" & boundary}, StringSplitOptions.None)
            Dim headEnd = part.IndexOf(vbCrLf & vbCrLf)
            If headEnd < 0 Then Continue For
            Dim head = part.Substring(0, headEnd)
            Dim content = part.Substring(headEnd + 4)
            If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
            Dim name = HeaderParam(head, "name")
            If name = "file" Then
                r.FileName = HeaderParam(head, "filename")
                r.FileBytes = latin.GetBytes(content)
                Dim m = Text.RegularExpressions.Regex.Match(head, "Content-Type:\s*([^\r\n;]+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
                r.FileMime = If(m.Success, m.Groups(1).Value.Trim(), "application/octet-stream")
            ElseIf name IsNot Nothing Then
                r.Body(name) = Encoding.UTF8.GetString(latin.GetBytes(content))
            End If
        Next
    End Sub

    Private Shared Function HeaderParam(head As String, name As String) As String
        Dim m = Text.RegularExpressions.Regex.Match(head, ";\s*" & name & "=""?([^"";\r\n]*)""?")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    ' ----- Store helpers -------------------------------------------------------

    Private Function Coll(name As String) As JArray
        Dim a = TryCast(_db(name), JArray)
        If a Is Nothing Then
            a = New JArray()
            _db(name) = a
        End If
        Return a
    End Function

    Private Function Tokens(name As String) As JObject
        Dim o = TryCast(_db(name), JObject)
        If o Is Nothing Then
            o = New JObject()
            _db(name) = o
        End If
        Return o
    End Function

    Private Function NextNumber(name As String) As Long
        Dim n = _db.Value(Of Long?)("seq_" & name).GetValueOrDefault() + 1
        _db("seq_" & name) = n
        Return n
    End Function

    Private Shared Function Org(r As Req) As String
        Return r.Account.Value(Of String)("_org")
    End Function

    ''' <summary>The records of the signed-in account's organization.</summary>
    Private Function Mine(r As Req, name As String) As IEnumerable(Of JObject)
        Dim o = Org(r)
        Return Coll(name).OfType(Of JObject)().Where(Function(x) x.Value(Of String)("_org") = o)
    End Function

    Private Function Find(r As Req, name As String, id As String, Optional key As String = "public_id") As JObject
        Dim hit = Mine(r, name).FirstOrDefault(Function(x) x.Value(Of String)(key) = id)
        If hit Is Nothing Then Throw NotFound()
        Return hit
    End Function

    Private Function FindAny(name As String, id As String) As JObject
        Dim hit = Coll(name).OfType(Of JObject)().FirstOrDefault(Function(x) x.Value(Of String)("public_id") = id)
        If hit Is Nothing Then Throw NotFound()
        Return hit
    End Function

    Private Function Lookup(r As Req, name As String, id As String, Optional key As String = "public_id") As JObject
        If String.IsNullOrEmpty(id) Then Return Nothing
        Return Mine(r, name).FirstOrDefault(Function(x) x.Value(Of String)(key) = id)
    End Function

    ''' <summary>A new record of the caller's organization, stamped and added to the collection.</summary>
    Private Function Add(r As Req, name As String, o As JObject, Optional prefix As String = Nothing) As JObject
        If prefix IsNot Nothing Then o("public_id") = prefix & Guid.NewGuid().ToString("N").Substring(0, 12)
        o("_org") = Org(r)
        o("_account") = r.Account("public_id")
        If o("created_at") Is Nothing Then o("created_at") = DateTime.UtcNow
        o("updated_at") = DateTime.UtcNow
        Coll(name).Add(o)
        Return o
    End Function

    ''' <summary>The record without the stand-in's own fields (those starting with "_") and without
    ''' empty ones, so that the reader keeps its defaults for them.</summary>
    Private Shared Function View(o As JObject) As JObject
        Dim c = CType(o.DeepClone(), JObject)
        For Each p In c.Descendants().OfType(Of JProperty)().Where(Function(x) x.Name.StartsWith("_") OrElse x.Value.Type = JTokenType.Null).ToList()
            p.Remove()
        Next
        Return c
    End Function

    Private Shared Function Views(rows As IEnumerable(Of JObject)) As JArray
        Return New JArray(rows.Select(Function(o) View(o)))
    End Function

    Private Shared Function IsNull(t As JToken) As Boolean
        Return t Is Nothing OrElse t.Type = JTokenType.Null
    End Function

    Private Shared Function NotFound() As ApiError
        Return New ApiError(404, "not_found", "Not found.")
    End Function

    Private Shared Function Required(field As String) As ApiError
        Return New ApiError(422, "validation_failed", field & " is required.",
                            New JObject From {{"fields", New JObject From {{field, "is required"}}}})
    End Function

    Private Shared Function NewToken() As String
        Dim b(23) As Byte
        Using rng = RandomNumberGenerator.Create()
            rng.GetBytes(b)
        End Using
        Return Convert.ToBase64String(b).Replace("+", "-").Replace("/", "_").TrimEnd("="c)
    End Function

    Private Shared Function Hash(salt As String, password As String) As String
        Using sha = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(salt & password))).Replace("-", "")
        End Using
    End Function

    Private Shared Function Upload(r As Req) As JObject
        If r.FileBytes Is Nothing Then Throw Required("file")
        Return New JObject From {
            {"original_filename", r.FileName}, {"size_bytes", r.FileBytes.Length}, {"mime", r.FileMime},
            {"kind", If(r.S("kind"), "other")}, {"uploaded_at", DateTime.UtcNow}, {"_bytes", Convert.ToBase64String(r.FileBytes)}}
    End Function

    Private Shared Function FileOf(o As JObject) As Download
        Return New Download With {.Bytes = Convert.FromBase64String(o.Value(Of String)("_bytes")),
                                  .Name = o.Value(Of String)("original_filename"), .Mime = o.Value(Of String)("mime")}
    End Function
End Class
