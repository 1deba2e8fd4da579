' Drives a Windows Forms setup wizard from an install definition, the first *.install file found.
' OnWizardInitialise must run first: it creates the Install object that every other member reads.
' It then restores install variables from a *.install.vars file or from the registry, and copies
' native DLLs embedded for the process bitness next to the executable. Subclass steps are added,
' followed by fixed perform-update and finish steps. Each step is shown or skipped by its
' deployment component and by install or upgrade mode. On close, credentials and per-run variables
' are pruned and the rest are saved under HKLM, unless the variables came from a file.
Imports System.Reflection
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports System.Xml
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Every step added to this wizard must derive from baseSetupWizardStep, because
''' OnWizardShouldStepOccur and ClearVarsAndUninitialiseSteps cast each step to that type and would
''' throw otherwise.
''' </summary>
Public Class baseSetupWizard

	Inherits CCCbaseWizardForm

#Region "Class Properties"

	' Property to indicate which steps in the Wizard should run depending
	' on which components are activated in the deployment file. The deployment
	' file contains a separate section for configuring each component. The
	' following component names should be used in the deployment file so
	' that the steps in the Wizard run correctly -

	Protected m_strDatabaseComponentName As String = "DB"
	Protected m_strWindowsServiceComponentName As String = "Service"
	Protected m_strWindowsAppComponentName As String = "App"
	Protected m_strDeployFileComponentName As String = "Deploy"
    Protected m_strWebAppComponentName As String = "Web"
    ''' <summary>
    ''' SetComponentNames does not take this name, so a subclass that uses a different ProAPI
    ''' section name must assign this field directly.
    ''' </summary>
    Protected m_strProAPIComponentActive As String = "ProAPI"

    ''' <summary>
    ''' Only the FormClosing handler reads this flag; when True, variables are neither pruned nor
    ''' written to the registry on close.
    ''' </summary>
    Protected m_VarsFromFile As Boolean = False

    ''' <summary>
    ''' Stays Nothing until OnWizardInitialise runs, so every property that goes through Install
    ''' throws a NullReferenceException if read earlier.
    ''' </summary>
    Protected m_Install As Install

    '' <summary>
    '' Keeps represents the Error that occured during the installtion with the name of the step in which the Error occured
    '' </summary>    
    Protected m_clnInstallErrors As New Dictionary(Of String, Exception)

    ''' <summary>
    ''' Each Is*ComponentActive property asks Install whether the deployment section with the
    ''' configured name is active, so renaming a component through SetComponentNames changes which
    ''' steps appear.
    ''' </summary>
    Public Overridable ReadOnly Property IsDatabaseComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strDatabaseComponentName)
        End Get
    End Property

    Public Overridable ReadOnly Property IsWindowsServiceComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strWindowsServiceComponentName)
        End Get
    End Property

    Public Overridable ReadOnly Property IsDeployFileComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strDeployFileComponentName)
        End Get
    End Property

    Public Overridable ReadOnly Property IsWindowsAppComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strWindowsAppComponentName)
        End Get
    End Property

    Public Overridable ReadOnly Property IsProAPIComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strProAPIComponentActive)
        End Get
    End Property

    Public Overridable ReadOnly Property IsWebAppComponentActive() As Boolean
        Get
            Return Me.Install.IsComponentActive(m_strWebAppComponentName)
        End Get
    End Property

    Public Shared ReadOnly Property ProgramFilesPath() As String
        Get
            Return DeploymentLibrary.ProgramFilesPath
        End Get
    End Property

    Public Shared ReadOnly Property ProgramFilesx86Path() As String
        Get
            Return DeploymentLibrary.ProgramFilesx86Path
        End Get
    End Property

    Public ReadOnly Property Install() As Install
        Get
            Return m_Install
        End Get
    End Property

    ''' <summary>
    ''' Holds the error that occured during the install 
    ''' </summary>
    ''' <value>Dictionary(Step Name, Exception)</value>
    ''' <returns>Dictionary(Step Name, Exception)</returns>
    Public ReadOnly Property InstallErrors() As Dictionary(Of String, Exception)
        Get
            Return m_clnInstallErrors
        End Get
    End Property

    Public ReadOnly Property InstallProductName() As String
        Get
            Return Me.Install.ProductName
        End Get
    End Property

	''' <summary>
	''' The base version stores the names and nothing else; an override can pass its own names on to
	''' this base implementation to change which deployment sections the steps look up.
	''' </summary>
	Protected Overridable Sub SetComponentNames(ByVal Database As String, ByVal WindowsService As String, ByVal DeployFile As String, ByVal WindowsApp As String, ByVal WebApp As String)

		m_strDatabaseComponentName = Database
		m_strWindowsServiceComponentName = WindowsService
		m_strDeployFileComponentName = DeployFile
		m_strWindowsAppComponentName = WindowsApp
        m_strWebAppComponentName = WebApp

	End Sub

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' The order matters here: task types are registered first, then the install definition is
    ''' loaded, then variables are restored. Native DLLs are copied before any install work runs,
    ''' and steps are added last so that the perform-update and finish steps close the sequence.
    ''' </summary>
    Public Overrides Sub OnWizardInitialise()

		MyBase.OnWizardInitialise()

		' Passes the current field values, so an override sees the defaults and may replace them
		' before any step checks a component.
		SetComponentNames(m_strDatabaseComponentName, m_strWindowsServiceComponentName, m_strDeployFileComponentName, m_strWindowsAppComponentName, m_strWebAppComponentName)

		' Task types are collected from both this library and the entry executable, so tasks
		' defined in the derived setup program are found too.
		InstallTaskFactory.AddTasksFromAssembly(System.Reflection.Assembly.GetExecutingAssembly())
		InstallTaskFactory.AddTasksFromAssembly(System.Reflection.Assembly.GetEntryAssembly)

		If CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
			' Two levels above the executable folder: for example, an exe in C:\proj\bin\Debug
			' gives C:\proj, where the first *.install file is taken; if there is none, the (0)
			' index throws.
			Dim strDevdir As String = Directory.GetParent(My.Application.Info.DirectoryPath).Parent.FullName
            m_Install = CCCObjectFactory.CreateObject(Of Install)()
			Dim strInstallFile As String = Directory.GetFiles(strDevdir, "*.install", SearchOption.TopDirectoryOnly)(0)
			m_Install.InitialiseInstall(strInstallFile)
			' LoadVars uses only the folder of this path, so a *.install.vars file beside the
			' install file takes priority over saved registry values.
			LoadVars(strInstallFile)
			' In the base class DebugScriptPath is empty, so subclasses override it to point the
			' scripts at their source tree.
			m_Install.Vars.RootDir = DebugScriptPath
		Else
            m_Install = CCCObjectFactory.CreateObject(Of Install)()
			m_Install.InitialiseInstall(Directory.GetFiles(My.Application.Info.DirectoryPath, "*.install", SearchOption.TopDirectoryOnly)(0))
			If Environment.GetCommandLineArgs.Length > 1 Then
				' The first command-line argument is taken as a path, and only its folder is
				' searched for a *.install.vars file; with no arguments, the registry decides
				' whether this run is a new install or an upgrade.
				LoadVars(Environment.GetCommandLineArgs(1))
			Else
				LoadVarsFromRegistry()
			End If
			m_Install.Vars.RootDir = My.Application.Info.DirectoryPath
		End If

        ' Each DLL is written into the executable folder, overwriting any existing copy, so it
        ' sits next to the exe before the install executes.
        CopyResourceDLL("microsoft.sqlserver.batchparser.dll")
        'Installer for Windows XP 32 bit, require these DLLs to run/distribute .NET 4 applications.(.NET framework 4.5 and above does not required it)
        'Please refer to https://msdn.microsoft.com/en-us/library/ms235299.aspx for more detail
        CopyResourceDLL("Microsoft.VC80.CRT.MANIFEST")
        CopyResourceDLL("msvcm80.dll")
        CopyResourceDLL("msvcp80.dll")
        CopyResourceDLL("msvcr80.dll")

        ' The title becomes "ProductName ActiveInstall Version", for example "X Full 2.1", and the
        ' trace messages below reuse it.
        Me.Text = m_Install.ProductName & " " & m_Install.ActiveInstall & " " & m_Install.Version

		If m_Install.IsNewInstall Then
			CCCTrace.TraceMessage("Wizard running in Installation mode: " & Me.Text)
		Else
			CCCTrace.TraceMessage("Wizard running in Upgrade mode: " & Me.Text)
        End If

        ' The switch is matched anywhere in the raw command line. Silent mode forces Windows
        ' authentication, connects SMO to the $SQLServer variable and runs the whole install
        ' without showing any steps. The outcome goes to the event log; ExitCode 99 marks a
        ' failure, and Close is requested in either case.
        If System.Environment.CommandLine.Contains("/silent") Then
            Me.Visible = False
            Me.m_Install.Vars("$SQLAdminUseWinAuth") = "True"
            Me.m_Install.Vars.Server = New Microsoft.SqlServer.Management.Smo.Server(Me.m_Install.Vars("$SQLServer"))

            Try
                Me.Install.Execute()
                CCCApplicationLoggingLibrary.WriteEventLogEntry("Silent Upgrade: Successfully upgraded " & Me.Install.ProductName & " to version " & Me.Install.Version, LogMessageType.Information)
            Catch ex As Exception
                CCCApplicationLoggingLibrary.WriteEventLogEntry("Silent Upgrade: " & Me.Install.ProductName & " failed to upgrade to version '" & Me.Install.Version & "' with error: " & ex.ToString, LogMessageType.Error)
                System.Environment.ExitCode = 99
            Finally
                Me.Close()
            End Try

        End If

		' Add all Wizard steps

		AddWizardSteps()

		' Appended after the subclass steps so they always come last; OnWizardSetButtons
		' recognises both by type and locks navigation on them.
		Me.AddWizardStep(CCCObjectFactory.CreateObject(Of basestepPerformUpdate))
		Me.AddWizardStep(CCCObjectFactory.CreateObject(Of basestepFinish))

	End Sub

	' Declare a virtual Wizard step factory method here so that sub-classes will
	' derive from it.

	Public Overridable Sub AddWizardSteps()
    End Sub

    ''' <summary>
    ''' Copies an embedded resource to a file of the same name in the executable folder. The
    ''' resource prefix follows the process bitness rather than the OS bitness, and FileMode.Create
    ''' truncates any existing file.
    ''' </summary>
    Protected Overridable Sub CopyResourceDLL(DLLName As String)
        ' Resolves the assembly that declares baseSetupWizard, not the derived wizard, so the
        ' resources must be embedded in this library.
        Dim asm As Assembly = Assembly.GetAssembly(GetType(baseSetupWizard))

        If asm Is Nothing Then
            Throw New CCCTechnicalException("GetAssembly method did Not Return TorreNo.dll (null was returned).")
        End If

        Dim Stream As IO.Stream = Nothing

        If DeploymentLibrary.Is64bitProcess Then
            ' The resource name follows the process bitness, e.g. a 64-bit process copying
            ' msvcr80.dll reads "EvlaVan.TorreNo.x64.msvcr80.dll". If no resource matches,
            ' the stream is Nothing and the Length call below throws.
            Stream = asm.GetManifestResourceStream("EvlaVan.TorreNo.x64." & DLLName)
        Else
            Stream = asm.GetManifestResourceStream("EvlaVan.TorreNo.x86." & DLLName)
        End If

        Try
            ' An upper bound of Length - 1 gives exactly Length bytes; for example, a 4096-byte
            ' resource fills indices 0 to 4095.
            Dim buff(Stream.Length() - 1) As Byte

            If buff Is Nothing Then
                Throw New CCCTechnicalException(String.Format("Cannot allocated buffer of length({0}).", Stream.Length()))
            End If

            ' The whole resource is requested in a single Read call, and the full buffer length is
            ' then written out.
            Stream.Read(buff, 0, buff.Length)

            Dim Filename As String = Path.Combine(My.Application.Info.DirectoryPath, DLLName)

            Dim fs As New FileStream(Filename, FileMode.Create)
            Try
                fs.Write(buff, 0, buff.Length)
            Finally
                fs.Close()
                fs.Dispose()
            End Try
        Finally
            ' Runs even when the file write fails, so the resource stream is always released.
            If Stream IsNot Nothing Then
                Stream.Close()
                Stream.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty hook, called after the base rules so that a subclass has the final say on button
    ''' states.
    ''' </summary>
    Public Overridable Sub CustomSetButtons(ByVal sender As Object, ByVal e As WizardSetButtonsArgs)
    End Sub

    ''' <summary>
    ''' On the perform-update and finish steps, Previous, Cancel and Next are all disabled, so the
    ''' user cannot leave or abort while the update runs or after it ends.
    ''' </summary>
    Public Overrides Sub OnWizardSetButtons(ByVal sender As Object, ByVal e As WizardSetButtonsArgs)
        MyBase.OnWizardSetButtons(sender, e)

        If CCCTypeLibrary.IsSameOrInheritedFrom(CurrentStep, GetType(basestepPerformUpdate)) Then
            e.IsPreviousEnabled = False
            e.IsCancelEnabled = False
            e.IsNextEnabled = False
        ElseIf CCCTypeLibrary.IsSameOrInheritedFrom(CurrentStep, GetType(basestepFinish)) Then
            e.IsPreviousEnabled = False
            e.IsCancelEnabled = False
            e.IsNextEnabled = False
        End If

        ' Applies to every step: Finish is enabled only when the base wizard reports the final
        ' step.
        e.IsFinishEnabled = e.IsFinalStep

        Me.CustomSetButtons(sender, e)
    End Sub

    ''' <summary>
    ''' Before every navigation the perform-update step, if one is registered, recomputes its name
    ''' and description; a missing step is tolerated.
    ''' </summary>
    Public Overrides Sub OnWizardNavigateToStep(ByVal sender As Object, ByVal e As WizardArgs)
        Dim PerformUpdateStep As basestepPerformUpdate = CType(GetWizardStep(GetType(basestepPerformUpdate)), basestepPerformUpdate)
        If PerformUpdateStep IsNot Nothing Then
            PerformUpdateStep.SetStepNameAndDescription()
        End If
        MyBase.OnWizardNavigateToStep(sender, e)
    End Sub

    ''' <summary>
    ''' Decides whether a step is shown. The component check runs first, the install-mode filter is
    ''' ANDed in, and the licence step overrides both. For example, during an upgrade a step with
    ''' component "Web" and mode Install is skipped even if Web is active, while a step with no
    ''' component and no mode restriction is always shown.
    ''' </summary>
    Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)
        Dim Step1 As baseSetupWizardStep = DirectCast(e.WizardStep, baseSetupWizardStep)

        ' A Nothing or empty component means the step is not tied to any deployment section.
        If Step1.DeploymentComponent IsNot Nothing AndAlso Step1.DeploymentComponent <> "" Then
            e.ShouldStepOccur = m_Install.IsComponentActive(Step1.DeploymentComponent)
        Else
            e.ShouldStepOccur = True
        End If

        If Me.Install.IsNewInstall Then
            e.ShouldStepOccur = e.ShouldStepOccur And (Not Step1.ActiveForInstallMode = enmInstallMode.Upgrade)
        Else
            e.ShouldStepOccur = e.ShouldStepOccur And Step1.ActiveForInstallMode <> enmInstallMode.Install
        End If

        ' Replaces the earlier result entirely: the licence step is shown exactly when a licence
        ' URL is configured, whatever its component or mode.
        If CCCTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(basestepLicenceAgreement)) Then
            e.ShouldStepOccur = Not CCCBlankLibrary.IsBlank(DeploymentLibrary.LicenceAgreementURL)
        End If
    End Sub

    ''' <summary>
    ''' Used as RootDir only in the development environment; the empty base value is meant to be
    ''' overridden.
    ''' </summary>
    Public Overridable ReadOnly Property DebugScriptPath() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' No permission check is made; any user may open the wizard.
    ''' </summary>
    Public Overrides Function DoesUserHavePermissionToOpenForm() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns X64 for AMD64 or IA64, X86 for Intel, and Unknown for any other architecture code
    ''' reported by Windows.
    ''' </summary>
    Public Shared Function GetPlatform() As Platform

        Dim plat As Platform
        Dim m_si As New SYSTEM_INFO

        ' Windows 5.1 or later uses the native call, e.g. 6.1 does; 5.0 falls back to
        ' GetSystemInfo. The native call reports the real OS architecture even in a 32-bit process
        ' on 64-bit Windows.
        ' Without kernel32 (not Windows) the runtime's own answer is taken.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            Return If(Environment.Is64BitOperatingSystem, Platform.X64, Platform.X86)
        ElseIf Environment.OSVersion.Version.Major > 5 OrElse (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor >= 1) Then
            ' GetNativeSystemInfo is available only on Windows XP, Windows Server 2003, Windows Vista, and on Windows Server 2008
            'If you call them on an older version of Windows you get an entry point not found error and your program will not load.
            GetNativeSystemInfo(m_si)
        Else
            ' Windows 5.0 branch: GetSystemInfo reports the architecture as seen by the running
            ' process.
            GetSystemInfo(m_si)
        End If
        ' The field is filled by the native call through the ByRef structure; for example, code 9
        ' (AMD64) maps to X64.
        Select Case m_si.wProcessorArchitecture
            Case PROCESSOR_ARCHITECTURE_AMD64, PROCESSOR_ARCHITECTURE_IA64
                plat = Platform.X64
            Case PROCESSOR_ARCHITECTURE_INTEL
                plat = Platform.X86
            Case Else
                plat = Platform.Unknown
        End Select
        Return plat
    End Function


