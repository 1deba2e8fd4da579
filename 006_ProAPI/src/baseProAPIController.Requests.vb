Imports System.IO
Imports System.Net
Imports System.Net.Http

Partial Public Class baseProAPIController

    ''' <summary>
    ''' Forwards this request to the product at the same path, with its query and headers, and returns the product's
    ''' answer unchanged.
    ''' </summary>
    Protected Async Function MakeCustomRequest(product As ProProduct) As Task(Of Object)
        Try
            Return Await FENSALIXWebAPICallLibrary.MakeRequest(Request.Method, Request, product)
        Catch ex As Exception
            Return HandleError(ex, "MakeCustomRequest", Request)
        End Try
    End Function

    ''' <summary>
    ''' Forwards this request to actualApiUrl on the product, with the query names mapped and the key parameter first,
    ''' and reshapes the answer through the template file in Templates/: one object when a key value is given, else
    ''' the list with its pagination. Without a template file the answer is returned as it came.
    ''' </summary>
    Protected Async Function MakeCustomRequest(actualApiUrl As String, templateFileName As String, product As ProProduct,
                                               parameterMapping As Dictionary(Of String, String), keyParam As (String, String)) As Task(Of HttpResponseMessage)
        Try
            Dim forwardRequest As HttpRequestMessage = Await prepareForwardingRequest(Request, actualApiUrl, parameterMapping, keyParam)
            Dim productResponse As HttpResponseMessage = Await FENSALIXWebAPICallLibrary.MakeRequest(forwardRequest.Method, forwardRequest, product)
            Dim resultJson As String = Await productResponse.Content.ReadAsStringAsync()

            If String.IsNullOrEmpty(templateFileName) Then
                Return Helper.CreateResponse(New ValidationResult With {.StatusCode = HttpStatusCode.OK, .DataOrMessage = resultJson})
            End If

            Dim templateFilePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", templateFileName)
            Return Helper.CreateResponse(convertToTemplate(resultJson, templateFilePath, String.IsNullOrEmpty(keyParam.Item2)))
        Catch ex As Exception
            Return HandleError(ex, "MakeCustomRequest", Request)
        End Try
    End Function

End Class
