' Lists the snapshot history of one data source in a grid. Initialise titles the form, adding the
' source name when one is given, and then loads the grid. LoadGrid builds a view over the
' offline-info table that selects the displayed columns, limits the rows to the given data source
' and sorts them by snapshot date, newest first.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCHistoricalSnapshotsForm

#Region "Methods"

    Public Overridable Sub Initialise(ByVal DataSourceName As String, ByVal DataSourceID As Guid)
        ' Len returns 0 for Nothing, so both Nothing and an empty name give the plain title.
        If Len(DataSourceName) > 0 Then
            Me.Text = String.Format("Historical Snapshots ({0})", DataSourceName)
        Else
            Me.Text = "Historical Snapshots"
        End If
        LoadGrid(DataSourceID)
    End Sub

    Protected Overridable Sub LoadGrid(ByVal DataSourceID As Guid)
        Dim SnapshotHistoryTable As CCC_DataSource_OfflineInfoDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_OfflineInfoDataTable)()
        Dim DataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(SnapshotHistoryTable)
        With DataView
            .Columns.EnsureColumnsAreSelected(True, False, SnapshotHistoryTable.SnapshotDescriptionColumn)
            ' The completion column gets a shorter caption, and its width is estimated from that
            ' caption's text.
            With .Columns.EnsureColumnIsSelected(True, False, SnapshotHistoryTable.WasSnapshotCompletedColumn)
                .Caption = "Snapshot OK?"
                .ColumnWidth = CCCFieldLibrary.GuessColumnWidthForCaption("Snapshot OK?")
            End With
            .Columns.EnsureColumnsAreSelected(True, False, SnapshotHistoryTable.SnapshotSizeColumn, SnapshotHistoryTable.DurationColumn, SnapshotHistoryTable.LastSnapshotTimeColumn, SnapshotHistoryTable.DailySnapshotColumn, SnapshotHistoryTable.WeeklySnapshotColumn, SnapshotHistoryTable.MonthlySnapshotColumn)

            .Filters.SetColumnFilter(SnapshotHistoryTable.DataSourceIDColumn, DataSourceID)
            ' Rows whose SnapshotID equals 0 are left out of the view.
            .Filters.SetColumnFilter(SnapshotHistoryTable.SnapshotIDColumn, 0, FilterOperator.OperatorNotEquals)
            .SortOrders.SetColumnSortOrder(SortDirection.Descending, SnapshotHistoryTable.SnapshotDateColumn)
        End With

        Me.grdTimebasedSnapshot.SetDataSource(SnapshotHistoryTable, DataView)

    End Sub


#End Region

#Region "Event Handlers"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

End Class
