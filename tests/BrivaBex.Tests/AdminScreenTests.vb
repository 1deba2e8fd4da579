Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The administration screens of the example's Screens menu doing their job: a system setting changed and saved, a
''' permission granted to a group, a configured task executed.
''' </summary>
<Collection("Screens")>
Public Class AdminScreenTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Private Shared Function Scalar(Sql As String) As String
        Return Convert.ToString(CCCSQLUpgradeLibrary.ExecSQLDataTableCore(Sql, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows(0)(0))
    End Function

    ''' <summary>A setting opened from the list through its details form, changed and saved, is stored.</summary>
    <Fact>
    Public Sub SystemSettings_DetailsFormSavesAChangedSetting()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        DirectCast(ExampleHostTests.Named(Settings, "cmbSystemArea"), Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value = Guid.Empty
        ScreenTests.Pump()
        Dim List = ScreenTests.Grid(Settings, "grdSystemSettings")
        Dim Row = ScreenTests.GridValues(List, "Description").IndexOf("Wrong passwords in a row before an account is locked")
        List.FindRow(List.DataTable.Rows(Row), True)
        ScreenTests.Answer(Sub() List.ViewDetailsCommand.Execute(List),
                           GetType(TorbeRelSettingsDetailsForm), Sub(f)
                                                                     ExampleHostTests.Named(f, "txtSetting").Text = "5"
                                                                     DirectCast(f, CCCbaseDetailsForm).OKCommand.Execute(f)
                                                                 End Sub)
        Settings.Close()
        Try
            Assert.Equal("5", Scalar("SELECT Value FROM _CCC_SystemSettings WHERE Code = 'InvalidLoginAttempts'"))
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("UPDATE _CCC_SystemSettings SET Value = '3' WHERE Code = 'InvalidLoginAttempts'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>The configured task selected on the task manager, executed, is queued for the worker, which takes it.</summary>
    <Fact>
    Public Sub TaskManager_ExecuteQueuesTheTaskForTheWorker()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim List = ScreenTests.Grid(Tasks, "grdConfiguredTasks")
        Dim Row = ScreenTests.GridValues(List, "Description").IndexOf("Tidy a new contact")
        List.FindRow(List.DataTable.Rows(Row), True)
        Dim Execute = List.GetCommands(True).OfType(Of CCCTaskManager_ConfiguredTask_ExecuteCommand).Single()
        Assert.True(Execute.GetIsEnabled())
        Execute.Execute(List)
        Tasks.Close()
        Dim Queued As CCC_Task_QueuedTaskRow = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
        Assert.Equal("Tidy a new contact", Queued.TaskDescription)
        FENSALIX_Task_QueuedTaskDataTable.RemoveQueuedTaskRowFromQueue(Queued)
    End Sub

End Class
