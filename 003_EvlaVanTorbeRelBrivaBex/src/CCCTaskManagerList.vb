' Shows four grids on a task-manager form: configured tasks, queued tasks, task history and the
' databases that support tasks. On load, outside design time, each grid first has its commands set
' up and is then bound to a table and a view. Each view comes from an overridable Get...View
' function that chooses the columns, sort order, filters and gray or red formatting. A background
' process started with the value 60 then reloads the queued or history grid, whichever tab is
' selected. Changing tabs refreshes that tab's grid, and a label for paused processing is updated
' on load and whenever the pause/resume form closes.
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTaskLibrary
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXTask
Imports Janus.Windows.GridEX
Imports System.Linq

Public Class CCCTaskManagerList

    ''' <summary>
    ''' InitializeComponent must run first because it creates grdConfiguredTasks and
    ''' btnOtherTaskCmds. Only after that can the button be placed among the grid's own buttons.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.grdConfiguredTasks.AddCustomButtons(New Control() {btnOtherTaskCmds})


    End Sub

    ''' <summary>
    ''' Joins the integer values of the Errors and Cancelling statuses with a comma and no space.
    ''' The OperatorInList filters use this list to color failed rows red in both the
    ''' configured-task grid and the history grid.
    ''' </summary>
    Protected ReadOnly Property TaskStatusErrorList() As String
        Get
            Return String.Format("{0},{1}", CInt(TaskStatus.Errors), CInt(TaskStatus.Cancelling))
        End Get
    End Property

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        ' In the designer, no commands, data sources or background process are created, so only
        ' the paused label call below runs.
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            SetupConfiguredTasksGridCommands()
            LoadConfiguredTasksGrid()

            SetupQueuedTasksGridCommands()
            LoadQueuedTasksGrid()

            SetupQueuedTasksHistoryGridCommands()
            LoadTaskHistoryGrid()

            LoadDatabasesGrid()

            ' Started after every grid is bound. OnBackgroundProcessDoWork still checks for a
            ' missing table or grid before reloading.
            Me.StartBackgroundProcess(60)
        End If

        ' Called outside the design-time block because SetProcessingPausedLabel does its own
        ' design-time check.
        SetProcessingPausedLabel()
    End Sub

    Private Sub SetProcessingPausedLabel()
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            ' The label text comes from the paused-services table for the TasksAndScripts service
            ' type.
            lblProcessingPaused.Text = CCC_ServicePausedDataTable.GetPausedServicesText(ServiceType.TasksAndScripts)
        End If
    End Sub

    Protected Overrides Sub OnChildFormClosed(ByVal sender As Object, ByVal e As CCCFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)

        ' Only the pause/resume form can change the paused state, so it is recognised by its
        ' opening token string. Other child forms closing leave the label unchanged.
        If e.FormOpeningToken = "CCCPauseResumeSendingMessagesForm" Then
            SetProcessingPausedLabel()
        End If

    End Sub


    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' The feature check runs before the base checks, so a disabled tasks feature is reported
        ' with this specific message.
        If Not CCCFeatures.IsTasksFeatureEnabled Then
            Throw New CCCBusinessException(String.Format("The Scheduling and Triggering feature of this product is not currently enabled (it may not be licensed for use)."))
        End If

        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub


