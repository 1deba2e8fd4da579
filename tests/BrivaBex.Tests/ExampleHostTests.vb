Imports System.IO
Imports System.Reflection
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor
Imports Microsoft.VisualBasic.ApplicationServices

' The framework keeps its connections, caches and forms per process: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The BrivaBex example started in the tests' process through its own start (My.Application's Startup), on a
''' database of this class's own name made by the framework's and the VallaDor example's upgrade scripts; a timer
''' answers the forms the start and the screens open, as a user would.
''' </summary>
Public Class ExampleHostTests
    Implements IClassFixture(Of ExampleHostTests.ExampleDatabase)

    ''' <summary>The database, made once for the class from nothing, with a user and a user whose password has expired.</summary>
    Public Class ExampleDatabase
        Implements IDisposable
        ' Named after the process, so runs in other worktrees don't meet it; dropped at the end.
        Public Shared ReadOnly Name As String = "brivabex_test_host_" & Process.GetCurrentProcess().Id
        Private ReadOnly DBInfo As FENSALIXDatabaseConnectInfo

        Public Sub Dispose() Implements IDisposable.Dispose
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
        End Sub

        Public Sub New()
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
            Dim Users As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
            Users.Rows.Add(Users.NewRow("admin", "Secret1"))
            Dim Expired = Users.NewRow("expired", "Old1")
            Expired.ForceChangePassword = True
            Users.Rows.Add(Expired)
            Users.TableAdapter.Save(Users)
            ' The example's start reads its connection from the settings: this database's.
            FENSALIXDatabaseConnectInfoList.Clear()
            For Each Setting In {"Server=localhost", "Database=" & Name, "TrustedConnection=False", "login=vallador",
                                 "password=" & DBInfo.Password, "ProviderName=MySql.Data.MySqlClient"}
                For Each Logical In {"VallaDor", "CCCMessageStore"}
                    FENSALIXConfigLibrary.SetValue("Connection." & Logical & "." & Setting.Split("="c)(0), Setting.Substring(Setting.IndexOf("="c) + 1))
                Next
            Next
            FENSALIXConfigLibrary.SetValue("Connection.DefaultLogicalDatabase", "VallaDor")
        End Sub
    End Class

    ''' <summary>One step of a user's part: when a form of this type is open, what is done on it.</summary>
    Public Class Answer
        Public FormType As Type
        Public Act As Action(Of Form)
        Public Sub New(FormType As Type, Act As Action(Of Form))
            Me.FormType = FormType
            Me.Act = Act
        End Sub
    End Class

    ''' <summary>Runs Work while a timer gives the answers in turn, each once a form of its type is open; returns those not given.</summary>
    Public Shared Function WithAnswers(Work As Action, ParamArray Answers As Answer()) As Integer
        Dim Pending As New Queue(Of Answer)(Answers)
        Dim Ticks As Integer = 0
        Dim Acting As Integer = 0
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Ticks += 1
                                   If Pending.Count = 0 OrElse Ticks > 150 Then t.Stop() : Return
                                   Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) Pending.Peek.FormType.IsInstanceOfType(o) AndAlso o.Visible)
                                   ' Given from a timer of its own, so this one keeps ticking while an answer waits in a modal form it opened.
                                   If f IsNot Nothing Then
                                       Dim Act = Pending.Dequeue().Act
                                       Dim Once As New Timer With {.Interval = 1}
                                       Acting += 1
                                       AddHandler Once.Tick, Sub()
                                                                 Once.Dispose()
                                                                 Act(f)
                                                                 Acting -= 1
                                                             End Sub
                                       Once.Start()
                                   End If
                               End Sub
            t.Start()
            Work()
            Dim Until = Date.Now.AddSeconds(20)
            While (Pending.Count > 0 OrElse Acting > 0) AndAlso Date.Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
        Return Pending.Count
    End Function

    ''' <summary>Every text the open forms show (labels, boxes, buttons), for what a message said.</summary>
    Public Shared Function ShownText() As String
        Dim Texts As New List(Of String)
        For Each f As Form In Application.OpenForms
            Texts.Add(f.Text)
            Texts.AddRange(FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True).Select(Function(c) c.Text))
        Next
        Return String.Join(vbLf, Texts)
    End Function

    ''' <summary>The form a file dialog shows (Mono's CommonDialog.DialogForm).</summary>
    Public Shared ReadOnly FileDialogForm As Type = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)

    ''' <summary>A file dialog's form answered: the file's path typed as its name, then its accept button.</summary>
    Public Shared Sub AnswerFileDialog(d As Form, FilePath As String)
        Dim Dialog = FileDialogForm.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = FilePath
        d.AcceptButton.PerformClick()
    End Sub

    ''' <summary>The control of that name on the form (its designer's field may be Friend).</summary>
    Public Shared Function Named(f As Control, Name As String) As Control
        Return f.Controls.Find(Name, True).Single()
    End Function

    ''' <summary>The example's own start (My.Application's Startup event) in this process; False when it cancelled the start.</summary>
    Public Shared Function StartExample() As Boolean
        Dim AppType As Type = GetType(BrivaBexExample.MainForm).Assembly.GetType("BrivaBexExample.My.MyApplication")
        Dim App = CType(Activator.CreateInstance(AppType, True), WindowsFormsApplicationBase)
        Dim e As New StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {}))
        GetType(WindowsFormsApplicationBase).GetMethod("OnStartup", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(App, {e})
        Return Not e.Cancel
    End Function

    Private Shared Sub LogOn(UserName As String, Password As String, f As Form)
        Dim Login = DirectCast(f, FENSALIXLoginForm)
        Login.txtUsername.Text = UserName
        Login.txtPassword.Text = Password
        Login.btnOK.PerformClick()
    End Sub

    Public Sub New(Db As ExampleDatabase)
    End Sub

    ''' <summary>
    ''' The start runs pre-login on the database, then shows the login form (application logon, as the system settings
    ''' give it): a wrong password is refused with the framework's message and the form stays; the right one logs in.
    ''' </summary>
    <Fact>
    Public Sub Start_LoginFormRefusesAWrongPasswordThenLogsIn()
        Dim Refusal As String = Nothing
        Dim Started As Boolean
        Assert.Equal(0, WithAnswers(Sub() Started = StartExample(),
            New Answer(GetType(FENSALIXLoginForm), Sub(f) LogOn("admin", "wrong", f)),
            New Answer(GetType(FENSALIXLoginForm), Sub(f)
                                                       Refusal = ShownText()
                                                       LogOn("admin", "Secret1", f)
                                                   End Sub)))
        Assert.True(Started)
        Assert.Contains("Invalid Logon", Refusal)
        Assert.Equal("admin", CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
    End Sub

    ''' <summary>
    ''' A user whose password has expired gives the right old password, is asked for a new one, and is logged in; the
    ''' new password is the one kept.
    ''' </summary>
    <Fact>
    Public Sub Start_ExpiredPasswordIsChangedAtLogin()
        Dim Changed As String = Nothing
        Assert.Equal(0, WithAnswers(Sub() Assert.True(StartExample()),
            New Answer(GetType(FENSALIXLoginForm), Sub(f) LogOn("expired", "Old1", f)),
            New Answer(GetType(FENSALIXChangePasswordForm), Sub(f)
                                                                Named(f, "txtNewPassword").Text = "New2"
                                                                Named(f, "txtNewPasswordConfirm").Text = "New2"
                                                                DirectCast(Named(f, "btnOK"), Button).PerformClick()
                                                            End Sub),
            New Answer(GetType(FENSALIXCustomDialogMessage), Sub(f)
                                                                 Changed = ShownText()
                                                                 DirectCast(Named(f, "btn1"), Button).PerformClick()
                                                             End Sub)))
        Assert.Contains("Successfully changed password", Changed)
        Assert.Equal("expired", CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
        Assert.True(CCCAuthenticationLibrary.IsUserValidReasons("expired", "New2", False, False).IsAllValid)
        Assert.False(CCCAuthenticationLibrary.IsUserValidReasons("expired", "Old1", False, False).IsAllValid)
    End Sub

    ''' <summary>
    ''' Logged in, the main form's Screens menu opens the grid of the example's own data source (Contacts), whose
    ''' definition comes from the database: it shows the table's rows, and its delete command deletes one.
    ''' </summary>
    <Fact>
    Public Sub ContactsGrid_ShowsTheDataSourcesRowsAndDeletesOne()
        FENSALIXEnvironmentLibrary.IsRunningInUnitTests = True
        Assert.Equal(0, WithAnswers(Sub() Assert.True(StartExample()),
            New Answer(GetType(FENSALIXLoginForm), Sub(f) LogOn("admin", "Secret1", f))))
        Using Main As New BrivaBexExample.MainForm()
            Main.Show()
            Application.DoEvents()
            DirectCast(DirectCast(Main.MainMenuStrip.Items("mnuScreens"), ToolStripMenuItem).DropDownItems("mnuContacts"), ToolStripMenuItem).PerformClick()
            Application.DoEvents()
            Dim List = Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceListAndDetailsForm).Single()
            Dim Grid = List.grdList
            Grid.WaitForDataToLoad()
            Assert.Equal({"Berners-Lee", "Hopper", "Lovelace", "Turing"}, Grid.DataTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("LastName"))).OrderBy(Function(s) s).ToArray())
            ' Its delete command, confirmed, deletes the selected row from the database.
            Grid.FindRow(Grid.DataTable.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("LastName")) = "Turing"), True)
            Assert.Equal(0, WithAnswers(Sub() Grid.DeleteCommand.Execute(Grid),
                New Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = "Confirm &Delete").PerformClick())))
            Assert.Equal(3L, Convert.ToInt64(CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT COUNT(*) FROM Contacts", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows(0)(0)))
        End Using
    End Sub

    ''' <summary>
    ''' The Contacts grid's new command opens the details form, and a contact typed into its fields and confirmed is
    ''' saved to the database; its details command opens the selected row's details form.
    ''' </summary>
    <Fact>
    Public Sub ContactsGrid_NewSavesATypedContactAndDetailsOpensTheSelectedRow()
        FENSALIXEnvironmentLibrary.IsRunningInUnitTests = True
        Assert.Equal(0, WithAnswers(Sub() Assert.True(StartExample()),
            New Answer(GetType(FENSALIXLoginForm), Sub(f) LogOn("admin", "Secret1", f))))
        Using Main As New BrivaBexExample.MainForm()
            Main.Show()
            Application.DoEvents()
            DirectCast(DirectCast(Main.MainMenuStrip.Items("mnuScreens"), ToolStripMenuItem).DropDownItems("mnuContacts"), ToolStripMenuItem).PerformClick()
            Application.DoEvents()
            Dim Grid = Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceListAndDetailsForm).Last().grdList
            Grid.WaitForDataToLoad()
            Dim Fields = Function(f As Form) FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True).Where(Function(c) c.DataBindings("Value") IsNot Nothing).ToDictionary(Function(c) c.DataBindings("Value").BindingMemberInfo.BindingField)
            Assert.Equal(0, WithAnswers(Sub() Grid.NewRecordCommand.Execute(Grid),
                New Answer(GetType(FENSALIXGenericMaintenanceDetailsForm), Sub(f)
                                                                             For Each Typed In {"FirstName=Margaret", "LastName=Hamilton", "City=Boston"}
                                                                                 Dim c = Fields(f)(Typed.Split("="c)(0))
                                                                                 CallByName(c, "Value", CallType.Set, Typed.Split("="c)(1))
                                                                                 c.DataBindings("Value").WriteValue()
                                                                             Next
                                                                             DirectCast(f, CCCbaseDetailsForm).OKCommand.Execute(f)
                                                                         End Sub)))
            Assert.Equal("Boston", CStr(CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT City FROM Contacts WHERE LastName='Hamilton'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows(0)(0)))
            ' Taken out again, so the class's other test sees the rows the scripts made.
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM Contacts WHERE LastName='Hamilton'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
            ' The details command opens the selected row's form.
            Dim Shown As String = Nothing
            Grid.FindRow(Grid.DataTable.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("LastName")) = "Hopper"), True)
            Assert.Equal(0, WithAnswers(Sub() Grid.ViewDetailsCommand.Execute(Grid),
                New Answer(GetType(FENSALIXGenericMaintenanceDetailsForm), Sub(f)
                                                                             Shown = CStr(CallByName(Fields(f)("LastName"), "Value", CallType.Get))
                                                                             f.Close()
                                                                         End Sub)))
            Assert.Equal("Hopper", Shown)
        End Using
    End Sub

End Class
