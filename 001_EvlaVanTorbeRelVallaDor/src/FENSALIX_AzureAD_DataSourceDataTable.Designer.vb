Public Class FENSALIX_AzureAD_DataSourceDataTable
    Inherits baseFENSALIX_AzureAD_DataSourceDataTable

<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
Public Sub New()
    MyBase.New() 'Call the FENSALIXDataTable constructor.
End Sub

Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()

End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_AzureAD_DataSourceRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        Row.AutoCreate = New Nullable(Of Boolean)(True)
    End Sub
End Class
