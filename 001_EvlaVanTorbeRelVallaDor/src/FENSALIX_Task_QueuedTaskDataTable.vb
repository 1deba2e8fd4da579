''' <summary>
''' Keeps a database-backed queue of tasks created from configured tasks and answers questions about
''' it. Most shared helpers follow one pattern: create a fresh table through FENSALIXObjectFactory,
''' build a FENSALIXDataViewDataSet naming the wanted columns, aggregates and filters, then hand the
''' table and view to its TableAdapter to load, total, save or delete. Tasks enter through
''' AddTaskToQueue, which builds a Pending row with NewRow and saves it at once. They are fetched
''' with GetNextQueuedTaskRow and leave through RemoveQueuedTaskRowFromQueue. The count, overdue and
''' cancellation queries filter on the Pending, Running and Cancelling values of StatusID.
''' </summary>
Public Class FENSALIX_Task_QueuedTaskDataTable
    Inherits baseFENSALIX_Task_QueuedTaskDataTable

    ''' <summary>
    ''' Construction goes through FENSALIXObjectFactory. This constructor is kept public only
    ''' with an obsolete warning.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read. This overload only gives subclasses a constructor without the
    ''' Obsolete attribute.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' These are the defaults for a fresh row: Medium priority, Pending status and a Duration of 0.
    ''' NewRow(ConfiguredTask) sets priority and status again from the configured task.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Task_QueuedTaskRow)
        Row.PriorityID = TaskPriority.Medium
        Row.StatusID = TaskStatus.Pending
        Row.Duration = 0
    End Sub

    ''' <summary>
    ''' The adapter's GetNextQueuedTaskFromQueue decides which row counts as next. This method only
    ''' supplies a new, empty table for it and returns the adapter's result.
    ''' </summary>
    Public Shared Function GetNextQueuedTaskFromQueue() As FENSALIX_Task_QueuedTaskDataTable
        Dim Table As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Return Table.TableAdapter.GetNextQueuedTaskFromQueue(Table)
    End Function

    Public Shared Function GetNextQueuedTaskRow() As FENSALIX_Task_QueuedTaskRow
        Dim Table As FENSALIX_Task_QueuedTaskDataTable = GetNextQueuedTaskFromQueue()
        ' A Nothing table and an empty table both mean there is nothing to hand out. When several
        ' rows come back, only the first is used.
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then
            Return Nothing
        Else
            Return Table(0)
        End If
    End Function

    Public Shared Sub RemoveQueuedTaskRowFromQueue(ByVal rowQueuedTask As FENSALIX_Task_QueuedTaskRow)
        FENSALIXCheck.CheckNotNothing(rowQueuedTask, "row")
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(rowQueuedTask.Table)
        ' The delete is driven by a view filtered on this row's QueuedTaskID. Stored records with
        ' that ID are removed through the adapter of the row's own table.
        dv.Filters.SetColumnFilter(rowQueuedTask.Table.QueuedTaskIDColumn, rowQueuedTask.QueuedTaskID)
        rowQueuedTask.Table.TableAdapter.Delete(rowQueuedTask.Table, dv)
    End Sub

    Public Shared Function IsAnyRunningTaskExcludingCurrentTask(ByVal TaskID As Guid) As Boolean
        Return GetRunningTaskCountExcludingCurrentTask(TaskID) <> 0
    End Function

    Public Shared Sub AddTaskToQueue(ByVal ConfiguredTask As FENSALIX_Task_ConfiguredTaskRow)
        AddTaskToQueue(ConfiguredTask, Nothing)
    End Sub

    Public Shared Sub AddTaskToQueue(ByVal ConfiguredTask As FENSALIX_Task_ConfiguredTaskRow, ByVal DataRow As FENSALIXDataRow)
        Dim Table As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        ' UserProps are copied before NewRow and Save, so the fresh factory table gets the
        ' configured task table's settings.
        If Table.UserProps Is Nothing Then
            Table.UserProps = ConfiguredTask.Table.UserProps
        End If
        Dim rowNew As FENSALIX_Task_QueuedTaskRow = Table.NewRow(ConfiguredTask, DataRow)
        Table.AddRow(rowNew)
        Table.TableAdapter.Save(Table)
    End Sub

    Public Overloads Function NewRow(ByVal ConfiguredTask As FENSALIX_Task_ConfiguredTaskRow, ByVal DataRow As FENSALIXDataRow) As FENSALIX_Task_QueuedTaskRow
        Dim row As FENSALIX_Task_QueuedTaskRow = NewRow(ConfiguredTask)
        ' With no DataRow, the queue row carries only task-level data. With one, its key as text,
        ' its contents as XML and a description cut to 255 characters are copied over.
        If DataRow IsNot Nothing Then
            row.RowPrimaryKeyValue = FENSALIXDataTypeConverter.Convert(Of String)(DataRow.RowPrimaryKey)
            row.RowData = FENSALIXDataSetLibrary.GetRowDataAsXML(DataRow)
            row.RowDescription = FENSALIXStringLibrary.TruncateText(255, DataRow.GetRowDescription, True)
        End If
        Return row
    End Function

    Public Overloads Function NewRow(ByVal ConfiguredTask As FENSALIX_Task_ConfiguredTaskRow) As FENSALIX_Task_QueuedTaskRow
        'we have to ensure the table has our userProps so our database will know how to be loaded
        If UserProps Is Nothing Then
            UserProps = ConfiguredTask.Table.UserProps
        End If
        Dim rowNew As FENSALIX_Task_QueuedTaskRow = Me.NewRow
        rowNew.ConfiguredTaskID = ConfiguredTask.ConfiguredTaskID
        rowNew.CreatedDate = FENSALIXDateTimeLibrary.Now
        rowNew.CreatedBy = GetCurrentUserName
        ' DueDate is CreatedDate plus the configured Delay in minutes, or CreatedDate itself when
        ' Delay is blank. For example, a task created at 10:00 with a Delay of 15 is due at 10:15,
        ' and a Delay of 1.5 adds 90 seconds.
        If FENSALIXBlankLibrary.IsBlank(ConfiguredTask.Delay) Then
            rowNew.DueDate = rowNew.CreatedDate
        Else
            rowNew.DueDate = rowNew.CreatedDate.GetValueOrDefault.AddMinutes(Convert.ToDouble(ConfiguredTask.Delay.GetValueOrDefault))
        End If
        rowNew.PriorityID = ConfiguredTask.PriorityID
        If Not rowNew.PriorityID.HasValue Then rowNew.PriorityID = TaskPriority.Medium
        rowNew.StatusID = TaskStatus.Pending
        rowNew.TaskDescription = ConfiguredTask.Description
        ' Len returns 0 for Nothing as well as for an empty string. Either case gets "Task:"
        ' followed by the configured task ID as its description.
        If Len(rowNew.TaskDescription) = 0 Then rowNew.TaskDescription = "Task:" & rowNew.ConfiguredTaskID.ToString()
        Return rowNew
    End Function

    ''' <summary>
    ''' Returns the earliest DueDate among Pending tasks already due, meaning DueDate at or before
    ''' now, computed by LoadGrandTotals as a Min aggregate. For example, pending dates of 09:00,
    ''' 09:30 and 11:00 checked at 10:00 give 09:00.
    ''' </summary>
    Public Shared Function GetOverdueDate() As Date?
        Dim Table As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
        dv.Columns.EnsureColumnIsSelected(False, False, Table.DueDateColumn, AggregateFunction.Min)
        dv.Filters.SetColumnFilter(Table.DueDateColumn, FENSALIXDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        dv.Filters.SetColumnFilter(Table.StatusIDColumn, TaskStatus.Pending)
        Dim dt As DataTable = Table.TableAdapter.LoadGrandTotals(Table, dv, Nothing, Nothing)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(dt.Rows(0)(Table.DueDateColumn.ColumnName))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Counts Running rows whose ConfiguredTaskID differs from TaskID, which leaves out the
    ''' caller's own configured task. The count is read from the first cell of the first totals row,
    ''' and the result is 0 when no totals row comes back.
    ''' </summary>
    Public Shared Function GetRunningTaskCountExcludingCurrentTask(ByVal TaskID As Guid) As Integer
        Dim Table As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
        dv.Columns.EnsureColumnIsSelected(False, False, Table.PriorityIDColumn, AggregateFunction.Count)
        dv.Filters.SetColumnFilter(Table.StatusIDColumn, TaskStatus.Running)
        dv.Filters.SetColumnFilter(Table.ConfiguredTaskIDColumn, TaskID, FilterOperator.OperatorNotEquals)
        Dim dt As DataTable = Table.TableAdapter.LoadGrandTotals(Table, dv, Nothing, Nothing)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Return CInt(dt.Rows(0)(0))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Loads every column of the queue rows for one configured task and returns the first.
    ''' CheckCondition rejects the no-row case instead of letting Nothing through.
    ''' </summary>
    Public Shared Function GetQueuedTaskRow(ByVal ConfiguredTaskID As Guid) As FENSALIX_Task_QueuedTaskRow
        Dim QueuedTaskTable As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(QueuedTaskTable)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(QueuedTaskTable.ConfiguredTaskIDColumn, ConfiguredTaskID)
        QueuedTaskTable.TableAdapter.Load(QueuedTaskTable, dv)
        FENSALIXCheck.CheckCondition(QueuedTaskTable IsNot Nothing AndAlso QueuedTaskTable.Rows.Count > 0, "Table must have at least one row")
        Return QueuedTaskTable(0)
    End Function

    ''' <summary>
    ''' Loads the database columns of all Running rows, and an empty result is returned as Nothing.
    ''' Rows.Count serves directly as the condition, so any non-zero count counts as True.
    ''' </summary>
    Public Shared Function FindAllRowsWithRunningStatus() As FENSALIX_Task_QueuedTaskDataTable
        Dim QueuedTaskTable As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(QueuedTaskTable)
        With dv
            .Columns.AddDBColumns(False, False)
            .Filters.SetColumnFilter(QueuedTaskTable.StatusIDColumn, TaskStatus.Running)
        End With
        QueuedTaskTable.TableAdapter.Load(QueuedTaskTable, dv)
        If QueuedTaskTable IsNot Nothing AndAlso QueuedTaskTable.Rows.Count Then
            Return QueuedTaskTable
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function FindAllRowsWithCancellingStatus() As FENSALIX_Task_QueuedTaskDataTable
        Dim QueuedTaskTable As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(QueuedTaskTable)
        With dv
            .Columns.AddDBColumns(False, False)
            .Filters.SetColumnFilter(QueuedTaskTable.StatusIDColumn, TaskStatus.Cancelling)
        End With
        QueuedTaskTable.TableAdapter.Load(QueuedTaskTable, dv)
        If QueuedTaskTable IsNot Nothing AndAlso QueuedTaskTable.Rows.Count Then
            Return QueuedTaskTable
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Loads only the key and StatusID of the given queue row. The result is True only when exactly
    ''' one row is found and its status is Cancelling.
    ''' </summary>
    Public Shared Function IsTaskCancelled(ByVal QueuedTaskID As Guid) As Boolean
        Dim QueuedTaskTable As FENSALIX_Task_QueuedTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedTaskDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(QueuedTaskTable)
        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnIsSelected(False, False, QueuedTaskTable.StatusIDColumn)
        dv.Filters.SetColumnFilter(QueuedTaskTable.QueuedTaskIDColumn, QueuedTaskID)
        QueuedTaskTable.TableAdapter.Load(QueuedTaskTable, dv)
        If QueuedTaskTable.Count = 1 Then
            Return QueuedTaskTable(0).StatusID.GetValueOrDefault = TaskStatus.Cancelling
        Else
            Return False
        End If
    End Function

End Class
