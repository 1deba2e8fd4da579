Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions
Imports Microsoft.OpenApi.Models
Imports Microsoft.OpenApi.Readers
Imports System.Web.Http

''' <summary>
''' Checks a request's path, method, query and path parameters and Accept header against one OpenAPI
''' definition loaded at construction. A result with status OK means the request is valid.
''' </summary>
Public Class OpenApiValidator

    Private _openApiSpec As OpenApiDocument

    ''' <summary>
    ''' Constructor to load the OpenAPI specification.
    ''' </summary>
    Public Sub New(definitionPath As String)
        ' The whole file is read here, so a missing file throws from the constructor, not during
        ' validation.
        Dim text As String = IO.File.ReadAllText(definitionPath)
        Dim reader As OpenApiStringReader = New OpenApiStringReader()
        Dim diagnostic As OpenApiDiagnostic = New OpenApiDiagnostic()
        _openApiSpec = reader.Read(text, diagnostic)

        ' Parse errors do not throw: they are written to the console and the parsed document is
        ' kept.
        If diagnostic.Errors.Any() Then
            For Each er In diagnostic.Errors
                Console.WriteLine($"Error: {er.Message}")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Validates the given HTTP request against the OpenAPI specification.
    ''' </summary>
    Public Function ValidateRequest(request As Net.Http.HttpRequestMessage) As ValidationResult
        ' Any exception during validation becomes a 500 result carrying the exception instead of
        ' propagating.
        Try
            ' - Remove all path parts before the root of the current virtual path
            Dim virtualPathRoot As String = request.GetRequestContext().VirtualPathRoot
            ' Every "/api/v1" occurrence is removed, so definition paths are written without it;
            ' e.g. "/api/v1/Fees/data" becomes "/Fees/data".
            Dim requestedPath As String = request.RequestUri.AbsolutePath.Replace("/api/v1", "")
            ' The virtual root is removed only when it is a real sub-path. E.g. "/pro/api/v1/Fees"
            ' first becomes "/pro/Fees", then "/Fees" for root "/pro".
            If Not String.IsNullOrEmpty(virtualPathRoot) AndAlso virtualPathRoot <> "/" AndAlso requestedPath.StartsWith(virtualPathRoot, StringComparison.OrdinalIgnoreCase) Then
                requestedPath = requestedPath.Substring(virtualPathRoot.Length)
            End If

            Dim method As String = request.Method.Method.ToUpper()
            Dim opType As OperationType
            ' OperationType members are title-case (Get, Post) and TryParse is case-sensitive
            ' here, so the method is converted first; an unknown verb yields 400.
            If Not [Enum].TryParse(Helper.ToTitleCase(method), opType) Then
                Return New ValidationResult() With {
                    .Identifier = "OAVH77",
                    .StatusCode = HttpStatusCode.BadRequest,
                    .DataOrMessage = $"Invalid HTTP method: {method}"
                }
            End If

            ' - Search for the matching path (including placeholders)
            Dim matchingPath = _openApiSpec.Paths.FirstOrDefault(Function(p) String.Equals(p.Key, requestedPath, StringComparison.OrdinalIgnoreCase))

            ' FirstOrDefault on a dictionary returns an empty pair when nothing matches, so a
            ' Nothing key means no literal path matched.
            If matchingPath.Key IsNot Nothing Then

                ' - Path found directly, validate it
                Dim operationSpec As OpenApiPathItem = matchingPath.Value
                ' A known path without the requested method yields 405, not 404.
                If operationSpec.Operations.ContainsKey(opType) Then
                    Dim specOperation = operationSpec.Operations(opType)
                    Dim parametersResult = validateParameters(request, specOperation)
                    ' Parameters are checked before headers; the first failing stage's result is
                    ' returned.
                    If parametersResult.StatusCode = HttpStatusCode.OK Then
                        Return validateHeaders(request, specOperation)
                    Else
                        Return parametersResult
                    End If
                Else
                    Return New ValidationResult() With {
                        .Identifier = "OAVH86",
                        .StatusCode = HttpStatusCode.MethodNotAllowed,
                        .DataOrMessage = $"The requested resource exists but the method is not allowed.: {method}"
                    }
                End If
            Else

                ' - Search for paths with placeholders
                For Each pathKey In _openApiSpec.Paths.Keys
                    ' Templated paths are tried in definition order. The first template whose
                    ' segments fit decides the result.
                    If pathKey.Contains("{") Then
                        Dim pathParameter As Dictionary(Of String, String) = matchAndExtractPathParameter(pathKey, requestedPath)

                        If pathParameter IsNot Nothing Then
                            ' A template that fits the path but lacks the method returns 405 at
                            ' once, without trying later templates.
                            If _openApiSpec.Paths(pathKey).Operations.ContainsKey(opType) Then
                                Dim specOperation = _openApiSpec.Paths(pathKey).Operations(opType)

                                If specOperation IsNot Nothing Then
                                    ' Validate the request parameters and check if everything is valid
                                    Dim parametersResult = validateParameters(request, specOperation, pathParameter)
                                    If parametersResult.StatusCode = HttpStatusCode.OK Then
                                        Return validateHeaders(request, specOperation) ' - Return if headers validation passes
                                    Else
                                        Return parametersResult
                                    End If
                                End If
                                ' Continue the loop, don't return any invalid results yet in case other matching paths succeed
                            Else
                                Return New ValidationResult() With {
                                    .Identifier = "OAVH104",
                                    .StatusCode = HttpStatusCode.MethodNotAllowed,
                                    .DataOrMessage = $"The requested resource exists but the method is not allowed.: {method}"
                                }
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Return New ValidationResult() With {
                .Identifier = "OAVH111",
                .StatusCode = HttpStatusCode.InternalServerError,
                .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.InternalServerError),
                .CodeError = ex
            }
        End Try

        ' Reached only when no literal or templated path matched.
        Return New ValidationResult() With {
            .Identifier = "OAVH113",
            .StatusCode = HttpStatusCode.NotFound,
            .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.NotFound)
        }

    End Function

    ''' <summary>
    ''' Validates the path by comparing the incoming request path with the OpenAPI spec path and extracting the path parameters.
    ''' Returns the extracted path parameters by placeholder name if it matches, otherwise returns null.
    ''' </summary>
    ''' <param name="pathPattern">The OpenAPI spec path with placeholders (e.g., '/users/{id}')</param>
    ''' <param name="requestPath">The actual request path (e.g., '/users/123')</param>
    ''' <returns>The extracted path parameters or null if it doesn't match</returns>
    Private Function matchAndExtractPathParameter(pathPattern As String, requestPath As String) As Dictionary(Of String, String)
        ' Split keeps empty segments, so a trailing slash adds one: "/users/123/" has 4 segments
        ' against 3 for "/users/{id}".
        Dim patternSegments As String() = pathPattern.Split("/"c)
        Dim requestSegments As String() = requestPath.Split("/"c)

        ' - Compare each part of the path
        If patternSegments.Length <> requestSegments.Length Then
            Return Nothing ' - Paths do not match if the segment count is different
        End If

        Dim pathParameter As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To patternSegments.Length - 1
            ' - If the pattern segment is a placeholder (e.g., '{id}'), extract the value from the request
            If patternSegments(i).StartsWith("{") AndAlso patternSegments(i).EndsWith("}") Then
                ' Each value is kept under its placeholder's name, e.g. "/a/{x}/{y}" against
                ' "/a/1/2" gives x = "1" and y = "2".
                pathParameter(patternSegments(i).Trim("{"c, "}"c)) = requestSegments(i) ' Store the path parameter value (e.g., "123")
            ElseIf Not String.Equals(patternSegments(i), requestSegments(i), StringComparison.OrdinalIgnoreCase) Then
                Return Nothing ' - If any part of the path doesn't match, return Nothing
            End If
        Next

        ' Nothing if no whole segment is a placeholder, which the caller treats as no match.
        Return If(pathParameter.Count > 0, pathParameter, Nothing)
    End Function

    ''' <summary>
    ''' Validates the parameters, optionally including path parameters.
    ''' </summary>
    Private Function validateParameters(request As Net.Http.HttpRequestMessage, operationSpec As OpenApiOperation, Optional pathParameter As Dictionary(Of String, String) = Nothing) As ValidationResult
        Dim providedQueryParameters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ' - Get query parameters from the request (case-insensitive); a repeated name is comma-joined, as it is forwarded
        providedQueryParameters = request.GetQueryNameValuePairs().GroupBy(Function(k) k.Key, StringComparer.OrdinalIgnoreCase).ToDictionary(Function(g) g.Key, Function(g) String.Join(",", g.Select(Function(v) v.Value)), StringComparer.OrdinalIgnoreCase)

        ' - Collect validation issues
        Dim issues As New List(Of ValidationIssue)

        ' - Query and Header parameters validation
        Dim definedQueryParameters = New HashSet(Of String)(operationSpec.Parameters.Where(Function(p) p.In = ParameterLocation.Query).Select(Function(p) p.Name)) ' - Defined query parameters in the spec

        ' - Check for extra or missing query parameters (path parameters are validated separately)
        Dim extraQueryParameters = providedQueryParameters.Keys.Except(definedQueryParameters, StringComparer.OrdinalIgnoreCase)

        ' - Check for extra query parameters (path params aren't included in this check)
        If extraQueryParameters.Any() Then
            ' Undeclared query names are reported case-insensitively; e.g. "?ID=1" matches a
            ' declared "id".
            issues.AddRange(extraQueryParameters.Select(Function(param) New ValidationIssue() With {.FieldName = param, .[Error] = "Invalid query parameter."}))
        End If

        For Each parameter In operationSpec.Parameters

            Dim parameterName = parameter.Name
            Dim isPathParameter As Boolean = parameter.In = ParameterLocation.Path
            ' Path parameters always count as provided and each receives the value of its own
            ' placeholder in the URL.
            Dim parameterProvided = isPathParameter OrElse providedQueryParameters.ContainsKey(parameterName)
            Dim parameterValue = If(isPathParameter, If(pathParameter IsNot Nothing AndAlso pathParameter.ContainsKey(parameterName), pathParameter(parameterName), Nothing), If(providedQueryParameters.ContainsKey(parameterName), providedQueryParameters(parameterName), Nothing))

            ' - Check for required parameters
            If parameter.Required AndAlso String.IsNullOrEmpty(parameterValue) Then
                issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Missing required parameter"})
                Continue For
            Else

                ' An absent optional parameter skips all checks, but a present empty value is
                ' still type-checked.
                If parameterProvided Then
                    ' - Perform type and format validation only if the parameter is provided
                    If parameter.Schema.MinLength IsNot Nothing AndAlso parameterValue.Length < parameter.Schema.MinLength Then
                        issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Parameter is too short."})
                    End If

                    If parameter.Schema.MaxLength IsNot Nothing AndAlso parameterValue.Length > parameter.Schema.MaxLength Then
                        issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Parameter is too long."})
                    End If

                    ' - Validate parameter type
                    Dim declaredType As String = parameter.Schema.Type
                    Dim schemaFormat As String = parameter.Schema.Format

                    ' Types not listed here, such as arrays and objects, get no type check.
                    Select Case declaredType
                        Case "integer"
                            Dim intValue As Integer
                            ' Integer.TryParse is 32-bit, so an int64 value above 2147483647 is
                            ' reported as not an integer.
                            If Not Integer.TryParse(parameterValue, intValue) Then
                                issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Parameter must be an integer."})
                            Else
                                ' - Check for numeric constraints
                                If parameter.Schema.Minimum IsNot Nothing AndAlso intValue < parameter.Schema.Minimum Then
                                    issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter is below the minimum value of {parameter.Schema.Minimum}"})
                                End If

                                If parameter.Schema.Maximum IsNot Nothing AndAlso intValue > parameter.Schema.Maximum Then
                                    issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter exceeds the maximum value of {parameter.Schema.Maximum}"})
                                End If
                            End If

                        Case "number"
                            Dim doubleValue As Double
                            ' Parsing uses the server's current culture, which decides the
                            ' accepted decimal separator.
                            If Not Double.TryParse(parameterValue, doubleValue) Then
                                issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Parameter must be an number."})
                            Else
                                ' - Check for numeric constraints
                                If parameter.Schema.Minimum IsNot Nothing AndAlso doubleValue < Convert.ToDouble(parameter.Schema.Minimum) Then
                                    issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter is below the minimum value of {parameter.Schema.Minimum}"})
                                End If

                                If parameter.Schema.Maximum IsNot Nothing AndAlso doubleValue > Convert.ToDouble(parameter.Schema.Maximum) Then
                                    issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter exceeds the maximum value of {parameter.Schema.Maximum}"})
                                End If
                            End If

                        Case "boolean"
                            Dim boolValue As Boolean
                            ' Boolean.TryParse accepts only "true" or "false" in any case; "1"
                            ' fails.
                            If Not Boolean.TryParse(parameterValue, boolValue) Then
                                issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = "Parameter must be a boolean."})
                            End If

                        Case "string"
                            ' - Format validation for strings (dates, emails, etc.)
                            If Not String.IsNullOrEmpty(schemaFormat) Then
                                ' String formats other than these three are not checked.
                                Select Case schemaFormat

                                    Case "date-time" ' - ISO 8601
                                        Dim dateValue As DateTime
                                        ' DateTime.TryParse accepts any date readable in the
                                        ' current culture; "date" and "date-time" share this
                                        ' check.
                                        If Not DateTime.TryParse(parameterValue, dateValue) Then
                                            issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter must be a valid {schemaFormat}."})
                                        End If

                                    Case "date" ' - ISO 8601
                                        Dim dateValue As DateTime
                                        If Not DateTime.TryParse(parameterValue, dateValue) Then
                                            issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter must be a valid {schemaFormat}."})
                                        End If

                                    Case "email"
                                        If Not Regex.IsMatch(parameterValue, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
                                            issues.Add(New ValidationIssue() With {.FieldName = parameterName, .[Error] = $"Parameter must be a valid {schemaFormat}."})
                                        End If

                                End Select
                            End If

                    End Select
                End If
            End If
        Next

        ' All issues are gathered first, so one response lists every bad parameter.
        If issues.Count > 0 Then
            Return New ValidationResult() With {
                .Identifier = "OAVH244",
                .StatusCode = HttpStatusCode.BadRequest,
                .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.BadRequest),
                .ValidationIssues = issues
            }
        End If

        Return New ValidationResult() With {.StatusCode = HttpStatusCode.OK}
    End Function

    ''' <summary>
    ''' With no Accept header every request passes this check.
    ''' </summary>
    Private Function validateHeaders(request As Net.Http.HttpRequestMessage, operationSpec As OpenApiOperation)

        ' - Validate Accept header (if defined in spec)
        If request.Headers.Accept IsNot Nothing AndAlso request.Headers.Accept.Count > 0 Then
            ' Supported types come from every declared response, error responses included.
            Dim supportedMediaTypes = operationSpec.Responses.Where(Function(r) r.Value.Content IsNot Nothing).SelectMany(Function(r) r.Value.Content.Keys).Distinct().ToList()
            Dim isMediaTypeValid = False
            For Each acceptHeader In request.Headers.Accept
                If acceptHeader IsNot Nothing AndAlso Not String.IsNullOrEmpty(acceptHeader.MediaType) AndAlso acceptHeader.MediaType <> "*/*" Then

                    ' - Compare the media types here; a type wildcard such as "application/*" matches by prefix
                    If supportedMediaTypes.Contains(acceptHeader.MediaType, StringComparer.OrdinalIgnoreCase) OrElse (acceptHeader.MediaType.EndsWith("/*") AndAlso supportedMediaTypes.Any(Function(t) t.StartsWith(acceptHeader.MediaType.Substring(0, acceptHeader.MediaType.Length - 1), StringComparison.OrdinalIgnoreCase))) Then
                        isMediaTypeValid = True
                    End If
                Else
                    ' - Wildcard or empty media type accepts any response
                    isMediaTypeValid = True
                End If
            Next

            ' A non-empty Accept header with no supported type yields 406.
            If Not isMediaTypeValid Then
                Return New ValidationResult() With {
                    .Identifier = "OAVH280",
                    .StatusCode = HttpStatusCode.NotAcceptable,
                    .DataOrMessage = Helper.GetStatusMessage(HttpStatusCode.NotAcceptable)
                }
            End If
        End If

        Return New ValidationResult() With {.StatusCode = HttpStatusCode.OK} ' - No issues

    End Function

End Class
