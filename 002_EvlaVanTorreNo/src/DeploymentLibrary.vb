' Supports a setup wizard by checking machine prerequisites (IIS, WCF HTTP activation, local SQL
' Server instances, OLE DB access, drive type and free space), reading settings from existing
' config files into install variables, asking the user to confirm overwrites and running
' command-line installer steps whose exit codes become exceptions. Each public Shared member
' forwards to an Overridable member ending in Core on the object returned by the inherited
' GetInstance. Several Core members call back through those Shared members, so they also go
' through GetInstance. Validation members report a failed check by appending a message with an
' enforcement level to the FENSALIXBrokenRulesList they are given. State shared by all callers
' lives in Shared fields: the local SQL instance table, the cached OLE DB test result and the
' installation instruction paths.
#Region " Imports "

Imports System.Data.OleDb
Imports System.IO
Imports System.Management
Imports System.DirectoryServices
Imports System.Collections.Generic
Imports System.Xml
Imports System.IO.Compression
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.SqlServer.Management.Smo
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

#End Region

''' <summary>
''' Two layers: public Shared members are the entry points, and protected Overridable ...Core
''' members do the work on the GetInstance object. A subclass that overrides a Core member changes
''' the Shared call only when GetInstance returns that subclass. Core members that call Shared
''' members such as DoesFileExist, IsCompressedDrive, IsNetworkDrive, InstallLogLocation or
''' FindInstalledProductCodeUsingWindowsInstaller pick up overrides of those members in the same
''' way.
''' </summary>
Public Class DeploymentLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of DeploymentLibrary)

    ''' <summary>
    ''' Written only by LoadLocalSQLInstancesCore and read through LocalSQLInstances. It stays
    ''' Nothing until a load succeeds, and a later load that throws leaves the table from the
    ''' previous successful load in place.
    ''' </summary>
    Protected Shared m_tbl As DataTable


    ''' <summary>
    ''' Set and read only through the LicenceAgreementURL property; no other member of this class
    ''' uses it.
    ''' </summary>
    Protected Shared m_LicenceAgreementURL As String = Nothing


    ''' <summary>
    ''' Combined by InstallationInstructionFilePath with either m_strFilePath or the application
    ''' folder, so changing it changes the file that property points at.
    ''' </summary>
    Protected Shared m_strInstallationInstructionFileNameAndExt As String = "Installation_Instructions.pdf" '<< Location of the Licence file user would read if needed

    Public Sub New()
        MyBase.New(False)
    End Sub

#Region " Properties "
    '========================================== Properties =================================

    Public Shared Property LicenceAgreementURL As String
        Get
            Return m_LicenceAgreementURL
        End Get
        Set(value As String)
            m_LicenceAgreementURL = value
        End Set
    End Property

    Public Shared Property InstallationInstructionFileNameAndExt As String
        Get
            Return m_strInstallationInstructionFileNameAndExt
        End Get
        Set(value As String)
            m_strInstallationInstructionFileNameAndExt = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the shared table exactly as LoadLocalSQLInstances left it, so callers must run that
    ''' load first or handle Nothing.
    ''' </summary>
    Public Shared ReadOnly Property LocalSQLInstances As DataTable
        Get
            Return m_tbl
        End Get
    End Property

    ''' <summary>
    ''' Three states: Nothing means the OLE DB test has not run yet. After the first call to
    ''' CanCreateOLEDBConnectionToFileCore with a non-blank path it holds that result for the life
    ''' of the process.
    ''' </summary>
    Protected Shared m_blnOLEDBConnectionCreated As Boolean?

    ''' <summary>
    ''' Folder part of InstallationInstructionFilePath. Blank means the application's own folder is
    ''' used.
    ''' </summary>
    Protected Shared m_strFilePath As String = Nothing
    Public Shared Property InstallationInstructionFilePath() As String
        Get
            ' For example, with m_strFilePath set to "D:\Docs" the getter returns
            ' "D:\Docs\Installation_Instructions.pdf". With it blank, the same file name is placed
            ' under My.Application.Info.DirectoryPath.
            If FENSALIXBlankLibrary.IsBlank(m_strFilePath) Then
                Return Path.Combine(My.Application.Info.DirectoryPath, InstallationInstructionFileNameAndExt)
            Else
                Return Path.Combine(m_strFilePath, InstallationInstructionFileNameAndExt)
            End If
        End Get
        Set(value As String)
            ' Only the folder is stored here. The file name is always appended by the getter, so a
            ' value that already ends in a file name gains a second name.
            m_strFilePath = value
        End Set
    End Property

    Public Shared ReadOnly Property InstallLogLocation As String
        Get
            ' Goes through GetInstance, so an override of GetInstallLogLocationCore also changes
            ' which log GetExceptionMessageText appends to error messages.
            Return GetInstance.GetInstallLogLocationCore()
        End Get
    End Property


#End Region

