Imports EvlaVan.TorreNo
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports Microsoft.Win32

''' <summary>
''' The machine these tests run the installer on: the repository, fresh folders, and the IIS stand-in
''' (stubs/IIS) set up once for the test run, with this process and what it starts pointed at it.
''' </summary>
Friend Module Machine

    Public ReadOnly Property BaseDirectory As String = AppDomain.CurrentDomain.BaseDirectory

    Public Function RepoRoot() As String
        Dim dir As New DirectoryInfo(BaseDirectory)
        While Not Directory.Exists(Path.Combine(dir.FullName, "004_ProAPIInstaller"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    Public Function NewFolder(ByVal Name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "TorreNo.Tests", Name & "-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private m_IISHome As String

    Public Function IISHome() As String
        If m_IISHome Is Nothing Then
            m_IISHome = NewFolder("iis")
            Environment.SetEnvironmentVariable("IIS_STANDIN_HOME", m_IISHome)
            Environment.SetEnvironmentVariable("SystemRoot", Path.Combine(m_IISHome, "Windows"))
            Assert.Equal(0, Run("mono", """" & Path.Combine(BaseDirectory, "aspnet_regiis.exe") & """ install """ & Path.Combine(m_IISHome, "wwwroot") & """", BaseDirectory))
        End If
        Return m_IISHome
    End Function

    Public Function Run(ByVal FileName As String, ByVal Arguments As String, ByVal WorkingDirectory As String) As Integer
        Dim psi As New ProcessStartInfo(FileName, Arguments)
        psi.UseShellExecute = False
        psi.WorkingDirectory = WorkingDirectory
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(300000) Then
                p.Kill()
                Throw New TimeoutException(FileName & " " & Arguments)
            End If
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' ProAPI's files as the installer ships them (in its ProAPI\ folder), made small.
    ''' </summary>
    Public Function InstallerFolderWithProAPI() As String
        Dim folder As String = NewFolder("installer")
        Directory.CreateDirectory(Path.Combine(folder, "ProAPI", "bin"))
        File.WriteAllText(Path.Combine(folder, "ProAPI", "bin", "ProAPI.dll"), "ProAPI")
        File.WriteAllText(Path.Combine(folder, "ProAPI", "Web.config"), "<configuration><system.web><authentication mode=""None"" /></system.web></configuration>")
        Return folder
    End Function

    Public Function AuthenticationMode(ByVal WebPath As String) As String
        Dim config As New XmlDocument
        config.Load(Path.Combine(WebPath, "Web.config"))
        Return config.SelectSingleNode("configuration/system.web/authentication/@mode").Value
    End Function

End Module

''' <summary>
''' Answers the wizard's questions as a user would, and remembers what was asked.
''' </summary>
Friend Class AnsweringMessagePresentation
    Inherits FENSALIXMessagePresentation

    Public Answer As Boolean
    Public Questions As New List(Of String)
    Public Messages As New List(Of String)

    Protected Overrides Sub ShowMessageCore(ByVal Message As String, ByVal Title As String, ByVal CallingForm As Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType, ByVal CustomMessageType As FENSALIXMessagePresentation.FENSALIXCustomMessageType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean)
        Messages.Add(Message)
    End Sub

    Protected Overrides Sub ShowExceptionMessageCore(ByVal ex As Exception, ByVal CallingForm As Form, ByVal CallingControl As Control, ByVal AllowEmailSupportButton As Boolean)
        Messages.Add(ex.ToString())
    End Sub

    Protected Overrides Function ShowAskCustomQuestionCore(ByVal Message As String, ByVal Title As String, ByVal CallingForm As Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption
        Questions.Add(Message)
        Return If(Answer, Button1Caption, Button2Caption)
    End Function
End Class

''' <summary>
''' A wizard over a given install, to reach its registry load and save.
''' </summary>
Friend Class WizardOver
    Inherits baseSetupWizard
    Public Sub New(ByVal Install As Install)
        m_Install = Install
    End Sub

    ''' <summary>
    ''' The install is the one given, and the steps are those added.
    ''' </summary>
    Public Overrides Sub OnWizardInitialise()
    End Sub

    ''' <summary>
    ''' What closing the wizard does with the variables (its FormClosing handler).
    ''' </summary>
    Public Sub SaveAsOnClosing()
        RemoveVarsBeforeSaveToRegistry()
        SaveVarsToRegistry()
    End Sub
End Class

Public Class TorreNoTests

    Private Shared Function ProAPIInstall() As Install
        InstallTaskFactory.AddTasksFromAssembly(GetType(Install).Assembly)
        Dim install As New Install
        install.InitialiseInstall(Path.Combine(RepoRoot(), "004_ProAPIInstaller", "src", "ProAPI.install"))
        Return install
    End Function

    ' The .install file and its tasks: ProAPI's files copied to $WebPath, the virtual directory made on
    ' $WebSiteID, web.config's authentication mode set from $WebAuthenticationMode.
    <Fact>
    Public Sub ProAPIInstall_CopiesFiles_MakesVirtualDirectory_SetsAuthenticationMode()
        Dim iis As String = IISHome()
        Dim webPath As String = NewFolder("web")
        Dim install As Install = ProAPIInstall()
        install.Vars.RootDir = InstallerFolderWithProAPI()
        install.Vars.SetVar("$WebPath", webPath)
        install.Vars.SetVar("$WebSiteID", "1")
        install.Vars.SetVar("$WebAuthenticationMode", "Windows")

        install.Execute()

        Assert.Equal("ProAPI", File.ReadAllText(Path.Combine(webPath, "bin", "ProAPI.dll")))
        Assert.Equal("Windows", AuthenticationMode(webPath))
        Dim metabase As New XmlDocument
        metabase.Load(Path.Combine(iis, "metabase.xml"))
        Dim vdir As XmlNode = metabase.SelectSingleNode("//node[@name='W3SVC']/node[@name='1']/node[@name='Root']/node[@name='ProAPI']")
        Assert.Equal(webPath, vdir.SelectSingleNode("property[@name='Path']").InnerText)
        Assert.Equal("ProAPI Application Pool", vdir.SelectSingleNode("property[@name='AppPoolId']").InnerText)
        Assert.NotNull(metabase.SelectSingleNode("//node[@name='AppPools']/node[@name='ProAPI Application Pool']"))
    End Sub

    ' Installed again into a folder inside the one the virtual directory had, the new folder's files stay.
    <Fact>
    Public Sub ProAPIInstall_AgainIntoSubfolder_KeepsTheNewFiles()
        IISHome()
        Dim webPath As String = NewFolder("web")
        Dim first As Install = ProAPIInstall()
        first.Vars.RootDir = InstallerFolderWithProAPI()
        first.Vars.SetVar("$WebPath", webPath)
        first.Vars.SetVar("$WebSiteID", "1")
        first.Vars.SetVar("$WebAuthenticationMode", "Windows")
        first.Execute()

        Dim newPath As String = Path.Combine(webPath, "current")
        Dim second As Install = ProAPIInstall()
        second.Vars.RootDir = InstallerFolderWithProAPI()
        second.Vars.SetVar("$WebPath", newPath)
        second.Vars.SetVar("$WebSiteID", "1")
        second.Vars.SetVar("$WebAuthenticationMode", "Windows")
        second.Execute()

        Assert.Equal("ProAPI", File.ReadAllText(Path.Combine(newPath, "bin", "ProAPI.dll")))
    End Sub

    ' A site that IIS does not have stops the install at the virtual directory.
    <Fact>
    Public Sub ProAPIInstall_UnknownWebsite_Fails()
        IISHome()
        Dim install As Install = ProAPIInstall()
        install.Vars.RootDir = InstallerFolderWithProAPI()
        install.Vars.SetVar("$WebPath", NewFolder("web"))
        install.Vars.SetVar("$WebSiteID", "42")
        install.Vars.SetVar("$WebAuthenticationMode", "Forms")

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() install.Execute())
        Assert.Contains("Website not found", ex.Message)
    End Sub

    ' The web folder: a blank one is refused; a missing one is asked about, made when the user agrees and
    ' refused when not.
    <Fact>
    Public Sub WebFolder_BlankRefused_MissingAskedAbout()
        Dim presentation As New AnsweringMessagePresentation
        CCCbaseSharedReplaceableLibrary(Of FENSALIXMessagePresentation).SetInstance(presentation)
        Using folder As New iwFolderPath With {.FriendlyName = "Web Files", .InstallVar = "$WebPath", .IsRequired = True, .CheckPathExists = True}
            Dim install As New Install
            install.InitialiseInstall(Path.Combine(RepoRoot(), "004_ProAPIInstaller", "src", "ProAPI.install"))

            install.Vars.SetVar("$WebPath", "")
            folder.InitialiseInstallControl(install)
            Assert.Contains("'Web Files' cannot be blank", folder.ValidateInstallControl().GetBrokenRulesText())

            Dim missing As String = Path.Combine(NewFolder("web"), "ProAPI")
            install.Vars.SetVar("$WebPath", missing)
            folder.InitialiseInstallControl(install)
            presentation.Answer = False
            Assert.False(folder.ValidateInstallControl().IsAllValid)
            Assert.False(Directory.Exists(missing))
            presentation.Answer = True
            Assert.True(folder.ValidateInstallControl().IsAllValid)
            Assert.True(Directory.Exists(missing))
            Assert.Equal(2, presentation.Questions.Count)
        End Using
    End Sub

    ' The variables are saved to the registry when the wizard closes and read back on the next start,
    ' which is then an upgrade; the install's own paths are not kept.
    <Fact>
    Public Sub Vars_SavedToRegistry_ReadBackAsUpgrade()
        Dim first As Install = ProAPIInstall()
        Dim site As String = Guid.NewGuid().ToString("N")
        first.Vars.SetVar("$WebSiteID", site)
        first.Vars.SetVar("$WebPath", "/somewhere")
        Using wizard As New WizardOver(first)
            Registry.LocalMachine.DeleteSubKeyTree(wizard.SavedVarsRegKey, False)
            wizard.SaveAsOnClosing()
        End Using

        Dim second As Install = ProAPIInstall()
        Using wizard As New WizardOver(second)
            wizard.LoadVarsFromRegistry()
        End Using
        Assert.Equal(site, second.Vars("$WebSiteID"))
        Assert.Null(second.Vars.GetVar("$WebPath"))
        Assert.False(second.IsNewInstall)
    End Sub

    ' The new-install/upgrade choice, where the install file shows it, sets the install's mode.
    <Fact>
    Public Sub ChooseInstallOrUpgrade_SetsInstallMode()
        Dim file As String = Path.Combine(NewFolder("choice"), "Choice.install")
        IO.File.WriteAllText(file, IO.File.ReadAllText(Path.Combine(RepoRoot(), "004_ProAPIInstaller", "src", "ProAPI.install")).Replace("defaultinstallorupgradeoption=""install""", "defaultinstallorupgradeoption=""install"" showinstallorupgradeoption=""True"""))
        Dim install As New Install
        install.InitialiseInstall(file)
        Using choice As New iwChooseInstallOrUpgrade
            choice.InitialiseInstallControl(install)
            Assert.True(choice.Visible)
            Assert.True(choice.IsNewInstall)

            DirectCast(choice.Controls(1), RadioButton).Checked = True
            choice.UpdateVars(install)

            Assert.False(install.IsNewInstall)
            Assert.Equal("True", install.Vars("$IsUpgrade"))
        End Using
    End Sub

    ' FENSALIXLoginDecryptionLibrary undoes FENSALIXLoginEncryptionLibrary, whichever seed was drawn.
    <Fact>
    Public Sub LoginDecryption_GivesBackThePassword()
        For i As Integer = 1 To 40
            Dim password As String = "Pässword-" & i
            Assert.Equal(password, FENSALIXLoginDecryptionLibrary.PerformDecrypt(FENSALIXLoginEncryptionLibrary.PerformEncrypt(password)))
        Next
    End Sub

    ' The installer itself: started with a .install.vars file and /silent it installs ProAPI with no
    ' window, exits 0 and saves the variables to the registry.
    <Fact>
    Public Sub Installer_Silent_InstallsProAPI_ExitsZero()
        IISHome()
        Dim installer As String = InstallerFolderWithProAPI()
        For Each file As String In Directory.GetFiles(BaseDirectory)
            IO.File.Copy(file, Path.Combine(installer, Path.GetFileName(file)), True)
        Next
        Dim webPath As String = NewFolder("web")
        Dim answers As String = NewFolder("answers")
        Dim site As String = "1"
        IO.File.WriteAllText(Path.Combine(answers, "ProAPI.install.vars"), String.Format("<vars><var name=""$WebPath"" value=""{0}"" /><var name=""$WebSiteID"" value=""{1}"" /><var name=""$WebAuthenticationMode"" value=""Forms"" /><var name=""$SQLServer"" value=""(local)"" /></vars>", webPath, site))

        Dim exitCode As Integer = Run("mono", "ProAPIInstaller.exe """ & Path.Combine(answers, "ProAPI.install.vars") & """ /silent", installer)

        Assert.Equal(0, exitCode)
        Assert.True(IO.File.Exists(Path.Combine(webPath, "bin", "ProAPI.dll")))
        Assert.Equal("Forms", AuthenticationMode(webPath))
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\EvlaVan\ProAPI\Installer")
            Assert.Equal(site, key.GetValue("$WebSiteID"))
        End Using
    End Sub

End Class
