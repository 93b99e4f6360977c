' Defines the data shapes that are exchanged as JSON for clients, equipment, maintenance schedules
' and maintenance log entries. System.Text.Json maps each snake_case key to its property through
' JsonPropertyName. Renaming a property therefore leaves the wire format alone, but editing a key
' string breaks the mapping. Initializer values act as defaults whenever a key is missing from the
' payload. EquipmentDetailDto nests one equipment record with its schedules and log entries, so a
' single payload carries the whole maintenance picture for one item.
Imports System.Text.Json.Serialization

Namespace Models

' ── Client ───────────────────────────────────────────────────────────────────

Public Class ClientDto
	''' <summary>
	''' The empty-string initializer means a missing key yields "" rather than Nothing. String
	''' properties without an initializer stay Nothing when their key is absent.
	''' </summary>
	<JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
	<JsonPropertyName("display_name")> Public Property DisplayName As String = String.Empty
	<JsonPropertyName("contact_name")> Public Property ContactName As String
	<JsonPropertyName("company")> Public Property Company As String
	<JsonPropertyName("email")> Public Property Email As String
	<JsonPropertyName("phone")> Public Property Phone As String
	<JsonPropertyName("abn")> Public Property Abn As String
	<JsonPropertyName("address_line1")> Public Property AddressLine1 As String
	<JsonPropertyName("address_line2")> Public Property AddressLine2 As String
	<JsonPropertyName("address_city")> Public Property AddressCity As String
	<JsonPropertyName("address_state")> Public Property AddressState As String
	<JsonPropertyName("address_postal_code")> Public Property AddressPostalCode As String
	<JsonPropertyName("address_country")> Public Property AddressCountry As String
	<JsonPropertyName("notes")> Public Property Notes As String
	''' <summary>
	''' This stays Nothing when applied_tax_ids is absent, so callers must check it before
	''' enumerating.
	''' </summary>
	<JsonPropertyName("applied_tax_ids")> Public Property AppliedTaxIds As List(Of String)
	<JsonPropertyName("archived_at")> Public Property ArchivedAt As Date?
	''' <summary>
	''' A non-nullable Date stays Date.MinValue when the key is absent, and an explicit JSON null
	''' here makes deserialization fail.
	''' </summary>
	<JsonPropertyName("created_at")> Public Property CreatedAt As Date
	<JsonPropertyName("updated_at")> Public Property UpdatedAt As Date

	''' <summary>
	''' IsArchived is derived from ArchivedAt and has no setter, so incoming JSON never sets it. For
	''' example, any archived_at timestamp gives True, while null or a missing key gives False.
	''' </summary>
	Public ReadOnly Property IsArchived As Boolean
		Get
			Return ArchivedAt.HasValue
		End Get
	End Property
End Class

' ── Equipment ─────────────────────────────────────────────────────────────────

Public Class EquipmentDto
	<JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
	<JsonPropertyName("name")> Public Property Name As String = String.Empty
	''' <summary>
	''' These defaults apply only when the key is absent. An explicit JSON null still overwrites
	''' them with Nothing.
	''' </summary>
	<JsonPropertyName("category")> Public Property Category As String = "other"
	<JsonPropertyName("make")> Public Property Make As String
	<JsonPropertyName("model")> Public Property Model As String
	<JsonPropertyName("serial_number")> Public Property SerialNumber As String
	<JsonPropertyName("year_acquired")> Public Property YearAcquired As Integer?
	''' <summary>
	''' Money is held in whole cents, so 1250 means 12.50 in Currency. Nothing means no cost was
	''' given, which is distinct from 0.
	''' </summary>
	<JsonPropertyName("purchase_cost_cents")> Public Property PurchaseCostCents As Long?
	<JsonPropertyName("currency")> Public Property Currency As String = "AUD"
	<JsonPropertyName("location")> Public Property Location As String
	<JsonPropertyName("status")> Public Property Status As String = "active"
	<JsonPropertyName("hours_run_total")> Public Property HoursRunTotal As Decimal
	<JsonPropertyName("spec_summary")> Public Property SpecSummary As String
	<JsonPropertyName("notes")> Public Property Notes As String
	''' <summary>
	''' Both counts fall back to 0 when their keys are missing.
	''' </summary>
	<JsonPropertyName("open_schedule_count")> Public Property OpenScheduleCount As Integer
	<JsonPropertyName("overdue_schedule_count")> Public Property OverdueScheduleCount As Integer
	<JsonPropertyName("archived_at")> Public Property ArchivedAt As Date?
	<JsonPropertyName("created_at")> Public Property CreatedAt As Date
	<JsonPropertyName("updated_at")> Public Property UpdatedAt As Date
End Class

Public Class MaintenanceScheduleDto
	<JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
	<JsonPropertyName("task_name")> Public Property TaskName As String = String.Empty
	''' <summary>
	''' IntervalType falls back to "days", but IntervalValue falls back to 0 because it has no
	''' initializer.
	''' </summary>
	<JsonPropertyName("interval_type")> Public Property IntervalType As String = "days"
	<JsonPropertyName("interval_value")> Public Property IntervalValue As Integer
	''' <summary>
	''' Each due point has both a date form and an hours form, and every one of them is nullable, so
	''' any of them may be absent.
	''' </summary>
	<JsonPropertyName("last_done_at")> Public Property LastDoneAt As Date?
	<JsonPropertyName("last_done_at_hours")> Public Property LastDoneAtHours As Decimal?
	<JsonPropertyName("next_due_at")> Public Property NextDueAt As Date?
	<JsonPropertyName("next_due_at_hours")> Public Property NextDueAtHours As Decimal?
	<JsonPropertyName("is_overdue")> Public Property IsOverdue As Boolean
	<JsonPropertyName("notes")> Public Property Notes As String
	<JsonPropertyName("created_at")> Public Property CreatedAt As Date
End Class

Public Class MaintenanceLogDto
	<JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
	<JsonPropertyName("schedule_task_name")> Public Property ScheduleTaskName As String
	<JsonPropertyName("performed_at")> Public Property PerformedAt As Date
	<JsonPropertyName("performed_by_account_email")> Public Property PerformedByAccountEmail As String
	<JsonPropertyName("performed_by_supplier_name")> Public Property PerformedBySupplierName As String
	<JsonPropertyName("description")> Public Property Description As String = String.Empty
	<JsonPropertyName("parts_used")> Public Property PartsUsed As String
	<JsonPropertyName("cost_cents")> Public Property CostCents As Long?
	<JsonPropertyName("currency")> Public Property Currency As String = "AUD"
	''' <summary>
	''' HoursAtService is nullable, so an entry can omit the hour reading, unlike HoursRunTotal on
	''' the equipment, which defaults to 0.
	''' </summary>
	<JsonPropertyName("hours_at_service")> Public Property HoursAtService As Decimal?
	<JsonPropertyName("receipt_url")> Public Property ReceiptUrl As String
	<JsonPropertyName("notes")> Public Property Notes As String
End Class

Public Class EquipmentDetailDto
	''' <summary>
	''' The New initializers make Equipment, Schedules and Log non-Nothing when their keys are
	''' absent. An explicit JSON null would still replace them with Nothing.
	''' </summary>
	<JsonPropertyName("equipment")> Public Property Equipment As New EquipmentDto
	<JsonPropertyName("schedules")> Public Property Schedules As New List(Of MaintenanceScheduleDto)
	<JsonPropertyName("log")> Public Property Log As New List(Of MaintenanceLogDto)
End Class

End Namespace
