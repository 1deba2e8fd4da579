' Message handler that checks each incoming request against an OpenAPI definition before it goes
' further down the pipeline. A request that fails the check is answered at once through
' Helper.CreateResponse.
Imports System.Net.Http
Imports System.Threading
Imports System.Web.Http
Imports System.Net

Public Class OpenApiValidationHandler
    Inherits DelegatingHandler

    Private ReadOnly _openApiValidator As OpenApiValidator

    Public Sub New(definitionPath As String)
        _openApiValidator = New OpenApiValidator(definitionPath)
    End Sub

    Protected Overrides Async Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
        Dim validationResult As ValidationResult = _openApiValidator.ValidateRequest(request)
        ' Any status other than OK stops the request here, so the inner handler never sees it.
        If validationResult.StatusCode <> HttpStatusCode.OK Then
            Return Helper.CreateResponse(validationResult)
        Else
            Return Await MyBase.SendAsync(request, cancellationToken)
        End If
    End Function

End Class