#Region " Shared Methods "
    '========================================== Shared Methods =================================

    Public Shared ReadOnly Property Is64bitProcess As Boolean
        Get
            Return Environment.Is64BitProcess
        End Get
    End Property

    Public Shared ReadOnly Property Is64bitOS As Boolean
        Get
            ' True when the runtime reports a 64-bit OS, or when the Program Files folder seen by
            ' this process contains "program files (x86)" in any letter case. Either condition
            ' alone is enough.
            Return Environment.Is64BitOperatingSystem OrElse
                My.Computer.FileSystem.SpecialDirectories.ProgramFiles.ToLower.Contains("Program Files (x86)".ToLower)
        End Get
    End Property

    Public Shared ReadOnly Property ProgramFilesPath As String
        Get
            Return My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        End Get
    End Property

    Public Shared ReadOnly Property ProgramFilesx86Path As String
        Get
            ' On a 64-bit OS this reads the ProgramFiles(x86) environment variable. Otherwise it
            ' reads ProgramFiles, so callers get the 32-bit program folder in both cases without
            ' testing bitness themselves.
            If Is64bitOS() Then
                Return Environment.GetEnvironmentVariable("ProgramFiles(x86)")
            Else
                Return Environment.GetEnvironmentVariable("ProgramFiles")
            End If
        End Get
    End Property

    Public Shared ReadOnly Property IsWebServiceHTTPActivationInstalled As Boolean?
        Get
            ' Three-valued: True or False when the registry or PowerShell gave an answer, Nothing
            ' when neither did. ValidateWebServiceHTTPActivationInstalledCore turns both False and
            ' Nothing into a strict rule.
            Return GetInstance.IsWebServiceHTTPActivationInstalledCore
        End Get
    End Property

    Public Shared Function DoesServiceDBConfigExist(install As Install,
                                            ByVal ServiceDBConfigFileName As String) As Boolean
        ' The short overloads supply a default install variable key holding the folder to look in:
        ' "$ServicePath" here, then "$DeployPath", "$WebPath" and "$WebServicePath" for the other
        ' three. All four end up in DoesDBConfigExistCore.
        Return DoesServiceDBConfigExist(install, ServiceDBConfigFileName, "$ServicePath")
    End Function

    Public Shared Function DoesServiceDBConfigExist(install As Install,
                                                    ByVal ServiceDBConfigFileName As String,
                                                    ByVal ServicePathInstallVarName As String) As Boolean
        Return GetInstance.DoesServiceDBConfigExistCore(install, ServiceDBConfigFileName, ServicePathInstallVarName)
    End Function

    Public Shared Function DoesAppDBConfigExist(install As Install, ByVal AppDBConfigFileName As String) As Boolean
        Return DoesAppDBConfigExist(install, AppDBConfigFileName, "$DeployPath")
    End Function
    Public Shared Function DoesAppDBConfigExist(install As Install, ByVal AppDBConfigFileName As String, ByVal DeployPathInstallVarName As String) As Boolean
        Return GetInstance.DoesAppDBConfigExistCore(install, AppDBConfigFileName, DeployPathInstallVarName)
    End Function

    Public Shared Function DoesWebAppDBConfigExist(install As Install, ByVal WebAppDBConfigFileName As String) As Boolean
        Return DoesWebAppDBConfigExist(install, WebAppDBConfigFileName, "$WebPath")
    End Function
    Public Shared Function DoesWebAppDBConfigExist(install As Install, ByVal WebAppDBConfigFileName As String, ByVal WebPathInstallVarName As String) As Boolean
        Return GetInstance.DoesWebAppDBConfigExistCore(install, WebAppDBConfigFileName, WebPathInstallVarName)
    End Function

    Public Shared Function DoesWebServiceDBConfigExist(install As Install, ByVal WebServiceDBConfigFileName As String) As Boolean
        Return DoesWebServiceDBConfigExist(install, WebServiceDBConfigFileName, "$WebServicePath")
    End Function

    Public Shared Function DoesWebServiceDBConfigExist(install As Install,
                                                       ByVal WebServiceDBConfigFileName As String,
                                                       ByVal WebServicePathInstallVarName As String) As Boolean
        Return GetInstance.DoesWebServiceDBConfigExistCore(install, WebServiceDBConfigFileName, WebServicePathInstallVarName)
    End Function

    ''' <summary>
    ''' The target variable name gets a "$" prefix when it lacks one, and the variable is always set
    ''' to "True" or "False" unless that name is blank.
    ''' </summary>
    Public Shared Sub SetInstallVar_Service_UseWinAuth_FromServiceDBConfig(install As Install,
                                                                           ByVal ServiceDBConfigFileNameAndPath As String,
                                                                           ByVal MainDatabaseName As String,
                                                                           ByVal ServiceUseWinAuthVarName As String)
        GetInstance.SetInstallVar_Service_UseWinAuth_FromServiceDBConfigCore(install, ServiceDBConfigFileNameAndPath, MainDatabaseName, ServiceUseWinAuthVarName)
    End Sub

    Public Shared Sub SetInstallVar_WinApp_UseWinAuth_FromWinAppDBConfig(install As Install,
                                                                           ByVal WinAppDBConfigFileNameAndPath As String,
                                                                           ByVal MainDatabaseName As String,
                                                                           ByVal WinAppUseWinAuthVarName As String)
        GetInstance.SetInstallVar_WinApp_UseWinAuth_FromWinAppDBConfigCore(install, WinAppDBConfigFileNameAndPath, MainDatabaseName, WinAppUseWinAuthVarName)
    End Sub

    ''' <summary>
    ''' Reads the authentication mode from a web.config and stores "True" only when the mode is
    ''' Windows, otherwise "False".
    ''' </summary>
    Public Shared Sub SetInstallVar_WebApp_UseWinAuth_FromWebAppWebConfig(install As Install,
                                                                          ByVal WebAppWebConfigPathAndFilename As String,
                                                                       ByVal WebAppUseWinAuthVarName As String)
        GetInstance.SetInstallVar_WebApp_UseWinAuth_FromWebAppWebConfigCore(install, WebAppWebConfigPathAndFilename, WebAppUseWinAuthVarName)
    End Sub

    ''' <summary>
    ''' Reads httpsGetEnabled from the first matching serviceMetadata behaviour in a web.config and
    ''' stores "True" or "False".
    ''' </summary>
    Public Shared Sub SetInstallVar_WebService_EnableSSL_FromWebServiceWebConfig(install As Install,
                                                                          ByVal WebServiceWebConfigPathAndFilename As String,
                                                                       ByVal WebServiceEnableSSLVarName As String)
        GetInstance.SetInstallVar_WebService_EnableSSL_FromWebServiceWebConfigCore(install, WebServiceWebConfigPathAndFilename, WebServiceEnableSSLVarName)
    End Sub

    ''' <summary>
    ''' Returns a fresh rule on each call at warning level only, so callers decide when a failed
    ''' IsUserValid check should add it.
    ''' </summary>
    Public Shared Function GetRuleToCheckServiceLoginWithUser() As FENSALIXBrokenRule
        Return GetInstance.GetRuleToCheckServiceLoginWithUserCore()
    End Function

    ''' <summary>
    ''' Returns False when the user picks Overwrite and True for any other reply, including Cancel,
    ''' so True means the wizard should stay on its step.
    ''' </summary>
    Public Shared Function CheckOverwriteServiceWithUser(Wizard As baseSetupWizard) As Boolean
        Return GetInstance.CheckOverwriteServiceWithUserCore(Wizard)
    End Function

    ''' <summary>
    ''' The outcome is cached in m_blnOLEDBConnectionCreated after the first call with a non-blank
    ''' path. Later calls return that cached value whatever FilePath or SourceObject they pass.
    ''' </summary>
    Public Shared Function CanCreateOLEDBConnectionToFile(ByVal FilePath As String, ByVal SourceObject As String) As Boolean
        Return GetInstance.CanCreateOLEDBConnectionToFileCore(FilePath, SourceObject)
    End Function

    ''' <summary>
    ''' Returns whole gibibytes free on the drive root of the path held in the named install
    ''' variable, or Nothing when the variable is missing or the drive cannot be read.
    ''' </summary>
    Public Shared Function GetAvailableFreeSpace(Install As Install, ByVal DBDataPathVariableName As String) As Integer?
        Return GetInstance.GetAvailableFreeSpaceCore(Install, DBDataPathVariableName)
    End Function
    Public Shared Function IsCompressedDrive(ByVal Path As String) As Boolean
        Return GetInstance.IsCompressedDriveCore(Path)
    End Function

    Public Shared Function IsNetworkDrive(ByVal FilePath As String) As Boolean
        Return GetInstance.IsNetworkDriveCore(FilePath)
    End Function

    Public Shared Function DoesFileExist(ByVal FilePath As String) As Boolean
        Return GetInstance.DoesFileExistCore(FilePath)
    End Function

    Public Shared Function IsUserValid(UserName As String, Password As String) As Boolean
        Return GetInstance.IsUserValidCore(UserName, Password)
    End Function

    ''' <summary>
    ''' Throws a FENSALIXTechnicalException when IIS is absent or no website has the given ID.
    ''' Returns Nothing when the website exists but has no such virtual directory.
    ''' </summary>
    Public Shared Function FindVirtualDirectory(VirtualDirectoryName As String, WebSiteID As Integer) As DirectoryEntry
        Return GetInstance.FindVirtualDirectoryCore(VirtualDirectoryName, WebSiteID)
    End Function

    ''' <summary>
    ''' After this call, read the result through LocalSQLInstances. A failed enumeration is only
    ''' traced, never thrown.
    ''' </summary>
    Public Shared Sub LoadLocalSQLInstances()
        '========================================== SUB NAME =================================
        ' DESCRIPTION: Loads into the m_tbl variable all the Local SQL Instances
        '=================================================================================

        GetInstance.LoadLocalSQLInstancesCore()
    End Sub

    ''' <summary>
    ''' Returns the Windows Installer product code of the first installed product whose name
    ''' matches, or an empty string when none matches or the lookup fails.
    ''' </summary>
    Public Shared Function FindInstalledProductCodeUsingWindowsInstaller(InstalledProductName As String) As String
        Return GetInstance.FindInstalledProductCodeUsingWindowsInstallerCore(InstalledProductName)
    End Function

    ''' <summary>
    ''' Adds the key when it is absent and overwrites its value when present, so a repeated call
    ''' never fails on a duplicate key.
    ''' </summary>
    Public Shared Sub SetInstallVariable(key As String, value As String, Vars As InstallVariables)
        GetInstance.SetInstallVariableCore(key, value, Vars)
    End Sub

    ''' <summary>
    ''' With no task supplied, an exit code of 1619 or 1620 produces a message without the MSI path.
    ''' </summary>
    Public Shared Sub ExecuteCommandLineProcess(Arguments As String, ProductName As String, TaskDescription As String)
        Call ExecuteCommandLineProcess(Arguments, ProductName, TaskDescription, Nothing)
    End Sub

    Public Shared Sub ExecuteCommandLineProcess(Arguments As String, ProductName As String, TaskDescription As String, Task As baseMSITask)
        GetInstance().ExecuteCommandLineProcessCore(Arguments, ProductName, TaskDescription, Task)
    End Sub

    Public Shared Function ServiceExists(InstalledServiceName As String) As Boolean
        Return GetInstance().ServiceExistsCore(InstalledServiceName)
    End Function

    Public Shared Function ApplicationExists(InstalledProductName As String) As Boolean
        Return GetInstance().ApplicationExistsCore(InstalledProductName)
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no server connection in Vars, the database does not exist, the
    ''' version query fails or it returns no rows.
    ''' </summary>
    Public Shared Function FindDatabaseVersion(ByVal DatabaseName As String, Vars As InstallVariables) As Version
        Return GetInstance.FindDatabaseVersionCore(DatabaseName, Vars)
    End Function

#Region "IIS Helper methods"
    '============================== IIS Helper Methods ======================

    Public Shared Function DoesIISAppplicationPoolExist(ByVal Name As String) As Boolean
        Return GetInstance.DoesIISAppplicationPoolExistCore(Name)
    End Function

    ''' <summary>
    ''' The returned DirectoryEntry is not disposed here; the caller owns it and should dispose it.
    ''' </summary>
    Public Shared Function FindIISAppplicationPool(ByVal Name As String) As DirectoryEntry
        Return GetInstance.FindIISAppplicationPoolCore(Name)
    End Function

    Public Shared Sub ValidateIIS6MetabaseInstalled(rules As FENSALIXBrokenRulesList)
        Call GetInstance.ValidateIIS6MetabaseInstalledCore(rules)
    End Sub

    Public Shared Sub ValidateWebServiceHTTPActivationInstalled(rules As FENSALIXBrokenRulesList)
        Call GetInstance.ValidateWebServiceHTTPActivationInstalledCore(rules)
    End Sub

    Public Shared Sub ValidateIISInstalled(rules As FENSALIXBrokenRulesList)
        Call GetInstance().ValidateIISInstalledCore(rules)
    End Sub
#End Region

    ''' <summary>
    ''' With no checkboxes passed at all, the warning is still added, because nothing can be
    ''' checked.
    ''' </summary>
    Public Shared Sub ValidateAtLeastOneComponentSelected(rules As FENSALIXBrokenRulesList, install As Install, ParamArray Components As iwComponentCheckbox())
        Call GetInstance().ValidateAtLeastOneComponentSelectedCore(rules, install, Components)
    End Sub

    ''' <summary>
    ''' Compressed and network checks are independent, so up to two strict rules can be added in one
    ''' call, each naming one or both paths.
    ''' </summary>
    Public Shared Sub ValidateDatabasePaths(rules As FENSALIXBrokenRulesList, DBDataPath As String, DBDataPathFriendlyName As String, DBLogPath As String, DBLogPathFriendlyName As String)
        GetInstance.ValidateDatabasePathsCore(rules, DBDataPath, DBDataPathFriendlyName, DBLogPath, DBLogPathFriendlyName)
    End Sub

    ''' <summary>
    ''' Adds a warning on every call whatever the path holds; it is a reminder that the folder's
    ''' contents will be deleted, not a test of the path.
    ''' </summary>
    Public Shared Sub ValidateWebPath(Install As Install, rules As FENSALIXBrokenRulesList, WebPath As String, WebPathFriendlyName As String)
        GetInstance.ValidateWebPathCore(Install, rules, WebPath, WebPathFriendlyName)
    End Sub

    Public Shared Function CheckOverwriteAppWithUser(wizard As baseSetupWizard) As Boolean
        Return GetInstance.CheckOverwriteAppWithUserCore(wizard)
    End Function

    ''' <summary>
    ''' Returns False when the user confirms the server is clustered or local, and True for any
    ''' other reply, meaning stay on the step.
    ''' </summary>
    Public Shared Function CheckIsLocalInstanceWithUser(wizard As baseSetupWizard) As Boolean
        Return GetInstance.CheckIsLocalInstanceWithUserCore(wizard)
    End Function