#End Region

    ''' <summary>
    ''' Mirrors the Win32 SYSTEM_INFO layout field by field. The first two UShorts stand for the
    ''' union at the start of that structure, and the IntPtr and UIntPtr fields make the size follow
    ''' the process bitness.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure SYSTEM_INFO
        Public wProcessorArchitecture As UShort
        Public wReserved As UShort
        Public dwPageSize As UInteger
        Public lpMinimumApplicationAddress As IntPtr
        Public lpMaximumApplicationAddress As IntPtr
        Public dwActiveProcessorMask As UIntPtr
        Public dwNumberOfProcessors As UInteger
        Public dwProcessorType As UInteger
        Public dwAllocationGranularity As UInteger
        Public wProcessorLevel As UShort
        Public wProcessorRevision As UShort
    End Structure

    ' Win32 GetSystemInfo Function
    ' Available in Microsoft Windows 2000 and later.
    ' Uses: kernel32.dll
    <DllImport("kernel32.dll")> _
    Private Shared Sub GetSystemInfo(ByRef lpSystemInfo As SYSTEM_INFO)
    End Sub

    ' Win32 Constants
    Private Const PROCESSOR_ARCHITECTURE_INTEL As UShort = 0

    Private Const PROCESSOR_ARCHITECTURE_IA64 As UShort = 6

    Private Const PROCESSOR_ARCHITECTURE_AMD64 As UShort = 9

    Private Const PROCESSOR_ARCHITECTURE_UNKNOWN As UShort = &HFFFF

    ' Win32 GetNativeSystemInfo Function
    ' Available in Microsoft Windows XP Professional x64 Edition, Windows Server 2003, Windows Vista and later.
    ' Uses: kernel32.dll
    <DllImport("kernel32.dll")> _
    Private Shared Sub GetNativeSystemInfo(ByRef lpSystemInfo As SYSTEM_INFO)
    End Sub

