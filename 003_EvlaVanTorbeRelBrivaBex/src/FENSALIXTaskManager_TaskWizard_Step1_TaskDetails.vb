' Runs the first step of a task-configuration wizard. It binds the one task row in the wizard's
' dataset to the form's fields, picks which trigger page is shown (data source,
' application-specific, scheduled or manual), and writes schedule, delay, filter-view and
' screen-context values back to the row when the step is validated. On forward arrival,
' OnWizardArriveAtStep runs a fixed chain of setup helpers while m_IsInitialising is True, so
' value-changed handlers that test it skip their clearing and reloading work.
' m_HasFinishedInitialization holds back UpdateScheduleDescription until the controls carry their
' loaded values. After that, control events re-run the same helpers to keep page choice, required
' flags and read-only state in step with the trigger type. OnWizardValidateStep commits pending
' edits, clears schedule columns the schedule type does not use, appends rule checks in stages,
' imports changed filter views and stores the delay and picker context.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTaskManager_TaskWizard_Step1_TaskDetails
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Set to False when a forward arrival begins and to True once the schedule radio buttons are
    ''' configured. Until then UpdateScheduleDescription does nothing, so no description is built
    ''' from half-loaded fields.
    ''' </summary>
    Private m_HasFinishedInitialization As Boolean
    ''' <summary>
    ''' True only while the forward branch of OnWizardArriveAtStep runs. Handlers read it to tell
    ''' setup-driven value changes from user edits, and they skip clearing row data while it is set.
    ''' </summary>
    Private m_IsInitialising As Boolean

#Region " Properties "

    Public ReadOnly Property MyWizard() As FENSALIXTaskManager_TaskWizard
        Get
            ' The hosting wizard must be a FENSALIXTaskManager_TaskWizard, or this cast fails.
            Return CType(MyBase.MyWizard, FENSALIXTaskManager_TaskWizard)
        End Get
    End Property

    ''' <summary>
    ''' Every row edit and data-view operation in this step goes through the dataset held by the
    ''' wizard.
    ''' </summary>
    Public ReadOnly Property DataSet() As FENSALIXConfiguredTaskDataSet
        Get
            Return MyWizard.DataSet
        End Get
    End Property

    ''' <summary>
    ''' The task being edited is always row 0 of the Task table. Callers assume that row exists;
    ''' InitialiseDataViewSettings checks the row count explicitly.
    ''' </summary>
    Public ReadOnly Property myDataRow() As FENSALIX_Task_ConfiguredTaskRow
        Get
            Return Me.DataSet.Task(0)
        End Get
    End Property

    ''' <summary>
    ''' Passed to the context picker together with the row's stored ScreenContext when a data-source
    ''' task is set up.
    ''' </summary>
    Public ReadOnly Property ContextScreenName() As String
        Get
            Return Me.MyWizard.ScreenContext
        End Get
    End Property

    Public ReadOnly Property HasFinishedInitialization() As Boolean
        Get
            Return m_HasFinishedInitialization
        End Get
    End Property

    Public ReadOnly Property IsInitialising() As Boolean
        Get
            Return m_IsInitialising
        End Get
    End Property

#End Region

#Region " Wizard Step Handling "

    ''' <summary>
    ''' Only forward arrival reinitialises the step. Arriving in the other direction leaves the
    ''' controls, flags and handlers as they were.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            m_IsInitialising = True
            m_HasFinishedInitialization = False

            ' InitialiseRow must run first. It binds the controls and sets IsWizardReadonly, which
            ' SetDayOfMonthValueRange, SetScheduleFrequencyValueRange, LoadDelayToControls and
            ' SetupDataViewSettings all read later.
            InitialiseRow()
            SetupIsFixedColumn()
            SetupAdditionalMessageControl()
            SetDayOfMonthValueRange()
            SetScheduleFrequencyValueRange()
            ' Checking a radio button can raise optMultipleTimes_CheckedChanged. Its call to
            ' UpdateScheduleDescription is a no-op here because m_HasFinishedInitialization is
            ' still False.
            SetupScheduleFrequencyRadioBoxControlsWhenInitialising()
            ' Raised just before UpdateScheduleDescription so the description is built once, from
            ' the fully loaded controls.
            m_HasFinishedInitialization = True
            UpdateScheduleDescription()

            ' This branch runs on every forward arrival. Removing each handler before adding it
            ' keeps exactly one subscription per panel; without RemoveHandler, each revisit would
            ' add another call of DataViewDataChangedHandler.
            RemoveHandler Me.pnlDataSourceFilterBefore.DataViewChanged, AddressOf DataViewDataChangedHandler
            AddHandler Me.pnlDataSourceFilterBefore.DataViewChanged, AddressOf DataViewDataChangedHandler
            RemoveHandler Me.pnlDataSourceFilterAfter.DataViewChanged, AddressOf DataViewDataChangedHandler
            AddHandler Me.pnlDataSourceFilterAfter.DataViewChanged, AddressOf DataViewDataChangedHandler
            RemoveHandler Me.pnlApplicationFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
            AddHandler Me.pnlApplicationFilter.DataViewChanged, AddressOf DataViewDataChangedHandler

            ' For a data-source task this hides and disables both filter panels.
            ' InitialiseDataViewSettings, called below, shows them again when a data source ID is
            ' set.
            SetupTriggerTypeTabpages()
            SetupShowNotificationMessage()

            ' The radio buttons must be set before SetupApplicationTrigger, which branches on
            ' optTriggerFromAnotherApplication. Their CheckedChanged handler checks
            ' m_IsInitialising, so the stored trigger ID and database are not wiped here.
            InitialiseApplicationTriggerDatabase()
            SetupApplicationTrigger()

            ' IsInitialising is still True at this point, so InitialiseDataViewSettings keeps the
            ' row's existing data views and only ensures they are present.
            InitialiseDataViewSettings()
            InitialiseContextPicker()

            ' From here on, handlers treat value changes as user actions and may clear or rebuild
            ' row data.
            m_IsInitialising = False
        End If
    End Sub

    ''' <summary>
    ''' Only data-source tasks initialise the picker. For any other trigger type, or a null
    ''' TriggerTypeID, the picker is left as it is.
    ''' </summary>
    Private Sub InitialiseContextPicker()
        With Me.myDataRow
            If .TriggerTypeID Is Nothing Then
            ElseIf .TriggerTypeID.Value = TaskTriggerType.DataSource Then
                ' The row's stored ScreenContext is the initial selection, and the task's data
                ' source is passed as a one-element array.
                Me.FensalixContextStringPicker1.Initialise(.ScreenContext, Me.ContextScreenName, {.TriggerDataSourceID.GetValueOrDefault})
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only raises a flag. The panels' views are copied into the dataset later, in
    ''' OnWizardValidateStep, and only on a forward move with no broken rules.
    ''' </summary>
    Public Overridable Sub DataViewDataChangedHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        Me.DataSet.ViewForDatasourceHasChanged = True
    End Sub

    Private Sub InitialiseRow()
        FensalixCheck.CheckNotNothing(Me.DataSet, "DataSet")
        FensalixCheck.CheckNotNothing(Me.DataSet.Task, "DataTable")

        ' Runs before any row value is read for binding or for the read-only decision.
        Me.DataSet.EnsureDatasourceIsUpdatedFromApplicationSpecificTrigger()

        Dim dt As FENSALIX_Task_ConfiguredTaskDataTable = Me.DataSet.Task
        ' For example, a fixed task outside the development environment is read-only. A fixed task
        ' inside it is editable unless the advanced-tasks feature is off. With the feature off,
        ' every task is read-only.
        Me.MyWizard.IsWizardReadonly = (dt(0).IsFixed.GetValueOrDefault = True AndAlso FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() = False) OrElse FENSALIXFeatures.IsAdvancedTasksFeatureEnabled = False

        Dim isReadOnly As Boolean = Me.MyWizard.IsWizardReadonly
        FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, dt(0), Me.DataSet, isReadOnly)
        ' Must follow the binding and the read-only decision, because it overrides editability of
        ' the controls just bound.
        Me.ConfigureControlsForFixedTask()

        ' Sets the initial required flags from the stored trigger type. ResetRequiredColumns
        ' adjusts them later as the type or options change.
        Me.fldTriggerDataSourceID.IsRequiredFieldOverride = (dt(0).TriggerTypeID.GetValueOrDefault = TaskTriggerType.DataSource)
        Me.fldApplicationTriggerID.IsRequiredFieldOverride = (dt(0).TriggerTypeID.GetValueOrDefault = TaskTriggerType.ApplicationSpecificTrigger)

        ' Rebinding and refreshing the currency manager makes the controls show the row's current
        ' values.
        FENSALIX_Task_ConfiguredTaskDataTableBindingSource.DataSource = dt
        FENSALIX_Task_ConfiguredTaskDataTableBindingSource.CurrencyManager.Refresh()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Pushes pending control edits into the row before any rule reads it.
        Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource.EndEdit()

        ' Runs in both directions and even when rules are already broken. A monthly schedule
        ' clears every weekday flag, and a weekly one clears the day of month, so only the active
        ' schedule kind keeps values.
        If Me.myDataRow.TriggerTypeID IsNot Nothing AndAlso Me.myDataRow.TriggerTypeID.Value = TaskTriggerType.Scheduled AndAlso Me.myDataRow.ScheduleTypeID IsNot Nothing Then
            If Me.myDataRow.ScheduleTypeID.Value = TaskScheduleType.Monthly Then
                Me.myDataRow.ScheduleDayOfWeekMon = False
                Me.myDataRow.ScheduleDayOfWeekTue = False
                Me.myDataRow.ScheduleDayOfWeekWed = False
                Me.myDataRow.ScheduleDayOfWeekThu = False
                Me.myDataRow.ScheduleDayOfWeekFri = False
                Me.myDataRow.ScheduleDayOfWeekSat = False
                Me.myDataRow.ScheduleDayOfWeekSun = False
            ElseIf Me.myDataRow.ScheduleTypeID.Value = TaskScheduleType.Weekly Then
                Me.myDataRow.ScheduleDayOfMonth = Nothing
            End If
        End If

        ' Further checks run only on a forward move with nothing yet broken. Each stage runs only
        ' if the earlier stages passed, so the user sees the first failing group.
        If e.BrokenRules.IsAllValid = True AndAlso e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True))

            If e.BrokenRules.IsAllValid = True Then
                If Me.myDataRow.TriggerTypeID IsNot Nothing AndAlso Me.myDataRow.TriggerTypeID.Value = TaskTriggerType.DataSource Then
                    e.BrokenRules.AppendRules(FENSALIXConfiguredTaskDataSet.ValidateTaskDataSource(Me.myDataRow))
                ElseIf Me.myDataRow.TriggerTypeID IsNot Nothing AndAlso Me.myDataRow.TriggerTypeID.Value = TaskTriggerType.Scheduled AndAlso e.BrokenRules.IsAllValid = True Then
                    ' optMultipleTimes tells the schedule check whether the task repeats or runs
                    ' once.
                    e.BrokenRules.AppendRules(FENSALIXConfiguredTaskDataSet.ValidateTaskSchedule(Me.myDataRow, Me.optMultipleTimes.Checked))
                End If
            End If

            ' Views are imported only when one of the filter panels raised DataViewChanged since
            ' the flag was last cleared.
            If e.BrokenRules.IsAllValid = True AndAlso Me.DataSet.ViewForDatasourceHasChanged() = True Then
                If Me.myDataRow.TriggerTypeID IsNot Nothing AndAlso Me.myDataRow.TriggerTypeID.Value = TaskTriggerType.DataSource Then
                    ' A blank view from a panel is skipped, so the dataset keeps the view it
                    ' already holds.
                    If FENSALIXBlankLibrary.IsBlank(pnlDataSourceFilterBefore.DataSourceDataView) = False Then
                        Me.DataSet.ImportViewForBefore(pnlDataSourceFilterBefore.DataSourceDataView, True)
                    End If
                    If FENSALIXBlankLibrary.IsBlank(pnlDataSourceFilterAfter.DataSourceDataView) = False Then
                        Me.DataSet.ImportViewForAfter(pnlDataSourceFilterAfter.DataSourceDataView, True)
                    End If
                ElseIf Me.myDataRow.TriggerTypeID IsNot Nothing AndAlso Me.myDataRow.TriggerTypeID.Value = TaskTriggerType.ApplicationSpecificTrigger Then
                    If FENSALIXBlankLibrary.IsBlank(pnlApplicationFilter.DataSourceDataView) = False Then
                        ' The application filter is stored through the before-view slot, matching
                        ' InitialiseDataViewSettings, which loads pnlApplicationFilter from
                        ' ExportViewForBefore.
                        Me.DataSet.ImportViewForBefore(pnlApplicationFilter.DataSourceDataView, True)
                    End If
                End If
            End If
        End If

        ' Checked in every direction, whatever earlier rules found. For example, choosing a delay
        ' with 0 hours and 0 minutes adds a broken rule.
        If optTriggeringByDelay.Checked Then
            If txtDelayHour.Value = 0 AndAlso txtDelayMinute.Value = 0 Then
                e.BrokenRules.Add("Please specify the time unit of the delay.")
            End If
        End If

        ' The row is updated only when every rule passes, so a failed validation leaves Delay, the
        ' description and ScreenContext unchanged.
        If e.BrokenRules.IsAllValid = True Then
            UpdateDelaySettings()
            UpdateScheduleDescription()
            With Me.myDataRow
                If FensalixContextStringPicker1.IsInitialised = True Then
                    .ScreenContext = FensalixContextStringPicker1.SelectedContexts
                Else
                    ' A picker that was never initialised (a non-data-source task) clears the
                    ' stored context.
                    .ScreenContext = Nothing
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' After unused columns are nulled, EndEdit on every binding source of the form commits those
    ''' changes.
    ''' </summary>
    Private Sub ClearDataSourceData()
        SetUnusedColumnsNull()
        For Each bs As BindingSource In FENSALIXBindingSourceLibrary.GetBindingSources(Me)
            bs.EndEdit()
        Next
    End Sub

