' Stand-in for the Selrodex Business server (stubs/): sign-up, sign-in, tokens, the account and
' its team. A plain stand-in for the sign-in service; tokens are issued to accounts registered here.
Imports Newtonsoft.Json.Linq

Partial Public Class StandInServer

    Private Shared ReadOnly OpenRoutes As String() = {"signup", "signin", "refresh", "verify-email", "forgot-password", "reset-password"}
    Private Shared ReadOnly AccessLifetime As TimeSpan = TimeSpan.FromMinutes(15)
    Private Shared ReadOnly AllPermissions As String() = {
        "commander.operate", "clients.pick", "timers.run", "suite.access", "suite.creation_tools",
        "commander.tab.datalog", "commander.tab.macros", "commander.tab.offsets", "commander.tab.profiles",
        "commander.tab.measurements", "commander.tab.axes", "commander.tab.peripherals", "commander.tab.arcs",
        "commander.tab.operation", "commander.tab.connection"}
    Private Shared ReadOnly MemberPermissions As String() = {"commander.operate", "clients.pick", "timers.run", "suite.access"}

    ''' <summary>Sets the caller's account from the bearer token; every route but the open ones needs one.</summary>
    Private Sub SignedIn(r As Req)
        If r.Seg.Length = 2 AndAlso r.Seg(0) = "auth" AndAlso OpenRoutes.Contains(r.Seg(1)) Then Return
        Dim t = If(r.Token Is Nothing, Nothing, TryCast(Tokens("access_tokens")(r.Token), JObject))
        If t Is Nothing OrElse t.Value(Of Date)("expires") < DateTime.UtcNow Then Throw New ApiError(401, "unauthorized", "Sign in first.")
        r.Account = Account(t.Value(Of String)("account"))
    End Sub

    Private Function Account(publicId As String) As JObject
        Return Coll("accounts").OfType(Of JObject)().First(Function(a) a.Value(Of String)("public_id") = publicId)
    End Function

    Private Function ByEmail(email As String) As JObject
        Return Coll("accounts").OfType(Of JObject)().FirstOrDefault(Function(a) String.Equals(a.Value(Of String)("email"), email, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function OrgName(orgId As String) As String
        Return Coll("orgs").OfType(Of JObject)().First(Function(o) o.Value(Of String)("id") = orgId).Value(Of String)("org_name")
    End Function

    Private Function AccountView(a As JObject) As JObject
        Dim v = View(a)
        v("org_name") = OrgName(a.Value(Of String)("_org"))
        Return v
    End Function

    Private Function Issue(a As JObject) As JObject
        Dim access = NewToken(), refresh = NewToken()
        Dim accessEnd = DateTime.UtcNow.Add(AccessLifetime), refreshEnd = DateTime.UtcNow.AddDays(30)
        Tokens("access_tokens")(access) = New JObject From {{"account", a("public_id")}, {"expires", accessEnd}}
        Tokens("refresh_tokens")(refresh) = New JObject From {{"account", a("public_id")}, {"expires", refreshEnd}, {"used", False}}
        Return New JObject From {
            {"account", AccountView(a)}, {"access_token", access}, {"access_token_expires_at", accessEnd},
            {"refresh_token", refresh}, {"refresh_token_expires_at", refreshEnd}}
    End Function

    Private Shared Sub Mail(email As String, what As String, token As String)
        Console.WriteLine($"[mail to {email}] {what} token: {token}")
    End Sub

    Private Shared Sub CheckPassword(password As String)
        If String.IsNullOrEmpty(password) OrElse password.Length < 8 Then
            Throw New ApiError(422, "weak_password", "The password needs at least 8 characters.")
        End If
    End Sub

    Private Sub SetPassword(a As JObject, password As String)
        CheckPassword(password)
        a("_salt") = NewToken()
        a("_password") = Hash(a.Value(Of String)("_salt"), password)
    End Sub

    Private Function Auth(r As Req) As Object
        Select Case r.Seg(1)
            Case "signup"
                Dim email = r.S("email")
                If String.IsNullOrWhiteSpace(email) OrElse Not email.Contains("@") Then Throw Required("email")
                If ByEmail(email) IsNot Nothing Then Throw New ApiError(409, "email_already_exists", "An account with this email exists.")
                Dim orgId = NextNumber("orgs").ToString()
                Dim name = r.S("display_name")
                Coll("orgs").Add(New JObject From {{"id", orgId}, {"org_name", If(String.IsNullOrWhiteSpace(name), email, name)}})
                Dim a As New JObject From {
                    {"public_id", "acc_" & Guid.NewGuid().ToString("N").Substring(0, 12)}, {"email", email}, {"email_verified", False},
                    {"display_name", name}, {"capability_tags", New JArray()}, {"is_support_agent", False}, {"is_admin", False},
                    {"is_master", False}, {"created_at", DateTime.UtcNow}, {"_num", NextNumber("accounts")}, {"_org", orgId},
                    {"_role", "owner"}, {"_owner", True}, {"_verify_token", NewToken()}}
                SetPassword(a, r.S("password"))
                Coll("accounts").Add(a)
                Mail(email, "verify-email", a.Value(Of String)("_verify_token"))
                Return Issue(a)
            Case "signin"
                Dim a = ByEmail(r.S("email"))
                If a Is Nothing OrElse a.Value(Of String)("_password") <> Hash(a.Value(Of String)("_salt"), r.S("password")) Then
                    Throw New ApiError(401, "invalid_credentials", "Wrong email or password.")
                End If
                Return Issue(a)
            Case "refresh"
                Dim t = TryCast(Tokens("refresh_tokens")(If(r.S("refresh_token"), "")), JObject)
                If t Is Nothing OrElse t.Value(Of Date)("expires") < DateTime.UtcNow Then Throw New ApiError(401, "refresh_token_invalid", "Sign in again.")
                If t.Value(Of Boolean)("used") Then Throw New ApiError(401, "refresh_token_reuse", "This refresh token was used before.")
                t("used") = True
                Return Issue(Account(t.Value(Of String)("account")))
            Case "signout"
                Tokens("access_tokens").Remove(r.Token)
                Return Nothing
            Case "verify-email"
                Dim a = Coll("accounts").OfType(Of JObject)().FirstOrDefault(Function(x) x.Value(Of String)("_verify_token") = r.S("token") AndAlso r.S("token") IsNot Nothing)
                If a Is Nothing Then Throw New ApiError(400, "email_verification_token_invalid", "The verification token is not valid.")
                a("email_verified") = True
                a.Remove("_verify_token")
                Return Nothing
            Case "resend-verification"
                If r.Account.Value(Of Boolean)("email_verified") Then Throw New ApiError(409, "email_already_verified", "The email is verified.")
                r.Account("_verify_token") = NewToken()
                Mail(r.Account.Value(Of String)("email"), "verify-email", r.Account.Value(Of String)("_verify_token"))
                Return Nothing
            Case "forgot-password"
                Dim a = ByEmail(r.S("email"))
                If a IsNot Nothing Then
                    a("_reset_token") = NewToken()
                    Mail(a.Value(Of String)("email"), "reset-password", a.Value(Of String)("_reset_token"))
                End If
                Return Nothing
            Case "reset-password"
                Dim a = Coll("accounts").OfType(Of JObject)().FirstOrDefault(Function(x) x.Value(Of String)("_reset_token") = r.S("token") AndAlso r.S("token") IsNot Nothing)
                If a Is Nothing Then Throw New ApiError(400, "password_reset_token_invalid", "The reset token is not valid.")
                SetPassword(a, r.S("password"))
                a.Remove("_reset_token")
                Return Nothing
            Case "change-password"
                If r.Account.Value(Of String)("_password") <> Hash(r.Account.Value(Of String)("_salt"), r.S("current_password")) Then
                    Throw New ApiError(401, "invalid_credentials", "The current password is wrong.")
                End If
                SetPassword(r.Account, r.S("new_password"))
                Return Nothing
        End Select
        Throw NotFound()
    End Function

    Private Function Members(orgId As String) As IEnumerable(Of JObject)
        Return Coll("accounts").OfType(Of JObject)().Where(Function(a) a.Value(Of String)("_org") = orgId)
    End Function

    Private Function MeRoute(r As Req) As Object
        Dim me_ = r.Account
        If r.Is("GET", "me") Then Return AccountView(me_)
        If r.Is("GET", "me", "capabilities") Then Return New JObject From {{"tags", me_("capability_tags")}}
        If r.Is("PUT", "me", "capabilities") Then
            me_("capability_tags") = If(TryCast(r.Body("tags"), JArray), New JArray())
            Return New JObject From {{"tags", me_("capability_tags")}}
        End If
        If r.Is("GET", "me", "permissions") Then
            Dim role = me_.Value(Of String)("_role")
            Return New JObject From {{"has_org", True}, {"org_id", CLng(Org(r))}, {"role", role},
                {"permissions", New JArray(If(role = "owner" OrElse role = "admin", AllPermissions, MemberPermissions))}}
        End If
        Throw NotFound()
    End Function

    Private Function Team(r As Req) As Object
        Dim role = r.Account.Value(Of String)("_role")
        Dim manager = role = "owner" OrElse role = "admin"
        If r.Is("GET", "team") Then Return Snapshot(r)
        If r.Is("POST", "team", "invitations", "accept") Then
            Dim inv = Coll("invitations").OfType(Of JObject)().FirstOrDefault(Function(i) i.Value(Of String)("_token") = r.S("token") AndAlso r.S("token") IsNot Nothing)
            If inv Is Nothing OrElse inv.Value(Of Date)("expires_at") < DateTime.UtcNow Then Throw New ApiError(400, "invitation_invalid", "The invitation is not valid.")
            r.Account("_org") = inv("_org")
            r.Account("_role") = inv("role")
            r.Account("_owner") = False
            r.Account("accepted_at") = DateTime.UtcNow
            inv.Remove()
            Return Snapshot(r)
        End If
        If Not manager Then Throw New ApiError(403, "forbidden", "Only the owner or an admin can change the team.")
        If r.Is("POST", "team", "invitations") Then
            If String.IsNullOrWhiteSpace(r.S("email")) Then Throw Required("email")
            Dim inv As New JObject From {
                {"id", NextNumber("invitations")}, {"email", r.S("email")}, {"role", If(r.S("role"), "member")},
                {"invited_by_email", r.Account("email")}, {"expires_at", DateTime.UtcNow.AddDays(7)}, {"_token", NewToken()}}
            Add(r, "invitations", inv)
            Mail(r.S("email"), "team invitation", inv.Value(Of String)("_token"))
            Return New JObject From {{"invitation", Invitation(inv)}, {"token", inv("_token")}}
        End If
        If r.Is("DELETE", "team", "invitations", "*") Then
            Find(r, "invitations", r.Seg(2), "id").Remove()
            Return Nothing
        End If
        Dim member = Members(Org(r)).FirstOrDefault(Function(a) a.Value(Of String)("public_id") = r.Seg(2))
        If member Is Nothing Then Throw NotFound()
        If member.Value(Of Boolean)("_owner") Then Throw New ApiError(409, "owner_locked", "The owner's membership cannot change.")
        If r.Is("DELETE", "team", "members", "*") Then
            Dim orgId = NextNumber("orgs").ToString()
            Coll("orgs").Add(New JObject From {{"id", orgId}, {"org_name", If(member.Value(Of String)("display_name"), member.Value(Of String)("email"))}})
            member("_org") = orgId
            member("_role") = "owner"
            member("_owner") = True
            Return Nothing
        End If
        If r.Is("PUT", "team", "members", "*", "role") Then
            member("_role") = r.S("role")
            Return MemberView(member, r)
        End If
        Throw NotFound()
    End Function

    Private Function Snapshot(r As Req) As JObject
        Return New JObject From {
            {"org_name", OrgName(Org(r))}, {"my_role", r.Account("_role")},
            {"members", New JArray(Members(Org(r)).Select(Function(a) MemberView(a, r)))},
            {"pending_invitations", New JArray(Mine(r, "invitations").Select(Function(i) Invitation(i)))}}
    End Function

    Private Shared Function Invitation(i As JObject) As JObject
        Dim v = View(i)
        v("is_expired") = i.Value(Of Date)("expires_at") < DateTime.UtcNow
        Return v
    End Function

    Private Shared Function MemberView(a As JObject, r As Req) As JObject
        Return New JObject From {
            {"account_public_id", a("public_id")}, {"email", a("email")}, {"display_name", a("display_name")},
            {"role", a("_role")}, {"is_owner", a("_owner")}, {"is_self", a("public_id").ToString() = r.Account("public_id").ToString()},
            {"accepted_at", a("accepted_at")}, {"created_at", a("created_at")}}
    End Function
End Class