#End Region
    ''' <summary>
    ''' The four config-existence members differ only in which install variable supplies the folder;
    ''' each delegates to DoesDBConfigExistCore so one override covers them all.
    ''' </summary>
    Protected Overridable Function DoesServiceDBConfigExistCore(install As Install, ByVal ServiceDBConfigFileName As String, ByVal ServicePathInstallVarName As String) As Boolean
        Return DoesDBConfigExistCore(install, ServiceDBConfigFileName, ServicePathInstallVarName)
    End Function

    Protected Overridable Function DoesAppDBConfigExistCore(install As Install,
                                                   ByVal AppDBConfigFileName As String,
                                                   ByVal DeployPathInstallVarName As String) As Boolean
        Return DoesDBConfigExistCore(install, AppDBConfigFileName, DeployPathInstallVarName)
    End Function

    Protected Overridable Function DoesWebAppDBConfigExistCore(install As Install,
                                                       ByVal WebAppDBConfigFileName As String,
                                                       ByVal WebPathInstallVarName As String) As Boolean
        Return DoesDBConfigExistCore(install, WebAppDBConfigFileName, WebPathInstallVarName)
    End Function

    Protected Overridable Function DoesWebServiceDBConfigExistCore(install As Install,
                                                           ByVal WebServiceDBConfigFileName As String,
                                                           ByVal WebServicePathInstallVarName As String) As Boolean
        Return DoesDBConfigExistCore(install, WebServiceDBConfigFileName, WebServicePathInstallVarName)
    End Function

    ''' <summary>
    ''' Returns False when the variable is absent rather than throwing, so a missing folder variable
    ''' reads as "no config file".
    ''' </summary>
    Protected Overridable Function DoesDBConfigExistCore(install As Install, ByVal DBConfigFileName As String, ByVal DBConfigPathVarKey As String) As Boolean
        If install.Vars.ContainsKey(DBConfigPathVarKey) Then
            ' Joins with a backslash: with "$DeployPath" set to "C:\App" and the file "db.config",
            ' the path tested is "C:\App\db.config". The separator is added even when the folder
            ' already ends with one.
            Return DoesFileExist(String.Format("{0}\{1}", install.Vars(DBConfigPathVarKey), DBConfigFileName))
        Else
            Return False
        End If
    End Function

    Protected Overridable Sub SetInstallVar_Service_UseWinAuth_FromServiceDBConfigCore(install As Install, ByVal ServiceDBConfigFileNameAndPath As String, ByVal MainDatabaseName As String, ByVal ServiceUseWinAuthVarName As String)
        SetInstallVar_UseWinAuth_FromDBConfigCore(install, ServiceDBConfigFileNameAndPath, MainDatabaseName, ServiceUseWinAuthVarName)
    End Sub

    Protected Overridable Sub SetInstallVar_WinApp_UseWinAuth_FromWinAppDBConfigCore(install As Install,
                                                       ByVal WinAppDBConfigFileNameAndPath As String,
                                                       ByVal MainDatabaseName As String,
                                                       ByVal WinAppUseWinAuthVarName As String)
        SetInstallVar_UseWinAuth_FromDBConfigCore(install, WinAppDBConfigFileNameAndPath, MainDatabaseName, WinAppUseWinAuthVarName)
    End Sub

    ''' <summary>
    ''' Shared by the service and WinApp paths. It reads the TrustedConnection appSetting for the
    ''' named database and stores "True" or "False" under the install variable. A blank variable
    ''' name skips all work and leaves the variables untouched.
    ''' </summary>
    Protected Overridable Sub SetInstallVar_UseWinAuth_FromDBConfigCore(install As Install, ByVal DBConfigFileNameAndPath As String, ByVal MainDatabaseName As String, ByVal InstallVariableName As String)
        If Not FENSALIXBlankLibrary.IsBlank(InstallVariableName) Then

            ' For example, "ServiceUseWinAuth" becomes "$ServiceUseWinAuth", while
            ' "$ServiceUseWinAuth" is kept as given.
            If InstallVariableName.Length > 0 AndAlso Not InstallVariableName.StartsWith("$") Then
                InstallVariableName = String.Format("${0}", InstallVariableName)
            End If

            ' These checks run before the Try, so whatever they raise reaches the caller instead
            ' of being logged and turned into "False".
            FENSALIXCheck.CheckNotNothing(MainDatabaseName, NameOf(MainDatabaseName))
            FENSALIXCheck.CheckNotNothing(DBConfigFileNameAndPath, NameOf(DBConfigFileNameAndPath))

            Try
                'Load the MainDBConfigFile file
                Dim xmlMainDBConfigFile As XmlDocument = New XmlDocument()
                xmlMainDBConfigFile.Load(DBConfigFileNameAndPath)

                ' XPath with unprefixed names only matches elements in no namespace. When the root
                ' declares a default namespace, the root's xmlns attribute is cleared and the
                ' document is re-parsed from its text, and the query below runs against the
                ' reloaded copy.
                If Not FENSALIXBlankLibrary.IsBlank(xmlMainDBConfigFile.DocumentElement.NamespaceURI) Then

                    xmlMainDBConfigFile.DocumentElement.SetAttribute("xmlns", "")

                    Dim xmlThrowAwayDoc As New XmlDocument
                    xmlThrowAwayDoc.LoadXml(xmlMainDBConfigFile.OuterXml)
                    xmlMainDBConfigFile = xmlThrowAwayDoc

                End If

                ' With MainDatabaseName "Main" this selects the value attribute of the add element
                ' whose key is "Connection.Main.TrustedConnection" under
                ' configuration/appSettings.
                Dim xnTrustedConnection As XmlNode = xmlMainDBConfigFile.SelectSingleNode(String.Format("configuration/appSettings/add[@key='Connection.{0}.TrustedConnection']/@value", MainDatabaseName))

                ' Only the text "True" in any letter case counts. A missing node, blank text, or
                ' values such as "yes" or "1" all store "False".
                If xnTrustedConnection IsNot Nothing AndAlso
                    Not FENSALIXBlankLibrary.IsBlank(xnTrustedConnection.InnerText) AndAlso
                    xnTrustedConnection.InnerText.Equals("True", StringComparison.OrdinalIgnoreCase) Then
                    install.Vars.SetVar(InstallVariableName, "True")
                Else
                    install.Vars.SetVar(InstallVariableName, "False")
                End If
            Catch ex As Exception
                ' Any failure, such as a missing file, bad XML or an XPath error, is logged and
                ' stored as "False", so the variable is always defined after a call with a
                ' non-blank name.
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error occurred setting '" & InstallVariableName & "' by reading from dbconfig file", Nothing)
                install.Vars.SetVar(InstallVariableName, "False")
            End Try
        End If
    End Sub

    Protected Overridable Sub SetInstallVar_WebApp_UseWinAuth_FromWebAppWebConfigCore(install As Install,
                                                       ByVal WebAppWebConfigPathAndFilename As String,
                                                       ByVal WebAppUseWinAuthVarName As String)
        If Not FENSALIXBlankLibrary.IsBlank(WebAppUseWinAuthVarName) Then

            ' The "$" prefix rule matches the DB config reader: "WebAppUseWinAuth" becomes
            ' "$WebAppUseWinAuth".
            If WebAppUseWinAuthVarName.Length > 0 AndAlso Not WebAppUseWinAuthVarName.StartsWith("$") Then
                WebAppUseWinAuthVarName = String.Format("${0}", WebAppUseWinAuthVarName)
            End If

            Try
                'Load the WebConfigFile file
                Dim xmlWebConfigFile As XmlDocument = New XmlDocument()
                xmlWebConfigFile.Load(WebAppWebConfigPathAndFilename)

                ' The same namespace removal and re-parse as in the DB config reader, needed for
                ' the same reason before the unprefixed XPath below.
                If Not FENSALIXBlankLibrary.IsBlank(xmlWebConfigFile.DocumentElement.NamespaceURI) Then

                    xmlWebConfigFile.DocumentElement.SetAttribute("xmlns", "")

                    Dim xmlThrowAwayDoc As New XmlDocument
                    xmlThrowAwayDoc.LoadXml(xmlWebConfigFile.OuterXml)
                    xmlWebConfigFile = xmlThrowAwayDoc

                End If

                ' Reads the mode attribute of system.web/authentication. Only "Windows" in any
                ' letter case stores "True"; "Forms", "None", a missing element or blank text
                ' store "False".
                Dim xnAuthMode As XmlNode = xmlWebConfigFile.SelectSingleNode("configuration/system.web/authentication/@mode")

                If xnAuthMode IsNot Nothing AndAlso
                    Not FENSALIXBlankLibrary.IsBlank(xnAuthMode.InnerText) AndAlso
                    xnAuthMode.InnerText.Equals("windows", StringComparison.OrdinalIgnoreCase) Then
                    install.Vars.SetVar(WebAppUseWinAuthVarName, "True")
                Else
                    install.Vars.SetVar(WebAppUseWinAuthVarName, "False")
                End If
            Catch ex As Exception
                ' File or XML errors are logged and the variable is set to "False" instead of
                ' propagating.
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error occurred setting '" & WebAppUseWinAuthVarName & "' by reading from web.config file", Nothing)
                install.Vars.SetVar(WebAppUseWinAuthVarName, "False")
            End Try
        End If
    End Sub

    Protected Overridable Sub SetInstallVar_WebService_EnableSSL_FromWebServiceWebConfigCore(install As Install,
                                                       ByVal WebServiceConfigPathAndFilename As String,
                                                       ByVal WebServiceEnableSSLVarName As String)
        If Not FENSALIXBlankLibrary.IsBlank(WebServiceEnableSSLVarName) Then

            ' The same "$" prefixing as the other config readers, so callers may pass the name
            ' with or without it.
            If WebServiceEnableSSLVarName.Length > 0 AndAlso Not WebServiceEnableSSLVarName.StartsWith("$") Then
                WebServiceEnableSSLVarName = String.Format("${0}", WebServiceEnableSSLVarName)
            End If

            Try
                'Load the WebConfigFile file
                Dim xmlWebConfigFile As XmlDocument = New XmlDocument()
                xmlWebConfigFile.Load(WebServiceConfigPathAndFilename)

                ' Clears a default namespace and reloads, as in the other readers, so the
                ' prefix-free XPath below can be evaluated.
                If Not FENSALIXBlankLibrary.IsBlank(xmlWebConfigFile.DocumentElement.NamespaceURI) Then

                    xmlWebConfigFile.DocumentElement.SetAttribute("xmlns", "")

                    Dim xmlThrowAwayDoc As New XmlDocument
                    xmlThrowAwayDoc.LoadXml(xmlWebConfigFile.OuterXml)
                    xmlWebConfigFile = xmlThrowAwayDoc

                End If

                ' SelectSingleNode returns the first match in document order, so with several
                ' service behaviours only the first one with a serviceMetadata httpsGetEnabled
                ' attribute decides the result.
                Dim xnEnableSSL As XmlNode = xmlWebConfigFile.SelectSingleNode("configuration/system.serviceModel/behaviors/serviceBehaviors/behavior/serviceMetadata/@httpsGetEnabled")

                If xnEnableSSL IsNot Nothing AndAlso
                    Not FENSALIXBlankLibrary.IsBlank(xnEnableSSL.InnerText) AndAlso
                    xnEnableSSL.InnerText.Equals("True", StringComparison.OrdinalIgnoreCase) Then
                    install.Vars.SetVar(WebServiceEnableSSLVarName, "True")
                Else
                    install.Vars.SetVar(WebServiceEnableSSLVarName, "False")
                End If
            Catch ex As Exception
                ' Read failures are logged and recorded as "False", so SSL is treated as disabled
                ' when the web.config cannot be read.
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error occurred setting '" & WebServiceEnableSSLVarName & "' by reading from WebService web.config file", Nothing)
                install.Vars.SetVar(WebServiceEnableSSLVarName, "False")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The warning suggests the Local System Account as a way to proceed when the credential check
    ''' fails.
    ''' </summary>
    Protected Overridable Function GetRuleToCheckServiceLoginWithUserCore() As FENSALIXBrokenRule
        Dim strMessage As String = "The Username and Password could not be verified using a basic check in Active Directory." & ControlChars.NewLine & ControlChars.NewLine
        strMessage &= "To continue now, please use 'Local System Account' option and manually change the login details once the service is installed."
        Dim enfLevel As EnforcementLevel = EnforcementLevel.WarningEnforcement
        Return New FENSALIXBrokenRule(strMessage, enfLevel)
    End Function

    ''' <summary>
    ''' Shows a two-button question anchored to the wizard's Next button and maps the clicked
    ''' caption to the return value.
    ''' </summary>
    Protected Overridable Function CheckOverwriteServiceWithUserCore(Wizard As baseSetupWizard) As Boolean
        Dim strMessage As String = "A version of the '" & Wizard.Install.ProductName & " Worker Service' is already installed on this Machine." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Overwrite' to uninstall the existing service, remove any settings and re-install the service." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Cancel' to stay on this step and optionally change the selected installation components."
        Dim strTitle As String = "Overwrite Worker Service"

        Dim btnReply As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage, strTitle, Wizard, Wizard.WizardNextButton,
                                 MessageIconType.QuestionMessage,
                                 New FENSALIXButtonOption("Overwrite", "Uninstall the existing service, remove any existing settings and re-install the service"),
                                 New FENSALIXButtonOption("Cancel", "Stay on this step and optionally change the selected installation components"),
                                 Nothing, Nothing, Nothing)

        ' Compares by caption text, so renaming the "Overwrite" button without changing this
        ' string would make every reply return True.
        If btnReply.Caption = "Overwrite" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as the service prompt, for the application component.
    ''' </summary>
    Protected Overridable Function CheckOverwriteAppWithUserCore(Wizard As baseSetupWizard) As Boolean
        Dim strMessage As String = "A version of the '" & Wizard.Install.ProductName & " Application' is already installed on this Machine." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Overwrite' to uninstall the existing application and re-install." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Cancel' to stay on this step and optionally change the selected installation components."
        Dim strTitle As String = "Overwrite Application Launcher"


        Dim btnReply As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage, strTitle, Wizard, Wizard.WizardNextButton,
                                                MessageIconType.QuestionMessage,
                                                New FENSALIXButtonOption("Overwrite", "Uninstall the existing application and re-install"),
                                                New FENSALIXButtonOption("Cancel", "Stay on this step and optionally change the selected installation components"),
                                                Nothing, Nothing, Nothing)

        ' As with the service prompt, only the exact "Overwrite" caption returns False.
        If btnReply.Caption = "Overwrite" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Used when the chosen SQL Server name is not among the local instances. It lets the user
    ''' confirm a clustered or local server instead of picking another.
    ''' </summary>
    Protected Overridable Function CheckIsLocalInstanceWithUserCore(Wizard As baseSetupWizard) As Boolean
        Dim strMessage As String = "The specified SQL Server Name does not appear to be a LOCAL SQL Server Instance to this machine." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Server Is Clustered/Local' if the server is 'Clustered' or you are sure the specified SQL Server Instance is LOCAL to this machine." & ControlChars.NewLine & ControlChars.NewLine &
            "Click 'Cancel' to stay on this step and choose a LOCAL SQL Server Instance instead."
        Dim strTitle As String = "Local SQL Server Instance Required"


        Dim btnReply As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage, strTitle, Wizard, Wizard.WizardNextButton,
                                                MessageIconType.QuestionMessage,
                                                New FENSALIXButtonOption("Server Is Clustered/Local", "The server is 'Clustered' or the specified SQL Server Instance is LOCAL to this machine"),
                                                New FENSALIXButtonOption("Cancel", "Stay on this step and choose a LOCAL SQL Server Instance instead"),
                                                Nothing, Nothing, Nothing)

        ' The caption must match the button text above exactly; otherwise the user's confirmation
        ' is read as Cancel.
        If btnReply.Caption = "Server Is Clustered/Local" Then Return False
        Return True
    End Function

