''' <summary>
''' Direct New() calls compile with a warning; the attribute points callers to CCCObjectFactory to
''' create this table.
''' </summary>
Public Class CCC_EmailMessageStatusDataTable
    Inherits baseCCC_EmailMessageStatusDataTable

    <System.Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded As CCCDataColumn(), ByVal LinkedColumnsNeeded As CCCDataColumn())
    End Sub

End Class
