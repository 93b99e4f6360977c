' Wraps the shift endpoints as typed calls for clocking in and out, reading the current shift and
' listing shifts. Every method goes through the ApiClient handed to the constructor, passing True
' and the caller's cancellation token. Each returns the deserialized ShiftDto or list.
Imports Selrodex.Business.Client.Models

Namespace Shifts

    Public Class ShiftsClient

        Private ReadOnly _api As ApiClient

        Sub New(api As ApiClient)
            _api = api
        End Sub

        ''' <summary>
        ''' The body's property names are written in snake_case here rather than derived from names.
        ''' The clock-in and clock-out calls differ only in path and in started_via versus
        ''' ended_via.
        ''' </summary>
        Public Async Function ClockInAsync(Optional startedVia As String = "commander",
                Optional notes As String = Nothing,
                Optional ct As Threading.CancellationToken = Nothing) As Task(Of ShiftDto)
            Return Await _api.PostAsync(Of ShiftDto)(
                "/shifts/clock-in",
                New With {.started_via = startedVia, .notes = notes}, True, ct)
        End Function

        Public Async Function ClockOutAsync(Optional endedVia As String = "commander",
                Optional notes As String = Nothing,
                Optional ct As Threading.CancellationToken = Nothing) As Task(Of ShiftDto)
            Return Await _api.PostAsync(Of ShiftDto)(
                "/shifts/clock-out",
                New With {.ended_via = endedVia, .notes = notes}, True, ct)
        End Function

        Public Async Function GetCurrentAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of ShiftDto)
            Return Await _api.GetAsync(Of ShiftDto)("/shifts/current", True, ct)
        End Function

        Public Async Function ListAsync(Optional mineOnly As Boolean = True,
                Optional fromDate As Date? = Nothing, Optional toDate As Date? = Nothing,
                Optional ct As Threading.CancellationToken = Nothing) As Task(Of List(Of ShiftDto))
            Dim qs As New List(Of String)
            If mineOnly Then qs.Add("mine=true")
            ' The round-trip "o" format contains colons, and for local times an offset sign, so it
            ' is escaped before joining.
            If fromDate.HasValue Then qs.Add("from=" & Uri.EscapeDataString(fromDate.Value.ToString("o")))
            If toDate.HasValue Then qs.Add("to=" & Uri.EscapeDataString(toDate.Value.ToString("o")))
            ' A "?" is added only when at least one filter is present. With mineOnly False and no
            ' dates the path stays "/shifts". With mineOnly True and a fromDate it becomes
            ' "/shifts?mine=true&from=...".
            Dim tail As String = If(qs.Count = 0, "", "?" & String.Join("&", qs))
            Return Await _api.GetAsync(Of List(Of ShiftDto))("/shifts" & tail, True, ct)
        End Function

    End Class
End Namespace
