' Loads the equipment register into the equipment tab and saves edits back through the Selrodex
' client, alongside small wrapper items that let ComboBoxes and checked lists show a label while
' keeping the underlying id or DTO. ReloadEquipmentAsync fetches the list, redraws lstEquipment
' and stores each EquipmentDto in its row's Tag. The save handler validates the edit fields, then
' creates or updates depending on whether _selectedEquipment is set, reloads the list and
' reselects the saved machine. Both paths send an HTTP 402 response to HandleTierGate and report
' other errors as status text.
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports SButton

Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models
Imports Selrodex.Business.Client.Exceptions

Partial Public Class frmSelrodexProfile
    Inherits Form


    ' ====================================================================


    ' =================================================================
    '  TAXES
    ' =================================================================
#Region "Taxes"

    ''' <summary>
    ''' Wraps a TaxDto so a list control shows its DisplayLabel while the DTO stays reachable from
    ''' the selected item.
    ''' </summary>
    Private Class TaxCheckedItem
        Public ReadOnly Property Tax As TaxDto
        Public Sub New(t As TaxDto)
            Tax = t
        End Sub
        Public Overrides Function ToString() As String
            ' A missing DTO shows as an empty entry instead of throwing inside the list control's
            ' painting.
            If Tax Is Nothing Then Return ""
            Return Tax.DisplayLabel
        End Function
    End Class

#End Region

    ' ============================================================
    '  STOCK
    ' ============================================================
#Region "Stock"

    ' ---- Strongly-typed wrapper items for the ComboBoxes ---------
    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' The ComboBox shows DisplayName through ToString, while code reads Slug back from
    ''' SelectedItem.
    ''' </summary>
    Private NotInheritable Class StockMaterialItem
        Public ReadOnly Property Slug As String
        Public ReadOnly Property DisplayName As String
        Public Sub New(slug As String, displayName As String)
            Me.Slug = slug
            Me.DisplayName = displayName
        End Sub
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for suppliers, where PublicId is the value read back from the selection.
    ''' </summary>
    Private NotInheritable Class StockSupplierItem
        Public ReadOnly Property PublicId As String
        Public ReadOnly Property DisplayName As String
        Public Sub New(publicId As String, displayName As String)
            Me.PublicId = publicId
            Me.DisplayName = displayName
        End Sub
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class
    #End If

#End Region

    ' =================================================================
    '  JOBS
    ' =================================================================
#Region "Jobs"

    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' Same pattern for job clients, pairing PublicId with the name shown in the ComboBox.
    ''' </summary>
    Private NotInheritable Class JobClientItem
        Public ReadOnly Property PublicId As String
        Public ReadOnly Property DisplayName As String
        Public Sub New(publicId As String, displayName As String)
            Me.PublicId = publicId
            Me.DisplayName = displayName
        End Sub
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class
    #End If

#End Region

    ' =================================================================
    '  EQUIPMENT — wired control events live in this file. Designer
    '  decls stay in the designer file.
    ' =================================================================
