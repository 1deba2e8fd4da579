''' <summary>
''' Holds one configured task with its steps and with the data views and filter expressions that act
''' as its before and after trigger filters. InitClass creates the four tables and relates steps to
''' the task, views to the task's two trigger view IDs, and filters to views. Import and export move
''' filter rows between a standalone data view set and this set, keyed by those view IDs, while
''' EnsureDataViewsArePresent and RemoveDataViews create or clear the view rows. Save normalises the
''' views, deletes the task's stored data and saves the child rows again, re-keying them when the
''' task is imported as new. Shared validators return broken-rule lists for the schedule and data
''' source settings.
''' </summary>
Public Class FENSALIXConfiguredTaskDataSet
    Inherits FENSALIXDataSet


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Tables are added before the relations because each relation is built from their columns. The
    ''' view table is related to the task twice, once for each trigger view ID.
    ''' </summary>
    Protected Overrides Sub InitClass()
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTask_StepDataTable)(Me))

        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me))

        Me.EnsureRelationIsAdded(Me.Task.ConfiguredTaskIDColumn, Me.TaskStep.ConfiguredTaskIDColumn, "")

        EnsureRelationIsAdded(View.DataViewIDColumn, Task.TriggerFilterDataViewIDColumn, "")
        EnsureRelationIsAdded(View.DataViewIDColumn, Task.TriggerAfterFilterDataViewIDColumn, "")

        EnsureRelationIsAdded(View.DataViewIDColumn, Filters.DataViewIDColumn, "")
    End Sub

#Region "Data Tables"

    ''' <summary>
    ''' Most members below read only Task(0), so the set is expected to hold a single task row.
    ''' </summary>
    Public ReadOnly Property Task As FENSALIX_Task_ConfiguredTaskDataTable
        Get
            Return CType(Me.Tables("FENSALIX_Task_ConfiguredTask"), FENSALIX_Task_ConfiguredTaskDataTable)
        End Get
    End Property

    Public ReadOnly Property TaskStep As FENSALIX_Task_ConfiguredTask_StepDataTable
        Get
            Return CType(Me.Tables("FENSALIX_Task_ConfiguredTask_Step"), FENSALIX_Task_ConfiguredTask_StepDataTable)
        End Get
    End Property
    ''' <summary>
    ''' Loads related child data for the task table and then for the view table, whatever row is
    ''' passed in.
    ''' </summary>
    Public Overrides Sub LoadChildDataForRow(ParentRow As FENSALIXDataRow)
        Me.LoadRelatedChildData(Me.Task)
        Me.LoadRelatedChildData(Me.View)
    End Sub

    Public ReadOnly Property View As FENSALIX_DataViewDataTable
        Get
            Return CType(Me.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
        End Get
    End Property

    Public ReadOnly Property Filters As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Return CType(Me.Tables("FENSALIX_DataView_FilterExpression"), FENSALIX_DataView_FilterExpressionDataTable)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' For a task row, reloads the whole configured task by its ConfiguredTaskID, copies it with
    ''' DataSet.Copy, makes the copy editable and returns the copy's first task row. Edits therefore
    ''' go to the copy rather than to the set returned by metadata. Other row types use the base
    ''' behaviour.
    ''' </summary>
    Public Overrides Function CopyDataForOriginalRow(ByVal OriginalRow As FENSALIXDataRow, ByVal ForceReloadData As Boolean, ByVal v As FENSALIXDataViewDataSet) As FENSALIXDataRow
        If GetType(FENSALIX_Task_ConfiguredTaskRow) Is OriginalRow.GetType Then
            Dim CTID As Guid = CType(OriginalRow(Me.Task.ConfiguredTaskIDColumn.ColumnName), Guid)
            Dim objCopyDS As FENSALIXConfiguredTaskDataSet = CType(FENSALIXMetaData.GetConfiguredTask(CTID, Nothing).Copy, FENSALIXConfiguredTaskDataSet)

            FENSALIXDataSetLibrary.MakeDataSetEditable(objCopyDS)

            Return objCopyDS.Task(0)
        Else
            Return MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, v)
        End If
    End Function

    ''' <summary>
    ''' Returns the set that FENSALIXMetaData.GetConfiguredTask loads for the ID.
    ''' </summary>
    Public Shared Function CreateNewDataSet(ByVal ConfiguredTaskID As Guid) As FENSALIXConfiguredTaskDataSet
        Return FENSALIXMetaData.GetConfiguredTask(ConfiguredTaskID, Nothing)
    End Function

