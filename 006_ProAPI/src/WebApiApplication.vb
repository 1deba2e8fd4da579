Imports System.Linq
Imports System.Net
Imports System.Net.Http
Imports System.Web
Imports System.Web.Http
Imports System.Web.Mvc
Imports System.Web.Routing

''' <summary>
''' Per-application request guard: it checks or strips proxy headers before routing, and turns
''' unhandled errors into a JSON bad-request response.
''' </summary>
Public Class WebApiApplication
    Inherits System.Web.HttpApplication

    Private ReadOnly AllowedHosts() As String
    Private ReadOnly AllowedServers() As String

    Public Sub New()
        ' Settings are read once for each HttpApplication instance. A missing setting gives an
        ' empty array, which switches validation off. Entries are not trimmed, so "a.org, b.org"
        ' stores " b.org", and that entry never matches.
        AllowedHosts = ProSuiteSettings.GetAttributeValue(Of String)(ProSuiteAttribute.AllowedHosts, String.Empty).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
        AllowedServers = ProSuiteSettings.GetAttributeValue(Of String)(ProSuiteAttribute.AllowedServers, String.Empty).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
    End Sub

    Sub Application_Start()
        AreaRegistration.RegisterAllAreas()

        ' Configure WebAPI:
        GlobalConfiguration.Configure(AddressOf WebApiConfig.Register)

        ' Register global filters and routes:
        FilterConfig.RegisterGlobalFilters(GlobalFilters.Filters)
        RouteConfig.RegisterRoutes(RouteTable.Routes)
        BundleConfig.RegisterBundles(System.Web.Optimization.BundleTable.Bundles)

        ' Register Middleware
        GlobalConfiguration.Configuration.MessageHandlers.Add(New OpenApiValidationHandler(
            Server.MapPath("~/SwaggerDefinitions/ValteLix-ProSolution-swagger.yaml")))

        Startup.Init()

    End Sub

    Public Sub Application_BeginRequest(sender As Object, e As EventArgs)
        ' With no allowed hosts configured, the headers are stripped instead of checked, so later
        ' code cannot build URLs from them.
        If AllowedHosts.Length > 0 Then
            ' Check various headers which can be used to modify the routing/redirect urls.
            ' For security, we need to ensure these are issued by a trusted source.
            ' If the value is invalid, we simply reject the request as "Bad Request".
            ' Fortunately, most reverse proxy servers set appropriate values just fine.
            ' If necessary it might be possible to ignore some or all of theses settings,
            ' but this should not be required: Rather fix the root cause...
            ValidateHeader("Host", Request.Headers("Host"), AddressOf IsAllowedHost)
            ValidateHeader("X-Forwarded-Host", Request.Headers("X-Forwarded-Host"), AddressOf IsAllowedHost)
            ValidateForwardedHeader(Request.Headers("Forwarded"))
        Else
            ' The entire subfunction is disabled for security
            ' To avoid unintentional modification of the returned urls,
            ' we simply remove the header, so it cannot be interpreted later
            RemoveHeader("X-Forwarded-Host")
            RemoveHeader("Forwarded")
        End If

        If AllowedServers.Length > 0 Then
            ' Validate 'Server', to prevent untrusted servers from adding their responses to the cache...
            ' If the value is invalid, we simply reject the request as "Bad Request"
            ' Fortunately, most reverse proxy servers set appropriate values just fine...
            ValidateHeader("X-Forwarded-Server", Request.Headers("X-Forwarded-Server"), AddressOf IsAllowedServer)
        Else
            ' Preventing untrusted servers from adding their responses to the cache...
            ' We simply remove the header, so it cannot be interpreted later
            RemoveHeader("X-Forwarded-Server")
        End If
    End Sub

    Protected Sub Application_Error(sender As Object, e As EventArgs)
        Dim exception As Exception = Server.GetLastError()

        ' Errors that are already formatted keep their existing response, and the error is not
        ' cleared.
        If Helper.IsErrorPreFormatted(exception) Then Exit Sub

        ' The error is cleared before writing, so ASP.NET does not render its own error page over
        ' this response.
        Server.ClearError()

        ' Respond with bad request...
        WriteHttpResponseMessage(Helper.CreateResponse(New ValidationResult() With {.Identifier = "BPAC78", .StatusCode = HttpStatusCode.BadRequest,
                                                       .DataOrMessage = "The server cannot process the request due to a syntax error or missing information.", .CodeError = exception}))
    End Sub

    Private Sub WriteHttpResponseMessage(responseMessage As HttpResponseMessage)
        Dim response = HttpContext.Current.Response
        response.Clear()
        response.StatusCode = responseMessage.StatusCode
        If responseMessage.Content?.Headers.ContentType IsNot Nothing Then
            response.ContentType = responseMessage.Content.Headers.ContentType.MediaType
        Else
            response.ContentType = "application/json"
        End If

        If responseMessage.Content IsNot Nothing Then
            ' The body is read synchronously because this event handler cannot await.
            response.Write(responseMessage.Content.ReadAsStringAsync().Result)
        Else
            response.Write("{""detail"":""An unexpected error occurred.""}")
        End If

        ' End stops the pipeline, so nothing more is appended to the response.
        response.End()
    End Sub

    Private Sub ValidateHeader(headerName As String, headerValue As String, validationMethod As Func(Of String, Boolean))
        ' A missing or empty header passes. Only a value that is present and not listed gets a
        ' 400.
        If Not String.IsNullOrEmpty(headerValue) AndAlso Not validationMethod.Invoke(headerValue) Then
            HttpContext.Current.Response.StatusCode = 400
            HttpContext.Current.Response.End()
        End If
    End Sub

    Private Sub ValidateForwardedHeader(forwardedValue As String)
        If String.IsNullOrEmpty(forwardedValue) Then Exit Sub

        Dim parts As String() = forwardedValue.Split({";"c, ","c})

        For Each part As String In parts
            If part.Trim().StartsWith("host=", StringComparison.OrdinalIgnoreCase) Then
                ' The text after the first "=" is always present, because the part starts with
                ' "host=".
                Dim host As String = part.Split("="c)(1).Trim()
                If Not IsAllowedHost(host) Then
                    HttpContext.Current.Response.StatusCode = 400
                    HttpContext.Current.Response.End()
                End If
            End If
        Next
    End Sub

    Private Function IsAllowedHost(host As String) As Boolean
        ' The match is exact and ignores case. A Host header with a port, such as "a.org:8080",
        ' only matches if it is listed with that port.
        Return AllowedHosts.Contains(host, StringComparer.OrdinalIgnoreCase)
    End Function

    Private Function IsAllowedServer(server As String) As Boolean
        Return AllowedServers.Contains(server, StringComparer.OrdinalIgnoreCase)
    End Function

    Private Sub RemoveHeader(headerName As String)
        ' The header is removed only when it has a value.
        If Not String.IsNullOrEmpty(HttpContext.Current.Request.Headers(headerName)) Then
            Try
                HttpContext.Current.Request.Headers.Remove(headerName)
            Catch ex As PlatformNotSupportedException
                ' Outside IIS's integrated pipeline (classic mode, Mono) Remove refuses: the name is taken out of the
                ' collection's own store instead.
                Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                GetType(Specialized.NameObjectCollectionBase).GetProperty("IsReadOnly", flags).SetValue(HttpContext.Current.Request.Headers, False)
                GetType(Specialized.NameObjectCollectionBase).GetMethod("BaseRemove", flags).Invoke(HttpContext.Current.Request.Headers, {headerName})
            End Try
        End If
    End Sub

End Class
