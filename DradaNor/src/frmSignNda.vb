' Records an NDA signature for a request: the user types a legal name, ticks an agreement box and
' signs, and may open the NDA document in the default browser. The three-argument constructor
' supplies the client, request id and download URL; the parameterless one leaves the client unset,
' so signing fetches one from the bridge. A successful sign closes with OK, and Close or Escape
' closes with Cancel. Enter and Escape call the same handlers the buttons use.
Imports Selrodex.Business.Client

Public Class frmSignNda

    Public Property RequestPublicId As String
    Public Property DownloadUrl As String

    Private _client As SelrodexBusinessClient

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(client As SelrodexBusinessClient, requestPublicId As String, downloadUrl As String)
        InitializeComponent()
        _client = client
        _RequestPublicId = requestPublicId
        _DownloadUrl = downloadUrl
    End Sub

    Private Sub frmSignNda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BusinessFormChrome.ApplyChrome(Me, pnlHeader, lblHeaderText)
        ' A null or empty URL disables the link at load, so the click handler's own check is only
        ' a second guard.
        If String.IsNullOrEmpty(DownloadUrl) Then
            lnkDownload.Enabled = False
            lnkDownload.Text = "(NDA document not uploaded yet)"
        End If
    End Sub

    Private Sub lnkDownload_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDownload.LinkClicked
        If String.IsNullOrEmpty(DownloadUrl) Then Return
        Dim target As Uri = Nothing
        ' Only absolute http or https addresses reach Process.Start; a relative path or a file URI
        ' shows the error instead.
        If Not Uri.TryCreate(DownloadUrl, UriKind.Absolute, target) OrElse
           (target.Scheme <> Uri.UriSchemeHttp AndAlso target.Scheme <> Uri.UriSchemeHttps) Then
            ShowStatus("Could not open browser.", True)
            Return
        End If
        Try
            System.Diagnostics.Process.Start(target.AbsoluteUri)
        Catch
            ShowStatus("Could not open browser.", True)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' Enter activates Sign (requires a legal name + agreement tick),
    ' Escape cancels. A multi-line textbox keeps its own Enter handling.
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message,
                                                ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case System.Windows.Forms.Keys.Enter
                Dim focused = Me.ActiveControl
                If TypeOf focused Is TextBox AndAlso CType(focused, TextBox).Multiline Then
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
                ' The handler is called directly, so while Sign is disabled during a request Enter
                ' is swallowed rather than starting a second sign.
                If cmdSign.Enabled Then cmdSign_Click(Me, EventArgs.Empty)
                Return True
            Case System.Windows.Forms.Keys.Escape
                If cmdClose.Enabled Then cmdClose_Click(Me, EventArgs.Empty)
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    Private Async Sub cmdSign_Click(sender As Object, e As EventArgs) Handles cmdSign.Click
        ' A client fetched here is kept in the field and reused on later clicks.
        If _client Is Nothing Then _client = SelrodexBusinessIntegrationBridge.GetClient()
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then
            ShowStatus("Not signed in.", True)
            Return
        End If

        ' The name is checked after trimming: "A" is rejected, while " Jo " becomes "Jo" with
        ' length 2 and passes.
        If String.IsNullOrWhiteSpace(txtLegal.Text) OrElse txtLegal.Text.Trim().Length < 2 Then
            ShowStatus("Type your full legal name.", True)
            txtLegal.Focus()
            Return
        End If

        If Not chkAgree.Checked Then
            ShowStatus("Tick the box to confirm you agree.", True)
            Return
        End If

        Cursor = Cursors.AppStarting
        ' Disabling both buttons also blocks Enter and Escape, because ProcessCmdKey checks
        ' Enabled before calling their handlers.
        cmdSign.Enabled = False
        cmdClose.Enabled = False
        ShowStatus("Recording signature...")

        Try
            Await _client.Marketplace.Ndas.SignAsync(RequestPublicId, txtLegal.Text.Trim())
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On failure the form stays open with the message, and the finally block re-enables
            ' both buttons so the user can retry.
            ShowStatus("Sign failed: " & ex.Message, True)
        Finally
            Cursor = Cursors.Default
            cmdSign.Enabled = True
            cmdClose.Enabled = True
        End Try
    End Sub
End Class
