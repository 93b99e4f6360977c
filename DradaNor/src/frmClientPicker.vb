' Lets the user browse clients, their jobs and each job's files through the business client, then
' returns a chosen file path or a job to attach the current project to. Data flows one way:
' picking a client loads its jobs, picking a job loads its files, and picking a file enables Open.
' The three load steps share the _loading flag, which suppresses selection handlers while a list
' is being fetched and rebuilt. The caller sets the public options before showing the form and
' reads the Picked, Resolved and Requested properties after it closes with OK.
Imports System.IO
Imports System.Linq
Imports System.Threading.Tasks
Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

''' <summary>
''' Open a client project. Clients are listed on the left, their jobs in the
''' middle; selecting a job shows its files on the right.
''' </summary>
Public Class frmClientPicker
    ''' <summary>Optional filter — semicolon/comma/space separated list of extensions
    ''' like "c3p;c2p". When set, the Files pane only lists matching files.
    ''' Empty = show everything.</summary>
    Public Property FileExtensionFilter As String = ""

    ''' <summary>Optional title override for the picker.</summary>
    Public Property PickerTitle As String

    ''' <summary>The client the user picked. Null if nothing selected.</summary>
    Public ReadOnly Property PickedClient As ClientDto

    ''' <summary>The job the user picked. Null if nothing selected.</summary>
    Public ReadOnly Property PickedJob As JobDto

    ''' <summary>The selected file row. May be a local-reference or a
    ''' (future) cloud row. Check IsLocalReference / AvailableOnThisMachine.</summary>
    Public ReadOnly Property PickedFile As JobFileDto

    ''' <summary>Resolved local path to open, set when user clicks Open on a
    ''' row that qualifies (local-reference + available on this machine).</summary>
    Public ReadOnly Property ResolvedLocalPath As String

    ''' <summary>When true, caller is attaching the CURRENT open project to a job
    ''' rather than opening a different project. Shows the "Use current project"
    ''' button.</summary>
    Public Property AllowAttachCurrentProject As Boolean = False

    ''' <summary>Path of the current project (registered against the job when
    ''' AllowAttachCurrentProject is set). Empty when there's no project open.</summary>
    Public Property CurrentProjectPath As String = ""

    ''' <summary>Name of the current project for display purposes.</summary>
    Public Property CurrentProjectName As String = ""

    ''' <summary>Set to true when the user clicks Use current project. The
    ''' caller consumes this after the dialog closes and re-saves the project.</summary>
    Public ReadOnly Property AttachCurrentProjectRequested As Boolean

    ''' <summary>Set after a successful Use-current-project flow — tells the
    ''' caller whether to update AttachedJob fields on the in-memory project
    ''' and re-save.</summary>
    Public ReadOnly Property CurrentProjectWasRegistered As Boolean

    ''' <summary>Set to true when the caller should prompt the user to start
    ''' billable time immediately after attaching the current project.</summary>
    Public ReadOnly Property StartBillingRequested As Boolean

#Region " Internals "
    ''' <summary>
    ''' May be Nothing; the loaders and the New client button check for that rather than throwing.
    ''' </summary>
    Private _client As SelrodexBusinessClient

    ''' <summary>
    ''' Latest server lists for each pane. Each ListView row's Tag holds the same DTO object, so the
    ''' Selected helpers hand back these instances.
    ''' </summary>
    Private _allClients As List(Of ClientDto)
    Private _currentJobs As List(Of JobDto)
    Private _currentFiles As List(Of JobFileDto)

    ''' <summary>
    ''' True while a jobs or files fetch is in flight. Selection events raised during that time are
    ''' skipped, and the files loader re-checks the selection when it finishes.
    ''' </summary>
    Private _loading As Boolean
#End Region

    Public Sub New(client As SelrodexBusinessClient)
        InitializeComponent()
        ' Stored as given; a Nothing client is reported as "Not signed in." once the form loads.
        _client = client
    End Sub

    ' ================================================================
    '  Load
    ' ================================================================

    Private Async Sub frmClientPicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The override replaces both the window caption and the heading label; when it is empty,
        ' the designer text stays.
        If Not String.IsNullOrEmpty(PickerTitle) Then
            Me.Text = PickerTitle
            lblTitle.Text = PickerTitle
        End If
        ' Visibility is fixed here from the caller's flag. UpdateButtonsState later only toggles
        ' Enabled.
        cmdUseCurrent.Visible = AllowAttachCurrentProject
        UpdateButtonsState()
        ' Buttons are set before the first fetch so nothing that needs a selection is enabled
        ' while clients load.
        Await ReloadClientsAsync()
    End Sub

    Private Async Function ReloadClientsAsync() As Task
        If _client Is Nothing Then
            ShowStatus("Not signed in.", True)
            Return
        End If

        ShowStatus("Loading clients...")

        Try
            ' Replaces the whole list. On failure _allClients keeps its previous value and the
            ' pane is not re-rendered.
            _allClients = Await _client.Clients.ListAsync(False, Nothing)
            RenderClients()
            ShowStatus($"{_allClients.Count} client(s).")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ShowStatus("Clients are part of the Business plan.", True)
        Catch ex As Exception
            ShowStatus($"Could not load clients: {ex.Message}", True)
        End Try
    End Function

    Private Sub RenderClients()
        lstClients.BeginUpdate()
        lstClients.Items.Clear()
        If _allClients IsNot Nothing Then
            For Each c In _allClients
                ' Clients without a display name fall back to their public id, so no row is blank.
                Dim label = If(String.IsNullOrWhiteSpace(c.DisplayName), c.PublicId, c.DisplayName)
                Dim li As New ListViewItem(label)
                li.Tag = c
                lstClients.Items.Add(li)
            Next
        End If
        lstClients.EndUpdate()
    End Sub

    Private Sub RenderJobs()
        lstJobs.BeginUpdate()
        lstJobs.Items.Clear()
        If _currentJobs IsNot Nothing Then
            For Each j In _currentJobs
                ' Columns are name, status and due date; a Nothing name becomes an empty label.
                Dim li As New ListViewItem(If(j.Name, ""))
                li.SubItems.Add(PrettyStatus([j].Status))
                ' A missing due date shows "-". Otherwise the date is converted to local time and
                ' shortened, for example "07 Mar".
                li.SubItems.Add(If([j].DueAt?.ToLocalTime().ToString("dd MMM"), "-"))
                li.Tag = j
                lstJobs.Items.Add(li)
            Next
        End If
        lstJobs.EndUpdate()
    End Sub

    Private Sub RenderFiles()
        lstFiles.BeginUpdate()
        lstFiles.Items.Clear()
        If _currentFiles IsNot Nothing Then
            ' The extension filter is applied only at render time. _currentFiles still holds every
            ' row, so the status count below includes hidden files.
            For Each f In ApplyFileExtensionFilter(_currentFiles)
                Dim li As New ListViewItem(f.OriginalFilename)
                li.SubItems.Add(f.LocationLabel)
                ' Dim unavailable rows so it's obvious: still selectable,
                ' just greyed.
                If f.IsLocalReference AndAlso Not f.AvailableOnThisMachine Then
                    ' Only local references that are missing on this PC are greyed. Open stays
                    ' disabled for them through UpdateButtonsState.
                    li.ForeColor = Color.DimGray
                End If
                li.Tag = f
                lstFiles.Items.Add(li)
            Next
        End If
        lstFiles.EndUpdate()
    End Sub

    ''' <summary>Filters the file rows by the picker's
    ''' <see cref="FileExtensionFilter"/> (semicolon/comma/space separated
    ''' list, with or without leading dots). Empty filter = no filter.</summary>
    Private Function ApplyFileExtensionFilter(rows As List(Of JobFileDto)) As IEnumerable(Of JobFileDto)
        ' Example: "c3p; .C2P" splits to "c3p" and ".C2P", which are trimmed, undotted and
        ' lowercased to {"c3p","c2p"}. A filter made only of separators yields no entries and
        ' shows every row.
        If String.IsNullOrWhiteSpace(FileExtensionFilter) Then Return rows

        Dim acceptExts = FileExtensionFilter _
            .Split({";"c, ","c, " "c}, StringSplitOptions.RemoveEmptyEntries) _
            .Select(Function(x) x.Trim().TrimStart("."c).ToLowerInvariant()) _
            .Where(Function(x) x.Length > 0) _
            .ToList()
        If acceptExts.Count = 0 Then Return rows

        ' Entries are already lowercased, but the set is also case-insensitive, so lookups match
        ' regardless of case.
        Dim acceptSet As New HashSet(Of String)(acceptExts, StringComparer.OrdinalIgnoreCase)
        Return rows.Where(Function(f) FileMatchesExt(f.OriginalFilename, acceptSet))
    End Function

    ''' <summary>
    ''' Uses the text after the last dot. "Part.v2.C3P" gives "c3p"; names with no dot or ending in
    ''' a dot never match.
    ''' </summary>
    Private Shared Function FileMatchesExt(name As String, acceptSet As HashSet(Of String)) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        Dim dot = name.LastIndexOf("."c)
        If dot < 0 OrElse dot = name.Length - 1 Then Return False
        Dim ext = name.Substring(dot + 1).ToLowerInvariant()
        Return acceptSet.Contains(ext)
    End Function

    ' ================================================================
    '  Clients / jobs / files
    ' ================================================================

    Private Async Sub lstClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstClients.SelectedIndexChanged
        ' Client changes made while any jobs or files load is running are ignored here.
        If _loading Then Return
        Await ReloadJobsForSelectedClientAsync()
    End Sub

    ''' <summary>
    ''' The handler has no _loading guard; each toggle always refetches the selected client's jobs.
    ''' </summary>
    Private Async Sub chkShowClosed_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowClosed.CheckedChanged
        Await ReloadJobsForSelectedClientAsync()
    End Sub

    Private Async Function ReloadJobsForSelectedClientAsync() As Task
        ' Both dependent panes are emptied first so stale jobs or files never sit beside a
        ' different client.
        ClearJobs()
        ClearFiles()
        Dim c = SelectedClient()
        ' PickedClient follows the selection even when no job is chosen later; it becomes Nothing
        ' when the selection clears.
        _PickedClient = c
        If c Is Nothing Then
            UpdateButtonsState()
            Return
        End If

        ShowStatus("Loading jobs for " & c.DisplayName & "...")

        Try
            _loading = True
            ' The checkbox value goes to both of the first two list arguments.
            _currentJobs = Await _client.Jobs.ListAsync(chkShowClosed.Checked, chkShowClosed.Checked, c.PublicId, Nothing)
            RenderJobs()
            ShowStatus(_currentJobs.Count.ToString() & " job(s) for " & c.DisplayName & ".")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ShowStatus("Jobs are part of the Business plan.", True)
        Catch ex As Exception
            ShowStatus("Could not load jobs: " & ex.Message, True)
        Finally
            ' Reset in Finally so a failed fetch cannot leave the selection handlers permanently
            ' disabled.
            _loading = False
            UpdateButtonsState()
        End Try
    End Function

    Private Async Sub lstJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstJobs.SelectedIndexChanged
        ' A job clicked while files are loading gets its own files when that load ends.
        If _loading Then Return
        Await ReloadFilesForSelectedJobAsync()
    End Sub

    Private Async Function ReloadFilesForSelectedJobAsync() As Task
        ' Emptying the pane also drops the current file selection, which disables Open until a new
        ' row is picked.
        ClearFiles()
        Dim j = SelectedJob()
        If j Is Nothing Then
            UpdateButtonsState()
            Return
        End If

        ShowStatus("Loading files for " & j.Name & "...")

        Try
            _loading = True
            ' The fetch uses the job captured above, not whatever is selected when it completes.
            _currentFiles = Await _client.JobFiles.ListAsync(j.PublicId, Nothing)
            RenderFiles()
            ShowStatus(_currentFiles.Count.ToString() & " file(s) for " & j.Name & ".")
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ShowStatus("Job files are part of the Business plan.", True)
        Catch ex As Exception
            ShowStatus("Could not load files: " & ex.Message, True)
        Finally
            _loading = False
            UpdateButtonsState()
        End Try
        ' Runs after _loading is cleared. If the user picked another job during the fetch, its
        ' files are loaded now; this repeats until the selection stays put.
        If SelectedJob() IsNot j Then Await ReloadFilesForSelectedJobAsync()
    End Function

    Private Sub lstFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFiles.SelectedIndexChanged
        ' Only button state changes here; no fetch is needed for a file click.
        UpdateButtonsState()
    End Sub

    Private Sub UpdateButtonsState()
        Dim hasJob = (SelectedJob() IsNot Nothing)
        Dim f = SelectedFile()

        cmdRegisterLocal.Enabled = hasJob
        ' Mirrors the first two checks in cmdOpen_Click. Whether the recorded path still exists is
        ' only tested on click.
        cmdOpen.Enabled = (f IsNot Nothing) AndAlso f.IsLocalReference AndAlso f.AvailableOnThisMachine
        cmdNewClient.Enabled = (_client IsNot Nothing)
        ' New job needs a client because the job is created under the selected client's public id.
        cmdNewJob.Enabled = (SelectedClient() IsNot Nothing)
        cmdUseCurrent.Enabled = AllowAttachCurrentProject AndAlso hasJob
    End Sub

    ' ================================================================
    '  Register a local file
    ' ================================================================

    Private Async Sub cmdRegisterLocal_Click(sender As Object, e As EventArgs) Handles cmdRegisterLocal.Click
        Dim j = SelectedJob()
        ' The button is enabled only with a job selected, but the selection is re-read in case it
        ' changed.
        If j Is Nothing Then Return

        Using dlg As New OpenFileDialog()
            dlg.Title = "Pick the file to associate with " & j.Name
            If Not String.IsNullOrWhiteSpace(FileExtensionFilter) Then
                ' Example: "c3p;c2p" becomes "Job files|*.c3p;*.c2p|All files|*.*", which puts the
                ' job types first and still allows any file.
                Dim patterns = FileExtensionFilter _
                    .Split({";"c, ","c, " "c}, StringSplitOptions.RemoveEmptyEntries) _
                    .Select(Function(x) "*." & x.Trim().TrimStart("."c).ToLowerInvariant()) _
                    .ToArray()
                dlg.Filter = "Job files|" & String.Join(";", patterns) & "|All files|*.*"
            Else
                dlg.Filter = "All files|*.*"
            End If

            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

            Dim filePath = dlg.FileName
            ' Guards against a path that vanished between the dialog closing and this check.
            If Not File.Exists(filePath) Then Return

            ShowStatus("Registering " & Path.GetFileName(filePath) & "...")

            Try
                ' Size is optional. If FileInfo fails, registration still goes ahead with no size.
                Dim size As Long? = Nothing
                Try
                    size = New FileInfo(filePath).Length
                Catch
                End Try
                Dim kind = GuessKind(filePath)
                Dim registered = Await _client.JobFiles.RegisterLocalAsync(j.PublicId, filePath, Path.GetFileName(filePath), kind, size, Nothing)
                ShowStatus("Registered " & registered.OriginalFilename & ".")
                ' The list is refetched so the new row comes from the server, then selected by its
                ' id. If the extension filter hides the file, nothing gets selected.
                Await ReloadFilesForSelectedJobAsync()
                SelectFileByPublicId(registered.PublicId)
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                ShowStatus("Job files are part of the Business plan.", True)
            Catch ex As Exception
                ShowStatus("Register failed: " & ex.Message, True)
            End Try
        End Using
    End Sub

    Private Shared Function GuessKind(filePath As String) As String
        ' GetExtension includes the dot and is lowercased, so "Logo.PNG" gives ".png" and the kind
        ' "photo". A name without an extension gives "other".
        Select Case Path.GetExtension(filePath).ToLowerInvariant()
            Case ".c3p", ".c2p" : Return "project"
            Case ".nc", ".gcode", ".tap" : Return "gcode"
            Case ".dxf", ".svg" : Return "drawing"
            Case ".png", ".jpg", ".jpeg", ".bmp" : Return "photo"
            Case Else : Return "other"
        End Select
    End Function

    ' ================================================================
    '  New client / new job
    ' ================================================================

    Private Async Sub cmdNewClient_Click(sender As Object, e As EventArgs) Handles cmdNewClient.Click
        If _client Is Nothing Then Return

        Using dlg As New frmQuickClient()
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

            ShowStatus("Creating client...")

            Try
                ' Only name, email and phone are sent. Empty email or phone text becomes Nothing,
                ' so blank fields are sent as absent instead of as empty strings.
                Dim created = Await _client.Clients.CreateAsync(dlg.ClientName, Nothing, Nothing,
                    If(dlg.ClientEmail.Length > 0, dlg.ClientEmail, Nothing),
                    If(dlg.ClientPhone.Length > 0, dlg.ClientPhone, Nothing),
                    Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                ShowStatus("Created client " & created.DisplayName & ".")
                ' The whole client list is reloaded, then the new client is selected by id, which
                ' triggers its jobs to load.
                Await ReloadClientsAsync()
                SelectClientByPublicId(created.PublicId)
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                ShowStatus("Clients are part of the Business plan.", True)
            Catch ex As Exception
                ShowStatus("Could not create client: " & ex.Message, True)
            End Try
        End Using
    End Sub

    Private Async Sub cmdNewJob_Click(sender As Object, e As EventArgs) Handles cmdNewJob.Click
        Dim c = SelectedClient()
        If c Is Nothing Then Return

        Using dlg As New frmQuickJob()
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

            ShowStatus("Creating job...")

            ' Declared outside the Try so that both failure branches can return before any reload
            ' or attach prompt runs.
            Dim created As JobDto = Nothing
            Try
                ' The job is created under the selected client with the dialog's rate in cents,
                ' due date, and a fixed "AUD" currency.
                created = Await _client.Jobs.CreateAsync(dlg.JobName, c.PublicId, dlg.HourlyRateCents, "AUD", Nothing, dlg.DueAt, Nothing, Nothing, Nothing, Nothing)
            Catch ex As SelrodexApiException When ex.StatusCode = 402
                ShowStatus("Jobs are part of the Business plan.", True)
                Return
            Catch ex As Exception
                ShowStatus("Could not create job: " & ex.Message, True)
                Return
            End Try

            If created Is Nothing Then Return

            ShowStatus("Created job " & created.Name & ".")
            ' The jobs pane is rebuilt first so SelectJobByPublicId can find the new row;
            ' selecting it then starts the files load.
            Await ReloadJobsForSelectedClientAsync()
            SelectJobByPublicId(created.PublicId)

            ' The offer to attach appears only when the caller opened the picker to attach the
            ' current project.
            If AllowAttachCurrentProject Then
                Dim projectLabel = If(String.IsNullOrWhiteSpace(CurrentProjectName), "the project you're working on", CurrentProjectName)
                If MessageBox.Show(Me,
                    "Attach " & projectLabel & " to this job (" & created.Name & ")?" & vbCrLf & vbCrLf &
                    "This links the file to the job so you can find it again and bill against it.",
                    "Attach current project?",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' On Yes the dialog closes inside AttachAndOfferBilling; on No it stays open
                    ' with the new job selected.
                    Await AttachAndOfferBilling(created, c)
                End If
            End If
        End Using
    End Sub

    ' ================================================================
    '  Attach current project
    ' ================================================================

    Private Async Sub cmdUseCurrent_Click(sender As Object, e As EventArgs) Handles cmdUseCurrent.Click
        Dim j = SelectedJob()
        ' Both checks are repeated here because the button's Enabled state could be stale.
        If j Is Nothing OrElse Not AllowAttachCurrentProject Then Return
        Await AttachAndOfferBilling(j, SelectedClient())
    End Sub

    Private Async Function AttachAndOfferBilling(job As JobDto, client As ClientDto) As Task
        ' Registration runs first; its result is recorded in CurrentProjectWasRegistered, and the
        ' rest of this method runs whether or not it succeeded.
        Await AttachCurrentToJob(job)
        ' These outputs tell the caller which job and client to record on the in-memory project
        ' after the dialog closes.
        _AttachCurrentProjectRequested = True
        _PickedJob = job
        _PickedClient = client
        Dim answer = MessageBox.Show(Me,
            "Start tracking billable time for this job now?",
            "Start billable time?",
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        ' Only Yes sets the flag; the caller decides how to start billing.
        _StartBillingRequested = (answer = DialogResult.Yes)
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        DialogResult = DialogResult.OK
        Close()
    End Function

    Private Async Function AttachCurrentToJob(job As JobDto) As Task
        ' Cleared up front so a prior run's success never carries over to this attempt.
        _CurrentProjectWasRegistered = False
        Dim projectPath = If(CurrentProjectPath, "")
        ' With no saved file on disk there is nothing to register yet. The flag stays False and
        ' the status tells the user the attach waits for a save.
        If String.IsNullOrEmpty(projectPath) OrElse Not File.Exists(projectPath) Then
            ShowStatus("Will attach " & If(String.IsNullOrWhiteSpace(CurrentProjectName), "the project", CurrentProjectName) & " when you save it.")
            Return
        End If

        Try
            Dim size As Long? = Nothing
            Try
                size = New FileInfo(projectPath).Length
            Catch
            End Try
            ' Uses the same registration call as cmdRegisterLocal_Click, with the kind guessed
            ' from the project's extension, for example ".c3p" gives "project".
            Await _client.JobFiles.RegisterLocalAsync(job.PublicId, projectPath, Path.GetFileName(projectPath), GuessKind(projectPath), size, Nothing)
            _CurrentProjectWasRegistered = True
            ShowStatus("Attached " & Path.GetFileName(projectPath) & " to " & job.Name & ".")
        Catch ex As Exception
            ShowStatus("Could not attach the file: " & ex.Message, True)
        End Try
    End Function

    ' ================================================================
    '  Open / cancel
    ' ================================================================

    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click
        Dim j = SelectedJob()
        Dim f = SelectedFile()
        ' Both must be selected because the job and file are returned together.
        If j Is Nothing OrElse f Is Nothing Then Return

        ' The checks run in order — cloud row, other machine, missing path — and the first failure
        ' shows its message and keeps the dialog open.
        If Not f.IsLocalReference Then
            MessageBox.Show(Me,
                "Cloud download is coming in a later update. For now, please use a file that's been " &
                "registered as a local reference on this machine.",
                "Cloud download not yet supported",
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If Not f.AvailableOnThisMachine Then
            MessageBox.Show(Me,
                "This file is registered on PC '" & If(f.LocalMachineId, "(unknown)") & "'." & vbCrLf &
                "Open it on that machine, or register a copy on this PC.",
                "File lives on another PC",
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The server's record may be out of date, so the path is tested on disk at the moment of
        ' opening.
        If String.IsNullOrWhiteSpace(f.LocalPath) OrElse Not File.Exists(f.LocalPath) Then
            MessageBox.Show(Me,
                "The recorded path no longer exists:" & vbCrLf & vbCrLf &
                        If(f.LocalPath, "(blank)") & vbCrLf & vbCrLf &
                "Move the file back, or register a fresh local reference.",
                "File not found",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' PickedClient is already set by the last jobs load for the selected client.
        _PickedJob = j
        _PickedFile = f
        ' ResolvedLocalPath is set only on this path, after all three checks have passed.
        _ResolvedLocalPath = f.LocalPath
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' The Picked and Resolved properties keep whatever earlier selections set; the caller
        ' should rely on DialogResult.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ' ================================================================
    '  Helpers
    ' ================================================================

    Private Function SelectedClient() As ClientDto
        ' Only the first selected row is used, whatever the list's multi-select setting.
        If lstClients.SelectedItems.Count = 0 Then Return Nothing
        Return TryCast(lstClients.SelectedItems(0).Tag, ClientDto)
    End Function

    Private Function SelectedJob() As JobDto
        If lstJobs.SelectedItems.Count = 0 Then Return Nothing
        Return TryCast(lstJobs.SelectedItems(0).Tag, JobDto)
    End Function

    Private Function SelectedFile() As JobFileDto
        If lstFiles.SelectedItems.Count = 0 Then Return Nothing
        Return TryCast(lstFiles.SelectedItems(0).Tag, JobFileDto)
    End Function

    ''' <summary>
    ''' Stops at the first row whose id matches. Setting Selected raises SelectedIndexChanged, so
    ''' this also starts the dependent load.
    ''' </summary>
    Private Sub SelectClientByPublicId(publicId As String)
        For Each li As ListViewItem In lstClients.Items
            Dim c = TryCast(li.Tag, ClientDto)
            If c IsNot Nothing AndAlso c.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selecting the row starts its files load through lstJobs_SelectedIndexChanged, unless a load
    ''' is already running.
    ''' </summary>
    Private Sub SelectJobByPublicId(publicId As String)
        For Each li As ListViewItem In lstJobs.Items
            Dim j = TryCast(li.Tag, JobDto)
            If j IsNot Nothing AndAlso j.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does nothing if the row is absent, for example when the extension filter hides it.
    ''' </summary>
    Private Sub SelectFileByPublicId(publicId As String)
        For Each li As ListViewItem In lstFiles.Items
            Dim f = TryCast(li.Tag, JobFileDto)
            If f IsNot Nothing AndAlso f.PublicId = publicId Then
                li.Selected = True
                li.EnsureVisible()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The DTO list is cleared along with the rows so later renders cannot redraw stale jobs.
    ''' </summary>
    Private Sub ClearJobs()
        lstJobs.Items.Clear()
        _currentJobs = Nothing
    End Sub

    Private Sub ClearFiles()
        lstFiles.Items.Clear()
        _currentFiles = Nothing
    End Sub

    Private Sub ShowStatus(text As String, Optional isError As Boolean = False)
        lblStatus.Text = text
        ' Errors show in Firebrick and progress or counts in DimGray, so one label carries both
        ' kinds of message.
        lblStatus.ForeColor = If(isError, Color.Firebrick, Color.DimGray)
    End Sub

    ''' <summary>
    ''' Known API codes get readable labels; any other code passes through unchanged, and Nothing
    ''' becomes an empty string.
    ''' </summary>
    Private Shared Function PrettyStatus(s As String) As String
        Select Case s
            Case "draft" : Return "Draft"
            Case "active" : Return "Active"
            Case "on_hold" : Return "On hold"
            Case "completed" : Return "Completed"
            Case "cancelled" : Return "Cancelled"
            Case Else : Return If(s, "")
        End Select
    End Function

    Private Sub lblTitle_Click(sender As Object, e As EventArgs) Handles lblTitle.Click

    End Sub
End Class
