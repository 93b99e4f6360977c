' Stand-in for the Selrodex Business server (stubs/): time entries, shifts, job runs, and the
' billing, subscription and support routes, which answer unpaid.
Imports Newtonsoft.Json.Linq

Partial Public Class StandInServer

    Private Function Time(r As Req) As Object
        Select Case r.Seg(0)
            Case "shifts" : Return Shifts(r)
            Case "job-runs" : Return Runs(r)
        End Select
        Dim me_ = r.Account.Value(Of String)("public_id")
        Dim running = Mine(r, "time-entries").FirstOrDefault(Function(e) e.Value(Of String)("_account") = me_ AndAlso IsNull(e("ended_at")))
        If r.Is("GET", "jobs", "*", "time-entries") Then Return Views(Mine(r, "time-entries").Where(Function(e) e.Value(Of String)("job_public_id") = r.Seg(1)))
        If r.Is("GET", "time-entries", "mine") Then Return Views(Mine(r, "time-entries").Where(Function(e) e.Value(Of String)("_account") = me_))
        If r.Is("GET", "time-entries", "active") Then Return If(running Is Nothing, Nothing, View(running))
        If r.Is("POST", "time-entries", "start") OrElse r.Is("POST", "time-entries", "manual") Then
            Dim job = Find(r, "jobs", r.S("job_public_id"))
            Dim e As New JObject From {
                {"id", NextNumber("time-entries")}, {"job_public_id", job("public_id")}, {"job_name", job("name")},
                {"rate_cents", job("hourly_rate_cents")}, {"currency", job("currency")}, {"status", "unbilled"},
                {"source", r.Seg(1)}, {"notes", r.S("notes")}}
            If r.Seg(1) = "start" Then
                If running IsNot Nothing Then Throw New ApiError(409, "timer_already_running", "A timer is running already.")
                e("started_at") = DateTime.UtcNow
                e("ended_at") = Nothing
            Else
                e("started_at") = r.Body("started_at")
                e("ended_at") = r.Body("ended_at")
                Span(e)
            End If
            Return View(Add(r, "time-entries", e))
        End If
        Dim entry = Find(r, "time-entries", r.Seg(1), "id")
        If r.Is("POST", "time-entries", "*", "stop") Then
            If Not IsNull(entry("ended_at")) Then Throw New ApiError(409, "timer_not_running", "This timer has stopped already.")
            entry("ended_at") = DateTime.UtcNow
        ElseIf r.Is("PUT", "time-entries", "*") Then
            entry("started_at") = r.Body("started_at")
            entry("ended_at") = r.Body("ended_at")
            entry("notes") = r.Body("notes")
        ElseIf r.Is("POST", "time-entries", "*", "status") Then
            entry("status") = r.S("status")
        ElseIf r.Is("DELETE", "time-entries", "*") Then
            entry.Remove()
            Return Nothing
        Else
            Throw NotFound()
        End If
        Span(entry)
        entry("updated_at") = DateTime.UtcNow
        Return View(entry)
    End Function

    ''' <summary>Sets duration_seconds from the start and end; an end before the start is refused.</summary>
    Private Shared Sub Span(o As JObject)
        If IsNull(o("started_at")) Then Throw Required("started_at")
        If IsNull(o("ended_at")) Then Return
        Dim seconds = CLng((o.Value(Of Date)("ended_at") - o.Value(Of Date)("started_at")).TotalSeconds)
        If seconds < 0 Then Throw New ApiError(422, "validation_failed", "ended_at is before started_at.")
        o("duration_seconds") = seconds
    End Sub

    Private Function Shifts(r As Req) As Object
        Dim me_ = r.Account.Value(Of String)("public_id")
        Dim open = Mine(r, "shifts").FirstOrDefault(Function(s) s.Value(Of String)("_account") = me_ AndAlso IsNull(s("ended_at")))
        If r.Is("GET", "shifts", "current") Then Return If(open Is Nothing, Nothing, View(open))
        If r.Is("POST", "shifts", "clock-in") Then
            If open IsNot Nothing Then Throw New ApiError(409, "shift_already_open", "You are clocked in already.")
            Return View(Add(r, "shifts", New JObject From {
                {"account_email", r.Account("email")}, {"account_display_name", r.Account("display_name")},
                {"started_at", DateTime.UtcNow}, {"started_via", r.S("started_via")}, {"notes", r.S("notes")}, {"auto_closed", False}}, "shf_"))
        End If
        If r.Is("POST", "shifts", "clock-out") Then
            If open Is Nothing Then Throw New ApiError(409, "no_open_shift", "You are not clocked in.")
            open("ended_at") = DateTime.UtcNow
            open("ended_via") = r.S("ended_via")
            If r.S("notes") IsNot Nothing Then open("notes") = r.S("notes")
            Span(open)
            Return View(open)
        End If
        If r.Is("GET", "shifts") Then
            Dim rows = Mine(r, "shifts")
            If r.Q("mine") = "true" Then rows = rows.Where(Function(s) s.Value(Of String)("_account") = me_)
            If r.Q("from") IsNot Nothing Then rows = rows.Where(Function(s) s.Value(Of Date)("started_at") >= Date.Parse(r.Q("from")).ToUniversalTime())
            If r.Q("to") IsNot Nothing Then rows = rows.Where(Function(s) s.Value(Of Date)("started_at") <= Date.Parse(r.Q("to")).ToUniversalTime())
            Return Views(rows.OrderByDescending(Function(s) s.Value(Of Date)("started_at")))
        End If
        Throw NotFound()
    End Function

    Private Function Runs(r As Req) As Object
        If r.Is("GET", "job-runs") Then Return Views(Filter(r, Mine(r, "job-runs")))
        If r.Is("POST", "job-runs") Then
            Dim job = Find(r, "jobs", r.S("job_public_id"))
            Dim run = CType(r.Body.DeepClone(), JObject)
            run("job_name") = job("name")
            run("account_email") = r.Account("email")
            run("account_display_name") = r.Account("display_name")
            run("shift_public_id") = Mine(r, "shifts").FirstOrDefault(Function(s) s.Value(Of String)("_account") = r.Account.Value(Of String)("public_id") AndAlso IsNull(s("ended_at")))?("public_id")
            run("started_at") = DateTime.UtcNow
            run("status") = "running"
            Return View(Add(r, "job-runs", run, "run_"))
        End If
        Dim found = Find(r, "job-runs", r.Seg(1))
        If r.Is("GET", "job-runs", "*") Then Return View(found)
        If r.Method <> "POST" OrElse r.Seg.Length <> 3 OrElse (r.Seg(2) <> "complete" AndAlso r.Seg(2) <> "abort") Then Throw NotFound()
        If found.Value(Of String)("status") <> "running" Then Throw New ApiError(409, "run_not_running", "This run has ended already.")
        found("status") = If(r.Seg(2) = "complete", "completed", "aborted")
        found("notes") = String.Join(" ", {r.S("reason"), r.S("notes")}.Where(Function(x) Not String.IsNullOrWhiteSpace(x)))
        found("ended_at") = DateTime.UtcNow
        Span(found)
        Return View(found)
    End Function

    Private Function Billing(r As Req) As Object
        If r.Is("GET", "billing", "summary") Then
            Dim jobs As New JArray(), clients As New Dictionary(Of String, JObject)()
            For Each g In Mine(r, "time-entries").Where(Function(e) Not IsNull(e("ended_at"))).GroupBy(Function(e) e.Value(Of String)("job_public_id"))
                Dim job = Lookup(r, "jobs", g.Key)
                Dim row As New JObject From {
                    {"job_public_id", g.Key}, {"job_name", g.First()("job_name")},
                    {"client_public_id", job?("client_public_id")}, {"client_display_name", job?("client_display_name")}}
                Sum(row, g)
                jobs.Add(row)
                Dim clientId = job?.Value(Of String)("client_public_id")
                If clientId Is Nothing Then Continue For
                If Not clients.ContainsKey(clientId) Then
                    clients(clientId) = New JObject From {{"client_public_id", clientId}, {"client_display_name", job("client_display_name")},
                        {"unbilled_cents", 0}, {"billed_cents", 0}, {"total_cents", 0}, {"total_seconds", 0}}
                End If
                For Each f In {"unbilled_cents", "billed_cents", "total_cents", "total_seconds"}
                    clients(clientId)(f) = clients(clientId).Value(Of Long)(f) + row.Value(Of Long)(f)
                Next
            Next
            Return New JObject From {{"currency", "AUD"}, {"clients", New JArray(clients.Values)}, {"jobs", jobs}}
        End If
        If r.Is("GET", "subscriptions", "current") Then
            If Not Paid Then Return New JObject From {{"plan_code", "free"}, {"status", "none"}, {"cancel_at_period_end", False}}
            Return New JObject From {{"plan_code", "business_plus"}, {"status", "active"}, {"current_period_end", DateTime.UtcNow.AddMonths(1)}, {"cancel_at_period_end", False}}
        End If
        If r.Is("POST", "subscriptions", "checkout-session") Then Throw New ApiError(503, "stripe_not_configured", "Payments are not set up on this server.")
        If r.Is("POST", "subscriptions", "portal-session") Then Throw New ApiError(404, "no_subscription", "There is no subscription to manage.")
        If r.Is("GET", "support", "credits") Then
            Return New JObject From {{"balance_minutes", 0}, {"total_minutes_purchased", 0}, {"total_minutes_used", 0},
                {"lifetime_amount_paid_cents", 0}, {"currency", "AUD"}}
        End If
        Throw NotFound()
    End Function

    ''' <summary>Totals of a job's finished entries: cents are seconds times the hourly rate.</summary>
    Private Shared Sub Sum(row As JObject, entries As IEnumerable(Of JObject))
        Dim billed = 0L, unbilled = 0L, seconds = 0L
        For Each e In entries
            Dim cents = e.Value(Of Long)("duration_seconds") * e.Value(Of Long?)("rate_cents").GetValueOrDefault() \ 3600
            If e.Value(Of String)("status") = "billed" Then billed += cents Else unbilled += cents
            seconds += e.Value(Of Long)("duration_seconds")
        Next
        row("unbilled_cents") = unbilled
        row("billed_cents") = billed
        row("total_cents") = billed + unbilled
        row("total_seconds") = seconds
    End Sub
End Class
