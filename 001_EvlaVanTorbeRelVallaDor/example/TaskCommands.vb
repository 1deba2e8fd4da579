''' <summary>
''' tasks: a row saved on a data source queues the tasks configured on it (FENSALIXTaskLibrary
''' handles the table adapter's Saved event), then the worker's part: each task taken from the queue
''' and its script steps run by the script writer, which queues their scripts, and each script taken
''' from the queue and run; troubleshoot: the framework's troubleshooter jobs run against this database.
''' </summary>
Public Module TaskCommands

    Public Function Tasks(DataSourceName As String) As Integer
        Dim source As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSourceName)
        If source Is Nothing Then
            Console.WriteLine("no data source named " & DataSourceName)
            Return 1
        End If
        Dim library As FENSALIXTaskLibrary = FENSALIXTaskLibrary.GetInstance()
        Dim printQueued As EventHandler(Of FENSALIXTaskQueuedEventArgs) = Sub(sender, e) Console.WriteLine("queued task '{0}' for {1}", e.Task.Description, e.DataRow.GetRowDescription())
        AddHandler FENSALIXTaskLibrary.TaskQueued, printQueued
        Try
            Return SaveAndRunTasks(DataSourceName, source, library)
        Finally
            RemoveHandler FENSALIXTaskLibrary.TaskQueued, printQueued
        End Try
    End Function

    Private Function SaveAndRunTasks(DataSourceName As String, source As CCCDataSourceDataSet, library As FENSALIXTaskLibrary) As Integer

        ' The save: a new row on the data source, a copy of its first row's values.
        Dim table As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(source)
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.AddDBColumns(False, False)
        table.TableAdapter.Load(table, view)
        Dim row As FENSALIXDataRow = table.NewRow()
        If table.Rows.Count > 0 Then
            For Each column As DataColumn In table.Columns
                If Not table.PrimaryKey.Contains(column) AndAlso Not column.ReadOnly Then row(column) = table.Rows(0)(column)
            Next
        End If
        table.Rows.Add(row)
        table.TableAdapter.Save(table)
        Console.WriteLine("saved a new {0} row: {1}", DataSourceName, row.GetRowDescription())

        Dim queued As CCC_Task_QueuedTaskRow = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
        While queued IsNot Nothing
            Console.WriteLine("running task '{0}' for {1}", queued.TaskDescription, queued.RowDescription)
            Dim task As FENSALIXConfiguredTaskDataSet = CCCMetaData.GetConfiguredTask(queued.ConfiguredTaskID.Value)
            For Each taskStep As FENSALIX_Task_ConfiguredTask_StepRow In task.TaskStep.Select("IsEnabled = True", "ExecutionOrder")
                If taskStep.ActionTypeID.GetValueOrDefault() = TaskActionType.Script Then
                    QueueScript(queued, task, taskStep, table)
                Else
                    Console.WriteLine("  step '{0}': a {1} step, not run by this example", taskStep.Description, CType(taskStep.ActionTypeID.GetValueOrDefault(), TaskActionType))
                End If
            Next
            FENSALIX_Task_QueuedTaskDataTable.RemoveQueuedTaskRowFromQueue(queued)
            queued = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
        End While

        Dim script As FENSALIX_Task_QueuedScriptRow = CCC_Task_QueuedScriptDataTable.FindNextQueuedScriptRow()
        While script IsNot Nothing
            If script.ScriptTypeID.GetValueOrDefault() = TaskScriptType.SQL Then
                library.DataCommandLibrary.CommandExecute(New FENSALIXDataCommandParameters(script.Script, System.Data.CommandType.Text, Nothing))
                Console.WriteLine("ran script '{0}': {1}", script.ScriptName, script.Script)
            Else
                Console.WriteLine("script '{0}': a {1} script, not run by this example", script.ScriptName, CType(script.ScriptTypeID.GetValueOrDefault(), TaskScriptType))
            End If
            CCC_Task_QueuedScriptDataTable.RemoveQueuedScriptRowFromQueue(script)
            script = CCC_Task_QueuedScriptDataTable.FindNextQueuedScriptRow()
        End While
        Return 0
    End Function

    ''' <summary>A script step: the script writer queues the step's script for the row the task was queued for.</summary>
    Private Sub QueueScript(queued As CCC_Task_QueuedTaskRow, task As FENSALIXConfiguredTaskDataSet, taskStep As FENSALIX_Task_ConfiguredTask_StepRow, table As CCCDataTable)
        Dim definition As FENSALIXScriptDataSet = CCCMetaData.GetScript(taskStep.ActionID.Value)
        Dim view As FENSALIXDataViewDataSet = definition.CreateDefaultUserViewForScriptDataSource()
        If view IsNot Nothing AndAlso table.PrimaryKey.Length = 1 Then
            Dim key As DataColumn = table.PrimaryKey(0)
            view.Filters.SetColumnFilter(key.ColumnName, key.DataType, queued.RowPrimaryKeyValue, FilterOperator.OperatorEquals)
        End If
        Dim writer As FENSALIXScriptWriter = FENSALIXObjectFactory.CreateObject(Of FENSALIXScriptWriter)()
        writer.InitialiseForProcessing(definition, view)
        writer.LoadDataForProcessing()
        If writer.GenerateScript(queued, task.Task(0), taskStep) Then Console.WriteLine("  step '{0}': queued script '{1}'", taskStep.Description, definition.Script(0).ScriptName)
    End Sub

    Public Function Troubleshoot() As Integer
        For Each info As FENSALIXTroubleshooterJobInfo In FENSALIXTroubleshooterJobFactory.GetAllTroubleshooterJobs()
            Dim job As FENSALIXBaseTroubleshootingJob = FENSALIXTroubleshooterJobFactory.CreateSpecificTroubleshooter(info.JobType)
            Dim result As FENSALIXTroubleshootingJobResult = job.Execute()
            Console.WriteLine("{0}: {1} finding(s)", info.Name, result.Issues.Count)
            For Each issue As FENSALIXTroubleshootingTaskIssues In result.Issues
                For Each rule As FENSALIXBrokenRule In issue.BrokenRules
                    Console.WriteLine("  [{0}] {1}: {2}", rule.RuleEnforcementLevel, issue.TaskName, rule.Description)
                Next
            Next
            For Each advice As String In result.AdditionalThingsToCheck
                Console.WriteLine("  check: " & advice)
            Next
        Next
        Return 0
    End Function

End Module
