' Dispatches an assistant's tool calls by name to handlers that query the business account through
' the client the integration bridge hands out, read a chosen spreadsheet or contact file, stage
' its rows locally, and write or reverse an import on the server. Each handler returns a compact
' JSON string. RunAsync turns sign-in, plan, permission, validation and network failures into JSON
' error replies that carry a hint for the assistant. The expected order is read_table, then
' stage_import, which keeps a StagedImport under an "imp-" id in a shared locked dictionary, then
' commit_import, which writes only after the preview is confirmed. Dialogs run on the owner's UI
' thread or on a dedicated STA thread, and host hooks are module properties read at call time.
Imports System.Globalization
Imports System.IO
Imports System.Net.Http
Imports System.Threading
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models
Imports Newtonsoft.Json.Linq

Namespace BusinessImport

    ''' <summary>
    ''' The tools an in-app assistant calls to look at the SELRODEX Business account,
    ''' read a file and bring its rows in. Staging is local. Nothing is written
    ''' until the user clicks Import in the preview window, and every import that
    ''' was written can be undone.
    ''' </summary>
    Public Module BusinessImportTools

        Public Const WebOrigin As String = "https://business-portal.example"
        Public Const SignInChatNote As String = "You need to be signed in to SELRODEX Business for that. The sign-in window is open: sign in, or tick Sign me up to create an account."

        ''' <summary>Every tool name this module answers.</summary>
        Public ReadOnly ToolNames As String() = {
            "selrodex_business_status",
            "selrodex_business_sign_in",
            "selrodex_business_list",
            "selrodex_pick_file",
            "selrodex_read_table",
            "selrodex_business_stage_import",
            "selrodex_business_commit_import",
            "selrodex_business_imports",
            "selrodex_business_undo_import"
        }

        ''' <summary>
        ''' Staged imports keyed by their "imp-" id, compared ignoring case so an id echoed back in
        ''' other casing still matches. StageWork adds to it, and CommitAsync and UndoAsync read
        ''' from it. Those handlers can run on thread-pool threads (RunBlocking and the Task.Run
        ''' calls in RunAsync and StageAsync), so every access goes through _stagedLock.
        ''' </summary>
        Private ReadOnly _staged As New Dictionary(Of String, StagedImport)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _stagedLock As New Object()

        ''' <summary>The app's interactive sign-in window. Empty when this app
        ''' cannot open one.</summary>
        Public Property SignInPrompt As Func(Of IWin32Window, Boolean)

        ''' <summary>Awaited before every business tool asks for the client.</summary>
        Public Property ReadyAsync As Func(Of Task)

        ''' <summary>The integration name sent to the server with every import.</summary>
        Public Property Via As String = "commander"

        ''' <summary>Stand-in for the preview dialog. Empty opens the real form.</summary>
        Public Property PreviewOverride As Func(Of StagedImport, Boolean)

        ''' <summary>Stand-in for the "undo this import" confirmation. Empty asks
        ''' with a message box.</summary>
        Public Property ConfirmOverride As Func(Of String, Boolean)

        ''' <summary>Stand-in for the file picker. Empty opens the Windows open
        ''' file dialog.</summary>
        Public Property PickFileOverride As Func(Of String)

        ''' <summary>Shows the records of a kind after a change lands.</summary>
        Public Property ShowRecords As Action(Of String, Control)

        ''' <summary>
        ''' Copies the hook to a local so it cannot become Nothing between the check and the call.
        ''' Any exception from the host's display is swallowed, so a write that already succeeded
        ''' still reports success to the assistant.
        ''' </summary>
        Private Sub FollowAlong(kind As String, owner As Control)
            Dim h = ShowRecords
            If h Is Nothing OrElse String.IsNullOrEmpty(kind) Then Return
            Try
                h(kind, owner)
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Marker thrown only by ClientAsync and caught only in RunAsync, which turns it into the
        ''' NotSignedIn reply. It carries no data.
        ''' </summary>
        Private Class NotSignedInException
            Inherits Exception
        End Class

        ''' <summary>True when the person is signed in to SELRODEX Business right
        ''' now. No network.</summary>
        Public Function IsSignedIn() As Boolean
            ' Reads the bridge's current client directly, without awaiting the ReadyAsync hook the
            ' way ClientAsync does, so it reflects whatever state is loaded at this moment.
            Dim cl = SelrodexBusinessIntegrationBridge.GetClient()
            Return cl IsNot Nothing AndAlso cl.IsAuthenticated
        End Function

        Public Function IsBusinessTool(name As String) As Boolean
            ' Exact match against ToolNames, so RunAsync can be offered only names it has a case
            ' for. A Nothing name finds no entry and returns False.
            Return Array.IndexOf(ToolNames, name) >= 0
        End Function

        ''' <summary>Run a business tool from a thread that cannot await.</summary>
        Public Function RunBlocking(name As String, argsJson As String) As String
            ' Task.Run keeps RunAsync's awaits off the blocked calling thread, so its
            ' continuations do not need that thread to come back. The owner is Nothing, so any
            ' window this opens goes through OnUi's separate STA thread with no owner window.
            Return Task.Run(Function() RunAsync(name, argsJson, Nothing)).GetAwaiter().GetResult()
        End Function

        ''' <summary>Run one of the business tools and return the reply text.
        ''' Never throws: file and API problems become an error reply the
        ''' assistant can read out.</summary>
        Public Async Function RunAsync(name As String, argsJson As String, owner As Control) As Task(Of String)
            Dim args As JObject
            Try
                ' Missing or blank arguments become an empty object, so tools that take no
                ' arguments work. Text that is not a JSON object, including a JSON array, makes
                ' Parse throw and is reported as bad_arguments.
                args = If(String.IsNullOrWhiteSpace(argsJson), New JObject(), JObject.Parse(argsJson))
            Catch ex As Exception
                Return Err("bad_arguments", "The tool arguments were not valid JSON: " & ex.Message)
            End Try
            Try
                ' pick_file is called directly because it marshals its own dialog through OnUi.
                ' read_table is pushed to the thread pool because it parses the whole file
                ' synchronously.
                Select Case name
                    Case "selrodex_business_status" : Return Await StatusAsync()
                    Case "selrodex_business_sign_in" : Return Await SignInAsync(owner)
                    Case "selrodex_business_list" : Return Await ListAsync(args)
                    Case "selrodex_pick_file" : Return PickFile(args, owner)
                    Case "selrodex_read_table" : Return Await Task.Run(Function() ReadTable(args))
                    Case "selrodex_business_stage_import" : Return Await StageAsync(args)
                    Case "selrodex_business_commit_import" : Return Await CommitAsync(args, owner)
                    Case "selrodex_business_imports" : Return Await ImportsAsync(args)
                    Case "selrodex_business_undo_import" : Return Await UndoAsync(args, owner)
                    Case Else : Return Err("unknown_tool", "Unknown tool: " & name)
                End Select
            Catch nse As NotSignedInException
                Return NotSignedIn()
            Catch inv As ImportInvalidException
                ' The reply lists at most the first 30 row errors, each with its index, field and
                ' message. The appended sentence tells the assistant that no part of the batch was
                ' stored.
                Return New JObject(
                    New JProperty("error", "import_invalid"),
                    New JProperty("message", inv.Message & " Nothing was written."),
                    New JProperty("rows", New JArray(inv.Errors.Take(30).Select(Function(r) CType(New JObject(
                        New JProperty("index", r.Index),
                        New JProperty("field", r.Field),
                        New JProperty("message", r.Message)), JToken)).ToArray()))).ToString(Newtonsoft.Json.Formatting.None)
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                ' A 402 is split by the server's code: only "business_plus_required" asks for the
                ' Plus plan, and any other code is reported as needing a plan at all.
                Return New JObject(
                    New JProperty("error", If(ex.Code = "business_plus_required", "business_plus_required", "business_plan_required")),
                    New JProperty("message", ex.Message),
                    New JProperty("subscribe_url", "https://business-portal.example/pricing"),
                    New JProperty("next", "Tell the user this needs a SELRODEX Business" & If(ex.Code = "business_plus_required", " Plus", "") & " plan and give them the subscribe link. Do not try again until they say they have subscribed.")
                ).ToString(Newtonsoft.Json.Formatting.None)
            Catch ex As SelrodexApiException When ex.StatusCode = 403
                Return Err("permission_denied", ex.Message & " Their organisation owner or admin can give them the permission on the SELRODEX Business website (Team).")
            Catch ex As SelrodexApiException When ex.StatusCode = 401
                ' A 401 from the server gets the same reply as a missing local sign-in, so the
                ' assistant follows the same path and offers the sign-in window.
                Return NotSignedIn()
            Catch ex As SelrodexApiException
                ' The server's error code is passed through when present; a Nothing code becomes
                ' "api_error".
                Return Err(If(ex.Code, "api_error"), ex.Message)
            Catch ex As OperationCanceledException
                ' Cancelled HTTP calls, including HttpClient timeouts (which surface as
                ' TaskCanceledException, a subclass), are all reported as a timeout.
                Return Err("timeout", "SELRODEX Business did not answer in time. Check the internet connection and try again.")
            Catch ex As HttpRequestException
                Return Err("offline", "Could not reach SELRODEX Business: " & ex.Message)
            Catch ex As Exception
                Return Err("failed", ex.Message)
            End Try
        End Function

