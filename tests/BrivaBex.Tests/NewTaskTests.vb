Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A new configured task made on the Task Manager as a user makes one: New… opens the task wizard, a Manual task with
''' the shipped script "Surname in capitals" as its one step goes Next to Finish, is listed with its trigger type, and
''' Execute queues it.
''' </summary>
<Collection("Screens")>
Public Class NewTaskTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Friend Shared Function Field(f As Control, Name As String) As Control
        Return DirectCast(ExampleHostTests.Named(f, Name), CCCField).DataControl
    End Function

    Friend Shared Sub Click(f As Control, Button As String)
        DirectCast(ExampleHostTests.Named(f, Button), IButtonControl).PerformClick()
        ScreenTests.Pump()
    End Sub

    ''' <summary>The Task Manager's New… button clicked: the task wizard it opens (Nothing where none opened).</summary>
    Private Shared Function NewTask(Tasks As Form) As FENSALIXTaskManager_TaskWizard
        Dim Open = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).ToList()
        Click(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "btnNew")
        ScreenTests.Pump(1000)
        Return Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Except(Open).SingleOrDefault()
    End Function

    ''' <summary>
    ''' On a new task's wizard: the description typed, the trigger type set to Manual, Next, the steps' New… clicked, the
    ''' step's action type set to Script and the script picked from the Script box's list: the step's details form.
    ''' </summary>
    Private Shared Function ScriptStep(Wizard As Form, Description As String) As CCCbaseDetailsForm
        Field(Wizard, "DescriptionFENSALIXField").Text = Description
        DirectCast(Field(Wizard, "fldTriggerTypeID"), Janus.Windows.GridEX.EditControls.IntegerUpDown).Value = TaskTriggerType.Manual
        Click(Wizard, "btnNext")
        Click(ScreenTests.Grid(Wizard, "grdActions"), "btnNew")
        Dim Details = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard_Step2_Actions_Details).Last()
        DirectCast(Field(Details, "fldActionTypeID"), Janus.Windows.GridEX.EditControls.IntegerUpDown).Value = TaskActionType.Script
        ScreenTests.Pump()
        Pick(DirectCast(Field(Details, "fldActionID"), FENSALIXMultiColumnCombo), "ScriptName", "Surname in capitals")
        Return Details
    End Function

    ''' <summary>The box's button clicked and, in the list it drops, the row showing that value in that column clicked.</summary>
    Friend Shared Sub Pick(Box As FENSALIXMultiColumnCombo, Column As String, Value As String)
        Box.Controls.OfType(Of Button)().Single().PerformClick()
        ScreenTests.Pump()
        Dim List = Box.DropDownList
        Dim Row = List.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(Column).Value) = Value).Index
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(List, {New DataGridViewCellEventArgs(List.Columns(Column).Index, Row)})
        ScreenTests.Pump()
    End Sub

    Private Shared Sub Discard(Wizard As Form, Tasks As Form, Description As String)
        If Wizard IsNot Nothing Then NewScriptTests.CloseLosingChanges(Wizard)
        Tasks.Close()
        For Each Statement In {"DELETE FROM _CCC_Task_QueuedTask", "DELETE s FROM _CCC_Task_ConfiguredTask_Step s JOIN _CCC_Task_ConfiguredTask t ON t.ConfiguredTaskID = s.ConfiguredTaskID WHERE t.Description = '" & Description & "'", "DELETE FROM _CCC_Task_ConfiguredTask WHERE Description = '" & Description & "'"}
            AdminScreenFaultTests.Exec(Statement)
        Next
    End Sub

    ''' <summary>New… on the configured tasks opens the task wizard (it gave an error window), the logged-in user its owner.</summary>
    <Fact>
    Public Sub NewOpensTheWizardWithTheUserAsOwner()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim Wizard = NewTask(Tasks)
        Try
            Assert.NotNull(Wizard)
            Assert.Equal("admin", Field(Wizard, "fldTaskOwnerUserID").Text)
        Finally
            Discard(Wizard, Tasks, "")
        End Try
    End Sub

    ''' <summary>
    ''' A Manual task's script step is saved with no link asked for (a manual task has no trigger data source to link
    ''' to): the task goes to Finish, is listed as Manual beside the shipped task, and Execute queues it.
    ''' </summary>
    <Fact>
    Public Sub AManualTaskWithAScriptStepIsSavedListedAndQueued()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim Wizard = NewTask(Tasks)
        Try
            Click(ScriptStep(Wizard, "Capitals on demand"), "btnOK")
            Click(Wizard, "btnNext")
            Click(Wizard, "btnFinish")
            Assert.True(Wizard.IsDisposed, "the wizard closed")
            Dim List = ScreenTests.Grid(Tasks, "grdConfiguredTasks")
            ScreenTests.GridValues(List, "Description")
            Dim Rows = List.DataGrid.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) Convert.ToString(r.Cells("Description").Value), Function(r) Convert.ToString(r.Cells("TriggerType").FormattedValue))
            Assert.Equal("Manual", Rows("Capitals on demand"))
            Assert.Equal("Data Source", Rows("Tidy a new contact"))
            List.FindRow(List.DataTable.Rows.Cast(Of DataRow).First(Function(r) CStr(r("Description")) = "Capitals on demand"), True)
            List.GetCommands(True).OfType(Of CCCTaskManager_ConfiguredTask_ExecuteCommand).Single().Execute(List)
            ScreenTests.Pump()
            Dim Queued As CCC_Task_QueuedTaskRow = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
            Assert.Equal("Capitals on demand", Queued.TaskDescription)
        Finally
            Discard(Wizard, Tasks, "Capitals on demand")
        End Try
    End Sub

End Class
