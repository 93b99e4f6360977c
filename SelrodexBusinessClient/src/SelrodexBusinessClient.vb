' Builds and owns one set of endpoint clients around a single ApiClient and a single AuthState.
' The constructor creates the AuthState first and passes it to the ApiClient. It then gives that
' ApiClient to every endpoint client, and also gives the AuthState and token store to AuthClient.
' As a result, all of them read the same authentication state and share one ApiClient.
' IsAuthenticated reads that shared state. Disposing releases the ApiClient, after which the child
' clients still hold references to the disposed instance.
Imports Selrodex.Business.Client.Auth
Imports Selrodex.Business.Client.Clients
Imports Selrodex.Business.Client.Subscriptions

''' <summary>
''' Top-level facade: one instance per application. Holds auth state + child clients.
''' </summary>
Public Class SelrodexBusinessClient
    Implements IDisposable

    ''' <summary>
    ''' Created once in the constructor and shared by reference with the ApiClient and AuthClient;
    ''' being read-only, it is never replaced afterwards.
    ''' </summary>
    Public ReadOnly Property State As AuthState
    Public ReadOnly Property Auth As AuthClient
    Public ReadOnly Property Subscriptions As SubscriptionsClient
    Public ReadOnly Property Clients As ClientsClient
    ''' <summary>
    ''' Written with full Global paths rather than through Imports. Like every property here, it is
    ''' set once in the constructor through its underscore-prefixed backing field.
    ''' </summary>
    Public ReadOnly Property Jobs As Global.Selrodex.Business.Client.Jobs.JobsClient
    Public ReadOnly Property JobFiles As Global.Selrodex.Business.Client.Jobs.JobFilesClient
    Public ReadOnly Property JobRuns As Global.Selrodex.Business.Client.Jobs.JobRunsClient
    Public ReadOnly Property TimeEntries As Global.Selrodex.Business.Client.TimeEntries.TimeEntriesClient
    Public ReadOnly Property Billing As Global.Selrodex.Business.Client.Billing.BillingClient
    Public ReadOnly Property Marketplace As Global.Selrodex.Business.Client.Marketplace.MarketplaceClient
    Public ReadOnly Property Profile As Global.Selrodex.Business.Client.Me_.MeClient
    Public ReadOnly Property Inventory As Global.Selrodex.Business.Client.Inventory.InventoryClient
    Public ReadOnly Property Equipment As Global.Selrodex.Business.Client.Equipment.EquipmentClient
    Public ReadOnly Property Team As Global.Selrodex.Business.Client.Team.TeamClient
    Public ReadOnly Property Shifts As Global.Selrodex.Business.Client.Shifts.ShiftsClient
    Public ReadOnly Property Support As Global.Selrodex.Business.Client.Support.SupportClient
    Public ReadOnly Property Taxes As Global.Selrodex.Business.Client.Taxes.TaxesClient
    Public ReadOnly Property Feedback As Global.Selrodex.Business.Client.Feedback.FeedbackClient
    Public ReadOnly Property Ai As Global.Selrodex.Business.Client.Ai.AiClient
    Public ReadOnly Property Products As Global.Selrodex.Business.Client.Products.ProductsClient
    Public ReadOnly Property DataImports As Global.Selrodex.Business.Client.DataImports.DataImportsClient

    ' -----------------------------------------------------------------
    ' Shared ApiClient. Disposed on facade dispose.
    ' -----------------------------------------------------------------
    Private ReadOnly _api As ApiClient
    ''' <summary>
    ''' Guards Dispose so repeat calls do not dispose the ApiClient a second time.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Convenience overload that stores tokens through DpapiTokenStore; use the other overload to
    ''' supply a different ITokenStore.
    ''' </summary>
    Public Sub New(apiBase As Uri)
        Me.New(apiBase, New DpapiTokenStore())
    End Sub

    Public Sub New(apiBase As Uri, tokenStore As ITokenStore)
        ' Both arguments are checked before anything is built, so a failed check leaves no
        ' ApiClient behind to dispose.
        If apiBase Is Nothing Then Throw New ArgumentNullException(NameOf(apiBase))
        If tokenStore Is Nothing Then Throw New ArgumentNullException(NameOf(tokenStore))

        ' Order matters: State must exist before the ApiClient and AuthClient receive it, and _api
        ' must exist before any endpoint client is given it. Assigning the backing field directly
        ' is how a VB read-only auto property is set.
        _State = New AuthState()
        _api = New ApiClient(apiBase, _State)
        ' AuthClient alone receives the token store and the state; every other child receives only
        ' the ApiClient.
        _Auth = New AuthClient(_api, _State, tokenStore)
        _Subscriptions = New SubscriptionsClient(_api)
        _Clients = New ClientsClient(_api)
        _Jobs = New Global.Selrodex.Business.Client.Jobs.JobsClient(_api)
        _JobFiles = New Global.Selrodex.Business.Client.Jobs.JobFilesClient(_api)
        _JobRuns = New Global.Selrodex.Business.Client.Jobs.JobRunsClient(_api)
        _TimeEntries = New Global.Selrodex.Business.Client.TimeEntries.TimeEntriesClient(_api)
        _Billing = New Global.Selrodex.Business.Client.Billing.BillingClient(_api)
        _Marketplace = New Global.Selrodex.Business.Client.Marketplace.MarketplaceClient(_api)
        _Profile = New Global.Selrodex.Business.Client.Me_.MeClient(_api)
        _Inventory = New Global.Selrodex.Business.Client.Inventory.InventoryClient(_api)
        _Equipment = New Global.Selrodex.Business.Client.Equipment.EquipmentClient(_api)
        _Team = New Global.Selrodex.Business.Client.Team.TeamClient(_api)
        _Shifts = New Global.Selrodex.Business.Client.Shifts.ShiftsClient(_api)
        _Support = New Global.Selrodex.Business.Client.Support.SupportClient(_api)
        _Taxes = New Global.Selrodex.Business.Client.Taxes.TaxesClient(_api)
        _Feedback = New Global.Selrodex.Business.Client.Feedback.FeedbackClient(_api)
        _Ai = New Global.Selrodex.Business.Client.Ai.AiClient(_api)
        _Products = New Global.Selrodex.Business.Client.Products.ProductsClient(_api)
        _DataImports = New Global.Selrodex.Business.Client.DataImports.DataImportsClient(_api)
    End Sub

    Public ReadOnly Property IsAuthenticated As Boolean
        Get
            ' Delegates without caching, so the value always reflects the current shared state.
            Return State.IsAuthenticated
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _disposed Then
            ' Only the ApiClient is released; the token store and child clients are left as they
            ' are.
            _api.Dispose()
            _disposed = True
        End If
        ' Runs on every Dispose call, including repeats after the first.
        GC.SuppressFinalize(Me)
    End Sub

End Class
