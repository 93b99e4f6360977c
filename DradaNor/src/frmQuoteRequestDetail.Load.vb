' Fills a quote request's detail form: on load it styles the header, obtains a client if none was
' supplied, then fetches the request, its NDA status, files and bids before running the render
' steps. Busy and status indicators bracket the fetch. Bid files load separately for the active
' bid id and are rendered only if that id is still current.
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Models.Enums

Partial Public Class frmQuoteRequestDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps a bid for a picker list, and ToString returns Display so list controls show the
    ''' summary line.
    ''' </summary>
    Private Class BidPickerItem
        Public ReadOnly PublicId As String
        Public ReadOnly Display As String
        Public Sub New(ByVal b As QuoteResponseDto)
            PublicId = b.PublicId
            ' Uses the organisation name, then the display name, then "(unknown)", treating empty
            ' strings like Nothing.
            Dim orgName As String = _
                If(Not String.IsNullOrEmpty(b.ResponderOrgName), b.ResponderOrgName, _
                   If(Not String.IsNullOrEmpty(b.ResponderDisplayName), b.ResponderDisplayName, "(unknown)"))
            Display = orgName & "   .   " & FormatMoney(b.AmountCents, b.Currency) & "   .   " & PrettyBidStatus(b.Status)
        End Sub
        Public Overrides Function ToString() As String
            Return Display
        End Function
    End Class

    Private Async Sub frmQuoteRequestDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BusinessFormChrome.ApplyChrome(Me, pnlHeader, Nothing)
        If _client Is Nothing Then _client = SelrodexBusinessIntegrationBridge.GetClient()
        Await ReloadAllAsync()
    End Sub

    Private Async Function ReloadAllAsync() As Task
        If _client Is Nothing OrElse String.IsNullOrEmpty(_requestPublicId) Then Return
        SetBusy(True, "Loading request...")
        Try
            _request = Await _client.Marketplace.Requests.GetAsync(_requestPublicId, Nothing)
            ' Each secondary fetch falls back to Nothing or an empty list, so one failing call
            ' does not hide the request; only a request fetch or render failure reaches the outer
            ' Catch.
            Try : _ndaStatus = Await _client.Marketplace.Ndas.GetStatusAsync(_requestPublicId, Nothing) : Catch : _ndaStatus = Nothing : End Try
            Try : _files = Await _client.Marketplace.Files.ListForRequestAsync(_requestPublicId, Nothing) : Catch : _files = New List(Of QuoteFileDto)() : End Try
            Try : _allBids = Await _client.Marketplace.Responses.ListForRequestAsync(_requestPublicId, Nothing) : Catch : _allBids = New List(Of QuoteResponseDto)() : End Try

            ' Takes the first of the user's own bids that is not withdrawn, and is Nothing when
            ' there is none.
            _myBid = _allBids.FirstOrDefault(Function(r) r.IsMine AndAlso r.Status <> "withdrawn")
            _isOwner = (_request IsNot Nothing AndAlso _request.IsMine)

            RenderRequest()
            RenderNda()
            RenderFiles()
            RenderBidSection()
            RenderMessagesTab(True)
            SetStatus("", False)
        Catch ex As Exception
            SetStatus("Load failed: " & ex.Message, True)
        Finally
            SetBusy(False, Nothing)
        End Try
    End Function
    Private Async Sub LoadBidFilesAsync()
        ' Captures the active id before awaiting so the result can be checked against it
        ' afterwards.
        Dim forPublicId As String = _activeBidFilesPublicId
        If String.IsNullOrEmpty(forPublicId) Then Return
        Try
            _bidFiles = Await _client.Marketplace.Files.ListForResponseAsync(forPublicId, Nothing)
        Catch ex As Exception
            _bidFiles = New List(Of QuoteFileDto)()
            SetStatus("Could not load bid files: " & ex.Message, True)
        End Try
        ' When the active id changed during the await, the result is neither marked as loaded nor
        ' rendered.
        If forPublicId = _activeBidFilesPublicId Then
            _bidFilesLoadedFor = forPublicId
            RenderBidFiles()
        End If
    End Sub

End Class
