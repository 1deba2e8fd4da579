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
        Public Const Name As String = "brivabex_test_host"

        Public Sub New()
            Dim DBInfo As New FENSALIXDatabaseConnectInfo(Name, "localhost", Name, False, "vallador", FENSALIXLoginEncryptionLibrary.PerformEncrypt("vallador"))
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
                FENSALIXConfigLibrary.SetValue("Connection.VallaDor." & Setting.Split("="c)(0), Setting.Substring(Setting.IndexOf("="c) + 1))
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
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Ticks += 1
                                   If Pending.Count = 0 OrElse Ticks > 150 Then t.Stop() : Return
                                   Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) Pending.Peek.FormType.IsInstanceOfType(o) AndAlso o.Visible)
                                   If f IsNot Nothing Then
                                       t.Stop()
                                       Pending.Dequeue().Act(f)
                                       t.Start()
                                   End If
                               End Sub
            t.Start()
            Work()
            Dim Until = Date.Now.AddSeconds(20)
            While Pending.Count > 0 AndAlso Date.Now < Until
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

End Class