#End Region

#Region " Control Value Changes - Trigger "

    Private Sub fldDisplayMessageToUseWhenTriggered_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldDisplayMessageToUseWhenTriggered.ValueChanged
        SetupAdditionalMessageControl()
    End Sub

    Private Sub SetupShowNotificationMessage()
        ' Scheduled and manual tasks hide the notification message fields; every other trigger
        ' type shows them.
        Select Case CInt(fldTriggerTypeID.Value)
            Case TaskTriggerType.Scheduled, TaskTriggerType.Manual
                fldDisplayMessageToUseWhenTriggered.Visible = False
                fldAdditionalMessageText.Visible = False
            Case Else
                fldDisplayMessageToUseWhenTriggered.Visible = True
                fldAdditionalMessageText.Visible = True
        End Select
    End Sub

    Private Sub SetupTriggerTypeTabpages()
        ' Tabs are hidden, so the page can only be changed in code, following the trigger type.
        tabTask.ShowTabs = False

        ' Cleared first, so switching away from Scheduled drops the schedule-type requirement.
        fldScheduleTypeID.IsRequiredFieldOverride = False
        Select Case CInt(fldTriggerTypeID.Value)
            Case TaskTriggerType.ApplicationSpecificTrigger
                tabTask.SelectedTab = pgApplication
            Case TaskTriggerType.DataSource
                tabTask.SelectedTab = pgDataSource
                ' The filter panels stay hidden and disabled until InitialiseDataViewSettings
                ' finds a data source ID.
                pnlDataSourceFilterBefore.Visible = False
                pnlDataSourceFilterBefore.Enabled = False
                pnlDataSourceFilterAfter.Visible = False
                pnlDataSourceFilterAfter.Enabled = False
                LoadDelayToControls()
            Case TaskTriggerType.Scheduled
                fldScheduleTypeID.IsRequiredFieldOverride = True
                tabTask.SelectedTab = pgSchedule
                EnableScheduleFrequencyControls()
            Case Else
                tabTask.SelectedTab = pgManual
        End Select
    End Sub

    Private Sub SetupAdditionalMessageControl()
        ' The additional text is editable only while the display-message option is on. A null
        ' value converts to False, which makes it read-only.
        fldAdditionalMessageText.IsReadOnlyOverride = (CBool(fldDisplayMessageToUseWhenTriggered.Value) = False)
    End Sub


    Private Sub SetupIsFixedColumn()
        ' The fixed flag can be seen and edited only in the development environment.
        fldIsFixed.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
        fldIsFixed.IsReadOnlyOverride = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
    End Sub

