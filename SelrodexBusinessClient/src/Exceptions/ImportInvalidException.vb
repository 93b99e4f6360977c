Namespace Exceptions

    ''' <summary>
    ''' Exception thrown when a data import batch is invalid.
    ''' </summary>
    Public Class ImportInvalidException
        Inherits SelrodexApiException

        ''' <summary>Gets the list of import row errors.</summary>
        Public ReadOnly Property Errors As List(Of Models.ImportRowErrorDto)

        ''' <summary>Initializes a new instance of the exception.</summary>
        Public Sub New(message As String, errors As List(Of Models.ImportRowErrorDto))
            ' Every instance carries status 400 and the code "import_invalid".
            MyBase.New(400, "import_invalid", message)
            ' Nothing becomes an empty list, so Errors is never Nothing.
            Me.Errors = If(errors, New List(Of Models.ImportRowErrorDto)())
        End Sub
    End Class

End Namespace
