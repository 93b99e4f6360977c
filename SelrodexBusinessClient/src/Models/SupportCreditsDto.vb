' Maps the support-credits wallet from JSON, with the balance and totals in whole minutes and the
' lifetime amount paid in cents. BalanceHoursMinutes turns the minute balance into a short
' hours-and-minutes text.
Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Usage Hours wallet. Server stores minutes; UI displays hours/minutes.
    ''' </summary>
    Public Class SupportCreditsDto
        <JsonPropertyName("balance_minutes")> Public Property BalanceMinutes As Integer
        <JsonPropertyName("total_minutes_purchased")> Public Property TotalMinutesPurchased As Integer
        <JsonPropertyName("total_minutes_used")> Public Property TotalMinutesUsed As Integer
        <JsonPropertyName("lifetime_amount_paid_cents")> Public Property LifetimeAmountPaidCents As Long
        <JsonPropertyName("currency")> Public Property Currency As String = "AUD"
        <JsonPropertyName("expires_at")> Public Property ExpiresAt As Date?

        Public ReadOnly Property BalanceHoursMinutes As String
            Get
                ' Integer division and Mod split the balance, and D2 pads the minutes, so 125
                ' minutes gives "2h 05m" and 60 gives "1h 00m".
                Dim hours As Integer = BalanceMinutes \ 60
                Dim minutes As Integer = BalanceMinutes Mod 60
                Return $"{hours}h {minutes:D2}m"
            End Get
        End Property
    End Class
End Namespace
