' Runs a modal dialog that turns either a text prompt or a picture from disk into a depth-map PNG
' on disk. A prompt goes to the platform client, which returns a generation whose images are
' downloaded into four picture boxes. Clicking one selects it as the carving source; loading a
' picture from disk clears that selection instead. The relief request then sends either the
' generation id with the chosen index or the file, and writes the depth map and its source picture
' to a temp folder. The form then exposes their paths through its result properties and closes
' with OK, while `_busy` and `UpdateActionState` keep overlapping requests and closing out of the
' way.
Imports System.Drawing.Imaging
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Exceptions
Imports Selrodex.Business.Client.Models

''' <summary>
''' AI relief generator. The user describes a relief, the platform returns four
''' styled images, one is chosen (or a own picture is used) and a depth-map PNG is
''' generated for the image depth pipeline. Ownership of the
''' <see cref="SelrodexBusinessClient"/> stays with the caller.
''' </summary>
Public Class frmAiRelief

    ''' <summary>
    ''' May be Nothing; `RefreshBalanceAsync` then reports "Not signed in." and `UpdateActionState`
    ''' keeps every network button disabled, so no handler reaches a call on it.
    ''' </summary>
    Private ReadOnly _client As SelrodexBusinessClient

    ''' <summary>Path to the depth-map PNG on disk once relief generation succeeded, otherwise empty.</summary>
    Public ReadOnly Property ResultDepthPath As String

    ''' <summary>Path to the source picture the depth-map was generated from. The depth-map gets tweaked against this.</summary>
    Public ReadOnly Property ResultSourcePath As String

    ''' <summary>Prompt used to generate the chosen image, so the caller can store it beside the result.</summary>
    Public ReadOnly Property ResultPrompt As String = ""

    ''' <summary>Optional path to a picture that should pre-fill the own-picture slot. Set by the caller before showing.</summary>
    Public Property StartPicture As String = ""

    ''' <summary>
    ''' Nothing until the first successful balance read; the token pre-checks in both generate
    ''' handlers are skipped while it is Nothing, and the server's refusal is caught instead.
    ''' </summary>
    Private _balance As AiTokenBalanceDto
    ''' <summary>
    ''' Last image generation; its PublicId pairs with `_selectedImage` for the relief request and
    ''' names the enlarged-view files.
    ''' </summary>
    Private _imageGeneration As AiGenerationDto
    ''' <summary>
    ''' Fixed order, so `Array.IndexOf` on a clicked box gives the image index 0 to 3 sent to the
    ''' server.
    ''' </summary>
    Private ReadOnly _resultPics As PictureBox()
    ''' <summary>
    ''' -1 means no generated image is chosen. It is never set while `_sourceFile` is non-empty,
    ''' because choosing one source always clears the other.
    ''' </summary>
    Private _selectedImage As Integer = -1
    ''' <summary>
    ''' Empty string means no picture from disk is loaded; `UpdateActionState` and
    ''' `HighlightSelection` test it that way.
    ''' </summary>
    Private _sourceFile As String = ""
    ''' <summary>
    ''' True while a request is awaited; it blocks the action buttons, the Close button and Escape.
    ''' </summary>
    Private _busy As Boolean

    ''' <summary>Creates the dialog around an existing, signed-in platform client.</summary>
    Public Sub New(client As SelrodexBusinessClient)
        ' The array of result boxes is built only after `InitializeComponent`, because the boxes
        ' are Nothing before it runs.
        MyBase.New()
        InitializeComponent()
        _client = client
        _resultPics = New PictureBox() {picResult1, picResult2, picResult3, picResult4}
    End Sub

    Private Async Sub frmAiRelief_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the button states before the first await, so nothing is clickable with stale state
        ' while the balance loads.
        UpdateActionState()
        Await RefreshBalanceAsync()
        ' `Shown` can run during the await and load the start picture, which sets its own status;
        ' the top-up hint only fills an empty status so that message is kept.
        If _balance IsNot Nothing AndAlso String.IsNullOrEmpty(lblStatus.Text) Then
            ShowStatus("Each top-up extends all your tokens another 12 months.")
        End If
    End Sub

    Private Sub frmAiRelief_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' A missing start file is ignored silently; an existing one still goes through the
        ' 250-pixel size check in `LoadSourceFile`.
        If Not String.IsNullOrEmpty(StartPicture) AndAlso System.IO.File.Exists(StartPicture) Then
            LoadSourceFile(StartPicture)
        End If
    End Sub

    ' ---------------------------------------------------------------- Tokens

    Private Async Function RefreshBalanceAsync() As Task
        If _client Is Nothing Then
            lblTokens.Text = "Not signed in."
            Return
        End If
        Try
            ' On success the captions show the server's token costs, replacing the designer
            ' placeholders.
            _balance = Await _client.Ai.GetBalanceAsync()
            lblTokens.Text = TokensLine(_balance)
            lblTokens.ForeColor = TokensLineColor(_balance)
            cmdGenerateImages.Text = "Generate 4 images (" & _balance.ImageTokens & " tokens)"
            cmdGenerateRelief.Text = "Create relief (" & _balance.ReliefTokens & " tokens)"
        Catch ex As SelrodexApiException When ex.StatusCode = 401
            lblTokens.Text = "Sign in to see your tokens."
        Catch ex As Exception
            lblTokens.Text = "Could not read your token balance: " & ex.Message
            lblTokens.ForeColor = Color.Firebrick
        End Try
        ' Runs after both success and failure, so the buttons always match the state the dialog is
        ' in when the refresh ends.
        UpdateActionState()
    End Function

    Private Async Sub lblTokens_Click(sender As Object, e As EventArgs) Handles lblTokens.Click
        Await RefreshBalanceAsync()
    End Sub

    Private Shared Function TokensLine(b As AiTokenBalanceDto) As String
        If b.Expired Then
            ' Expiry dates are converted from UTC to local time and formatted day, short month,
            ' year; with no expiry date the suffix is empty.
            Dim onDate As String = If(b.ExpiresAt Is Nothing, "", " " & b.ExpiresAt.Value.ToLocalTime().ToString("d MMM yyyy"))
            If b.ExpiredBalance > 0 Then
                Return "Your " & b.ExpiredBalance & " tokens expired" & onDate & ". Buy any pack to get them back."
            End If
            Return "Tokens: 0 (expired" & onDate & ")"
        End If
        ' "free" is appended only when the balance is positive and made up only of free tokens,
        ' e.g. "Tokens: 12 free".
        Dim line As String = "Tokens: " & b.Balance.ToString() & If(b.IsFreeOnly AndAlso b.Balance > 0, " free", "")
        If b.Balance > 0 AndAlso b.ExpiresAt IsNot Nothing Then
            line &= ", expire " & b.ExpiresAt.Value.ToLocalTime().ToString("d MMM yyyy")
            Dim daysLeft = b.DaysLeft
            If daysLeft IsNot Nothing AndAlso daysLeft.Value <= 30 Then
                ' Negative day counts are clamped, so a balance past its date but not yet flagged
                ' expired reads "(0 days left)"; exactly one day gives the singular "(1 day
                ' left)".
                line &= " (" & Math.Max(0, daysLeft.Value) & If(daysLeft.Value = 1, " day", " days") & " left)"
            End If
        End If
        If b.MonthlyAllowance > 0 Then line &= "  +" & b.MonthlyAllowance & " every month with your plan"
        Return line
    End Function

    Private Shared Function TokensLineColor(b As AiTokenBalanceDto) As Color
        ' Red when expired or empty, orange within the same 30-day window that adds the days-left
        ' note in `TokensLine`, navy otherwise.
        If b.Expired OrElse b.Balance <= 0 Then Return Color.Firebrick
        Dim daysLeft = b.DaysLeft
        If daysLeft IsNot Nothing AndAlso daysLeft.Value <= 30 Then Return Color.DarkOrange
        Return Color.Navy
    End Function

    Private Function NotEnoughTokensText(cost As Integer, what As String) As String
        ' Expired tokens that still have a balance get a recovery message instead of a cost
        ' comparison, since buying any pack restores them.
        If _balance IsNot Nothing AndAlso _balance.Expired AndAlso _balance.ExpiredBalance > 0 Then
            Return "Your " & _balance.ExpiredBalance & " tokens have expired. Buy any pack and they all come back with it."
        End If
        ' An unknown balance is reported as 0.
        Return "Not enough tokens: " & what & " uses " & cost & ", you have " & If(_balance Is Nothing, 0, _balance.Balance) & ". Buy tokens to continue."
    End Function

    Private Sub cmdBuyTokens_Click(sender As Object, e As EventArgs) Handles cmdBuyTokens.Click
        Dim url As String = frmSelrodexProfile.WebOrigin & "/tokens"
        Try
            ' `UseShellExecute` hands the URL to the shell, which opens it in the default browser.
            Process.Start(New ProcessStartInfo(url) With {.UseShellExecute = True})
            ShowStatus("Pick a pack and pay in your browser, then click Refresh tokens (or reopen this window).")
        Catch
            ' Fallback when no browser can be started; a clipboard failure is ignored so the
            ' status message still appears.
            Try
                Clipboard.SetText(url)
            Catch
            End Try
            ShowStatus("Could not open a browser. The tokens page link is on your clipboard.", True)
        End Try
    End Sub

    ' ---------------------------------------------------------------- Busy state

    Private Sub UpdateActionState()
        Dim connected = _client IsNot Nothing
        cmdGenerateImages.Enabled = connected AndAlso Not _busy
        cmdPickImage.Enabled = Not _busy
        cmdBuyTokens.Enabled = connected AndAlso Not _busy
        ' A relief needs a chosen generated image or a loaded picture, besides a client and an
        ' idle form.
        cmdGenerateRelief.Enabled = connected AndAlso Not _busy AndAlso (_selectedImage >= 0 OrElse _sourceFile <> "")
        prgBusy.Visible = _busy
    End Sub

    Private Sub SetBusy(busy As Boolean, status As String)
        ' The flag is set before `UpdateActionState` so the buttons read the new value.
        _busy = busy
        ShowStatus(status)
        UpdateActionState()
        UseWaitCursor = busy
    End Sub

    ' ---------------------------------------------------------------- Pictures

    Private Sub SetPicture(pic As PictureBox, bytes As Byte())
        ' The old bitmap is detached before disposal, so the box never paints a disposed image;
        ' passing Nothing just clears and frees the box.
        Dim old = pic.Image
        pic.Image = Nothing
        old?.Dispose()
        If bytes Is Nothing OrElse bytes.Length = 0 Then Return
        Try
            Using ms As New IO.MemoryStream(bytes)
                Using img = Image.FromStream(ms)
                    ' Copying into a new Bitmap ends the image's tie to the memory stream, which
                    ' GDI+ needs open for the lifetime of an image made by `FromStream`.
                    pic.Image = New Bitmap(img)
                End Using
            End Using
        Catch
            ' Undecodable bytes leave the box empty without a message.
            pic.Image = Nothing
        End Try
    End Sub

    Private Sub picResult_Click(sender As Object, e As EventArgs) Handles picResult1.Click, picResult2.Click, picResult3.Click, picResult4.Click
        Dim clicked = TryCast(sender, PictureBox)
        ' Empty boxes, whether never filled or failed to decode, cannot be selected.
        If clicked Is Nothing OrElse clicked.Image Is Nothing Then Return
        _selectedImage = Array.IndexOf(_resultPics, clicked)
        ' A generated image replaces an own picture as the carving source.
        ClearSourceFile()
        HighlightSelection()
        UpdateActionState()
    End Sub

    Private Sub picResult_DoubleClick(sender As Object, e As EventArgs) Handles picResult1.DoubleClick, picResult2.DoubleClick, picResult3.DoubleClick, picResult4.DoubleClick
        Dim clicked = TryCast(sender, PictureBox)
        If clicked Is Nothing OrElse clicked.Image Is Nothing Then Return
        Try
            Dim path = SampleViewPath(If(_imageGeneration Is Nothing, "", _imageGeneration.PublicId), Array.IndexOf(_resultPics, clicked))
            ' An existing file at the path is opened as it is rather than saved again.
            If Not IO.File.Exists(path) Then clicked.Image.Save(path, ImageFormat.Png)
            Process.Start(New ProcessStartInfo(path) With {.UseShellExecute = True})
        Catch ex As Exception
            ShowStatus("Could not open that picture: " & ex.Message, True)
        End Try
    End Sub

    Friend Shared Function SampleViewPath(generationId As String, index As Integer) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "selrodex-ai")
        IO.Directory.CreateDirectory(dir)
        ' Invalid filename characters become underscores, e.g. id "ab/c" with index 2 gives
        ' "ab_c-image-2.png"; a blank id falls back to "sample".
        Dim name = If(String.IsNullOrWhiteSpace(generationId), "sample", generationId.Trim())
        For Each bad In IO.Path.GetInvalidFileNameChars()
            name = name.Replace(bad, "_"c)
        Next
        ' Clamps -1 from `IndexOf` to 0.
        Return IO.Path.Combine(dir, name & "-image-" & Math.Max(0, index) & ".png")
    End Function

    Private Sub HighlightSelection()
        For i = 0 To _resultPics.Length - 1
            _resultPics(i).BackColor = If(i = _selectedImage, Color.Gold, Color.WhiteSmoke)
        Next
        picSource.BackColor = If(_sourceFile <> "", Color.Gold, Color.WhiteSmoke)
    End Sub

    Private Sub cmdPickImage_Click(sender As Object, e As EventArgs) Handles cmdPickImage.Click
        If dlgOpenImage.ShowDialog(Me) = DialogResult.OK Then LoadSourceFile(dlgOpenImage.FileName)
    End Sub

    Private Sub picSource_Click(sender As Object, e As EventArgs) Handles picSource.Click
        If _busy Then Return
        ' An empty source box acts like the Choose button; a loaded one is re-selected as the
        ' source by dropping the generated selection.
        If _sourceFile = "" Then
            cmdPickImage_Click(sender, e)
        Else
            _selectedImage = -1
            HighlightSelection()
            UpdateActionState()
        End If
    End Sub

    Private Sub LoadSourceFile(filePath As String)
        Try
            ' The file is read into memory first, so decoding reads no file handle and the file
            ' stays unlocked.
            Dim bytes = IO.File.ReadAllBytes(filePath)
            Dim w As Integer, h As Integer
            Using ms As New IO.MemoryStream(bytes)
                Using img = Image.FromStream(ms)
                    w = img.Width : h = img.Height
                End Using
            End Using
            ' Both sides must reach 250 pixels, e.g. 300 x 200 is rejected on height; a rejected
            ' picture leaves the previous source untouched.
            If w < 250 OrElse h < 250 Then
                ShowStatus("That picture is " & w & " x " & h & " pixels - it needs to be at least 250 x 250 for a usable relief.", True)
                Return
            End If
            SetPicture(picSource, bytes)
            _sourceFile = filePath
            _selectedImage = -1
            lblSourceInfo.Text = IO.Path.GetFileName(filePath) & "  (" & w & " x " & h & " px)"
            HighlightSelection()
            UpdateActionState()
            ShowStatus("Picture loaded. Create relief when you are ready.")
        Catch ex As Exception
            ShowStatus("Could not open that picture: " & ex.Message, True)
        End Try
    End Sub

    Private Sub ClearSourceFile()
        _sourceFile = ""
        SetPicture(picSource, Nothing)
        lblSourceInfo.Text = "A clear subject on a plain background carves best. Pictures larger than 250 x 250 pixels only."
        HighlightSelection()
    End Sub

    ' ---------------------------------------------------------------- Generate images

    Private Async Sub cmdGenerateImages_Click(sender As Object, e As EventArgs) Handles cmdGenerateImages.Click
        ' Guards against a Nothing Text; after trimming, two characters such as "ab " are still
        ' rejected.
        Dim prompt = If(txtPrompt.Text, "").Trim()
        If prompt.Length < 3 Then
            ShowStatus("Describe what you want first - a few words is enough.", True)
            txtPrompt.Focus()
            Return
        End If
        ' Compares against the server-reported cost of four images.
        If _balance IsNot Nothing AndAlso _balance.Balance < _balance.ImageTokens Then
            ShowStatus(NotEnoughTokensText(_balance.ImageTokens, "generating images"), True)
            Return
        End If

        SetBusy(True, "Generating four images... this takes a few seconds.")
        Try
            Dim generation = Await _client.Ai.GenerateImagesAsync(prompt)
            _imageGeneration = generation
            _selectedImage = -1
            ' A fresh set of images means any source from the previous attempt no longer pairs with them.
            ClearSourceFile()
            For i = 0 To _resultPics.Length - 1
                ' Each box is cleared first, so boxes beyond the returned image count stay empty.
                ' If a download throws, the earlier boxes keep their images and the rest stay
                ' blank.
                SetPicture(_resultPics(i), Nothing)
                If generation.Images IsNot Nothing AndAlso i < generation.Images.Count Then
                    Dim bytes = Await _client.Ai.DownloadAsync(generation.PublicId, "image-" & i)
                    SetPicture(_resultPics(i), bytes)
                End If
            Next
            ShowStatus("Done - " & generation.TokensCharged & " tokens used. Click the image you like, then Create relief.")
        Catch ex As SelrodexApiException When ex.Code = "insufficient_tokens"
            ShowStatus(ex.Message, True)
        Catch ex As SelrodexApiException
            ShowStatus("The platform refused: " & ex.Message, True)
        Catch ex As Exception
            ShowStatus("Image generation failed: " & ex.Message, True)
        Finally
            ' Passing the current status text clears the busy state without overwriting the
            ' success or error message set above.
            SetBusy(False, lblStatus.Text)
        End Try
        ' Runs after success and failure alike, so the label reflects whatever the server charged.
        Await RefreshBalanceAsync()
    End Sub

    ' ---------------------------------------------------------------- Generate relief

    Private Async Sub cmdGenerateRelief_Click(sender As Object, e As EventArgs) Handles cmdGenerateRelief.Click
        If _selectedImage < 0 AndAlso _sourceFile = "" Then
            ShowStatus("Pick one of the generated images or choose your own picture first.", True)
            Return
        End If
        If _balance IsNot Nothing AndAlso _balance.Balance < _balance.ReliefTokens Then
            ShowStatus(NotEnoughTokensText(_balance.ReliefTokens, "a relief"), True)
            Return
        End If

        SetBusy(True, "Creating the relief... this takes a few seconds.")
        Dim depthFile As String = ""
        Dim sourcePath As String = ""
        Try
            Dim reliefGeneration As AiGenerationDto
            ' The server-side path is used only when both a selection and its generation exist.
            If _selectedImage >= 0 AndAlso _imageGeneration IsNot Nothing Then
                ' A picture from the generated set is the source - the server carves the picture it generated.
                reliefGeneration = Await _client.Ai.GenerateReliefAsync(_imageGeneration.PublicId, _selectedImage)
            Else
                ' An own picture is the source - the server builds a depth-map straight from it.
                reliefGeneration = Await _client.Ai.GenerateReliefFromFileAsync(_sourceFile)
            End If

            ' The depth map goes to disk for the image carving pipeline.
            Dim tempDir = IO.Path.Combine(IO.Path.GetTempPath(), "selrodex-ai")
            IO.Directory.CreateDirectory(tempDir)
            Dim depth = Await _client.Ai.DownloadDepthAsync(reliefGeneration)
            ' The suffix records the bit depth, e.g. id "x" gives "x-depth16.png" for a 16-bit map
            ' and "x-depth.png" otherwise.
            depthFile = IO.Path.Combine(tempDir, reliefGeneration.PublicId & If(depth.Is16Bit, "-depth16.png", "-depth.png"))
            IO.File.WriteAllBytes(depthFile, depth.Bytes)
            ' The pipeline adjusts the depth-map against the source picture, so keep it next to the result.
            sourcePath = IO.Path.Combine(tempDir, reliefGeneration.PublicId & "-source.png")
            ' Failing to fetch the source does not fail the relief; the depth map is already on
            ' disk.
            Try
                Dim sourceBytes = Await _client.Ai.DownloadAsync(reliefGeneration.PublicId, "source")
                IO.File.WriteAllBytes(sourcePath, sourceBytes)
            Catch
                ' Fall back to a picture the user supplied themselves.
                sourcePath = If(_sourceFile <> "", _sourceFile, "")
            End Try

            ' The read-only properties are set through their backing fields, the only place they
            ' change.
            _ResultDepthPath = depthFile
            _ResultSourcePath = sourcePath
            ' A relief from a file on disk has no prompt, so it reports an empty string.
            _ResultPrompt = If(_selectedImage >= 0 AndAlso _imageGeneration IsNot Nothing, If(_imageGeneration.Prompt, ""), "")
            ShowStatus("Relief ready - " & reliefGeneration.TokensCharged & " tokens used.")
            ' Setting `DialogResult` on a modal form ends it with OK, so the caller can read the
            ' result paths.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As SelrodexApiException When ex.Code = "insufficient_tokens"
            ShowStatus(ex.Message, True)
        Catch ex As SelrodexApiException
            ShowStatus("The platform refused: " & ex.Message, True)
        Catch ex As Exception
            ShowStatus("Relief generation failed: " & ex.Message, True)
        Finally
            SetBusy(False, lblStatus.Text)
        End Try
        ' After success the form is closing, so the balance refresh only runs on failure.
        If DialogResult <> DialogResult.OK Then Await RefreshBalanceAsync()
    End Sub

    ' ---------------------------------------------------------------- Close

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Closing is refused mid-request, so the awaited continuation never runs against a closed
        ' form.
        If _busy Then Return
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Handled here so Escape works even while the multiline prompt has focus; returning True
        ' consumes the key.
        If keyData = Keys.Escape AndAlso Not _busy Then
            cmdClose_Click(Nothing, EventArgs.Empty)
            Return True
        End If
        ' The prompt box accepts Return, so plain Enter adds a line and only Ctrl+Enter submits.
        ' Requiring the button to be enabled keeps the shortcut from bypassing the busy and
        ' sign-in checks.
        If keyData = (Keys.Control Or Keys.Enter) AndAlso cmdGenerateImages.Enabled AndAlso txtPrompt.Focused Then
            cmdGenerateImages_Click(Nothing, EventArgs.Empty)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub frmAiRelief_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Frees every bitmap the form created, including the copies `SetPicture` made.
        For Each pic In _resultPics
            SetPicture(pic, Nothing)
        Next
        SetPicture(picSource, Nothing)
    End Sub

    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        ' Errors show red, normal progress messages grey.
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

End Class
