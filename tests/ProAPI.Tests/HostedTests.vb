''' <summary>
''' What only ASP.NET runs: Application_BeginRequest's guard, Application_Error, RemoveServerHeaderModule and the Home
''' page.
''' </summary>
Public Class OpenSiteTests
    Implements IClassFixture(Of OpenSite)

    Private ReadOnly _site As OpenSite

    Public Sub New(site As OpenSite)
        _site = site
    End Sub

    <Fact>
    Public Sub HomePageRendersWithoutServerHeader()
        Dim r = _site.Send("/")

        Dim html = r.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("<title>Home Page - ProAPI</title>", html)
        Assert.Contains("<link href=""/Content/Site.css""", html)
        Assert.False(r.Headers.Contains("Server"))
    End Sub

    <Fact>
    Public Sub ForwardingHeadersAreStrippedBeforeForwarding()
        Dim r = _site.Send("/api/v1/Students", {"Authorization", "Bearer " & GoodToken}, {"X-Forwarded-Host", "evil.example"},
                           {"Forwarded", "host=evil.example"}, {"X-Forwarded-Server", "evil"}, {"X-Trace", "kept"})

        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Dim forwarded = _site.ForwardedHeaders.Last()
        Assert.Equal("kept", forwarded("X-Trace"))
        Assert.Null(forwarded("X-Forwarded-Host"))
        Assert.Null(forwarded("Forwarded"))
        Assert.Null(forwarded("X-Forwarded-Server"))
    End Sub

    <Fact>
    Public Sub UnhandledErrorAnswersTheJson400()
        Dim r = _site.Send("/api/v1/Students/a%3Cb")

        Assert.Equal(HttpStatusCode.BadRequest, r.StatusCode)
        Assert.Equal("application/problem+json", r.Content.Headers.ContentType.MediaType)
        Assert.Contains("(BPAC78)", r.Content.ReadAsStringAsync().Result)
    End Sub

End Class

Public Class GuardedSiteTests
    Implements IClassFixture(Of GuardedSite)

    Private ReadOnly _site As GuardedSite

    Public Sub New(site As GuardedSite)
        _site = site
    End Sub

    <Theory>
    <InlineData("Host", "evil.example", 400)>
    <InlineData("X-Forwarded-Host", "evil.example", 400)>
    <InlineData("Forwarded", "for=10.0.0.1;host=evil.example", 400)>
    <InlineData("X-Forwarded-Host", "proapi.example", 401)>
    Public Sub ForeignHostsAreRefused(header As String, value As String, expected As Integer)
        Dim r = _site.Send("/api/v1/Students", {header, value})

        Assert.Equal(expected, CInt(r.StatusCode))
    End Sub

End Class
