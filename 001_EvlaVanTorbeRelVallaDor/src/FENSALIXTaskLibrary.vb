' Decides which configured tasks to queue when data rows are saved or deleted, or when an
' application trigger fires. Save and delete events from the table adapter lead to a per-row
' pipeline. That pipeline loads the enabled, unexpired tasks for the row's data source and then
' narrows them by expiry, row state, execution context, before/after filters and changed columns.
' Each task that survives is queued and TaskQueued is raised. Application triggers use the same
' matching and also run a stored procedure in other task-capable databases, with per-instance
' lists caching each database's outcome. When the shared deferred flag is set, the event handlers
' stand aside and batches go to a thread-pool worker through a shared synchronized collection.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Threading

Public Class FENSALIXTaskLibrary
    Inherits CCCbaseDataLibrary(Of FENSALIXTaskLibrary)

    ''' <summary>
    ''' Defaults to a non-local instance by passing False to the main constructor.
    ''' </summary>
    Public Sub New()
        Me.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        ' The handlers attach to events reached through the adapter type name, so every instance
        ' built here is notified of saves and deletes on any table.
        MyBase.New(UseAsLocalInstance)
        ' Whenever anything is saved - we check if there are any tasks that need to
        ' be raised in response
        AddHandler FENSALIXDataTableAdapter.Saved, AddressOf DataSaved
        AddHandler FENSALIXDataTableAdapter.Deleted, AddressOf DataDeleted
    End Sub

    Public Shared Property SyncWithCloudDataUpdatesApplicationTriggerID As New Guid("81A2B896-4F2C-4326-A648-535549966573")

    ''' <summary>
    ''' Selects between two modes. When False, DataSaved and DataDeleted queue tasks inline. When
    ''' True, those handlers do nothing and StartWriteTriggeredTasksToDatabase queues the work for a
    ''' pool thread instead.
    ''' </summary>
    Public Shared UseTaskTriggersAfterTransactionCompleteInSeparateThread As Boolean = False
    ''' <summary>
    ''' Shared hand-off buffer between StartWriteTriggeredTasksToDatabase, which adds batches, and
    ''' WriteTriggeredTasksToDatabaseDoWork, which snapshots and clears it under a lock.
    ''' </summary>
    Public Shared m_DataRecordsSaved As New Collections.Generic.SynchronizedCollection(Of FENSALIXDataRecordsSaved)()

    ''' <summary>
    ''' Nothing is queued while the execution context holds the category library's context string,
    ''' when deferred mode is on, when the table opts out of triggering, or when its data source is
    ''' missing or not available for triggering. Otherwise every saved row is matched with
    ''' DeletedRows = False.
    ''' </summary>
    Protected Overridable Sub DataSaved(ByVal sender As Object, ByVal e As FENSALIXDataTableAdapterEventArgs)
        ' Queue any tasks from the current database matching this data source
        If (Not FENSALIXExecutionContext.Contains(FENSALIXCategoryLibrary.ExecutionContextString)) Then
            If (UseTaskTriggersAfterTransactionCompleteInSeparateThread = False) Then
                If (e.DataTable IsNot Nothing) Then
                    If (e.DataTable.IgnoreTriggeringTasks = False) Then
                        If (e.DataTable.DataSourceDefinitionRow IsNot Nothing) Then
                            If (e.DataTable.DataSourceDefinitionRow.IsAvailableForTriggering = True) Then
                                QueueMatchingTasksForDataSource(e.Rows, False, e.DataTable.UserProps)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike DataSaved, this handler does not check the execution context or the table's
    ''' IgnoreTriggeringTasks flag. Passing True makes DoesRowMatchRowState judge each row only by
    ''' the task's DataSourceDelete flag, whatever the row's state.
    ''' </summary>
    Protected Overridable Sub DataDeleted(ByVal sender As Object, ByVal e As FENSALIXDataTableAdapterEventArgs)
        ' Queue any tasks from the current database matching this data source
        If (UseTaskTriggersAfterTransactionCompleteInSeparateThread = False) Then
            If (e.DataTable IsNot Nothing) Then
                If (e.DataTable.DataSourceDefinitionRow IsNot Nothing) Then
                    If (e.DataTable.DataSourceDefinitionRow.IsAvailableForTriggering = True) Then
                        QueueMatchingTasksForDataSource(e.Rows, True, e.DataTable.UserProps)
                    End If
                End If
            End If
        End If
    End Sub

#Region "TaskQueued Event"

    ''' <summary>
    ''' Shared event raised with a Nothing sender once per queued task, after the queue entry has
    ''' been added.
    ''' </summary>
    Public Shared Event TaskQueued As EventHandler(Of FENSALIXTaskQueuedEventArgs)

    Protected Shared Sub OnTaskQueued(e As FENSALIXTaskQueuedEventArgs)
        RaiseEvent TaskQueued(Nothing, e)
    End Sub
#End Region

#Region "Queing Tasks"

    ''' <summary>
    ''' Single-row entry point, which reloads the task list for the row's data source on every call.
    ''' A Nothing row fails when Row.Table is read.
    ''' </summary>
    Public Shared Sub QueueMatchingTasksForDataSource(Row As FENSALIXDataRow, UserProps As FENSALIXUserProps)
        If (Not FENSALIXFeatures.IsTasksFeatureEnabled) Then Exit Sub
        Dim L As FENSALIXTaskLibrary = GetInstance()
        Dim DataSourceID As Guid = Row.Table.DataSourceID
        Dim tblTasks = L.GetAllTasksForDataSource(DataSourceID, UserProps)
        L.QueueMatchingTasksForDataSourceCore(tblTasks, Row, False)
    End Sub

    ''' <summary>
    ''' The data source is taken from the first row's table, so every row in the array is assumed to
    ''' belong to that table. The task table is loaded once and reused: 40 rows cost one load and 40
    ''' calls to the core method. An empty or Nothing array, or a table that is not a
    ''' FENSALIXDataTable, returns without loading anything.
    ''' </summary>
    Public Shared Sub QueueMatchingTasksForDataSource(ByVal Rows() As DataRow, DeletedRows As Boolean, UserProps As FENSALIXUserProps)
        If (Not FENSALIXFeatures.IsTasksFeatureEnabled) Then Exit Sub
        If (Rows Is Nothing OrElse Rows.Length = 0) Then Exit Sub
        Dim Table As FENSALIXDataTable = TryCast(Rows(0).Table, FENSALIXDataTable)
        If (Table Is Nothing) Then Exit Sub
        Dim DataSourceID As Guid = Table.DataSourceID

        Dim L As FENSALIXTaskLibrary = GetInstance()

        ' Only load them once per data source
        Dim tblTasks = L.GetAllTasksForDataSource(DataSourceID, UserProps)

        ' Go through each row
        For Each Row As FENSALIXDataRow In Rows
            ' The For Each casts each DataRow to FENSALIXDataRow, so a row of any other type
            ' raises an InvalidCastException partway through the batch.
            L.QueueMatchingTasksForDataSourceCore(tblTasks, Row, DeletedRows)
        Next
        L = Nothing
    End Sub
    ''' <summary>
    ''' Loads the tasks bound to this trigger ID and runs them through the same GetMatchingTasks
    ''' pipeline as data-source rows, with DeletedRow = False. Each match is queued with the
    ''' optional row, which may be Nothing.
    ''' </summary>
    Protected Overridable Sub QueueMatchingTasksForApplicationTriggerCore(ApplicationTriggerID As Guid, OptionalRow As FENSALIXDataRow, UserProps As FENSALIXUserProps)
        Dim T As FENSALIX_Task_ConfiguredTaskDataTable = GetMatchingTasksForApplicationTrigger(ApplicationTriggerID, OptionalRow, UserProps)
        Dim Rows() As FENSALIX_Task_ConfiguredTaskRow = GetMatchingTasks(T, OptionalRow, False)
        If (Rows IsNot Nothing) Then
            For Each Row In Rows
                QueueTask(Row, OptionalRow)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each connection must report SupportsTasks and pass IsAnotherDatabaseThatSupportTasks, which
    ''' excludes the default database and any database that already failed. The trigger then runs in
    ''' a transaction scope of its own on that connection. TriggerData is sent as Nothing, so the
    ''' row itself never reaches the other database.
    ''' </summary>
    Protected Overridable Sub QueueMatchingTasksFromOtherDatabaseForApplicationTriggerCore(ApplicationTriggerID As Guid, OptionalRow As FENSALIXDataRow)
        Dim DatabaseConnections = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()

        For Each dbConnection In DatabaseConnections
            If (dbConnection.SupportsTasks) Then
                FENSALIXDatabaseConnectionLibrary.CheckDBConnectionInfo(dbConnection)
                If IsAnotherDatabaseThatSupportTasks(dbConnection) Then
                    Try
                        ' Process the trigger in a seperate connection, on the database of the datasource only for now
                        ' E.g. audit log, timesheet date for utilisation, etc
                        ' If they used tasks to update a cached value in the current data record that a Dashboard
                        ' may be showing in the same transaction (CRM leads materialised view for example), we could
                        ' put the callback into the same transaction.
                        ' But the normal scenario is to update a core table, or send an email, so we dont do that 
                        ' uniquely, just run in its own separate stand alone update, independant of the current transaction
                        Using Transaction = New FENSALIXTransactionScope(dbConnection)
                            ' Stored procedure call using the short-operations timeout, so a slow
                            ' remote database fails quickly into the Catch below instead of
                            ' holding up the caller.
                            Dim sdc = New FENSALIXDataCommandParameters("_FENSALIX_Task_ProcessTrigger", CommandType.StoredProcedure, Nothing)
                            sdc.AddParameter("@ApplicationTriggerID", ApplicationTriggerID)
                            sdc.AddParameter("@TriggerData", Nothing)
                            sdc.TimeoutType = TimeOutType.ShortOperations
                            DataCommandLibrary.CommandExecute(sdc)
                            ' Reached only after the command has returned; an exception skips this
                            ' call and goes straight to the Catch.
                            Transaction.Complete()
                        End Using
                    Catch ex As Exception
                        ' Once recorded here, IsAnotherDatabaseThatSupportTasks returns False for
                        ' this database for the rest of this instance's life, so a broken database
                        ' is tried at most once per instance.
                        DatabasesWithExceptions.Add(dbConnection)
                        FENSALIXApplicationLoggingLibrary.WriteException(ex, "The database '" & dbConnection.DatabaseDescription & "' cannot be used to trigger tasks (Error processing application trigger:" & ex.Message & ")")
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The row-aware overload is used only when a row exists, so tasks fired by a row-less
    ''' application trigger are queued without row data. Listeners of TaskQueued are notified after
    ''' the queue call returns.
    ''' </summary>
    Protected Overridable Sub QueueTask(Task As FENSALIX_Task_ConfiguredTaskRow, OptionalRow As FENSALIXDataRow)
        If (OptionalRow Is Nothing) Then
            FENSALIX_Task_QueuedTaskDataTable.AddTaskToQueue(Task)
        Else
            FENSALIX_Task_QueuedTaskDataTable.AddTaskToQueue(Task, OptionalRow)
        End If
        OnTaskQueued(New FENSALIXTaskQueuedEventArgs() With {.Task = Task, .DataRow = OptionalRow})
    End Sub


    Private Shared _DisableTriggeringInOtherDatabases As Boolean
    ''' <summary>
    ''' Shared switch. When True, QueueMatchingTasksForApplicationTrigger only queues tasks in the
    ''' current database and never calls the other-database path.
    ''' </summary>
    Public Shared Property DisableTriggeringInOtherDatabases As Boolean
        Get
            Return _DisableTriggeringInOtherDatabases
        End Get
        Set(value As Boolean)
            _DisableTriggeringInOtherDatabases = value
        End Set
    End Property

    ''' <summary>
    ''' Per-instance memo lists keyed by connection info, filled by
    ''' IsAnotherDatabaseThatSupportTasks and by the Catch in the other-database loop. They are
    ''' plain lists, and nothing shown clears them.
    ''' </summary>
    Private m_DatabasesWithExceptions As New System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
    Private m_DatabasesNotSupportingTriggers As New System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
    Private m_DatabasesSupportingTriggers As New System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)

    Protected ReadOnly Property DatabasesWithExceptions As System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
        Get
            Return m_DatabasesWithExceptions
        End Get
    End Property

    Protected ReadOnly Property DatabasesNotSupportingTriggers As System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
        Get
            Return m_DatabasesNotSupportingTriggers
        End Get
    End Property

    Protected ReadOnly Property DatabasesSupportingTriggers As System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
        Get
            Return m_DatabasesSupportingTriggers
        End Get
    End Property

    Public Overridable Function IsAnotherDatabaseThatSupportTasks(DbInfo As FENSALIXDatabaseConnectInfo) As Boolean
        If (DbInfo.SupportsTasks = False) Then Return False
        If (DbInfo.Equals(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)) Then Return False
        If (DatabasesWithExceptions.Contains(DbInfo) = True) Then Return False
        If (DatabasesNotSupportingTriggers.Contains(DbInfo) = True) Then Return False
        If (DatabasesSupportingTriggers.Contains(DbInfo) = True) Then Return True
        Try
            Dim vDatabase = CCCbaseSharedReplaceableLibrary(Of FENSALIXMetaDataLibrary).GetInstance().GetFrameworkVersionOfDatabase(DbInfo, False)
            Dim vTaskFeature = New Version(15, 2, 0, 0)
            If (vDatabase >= vTaskFeature) Then
                DatabasesSupportingTriggers.Add(DbInfo)
                Return True
            Else
                DatabasesNotSupportingTriggers.Add(DbInfo)
                Return False
            End If
        Catch ex As Exception
            ' e.g. SQL Server database, security
            DatabasesWithExceptions.Add(DbInfo)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Public entry for application triggers. The current database is handled first, and an
    ''' exception there, such as a row or data-source mismatch from CheckTriggerMatchesRow, stops
    ''' the call before any other database is contacted.
    ''' </summary>
    Public Shared Sub QueueMatchingTasksForApplicationTrigger(ApplicationTriggerID As Guid, Optional Row As FENSALIXDataRow = Nothing, Optional UserProps As FENSALIXUserProps = Nothing)
        If (Not FENSALIXFeatures.IsTasksFeatureEnabled) Then Exit Sub
        Dim L As FENSALIXTaskLibrary = GetInstance()
        L.QueueMatchingTasksForApplicationTriggerCore(ApplicationTriggerID, Row, UserProps)
        If (DisableTriggeringInOtherDatabases = False) Then
            L.QueueMatchingTasksFromOtherDatabaseForApplicationTriggerCore(ApplicationTriggerID, Row)
        End If
        L = Nothing
    End Sub

    ''' <summary>
    ''' Shared by the inline, batch and deferred paths. The caller supplies the preloaded task
    ''' table, so a batch can reuse it for many rows.
    ''' </summary>
    Public Overridable Sub QueueMatchingTasksForDataSourceCore(AllTasksForDataSource As FENSALIX_Task_ConfiguredTaskDataTable, Row As FENSALIXDataRow, DeletedRows As Boolean)
        Dim MatchingTasks = GetMatchingTasks(AllTasksForDataSource, Row, DeletedRows)
        If (MatchingTasks IsNot Nothing) Then
            For Each Task In MatchingTasks
                QueueTask(Task, Row)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Validation runs first, so a row or data-source mismatch throws before any task table is
    ''' loaded. The load then keeps only application-specific tasks with this exact trigger ID that
    ''' are enabled and have not expired by date.
    ''' </summary>
    Protected Overridable Function GetMatchingTasksForApplicationTrigger(ApplicationTriggerID As Guid, OptionalRow As FENSALIXDataRow, UserProps As FENSALIXUserProps) As FENSALIX_Task_ConfiguredTaskDataTable

        ' Check the row matches the trigger
        CheckTriggerMatchesRow(ApplicationTriggerID, OptionalRow, UserProps)

        ' Get the task for this data source
        Dim AllTasksForDataSource = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me)
        AllTasksForDataSource.UserProps = UserProps

        ' Create a filter
        Dim View = FENSALIXDataViewDataSet.CreateDataView(AllTasksForDataSource)
        View.Columns.AddDBColumns()
        View.Filters.SetColumnFilter(AllTasksForDataSource.ApplicationTriggerIDColumn, ApplicationTriggerID)
        View.Filters.SetColumnFilter(AllTasksForDataSource.TriggerTypeIDColumn, TaskTriggerType.ApplicationSpecificTrigger)

        ' Exclude disabled tasks (note SQL indexes should be disabled)
        AddFilterToExcludeDisabledTasks(AllTasksForDataSource, View)

        AllTasksForDataSource.TableAdapter.Load(AllTasksForDataSource, View)
        Return AllTasksForDataSource
    End Function

    ''' <summary>
    ''' A failed lookup of the trigger's data source is swallowed and treated as "no data source".
    ''' The outcomes are: a data source with no row throws; a row with no data source throws; a data
    ''' source that differs from the row's table throws. The third branch can read OptionalRow.Table
    ''' because the first branch has already thrown when the ID has a value and the row is Nothing.
    ''' </summary>
    Protected Overridable Sub CheckTriggerMatchesRow(ApplicationTriggerID As Guid, OptionalRow As FENSALIXDataRow, UserProps As FENSALIXUserProps)
        Dim ApplicationTriggerDataSourceID As Guid? = Nothing
        Try
            ApplicationTriggerDataSourceID = FENSALIX_Task_ApplicationTriggerDataTable.GetRelatedDataSourceID(ApplicationTriggerID, UserProps) ' Note if you call GetApplicationTriggerRow it will come round here again as it raises a task 
        Catch ex As Exception
            ' Setup the most basic triggers in the most basic SQL System scenario,so just allow tasks to run
            ' and not care if this lookup is incomplete
        End Try
        If (ApplicationTriggerDataSourceID.HasValue AndAlso OptionalRow Is Nothing) Then
            Throw New FENSALIXTechnicalException("The Application Trigger has a data source specified so a row from that data source must be supplied in order to execute the trigger")
        ElseIf (ApplicationTriggerDataSourceID Is Nothing AndAlso OptionalRow IsNot Nothing) Then
            Throw New FENSALIXTechnicalException("A row has been supplied but the Application Trigger doesn't have a data source specified so no row is expected")
        ElseIf (ApplicationTriggerDataSourceID IsNot Nothing AndAlso ApplicationTriggerDataSourceID <> OptionalRow.Table.DataSourceID) Then
            Throw New FENSALIXTechnicalException("The Application Trigger has a data source specified that doesn't match the data source of the supplied row")
        End If
    End Sub

    ''' <summary>
    ''' The AND-ed filters keep tasks that name this data source, have no application trigger ID and
    ''' have trigger type 2. The disabled/expired filter is then appended. The table's UserProps are
    ''' set before the load.
    ''' </summary>
    Public Overridable Function GetAllTasksForDataSource(DataSourceID As Guid, UserProps As FENSALIXUserProps) As FENSALIX_Task_ConfiguredTaskDataTable
        ' Get the task for this data source
        Dim AllTasksForDataSource = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me)
        AllTasksForDataSource.UserProps = UserProps

        Dim View = FENSALIXDataViewDataSet.CreateDataView(AllTasksForDataSource)
        View.Columns.AddDBColumns()
        View.Filters.AddRow(LogicAndOr.[And], AllTasksForDataSource.TriggerDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID)
        View.Filters.AddRow(LogicAndOr.[And], AllTasksForDataSource.ApplicationTriggerIDColumn, FilterOperator.OperatorIsBlank)
        View.Filters.AddRow(LogicAndOr.[And], AllTasksForDataSource.TriggerTypeIDColumn, FilterOperator.OperatorEquals, 2)

        ' Exclude disabled tasks (note SQL indexes should be disabled)
        AddFilterToExcludeDisabledTasks(AllTasksForDataSource, View)

        AllTasksForDataSource.TableAdapter.Load(AllTasksForDataSource, View)
        Return AllTasksForDataSource
    End Function
    ''' <summary>
    ''' Appends IsEnabled = True AND (TaskExpires blank OR TaskExpires &gt;= today's date). A task
    ''' expiring yesterday is dropped and one expiring today is kept. The finer check against the
    ''' row's own timestamp happens later in GetMatchingTasks.
    ''' </summary>
    Private Shared Sub AddFilterToExcludeDisabledTasks(tblTasks As FENSALIX_Task_ConfiguredTaskDataTable, v As FENSALIXDataViewDataSet)
        v.Filters.AddRow(LogicAndOr.[And], tblTasks.IsEnabledColumn, FilterOperator.OperatorEquals, True)
        v.Filters.StartBracketBlock()
        v.Filters.AddRow(LogicAndOr.[And], tblTasks.TaskExpiresColumn, FilterOperator.OperatorIsBlank)
        v.Filters.AddRow(LogicAndOr.Or, tblTasks.TaskExpiresColumn, FilterOperator.OperatorGreaterThanOrEquals, FENSALIXDateTimeLibrary.Now.Date)
        v.Filters.EndBracketBlock()
    End Sub

    ''' <summary>
    ''' Works on a list copy of the task rows and iterates over ToArray snapshots, so items can be
    ''' removed mid-loop. The filters run in order: expiry against the row's date, row state,
    ''' execution context, the before/after row filters, and finally column-change checks. Every
    ''' filter except the context check is skipped when Row is Nothing. The result is an array that
    ''' may be empty, never Nothing.
    ''' </summary>
    Protected Overridable Function GetMatchingTasks(AllTasksForDataSource As FENSALIX_Task_ConfiguredTaskDataTable, Row As FENSALIXDataRow, DeletedRow As Boolean) As FENSALIX_Task_ConfiguredTaskRow()
        Dim ColRows As New List(Of FENSALIX_Task_ConfiguredTaskRow)(AllTasksForDataSource)

        ' Remove tasks that are expired, irrespective of whether the row triggers pass
        If (Row IsNot Nothing) Then
            ' The trigger date is the row's modified-date audit value, falling back to the current
            ' time when the table has no such column or the value is empty. For example, a task
            ' expiring at 10:00 still fires for a row modified at 09:00 even if processing happens
            ' at 10:30. A row modified at 11:00 removes that task.
            Dim Col = Row.Table.FindModifiedDateAuditColumn()
            Dim vTriggerDate As Date? = Nothing
            If (Col IsNot Nothing) Then
                vTriggerDate = FENSALIXDataTypeConverter.Convert(Of Date?)(Row.GetItemData(Col))
            End If ' For tables that don't have audit fields, set it, as we cant use the modified date of a non audited table
            If (vTriggerDate Is Nothing) Then
                vTriggerDate = FENSALIXDateTimeLibrary.Now
            End If

            For Each RowTask In ColRows.ToArray()
                If (RowTask.TaskExpires IsNot Nothing) Then
                    If (RowTask.TaskExpires < vTriggerDate) Then
                        ' Remove the task
                        ColRows.Remove(RowTask)
                    End If
                End If
            Next

            ' Remove row state triggers that dont match the state, irrespective of whether the row triggers pass
            For Each RowTask In ColRows.ToArray()
                ' Only data-source tasks are filtered by row state; application-specific tasks
                ' pass this step untouched.
                If (RowTask.TriggerTypeID = TaskTriggerType.DataSource) Then
                    If (DoesRowMatchRowState(Row, RowTask, DeletedRow) = False) Then
                        ColRows.Remove(RowTask)
                    End If
                End If
            Next
        End If

        For Each row_task In ColRows.ToArray()
            ' Applied even when Row is Nothing, so a row-less application trigger still respects
            ' each task's screen context.
            If (DoesCurrentContextMatch(row_task) = False) Then
                ColRows.Remove(row_task)
            End If
        Next

        ' Run each row through the filter
        If (Row IsNot Nothing) Then
            For Each row_Task In ColRows.ToArray()
                ' May load missing columns from the database for this row before evaluating,
                ' through DoesRowMatchFilter.
                If (DoesRowMatchFilter(Row, row_Task, DeletedRow) = False) Then
                    ColRows.Remove(row_Task)
                End If
            Next
        End If

        If (Row IsNot Nothing) Then
            For Each RowTask In ColRows.ToArray()
                ' The column-change restriction applies only to rows still in the Modified state
                ' and to tasks with DataSourceColumnChanged set. Added, deleted or unchanged rows
                ' keep the task.
                If (Row.RowState = DataRowState.Modified) Then
                    If (RowTask.DataSourceColumnChanged = True) Then
                        If (ShouldTriggerTaskDueToListOfColumnChange(Row, RowTask) = False) Then
                            ColRows.Remove(RowTask)
                        End If
                    End If
                End If
            Next
        End If

        Return ColRows.ToArray()
    End Function

    ''' <summary>
    ''' Splits the configured column list and returns True at the first listed column whose original
    ''' and current values differ. Names not present in the table are skipped. If the list names two
    ''' columns and only the second changed, the loop returns True on the second; if neither
    ''' changed, or neither exists, the result is False. Any task that is not a data-source task, or
    ''' a row that is not Modified, also gives False.
    ''' </summary>
    Private Function ShouldTriggerTaskDueToListOfColumnChange(Row As FENSALIXDataRow, rowTask As FENSALIX_Task_ConfiguredTaskRow) As Boolean
        Dim ColumnNames = FENSALIXStringEscapingLibrary.SplitString(rowTask.DataSourceColumnNameToCheckForChange)
        If (rowTask.TriggerTypeID = TaskTriggerType.DataSource) Then
            If (rowTask.DataSourceColumnChanged = True) Then
                If (Row.RowState = DataRowState.Modified) Then
                    For Each strColName In ColumnNames
                        Dim Col = DirectCast(Row.Table.Columns(strColName), FENSALIXDataColumn)
                        If (Col IsNot Nothing) Then
                            If (FENSALIXDataTypeConverter.IsEqual(Row(Col, DataRowVersion.Original), Row(Col, DataRowVersion.Current)) = False) Then
                                Return True
                            End If
                        End If
                    Next
                    Return False
                Else
                    Return False
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Single-column form: the whole DataSourceColumnNameToCheckForChange value is used as one
    ''' column name. A missing column or an unchanged value gives False.
    ''' </summary>
    Private Function ShouldTriggerTaskDueToColumnChange(Row As FENSALIXDataRow, rowTask As FENSALIX_Task_ConfiguredTaskRow) As Boolean
        If (rowTask.TriggerTypeID = TaskTriggerType.DataSource) Then
            If (rowTask.DataSourceColumnChanged = True) Then
                If (Row.RowState = DataRowState.Modified) Then
                    Dim Col As FENSALIXDataColumn = Row.Table.Columns(rowTask.DataSourceColumnNameToCheckForChange)
                    If (Col IsNot Nothing) Then
                        If (FENSALIXDataTypeConverter.IsEqual(Row(Col, DataRowVersion.Original), Row(Col, DataRowVersion.Current)) = False) Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' An explicit delete flag takes priority over RowState, which matters for rows whose state no
    ''' longer reads Deleted, such as those restored by RejectChanges in the deferred worker.
    ''' Unchanged and Detached rows never match.
    ''' </summary>
    Protected Overridable Function DoesRowMatchRowState(Row As FENSALIXDataRow, rowTask As FENSALIX_Task_ConfiguredTaskRow, DeletedRow As Boolean) As Boolean
        If (DeletedRow = True) Then
            Return rowTask.DataSourceDelete = True
        Else
            Select Case Row.RowState
                Case DataRowState.Added : Return rowTask.DataSourceNew = True
                Case DataRowState.Deleted : Return rowTask.DataSourceDelete = True
                Case DataRowState.Modified : Return rowTask.DataSourceEdit = True
                Case Else : Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' Matches when the current execution context holds any of the values in the task's
    ''' ScreenContext; the interpretation of that string is left to ContainsAny.
    ''' </summary>
    Protected Overridable Function DoesCurrentContextMatch(rowTask As FENSALIX_Task_ConfiguredTaskRow) As Boolean
        Return FENSALIXExecutionContext.ContainsAny(rowTask.ScreenContext)
    End Function

    ''' <summary>
    ''' A column is collected only when it exists, is a FENSALIXDataColumn, and is neither loaded
    ''' nor marked to ignore its loaded state, so columns already holding data are never reloaded.
    ''' </summary>
    Private Sub AddTableColumnToListIfItExistsAndIsNotLoadedInTheTable(Table As FENSALIXDataTable, ByVal ColumnName As String, Columns As List(Of FENSALIXDataColumn))
        If (Table.Columns.Contains(ColumnName) = True) Then
            Dim Col = TryCast(Table.Columns(ColumnName), FENSALIXDataColumn)
            If (Col IsNot Nothing) Then
                If (Col.IsColumnLoaded = False AndAlso Col.IsColumnLoadedIgnore = False) Then
                    Columns.Add(Col)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every filter row contributes its Expression1 column. Expression2 adds a column when it is
    ''' typed as a database column, or all the columns it references when it is an expression
    ''' column.
    ''' </summary>
    Private Function GetNonLoadedFilterColumnsFromDataView(Table As FENSALIXDataTable, ByVal View As FENSALIXDataViewDataSet) As FENSALIXDataColumn()
        Dim Cols As New List(Of FENSALIXDataColumn)
        ' Check which columns are needed for the filter
        For Each Expr In View.Filters
            If (Expr.Expression2Type.HasValue = True) Then
                Select Case Expr.Expression2Type.Value
                    Case ColumnType.DBColumn
                        AddTableColumnToListIfItExistsAndIsNotLoadedInTheTable(Table, Expr.Expression2, Cols)
                    Case ColumnType.ExpressionColumn, ColumnType.SQLOnlyExpressionColumn
                        For Each ColName In FENSALIXFieldLibrary.GetColumnNamesFromExpression(Expr.Expression2, Table.DataSourceDefinition)
                            AddTableColumnToListIfItExistsAndIsNotLoadedInTheTable(Table, ColName, Cols)
                        Next
                End Select
            End If
            AddTableColumnToListIfItExistsAndIsNotLoadedInTheTable(Table, Expr.Expression1, Cols)
        Next

        ' Return the column array
        Return Cols.ToArray
    End Function

    ''' <summary>
    ''' Gathers the unloaded columns needed by both the before and after filter views and fetches
    ''' them into this row with one database call. No call is made when nothing is missing.
    ''' </summary>
    Private Sub EnsureColumnsNeededByDataSourceTriggerFilterAreLoaded(Row As FENSALIXDataRow, rowTask As FENSALIX_Task_ConfiguredTaskRow)
        Dim Table As FENSALIXDataTable = Row.Table

        Dim vfilterDataViewBefore As FENSALIXDataViewDataSet = rowTask.FindTriggerBeforeFilterDataView()
        Dim vfilterDataViewAfter As FENSALIXDataViewDataSet = rowTask.FindTriggerAfterFilterDataView()

        Dim ColumnsNeededByFilter As New List(Of FENSALIXDataColumn)
        If (vfilterDataViewBefore IsNot Nothing) Then
            Dim ColsFromViewBefore() As FENSALIXDataColumn = GetNonLoadedFilterColumnsFromDataView(Table, vfilterDataViewBefore)
            ColumnsNeededByFilter.AddRange(ColsFromViewBefore)
        End If
        If (vfilterDataViewAfter IsNot Nothing) Then
            Dim ColsFromViewAfter() As FENSALIXDataColumn = GetNonLoadedFilterColumnsFromDataView(Table, vfilterDataViewAfter)
            ColumnsNeededByFilter.AddRange(ColsFromViewAfter)
        End If

        If ColumnsNeededByFilter.Count > 0 Then
            Table.TableAdapter.SetColumnValuesFromDatabase(Row, True, ColumnsNeededByFilter.ToArray())
        End If

    End Sub

    ''' <summary>
    ''' Each configured filter is AND-ed with a where clause identifying this row and evaluated
    ''' through a DataView over the table. A count of exactly 1 means the row passes. For example,
    ''' with a before filter "Status = 'Open'" and an after filter "Status = 'Closed'", a Modified
    ''' row going from Open to Closed matches, while one that was already Closed before does not. An
    ''' empty filter expression counts as a pass.
    ''' </summary>
    Protected Overridable Function DoesRowMatchFilter(Row As FENSALIXDataRow, rowTask As FENSALIX_Task_ConfiguredTaskRow, DeletedRow As Boolean) As Boolean
        ' Only columns in the filter (and the primary key columns) are loaded in this Table in a row nested within the eventargs of a data saved event
        ' so there is a risk of an unhandled exception if a column from the view is needed in the current row but isn't loaded.
        EnsureColumnsNeededByDataSourceTriggerFilterAreLoaded(Row, rowTask)

        ' With neither filter view ID set, evaluation is skipped and the task matches
        ' unconditionally.
        If (rowTask.TriggerFilterDataViewID IsNot Nothing OrElse rowTask.TriggerAfterFilterDataViewID IsNot Nothing) Then
            Dim sWhereClause = FENSALIXDataSetLibrary.GetRowADONETWhereClause(Row)
            Dim matchesBefore As Boolean
            ' The before check is computed only for deletes, edits and application-specific
            ' triggers. In every other case matchesBefore stays False, which is harmless because
            ' only these cases read it.
            If (DeletedRow = True OrElse
                Row.RowState = DataRowState.Deleted OrElse
                Row.RowState = DataRowState.Modified OrElse
                rowTask.TriggerTypeID = TaskTriggerType.ApplicationSpecificTrigger) Then

                ' Use the trigger before, to check the row matches the filter before the change
                ' Note - for the saved event but the row has already been accepted, so it is no longer DataRowState.Modified
                ' but for DataRowState.Normal
                Dim sFilter = rowTask.GetTriggerBeforeFilterExpression()
                If (Len(sFilter) = 0) Then
                    matchesBefore = True
                Else
                    sFilter = "(" + sFilter + ") AND (" + sWhereClause + ")"
                    ' copy only the original og the row
                    Dim v = New DataView(Row.Table, sFilter, "", DataViewRowState.OriginalRows)
                    matchesBefore = (v.Count = 1)
                End If
            End If

            Dim matchesAfter As Boolean

            ' The after check is computed only for Modified and Added rows; for deletions
            ' matchesAfter is never set or read.
            If (Row.RowState = DataRowState.Modified OrElse
                            Row.RowState = DataRowState.Added) Then
                ' Use the trigger after, to check the row matches the filter after the change
                ' Note - for the saved event but the row has already been accepted, so it is no longer DataRowState.Modified
                ' but for DataRowState.Normal
                Dim sFilter = rowTask.GetTriggerAfterFilterExpression()
                If (Len(sFilter) = 0) Then
                    matchesAfter = True
                Else
                    sFilter = "(" + sFilter + ") AND (" + sWhereClause + ")"
                    ' copy only the current version of the row
                    Dim v = New DataView(Row.Table, sFilter, "", DataViewRowState.CurrentRows)
                    matchesAfter = (v.Count = 1)
                End If
            End If

            ' The decision table is: deletions use the before result; edits need both before and
            ' after; inserts use the after result; an application-specific trigger on a row in any
            ' other state uses the before result; every other state is rejected.
            If (DeletedRow = True OrElse
                Row.RowState = DataRowState.Deleted) Then
                Return matchesBefore
            ElseIf (Row.RowState = DataRowState.Modified) Then
                If (matchesBefore = False) Then
                    Return False
                End If
                Return matchesAfter

            ElseIf (Row.RowState = DataRowState.Added) Then
                Return matchesAfter
            ElseIf (rowTask.TriggerTypeID = TaskTriggerType.ApplicationSpecificTrigger) Then
                Return matchesBefore
            Else ' Unknown
                Return False
            End If
        End If

        ' No filter, so assume a match
        Return True
    End Function

    ''' <summary>
    ''' Finds every step that uses this action and describes the trigger of each owning task. Each
    ''' description is prefixed with vbCrLf, so two tasks give CrLf + first + CrLf + second. Trigger
    ''' types not listed in the Select yield a blank description and are left out. No matching steps
    ''' give an empty string.
    ''' </summary>
    Public Shared Function GetTaskInfoText(ActionTypeID As TaskActionType, ActionID As Guid) As String
        Dim tblTasksForAction As FENSALIX_Task_ConfiguredTask_StepDataTable = FENSALIX_Task_ConfiguredTask_StepDataTable.FindConfiguredTaskIDByActionTypeIDActionID(ActionTypeID, ActionID)

        Dim vTaskInfo As String = String.Empty
        If (tblTasksForAction Is Nothing OrElse tblTasksForAction.Rows.Count = 0) Then
            vTaskInfo = String.Empty
        Else
            For Each configuredTaskActionRow As FENSALIX_Task_ConfiguredTask_StepRow In tblTasksForAction.Rows
                Dim rowConfiguredtask As FENSALIX_Task_ConfiguredTaskRow = FENSALIX_Task_ConfiguredTaskDataTable.GetConfiguredTaskRow(configuredTaskActionRow.ConfiguredTaskID.GetValueOrDefault(), Nothing)

                Dim vScheduleDescription = String.Empty

                Select Case rowConfiguredtask.TriggerTypeID
                    Case TaskTriggerType.Scheduled
                        vScheduleDescription = GetScheduleDescription(rowConfiguredtask)
                        vScheduleDescription = String.Format("Task-'{0}' is scheduled {1}", rowConfiguredtask.Description, vScheduleDescription)

                    Case TaskTriggerType.ApplicationSpecificTrigger
                        vScheduleDescription = GetApplicationTriggerDescription(rowConfiguredtask)
                        vScheduleDescription = String.Format("Task-'{0}' is triggered {1}", rowConfiguredtask.Description, vScheduleDescription)
                    Case TaskTriggerType.DataSource
                        vScheduleDescription = GetDataSourceDescription(rowConfiguredtask)
                        vScheduleDescription = String.Format("Task-'{0}' is triggered {1}", rowConfiguredtask.Description, vScheduleDescription)
                    Case TaskTriggerType.Manual
                        vScheduleDescription = "Manually"""
                        vScheduleDescription = String.Format("Task-'{0}' is triggered {1}", rowConfiguredtask.Description, vScheduleDescription)
                End Select

                If Not FENSALIXBlankLibrary.IsBlank(vScheduleDescription) Then
                    vTaskInfo = String.Format("{0}{1}{2}", vTaskInfo, vbCrLf, vScheduleDescription)
                End If

            Next
        End If

        Return vTaskInfo
    End Function

    ''' <summary>
    ''' Joins the flags in the order delete, edit, new, adding an article only to the first. Delete
    ''' and New set, for example, give "on saving of a deleted,new record".
    ''' </summary>
    Public Shared Function GetDataSourceDescription(RowTask As FENSALIX_Task_ConfiguredTaskRow) As String
        Dim vOnRecord As String = String.Empty

        With RowTask
            If (.DataSourceDelete = True) Then
                vOnRecord += "a deleted"
            End If
            If (.DataSourceEdit = True) Then
                If Not FENSALIXBlankLibrary.IsBlank(vOnRecord) Then
                    vOnRecord += ",edited"
                Else
                    vOnRecord += "an edited"
                End If
            End If
            If (.DataSourceNew = True) Then
                If Not FENSALIXBlankLibrary.IsBlank(vOnRecord) Then
                    vOnRecord += ",new"
                Else
                    vOnRecord += "a new"
                End If
            End If
            vOnRecord = String.Format("on saving of {0} record", vOnRecord)
        End With

        Return vOnRecord
    End Function

    ''' <summary>
    ''' The trigger's name is appended in brackets only when it is non-empty.
    ''' </summary>
    Private Shared Function GetApplicationTriggerDescription(RowTask As FENSALIX_Task_ConfiguredTaskRow) As String
        Dim vOnRecord As String
        If (Len(RowTask.ApplicationTrigger) > 0) Then
            vOnRecord = "by an Application Specific Trigger (" & RowTask.ApplicationTrigger & ")"
        Else
            vOnRecord = "by an Application Specific Trigger"
        End If

        Return vOnRecord
    End Function

    ''' <summary>
    ''' A monthly schedule is described by day of month; any other schedule type is described as
    ''' weekly with the selected weekdays. The time part is treated as a single run when both
    ''' frequency and end time are Nothing. For example, Monday and Friday with a start of 09:00 and
    ''' no frequency give "Occurs every week on Monday,Friday at" followed by the short time string
    ''' for 09:00.
    ''' </summary>
    Public Shared Function GetScheduleDescription(RowTask As FENSALIX_Task_ConfiguredTaskRow) As String
        Dim vEveryInterval As String = "week"
        Dim vOnDay As String = String.Empty
        With RowTask
            If (.ScheduleTypeID = TaskScheduleType.Monthly) Then
                vEveryInterval = "month"
                vOnDay = String.Format(" day {0}", .ScheduleDayOfMonth.GetValueOrDefault())
            Else
                vOnDay = GetScheduleDayDescription(.ScheduleDayOfWeekMon.GetValueOrDefault(),
                              .ScheduleDayOfWeekTue.GetValueOrDefault(),
                              .ScheduleDayOfWeekWed.GetValueOrDefault(),
                              .ScheduleDayOfWeekThu.GetValueOrDefault(),
                              .ScheduleDayOfWeekFri.GetValueOrDefault(),
                              .ScheduleDayOfWeekSat.GetValueOrDefault(),
                              .ScheduleDayOfWeekSun.GetValueOrDefault())
            End If
        End With

        Dim vOnTime = GetScheduleFrequencyDescription(RowTask.ScheduleStartTime,
                                    RowTask.ScheduleEndTime,
                                    RowTask.ScheduleFrequency,
                                    RowTask.ScheduleFrequencyUnitsID,
                                    (RowTask.ScheduleFrequency Is Nothing AndAlso RowTask.ScheduleEndTime Is Nothing))

        Return String.Format("Occurs every {0} on {1} at {2}", vEveryInterval, vOnDay, vOnTime)

    End Function

    ''' <summary>
    ''' Each selected day is appended with a trailing comma and the final comma is trimmed. Tuesday
    ''' and Thursday give "Tuesday,Thursday"; no days give an empty string.
    ''' </summary>
    Public Shared Function GetScheduleDayDescription(ScheduleDayOfWeekMon As Boolean,
                                                 ScheduleDayOfWeekTue As Boolean,
                                                 ScheduleDayOfWeekWed As Boolean,
                                                 ScheduleDayOfWeekThu As Boolean,
                                                 ScheduleDayOfWeekFri As Boolean,
                                                 ScheduleDayOfWeekSat As Boolean,
                                                 ScheduleDayOfWeekSun As Boolean) As String

        Dim strDay As String = String.Empty
        If (ScheduleDayOfWeekMon = True) Then strDay += "Monday,"
        If (ScheduleDayOfWeekTue = True) Then strDay += "Tuesday,"
        If (ScheduleDayOfWeekWed = True) Then strDay += "Wednesday,"
        If (ScheduleDayOfWeekThu = True) Then strDay += "Thursday,"
        If (ScheduleDayOfWeekFri = True) Then strDay += "Friday,"
        If (ScheduleDayOfWeekSat = True) Then strDay += "Saturday,"
        If (ScheduleDayOfWeekSun = True) Then strDay += "Sunday,"

        If (strDay.EndsWith(",")) Then
            strDay = strDay.Substring(0, strDay.Length - 1)
        End If

        Return strDay
    End Function

    ''' <summary>
    ''' Times use the current culture's short time format, and a blank time becomes "(unspecified)".
    ''' A single run shows only the start time. A recurring run with frequency 15, a unit in
    ''' minutes, and times 08:00 and 17:00 reads "every 15 minutes between" followed by both
    ''' formatted times.
    ''' </summary>
    Public Shared Function GetScheduleFrequencyDescription(ScheduleStartTime As Object,
                                                      ScheduleEndTime As Object,
                                                      ScheduleFrequency As Object,
                                                      ScheduleFrequencyUnitsID As Object,
                                                      IsOnce As Boolean) As String

        Dim vDescription As String = String.Empty
        Dim vStartTime As String = "(unspecified)"
        If Not FENSALIXBlankLibrary.IsBlank(ScheduleStartTime) Then
            vStartTime = CDate(ScheduleStartTime).ToShortTimeString
        End If
        Dim vEndTime As String = "(unspecified)"
        If Not FENSALIXBlankLibrary.IsBlank(ScheduleEndTime) Then
            vEndTime = CDate(ScheduleEndTime).ToShortTimeString
        End If

        If (IsOnce = True) Then
            vDescription = String.Format("{0}", vStartTime)
        Else
            vDescription = String.Format("every {0} {1} between {2} and {3}",
                             ScheduleFrequency,
                             GetScheduleFrequencyUnitDescription(ScheduleFrequencyUnitsID),
                             vStartTime,
                             vEndTime)
        End If
        Return vDescription
    End Function

    ''' <summary>
    ''' A blank unit gives an empty string, the hours value gives "hours", and any other number is
    ''' described as "minutes".
    ''' </summary>
    Public Shared Function GetScheduleFrequencyUnitDescription(ScheduleFrequencyUnitsID As Object) As String
        If (FENSALIXBlankLibrary.IsBlank(ScheduleFrequencyUnitsID)) Then
            Return ""
        ElseIf CInt(ScheduleFrequencyUnitsID) = TaskScheduleFrequencyUnit.hours Then
            Return "hours"
        Else
            Return "minutes"
        End If
    End Function

    ''' <summary>
    ''' Saving triggered tasks is done within the same transaction. Which is fine unless there is a long data save i.e does a lot of database updating the transaction takes a while to complete.
    ''' This causes the effect where the load screens takes too long and the user tries to click on the screen again which redoes the long process again and again.
    ''' </summary>
    Public Sub StartWriteTriggeredTasksToDatabase(items As List(Of FENSALIXDataRecordsSaved))
        ' Acts only in deferred mode with a non-empty batch. Each call copies its items into the
        ' shared buffer and schedules one pool work item. Because a worker drains everything
        ' buffered, a later worker may find the buffer empty and do nothing but decrement the
        ' counter.
        If (UseTaskTriggersAfterTransactionCompleteInSeparateThread AndAlso
            items IsNot Nothing AndAlso items.Count <> 0 AndAlso
            Not m_DataRecordsSaved Is Nothing) Then
            For Each item In items
                m_DataRecordsSaved.Add(item)
            Next
            If (Not m_DataRecordsSaved.Count = 0) Then
                ' Incremented before the work item is queued, so GetAreAllTriggeredTasksComplete
                ' reports False from this point until the worker's final decrement.
                Interlocked.Increment(m_intTriggeredTasks)
                Threading.ThreadPool.QueueUserWorkItem(AddressOf WriteTriggeredTasksToDatabaseDoWork)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Number of scheduled workers that have not yet finished. It is changed with Interlocked and
    ''' read directly by GetAreAllTriggeredTasksComplete.
    ''' </summary>
    Protected Shared m_intTriggeredTasks As Integer = 0
    Public Shared Function GetAreAllTriggeredTasksComplete() As Boolean
        Return (m_intTriggeredTasks = 0)
    End Function

    ''' <summary>
    ''' Sets the pool thread's culture first, then takes a snapshot of the buffer and clears it
    ''' inside one SyncLock, so batches added afterwards are left for the next worker. For each
    ''' batch, the first row's table picks the data source and the task list is loaded once for all
    ''' of its rows.
    ''' </summary>
    Public Sub WriteTriggeredTasksToDatabaseDoWork(state As Object)
        FENSALIXThreadLibrary.SetCultureOfCurrentThread()

        If (Not m_DataRecordsSaved Is Nothing AndAlso m_DataRecordsSaved.Count <> 0) Then
            Dim items As FENSALIXDataRecordsSaved()
            SyncLock (m_DataRecordsSaved)
                items = m_DataRecordsSaved.ToArray
                m_DataRecordsSaved.Clear()
            End SyncLock
            For Each item In items
                Dim Table As FENSALIXDataTable = TryCast(item.Rows(0).Table, FENSALIXDataTable)
                If (Table IsNot Nothing) Then
                    Dim DataSourceID = Table.DataSourceID
                    Dim tblTasks = GetAllTasksForDataSource(DataSourceID, item.UserProps)

                    ' Go through each row
                    For Each Row As FENSALIXDataRow In item.Rows
                        If (item.DeletedRows = True AndAlso Row.RowState = DataRowState.Deleted) Then
                            ' RejectChanges returns a Deleted row to its original values and the
                            ' Unchanged state, making its columns readable again for the filters.
                            ' The DeletedRows flag passed next still makes the task checks treat
                            ' it as a deletion.
                            Row.RejectChanges()
                        End If
                        QueueMatchingTasksForDataSourceCore(tblTasks, Row, item.DeletedRows)
                    Next
                End If
            Next
        End If
        ' Decremented once per worker run, balancing the increment made in
        ' StartWriteTriggeredTasksToDatabase.
        Interlocked.Decrement(m_intTriggeredTasks)
    End Sub

    ''' <summary>
    ''' One deferred batch: rows from a single table, whether they were deletions, and the user
    ''' properties used to load that table's tasks.
    ''' </summary>
    Public Class FENSALIXDataRecordsSaved

        Public Property Rows As DataRow()
        Public Property DeletedRows As Boolean
        Public Property UserProps As FENSALIXUserProps

    End Class

#End Region

End Class
