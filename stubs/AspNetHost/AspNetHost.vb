' Stands in for xsp4, the web server that hosts an ASP.NET application under Mono: Debian's mono-xsp4 can't start
' under Mono 6.8 (it needs TLS types that Mono.Security no longer has). It hosts one application folder through
' System.Web's own hosting (ApplicationHost, HttpRuntime.ProcessRequest), so Global.asax, Web.config, modules, MVC and
' Web API run as they would under xsp4; the HTTP side is plain HTTP/1.1, one request per connection.
' Usage: mono AspNetHost.exe --root DIR [--port 8080] [--address 127.0.0.1]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting

''' <summary>
''' One request as it crosses into the application's domain.
''' </summary>
<Serializable>
Public Class RequestData
    Public Method As String = "GET"
    Public Path As String = "/"
    Public Query As String = ""
    Public Headers As New List(Of String())
    Public Body As Byte() = {}
    Public RemoteAddress As String = "127.0.0.1"
    Public LocalPort As Integer = 80
End Class

''' <summary>
''' The application's answer.
''' </summary>
<Serializable>
Public Class ResponseData
    Public Status As Integer = 200
    Public StatusText As String = "OK"
    Public Headers As New List(Of String())
    Public Body As Byte() = {}

    Public Function Header(name As String) As String
        Return Headers.Where(Function(h) String.Equals(h(0), name, StringComparison.OrdinalIgnoreCase)).Select(Function(h) h(1)).FirstOrDefault()
    End Function

    Public Function Text() As String
        Return Encoding.UTF8.GetString(Body)
    End Function
End Class

''' <summary>
''' Lives in the application's domain and runs requests through the ASP.NET pipeline.
''' </summary>
Public Class AppHost
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Creates the application's domain for the folder root (this assembly is copied into its bin/).
    ''' </summary>
    Public Shared Function Create(root As String) As AppHost
        root = System.IO.Path.GetFullPath(root)
        Dim self As String = GetType(AppHost).Assembly.Location
        Dim target As String = System.IO.Path.Combine(root, "bin", System.IO.Path.GetFileName(self))
        If Not File.Exists(target) OrElse File.GetLastWriteTimeUtc(target) <> File.GetLastWriteTimeUtc(self) Then File.Copy(self, target, True)
        Return CType(ApplicationHost.CreateApplicationHost(GetType(AppHost), "/", root), AppHost)
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Function Process(request As RequestData) As ResponseData
        Dim worker As New Worker(request)
        HttpRuntime.ProcessRequest(worker)
        worker.Done.WaitOne(TimeSpan.FromSeconds(100))
        Return worker.Response
    End Function
End Class

