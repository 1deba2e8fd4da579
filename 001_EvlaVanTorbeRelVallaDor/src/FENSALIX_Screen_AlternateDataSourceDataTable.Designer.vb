Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_Screen_AlternateDataSourceDataTable
    Inherits baseFENSALIX_Screen_AlternateDataSourceDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn,
                                           ByVal Row As FENSALIX_Screen_AlternateDataSourceRow,
                                           ByVal ViewFromGrid As FENSALIXDataViewDataSet,
                                           ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup

        Dim Lookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
        Dim DataSourceTable As FENSALIX_DataSourceDataTable = TryCast(Lookup.DataTable, FENSALIX_DataSourceDataTable)
        If DataSourceTable IsNot Nothing Then
            Lookup.DataView.Filters.SetColumnFilter(DataSourceTable.IsFixedColumn, True)
            DataSourceTable.TableAdapter.Load(DataSourceTable, Lookup.DataView)

            FENSALIXMetaData.AddAllEmbeddedDataSources(DataSourceTable)
        End If

        Return Lookup
    End Function

End Class
