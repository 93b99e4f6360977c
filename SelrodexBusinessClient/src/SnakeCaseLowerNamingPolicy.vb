' Converts .NET member names to lower snake case for System.Text.Json, exposed as one shared
' instance.
Imports System.Text
Imports System.Text.Json

Public NotInheritable Class SnakeCaseLowerNamingPolicy
    Inherits JsonNamingPolicy
    Public Shared ReadOnly Instance As New SnakeCaseLowerNamingPolicy()
    Private Sub New()
    End Sub
    Public Overrides Function ConvertName(name As String) As String
        If String.IsNullOrEmpty(name) Then Return name
        Dim sb As New StringBuilder(name.Length + 8)
        For i As Integer = 0 To name.Length - 1
            Dim c As Char = name(i)
            ' Every uppercase letter after the first gets an underscore, so "StartedVia" becomes
            ' "started_via" but "ShiftID" becomes "shift_i_d".
            If Char.IsUpper(c) AndAlso i > 0 Then sb.Append("_"c)
            sb.Append(Char.ToLowerInvariant(c))
        Next
        Return sb.ToString()
    End Function
End Class
