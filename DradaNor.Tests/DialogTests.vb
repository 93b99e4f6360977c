' These tests open each dialog where the program or the host opens it and drive it as a user
' would, running everything on the UI thread. A handler given to AnswerNext before the click or
' ShowDialog call acts on the dialog that call opens. Nested AnswerNext calls inside a handler
' answer the dialogs that the first dialog opens in turn. Outcomes are checked on the server or on
' the form's own controls and properties. The client, stock and relief dialogs are built on the
' bridge's client, so Started must run before them.
Imports System.IO
Imports System.Windows.Forms
Imports Selrodex.Business.Client

''' <summary>Each dialog, opened from where the program opens it, does its job against the stand-in.</summary>
Public Class DialogTests
    <Fact>
    Public Sub ChangePasswordFromTheAccountTabChangesIt()
        OnUiThread(
            Sub()
                Dim start = Started()
                Using form = start.Form
                    form.Show()
                    AnswerNext(DialogResult.None,
                        Sub(dlg)
                            Dim change = DirectCast(dlg, DradaNor.frmChangePassword)
                            ' password1 is the current password here; the assertions after the
                            ' form closes expect password2 to work afterwards.
                            change.txtCur.Text = "password1"
                            change.txtNew.Text = "password2"
                            change.txtConfirm.Text = "password2"
                            ' This is set before btnChange is clicked, so the next dialog opened
                            ' from the change is answered OK.
                            AnswerNext(DialogResult.OK)
                            Click(change.btnChange)
                        End Sub)
                    Click(form.cmdChangePassword)
                End Using
                ' A new client with an empty token store signs in with password2, which proves the
                ' server itself took the change.
                Dim again As New SelrodexBusinessClient(StandIn.BaseUri, New Auth.InMemoryTokenStore())
                Task.Run(Function() again.Auth.SignInAsync(start.Email, "password2")).GetAwaiter().GetResult()
                Assert.True(again.IsAuthenticated)
            End Sub)
    End Sub

    ''' <summary>Short and mismatched passwords stop in the dialog; a wrong current one is refused by the server.</summary>
    <Fact>
    Public Sub ChangePasswordRefusesWhatItMust()
        OnUiThread(
            Sub()
                Dim said As New List(Of String)
                Using form = Started().Form
                    form.Show()
                    AnswerNext(DialogResult.None,
                        Sub(dlg)
                            Dim change = DirectCast(dlg, DradaNor.frmChangePassword)
                            ' The attempts are, in order: a five-character new password, a new
                            ' password that differs from its confirmation, and a wrong current
                            ' password.
                            For Each attempt In {({"password1", "short", "short"}), ({"password1", "password2", "password3"}), ({"wrong-one", "password2", "password2"})}
                                change.txtCur.Text = attempt(0)
                                change.txtNew.Text = attempt(1)
                                change.txtConfirm.Text = attempt(2)
                                Click(change.btnChange)
                                ' Each attempt waits for the button to come back and a status to
                                ' show before reading it.
                                Until(Function() change.btnChange.Enabled AndAlso change.lblStatus.Text.Length > 0)
                                said.Add(change.lblStatus.Text)
                            Next
                            change.Close()
                        End Sub)
                    Click(form.cmdChangePassword)
                End Using
                ' The first two messages come from the dialog's own checks.
                Assert.Equal("New password must be at least 8 characters.", said(0))
                Assert.Equal("New password and confirmation do not match.", said(1))
                Assert.NotEqual("", said(2))
                ' The third message comes from the server's refusal, not from a failure to reach
                ' it.
                Assert.DoesNotContain("Could not reach", said(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAddsATax()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Dim taxes As New List(Of String)
                    Dim said As String = Nothing
                    Using form = Profile()
                        AnswerNext(DialogResult.None,
                            Sub(dlg)
                                Dim settings = DirectCast(dlg, DradaNor.frmSettings)
                                ' Add Tax is clicked before the name and rate are filled and
                                ' saved.
                                Click(settings.cmdAddTax)
                                settings.txtTaxName.Text = "GST"
                                settings.numTaxRate.Value = 10
                                Click(settings.cmdTaxSave)
                                ' The list is polled until GST appears, since the save finishes
                                ' after the click returns.
                                Until(Function() Names(settings.lstTaxes).Contains("GST"))
                                taxes.AddRange(Names(settings.lstTaxes))
                                said = settings.lblTaxEditStatus.Text
                                Click(settings.cmdSettingsClose)
                            End Sub)
                        Click(form.cmdSettings)
                    End Using
                    Assert.Equal({"GST"}, taxes)
                    ' The tax list holds only GST, and the edit status reads Saved.
                    Assert.Equal("Saved.", said)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SignNdaFromARequestSignsIt()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Dim nda = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
                    File.WriteAllText(nda, "Mutual NDA")
                    Using buyer = Profile("Buyer", verified:=True)
                        ' The buyer posts the request with an NDA file attached, so that makers
                        ' must sign before seeing it.
                        ProfileTabTests.PostRequest(buyer, "Secret cabinet", nda)
                    End Using
                    Dim shown As String = Nothing
                    Using maker = Profile("Maker", verified:=True)
                        ProfileTabTests.OpenFromBrowse(maker, "Secret cabinet",
                            Sub(detail)
                                ' The panel and its sign button must both be ready before the sign
                                ' dialog is opened.
                                Until(Function() detail.pnlNda.Visible AndAlso detail.cmdSignNda.Enabled)
                                AnswerNext(DialogResult.None,
                                    Sub(dlg)
                                        Dim sign = DirectCast(dlg, DradaNor.frmSignNda)
                                        ' The legal name is filled and the agreement ticked before
                                        ' Sign is clicked.
                                        sign.txtLegal.Text = "Max Maker"
                                        sign.chkAgree.Checked = True
                                        Click(sign.cmdSign)
                                    End Sub)
                                Click(detail.cmdSignNda)
                                ' The title changes once the signature is accepted, and that text
                                ' is what the test keeps.
                                Until(Function() detail.lblNdaTitle.Text = "NDA signed")
                                shown = detail.lblNdaTitle.Text
                            End Sub)
                    End Using
                    Assert.Equal("NDA signed", shown)
                End Using
            End Sub)
    End Sub

    ' Nothing in this program opens the client picker, the stock picker or the AI relief window:
    ' the host opens them on the client that the program's start hands to the bridge.

    <Fact>
    Public Sub ClientPickerCreatesAClientAndAJobThroughTheQuickDialogs()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Dim jobs As New List(Of String)
                    ' The picker is built on the bridge's client, which Started has to provide
                    ' first.
                    Using start = Started().Form, picker As New DradaNor.frmClientPicker(DradaNor.SelrodexBusinessIntegrationBridge.GetClient())
                        AnswerNext(DialogResult.None,
                            Sub(dlg)
                                ' Waiting for the zero-client status means the list has loaded
                                ' before a client is added.
                                Until(Function() picker.lblStatus.Text = "0 client(s).")
                                AnswerNext(DialogResult.None,
                                    Sub(quick)
                                        Dim newClient = DirectCast(quick, DradaNor.frmQuickClient)
                                        newClient.txtName.Text = "Acme"
                                        newClient.txtEmail.Text = "acme@example.test"
                                        Click(newClient.cmdOk)
                                    End Sub)
                                Click(picker.cmdNewClient)
                                ' The new client is selected in the list, and the job is created
                                ' for that selection.
                                Until(Function() picker.lstClients.SelectedItems.Count = 1 AndAlso picker.lstClients.SelectedItems(0).Text = "Acme")
                                AnswerNext(DialogResult.None,
                                    Sub(quick)
                                        Dim newJob = DirectCast(quick, DradaNor.frmQuickJob)
                                        newJob.txtName.Text = "Gate"
                                        ' The rate is typed as plain text.
                                        newJob.txtRate.Text = "95"
                                        Click(newJob.cmdOk)
                                    End Sub)
                                Click(picker.cmdNewJob)
                                Until(Function() Names(picker.lstJobs).Contains("Gate"))
                                jobs.AddRange(Names(picker.lstJobs))
                                ' Cancel closes the picker once the job list has been read.
                                Click(picker.cmdCancel)
                            End Sub)
                        picker.ShowDialog()
                    End Using
                    Assert.Equal({"Gate"}, jobs)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub StockPickerPicksAnItem()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using start = Started().Form
                        Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                        Task.Run(Function() client.Inventory.CreateItemAsync("Birch ply")).GetAwaiter().GetResult()
                        Using picker As New DradaNor.frmStockPicker(client)
                            AnswerNext(DialogResult.None,
                                Sub(dlg)
                                    ' The item is created before the picker opens, and the test
                                    ' waits until the list shows it.
                                    Until(Function() Names(picker.lstItems).Contains("Birch ply"))
                                    SelectRow(picker.lstItems, "Birch ply")
                                    Click(picker.cmdUse)
                                End Sub)
                            ' Use closes the picker with OK, and PickedItem is the selected item.
                            Assert.Equal(DialogResult.OK, picker.ShowDialog())
                            Assert.Equal("Birch ply", picker.PickedItem.Name)
                        End Using
                    End Using
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AiReliefGeneratesImagesAndCarvesTheChosenOne()
        OnUiThread(
            Sub()
                Using Subscribed()
                    Using start = Started().Form, relief As New DradaNor.frmAiRelief(DradaNor.SelrodexBusinessIntegrationBridge.GetClient())
                        AnswerNext(DialogResult.None,
                            Sub(dlg)
                                ' The token balance must have loaded and Generate must be enabled
                                ' before a prompt is sent.
                                Until(Function() relief.lblTokens.Text <> "Tokens: ..." AndAlso relief.cmdGenerateImages.Enabled)
                                relief.txtPrompt.Text = "A leaping salmon"
                                Click(relief.cmdGenerateImages)
                                Until(Function() relief.picResult1.Image IsNot Nothing)
                                ' Clicking the first result chooses it as the image to carve.
                                Click(relief.picResult1)
                                Click(relief.cmdGenerateRelief)
                                Until(Function() Not relief.Visible)
                                ' The close here lets ShowDialog return even if the wait above
                                ' timed out.
                                If relief.Visible Then relief.Close()
                            End Sub)
                        Assert.Equal(DialogResult.OK, relief.ShowDialog())
                        ' ResultDepthPath names a file that exists on disk, and ResultPrompt keeps
                        ' the prompt typed.
                        Assert.True(File.Exists(relief.ResultDepthPath))
                        Assert.Equal("A leaping salmon", relief.ResultPrompt)
                    End Using
                End Using
            End Sub)
    End Sub
End Class
