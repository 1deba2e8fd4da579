''' <summary>
''' Bearer token claims and the OpenAPI validation, in front of every forwarded call.
''' </summary>
Public Class GuardTests

    <Theory>
    <InlineData(Nothing)>
    <InlineData("{""iss"":""https://id.example"",""azp"":""client-1""}")>
    <InlineData("{""iss"":""https://id.example"",""azp"":""client-1"",""organisation_reference"":""ORG1"",""exp"":1000000000}")>
    Public Sub MissingTokenOrClaimOrExpiredTokenIs401AndNothingIsForwarded(claims As String)
        Dim r = Send("GET", "http://localhost/api/v1/Students", "{""data"":[]}", token:=If(claims Is Nothing, Nothing, Jwt(claims)))

        Assert.Equal(HttpStatusCode.Unauthorized, r.Response.StatusCode)
        Assert.Null(r.Forwarded)
    End Sub

    <Theory>
    <InlineData("GET", "http://localhost/api/v1/Teachers", Nothing, HttpStatusCode.NotFound)>
    <InlineData("DELETE", "http://localhost/api/v1/Students/S1001", Nothing, HttpStatusCode.MethodNotAllowed)>
    <InlineData("GET", "http://localhost/api/v1/Students", "text/xml", HttpStatusCode.NotAcceptable)>
    Public Sub RequestsOutsideTheDefinitionAreRefused(method As String, url As String, accept As String, expected As HttpStatusCode)
        Dim r = Send(method, url, "{""data"":[]}", accept:=accept)

        Assert.Equal(expected, r.Response.StatusCode)
        Assert.Equal("application/problem+json", r.Response.Content.Headers.ContentType.MediaType)
        Assert.Null(r.Forwarded)
    End Sub

    <Fact>
    Public Sub BadAndUndeclaredQueryParametersAre400WithEachIssue()
        Dim r = Send("GET", "http://localhost/api/v1/Fees?colour=red&pageSize=500&transactionAfter=soon", "{""data"":[]}")

        Assert.Equal(HttpStatusCode.BadRequest, r.Response.StatusCode)
        Dim issues = Json(r.Response)("issues").Select(Function(i) i("fieldName").ToString() & ": " & i("error").ToString()).ToList()
        Assert.Contains("colour: Invalid query parameter.", issues)
        Assert.Contains("pageSize: Parameter exceeds the maximum value of 100", issues)
        Assert.Contains("transactionAfter: Parameter must be a valid date.", issues)
        Assert.Null(r.Forwarded)
    End Sub

    <Fact>
    Public Sub RepeatedQueryParameterIsValidatedAsForwarded()
        Dim r = Send("GET", "http://localhost/api/v1/Students?page=1&pageSize=10&PageSize=20", "{""data"":[]}")

        Assert.Equal(HttpStatusCode.BadRequest, r.Response.StatusCode)
        Assert.Equal("pageSize: Parameter must be an integer.", Json(r.Response)("issues").Select(Function(i) i("fieldName").ToString() & ": " & i("error").ToString()).Single())
        Assert.Null(r.Forwarded)
    End Sub

    <Fact>
    Public Sub AcceptOfATypeWildcardIsForwarded()
        Dim r = Send("GET", "http://localhost/api/v1/Students", "{""data"":[],""pagination"":{}}", accept:="application/*")

        Assert.Equal(HttpStatusCode.OK, r.Response.StatusCode)
        Assert.NotNull(r.Forwarded)
    End Sub

    <Fact>
    Public Sub PathParameterOfTheWrongTypeIs400()
        Dim r = Send("GET", "http://localhost/api/v1/Fees/abc", "{""data"":[]}")

        Assert.Equal(HttpStatusCode.BadRequest, r.Response.StatusCode)
        Assert.Equal("feeId", Json(r.Response)("issues")(0)("fieldName").ToString())
    End Sub

    <Theory>
    <InlineData("11/Students/S1002", HttpStatusCode.OK)>
    <InlineData("abc/Students/7", HttpStatusCode.BadRequest)>
    Public Sub EachPathParameterIsCheckedAgainstItsOwnSegment(rest As String, expected As HttpStatusCode)
        Dim definition As String = Path.GetTempFileName()
        File.WriteAllText(definition, "openapi: 3.0.1
info: {title: Offerings, version: '1'}
paths:
  /Offerings/{offeringId}/Students/{refNo}:
    get:
      parameters:
        - {name: offeringId, in: path, required: true, schema: {type: integer}}
        - {name: refNo, in: path, required: true, schema: {type: string, maxLength: 5}}
      responses: {'200': {description: OK}}
")
        Dim request As New HttpRequestMessage(HttpMethod.Get, "http://localhost/api/v1/Offerings/" & rest)
        request.SetRequestContext(New Web.Http.Controllers.HttpRequestContext With {.VirtualPathRoot = "/"})
        Dim result = New ProAPI.OpenApiValidator(definition).ValidateRequest(request)
        File.Delete(definition)

        Assert.Equal(expected, result.StatusCode)
    End Sub

End Class
