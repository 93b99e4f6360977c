' Holds one supplier record as exchanged in JSON, mapping each property to its snake_case field
' name. Only PublicId and Name start non-null, as empty strings, while the other text fields stay
' Nothing when absent.
Imports System.Text.Json.Serialization

Namespace Models

    Public Class SupplierDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("name")> Public Property Name As String = String.Empty
        <JsonPropertyName("contact_name")> Public Property ContactName As String
        <JsonPropertyName("email")> Public Property Email As String
        <JsonPropertyName("phone")> Public Property Phone As String
        <JsonPropertyName("website")> Public Property Website As String
        <JsonPropertyName("address_line1")> Public Property AddressLine1 As String
        <JsonPropertyName("address_line2")> Public Property AddressLine2 As String
        <JsonPropertyName("city")> Public Property City As String
        <JsonPropertyName("region")> Public Property Region As String
        <JsonPropertyName("postal_code")> Public Property PostalCode As String
        <JsonPropertyName("country")> Public Property Country As String
        <JsonPropertyName("payment_terms")> Public Property PaymentTerms As String
        ''' <summary>
        ''' Nullable, so an unknown lead time stays Nothing instead of reading as zero days.
        ''' </summary>
        <JsonPropertyName("lead_time_days")> Public Property LeadTimeDays As Integer?
        <JsonPropertyName("account_number")> Public Property AccountNumber As String
        <JsonPropertyName("notes")> Public Property Notes As String
        <JsonPropertyName("archived_at")> Public Property ArchivedAt As DateTime?
        ''' <summary>
        ''' These timestamps are non-nullable, so if the JSON omits either one it keeps
        ''' DateTime.MinValue rather than Nothing.
        ''' </summary>
        <JsonPropertyName("created_at")> Public Property CreatedAt As DateTime
        <JsonPropertyName("updated_at")> Public Property UpdatedAt As DateTime
    End Class

End Namespace