#Region " Configured Task shared code"


    Protected Overridable Sub LoadConfiguredTasksGrid()
        ' The view comes from the overridable GetConfiguredTaskView, so a subclass can change
        ' columns or formats without touching how the grid is bound.
        Dim tbl As CCC_Task_ConfiguredTaskDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_ConfiguredTaskDataTable)()
        Dim dvw As CCCDataViewDataSet = GetConfiguredTaskView(tbl)

        grdConfiguredTasks.SetDataSource(tbl, dvw)
    End Sub

    Protected Overridable Function GetConfiguredTaskView(ByVal table As CCC_Task_ConfiguredTaskDataTable) As CCCDataViewDataSet
        Dim dvw As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        dvw.Columns.AddPKColumns()

        ' LastExecutedStatusID and TaskExpires must stay in the view because the gray and red
        ' criteria below test them, and TriggerTypeID because the execute command does. They are
        ' selected with different flags from the displayed columns.
        dvw.Columns.EnsureColumnsAreSelected(False, False, _
            table.LastExecutedStatusIDColumn, _
            table.TaskExpiresColumn, _
            table.TriggerTypeIDColumn)

        ' These columns are displayed, in this order, and sorted by description ascending.
        dvw.Columns.EnsureColumnsAreSelected(True, False, _
            table.DescriptionColumn, _
            table.TriggerTypeColumn, _
            table.ScheduleDescriptionColumn, _
            table.IsEnabledColumn, _
            table.IsFixedColumn, _
            table.LastExecutedDateColumn, _
            table.LastExecutedStatusColumn, _
            table.LastExecutedDurationColumn)

        dvw.SortOrders.SetColumnSortOrder(SortDirection.Ascending, table.DescriptionColumn)

        ' Set up graying out for Disabled Tasks and Expired Task
        ' ([IsEnabled]=0 or (TaskExpires is not Null and TaskExpires <= current_timestamp))

        Dim graySearchCriteria As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)

        ' The gray rule reads: IsEnabled = False OR (TaskExpires is not blank AND TaskExpires <=
        ' now). The Or on the first row inside the bracket joins the whole bracket to the
        ' IsEnabled row. The current time is read once when the view is built.
        graySearchCriteria.Filters.AddRow(LogicAndOr.[And], table.IsEnabledColumn, FilterOperator.OperatorEquals, False)
        graySearchCriteria.Filters.StartBracketBlock()
        graySearchCriteria.Filters.AddRow(LogicAndOr.[Or], table.TaskExpiresColumn, FilterOperator.OperatorNotIsBlank)
        graySearchCriteria.Filters.AddRow(LogicAndOr.[And], table.TaskExpiresColumn, FilterOperator.OperatorLessThanOrEquals, CCCDateTimeLibrary.Now)
        graySearchCriteria.Filters.EndBracketBlock()

        Dim redSearchCriteria As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        ' Red rule: LastExecutedStatusID is one of the values in TaskStatusErrorList.
        redSearchCriteria.Filters.SetColumnFilter( _
                table.LastExecutedStatusIDColumn, _
                TaskStatusErrorList, _
                FilterOperator.OperatorInList)

        ' Gray text applies to the whole matching row. The red format names
        ' LastExecutedStatusColumn as its last argument, so only that cell turns red.
        dvw.Formats.AddRow(Color.Empty, SystemColors.GrayText, False, False, False, graySearchCriteria)
        dvw.Formats.AddRow(Color.Empty, Color.Red, False, False, False, redSearchCriteria, table.LastExecutedStatusColumn)

        Return dvw
    End Function


    Protected Overridable Sub OnGridConfiguredTasksFormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles grdConfiguredTasks.FormattingRow
        ' Formats the LastExecutedDuration cell as a time duration before the schedule-description
        ' handling below.
        CCCJanusGridExLibrary.OnGridFormattingRow_FormatTimeDuration("LastExecutedDuration", e)

        ' Set Description to "n/a" When Schedule Description is Blank
        Try
            ' The grid row wraps a DataRowView, and its Row is cast to the typed row. If any cast
            ' or lookup fails, the Catch swallows it and the row is shown without the "n/a"
            ' treatment.
            Dim dtlRow As CCC_Task_ConfiguredTaskRow = CType(CType(e.Row.DataRow, DataRowView).Row, CCC_Task_ConfiguredTaskRow)
            ' The check is needed because an overridden view may leave out ScheduleDescription.
            ' Without it, looking up the cell by column name would fail.
            If e.Row.Table.Columns.Contains(dtlRow.Table.ScheduleDescriptionColumn.ColumnName) Then
                Dim cell As GridEXCell = e.Row.Cells(dtlRow.Table.ScheduleDescriptionColumn.ColumnName)

                If CCCBlankLibrary.IsBlank(cell.Text) Then
                    ' For example, a task whose schedule description is blank shows the text "n/a"
                    ' in gray instead of an empty cell. Only the cell text changes; the underlying
                    ' data does not.
                    cell.Text = "n/a"

                    Dim formatStyle As New GridEXFormatStyle()

                    formatStyle.ForeColor = SystemColors.GrayText

                    cell.FormatStyle = formatStyle
                End If
            End If
        Catch ex As Exception
            ' Don't Care
        End Try

    End Sub

    Protected Overridable Sub SetupConfiguredTasksGridCommands()
        ' New tasks can be created only when the advanced tasks feature is enabled. Deleting uses
        ' a dedicated configured-task delete command.
        grdConfiguredTasks.NewRecordCommand.IsEnabled = CCCFeatures.IsAdvancedTasksFeatureEnabled
        grdConfiguredTasks.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCConfiguredTaskDeleteCommand)()

        Dim cmds As New List(Of ICCCCommand)
        cmds.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_CopyCommand)())
        cmds.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_HistoryCommand)())
        cmds.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_ExecuteCommand)())
        cmds.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_EnableSelectedTasksCommand)())
        cmds.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_DisableSelectedTasksCommand)())

        ' Import and export are flagged as system commands, unlike the other commands in this
        ' list.
        Dim importConfiguredTaskDefCmd As CCCImportConfiguredTaskDefinitionCommand = CCCObjectFactory.CreateObject(Of CCCImportConfiguredTaskDefinitionCommand)
        importConfiguredTaskDefCmd.IsSystemCommand = True
        cmds.Add(importConfiguredTaskDefCmd)

        Dim exportConfiguredTaskDefCmd As CCCExportConfiguredTaskDefinitionCommand = CCCObjectFactory.CreateObject(Of CCCExportConfiguredTaskDefinitionCommand)
        exportConfiguredTaskDefCmd.IsSystemCommand = True
        cmds.Add(exportConfiguredTaskDefCmd)

        ' The trigger and action maintenance commands are offered only in the development
        ' environment.
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            cmds.Add(CCCObjectFactory.CreateObject(Of CCCTask_ApplicationTriggerMaintenanceCommand)())
            cmds.Add(CCCObjectFactory.CreateObject(Of CCCTask_ApplicationActionMaintenanceCommand)())
        End If

        ' Events on the grid's command list are suspended while the commands are added and turned
        ' back on at the end.
        Dim gridCommands As CCCCommandList = grdConfiguredTasks.GetCommands(True)
        gridCommands.SuspendEvents = True

        For Each cmd As ICCCCommand In cmds
            gridCommands.EnsureCommandIsAdded(cmd)
        Next

        ' The button gets the same command instances as the grid, so both run the same objects.
        btnOtherTaskCmds.SetCommands(grdConfiguredTasks, cmds)

        gridCommands.SuspendEvents = False
    End Sub

