' Shows a read-only grid of queued task run history for one configured task, or for every task
' when no ID is set. InitialiseConfiguredTaskID must be called before the form loads, because
' OnLoad reads ConfiguredTaskID both for the caption and for the grid filter.
' LoadGrid_QueuedTasksHistory builds a data view that picks the columns, filters by task and
' recent end date, sorts the rows and colours failed statuses red, then binds it to the grid. The
' FormattingRow handler then formats each row's Duration cell as it is drawn.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXTaskManager_QueuedTaskHistoryList
    Inherits CCCbaseForm

    Private m_guidConfiguredTaskID As Guid
    Public ReadOnly Property ConfiguredTaskID() As Guid
        Get
            Return m_guidConfiguredTaskID
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Appends the configured task's description in brackets to whatever caption the designer
        ' or base form set.
        Me.Text = $"{Me.Text}({VallaDor.FENSALIX_Task_ConfiguredTaskDataTable.GetConfiguredTasksDescription(Me.ConfiguredTaskID, Nothing)})"
        LoadGrid_QueuedTasksHistory()
    End Sub

    Public Sub InitialiseConfiguredTaskID(ByVal guidConfiguredTaskID As Guid)
        m_guidConfiguredTaskID = guidConfiguredTaskID
    End Sub

    Private Sub LoadGrid_QueuedTasksHistory()
        Dim TaskHistoryDT As FENSALIX_Task_QueuedTaskHistoryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskHistoryDataTable)
        Dim TaskHistoryDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TaskHistoryDT)
        With TaskHistoryDV
            .Columns.EnsureColumnsAreSelected(True, False,
                                TaskHistoryDT.DescriptionColumn,
                                TaskHistoryDT.TriggerTypeColumn,
                                TaskHistoryDT.StartedDateColumn,
                                TaskHistoryDT.EndedDateColumn,
                                TaskHistoryDT.DurationColumn,
                                TaskHistoryDT.StatusColumn,
                                TaskHistoryDT.StatusSummaryTextColumn
                                )
            ' StatusID is selected with a different first flag than the columns above because the
            ' red-status format below filters on it.
            .Columns.EnsureColumnsAreSelected(False, False, TaskHistoryDT.StatusIDColumn)
            ' When IsBlank reports the ID as blank, no task filter is added and history rows for
            ' all configured tasks remain.
            If Not FENSALIXBlankLibrary.IsBlank(Me.ConfiguredTaskID) Then
                .Filters.SetColumnFilter(TaskHistoryDT.ConfiguredTaskIDColumn, Me.ConfiguredTaskID)
            End If

            ' A second view over the same table serves only as the condition for a format row:
            ' status equal to Errors, or in the bracketed block, equal to Cancelling.
            Dim SucceededFormat As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TaskHistoryDT)
            SucceededFormat.Filters.SetColumnFilter(TaskHistoryDT.StatusIDColumn, TaskStatus.Errors, FilterOperator.OperatorEquals)
            SucceededFormat.Filters.StartBracketBlock()
            SucceededFormat.Filters.AddRow(LogicAndOr.[Or], TaskHistoryDT.StatusIDColumn, FilterOperator.OperatorEquals, TaskStatus.Cancelling, False)
            SucceededFormat.Filters.EndBracketBlock()
            ' Matching rows get red text in the Status column only, with the background colour
            ' left empty.
            .Formats.AddRow(Drawing.Color.Empty, Drawing.Color.Red, False, False, False, SucceededFormat, TaskHistoryDT.StatusColumn)

            .SortOrders.SetColumnsSortOrder(SortDirection.Descending, TaskHistoryDT.EndedDateColumn)

            ' Keeps only runs that ended within the last month; if it is now the 20th, anything
            ' ended before the 20th of the previous month is dropped.
            .Filters.AddRow(LogicAndOr.[And], TaskHistoryDT.EndedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, FENSALIXDateTimeLibrary.Now().AddMonths(-1), True)
            .SortOrders.SetColumnsSortOrder(SortDirection.Descending, TaskHistoryDT.EndedDateColumn)
            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, TaskHistoryDT.DescriptionColumn)

        End With
        Me.grdQueuedTaskHistory.SetDataSource(TaskHistoryDT, TaskHistoryDV)
    End Sub

    Private Sub grdQueuedTaskHistory_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdQueuedTaskHistory.FormattingRow
        ' The column is looked up by the literal name "Duration", so renaming DurationColumn would
        ' silently stop this formatting.
        FENSALIXJanusGridExLibrary.OnGridFormattingRow_FormatTimeDuration("Duration", e)
    End Sub

End Class
