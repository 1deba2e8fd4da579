''' <summary>
''' Data table of the columns a data view selects, in their order, with caption, width and totals.
''' </summary>
Public Class CCC_DataView_ColumnDataTable
    Inherits baseCCC_DataView_ColumnDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

End Class
