Imports EvlaVan.TorbeRel.VallaDor

Public Partial Class CCCQuickTaskExecuteListForm
    Inherits CCCbaseForm

    ''' <summary>
    ''' AddCustomButtons places btnCmds inside the grid's own button area.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Define the various commands that this form contains...
        grdTasks.AddCustomButtons(New Control() {btnCmds})

    End Sub

    ''' <summary>
    ''' Commands are set up before the grid is loaded so that they are attached when the data
    ''' arrives.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        SetupTasksGridCommands()

        LoadGrid()
    End Sub

    ''' <summary>
    ''' Shows only the description and trigger type, grouped by trigger type and sorted by
    ''' description. The quick task filter limits which rows appear.
    ''' </summary>
    Private Sub LoadGrid()


        Dim todaysConfiguredTasks As CCC_Task_ConfiguredTaskDataTable = CCCObjectFactory.CreateObject(Of CCC_Task_ConfiguredTaskDataTable)

        ' create the dataview to filter the todays tasks list to just those that need to be completed
        Dim configuredTasksDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(todaysConfiguredTasks)

        ' include only the fields we are interested in 
        configuredTasksDataView.Columns.AddAllColumns(False, False)
        configuredTasksDataView.Columns.EnsureColumnIsSelected(True, False, todaysConfiguredTasks.DescriptionColumn)
        configuredTasksDataView.Columns.EnsureColumnIsSelected(True, False, todaysConfiguredTasks.TriggerTypeColumn).IsGroupingColumn = True

        ' a manual trigger type for a quick tasks list.
        CCCQuickTaskExecuteLibrary.AddFilterToLoadQuickTasks(todaysConfiguredTasks, configuredTasksDataView, Nothing)


        ' sort by the description.
        configuredTasksDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, todaysConfiguredTasks.DescriptionColumn)

        ' set data source for grid with order clause needing to be set
        grdTasks.SetDataSource(todaysConfiguredTasks, configuredTasksDataView)
    End Sub

    ''' <summary>
    ''' Overridable so derived forms can add commands. Here the list holds only the Execute command.
    ''' </summary>
    Protected Overridable Sub SetupTasksGridCommands()

        ' Create the list of commmands to go on the task grid
        Dim tasksGridCommandList As New List(Of ICCCCommand)()

        ' Its enabled check allows running only a single enabled task with a manual or new-record
        ' trigger.
        tasksGridCommandList.Add(CCCObjectFactory.CreateObject(Of CCCTaskManager_ConfiguredTask_ExecuteCommand)())

        ' suspend events while setting up the commands.
        Dim ctc As CCCCommandList = grdTasks.GetCommands(True)
        ' Events stay suspended until the buttons are bound below and are turned back on at the
        ' end.
        ctc.SuspendEvents = True

        For Each thisCommand As ICCCCommand In tasksGridCommandList
            ctc.EnsureCommandIsAdded(thisCommand)
        Next

        ' configure the buttons 
        btnCmds.SetCommands(grdTasks, tasksGridCommandList)
        ' resume events
        ctc.SuspendEvents = False

    End Sub


End Class
