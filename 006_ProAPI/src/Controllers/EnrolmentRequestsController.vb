' Hands enrolment-request work to the ProSolution product. The GET endpoint leaves everything to
' the base controller's MakeCustomRequest. The POST endpoint forwards the incoming request itself
' and wraps each outcome through Helper, with an identifier (ERC21, ERC24, ERC27) that shows which
' path produced it.
Imports System.Net
Imports System.Net.Http
Imports System.Threading.Tasks
Imports System.Web.Http

Namespace Controllers
    Public Class EnrolmentRequestsController
        Inherits baseProAPIController

        Public Async Function GetApplicantPICSAsync(enrolmentRequestId As Integer) As Task(Of Object)

            Return Await MyBase.MakeCustomRequest(ProProduct.ProSolution)

        End Function

        Public Async Function PostApplicantPICSAsync() As Task(Of Object)

            Try

                ' The reply body must be a JSON object, since JObject.Parse throws on anything
                ' else, which then ends in the ERC27 branch.
                Dim currentRequest = Await FENSALIXWebAPICallLibrary.MakeRequest(HttpMethod.Post, Request, ProProduct.ProSolution, Nothing, Nothing)

                If currentRequest.IsSuccessStatusCode Then

                    Dim jsonContent = Await currentRequest.Content.ReadAsStringAsync
                    Dim jObj = Newtonsoft.Json.Linq.JObject.Parse(jsonContent)

                    ' Validate the response and return the data.
                    Return Helper.HandleEndpointResponse(jObj)

                Else

                    ' Any non-success status from downstream, whatever its code, reaches the
                    ' caller as 403 Forbidden.
                    Dim vr As New ValidationResult With {
                        .Identifier = "ERC21",
                        .StatusCode = HttpStatusCode.Forbidden,
                        .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.Forbidden)
                    }

                    Return Helper.CreateResponse(vr)

                End If

            Catch ex As HttpResponseException

                ' This catch must stay ahead of the general one, because VB takes the first
                ' matching Catch, so the caller keeps the exception's own status code.
                Dim vr As New ValidationResult With {
                    .Identifier = "ERC24",
                    .StatusCode = ex.Response.StatusCode,
                    .DataOrMessage = Helper.GetStatusMessage(ex.Response.StatusCode),
                    .CodeError = ex
                }

                Return Helper.CreateResponse(vr)

            Catch ex As Exception

                Dim vr As New ValidationResult With {
                    .Identifier = "ERC27",
                    .StatusCode = HttpStatusCode.InternalServerError,
                    .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.InternalServerError),
                    .CodeError = ex
                }

                Return Helper.CreateResponse(vr)

            End Try

        End Function

    End Class

End Namespace
