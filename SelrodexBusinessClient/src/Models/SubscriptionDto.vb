' Maps the subscription state and a single-URL redirect payload from JSON, with IsActive derived
' on the client from the Status string.
Imports System.Text.Json.Serialization

Namespace Models
    Public Class SubscriptionDto
        <JsonPropertyName("plan_code")> Public Property PlanCode As String = String.Empty
        <JsonPropertyName("status")> Public Property Status As String = String.Empty
        <JsonPropertyName("current_period_end")> Public Property CurrentPeriodEnd As Date?
        <JsonPropertyName("cancel_at_period_end")> Public Property CancelAtPeriodEnd As Boolean
        <JsonPropertyName("canceled_at")> Public Property CanceledAt As Date?

        Public ReadOnly Property IsActive As Boolean
            Get
                ' Three statuses count as active, past_due included; any other value is inactive,
                ' including Nothing or a different casing.
                Return Status = "active" OrElse Status = "trialing" OrElse Status = "past_due"
            End Get
        End Property
    End Class

    Public Class RedirectUrlDto
        <JsonPropertyName("url")> Public Property Url As String = String.Empty
    End Class
End Namespace
