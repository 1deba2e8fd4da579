' On load, fills the grid with web errors, showing key and chosen columns sorted oldest first and
' filtered to the last five days by default.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXWebErrorExplorer
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        LoadGrid()
    End Sub

    Protected Overridable Sub LoadGrid()
        Dim dtb As FENSALIX_Web_ErrorDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Web_ErrorDataTable)(Me)
        Dim dsv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtb)

        dsv.Columns.AddPKColumns()
        dsv.Columns.EnsureColumnsAreSelected(True, False, dtb.TypeColumn, dtb.SourceColumn, dtb.HostColumn, dtb.UserColumn, dtb.StatusCodeColumn, dtb.TimeUtcColumn, dtb.MessageColumn)
        dsv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtb.TimeUtcColumn)
        Dim ts As New TimeSpan(5, 0, 0, 0)
        ' The cutoff is computed once at load time. Example: at load, rows with TimeUtc at least
        ' 120 hours before UtcNow are shown, and IsUserEditable lets the user change this filter.
        dsv.Filters.SetColumnFilter(dtb.TimeUtcColumn, FENSALIXDateTimeLibrary.UtcNow.Subtract(ts), FilterOperator.OperatorGreaterThanOrEquals).IsUserEditable = True

        grdWebError.SetDataSource(dtb, dsv)
    End Sub
End Class
