' Serves student data through the inherited request helper, filtered by an optional reference
' string.
Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
Public Class StudentsController
    Inherits baseProAPIController

    Public Async Function GetDataAsync(
        Optional refNo As String = Nothing) As Task(Of HttpResponseMessage)

        ' refNo is already a String, so it is passed through unconverted, Nothing included.
        Return Await MyBase.MakeCustomRequest("~/api/v1/apiStudent/data", "Students.json", ProProduct.ProSolution, APIParameters.Students,
                                       ("refNo", refNo))
    End Function

End Class
End Namespace
