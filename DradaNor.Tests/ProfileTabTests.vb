' Drives each tab of the profile window the way a person would, with every test run on the shared
' window thread through OnUiThread. Most tests use a fresh signed-up account from Profile and turn
' on the paid plan with Subscribed for the length of the test. Each test follows the same pattern:
' type into controls, raise handlers with Click or DoubleClick, then poll with Until, using the
' form's status text as the failure message. Any modal window that a click opens must be armed
' beforehand with AnswerNext, because the click does not return until that window closes.
' PostRequest and OpenFromBrowse bundle the two longest of these flows.
Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq
Imports Selrodex.Business.Client

''' <summary>Each tab of the profile window lists, creates and changes data through its own handlers.</summary>
Public Class ProfileTabTests
    ''' <summary>Add, name, Save; then select the new row, rename it, Save.</summary>
    Private Shared Sub CreateAndRename(list As ListView, add As Control, save As Control, name As TextBox, status As Label, first As String, Optional fill As Action = Nothing)
        Click(add)
        name.Text = first
        ' fill runs after the name is typed and before the first Save, so a tab that needs more
        ' than a name can fill in the rest, such as a price for products or an email for
        ' suppliers.
        fill?.Invoke()
        Click(save)
        ' Save finishes after Click returns, so the list is polled. Until gives up after 20
        ' seconds, and the status label's text then becomes the failure message.
        Assert.True(Until(Function() Names(list).Contains(first)), status.Text)
        ' Selecting the new row makes the second Save change that record. The later check that the
        ' first name is gone tells a rename apart from a second record.
        SelectRow(list, first)
        name.Text = first & " 2"
        Click(save)
        Assert.True(Until(Function() Names(list).Contains(first & " 2")), status.Text)
        Assert.DoesNotContain(first, Names(list))
        Assert.Equal("Saved.", status.Text)
    End Sub

    <Fact>
    Public Sub StockTabCreatesAndRenames()
        OnUiThread(
            Sub()
                ' Subscribed turns the paid plan on until it is disposed. The nested Using blocks
                ' dispose the window first and then drop the plan.
                Using Subscribed()
                    ' Profile signs up a new account under a unique email and shows its window, so
                    ' each test works in an organization of its own.
                    Using form = Profile()
                        Open(form, form.tabStock)
                        CreateAndRename(form.lstStock, form.cmdAddStock, form.cmdStockSave, form.txtStockName, form.lblStockEditStatus, "Birch ply")
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ProductsTabCreatesAndRenames()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabProducts)
                        CreateAndRename(form.lstProducts, form.cmdAddProduct, form.cmdProductSave, form.txtProductName, form.lblProductEditStatus, "Sign", Sub() form.txtProductPrice.Text = "12.50")
                        ' Where the dot groups thousands, it is still a decimal point before the cents.
                        Dim culture = Globalization.CultureInfo.CurrentCulture
                        ' The culture is switched only around the Click. The handler has to read
                        ' and parse both boxes before Click returns, because the Finally puts the
                        ' old culture back straight after, while the save may still be running.
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                        Try
                            form.txtProductPrice.Text = "14.50"
                            form.txtProductCost.Text = "1.250"
                            Click(form.cmdProductSave)
                        Finally
                            Threading.Thread.CurrentThread.CurrentCulture = culture
                        End Try
                        ' Waiting for Save to be enabled again is how the test knows the second
                        ' save has finished before it reads the row.
                        Assert.True(Until(Function() form.cmdProductSave.Enabled))
                        ' The test takes the first row as the one product it made, and its Tag
                        ' carries the ProductDto behind that row.
                        Dim saved = DirectCast(form.lstProducts.Items(0).Tag, Models.ProductDto)
                        ' Worked numbers under de-DE: "14.50" has two digits after the dot, so it
                        ' reads as 14.50 and gives 1450 cents. "1.250" has three, so the dot
                        ' groups thousands and it reads as 1250.00, giving 125000 cents.
                        Assert.Equal({1450L, 125000L}, {CLng(saved.SellPriceCents), CLng(saved.CostCents)})
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SuppliersTabCreatesAndRenames()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabSuppliersList)
                        CreateAndRename(form.lstSuppliers, form.cmdAddSupplier, form.cmdSupplierSave, form.txtSupName, form.lblSupplierEditStatus, "Timber Co", Sub() form.txtSupEmail.Text = "sales@timber.test")
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub EquipmentTabCreatesAndRenames()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabEquipment)
                        CreateAndRename(form.lstEquipment, form.cmdAddEquipment, form.cmdEquipmentSave, form.txtEqName, form.lblEquipmentEditStatus, "Router")
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub JobsTabCreatesAndRenames()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabJobs)
                        ' Completed jobs must stay listed. Otherwise the row leaves the list once
                        ' Complete is clicked, and the check for "Completed" could never pass.
                        form.chkJobsShowCompleted.Checked = True
                        CreateAndRename(form.lstJobs, form.cmdAddJob, form.cmdJobSave, form.txtJobName, form.lblJobEditStatus, "Gate")
                        ' A new job is open: Complete is offered; completed, only Reopen; reopened, Complete again.
                        Dim shows = Function(status As String) form.lstJobs.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "Gate 2" AndAlso i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(s) s.Text = status))
                        SelectRow(form.lstJobs, "Gate 2")
                        Assert.True(form.cmdJobComplete.Visible AndAlso shows("Active"))
                        Click(form.cmdJobComplete)
                        ' The buttons swap only after the server answers, so the swap is polled
                        ' rather than checked at once.
                        Assert.True(Until(Function() shows("Completed") AndAlso form.cmdJobReopen.Visible AndAlso Not form.cmdJobComplete.Visible), form.lblStatus.Text)
                        Click(form.cmdJobReopen)
                        Assert.True(Until(Function() shows("Active") AndAlso form.cmdJobComplete.Visible), form.lblStatus.Text)
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub JobsTabDownloadsEachOfTwoFilesOfOneNameAndSize()
        OnUiThread(
            Sub()
                Using Subscribed()
                    ' Started goes through the program's own start, so the window works on the
                    ' bridge's client fetched next, and data made with that client shows up in the
                    ' window.
                    Using form = Started().Form
                        Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                        ' Task.Run keeps the client's awaits off this window thread, which
                        ' GetResult blocks. Run on this thread, those awaits would wait for a
                        ' thread that is itself waiting.
                        Task.Run(Function() client.Jobs.CreateAsync("Gate")).GetAwaiter().GetResult()
                        Dim request = Task.Run(Function() client.Marketplace.Requests.CreateAsync("Gate", "Steel")).Result
                        ' Unlike Profile, Started returns the window without showing it.
                        form.Show()
                        Open(form, form.tabJobs)
                        Assert.True(Until(Function() Names(form.lstJobs).Contains("Gate")))
                        ' Both uploads are named gate.dxf and are five ASCII bytes each, so only
                        ' their content tells them apart. Each download must write the file it was
                        ' asked for.
                        For Each content In {"rev A", "rev B"}
                            Dim file = Task.Run(Function() client.Marketplace.Files.UploadForRequestAsync(request.PublicId, New IO.MemoryStream(Text.Encoding.ASCII.GetBytes(content)), "gate.dxf", "text/plain", "drawing")).Result
                            ' The stand-in links no request to a job, so the row is listed here.
                            form.lstJobFiles.Items.Add(New ListViewItem(content) With {.Tag = file})
                            SelectRow(form.lstJobFiles, content)
                            Click(form.cmdJobFileDownload)
                            Assert.True(Until(Function() form.lblStatus.Text.StartsWith("Saved to ")), form.lblStatus.Text)
                            ' The saved path follows the "Saved to " prefix in the status label.
                            ' Reading that file back proves this download got its own content and
                            ' not the earlier file of the same name and size.
                            Assert.Equal(content, IO.File.ReadAllText(form.lblStatus.Text.Substring("Saved to ".Length)))
                        Next
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ClientsTabCreatesRenamesAndArchives()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabClients)
                        Click(form.cmdAddClient)
                        form.txtClientName.Text = "Acme"
                        form.txtClientEmail.Text = "acme@example.test"
                        Click(form.cmdClientSave)
                        ' The failure message joins the status text with the listed names, so a
                        ' failed wait shows what the list held at that moment.
                        Assert.True(Until(Function() Names(form.lstClients).Contains("Acme")), form.lblStatus.Text & "|" & String.Join(",", Names(form.lstClients)))

                        SelectRow(form.lstClients, "Acme")
                        form.txtClientName.Text = "Acme Pty"
                        Click(form.cmdClientSave)
                        Assert.True(Until(Function() Names(form.lstClients).Contains("Acme Pty")), form.lblClientEditStatus.Text)

                        SelectRow(form.lstClients, "Acme Pty")
                        ' Click runs the handler synchronously, so the confirmation box opens
                        ' inside it. The answer must be armed first; its timer then ticks in the
                        ' box's own message loop and presses Yes.
                        AnswerNext(DialogResult.Yes)
                        Click(form.cmdClientArchive)
                        Assert.True(Until(Function() form.lblClientEditStatus.Text = "Archived."), form.lblClientEditStatus.Text)
                        Assert.DoesNotContain("Acme Pty", Names(form.lstClients))
                    End Using
                End Using
            End Sub)
    End Sub

    ''' <summary>Without a plan, a Business tab and a Business Plus tab show their upgrade card, and the import tools say a plan is needed.</summary>
    <Fact>
    Public Sub WithoutAPlanThePaidAreasShowTheirGate()
        ' There is no Subscribed block here, so the paid plan stays off for the whole test.
        OnUiThread(
            Sub()
                Using form = Started().Form
                    form.Show()
                    ' Each pair is a tab and the heading its upgrade card should show.
                    ' Controls.Find with True searches every nested control for the one named
                    ' lblKicker.
                    For Each gated In {(form.tabClients, "BUSINESS PLAN REQUIRED"), (form.tabEquipment, "BUSINESS PLUS REQUIRED")}
                        Open(form, gated.Item1)
                        Assert.True(Until(Function() gated.Item1.Controls.Find("lblKicker", True).Any(Function(k) k.Visible AndAlso k.Text = gated.Item2)), form.lblStatus.Text)
                    Next
                    ' The same plan gate holds outside the tabs: asked to stage one client row,
                    ' the import tool replies with the business_plan_required error.
                    Dim reply = BusinessImportTests.Run("selrodex_business_stage_import", JObject.Parse("{kind:'client', rows:[{display_name:'Acme'}]}"), form)
                    Assert.Equal("business_plan_required", reply.Value(Of String)("error"))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AccountTabResendsTheVerificationAndSeesItDone()
        OnUiThread(
            Sub()
                Using form = Profile()
                    ' Profile leaves the account unverified by default, so there is a verification
                    ' to resend. The button is clicked without switching tabs.
                    Click(form.cmdResendVerify)
                    Assert.True(Until(Function() form.lblVerifyStatus.Text.StartsWith("Verification email sent")), form.lblVerifyStatus.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub TeamTabInvitesAMember()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using form = Profile()
                        Open(form, form.tabTeam)
                        form.txtInviteEmail.Text = "new.member@example.test"
                        Click(form.cmdInviteSend)
                        ' The invited address may appear in any column, so every sub-item of every
                        ' row is searched.
                        Assert.True(Until(Function() form.lstTeam.Items.Cast(Of ListViewItem)().Any(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(s) s.Text = "new.member@example.test"))), form.lblTeamEditStatus.Text)
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub FeedbackTabSendsTheReport()
        OnUiThread(
            Sub()
                ' This test runs without Subscribed, so sending feedback works with the paid plan
                ' off.
                Using form = Profile()
                    Open(form, form.tabFeedback)
                    form.txtFeedbackSubject.Text = "Crash on save"
                    form.txtFeedbackMessage.Text = "It closes when I save."
                    Click(form.cmdFeedbackSubmit)
                    Assert.True(Until(Function() form.lblFeedbackStatus.Text.StartsWith("Sent!")), form.lblFeedbackStatus.Text)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Posts a request from the Get Quotes tab through the posting dialog and its terms, with the
    ''' NDA document that its file picker would have chosen.
    ''' </summary>
    Friend Shared Sub PostRequest(form As DradaNor.frmSelrodexProfile, title As String, Optional nda As String = Nothing, Optional currency As String = "AUD")
        Open(form, form.tabGetQuotes)
        ' Set inside the posting dialog's fill, and read only after that dialog has closed.
        Dim postsTwice As Boolean
        ' Armed before the Post Request click, which shows the posting dialog modally and does not
        ' return until it closes. DialogResult.None leaves closing to the dialog itself once it
        ' has posted.
        AnswerNext(DialogResult.None,
            Sub(dlg)
                Dim post = DirectCast(dlg, DradaNor.frmPostQuoteRequest)
                post.txtTitle.Text = title
                post.txtDesc.Text = "Solid oak, 1800 x 900."
                post.txtRegion.Text = "Brisbane" : post.txtState.Text = "QLD" : post.txtPostcode.Text = "4000"
                post.cmbAddressType.SelectedIndex = 0 : post.cmbForklift.SelectedIndex = 1
                post.txtCurrency.Text = currency
                If nda IsNot Nothing Then
                    post.chkNdaRequired.Checked = True
                    ' The private _ndaFile field is written through reflection in place of the
                    ' file picker's choice.
                    GetType(DradaNor.frmPostQuoteRequest).GetField("_ndaFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(post, nda)
                End If
                ' Armed from inside the posting dialog, this call's list of known forms already
                ' holds that dialog. The next new modal window, the terms, is therefore the one
                ' answered: its first checkbox is ticked, then OK.
                AnswerNext(DialogResult.OK, Sub(terms) terms.Controls.OfType(Of CheckBox)().First().Checked = True)
                Click(post.cmdPost)
                ' Read straight after the click, while the terms are still being fetched. Post
                ' must already be disabled by then, or a second click could post twice.
                postsTwice = post.cmdPost.Enabled
            End Sub)
        Click(form.cmdPostRequest)
        Assert.False(postsTwice, "Post stayed enabled while the terms were fetched.")
        Assert.True(Until(Function() Names(form.lstRequests).Contains(title)), form.lblStatus.Text)
    End Sub

    ''' <summary>
    ''' Posts a request that requires an NDA, then edits it from its window, which the host opens
    ''' for one's own request (the tab's rows open the web portal): the edit needs no NDA file.
    ''' </summary>
    <Fact>
    Public Sub GetQuotesTabPostsARequestThatItsWindowEdits()
        OnUiThread(
            Sub()
                ' A temp file with a unique name serves as the NDA document, so separate runs
                ' never share one.
                Dim nda = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
                IO.File.WriteAllText(nda, "Mutual NDA")
                Using form = Profile(verified:=True)
                    PostRequest(form, "Oak table", nda)
                    ' The window's private _client is read through reflection so the detail window
                    ' works on the same signed-in session.
                    Dim client = CType(GetType(DradaNor.frmSelrodexProfile).GetField("_client", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form), SelrodexBusinessClient)
                    ' The row's Tag holds the request id. Single also fails if the title is listed
                    ' more than once.
                    Dim id = CStr(form.lstRequests.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Oak table").Tag)
                    Using detail As New DradaNor.frmQuoteRequestDetail(client, id)
                        ' Armed before ShowDialog, this fill runs once the detail window is up and
                        ' its modal loop is pumping timers.
                        AnswerNext(DialogResult.None,
                            Sub(dlg)
                                ' Waits for Edit to be shown after the window has loaded the
                                ' request.
                                Until(Function() detail.cmdEditRequest.Visible)
                                ' A nested answer for the edit dialog that the Edit click opens
                                ' modally. No NDA file is set on this dialog.
                                AnswerNext(DialogResult.None,
                                    Sub(edit)
                                        Dim post = DirectCast(edit, DradaNor.frmPostQuoteRequest)
                                        post.txtTitle.Text = "Oak table, oiled"
                                        Click(post.cmdPost)
                                        Until(Function() Not post.Visible)
                                        ' Closing the dialog if it is still open lets the modal
                                        ' Edit click return, so the flow reaches its checks.
                                        If post.Visible Then post.Close()
                                    End Sub)
                                Click(detail.cmdEditRequest)
                                ' The detail title changing shows that the edit was saved and the
                                ' window reloaded it.
                                Until(Function() detail.lblTitle.Text = "Oak table, oiled")
                                detail.Close()
                            End Sub)
                        ' ShowDialog blocks until the fill above closes the window; only then does
                        ' the assertion run.
                        detail.ShowDialog()
                        Assert.Equal("Oak table, oiled", detail.lblTitle.Text)
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AccountTabOpensAnUpcomingJobSelectedOnTheJobsTab()
        OnUiThread(
            Sub()
                Using Subscribed()
                    ' Started signs up a session and sets the program's API base. Its window is
                    ' disposed at once, and only the session is kept.
                    Started().Form.Dispose()
                    Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                    ' Due two days ahead, the job should appear in the next window as its one job
                    ' notification.
                    Task.Run(Function() client.Jobs.CreateAsync("Gate", dueAt:=DateTime.UtcNow.AddDays(2))).GetAwaiter().GetResult()
                    ' The new window is made after the job exists, so it loads the notification
                    ' when it opens.
                    Using form = DradaNor.My.Application.CreateProfileWindow()
                        form.Show()
                        Assert.True(Until(Function() form.lstJobNotifications.Items.Count = 1))
                        form.lstJobNotifications.Items(0).Selected = True
                        ' OnLinkClicked is protected, so it is invoked through reflection with the
                        ' link's first Link, which raises LinkClicked as a click would.
                        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.lnkGotoJobs, {New LinkLabelLinkClickedEventArgs(form.lnkGotoJobs.Links(0))})
                        ' The link must switch to the Jobs tab and select that same job there.
                        Assert.True(Until(Function() form.lstJobs.SelectedItems.Count = 1 AndAlso form.lstJobs.SelectedItems(0).Text = "Gate"), form.lblStatus.Text)
                        Assert.Same(form.tabJobs, form.tabs.SelectedTab)
                    End Using
                End Using
            End Sub)
    End Sub

    ''' <summary>Opens another organization's request from the Browse tab, as a double-click on its row does, and works in its window until it is closed.</summary>
    Friend Shared Sub OpenFromBrowse(maker As DradaNor.frmSelrodexProfile, title As String, work As Action(Of DradaNor.frmQuoteRequestDetail))
        ' The Browse list is polled until the posted title appears.
        Open(maker, maker.tabBrowse)
        Assert.True(Until(Function() Names(maker.lstBrowse).Contains(title)), maker.lblStatus.Text)
        SelectRow(maker.lstBrowse, title)
        ' Armed before the double-click, which opens the request window modally. work runs inside
        ' that window, which is then closed so DoubleClick returns.
        AnswerNext(DialogResult.None,
            Sub(dlg)
                work(DirectCast(dlg, DradaNor.frmQuoteRequestDetail))
                dlg.Close()
            End Sub)
        DoubleClick(maker.lstBrowse)
    End Sub

    <Fact>
    Public Sub BrowseTabOpensAnotherOrgsRequestAndMyBidsListsTheBid()
        OnUiThread(
            Sub()
                Using Subscribed()
                    ' Buyer and maker are separate verified sign-ups, so the maker sees the
                    ' buyer's request as another organization's.
                    Using buyer = Profile("Buyer", verified:=True)
                        ' The buyer's window is disposed before the maker's opens; the request is
                        ' read back by the maker's own window.
                        PostRequest(buyer, "Walnut desk", currency:="NZD")
                    End Using
                    Using maker = Profile("Maker", verified:=True)
                        OpenFromBrowse(maker, "Walnut desk",
                            Sub(detail)
                                detail.txtBidAmount.Text = "450"
                                detail.txtBidLeadTime.Text = "10"
                                Click(detail.cmdSubmitBid)
                                ' DataChanged turning True is taken as the bid having been saved.
                                Until(Function() detail.DataChanged)
                            End Sub)
                        Open(maker, maker.tabMyBids)
                        Assert.True(Until(Function() maker.lstMyBids.Items.Count = 1), maker.lblStatus.Text)
                        ' The bid is sent without a currency and takes the request's.
                        Assert.Equal("450.00 NZD", maker.lstMyBids.Items(0).SubItems(1).Text)
                    End Using
                End Using
            End Sub)
    End Sub
End Class