#Region "Event Handlers"

    ''' <summary>
    ''' Pruning runs before saving, so credentials and per-run flags are neither written nor left
    ''' over from earlier runs in the registry.
    ''' </summary>
    Private Sub baseSetupWizard_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        If Not m_VarsFromFile Then
            RemoveVarsBeforeSaveToRegistry()
            SaveVarsToRegistry()
        End If

    End Sub

#End Region

#Region "Variables Load/Save Methods"

    ''' <summary>
    ''' Depends on Install.ProductName, so it is valid only after initialisation; override it to
    ''' store variables elsewhere.
    ''' </summary>
    Public Overridable ReadOnly Property SavedVarsRegKey() As String
        Get
            ' Under HKLM, e.g. product "X" gives "Software\EvlaVan\X\Installer".
            Return "Software\EvlaVan\" & Me.Install.ProductName & "\Installer"
        End Get
    End Property

    ''' <summary>
    ''' Only the directory of InstallFilePath is used, and the first *.install.vars file found there
    ''' wins; without one, the registry is used.
    ''' </summary>
    Public Overridable Sub LoadVars(ByVal InstallFilePath As String)

        If Directory.GetFiles(Path.GetDirectoryName(InstallFilePath), "*.install.vars", SearchOption.TopDirectoryOnly).Length > 0 Then
            LoadVarsFromFile(Directory.GetFiles(Path.GetDirectoryName(InstallFilePath), "*.install.vars", SearchOption.TopDirectoryOnly)(0))
        Else
            LoadVarsFromRegistry()
        End If

    End Sub

    ''' <summary>
    ''' Every &lt;var&gt; element anywhere in the document sets a variable from its name and value
    ''' attributes, for example &lt;var name="$SQLServer" value="srv1"/&gt;. A missing attribute
    ''' throws, and IsNewInstall is not touched here.
    ''' </summary>
    Public Overridable Sub LoadVarsFromFile(ByVal VarsFilePath As String)
        Dim doc As New XmlDocument
        doc.Load(VarsFilePath)
        For Each varNode As XmlNode In doc.SelectNodes("//var")
            Me.Install.Vars.SetVar(varNode.Attributes("name").Value, varNode.Attributes("value").Value)
        Next
    End Sub

    ''' <summary>
    ''' The presence of the product key decides the mode: found means upgrade, absent means new
    ''' install. Any exception is swallowed, so a failure partway through keeps the variables read
    ''' so far.
    ''' </summary>
    Public Overridable Sub LoadVarsFromRegistry()
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SavedVarsRegKey)

            If regKey IsNot Nothing Then
                For Each StrVar As String In regKey.GetValueNames()
                    Select Case StrVar
                        ' These names are skipped so that the product identity and mode from the
                        ' current install definition are not overwritten by a previous run's
                        ' values.
                        Case "$IsInstall", "$IsUpgrade", "$ProductName", "$ActiveInstall", "$Version", "$MinPreviousVersion", "$RootDir"
                            ' Do Nothing
                        Case Else
                            ' Replace "Program Files" var in case of x86 OS.
                            Dim strValue As String = regKey.GetValue(StrVar)
                            strValue = Me.Install.Vars.ReplaceProgramFilesVar(strValue)
                            Me.Install.Vars.SetVar(StrVar, strValue)

                    End Select
                Next

                Me.Install.IsNewInstall = False

            Else
                Me.Install.IsNewInstall = True
            End If
        Catch ex As Exception

        Finally
            If regKey IsNot Nothing Then
                regKey.Close()
                regKey.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CreateSubKey opens or creates the key. Variables whose value is "" are skipped, so a value
    ''' cleared in this run keeps its older registry entry. Errors, such as missing rights to HKLM,
    ''' are swallowed.
    ''' </summary>
    Public Overridable Sub SaveVarsToRegistry()
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing

        Try
            regKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SavedVarsRegKey)

            ' Loop through all variables. Check that they are not empty. Save them all
            ' in the registry under the product's key.

            For Each StrVar As String In Me.Install.Vars.Keys
                If Me.Install.Vars(StrVar) <> "" Then regKey.SetValue(StrVar, Me.Install.Vars(StrVar))
            Next
        Catch ex As Exception

        Finally
            If regKey IsNot Nothing Then
                regKey.Close()
                regKey.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the list of variables that must not persist, adds subclass entries, then removes each
    ''' one both from the in-memory variables and from the saved registry values.
    ''' </summary>
    Protected Overridable Sub RemoveVarsBeforeSaveToRegistry()
        Dim lstKeysToRemove As New List(Of String)

        ' List variables to remove that should not be saved to registry.

        lstKeysToRemove.Add("$ClientUseWinAuth")
        lstKeysToRemove.Add("$ClientUseDefaultLogin")
        lstKeysToRemove.Add("$ClientLoginName")
        lstKeysToRemove.Add("$ClientPassword")
        lstKeysToRemove.Add("$CreateAppDBConfig")
        lstKeysToRemove.Add("$DBDataPath")
        lstKeysToRemove.Add("$DBLogPath")
        lstKeysToRemove.Add("$MinPreviousVersion")

        lstKeysToRemove.Add("$ServiceUseWinAuth")
        lstKeysToRemove.Add("$StartService")
        lstKeysToRemove.Add("$ServiceUseDefaultLogin")
        lstKeysToRemove.Add("$ServiceLoginName")
        lstKeysToRemove.Add("$ServiceLoginPassword")
        lstKeysToRemove.Add("$CreateServiceDBConfig")

        lstKeysToRemove.Add("$WebPath")
        lstKeysToRemove.Add("$WebAppName")
        lstKeysToRemove.Add("$WebUseWinAuth")
        lstKeysToRemove.Add("$WebAppUseWinAuth")
        lstKeysToRemove.Add("$WebAppUseDefaultLogin")
        lstKeysToRemove.Add("$WebAppLoginName")
        lstKeysToRemove.Add("$WebAppPassword")
        lstKeysToRemove.Add("$CreateWebAppDBConfig")

        lstKeysToRemove.Add("$WebServicePath")
        lstKeysToRemove.Add("$WebServiceAppName")
        lstKeysToRemove.Add("$WebServiceUseDefaultLogin")
        lstKeysToRemove.Add("$WebServiceLoginName")
        lstKeysToRemove.Add("$WebServicePassword")
        lstKeysToRemove.Add("$WebServiceEnableSSL")
        lstKeysToRemove.Add("$CreateWebServiceDBConfig")

        lstKeysToRemove.Add("$WebSSRSPath")
        lstKeysToRemove.Add("$WebSSRSAppName")

        For Each Servicekey As String In Me.Install.Vars.Keys
            ' The match is case-sensitive: "$MyServicewasrunning" is removed, but
            ' "$MyServiceWasRunning" is not.
            If Servicekey.EndsWith("wasrunning") Then lstKeysToRemove.Add(Servicekey)
        Next

        ' The list is passed as an object, so names a subclass adds here are removed too.
        GetVarsToRemoveBeforeSaveToRegistry(lstKeysToRemove)

        ' These variables are also gone from Install.Vars after this runs, not just kept out of
        ' the registry.
        For Each StrVar As String In lstKeysToRemove
            Try
                ' try and catch in case the variable doesn't exist.
                Me.Install.Vars.Remove(StrVar)
            Catch ex As Exception
            End Try
        Next

        Dim regKey As Microsoft.Win32.RegistryKey = Nothing

        Try
            ' Values saved by earlier runs are deleted, so a name added to the list is purged from
            ' machines that already stored it.
            regKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SavedVarsRegKey)
            For Each strVar As String In lstKeysToRemove
                Try
                    regKey.DeleteValue(strVar)
                Catch ex As Exception
                    ' In case the key does not exist.
                End Try
            Next
        Catch ex As Exception

        Finally
            If regKey IsNot Nothing Then
                regKey.Close()
                regKey.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Empty hook; overrides add variable names to the given list.
    ''' </summary>
    Protected Overridable Sub GetVarsToRemoveBeforeSaveToRegistry(ByVal lstKeysToRemove As List(Of String))

    End Sub

