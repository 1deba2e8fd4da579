' Concrete table of the default icons of indicator sets. Each new row gets a fresh key.
' GetDefaultIcons builds a data view over a factory-made table, restricts it to one set, orders it
' by Order and then loads it through the table's adapter.
Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_Report_IndicatorSetDefaultIconDataTable
    Inherits baseFENSALIX_Report_IndicatorSetDefaultIconDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#Region "Custom Defaults"

    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_Report_IndicatorSetDefaultIconRow)
        MyBase.CustomDefaultValues(Row)
        ' Each new row gets its own Guid in the primary-key column.
        Row.IndicatorSetDefaultIconID = Guid.NewGuid()
    End Sub

#End Region

#Region "Get Defaults"

    Public Overloads Shared Function GetDefaultIcons(ReportIndicatorSetID As Guid, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_Report_IndicatorSetDefaultIconDataTable
        Dim dt As FENSALIX_Report_IndicatorSetDefaultIconDataTable
        dt = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_IndicatorSetDefaultIconDataTable)
        ' UserProps goes onto the new table before the load, and it is Nothing when omitted.
        dt.UserProps = UserProps
        Dim dv As FENSALIXDataViewDataSet
        dv = FENSALIXDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(dt.ReportIndicatorSetIDColumn, ReportIndicatorSetID)
        ' Ascending by Order: icons with Order 3, 1, 2 are requested as 1, 2, 3.
        dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dt.OrderColumn)
        dt.TableAdapter.Load(dt, dv)
        Return dt
    End Function

#End Region

#Region "Linked Columns"

    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

#End Region


End Class
