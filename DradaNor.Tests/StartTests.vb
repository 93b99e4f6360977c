' Checks how the program's own start gets a session. Started signs up an account, and
' CreateProfileWindow then opens the profile window on that session. After a sign-out, the next
' start must sign in again through the host window. Both tests run on the shared window thread
' through OnUiThread.
Imports System.Reflection
Imports System.Windows.Forms
Imports Selrodex.Business.Client

Public Class StartTests
    <Fact>
    Public Sub TheStartOpensTheProfileWindowOnTheResumedSession()
        OnUiThread(
            Sub()
                Dim start = Started()

                Dim client = CType(GetType(DradaNor.frmSelrodexProfile).GetField("_client", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(start.Form), SelrodexBusinessClient)
                Assert.True(client.IsAuthenticated)
                Assert.Same(client, DradaNor.SelrodexBusinessIntegrationBridge.GetClient())
                Assert.Equal(start.Email, client.State.Account.Email)
            End Sub)
    End Sub

    <Fact>
    Public Sub AfterSigningOutTheStartSignsInThroughTheHostWindow()
        OnUiThread(
            Sub()
                Dim start = Started()
                Using form = start.Form
                    form.Show()
                    ' The Yes answer is armed first because the sign-out confirmation is modal and
                    ' opens inside Click.
                    AnswerNext(DialogResult.Yes)
                    Click(form.cmdSignOut)
                    Assert.True(Until(Function() form.IsDisposed OrElse Not form.Visible))
                End Using

                ' With no session left, CreateProfileWindow shows the sign-in window modally, and
                ' this fill signs in as the earlier account.
                AnswerNext(DialogResult.None,
                    Sub(dlg)
                        Dim signIn = DirectCast(dlg, DradaNor.HostSignIn)
                        signIn.txtEmail.Text = start.Email
                        signIn.txtPassword.Text = "password1"
                        Click(signIn.cmdSignIn)
                    End Sub)
                Using again = DradaNor.My.Application.CreateProfileWindow()
                    Dim client = DradaNor.SelrodexBusinessIntegrationBridge.GetClient()
                    Assert.True(client.IsAuthenticated)
                    Assert.Equal(start.Email, client.State.Account.Email)
                End Using
            End Sub)
    End Sub
End Class
