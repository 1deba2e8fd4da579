Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Configuration
Imports System.Net.Http
Imports System.Net
Imports System.Web.Http
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Web.Http.Cors
Imports Newtonsoft.Json.Serialization
Imports System.Web.Http.Controllers
Imports Microsoft.OpenApi
Imports Microsoft.OpenApi.Readers
Imports System.IO


''' <summary>
''' Shared helpers that turn validation results and backend replies into RFC 7807 problem+json
''' responses.
''' </summary>
Public Class Helper

    ''' <summary>
    ''' Prefix of every problem "type" URL. IsErrorPreFormatted spots already-built responses by
    ''' this prefix, so changing it stops earlier responses from being recognised.
    ''' </summary>
    Public Shared Property ErrorUrl As String = "https://errors.example/problem/"

    ''' <summary>
    ''' Converts String to Titecase
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    Public Shared Function ToTitleCase(input As String) As String
        Dim culture = CultureInfo.CurrentCulture
        Dim textInfo = culture.TextInfo

        ' The input is lowercased first because TextInfo.ToTitleCase leaves all-caps words
        ' unchanged ("NOT FOUND" becomes "Not Found"). The result depends on the current culture.
        ToTitleCase = textInfo.ToTitleCase(input.ToLower())
    End Function

    ''' <summary>
    ''' Inserts space before Captial letter if exists (ex. "ShipmentItem" => "Shipment Item"
    ''' This will affect strings like DHL
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    Public Shared Function InsertSpacesByTitleCase(input As String) As String
        ' Splits before every uppercase letter except the first: "NotFound" becomes "Not Found",
        ' but "DHL" becomes "D H L".
        Dim splitRegex As New Regex("(?<!^)(?=[A-Z])")
        InsertSpacesByTitleCase = String.Join(" ", splitRegex.Split(input))
    End Function


    ''' <summary>
    ''' Retrieves a setting from the app's configuration file.
    ''' </summary>
    ''' <param name="settingName">The name of the setting to retrieve.</param>
    ''' <param name="defaultValue">The default value to return if the setting is not found or cannot be converted.</param>
    ''' <returns>The converted value of the setting or the default value.</returns>
    Public Shared Function GetAppSetting(Of T)(settingName As String, Optional defaultValue As T = Nothing) As T

        Dim value = ConfigurationManager.AppSettings(settingName)
        ' A missing setting and an empty one both give the default.
        If String.IsNullOrEmpty(value) Then Return defaultValue

        Try
            ' A value that will not convert to T (for example "yes" for a Boolean) gives the
            ' default instead of throwing.
            Return CType(Convert.ChangeType(value, GetType(T)), T)
        Catch ex As Exception
            Return defaultValue
        End Try

    End Function


    ''' <summary>
    ''' Creates an HTTP response message based on the provided validation result.
    ''' </summary>
    ''' <param name="validationResult">The validation result to base the response on.</param>
    ''' <returns>An HttpResponseMessage representing the result of the validation.</returns>
    Public Shared Function CreateResponse(validationResult As ValidationResult) As System.Net.Http.HttpResponseMessage

        ' Check if the validation result status code is OK
        If validationResult.StatusCode = HttpStatusCode.OK Then
            ' Create an HTTP response message with the status code and JSON content
            Dim response As New HttpResponseMessage(validationResult.StatusCode)
            ' On success DataOrMessage is sent unchanged as the JSON body, so it must already be
            ' JSON text.
            response.Content = New StringContent(validationResult.DataOrMessage, System.Text.Encoding.UTF8, "application/json")
            Return response
        Else
            ' A response already built by this helper is returned as it is, so it is not wrapped
            ' in a second error body.
            If IsErrorPreFormatted(validationResult.CodeError) Then Return DirectCast(validationResult.CodeError, HttpResponseException).Response

            ' Construct the error response JSON based on RFC 7807
            Dim devMode = GetAppSetting("DevMode", False)

            ' Initialize the ErrorResponse object
            Dim errorBody As ErrorResponse = New ErrorResponse With {
                .Type = $"{ErrorUrl}{CInt(validationResult.StatusCode)}", ' URL that points to this HTTP Status Code,
                .Title = InsertSpacesByTitleCase(validationResult.StatusCode.ToString()),
                .Status = CInt(validationResult.StatusCode),
                .Detail = $"{validationResult.DataOrMessage}{If(String.IsNullOrWhiteSpace(validationResult.Identifier), "", $" ({validationResult.Identifier})")}"
            }

            ' Add Validation Issues
            If validationResult.ValidationIssues.Count > 0 Then errorBody.Issues = validationResult.ValidationIssues

            ' If in development mode, include additional info
            If devMode AndAlso validationResult.CodeError IsNot Nothing Then
                ' Exception details and stack traces appear only when DevMode converts to True. A
                ' missing or unparseable setting counts as False.
                errorBody.AdditionalInfo = GetExceptionDetails(validationResult.CodeError)
            End If

            ' Serialize the custom error response to JSON
            Dim settings As New JsonSerializerSettings() With {
                .NullValueHandling = NullValueHandling.Ignore,
                .ContractResolver = New CamelCasePropertyNamesContractResolver ' Convert properties to camel case
            }
            ' Ignoring nulls drops AdditionalInfo and Issues when they are unset. Names come out
            ' camelCase, e.g. {"type":".../404","title":"Not Found","status":404,"detail":"...
            ' (HELPER111)"}.
            Dim jsonString As String = JsonConvert.SerializeObject(errorBody, settings)

            ' Create an HTTP response message with the error status code and JSON content
            Dim response As New HttpResponseMessage(validationResult.StatusCode) With {
                .Content = New StringContent(jsonString, System.Text.Encoding.UTF8, "application/problem+json")
            }

            Return response
        End If 'validationResult.StatusCode = HttpStatusCode.OK
    End Function

    ''' <summary>
    ''' Returns an anonymous object on success and an HttpResponseMessage on every other path, hence
    ''' the Object return type.
    ''' </summary>
    Public Shared Function HandleEndpointResponse(rawResponse As JObject) As Object

        Dim endpointResult As New ValidationResult
        ' The comparison ignores case. A missing "status" gives Nothing and falls to the final 500
        ' branch.
        Dim statusText = rawResponse("status")?.ToString()?.ToLower()

        If statusText = "success" Then
            Dim warningsToken As JToken = rawResponse("warnings")
            Dim AC3Warnings As New List(Of Object)
            If warningsToken IsNot Nothing Then
                For Each warning In warningsToken
                    ' Each warning is read from "Columns" and "Message". Missing keys give Nothing
                    ' instead of an error.
                    AC3Warnings.Add(New With {.fields = warning("Columns")?.ToString(), .message = warning("Message")?.ToString()})
                Next
            End If
            Return New With {.status = "success", .recordId = rawResponse("recordId"), .warnings = AC3Warnings}
        ElseIf statusText = "failed" AndAlso rawResponse("exception") IsNot Nothing Then
            ' Set error status code and details
            endpointResult.StatusCode = CType(Convert.ToInt32(rawResponse("errorCode")), HttpStatusCode)

            ' If the exception is due to a server error, I want to be create the exception from the JSON data
            If Not rawResponse("errorCode")?.ToString() = "500" Then endpointResult.DataOrMessage = rawResponse("exception")?("message")?.ToString() Else endpointResult.DataOrMessage = GetStatusMessage(endpointResult.StatusCode)
            ' The backend exception is rebuilt so dev mode can show its type, message and stack
            ' trace. For errorCode 500 the backend message is replaced by the generic status text.
            endpointResult.CodeError = GetExceptionFromJson(rawResponse)
            endpointResult.Identifier = "HELPER107"

        ElseIf statusText = "failed" Then
            ' A failure without an exception is reported as 400, with each warning turned into a
            ' field issue.
            endpointResult.StatusCode = HttpStatusCode.BadRequest
            endpointResult.Identifier = "HELPER111"
            endpointResult.DataOrMessage = "Errors while processing a request."

            ' Extract and add ValidationIssues
            Dim warningsToken As JToken = rawResponse("warnings")
            If warningsToken IsNot Nothing Then
                For Each warning In warningsToken
                    Dim issue As New ValidationIssue() With {
                     .FieldName = warning("Columns")?.ToString(),
                     .Error = warning("Message")?.ToString()
                 }
                    endpointResult.ValidationIssues.Add(issue)
                Next
            End If

        Else
            ' General server error (e.g., 500-class error)
            endpointResult.StatusCode = HttpStatusCode.InternalServerError
            ' Any other or missing status becomes a generic 500.
            endpointResult.DataOrMessage = GetStatusMessage(endpointResult.StatusCode)
            endpointResult.Identifier = "HELPER127"
        End If
        HandleEndpointResponse = CreateResponse(endpointResult)
    End Function

    ''' <summary>
    ''' Checks if the provided exception is of a specific pre-formatted type.
    ''' </summary>
    ''' <param name="ex">The exception to check.</param>
    ''' <returns>True if the exception is of the pre-formatted type; otherwise, false.</returns>
    Public Shared Function IsErrorPreFormatted(ex As Exception) As Boolean
        If TypeOf ex Is HttpResponseException Then
            Try
                Dim responseMessage As String = DirectCast(ex, HttpResponseException).Response.Content.ReadAsStringAsync().Result
                Dim responseObject As JObject = JObject.Parse(responseMessage)
                ' This is a substring match, so any type containing the prefix counts. A body that
                ' is not JSON is swallowed and gives False.
                If responseObject.ContainsKey("type") AndAlso responseObject("type").ToString().Contains($"{ErrorUrl}") Then
                    Return True
                End If
            Catch ex2 As Exception
            End Try
        End If
        Return False
    End Function


    ''' <summary>
    ''' Returns a human-readable description for the given HTTP status code. These messages will be returned to API consumers giving
    ''' them actional feedback in a plain English. We can expand these as and when we see common errors.
    ''' </summary>
    ''' <param name="statusCode">One of the many HTTP Status Code. There are plenty of these and they are globally identifiable.</param>
    ''' <returns>A human friendly error message for each HTTP status code.</returns>
    Public Shared Function GetStatusMessage(statusCode As System.Net.HttpStatusCode) As String

        ' Codes not listed here, e.g. 409 Conflict, get "Unknown status code."
        Select Case statusCode

            ' 2xx Success
            Case HttpStatusCode.OK
                Return "The request was successful."

            Case HttpStatusCode.Created
                Return "The resource was successfully created."

            ' 4xx Client errors
            Case HttpStatusCode.BadRequest
                Return "The request could not be completed due to malformed input."

            Case HttpStatusCode.Unauthorized
                Return "Authorization failed. Ensure your API credentials are valid and included in the request."

            Case HttpStatusCode.Forbidden
                Return "The server understood the request, but refuses to authorize it."

            Case HttpStatusCode.NotFound
                Return "The requested resource cannot be located."

            ' 5xx Server errors
            Case HttpStatusCode.InternalServerError
                Return "The server encountered an unexpected condition."

            Case HttpStatusCode.ServiceUnavailable
                Return "The server is currently unavailable. Please try again later."

            Case HttpStatusCode.NotAcceptable
                Return "The requested resource is not available in a format that is acceptable according to the 'Accept' header."

            Case Else
                Return "Unknown status code."

        End Select

    End Function


    ''' <summary>
    ''' Converts the exception and its inner exceptions into a dictionary structure for easy serialization and logging.
    ''' </summary>
    ''' <param name="ex">The exception to convert.</param>
    ''' <returns>A dictionary representing the exception details.</returns>
    Private Shared Function GetExceptionDetails(ex As Exception) As Object
        ' Calls itself for each InnerException, so the whole chain nests under "InnerException"
        ' keys.
        Dim ExceptionDetails As New Dictionary(Of String, Object) From {
            {"Message", ex.Message},
            {"StackTrace", ex.StackTrace}
        }

        If TypeOf ex Is HttpResponseException Then
            Dim httpEx As HttpResponseException = DirectCast(ex, HttpResponseException)
            If httpEx.Response IsNot Nothing Then
                ' The wrapped response body is included as raw text, not as parsed JSON.
                ExceptionDetails("Response") = httpEx.Response.Content.ReadAsStringAsync().Result
            End If
        End If

        If ex.InnerException IsNot Nothing Then
            ExceptionDetails("InnerException") = GetExceptionDetails(ex.InnerException)
        End If

        Return ExceptionDetails
    End Function


    Private Shared Function GetExceptionFromJson(rawResponse As JObject) As Exception
        Dim innerExceptionJson = rawResponse("exception")?("innerException")
        ' Only one level of innerException is read from the JSON. Missing fields print as empty
        ' text around the ": " separator.
        Dim innerEx = If(innerExceptionJson IsNot Nothing, New Exception($"{innerExceptionJson("type")}: {innerExceptionJson("message")}{vbCrLf}{innerExceptionJson("stackTrace")}"), Nothing)
        Return New Exception($"{rawResponse("exception")?("type")}: {rawResponse("exception")?("message")}{vbCrLf}{rawResponse("exception")?("stackTrace")}", innerEx)
    End Function

End Class