#End Region

#Region " Queued Task shared code"

    Protected Overridable Sub LoadQueuedTasksGrid()
        Dim tbl As CCC_Task_QueuedTaskDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedTaskDataTable)()
        Dim dvw As CCCDataViewDataSet = GetQueuedTaskView(tbl)

        ' StatusID is added here, after GetQueuedTaskView returns, so it stays in the view even
        ' when that function is overridden. It is selected with the non-display flags.
        dvw.Columns.EnsureColumnIsSelected(False, False, tbl.StatusIDColumn)

        grdQueuedTasks.SetDataSource(tbl, dvw)
    End Sub

    Protected Overridable Function GetQueuedTaskView(ByVal table As CCC_Task_QueuedTaskDataTable) As CCCDataViewDataSet
        Dim dvw As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)

        dvw.Columns.AddPKColumns()
        dvw.Columns.EnsureColumnsAreSelected(True, False, _
            table.TaskDescriptionColumn, _
            table.RowDescriptionColumn, _
            table.StatusColumn, _
            table.PriorityColumn, _
            table.DueDateColumn, _
            table.CreatedDateColumn, _
            table.CreatedByColumn)


        ' Sorts by PriorityID even though only Priority is displayed, then by due date, then by
        ' task description.
        dvw.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, table.PriorityIDColumn, table.DueDateColumn, table.TaskDescriptionColumn)

        Return dvw
    End Function

    Protected Overridable Sub SetupQueuedTasksGridCommands()
        Dim cmdRefresh As CCCGridRefreshCommand = CCCObjectFactory.CreateObject(Of CCCGridRefreshCommand)()
        ' The same refresh command object is attached to the button and to the grid.
        ' tabTask_SelectedTabChanged later gets it back through btnRefreshCommand.Command.
        btnRefreshCommand.Command = cmdRefresh
        grdQueuedTasks.GetCommands(False).EnsureCommandIsAdded(cmdRefresh)

        ' On this grid, the delete action cancels the queued task.
        grdQueuedTasks.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCCancelTaskCommand)

        ' The form itself is passed to the factory when creating the pause/resume command.
        Dim cmdToggle As CCCPauseResumeServiceCommand = CCCObjectFactory.CreateObject(Of CCCPauseResumeServiceCommand)(Me)
        btnPauseResumeProcessingTasks.Command = cmdToggle
        grdQueuedTasks.GetCommands(False).EnsureCommandIsAdded(cmdToggle)

        grdQueuedTasks.AddCustomButtons(New Control() {btnRefreshCommand, btnPauseResumeProcessingTasks})
    End Sub