#Region " Control Value Changed "

    Private Sub fldTriggerDataSourceID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldTriggerDataSourceID.ValueChanged
        ' Only user edits made on the data-source page after setup rebuild the views and clear
        ' step links. The picker refresh and column reset below run on every change.
        If fldTriggerDataSourceID.IsUserEnteringValue = True Then
            If tabTask.SelectedTab Is pgDataSource AndAlso Me.IsInitialising = False Then
                InitialiseDataViewSettings()
                RemoveLinksFromTaskStepRows()
            End If
        End If
        Me.InitialiseContextPicker()
        BrivaBexCCCFieldLibrary.ResetFENSALIXField(Me.myDataRow.DataSourceColumnChanged.GetValueOrDefault, False, Me.myDataRow, fldDataSourceColumnNameToCheckForChange)     'Reset the value, so it doesn't pass an incorrect GUID back to the database

        FENSALIXApplicationContext.SetCurrentContext(Me.MyWizard)
    End Sub

    Private Sub fldTriggerTypeID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldTriggerTypeID.ValueChanged
        ' Programmatic changes, such as binding on arrival, do not re-lay out the pages or clear
        ' any data.
        If fldTriggerTypeID.IsUserEnteringValue = True Then
            SetupTriggerTypeTabpages()
            SetupShowNotificationMessage()
            If Me.IsInitialising = False Then
                ' Order matters: unused columns are cleared first, then the application trigger's
                ' data source ID is copied, then views are rebuilt from that ID, then the required
                ' flags follow the new type.
                ClearDataSourceData()
                CopyApplicationTriggerDataSourceID()
                InitialiseDataViewSettings()
                Me.ResetRequiredColumns()
            End If
            Me.InitialiseContextPicker()

            FENSALIXApplicationContext.SetCurrentContext(Me.MyWizard)
        End If
    End Sub