#Region "Views"
    ''' <summary>
    ''' Before maps to TriggerFilterDataViewID and After to TriggerAfterFilterDataViewID. Each
    ''' replaces that view's filters and stores the definition's main view ID on the task.
    ''' </summary>
    Public Sub ImportViewForBefore(ByVal ViewDefinition As FENSALIXDataViewDataSet, ByVal GenerateNewPKValues As Boolean)
        Me.Task(0).TriggerFilterDataViewID = ImportViewForDataSource(ViewDefinition, GenerateNewPKValues, Me.Task(0).TriggerFilterDataViewID)
    End Sub

    Public Sub ImportViewForAfter(ByVal ViewDefinition As FENSALIXDataViewDataSet, ByVal GenerateNewPKValues As Boolean)
        Me.Task(0).TriggerAfterFilterDataViewID = ImportViewForDataSource(ViewDefinition, GenerateNewPKValues, Me.Task(0).TriggerAfterFilterDataViewID)
    End Sub

    ''' <summary>
    ''' Runs the definition's checks and requires its main view's data source to equal the task's
    ''' trigger data source; a missing value on either side counts as Guid.Empty. Filters of the
    ''' previously referenced view are removed before the definition's ordered filters are imported,
    ''' so filters don't pile up across imports. Only filter rows move; the View table is left as it
    ''' is.
    ''' </summary>
    Private Function ImportViewForDataSource(ByVal ViewDefinition As FENSALIXDataViewDataSet, ByVal GenerateNewPKValues As Boolean, ByVal DataViewID As Guid?) As Guid?
        FENSALIXCheck.CheckNotNothing(ViewDefinition, "ViewDefinition")
        ViewDefinition.RunChecks()
        FENSALIXCheck.CheckEquals(Me.Task(0).TriggerDataSourceID.GetValueOrDefault(), ViewDefinition.GetMainDataViewRow.DataSourceID.GetValueOrDefault(), "ViewDefinition.DataSourceID")

        If DataViewID.HasValue Then
            Me.RemoveView(DataViewID.Value)
        End If

        Me.Filters.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow), False, GenerateNewPKValues)

        Return ViewDefinition.GetMainDataViewRow.DataViewID
    End Function

    Public Function ExportViewForBefore(ByVal GenerateNewPKValues As Boolean) As FENSALIXDataViewDataSet
        Return ExportViewForDataSource(GenerateNewPKValues, Me.Task(0).TriggerFilterDataViewID)
    End Function

    Public Function ExportViewForAfter(ByVal GenerateNewPKValues As Boolean) As FENSALIXDataViewDataSet
        Return ExportViewForDataSource(GenerateNewPKValues, Me.Task(0).TriggerAfterFilterDataViewID)
    End Function

    ''' <summary>
    ''' Builds a fresh data view for the task's trigger data source and copies this task's filters
    ''' into it. Returns Nothing when the data source can't be found.
    ''' </summary>
    Private Function ExportViewForDataSource(ByVal GenerateNewPKValues As Boolean, ByVal DataViewID As Guid?) As FENSALIXDataViewDataSet
        Dim ViewDefinition As FENSALIXDataViewDataSet = Nothing
        Dim dataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Me.Task(0).TriggerDataSourceID.GetValueOrDefault(), Me.UserProps, Nothing)

        If dataSource Is Nothing Then
            ViewDefinition = Nothing
        Else
            ViewDefinition = FENSALIXDataViewDataSet.CreateDataView(dataSource, Nothing)

            Dim mainViewRow As FENSALIX_DataViewRow = ViewDefinition.GetMainDataViewRow
            With mainViewRow
                ' The stored view ID is written onto the fresh main view before the filters are
                ' selected, because they are selected from this set by that view row.
                If DataViewID.HasValue = True Then
                    .DataViewID = DataViewID.Value
                End If
                .IncludesColumns = False
                .IncludesCriteria = False
                .IncludesFilter = True
                .IncludesSortOrder = False
                .IncludesConditionalFormatting = False
                .IsSavedView = False
                .IsFixed = False

                FENSALIX_DataViewDataTable.SetSystemDataViewName(mainViewRow, True)
            End With

            ViewDefinition.Filters.ImportFilterRows(Me.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow), False, GenerateNewPKValues)

            ' Accepting changes leaves the returned definition with no pending row changes.
            ViewDefinition.AcceptChanges()
        End If

        Return ViewDefinition
    End Function
#End Region
    Private m_blnViewForDatasourceHasChanged As Boolean
    ''' <summary>
    ''' Indicates if the view for the datasource has changed
    ''' </summary>
    Public Property ViewForDatasourceHasChanged As Boolean
        Get
            Return m_blnViewForDatasourceHasChanged
        End Get
        Set(value As Boolean)
            m_blnViewForDatasourceHasChanged = value
        End Set
    End Property
    ''' <summary>
    ''' Read by Save. When True, step, view and filter rows get new GUID primary keys before saving.
    ''' </summary>
    Private m_blnIsTaskImportedAsNew As Boolean
    ''' <summary>
    ''' Indicates if the task has been imported as new in your system.
    ''' </summary>
    Public Property IsTaskImportedAsNew As Boolean
        Get
            Return m_blnIsTaskImportedAsNew
        End Get
        Set(value As Boolean)
            m_blnIsTaskImportedAsNew = value
        End Set
    End Property

    ''' <summary>
    ''' Steps run in a fixed order. Views are dropped when no filters remain, and the task's stored
    ''' data is deleted through the table adapter. Each view row is then normalised and the trigger
    ''' data source refreshed. Step, view and filter rows are marked as added and optionally
    ''' re-keyed. Finally the base save runs and the step cache is invalidated.
    ''' </summary>
    Public Overrides Sub Save()
        'if all data view filters have been removed, make sure to remove data views too
        If Me.Filters.Rows.Count = 0 AndAlso Me.Task(0).IsNull(Me.Task.TriggerFilterDataViewIDColumn) = False Then
            ' Reached only when no filter rows remain and a before view ID is set. Both view IDs
            ' are cleared and every view row is deleted, and AcceptChanges on View then drops the
            ' deleted rows.
            Me.Task(0).TriggerFilterDataViewID = Nothing
            Me.Task(0).TriggerAfterFilterDataViewID = Nothing
            Me.Task(0).EndEdit()

            For Each dbRow As DataRow In View.Select
                dbRow.Delete()
            Next
            View.AcceptChanges()
        End If

        ' The stored task data is deleted first, and the child rows are later marked as added so
        ' that the base save writes them anew.
        Me.Task.TableAdapter.DeleteConfiguredTaskData(Me.Task(0).ConfiguredTaskID.GetValueOrDefault(), False, Me.Task(0))
        Me.Task.MarkAllColumnsAsLoaded()

        ' Each view gets its system name, is stored as unsaved and including columns, and takes
        ' IsFixed from the task. Sort order is turned off for views with no ReportID.
        For Each dvRow As FENSALIX_DataViewRow In View.Select
            Me.View.SetSystemDataViewName(dvRow, True)
            dvRow.IsSavedView = False
            dvRow.IncludesColumns = True
            dvRow.IsFixed = Me.Task(0).IsFixed

            If dvRow.ReportID Is Nothing Then
                dvRow.IncludesSortOrder = False
            End If
        Next

        Me.EnsureDatasourceIsUpdatedFromApplicationSpecificTrigger()

        FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.TaskStep)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.View)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.Filters)

        '1) If we are trying to save the task in the mode "Save as a New Task" (That happens when a Task is duplicated)
        If Me.IsTaskImportedAsNew = True Then
            ' New GUID keys for steps, views and filters. View names are then set again through
            ' SetSystemDataViewName.
            FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.TaskStep)
            FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.View)
            FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Filters)

            For Each dvRow As FENSALIX_DataViewRow In Me.View.Select
                Me.View.SetSystemDataViewName(dvRow, True)
            Next
        End If

        MyBase.Save()

        FENSALIXDataCache.InvalidateCacheForDataSource(TaskStep, True)
    End Sub

    ''' <summary>
    ''' Acts only when an application trigger is set. With no trigger database, TriggerDataSourceID
    ''' becomes the data source related to that trigger; with a database name, it is cleared.
    ''' </summary>
    Public Sub EnsureDatasourceIsUpdatedFromApplicationSpecificTrigger()
        If Me.Task(0).ApplicationTriggerID.HasValue = True Then
            If Len(Me.Task(0).ApplicationTriggerDatabase) = 0 Then
                Me.Task(0).TriggerDataSourceID = FENSALIX_Task_ApplicationTriggerDataTable.GetRelatedDataSourceID(Me.Task(0).ApplicationTriggerID.Value, Me.UserProps)
            Else
                Me.Task(0).TriggerDataSourceID = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes each view row together with its filter rows, then clears both trigger view IDs when
    ''' there is exactly one task row.
    ''' </summary>
    Public Sub RemoveDataViews()
        'clean up temp data views
        If Me.View.Rows.Count > 0 Then
            For Each dvRow As FENSALIX_DataViewRow In Me.View.Select
                Me.Filters.RemoveRows(Me.Filters.SelectOrdered(dvRow.DataViewID.Value))

                Me.View.RemoveRow(dvRow)
            Next
        End If

        If Me.Task.Count = 1 Then
            Me.Task(0).TriggerFilterDataViewID = Nothing
            Me.Task(0).TriggerAfterFilterDataViewID = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when there is no task row, no trigger data source, or the advanced tasks
    ''' feature is off. Otherwise, for a task that isn't fixed or in a development environment, it
    ''' creates and links a view row for each missing trigger view ID. Example: a task with a before
    ''' view ID but no after view ID gets one new row, stored as TriggerAfterFilterDataViewID.
    ''' </summary>
    Public Sub EnsureDataViewsArePresent()
        If Me.Task.Count = 0 OrElse Me.Task(0).IsNull(Me.Task.TriggerDataSourceIDColumn) = True OrElse FENSALIXFeatures.IsAdvancedTasksFeatureEnabled = False Then
            Exit Sub
        End If

        If Me.Task(0).IsFixed.GetValueOrDefault() = False OrElse FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            'conditions are met, add the filters
            If Me.Task(0).TriggerFilterDataViewID.HasValue = False Then
                Dim rowView As FENSALIX_DataViewRow = Me.View.NewRow

                rowView.DataSourceID = Me.Task(0).TriggerDataSourceID
                rowView.DataViewID = Guid.NewGuid
                rowView.IsFixed = False
                rowView.IsSavedView = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(rowView, True)

                Me.View.AddRow(rowView)
                Me.Task(0).TriggerFilterDataViewID = rowView.DataViewID
            End If

            If Me.Task(0).TriggerAfterFilterDataViewID.HasValue = False Then
                Dim rowView As FENSALIX_DataViewRow = Me.View.NewRow

                rowView.DataSourceID = Me.Task(0).TriggerDataSourceID
                rowView.DataViewID = Guid.NewGuid
                rowView.IsFixed = False
                rowView.IsSavedView = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(rowView, True)

                Me.View.AddRow(rowView)
                Me.Task(0).TriggerAfterFilterDataViewID = rowView.DataViewID
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes only the view's filter rows; the view row itself stays in View.
    ''' </summary>
    Public Sub RemoveView(ByVal DataViewID As Guid)
        Me.Filters.RemoveRows(Me.Filters.SelectOrdered(DataViewID))
    End Sub

    ''' <summary>
    ''' Collects messages rather than throwing. Weekly schedules need at least one day, with null
    ''' days counting as unchecked. Monthly schedules need a day of month, and every schedule needs
    ''' a start time.
    ''' </summary>
    Public Shared Function ValidateTaskSchedule(ByVal rowTask As FENSALIX_Task_ConfiguredTaskRow, ByVal UseOccursEvery As Boolean) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(rowTask, "Row")
        Dim ret As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)()

        With rowTask
            If (.ScheduleTypeID = TaskScheduleType.Weekly) Then
                If .ScheduleDayOfWeekMon.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekTue.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekWed.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekThu.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekFri.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekSat.GetValueOrDefault() = False AndAlso .ScheduleDayOfWeekSun.GetValueOrDefault() = False Then
                    ret.Add("At least one day between Monday and Sunday should be scheduled.")
                End If
            ElseIf (.ScheduleTypeID = TaskScheduleType.Monthly) Then
                If .ScheduleDayOfMonth Is Nothing Then
                    ret.Add("Schedule Day of Month cannot be left blank.")
                End If
            End If

            If .ScheduleStartTime Is Nothing Then
                ret.Add("Schedule Start Time cannot be left blank.")
            End If

            ' Repeat settings are checked when UseOccursEvery is True or when any of frequency,
            ' unit or end time is filled in, and then all three are required. Example:
            ' UseOccursEvery False with only an end time set reports both frequency and unit as
            ' blank.
            If (UseOccursEvery = False AndAlso (.ScheduleFrequency IsNot Nothing OrElse .ScheduleFrequencyUnitsID IsNot Nothing OrElse .ScheduleEndTime IsNot Nothing)) OrElse (UseOccursEvery = True) Then
                If .ScheduleFrequency Is Nothing Then
                    ret.Add("Schedule Frequency cannot be blank.")
                End If
                If .ScheduleFrequencyUnitsID Is Nothing Then
                    ret.Add("Schedule Unit cannot be left blank.")
                End If
                If .ScheduleEndTime Is Nothing Then
                    ret.Add("Schedule End Time cannot be left blank.")
                End If

                If .ScheduleFrequencyUnitsID IsNot Nothing AndAlso .ScheduleFrequency IsNot Nothing Then
                    ' The ranges span one day: 1 to 24 hours or 1 to 1440 minutes. Other units get
                    ' no range check.
                    If .ScheduleFrequencyUnitsID = TaskScheduleFrequencyUnits.Hours Then
                        If .ScheduleFrequency < 1 OrElse .ScheduleFrequency > 24 Then
                            ret.Add("Schedule Frequency must be from 1 to 24 when Schedule Unit is set to 'Hours'")
                        End If
                    ElseIf .ScheduleFrequencyUnitsID = TaskScheduleFrequencyUnits.Minutes Then
                        If .ScheduleFrequency < 1 OrElse .ScheduleFrequency > 1440 Then
                            ret.Add("Schedule Frequency must be from 1 to 1,440 when Schedule Unit is set to 'Minutes'")
                        End If
                    End If
                End If
            End If

            If .ScheduleEndTime IsNot Nothing AndAlso .ScheduleStartTime IsNot Nothing Then
                ' Times are compared in whole minutes. Start 08:00 with end 08:00 gives 0 and
                ' fails, while end 08:01 gives 1 and passes.
                If DateDiff(DateInterval.Minute, .ScheduleStartTime.GetValueOrDefault(), .ScheduleEndTime.GetValueOrDefault()) <= 0 Then
                    ret.Add("Schedule End Time should be greater than Schedule Start Time.")
                End If
            End If
        End With

        Return ret
    End Function

    Public Shared Function ValidateTaskTrigger(ByVal rowTask As FENSALIX_Task_ConfiguredTaskRow) As FENSALIXBrokenRulesList
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)()
    End Function

    ''' <summary>
    ''' Requires at least one of the delete, edit, new or column-changed flags to be True; null
    ''' flags count as False.
    ''' </summary>
    Public Shared Function ValidateTaskDataSource(ByVal rowTask As FENSALIX_Task_ConfiguredTaskRow) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(rowTask, "Row")
        Dim ret As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)()

        With rowTask
            If .DataSourceDelete.GetValueOrDefault() = False AndAlso .DataSourceEdit.GetValueOrDefault() = False AndAlso .DataSourceNew.GetValueOrDefault() = False AndAlso .DataSourceColumnChanged.GetValueOrDefault() = False Then
                ret.Add("At least one triggering option('New Record', 'Edited Record' or 'Deleted Record') should be selected.")
            End If
        End With
        Return ret
    End Function

    ''' <summary>
    ''' Data source triggers return True. An application specific trigger returns True only when it
    ''' has no trigger database and its related data source lookup returns a value. Every other
    ''' trigger type returns False.
    ''' </summary>
    Public Function IsTriggeredFromDataSourceData() As Boolean
        Dim taskRow As FENSALIX_Task_ConfiguredTaskRow = Me.Task(0)

        Select Case taskRow.TriggerTypeID.GetValueOrDefault()
            Case TaskTriggerType.DataSource
                'If use has choosen some type of datasource event for trigger
                Return True
            Case TaskTriggerType.ApplicationSpecificTrigger
                If Len(taskRow.ApplicationTriggerDatabase) > 0 Then
                    Return False
                End If

                'If use has choosen application specific trigger which is updatable
                Dim relatedDatasourceID As Guid? = FENSALIX_Task_ApplicationTriggerDataTable.GetRelatedDataSourceID(taskRow.ApplicationTriggerID.GetValueOrDefault(), Me.UserProps)

                Return relatedDatasourceID IsNot Nothing
            Case Else
                Return False
        End Select
    End Function

End Class