#End Region

#Region " Task History shared code"

    Protected Overridable Sub SetupQueuedTasksHistoryGridCommands()
        ' NOTE:  we support Rerun through the configured tasks list, not the History Mini-List
        Dim cmdRefresh As CCCGridRefreshCommand = CCCObjectFactory.CreateObject(Of CCCGridRefreshCommand)()
        ' The refresh command is shared with the button, as on the queued grid.
        ' tabTask_SelectedTabChanged reads it back from btnRefreshHistory.Command.
        btnRefreshHistory.Command = cmdRefresh
        grdQueuedTaskHistory.GetCommands(False).EnsureCommandIsAdded(cmdRefresh)

        grdQueuedTaskHistory.AddCustomButtons(New Control() {btnRefreshHistory})
    End Sub

    Protected Overridable Sub LoadTaskHistoryGrid()
        Dim tbl As CCC_Task_QueuedTaskHistoryDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_QueuedTaskHistoryDataTable)()
        Dim dvw As CCCDataViewDataSet = GetTaskHistoryView(tbl)

        grdQueuedTaskHistory.SetDataSource(tbl, dvw)
    End Sub

    Protected Overridable Function GetTaskHistoryView(ByVal table As CCC_Task_QueuedTaskHistoryDataTable) As CCCDataViewDataSet
        Dim dvw As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)

        dvw.Columns.AddPKColumns()
        ' StatusID is kept but not displayed, because the red rule below tests it.
        dvw.Columns.EnsureColumnsAreSelected(False, False, _
                                             table.StatusIDColumn _
                                             )
        dvw.Columns.EnsureColumnsAreSelected(True, False, _
                                             table.DescriptionColumn, _
                                             table.TriggerTypeColumn, _
                                             table.RowDescriptionColumn, _
                                             table.StartedDateColumn, _
                                             table.EndedDateColumn, _
                                             table.DurationColumn, _
                                             table.StatusColumn, _
                                             table.StatusSummaryTextColumn, _
                                             table.CreatedByColumn)

        dvw.SortOrders.SetColumnSortOrder(SortDirection.Descending, table.EndedDateColumn)
        dvw.SortOrders.SetColumnSortOrder(SortDirection.Ascending, table.DescriptionColumn)

        ' Filter list to the last month.
        dvw.Filters. _
                AddRow(LogicAndOr.[And], table.EndedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Now.AddMonths(-1), True)

        ' A failed or cancelling run turns only the Status cell red, not the whole row.
        Dim redSearchCriteria As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
        redSearchCriteria.Filters.SetColumnFilter( _
                table.StatusIDColumn, _
                TaskStatusErrorList, _
                FilterOperator.OperatorInList)

        dvw.Formats.AddRow(Color.Empty, Color.Red, False, False, False, redSearchCriteria, _
                table.StatusColumn _
                )

        Return dvw
    End Function

    Protected Overridable Sub OnGridTaskHistoryFormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles grdQueuedTaskHistory.FormattingRow
        ' Formats the Duration cell of each history row as a time duration.
        CCCJanusGridExLibrary.OnGridFormattingRow_FormatTimeDuration("Duration", e)
    End Sub