#End Region

#End Region

#Region " Control Value Changed - Scheduled "

    Private Sub optMultipleTimes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMultipleTimes.CheckedChanged
        ' Toggling between once and multiple times updates editability, clears the frequency
        ' values when once is chosen, and refreshes the description.
        EnableScheduleFrequencyControls()
        SetupScheduleFrequencyValuesIfScheduledOnce()
        UpdateScheduleDescription()
    End Sub

    Private Sub fldScheduleTypeID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldScheduleTypeID.ValueChanged
        SetupScheduleTypeTabpages()
        UpdateScheduleDescription()
    End Sub

    Private Sub fldScheduleDayOfMonth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldScheduleStartTime.ValueChanged, fldScheduleDayOfWeekSat.ValueChanged, fldScheduleDayOfWeekFri.ValueChanged, fldScheduleDayOfWeekThu.ValueChanged, fldScheduleDayOfWeekTue.ValueChanged, fldScheduleDayOfWeekSun.ValueChanged, fldScheduleDayOfWeekWed.ValueChanged, fldScheduleDayOfWeekMon.ValueChanged, fldScheduleDayOfMonth.ValueChanged, fldScheduleEndTime.ValueChanged, fldScheduleFrequencyUnitsID.ValueChanged, fldScheduleFrequency.ValueChanged
        UpdateScheduleDescription()
    End Sub

    Private Sub optTriggeringByDelay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTriggeringByDelay.CheckedChanged
        If optTriggeringByDelay.Checked Then
            SetDelayControls(True)
        Else
            SetDelayControls(False)
        End If
    End Sub

    ''' <summary>
    ''' A one-off schedule has no frequency, units or end time. The three values are nulled and
    ''' committed to the row with EndEdit.
    ''' </summary>
    Private Sub SetupScheduleFrequencyValuesIfScheduledOnce()
        If optOnce.Checked = True Then
            Me.myDataRow.ScheduleFrequency = Nothing
            Me.myDataRow.ScheduleFrequencyUnitsID = Nothing
            Me.myDataRow.ScheduleEndTime = Nothing
            Me.myDataRow.EndEdit()
        End If
    End Sub

    Private Sub SetupScheduleFrequencyRadioBoxControlsWhenInitialising()
        ' For example, a row with only ScheduleEndTime set still selects optMultipleTimes; optOnce
        ' is chosen only when all three values are blank.
        If FENSALIXBlankLibrary.IsBlank(Me.myDataRow.ScheduleFrequency) = True AndAlso FENSALIXBlankLibrary.IsBlank(Me.myDataRow.ScheduleFrequencyUnitsID) = True AndAlso FENSALIXBlankLibrary.IsBlank(Me.myDataRow.ScheduleEndTime) = True Then
            optOnce.Checked = True
        Else
            optMultipleTimes.Checked = True
        End If
    End Sub

    Private Sub SetupScheduleTypeTabpages()
        ' Weekly switches to its page and clears the day of month. Monthly defaults a blank day to
        ' 1. Any other schedule type leaves the page unchanged.
        tabScheduleType.ShowTabs = False
        Select Case CInt(fldScheduleTypeID.Value)
            Case TaskScheduleType.Weekly
                tabScheduleType.SelectedTab = pgWeekly
                fldScheduleDayOfMonth.Value = Nothing
            Case TaskScheduleType.Monthly
                tabScheduleType.SelectedTab = pgMonthly
                If FENSALIXBlankLibrary.IsBlank(fldScheduleDayOfMonth.Value) = True Then
                    fldScheduleDayOfMonth.Value = 1
                End If
        End Select
    End Sub

    Private Sub EnableScheduleFrequencyControls()
        ' The frequency, units and end-time fields are editable only when the task runs multiple
        ' times.
        Dim frequencyControlsIsReadonly As Boolean = Not optMultipleTimes.Checked
        fldScheduleEndTime.IsReadOnlyOverride = frequencyControlsIsReadonly
        fldScheduleFrequency.IsReadOnlyOverride = frequencyControlsIsReadonly
        fldScheduleFrequencyUnitsID.IsReadOnlyOverride = frequencyControlsIsReadonly
    End Sub

    ''' <summary>
    ''' Builds the text from the controls, not the row. For example, monthly on day 15 gives "Occurs
    ''' every month on  day 15 at …" with a doubled space. Monthly with no day keeps "week" and
    ''' gives "Occurs every week on unspecified day at …". A non-scheduled task gets Nothing.
    ''' </summary>
    Private Sub UpdateScheduleDescription()
        If HasFinishedInitialization = True Then
            Dim description As String
            If CInt(fldTriggerTypeID.Value) = TaskTriggerType.Scheduled Then
                Dim dayText As String = "week"
                Dim dayOfWeekText As String = String.Empty
                If CInt(fldScheduleTypeID.Value) = TaskScheduleType.Monthly Then
                    If fldScheduleDayOfMonth.Value IsNot Nothing Then
                        dayText = "month"
                        dayOfWeekText = $" day {fldScheduleDayOfMonth.Value.ToString}"
                    Else
                        dayOfWeekText = "unspecified day"
                    End If
                Else
                    dayOfWeekText = FENSALIXTaskLibrary.GetScheduleDayDescription(CBool(fldScheduleDayOfWeekMon.Value), CBool(fldScheduleDayOfWeekTue.Value), CBool(fldScheduleDayOfWeekWed.Value), CBool(fldScheduleDayOfWeekThu.Value), CBool(fldScheduleDayOfWeekFri.Value), CBool(fldScheduleDayOfWeekSat.Value), CBool(fldScheduleDayOfWeekSun.Value))
                End If
                description = $"Occurs every {dayText} on {dayOfWeekText} at {FENSALIXTaskLibrary.GetScheduleFrequencyDescription(fldScheduleStartTime.Value, fldScheduleEndTime.Value, fldScheduleFrequency.Value, fldScheduleFrequencyUnitsID.Value, optOnce.Checked)}"
            Else
                description = Nothing
            End If
            ' The field is written only when the text differs ignoring case, so an unchanged
            ' description is not reassigned.
            If String.Equals(CStr(fldScheduleDescription.Value), description, StringComparison.OrdinalIgnoreCase) = False Then
                fldScheduleDescription.Value = description
            End If
        End If
    End Sub

    Private Sub SetDayOfMonthValueRange()
        ' The 1–31 range is applied only when the control is editable; read-only controls keep
        ' their existing range.
        If Me.MyWizard.IsWizardReadonly = False AndAlso fldScheduleDayOfMonth.IsReadOnlyOverride = False Then
            CType(fldScheduleDayOfMonth.DataControl, FENSALIXIntegerUpDown).Maximum = 31
            CType(fldScheduleDayOfMonth.DataControl, FENSALIXIntegerUpDown).Minimum = 1
        End If
    End Sub

    Private Sub SetScheduleFrequencyValueRange()
        If Me.MyWizard.IsWizardReadonly = False Then
            ' Limits the frequency to 0–59 when the wizard is editable.
            CType(fldScheduleFrequency.DataControl, FENSALIXIntegerUpDown).Maximum = 59
            CType(fldScheduleFrequency.DataControl, FENSALIXIntegerUpDown).Minimum = 0
        End If
    End Sub

#End Region

#Region " Control Value Changed - Data Source "


    ''' <summary>
    ''' With a data source ID, views outside setup are removed and then recreated, giving fresh
    ''' views for the new source. During setup the existing views are kept.
    ''' </summary>
    Private Sub InitialiseDataViewSettings()
        FensalixCheck.CheckNotNothing(Me.DataSet.Task, "FENSALIX_Task_ConfiguredTask")
        FensalixCheck.CheckCondition(Me.DataSet.Task.Rows.Count > 0, "Row Count of table FENSALIX_Task_ConfiguredTask is less than 0 (Expected greater than 0)")

        Dim triggerDataSourceID As Guid? = Nothing
        With Me.myDataRow
            If .TriggerDataSourceID IsNot Nothing Then
                triggerDataSourceID = .TriggerDataSourceID
            End If
        End With

        ' Without a data source ID the dataset's views are left untouched, and the filter panels
        ' are hidden below.
        If triggerDataSourceID.HasValue Then
            If Me.IsInitialising = False Then
                Me.DataSet.RemoveDataViews()
            End If
            Me.DataSet.EnsureDataViewsArePresent()
        End If

        Select Case CInt(fldTriggerTypeID.Value)
            Case TaskTriggerType.DataSource
                ' The panels are shown only when a data source is chosen, and each loads its
                ' stored view for that source.
                pnlDataSourceFilterBefore.Visible = triggerDataSourceID.HasValue
                pnlDataSourceFilterAfter.Visible = triggerDataSourceID.HasValue
                If triggerDataSourceID.HasValue = True Then
                    pnlDataSourceFilterBefore.Initialise(triggerDataSourceID.Value, Me.DataSet.ExportViewForBefore(True))
                    pnlDataSourceFilterAfter.Initialise(triggerDataSourceID.Value, Me.DataSet.ExportViewForAfter(True))
                End If
            Case TaskTriggerType.ApplicationSpecificTrigger
                pnlApplicationFilter.Visible = triggerDataSourceID.HasValue
                If triggerDataSourceID.HasValue = True Then
                    pnlApplicationFilter.Initialise(triggerDataSourceID.Value, Me.DataSet.ExportViewForBefore(True))
                End If
        End Select

        SetupDataViewSettings()
    End Sub


    ''' <summary>
    ''' The before panel is enabled by Delete or Edit, and the after panel by New or Edit. For
    ''' example, only New checked leaves before disabled and after enabled. Unchecking Edit also
    ''' forces the column-changed flag to False.
    ''' </summary>
    Private Sub SetupDataViewSettings()
        Select Case CInt(fldTriggerTypeID.Value)
            Case Is = TaskTriggerType.DataSource
                pnlDataSourceFilterBefore.Enabled = (CBool(DataSourceDeleteFENSALIXField.Value) Or CBool(DataSourceEditFENSALIXField.Value))
                pnlDataSourceFilterAfter.Enabled = (CBool(DataSourceNewFENSALIXField.Value) Or CBool(DataSourceEditFENSALIXField.Value))
                If CBool(DataSourceEditFENSALIXField.Value) Then
                    fldDataSourceColumnChanged.Enabled = True
                Else
                    fldDataSourceColumnChanged.Enabled = False
                    fldDataSourceColumnChanged.Value = False
                End If
                ResetRequiredColumns()
            Case Is = TaskTriggerType.ApplicationSpecificTrigger
                pnlApplicationFilter.Enabled = True
        End Select

        ' Read-only wizards disable all three filter panels, overriding the choices above.
        If Me.MyWizard.IsWizardReadonly = True Then
            pnlDataSourceFilterBefore.Enabled = False
            pnlDataSourceFilterAfter.Enabled = False
            pnlApplicationFilter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing in a read-only wizard. The first argument is True for the field that matches
    ''' the trigger type and False for the other one. The column-name field follows
    ''' DataSourceColumnChanged in every branch.
    ''' </summary>
    Private Sub ResetRequiredColumns()
        If Me.MyWizard.IsWizardReadonly = False Then
            Select Case CInt(fldTriggerTypeID.Value)
                Case TaskTriggerType.DataSource
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(True, False, Me.myDataRow, fldTriggerDataSourceID)
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(Me.myDataRow.DataSourceColumnChanged.GetValueOrDefault, False, Me.myDataRow, fldDataSourceColumnNameToCheckForChange)
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(False, False, Me.myDataRow, fldApplicationTriggerID)
                Case TaskTriggerType.ApplicationSpecificTrigger
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(True, False, Me.myDataRow, fldApplicationTriggerID)
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(False, False, Me.myDataRow, fldTriggerDataSourceID)
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(Me.myDataRow.DataSourceColumnChanged.GetValueOrDefault, False, Me.myDataRow, fldDataSourceColumnNameToCheckForChange)
                Case Else
                    ' For other trigger types, only fields currently flagged required are reset.
                    If fldApplicationTriggerID.IsRequiredFieldOverride Then
                        BrivaBexCCCFieldLibrary.ResetFENSALIXField(False, False, Me.myDataRow, fldApplicationTriggerID)
                    End If
                    If fldTriggerDataSourceID.IsRequiredFieldOverride Then
                        BrivaBexCCCFieldLibrary.ResetFENSALIXField(False, False, Me.myDataRow, fldTriggerDataSourceID)
                    End If
                    BrivaBexCCCFieldLibrary.ResetFENSALIXField(Me.myDataRow.DataSourceColumnChanged.GetValueOrDefault, False, Me.myDataRow, fldDataSourceColumnNameToCheckForChange)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A manual task clears all three column groups, each other listed type clears two, and an
    ''' unlisted type clears nothing.
    ''' </summary>
    Private Sub SetUnusedColumnsNull()
        Select Case CInt(fldTriggerTypeID.Value)
            Case Is = TaskTriggerType.DataSource
                SetUnusedColumnsNull_Application()
                SetUnusedColumnNull_Scheduled()
            Case Is = TaskTriggerType.Scheduled
                SetUnusedColumnsNull_DataSource()
                SetUnusedColumnNull_Scheduled()
            Case Is = TaskTriggerType.ApplicationSpecificTrigger
                SetUnusedColumnNull_Scheduled()
                SetUnusedColumnsNull_DataSource()
            Case Is = TaskTriggerType.Manual
                SetUnusedColumnsNull_Application()
                SetUnusedColumnNull_Scheduled()
                SetUnusedColumnsNull_DataSource()
        End Select
    End Sub

    ''' <summary>
    ''' The data-source flags are set to False rather than null; IDs and the column name are nulled.
    ''' </summary>
    Private Sub SetUnusedColumnsNull_DataSource()
        With Me.myDataRow
            .DataSourceEdit = False
            .DataSourceNew = False
            .DataSourceDelete = False
            .DataSourceColumnChanged = False
            .DataSourceColumnNameToCheckForChange = Nothing
            .TriggerDataSourceID = Nothing
            .TriggerFilterDataViewID = Nothing
        End With
    End Sub


    Private Sub SetUnusedColumnNull_Scheduled()
        ' Clears only ApplicationTriggerID.
        Me.myDataRow.ApplicationTriggerID = Nothing
    End Sub

    Private Sub SetUnusedColumnsNull_Application()
        ' The weekday flags become False and the other schedule columns become Nothing.
        With Me.myDataRow
            .ScheduleDayOfMonth = Nothing
            .ScheduleDayOfWeekFri = False
            .ScheduleDayOfWeekMon = False
            .ScheduleDayOfWeekSat = False
            .ScheduleDayOfWeekSun = False
            .ScheduleDayOfWeekThu = False
            .ScheduleDayOfWeekTue = False
            .ScheduleDayOfWeekWed = False
            .ScheduleEndTime = Nothing
            .ScheduleFrequency = Nothing
            .ScheduleFrequencyUnitsID = Nothing
            .ScheduleStartTime = Nothing
        End With
    End Sub


    Private Sub RemoveLinksFromTaskStepRows()
        'If we change which column on the primary table we are linked on, the links on the tasks also need to be reinitialised because they have changed
        For Each row As FENSALIX_Task_ConfiguredTask_StepRow In Me.DataSet.TaskStep.Rows
            row.TriggerDataSourceLinkID = Nothing
        Next
        ' After the links are cleared, the SQL expression columns are recomputed and the step
        ' table is flagged as loaded.
        Me.DataSet.TaskStep.SetSQLExpressionColumns()
        Me.DataSet.TaskStep.HasLoadedData = True
    End Sub

    Private Sub CopyApplicationTriggerDataSourceID()
        ' Applies only to application-specific triggers with a trigger ID set. A trigger from
        ' another application clears the data source, so InitialiseDataViewSettings then hides
        ' pnlApplicationFilter.
        If CInt(fldTriggerTypeID.Value) = TaskTriggerType.ApplicationSpecificTrigger AndAlso Not Me.myDataRow.IsNull(Me.DataSet.Task.ApplicationTriggerIDColumn) Then
            Dim userData As FENSALIXUserProps = Me.myDataRow.Table.UserProps
            If optTriggerFromThisApplication.Checked Then
                Me.myDataRow.TriggerDataSourceID = FENSALIX_Task_ApplicationTriggerDataTable.GetRelatedDataSourceID(Me.myDataRow.ApplicationTriggerID.GetValueOrDefault, userData)
            Else
                Me.myDataRow.TriggerDataSourceID = Nothing
            End If
        End If
    End Sub

    Private Sub fldDataSourceColumnChanged_ValueChanged(sender As Object, e As EventArgs) Handles fldDataSourceColumnChanged.ValueChanged
        ' Required flags follow the column-changed option only after setup; during setup
        ' InitialiseRow has already set them.
        If Me.IsInitialising = False Then
            Me.ResetRequiredColumns()
        End If
    End Sub

    Private Sub DataSourceDeleteFENSALIXField_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSourceDeleteFENSALIXField.ValueChanged, DataSourceNewFENSALIXField.ValueChanged, DataSourceEditFENSALIXField.ValueChanged
        ' Any change to New, Edit or Delete re-evaluates panel enablement, but only after setup.
        If Me.IsInitialising = False Then
            SetupDataViewSettings()
        End If
    End Sub

