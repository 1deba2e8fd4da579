' Serves fee payment data by handing a route, file name, product, parameter set and an optional
' feePaymentId filter to the inherited request helper.
Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
Public Class PaymentsController
    Inherits baseProAPIController

    Public Async Function GetDataAsync(
        Optional feePaymentId As Integer? = Nothing) As Task(Of HttpResponseMessage)

        Return Await MyBase.MakeCustomRequest("~/api/v1/apiPaymentData/data", "Payments.json", ProProduct.ProSolution, APIParameters.Payments,
                                       ("feePaymentId", feePaymentId?.ToString()))
    End Function

End Class
End Namespace