#End Region

#Region "Databases shared code"

    Protected Overridable Sub LoadDatabasesGrid()
        Dim tblDatabase As CCC_DatabaseDataTable = CCCObjectFactory.CreateObject(Of CCC_DatabaseDataTable)(Me)
        Dim dvwDatabase As CCCDataViewDataSet = GetDatabasesView(tblDatabase)

        grdDatabase.SetDataSource(tblDatabase, dvwDatabase)
    End Sub

    Protected Overridable Function GetDatabasesView(ByVal tblDatabase As CCC_DatabaseDataTable) As CCCDataViewDataSet
        ' Starts from the default view and keeps only databases whose SupportsTasks value is True.
        Dim dvwDatabase As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(tblDatabase)
        dvwDatabase.Filters.SetColumnFilter(tblDatabase.SupportsTasksColumn, True)
        Return dvwDatabase
    End Function

#End Region

    Private Sub tabTask_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabTask.SelectedTabChanged
        ' Tab-change events raised before the form is created are ignored.
        If Me.Created Then
            If e.Page Is pgQueuedTask Then
                ' TryCast skips the refresh if the button holds some other command type.
                Dim cmd As CCCGridRefreshCommand = TryCast(btnRefreshCommand.Command, CCCGridRefreshCommand)

                If cmd IsNot Nothing Then
                    cmd.Execute(Me)
                End If

            ElseIf e.Page Is pgTaskHistory Then
                Dim cmd As CCCGridRefreshCommand = TryCast(btnRefreshHistory.Command, CCCGridRefreshCommand)

                If cmd IsNot Nothing Then
                    cmd.Execute(Me)
                End If

            ElseIf e.Page Is pgConfiguredTasks Then
                ' The configured tasks grid has no refresh button, so it is reloaded through the
                ' grid itself.
                Me.grdConfiguredTasks.ReloadListToShowChangedData()

            End If
        End If
    End Sub

    Protected Overrides Sub OnBackgroundProcessDoWork()
        ' This outer check gates both branches. The history grid is therefore refreshed only when
        ' the queued grid also has a table and a grid.
        If grdQueuedTasks.DataTable IsNot Nothing AndAlso grdQueuedTasks.DataGrid IsNot Nothing Then
            If grdQueuedTasks.DataTable IsNot Nothing AndAlso grdQueuedTasks.DataGrid IsNot Nothing AndAlso (tabTask.SelectedTab Is pgQueuedTask) Then
                ' The cache is cleared before LoadData so the reload gets current rows and not
                ' cached ones. ExactRow keeps the selected row selected. Grids on tabs that are
                ' not selected are not reloaded.
                CCCDataCache.InvalidateCacheForDataSource(grdQueuedTasks.DataTable, False)
                grdQueuedTasks.LoadData(CCCWinDataGrid.LoadDataOption.LoadMinimal, CCCWinDataGrid.KeepRowSelected.ExactRow)

            ElseIf grdQueuedTaskHistory.DataTable IsNot Nothing AndAlso grdQueuedTaskHistory.DataGrid IsNot Nothing AndAlso (tabTask.SelectedTab Is pgTaskHistory) Then
                CCCDataCache.InvalidateCacheForDataSource(grdQueuedTaskHistory.DataTable, False)
                grdQueuedTaskHistory.LoadData(CCCWinDataGrid.LoadDataOption.LoadMinimal, CCCWinDataGrid.KeepRowSelected.ExactRow)
            End If
        End If
    End Sub

End Class