#End Region

#Region " Control Value Changed - Application "

    Private Sub InitialiseApplicationTriggerDatabase()
        ' An empty or null database name (Len returns 0 for Nothing) means this application; any
        ' name selects the other-application option.
        optTriggerFromThisApplication.Checked = (Len(Me.myDataRow.ApplicationTriggerDatabase) = 0)
        optTriggerFromAnotherApplication.Checked = (optTriggerFromThisApplication.Checked = False)
    End Sub

    Private Sub optTriggerFromThisApplication_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTriggerFromThisApplication.CheckedChanged
        ' Skipped before the control is created and during setup. A user switch clears the trigger
        ' ID and database before rebuilding the lookup.
        If Me.Created = True AndAlso Me.m_IsInitialising = False Then
            fldApplicationTriggerID.Value = Nothing
            fldApplicationTriggerDatabase.Value = Nothing
            SetupApplicationTrigger()
        End If
    End Sub


    Private Sub fldApplicationTriggerDatabase_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldApplicationTriggerDatabase.ValueChanged
        If Me.Created = True AndAlso Me.m_IsInitialising = False Then
            SetupApplicationTrigger()
        End If
    End Sub

    Private Sub fldApplicationTriggerID_ValueChanged(sender As Object, e As EventArgs) Handles fldApplicationTriggerID.ValueChanged
        If fldApplicationTriggerID.IsUserEnteringValue = True Then
            ' Only a user pick on the application page copies the trigger's data source and
            ' rebuilds the filter view.
            If tabTask.SelectedTab Is pgApplication AndAlso Me.IsInitialising = False Then
                CopyApplicationTriggerDataSourceID()
                InitialiseDataViewSettings()
            End If
        End If
    End Sub

    Private Sub SetupApplicationTrigger()

        ' Each call rebuilds the lookup on a fresh trigger table and clears any earlier message.
        Me.lblApplicationTriggerMessage.Text = ""

        Dim dtTriggerRows As FENSALIX_Task_ApplicationTriggerDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationTriggerDataTable)(Me)
        Dim applicationTriggerDVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtTriggerRows)

        applicationTriggerDVDS.Columns.EnsureColumnsAreSelected(True, False, {dtTriggerRows.DescriptionColumn})
        applicationTriggerDVDS.Columns.EnsureColumnsAreSelected(False, False, {dtTriggerRows.ApplicationTriggerIDColumn, dtTriggerRows.DescriptionColumn, dtTriggerRows.DataSourceIDColumn})
        applicationTriggerDVDS.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, {dtTriggerRows.DescriptionColumn})

        ' Another application makes the database name editable. A blank name disables the trigger
        ' field and hides the enable-database note.
        If optTriggerFromAnotherApplication.Checked Then

            Me.fldApplicationTriggerDatabase.IsReadOnlyOverride = False
            Dim applicationName As String = CStr(fldApplicationTriggerDatabase.Value)
            If Len(applicationName) > 0 Then
                Dim databaseName As String = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName
                LblMustEnableDatabase.Visible = True
                LblMustEnableDatabase.Text = "NOTE: This requires that you enable '" & databaseName & "' database from '" & applicationName & "' application's task manager."

                Dim databaseConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(applicationName)
                Dim br As New FENSALIXBrokenRulesList
                ' Missing connection info adds a broken rule. Because of the AndAlso below, an
                ' invalid list stops databaseConnectInfo from being read when it is Nothing.
                If databaseConnectInfo Is Nothing Then
                    br.Add("Cannot locate database details for database '" & applicationName & "' (NOTE: The database must be enabled at the time the application is started)")
                Else
                    br.AppendRules(FENSALIXDatabaseConnectionLibrary.CheckDBConnectionInfo(databaseConnectInfo, True))
                End If

                If br.IsAllValid = True AndAlso databaseConnectInfo.DBConnectionStatus <> DBConnectionStatus.Invalid Then
                    If FENSALIXTaskLibrary.GetInstance().IsAnotherDatabaseThatSupportTasks(databaseConnectInfo) Then
                        Try
                            ' A connection with no broken rules that is not marked Invalid still
                            ' needs task support before triggers are loaded from it.
                            dtTriggerRows.TableAdapter.LoadFromOtherDatabase(dtTriggerRows, applicationTriggerDVDS, databaseConnectInfo)
                            dtTriggerRows.AllowReloadData = False

                            Dim lkup As New FENSALIXLookup(dtTriggerRows, applicationTriggerDVDS)
                            Me.fldApplicationTriggerID.Lookup = lkup
                            Me.fldApplicationTriggerID.Enabled = True

                        Catch ex As Exception
                            ' Any load failure disables and clears the trigger field. The message
                            ' has its newlines removed so it fits the single label.
                            Me.fldApplicationTriggerID.Enabled = False
                            Me.fldApplicationTriggerID.Value = Nothing
                            Me.lblApplicationTriggerMessage.Text = "Error loading triggers: " & ex.Message.Replace(vbNewLine, "")
                        End Try
                    Else
                        Me.fldApplicationTriggerID.Enabled = False
                        Me.fldApplicationTriggerID.Value = Nothing
                        Me.lblApplicationTriggerMessage.Text = "Application database does not support Task Triggers (Or a recent enough version of it)"
                    End If
                Else
                    Me.fldApplicationTriggerID.Enabled = False
                    Me.fldApplicationTriggerID.Value = Nothing
                    Me.lblApplicationTriggerMessage.Text = "Error connecting to database: " & br.GetBrokenRulesText.Replace(vbNewLine, "")
                End If
            Else
                Me.fldApplicationTriggerID.Enabled = False
                Me.fldApplicationTriggerID.Value = Nothing
                Me.LblMustEnableDatabase.Visible = False
            End If

        Else
            ' This application keeps the database name read-only, and its lookup also selects the
            ' DataSource column.
            Me.fldApplicationTriggerDatabase.IsReadOnlyOverride = True
            applicationTriggerDVDS.Columns.EnsureColumnsAreSelected(True, False, {dtTriggerRows.DataSourceColumn})
            Dim lkup As New FENSALIXLookup(dtTriggerRows, applicationTriggerDVDS)
            Me.fldApplicationTriggerID.Lookup = lkup
            Me.fldApplicationTriggerID.Enabled = True
            Me.LblMustEnableDatabase.Visible = False
        End If

    End Sub

