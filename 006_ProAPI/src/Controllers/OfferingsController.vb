' Serves offering data by passing a fixed route, product and parameter set to the inherited
' request helper.
Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
Public Class OfferingsController
    Inherits baseProAPIController

    Public Async Function GetOfferingPICS(
        Optional offeringId As Integer? = Nothing) As Task(Of HttpResponseMessage)

        ' Unlike the sibling controllers, no file name is passed here; an absent offeringId
        ' becomes Nothing.
        Return Await MyBase.MakeCustomRequest("~/api/v1/apiOfferingPICS/data", Nothing, ProProduct.ProSolution, APIParameters.OfferingPICS,
                                 ("offeringId", offeringId?.ToString()))
    End Function

End Class
End Namespace
