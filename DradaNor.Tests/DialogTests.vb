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
                            change.txtCur.Text = "password1"
                            change.txtNew.Text = "password2"
                            change.txtConfirm.Text = "password2"
                            AnswerNext(DialogResult.OK)
                            Click(change.btnChange)
                        End Sub)
                    Click(form.cmdChangePassword)
                End Using
                Dim again As New SelrodexBusinessClient(StandIn.BaseUri, New Auth.InMemoryTokenStore())
                Task.Run(Function() again.Auth.SignInAsync(start.Email, "password2")).GetAwaiter().GetResult()
                Assert.True(again.IsAuthenticated)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAddsATax()
        OnUiThread(
            Sub()
                Dim taxes As New List(Of String)
                Using form = Profile()
                    AnswerNext(DialogResult.None,
                        Sub(dlg)
                            Dim settings = DirectCast(dlg, DradaNor.frmSettings)
                            Click(settings.cmdAddTax)
                            settings.txtTaxName.Text = "GST"
                            settings.numTaxRate.Value = 10
                            Click(settings.cmdTaxSave)
                            Until(Function() Names(settings.lstTaxes).Contains("GST"))
                            taxes.AddRange(Names(settings.lstTaxes))
                            Click(settings.cmdSettingsClose)
                        End Sub)
                    Click(form.cmdSettings)
                End Using
                Assert.Equal({"GST"}, taxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub SignNdaFromARequestSignsIt()
        OnUiThread(
            Sub()
                Dim nda = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
                File.WriteAllText(nda, "Mutual NDA")
                Using buyer = Profile("Buyer", verified:=True)
                    ProfileTabTests.PostRequest(buyer, "Secret cabinet", nda)
                End Using
                Dim shown As String = Nothing
                Using maker = Profile("Maker", verified:=True)
                    ProfileTabTests.OpenFromBrowse(maker, "Secret cabinet",
                        Sub(detail)
                            Until(Function() detail.cmdSignNda.Enabled)
                            AnswerNext(DialogResult.None,
                                Sub(dlg)
                                    Dim sign = DirectCast(dlg, DradaNor.frmSignNda)
                                    sign.txtLegal.Text = "Max Maker"
                                    sign.chkAgree.Checked = True
                                    Click(sign.cmdSign)
                                End Sub)
                            Click(detail.cmdSignNda)
                            Until(Function() detail.lblNdaTitle.Text = "NDA signed")
                            shown = detail.lblNdaTitle.Text
                        End Sub)
                End Using
                Assert.Equal("NDA signed", shown)
            End Sub)
    End Sub
End Class
