' Data table for data source options; it adds cache invalidation and otherwise defers to its base
' class.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class CCC_DataSource_OptionsDataTable
    Inherits baseCCC_DataSource_OptionsDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Lets derived code construct the table without the obsolete warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)


    End Sub

    ''' <summary>
    ''' Invalidating this table's cache also invalidates the data sources that
    ''' CCC_DataSourceDataTable lists.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return CCC_DataSourceDataTable.GetDataSourceDataSourcesToInvalidateCache()
    End Function

    ''' <summary>
    ''' Left empty, so no defaults from metadata are applied to new rows.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)

    End Sub

    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Protected Overrides Sub OnColumnChanging(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanging(e)
    End Sub

End Class