Friend Class Worker
    Inherits SimpleWorkerRequest

    Private ReadOnly _request As RequestData
    Private ReadOnly _body As New MemoryStream()
    Public ReadOnly Response As New ResponseData()
    Public ReadOnly Done As New ManualResetEvent(False)

    Public Sub New(request As RequestData)
        MyBase.New(request.Path.TrimStart("/"c), request.Query, TextWriter.Null)
        _request = request
    End Sub

    Public Overrides Function GetHttpVerbName() As String
        Return _request.Method
    End Function

    Public Overrides Function GetHttpVersion() As String
        ' Whole bodies only: the answer is sent once the request has ended.
        Return "HTTP/1.0"
    End Function

    Public Overrides Function GetUriPath() As String
        Return _request.Path
    End Function

    Public Overrides Function GetFilePath() As String
        Return _request.Path
    End Function

    Public Overrides Function GetPathInfo() As String
        Return ""
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        Return MapPath(_request.Path)
    End Function

    Public Overrides Function GetRawUrl() As String
        Return _request.Path & If(_request.Query = "", "", "?" & _request.Query)
    End Function

    Public Overrides Function GetRemoteAddress() As String
        Return _request.RemoteAddress
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return _request.LocalPort
    End Function

    Public Overrides Function GetServerName() As String
        Return If(RequestHeader("Host"), "localhost").Split(":"c)(0)
    End Function

    Private Function RequestHeader(name As String) As String
        Return _request.Headers.Where(Function(h) String.Equals(h(0), name, StringComparison.OrdinalIgnoreCase)).Select(Function(h) h(1)).FirstOrDefault()
    End Function

    Public Overrides Function GetKnownRequestHeader(index As Integer) As String
        Return RequestHeader(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Return _request.Headers.Where(Function(h) GetKnownRequestHeaderIndex(h(0)) < 0).ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return _request.Body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Function GetTotalEntityBodyLength() As Integer
        Return _request.Body.Length
    End Function

    Public Overrides Function ReadEntityBody(buffer As Byte(), size As Integer) As Integer
        Return 0
    End Function

    Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
        Response.Status = statusCode
        Response.StatusText = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
        Response.Headers.Add({GetKnownResponseHeaderName(index), value})
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
        Response.Headers.Add({name, value})
    End Sub

    Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
        _body.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(filename As String, offset As Long, length As Long)
        Dim bytes As Byte() = File.ReadAllBytes(filename)
        If length < 0 Then length = bytes.Length - offset
        _body.Write(bytes, CInt(offset), CInt(length))
    End Sub

    Public Overrides Sub SendResponseFromFile(handle As IntPtr, offset As Long, length As Long)
        Throw New NotSupportedException()
    End Sub

    Public Overrides Sub FlushResponse(finalFlush As Boolean)
    End Sub

    Public Overrides Sub EndOfRequest()
        Response.Body = _body.ToArray()
        Done.Set()
    End Sub
End Class

Public Module Program

    Public Function Main(args As String()) As Integer
        Dim root As String = Environment.CurrentDirectory, port As Integer = 8080, address As String = "127.0.0.1"
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--root" : root = args(i + 1)
                Case "--port" : port = CInt(args(i + 1))
                Case "--address" : address = args(i + 1)
            End Select
        Next

        Host = AppHost.Create(root)
        AppRoot = root
        Dim listener As New TcpListener(IPAddress.Parse(address), port)
        listener.Start()
        Console.WriteLine($"Listening on http://{address}:{port}/ serving {System.IO.Path.GetFullPath(root)}")
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub(state) Serve(client, port))
        Loop
    End Function

    Private Host As AppHost
    Private AppRoot As String
    Private ReadOnly HostLock As New Object

    ''' <summary>
    ''' ASP.NET unloads the application's domain when Web.config or bin/ changes; a new one is made for the next request.
    ''' </summary>
    Private Function Process(request As RequestData) As ResponseData
        Dim current As AppHost = Host
        Try
            Return current.Process(request)
        Catch ex As AppDomainUnloadedException
            SyncLock HostLock
                If Host Is current Then Host = AppHost.Create(AppRoot)
            End SyncLock
            Return Host.Process(request)
        End Try
    End Function

    Private Sub Serve(client As TcpClient, port As Integer)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim request As RequestData = ReadRequest(stream)
                If request Is Nothing Then Exit Sub
                request.RemoteAddress = CType(client.Client.RemoteEndPoint, IPEndPoint).Address.ToString()
                request.LocalPort = port
                Dim response As ResponseData = Process(request)
                Console.WriteLine($"{request.Method} {request.Path}{If(request.Query = "", "", "?" & request.Query)} -> {response.Status}")

                Dim head As New StringBuilder()
                head.Append($"HTTP/1.1 {response.Status} {response.StatusText}" & vbCrLf)
                For Each h In response.Headers.Where(Function(x) Not {"Content-Length", "Connection", "Transfer-Encoding"}.Contains(x(0), StringComparer.OrdinalIgnoreCase))
                    head.Append($"{h(0)}: {h(1)}" & vbCrLf)
                Next
                head.Append($"Content-Length: {response.Body.Length}" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head.ToString())
                stream.Write(headBytes, 0, headBytes.Length)
                If request.Method <> "HEAD" Then stream.Write(response.Body, 0, response.Body.Length)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Request line, headers up to the blank line, then Content-Length bytes of body.
    ''' </summary>
    Private Function ReadRequest(stream As Stream) As RequestData
        Dim requestLine As String = ReadLine(stream)
        If String.IsNullOrEmpty(requestLine) Then Return Nothing
        Dim parts As String() = requestLine.Split(" "c)
        Dim target As String = parts(1)
        Dim request As New RequestData With {.Method = parts(0).ToUpperInvariant()}
        Dim q As Integer = target.IndexOf("?"c)
        request.Path = If(q < 0, target, target.Substring(0, q))
        request.Query = If(q < 0, "", target.Substring(q + 1))

        Do
            Dim line As String = ReadLine(stream)
            If String.IsNullOrEmpty(line) Then Exit Do
            Dim colon As Integer = line.IndexOf(":"c)
            If colon > 0 Then request.Headers.Add({line.Substring(0, colon).Trim(), line.Substring(colon + 1).Trim()})
        Loop

        Dim lengthText As String = request.Headers.Where(Function(h) h(0).Equals("Content-Length", StringComparison.OrdinalIgnoreCase)).Select(Function(h) h(1)).FirstOrDefault()
        Dim length As Integer
        If Integer.TryParse(lengthText, length) AndAlso length > 0 Then
            Dim body(length - 1) As Byte, read As Integer = 0
            While read < length
                Dim n As Integer = stream.Read(body, read, length - read)
                If n <= 0 Then Exit While
                read += n
            End While
            request.Body = body
        End If
        Return request
    End Function

    Private Function ReadLine(stream As Stream) As String
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Exit Do
            If b = 10 Then Exit Do
            If b <> 13 Then bytes.Add(CByte(b))
        Loop
        Return Encoding.ASCII.GetString(bytes.ToArray())
    End Function

End Module
