' Serves organisation data through the inherited request helper, supplying a route, file name,
' product, parameter set and one named filter.
Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
Public Class OrganisationsController
    Inherits baseProAPIController

    Public Async Function GetDataAsync(
        Optional organisationId As Integer? = Nothing) As Task(Of HttpResponseMessage)

        ' When no organisationId is supplied, ?. yields Nothing instead of throwing.
        Return Await MyBase.MakeCustomRequest("~/api/v1/apiOrganisation/data", "Organisations.json", ProProduct.ProSolution, APIParameters.Organisations,
                                       ("organisationId", organisationId?.ToString()))
    End Function

End Class
End Namespace
