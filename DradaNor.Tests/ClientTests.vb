' These tests call each area client of SelrodexBusinessClient against the server at BaseUri and
' check the replies and exceptions it maps them to. Most tests start from a new account from
' SignedUpAsync inside a Subscribed scope. Billing_services_answer_unpaid leaves that scope out
' and expects unpaid answers, while Feedback_is_sent_with_its_attachment leaves it out without
' relying on it. Several tests rely on state the server keeps between calls in the same test.
' Examples are a shift open while a run starts, an NDA signed before a quote, and a batch id kept
' for undo.
Imports System.IO
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

''' <summary>Each area client of the library, through SelrodexBusinessClient, against the stand-in server.</summary>
Public Class ClientTests

    <Fact>
    Public Async Function Auth_signs_in_refuses_a_wrong_password_and_resumes_after_a_refresh() As Task
        ' A GUID-based address gives every run a new account, so sign-up never collides with an
        ' earlier run.
        Dim email = $"{Guid.NewGuid():N}@example.test"
        Dim first As New SelrodexBusinessClient(BaseUri, New Auth.InMemoryTokenStore())
        Await first.Auth.SignUpAsync(email, "password1", "Ann")
        ' A second sign-up with the same email must raise EmailAlreadyExistsException.
        Await Assert.ThrowsAsync(Of EmailAlreadyExistsException)(Function() first.Auth.SignUpAsync(email, "password1"))
        ' The x prefix makes this email new, so the only fault left is the five-character
        ' password.
        Await Assert.ThrowsAsync(Of WeakPasswordException)(Function() first.Auth.SignUpAsync("x" & email, "short"))
        ' A second client with its own token store shares no tokens with the first, so its sign-in
        ' is tested on its own.
        Dim other As New SelrodexBusinessClient(BaseUri, New Auth.InMemoryTokenStore())
        Await Assert.ThrowsAsync(Of InvalidCredentialsException)(Function() other.Auth.SignInAsync(email, "wrong-password"))
        Dim account = Await other.Auth.SignInAsync(email, "password1")
        Assert.Equal("Ann", account.DisplayName)
        ' A stale access token gets a 401; the library refreshes once and sends the request again.
        other.State.AccessToken = "stale"
        ' The profile call still returns this account's email after the token was overwritten,
        ' which the refresh and retry make possible.
        Assert.Equal(email, (Await other.Profile.GetAccountAsync()).Email)
        Await other.Auth.SignOutAsync()
        ' After sign-out the client no longer reports itself as authenticated.
        Assert.False(other.IsAuthenticated)
    End Function

    <Fact>
    Public Async Function Unknown_records_map_to_a_404_api_exception() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            ' An id never created makes GetAsync raise SelrodexApiException carrying both the HTTP
            ' status and the server's error code.
            Dim ex = Await Assert.ThrowsAsync(Of SelrodexApiException)(Function() client.Clients.GetAsync("cli_missing"))
            Assert.Equal(404, ex.StatusCode)
            Assert.Equal("not_found", ex.Code)
        End Using
    End Function

    <Fact>
    Public Async Function Clients_archive_and_restore() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            ' The tax ids passed at creation come back on the client as AppliedTaxIds.
            Dim acme = Await client.Clients.CreateAsync("Acme", email:="a@acme.test", taxIds:={"tax_1"})
            Assert.Equal({"tax_1"}, acme.AppliedTaxIds)
            Await client.Clients.ArchiveAsync(acme.PublicId)
            ' An archived client is left out of the default list and appears only with
            ' includeArchived, flagged as archived.
            Assert.Empty(Await client.Clients.ListAsync())
            Assert.True((Await client.Clients.ListAsync(includeArchived:=True)).Single().IsArchived)
            Await client.Clients.RestoreAsync(acme.PublicId)
            Assert.Equal("Acme", (Await client.Clients.ListAsync()).Single().DisplayName)
        End Using
    End Function

    <Fact>
    Public Async Function Jobs_time_and_billing() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim acme = Await client.Clients.CreateAsync("Acme")
            ' The rate is in cents, so 6000 is 60.00 an hour. A due date two days away falls
            ' inside the seven-day window checked next.
            Dim job = Await client.Jobs.CreateAsync("Sign", acme.PublicId, hourlyRateCents:=6000, dueAt:=DateTime.UtcNow.AddDays(2))
            Assert.Equal("Acme", job.ClientDisplayName)
            Assert.Single(Await client.Jobs.ListUpcomingAsync(7))
            Dim started = DateTime.UtcNow.AddHours(-2)
            Dim entry = Await client.TimeEntries.LogManualAsync(job.PublicId, started, started.AddMinutes(30))
            ' Thirty minutes logged gives 30 × 60 = 1800 seconds.
            Assert.Equal(1800, entry.DurationSeconds)
            Dim summary = Await client.Billing.GetSummaryAsync()
            ' Half an hour at 6000 cents an hour is 3000 cents unbilled. The same total shows for
            ' the job and for its one client.
            Assert.Equal(3000, summary.Jobs.Single().UnbilledCents)
            Assert.Equal(3000, summary.Clients.Single().TotalCents)
            Dim timer = Await client.TimeEntries.StartTimerAsync(job.PublicId)
            ' The timer just started is the one reported as active, until it is stopped.
            Assert.Equal(timer.Id, (Await client.TimeEntries.GetActiveAsync()).Id)
            Await client.TimeEntries.StopTimerAsync(timer.Id)
            Assert.Null(Await client.TimeEntries.GetActiveAsync())
            Await client.Jobs.CompleteAsync(job.PublicId)
            Assert.Empty(Await client.Jobs.ListAsync())
            ' A completed job is left out of the default list and appears only with
            ' includeCompleted, with status completed.
            Assert.Equal("completed", (Await client.Jobs.ListAsync(includeCompleted:=True)).Single().Status)
        End Using
    End Function

    <Fact>
    Public Async Function Job_runs_files_and_shifts() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim job = Await client.Jobs.CreateAsync("Panel")
            ' The shift is opened before the run starts, and the run then records that shift's id.
            Dim shift = Await client.Shifts.ClockInAsync()
            Dim run = Await client.JobRuns.StartAsync(job.PublicId, "commander", "panel.nc", 120)
            Assert.Equal(shift.PublicId, run.ShiftPublicId)
            Assert.Equal("completed", (Await client.JobRuns.CompleteAsync(run.PublicId)).Status)
            ' A run that has already completed cannot be aborted, so the server answers with an
            ' API error.
            Await Assert.ThrowsAsync(Of SelrodexApiException)(Function() client.JobRuns.AbortAsync(run.PublicId))
            Assert.NotNull((Await client.Shifts.ClockOutAsync()).EndedAt)
            ' Registering a path on this machine gives a file flagged as a local reference rather
            ' than an upload.
            Dim file = Await client.JobFiles.RegisterLocalAsync(job.PublicId, "C:\cnc\panel.nc", "panel.nc")
            Assert.True(file.IsLocalReference)
            Await client.JobFiles.DeleteAsync(file.PublicId)
            Assert.Empty(Await client.JobFiles.ListAsync(job.PublicId))
        End Using
    End Function

    <Fact>
    Public Async Function Inventory_adjusts_and_counts_stock() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim supplier = Await client.Inventory.CreateSupplierAsync("Timber Co")
            Dim item = Await client.Inventory.CreateItemAsync("Ply 18", sku:="PLY18")
            ' Adjusting by +5 from nothing gives a quantity on hand of 5.
            Assert.Equal(5D, (Await client.Inventory.AdjustQtyAsync(item.PublicId, 5D)).QtyOnHand)
            Dim take = Await client.Inventory.StartStockTakeAsync("Year end")
            Dim entry = take.Entries.Single()
            ' The take expects the 5 on hand and counts 4, so the variance is 4 − 5 = −1.
            Assert.Equal(-1D, CDec((Await client.Inventory.UpdateStockTakeEntryAsync(take.Take.PublicId, entry.EntryId, 4D)).VarianceQty))
            Await client.Inventory.CommitStockTakeAsync(take.Take.PublicId)
            ' Only committing the take writes the counted 4 back to the item.
            Assert.Equal(4D, (Await client.Inventory.GetItemAsync(item.PublicId)).QtyOnHand)
            Assert.Equal("Timber Co", (Await client.Inventory.ListSuppliersAsync()).Single().Name)
        End Using
    End Function

    <Fact>
    Public Async Function Equipment_schedules_and_maintenance() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim router = Await client.Equipment.CreateAsync("Router")
            ' A schedule every 30 days is not overdue on the day it is added. It is counted as one
            ' open schedule on the equipment.
            Dim schedule = Await client.Equipment.AddScheduleAsync(router.PublicId, "Grease", "days", 30)
            Assert.False(schedule.IsOverdue)
            Dim detail = Await client.Equipment.GetAsync(router.PublicId)
            Assert.Equal(1, detail.Equipment.OpenScheduleCount)
            Assert.Equal("Grease", detail.Schedules.Single().TaskName)
        End Using
    End Function

    <Fact>
    Public Async Function Taxes_and_products() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim gst = Await client.Taxes.CreateAsync("GST", 10D, "AU")
            ' Updating keeps the tax's id and returns the new rate of 15.
            Assert.Equal(15D, (Await client.Taxes.UpdateAsync(gst.PublicId, "GST", 15D)).Rate)
            Dim sign = Await client.Products.CreateAsync("Sign", sku:="S1")
            Await client.Products.ArchiveAsync(sign.PublicId)
            ' Archiving the only product empties the default product list.
            Assert.Empty(Await client.Products.ListAsync())
        End Using
    End Function

    <Fact>
    Public Async Function Marketplace_request_nda_quote_and_messages() As Task
        Using Subscribed()
            Dim buyer = Await SignedUpAsync("Buyer")
            Dim maker = Await SignedUpAsync("Maker")
            Dim request = Await buyer.Marketplace.Requests.CreateAsync("Laser cut", "Ten plates", locationCountry:="AU", capabilityTags:={"laser"}, ndaRequired:=True)
            ' The request is tagged laser in lower case and browsed for Laser, and it must still
            ' be found.
            Assert.Contains(Await maker.Marketplace.Requests.BrowseAsync(country:="AU", capabilityTag:="Laser"), Function(q) q.PublicId = request.PublicId)
            ' A quote on a request that needs an NDA is refused until the maker signs.
            Await Assert.ThrowsAsync(Of SelrodexApiException)(Function() maker.Marketplace.Responses.SubmitAsync(request.PublicId, 50000, "AUD", 5, "Can do"))
            Assert.True((Await maker.Marketplace.Ndas.SignAsync(request.PublicId, "Maker Pty Ltd")).CanSubmitQuote)
            Dim quote = Await maker.Marketplace.Responses.SubmitAsync(request.PublicId, 50000, "AUD", 5, "Can do")
            Await buyer.Marketplace.Messages.SendAsync(quote.PublicId, "When?")
            ' The buyer's message shows in the maker's list as not the maker's own.
            Assert.False((Await maker.Marketplace.Messages.ListForResponseAsync(quote.PublicId)).Single().IsMine)
            Dim rival = Await SignedUpAsync("Rival")
            Await rival.Marketplace.Ndas.SignAsync(request.PublicId, "Rival Ltd")
            ' The rival signs and bids too, so that the accept below has another bid to decline.
            Await rival.Marketplace.Responses.SubmitAsync(request.PublicId, 60000, Nothing, 7, "Also")
            Await buyer.Marketplace.Responses.AcceptAsync(quote.PublicId)
            ' Accepting awards the request and declines the other bids.
            Assert.Equal("accepted", (Await maker.Marketplace.Responses.ListMineAsync()).Single().Status)
            Assert.Equal("declined", (Await rival.Marketplace.Responses.ListMineAsync()).Single().Status)
            Assert.Equal("awarded", (Await buyer.Marketplace.Requests.GetAsync(request.PublicId)).Status)
        End Using
    End Function

    <Fact>
    Public Async Function Team_invitation_is_accepted_by_another_account() As Task
        Using Subscribed()
            Dim owner = Await SignedUpAsync("Owner")
            ' The invitation is made out to one address yet accepted by a different account's
            ' token.
            Dim invite = Await owner.Team.InviteAsync("new@example.test", "member")
            Dim joiner = Await SignedUpAsync("Joiner")
            Dim team = Await joiner.Team.AcceptInvitationAsync(invite.Token)
            Assert.Equal(2, team.Members.Count)
            Assert.Equal("member", team.MyRole)
            ' The joiner has the member role, so inviting an admin is refused.
            Await Assert.ThrowsAsync(Of SelrodexApiException)(Function() joiner.Team.InviteAsync("x@example.test", "admin"))
        End Using
    End Function

    <Fact>
    Public Async Function Billing_services_answer_unpaid() As Task
        ' No Subscribed scope here, so the account stays unpaid for every check below.
        Dim client = Await SignedUpAsync()
        Assert.NotEqual("active", (Await client.Subscriptions.GetCurrentAsync()).Status)
        ' Checkout raises StripeNotConfiguredException, since no payment setup is available to
        ' this client.
        Await Assert.ThrowsAsync(Of StripeNotConfiguredException)(Function() client.Subscriptions.StartCheckoutAsync())
        Assert.Equal(0, (Await client.Support.GetCreditsAsync()).BalanceMinutes)
        Assert.Equal(0, (Await client.Ai.GetBalanceAsync()).Balance)
        Dim ex = Await Assert.ThrowsAsync(Of SelrodexApiException)(Function() client.Ai.GenerateImagesAsync("a fox"))
        ' Image generation on an unpaid account is refused with 402.
        Assert.Equal(402, ex.StatusCode)
    End Function

    <Fact>
    Public Async Function Ai_draws_images_and_reliefs_on_a_paid_plan() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim images = Await client.Ai.GenerateImagesAsync("a fox")
            ' The first generated image is fetched by the key image-0 and must be non-empty.
            Assert.True((Await client.Ai.DownloadAsync(images.PublicId, "image-0")).Length > 0)
            ' The relief is made from image 0 of the generated set, and its depth map is
            ' downloaded under the key depth.
            Dim relief = Await client.Ai.GenerateReliefAsync(images.PublicId, 0)
            Dim depth = Await client.Ai.DownloadDepthAsync(relief)
            Assert.Equal("depth", depth.Key)
            Assert.True(depth.Bytes.Length > 0)
        End Using
    End Function

    <Fact>
    Public Async Function Imports_reject_bad_rows_then_create_and_undo() As Task
        Using Subscribed()
            Dim client = Await SignedUpAsync()
            Dim bad = {New ImportRowDto With {.Kind = "client", .Fields = New Dictionary(Of String, Object) From {{"display_name", ""}}}}
            ' An empty display_name makes the whole batch fail, and the error names the field.
            Dim ex = Await Assert.ThrowsAsync(Of ImportInvalidException)(Function() client.DataImports.CreateAsync(bad))
            Assert.Equal("display_name", ex.Errors.Single().Field)
            Dim good = {New ImportRowDto With {.Kind = "client", .Fields = New Dictionary(Of String, Object) From {{"display_name", "Acme"}}},
                        New ImportRowDto With {.Kind = "supplier", .Fields = New Dictionary(Of String, Object) From {{"name", "Timber Co"}}}}
            ' One batch may mix kinds; here a client and a supplier make 2 created.
            Dim batch = Await client.DataImports.CreateAsync(good, "clients.csv", "test")
            Assert.Equal(2, batch.CreatedCount)
            Assert.Single(Await client.Clients.ListAsync())
            ' Undo deletes both records of the batch, supplier included, so 2 are deleted.
            Assert.Equal(2, (Await client.DataImports.UndoAsync(batch.PublicId)).Undo.Deleted)
            Assert.Empty(Await client.Clients.ListAsync())
        End Using
    End Function

    <Fact>
    Public Async Function Feedback_is_sent_with_its_attachment() As Task
        Dim client = Await SignedUpAsync()
        Dim attachment = Path.GetTempFileName()
        File.WriteAllText(attachment, "log line")
        ' The attachment path is passed along with the report, and the reply echoes the message
        ' with status new.
        Dim sent = Await client.Feedback.SubmitAsync("bug", "Crash", "It crashed", "DradaNor", "1.0", "Linux", {attachment})
        Assert.Equal("It crashed", sent.Message)
        Assert.Equal("new", sent.Status)
    End Function
End Class
