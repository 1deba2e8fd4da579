Imports System.Net.Http
Imports System.Web.Http

Namespace Controllers
    ''' <summary>
    ''' This class handles 404 errors, allowing it to be handled better on the front end.
    ''' </summary>
    Public Class ErrorController
        Inherits baseProAPIController

        ''' <summary>
        ''' Accepts every common HTTP verb so that an unmatched route of any method lands here.
        ''' </summary>
        <HttpGet>
        <HttpPost>
        <HttpPut>
        <HttpDelete>
        <HttpOptions>
        Public Function Handle404() As HttpResponseMessage


            Return Nothing

        End Function

    End Class

End Namespace
