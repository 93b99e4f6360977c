' Lists, creates, edits and archives a business account's machines on a profile form. On load the
' form gets a client, stops with a status message if it is not signed in, and otherwise wires its
' handlers and loads the current tab. Every equipment action goes through ReloadEquipmentAsync to
' redraw the list. All of these calls rely on the shared _client field, and the save and archive
' handlers also rely on _selectedEquipment. A 402 reply from any equipment call is passed to
' HandleTierGate.
Option Strict On
Option Explicit On

Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile

    Private Async Sub chkEquipmentShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkEquipmentShowArchived.CheckedChanged
        ' Ticking or clearing the box reloads the list, so the archived filter is only applied
        ' server-side and never by hiding rows locally.
        Await ReloadEquipmentAsync()
    End Sub

    ' ==================================================================
    '  Load / refresh.
    ' ==================================================================
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Function ReloadEquipmentAsync() As Task
        ' With no client the method returns at once and the list keeps whatever it showed before.
        If _client Is Nothing Then Return
        WithBusy(True, "Loading equipment...")
        Try
            ' The third argument carries the archived flag, and the other filters are left as
            ' Nothing.
            Dim list = Await _client.Equipment.ListAsync(Nothing, Nothing, chkEquipmentShowArchived.Checked, Nothing)
            ' ClearGateOverlay runs only after the list call succeeds, so an earlier overlay goes
            ' away once the call is no longer refused.
            ClearGateOverlay(tabEquipment)
            lstEquipment.BeginUpdate()
            lstEquipment.Items.Clear()
            For Each e In list
                Dim item As New ListViewItem(If(e.Name, ""))
                item.SubItems.Add(PrettyEquipmentStatus(e.Status))
                item.SubItems.Add(e.HoursRunTotal.ToString("0.0"))
                item.SubItems.Add(If(e.Location, ""))
                ' Archived is tested first, so an archived machine with 3 overdue schedules is
                ' grey rather than red.
                If e.ArchivedAt.HasValue Then
                    item.ForeColor = Color.DimGray
                ElseIf e.OverdueScheduleCount > 0 Then
                    item.ForeColor = Color.Firebrick
                End If
                ' The row keeps the whole record, so later code can read the machine back from the
                ' item.
                item.Tag = e
                lstEquipment.Items.Add(item)
            Next
            lstEquipment.EndUpdate()
            ShowStatus(list.Count.ToString() & " machine(s).", False)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            ' The Finally block clears the busy state on success, on a gate reply and on failure
            ' alike.
            WithBusy(False, Nothing)
        End Try
    End Function
    #End If

    Private Async Sub frmSelrodexProfile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BusinessFormChrome.ApplyChrome(Me, Nothing, Nothing)
        ' The bridge is asked for a client only when none has been set already.
        If _client Is Nothing Then _client = SelrodexBusinessIntegrationBridge.GetClient()
        ' Returning here means the tab and account handlers below are never attached for a
        ' signed-out load.
        If _client Is Nothing OrElse Not _client.IsAuthenticated Then
            ShowStatus("Not signed in.", True)
            Return
        End If

        BindAccount(_client.State.Account)
        InitFeedbackTab()
        ApplyPreselectTab()
        AddHandler tabs.SelectedIndexChanged, AddressOf OnTabChanged
        AddHandler SelrodexBusinessIntegrationBridge.AccountChanged, AddressOf OnBridgeAccountChanged
        RefreshJobNotificationsCard()
        ' Kick off the credits balance fetch.
        ReloadSupportCreditsAsync()
        ' Both reloads are called without Await, so they run while the current tab loads.
        ReloadAiTokensAsync()

        Await LoadCurrentTabAsync()
    End Sub

    ' ==================================================================
    '  Selection / form controls.
    ' ==================================================================
    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdEquipmentSave_Click(sender As Object, e As EventArgs) Handles cmdEquipmentSave.Click
        If _client Is Nothing Then Return
        ' The name is trimmed, so a name of only spaces counts as empty and is rejected.
        Dim name = (If(txtEqName.Text, "")).Trim()
        If name.Length = 0 Then
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Name is required."
            txtEqName.Focus() : Return
        End If
        ' When nothing is picked in the combos, the category falls back to "other" and the status
        ' to "active".
        Dim category = If(cboEqCategory.SelectedItem IsNot Nothing, cboEqCategory.SelectedItem.ToString(), "other")
        Dim status = If(cboEqStatus.SelectedItem IsNot Nothing, cboEqStatus.SelectedItem.ToString(), "active")
        Dim makeText = NullIfBlank(txtEqMake.Text)
        Dim modelText = NullIfBlank(txtEqModel.Text)
        Dim serialText = NullIfBlank(txtEqSerial.Text)
        Dim locationText = NullIfBlank(txtEqLocation.Text)
        Dim notesText = NullIfBlank(txtEqNotes.Text)
        ' Year and hours always take the control values, so these Nullables are never empty when
        ' sent.
        Dim yearVal As Nullable(Of Integer) = CInt(numEqYear.Value)
        Dim hoursVal As Nullable(Of Decimal) = numEqHours.Value

        cmdEquipmentSave.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Saving..."
        Try
            Dim saved As EquipmentDto
            ' Having no selected machine means create; otherwise the selected record is updated by
            ' its PublicId.
            If _selectedEquipment Is Nothing Then
                saved = Await _client.Equipment.CreateAsync(
                    name, category, makeText, modelText, serialText,
                    yearVal, locationText, status, hoursVal, Nothing, notesText, Nothing)
            Else
                saved = Await _client.Equipment.UpdateAsync(
                    _selectedEquipment.PublicId,
                    name, category, makeText, modelText, serialText,
                    yearVal, Nothing, locationText, status, hoursVal, Nothing, notesText, Nothing)
            End If
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Saved."
            ' The reload clears the list, so the saved machine is selected again afterwards by its
            ' returned PublicId.
            Await ReloadEquipmentAsync()
            SelectEquipmentByPublicId(saved.PublicId)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Save failed: " & ex.Message
        Finally
            ' The button is enabled again on every path, including a gate reply.
            cmdEquipmentSave.Enabled = True
        End Try
    End Sub

    Private Async Sub cmdEquipmentArchive_Click(sender As Object, e As EventArgs) Handles cmdEquipmentArchive.Click
        ' Archiving needs a selected machine; the dialog below must be answered Yes to go on.
        If _client Is Nothing OrElse _selectedEquipment Is Nothing Then Return
        If MessageBox.Show(Me,
            "Archive '" & _selectedEquipment.Name & "'?" & vbCrLf & vbCrLf &
            "Hidden from the default list but maintenance history stays. Tick 'Show archived' to find it again.",
            "Archive machine", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        ' The id is taken before any Await, so the archive call uses the machine that was
        ' confirmed.
        Dim id = _selectedEquipment.PublicId
        cmdEquipmentArchive.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Archiving..."
        Try
            Await _client.Equipment.ArchiveAsync(id, Nothing)
            ' After the reload, the archived machine drops out of the list unless 'Show archived'
            ' is ticked.
            Await ReloadEquipmentAsync()
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Archived."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Archive failed: " & ex.Message
        Finally
            cmdEquipmentArchive.Enabled = True
        End Try
    End Sub
    #End If

End Class