#Region " WCF-HTTP-Activation45 Checking "
    ''' <summary>
    ''' Tries two registry locations in order, then falls back to PowerShell when neither key
    ''' exists. Returns Nothing only when all of these give no answer.
    ''' </summary>
    Protected Overridable ReadOnly Property IsWebServiceHTTPActivationInstalledCore As Boolean?
        Get

            Dim blnIsEnabled As Boolean? = Nothing

            ' Opens HKLM in the view matching the OS bitness, so a 32-bit process on a 64-bit OS
            ' still reads the 64-bit registry rather than the redirected one.
            Dim regOSArchitecture As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, If(System.Environment.Is64BitOperatingSystem, RegistryView.Registry64, RegistryView.Registry32))
            Dim dicKeysAndValues As New Dictionary(Of String, String)

            ' Dictionary insertion order sets the lookup order: the optional-feature notification
            ' key is tried first, then the server component cache key.
            dicKeysAndValues.Add("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing\Notifications\OptionalFeatures\WCF-HTTP-Activation45", "Selection")
            dicKeysAndValues.Add("SOFTWARE\Microsoft\ServerManager\ServicingStorage\ServerComponentCache\NET-WCF-HTTP-Activation45", "InstallState")

            Dim regDisabledFeature As RegistryKey = Nothing

            For Each kvpOSKeyAndValues As KeyValuePair(Of String, String) In dicKeysAndValues
                ' Once a key has opened, later entries are skipped even if its value was missing,
                ' so the second location is consulted only when the first key does not exist.
                If regDisabledFeature Is Nothing Then

                    regDisabledFeature = regOSArchitecture.OpenSubKey(kvpOSKeyAndValues.Key)

                    If regDisabledFeature IsNot Nothing Then
                        ' A value that is present is converted with CBool, so a nonzero number
                        ' reads as True and zero as False. A key whose value name is absent reads
                        ' as False.
                        Dim retValue = regDisabledFeature.GetValue(kvpOSKeyAndValues.Value)

                        If retValue IsNot Nothing Then
                            blnIsEnabled = CBool(retValue)
                        Else
                            blnIsEnabled = False
                        End If
                    End If

                End If
            Next

            ' Reached only when neither registry key exists. The PowerShell query then decides,
            ' and if it fails or reports no State the result stays Nothing.
            If Not blnIsEnabled.HasValue Then

                Dim scrExecuteScript As ScriptExecutor = FENSALIXObjectFactory.CreateObject(Of ScriptExecutor)()
                scrExecuteScript.Initialise("Get-WindowsOptionalFeature -Online -FeatureName WCF-HTTP-Activation45")

                ' Each result object is inspected. Exit For leaves only the property loop, so with
                ' several objects the last one carrying a State property decides.
                If scrExecuteScript.Execute().IsAllValid AndAlso scrExecuteScript.PowerShell_Results IsNot Nothing Then
                    For Each psoResult As System.Management.Automation.PSObject In scrExecuteScript.PowerShell_Results
                        If psoResult.Properties IsNot Nothing Then
                            For Each prtProperty As System.Management.Automation.PSPropertyInfo In psoResult.Properties
                                If prtProperty.Name.Equals("State") Then
                                    ' Only the exact, case-sensitive "Enabled" counts as
                                    ' installed; any other state, such as "Disabled", gives False.
                                    If prtProperty.Value.ToString.Equals("Enabled") Then
                                        blnIsEnabled = True
                                        Exit For
                                    Else
                                        blnIsEnabled = False
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Next

                End If


            End If


            ' Both keys are released before returning. At most one feature subkey was opened
            ' because the loop stops looking after the first success.
            regOSArchitecture.Dispose()

            If regDisabledFeature IsNot Nothing Then
                regDisabledFeature.Dispose()
            End If

            Return blnIsEnabled

        End Get
    End Property
