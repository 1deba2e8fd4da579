''' <summary>
''' Builds and queries envelope rows. The NewRow overload fills a row from a report definition and a
''' message body. The other methods assemble CCCDataViewDataSet views from columns, filters and sort
''' orders. The Message Explorer history and queue views and the service queue view are returned
''' unloaded, for the caller to use. The shared loaders each create a fresh table through
''' CCCObjectFactory, load it through its TableAdapter with a view, and return either a count or the
''' table. The explorer views, the service queue view and the sent count all keep only rows whose
''' PendingID is blank.
''' </summary>
Public Class CCC_EnvelopeDataTable
    Inherits baseCCC_EnvelopeDataTable

    <System.Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Takes the report ID and name from the report row, and the table name and data source ID from
    ''' the report's person data source. It stamps the current user and CCCDateTimeLibrary.Now as
    ''' creator and creation time, then returns the row without adding it to any table. The report
    ''' must have a person data source, because the result of FindPersonDataSourceDefinition is used
    ''' directly.
    ''' </summary>
    Public Overloads Function NewRow(ByVal ReportDefinition As CCCReportDataSet, ByVal Body As String, ByVal BodyFormatID As Int16, ByVal BodyPlainTextPreview As String, ByVal PendingID As Guid, ByVal RowPrimaryKeyValue As String, ByVal RowDescription As String, ByVal UserViewDataSource As CCCDataViewDataSet) As CCC_EnvelopeRow

        Dim NewEnvelopeRow As CCC_EnvelopeRow = Me.NewRow()

        NewEnvelopeRow.ReportID = ReportDefinition.ReportRow.ReportID
        NewEnvelopeRow.ReportName = ReportDefinition.ReportRow.ReportName
        Dim DataSourceDefinition As CCCDataSourceDataSet = ReportDefinition.FindPersonDataSourceDefinition()
        NewEnvelopeRow.TableName = DataSourceDefinition.DataSourceRow.DataSourceName
        NewEnvelopeRow.DataSourceID = DataSourceDefinition.DataSourceRow.DataSourceID
        NewEnvelopeRow.RowPrimaryKeyValue = RowPrimaryKeyValue
        NewEnvelopeRow.RowDescription = RowDescription
        NewEnvelopeRow.Body = Body
        ' CByte narrows the Int16 format ID and throws OverflowException outside 0 to 255. For
        ' example, 3 is stored as 3, but 300 or -1 fails here.
        NewEnvelopeRow.BodyFormatID = CByte(BodyFormatID)
        NewEnvelopeRow.BodyPlainTextPreview = BodyPlainTextPreview
        NewEnvelopeRow.CreatedBy = GetCurrentUserName()
        NewEnvelopeRow.CreatedDate = CCCDateTimeLibrary.Now()
        NewEnvelopeRow.PendingID = PendingID
        Return NewEnvelopeRow
    End Function

    ''' <summary>
    ''' Starts from every column except Body and makes sure the explorer's display columns are
    ''' selected. A caller-supplied filter replaces the default date window, but the PendingID and
    ''' status filters below are added in both cases.
    ''' </summary>
    Public Function GetMessageExplorerHistoryDataView(ByVal EnvelopeFilter As CCCDataViewDataSet) As CCCDataViewDataSet
        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        view.Columns.AddAllColumns(False, False)
        view.Columns.RemoveRow(BodyColumn)
        view.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() _
         {ReportNameColumn, RowDescriptionColumn, SentDateColumn, EnvelopeSendingStatusColumn, EnvelopeSigningStatusColumn, _
            CreatedByColumn, CreatedDateColumn})
        If (EnvelopeFilter IsNot Nothing) Then
            ' Copies the filter rows of the caller's main data view row, in their stored order,
            ' into this view.
            view.Filters.ImportFilterRows(EnvelopeFilter.Filters.SelectOrdered(EnvelopeFilter.GetMainDataViewRow), True, True)

        Else
            'First time default filter:
            view.Filters.StartBracketBlock()
            ' The bracket matches envelopes sent, or merely created, on or after five days before
            ' CCCDateTimeLibrary.Today. This lets unsent envelopes from that window still appear.
            view.Filters.AddRow(Nothing, SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
            view.Filters.AddRow(LogicAndOr.[Or], CreatedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
            view.Filters.EndBracketBlock()
        End If
        view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)

        ' Pending envelopes belong to the queue view, so history shows every other sending status.
        ' Results are sorted newest sent first.
        view.Filters.SetColumnFilter(EnvelopeSendingStatusColumn, EnvelopeMessageSendingStatus.Pending, FilterOperator.OperatorNotEquals)

        view.SortOrders.SetColumnSortOrder(SortDirection.Descending, SentDateColumn)
        Return view
    End Function

    ''' <summary>
    ''' Mirrors the history view but keeps only envelopes whose sending status equals Pending. It
    ''' has no default date window when no filter is given, and it lists the oldest created
    ''' envelopes first, then by report name.
    ''' </summary>
    Public Function GetMessageExplorerQueueDataView(ByVal EnvelopeFilter As CCCDataViewDataSet) As CCCDataViewDataSet
        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        view.Columns.AddAllColumns(False, False)
        view.Columns.RemoveRow(BodyColumn)

        view.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() _
         {ReportNameColumn, RowDescriptionColumn, SentDateColumn, EnvelopeSendingStatusColumn, EnvelopeSigningStatusColumn, _
            CreatedByColumn, CreatedDateColumn})
        If (EnvelopeFilter IsNot Nothing) Then
            view.Filters.ImportFilterRows(EnvelopeFilter.Filters.SelectOrdered(EnvelopeFilter.GetMainDataViewRow), True, True)
        End If
        view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)

        view.Filters.SetColumnFilter(EnvelopeSendingStatusColumn, EnvelopeMessageSendingStatus.Pending, FilterOperator.OperatorEquals)

        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)

        Return view

    End Function

    ''' <summary>
    ''' Loads only primary-key columns into a throwaway table and returns how many rows matched.
    ''' Those are envelopes with a sent date at or after StartDateTime, a sending status ID other
    ''' than 0, and no PendingID.
    ''' </summary>
    Public Shared Function GetCountOfSentEnvelopes(ByVal StartDateTime As DateTime) As Integer
        Dim EnvelopeTable As CCC_EnvelopeDataTable = CCCObjectFactory.CreateObject(Of CCC_EnvelopeDataTable)()
        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(EnvelopeTable)
        view.Columns.AddPKColumns()
        view.Filters.AddRow(Nothing, EnvelopeTable.SentDateColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        view.Filters.AddRow(Nothing, EnvelopeTable.SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, StartDateTime, False)
        view.Filters.AddRow(Nothing, EnvelopeTable.EnvelopeSendingStatusIDColumn, FilterOperator.OperatorNotEquals, 0, False)
        view.Filters.AddRow(Nothing, EnvelopeTable.PendingIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        EnvelopeTable.TableAdapter.Load(EnvelopeTable, view)
        Return EnvelopeTable.Count
    End Function

    ''' <summary>
    ''' Unlike the explorer queue, keeps every column, Body included. Its filter and sort come from
    ''' the overridable AddQueueFilterAndSort, so a subclass can change which envelopes the service
    ''' picks up.
    ''' </summary>
    Public Function GetPendingEnvelopeForServiceDataView() As CCCDataViewDataSet
        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        view.Columns.AddAllColumns(False, False)
        AddQueueFilterAndSort(view)
        Return view
    End Function

    Protected Overridable Sub AddQueueFilterAndSort(ByVal view As CCCDataViewDataSet)
        view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        ' Filters on the status ID column rather than the status column used by the explorer queue
        ' view.
        view.Filters.SetColumnFilter(EnvelopeSendingStatusIDColumn, EnvelopeMessageSendingStatus.Pending)

        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)

    End Sub

    ''' <summary>
    ''' Selects envelopes with sending status ID 1 that are not yet processed and whose signing
    ''' status was last updated at or before UpdateDateTime, or never. Both body columns are left
    ''' out of the load.
    ''' </summary>
    Public Shared Function GetSentEnvelopesForStatusUpdate(ByVal UpdateDateTime As DateTime, ByVal intMaximumToSendNow As Integer?) As CCC_EnvelopeDataTable
        Dim EnvelopeTable As CCC_EnvelopeDataTable = CCCObjectFactory.CreateObject(Of CCC_EnvelopeDataTable)()

        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(EnvelopeTable)
        view.Columns.AddAllColumns(False, False)
        view.Columns.RemoveRow(EnvelopeTable.BodyColumn)
        view.Columns.RemoveRow(EnvelopeTable.BodyPlainTextPreviewColumn)

        view.Filters.StartBracketBlock()

        view.Filters.AddRow(Nothing, EnvelopeTable.EnvelopeSendingStatusIDColumn, FilterOperator.OperatorEquals, 1, False)
        view.Filters.AddRow(LogicAndOr.[And], EnvelopeTable.IsProcessedColumn, FilterOperator.OperatorEquals, False, False)
        ' The inner bracket keeps the Or between the two update-date conditions from loosening the
        ' outer status and IsProcessed conditions.
        view.Filters.StartBracketBlock()
        view.Filters.AddRow(Nothing, EnvelopeTable.EnvelopeSigningStatusUpdateDateColumn, FilterOperator.OperatorLessThanOrEquals, UpdateDateTime, False)
        view.Filters.AddRow(LogicAndOr.[Or], EnvelopeTable.EnvelopeSigningStatusUpdateDateColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        view.Filters.EndBracketBlock()
        view.Filters.EndBracketBlock()

        ' When RowLoadLimit caps the load, this order decides which rows are taken: never
        ' checked envelopes (no update date) first, then the longest unchecked.
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, EnvelopeTable.EnvelopeSigningStatusUpdateDateColumn)
        ' With no value, RowLoadLimit is left as the table already has it. With 50, at most 50
        ' matching rows are loaded, in the sort order above.
        If (intMaximumToSendNow.HasValue) Then
            EnvelopeTable.RowLoadLimit = intMaximumToSendNow.Value
        End If

        EnvelopeTable.TableAdapter.Load(EnvelopeTable, view)
        ' Returns Nothing rather than an empty table, so callers must test for Nothing before
        ' using the result.
        If (EnvelopeTable.Count > 0) Then
            Return EnvelopeTable
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Selects completed envelopes whose HasBeenDownloaded is False or blank, without body columns.
    ''' No sort order is set, so when intMaximumToSendNow caps the load, this code does not decide
    ''' which matching rows come first. An empty result returns Nothing.
    ''' </summary>
    Public Shared Function GetCompletedEnvelopesForAttachment(ByVal intMaximumToSendNow As Integer?) As CCC_EnvelopeDataTable
        Dim EnvelopeTable As CCC_EnvelopeDataTable = CCCObjectFactory.CreateObject(Of CCC_EnvelopeDataTable)()

        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(EnvelopeTable)
        view.Columns.AddAllColumns(False, False)
        view.Columns.RemoveRow(EnvelopeTable.BodyColumn)
        view.Columns.RemoveRow(EnvelopeTable.BodyPlainTextPreviewColumn)

        view.Filters.StartBracketBlock()

        view.Filters.AddRow(Nothing, EnvelopeTable.IsCompletedColumn, FilterOperator.OperatorEquals, True, False)
        view.Filters.StartBracketBlock()
        view.Filters.AddRow(Nothing, EnvelopeTable.HasBeenDownloadedColumn, FilterOperator.OperatorEquals, False, False)
        view.Filters.AddRow(LogicAndOr.[Or], EnvelopeTable.HasBeenDownloadedColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        view.Filters.EndBracketBlock()
        view.Filters.EndBracketBlock()

        If (intMaximumToSendNow.HasValue) Then
            EnvelopeTable.RowLoadLimit = intMaximumToSendNow.Value
        End If

        EnvelopeTable.TableAdapter.Load(EnvelopeTable, view)
        If (EnvelopeTable.Count > 0) Then
            Return EnvelopeTable
        End If
        Return Nothing

    End Function
    ''' <summary>
    ''' Works on the EnvelopeTable argument, not on Me. Matches rows that have an error message and
    ''' the given PendingID, deletes them in the store through the TableAdapter, then removes the
    ''' same rows from the loaded table so it stays in step. Returns the rows left, for example 10
    ''' loaded with 2 matching gives 8.
    ''' </summary>
    Public Overridable Function RemoveErrorMessageRow(ByVal EnvelopeTable As CCC_EnvelopeDataTable, ByVal PendingID As Guid) As Integer

        Dim DeleteRowView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(EnvelopeTable)
        ' The empty value has no part in the test, since OperatorNotIsBlank only checks that
        ' ErrorMessage has content.
        DeleteRowView.Filters.SetColumnFilter(EnvelopeTable.ErrorMessageColumn, "", FilterOperator.OperatorNotIsBlank)
        DeleteRowView.Filters.SetColumnFilter(EnvelopeTable.PendingIDColumn, PendingID)

        EnvelopeTable.TableAdapter.Delete(EnvelopeTable, DeleteRowView, True)
        CType(EnvelopeTable, CCCDataTable).RemoveRows(DeleteRowView)
        Return EnvelopeTable.Rows.Count

    End Function
End Class
