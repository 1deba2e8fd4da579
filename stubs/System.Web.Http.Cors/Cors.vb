' Stands in for ASP.NET Web API CORS (System.Web.Http.Cors, package Microsoft.AspNet.WebApi.Cors, not served here):
' EnableCorsAttribute and HttpConfiguration.EnableCors, the members ProAPI calls. It answers preflight requests and
' adds Access-Control-Allow-Origin for allowed origins.
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports System.Threading

''' <summary>
''' A CORS policy: comma-separated origins, headers and methods, "*" meaning any.
''' </summary>
Public Class EnableCorsAttribute
    Inherits Attribute

    Public ReadOnly Property Origins As List(Of String)
    Public ReadOnly Property Headers As List(Of String)
    Public ReadOnly Property Methods As List(Of String)

    Public Sub New(origins As String, headers As String, methods As String)
        Me.Origins = SplitList(origins)
        Me.Headers = SplitList(headers)
        Me.Methods = SplitList(methods)
    End Sub

    Private Shared Function SplitList(value As String) As List(Of String)
        Return (If(value, "")).Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).ToList()
    End Function

    Friend Function AllowsOrigin(origin As String) As Boolean
        Return Origins.Contains("*") OrElse Origins.Contains(origin, StringComparer.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>
''' Applies the policy to every request: answers preflights itself and marks allowed responses.
''' </summary>
Friend Class CorsMessageHandler
    Inherits DelegatingHandler

    Private ReadOnly _policy As EnableCorsAttribute

    Public Sub New(policy As EnableCorsAttribute)
        _policy = policy
    End Sub

    Protected Overrides Async Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
        Dim origin As String = If(request.Headers.Contains("Origin"), request.Headers.GetValues("Origin").FirstOrDefault(), Nothing)
        If String.IsNullOrEmpty(origin) Then Return Await MyBase.SendAsync(request, cancellationToken)

        Dim allowed As Boolean = _policy.AllowsOrigin(origin)
        If request.Method = HttpMethod.Options AndAlso request.Headers.Contains("Access-Control-Request-Method") Then
            Dim requested As String = request.Headers.GetValues("Access-Control-Request-Method").First()
            If Not allowed OrElse Not (_policy.Methods.Contains("*") OrElse _policy.Methods.Contains(requested, StringComparer.OrdinalIgnoreCase)) Then
                Return New HttpResponseMessage(HttpStatusCode.BadRequest) With {.RequestMessage = request}
            End If
            Dim preflight As New HttpResponseMessage(HttpStatusCode.OK) With {.RequestMessage = request}
            preflight.Headers.Add("Access-Control-Allow-Origin", If(_policy.Origins.Contains("*"), "*", origin))
            preflight.Headers.Add("Access-Control-Allow-Methods", requested)
            If request.Headers.Contains("Access-Control-Request-Headers") Then
                preflight.Headers.Add("Access-Control-Allow-Headers", String.Join(",", request.Headers.GetValues("Access-Control-Request-Headers")))
            End If
            Return preflight
        End If

        Dim response As HttpResponseMessage = Await MyBase.SendAsync(request, cancellationToken)
        If allowed AndAlso response IsNot Nothing Then
            response.Headers.Add("Access-Control-Allow-Origin", If(_policy.Origins.Contains("*"), "*", origin))
        End If
        Return response
    End Function
End Class

Namespace Global.System.Web.Http
    Public Module CorsHttpConfigurationExtensions
        ''' <summary>
        ''' Applies the given policy to every request of this configuration.
        ''' </summary>
        <Extension>
        Public Sub EnableCors(httpConfiguration As HttpConfiguration, defaultPolicyProvider As Global.System.Web.Http.Cors.EnableCorsAttribute)
            httpConfiguration.MessageHandlers.Add(New Global.System.Web.Http.Cors.CorsMessageHandler(defaultPolicyProvider))
        End Sub
    End Module
End Namespace
