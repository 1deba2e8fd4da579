Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Faults a user met on the administration screens: a task's details opened on its null numbers, its owner, the queued tasks'
''' status and priority, who logged in, the error window a form's opening shows (in front, closed by Escape), and System
''' Settings' area list.
''' </summary>
<Collection("Screens")>
Public Class AdminScreenFaultTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Friend Shared Sub Exec(Sql As String)
        CCCSQLUpgradeLibrary.ExecSQLCore(Sql, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
    End Sub

    ''' <summary>What the grid's cells show in that column, once loaded.</summary>
    Friend Shared Function Shown(g As FENSALIXWinDataGrid, Column As String) As List(Of String)
        g.WaitForDataToLoad()
        ScreenTests.Pump()
        Return g.DataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(Column).FormattedValue)).ToList()
    End Function

    ''' <summary>A double-click on the grid's row showing that value, as a user opens its details.</summary>
    Friend Shared Sub DoubleClick(g As FENSALIXWinDataGrid, Column As String, Value As String)
        Shown(g, Column)
        ScreenTests.Click(g, Column, Value)
        Dim At = g.DataGrid.PointToClient(Cursor.Position)
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New MouseEventArgs(MouseButtons.Left, 2, At.X, At.Y, 0)})
        ScreenTests.Pump(1000)
    End Sub

    ''' <summary>A key pressed: it goes to the control that has the focus, as the keyboard's keys do.</summary>
    Friend Shared Sub Press(Key As Keys)
        Dim Target = Application.OpenForms.Cast(Of Form).SelectMany(Function(f) FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True)).FirstOrDefault(Function(c) c.Focused)
        If Target Is Nothing Then Target = Form.ActiveForm
        Dim KeyDown = Message.Create(Target.Handle, &H100, New IntPtr(Key), IntPtr.Zero)
        Target.PreProcessMessage(KeyDown)
        ScreenTests.Pump()
    End Sub

    ''' <summary>A task's details, opened by a double-click on its row, open on its null numbers (shown blank) with no error.</summary>
    <Fact>
    Public Sub TaskDetails_OpenOnNullNumbersWithNoError()
        Dim Errors = Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        DoubleClick(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy a new contact")
        Dim Details = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Last()
        Assert.Equal(Errors, Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count())
        Assert.Equal("", DirectCast(ExampleHostTests.Named(Details, "fldMaxAllowedDuration"), CCCField).DataControl.Text)
        Details.Close()
        Tasks.Close()
    End Sub

    ''' <summary>
    ''' A task's owner is a system user picked by name: the owner box's button lists the users, a click on one's row picks
    ''' it, and the task goes Next to the end and is saved with that owner.
    ''' </summary>
    <Fact>
    Public Sub TaskDetails_OwnerIsPickedByNameAndSaved()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        DoubleClick(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy a new contact")
        Dim Details = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Last()
        Try
            Dim Owner = Assert.IsType(Of FENSALIXMultiColumnComboSearchable)(DirectCast(ExampleHostTests.Named(Details, "fldTaskOwnerUserID"), CCCField).DataControl)
            Owner.Controls.OfType(Of Button).Single().PerformClick()
            ScreenTests.Pump()
            ScreenTests.Click(Application.OpenForms.OfType(Of FENSALIXMultiColumnComboSearchableList).Last().Grid, "UserName", "admin")
            Assert.Equal("admin", Owner.Text)
            Dim Picked = Owner.GetSelectedRow()
            For Each Button In {"btnNext", "btnNext", "btnFinish"}
                DirectCast(ExampleHostTests.Named(Details, Button), IButtonControl).PerformClick()
                ScreenTests.Pump()
            Next
            Assert.DoesNotContain(Details, Application.OpenForms.Cast(Of Form))
            Dim Saved = FENSALIX_Task_ConfiguredTaskDataTable.GetConfiguredTaskRow(New Guid("5c0e7a31-2b4d-4f6e-8a1c-3d5e7f9a0b22"))
            Assert.Equal(Picked("SystemUserID"), CObj(Saved.TaskOwnerUserID.Value))
        Finally
            If Not Details.IsDisposed Then ExampleHostTests.WithAnswers(Sub() Details.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
            Tasks.Close()
            Exec("UPDATE _CCC_Task_ConfiguredTask SET TaskOwnerUserID = NULL WHERE Description = 'Tidy a new contact'")
        End Try
    End Sub

    ''' <summary>
    ''' Part of a user's name typed into a task's owner box lists the users it matches (of two), and Enter picks the one
    ''' listed.
    ''' </summary>
    <Fact>
    Public Sub TaskDetails_OwnerTypedInPartListsTheMatchingUsers()
        Dim Users As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
        Users.Rows.Add(Users.NewRow("bob", "Secret1"))
        Users.TableAdapter.Save(Users)
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        DoubleClick(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy a new contact")
        Dim Details = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Last()
        Try
            Dim Owner = DirectCast(DirectCast(ExampleHostTests.Named(Details, "fldTaskOwnerUserID"), CCCField).DataControl, FENSALIXMultiColumnComboSearchable)
            Owner.Focus()
            ViewSettingsScreenTests.Type("bo")
            ScreenTests.Pump(1500)
            Assert.Equal({"bob"}, Shown(Application.OpenForms.OfType(Of FENSALIXMultiColumnComboSearchableList).Last().Grid, "UserName"))
            Press(Keys.Enter)
            Assert.Equal("bob", Owner.Text)
        Finally
            If Not Details.IsDisposed Then ExampleHostTests.WithAnswers(Sub() Details.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
            Tasks.Close()
            Exec("DELETE FROM _CCC_SystemUser WHERE UserName = 'bob'")
        End Try
    End Sub

    ''' <summary>A task executed is listed on the Queued Tasks tab with its status and priority.</summary>
    <Fact>
    Public Sub QueuedTasks_ShowTheStatusAndPriority()
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim List = ScreenTests.Grid(Tasks, "grdConfiguredTasks")
        Shown(List, "Description")
        List.FindRow(List.DataTable.Rows.Cast(Of DataRow).First(Function(r) CStr(r("Description")) = "Tidy a new contact"), True)
        List.GetCommands(True).OfType(Of CCCTaskManager_ConfiguredTask_ExecuteCommand).Single().Execute(List)
        Try
            DirectCast(ExampleHostTests.Named(Tasks, "tabTask"), Janus.Windows.UI.Tab.UITab).SelectedTab = DirectCast(ExampleHostTests.Named(Tasks, "pgQueuedTask"), Janus.Windows.UI.Tab.UITabPage)
            Dim Queued = ScreenTests.Grid(Tasks, "grdQueuedTasks")
            Dim Row = Shown(Queued, "TaskDescription").IndexOf("Tidy a new contact")
            Assert.True(Row >= 0)
            Assert.Equal("Pending", Shown(Queued, "Status")(Row))
            Assert.Equal("Medium", Shown(Queued, "Priority")(Row))
        Finally
            Tasks.Close()
            Exec("DELETE FROM _CCC_Task_QueuedTask")
        End Try
    End Sub

    ''' <summary>The login audit shows who logged in: the fixture's admin, in its Name column.</summary>
    <Fact>
    Public Sub LoginAudit_ShowsWhoLoggedIn()
        Dim Audit = ScreenTests.OpenScreen(Of FENSALIXLoginAuditList)("Login Audit")
        Assert.Contains("admin", Shown(ScreenTests.Grid(Audit, "grdLoginAudit"), "Name"))
        Audit.Close()
    End Sub

    ''' <summary>
    ''' An error while a task's details open (its trigger from another application's database, not enabled here) shows
    ''' in front of the details, and Escape pressed on it closes it.
    ''' </summary>
    <Fact>
    Public Sub ErrorWindow_OpensInFrontOfItsFormAndEscapeClosesIt()
        Exec("CREATE TABLE TaskCopy AS SELECT * FROM _CCC_Task_ConfiguredTask WHERE Description = 'Tidy a new contact'")
        Exec("UPDATE TaskCopy SET ConfiguredTaskID = UUID(), Description = 'Tidy an elsewhere contact', TriggerTypeID = 3, ApplicationTriggerDatabase = 'Elsewhere', ApplicationTriggerID = UUID()")
        Exec("INSERT INTO _CCC_Task_ConfiguredTask SELECT * FROM TaskCopy")
        Exec("DROP TABLE TaskCopy")
        Dim Tasks As Form = Nothing
        Try
            Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
            DoubleClick(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy an elsewhere contact")
            Dim ErrorWindow = Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Last()
            Dim InFront = CCCContainerForm.GetContainerForm(ErrorWindow)
            Dim Behind = CCCContainerForm.GetContainerForm(Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Last())
            Assert.Same(Behind.Parent, InFront.Parent)
            Assert.True(InFront.Parent.Controls.GetChildIndex(InFront) < InFront.Parent.Controls.GetChildIndex(Behind), "in front")
            Press(Keys.Escape)
            Assert.DoesNotContain(ErrorWindow, Application.OpenForms.OfType(Of FENSALIXExceptionMessage)())
        Finally
            ' The details' opening left a change (the trigger's ID, which the error was about): its loss confirmed.
            If Tasks IsNot Nothing Then ExampleHostTests.WithAnswers(Sub() Tasks.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
            Exec("DELETE FROM _CCC_Task_ConfiguredTask WHERE Description = 'Tidy an elsewhere contact'")
        End Try
    End Sub

    ''' <summary>System Settings' area combo: its list dropped by a click on its button (given back), a row of it clicked.</summary>
    Private Shared Function DropDown(Area As Control) As DataGridView
        Area.Controls.OfType(Of Button)().Single().PerformClick()
        ScreenTests.Pump()
        Return DirectCast(Area, FENSALIXMultiColumnCombo).DropDownList
    End Function

    Private Shared Sub Pick(Area As Control, Text As String)
        Dim List = DropDown(Area)
        Dim Row = List.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("Description").Value) = Text).Index
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(List, {New DataGridViewCellEventArgs(List.Columns("Description").Index, Row)})
        ScreenTests.Pump()
    End Sub

    ''' <summary>System Settings shows every setting (of every area) on opening.</summary>
    <Fact>
    Public Sub SystemSettings_ShowEverySettingOnOpening()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        Dim Rows = Shown(ScreenTests.Grid(Settings, "grdSystemSettings"), "Description")
        Settings.Close()
        Assert.Contains("Record the audit trail", Rows)
        Assert.Contains("Wrong passwords in a row before an account is locked", Rows)
    End Sub

    ''' <summary>[All] picked in System Settings' area list after an area shows every area's settings again.</summary>
    <Fact>
    Public Sub SystemSettings_AllPickedAfterAnAreaShowsEverySetting()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        Dim Area = ExampleHostTests.Named(Settings, "cmbSystemArea")
        Dim Grid = ScreenTests.Grid(Settings, "grdSystemSettings")
        Pick(Area, "Security")
        Dim OfSecurity = Shown(Grid, "Description")
        Pick(Area, "[All]")
        Dim OfAll = Shown(Grid, "Description")
        Settings.Close()
        Assert.DoesNotContain("Record the audit trail", OfSecurity)
        Assert.Contains("Record the audit trail", OfAll)
    End Sub

    ''' <summary>System Settings' area list, dropped by its button, lies inside its drop-down with every row in view.</summary>
    <Fact>
    Public Sub SystemSettings_AreaListDropsWithEveryRowInView()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        Dim Area = ExampleHostTests.Named(Settings, "cmbSystemArea")
        Dim List = DropDown(Area)
        Dim Inside = List.Parent.ClientRectangle.Contains(List.Bounds) AndAlso List.DisplayedRowCount(False) = List.RowCount
        DirectCast(Area, FENSALIXMultiColumnCombo).DroppedDown = False
        Settings.Close()
        Assert.True(Inside, "list at " & List.Bounds.ToString() & " in " & List.Parent.ClientRectangle.ToString())
    End Sub

End Class
