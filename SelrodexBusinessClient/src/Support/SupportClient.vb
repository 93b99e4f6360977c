' Reads support credits from "/support/credits" through the shared ApiClient and returns the
' deserialized SupportCreditsDto.
Imports Selrodex.Business.Client.Models

Namespace Support
    Public Class SupportClient
        Private ReadOnly _api As ApiClient

        Sub New(api As ApiClient)
            _api = api
        End Sub

        Public Async Function GetCreditsAsync(Optional ct As Threading.CancellationToken = Nothing) As Task(Of SupportCreditsDto)
            Return Await _api.GetAsync(Of SupportCreditsDto)("/support/credits", True, ct)
        End Function
    End Class
End Namespace
