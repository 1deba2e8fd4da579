' Serves fee data by delegating to the inherited request helper with a fee-specific route, file
' name and parameter set.
Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
Public Class FeesController
    Inherits baseProAPIController

    Public Async Function GetDataAsync(
        Optional feeId As Integer? = Nothing) As Task(Of HttpResponseMessage)

        ' When no feeId is supplied, ?. turns it into Nothing rather than an empty string.
        Return Await MyBase.MakeCustomRequest("~/api/v1/apiFeeData/data", "Fees.json", ProProduct.ProSolution, APIParameters.Fees, ("feeId", feeId?.ToString()))
    End Function

End Class
End Namespace
