' Stand-in for the Selrodex Business server (stubs/): the marketplace (quote requests of other
' organizations, responses, messages, files, NDAs), data imports with undo, and the AI routes,
' which answer from the request's own data and need the tokens that only a paid plan has.
Imports System.Drawing
Imports System.IO
Imports Newtonsoft.Json.Linq

Partial Public Class StandInServer

    Private Shared ReadOnly ImportKinds As New Dictionary(Of String, String) From {
        {"client", "clients"}, {"supplier", "inventory/suppliers"}, {"stock", "inventory/items"}, {"equipment", "equipment"}, {"product", "products"}}

    ''' <summary>A record with is_mine for the caller, where the record has an owner.</summary>
    Private Function MarketView(r As Req, o As JObject) As JObject
        Dim v = View(o)
        If o("requester_display_name") IsNot Nothing OrElse o("_bytes") IsNot Nothing OrElse o("amount_cents") IsNot Nothing Then
            v("is_mine") = If(o("amount_cents") IsNot Nothing OrElse o("_bytes") IsNot Nothing,
                              o.Value(Of String)("_account") = r.Account.Value(Of String)("public_id"),
                              o.Value(Of String)("_org") = Org(r))
            If o("_bytes") IsNot Nothing Then v("owner_display_name") = Account(o.Value(Of String)("_account"))("display_name")
        End If
        Return v
    End Function

    Private Function Signed(r As Req, request As JObject) As JObject
        Return Coll("nda-signatures").OfType(Of JObject)().FirstOrDefault(Function(s) s.Value(Of String)("request_public_id") = request.Value(Of String)("public_id") AndAlso s.Value(Of String)("_account") = r.Account.Value(Of String)("public_id"))
    End Function

    Private Function Nda(r As Req, q As JObject) As JObject
        Dim owner = q.Value(Of String)("_org") = Org(r)
        Dim required = q.Value(Of Boolean)("nda_required")
        Dim sig = Signed(r, q)
        Dim blocked As String = Nothing
        If q.Value(Of String)("status") <> "open" Then blocked = "The request is not open."
        If required AndAlso sig Is Nothing AndAlso Not owner Then blocked = "Sign the NDA first."
        Return New JObject From {
            {"required", required}, {"has_signed", sig IsNot Nothing}, {"signed_at", sig?("signed_at")},
            {"template_file_public_id", q("nda_template_file_public_id")},
            {"can_view_files", owner OrElse Not required OrElse sig IsNot Nothing},
            {"can_submit_quote", Not owner AndAlso blocked Is Nothing}, {"reason_blocked", If(owner, "This is your own request.", blocked)}}
    End Function

    Private Function Marketplace(r As Req) As Object
        If r.Is("GET", "marketplace", "posting-terms") Then
            Return New JObject From {{"version", "1"}, {"audience", "requester"}, {"title", "Posting a quote request"},
                {"body_markdown", "Requests are shown to other businesses, who may answer with quotes."}, {"effective_at", New Date(2026, 1, 1)}}
        End If
        If r.Is("GET", "quote-requests") Then Return New JArray(Mine(r, "quote-requests").Select(Function(q) MarketView(r, q)))
        If r.Is("GET", "quote-requests", "browse") Then
            Dim open = Coll("quote-requests").OfType(Of JObject)().Where(Function(q) q.Value(Of String)("_org") <> Org(r) AndAlso q.Value(Of String)("status") = "open")
            Return New JArray(Filter(r, open).Select(Function(q) MarketView(r, q)))
        End If
        If r.Is("GET", "quote-responses") Then
            Return New JArray(Coll("quote-responses").OfType(Of JObject)().Where(Function(x) x.Value(Of String)("_account") = r.Account.Value(Of String)("public_id")).Select(Function(x) MarketView(r, x)))
        End If
        If r.Seg(0) = "quote-files" Then
            Dim f = FindAny("quote-files", r.Seg(1))
            If r.Is("GET", "quote-files", "*") Then
                If f.Value(Of String)("kind") <> "nda" AndAlso Not Nda(r, FindAny("quote-requests", f.Value(Of String)("request_public_id"))).Value(Of Boolean)("can_view_files") Then Throw New ApiError(403, "nda_required", "Sign the NDA first.")
                Return FileOf(f)
            End If
            If r.Is("DELETE", "quote-files", "*") Then
                If f.Value(Of String)("_account") <> r.Account.Value(Of String)("public_id") Then Throw New ApiError(403, "forbidden", "Only the uploader can delete a file.")
                f.Remove()
                Return Nothing
            End If
            Throw NotFound()
        End If
        If r.Seg(0) = "quote-responses" Then Return Response(r, FindAny("quote-responses", r.Seg(1)))
        Dim request = FindAny("quote-requests", r.Seg(1))
        Dim mine_ = request.Value(Of String)("_org") = Org(r)
        Select Case r.Method & " " & r.Seg(2)
            Case "GET nda-status" : Return Nda(r, request)
            Case "POST nda-signatures"
                If String.IsNullOrWhiteSpace(r.S("legal_name")) Then Throw Required("legal_name")
                If Signed(r, request) Is Nothing Then
                    Coll("nda-signatures").Add(New JObject From {
                        {"request_public_id", request("public_id")}, {"responder_public_id", r.Account("public_id")},
                        {"responder_display_name", r.Account("display_name")}, {"legal_name", r.S("legal_name")},
                        {"signed_at", DateTime.UtcNow}, {"_account", r.Account("public_id")}})
                End If
                Return Nda(r, request)
            Case "GET nda-signers"
                If Not mine_ Then Throw New ApiError(403, "forbidden", "Only the requester sees the signers.")
                Return Views(Coll("nda-signatures").OfType(Of JObject)().Where(Function(s) s.Value(Of String)("request_public_id") = r.Seg(1)))
            Case "GET responses"
                Return New JArray(Coll("quote-responses").OfType(Of JObject)().Where(Function(x) x.Value(Of String)("request_public_id") = r.Seg(1) AndAlso (mine_ OrElse x.Value(Of String)("_account") = r.Account.Value(Of String)("public_id"))).Select(Function(x) MarketView(r, x)))
            Case "POST responses"
                Dim status = Nda(r, request)
                If Not status.Value(Of Boolean)("can_submit_quote") Then Throw New ApiError(403, "quote_blocked", status.Value(Of String)("reason_blocked"))
                Dim resp = CType(r.Body.DeepClone(), JObject)
                resp("request_public_id") = request("public_id")
                resp("request_title") = request("title")
                If IsNull(resp("currency")) Then resp("currency") = request("currency")
                resp("status") = "submitted"
                resp("responder_display_name") = r.Account("display_name")
                resp("responder_org_name") = OrgName(Org(r))
                Return MarketView(r, Add(r, "quote-responses", resp, "rsp_"))
            Case "GET files"
                If Not Nda(r, request).Value(Of Boolean)("can_view_files") Then Throw New ApiError(403, "nda_required", "Sign the NDA first.")
                Return New JArray(Coll("quote-files").OfType(Of JObject)().Where(Function(f) f.Value(Of String)("request_public_id") = r.Seg(1) AndAlso IsNull(f("response_public_id"))).Select(Function(f) MarketView(r, f)))
            Case "POST files"
                If Not mine_ Then Throw New ApiError(403, "forbidden", "Only the requester adds files to a request.")
                Return QuoteFile(r, request, Nothing)
        End Select
        Throw NotFound()
    End Function

    Private Function QuoteFile(r As Req, request As JObject, response As JObject) As JObject
        Dim f = Upload(r)
        f("scan_status") = "clean"
        f("request_public_id") = request("public_id")
        f("response_public_id") = response?("public_id")
        Dim added = Add(r, "quote-files", f, "qfl_")
        ' The requester's NDA document is the template that responders read and sign.
        If response Is Nothing AndAlso f.Value(Of String)("kind") = "nda" Then request("nda_template_file_public_id") = added("public_id")
        Return MarketView(r, added)
    End Function

    Private Function Response(r As Req, resp As JObject) As Object
        Dim request = FindAny("quote-requests", resp.Value(Of String)("request_public_id"))
        Dim requester = request.Value(Of String)("_org") = Org(r)
        Dim responder = resp.Value(Of String)("_account") = r.Account.Value(Of String)("public_id")
        If Not requester AndAlso Not responder Then Throw NotFound()
        Select Case r.Method & " " & r.Seg(2)
            Case "POST withdraw"
                If Not responder Then Throw New ApiError(403, "forbidden", "Only the responder withdraws a quote.")
                resp("status") = "withdrawn"
            Case "POST accept"
                If Not requester Then Throw New ApiError(403, "forbidden", "Only the requester accepts a quote.")
                If resp.Value(Of String)("status") <> "submitted" Then Throw New ApiError(409, "quote_not_open", "This quote can no longer be accepted.")
                resp("status") = "accepted"
                ' Accepting awards the request and declines the other open bids on it.
                request("status") = "awarded"
                request("updated_at") = DateTime.UtcNow
                For Each other In Coll("quote-responses").OfType(Of JObject)().Where(Function(x) x.Value(Of String)("request_public_id") = request.Value(Of String)("public_id") AndAlso x.Value(Of String)("status") = "submitted")
                    other("status") = "declined"
                    other("updated_at") = DateTime.UtcNow
                Next
            Case "GET messages"
                Dim mine_ = r.Account.Value(Of Long)("_num")
                Dim rows = Coll("quote-messages").OfType(Of JObject)().Where(Function(m) m.Value(Of String)("response_public_id") = r.Seg(1)).ToList()
                For Each m In rows.Where(Function(x) x.Value(Of Long)("from_account_id") <> mine_ AndAlso IsNull(x("read_at")))
                    m("read_at") = DateTime.UtcNow
                Next
                Return New JArray(rows.Select(Function(m) MessageView(m, mine_)))
            Case "POST messages"
                If String.IsNullOrWhiteSpace(r.S("body")) Then Throw Required("body")
                Dim m As New JObject From {
                    {"id", NextNumber("quote-messages")}, {"request_public_id", request("public_id")}, {"response_public_id", resp("public_id")},
                    {"from_account_id", r.Account("_num")}, {"from_display_name", r.Account("display_name")}, {"body", r.S("body")},
                    {"created_at", DateTime.UtcNow}, {"read_at", Nothing}}
                Coll("quote-messages").Add(m)
                Return MessageView(m, r.Account.Value(Of Long)("_num"))
            Case "GET files"
                Return New JArray(Coll("quote-files").OfType(Of JObject)().Where(Function(f) f.Value(Of String)("response_public_id") = r.Seg(1)).Select(Function(f) MarketView(r, f)))
            Case "POST files"
                Return QuoteFile(r, request, resp)
            Case Else
                Throw NotFound()
        End Select
        resp("updated_at") = DateTime.UtcNow
        Return MarketView(r, resp)
    End Function

    Private Shared Function MessageView(m As JObject, account As Long) As JObject
        Dim v = View(m)
        v("is_mine") = m.Value(Of Long)("from_account_id") = account
        Return v
    End Function

    ' ----- Imports --------------------------------------------------------------

    Private Function Imports_(r As Req) As Object
        If r.Is("GET", "imports") Then
            Dim rows = Mine(r, "imports").Reverse().Take(CInt(If(r.Q("limit"), "50")))
            Return New JArray(rows.Select(Function(b) View(b)))
        End If
        If r.Is("POST", "imports") Then Return View(RunImport(r))
        Dim batch = Find(r, "imports", r.Seg(1))
        If r.Is("GET", "imports", "*") Then Return View(batch)
        If Not r.Is("POST", "imports", "*", "undo") Then Throw NotFound()
        If Not IsNull(batch("undone_at")) Then Throw New ApiError(409, "import_already_undone", "This import was undone already.")
        Dim summary As New JObject From {{"deleted", 0}, {"archived", 0}, {"restored", 0}, {"partial", 0}, {"kept", 0}, {"gone", 0}, {"notes", New JArray()}}
        For Each row In batch("_undo").OfType(Of JObject)()
            Dim rec = Lookup(r, row.Value(Of String)("collection"), row.Value(Of String)("public_id"))
            If rec Is Nothing Then
                summary("gone") = summary.Value(Of Integer)("gone") + 1
            ElseIf IsNull(row("before")) Then
                rec.Remove()
                summary("deleted") = summary.Value(Of Integer)("deleted") + 1
            Else
                rec.Replace(row("before").DeepClone())
                summary("restored") = summary.Value(Of Integer)("restored") + 1
            End If
        Next
        batch("undone_at") = DateTime.UtcNow
        batch("undo") = summary
        Return View(batch)
    End Function

    ''' <summary>Checks every row first (import_invalid lists each fault), then creates or updates.</summary>
    Private Function RunImport(r As Req) As JObject
        Dim rows = If(TryCast(r.Body("rows"), JArray), New JArray()).OfType(Of JObject)().ToList()
        Dim errors As New JArray()
        For i = 0 To rows.Count - 1
            Dim row = rows(i), kind = row.Value(Of String)("kind")
            Dim fields = If(TryCast(row("fields"), JObject), New JObject())
            If Not ImportKinds.ContainsKey(If(kind, "")) Then
                errors.Add(New JObject From {{"index", i}, {"field", "kind"}, {"message", $"Unknown kind '{kind}'."}})
                Continue For
            End If
            Dim key = ImportKinds(kind), nameField = Resources(key)
            If row.Value(Of String)("action") = "update" Then
                If Lookup(r, key, row.Value(Of String)("public_id")) Is Nothing Then errors.Add(New JObject From {{"index", i}, {"field", "public_id"}, {"message", "No such record to update."}})
            ElseIf String.IsNullOrWhiteSpace(fields.Value(Of String)(nameField)) Then
                errors.Add(New JObject From {{"index", i}, {"field", nameField}, {"message", nameField & " is required."}})
            End If
        Next
        If errors.Count > 0 Then Throw New ApiError(422, "import_invalid", $"{errors.Count} row(s) cannot be imported.", New JObject From {{"errors", errors}})
        Dim results As New JArray(), undo As New JArray(), kinds As New JObject()
        Dim created = 0, updated = 0
        For i = 0 To rows.Count - 1
            Dim row = rows(i), kind = row.Value(Of String)("kind"), key = ImportKinds(kind)
            Dim fields = If(TryCast(row("fields"), JObject), New JObject())
            Dim rec As JObject
            If row.Value(Of String)("action") = "update" Then
                rec = Lookup(r, key, row.Value(Of String)("public_id"))
                undo.Add(New JObject From {{"collection", key}, {"public_id", rec("public_id")}, {"before", rec.DeepClone()}})
                rec.Merge(fields)
                rec("updated_at") = DateTime.UtcNow
                updated += 1
            Else
                rec = CType(fields.DeepClone(), JObject)
                rec("archived_at") = Nothing
                Add(r, key, rec, key.Split("/"c).Last().Substring(0, 3) & "_")
                undo.Add(New JObject From {{"collection", key}, {"public_id", rec("public_id")}, {"before", Nothing}})
                created += 1
            End If
            Derive(r, key, rec)
            kinds(kind) = kinds.Value(Of Integer?)(kind).GetValueOrDefault() + 1
            results.Add(New JObject From {{"index", i}, {"kind", kind}, {"action", If(row.Value(Of String)("action"), "create")},
                {"public_id", rec("public_id")}, {"name", rec(Resources(key))}, {"warnings", New JArray()}})
        Next
        Return Add(r, "imports", New JObject From {
            {"source_name", r.S("source_name")}, {"via", r.S("via")}, {"row_count", rows.Count}, {"created_count", created},
            {"updated_count", updated}, {"kinds", kinds}, {"undone_at", Nothing}, {"rows", results}, {"_undo", undo}}, "imp_")
    End Function

    ' ----- AI ---------------------------------------------------------------------

    Private Function Ai(r As Req) As Object
        Dim used = Mine(r, "ai-generations").Sum(Function(g) g.Value(Of Integer)("tokens_charged"))
        Dim allowance = If(Paid, 100, 0)
        If r.Is("GET", "ai", "tokens") Then
            Return New JObject From {{"balance", allowance - used}, {"expired", False}, {"image_tokens", 1}, {"relief_tokens", 2},
                {"currency", "AUD"}, {"total_purchased", 0}, {"total_used", used}, {"plan_tier", If(Paid, "business_plus", "free")},
                {"monthly_allowance", allowance}, {"expired_balance", 0}}
        End If
        If r.Is("GET", "ai", "tokens", "packs") Then
            Return New JArray(New JObject From {{"id", "pack_50"}, {"tokens", 50}, {"amount_cents", 1000}, {"currency", "AUD"}, {"label", "50 tokens"}})
        End If
        If r.Is("GET", "ai", "tokens", "terms") Then
            Return New JObject From {{"version", "1"}, {"effective_at", New Date(2026, 1, 1)},
                {"markdown", "Tokens are used by AI generations."}, {"summary", "Tokens are used by AI generations."}}
        End If
        If r.Is("POST", "ai", "tokens", "checkout") Then Throw New ApiError(503, "stripe_not_configured", "Payments are not set up on this server.")
        If r.Method = "GET" AndAlso r.Seg.Length >= 3 AndAlso r.Seg(1) = "generations" Then
            Dim g = Find(r, "ai-generations", r.Seg(2))
            If r.Seg.Length = 3 Then Return View(g)
            Dim asset = g("_assets")?(r.Seg(4))
            If asset Is Nothing Then Throw NotFound()
            Return New Download With {.Bytes = Convert.FromBase64String(asset.ToString()), .Name = r.Seg(4) & ".png", .Mime = "image/png"}
        End If
        Dim cost = If(r.Is("POST", "ai", "generations", "images"), 1, 2)
        If allowance - used < cost Then Throw New ApiError(402, "insufficient_tokens", "There are not enough AI tokens for this.")
        Dim source As Bitmap
        Dim gen As New JObject From {{"status", "completed"}, {"tokens_charged", cost}, {"tokens_refunded", 0}, {"completed_at", DateTime.UtcNow}}
        If r.Is("POST", "ai", "generations", "images") Then
            If String.IsNullOrWhiteSpace(r.S("prompt")) Then Throw Required("prompt")
            gen("kind") = "images"
            gen("prompt") = r.S("prompt")
            source = PromptImage(r.S("prompt"))
            gen("images") = New JArray(New JObject From {{"index", 0}, {"width", source.Width}, {"height", source.Height}})
            gen("_assets") = New JObject From {{"image-0", Png(source)}}
        Else
            If r.Is("POST", "ai", "generations", "relief") Then
                Dim from = Find(r, "ai-generations", r.S("source_generation_public_id"))
                Dim key = "image-" & r.Body.Value(Of Integer)("image_index")
                If from("_assets")?(key) Is Nothing Then Throw NotFound()
                source = New Bitmap(New MemoryStream(Convert.FromBase64String(from("_assets")(key).ToString())))
            ElseIf r.Is("POST", "ai", "generations", "relief", "upload") AndAlso r.FileBytes IsNot Nothing Then
                source = New Bitmap(New MemoryStream(r.FileBytes))
            Else
                Throw NotFound()
            End If
            gen("kind") = "relief"
            gen("has_source") = True
            gen("has_depth") = True
            gen("depth_width") = source.Width
            gen("depth_height") = source.Height
            gen("assets") = New JArray("source", "depth")
            gen("_assets") = New JObject From {{"source", Png(source)}, {"depth", Png(Depth(source))}}
        End If
        Return View(Add(r, "ai-generations", gen, "gen_"))
    End Function

    ''' <summary>A picture of the prompt: its text drawn on a background whose colour comes from the words.</summary>
    Private Shared Function PromptImage(prompt As String) As Bitmap
        Dim bmp As New Bitmap(256, 256)
        Dim seed = prompt.Aggregate(17, Function(h, c) (h * 31 + AscW(c)) And &HFFFFFF)
        Using g = Graphics.FromImage(bmp), font As New Font(FontFamily.GenericSansSerif, 14)
            g.Clear(Color.FromArgb(seed And &HFF, (seed >> 8) And &HFF, (seed >> 16) And &HFF))
            g.DrawString(prompt, font, Brushes.White, New RectangleF(8, 8, 240, 240))
        End Using
        Return bmp
    End Function

    ''' <summary>The depth map of a picture: its brightness, light as high.</summary>
    Private Shared Function Depth(source As Bitmap) As Bitmap
        Dim d As New Bitmap(source.Width, source.Height)
        For y = 0 To source.Height - 1
            For x = 0 To source.Width - 1
                Dim v = CInt(source.GetPixel(x, y).GetBrightness() * 255)
                d.SetPixel(x, y, Color.FromArgb(v, v, v))
            Next
        Next
        Return d
    End Function

    Private Shared Function Png(bmp As Bitmap) As String
        Using ms As New MemoryStream()
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function
End Class
