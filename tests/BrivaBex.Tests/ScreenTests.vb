Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The screens the BrivaBex example's Screens menu opens, each doing its job on a database of this class's own
''' name: the example started through its own start (login as admin), its main form shown, the screens opened from
''' its menu; a timer answers the dialogs as a user would.
''' </summary>
<Collection("Screens")>
Public Class ScreenTests

    ''' <summary>One host for every screen test class (each marked Collection("Screens")).</summary>
    <CollectionDefinition("Screens")>
    Public Class ScreensCollection
        Implements ICollectionFixture(Of ScreensHost)
    End Class

    ''' <summary>The database made from nothing by the framework's and the VallaDor example's scripts, the example started and its main form shown.</summary>
    Public Class ScreensHost
        Implements IDisposable
        ' Named after the process, so runs in other worktrees don't meet it; dropped at the end.
        Public Shared ReadOnly Name As String = "brivabex_test_screens_" & Process.GetCurrentProcess().Id
        Public Shared Main As BrivaBexExample.MainForm
        Private ReadOnly DBInfo As FENSALIXDatabaseConnectInfo

        ' Admin is logged out with the database gone, so later tests look up no one's permissions in it.
        Public Sub Dispose() Implements IDisposable.Dispose
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
            Threading.Thread.CurrentPrincipal = New Security.Principal.GenericPrincipal(New Security.Principal.GenericIdentity(""), New String() {})
        End Sub

        Public Sub New()
            ' Grids load on the calling thread, as the framework does under tests.
            FENSALIXEnvironmentLibrary.IsRunningInUnitTests = True
            DBInfo = New FENSALIXDatabaseConnectInfo(Name, "localhost", Name, False, "vallador", FENSALIXLoginEncryptionLibrary.PerformEncrypt("vallador"))
            DBInfo.ProviderName = "MySql.Data.MySqlClient"
            FENSALIXConfigLibrary.ReadConfigFromMyAppConfigFile()
            FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
            FENSALIXDatabaseConnectInfoList.Clear()
            FENSALIXDatabaseConnectInfoList.Add(DBInfo)
            Dim Issues As New FENSALIXBrokenRulesList
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, Issues)
            CCCSQLUpgradeLibrary.EnsureDatabaseExists(DBInfo, Issues)
            Dim Areas = VallaDorExample.DatabaseCommands.Areas
            For i As Integer = 0 To Areas.GetLength(0) - 1
                VallaDorExample.DatabaseCommands.Upgrade(DBInfo, Areas(i, 0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Areas(i, 1)), Issues)
            Next
            Assert.True(Issues.IsAllValid, Issues.GetBrokenRulesText())
            ' Definitions read while the scripts ran, and the user row an earlier class's database gave, are let go, as a
            ' program started on the made database has none.
            FENSALIXDataCache.RemoveAllCacheData()
            FENSALIXSessionStore.RemoveItem(FENSALIX_SystemUserDataTable.cstrCurrentUserRowCacheName)
            Dim Users As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
            Users.Rows.Add(Users.NewRow("admin", "Secret1"))
            Users.TableAdapter.Save(Users)
            FENSALIXDatabaseConnectInfoList.Clear()
            For Each Setting In {"Server=localhost", "Database=" & Name, "TrustedConnection=False", "login=vallador",
                                 "password=" & DBInfo.Password, "ProviderName=MySql.Data.MySqlClient"}
                For Each Logical In {"VallaDor", "CCCMessageStore"}
                    FENSALIXConfigLibrary.SetValue("Connection." & Logical & "." & Setting.Split("="c)(0), Setting.Substring(Setting.IndexOf("="c) + 1))
                Next
            Next
            FENSALIXConfigLibrary.SetValue("Connection.DefaultLogicalDatabase", "VallaDor")

            ' The example's own start (My.Application's Startup event), logging in as admin, then its main form.
            Answer(Sub() Assert.True(ExampleHostTests.StartExample()),
                   GetType(FENSALIXLoginForm), Sub(f)
                                                   Dim Login = DirectCast(f, FENSALIXLoginForm)
                                                   Login.txtUsername.Text = "admin"
                                                   Login.txtPassword.Text = "Secret1"
                                                   Login.btnOK.PerformClick()
                                               End Sub)
            Main = New BrivaBexExample.MainForm()
            Main.Show()
            ' A modal window left open two minutes (an error no test answered) would hang the run: it is closed and the
            ' test fails with its text (Pump).
            Dim Seen As New Dictionary(Of Form, Date)
            Dim Watch As New Timer With {.Interval = 1000}
            AddHandler Watch.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal AndAlso o.Visible).ToList()
                                           If Not Seen.ContainsKey(f) Then Seen(f) = Date.Now
                                           If Date.Now < Seen(f).AddMinutes(2) Then Continue For
                                           Unanswered &= f.Text & ": " & String.Join(" | ", FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True).Select(Function(c) c.Text).Where(Function(t) t <> "")) & vbLf
                                           f.Close()
                                       Next
                                   End Sub
            Watch.Start()
            Pump()
        End Sub
    End Class

    Public Sub New(Host As ScreensHost)
    End Sub

    ''' <summary>Runs Work while the user's part (Act) is done on the first shown form of FormType, a dialog Work waits on.</summary>
    Public Shared Sub Answer(Work As Action, FormType As Type, Act As Action(Of Form))
        Assert.Equal(0, ExampleHostTests.WithAnswers(Work, New ExampleHostTests.Answer(FormType, Act)))
    End Sub

    ''' <summary>The text of a modal window no test answered, closed by the host's watch.</summary>
    Public Shared Unanswered As String

    Public Shared Sub Pump(Optional Milliseconds As Integer = 300)
        Dim Until = Date.Now.AddMilliseconds(Milliseconds)
        While Date.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Dim Met = Unanswered
        Unanswered = Nothing
        Assert.True(Met Is Nothing, "A window no test answered was open two minutes: " & Met)
    End Sub

    ''' <summary>The Screens menu item of that caption, as the example names it.</summary>
    Public Shared Function MenuItem(Caption As String) As ToolStripItem
        Dim Screens = DirectCast(ScreensHost.Main.MainMenuStrip.Items("mnuScreens"), ToolStripMenuItem)
        Return Screens.DropDownItems("mnu" & Caption.Replace(" ", ""))
    End Function

    ''' <summary>Opens a screen from the menu (an MDI child of the main form) and gives it back once loaded.</summary>
    Public Shared Function OpenScreen(Of T As Form)(Caption As String) As T
        MenuItem(Caption).PerformClick()
        Pump()
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    Public Shared Function Grid(f As Control, Name As String) As FENSALIXWinDataGrid
        Return DirectCast(f.Controls.Find(Name, True).Single(), FENSALIXWinDataGrid)
    End Function

    Public Shared Function GridValues(g As FENSALIXWinDataGrid, Column As String) As List(Of String)
        g.WaitForDataToLoad()
        Return g.DataTable.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(Column))).ToList()
    End Function

    ''' <summary>A user's click on the grid's cell of that column in the row showing that value: the mouse over it, pressed and let go.</summary>
    Public Shared Sub Click(g As FENSALIXWinDataGrid, Column As String, Value As String)
        Dim Cells = g.DataGrid
        Dim Row = Cells.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(Column).Value) = Value)
        Dim Box = Cells.GetCellDisplayRectangle(Row.Cells(Column).ColumnIndex, Row.Index, False)
        Dim At As New Drawing.Point(Box.X + Box.Width \ 2, Box.Y + Box.Height \ 2)
        Cursor.Position = Cells.PointToScreen(At)
        Pump(100)
        For Each Raise In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(Raise, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Cells, {New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0)})
        Next
        Pump(100)
    End Sub

    ''' <summary>
    ''' The troubleshooter wizard lists the troubleshooting jobs; a click on one picks it, and Next (in view on the main
    ''' form) runs it and ends on its results.
    ''' </summary>
    <Fact>
    Public Sub Troubleshooter_RunsThePickedJobToItsResults()
        Dim Wizard As FENSALIXTroubleshooterWizard = Nothing
        Dim LastStep As Object = Nothing
        Answer(Sub() MenuItem("Troubleshooter").PerformClick(),
               GetType(FENSALIXTroubleshooterWizard), Sub(f)
                                                          Wizard = DirectCast(f, FENSALIXTroubleshooterWizard)
                                                          Dim Jobs = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(Wizard.CurrentStep).Single()
                                                          Assert.Contains("Task/Script Execution", GridValues(Jobs, "Troubleshooter"))
                                                          Click(Jobs, "Troubleshooter", "Task/Script Execution")
                                                          Dim NextButton = ExampleHostTests.Named(Wizard, "btnNext")
                                                          Dim Area = ScreensHost.Main.Controls.OfType(Of MdiClient)().Single()
                                                          Assert.True(Area.RectangleToScreen(Area.ClientRectangle).Contains(NextButton.RectangleToScreen(NextButton.ClientRectangle)), "Next in view")
                                                          DirectCast(NextButton, IButtonControl).PerformClick()
                                                          Wizard.NextStep()
                                                          Dim Until = Date.Now.AddSeconds(60)
                                                          While Not TypeOf Wizard.CurrentStep Is FENSALIXTroubleshooterWizard_ResultsStep AndAlso Date.Now < Until
                                                              Pump(100)
                                                          End While
                                                          LastStep = Wizard.CurrentStep
                                                          Wizard.Close()
                                                      End Sub)
        Assert.IsType(Of FENSALIXTroubleshooterWizard_ResultsStep)(LastStep)
        Assert.Equal("Task/Script Execution", Wizard.SelectedJob.JobName)
        Assert.NotNull(Wizard.JobResult)
    End Sub

    ''' <summary>
    ''' A help topic saved through the framework is listed by the help screen; opening it on the topic writes the topic's
    ''' page, with its text, where the screen's browser is pointed.
    ''' </summary>
    <Fact>
    Public Sub HelpTopics_ListsASavedTopicAndOpensItsPage()
        Dim Topics As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
        Dim Topic As CCC_HelpTopicRow = Topics.NewRowWithDefaults()
        Topic.HelpTopicID = Guid.NewGuid()
        Topic.Title = "Getting started"
        Topic.ContentText = "<p>Open a screen from the Screens menu.</p>"
        Topics.AddRow(Topic)
        Topics.TableAdapter.Save(Topics)

        Dim Help = OpenScreen(Of FENSALIXHelpTopicListForm)("Help Topics")
        Assert.Contains("Getting started", GridValues(Grid(Help, "grdHelpTopics"), "Title"))
        Help.HelpTopicToSelectByDefault = Topic.GetFileName()
        Pump()
        Dim Page As String = Topic.GetFilePath()
        Assert.True(File.Exists(Page), Page)
        Assert.Contains("Open a screen from the Screens menu.", File.ReadAllText(Page))
        Help.Close()
    End Sub

    ''' <summary>The login audit lists the fixture's login of admin.</summary>
    <Fact>
    Public Sub LoginAudit_ListsTheLogin()
        Dim Audit = OpenScreen(Of FENSALIXLoginAuditList)("Login Audit")
        Assert.Contains("admin", GridValues(Grid(Audit, "grdLoginAudit"), "UserName"))
        Audit.Close()
    End Sub

    ''' <summary>A team made in Teams (its ID and link kept) is listed on the Teams explorer's active tab, and only there of the two it cannot be on.</summary>
    <Fact>
    Public Sub TeamsExplorer_ListsAnActiveTeam()
        Dim Teams As FENSALIX_AzureADTeamsDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsDataTable)()
        Dim Team = Teams.NewRowWithDefaults()
        Team("AzureADTeamsID") = Guid.NewGuid()
        Team("TeamName") = "Year 7 Science"
        Team("ExternalAzureADTeamsID") = "19:team-1"
        Team("AzureADTeamsWebLink") = "https://teams.example/19:team-1"
        Team("AzureADSendingStatusID") = CInt(AzureADSendingStatus.None)
        Team("AzureADProcessingStatusID") = CInt(AzureADProcessingStatus.NoChange)
        Team("AzureADDataSourceID") = Teams.DataSourceID
        Team("ObjectRowPrimaryKeyValue") = Guid.NewGuid()
        Teams.AddRow(Team)
        Teams.TableAdapter.Save(Teams)

        Dim Explorer = OpenScreen(Of FENSALIXTeamsExplorer)("Teams Explorer")
        Assert.Contains("Year 7 Science", GridValues(Grid(Explorer, "grdActiveTeams"), "TeamName"))
        Assert.DoesNotContain("Year 7 Science", GridValues(Grid(Explorer, "grdExpiredTeams"), "TeamName"))
        Explorer.Close()
    End Sub

    ''' <summary>A file added as the file manager's add command adds it (stored in the database) is listed with its name.</summary>
    <Fact>
    Public Sub FileManager_ListsAnAddedFile()
        Dim Source As String = Path.Combine(Path.GetTempPath(), "brivabex-screens-notes.txt")
        File.WriteAllText(Source, "Minutes of the meeting")
        FENSALIXFileLibrary.AddFileToFileManager(Source, True, FileStorageType.DataBase, ScreensHost.Main)

        Dim Files = OpenScreen(Of FENSALIXFileManager)("File Manager")
        Assert.Contains("brivabex-screens-notes.txt", GridValues(Grid(Files, "grdFiles"), "OriginalFileName"))
        Files.Close()
    End Sub

    ''' <summary>User preferences: a preference changed and applied is kept and takes effect (sounds off).</summary>
    <Fact>
    Public Sub UserPreferences_AppliesAChangedPreference()
        BrivaBexLibrary.PlaySounds = True
        Answer(Sub() MenuItem("User Preferences").PerformClick(),
               GetType(FENSALIXUserPreferences), Sub(f)
                                                     DirectCast(f.Controls.Find("chkPlaySounds", True).Single(), CheckBox).Checked = False
                                                     DirectCast(f.Controls.Find("btnApply", True).Single(), Button).PerformClick()
                                                     f.Close()
                                                 End Sub)
        Assert.False(BrivaBexLibrary.PlaySounds)
    End Sub

    ''' <summary>The task manager lists the configured tasks and the script manager the scripts.</summary>
    <Fact>
    Public Sub TaskAndScriptManagers_ListTheConfiguredTaskAndScript()
        Dim Tasks = OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Assert.Contains("Tidy a new contact", GridValues(Grid(Tasks, "grdConfiguredTasks"), "Description"))
        Tasks.Close()
        Dim Scripts = OpenScreen(Of CCCScriptManagerList)("Script Manager")
        Assert.Contains("Surname in capitals", GridValues(Grid(Scripts, "grdScripts"), "ScriptName"))
        Scripts.Close()
    End Sub

    ''' <summary>The about box, as opened, shows the program's version, the logged on user, the databases it runs on (the one database and its message store) and their timeouts.</summary>
    <Fact>
    Public Sub AboutBox_ShowsTheVersionAndTheDatabase()
        Dim Shown As String = Nothing, Cells As String = Nothing
        Dim Rows As Integer
        Answer(Sub() MenuItem("About").PerformClick(),
               GetType(CCCbaseAboutBox), Sub(f)
                                             Shown = ExampleHostTests.ShownText()
                                             Assert.Equal("admin", ExampleHostTests.Named(f, "txtUserName").Text)
                                             Assert.Equal(CStr(EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataObjectFactory.DefaultTimeOutShort), ExampleHostTests.Named(f, "txtDBTimeout").Text)
                                             Dim Databases = DirectCast(f.Controls.Find("grdDBInfo", True).Single(), Janus.Windows.GridEX.GridEX)
                                             Rows = Databases.RowCount
                                             Cells = String.Join(" ", Databases.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) Convert.ToString(c.FormattedValue)))
                                             f.Close()
                                         End Sub)
        Assert.Contains("Version: " & FENSALIXVersionLibrary.GetVersionForAboutBox(), Shown)
        Assert.Equal(2, Rows)
        Assert.Contains("VallaDor (" & ScreensHost.Name & "), localhost", Cells)
    End Sub

    ''' <summary>The system settings screen lists the settings of the area picked ([All]: every setting in use).</summary>
    <Fact>
    Public Sub SystemSettings_ListsTheSettingsOfThePickedArea()
        Dim Settings = OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        DirectCast(Settings.Controls.Find("cmbSystemArea", True).Single(), Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value = Guid.Empty
        Pump()
        Assert.Contains("Record the audit trail", GridValues(Grid(Settings, "grdSystemSettings"), "Description"))
        Settings.Close()
    End Sub

    ''' <summary>The permissions screen lists the users and, on its groups tab, the permission groups (the one every user is in).</summary>
    <Fact>
    Public Sub Permissions_ListsUsersAndGroups()
        Dim Permissions = OpenScreen(Of CCCPermissionsList)("Permissions")
        Assert.Contains("admin", GridValues(Permissions.GridUsers, "UserName"))
        Permissions.tabPermissions.SelectedTab = Permissions.pgGroups
        Pump()
        Assert.Contains("All Users", GridValues(Permissions.GridGroups, "GroupName"))
        Permissions.Close()
    End Sub

    ''' <summary>
    ''' After a contact is saved, the audit list (opened as a record's audit panel opens it) lists the change, and its
    ''' details open on it, with no inconsistency flagged.
    ''' </summary>
    <Fact>
    Public Sub AuditList_ListsAChangeAndOpensItsDetails()
        ' The program's start sets its thread's culture; the dates the list filters on are written in it.
        FENSALIXThreadLibrary.SetCultureOfCurrentThread()
        Dim Contacts = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource(BrivaBexExample.MainForm.ExampleDataSourceName))
        Dim Contact As DataRow = Contacts.NewRowWithDefaults()
        Contact("LastName") = "Hopper"
        Contacts.Rows.Add(Contact)
        Contacts.TableAdapter.Save(Contacts)

        Dim Audit = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditList)(ScreensHost.Main)
        FENSALIXFormOpener.OpenFormMDI(Audit)
        Pump()
        Dim Trail = Audit.grdAuditList
        Dim Change = GridValues(Trail, "TableName").IndexOf(BrivaBexExample.MainForm.ExampleDataSourceName)
        Assert.True(Change >= 0)
        Trail.FindRow(Trail.DataTable.Rows(Change), True)
        Trail.ViewDetailsCommand.Execute(Trail)
        Pump()
        Dim Details = Application.OpenForms.OfType(Of FENSALIXAuditListDetails).Single()
        Assert.Equal(CInt(AuditTrailChangeType.Insert), Details.DataRow.ChangeType)
        Assert.False(Details.imgError.Visible)
        Details.Close()
        Audit.Close()
    End Sub

    ''' <summary>
    ''' On the audit list, the calendar moved to a day before the From date widens the dates around that day, and the API
    ''' log tab then lists a call made on that day.
    ''' </summary>
    <Fact>
    Public Sub AuditList_CalendarMovedBeforeTheDatesListsThatDaysApiCalls()
        FENSALIXThreadLibrary.SetCultureOfCurrentThread()
        Dim Day = FENSALIXDateTimeLibrary.Today.AddDays(-200)
        AdminScreenFaultTests.Exec("INSERT INTO _CCC_AuditTrail_API (AuditTrailAPIID, RequestDateTime, RequestURL, UserName) VALUES (4040, '" & Day.AddHours(10).ToString("yyyy-MM-dd HH:mm:ss") & "', '/api/v1/Students', 'admin')")
        Dim Audit = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditList)(ScreensHost.Main)
        Try
            FENSALIXFormOpener.OpenFormMDI(Audit)
            Pump()
            Assert.DoesNotContain("/api/v1/Students", GridValues(Audit.grdAuditAPIList, "RequestURL"))
            Dim Tabs = DirectCast(ExampleHostTests.Named(Audit, "tabDetails"), Janus.Windows.UI.Tab.UITab)
            Tabs.SelectedTab = Tabs.TabPages("pagAuditSchedule")
            Pump()
            DirectCast(ExampleHostTests.Named(Audit, "schAuditList"), FENSALIXSchedule).Schedule.Date = Day
            Pump()
            Tabs.SelectedTab = Tabs.TabPages("pagAuditTrialAPI")
            Pump()
            Assert.Contains("/api/v1/Students", GridValues(Audit.grdAuditAPIList, "RequestURL"))
        Finally
            Audit.Close()
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_AuditTrail_API WHERE AuditTrailAPIID = 4040")
        End Try
    End Sub

    ''' <summary>
    ''' The audit list's calendar shows a change made today, and the rows it loaded are left as they were read, with
    ''' nothing changed for a save to find.
    ''' </summary>
    <Fact>
    Public Sub AuditList_CalendarShowsTodaysChangeWithNothingChanged()
        FENSALIXThreadLibrary.SetCultureOfCurrentThread()
        AdminScreenFaultTests.Exec("INSERT INTO _CCC_AuditTrail (AuditTrailID, TableName, RowDescription, ChangeInfo, ModifiedBy, ModifiedOn) VALUES (4041, 'Contacts', 'Calendar check', 'Phone changed', 'admin', '" & FENSALIXDateTimeLibrary.Now.ToString("yyyy-MM-dd HH:mm:ss") & "')")
        Dim Audit = FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditList)(ScreensHost.Main)
        Try
            FENSALIXFormOpener.OpenFormMDI(Audit)
            Pump()
            Dim Tabs = DirectCast(ExampleHostTests.Named(Audit, "tabDetails"), Janus.Windows.UI.Tab.UITab)
            Tabs.SelectedTab = Tabs.TabPages("pagAuditSchedule")
            Pump()
            Dim Calendar = DirectCast(ExampleHostTests.Named(Audit, "schAuditList"), FENSALIXSchedule)
            Assert.Contains("Calendar check", Calendar.DataTable.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r("RowDescription"))))
            Assert.Null(Calendar.DataTable.GetChanges())
        Finally
            Audit.Close()
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_AuditTrail WHERE AuditTrailID = 4041")
        End Try
    End Sub

    ''' <summary>An e-mail queued through the framework is listed on the message explorer's e-mail queue, opened as the message sender opens it.</summary>
    <Fact>
    Public Sub MessageExplorer_ListsAQueuedEmail()
        FENSALIXBaseEmailClass.SendAdHocMail("ada@example.org", Nothing, Nothing, Nothing, "Term dates", "See the calendar.", Nothing, TextFormat.PlainTextFile, Nothing)
        Dim Explorer = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageExplorer)(ScreensHost.Main)
        Explorer.Initialise(ReportFormat.Email, "Term dates", FENSALIXDataViewDataSet.CreateDataView(FENSALIXObjectFactory.CreateObject(Of CCC_EmailDataTable)()))
        FENSALIXFormOpener.OpenFormMDI(Explorer)
        Pump()
        Assert.Contains("Term dates", GridValues(Grid(Explorer, "grdEmailQueue"), "Subject"))
        Explorer.Close()
    End Sub

End Class
