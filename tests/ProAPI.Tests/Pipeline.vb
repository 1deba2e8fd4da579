Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports System.Web
Imports System.Web.Http

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ProAPI's Web API pipeline as Application_Start builds it (WebApiConfig, the OpenAPI validation handler, Startup),
''' served in memory. Calls to ProSolution go to the project's own hook, FENSALIXWebAPICallLibrary's mock calls, which
''' records each forwarded request and answers with the given product reply.
''' </summary>
Public Module Pipeline

    Private ReadOnly Server As HttpServer = Build()

    Private Function Build() As HttpServer
        ' Mono's HttpRuntime puts ASP.NET's configuration system in place when first touched; outside a hosted site that
        ' can't read this test's App.config, so the client configuration system is put back.
        Dim configSystem = GetType(System.Configuration.ConfigurationManager).GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim clientSystem As Object = If(System.Configuration.ConfigurationManager.AppSettings IsNot Nothing, configSystem?.GetValue(Nothing), Nothing)
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(HttpRuntime).TypeHandle)
        If clientSystem IsNot Nothing Then configSystem.SetValue(Nothing, clientSystem)

        Dim config As New HttpConfiguration()
        ProAPI.WebApiConfig.Register(config)
        config.MessageHandlers.Add(New ProAPI.OpenApiValidationHandler(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SwaggerDefinitions", "ValteLix-ProSolution-swagger.yaml")))
        ProAPI.Startup.Init()
        ProAPI.FENSALIXWebAPICallLibrary.UseMockAPICallsToProProducts = True
        Return New HttpServer(config)
    End Function

    ''' <summary>
    ''' An unsigned JWT carrying the given claims (ProAPI reads the claims; ProSolution checks the token).
    ''' </summary>
    Public Function Jwt(claimsJson As String) As String
        Dim part = Function(s As String) Convert.ToBase64String(Encoding.UTF8.GetBytes(s)).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        Return part("{""alg"":""none"",""typ"":""JWT""}") & "." & part(claimsJson) & "."
    End Function

    Public ReadOnly GoodToken As String = Jwt("{""iss"":""https://id.example"",""azp"":""client-1"",""organisation_reference"":""ORG1""}")

    Public Function Send(method As String, url As String, Optional productReply As String = Nothing, Optional productStatus As HttpStatusCode = HttpStatusCode.OK,
                         Optional token As String = "good", Optional accept As String = Nothing, Optional body As String = Nothing) As (Response As HttpResponseMessage, Forwarded As HttpRequestMessage)
        ProAPI.FENSALIXWebAPICallLibrary.MockRequests.Clear()
        ProAPI.FENSALIXWebAPICallLibrary.MockResponses.Clear()
        If productReply IsNot Nothing Then
            ProAPI.FENSALIXWebAPICallLibrary.MockResponses.Add(New HttpResponseMessage(productStatus) With {.Content = New StringContent(productReply, Encoding.UTF8, "application/json")})
        End If

        Dim request As New HttpRequestMessage(New HttpMethod(method), url)
        If token IsNot Nothing Then request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", If(token = "good", GoodToken, token))
        If accept IsNot Nothing Then request.Headers.Accept.ParseAdd(accept)
        If body IsNot Nothing Then request.Content = New StringContent(body, Encoding.UTF8, "application/json")

        ' The forwarding code reads the query through HttpContext, as under ASP.NET.
        Dim uri As New Uri(url)
        HttpContext.Current = New HttpContext(New HttpRequest("", uri.GetLeftPart(UriPartial.Path), uri.Query.TrimStart("?"c)), New HttpResponse(TextWriter.Null))
        Dim response As HttpResponseMessage = New HttpMessageInvoker(Server).SendAsync(request, CancellationToken.None).Result
        Return (response, ProAPI.FENSALIXWebAPICallLibrary.MockRequests.LastOrDefault())
    End Function

    Public Function Json(response As HttpResponseMessage) As JObject
        Using reader As New Newtonsoft.Json.JsonTextReader(New StringReader(response.Content.ReadAsStringAsync().Result)) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.None}
            Return JObject.Load(reader)
        End Using
    End Function

    Public Function ForwardedQuery(forwarded As HttpRequestMessage) As Specialized.NameValueCollection
        Return HttpUtility.ParseQueryString(forwarded.RequestUri.Query)
    End Function

End Module
