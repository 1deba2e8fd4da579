Imports System.Web

''' <summary>
''' HTTP module to remove the 'Server' header from responses to enhance security.
''' </summary>
Public Class RemoveServerHeaderModule
    Implements IHttpModule

    ''' <summary>
    ''' Initializes the module and registers the event handler for PreSendRequestHeaders.
    ''' </summary>
    ''' <param name="app">The HttpApplication instance.</param>
    Public Sub Init(app As HttpApplication) Implements IHttpModule.Init
        ' PreSendRequestHeaders runs just before headers are written, after handlers and other
        ' modules may have set Server.
        AddHandler app.PreSendRequestHeaders, AddressOf PreSendRequestHeaders
    End Sub

    ''' <summary>
    ''' Event handler for PreSendRequestHeaders, used to remove the 'Server' header.
    ''' </summary>
    ''' <param name="s">The sender object.</param>
    ''' <param name="e">The event arguments.</param>
    Public Sub PreSendRequestHeaders(s As Object, e As EventArgs)
        Dim app = DirectCast(s, HttpApplication)
        ' Response.Headers needs the IIS integrated pipeline; in classic mode this throws
        ' PlatformNotSupportedException.
        app.Context.Response.Headers.Remove("Server")
    End Sub

    ''' <summary>
    ''' Disposes of the resources used by the module.
    ''' </summary>
    Public Sub Dispose() Implements IHttpModule.Dispose
        ' - No resources to dispose
    End Sub

End Class
