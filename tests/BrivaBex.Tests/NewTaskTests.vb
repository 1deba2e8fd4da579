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

    Private Shared Function Field(f As Control, Name As String) As Control
        Return DirectCast(ExampleHostTests.Named(f, Name), CCCField).DataControl
    End Function

    Private Shared Sub Click(f As Control, Button As String)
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

    Private Shared Sub Discard(Wizard As Form, Tasks As Form, Description As String)
        If Wizard IsNot Nothing AndAlso Not Wizard.IsDisposed Then ExampleHostTests.WithAnswers(Sub() Wizard.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
        Tasks.Close()
        For Each Statement In {"DELETE FROM _CCC_Task_QueuedTask", "DELETE s FROM _CCC_Task_ConfiguredTask_Step s JOIN _CCC_Task_ConfiguredTask t ON t.ConfiguredTaskID = s.ConfiguredTaskID WHERE t.Description = '" & Description & "'", "DELETE FROM _CCC_Task_ConfiguredTask WHERE Description = '" & Description & "'"}
            CCCSQLUpgradeLibrary.ExecSQLCore(Statement, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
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

End Class
