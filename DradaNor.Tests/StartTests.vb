Imports System.Reflection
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
End Class