#Region "Errors"

        ''' <summary>
        ''' Every error reply has the same two-field shape, error and message, serialised without
        ''' indentation.
        ''' </summary>
        Private Function Err(code As String, message As String) As String
            Return New JObject(
                New JProperty("error", code),
                New JProperty("message", message)).ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>
        ''' Carries signed_in False as well as an error code, so a status call and a failed business
        ''' call give the assistant the same shape to act on.
        ''' </summary>
        Private Function NotSignedIn() As String
            Return New JObject(
                New JProperty("signed_in", False),
                New JProperty("error", "not_signed_in"),
                New JProperty("message", "The user is not signed in to SELRODEX Business."),
                New JProperty("next", "Tell the user in one short sentence that they need to sign in to SELRODEX Business (or create an account), then call selrodex_business_sign_in to open the sign-in window for them.")
            ).ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>Run fn on the UI thread of owner, or on a new STA thread
        ''' with no owner window when there is no usable owner.</summary>
        Private Function OnUi(Of T)(owner As Control, fn As Func(Of IWin32Window, T)) As T
            ' A usable owner exists, is not disposed and has a window handle. Invoke blocks until
            ' fn finishes on the owner's UI thread and passes an exception from fn back to the
            ' caller; off the UI thread no marshalling is needed.
            If owner IsNot Nothing AndAlso Not owner.IsDisposed AndAlso owner.IsHandleCreated Then
                Return If(owner.InvokeRequired, CType(owner.Invoke(fn, owner), T), fn(owner))
            End If
            Dim result As T = Nothing
            Dim fault As Exception = Nothing
            ' Without a usable owner, WinForms dialogs still need a single-threaded apartment, so
            ' fn runs on a fresh STA thread with a Nothing owner window.
            Dim th As New Thread(Sub()
                                     Try
                                         EnsureVisualStyles()
                                         result = fn(Nothing)
                                     Catch ex As Exception
                                         ' The exception is captured here and rethrown on the
                                         ' calling thread after Join, so callers see dialog
                                         ' failures as ordinary exceptions.
                                         fault = ex
                                     End Try
                                 End Sub)
            th.SetApartmentState(ApartmentState.STA)
            ' A background thread does not keep the process alive if the app exits while a dialog
            ' is open. Join still blocks the caller until the dialog closes.
            th.IsBackground = True
            th.Start()
            th.Join()
            If fault IsNot Nothing Then Throw fault
            Return result
        End Function

        Private _stylesOn As Integer
        Private Sub EnsureVisualStyles()
            ' Interlocked.Exchange lets exactly one caller through, even when two STA threads
            ' start at once. The flag stays set if enabling fails, so enabling is never retried.
            If Interlocked.Exchange(_stylesOn, 1) <> 0 Then Return
            Try
                Application.EnableVisualStyles()
            Catch
            End Try
        End Sub

#End Region

