Imports System.Web.Http

Public Module WebApiConfig
    Public Sub Register(ByVal config As HttpConfiguration)
        ' CORS, attribute routes and the v1 routes are set up by the library.
        FENSALIXWebAPILibrary.GetInstance().SetupHttpConfiguration(config)
    End Sub
End Module
