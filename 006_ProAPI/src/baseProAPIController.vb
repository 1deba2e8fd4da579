' Shared controller helpers: mapping exceptions to HTTP error responses, reshaping a JSON result
' through a template file, and building a copy of the incoming request aimed at another URL.
' convertToTemplate reads and parses the template, then hands deep clones of template entries to
' replacePlaceholders, so the parsed template stays unchanged while each clone is filled from one
' item of the result's "data" array. Every template outcome, success or failure, comes back as a
' ValidationResult whose Identifier names the branch taken. prepareForwardingRequest reads the
' query string through HttpContext.Current, so it needs a live ASP.NET request.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Security.Claims
Imports System.Text
Imports System.Threading.Tasks
Imports System.Web
Imports System.Web.Http

Partial Public Class baseProAPIController
    Inherits ApiController

    ''' <summary>
    ''' Every path throws, so callers never receive a return value; other exceptions become a 400
    ''' whose body reads, for example, "Error encountered running API Call. Error:" followed by the
    ''' message when no method name is given.
    ''' </summary>
    Protected Friend Overridable Function HandleError(ByVal ex As Exception, _
    Optional ByVal MethodName As String = "", Optional Request As HttpRequestMessage = Nothing) As IHttpActionResult

        'If this is an HttpResponseException then simply throw it
        Dim httpException = TryCast(ex, HttpResponseException)
        ' An existing HttpResponseException already carries its status and body, so it passes
        ' through untouched.
        If httpException IsNot Nothing Then
            Throw ex
        End If

        If Len(MethodName) = 0 Then MethodName = "API Call"

        Dim resp As HttpResponseMessage = New HttpResponseMessage(HttpStatusCode.BadRequest)
        resp.Content = New StringContent("Error encountered running " & MethodName & ". Error:" & ex.Message)
        resp.ReasonPhrase = "Error"

        Throw New HttpResponseException(resp)

    End Function

    Private Function convertToTemplate(resultJson As String, templateFilePath As String, isArray As Boolean) As ValidationResult

        Try

            Dim templateContent As String = File.ReadAllText(templateFilePath)
            Dim templateJson As JObject = JObject.Parse(templateContent)
            Dim resultObj As JObject = JObject.Parse(resultJson)
            ' The result must carry a "data" array; if it is missing or not an array, the failure
            ' lands in the general catch as BPAC315.
            Dim resultData As JArray = CType(resultObj("data"), JArray)
            Dim output As New JObject()

            ' Array mode emits one output item per result item, plus optional pagination; single
            ' mode further down emits just the first result item.
            If isArray Then

                Dim templateData As JArray = CType(templateJson("data"), JArray)
                Dim outputData As New JArray()

                ' Only the template's first data element is used as the item shape; an empty array
                ' or an empty object there means no reshaping at all.
                If templateData.Count > 0 AndAlso CType(templateData(0), JObject).Properties().Any() Then
                    For Each item As JObject In resultData
                        ' Each item gets its own clone, because replacePlaceholders writes into
                        ' the object it is given.
                        Dim newItem As JObject = CType(templateData(0).DeepClone(), JObject)
                        replacePlaceholders(newItem, item)
                        outputData.Add(newItem)
                    Next
                Else
                    outputData = CType(resultData.DeepClone(), JArray)
                End If

                output("data") = outputData

                Dim templatePagination As JObject = CType(templateJson("pagination"), JObject)
                Dim resultPagination As JObject = CType(resultObj("pagination"), JObject)

                ' Pagination is written only when both the template and the result have a
                ' "pagination" key; an empty one in the template copies the result's pagination.
                If templatePagination IsNot Nothing AndAlso resultPagination IsNot Nothing Then
                    If templatePagination.Properties().Any() Then
                        Dim newPagination As JObject = CType(templatePagination.DeepClone(), JObject)
                        replacePlaceholders(newPagination, resultPagination)
                        output("pagination") = newPagination
                    Else
                        output("pagination") = resultPagination.DeepClone()
                    End If
                End If

                Return New ValidationResult With {
                    .Identifier = "BPAC318",
                    .StatusCode = HttpStatusCode.OK,
                    .DataOrMessage = output.ToString()
                }

            End If

            If resultData.Count > 0 Then

                Dim firstResult As JObject = CType(resultData(0), JObject)
                Dim templateData As JArray = CType(templateJson("data"), JArray)

                If templateData.Count > 0 AndAlso CType(templateData(0), JObject).Properties().Any() Then
                    Dim newItem As JObject = CType(templateData(0).DeepClone(), JObject)
                    replacePlaceholders(newItem, firstResult)
                    Return New ValidationResult With {
                        .Identifier = "BPAC318",
                        .StatusCode = HttpStatusCode.OK,
                        .DataOrMessage = newItem.ToString()
                    }
                End If

                Return New ValidationResult With {
                    .Identifier = "BPAC318",
                    .StatusCode = HttpStatusCode.OK,
                    .DataOrMessage = firstResult.ToString()
                }

            End If

            ' Single mode with an empty "data" array is reported as 404 rather than as an empty
            ' object.
            Return New ValidationResult With {
                .Identifier = "BPAC304",
                .StatusCode = HttpStatusCode.NotFound,
                .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.NotFound)
            }

        Catch ex As FileNotFoundException

            ' A malformed template or result both end here, since either JObject.Parse can raise
            ' JsonReaderException.
            Dim vr As New ValidationResult
            vr.Identifier = "BPAC309"
            vr.StatusCode = HttpStatusCode.InternalServerError
            vr.DataOrMessage = "Template file not found."
            vr.CodeError = ex
            Return vr

        Catch ex As JsonReaderException

            Dim vr As New ValidationResult
            vr.Identifier = "BPAC312"
            vr.StatusCode = HttpStatusCode.InternalServerError
            vr.DataOrMessage = "Invalid JSON format."
            vr.CodeError = ex
            Return vr

        Catch ex As Exception

            Return New ValidationResult With {
                .Identifier = "BPAC315",
                .StatusCode = HttpStatusCode.InternalServerError,
                .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.InternalServerError),
                .CodeError = ex
            }

        End Try

    End Function

    ''' <summary>
    ''' Walks the template recursively, and nested objects and array elements are all filled from
    ''' the same top-level result item. A string "&lt;field&gt;" takes the result's value,
    ''' "&lt;field:format&gt;" formats it, and a missing or null field gives JSON null. A plain
    ''' template value is overwritten when the result has a property of the same name, so literal
    ''' template values act as defaults.
    ''' </summary>
    Private Sub replacePlaceholders(templateItem As JObject, resultItem As JObject)

        ' The property list is a snapshot taken before any value is replaced.
        For Each prop As JProperty In templateItem.Properties().ToList()

            If TypeOf prop.Value Is JObject Then
                replacePlaceholders(CType(prop.Value, JObject), resultItem)
            ElseIf TypeOf prop.Value Is JArray Then
                For Each arrayItem As JObject In CType(prop.Value, JArray)
                    replacePlaceholders(arrayItem, resultItem)
                Next
            Else
                Dim valueText As String = prop.Value.ToString()

                If valueText.StartsWith("<") AndAlso valueText.EndsWith(">") Then

                    ' Trim strips every leading and trailing angle bracket, not just one of each.
                    Dim placeholder As String = valueText.Trim("<"c, ">"c)
                    ' Everything after the first colon is the format, so "<start:HH:mm>"
                    ' formats with "HH:mm".
                    Dim parts As String() = placeholder.Split({":"c}, 2)
                    Dim fieldName As String = parts(0)
                    ' Lookup is by exact property name on the result item.
                    Dim resultValue As JToken = resultItem(fieldName)

                    If resultValue IsNot Nothing AndAlso Not resultValue.Type = JTokenType.Null Then
                        If parts.Length > 1 Then
                            Dim formatText As String = parts(1)
                            Dim dateText As String = resultValue.ToString()
                            Dim parsedDate As DateTime = DateTime.MinValue

                            ' Dates are tried first with the current culture; a number is never
                            ' taken for a date ("1200.5" would parse as one).
                            If Not IsNumeric(dateText) AndAlso DateTime.TryParse(dateText, parsedDate) Then
                                Dim dateValue As DateTime = DateTime.Parse(resultValue.ToString())
                                prop.Value = dateValue.ToString(formatText)
                            ElseIf IsNumeric(resultValue.ToString()) Then
                                Dim numberValue As Decimal = Decimal.Parse(resultValue.ToString())
                                prop.Value = numberValue.ToString(formatText)
                            Else
                                ' A value that is neither a date nor a number is copied as is, and
                                ' the format is ignored.
                                prop.Value = resultValue
                            End If
                        Else
                            prop.Value = resultValue
                        End If
                    Else
                        prop.Value = Nothing
                    End If

                ElseIf resultItem.ContainsKey(prop.Name) Then
                    prop.Value = resultItem(prop.Name)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds a new request to actualApiUrl with the same method, headers, body and HTTP version,
    ''' and a query string rebuilt from the current request. keyParam names one parameter that is
    ''' written first, and parameterMapping renames the others.
    ''' </summary>
    Private Async Function prepareForwardingRequest(currentRequest As HttpRequestMessage, actualApiUrl As String, parameterMapping As Dictionary(Of String, String), keyParam As (String, String)) As Task(Of HttpRequestMessage)

        Dim forwardRequest As New HttpRequestMessage()
        forwardRequest.Method = currentRequest.Method

        ' Url.Content resolves the given path against the current request before the query is
        ' appended.
        Dim targetUrl As String = Url.Content(actualApiUrl)
        Dim queryString As NameValueCollection = HttpContext.Current.Request.QueryString
        Dim queryBuilder As New StringBuilder()

        If Not String.IsNullOrWhiteSpace(keyParam.Item1) Then
            ' A value passed in wins; otherwise the key parameter's value is taken from the
            ' incoming query string, and it is left out when both are empty.
            keyParam.Item2 = If(keyParam.Item2, queryString(keyParam.Item1))
            If Not String.IsNullOrEmpty(keyParam.Item2) Then
                queryBuilder.AppendFormat("{0}={1}&", keyParam.Item1, HttpUtility.UrlEncode(keyParam.Item2))
            End If
        End If

        For Each key As String In queryString.AllKeys
            ' The key parameter is skipped here, compared without regard to case, so it is not
            ' written twice.
            If Not String.IsNullOrEmpty(key) AndAlso key?.ToLower() <> keyParam.Item1?.ToLower() Then
                Dim mappedKey As String = key
                If parameterMapping IsNot Nothing AndAlso parameterMapping.ContainsKey(key) Then
                    mappedKey = parameterMapping(key)
                End If
                ' Example: incoming "?id=5&name=a b" with keyParam ("id", Nothing) and mapping
                ' name→fullName yields "id=5&fullName=a+b".
                queryBuilder.AppendFormat("{0}={1}&", mappedKey, HttpUtility.UrlEncode(queryString(key)))
            End If
        Next

        ' Drops the trailing "&" left by the last append; with no parameters the URL still ends in
        ' a bare "?".
        If queryBuilder.Length > 0 Then
            queryBuilder.Length -= 1
        End If

        Dim fullUrl As String = String.Format("{0}?{1}", targetUrl, queryBuilder.ToString())
        forwardRequest.RequestUri = New Uri(fullUrl)

        For Each header In currentRequest.Headers
            ' Multi-valued headers are joined with commas, and skipping validation lets headers
            ' through that the typed collection would refuse.
            forwardRequest.Headers.TryAddWithoutValidation(header.Key, String.Join(",", header.Value))
        Next

        If currentRequest.Content IsNot Nothing Then
            ' The body is read as a string and re-wrapped, so the forwarded content is text built
            ' from the incoming body.
            Dim requestBody As String = Await currentRequest.Content.ReadAsStringAsync()
            forwardRequest.Content = New StringContent(requestBody)
            For Each header In currentRequest.Content.Headers
                ' The original's value replaces the one StringContent sets (Content-Type text/plain).
                forwardRequest.Content.Headers.Remove(header.Key)
                forwardRequest.Content.Headers.TryAddWithoutValidation(header.Key, String.Join(",", header.Value))
            Next
        End If

        forwardRequest.Version = currentRequest.Version

        Return forwardRequest

    End Function

End Class
