' Helpers behind the profile form's jobs and feedback tabs. They open job files and folders, keep
' the due-date and reminder controls consistent, reselect clients and jobs by public id, and build
' a capped list of feedback attachments. Files from the picker dialog and window screenshots both
' pass through AddFeedbackAttachment. That method keeps _feedbackAttachments and lstFeedbackFiles
' in step, so removals must update both. Job-form handlers do nothing while _suppressJobFormEvents
' is set, so code can fill the form without toggling controls. Small static helpers describe the
' host process, its build and the OS for feedback.
Imports System.IO
Imports Selrodex.Business.Client

Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' The error messages hard-code "50 MB" and "200 MB", so these limits and those texts must
    ''' change together.
    ''' </summary>
    Private Const FeedbackMaxFileBytes As Long = 50L * 1024 * 1024
    Private Const FeedbackMaxTotalBytes As Long = 200L * 1024 * 1024

    ''' <summary>
    ''' Each character the OS forbids in file names becomes an underscore; for example "a:b?.txt"
    ''' becomes "a_b_.txt". A null, empty or whitespace name yields "file".
    ''' </summary>
    Private Shared Function MakeSafeFileName(name As String) As String
        If String.IsNullOrWhiteSpace(name) Then Return "file"
        For Each c As Char In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function

    ''' <summary>
    ''' Drawing formats open in SSVecDraw.exe beside the application when that exe exists, with the
    ''' path quoted so spaces survive. Every other file, or a drawing when the exe is absent, opens
    ''' through its shell association. Start failures propagate to the caller.
    ''' </summary>
    Private Shared Sub LaunchFile(filePath As String)
        Dim ext As String = Path.GetExtension(filePath).ToLowerInvariant()
        Dim vecDrawTypes As String() = {".c3p", ".c2p", ".dxf", ".svg"}
        Dim drawExe As String = Path.Combine(Application.StartupPath, "SSVecDraw.exe")
        If Array.IndexOf(vecDrawTypes, ext) >= 0 AndAlso File.Exists(drawExe) Then
            Process.Start(New ProcessStartInfo(drawExe, """" & filePath & """") With {.UseShellExecute = False})
        Else
            Process.Start(New ProcessStartInfo(filePath) With {.UseShellExecute = True})
        End If
    End Sub

    Private Sub cmdJobFileOpenFolder_Click(sender As Object, e As EventArgs) Handles cmdJobFileOpenFolder.Click
        Try
            ' Shell execution makes Windows open the folder in a file browser instead of trying to
            ' run it.
            Process.Start(New ProcessStartInfo(JobCacheDir()) With {.UseShellExecute = True})
        Catch ex As Exception
            ShowStatus("Could not open folder: " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Dates before 1 Jan 1900 or after 1 Jan 2100 are replaced by today rather than moved to the
    ''' nearest bound; for example Date.MinValue becomes today.
    ''' </summary>
    Private Shared Function ClampToPickerRange(d As Date) As Date
        If d < New Date(1900, 1, 1) OrElse d > New Date(2100, 1, 1) Then Return Date.Today
        Return d
    End Function

    ''' <summary>
    ''' The match is exact and case-sensitive. If nothing matches, including a null id, the first
    ''' client is selected. An empty combo keeps its current selection.
    ''' </summary>
    Private Sub SelectClientInCombo(publicId As String)
        For i As Integer = 0 To cboJobClient.Items.Count - 1
            Dim itm As JobClientItem = TryCast(cboJobClient.Items(i), JobClientItem)
            If itm IsNot Nothing AndAlso String.Equals(itm.PublicId, publicId, StringComparison.Ordinal) Then
                cboJobClient.SelectedIndex = i
                Return
            End If
        Next
        If cboJobClient.Items.Count > 0 Then cboJobClient.SelectedIndex = 0
    End Sub

    Private Sub chkJobHasDue_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobHasDue.CheckedChanged
        If Not _suppressJobFormEvents Then dtpJobDue.Enabled = chkJobHasDue.Checked
    End Sub

    Private Sub chkJobHasReminder_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobHasReminder.CheckedChanged
        If Not _suppressJobFormEvents Then
            dtpJobReminder.Enabled = chkJobHasReminder.Checked
            ' A fixed reminder date and a relative offset exclude each other, so turning on the
            ' date resets the offset.
            If chkJobHasReminder.Checked Then numJobReminderOffset.Value = 0D
        End If
    End Sub

    Private Sub numJobReminderOffset_ValueChanged(sender As Object, e As EventArgs) Handles numJobReminderOffset.ValueChanged
        ' The reverse rule: a positive offset turns off the fixed reminder date and disables its
        ' picker.
        If Not _suppressJobFormEvents AndAlso numJobReminderOffset.Value > 0D AndAlso chkJobHasReminder.Checked Then
            chkJobHasReminder.Checked = False
            dtpJobReminder.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the first matching job is selected and scrolled into view. Items that were already
    ''' selected are not cleared. An empty id does nothing.
    ''' </summary>
    Private Sub SelectJobByPublicId(publicId As String)
        If String.IsNullOrEmpty(publicId) Then Return
        For Each itm As ListViewItem In lstJobs.Items
            Dim jd As Selrodex.Business.Client.Models.JobDto = TryCast(itm.Tag, Selrodex.Business.Client.Models.JobDto)
            If jd IsNot Nothing AndAlso jd.PublicId = publicId Then
                itm.Selected = True
                itm.EnsureVisible()
                Return
            End If
        Next
    End Sub

    Private Sub InitFeedbackTab()
        ' Choosing the first type when none is set also fires SelectedIndexChanged, which fills
        ' the hint label.
        If cmbFeedbackType.SelectedIndex < 0 Then cmbFeedbackType.SelectedIndex = 0
    End Sub

    Private Sub cmbFeedbackType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFeedbackType.SelectedIndexChanged
        ' Index 1 gets the feature-request hint; every other index, including -1, gets the
        ' problem-report hint.
        If cmbFeedbackType.SelectedIndex = 1 Then
            lblFeedbackHint.Text = "Describe the feature or improvement you would love to see, and how it would help your workflow. The more detail the better!"
        Else
            lblFeedbackHint.Text = "Tell us what you were doing, what happened and what you expected to happen. Paste any error message text here exactly as it appears, it saves a lot of back and forth!"
        End If
    End Sub

    Private Sub RefreshFeedbackCaptureButtons()
        ' These states reflect only the moment of refresh, so CaptureAppToAttachment looks for the
        ' window again before capturing.
        cmdFeedbackShotCommander.Enabled = WindowCapture.FindAppWindow(CommanderWindowTitle) <> IntPtr.Zero
        cmdFeedbackShotSuite.Enabled = WindowCapture.FindAppWindow(DesignSuiteWindowTitle) <> IntPtr.Zero
    End Sub

    Private Sub SetFeedbackStatus(text As String, Optional isError As Boolean = False)
        lblFeedbackStatus.Text = text
        lblFeedbackStatus.ForeColor = If(isError, Color.Firebrick, Color.SeaGreen)
    End Sub

    Private Sub cmdFeedbackAddFiles_Click(sender As Object, e As EventArgs) Handles cmdFeedbackAddFiles.Click
        Using dlg As New OpenFileDialog() With {.Title = "Attach files to your feedback", .Filter = "All files (*.*)|*.*", .Multiselect = True}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            For Each f As String In dlg.FileNames
                AddFeedbackAttachment(f)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Checks run in order: count limit, case-insensitive duplicate path, existence, per-file size,
    ''' then total size. Duplicates and missing files are skipped without a message. Any other
    ''' exception is reported in the status label.
    ''' </summary>
    Private Sub AddFeedbackAttachment(filePath As String)
        Try
            If _feedbackAttachments.Count >= FeedbackMaxFiles Then
                SetFeedbackStatus("Limit of " & FeedbackMaxFiles & " attachments reached.", True)
                Return
            End If
            If _feedbackAttachments.Contains(filePath, StringComparer.OrdinalIgnoreCase) Then Return

            Dim fi As New FileInfo(filePath)
            If Not fi.Exists Then Return
            If fi.Length > FeedbackMaxFileBytes Then
                SetFeedbackStatus(Path.GetFileName(filePath) & " is over the 50 MB per-file limit.", True)
                Return
            End If

            ' The total rereads the current length of each file already attached. Files that can
            ' no longer be read count as zero. Example: three 45 MB files make 135 MB, a fourth
            ' brings it to 180 MB, and a fifth would reach 225 MB and is refused.
            Dim total As Long = 0
            For Each p As String In _feedbackAttachments
                Try
                    total += New FileInfo(p).Length
                Catch
                End Try
            Next
            If total + fi.Length > FeedbackMaxTotalBytes Then
                SetFeedbackStatus("Attachments exceed the 200 MB total limit.", True)
                Return
            End If

            _feedbackAttachments.Add(filePath)
            Dim itm As New ListViewItem(Path.GetFileName(filePath))
            itm.SubItems.Add(FormatFeedbackBytes(fi.Length))
            itm.Tag = filePath
            lstFeedbackFiles.Items.Add(itm)
        Catch ex As Exception
            SetFeedbackStatus("Could not attach: " & ex.Message, True)
        End Try
    End Sub

    Private Sub cmdFeedbackRemoveFile_Click(sender As Object, e As EventArgs) Handles cmdFeedbackRemoveFile.Click
        ' The selection is copied to a list first because removing items changes SelectedItems
        ' during the loop. A row without a string tag is still removed from the view.
        For Each itm As ListViewItem In lstFeedbackFiles.SelectedItems.Cast(Of ListViewItem)().ToList()
            Dim itemPath As String = TryCast(itm.Tag, String)
            If itemPath IsNot Nothing Then _feedbackAttachments.RemoveAll(Function(p) p = itemPath)
            lstFeedbackFiles.Items.Remove(itm)
        Next
    End Sub

    Private Sub cmdFeedbackShotCommander_Click(sender As Object, e As EventArgs) Handles cmdFeedbackShotCommander.Click
        CaptureAppToAttachment(CommanderWindowTitle, "Commander")
    End Sub

    Private Sub cmdFeedbackShotSuite_Click(sender As Object, e As EventArgs) Handles cmdFeedbackShotSuite.Click
        CaptureAppToAttachment(DesignSuiteWindowTitle, "Design Suite")
    End Sub

    Private Sub CaptureAppToAttachment(titlePrefix As String, label As String)
        Try
            ' The window is looked up again here because a window that was open when the buttons
            ' were refreshed may have closed. Finding it closed also refreshes the buttons.
            Dim hWnd As IntPtr = WindowCapture.FindAppWindow(titlePrefix)
            If hWnd = IntPtr.Zero Then
                SetFeedbackStatus(label & " does not appear to be open.", True)
                RefreshFeedbackCaptureButtons()
                Return
            End If
            Using bmp As Bitmap = WindowCapture.CaptureWindow(hWnd)
                If bmp Is Nothing Then
                    SetFeedbackStatus("Could not capture the " & label & " window.", True)
                    Return
                End If
                Dim dir As String = Path.Combine(Path.GetTempPath(), "SELRODEX Feedback")
                Directory.CreateDirectory(dir)
                ' The counter keeps names unique when two shots fall in the same second.
                _feedbackShotCount += 1
                Dim shotPath As String = Path.Combine(dir, label & " " & DateTime.Now.ToString("yyyy-MM-dd HHmmss") & " (" & _feedbackShotCount & ").png")
                bmp.Save(shotPath, System.Drawing.Imaging.ImageFormat.Png)
                AddFeedbackAttachment(shotPath)
                ' Success is reported only if the shot was really attached. Otherwise
                ' AddFeedbackAttachment has already set an error, such as the count or size limit.
                If _feedbackAttachments.Contains(shotPath) Then SetFeedbackStatus(label & " screenshot attached.", False)
            End Using
        Catch ex As Exception
            SetFeedbackStatus("Screenshot failed: " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' The name comes from the running executable: SSVecDraw and SC map to their window titles, and
    ''' anything else gives the product name.
    ''' </summary>
    Private Shared Function HostAppName() As String
        Try
            Dim procName As String = Process.GetCurrentProcess().ProcessName
            If procName.Equals("SSVecDraw", StringComparison.OrdinalIgnoreCase) Then Return DesignSuiteWindowTitle
            If procName.Equals("SC", StringComparison.OrdinalIgnoreCase) Then Return CommanderWindowTitle
            Return Application.ProductName
        Catch
            Return "SELRODEX desktop"
        End Try
    End Function

    ''' <summary>
    ''' The second line of scu.dat, trimmed, becomes the build; for example " 812 " gives "build
    ''' 812". A missing file, a blank line or a read error falls back to the product version.
    ''' </summary>
    Private Shared Function HostAppVersion() As String
        Try
            Dim statePath As String = Path.Combine(Application.StartupPath, "scu.dat")
            If File.Exists(statePath) Then
                Dim lines As String() = File.ReadAllLines(statePath)
                If lines.Length >= 2 AndAlso lines(1).Trim().Length > 0 Then Return "build " & lines(1).Trim()
            End If
        Catch
        End Try
        Return Application.ProductVersion
    End Function

    Private Shared Function OsVersionString() As String
        ' Bitness describes the operating system, not this process.
        Return Environment.OSVersion.VersionString & If(Environment.Is64BitOperatingSystem, " x64", " x86")
    End Function

    ''' <summary>
    ''' Example: 5242880 gives "5.0 MB", 3072 gives "3 KB", and 1023 gives "1023 B". Values just
    ''' under 1 MB can round up to "1024 KB".
    ''' </summary>
    Private Shared Function FormatFeedbackBytes(bytes As Long) As String
        If bytes >= 1048576 Then Return (bytes / 1048576R).ToString("0.0") & " MB"
        If bytes >= 1024 Then Return (bytes / 1024R).ToString("0") & " KB"
        Return bytes & " B"
    End Function

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal. The base form is disposed in
        ' every case because of Finally.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    #End If

End Class
