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

    ''' <summary>The grid's row whose column shows that value, once loaded (Nothing if it never shows).</summary>
    Private Shared Function RowOf(g As FENSALIXWinDataGrid, Column As String, Value As String) As DataRow
        Dim Until = Date.Now.AddSeconds(20)
        Do
            Dim i = ScreenTests.GridValues(g, Column).IndexOf(Value)
            If i >= 0 Then Return g.DataTable.Rows(i)
            ScreenTests.Pump(100)
        Loop While Date.Now < Until
        Return Nothing
    End Function

    ''' <summary>Selects the screen's tab page, as a click on its tab does.</summary>
    Private Shared Sub ShowTab(f As Form, Tabs As String, Page As String)
        DirectCast(ExampleHostTests.Named(f, Tabs), Janus.Windows.UI.Tab.UITab).SelectedTab = DirectCast(ExampleHostTests.Named(f, Page), Janus.Windows.UI.Tab.UITabPage)
        ScreenTests.Pump()
    End Sub

    ''' <summary>A setting opened from the list through its details form, changed and saved, is stored.</summary>
    <Fact>
    Public Sub SystemSettings_DetailsFormSavesAChangedSetting()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        DirectCast(ExampleHostTests.Named(Settings, "cmbSystemArea"), Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value = Guid.Empty
        ScreenTests.Pump()
        Dim List = ScreenTests.Grid(Settings, "grdSystemSettings")
        List.FindRow(RowOf(List, "Description", "Wrong passwords in a row before an account is locked"), True)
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

    ''' <summary>A lookup setting (a column of a data source) opened from the list shows its stored value in its details.</summary>
    <Fact>
    Public Sub SystemSettings_LookupSettingDetailsShowTheStoredValue()
        Dim Setting As String = Guid.NewGuid().ToString()
        CCCSQLUpgradeLibrary.ExecSQLCore("INSERT INTO _CCC_SystemSettings (SystemSettingID, Code, Description, Value, CanBeBlank, IsCAF, IsInUse, UserCanChange, SystemSettingAreaID, SystemSettingTypeID, LookupColumnsDataSourceID) VALUES ('" & Setting & "', 'UserContactColumn', 'Column a user is contacted by', 'EmailAddress', 1, 1, 1, 1, '9ed8d7be-b676-4fa3-baa8-f2a520c9889d', '64fec0fe-69b6-438b-85cb-bcc4f32d0d00', '10c67475-9a5e-4128-9607-25d098eefe6e')", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        Try
            Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
            DirectCast(ExampleHostTests.Named(Settings, "cmbSystemArea"), Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value = Guid.Empty
            ScreenTests.Pump()
            Dim List = ScreenTests.Grid(Settings, "grdSystemSettings")
            List.FindRow(RowOf(List, "Description", "Column a user is contacted by"), True)
            Dim Shown As Object = Nothing
            ScreenTests.Answer(Sub() List.ViewDetailsCommand.Execute(List),
                               GetType(TorbeRelSettingsDetailsForm), Sub(f)
                                                                         Shown = DirectCast(ExampleHostTests.Named(f, "mccboSetting"), FENSALIXMultiColumnCombo).SelectedValue
                                                                         f.Close()
                                                                     End Sub)
            Settings.Close()
            Assert.Equal("EmailAddress", Convert.ToString(Shown))
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_SystemSettings WHERE SystemSettingID = '" & Setting & "'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>
    ''' A shipped action granted to a group on the permission screen (the group's details, its actions tab) is saved, and the
    ''' group's users have it; a non-fixed user and action unallocated there are removed.
    ''' </summary>
    <Fact>
    Public Sub Permissions_AnActionGrantedToAGroupIsSaved()
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Group As Guid = Guid.NewGuid()
        Dim Users As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
        Users.Rows.Add(Users.NewRow("bob", "Secret1"))
        Users.TableAdapter.Save(Users)
        For Each Statement In {"INSERT INTO _CCC_Permission_Group (PermissionGroupID, GroupName, IsFixed) VALUES ('" & Group.ToString() & "', 'Help editors', 0)",
                               "INSERT INTO _CCC_Permission_GroupUser (PermissionGroupUserID, PermissionGroupID, SystemUserID) SELECT UUID(), '" & Group.ToString() & "', SystemUserID FROM _CCC_SystemUser WHERE UserName = 'admin'",
                               "INSERT INTO _CCC_Permission_GroupUser (PermissionGroupUserID, PermissionGroupID, SystemUserID, UserName, IsFixed) SELECT UUID(), '" & Group.ToString() & "', SystemUserID, UserName, 0 FROM _CCC_SystemUser WHERE UserName = 'bob'",
                               "INSERT INTO _CCC_Permission_GroupObjectAction (PermissionGroupObjectActionID, PermissionGroupID, PermissionObjectActionID, IsFixed) SELECT UUID(), '" & Group.ToString() & "', PermissionObjectActionID, 0 FROM _CCC_Permission_ObjectAction WHERE ObjectName = 'PrivilegedUser'"}
            CCCSQLUpgradeLibrary.ExecSQLCore(Statement, Db, "", New FENSALIXBrokenRulesList, False)
        Next
        Try
            Dim Permissions = ScreenTests.OpenScreen(Of CCCPermissionsList)("Permissions")
            Permissions.tabPermissions.SelectedTab = Permissions.pgGroups
            ScreenTests.Pump()
            Dim Groups = Permissions.GridGroups
            Groups.FindRow(RowOf(Groups, "GroupName", "Help editors"), True)
            ScreenTests.Answer(Sub() Groups.ViewDetailsCommand.Execute(Groups),
                               GetType(FENSALIXPermissionGroupDetails), Sub(f)
                                                                            Dim Details = DirectCast(f, FENSALIXPermissionGroupDetails)
                                                                            Details.tabDetails.SelectedTab = Details.pagUsers
                                                                            ScreenTests.Pump()
                                                                            Details.grdGroupUsers.FindRow(RowOf(Details.grdGroupUsers, "UserName", "bob"), True)
                                                                            Details.allocUsers.UnAllocateSelectedRow()
                                                                            Details.tabDetails.SelectedTab = Details.pagActions
                                                                            ScreenTests.Pump()
                                                                            Details.grdGroupItems.FindRow(RowOf(Details.grdGroupItems, "ObjectName", "PrivilegedUser"), True)
                                                                            Details.allocItems.UnAllocateSelectedRow()
                                                                            Dim Available = ScreenTests.Grid(f, "grdAvailableItems")
                                                                            Available.FindRow(RowOf(Available, "ObjectName", "AllowEditHelp"), True)
                                                                            DirectCast(ExampleHostTests.Named(f, "allocItems"), FENSALIXAllocateUnallocate).AllocateSelectedRow()
                                                                            f.Close()
                                                                        End Sub)
            Permissions.Close()
            Assert.Equal("AllowEditHelp", Scalar("SELECT GROUP_CONCAT(oa.ObjectName) FROM _CCC_Permission_GroupObjectAction goa JOIN _CCC_Permission_ObjectAction oa ON oa.PermissionObjectActionID = goa.PermissionObjectActionID WHERE goa.PermissionGroupID = '" & Group.ToString() & "'"))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM _CCC_Permission_GroupUser WHERE PermissionGroupID = '" & Group.ToString() & "'"))
            CCCPermissionsLibrary.ResetPermissionCache()
            Assert.True(CCCPermissionsLibrary.DoesUserHavePermission("admin", "AllowEditHelp", "Allow", "Action", True))
        Finally
            For Each Table In {"_CCC_Permission_GroupObjectAction", "_CCC_Permission_GroupUser", "_CCC_Permission_Group"}
                CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM " & Table & " WHERE PermissionGroupID = '" & Group.ToString() & "'", Db, "", New FENSALIXBrokenRulesList, False)
            Next
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_SystemUser WHERE UserName = 'bob'", Db, "", New FENSALIXBrokenRulesList, False)
            CCCPermissionsLibrary.ResetPermissionCache()
        End Try
    End Sub

    ''' <summary>
    ''' A user's details (Permissions, Users, its Groups tab) open; a group unallocated there is left, and one allocated is
    ''' joined under its name and the user's.
    ''' </summary>
    <Fact>
    Public Sub Permissions_UserDetailsLeaveAndJoinAGroup()
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Group As String = Guid.NewGuid().ToString(), Joined As String = Guid.NewGuid().ToString()
        For Each Statement In {"INSERT INTO _CCC_Permission_Group (PermissionGroupID, GroupName, IsFixed) VALUES ('" & Group & "', 'Help editors', 0), ('" & Joined & "', 'Report editors', 0)",
                               "INSERT INTO _CCC_Permission_GroupUser (PermissionGroupUserID, PermissionGroupID, SystemUserID, PermissionGroupName, IsFixed) SELECT UUID(), '" & Group & "', SystemUserID, 'Help editors', 0 FROM _CCC_SystemUser WHERE UserName = 'admin'"}
            CCCSQLUpgradeLibrary.ExecSQLCore(Statement, Db, "", New FENSALIXBrokenRulesList, False)
        Next
        Try
            Dim Permissions = ScreenTests.OpenScreen(Of CCCPermissionsList)("Permissions")
            Dim Users = Permissions.GridUsers
            Users.FindRow(RowOf(Users, "UserName", "admin"), True)
            ScreenTests.Answer(Sub() Users.ViewDetailsCommand.Execute(Users),
                               GetType(FENSALIXPermissionUserDetails), Sub(f)
                                                                           Dim Details = DirectCast(f, FENSALIXPermissionUserDetails)
                                                                           ShowTab(f, "tabUser", "UiTabPage2")
                                                                           Details.grdUserGroups.FindRow(RowOf(Details.grdUserGroups, "PermissionGroupName", "Help editors"), True)
                                                                           Details.AllocUnAlloc.UnAllocateSelectedRow()
                                                                           Details.grdAvailabelGroups.FindRow(RowOf(Details.grdAvailabelGroups, "GroupName", "Report editors"), True)
                                                                           Details.AllocUnAlloc.AllocateSelectedRow()
                                                                           f.Close()
                                                                       End Sub)
            Permissions.Close()
            Assert.Equal("Report editors admin", Scalar("SELECT GROUP_CONCAT(PermissionGroupName, ' ', UserName) FROM _CCC_Permission_GroupUser WHERE PermissionGroupID IN ('" & Group & "', '" & Joined & "')"))
        Finally
            For Each Table In {"_CCC_Permission_GroupUser", "_CCC_Permission_Group"}
                CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM " & Table & " WHERE PermissionGroupID IN ('" & Group & "', '" & Joined & "')", Db, "", New FENSALIXBrokenRulesList, False)
            Next
        End Try
    End Sub

    ''' <summary>The configured task selected on the task manager, executed, is queued for the worker, which takes it.</summary>
    <Fact>
    Public Sub TaskManager_ExecuteQueuesTheTaskForTheWorker()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim List = ScreenTests.Grid(Tasks, "grdConfiguredTasks")
        List.FindRow(RowOf(List, "Description", "Tidy a new contact"), True)
        Dim Execute = List.GetCommands(True).OfType(Of CCCTaskManager_ConfiguredTask_ExecuteCommand).Single()
        Assert.True(Execute.GetIsEnabled())
        Execute.Execute(List)
        Tasks.Close()
        Dim Queued As CCC_Task_QueuedTaskRow = FENSALIX_Task_QueuedTaskDataTable.GetNextQueuedTaskRow()
        Assert.Equal("Tidy a new contact", Queued.TaskDescription)
        FENSALIX_Task_QueuedTaskDataTable.RemoveQueuedTaskRowFromQueue(Queued)
    End Sub

    ''' <summary>
    ''' The script and task managers open with no error, and their history tabs list a run that ended today with an error
    ''' (the script's status red, by the manager's list of error statuses).
    ''' </summary>
    <Fact>
    Public Sub ScriptAndTaskManagers_HistoryListsAFailedRunOfToday()
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Run As String = Guid.NewGuid().ToString()
        For Each Statement In {"INSERT INTO _CCC_Task_QueuedScriptHistory (QueuedScriptHistoryID, ScriptName, Status, StatusID, StartDate, EndDate) VALUES ('" & Run & "', 'Surname in capitals', 'Errors', 3, NOW(), NOW())",
                               "INSERT INTO _CCC_Task_QueuedTaskHistory (QueuedTaskHistoryID, Description, Status, StatusID, StartedDate, EndedDate, QueuedDate) VALUES ('" & Run & "', 'Tidy a new contact', 'Errors', 3, NOW(), NOW(), NOW())"}
            CCCSQLUpgradeLibrary.ExecSQLCore(Statement, Db, "", New FENSALIXBrokenRulesList, False)
        Next
        Try
            Dim Scripts = ScreenTests.OpenScreen(Of CCCScriptManagerList)("Script Manager")
            ShowTab(Scripts, "CccTab1", "pagScriptHistory")
            Dim History = ScreenTests.Grid(Scripts, "grdScriptHistory")
            Assert.NotNull(RowOf(History, "ScriptName", "Surname in capitals"))
            Dim Failed = History.DataGrid.GetRow(0)
            Failed.Format()
            Assert.Equal(Drawing.Color.Red.ToArgb(), Failed.Cells("Status").FormatStyle.ForeColor.ToArgb())
            Scripts.Close()
            Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
            ShowTab(Tasks, "tabTask", "pgTaskHistory")
            Assert.NotNull(RowOf(ScreenTests.Grid(Tasks, "grdQueuedTaskHistory"), "Description", "Tidy a new contact"))
            Tasks.Close()
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_Task_QueuedScriptHistory WHERE QueuedScriptHistoryID = '" & Run & "'", Db, "", New FENSALIXBrokenRulesList, False)
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_Task_QueuedTaskHistory WHERE QueuedTaskHistoryID = '" & Run & "'", Db, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>A run's details on the task manager's history tab show its duration in hours and the minutes left over.</summary>
    <Fact>
    Public Sub TaskManager_HistoryDetailsShowTheRunsDuration()
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Run As String = Guid.NewGuid().ToString()
        CCCSQLUpgradeLibrary.ExecSQLCore("INSERT INTO _CCC_Task_QueuedTaskHistory (QueuedTaskHistoryID, Description, Status, StatusID, StartedDate, EndedDate, QueuedDate, Duration) VALUES ('" & Run & "', 'Tidy a long contact list', 'Errors', 3, NOW(), NOW(), NOW(), 3725)", Db, "", New FENSALIXBrokenRulesList, False)
        Try
            Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
            ShowTab(Tasks, "tabTask", "pgTaskHistory")
            Dim History = ScreenTests.Grid(Tasks, "grdQueuedTaskHistory")
            History.FindRow(RowOf(History, "Description", "Tidy a long contact list"), True)
            Dim Shown As String = Nothing
            ScreenTests.Answer(Sub() History.ViewDetailsCommand.Execute(History),
                               GetType(FENSALIXTaskManager_QueuedTaskHistoryDetails), Sub(f)
                                                                                          Shown = ExampleHostTests.Named(f, "txtDuration").Text
                                                                                          f.Close()
                                                                                      End Sub)
            Tasks.Close()
            Assert.Equal("1 hr(s) 2 min(s)", Shown)
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_Task_QueuedTaskHistory WHERE QueuedTaskHistoryID = '" & Run & "'", Db, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>A configured task's details show what its row holds: its alert level and longest duration, null, blank; its priority, the value.</summary>
    <Fact>
    Public Sub TaskManager_DetailsShowTheTasksValues()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim List = ScreenTests.Grid(Tasks, "grdConfiguredTasks")
        List.FindRow(RowOf(List, "Description", "Tidy a new contact"), True)
        Dim Shown As New Dictionary(Of String, String)
        ScreenTests.Answer(Sub() List.ViewDetailsCommand.Execute(List),
                           GetType(FENSALIXTaskManager_TaskWizard), Sub(f)
                                                                        ScreenTests.Pump()
                                                                        For Each Field In {"AlertLevelIDCCCField", "fldMaxAllowedDuration", "PriorityIDCCCField"}
                                                                            Shown(Field) = DirectCast(ExampleHostTests.Named(f, Field), CCCField).DataControl.Text
                                                                        Next
                                                                        f.Close()
                                                                    End Sub)
        Tasks.Close()
        Assert.Equal("", Shown("AlertLevelIDCCCField"))
        Assert.Equal("", Shown("fldMaxAllowedDuration"))
        Assert.Equal("2", Shown("PriorityIDCCCField"))
    End Sub

    ''' <summary>The task manager's configured tasks name a task's trigger type, and the script manager's scripts a script's type.</summary>
    <Fact>
    Public Sub TaskAndScriptManagers_NameTheTriggerAndScriptTypes()
        Dim Shown = Function(g As FENSALIXWinDataGrid, Key As String, Value As String, Column As String)
                        Assert.NotNull(RowOf(g, Key, Value))
                        Return Convert.ToString(g.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(Key).Value) = Value).Cells(Column).FormattedValue)
                    End Function
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim Trigger = Shown(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy a new contact", "TriggerType")
        Tasks.Close()
        Dim Scripts = ScreenTests.OpenScreen(Of CCCScriptManagerList)("Script Manager")
        Dim Kind = Shown(ScreenTests.Grid(Scripts, "grdScripts"), "ScriptName", "Surname in capitals", "ScriptType")
        Scripts.Close()
        Assert.Equal({"Data Source", "SQL"}, {Trigger, Kind})
    End Sub

End Class