#End Region

#Region " Control Value Changed - Delay "

    Private Sub SetDelayControls(ByVal IsEnabled As Boolean)
        ' Hours and minutes are enabled together.
        txtDelayHour.Enabled = IsEnabled
        txtDelayMinute.Enabled = IsEnabled
    End Sub

    Private Sub SetTriggeredTimeControls(ByVal IsEnabled As Boolean)
        ' Used only by LoadDelayToControls to lock the trigger-timing controls in a read-only
        ' wizard.
        optTriggerImmediately.Enabled = IsEnabled
        optTriggeringByDelay.Enabled = IsEnabled
        SetDelayControls(IsEnabled)
    End Sub

    ''' <summary>
    ''' Hours × 60 + minutes. For example, 1 hour 30 minutes gives 90.
    ''' </summary>
    Private Function ConvertDelayToMinutes() As Decimal
        Dim delay As Decimal = 0
        If txtDelayHour.Value <> 0 Then
            delay += CDec(txtDelayHour.Value * 60)
        End If
        If txtDelayMinute.Value <> 0 Then
            delay += CDec(txtDelayMinute.Value)
        End If
        Return delay
    End Function

    Private Sub UpdateDelaySettings()
        If optTriggeringByDelay.Checked Then
            ' Stores the delay in minutes when delayed triggering is chosen; immediate triggering
            ' stores Nothing.
            Me.DataSet.Task(0).Delay = ConvertDelayToMinutes()
        Else
            Me.DataSet.Task(0).Delay = Nothing
        End If
    End Sub

    Private Sub LoadDelayToControls()
        If Me.MyWizard.IsWizardReadonly = True Then
            'Disable the trigger immediate and delay container if the page is readonly
            SetTriggeredTimeControls(False)
        Else
            ' A stored delay selects the delay option and splits into hours and minutes. For
            ' example, 135 gives 2 hours (truncated 2.25) and 15 minutes (135 − 120).
            If FensalixBlankLibrary.IsBlank(Me.DataSet.Task(0).Delay) = False Then
                optTriggeringByDelay.Checked = True

                Dim hour As Integer = CInt(Decimal.Truncate(Me.DataSet.Task(0).Delay.Value / 60))
                txtDelayHour.Value = hour

                Dim minute As Integer = CInt(Me.DataSet.Task(0).Delay - (hour * 60))
                txtDelayMinute.Value = minute
            End If
        End If
    End Sub

#End Region

#Region " Fixed Task "

    Private Sub ConfigureControlsForFixedTask()
        ' Applies only when the wizard is read-only. Filter panels and the application trigger
        ' group are disabled per trigger type.
        If Me.MyWizard.IsWizardReadonly = True Then
            Select Case Me.myDataRow.TriggerTypeID.GetValueOrDefault
                Case TaskTriggerType.DataSource
                    Me.pnlDataSourceFilterBefore.Enabled = False
                    Me.pnlDataSourceFilterAfter.Enabled = False
                Case TaskTriggerType.ApplicationSpecificTrigger
                    Me.grpApplicationTrigger.Enabled = False
                    Me.pnlApplicationFilter.Enabled = False
                Case TaskTriggerType.Scheduled
                    For Each ControlObject As FENSALIXField In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me, False)
                        ' The name match is case-insensitive through ToLower, so any field bound
                        ' to a column containing "schedule" stays editable for scheduled tasks.
                        If ControlObject.BoundColumn IsNot Nothing AndAlso Len(ControlObject.BoundColumn.ColumnName) > 0 AndAlso ControlObject.BoundColumn.ColumnName.ToLower.Contains("schedule") Then
                            ControlObject.IsEditableOverride = True
                        End If
                    Next
            End Select
            ' Owner, enabled state and expiry stay editable in every read-only wizard, whatever
            ' the trigger type.
            Me.fldTaskOwnerUserID.IsEditableOverride = True
            Me.fldIsEnabled.IsEditableOverride = True
            Me.fldTaskExpires.IsEditableOverride = True
        End If
    End Sub

#End Region

End Class
