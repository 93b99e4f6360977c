' Wraps a shared ApiClient to reach the /equipment endpoints: filtered listing, single fetch,
' create, update, archive and restore, plus adding maintenance schedules and maintenance log
' entries. Each method builds a relative path, often from an equipment public id, and packs its
' arguments into an anonymous object whose property names are the snake_case keys of the request
' body. It passes that body to the ApiClient together with True and the caller's cancellation
' token. The only state is the injected ApiClient, so one instance can serve any sequence of
' calls.
Imports System.Net.Http
Imports System.Threading

Imports Selrodex.Business.Client.Models

Namespace Equipment
Public Class EquipmentClient
    ''' <summary>
    ''' Set once in the constructor, and every request in this class goes through it.
    ''' </summary>
    Private ReadOnly _api As ApiClient
    Public Sub New(api As ApiClient)
        _api = api
    End Sub

    Public Async Function ListAsync(
        Optional category As String = Nothing,
        Optional status As String = Nothing,
        Optional includeArchived As Boolean = False,
        Optional ct As CancellationToken = Nothing) As Task(Of List(Of EquipmentDto))

        ' Collects only the filters that were supplied; a null, empty or whitespace string and a
        ' False includeArchived add nothing.
        Dim qs As New List(Of String)
        If Not String.IsNullOrWhiteSpace(category) Then qs.Add("category=" & Uri.EscapeDataString(category))
        If Not String.IsNullOrWhiteSpace(status) Then qs.Add("status=" & Uri.EscapeDataString(status))
        If includeArchived Then qs.Add("include_archived=true")
        ' Example: category "hand tools", no status and includeArchived True give
        ' "?category=hand%20tools&include_archived=true". With no filters the suffix is empty and
        ' the path stays "/equipment".
        Dim s = If(qs.Count = 0, "", "?" & String.Join("&", qs))

        Return Await _api.GetAsync(Of List(Of EquipmentDto))("/equipment" & s, True, ct)
    End Function

    Public Async Function GetAsync(publicId As String, Optional ct As CancellationToken = Nothing) _
        As Task(Of EquipmentDetailDto)
        ' Rejects a missing id before any request is made, so a blank id never turns into a bare
        ' "/equipment/" request.
        If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
        Return Await _api.GetAsync(Of EquipmentDetailDto)("/equipment/" & publicId, True, ct)
    End Function

    Public Async Function CreateAsync(
        name As String, Optional category As String = "other",
        Optional make As String = Nothing, Optional model As String = Nothing,
        Optional serialNumber As String = Nothing, Optional yearAcquired As Integer? = Nothing,
        Optional location As String = Nothing, Optional status As String = "active",
        Optional hoursRunTotal As Decimal? = Nothing,
        Optional specSummary As String = Nothing, Optional notes As String = Nothing,
        Optional ct As CancellationToken = Nothing) As Task(Of EquipmentDto)
        ' Every field is sent, with unspecified ones going out as Nothing. Category and status
        ' fall back to "other" and "active" when the caller omits them.
        Return Await _api.PostAsync(Of EquipmentDto)("/equipment",
            New With {.name = name, .category = category, .make = make, .model = model,
                      .serial_number = serialNumber, .year_acquired = yearAcquired,
                      .location = location, .status = status, .hours_run_total = hoursRunTotal,
                      .spec_summary = specSummary, .notes = notes}, True, ct)
    End Function

    Public Async Function UpdateAsync(
        publicId As String, name As String,
        Optional category As String = "other",
        Optional make As String = Nothing, Optional model As String = Nothing,
        Optional serialNumber As String = Nothing, Optional yearAcquired As Integer? = Nothing,
        Optional purchaseCostCents As Long? = Nothing,
        Optional location As String = Nothing, Optional status As String = "active",
        Optional hoursRunTotal As Decimal? = Nothing,
        Optional specSummary As String = Nothing, Optional notes As String = Nothing,
        Optional ct As CancellationToken = Nothing) As Task(Of EquipmentDto)
        If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
        ' The body carries every field, so an argument the caller omits is sent as its default
        ' ("other", "active" or Nothing) rather than left out. Unlike CreateAsync, it also carries
        ' purchase_cost_cents.
        Return Await _api.PutAsync(Of EquipmentDto)("/equipment/" & publicId,
            New With {.name = name, .category = category, .make = make, .model = model,
                      .serial_number = serialNumber, .year_acquired = yearAcquired,
                      .purchase_cost_cents = purchaseCostCents, .location = location,
                      .status = status, .hours_run_total = hoursRunTotal,
                      .spec_summary = specSummary, .notes = notes}, True, ct)
    End Function

    Public Async Function ArchiveAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
        ' Sends no body and discards the typed response, so the caller only learns whether the
        ' task completed or failed.
        Await _api.PostAsync(Of Object)("/equipment/" & publicId & "/archive", Nothing, True, ct)
    End Function

    Public Async Function RestoreAsync(publicId As String, Optional ct As CancellationToken = Nothing) As Task
        If String.IsNullOrWhiteSpace(publicId) Then Throw New ArgumentException("publicId required.", NameOf(publicId))
        ' Mirrors ArchiveAsync on the "/restore" path, with the same id check and no body.
        Await _api.PostAsync(Of Object)("/equipment/" & publicId & "/restore", Nothing, True, ct)
    End Function

    Public Async Function AddScheduleAsync(
        equipmentPublicId As String, taskName As String,
        intervalType As String, intervalValue As Integer,
        Optional notes As String = Nothing,
        Optional ct As CancellationToken = Nothing) As Task(Of MaintenanceScheduleDto)
        ' The schedule is tied to the equipment through the id in the path. intervalType and
        ' intervalValue are passed on exactly as given, with no checks here.
        Return Await _api.PostAsync(Of MaintenanceScheduleDto)(
            "/equipment/" & equipmentPublicId & "/maintenance-schedules",
            New With {.task_name = taskName, .interval_type = intervalType,
                      .interval_value = intervalValue, .notes = notes}, True, ct)
    End Function

    Public Async Function LogMaintenanceAsync(
        equipmentPublicId As String, description As String,
        Optional schedulePublicId As String = Nothing,
        Optional performedAt As Date? = Nothing,
        Optional partsUsed As String = Nothing,
        Optional costCents As Long? = Nothing,
        Optional hoursAtService As Decimal? = Nothing,
        Optional receiptUrl As String = Nothing,
        Optional notes As String = Nothing,
        Optional ct As CancellationToken = Nothing) As Task(Of MaintenanceLogDto)

        ' schedule_public_id and performed_at go out as Nothing when omitted, so an entry can be
        ' posted without a schedule id or a timestamp. Cost travels as whole cents in a Long.
        Return Await _api.PostAsync(Of MaintenanceLogDto)(
            "/equipment/" & equipmentPublicId & "/maintenance-log",
            New With {.schedule_public_id = schedulePublicId, .performed_at = performedAt,
                      .description = description, .parts_used = partsUsed,
                      .cost_cents = costCents, .hours_at_service = hoursAtService,
                      .receipt_url = receiptUrl, .notes = notes},
            True, ct)
    End Function
End Class
End Namespace
