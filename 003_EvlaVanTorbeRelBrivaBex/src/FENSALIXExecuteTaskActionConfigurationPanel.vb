' Configures an action that runs a configured task: the user picks a database, then a task held in
' that database. Initialise fills the database combo with enabled, task-capable databases,
' followed by the system-database load. Choosing a database triggers LoadApplicationTasks, which
' connects to that database and rebuilds the task combo's lookup. When values are copied into the
' controls, the database is set before the tasks load, so the saved task ID can be selected from
' the new list.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXExecuteTaskActionConfigurationPanel

    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXExecuteTaskActionData)

    Public Overrides Sub Initialise(ByVal TaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow)
        Dim aDatabaseTable As FENSALIX_DatabaseDataTable
        Dim aDataView As FENSALIXDataViewDataSet
        Dim aLookup As FENSALIXLookup

        MyBase.Initialise(TaskStepRow)

        ' Select all the FENSALIX Project Databases for the Database Name combo
        aDatabaseTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)(Me)
        aDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(aDatabaseTable)
        ' Both filters sit on the view that the Load call below receives, so only rows with
        ' SupportsTasks and IsEnabled both True are loaded.
        aDataView.Filters.SetColumnFilter(aDatabaseTable.SupportsTasksColumn, True)
        aDataView.Filters.SetColumnFilter(aDatabaseTable.IsEnabledColumn, True)
        aDatabaseTable.TableAdapter.Load(aDatabaseTable, aDataView)

        ' Runs after the filtered load has filled the table, passing the flags False, False,
        ' False, True.
        aDatabaseTable.LoadWithSystemDatabases(False, False, False, True)

        aLookup = New FENSALIXLookup(aDatabaseTable, aDataView, aDatabaseTable.LogicalDatabaseNameColumn)
        Me.cboDatabase.Lookup = aLookup

        Me.cboConfiguredTaskID.Enabled = (Not IsPanelReadonly)
        Me.cboDatabase.Enabled = (Not IsPanelReadonly)
    End Sub

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        Me.cboDatabase.SelectedValue = ActionData.DatabaseName
        ' LoadApplicationTasks reads cboDatabase.SelectedValue, so the database must be set first
        ' or the task list would come from the wrong database.
        LoadApplicationTasks()

        ' Guid.Empty means no task has been saved yet, so the task combo is left with no
        ' selection.
        If (ActionData.ConfiguredTaskID <> Guid.Empty) Then
            Me.cboConfiguredTaskID.SelectedValue = ActionData.ConfiguredTaskID
        End If
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ActionData.DatabaseName = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboDatabase.Value)
        ActionData.ConfiguredTaskID = FENSALIXDataTypeConverter.Convert(Of Guid)(Me.cboConfiguredTaskID.SelectedValue)
    End Sub

    Private Sub cboDatabase_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.SelectedValueChanged
        ' Skips reloading and change notification while the panel is not created or is still
        ' initialising; CopyValuesFromActionDataIntoControls loads the tasks itself.
        If (Me.Created AndAlso (Not Me.IsInitialising)) Then
            Me.OnActionDataChanged()
            LoadApplicationTasks()
        End If
    End Sub

    Private Sub LoadApplicationTasks()
        Dim aDataView As FENSALIXDataViewDataSet
        Dim aTaskTable As FENSALIX_Task_ConfiguredTaskDataTable
        Dim aLookup As FENSALIXLookup
        Dim aConnection As FENSALIXDatabaseConnectInfo

        ' With no database chosen, the task combo is disabled and keeps whatever lookup it already
        ' had.
        If (Me.cboDatabase.SelectedValue IsNot Nothing) Then
            aTaskTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me)
            aDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(aTaskTable)
            aDataView.Columns.EnsureColumnsAreSelected(True, False, aTaskTable.IsEnabledColumn, aTaskTable.TriggerTypeColumn)

            Try
                ' The task table is loaded through a connection found by the selected database's
                ' name, not through the panel's own database.
                aConnection = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Me.cboDatabase.SelectedValue.ToString())
                aTaskTable.TableAdapter.LoadFromOtherDatabase(aTaskTable, aDataView, aConnection)

                aLookup = New FENSALIXLookup(aTaskTable, aDataView)
                Me.cboConfiguredTaskID.Lookup = aLookup
                Me.cboConfiguredTaskID.HasLoadedDropDownList = False
                Me.cboConfiguredTaskID.Enabled = (Not IsPanelReadonly)
            Catch ex As Exception
                Me.cboConfiguredTaskID.Enabled = False
            End Try
        Else
            Me.cboConfiguredTaskID.Enabled = False
        End If
    End Sub

    Private Sub cboConfiguredTaskID_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboConfiguredTaskID.SelectedValueChanged
        ' Unlike the database handler, this one has no guard, so any task selection change raises
        ' OnActionDataChanged.
        Me.OnActionDataChanged()
    End Sub
End Class
