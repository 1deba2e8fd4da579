Imports EvlaVan.TorreNo
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports Microsoft.Win32
Imports Microsoft.SqlServer.Management.Smo
Imports TorreNoExample

' The engine keeps the folder the install runs from, and the stand-ins' folders, for the whole process: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The TorreNo example (002_EvlaVanTorreNo/example): its .install run one component at a time on the stand-ins, with
''' its silent answers, and its wizard steps' controls.
''' </summary>
Friend Module Example

    Public ReadOnly Property ExampleDir As String = Path.Combine(RepoRoot(), "002_EvlaVanTorreNo", "example")

    Private m_Ready As Boolean

    ''' <summary>
    ''' The stand-ins' state in fresh folders for this test run, and the cmd stand-in (msiexec, SC) first on PATH.
    ''' </summary>
    Public Function StandIn(ByVal Name As String) As String
        If Not m_Ready Then
            IISHome()
            For Each var As String In New String() {"SQLSERVER_STANDIN_HOME", "WINSVC_STANDIN_HOME"}
                Environment.SetEnvironmentVariable(var, NewFolder(var))
            Next
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & NewFolder("eventlog"))
            Environment.SetEnvironmentVariable("PATH", BaseDirectory & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
            m_Ready = True
        End If
        Return Environment.GetEnvironmentVariable(Name)
    End Function

    Public Function Recorded(ByVal Name As String) As String
        Dim file As String = Path.Combine(StandIn(Name), "calls.log")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>
    ''' Example.install with the silent answers, its folders fresh, and only the given components active.
    ''' </summary>
    Public Function ExampleInstall(ByVal ParamArray Components As String()) As Install
        StandIn("PATH")
        InstallTaskFactory.AddTasksFromAssembly(GetType(Install).Assembly)
        Dim install As New Install
        install.InitialiseInstall(Path.Combine(ExampleDir, "Example.install"))
        Dim answers As New XmlDocument
        answers.Load(Path.Combine(ExampleDir, "silent", "Example.install.vars"))
        For Each var As XmlElement In answers.SelectNodes("//var")
            install.Vars.SetVar(var.GetAttribute("name"), var.GetAttribute("value").Replace("/tmp/torreno-example", ""))
        Next
        Dim root As String = NewFolder("example")
        For Each var As String In New String() {"$InstallPath", "$WebPath", "$DBDataPath", "$BackupPath"}
            install.Vars.SetVar(var, root & install.Vars(var))
        Next
        install.Vars.SetVar("$DatabaseName", "Example" & Path.GetFileName(root).Replace("-", ""))
        install.Vars.RootDir = ExampleDir
        install.Vars.Server = New Server("localhost")
        For Each component As String In New String() {"Files", "Web", "DB", "Service"}
            install.SetComponentActive(component, Array.IndexOf(Components, component) >= 0)
        Next
        Return install
    End Function

    Public Function InFolder(ByVal Install As Install, ByVal Var As String, ByVal ParamArray Names As String()) As String
        Return Path.Combine(Install.Vars(Var), Path.Combine(Names))
    End Function

    Public Function Setting(ByVal Config As String, ByVal Key As String) As String
        Dim doc As New XmlDocument
        doc.Load(Config)
        Dim node As XmlNode = doc.SelectSingleNode("//appSettings/*[@key='" & Key & "']/@value")
        Return If(node Is Nothing, Nothing, node.Value)
    End Function

    Public Function Rules(ByVal [Step] As baseSetupWizardStep) As FENSALIXBrokenRulesList
        Dim list As New FENSALIXBrokenRulesList
        [Step].ValidateControls([Step].Controls, list)
        Return list
    End Function

    ''' <summary>
    ''' A step of the example's wizard, shown on its wizard form over the given install, its controls loaded from the
    ''' install's variables as on arriving at it.
    ''' </summary>
    Public Function Shown(Of T As {baseSetupWizardStep, New})(ByVal Install As Install, ByRef Wizard As WizardOver) As T
        Dim presentation As New AnsweringMessagePresentation
        CCCbaseSharedReplaceableLibrary(Of FENSALIXMessagePresentation).SetInstance(presentation)
        Wizard = New WizardOver(Install)
        Dim s As New T
        Wizard.AddWizardStep(s)
        Wizard.Show()
        Assert.True(s Is Wizard.CurrentStep, String.Join(Environment.NewLine, presentation.Messages))
        Return s
    End Function

    Public Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return DirectCast(Parent.Controls.Find(Name, True)(0), T)
    End Function

End Module

Public Class ExampleTests

    ' The file tasks: the payload copied, a file written from the variables, the readme renamed, the old file and the
    ' scripts folder deleted, the post-install command run, the event log source made.
    <Fact>
    Public Sub FileTasks_CopyWriteRenameDelete_RunCommand_EventSource()
        Dim install As Install = ExampleInstall("Files")

        install.Execute()

        Assert.Equal("Example College (Enterprise edition)", File.ReadAllText(InFolder(install, "$InstallPath", "Customer.txt")))
        Assert.True(File.Exists(InFolder(install, "$InstallPath", "ReadMe-1.0.0.0.txt")))
        Assert.False(File.Exists(InFolder(install, "$InstallPath", "Readme.txt")))
        Assert.False(File.Exists(InFolder(install, "$InstallPath", "Old.txt")))
        Assert.False(Directory.Exists(InFolder(install, "$InstallPath", "Scripts")))
        Assert.True(File.Exists(InFolder(install, "$InstallPath", "Web", "web.config")))
        Assert.Equal("Example College", File.ReadAllText(InFolder(install, "$InstallPath", "Process.txt")).Trim())
        Assert.True(EventLog.SourceExists("TorreNoExample"))
    End Sub

    ' A task's condition leaves it out when it is not True; a condition naming a variable that is not set stops the
    ' install before any task has run.
    <Fact>
    Public Sub Conditions_LeaveTasksOut_UnknownVariableStopsBeforeAnyTask()
        Dim install As Install = ExampleInstall("Files")
        install.Vars.SetVar("$KeepOldFiles", "True")
        install.Execute()
        Assert.True(File.Exists(InFolder(install, "$InstallPath", "Old.txt")))

        Dim unset As Install = ExampleInstall("Files")
        unset.Vars.Remove("$RegisterFileType")
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() unset.Execute())
        Assert.Contains("Could not find install variable '$RegisterFileType'", ex.Message)
        Assert.False(Directory.Exists(unset.Vars("$InstallPath")))
    End Sub

    ' A command that exits non-zero fails its task and ends the install there.
    <Fact>
    Public Sub StartProcess_NonZeroExit_FailsTheInstall()
        Dim install As Install = ExampleInstall("Files")
        install.Vars.SetVar("$ProcessExitCode", "3")

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() install.Execute())

        Assert.Contains("Error executing /bin/sh -c ""echo Example College", ex.Message)
        Assert.True(File.Exists(InFolder(install, "$InstallPath", "Process.txt")))
    End Sub

    ' The file type is registered in Mono's registry; the shell's notification (shell32) can't be had here, so the
    ' task then fails.
    <Fact>
    Public Sub RegisterFileType_WritesTheRegistry_ShellNotificationFails()
        Dim install As Install = ExampleInstall("Files")
        install.Vars.SetVar("$RegisterFileType", "True")

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() install.Execute())

        Assert.Contains("shell32", ex.Message)
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(".tne")
            Assert.Equal("TorreNoExample.Document", key.GetValue(""))
        End Using
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey("TorreNoExample.Document\Shell\Open\Command")
            Assert.Equal("""" & InFolder(install, "$InstallPath", "TorreNoExample.exe") & """ ""%1""", key.GetValue(""))
        End Using
    End Sub

    ' The web.config tasks: the old edition read into a variable, the new web.config merged with the existing
    ' settings, a setting updated and one removed, the authentication mode set; the database configuration written
    ' from the SQL login variables, then a key changed and one added.
    <Fact>
    Public Sub WebConfigTasks_ReadMergeUpdateRemove_AuthMode_DBConfig()
        Dim install As Install = ExampleInstall("Web")
        install.Vars.SetVar("$WebUseWinAuth", "False")
        install.Vars.SetVar("$SQLAdminUseWinAuth", "False")
        install.Vars.SetVar("$SQLAdminLogin", "installer")

        install.Execute()

        Dim webConfig As String = InFolder(install, "$WebPath", "web.config")
        Assert.Equal("Standard", install.Vars("$PreviousEdition"))
        Assert.Equal("Enterprise", Setting(webConfig, "Edition"))
        Assert.Null(Setting(webConfig, "Obsolete"))
        Assert.False(File.Exists(webConfig & ".template"))
        Assert.Contains("<authentication mode=""Forms"" />", File.ReadAllText(webConfig))
        Assert.Contains("targetFramework=""4.8""", File.ReadAllText(webConfig))
        Dim dbConfig As String = InFolder(install, "$WebPath", "dbConfig.xml")
        Dim db As String = install.Vars("$DatabaseName")
        Assert.Equal("False", Setting(dbConfig, "Connection." & db & ".TrustedConnection"))
        Assert.Equal("installer", Setting(dbConfig, "Connection." & db & ".Login"))
        Assert.Equal("90", Setting(dbConfig, "Connection.DefaultTimeout"))
        Assert.Equal("localhost", Setting(dbConfig, "ReportServer"))
    End Sub

    ' The IIS tasks: the site stopped and started again around the changes, the application made, anonymous
    ' authentication on and Windows authentication off for it in applicationHost.config.
    <Fact>
    Public Sub IISTasks_StopStartSite_AnonymousAuthentication()
        Dim install As Install = ExampleInstall("Web")

        install.Execute()

        Dim calls As String = Recorded("IIS_STANDIN_HOME")
        Assert.True(calls.LastIndexOf("W3SVC/1 stop()") < calls.LastIndexOf("W3SVC/1/Root/TorreNoExample AppCreate"))
        Assert.True(calls.LastIndexOf("W3SVC/1/Root/TorreNoExample AppCreate") < calls.LastIndexOf("W3SVC/1 start()"))
        Dim host As New XmlDocument
        host.Load(Path.Combine(StandIn("IIS_STANDIN_HOME"), "applicationHost.config"))
        Dim location As XmlNode = host.SelectSingleNode("//location[@path='Default Web Site/TorreNoExample']")
        Assert.Equal("Allow", location.Attributes("overrideMode").Value)
        Assert.Equal("true", location.SelectSingleNode(".//anonymousAuthentication/@enabled").Value)
        Assert.Equal("false", location.SelectSingleNode(".//windowsAuthentication/@enabled").Value)
    End Sub

    ' The database tasks through SMO: the database made, the scripts run in name order with the variables put in,
    ' the backup written, the shrink asked for; the requirements pass before and warn after.
    <Fact>
    Public Sub DatabaseTasks_CreateRunScriptsBackupShrink_Requirements()
        Dim install As Install = ExampleInstall("DB")
        install.Vars.SetVar("$PreviousEdition", "Standard")
        Dim db As String = install.Vars("$DatabaseName")
        Assert.True(install.CheckRequirements("DB").IsAllValid)

        install.Execute()

        Dim calls As String = Recorded("SQLSERVER_STANDIN_HOME")
        Assert.Contains("localhost: create database " & db, calls)
        Assert.True(calls.IndexOf("/" & db & ": CREATE TABLE Settings") < calls.IndexOf("/" & db & ": INSERT INTO Settings"))
        Assert.Contains("('Customer', 'Example College'), ('Edition', 'Enterprise'), ('PreviousEdition', 'Standard')", calls)
        Assert.Contains("localhost: shrink database " & db & " to 10% free", calls)
        Assert.Contains("name=""" & db & """", File.ReadAllText(InFolder(install, "$BackupPath", db & "ForInstaller.bak")))
        Dim rules As FENSALIXBrokenRulesList = install.CheckRequirements("DB")
        Assert.True(rules.IsAllValidAllowWarnings)
        Assert.Contains("The database " & db & " already exists on this server. It will be kept.", rules.GetBrokenRulesText())
    End Sub

    ' Requirements: a server older than the minimum is refused, a missing file is refused, and an inactive
    ' component's requirements are not checked.
    <Fact>
    Public Sub Requirements_OldServerAndMissingFileRefused_InactiveComponentSkipped()
        Dim file As String = Path.Combine(NewFolder("requirements"), "Example.install")
        IO.File.WriteAllText(file, IO.File.ReadAllText(Path.Combine(ExampleDir, "Example.install")).Replace("minversion=""13.0""", "minversion=""16.0"""))
        Dim install As New Install
        install.InitialiseInstall(file)
        install.Vars.RootDir = NewFolder("empty")
        Directory.CreateDirectory(Path.Combine(install.Vars.RootDir, "Payload"))
        install.Vars.SetVar("$DatabaseName", "Nowhere")
        install.Vars.Server = New Server("localhost")

        Assert.Contains("SQL Server version 16.0 or higher is required", install.CheckRequirements("DB").GetBrokenRulesText())
        Assert.Contains("Cannot find existing Readme.txt file", install.CheckRequirements("Files").GetBrokenRulesText())
        install.SetComponentActive("DB", False)
        Assert.DoesNotContain("SQL Server", install.CheckRequirements("").GetBrokenRulesText())
    End Sub

    ' The worker service and launcher tasks: installed through msiexec, the service registered (SC CREATE) once the
    ' package shows as installed, and started; installed again, the running service is stopped, its package removed
    ' by product code, the service removed and registered again, and started again as it was running; the launcher's
    ' old package is removed before the new one goes in.
    <Fact>
    Public Sub WorkerServiceAndLauncherTasks_InstallStart_ThenReinstall()
        Dim first As Install = ExampleInstall("Service")
        first.Execute()
        Dim service As New System.ServiceProcess.ServiceController("TorreNoExample Worker")
        Assert.Equal(System.ServiceProcess.ServiceControllerStatus.Running, service.Status)
        Dim calls As String = Recorded("WINSVC_STANDIN_HOME")
        Assert.Contains("TorreNoExample Worker.msi /q /le " & DeploymentLibrary.InstallLogLocation & " TARGETDIR=" & InFolder(first, "$InstallPath", "Worker") & " SERVICEUSERNAME= SERVICEPASSWORD=", calls)
        Assert.Contains("cmd /c SC CREATE TorreNoExample Worker start= auto binPath= " & InFolder(first, "$InstallPath", "Worker", "Worker.exe"), calls)
        Assert.DoesNotContain("msiexec /x", calls)

        Dim second As Install = ExampleInstall("Service")
        second.Execute()

        calls = Recorded("WINSVC_STANDIN_HOME").Substring(calls.Length)
        Dim order As String() = {"TorreNoExample Worker -> Stopped", "cmd /c msiexec /x{", "cmd /c SC DELETE TorreNoExample Worker", "cmd /c SC CREATE TorreNoExample Worker", "TorreNoExample Worker -> Running", "cmd /c msiexec /x{", "TorreNoExample Launcher.msi"}
        Dim at As Integer = 0
        For Each entry As String In order
            at = calls.IndexOf(entry, at)
            Assert.True(at >= 0, entry & " missing or out of order in" & Environment.NewLine & calls)
        Next
        Assert.Equal("True", second.Vars("$torrenoexampleworkerwasrunning"))
        Assert.Equal(System.ServiceProcess.ServiceControllerStatus.Running, service.Status)
    End Sub

    ' A worker service run under its own account needs the account's name.
    <Fact>
    Public Sub WorkerService_OwnAccountWithoutName_Refused()
        Dim install As Install = ExampleInstall("Service")
        install.Vars.SetVar("$UseLocalSystem", "False")

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() install.Execute())

        Assert.Contains("ServiceUserName", ex.Message)
    End Sub

    ' The example run silently with a failing task: exit code 99 and the task's error in the event log.
    <Fact>
    Public Sub Silent_FailingTask_Exits99_ErrorInEventLog()
        Dim answers As String = NewFolder("failing")
        Dim root As String = NewFolder("example")
        IO.File.WriteAllText(Path.Combine(answers, "Example.install.vars"), IO.File.ReadAllText(Path.Combine(ExampleDir, "failing", "Example.install.vars")).Replace("/tmp/torreno-example", root))
        StandIn("PATH")
        Dim program As String = Path.Combine(ExampleDir, "bin", New DirectoryInfo(BaseDirectory).Parent.Name, "net48")

        Assert.Equal(99, Run("mono", "TorreNoExample.exe """ & Path.Combine(answers, "Example.install.vars") & """ /silent", program))

        Dim log As String = String.Join("", Directory.GetFiles(StandIn("MONO_EVENTLOG_TYPE").Substring(6), "*.log", SearchOption.AllDirectories).Select(Function(f) IO.File.ReadAllText(f)))
        Assert.Contains("Silent Upgrade: TorreNoExample failed to upgrade to version '1.0.0.0' with error", log)
        Assert.Contains("Error executing /bin/sh", log)
        Assert.True(IO.File.Exists(Path.Combine(root, "App", "Customer.txt")))
    End Sub

    ' The options step: a blank customer name or edition is refused; the check box, the radio buttons and the text
    ' and combo boxes write their variables, and the install uses them.
    <Fact>
    Public Sub OptionControls_RefuseBlanks_WriteVarsTheInstallUses()
        Dim install As Install = ExampleInstall("Files")
        install.Vars.Remove("$CustomerName")
        install.Vars.Remove("$Edition")
        Dim wizard As WizardOver = Nothing
        Dim options As stepOptions = Shown(Of stepOptions)(install, wizard)
        Using wizard
            Dim text As String = Rules(options).GetBrokenRulesText()
            Assert.Contains("'Customer name' cannot be blank", text)
            Assert.Contains("'Edition' cannot be blank", text)
            Assert.Equal("Keep the files TorreNoExample no longer uses", options.chkKeepOldFiles.Text)

            options.txtCustomer.Text = "Riverside College"
            options.cboEdition.SelectedValue = "Standard"
            options.chkKeepOldFiles.Checked = True
            options.optKeepSize.Checked = True
            Assert.True(Rules(options).IsAllValid)
            options.UpdateVars(options.Controls)
        End Using

        Assert.Equal("False", install.Vars("$ShrinkDatabase"))
        Assert.Equal("True", install.Vars("$KeepDatabaseSize"))
        install.Execute()
        Assert.Equal("Riverside College (Standard edition)", File.ReadAllText(InFolder(install, "$InstallPath", "Customer.txt")))
        Assert.True(File.Exists(InFolder(install, "$InstallPath", "Old.txt")))
    End Sub

    ' The web step: the site list comes from IIS, a blank web folder is refused, a new one is made and warned about,
    ' and the site, folder and application name are written for the install.
    <Fact>
    Public Sub WebControls_SitesFromIIS_BlankFolderRefused_VarsWritten()
        Dim install As Install = ExampleInstall("Web")
        install.Vars.Remove("$WebPath")
        install.Vars.Remove("$WebSiteID")
        Dim wizard As WizardOver = Nothing
        Dim web As stepWeb = Shown(Of stepWeb)(install, wizard)
        Using wizard
            Dim folder As Control = Find(Of Control)(web, "txtPath")
            Assert.Equal("/tmp/torreno-example/Web", folder.Text)
            folder.Text = ""
            Assert.Contains("cannot be blank", Rules(web).GetBrokenRulesText())
            Dim webPath As String = Path.Combine(NewFolder("web"), "Site")
            folder.Text = webPath
            Dim warned As FENSALIXBrokenRulesList = Rules(web)
            Assert.True(warned.IsAllValidAllowWarnings)
            Assert.Contains("will be DELETED", warned.GetBrokenRulesText())
            Assert.True(Directory.Exists(webPath))
            web.UpdateVars(web.Controls)
            Assert.Equal(webPath, install.Vars("$WebPath"))
        End Using
        Assert.Equal("1", install.Vars("$WebSiteID"))
        Assert.Equal("TorreNoExample", install.Vars("$WebAppName"))
        Assert.Equal("False", install.Vars("$WebUseWinAuth"))
    End Sub

    ' The database step: the server controls refuse a blank server and a SQL login without a name or password,
    ' connect, and write the servers, logins and the install's server; leaving the step checks the DB component's
    ' requirements against it.
    <Fact>
    Public Sub ServerControls_RefuseBlanks_WriteServerVars_CheckRequirements()
        Dim install As Install = ExampleInstall("DB")
        DeploymentLibrary.LoadLocalSQLInstances()
        Dim wizard As WizardOver = Nothing
        Dim database As stepDatabase = Shown(Of stepDatabase)(install, wizard)
        Using wizard
            Dim server As Control = Find(Of Control)(database.ctlServer, "txtServer")
            server.Text = ""
            Find(Of Janus.Windows.EditControls.UIComboBox)(database.ctlReportServer, "cboUseWindowsAuthentication").SelectedValue = "False"
            Dim text As String = Rules(database).GetBrokenRulesText()
            Assert.Contains("Server is required", text)
            Assert.Contains("Login is required", text)
            Assert.Contains("Password is required", text)

            server.Text = "localhost"
            Find(Of Janus.Windows.EditControls.UIComboBox)(database.ctlReportServer, "cboServerName").SelectedValue = Environment.MachineName
            Find(Of Control)(database.ctlReportServer, "txtLogin").Text = "reporter"
            Find(Of Control)(database.ctlReportServer, "txtPassword").Text = "secret"
            Assert.Equal("", Rules(database).GetBrokenRulesText())
            database.UpdateVars(database.Controls)
        End Using

        Assert.Equal(Environment.MachineName, install.Vars("$ReportHost"))
        Assert.Equal("reporter", install.Vars("$ReportLogin"))
        Assert.Equal("secret", FENSALIXLoginDecryptionLibrary.PerformDecrypt(install.Vars("$ReportPassword")))
        Assert.Equal("localhost", install.Vars("$SQLServer"))
        Assert.Equal("localhost", install.Vars.Server.Name)
        Assert.Equal(install.Vars("$DatabaseName"), install.Vars.MainDBInfo.PhysicalDatabaseName)
        Assert.True(install.CheckRequirements("DB").IsAllValid)
    End Sub

    ' The service step: its own account needs a name; unticked, the component's tasks are left out and its account
    ' details are neither checked nor written.
    <Fact>
    Public Sub ServiceControls_AccountNeedsName_UntickedComponentLeftOut()
        Dim install As Install = ExampleInstall("Service")
        Dim wizard As WizardOver = Nothing
        Dim service As stepService = Shown(Of stepService)(install, wizard)
        Using wizard
            Assert.Equal("Install the worker service and launcher", Find(Of Control)(service.chkService, "chkComponent").Text)
            Find(Of Janus.Windows.EditControls.UIRadioButton)(service.ctlAccount, "optUser").Checked = True
            Assert.Contains("'Username' cannot be blank", Rules(service).GetBrokenRulesText())
            Find(Of Control)(service.ctlAccount, "txtUserName").Text = "svc-example"
            Find(Of Control)(service.ctlAccount, "txtPassword").Text = "secret"
            Assert.True(Rules(service).IsAllValidAllowWarnings)
            service.UpdateVars(service.Controls)
            Assert.Equal("svc-example", install.Vars("$ServiceUsername"))
            Assert.Equal("False", install.Vars("$UseLocalSystem"))
            Assert.True(install.IsComponentActive("Service"))

            service.chkService.Checked = False
            install.Vars.SetVar("$ServiceUsername", "")
            Assert.True(Rules(service).IsAllValid)
            service.UpdateVars(service.Controls)
        End Using
        Assert.False(install.IsComponentActive("Service"))
        Assert.Equal("", install.Vars("$ServiceUsername"))
    End Sub

    ' The wizard: the licence agreement holds it until its box is ticked; then each step is left forward (the web
    ' folder's notice answered with "Ignore Warnings"), the install runs on the perform update step with what the
    ' steps wrote, and the wizard ends on its finish step.
    <Fact>
    Public Sub Wizard_LicenceRefusedUntilAgreed_StepsThroughInstallToFinish()
        Dim presentation As New AnsweringMessagePresentation With {.Answer = False}
        CCCbaseSharedReplaceableLibrary(Of FENSALIXMessagePresentation).SetInstance(presentation)
        DeploymentLibrary.LicenceAgreementURL = Path.Combine(ExampleDir, "Licence.txt")
        DeploymentLibrary.LoadLocalSQLInstances()
        Dim install As Install = ExampleInstall("Files", "Web", "DB", "Service")
        Using wizard As New WizardOver(install)
            Dim licence As basestepLicenceAgreement = FENSALIXObjectFactory.CreateObject(Of basestepLicenceAgreement)()
            Dim options As New stepOptions
            Dim database As New stepDatabase
            For Each s As baseSetupWizardStep In New baseSetupWizardStep() {licence, options, New stepWeb, database, New stepService, FENSALIXObjectFactory.CreateObject(Of basestepPerformUpdate)(), FENSALIXObjectFactory.CreateObject(Of basestepFinish)()}
                wizard.AddWizardStep(s)
            Next
            wizard.Show()
            Assert.Same(licence, wizard.CurrentStep)

            wizard.NextStep()
            Assert.Same(licence, wizard.CurrentStep)
            Assert.Contains("before you can continue with this setup", String.Join("", presentation.Messages))

            Find(Of Janus.Windows.EditControls.UICheckBox)(licence, "chkAgree").Checked = True
            wizard.NextStep()
            Assert.Same(options, wizard.CurrentStep)
            options.txtCustomer.Text = "Hillside College"
            wizard.NextStep()
            wizard.NextStep()
            Assert.Same(database, wizard.CurrentStep)
            Find(Of Janus.Windows.EditControls.UIComboBox)(database.ctlReportServer, "cboServerName").SelectedValue = Environment.MachineName
            wizard.NextStep()
            wizard.NextStep()
            Dim until As DateTime = DateTime.Now.AddMinutes(2)
            While Not TypeOf wizard.CurrentStep Is basestepFinish AndAlso DateTime.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.IsAssignableFrom(Of basestepFinish)(wizard.CurrentStep)
            Assert.Empty(wizard.InstallErrors)
        End Using
        Assert.Equal("Hillside College (Enterprise edition)", File.ReadAllText(InFolder(install, "$InstallPath", "Customer.txt")))
        Assert.Equal(Environment.MachineName, Setting(InFolder(install, "$WebPath", "dbConfig.xml"), "ReportServer"))
    End Sub

End Class
