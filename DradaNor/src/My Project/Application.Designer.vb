Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

Namespace My

    ' The program's start: one client on the API base setting, handed to the bridge hooks and to
    ' the profile window, which is the main form.
    Partial Friend Class MyApplication

        Private _upcoming As IReadOnlyList(Of JobDto) = New List(Of JobDto)()

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = CreateProfileWindow()
        End Sub

        ''' <summary>
        ''' Builds the client and sets the host hooks. A stored session is resumed; without one the
        ''' host's sign-in window (stubs/Host) is shown before the profile window opens.
        ''' </summary>
        Friend Function CreateProfileWindow() As frmSelrodexProfile
            Dim client As New SelrodexBusinessClient(New Uri(My.Settings.ApiBase))
            SelrodexBusinessIntegrationBridge.Resolver = Function() client
            SelrodexBusinessIntegrationBridge.UpcomingJobsResolver = Function() _upcoming
            SelrodexBusinessIntegrationBridge.UpcomingJobsAttentionCountResolver = Function() _upcoming.Where(Function(j) j.NeedsAttention).Count()
            SelrodexBusinessIntegrationBridge.AccountChangedRaiser =
                Sub()
                    RefreshUpcoming(client)
                    SelrodexBusinessIntegrationBridge.NotifyHostAccountChanged(client, EventArgs.Empty)
                End Sub
            BusinessImport.BusinessImportTools.SignInPrompt = Function(owner) HostSignIn.Show(owner, client)
            Try
                Task.Run(Function() client.Auth.TryResumeAsync()).GetAwaiter().GetResult()
            Catch
                ' A session that cannot be resumed leaves the client signed out.
            End Try
            If Not client.IsAuthenticated Then HostSignIn.Show(Nothing, client)
            RefreshUpcoming(client)
            Return New frmSelrodexProfile(client)
        End Function

        Private Sub RefreshUpcoming(client As SelrodexBusinessClient)
            If Not client.IsAuthenticated Then _upcoming = New List(Of JobDto)() : Return
            Try
                _upcoming = Task.Run(Function() client.Jobs.ListUpcomingAsync()).GetAwaiter().GetResult()
            Catch
                _upcoming = New List(Of JobDto)()
            End Try
        End Sub

    End Class

End Namespace
