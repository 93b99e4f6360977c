Imports System.Reflection
Imports Selrodex.Business.Client

Public Class StartTests
    <Fact>
    Public Sub TheStartOpensTheProfileWindowOnTheResumedSession()
        OnUiThread(
            Sub()
                DradaNor.My.Settings.ApiBase = StandIn.BaseUri.ToString()
                ' A session signed up before, kept where the program keeps it.
                Dim before As New SelrodexBusinessClient(StandIn.BaseUri)
                Task.Run(Function() before.Auth.SignUpAsync($"{Guid.NewGuid():N}@example.test", "password1")).GetAwaiter().GetResult()

                Dim form = DradaNor.My.Application.CreateProfileWindow()

                Dim client = CType(GetType(DradaNor.frmSelrodexProfile).GetField("_client", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), SelrodexBusinessClient)
                Assert.True(client.IsAuthenticated)
                Assert.Same(client, DradaNor.SelrodexBusinessIntegrationBridge.GetClient())
                Assert.Equal(before.State.Account.Email, client.State.Account.Email)
            End Sub)
    End Sub
End Class
