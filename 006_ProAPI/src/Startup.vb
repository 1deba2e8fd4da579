''' <summary>
''' Init pairs seven API paths with a product in the shared ProProductUrlMappings collection, three
''' with FENSALIXFramework and four with ProSolution.
''' </summary>
Public Class Startup
    Public Shared Sub Init()
        ' -- Add custom scope-URL mappings
        With FENSALIXWebAPICallLibrary.ProProductUrlMappings
            .Add("/api/v1/Customer", ProProduct.FENSALIXFramework)
            .Add("/api/v1/Order", ProProduct.FENSALIXFramework)
            .Add("/api/v1/BusinessAreaLevel", ProProduct.FENSALIXFramework)
            ' The four paths ending in /data are the ones paired with ProSolution.
            .Add("/api/v1/Students/data", ProProduct.ProSolution)
            .Add("/api/v1/Organisations/data", ProProduct.ProSolution)
            .Add("/api/v1/Fees/data", ProProduct.ProSolution)
            .Add("/api/v1/Payments/data", ProProduct.ProSolution)
        End With
    End Sub
End Class
