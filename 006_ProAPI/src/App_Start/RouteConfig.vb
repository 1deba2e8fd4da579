Imports System.Web.Mvc
Imports System.Web.Routing

Public Module RouteConfig
    Public Sub RegisterRoutes(ByVal routes As RouteCollection)
        routes.IgnoreRoute("{resource}.axd/{*pathInfo}")

        ' Web API's catch-all route ("{*url}") is registered before this, so the Home page's route goes in front of it.
        routes.Insert(0, New Route("{controller}/{action}",
                                   New RouteValueDictionary(New With {.controller = "Home", .action = "Index"}),
                                   New RouteValueDictionary(New With {.controller = "Home"}),
                                   New MvcRouteHandler()))
    End Sub
End Module