#Region "Args"

        ''' <summary>
        ''' JSON numbers go through Double and CInt, which rounds half to even: 2.5 gives 2 and 3.5
        ''' gives 4. Strings are parsed with the invariant culture, allowing surrounding spaces and
        ''' a sign. A null token or unparseable text returns the fallback. A number outside Integer
        ''' range makes CInt throw OverflowException, which RunAsync reports as "failed".
        ''' </summary>
        Private Function IntArg(args As JObject, key As String, fallback As Integer) As Integer
            Dim t = args(key)
            If t Is Nothing Then Return fallback
            If t.Type = JTokenType.Integer OrElse t.Type = JTokenType.Float Then
                Return CInt(t.Value(Of Double)())
            End If
            Dim n As Integer
            If Integer.TryParse(t.ToString().Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
            Return fallback
        End Function

        ''' <summary>
        ''' JSON booleans are used as they are. Any other text is handed to ImportFields.TryBool,
        ''' and text it does not accept gives the fallback.
        ''' </summary>
        Private Function BoolArg(args As JObject, key As String, fallback As Boolean) As Boolean
            Dim t = args(key)
            If t Is Nothing OrElse t.Type = JTokenType.Null Then Return fallback
            If t.Type = JTokenType.Boolean Then Return t.Value(Of Boolean)()
            Dim b As Boolean
            Return If(ImportFields.TryBool(t.ToString(), b), b, fallback)
        End Function

        ''' <summary>
        ''' Missing, null and blank values all come back as Nothing, so callers can write
        ''' If(ArgText(...), default). Non-string tokens come back as their JSON text.
        ''' </summary>
        Private Function ArgText(args As JObject, key As String) As String
            Dim t = args(key)
            If t Is Nothing OrElse t.Type = JTokenType.Null Then Return Nothing
            Dim s = t.ToString().Trim()
            Return If(s.Length = 0, Nothing, s)
        End Function

        ''' <summary>One record as a JSON object: id, name and the non-blank
        ''' key/value pairs.</summary>
        Private Function Rec(publicId As String, name As String, ParamArray pairs As String()) As JObject
            Dim o As New JObject(New JProperty("public_id", publicId), New JProperty("name", name))
            For i = 0 To pairs.Length - 2 Step 2
                If Not String.IsNullOrWhiteSpace(pairs(i + 1)) Then o(pairs(i)) = pairs(i + 1)
            Next
            Return o
        End Function

#End Region

#Region "Sign-in"

        ''' <summary>The client, after the ReadyAsync hook. Throws
        ''' NotSignedInException when a signed-in person is required and there
        ''' is none.</summary>
        Private Async Function ClientAsync(Optional requireSignIn As Boolean = True) As Task(Of SelrodexBusinessClient)
            ' The hook is copied once and any failure from it is swallowed, so a broken hook
            ' cannot stop a tool. The client is then read from the bridge either way.
            Dim ready = ReadyAsync
            If ready IsNot Nothing Then
                Try
                    Await ready()
                Catch
                End Try
            End If
            Dim client = SelrodexBusinessIntegrationBridge.GetClient()
            ' Callers that pass requireSignIn False get Nothing or an unauthenticated client back
            ' and build their own reply. Everyone else gets NotSignedInException, which RunAsync
            ' turns into the not-signed-in reply.
            If requireSignIn AndAlso (client Is Nothing OrElse Not client.IsAuthenticated) Then
                Throw New NotSignedInException()
            End If
            Return client
        End Function

        ''' <summary>The account, the plan and what the plan allows, with record
        ''' counts when importing is allowed.</summary>
        Private Async Function StatusAsync() As Task(Of String)
            Dim client = Await ClientAsync(requireSignIn:=False)
            ' A missing sign-in is a normal status answer here, not an error path.
            If client Is Nothing OrElse Not client.IsAuthenticated Then Return NotSignedIn()

            Dim result As New JObject(New JProperty("signed_in", True))
            Dim acc = client.State.Account
            If acc IsNot Nothing Then
                result("email") = acc.Email
                If Not String.IsNullOrWhiteSpace(acc.DisplayName) Then result("name") = acc.DisplayName
                If Not String.IsNullOrWhiteSpace(acc.OrgName) Then result("organisation") = acc.OrgName
            End If

            ' The tier stays "free" when the balance call fails or returns an empty tier. A failed
            ' lookup therefore reports can_import False, adds plan_note with the reason and skips
            ' the counts.
            Dim tier As String = "free"
            Try
                Dim bal = Await client.Ai.GetBalanceAsync()
                tier = If(String.IsNullOrEmpty(bal.PlanTier), "free", bal.PlanTier)
                result("ai_tokens") = bal.Balance
            Catch ex As Exception
                result("plan_note") = "Could not read the plan: " & ex.Message
            End Try
            result("plan") = tier

            ' Importing needs a paid plan; equipment needs Business Plus.
            result("can_import") = (tier <> "free")
            result("can_import_equipment") = (tier = "business_plus")

            ' The lists are fetched one after another, and each result is reduced to its length. A
            ' list that fails only drops its own key through Count. Equipment is counted only on
            ' business_plus, matching can_import_equipment.
            If tier <> "free" Then
                Dim counts As New JObject()
                Await Count(counts, "clients", Async Function() (Await client.Clients.ListAsync(False)).Count)
                Await Count(counts, "suppliers", Async Function() (Await client.Inventory.ListSuppliersAsync(False)).Count)
                Await Count(counts, "stock", Async Function() (Await client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True, False, False)).Count)
                Await Count(counts, "products", Async Function() (Await client.Products.ListAsync(False, Nothing)).Count)
                If tier = "business_plus" Then Await Count(counts, "equipment", Async Function() (Await client.Equipment.ListAsync(Nothing, Nothing, False)).Count)
                result("counts") = counts
            Else
                result("next") = "Importing needs a SELRODEX Business plan (https://business-portal.example/pricing). Equipment needs Business Plus."
            End If

            Return result.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>Ask the host app to open its sign-in window on the UI thread
        ''' and report whether the person is signed in afterwards.</summary>
        Private Async Function SignInAsync(owner As Control) As Task(Of String)
            ' An already authenticated client short-circuits, so the window is never opened twice,
            ' and the reply names the account email when the state has one.
            Dim client = Await ClientAsync(requireSignIn:=False)
            If client IsNot Nothing AndAlso client.IsAuthenticated Then
                Return New JObject(
                    New JProperty("signed_in", True),
                    New JProperty("message", "Already signed in" & If(client.State.Account Is Nothing, ".", " as " & client.State.Account.Email & "."))
                ).ToString(Newtonsoft.Json.Formatting.None)
            End If
            Dim open = SignInPrompt
            If open Is Nothing Then
                Return Err("no_sign_in_window", "This app cannot open the SELRODEX Business sign-in window. Ask the user to sign in from the Account button in Commander or the Design Suite.")
            End If
            ' The host's window is shown through OnUi and blocks until it closes. Its Boolean
            ' alone is not trusted: the bridge client is read again and must also be authenticated
            ' before the reply says signed in.
            Dim signedIn As Boolean = OnUi(owner, Function(win) open(win))
            client = SelrodexBusinessIntegrationBridge.GetClient()
            If signedIn AndAlso client IsNot Nothing AndAlso client.IsAuthenticated Then
                Return New JObject(
                    New JProperty("signed_in", True),
                    New JProperty("message", "Signed in" & If(client.State.Account Is Nothing, ".", " as " & client.State.Account.Email & ".")),
                    New JProperty("next", "Carry on with what the user asked.")
                ).ToString(Newtonsoft.Json.Formatting.None)
            End If
            Return New JObject(
                New JProperty("signed_in", False),
                New JProperty("message", "The sign-in window was closed without signing in."),
                New JProperty("next", "Tell the user nothing was imported, and that they can ask again once they are signed in.")
            ).ToString(Newtonsoft.Json.Formatting.None)
        End Function

#End Region

#Region "Listing"

        ''' <summary>Store one count; a count that cannot be read is left out.</summary>
        Private Async Function Count(counts As JObject, key As String, fn As Func(Of Task(Of Integer))) As Task
            ' Used by StatusAsync, where each count is awaited in turn. A failing list call leaves
            ' its key out instead of failing the whole status reply.
            Try
                counts(key) = Await fn()
            Catch
            End Try
        End Function

        ''' <summary>
        ''' Fetches the whole list for the kind from the server, then filters and trims it locally.
        ''' An unrecognised kind is rejected before any sign-in check or network call.
        ''' </summary>
        Private Async Function ListAsync(args As JObject) As Task(Of String)
            Dim kind = ImportFields.FindKind(ArgText(args, "kind"))
            If kind Is Nothing Then Return Err("bad_kind", "kind must be client, supplier, stock, equipment or product.")
            Dim client = Await ClientAsync()
            ' The query is lowercased once here; each record is lowercased at comparison time, so
            ' matching ignores case.
            Dim query As String = If(ArgText(args, "query"), "").ToLowerInvariant()
            ' The limit defaults to 50 and is clamped to the range 1 to 200: a limit of 0 shows 1
            ' record and a limit of 500 shows 200.
            Dim shownCap = Math.Max(1, Math.Min(200, IntArg(args, "limit", 50)))

            Dim matches As New List(Of JObject)
            Select Case kind.Name
                Case "client"
                    For Each c In Await client.Clients.ListAsync(False)
                        matches.Add(Rec(c.PublicId, c.DisplayName, "contact", c.ContactName, "email", c.Email, "phone", c.Phone, "city", c.AddressCity))
                    Next
                Case "supplier"
                    For Each s In Await client.Inventory.ListSuppliersAsync(False)
                        matches.Add(Rec(s.PublicId, s.Name, "contact", s.ContactName, "email", s.Email, "phone", s.Phone, "website", s.Website))
                    Next
                Case "stock"
                    For Each m In Await client.Inventory.ListItemsAsync(Nothing, Nothing, Nothing, Nothing, True, False, False)
                        ' Thickness and quantity use the invariant "0.##" format: at most two
                        ' decimals and no trailing zeros, so 12.50 becomes "12.5" and 3 becomes
                        ' "3". A missing thickness is left out by Rec.
                        matches.Add(Rec(m.PublicId, m.Name, "sku", m.Sku, "type", m.ItemType, "material", m.MaterialTypeName, "thickness_mm", If(m.ThicknessMm.HasValue, m.ThicknessMm.Value.ToString("0.##", CultureInfo.InvariantCulture), Nothing), "qty", m.QtyOnHand.ToString("0.##", CultureInfo.InvariantCulture), "supplier", m.SupplierName))
                    Next
                Case "equipment"
                    For Each e In Await client.Equipment.ListAsync(Nothing, Nothing, False)
                        matches.Add(Rec(e.PublicId, e.Name, "type", e.Category, "make", e.Make, "model", e.Model, "serial", e.SerialNumber))
                    Next
                Case "product"
                    For Each p In Await client.Products.ListAsync(False, Nothing)
                        ' Prices are stored in cents and shown with two decimals: 1999 becomes
                        ' "19.99". A product with no price gets no price field.
                        matches.Add(Rec(p.PublicId, p.Name, "sku", p.Sku, "category", p.Category,
                            "price", If(p.SellPriceCents.HasValue, (CDec(p.SellPriceCents.Value) / 100D).ToString("0.00", CultureInfo.InvariantCulture), Nothing), "material", p.MaterialTypeName))
                    Next
            End Select

            ' The query is matched against the whole compact JSON text of each record. That text
            ' includes property names, so a query such as "email" matches every record that has an
            ' email. "total" counts the matches before the limit is applied.
            If query.Length > 0 Then matches = matches.Where(Function(r) r.ToString(Newtonsoft.Json.Formatting.None).ToLowerInvariant().Contains(query)).ToList()
            Return New JObject(
                New JProperty("kind", kind.Name),
                New JProperty("total", matches.Count),
                New JProperty("shown", Math.Min(shownCap, matches.Count)),
                New JProperty("records", New JArray(matches.Take(shownCap)))
            ).ToString(Newtonsoft.Json.Formatting.None)
        End Function

#End Region

#Region "Picking and reading files"

        ''' <summary>Let the user pick a file. Nothing is read here; the reply
        ''' gives the path and says how to read it.</summary>
        Private Function PickFile(args As JObject, owner As Control) As String
            ' When the override is set, its path is used as is: no dialog opens and the title
            ' argument is ignored.
            Dim pick = PickFileOverride
            Dim filePath As String
            If pick IsNot Nothing Then
                filePath = pick()
            Else
                ' The title argument is optional and falls back to a fixed prompt.
                Dim title As String = If(ArgText(args, "title"), "Choose the file to bring into SELRODEX Business")
                filePath = OnUi(owner, Function(w As IWin32Window) As String
                                           Using dlg As New OpenFileDialog
                                               dlg.Title = title
                                               ' PDFs are selectable here even though read_table
                                               ' refuses them. The reply below tells the assistant
                                               ' how to handle one.
                                               dlg.Filter = "Spreadsheets, CSV, contacts, PDF|*.xlsx;*.xlsm;*.xls;*.csv;*.tsv;*.txt;*.vcf;*.pdf|All files|*.*"
                                               dlg.CheckFileExists = True
                                               dlg.Multiselect = False

                                               ' With no owner window, a tiny invisible topmost form owns the dialog.
                                               Dim keepIn As Form = Nothing
                                               If w Is Nothing Then keepIn = New Form With {
                                                   .TopMost = True, .ShowInTaskbar = False,
                                                   .StartPosition = FormStartPosition.CenterScreen,
                                                   .Size = New Drawing.Size(1, 1), .Opacity = 0}
                                               ' Finally disposes the hidden owner form whether the
                                               ' dialog returns or throws. Using then disposes the
                                               ' dialog itself.
                                               Try
                                                   If keepIn IsNot Nothing Then keepIn.Show()
                                                   ' Cancel or close gives Nothing, which is handled
                                                   ' below as a cancelled pick.
                                                   Return If(dlg.ShowDialog(If(w, keepIn)) = DialogResult.OK, dlg.FileName, Nothing)
                                               Finally
                                                   If keepIn IsNot Nothing Then keepIn.Dispose()
                                               End Try
                                           End Using
                                       End Function)
            End If

            ' A Nothing or empty path, from a cancelled dialog or an override that returns
            ' nothing, is reported as cancelled, not as an error.
            If String.IsNullOrEmpty(filePath) Then
                Return New JObject(New JProperty("cancelled", True),
                                   New JProperty("message", "The user closed the file picker without choosing a file.")).ToString(Newtonsoft.Json.Formatting.None)
            End If
            Dim result As New JObject(New JProperty("path", filePath),
                                      New JProperty("name", Path.GetFileName(filePath)))
            ' The size is best effort: a file that cannot be inspected only loses size_bytes.
            Try
                result("size_bytes") = New FileInfo(filePath).Length
            Catch
            End Try
            ' The extension is compared in lowercase, so ".PDF" is also steered away from
            ' read_table.
            result("next") = If(Path.GetExtension(filePath).ToLowerInvariant() = ".pdf",
                                "A PDF cannot be read by selrodex_read_table. If you can see the file's contents, read the rows from it and pass them to selrodex_business_stage_import as rows; otherwise ask the user to attach it to the chat.",
                                "Read it with selrodex_read_table.")
            Return result.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>What is in the file: the sheets, every column with what it
        ''' holds, and the first data rows.</summary>
        Private Function ReadTable(args As JObject) As String
            ' Runs on a thread-pool thread from RunAsync and only reads the file; nothing is
            ' staged here.
            Dim filePath = ArgText(args, "path")
            If filePath Is Nothing Then Return Err("bad_arguments", "path is required.")
            ' PDFs are refused by extension before any read is tried.
            If Path.GetExtension(filePath).ToLowerInvariant() = ".pdf" Then Return Err("pdf", "selrodex_read_table reads spreadsheets, CSV and contact files, not PDFs. Read the PDF's rows yourself and pass them to selrodex_business_stage_import as rows.")

            ' Failures from reading the file or from PickSheet, such as the missing-sheet
            ' InvalidDataException, reach RunAsync's catch-all and come back as "failed" with
            ' their message.
            Dim wb = ImportTableReader.Read(filePath)
            Dim sheet = PickSheet(wb, ArgText(args, "sheet"))
            Dim header = sheet.HeaderRow
            ' The default is the sheet's detected header plus one, so with no header_row argument
            ' the header is unchanged. Passing 3 selects row index 2. The value is written back to
            ' the sheet, so Headers() and the sheets list below both reflect the choice.
            header = IntArg(args, "header_row", header + 1) - 1   ' one-based in, zero-based in the sheet
            sheet.HeaderRow = header

            ' The number of preview rows defaults to 8 and is clamped to the range 1 to 25.
            Dim sample As Integer = Math.Max(1, Math.Min(25, IntArg(args, "sample_rows", 8)))

            Dim result As New JObject(
                New JProperty("path", filePath),
                New JProperty("format", wb.Format),
                New JProperty("sheets", New JArray(wb.Sheets.Select(Function(s) CType(New JObject(
                    New JProperty("name", s.Name),
                    New JProperty("rows", s.Rows.Count),
                    New JProperty("columns", s.ColumnCount),
                    New JProperty("header_row", s.HeaderRow + 1)), JToken)).ToArray())),
                New JProperty("sheet", sheet.Name),
                New JProperty("header_row", header + 1))

            ' Up to five rows above the header are shown, which lets the assistant see titles or
            ' notes and judge whether the header row is right.
            If header > 0 Then
                result("above_header") = New JArray(Enumerable.Range(0, Math.Min(header, 5)).Select(Function(r) Joined(sheet.Rows(r))).ToArray())
            End If

            ' Rows below the header with at least one filled cell count as data.
            Dim headers = sheet.Headers()
            Dim first = header + 1
            ' These are zero-based row indexes. Math.Max keeps the range count from going negative
            ' when the header is the last row. Example: header at index 0, rows 1 to 10, and row 4
            ' fully blank gives 9 data rows.
            Dim dataIdx As List(Of Integer) = Enumerable.Range(first, Math.Max(0, sheet.Rows.Count - first)).Where(Function(r) sheet.Rows(r).Any(Function(v) Not String.IsNullOrWhiteSpace(v))).ToList()
            result("data_rows") = dataIdx.Count

            Dim cols As New JArray()
            For c = 0 To sheet.ColumnCount - 1
                Dim col As Integer = c
                ' Only trimmed, non-empty cells from data rows are kept, so "filled" counts real
                ' values per column.
                Dim vals = dataIdx.Select(Function(r) sheet.Cell(r, col).Trim()).Where(Function(v) v.Length > 0).ToList()
                ' A column is skipped only when it has neither a value nor a heading. A headed but
                ' empty column is still listed, with filled 0.
                If vals.Count = 0 AndAlso (c >= headers.Count OrElse headers(c).Length = 0) Then Continue For
                cols.Add(New JObject(
                    New JProperty("column", ImportTableReader.ColumnLetter(c)),
                    New JProperty("heading", If(c < headers.Count, headers(c), "")),
                    New JProperty("filled", vals.Count),
                    New JProperty("samples", New JArray(vals.Distinct().Take(5).Select(Function(v) Shorten(v, 40)).ToArray()))))
            Next
            result("columns") = cols
            ' Row numbers in the reply are one-based, to match header_row and what the user sees
            ' in the spreadsheet.
            result("first_rows") = New JArray(dataIdx.Take(sample).Select(Function(r) CType(New JObject(
                New JProperty("row", r + 1),
                New JProperty("cells", Joined(sheet.Rows(r)))), JToken)).ToArray())
            result("next") = "Work out which column is which field, then call selrodex_business_stage_import with path, sheet, header_row and mapping (column heading or letter -> field). Do not copy the rows out yourself."
            Return result.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>
        ''' A given sheet name is matched ignoring case, and a miss lists every sheet name in the
        ''' error. Without a name, the sheet with the most rows is used; ties go to the earliest
        ''' sheet because OrderByDescending keeps the original order. A workbook with no sheets
        ''' makes First throw.
        ''' </summary>
        Private Function PickSheet(wb As ImportWorkbook, name As String) As ImportSheet
            If name IsNot Nothing Then
                Dim found = wb.Sheets.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New InvalidDataException("There is no sheet called '" & name & "'. Sheets: " & String.Join(", ", wb.Sheets.Select(Function(x) x.Name)) & ".")
                Return found
            End If
            Return wb.Sheets.OrderByDescending(Function(s) s.Rows.Count).First()
        End Function

        Private Function Joined(row As String()) As String
            ' Nothing cells count as empty and each cell is trimmed. Trailing spaces and pipes are
            ' then removed, so empty cells at the end disappear: "a","b","","" becomes "a | b".
            ' The result is capped at 300 characters.
            Return Shorten(String.Join(" | ", row.Select(Function(c) If(c, "").Trim())).TrimEnd(" "c, "|"c), 300)
        End Function

        Private Function Shorten(s As String, n As Integer) As String
            If s.Length <= n Then Return s
            ' Longer text keeps n minus 3 characters plus "...", so the result is exactly n long:
            ' a 45-character value with n = 40 becomes 37 characters and "...".
            Return s.Substring(0, n - 3) & "..."
        End Function

#End Region

#Region "Stage"

        ''' <summary>Load what the account already holds for the kind, then stage
        ''' the rows against it.</summary>
        Private Async Function StageAsync(args As JObject) As Task(Of String)
            ' The kind is checked and sign-in is required before anything is loaded. The account's
            ' existing records come over the network first, then the CPU-bound matching runs on
            ' the thread pool with them.
            Dim kind = ImportFields.FindKind(ArgText(args, "kind"))
            If kind Is Nothing Then Return Err("bad_kind", "kind must be client, supplier, stock, equipment or product.")
            Dim client = Await ClientAsync()
            Dim existing = Await ExistingData.LoadAsync(client, kind.Name)
            Return Await Task.Run(Function() StageWork(args, kind, existing))
        End Function

        ''' <summary>Build the import and hold it for the commit. Either a mapped
        ''' file (path + mapping) or rows the assistant passes itself. Local, no
        ''' network.</summary>
        Private Function StageWork(args As JObject, kind As ImportKindDef, existing As ExistingData) As String
            Dim defaults = ToStringMap(TryCast(args("defaults"), JObject))
            Dim notes As List(Of String) = Nothing
            Dim rows As List(Of StagedRow)
            Dim import As New StagedImport With {.Kind = kind}
            ' Any value other than "overwrite", in any case and including a missing value, becomes
            ' fill_blanks.
            Dim mode = If(ArgText(args, "match_mode"), "fill_blanks").ToLowerInvariant()
            import.MatchMode = If(mode = "overwrite", "overwrite", "fill_blanks")

            Dim rowsArr = TryCast(args("rows"), JArray)
            Dim filePath = ArgText(args, "path")
            ' A non-empty rows array wins over path when both are given. An empty array falls
            ' through to the file branch.
            If rowsArr IsNot Nothing AndAlso rowsArr.Count > 0 Then
                Dim provided As New List(Of Dictionary(Of String, String))
                ' Entries in rows that are not JSON objects are dropped without notice, so
                ' RowsRead counts only the objects.
                For Each r As JObject In rowsArr.OfType(Of JObject)()
                    provided.Add(ToStringMap(r))
                Next
                ' The cap is checked after conversion: 2001 objects return too_many_rows and
                ' nothing is staged. The file branch has no row cap in this method.
                If provided.Count > 2000 Then Return Err("too_many_rows", "Pass at most 2000 rows at a time; split the list.")
                rows = ImportStaging.StageFromRows(kind, provided, defaults, existing, notes)
                import.SourceName = If(ArgText(args, "source_name"), "rows from the chat")
                import.RowsRead = provided.Count
            ElseIf filePath IsNot Nothing Then
                Dim wb = ImportTableReader.Read(filePath)
                Dim sheet = PickSheet(wb, ArgText(args, "sheet"))
                ' header_row uses the same one-based convention and the same default as ReadTable.
                ' Here it is not written back to the sheet.
                Dim header = IntArg(args, "header_row", sheet.HeaderRow + 1) - 1
                Dim mapping = ToStringMap(TryCast(args("mapping"), JObject))
                If mapping.Count = 0 Then Return Err("bad_arguments", "mapping is required with path: column heading (or letter) -> field name. Read the file with selrodex_read_table first.")
                ' Unmapped columns are kept in the notes unless the caller passes False.
                Dim keepNotes = BoolArg(args, "keep_unmapped_in_notes", True)
                ' StageFromSheet fills read and skipped by reference; they become RowsRead and
                ' RowsSkipped in the summary.
                Dim read As Integer = 0, skipped As Integer = 0
                rows = ImportStaging.StageFromSheet(kind, sheet, header, mapping, defaults, keepNotes, existing, notes, read, skipped)
                import.SourcePath = filePath
                ' The sheet name is added only for workbooks with more than one sheet, giving
                ' something like "stock.xlsx (Sheet2)".
                import.SourceName = If(ArgText(args, "source_name"), Path.GetFileName(filePath) & If(wb.Sheets.Count > 1, " (" & sheet.Name & ")", ""))
                import.RowsRead = read
                import.RowsSkipped = skipped
            Else
                Return Err("bad_arguments", "Give either path (+ mapping) for a file, or rows for a list you read yourself.")
            End If

            import.Rows = rows
            import.Notes = notes
            ' The id is "imp-" plus eight hex digits from a new GUID. UndoAsync relies on the
            ' "imp-" prefix to tell these local ids from server import ids.
            import.Id = "imp-" & Guid.NewGuid().ToString("N").Substring(0, 8)
            ' The new import is stored and the oldest by CreatedAt are dropped so that at most 20
            ' remain. ToList takes a snapshot first, so the dictionary is not changed while it is
            ' being enumerated. A commit with an evicted id returns unknown_import.
            SyncLock _stagedLock
                _staged(import.Id) = import
                If _staged.Count > 20 Then
                    For Each old In _staged.Values.OrderBy(Function(i) i.CreatedAt).Take(_staged.Count - 20).ToList()
                        _staged.Remove(old.Id)
                    Next
                End If
            End SyncLock
            Return StageSummary(import).ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>
        ''' Rows with a Ref are reported by name under new_suppliers and left out of every status
        ''' count. An Update or Check row for which ChangedFields returns nothing under the match
        ''' mode is counted under "same", not "update" or "check".
        ''' </summary>
        Private Function StageSummary(import As StagedImport) As JObject
            Dim rows = import.Rows
            Dim resolved = rows.Where(Function(r) r.Ref Is Nothing).ToList()
            Dim countOf = Function(s As StagedStatus) resolved.AsEnumerable().Count(Function(r) r.Status = s)
            Dim changed = Function(r As StagedRow) ImportStaging.ChangedFields(import.Kind, r, import.MatchMode).Count > 0
            Dim summary = New JObject(
                New JProperty("import_id", import.Id),
                New JProperty("kind", import.Kind.Name),
                New JProperty("source", import.SourceName),
                New JProperty("rows_read", import.RowsRead),
                New JProperty("rows_skipped", import.RowsSkipped),
                New JProperty("new", countOf(StagedStatus.[New])),
                New JProperty("update", resolved.AsEnumerable().Count(Function(r) r.Status = StagedStatus.Update AndAlso changed(r))),
                New JProperty("check", resolved.AsEnumerable().Count(Function(r) r.Status = StagedStatus.Check AndAlso changed(r))),
                New JProperty("same", countOf(StagedStatus.Same) + resolved.AsEnumerable().Count(Function(r) (r.Status = StagedStatus.Update OrElse r.Status = StagedStatus.Check) AndAlso Not changed(r))),
                New JProperty("duplicate_in_file", countOf(StagedStatus.Duplicate)),
                New JProperty("problem", countOf(StagedStatus.Problem)),
                New JProperty("match_mode", import.MatchMode))
            Dim newSuppliers = rows.Where(Function(r) r.Ref IsNot Nothing).ToList()
            If newSuppliers.Count > 0 Then summary("new_suppliers") = New JArray(newSuppliers.Select(Function(r) r.Name))
            If import.Notes.Count > 0 Then summary("notes") = New JArray(import.Notes)
            ' The sample holds the first 10 New or Update rows, unchanged updates included.
            ' needs_a_look holds up to 15 rows that are problems, checks or in-file duplicates, or
            ' whose notes contain "not ".
            summary("sample") = New JArray(resolved.Where(Function(r) r.Status = StagedStatus.[New] OrElse r.Status = StagedStatus.Update).Take(10).Select(Function(r) RowJson(import, r)))
            Dim needsALook = resolved.Where(Function(r) r.Status = StagedStatus.Problem OrElse r.Status = StagedStatus.Check OrElse r.Status = StagedStatus.Duplicate OrElse r.Notes.Any(Function(n) n.Contains("not "))).Take(15).ToList()
            If needsALook.Count > 0 Then summary("needs_a_look") = New JArray(needsALook.Select(Function(r) RowJson(import, r)))
            summary("next") = "Tell the user briefly what will happen (counts, anything odd), then call selrodex_business_commit_import with this import_id. A preview window opens for them to check and confirm; nothing is written until they click Import there. To fix the mapping, call selrodex_business_stage_import again."
            Return summary
        End Function

        Private Function RowJson(import As StagedImport, r As StagedRow) As JObject
            ' A row whose Kind names a known kind is described with that kind's fields; otherwise
            ' the import's kind is used.
            Dim d = If(ImportFields.FindKind(r.Kind), import.Kind)
            Dim o As New JObject(
                New JProperty("row", r.SourceRow),
                New JProperty("status", r.Status.ToString().ToLowerInvariant()),
                New JProperty("name", r.Name))
            ' What the row would bring to the account.
            Dim brings = ImportStaging.Describe(d, r, import.MatchMode)
            If brings.Length > 0 Then o("brings") = brings
            If r.Notes.Count > 0 Then o("note") = String.Join("; ", r.Notes)
            Return o
        End Function

        ''' <summary>
        ''' Keys are compared ignoring case, so a later key that differs only in case replaces an
        ''' earlier one. JSON nulls are skipped. Strings are kept as they are; other tokens become
        ''' compact JSON with outer quotes trimmed, so 12.5 becomes "12.5", true becomes "true" and
        ''' a nested object becomes its JSON text.
        ''' </summary>
        Private Function ToStringMap(o As JObject) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If o Is Nothing Then Return d
            For Each p In o.Properties()
                If p.Value Is Nothing OrElse p.Value.Type = JTokenType.Null Then Continue For
                d(p.Name) = If(p.Value.Type = JTokenType.String, p.Value.ToString(),
                               p.Value.ToString(Newtonsoft.Json.Formatting.None).Trim(""""c))
            Next
            Return d
        End Function

#End Region

#Region "Commit and undo"

        ''' <summary>Open the preview window for a staged import and write it
        ''' only when the user clicks Import there.</summary>
        Private Async Function CommitAsync(args As JObject, owner As Control) As Task(Of String)
            ' A missing id, an unknown id and an id dropped by the 20-entry cap all give
            ' unknown_import. An import already written is refused, so the same staging cannot be
            ' written twice.
            Dim importId = ArgText(args, "import_id")
            Dim staged As StagedImport = Nothing
            SyncLock _stagedLock
                If importId IsNot Nothing Then _staged.TryGetValue(importId, staged)
            End SyncLock
            If staged Is Nothing Then Return Err("unknown_import", "No staged import '" & importId & "'. Stage it again with selrodex_business_stage_import.")
            If staged.Committed Then Return Err("already_imported", "This import was already written (server id " & staged.ServerImportId & ").")

            ' Sign-in is checked before the preview opens, so a signed-out user gets the sign-in
            ' reply instead of a window.
            Dim client = Await ClientAsync()
            Dim preview = PreviewOverride
            Dim confirmed As Boolean
            ' The override or the modal preview decides whether to go on. The rows are built from
            ' the staged import after the window closes, so choices made there, such as unticked
            ' rows (counted below as left_out), take effect.
            If preview IsNot Nothing Then
                confirmed = preview(staged)
            Else
                confirmed = OnUi(owner, Function(w As IWin32Window) As Boolean
                                            Using dlg As New frmImportPreview(staged)
                                                Return dlg.ShowDialog(w) = DialogResult.OK
                                            End Using
                                        End Function)
            End If
            If Not confirmed Then
                Return New JObject(
                    New JProperty("imported", False),
                    New JProperty("message", "The user closed the preview without importing. Nothing was written."),
                    New JProperty("next", "Ask what they would like changed, or leave it.")
                ).ToString(Newtonsoft.Json.Formatting.None)
            End If

            Dim unchanged As Integer = 0
            Dim warnings As List(Of String) = Nothing
            ' BuildRequest reports by reference how many rows it dropped as unchanged, and any
            ' local warnings.
            Dim rows = ImportStaging.BuildRequest(staged, unchanged, warnings)
            ' When every row was unticked or unchanged, nothing is sent. The import is not marked
            ' committed, so it can still be committed after restaging.
            If rows.Count = 0 Then
                Return New JObject(
                    New JProperty("imported", False),
                    New JProperty("message", "Nothing was left to import (every row was unticked or already on the account).")
                ).ToString(Newtonsoft.Json.Formatting.None)
            End If

            ' If the server call throws, RunAsync reports the error and Committed stays False. It
            ' is set only after the server accepts the batch.
            Dim batch = Await client.DataImports.CreateAsync(rows, staged.SourceName, Via)
            staged.Committed = True
            staged.ServerImportId = batch.PublicId
            ' The account-changed event is raised before the host is asked to show the affected
            ' records.
            SelrodexBusinessIntegrationBridge.RaiseAccountChanged()
            FollowAlong(staged.Kind.Name, owner)

            Dim leftOut = staged.Rows.AsEnumerable().Count(Function(r) Not r.Include)
            Dim result As New JObject(
                New JProperty("imported", True),
                New JProperty("import_id", batch.PublicId),
                New JProperty("created", batch.CreatedCount),
                New JProperty("updated", batch.UpdatedCount),
                New JProperty("unchanged", unchanged + If(batch.Rows IsNot Nothing, batch.Rows.AsEnumerable().Count(Function(r) r.Action = "same"), 0)),
                New JProperty("left_out", leftOut),
                New JProperty("kinds", JObject.FromObject(If(batch.Kinds, New Dictionary(Of String, Integer)()))))
            ' Server row indexes are zero-based, so Index 0 is labelled "Row 1". Local warnings
            ' come first and the combined list is capped at 20.
            Dim serverWarnings = If(batch.Rows, New List(Of ImportRowResultDto)()).Where(Function(r) r.Warnings IsNot Nothing).SelectMany(Function(r) r.Warnings.Select(Function(w) "Row " & (r.Index + 1) & ": " & w)).ToList()
            Dim allWarnings = warnings.Concat(serverWarnings).Take(20).ToList()
            If allWarnings.Count > 0 Then result("warnings") = New JArray(allWarnings)
            result("undo") = "The whole import can be taken back out with selrodex_business_undo_import (import_id " & batch.PublicId & "). Tell the user that."
            Return result.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>The most recent imports on the account.</summary>
        Private Async Function ImportsAsync(args As JObject) As Task(Of String)
            ' The limit defaults to 10 and is passed to the server without clamping.
            Dim client = Await ClientAsync()
            Dim limit = IntArg(args, "limit", 10)
            Dim batches = Await client.DataImports.ListAsync(limit)
            Return New JObject(New JProperty("imports", New JArray(batches.Select(Function(b) BatchJson(b))))).ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>Take a written import back out, after the user confirms.
        ''' Without an import_id the latest import not yet undone is used.</summary>
        Private Async Function UndoAsync(args As JObject, owner As Control) As Task(Of String)
            Dim client = Await ClientAsync()
            Dim importId = ArgText(args, "import_id")
            ' An "imp-" id is a local staged id and is swapped for the server id recorded at
            ' commit. An id that was never committed, or is no longer held, returns not_imported
            ' without asking the server.
            If importId IsNot Nothing AndAlso importId.StartsWith("imp-", StringComparison.OrdinalIgnoreCase) Then
                Dim staged As StagedImport = Nothing
                SyncLock _stagedLock
                    _staged.TryGetValue(importId, staged)
                End SyncLock
                If staged Is Nothing OrElse Not staged.Committed Then Return Err("not_imported", "That import was never written, so there is nothing to undo.")
                importId = staged.ServerImportId
            End If

            Dim batch As ImportBatchDto
            ' Without an id, only the 10 most recent imports are searched, in the order the server
            ' returns them, for the first one not yet undone.
            If importId Is Nothing Then
                Dim recent = Await client.DataImports.ListAsync(10)
                batch = recent.FirstOrDefault(Function(b) Not b.UndoneAt.HasValue)
                If batch Is Nothing Then Return Err("nothing_to_undo", "There is no import to undo.")
            Else
                batch = Await client.DataImports.GetAsync(importId)
            End If
            ' Checked for both paths, so an explicit id of an already undone import is refused
            ' before the user is asked.
            If batch.UndoneAt.HasValue Then Return Err("already_undone", "That import was already undone.")

            ' The time is shown in local time as day without a leading zero, English month
            ' abbreviation and 24-hour time, using the invariant culture.
            Dim question = "Take back the import of " & DescribeKinds(batch) &
                If(String.IsNullOrEmpty(batch.SourceName), "", " from " & batch.SourceName) &
                " (" & batch.CreatedAt.ToLocalTime().ToString("d MMM HH:mm", CultureInfo.InvariantCulture) & ")?" & vbCrLf & vbCrLf &
                "Records it added are removed (any used since, for example on a job, are archived instead) and the details it changed go back to what they were."
            Dim confirm = ConfirmOverride
            ' The override answers the question when set. Otherwise a Yes/No box defaults to No,
            ' so pressing Enter does not undo. With no owner window, DefaultDesktopOnly shows the
            ' box on the active desktop.
            Dim confirmed = If(confirm IsNot Nothing, confirm(question),
                               OnUi(owner, Function(w As IWin32Window) MessageBox.Show(w, question, "Undo import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2,
                                                                                        If(w Is Nothing, MessageBoxOptions.DefaultDesktopOnly, CType(0, MessageBoxOptions))) = DialogResult.Yes))
            If Not confirmed Then
                Return New JObject(
                    New JProperty("undone", False),
                    New JProperty("message", "The user chose not to undo it.")
                ).ToString(Newtonsoft.Json.Formatting.None)
            End If

            ' The server reverses the import. The host is then shown the kind with the most
            ' records in the batch, when the batch lists any kinds.
            Dim undone = Await client.DataImports.UndoAsync(batch.PublicId)
            SelrodexBusinessIntegrationBridge.RaiseAccountChanged()
            If batch.Kinds IsNot Nothing AndAlso batch.Kinds.Count > 0 Then
                FollowAlong(batch.Kinds.OrderByDescending(Function(kv) kv.Value).First().Key, owner)
            End If

            ' A missing undo summary becomes an empty one, so the reply still has all count
            ' fields.
            Dim summary = If(undone.Undo, New ImportUndoSummaryDto())
            Dim result As New JObject(
                New JProperty("undone", True),
                New JProperty("import_id", undone.PublicId),
                New JProperty("removed", summary.Deleted),
                New JProperty("archived", summary.Archived),
                New JProperty("restored", summary.Restored),
                New JProperty("partly_restored", summary.[Partial]),
                New JProperty("kept_as_edited", summary.Kept))
            ' At most 15 notes from the server are passed on.
            If summary.Notes IsNot Nothing AndAlso summary.Notes.Count > 0 Then result("notes") = New JArray(summary.Notes.Take(15))
            Return result.ToString(Newtonsoft.Json.Formatting.None)
        End Function

        ''' <summary>
        ''' Times are shown in local time as day/month/year. Missing kinds become an empty object,
        ''' and "undone" appears only for imports that were taken back.
        ''' </summary>
        Private Function BatchJson(b As ImportBatchDto) As JObject
            Dim o As New JObject(
                New JProperty("import_id", b.PublicId),
                New JProperty("when", b.CreatedAt.ToLocalTime().ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)),
                New JProperty("source", b.SourceName),
                New JProperty("via", b.Via),
                New JProperty("created", b.CreatedCount),
                New JProperty("updated", b.UpdatedCount),
                New JProperty("kinds", JObject.FromObject(If(b.Kinds, New Dictionary(Of String, Integer)()))))
            If b.UndoneAt.HasValue Then o("undone") = b.UndoneAt.Value.ToLocalTime().ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
            Return o
        End Function

        Private Function DescribeKinds(b As ImportBatchDto) As String
            ' Without per-kind counts the total is used: 4 created and 2 updated gives "6
            ' records".
            If b.Kinds Is Nothing OrElse b.Kinds.Count = 0 Then Return (b.CreatedCount + b.UpdatedCount) & " records"
            ' Each kind is described with its label for a count of 1 and its plural otherwise, and
            ' the parts are joined with "and". A key ImportFields does not know is shown as it
            ' stands.
            Return String.Join(" and ", b.Kinds.Select(Function(kv) As String
                                                           Dim d = ImportFields.FindKind(kv.Key)
                                                           Return kv.Value & " " & If(d Is Nothing, kv.Key, If(kv.Value = 1, d.Label, d.Plural))
                                                       End Function))
        End Function

#End Region

    End Module
End Namespace
