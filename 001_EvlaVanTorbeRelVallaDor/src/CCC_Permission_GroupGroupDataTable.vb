''' <summary>
''' Data table of the permission groups that belong to other permission groups.
''' </summary>
Public Class CCC_Permission_GroupGroupDataTable
    Inherits baseCCC_Permission_GroupGroupDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

End Class
