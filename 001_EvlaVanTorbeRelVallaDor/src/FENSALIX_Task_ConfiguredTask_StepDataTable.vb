''' <summary>
''' Holds the ordered steps of a configured task, where each step points at an action through an
''' ActionTypeID plus ActionID pair. New rows get the next ExecutionOrder, deleting a row renumbers
''' the rest to 1..n, and changing ActionTypeID or ActionID refreshes the display columns ActionType
''' and ActionDescription. The table an ActionID refers to depends on ActionTypeID, so
''' GetActionDescription and CreateLookupForActionID both switch on the type to choose a report,
''' import, script, application action or filtered bulk update table. CreateLookup routes the
''' ActionID column through that switch and hides the Message type when messaging is off.
''' </summary>
Public Class FENSALIX_Task_ConfiguredTask_StepDataTable
    Inherits baseFENSALIX_Task_ConfiguredTask_StepDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Lets derived code reach the base constructor without calling the obsolete parameterless one;
    ''' the Boolean is not used.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    ''' <summary>
    ''' New steps start enabled, do not continue to the next step on error, and are placed after the
    ''' highest existing ExecutionOrder: with orders 1, 2 and 5 the new row gets 6.
    ''' </summary>
    Friend Overrides Sub CustomDefaultValues(Row As FENSALIXDataRow)
        Dim TypedRow As FENSALIX_Task_ConfiguredTask_StepRow = Row

        TypedRow.IsEnabled = True
        TypedRow.ShouldContinueToNextStepWhenError = False

        Dim Table As FENSALIX_Task_ConfiguredTask_StepDataTable = Me
        ' When this table belongs to a data set that has an OriginalDataSet, the maximum is taken
        ' from the same-named table in that original data set instead of from this table.
        If MyBase.DataSet IsNot Nothing AndAlso MyBase.DataSet.OriginalDataSet IsNot Nothing Then
            Table = MyBase.DataSet.OriginalDataSet.Tables(TableName)
        End If
        Dim MaxExecutionOrder As Object = Table.Compute("MAX(" & Table.ExecutionOrderColumn.ColumnName & ")", "")
        ' Compute returns DBNull when there are no non-null orders, for example in an empty table,
        ' so the first step gets 1.
        If MaxExecutionOrder Is DBNull.Value Then
            TypedRow.ExecutionOrder = 1
        Else
            TypedRow.ExecutionOrder = CInt(MaxExecutionOrder) + 1
        End If

    End Sub
    Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of FENSALIX_Task_ConfiguredTask_StepRow))
        MyBase.CustomAutoUpdateColumn(e)
        If e.Column Is ActionTypeIDColumn Then
            If e.Row.ActionTypeID.HasValue Then
                ' ActionType is display text built from the enum member's name; clearing
                ' ActionTypeID leaves the old text in place.
                e.Row.ActionType = FENSALIXStringLibrary.ChangeNameToFriendlyName(e.Row.ActionTypeID.Value.ToString)
            End If
        ElseIf e.Column Is ActionIDColumn Then
            ' Both values are needed because the type chooses which table ActionID is looked up
            ' in; if either is missing the description is cleared. A change to ActionTypeID alone
            ' does not refresh it.
            If e.Row.ActionTypeID.HasValue AndAlso e.Row.ActionID.HasValue Then
                e.Row.ActionDescription = GetActionDescription(e.Row.ActionTypeID.Value, e.Row.ActionID.Value)
            Else
                e.Row.ActionDescription = Nothing
            End If
        End If
    End Sub
    Public Overrides Sub CustomValidateRow(Row As FENSALIX_Task_ConfiguredTask_StepRow)
        Select Case Row.ActionTypeID
            Case TaskActionType.Report
            Case TaskActionType.Message
            Case TaskActionType.Import
            Case TaskActionType.Script
            Case TaskActionType.ApplicationSpecificAction
        End Select
    End Sub
    ''' <summary>
    ''' Loads the record whose first primary key column equals ActionID from the table matching
    ''' ActionType and returns its row description. Returns Nothing for a type not listed here, or
    ''' when the load yields zero or more than one row.
    ''' </summary>
    Private Function GetActionDescription(ActionType As TaskActionType, ActionID As Guid) As String
        Dim ActionDescription As String = Nothing
        Dim RelevantDataTable As FENSALIXDataTable = Nothing
        Select Case ActionType
            ' Message steps also point at report records, so both types read the report table with
            ' IgnoreReportPermissionsWhenLoading set.
            Case TaskActionType.Report, TaskActionType.Message
                Dim ReportTable As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
                ReportTable.IgnoreReportPermissionsWhenLoading = True
                RelevantDataTable = ReportTable
            Case TaskActionType.Import
                RelevantDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)(Me)
            Case TaskActionType.Script
                RelevantDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ScriptDefinitionDataTable)(Me)
            Case TaskActionType.ApplicationSpecificAction
                RelevantDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationActionDataTable)(Me)
            Case TaskActionType.FilteredBulkUpdate
                RelevantDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)(Me)
        End Select

        If RelevantDataTable IsNot Nothing Then
            Dim ViewFromGrid As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(RelevantDataTable)
            ViewFromGrid.Filters.SetColumnFilter(RelevantDataTable.PrimaryKey(0), ActionID)
            RelevantDataTable.TableAdapter.Load(RelevantDataTable, ViewFromGrid)

            If RelevantDataTable.Rows.Count = 1 Then
                ActionDescription = CType(RelevantDataTable.Rows(0), FENSALIXDataRow).GetRowDescription
            End If
        End If
        Return ActionDescription
    End Function
    ''' <summary>
    ''' Builds the pick list of records a step of the given type can point at, each as a lookup over
    ''' a new table and a filtered data view. Returns Nothing for any type not listed, and for
    ''' FilteredBulkUpdate when that feature is off.
    ''' </summary>
    Public Function CreateLookupForActionID(ActionType As TaskActionType, IsTriggeredFromDataSourceData As Boolean?) As FENSALIXLookup
        Select Case ActionType
            Case TaskActionType.Report
                Dim ReportTable As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
                ReportTable.IgnoreReportPermissionsWhenLoading = True
                Dim ReportDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ReportTable)
                'Only show reports that produce a document. This should currently exclude Export and Chart (though there is a new imminent standard report that produces a chart).
                ReportDataView.Filters.SetColumnFilter(ReportTable.IsReportColumn, True)
                ' A Nothing value takes the Else branch, since VB treats a null Boolean? condition
                ' as False; CreateLookup passes Nothing, so grid lookups use the source-ID list
                ' 1,4 rather than Standard only.
                If IsTriggeredFromDataSourceData Then
                    'Restrict to standard reports
                    ReportDataView.Filters.SetColumnFilter(ReportTable.ReportSourceIDColumn, ReportSource.Standard)
                Else
                    'Exclude DataSet Criteria reports and Personal reports (something to think about later? or maybe not). Some personal reports may also rely on DSC/GSC values and not be suitable.
                    ReportDataView.Filters.SetColumnFilter(ReportTable.ReportSourceIDColumn, "1,4", FilterOperator.OperatorInList)
                End If
                ' The bracketed block requires at least one of IsPaper, IsDocument, IsExport or
                ' IsChart to be True, joined by And to the filters above.
                ReportDataView.Filters.StartBracketBlock()
                ReportDataView.Filters.AddRow(LogicAndOr.[And], ReportTable.IsPaperColumn, FilterOperator.OperatorNone, True, False)
                ReportDataView.Filters.AddRow(LogicAndOr.Or, ReportTable.IsDocumentColumn, FilterOperator.OperatorNone, True, False)
                ReportDataView.Filters.AddRow(LogicAndOr.Or, ReportTable.IsExportColumn, FilterOperator.OperatorNone, True, False)
                ReportDataView.Filters.AddRow(LogicAndOr.Or, ReportTable.IsChartColumn, FilterOperator.OperatorNone, True, False)
                ReportDataView.Filters.EndBracketBlock()
                Return New FENSALIXLookup(ReportTable, ReportDataView)
            Case TaskActionType.Message
                Dim ReportTable As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
                ReportTable.IgnoreReportPermissionsWhenLoading = True
                Dim ReportDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ReportTable)
                'Only show reports that produce a message
                ReportDataView.Filters.SetColumnFilter(ReportTable.IsMessageColumn, True)
                Return New FENSALIXLookup(ReportTable, ReportDataView)
            Case TaskActionType.Import
                Dim ImportTable As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)(Me)
                Dim ImportDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ImportTable)
                Return New FENSALIXLookup(ImportTable, ImportDataView)
            Case TaskActionType.Script
                Dim ScriptTable As FENSALIX_Task_ScriptDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ScriptDefinitionDataTable)(Me)
                Dim ScriptDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ScriptTable)
                Return New FENSALIXLookup(ScriptTable, ScriptDataView)
            Case TaskActionType.ApplicationSpecificAction
                Dim ApplicationActionTable As FENSALIX_Task_ApplicationActionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationActionDataTable)(Me)
                ' Unlike the other types this view is built with CreateDataView, so the primary
                ' key and Description columns are added explicitly and the list is sorted by
                ' Description ascending.
                Dim ApplicationActionView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ApplicationActionTable)
                ApplicationActionView.Columns.AddPKColumns()
                ApplicationActionView.Columns.EnsureColumnIsSelected(True, False, ApplicationActionTable.DescriptionColumn)
                ApplicationActionView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ApplicationActionTable.DescriptionColumn)
                Return New FENSALIXLookup(ApplicationActionTable, ApplicationActionView)
            Case TaskActionType.FilteredBulkUpdate
                ' Both filters below apply together, so only definitions that contain both updates
                ' and filters are offered.
                If (FENSALIXFeatures.IsBulkUpdateTaskEnabled) Then
                    Dim bulkUpdateTable As FENSALIX_ActionWithFilterDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)(Me)
                    Dim bulkUpdateView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(bulkUpdateTable)
                    'Add in a filter for job steps that contain update definitions
                    bulkUpdateView.Filters.SetColumnFilter(bulkUpdateTable.ContainsUpdatesColumn, True)
                    'Add in a filter for job steps that contain filters
                    bulkUpdateView.Filters.SetColumnFilter(bulkUpdateTable.ContainsFiltersColumn, True)
                    Return New FENSALIXLookup(bulkUpdateTable, bulkUpdateView)
                Else
                    Return Nothing
                End If
            Case Else
                Return Nothing
        End Select
    End Function

    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_Task_ConfiguredTask_StepRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        ' Only the ActionID and ActionTypeID columns get special handling; every other column uses
        ' the base lookup unchanged.
        Dim BasicLookup As FENSALIXLookup = Nothing
        Select Case Column.ColumnName
            Case ActionIDColumn.ColumnName
                'Show a specific different lookup depending on the values in ActionType
                If Row IsNot Nothing AndAlso Row.ActionTypeID.HasValue Then
                    ' The ActionID lookup exists only once the row's ActionTypeID is set; with no
                    ' row or no type, Nothing is returned.
                    Return CreateLookupForActionID(Row.ActionTypeID.Value, Nothing)
                Else
                    Return Nothing
                End If
            Case ActionTypeIDColumn.ColumnName
                BasicLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
                If FENSALIXFeatures.IsMessagingEnabled = False Then
                    ' Removes the lookup row whose Description equals the enum name Message, so
                    ' that type cannot be picked while messaging is disabled.
                    BasicLookup.DataTable.RemoveRows($"Description='{TaskActionType.Message.ToString}'")
                End If
                Return BasicLookup
            Case Else
                'Nothing special to do, return basic lookup
                BasicLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
                Return BasicLookup
        End Select
    End Function

    Protected Overrides Sub OnRowDeleted(e As Data.DataRowChangeEventArgs)
        MyBase.OnRowDeleted(e)
        ' Renumbering after each delete closes the gap left by the removed step.
        RecalculateExecutionOrder()
    End Sub
    ''' <summary>
    ''' Walks the steps sorted by ExecutionOrder and rewrites them as 1, 2, 3 and so on, keeping
    ''' their relative order: orders 1, 3, 4 become 1, 2, 3. SetItemDataIfChanged writes only values
    ''' that differ, so rows already in place are left as they are.
    ''' </summary>
    Public Sub RecalculateExecutionOrder()
        Dim Count As Integer = 0
        For Each Row As FENSALIX_Task_ConfiguredTask_StepRow In SelectOrdered("")
            Count += 1
            Row.SetItemDataIfChanged(ExecutionOrderColumn, Count)
        Next
    End Sub

    Public Function SelectOrdered(Filter As String) As FENSALIX_Task_ConfiguredTask_StepRow()
        Return [Select](Filter, ExecutionOrderColumn.ColumnName)
    End Function
    ''' <summary>
    ''' Changes to steps also invalidate cached data of the configured task table.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return {"_FENSALIX_Task_ConfiguredTask"}
    End Function

    Public Sub SetSQLExpressionColumns()
        For Each CallDetailsRow As FENSALIX_Task_ConfiguredTask_StepRow In Rows
            ' Re-reads only the ActionType column from the database for each row in this table.
            Me.SetColumnValuesFromDatabase(CallDetailsRow, True, New FENSALIXDataColumn() {ActionTypeColumn})
        Next
    End Sub
    ''' <summary>
    ''' Loads every step whose action has the given type and ID and returns the loaded table, or
    ''' Nothing when no step matches.
    ''' </summary>
    Public Shared Function FindConfiguredTaskIDByActionTypeIDActionID(ActionTypeID As TaskActionType, ActionID As Guid) As FENSALIX_Task_ConfiguredTask_StepDataTable
        Dim StepDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTask_StepDataTable)()
        Dim TaskStepDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(StepDataTable)
        TaskStepDataView.Columns.AddAllColumns(False, False)
        TaskStepDataView.Filters.SetColumnFilter(StepDataTable.ActionTypeIDColumn, ActionTypeID)
        TaskStepDataView.Filters.SetColumnFilter(StepDataTable.ActionIDColumn, ActionID)
        StepDataTable.TableAdapter.Load(StepDataTable, TaskStepDataView)

        If StepDataTable Is Nothing OrElse StepDataTable.Rows.Count = 0 Then
            Return Nothing
        Else
            Return StepDataTable
        End If
    End Function

End Class