#End Region


#Region "IIS Helper Methods Core"
    '============================== IIS Helper Methods ======================

    Protected Overridable Sub ValidateIIS6MetabaseInstalledCore(rules As FENSALIXBrokenRulesList)
        ' Adds a strict rule with manual steps for turning on the Windows feature when the
        ' metabase compatibility layer is missing.
        If Not IISManager.IIS6MetabaseInstalled Then
            Dim ruleMessage As String = "'IIS Metabase and IIS 6 Configuration Compatibility' is not installed on this machine." & ControlChars.NewLine
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "Installing the Web Application/Service component requires the 'IIS Metabase and IIS 6 Configuration Compatibility' feature." & ControlChars.NewLine
            ruleMessage &= "To add 'IIS Metabase and IIS 6 Configuration Compatibility' feature;" & ControlChars.NewLine
            ruleMessage &= "- Open Control Panel and navigate to 'Programs and Features'" & ControlChars.NewLine
            ruleMessage &= "- Select the option to 'Turn Windows features on or off'" & ControlChars.NewLine
            ruleMessage &= "- Expand 'Internet Information Services' and locate 'IIS 6 Management Compatibility'" & ControlChars.NewLine
            ruleMessage &= "- Select the option 'IIS Metabase and IIS 6 configuration compatibility' and press OK" & ControlChars.NewLine
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "For help about prerequisites see 'Web (Server Component)' in the installation instructions"

            rules.Add(ruleMessage, EnforcementLevel.StrictEnforcement)
        End If
    End Sub

    ''' <summary>
    ''' Both a definite "not installed" and an unknown answer add the same strict rule; they differ
    ''' only in the first sentence.
    ''' </summary>
    Protected Overridable Sub ValidateWebServiceHTTPActivationInstalledCore(rules As FENSALIXBrokenRulesList)
        Dim ruleMessage As String = Nothing

        ' Goes through the Shared property and therefore GetInstance, so an override of
        ' IsWebServiceHTTPActivationInstalledCore changes this check too.
        Dim blnWCFHTTPActivationCheck As Boolean? = IsWebServiceHTTPActivationInstalled
        ' HasValue is tested first so that Not is applied only to a real False. When the value is
        ' True, neither branch runs and ruleMessage stays Nothing.
        If blnWCFHTTPActivationCheck.HasValue AndAlso Not blnWCFHTTPActivationCheck Then
            ruleMessage = "'WCF Services HTTP Activation' is not installed on this machine." & ControlChars.NewLine
        ElseIf blnWCFHTTPActivationCheck Is Nothing Then
            ' An unknown state is treated as strictly as a missing feature, so a machine where
            ' neither registry nor PowerShell answers cannot pass this check.
            ruleMessage = "Could not determine if 'WCF Services HTTP Activation' is installed on this machine." & ControlChars.NewLine
        End If


        ' A Nothing message means the feature was found installed, and no rule is added.
        If Not FENSALIXBlankLibrary.IsBlank(ruleMessage) Then
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "Installing the Web Application/Service component requires the 'WCF Services HTTP Activation' feature." & ControlChars.NewLine
            ruleMessage &= "To add 'WCF Services HTTP Activation' feature;" & ControlChars.NewLine
            ruleMessage &= "- Open Control Panel and navigate to 'Programs and Features'" & ControlChars.NewLine
            ruleMessage &= "- Select the option to 'Turn Windows features on or off'" & ControlChars.NewLine
            ruleMessage &= "- Expand '.NET Framework 4.<x> Features/Advanced Services' and locate 'WCF Services'" & ControlChars.NewLine
            ruleMessage &= "- Select the option 'HTTP Activation' and press OK" & ControlChars.NewLine
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "For help about prerequisites see 'Web (Server Component)' in the installation instructions"
            rules.Add(ruleMessage, EnforcementLevel.StrictEnforcement)
        End If
    End Sub


#Region " AtLeastOneComponentSelected "
    ''' <summary>
    ''' Adds a warning when none of the passed checkboxes is checked. The wording changes between
    ''' installation and upgrade according to install.IsNewInstall.
    ''' </summary>
    Protected Overridable Sub ValidateAtLeastOneComponentSelectedCore(rules As FENSALIXBrokenRulesList, install As Install, ParamArray Components As iwComponentCheckbox())
        Dim blnOneSelected As Boolean = False
        ' The loop runs over every checkbox without stopping early; a single checked box is enough
        ' to pass.
        For Each Component In Components
            If Component.Checked Then
                blnOneSelected = True
            End If
        Next
        If Not blnOneSelected Then
            Dim Message As String = "At least one component must be selected for <action> before continuing."
            ' For a new install the message reads "...selected for installation before
            ' continuing."; otherwise "upgrade" replaces the placeholder.
            If install.IsNewInstall Then
                Message = Message.Replace("<action>", "installation")
            Else
                Message = Message.Replace("<action>", "upgrade")
            End If
            rules.Add(Message, EnforcementLevel.WarningEnforcement)
        End If
    End Sub
#End Region

    Protected Overridable Sub ValidateIISInstalledCore(rules As FENSALIXBrokenRulesList)
        ' Adds a strict rule when IIS is absent, so web components cannot be installed without it.
        If Not IISManager.IISPresent Then
            Dim ruleMessage As String = "Internet Information Services (IIS) is not currently installed on this machine." & ControlChars.NewLine
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "You must install IIS in order to install a Web Application/Web Service component." & ControlChars.NewLine
            ruleMessage &= "To install IIS;" & ControlChars.NewLine
            ruleMessage &= "- Open Control Panel and navigate to 'Programs and Features'" & ControlChars.NewLine
            ruleMessage &= "- Select the option to 'Turn Windows features on or off'" & ControlChars.NewLine
            ruleMessage &= "- Turn on 'Internet Information Services' by expanding the feature and selecting" & ControlChars.NewLine
            ruleMessage &= "  the options as described in the Installation Instructions" & ControlChars.NewLine
            ruleMessage &= ControlChars.NewLine
            ruleMessage &= "For help about prerequisites see 'Web (Server Component)' in the installation instructions"

            rules.Add(ruleMessage, EnforcementLevel.StrictEnforcement)
        End If
    End Sub
#End Region