#End Region

#Region "Steps"

	''' <summary>
	''' Marks every step except ExcludeStep as uninitialised, presumably so that steps re-read their
	''' state next time they are shown. If ClearVars is True, all variables are wiped and the
	''' identity variables are seeded again; for example, IsNewInstall True gives $IsInstall "True"
	''' and $IsUpgrade "False".
	''' </summary>
	Public Overridable Sub ClearVarsAndUninitialiseSteps(ByVal ExcludeStep As baseSetupWizardStep, ByVal ClearVars As Boolean)

		For Each Step1 As CCCBaseWizardStep In m_WizardSteps

			If ExcludeStep Is Nothing Then
				CType(Step1, baseSetupWizardStep).IsInitialised = False
			Else
				If Step1 IsNot ExcludeStep Then CType(Step1, baseSetupWizardStep).IsInitialised = False
			End If

		Next

		If ClearVars Then

			' Add back in the set variables to make sure we don't lose them

			Me.Install.Vars.Clear()
			' Identity values that are Nothing are left unset, while the two mode flags are always
			' written.
			If Install.ProductName IsNot Nothing Then Me.Install.Vars.SetVar("$ProductName", Me.Install.ProductName)
            If Install.ActiveInstall IsNot Nothing Then Me.Install.Vars.SetVar("$ActiveInstall", Me.Install.ActiveInstall)
            If Install.Version IsNot Nothing Then Me.Install.Vars.SetVar("$Version", Me.Install.Version)
            If Install.MinPreviousVersion IsNot Nothing Then Me.Install.Vars.SetVar("$MinPreviousVersion", Me.Install.MinPreviousVersion)
            Me.Install.Vars.SetVar("$IsInstall", Me.Install.IsNewInstall.ToString)
            Me.Install.Vars.SetVar("$IsUpgrade", (Not Me.Install.IsNewInstall).ToString)

        End If

    End Sub

    ''' <summary>
    ''' Resets every step and clears all variables.
    ''' </summary>
    Public Overridable Sub ClearVarsAndUninitialiseSteps()
        ClearVarsAndUninitialiseSteps(Nothing, True)
    End Sub

#End Region

End Class