#Region "Equipment"

    #If REPEAT Then ' another version of these members is built (README)
    Private Async Sub cmdRefreshEquipment_Click(sender As Object, e As EventArgs) Handles cmdRefreshEquipment.Click
        Await ReloadEquipmentAsync()
    End Sub

    ''' <summary>
    ''' The checkbox state is passed to ListAsync, so toggling it has to refetch rather than filter
    ''' the rows already shown.
    ''' </summary>
    Private Async Sub chkEquipmentShowArchived_CheckedChanged(sender As Object, e As EventArgs) Handles chkEquipmentShowArchived.CheckedChanged
        Await ReloadEquipmentAsync()
    End Sub
    #End If

    ''' <summary>
    ''' Does nothing without a client. The busy indicator is cleared in Finally, so it also ends
    ''' when the load fails.
    ''' </summary>
    Private Async Function ReloadEquipmentAsync() As Task
        If _client Is Nothing Then Exit Function
        WithBusy(True, "Loading equipment...")
        Try
            ' Only the third argument is set, from the show-archived checkbox; the other filters
            ' go as Nothing.
            Dim list As List(Of EquipmentDto) = Await _client.Equipment.ListAsync(
            Nothing, Nothing, chkEquipmentShowArchived.Checked, Nothing)

            ' The gate overlay is removed only after a successful fetch, so a new 402 leaves the
            ' gated view in place.
            ClearGateOverlay(tabEquipment)

            ' BeginUpdate and EndUpdate batch the redraw so the list repaints once instead of per
            ' row.
            lstEquipment.BeginUpdate()
            lstEquipment.Items.Clear()
            For Each e As EquipmentDto In list
                Dim lvi As New ListViewItem(If(e.Name, ""))
                lvi.SubItems.Add(PrettyEquipmentStatus(e.Status))
                ' Hours always show one decimal place, for example 7 becomes "7.0" and 12.34
                ' becomes "12.3".
                lvi.SubItems.Add(e.HoursRunTotal.ToString("0.0"))
                lvi.SubItems.Add(If(e.Location, ""))
                ' Archived wins over overdue: an archived machine with overdue schedules is still
                ' drawn grey, not red.
                If e.ArchivedAt.HasValue Then
                    lvi.ForeColor = Color.DimGray
                ElseIf e.OverdueScheduleCount > 0 Then
                    lvi.ForeColor = Color.Firebrick
                End If
                ' Keeping the whole DTO in Tag lets selection code find a machine again by
                ' PublicId without another request.
                lvi.Tag = e
                lstEquipment.Items.Add(lvi)
            Next
            lstEquipment.EndUpdate()

            ShowStatus(list.Count.ToString() & " machine(s).", False)
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            ShowStatus("Load failed: " & ex.Message, True)
        Finally
            WithBusy(False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Saves the edit panel. It reports results in lblEquipmentEditStatus rather than the shared
    ''' status bar.
    ''' </summary>
    Private Async Sub cmdEquipmentSave_Click(sender As Object, e As EventArgs) Handles cmdEquipmentSave.Click
        If _client Is Nothing Then Exit Sub

        ' --- Validation ---
        Dim eqName As String = If(txtEqName.Text, "").Trim()
        ' A blank or whitespace-only name stops here, before any network call, and moves focus to
        ' the name box.
        If eqName.Length = 0 Then
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Name is required."
            txtEqName.Focus()
            Exit Sub
        End If

        ' With nothing selected, category falls back to "other" and status to "active".
        Dim category As String =
        If(cboEqCategory.SelectedItem IsNot Nothing, cboEqCategory.SelectedItem.ToString, "other")
        Dim status As String =
        If(cboEqStatus.SelectedItem IsNot Nothing, cboEqStatus.SelectedItem.ToString, "active")

        ' Normalise blank text boxes to Nothing.
        Dim make As String = NullIfBlank(txtEqMake.Text)
        Dim model As String = NullIfBlank(txtEqModel.Text)
        Dim serial As String = NullIfBlank(txtEqSerial.Text)
        Dim eqLocation As String = NullIfBlank(txtEqLocation.Text)
        Dim notes As String = NullIfBlank(txtEqNotes.Text)

        ' These are read straight from the numeric controls, so they are never Nothing even though
        ' the types allow it.
        Dim yearMade As Integer? = CInt(numEqYear.Value)
        Dim hours As Decimal? = numEqHours.Value

        ' Disabling the button blocks a second click while the request is in flight; Finally turns
        ' it back on in every outcome.
        cmdEquipmentSave.Enabled = False
        lblEquipmentEditStatus.ForeColor = Color.DimGray
        lblEquipmentEditStatus.Text = "Saving..."

        Try
            Dim saved As EquipmentDto
            ' A null selection means a new machine. Otherwise the selected machine's PublicId is
            ' updated.
            If _selectedEquipment Is Nothing Then
                ' CREATE
                saved = Await _client.Equipment.CreateAsync(
                eqName, category,
                make, model, serial,
                yearMade, eqLocation, status,
                hours, Nothing, notes, Nothing)
            Else
                ' UPDATE
                saved = Await _client.Equipment.UpdateAsync(
                _selectedEquipment.PublicId,
                eqName, category,
                make, model, serial,
                yearMade, Nothing, eqLocation, status,
                hours, Nothing, notes, Nothing)
            End If

            ' The reload must come first because it clears and refills lstEquipment; reselecting
            ' afterwards finds the saved row among the new items.
            Await ReloadEquipmentAsync()
            SelectEquipmentByPublicId(saved.PublicId)
            lblEquipmentEditStatus.ForeColor = Color.SeaGreen
            lblEquipmentEditStatus.Text = "Saved."
        Catch ex As SelrodexApiException When ex.StatusCode = 402
            ' A 402 on save is handled like one on load, gating the list with the same message.
            HandleTierGate(lstEquipment, ex, "Equipment register requires Business Plus.")
        Catch ex As Exception
            lblEquipmentEditStatus.ForeColor = Color.Firebrick
            lblEquipmentEditStatus.Text = "Save failed: " & ex.Message
        Finally
            cmdEquipmentSave.Enabled = True
        End Try
    End Sub

#End Region


    ' ============================================================
    ' Feedback tab
    ' ============================================================
#Region "Feedback"

    ' Action buttons / status

#End Region

End Class
