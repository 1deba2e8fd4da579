Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' A copy of the ProAPI site (src/ with its bin/) served over HTTP by the xsp4 stand-in in its own process, so ASP.NET
''' itself runs it (Global.asax, Web.config, modules, MVC); ProSolution's address points at a listener here that
''' records what reaches it.
''' </summary>
Public MustInherit Class HostedSite
    Implements IDisposable

    Private ReadOnly _server As Process
    Private ReadOnly _siteUrl As String
    Private ReadOnly _root As String
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.UseProxy = False})
    Private ReadOnly _product As New Sockets.TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly _productThread As New Thread(AddressOf AnswerProductCalls)
    Private _stopping As Boolean
    Public ReadOnly ForwardedHeaders As New List(Of Specialized.NameValueCollection)

    Protected Sub New(allowedHosts As String)
        Dim src As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "006_ProAPI", "src"))
        Dim root As String = Path.Combine(Path.GetTempPath(), "ProAPI.Tests." & Guid.NewGuid().ToString("N"))
        _root = root
        For Each folder In {"bin", "Views", "Content", "Templates", "SwaggerDefinitions"}
            CopyFolder(Path.Combine(src, folder), Path.Combine(root, folder))
        Next
        File.Copy(Path.Combine(src, "Global.asax"), Path.Combine(root, "Global.asax"))

        _product.Start()
        Dim port As Integer = CType(_product.LocalEndpoint, IPEndPoint).Port
        _productThread.Start()

        Dim config As String = File.ReadAllText(Path.Combine(src, "Web.config"))
        config = Regex.Replace(config, "APIAddress=""[^""]*""", $"APIAddress=""http://127.0.0.1:{port}/""")
        config = config.Replace("AllowedHosts=""""", $"AllowedHosts=""{allowedHosts}""")
        File.WriteAllText(Path.Combine(root, "Web.config"), config)

        Dim sitePort As Integer = FreePort()
        _siteUrl = $"http://127.0.0.1:{sitePort}"
        _server = Process.Start(New ProcessStartInfo("mono", $"""{GetType(AspNetHost.AppHost).Assembly.Location}"" --root ""{root}"" --port {sitePort}") With {
                                .UseShellExecute = False, .RedirectStandardOutput = True})
        _server.StandardOutput.ReadLine()
    End Sub

    ''' <summary>
    ''' Answers each call with an empty page, keeping its request headers. It polls, so that it ends when told to.
    ''' </summary>
    Private Sub AnswerProductCalls()
        While Not _stopping
            If Not _product.Pending() Then
                Thread.Sleep(20)
                Continue While
            End If
            Using client = _product.AcceptTcpClient(), stream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim headers As New Specialized.NameValueCollection()
                reader.ReadLine()
                Dim line As String = reader.ReadLine()
                While Not String.IsNullOrEmpty(line)
                    headers.Add(line.Substring(0, line.IndexOf(":"c)).Trim(), line.Substring(line.IndexOf(":"c) + 1).Trim())
                    line = reader.ReadLine()
                End While
                SyncLock ForwardedHeaders
                    ForwardedHeaders.Add(headers)
                End SyncLock
                Dim body As String = "{""data"":[],""pagination"":{}}"
                Dim answer = Encoding.ASCII.GetBytes($"HTTP/1.1 200 OK{vbCrLf}Content-Type: application/json{vbCrLf}Content-Length: {body.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}{body}")
                stream.Write(answer, 0, answer.Length)
            End Using
        End While
    End Sub

    Public Function Send(path As String, ParamArray headers As String()()) As HttpResponseMessage
        Dim request As New HttpRequestMessage(HttpMethod.Get, _siteUrl & path)
        request.Headers.Host = "localhost"
        request.Headers.ConnectionClose = True
        For Each h In headers
            If h(0) = "Host" Then request.Headers.Host = h(1) Else request.Headers.TryAddWithoutValidation(h(0), h(1))
        Next
        Return _client.SendAsync(request).Result
    End Function

    Private Shared Sub CopyFolder(source As String, target As String)
        Directory.CreateDirectory(target)
        For Each f In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
        For Each d In Directory.GetDirectories(source)
            CopyFolder(d, Path.Combine(target, Path.GetFileName(d)))
        Next
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Nothing of this fixture may still run when the test domain is unloaded.
        _client.Dispose()
        _stopping = True
        _productThread.Join()
        _product.Stop()
        _server.Kill()
        _server.WaitForExit()
        Directory.Delete(_root, True)
    End Sub
End Class

''' <summary>The site as shipped: no AllowedHosts, so forwarding headers are stripped.</summary>
Public Class OpenSite
    Inherits HostedSite
    Public Sub New()
        MyBase.New("")
    End Sub
End Class

''' <summary>The site with AllowedHosts set.</summary>
Public Class GuardedSite
    Inherits HostedSite
    Public Sub New()
        MyBase.New("localhost,proapi.example")
    End Sub
End Class
