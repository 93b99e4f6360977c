Imports System.Net
Imports System.Net.Sockets
Imports Selrodex.Business.Client

''' <summary>One stand-in server for all tests, on a free port of this machine.</summary>
Friend Module StandIn
    Friend ReadOnly Server As SelrodexServer.StandInServer
    Friend ReadOnly BaseUri As Uri

    Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Server = New SelrodexServer.StandInServer(port)
        Server.Start()
        BaseUri = New Uri($"http://127.0.0.1:{port}/")
    End Sub

    ''' <summary>
    ''' The paid plan for one test's work, as an account that has subscribed has it, until the
    ''' result is disposed; the tests run one at a time.
    ''' </summary>
    Friend Function Subscribed() As IDisposable
        Server.Paid = True
        Return New Unsubscribe()
    End Function

    Private Class Unsubscribe
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Paid = False
        End Sub
    End Class

    ''' <summary>A client signed up as a new account of its own organization.</summary>
    Friend Async Function SignedUpAsync(Optional name As String = "Tester") As Task(Of SelrodexBusinessClient)
        Dim client As New SelrodexBusinessClient(BaseUri, New Auth.InMemoryTokenStore())
        Await client.Auth.SignUpAsync($"{Guid.NewGuid():N}@example.test", "password1", name)
        Return client
    End Function

    ''' <summary>A signed-up client whose email is verified, as by the link in its mail.</summary>
    Friend Async Function VerifiedAsync(Optional name As String = "Tester") As Task(Of SelrodexBusinessClient)
        Dim client = Await SignedUpAsync(name)
        Await client.Auth.VerifyEmailAsync(MailedToken(client.State.Account.Email))
        Await client.Auth.GetMeAsync()
        Return client
    End Function

    ''' <summary>The token that the stand-in mailed to an account.</summary>
    Friend Function MailedToken(email As String) As String
        Dim db = CType(GetType(SelrodexServer.StandInServer).GetField("_db", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Server), Newtonsoft.Json.Linq.JObject)
        Return CType(db("accounts"), Newtonsoft.Json.Linq.JArray).Cast(Of Newtonsoft.Json.Linq.JObject)().First(Function(a) a.Value(Of String)("email") = email).Value(Of String)("_verify_token")
    End Function
End Module