#Region " Database/WebPath Validation "

    Protected Overridable Sub ValidateWebPathCore(Install As Install, rules As FENSALIXBrokenRulesList, WebPath As String, WebPathFriendlyName As String)

        ' Placeholders: {0} is the friendly path name, {1} the action word, and {2} a newline used
        ' twice to leave a blank line before the advice.
        Dim WarningText As String = "The contents of the path specified in '{0}' will be DELETED during {1}.{2}{2}Click ""Wait, I'll fix it"" if this path is incorrect and needs changing before ignoring this warning."

        ' For example, on an upgrade with WebPathFriendlyName "Web Path" the warning begins "The
        ' contents of the path specified in 'Web Path' will be DELETED during upgrade."
        Dim Action As String = "installation"
        If Not Install.IsNewInstall Then
            Action = "upgrade"
        End If

        rules.Add(
                String.Format(WarningText,
                              WebPathFriendlyName,
                              Action,
                              ControlChars.NewLine),
                EnforcementLevel.WarningEnforcement
                 )

    End Sub

    ''' <summary>
    ''' Tests each path for compression and for being on a network drive through the Shared
    ''' wrappers, then adds one strict rule per failed kind of check.
    ''' </summary>
    Protected Overridable Sub ValidateDatabasePathsCore(rules As FENSALIXBrokenRulesList, DBDataPath As String, DBDataPathFriendlyName As String, DBLogPath As String, DBLogPathFriendlyName As String)
        Dim strErrorMessageCompressed As String = "The '{0}' specified is located on a compressed file system/drive.{1}SQL Server does not support databases located on a compressed file system/drive."
        ' This template has no {1}, so the newline passed to String.Format for network messages is
        ' ignored.
        Dim strErrorMessageNetwork As String = "The '{0}' specified cannot be located on a network drive."

        ' -- check if data or log path are located in a compressed disk or on a network drive

        Dim blnDataPathCompressed As Boolean = IsCompressedDrive(DBDataPath)
        Dim blnLogPathCompressed As Boolean = IsCompressedDrive(DBLogPath)

        ' Both drive checks return False for blank paths, so an empty log or data path adds no
        ' rule here.
        Dim blnDataPathNetwork As Boolean = IsNetworkDrive(DBDataPath)
        Dim blnLogPathNetwork As Boolean = IsNetworkDrive(DBLogPath)

        ' -- checks for compressed drives

        If blnDataPathCompressed AndAlso blnLogPathCompressed Then
            ' Passing both names joined by "' and '" fills the single {0}. With "Data Path" and
            ' "Log Path" the message reads "The 'Data Path' and 'Log Path' specified is located on
            ' a compressed file system/drive."
            rules.Add(String.Format(strErrorMessageCompressed, DBDataPathFriendlyName & "' and '" & DBLogPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        ElseIf blnDataPathCompressed Then
            rules.Add(String.Format(strErrorMessageCompressed, DBDataPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        ElseIf blnLogPathCompressed Then
            rules.Add(String.Format(strErrorMessageCompressed, DBLogPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        End If

        ' -- checks for network drives

        If blnDataPathNetwork AndAlso blnLogPathNetwork Then
            ' The same joining trick names both paths in one network rule instead of adding two.
            rules.Add(String.Format(strErrorMessageNetwork, DBDataPathFriendlyName & "' and '" & DBLogPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        ElseIf blnDataPathNetwork Then
            rules.Add(String.Format(strErrorMessageNetwork, DBDataPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        ElseIf blnLogPathNetwork Then
            rules.Add(String.Format(strErrorMessageNetwork, DBLogPathFriendlyName, ControlChars.NewLine), EnforcementLevel.StrictEnforcement)
        End If

    End Sub

#End Region

#Region " OverLoad Local SQL Server Instances "

    ''' <summary>
    ''' Asks SMO to enumerate SQL Servers with the local-only flag set and stores the table in the
    ''' shared m_tbl.
    ''' </summary>
    Protected Overridable Sub LoadLocalSQLInstancesCore()
        '========================================== SUB NAME =================================
        ' DESCRIPTION: Loads into the m_tbl variable all the Local SQL Instances
        '=================================================================================

        '======================== Find Local SQL Server Instances =============================

        FENSALIXTrace.TraceMessage("Starting to Load Local SQL Server Instances into in memory data table")
        Try
            ' If this throws, m_tbl keeps its previous value, so the trace below can report the
            ' count from an earlier successful load.
            m_tbl = SmoApplication.EnumAvailableSqlServers(True)
        Catch ex As Exception
            FENSALIXTrace.TraceMessage(ex.Message)
            'trap exception - could not load local servers
        End Try
        If Not (m_tbl Is Nothing) AndAlso Not (m_tbl.Rows Is Nothing) Then
            FENSALIXTrace.TraceMessage("Loaded '" & m_tbl.Rows.Count.ToString & "' Local SQL Server Instances into in memory data table")
        Else
            FENSALIXTrace.TraceMessage("No Local SQL Server Instances found")
        End If

    End Sub

#End Region

#Region " SetInstallVariable "

    ''' <summary>
    ''' Uses the indexer for an existing key and Add for a new one, so a key repeated across calls
    ''' never raises a duplicate-key error.
    ''' </summary>
    Protected Overridable Sub SetInstallVariableCore(key As String, value As String, Vars As InstallVariables)
        If Vars.ContainsKey(key) Then
            Vars(key) = value
        Else
            Vars.Add(key, value)
        End If
    End Sub

#End Region

#Region " ApplicationLogging "

    Protected Overridable Function GetInstallLogLocationCore() As String
        ' Places "InstallLog.txt" in the same folder as the application log. For example, a log at
        ' "C:\Logs\App.log" gives "C:\Logs\InstallLog.txt".
        Return Path.Combine(Path.GetDirectoryName(FENSALIXApplicationLoggingLibrary.ApplicationLogLocation), "InstallLog.txt")
    End Function

#End Region

#Region " Command Line "

    ''' <summary>
    ''' Runs cmd with the given arguments in a hidden window, waits for it, and lets OnProcessExited
    ''' turn a failing exit code into an exception.
    ''' </summary>
    Protected Overridable Sub ExecuteCommandLineProcessCore(Arguments As String, ProductName As String, TaskDescription As String, Task As baseMSITask)
        Dim cp As Process = Nothing
        Try

            cp = New Process

            ' The arguments go to cmd itself, so callers must include whatever switches cmd needs
            ' to run and then exit the command.
            cp.StartInfo.FileName = "cmd"
            cp.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' With blank arguments nothing is started, but the Finally block below still runs,
            ' including its one-second pause.
            If Not FENSALIXBlankLibrary.IsBlank(Arguments) Then

                cp.StartInfo.Arguments = Arguments

                FENSALIXTrace.TraceMessage("Starting command line process: " & Arguments)

                cp.Start()

                ' WaitForExit without a timeout blocks until the child process ends, so a hung
                ' installer holds this thread.
                cp.WaitForExit()

                ' Called only after the process has exited; ExitCode is read here and not before.
                OnProcessExited(cp.ExitCode, ProductName, TaskDescription, Task)

                FENSALIXTrace.TraceMessage("Completed command line process: " & Arguments)

            End If

        Catch exTechnical As FENSALIXTechnicalException
            ' Exceptions already raised by OnProcessExited carry a specific message and are
            ' rethrown unchanged, so the general handler below does not wrap them again.
            Throw
        Catch ex As Exception
            ' Other failures, such as cmd failing to start, are wrapped with exit code 0, which
            ' GetExceptionMessageText reports as "unknown".
            Throw New FENSALIXTechnicalException(GetExceptionMessageText(0, ex.Message, ProductName, TaskDescription), ex)
        Finally
            If Not cp Is Nothing Then
                cp.Close()
            End If

            ' Every call, successful or not, forces a garbage collection and then sleeps 1000 ms
            ' before returning.
            GC.Collect()
            Thread.Sleep(1000)
        End Try
    End Sub


    ''' <summary>
    ''' Maps known Windows Installer exit codes to user messages. Success codes are normalised to 0,
    ''' and any other nonzero code throws.
    ''' </summary>
    Protected Overridable Sub OnProcessExited(ExitCode As Integer, ProductName As String, TaskDescription As String, Task As baseMSITask)
        Dim strMessageText As String = ""
        Select Case ExitCode
            Case Is = 1603
                '
                ' ERROR_INSTALL_FAILURE
                ' A fatal error occurred during installation.
                '
                strMessageText = "An error occurred during installation."
            Case Is = 1605
                '
                ' ERROR_UNKNOWN_PRODUCT
                '   This action is only valid for products that are currently installed.
                '
                strMessageText = String.Format("This action is only valid if '{0}' is currently installed.", ProductName)
            Case Is = 1612
                '
                ' ERROR_INSTALL_SOURCE_ABSENT
                '   The installation source for this product is not available.
                '   Verify that the source exists and that you can access it.
                '
                strMessageText = String.Format("The original installation source for the currently installed version of '{0}' is not available. Verify that the source exists and that you can access it, otherwise contact product support desk for correct source.", ProductName)
            Case Is = 1618
                '
                ' ERROR_INSTALL_ALREADY_RUNNING
                ' Another installation is already in progress.
                ' Complete that installation before proceeding with this install.
                '
                strMessageText = "Another installation is already in progress. Complete that installation before proceeding with this install."
            ' When the task supplies a non-blank MSI path, the message includes that path; with no
            ' task, as from the three-argument ExecuteCommandLineProcess, it does not.
            Case Is = 1619, 1620
                '
                ' ERROR_INSTALL_PACKAGE_INVALID
                '   One of the following is true:
                '    1.) This installation package could not be opened.
                '     Verify that the package exists and that you can access it.
                '    2.) The Package was not the correct format. To access the valid
                '    installation package, contact the software manufacturer.
                '
                If Not Task Is Nothing AndAlso Not FENSALIXBlankLibrary.IsBlank(Task.PathToMSI) Then
                    strMessageText = String.Format("The '{0}' MSI installation package could not be opened. Verify that the MSI package exists and is accessible from its specified location: '{1}'.", ProductName, Task.PathToMSI)
                Else
                    strMessageText = String.Format("The '{0}' MSI installation package could not be opened. Verify that the MSI package exists and is accessible from its specified location.", ProductName)
                End If
            Case Is = 1638
                '
                ' ERROR_PRODUCT_VERSION
                ' Another version of this product is already installed.
                ' Installation of this version cannot continue.
                ' To configure or remove the existing version of this product, 
                ' use Add/Remove Programs on the Control Panel.
                '
                strMessageText = String.Format("Another version of the '{0}' is already installed. Installation of this version cannot continue. To configure or remove the existing version of the '{0}', use Add/Remove Programs on the Control Panel.", ProductName)
            Case Is = 0, Is = 1641, Is = 3010
                '
                'No Error or Success with reboot or restart required
                '
                ExitCode = 0

        End Select
        ' A code not listed above, such as 5, keeps its value and an empty message, so the
        ' exception shows the code with no explanation after it.
        If Not ExitCode = 0 Then
            Throw New FENSALIXTechnicalException(GetExceptionMessageText(ExitCode, strMessageText, ProductName, TaskDescription))
        End If

    End Sub

    ''' <summary>
    ''' Builds the exception text from the task name, exit code and message, then appends the whole
    ''' install log when one exists.
    ''' </summary>
    Protected Overridable Function GetExceptionMessageText(ExitCode As Integer, Message As String, ProductName As String, TaskDescription As String) As String
        ' For example, task "Install Service" with code 1618 gives "An error occurred running the
        ' task 'Install Service' and exited with code '1618'." followed by two line breaks and the
        ' message. Code 0 prints 'unknown'.
        Dim strMessage As String = String.Format("An error occurred running the task '{0}' and exited with code '{1}'.{2}{3}{4}", TaskDescription, IIf(ExitCode = 0, "unknown", ExitCode), vbCrLf, vbCrLf, Message)
        Try
            ' Uses the InstallLogLocation property, which goes through GetInstance, so an
            ' overridden log location is honoured here.
            If File.Exists(InstallLogLocation) Then

                Dim strInstallLog As String = File.ReadAllText(InstallLogLocation)

                If Not FENSALIXBlankLibrary.IsBlank(strInstallLog) Then
                    ' The entire log text is appended under a heading naming the product, so a
                    ' large log makes the exception message large too.
                    strMessage = String.Format("{0}{1}{1}'{2}' installation package error log:{1}{3}", strMessage, vbCrLf, ProductName, strInstallLog)
                End If

            End If
        Catch ex As Exception
            'Trap all errors. Nothing can be done at this point. 
        End Try

        Return strMessage
    End Function

#End Region

#Region " Is Service Installed "

    ''' <summary>
    ''' Compares against each service's ServiceName, not its display name, ignoring case, and stops
    ''' at the first match.
    ''' </summary>
    Protected Overridable Function ServiceExistsCore(InstalledServiceName As String) As Boolean
        FENSALIXCheck.CheckNotBlank(InstalledServiceName, "ServiceName (if called from an install Task check that the Task property is set)")

        Dim blnServiceFound As Boolean = False

        For Each scServiceController As System.ServiceProcess.ServiceController In System.ServiceProcess.ServiceController.GetServices()
            If scServiceController.ServiceName.Equals(InstalledServiceName, StringComparison.OrdinalIgnoreCase) Then
                blnServiceFound = True
                FENSALIXTrace.TraceMessage("An installed Service called '" & InstalledServiceName & "' was found.")
                Exit For
            End If
        Next

        Return blnServiceFound
    End Function

#End Region

#Region " Is Application Installed "

    ''' <summary>
    ''' An application counts as installed when the Windows Installer lookup returns a non-blank
    ''' product code. The lookup goes through the Shared wrapper and so through GetInstance.
    ''' </summary>
    Protected Overridable Function ApplicationExistsCore(InstalledProductName As String) As Boolean
        FENSALIXCheck.CheckNotBlank(InstalledProductName, "ProductName (if called from an install Task check that the Task property is set)")

        Dim blnApplicationFound As Boolean = False

        If Not FENSALIXBlankLibrary.IsBlank(FindInstalledProductCodeUsingWindowsInstaller(InstalledProductName)) Then
            FENSALIXTrace.TraceMessage("An installed application called '" & InstalledProductName & "' was found.")
            blnApplicationFound = True
        End If

        Return blnApplicationFound
    End Function

#End Region

#Region " Find the Database Version "

    ''' <summary>
    ''' Reads the version row from the database's version table through the SMO server held in Vars
    ''' and returns it as a Version.
    ''' </summary>
    Protected Overridable Function FindDatabaseVersionCore(ByVal DatabaseName As String, Vars As InstallVariables) As Version
        FENSALIXCheck.CheckNotBlank(DatabaseName, NameOf(DatabaseName))

        Dim strVersionStorageTable As String
        Dim DBVersion As Version = Nothing

        Dim strSqlQuery As String

        ' Both the server and the database must exist; otherwise no query is run and Nothing is
        ' returned.
        If Vars.Server IsNot Nothing AndAlso Vars.Server.Databases.Contains(DatabaseName) Then

            strVersionStorageTable = "_FENSALIXVersion"


            strSqlQuery = "SELECT '0.' + CAST(MajorVersion as varchar) + '.' + CAST(MinorVersion as varchar) + '.' + CAST(Revision as varchar) as Version FROM {0}"

            ' "_FENSALIXVersion" is preferred. Otherwise "_FENSALIX_Version" is queried
            ' without checking that it exists, and a failing query is swallowed below.
            If Vars.Server.Databases(DatabaseName).Tables.Contains(strVersionStorageTable) Then
                strSqlQuery = String.Format(strSqlQuery, strVersionStorageTable)
            Else
                strSqlQuery = String.Format(strSqlQuery, "_FENSALIX_Version")
            End If

            Dim dsVendorHomeVersion As DataSet = Nothing

            Try
                ' Query errors are discarded, leaving the dataset Nothing, so a missing table
                ' simply yields a Nothing version.
                dsVendorHomeVersion = Vars.Server.Databases(DatabaseName).ExecuteWithResults(strSqlQuery)
            Catch ex As Exception
            End Try

            ' Only the first row of the first table is read; any further rows are ignored.
            If dsVendorHomeVersion IsNot Nothing AndAlso dsVendorHomeVersion.Tables(0).Rows.Count > 0 Then
                DBVersion = New Version(CStr(dsVendorHomeVersion.Tables(0).Rows(0)("Version")))
            End If

        End If

        Return DBVersion
    End Function

#End Region

#Region " Find a MSI Installed Product Name from Windows Installer "


    ''' <summary>
    ''' Walks every product Windows Installer reports and returns the code of the first whose
    ''' installed name equals the requested one. An empty string means not found or failed.
    ''' </summary>
    Protected Overridable Function FindInstalledProductCodeUsingWindowsInstallerCore(InstalledProductName As String) As String
        Dim strFoundProductCode As String = ""

        ' A blank name returns an empty string at once, without creating the COM object.
        If FENSALIXBlankLibrary.IsBlank(InstalledProductName) Then
            Return strFoundProductCode
        End If

        Dim objWindowsInstaller As WindowsInstaller.Installer
        Try
            'Function requires interop component Microsoft Windows Installer Object 2.0

            objWindowsInstaller = CType(CreateObject("WindowsInstaller.Installer"), WindowsInstaller.Installer)

            If objWindowsInstaller IsNot Nothing Then
                ' Each entry in Products is a product code string, and its name is looked up one
                ' by one below.
                For Each strLoopProductCode As String In objWindowsInstaller.Products

                    Dim strLoopInstalledProductName As String = ""

                    Try
                        ' A product whose name cannot be read is logged and compared as an empty
                        ' name, so one bad entry does not stop the search.
                        strLoopInstalledProductName = objWindowsInstaller.Item(strLoopProductCode, "InstalledProductName")
                    Catch ex As Exception
                        FENSALIXApplicationLoggingLibrary.WriteException(ex, "WARNING: An error occurred reading product name for product code for '" & strLoopProductCode & "'.", Nothing)
                    End Try

                    ' The comparison uses VB "=" on the whole name, so a partial name does not
                    ' match.
                    If strLoopInstalledProductName = InstalledProductName Then
                        strFoundProductCode = strLoopProductCode
                        FENSALIXTrace.TraceMessage("Product code '" & strLoopProductCode & "' found for Installed Product Name '" & InstalledProductName & "'")
                        Exit For
                    End If

                Next
            End If

        Catch ex As BadImageFormatException
            'In Windows Svr 2003 running as SYSTEM - the Task will fail - but running as Admin user it works
            '  - SYSTEM Account will require permissions to read file
            FENSALIXApplicationLoggingLibrary.WriteException(ex, "WARNING: An error occurred obtaining the installed product code for '" & InstalledProductName & "'. Loading the WindowsInstaller COM Object failed.", Nothing)
        Catch ex As Exception
            FENSALIXApplicationLoggingLibrary.WriteException(ex, "WARNING: An error occurred obtaining the installed product code for '" & InstalledProductName & "'", Nothing)
        End Try

        Return strFoundProductCode
    End Function

#End Region

#Region " IIS Helper Methods Core"
    '============================== IIS Helper Methods ======================

    Protected Overridable Function DoesIISAppplicationPoolExistCore(Name As String) As Boolean
        ' Existence is decided by the same search as FindIISAppplicationPoolCore, so both agree on
        ' name matching and the IIS version rule.
        If FindIISAppplicationPoolCore(Name) IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Searches the IIS metabase AppPools node through ADSI and returns the matching child entry,
    ''' or Nothing.
    ''' </summary>
    Protected Overridable Function FindIISAppplicationPoolCore(Name As String) As DirectoryEntry
        Dim deFoundAppPool As DirectoryEntry = Nothing

        ' Below IIS 6 the search is skipped entirely and Nothing is returned.
        If IISManager.IISVersion > IISVersion.IIS5 Then
            'App Pools are not legacy and only exist in IIS6 and above
            Using deAppPools As DirectoryEntry = New DirectoryEntry("IIS://localhost/W3SVC/AppPools")
                For Each deChildEntry As DirectoryEntry In deAppPools.Children
                    ' The comparison ignores case. Entries that do not match are disposed,
                    ' and the returned entry is left for the caller.
                    If deChildEntry.Name.ToLower = Name.ToLower Then
                        deFoundAppPool = deChildEntry
                        Exit For
                    End If
                    deChildEntry.Dispose()
                Next
            End Using
        End If

        Return deFoundAppPool
    End Function

#End Region

#Region " Is User Valid "

    ''' <summary>
    ''' Checks credentials by binding to LDAP as the given user and running a one-level search. Any
    ''' exception, including a failed bind, counts as invalid.
    ''' </summary>
    Protected Overridable Function IsUserValidCore(UserName As String, Password As String) As Boolean

        Dim blnValid As Boolean = False

        Dim strUsername As String = UserName

        Dim strAcctName = GetUserName(strUsername)
        Dim strDomainName = GetDomainName(strUsername)

        Dim deUserValid As DirectoryEntry = New DirectoryEntry("LDAP://" & strDomainName, strAcctName, Password)
        Dim dsSearcherValid As DirectorySearcher = New DirectorySearcher(deUserValid)
        ' OneLevel limits the search to direct children of the bound entry; only the success of
        ' the bind and search matters, not what is found.
        dsSearcherValid.SearchScope = System.DirectoryServices.SearchScope.OneLevel

        Try
            'this is just an attempt to bind to the LDAP object
            'It should fail if the account does not exists
            blnValid = (dsSearcherValid.FindOne IsNot Nothing)
        Catch
            ' A wrong password, unknown account or unreachable domain all end here as False, with
            ' no detail kept.
            blnValid = False
        Finally
            ' Both directory objects are disposed whether or not the search succeeded.
            If deUserValid IsNot Nothing Then deUserValid.Dispose()
            If dsSearcherValid IsNot Nothing Then dsSearcherValid.Dispose()
        End Try

        Return blnValid

    End Function

    Protected Overridable Function GetUserName(FullUserName As String) As String
        If FullUserName.Contains("\") Then
            ' For "CORP\svc" this returns "svc". Only the first backslash splits, so "A\B\C"
            ' returns "B\C".
            Return FullUserName.Substring(FullUserName.IndexOf("\") + 1)
        Else
            Return FullUserName
        End If
    End Function

    Protected Overridable Function GetDomainName(FullUserName As String) As String
        If FullUserName.Contains("\") Then
            ' For "CORP\svc" this returns "CORP"; a name without a backslash yields "." instead.
            Return FullUserName.Substring(0, FullUserName.IndexOf("\"))
        Else
            Return "."
        End If
    End Function

#End Region

#Region " Can Create OLE DB Connections "

    ''' <summary>
    ''' Tries once to open an OLE DB connection to the file and caches the outcome in the shared
    ''' field. Blank paths return False without touching the cache.
    ''' </summary>
    Protected Overridable Function CanCreateOLEDBConnectionToFileCore(ByVal FilePath As String, ByVal SourceObject As String) As Boolean
        If FENSALIXBlankLibrary.IsBlank(FilePath) Then
            Return False

        End If
        ' The test runs only while the cache is Nothing, so the first non-blank path decides the
        ' answer for every later call.
        If Not m_blnOLEDBConnectionCreated.HasValue Then

            ' Set to False before the attempt so that the cache holds a value even if something
            ' unexpected escapes the inner handlers.
            m_blnOLEDBConnectionCreated = False

            Dim cOLEDBConnectionType As New CCCOLEDBAccessConnectionType
            cOLEDBConnectionType.DataSource = FilePath

            ' SourceType and Source are set before CreateOLEDBConnection, naming SourceObject as
            ' the table the connection targets.
            With New CCCOLEDBConnectionLibrary(cOLEDBConnectionType)

                .SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
                .Source = SourceObject

                Dim oleConnection As OleDbConnection = Nothing
                Try

                    oleConnection = .CreateOLEDBConnection()
                    ' Reaching this line means the connection was created without an exception,
                    ' which is what counts as success.
                    m_blnOLEDBConnectionCreated = True

                Catch ex As Exception
                    ' The logging call is wrapped in its own Try so that a logging failure cannot
                    ' replace the connection failure.
                    Try
                        FENSALIXApplicationLoggingLibrary.WriteException(ex, "WARNING: Testing OLEDB connection to specified file failed.", Nothing)
                    Catch
                        'Trap and Exception error message in Application Log
                    End Try
                    m_blnOLEDBConnectionCreated = False
                Finally
                    ' ensure connection is closed and disposed no matter what
                    If oleConnection IsNot Nothing Then
                        ' The connection is closed and disposed in Finally, so a successful test
                        ' leaves nothing open.
                        .CloseConnectionIfOpen(oleConnection)
                        oleConnection.Dispose()
                    End If

                    ' Only in a 64-bit process is the stored result revised after the attempt; in
                    ' a 32-bit process it stays as the Try or Catch set it.
                    If Is64bitProcess Then
                        'If 64 bit process and connected then let user know they need both x32 and x64 OLEDB Provider
                        If m_blnOLEDBConnectionCreated.Value Then
                            Try
                                FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("OLEDB Connection was successful but the setup is running as 64bit process - indicating that the required 32bit OLEDB Driver versions are not present", LogMessageType.Information)
                            Catch ex As Exception
                                'Trap error if thrown
                            End Try

                            'Cannot trust the OLEDB Connection in 64bit OS so cannot be certain about whether the install will succeed
                            m_blnOLEDBConnectionCreated = False

                        Else
                            m_blnOLEDBConnectionCreated = True
                        End If
                    End If

                End Try

            End With


        End If

        ' Returns the cached value; HasValue is always True here because the field was set before
        ' the attempt.
        Return m_blnOLEDBConnectionCreated.Value

    End Function

#End Region

#Region " FreeSpace "


#Region " GetAvailableFreeSpace "

    ''' <summary>
    ''' Returns whole gibibytes free on the drive holding the named path variable, or Nothing when
    ''' the variable is absent or the drive cannot be read.
    ''' </summary>
    Protected Overridable Function GetAvailableFreeSpaceCore(Install As Install, ByVal DBDataPathVariableName As String) As Integer?

        ' Assigning to the function name sets the return value, so every path that skips the later
        ' assignment, including the swallowed exception, returns Nothing.
        GetAvailableFreeSpaceCore = Nothing

        Try
            If (Install IsNot Nothing) AndAlso
                    (Install.Vars IsNot Nothing) AndAlso
                    Install.Vars.ContainsKey(DBDataPathVariableName) Then

                ' Only the root is used: "D:\SQL\Data" becomes "D:\", so free space is measured
                ' for the whole drive, not the folder.
                Dim strDriveName As String = Path.GetPathRoot(Install.Vars(DBDataPathVariableName))

                Dim infDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(strDriveName)

                ' The factor is about 1/1073741824 (1/2^30). For example, 53,687,091,200 free
                ' bytes gives 50, and 524,288,000 bytes gives 0 because CInt rounds 0.49 down.
                GetAvailableFreeSpaceCore = CInt(infDrive.AvailableFreeSpace * 9.31322575E-10)

            End If

        Catch ex As Exception
            'Trap error - Cannot access database path - likely a drive that is not available 
        End Try

    End Function

#End Region

#Region " IsCompressedDrive(ByVal Path As String) As Boolean "

    ''' <summary>
    ''' Reads the attribute flags of the given directory and reports whether the Compressed bit is
    ''' set. Blank paths and any read failure return False.
    ''' </summary>
    Protected Overridable Function IsCompressedDriveCore(ByVal Path As String) As Boolean

        Dim blnCompressed As Boolean = False

        If FENSALIXBlankLibrary.IsBlank(Path) Then
            Return blnCompressed

        End If

        ' The path itself is examined, not its drive root, so a compressed folder on an
        ' uncompressed drive still reports True.
        Try
            ' Get a directory object => attributes
            Dim directory As New DirectoryInfo(Path)

            ' Check if compressed
            If (directory.Attributes And FileAttributes.Compressed) = FileAttributes.Compressed Then
                blnCompressed = True
            End If

        Catch ex As Exception
            ' A path that cannot be read, for example one that does not exist yet, is treated as
            ' not compressed.
            blnCompressed = False
        End Try

        Return blnCompressed

    End Function

#End Region

#Region "IsNetworkDrive Path As String) As boolean "

    ''' <summary>
    ''' Uses the path's drive type, with one exception message treated as a sign of a UNC path.
    ''' Blank paths and other failures return False.
    ''' </summary>
    Protected Overridable Function IsNetworkDriveCore(ByVal Path As String) As Boolean
        Dim blnNetworkDrive As Boolean = False

        If FENSALIXBlankLibrary.IsBlank(Path) Then
            Return blnNetworkDrive
        End If

        Try
            ' Get a Drive object => DriveType.Network
            Dim drive As New DriveInfo(Path)

            ' Check if network drive
            If drive.DriveType = DriveType.Network Then
                ' Mapped network drives report DriveType.Network here, so a drive letter mapped to
                ' a share counts as network.
                blnNetworkDrive = True
            End If

        Catch objArgEx As ArgumentException
            'throws exception says object must be a root directory if received a UNC path to a directory that does not exist
            If objArgEx.Message IsNot Nothing AndAlso objArgEx.Message.Contains("Object must be a root directory") AndAlso Path.StartsWith("\\") Then
                ' A path starting with "\\" whose DriveInfo construction fails with the
                ' root-directory message is counted as a network location.
                blnNetworkDrive = True
            Else
                blnNetworkDrive = False
            End If
        Catch ex As Exception
            blnNetworkDrive = False
        End Try

        Return blnNetworkDrive

    End Function

#End Region

#End Region

#Region " File Exists "

    ''' <summary>
    ''' Returns File.Exists, with any exception reported as False rather than propagated.
    ''' </summary>
    Protected Overridable Function DoesFileExistCore(ByVal FilePath As String) As Boolean

        ' Nullable so that an exception leaves it without a value, which the check below turns
        ' into False.
        Dim blnExists As Boolean?

        Try
            blnExists = File.Exists(FilePath)
        Catch ex As Exception
            'ignore exceptions, just check if we get a value
        End Try

        If blnExists.HasValue Then
            Return blnExists.Value
        Else
            Return False
        End If

    End Function


#End Region

    ''' <summary>
    ''' Looks up a website by ID through an IISManager created by the object factory, then asks it
    ''' for the named virtual directory.
    ''' </summary>
    Protected Overridable Function FindVirtualDirectoryCore(VirtualDirectoryName As String, WebSiteID As Integer) As DirectoryEntry
        ' A blank name fails here before IIS is consulted.
        FENSALIXCheck.CheckNotBlank(VirtualDirectoryName, "Virtual Directory Name")

        Dim deVirtualDirectory As DirectoryEntry = Nothing

        Dim iisIISManager As IISManager = FENSALIXObjectFactory.CreateObject(Of IISManager)()

        ' IISPresent is read from the type, while the website lookup uses the factory-created
        ' instance.
        If IISManager.IISPresent Then
            Dim webWebsiteToPeek As Website = iisIISManager.Websites.FindByID(WebSiteID)

            If webWebsiteToPeek IsNot Nothing Then
                deVirtualDirectory = webWebsiteToPeek.FindVirtualDirectory(VirtualDirectoryName)
                If deVirtualDirectory IsNot Nothing Then
                    Return deVirtualDirectory
                End If
            Else
                ' An unknown website ID throws instead of returning Nothing, so callers can tell a
                ' missing site from a missing virtual directory.
                Throw New FENSALIXTechnicalException("The specified website was not found in IIS")
            End If
        Else
            Throw New FENSALIXTechnicalException("IIS is not installed so searching for a virtual directory within a website is not available")
        End If

        ' Reached only when the website exists but has no virtual directory with that name.
        Return Nothing

    End Function

End Class
