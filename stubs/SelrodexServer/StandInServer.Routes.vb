' Stand-in for the Selrodex Business server (stubs/): the routes of the business data (clients,
' jobs, stock, equipment, taxes, products, time, shifts, runs, files, imports, feedback).
Imports Newtonsoft.Json.Linq

Partial Public Class StandInServer

    ''' <summary>The plain records: path → the field that names a record.</summary>
    Private Shared ReadOnly Resources As New Dictionary(Of String, String) From {
        {"clients", "display_name"}, {"equipment", "name"}, {"products", "name"}, {"taxes", "name"}, {"jobs", "name"},
        {"inventory/items", "name"}, {"inventory/suppliers", "name"}, {"quote-requests", "title"}}

    Private Shared ReadOnly Defaults As New Dictionary(Of String, JObject) From {
        {"jobs", New JObject From {{"status", "active"}, {"currency", "AUD"}}},
        {"equipment", New JObject From {{"status", "active"}, {"category", "other"}, {"currency", "AUD"}, {"hours_run_total", 0}}},
        {"inventory/items", New JObject From {{"qty_on_hand", 0}, {"unit", "each"}, {"currency", "AUD"}, {"is_offcut", False}}},
        {"products", New JObject From {{"currency", "AUD"}}},
        {"quote-requests", New JObject From {{"status", "open"}, {"currency", "AUD"}, {"capability_tags", New JArray()}}}}

    ''' <summary>Action → the status it sets.</summary>
    Private Shared ReadOnly Verbs As New Dictionary(Of String, String) From {
        {"complete", "completed"}, {"cancel", "cancelled"}, {"reopen", "active"}, {"close", "closed"}}

    ''' <summary>The statuses of a job that is still open.</summary>
    Private Shared ReadOnly OpenJobStatuses As String() = {"draft", "active", "on_hold"}

    ''' <summary>Query name → record field, where they differ.</summary>
    Private Shared ReadOnly Filters As New Dictionary(Of String, String) From {
        {"supplier", "supplier_public_id"}, {"client", "client_public_id"}, {"material_type", "material_type_slug"}, {"job", "job_public_id"},
        {"country", "location_country"}, {"region", "location_region"}, {"item_type", "item_type"},
        {"category", "category"}, {"status", "status"}}

    ''' <summary>The areas of the Business plan, by the head of their path.</summary>
    Private Shared ReadOnly BusinessAreas As String() = {"clients", "jobs", "job-files", "inventory", "products", "taxes", "imports"}

    ''' <summary>
    ''' The plan gates: without a paid plan, the Business areas, browsing and bidding answer 402
    ''' business_plan_required; equipment, team management and importing equipment answer
    ''' business_plus_required. Joining a team by its invitation is open to every account.
    ''' </summary>
    Private Sub Gate(r As Req)
        If Paid Then Return
        Dim head = r.Seg(0)
        If head = "equipment" OrElse head = "team" AndAlso Not r.Is("POST", "team", "invitations", "accept") OrElse
           r.Is("POST", "imports") AndAlso If(TryCast(r.Body("rows"), JArray), New JArray()).Any(Function(x) x.Value(Of String)("kind") = "equipment") Then
            Throw New ApiError(402, "business_plus_required", "This needs the Business Plus plan.")
        End If
        If BusinessAreas.Contains(head) OrElse r.Is("GET", "quote-requests", "browse") OrElse r.Is("POST", "quote-requests", "*", "responses") OrElse r.Is("GET", "quote-responses") Then
            Throw New ApiError(402, "business_plan_required", "This needs a Business plan.")
        End If
    End Sub

    Private Function Route(r As Req) As Object
        If r.Seg.Length = 0 Then Throw NotFound()
        Gate(r)
        Dim head = r.Seg(0)
        Select Case head
            Case "auth" : Return Auth(r)
            Case "me" : Return MeRoute(r)
            Case "team" : Return Team(r)
            Case "ai" : Return Ai(r)
            Case "billing", "subscriptions", "support" : Return Billing(r)
            Case "marketplace", "quote-responses", "quote-files" : Return Marketplace(r)
            Case "time-entries", "shifts", "job-runs" : Return Time(r)
            Case "imports" : Return Imports_(r)
            Case "feedback" : Return Feedback(r)
        End Select
        If r.Is("GET", "jobs", "notifications", "upcoming") Then
            Dim until = DateTime.UtcNow.AddDays(CInt(If(r.Q("days"), "14")))
            Return Views(Mine(r, "jobs").Where(Function(j) OpenJobStatuses.Contains(j.Value(Of String)("status")) AndAlso Not IsNull(j("due_at")) AndAlso j.Value(Of Date)("due_at") <= until) _
                                        .OrderBy(Function(j) j.Value(Of Date)("due_at")))
        End If
        If head = "jobs" AndAlso r.Seg.Length >= 3 AndAlso r.Seg(2) = "time-entries" Then Return Time(r)
        If head = "jobs" AndAlso r.Seg.Length >= 3 AndAlso r.Seg(2) <> "clone" AndAlso Not Verbs.ContainsKey(r.Seg(2)) OrElse head = "job-files" Then Return JobFiles(r)
        If head = "quote-requests" AndAlso r.Seg.Length >= 2 AndAlso (r.Seg(1) = "browse" OrElse r.Seg.Length = 3 AndAlso Not Verbs.ContainsKey(r.Seg(2))) Then Return Marketplace(r)
        If head = "equipment" AndAlso r.Seg.Length >= 2 AndAlso (r.Seg.Length = 3 AndAlso r.Seg(2).StartsWith("maintenance") OrElse r.Method = "GET") Then Return Equipment(r)
        If head = "inventory" AndAlso r.Seg.Length >= 2 AndAlso (r.Seg(1) = "stock-takes" OrElse r.Seg(1) = "material-types") Then Return Stock(r)
        If head = "inventory" AndAlso r.Is("POST", "inventory", "items", "*", "adjust-qty") Then
            Dim item = Find(r, "inventory/items", r.Seg(2))
            item("qty_on_hand") = item.Value(Of Decimal)("qty_on_hand") + r.Body.Value(Of Decimal)("qty_delta")
            item("updated_at") = DateTime.UtcNow
            Return View(item)
        End If
        Return Resource(r)
    End Function

    ''' <summary>List, create, read, change, archive, restore and the status actions of a plain record.</summary>
    Private Function Resource(r As Req) As Object
        Dim skip = If(r.Seg(0) = "inventory", 2, 1)
        Dim key = String.Join("/", r.Seg.Take(skip))
        If Not Resources.ContainsKey(key) Then Throw NotFound()
        Dim rest = r.Seg.Skip(skip).ToArray()
        If rest.Length = 0 AndAlso r.Method = "GET" Then Return Views(List(r, key))
        If rest.Length = 0 AndAlso r.Method = "POST" Then
            Dim o = CType(r.Body.DeepClone(), JObject)
            Dim defaultValues As JObject = Nothing
            If Defaults.TryGetValue(key, defaultValues) Then
                For Each p In defaultValues.Properties()
                    If IsNull(o(p.Name)) Then o(p.Name) = p.Value.DeepClone()
                Next
            End If
            Check(key, o)
            o("archived_at") = Nothing
            Add(r, key, o, key.Split("/"c).Last().Substring(0, 3) & "_")
            Derive(r, key, o)
            Return View(o)
        End If
        Dim rec = If(key = "quote-requests" AndAlso r.Method = "GET", FindAny(key, rest(0)), Find(r, key, rest(0)))
        If rest.Length = 1 Then
            Select Case r.Method
                Case "GET" : Return MarketView(r, rec)
                Case "PUT"
                    For Each p In r.Body.Properties()
                        rec(p.Name) = p.Value.DeepClone()
                    Next
                    Check(key, rec)
                    rec("updated_at") = DateTime.UtcNow
                    Derive(r, key, rec)
                    Return View(rec)
                Case "DELETE"
                    rec.Remove()
                    Return Nothing
            End Select
        ElseIf rest.Length = 2 AndAlso r.Method = "POST" Then
            Select Case rest(1)
                Case "archive" : rec("archived_at") = DateTime.UtcNow
                Case "restore" : rec("archived_at") = Nothing
                Case "clone"
                    Dim copy = CType(rec.DeepClone(), JObject)
                    copy("name") = rec.Value(Of String)("name") & " (copy)"
                    copy("status") = "active"
                    copy("completed_at") = Nothing
                    copy.Remove("created_at")
                    Return View(Add(r, key, copy, "job_"))
                Case Else
                    If Not Verbs.ContainsKey(rest(1)) Then Throw NotFound()
                    rec("status") = Verbs(rest(1))
                    If key = "jobs" Then rec("completed_at") = If(rest(1) = "complete", DateTime.UtcNow, Nothing)
            End Select
            rec("updated_at") = DateTime.UtcNow
            Return View(rec)
        End If
        Throw NotFound()
    End Function

    Private Function List(r As Req, key As String) As IEnumerable(Of JObject)
        Dim rows = Mine(r, key)
        If r.Q("include_archived") <> "true" Then rows = rows.Where(Function(o) IsNull(o("archived_at")))
        If key = "inventory/items" AndAlso r.Q("include_offcuts") <> "true" Then rows = rows.Where(Function(o) Not o.Value(Of Boolean)("is_offcut"))
        If key = "jobs" AndAlso r.Q("include_completed") <> "true" Then rows = rows.Where(Function(o) o.Value(Of String)("status") <> "completed")
        If key = "jobs" AndAlso r.Q("include_cancelled") <> "true" Then rows = rows.Where(Function(o) o.Value(Of String)("status") <> "cancelled")
        If r.Q("low_stock_only") = "true" Then rows = rows.Where(Function(o) Not IsNull(o("qty_reorder_at")) AndAlso o.Value(Of Decimal)("qty_on_hand") <= o.Value(Of Decimal)("qty_reorder_at"))
        Return Filter(r, rows)
    End Function

    ''' <summary>Applies the query's field filters, the free-text "q" and "limit".</summary>
    Private Shared Function Filter(r As Req, rows As IEnumerable(Of JObject)) As IEnumerable(Of JObject)
        For Each k In r.Query.AllKeys.Where(Function(x) x IsNot Nothing AndAlso Filters.ContainsKey(x))
            Dim field = Filters(k), want = r.Q(k)
            rows = rows.Where(Function(o) String.Equals(o.Value(Of String)(field), want, StringComparison.OrdinalIgnoreCase))
        Next
        If r.Q("tag") IsNot Nothing Then rows = rows.Where(Function(o) If(TryCast(o("capability_tags"), JArray), New JArray()).Any(Function(t) String.Equals(t.ToString(), r.Q("tag"), StringComparison.OrdinalIgnoreCase)))
        If r.Q("q") IsNot Nothing Then
            Dim q = r.Q("q")
            rows = rows.Where(Function(o) {"name", "sku", "display_name", "title"}.Any(Function(f) If(o.Value(Of String)(f), "").IndexOf(q, StringComparison.OrdinalIgnoreCase) >= 0))
        End If
        If r.Q("limit") IsNot Nothing Then rows = rows.Take(CInt(r.Q("limit")))
        Return rows.ToList()
    End Function

    Private Shared Sub Check(key As String, o As JObject)
        If String.IsNullOrWhiteSpace(o.Value(Of String)(Resources(key))) Then Throw Required(Resources(key))
    End Sub

    ''' <summary>The fields a record takes from the records it points at.</summary>
    Private Sub Derive(r As Req, key As String, o As JObject)
        Select Case key
            Case "clients"
                If o("tax_ids") IsNot Nothing Then
                    o("applied_tax_ids") = o("tax_ids")
                    o.Remove("tax_ids")
                End If
            Case "jobs"
                o("client_display_name") = Lookup(r, "clients", o.Value(Of String)("client_public_id"))?("display_name")
                Dim remind = o.Value(Of Date?)("reminder_at")
                If Not remind.HasValue AndAlso Not IsNull(o("due_at")) AndAlso Not IsNull(o("reminder_offset_days")) Then
                    remind = o.Value(Of Date)("due_at").AddDays(-o.Value(Of Integer)("reminder_offset_days"))
                End If
                o("effective_reminder_at") = remind
            Case "inventory/items", "products"
                o("material_type_name") = Lookup(r, "inventory/material-types", o.Value(Of String)("material_type_slug"), "public_slug")?("name")
                If key = "products" Then
                    o("stock_item_name") = Lookup(r, "inventory/items", o.Value(Of String)("stock_item_public_id"))?("name")
                Else
                    o("supplier_name") = Lookup(r, "inventory/suppliers", o.Value(Of String)("supplier_public_id"))?("name")
                End If
            Case "quote-requests"
                o("requester_display_name") = r.Account("display_name")
                o("requester_org_name") = OrgName(Org(r))
            Case "equipment"
                Dim due = Coll("maintenance-schedules").OfType(Of JObject)().Where(Function(s) s.Value(Of String)("_equipment") = o.Value(Of String)("public_id")).ToList()
                For Each s In due
                    DueDate(s, o)
                Next
                o("open_schedule_count") = due.Count
                o("overdue_schedule_count") = due.Where(Function(s) s.Value(Of Boolean)("is_overdue")).Count()
        End Select
    End Sub

    ' ----- Equipment ----------------------------------------------------------

    Private Function Equipment(r As Req) As Object
        If r.Seg.Length = 1 OrElse r.Seg.Length = 3 AndAlso Not r.Seg(2).StartsWith("maintenance") Then Return Resource(r)
        Dim eq = Find(r, "equipment", r.Seg(1))
        If r.Is("GET", "equipment", "*") Then
            Derive(r, "equipment", eq)
            Dim schedules = Mine(r, "maintenance-schedules").Where(Function(s) s.Value(Of String)("_equipment") = r.Seg(1))
            Dim log = Mine(r, "maintenance-log").Where(Function(s) s.Value(Of String)("_equipment") = r.Seg(1)).OrderByDescending(Function(l) l.Value(Of Date)("performed_at"))
            Return New JObject From {{"equipment", View(eq)}, {"schedules", Views(schedules)}, {"log", Views(log)}}
        End If
        If r.Is("POST", "equipment", "*", "maintenance-schedules") Then
            If String.IsNullOrWhiteSpace(r.S("task_name")) Then Throw Required("task_name")
            Dim s = CType(r.Body.DeepClone(), JObject)
            s("_equipment") = r.Seg(1)
            Add(r, "maintenance-schedules", s, "sch_")
            DueDate(s, eq)
            Return View(s)
        End If
        If r.Is("POST", "equipment", "*", "maintenance-log") Then
            Dim l = CType(r.Body.DeepClone(), JObject)
            If IsNull(l("performed_at")) Then l("performed_at") = DateTime.UtcNow
            l("_equipment") = r.Seg(1)
            l("performed_by_account_email") = r.Account("email")
            l("performed_by_supplier_name") = Lookup(r, "inventory/suppliers", r.S("supplier_public_id"))?("name")
            Dim s = Lookup(r, "maintenance-schedules", r.S("schedule_public_id"))
            If s IsNot Nothing Then
                l("schedule_task_name") = s("task_name")
                s("last_done_at") = l("performed_at")
                s("last_done_at_hours") = l("hours_at_service")
            End If
            If l.Value(Of Decimal?)("hours_at_service").GetValueOrDefault() > eq.Value(Of Decimal)("hours_run_total") Then eq("hours_run_total") = l("hours_at_service")
            Add(r, "maintenance-log", l, "log_")
            Derive(r, "equipment", eq)
            Return View(l)
        End If
        Return Resource(r)
    End Function

    ''' <summary>Next due date (or hours) of a maintenance schedule, and whether it is overdue.</summary>
    Private Shared Sub DueDate(s As JObject, eq As JObject)
        Dim n = s.Value(Of Integer?)("interval_value").GetValueOrDefault()
        If LCase(s.Value(Of String)("interval_type")) = "hours" Then
            Dim nextHours = s.Value(Of Decimal?)("last_done_at_hours").GetValueOrDefault() + n
            s("next_due_at_hours") = nextHours
            s("is_overdue") = eq.Value(Of Decimal)("hours_run_total") >= nextHours
            Return
        End If
        Dim last = If(s.Value(Of Date?)("last_done_at"), s.Value(Of Date)("created_at"))
        Dim due As Date
        Select Case LCase(s.Value(Of String)("interval_type"))
            Case "weeks" : due = last.AddDays(7 * n)
            Case "months" : due = last.AddMonths(n)
            Case "years" : due = last.AddYears(n)
            Case Else : due = last.AddDays(n)
        End Select
        s("next_due_at") = due
        s("is_overdue") = due < DateTime.UtcNow
    End Sub

    ' ----- Stock takes and material types ----------------------------------------

    Private Function Stock(r As Req) As Object
        If r.Is("GET", "inventory", "material-types") Then Return Views(Mine(r, "inventory/material-types").OrderBy(Function(m) m.Value(Of Integer)("sort_order")))
        If r.Is("POST", "inventory", "material-types") Then
            If String.IsNullOrWhiteSpace(r.S("name")) Then Throw Required("name")
            Dim m = CType(r.Body.DeepClone(), JObject)
            m("public_slug") = If(r.S("slug"), r.S("name").Trim().ToLowerInvariant().Replace(" ", "-"))
            m.Remove("slug")
            m("is_global") = False
            Return View(Add(r, "inventory/material-types", m))
        End If
        If r.Is("GET", "inventory", "stock-takes") Then
            Return New JArray(Mine(r, "stock-takes").Where(Function(x) r.Q("status") Is Nothing OrElse x.Value(Of String)("status") = r.Q("status")).Select(Function(x) TakeView(x)))
        End If
        If r.Is("POST", "inventory", "stock-takes") Then
            Dim entries As New JArray()
            For Each item In List(r, "inventory/items")
                entries.Add(New JObject From {
                    {"entry_id", NextNumber("stock-take-entries")}, {"item_public_id", item("public_id")}, {"item_name", item("name")},
                    {"item_sku", item("sku")}, {"location", item("location")}, {"unit", item("unit")},
                    {"expected_qty", item("qty_on_hand")}, {"counted_qty", Nothing}, {"variance_qty", Nothing}})
            Next
            Dim take As New JObject From {
                {"name", r.S("name")}, {"notes", r.S("notes")}, {"status", "open"}, {"started_at", DateTime.UtcNow},
                {"started_by_account_email", r.Account("email")}, {"started_by_account_display_name", r.Account("display_name")}, {"_entries", entries}}
            Return TakeDetail(Add(r, "stock-takes", take, "stk_"))
        End If
        Dim t = Find(r, "stock-takes", r.Seg(2))
        If r.Is("GET", "inventory", "stock-takes", "*") Then Return TakeDetail(t)
        If t.Value(Of String)("status") <> "open" Then Throw New ApiError(409, "stock_take_closed", "The stock take is no longer open.")
        If r.Is("PUT", "inventory", "stock-takes", "*", "entries", "*") Then
            Dim e = t("_entries").OfType(Of JObject)().FirstOrDefault(Function(x) x.Value(Of String)("entry_id") = r.Seg(4))
            If e Is Nothing Then Throw NotFound()
            e("counted_qty") = r.Body("counted_qty")
            e("notes") = r.Body("notes")
            e("variance_qty") = If(IsNull(e("counted_qty")), Nothing, CType(e.Value(Of Decimal)("counted_qty") - e.Value(Of Decimal)("expected_qty"), JToken))
            e("counted_at") = DateTime.UtcNow
            Return e
        End If
        If r.Is("POST", "inventory", "stock-takes", "*", "commit") Then
            For Each e In t("_entries").OfType(Of JObject)().Where(Function(x) Not IsNull(x("counted_qty")))
                Dim item = Lookup(r, "inventory/items", e.Value(Of String)("item_public_id"))
                If item IsNot Nothing Then item("qty_on_hand") = e("counted_qty")
            Next
            t("status") = "committed"
            t("committed_at") = DateTime.UtcNow
            t("committed_by_account_email") = r.Account("email")
            Return TakeDetail(t)
        End If
        If r.Is("POST", "inventory", "stock-takes", "*", "cancel") Then
            t("status") = "cancelled"
            t("cancelled_at") = DateTime.UtcNow
            Return TakeDetail(t)
        End If
        Throw NotFound()
    End Function

    Private Shared Function TakeView(t As JObject) As JObject
        Dim v = View(t)
        Dim entries = t("_entries").OfType(Of JObject)()
        v("item_count") = entries.Count()
        v("variance_count") = entries.Where(Function(e) Not IsNull(e("variance_qty")) AndAlso e.Value(Of Decimal)("variance_qty") <> 0).Count()
        Return v
    End Function

    Private Shared Function TakeDetail(t As JObject) As JObject
        Return New JObject From {{"take", TakeView(t)}, {"entries", t("_entries").DeepClone()}}
    End Function

    ' ----- Job files ----------------------------------------------------------

    Private Function JobFiles(r As Req) As Object
        If r.Is("DELETE", "job-files", "*") Then
            Find(r, "job-files", r.Seg(1)).Remove()
            Return Nothing
        End If
        Dim job = Find(r, "jobs", r.Seg(1))
        If r.Is("GET", "jobs", "*", "files") Then Return Views(Mine(r, "job-files").Where(Function(f) f.Value(Of String)("job_public_id") = r.Seg(1)))
        If r.Is("GET", "jobs", "*", "marketplace-files") Then
            Dim requests = Mine(r, "quote-requests").Where(Function(q) q.Value(Of String)("job_public_id") = r.Seg(1)).Select(Function(q) q.Value(Of String)("public_id")).ToList()
            Return New JArray(Coll("quote-files").OfType(Of JObject)().Where(Function(f) requests.Contains(f.Value(Of String)("request_public_id"))).Select(Function(f) MarketView(r, f)))
        End If
        Dim file As JObject
        If r.Is("POST", "jobs", "*", "files") Then
            file = Upload(r)
            file("is_local_reference") = False
        ElseIf r.Is("POST", "jobs", "*", "files", "register-local") Then
            file = CType(r.Body.DeepClone(), JObject)
            file("is_local_reference") = True
            file("uploaded_at") = DateTime.UtcNow
            If IsNull(file("mime")) Then file("mime") = "application/octet-stream"
        Else
            Throw NotFound()
        End If
        file("job_public_id") = job("public_id")
        Return View(Add(r, "job-files", file, "jfl_"))
    End Function

    ' ----- Feedback -------------------------------------------------------------

    Private Function Feedback(r As Req) As Object
        If r.Is("POST", "feedback") Then
            If String.IsNullOrWhiteSpace(r.S("message")) Then Throw Required("message")
            Dim f = CType(r.Body.DeepClone(), JObject)
            f("status") = "new"
            f("submitted_at") = DateTime.UtcNow
            f("account_email") = r.Account("email")
            f("account_display_name") = r.Account("display_name")
            f("files") = New JArray()
            Return View(Add(r, "feedback", f, "fbk_"))
        End If
        If r.Is("POST", "feedback", "*", "files") Then
            Dim f = Find(r, "feedback", r.Seg(1))
            Dim file = Upload(r)
            file("public_id") = "ffl_" & Guid.NewGuid().ToString("N").Substring(0, 12)
            CType(f("files"), JArray).Add(file)
            Return View(file)
        End If
        Throw NotFound()
    End Function
End Class
