' Gathers process-wide facts for the rest of the program: machine and process identity, operating
' system details, the host kind (web server, debugger, unit tests, administrator role), and values
' a launcher passes on the command line. Everything is Shared, so each value exists once per
' AppDomain; most getters work out a value on first read, keep it in a private field and return
' that field afterwards, while settable properties let start-up code override detection. Launcher
' values are found by scanning FENSALIXConfigLibrary.CommandLineArguments for a backslash-prefixed
' key ending in a colon. Application details come from attributes of
' FENSALIXAssemblyLibrary.MainApplicationAssembly, fall back to My.Application.Info, and feed the
' audit-trail helpers at the end.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Principal

Public Class FENSALIXEnvironmentLibrary
    ''' <summary>
    ''' Filled on the first read of FullMachineName; because the getter tests the length, a cached
    ''' empty string makes every later read try the lookup again.
    ''' </summary>
    Dim Shared m_strFullMachineName As String = Nothing
    'This is cached but one issue.  Most end users when first logging in should use IdentityManager to find the user.
    'This means we would only get this value at the point of creating the initial user record.
    'However, for security reasons, it should really be validated EVERY time the user uses the system, in case another user logs on to this PC at a later time. 

    Dim Shared m_strMyProcessName As String = ""
    ''' <summary>
    ''' Both start as Nothing, which Len treats as zero, so the first read of MyOSFullName or
    ''' MyOSVersion fills them.
    ''' </summary>
    Dim Shared m_strMyOSFullName As String
    Dim Shared m_strMyOSVersion As String

    ''' <summary>
    ''' Plain flag with no detection in this class; it stays False unless other code sets it.
    ''' </summary>
    Public Shared Property IsRunningInWindowsClient As Boolean = False

    ''' <summary>
    ''' Nothing means no override has been set, so IsRunningInWebServer detects on each read; once a
    ''' value is assigned, that value wins.
    ''' </summary>
    Private Shared m_blnIsRunningInWebServer As System.Nullable(Of Boolean)

    Public Shared Property ForceExecuteApplicationEvents As Boolean

    ''' <summary>
    ''' When True, IsDevelopmentEnvironment reports False even with a debugger attached, which also
    ''' turns off ShouldOptimiseForDebugging.
    ''' </summary>
    Public Shared Property IgnoreIsDevelopmentEnvironment As Boolean

    'Set to be able to run local unit tests - would not set in server environment.
    Dim Shared m_IsRunningInUnitTests As Boolean = False
    ''' <summary>
    ''' Takes priority over the value stored through IsRunningInUnitTests: while this is True that
    ''' property reads False, whatever was stored.
    ''' </summary>
    Public Shared Property IsRunningInUnitTestsIgnore As Boolean = False
    ''' <summary>
    ''' Declares the ANSI entry point of the Windows networking API that copies the remote name of a
    ''' mapped local device into a buffer the caller supplies; lpnLength carries the buffer size.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(True)>
    Private Declare Function WNetGetConnection Lib "mpr.dll" _
            Alias "WNetGetConnectionA" (ByVal lpLocalName As String, ByVal lpRemoteName As String,
              ByRef lpnLength As Integer) As Integer

    Public Shared Property IsRunningInGitHub As Boolean = False

    Public Shared Property IsRunningInWorkerService As Boolean = False

    Public Shared Property IsOptimisedForDebuggingInDevelopmentEnvironment As Boolean

    ''' <summary>
    ''' Fixed British English culture exposed for formatting; nothing in this class reads it.
    ''' </summary>
    Public Shared Property ApplicationCulture As New Globalization.CultureInfo("en-GB")


    'NOTE: If you want to create a new company, create folders in BOTH the CompanyLogos project and the CreateNewCalendar - no need to create SQL folders as everything is created automatically in the CreateNewCalendar project.
    Public Shared Property ApplicationInfo_CompanyFolderName As String = "EvlaVan"


#Region "GetMyInformation"
    ''' <summary>
    ''' Returns the machine name and domain name in the current prevailing network security context in the form 'domain name\machine name.  
    ''' Note that this should contain the current logged on user's credentials.
    ''' This can be used to quickly set an audituserid (including if there is no message history available in ODUsers).  Should really look up by message history if exists (eg. for RTS or other outside emailing). 
    ''' </summary>
    Public Shared ReadOnly Property FullMachineName As String
        Get
            Dim strDomainName As String
            ' The lookup runs only while the cache is empty. Example: domain CORP and machine PC01
            ' give CORP\PC01; with no domain name the result is PC01; if the machine name cannot
            ' be read, the cached value stays empty.
            If Len(m_strFullMachineName) = 0 Then
                strDomainName = ""
                Dim strMachineName As String = ""
                ' Each environment read has its own Try, so a failure in one falls back to an
                ' empty string instead of leaving the property with an exception.
                Try
                    strMachineName = System.Environment.MachineName
                Catch ex As Exception
                    strMachineName = ""
                End Try
                ' The domain is only read when a machine name exists, so the result is never a
                ' domain on its own.
                If Len(strMachineName) > 0 Then
                    Try
                        strDomainName = System.Environment.UserDomainName
                    Catch ex As Exception
                        strDomainName = ""
                    End Try
                    If Len(strDomainName) > 0 Then
                        m_strFullMachineName = String.Format("{0}\{1}", strDomainName, strMachineName)
                    Else
                        m_strFullMachineName = strMachineName
                    End If
                Else
                    m_strFullMachineName = ""
                End If
            End If
            Return m_strFullMachineName
        End Get
    End Property


    ''' <summary>
    ''' Lower-cases the current process name on the first successful read, so comparisons such as
    ''' IsDesignTime can use a lowercase literal; any exception is swallowed and the cached,
    ''' possibly empty, name is returned.
    ''' </summary>
    Public Shared ReadOnly Property MyProcessName As String
        Get
            Try
                If Len(m_strMyProcessName) = 0 Then
                    Dim ThisProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess
                    If (Not ThisProcess Is Nothing) Then
                        m_strMyProcessName = ThisProcess.ProcessName.ToLower
                    End If
                End If
            Catch ex As Exception

            End Try
            Return m_strMyProcessName
        End Get
    End Property

    ''' <summary>
    ''' Reads the OS name once through the Visual Basic My.Computer.Info object; a failed read is
    ''' ignored, returns Nothing and is tried again on the next call.
    ''' </summary>
    Public Shared ReadOnly Property MyOSFullName As String
        Get
            Try
                If Len(m_strMyOSFullName) = 0 Then
                    m_strMyOSFullName = My.Computer.Info.OSFullName
                End If
            Catch ex As Exception
                ' Just to cache not error
            End Try
            Return m_strMyOSFullName
        End Get
    End Property

    ''' <summary>
    ''' Same caching pattern as MyOSFullName, applied to the version string.
    ''' </summary>
    Public Shared ReadOnly Property MyOSVersion As String
        Get
            Try
                If Len(m_strMyOSVersion) = 0 Then
                    m_strMyOSVersion = My.Computer.Info.OSVersion
                End If
            Catch ex As Exception
                ' Just to cache not error
            End Try
            Return m_strMyOSVersion
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Without an override, checks on every read whether the current AppDomain holds data under the
    ''' ".appDomain" key and reports a web server when it does; this detected result is not cached.
    ''' </summary>
    Public Shared Property IsRunningInWebServer As Boolean
        Get
            If Not m_blnIsRunningInWebServer.HasValue Then
                Return System.AppDomain.CurrentDomain.GetData(".appDomain") IsNot Nothing
            End If
            Return m_blnIsRunningInWebServer.Value
        End Get
        Set(value As Boolean)
            ' Assigning any value, False included, replaces detection from then on.
            m_blnIsRunningInWebServer = value
        End Set
    End Property

    ''' <summary>
    ''' True when the lowercased current process name equals devenv.
    ''' </summary>
    Public Shared Function IsDesignTime() As Boolean
        Return (FENSALIXEnvironmentLibrary.MyProcessName = "devenv")
    End Function

    ''' <summary>
    ''' Development is judged only by an attached debugger, so any build run under a debugger
    ''' counts, unless IgnoreIsDevelopmentEnvironment is set.
    ''' </summary>
    Public Shared Function IsDevelopmentEnvironment() As Boolean
        If IgnoreIsDevelopmentEnvironment Then
            Return False
        Else
            Return System.Diagnostics.Debugger.IsAttached
        End If
    End Function

    ''' <summary>
    ''' Returns the constant False, whatever the build configuration.
    ''' </summary>
    Public Shared Function IsDebugBuild() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the DebuggableAttribute of the main assembly; the first one found decides through
    ''' IsJITTrackingEnabled, and a missing assembly or attribute gives False.
    ''' </summary>
    Public Shared Function IsMainApplicationInDebugMode() As Boolean
        Dim MainAssembly As Assembly = FENSALIXAssemblyLibrary.MainApplicationAssembly
        If MainAssembly IsNot Nothing Then
            For Each Attrib As Object In MainAssembly.GetCustomAttributes(False)
                If TypeOf Attrib Is DebuggableAttribute Then
                    Return CType(Attrib, DebuggableAttribute).IsJITTrackingEnabled
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The stored flag is only returned while IsRunningInUnitTestsIgnore is False; setting this
    ''' property leaves the ignore flag untouched.
    ''' </summary>
    Public Shared Property IsRunningInUnitTests As Boolean
        Get
            If IsRunningInUnitTestsIgnore Then
                Return False
            Else
                Return m_IsRunningInUnitTests
            End If
        End Get
        Set(value As Boolean)
            m_IsRunningInUnitTests = value
        End Set
    End Property


    ''' <summary>
    ''' Hard-coded False, as is GetPlatformIsLinux, while GetPlatformIsWindows is hard-coded True,
    ''' so callers that branch on runtime or platform always take the Windows, non-Core path.
    ''' </summary>
    Public Shared ReadOnly Property IsDotNetCore As Boolean
        Get
            Return False
        End Get
    End Property

    Public Shared Function GetPlatformIsWindows() As Boolean
        Return True
    End Function

    Public Shared Function GetPlatformIsLinux() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Not cached: builds a principal from the current Windows identity on each read and tests
    ''' membership of the built-in Administrators role.
    ''' </summary>
    Public Shared ReadOnly Property IsRunningAsAdministrator() As Boolean
        Get
            'get the identity of the current windows user
            Dim windowsIdentity As WindowsIdentity = WindowsIdentity.GetCurrent

            'create a windows principal object
            Dim windowsPrincipal As WindowsPrincipal = New WindowsPrincipal(windowsIdentity)

            'verify that the user is a member of the administrator role
            Return windowsPrincipal.IsInRole(WindowsBuiltInRole.Administrator)
        End Get
    End Property

    'This is a which should always be set to false in production.  Tested with FENSALIX15 and 150 seconds for creation of labels that normally takes 40 seconds. 
    Public Shared Function ShouldOptimiseForDebugging() As Boolean
        ' Needs both the opt-in flag and a development environment (debugger attached and not
        ' ignored), so setting the flag alone has no effect without a debugger.
        Return (FENSALIXEnvironmentLibrary.IsOptimisedForDebuggingInDevelopmentEnvironment AndAlso FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment)
    End Function


#Region "Find other applications"


    'From https://stackoverflow.com/questions/2598411/mapped-drive-letter-to-unc-with-vb-net
    Public Shared Function GetUNCPathForFile(ByVal FileNameAndPath As String) As String
        ' Convenience form that rewrites the mapped drive letter inside the full path as its
        ' network share path.
        Return GetUNCPath(FileNameAndPath, True)
    End Function

    Public Shared Function GetUNCPath(ByVal FileNameAndPath As String, ByVal ReplaceDriveLetterWithUNC As Boolean) As String
        Try
            ' GetDirectoryRoot gives "Z:\" for "Z:\Data\a.txt"; removing the backslash leaves
            ' "Z:", the local device name passed to the network API.
            Dim MappedDriveLetter As String = Directory.GetDirectoryRoot(FileNameAndPath)
            MappedDriveLetter = MappedDriveLetter.Replace("\", "")
            Dim RemotePath As String = GetUNCPathOfMappedDriveLetter(MappedDriveLetter)
            If ReplaceDriveLetterWithUNC Then
                ' Paths whose drive has no remote name come back unchanged. Example: with Z:
                ' resolving to \\server\share, "Z:\Data\a.txt" becomes
                ' "\\server\share\Data\a.txt".
                If Len(RemotePath) = 0 Then Return FileNameAndPath
                Return FileNameAndPath.Replace(MappedDriveLetter, RemotePath)
            Else
                ' With ReplaceDriveLetterWithUNC False only the share path is returned, which is
                ' empty when no remote name was found.
                Return RemotePath
            End If
        Catch ex As Exception
            ' Any exception, such as one from an invalid path, falls back to returning the input
            ' unchanged.
            Return FileNameAndPath
        End Try
    End Function

    Public Shared Function GetUNCPathOfMappedDriveLetter(ByVal MappedDriveLetter As String) As String
        ' A 260-character buffer filled with spaces receives the remote name; trailing padding is
        ' trimmed before the final character is dropped.
        Dim nLen As Integer = 260
        Dim sRemoteName As String = New String(" "c, nLen)
        WNetGetConnection(MappedDriveLetter, sRemoteName, nLen)
        sRemoteName = sRemoteName.TrimEnd(" "c)
        If Not FENSALIXBlankLibrary.IsBlank(sRemoteName) Then
            'Remove the last character
            sRemoteName = Left(sRemoteName, Len(sRemoteName) - 1)
        End If
        Return sRemoteName
    End Function
#End Region


    ''' <summary>
    ''' Returns the trimmed text after the first argument starting with \ProductName:
    ''' (case-insensitive), or Nothing when there is none; "\ProductName: Payroll " gives "Payroll".
    ''' </summary>
    Public Shared Function GetProductNameFromLauncher() As String
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            If Command.StartsWith("\ProductName:", StringComparison.OrdinalIgnoreCase) Then
                Dim strParameter As String = Command.Substring(Len("\ProductName:")).Trim()

                Return strParameter
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function GetDBConfigServerLocationFromLauncher() As String
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            If Command.StartsWith("\DBConfigLocation:", StringComparison.OrdinalIgnoreCase) Then
                Dim strParameter As String = Command.Substring(Len("\DBConfigLocation:")).Trim()
                ' A bare drive such as "Z:" gains a trailing backslash to become "Z:\", so later
                ' path handling treats it as the drive root rather than the drive's current
                ' directory.
                If strParameter.EndsWith(":") Then
                    strParameter = String.Format("{0}\", strParameter)
                End If

                Return strParameter
            End If
        Next

        Return Nothing
    End Function


    'This would move as all the CCCDBlibrary moved to the FENSALIXDatabaselibrary
    'Need to move this method lower down the stack. This won't work if calling from a CAF or other process.
    Public Shared Function FindDeploymentFilePath() As String
        Dim strDatabaseFolder As String = Nothing

        Try
            ' Turns the launcher value into an absolute path; if GetFullPath throws on a malformed
            ' value, the raw value already assigned is returned, and Nothing when the argument is
            ' absent.
            strDatabaseFolder = FENSALIXEnvironmentLibrary.GetDBConfigServerLocationFromLauncher
            If Len(strDatabaseFolder) > 0 Then
                strDatabaseFolder = Path.GetFullPath(strDatabaseFolder)
            End If
        Catch ex As Exception
        End Try

        Return strDatabaseFolder
    End Function

    Public Shared Function GetDeploymentLocationDescription() As String
        Dim strDatabaseFolder As String = FENSALIXEnvironmentLibrary.FindDeploymentFilePath()
        ' Nothing and empty both count as no central location and are replaced by the descriptive
        ' text.
        If Len(strDatabaseFolder) = 0 Then
            strDatabaseFolder = "None (Installed locally with no central deployment location)"
        End If

        Return strDatabaseFolder
    End Function

    'If /ApplicationLocation set then use that. 
    'Otherwise, use current directory
    'Eg. portable applications like FENSALIXPayrollImport needs this to be set in launch command. 
    Public Shared Function GetApplicationLocalLocationFromLauncher() As String
        ' Same parsing as the DB config location, including the trailing backslash for a bare
        ' drive; without the argument the cached ApplicationLocation is returned.
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            If Command.StartsWith("\ApplicationLocation:", StringComparison.OrdinalIgnoreCase) Then
                Dim strParameter As String = Command.Substring(Len("\ApplicationLocation:")).Trim()
                If strParameter.EndsWith(":") Then
                    strParameter = String.Format("{0}\", strParameter)
                End If
                Return strParameter
            End If
        Next

        Return FENSALIXEnvironmentLibrary.ApplicationLocation
    End Function

    Public Shared Function GetEXEName(ByVal RemoveVshost As Boolean) As String
        Dim strEXEName As String = Nothing
        'To use for the name of the application in Start->Programs
        If FENSALIXBlankLibrary.IsBlank(FENSALIXEnvironmentLibrary.ExeFileName) Then
            strEXEName = System.IO.Path.GetFileName(System.Environment.GetCommandLineArgs(0))
            If RemoveVshost Then
                If strEXEName.Contains(".vshost.") Then
                    strEXEName = strEXEName.Replace(".vshost", "")
                End If
            End If
        Else
            strEXEName = FENSALIXEnvironmentLibrary.ExeFileName
        End If
        Return strEXEName
    End Function

    Public Shared Function IsCAF() As Boolean
        'Assume start with LucyDB or ClientApplicationFramework (eg. LucyDBConsole, LucyDBDesktop, LucyDBWeb
        If FENSALIXEnvironmentLibrary.GetEXEName(True).IndexOf("LucyDB", StringComparison.OrdinalIgnoreCase) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Blank leaves GetEXEName to read the name from the command line.
    ''' </summary>
    Public Shared Property ExeFileName As String = Nothing


#Region "PreventUsersLoggingin"

    Public Shared Function GetPreventUsersLogginginFromLauncher() As String
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            ' The colon right after the key keeps this lookup from matching
            ' \PreventUsersLogginginMessages:, whose key continues with more letters; the trimmed
            ' raw text is returned for callers to interpret, or Nothing when absent.
            If Command.StartsWith("\PreventUsersLoggingin:", StringComparison.OrdinalIgnoreCase) Then
                Dim strParameter As String = Command.Substring(Len("\PreventUsersLoggingin:")).Trim()

                Return strParameter
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup for the messages argument, returning Nothing when it is not supplied.
    ''' </summary>
    Public Shared Function GetPreventUsersLogginginMessagesFromLauncher() As String
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            If Command.StartsWith("\PreventUsersLogginginMessages:", StringComparison.OrdinalIgnoreCase) Then
                Dim strParameter As String = Command.Substring(Len("\PreventUsersLogginginMessages:")).Trim()

                Return strParameter
            End If
        Next

        Return Nothing
    End Function
#End Region

#Region "Get ApplicationID"
    Public Shared Function GetApplicationIDFromLauncher() As String
        Dim strPostFix As String = String.Empty
        ' A second argument starting with a slash supplies a suffix: for arguments "app.exe",
        ' "/Test", "\ApplicationID:Main" the result is "MainTest"; without such an argument the ID
        ' is returned as given.
        If (FENSALIXConfigLibrary.CommandLineArguments.Length > 1 AndAlso
            Not FENSALIXBlankLibrary.IsBlank(FENSALIXConfigLibrary.CommandLineArguments(1)) AndAlso
                FENSALIXConfigLibrary.CommandLineArguments(1).StartsWith("/")) Then
            strPostFix = FENSALIXConfigLibrary.CommandLineArguments(1)
            strPostFix = strPostFix.Substring(1)
        End If
        For Each Command As String In FENSALIXConfigLibrary.CommandLineArguments
            If Command.StartsWith("\ApplicationID:", StringComparison.OrdinalIgnoreCase) Then
                If Not FENSALIXBlankLibrary.IsBlank(strPostFix) Then
                    Return Command.Substring(Len("\ApplicationID:")).Trim() & strPostFix
                Else
                    Return Command.Substring(Len("\ApplicationID:")).Trim()
                End If
            End If
        Next

        ' Unlike the other launcher lookups, a missing ID yields an empty string rather than
        ' Nothing.
        Return String.Empty
    End Function
#End Region

    Public Shared ReadOnly Property NumberOfBitsOfCurrentProcess() As Integer
        Get
            ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, giving 32 or 64.
            Return IntPtr.Size * 8
        End Get
    End Property

    Dim Shared m_strApplicationLocation As String

    Public Shared Property ApplicationLocation As String
        Get
            ' Prefers the folder of the main assembly's file. With no main assembly, or one
            ' without a file location, it falls back to the current directory at the time of the
            ' first read, and that value is then cached. Setting an empty value makes the next
            ' read look again.
            If Len(m_strApplicationLocation) = 0 Then
                If IsNothing(FENSALIXAssemblyLibrary.MainApplicationAssembly) = False AndAlso
                        Len(FENSALIXAssemblyLibrary.MainApplicationAssembly.Location) > 0 Then
                    m_strApplicationLocation = Path.GetDirectoryName(FENSALIXAssemblyLibrary.MainApplicationAssembly.Location)
                End If
                If Len(m_strApplicationLocation) = 0 Then
                    m_strApplicationLocation = Environment.CurrentDirectory
                End If
            End If
            Return m_strApplicationLocation
        End Get
        Set(value As String)
            m_strApplicationLocation = value
        End Set
    End Property

#Region "Used in designs to find deploy.config"

    'From Lucy DB tell screen (used in designs)
    Public Shared Function GetSolutionDir() As String
        ' Searches from ApplicationLocation for the pattern *.sln with a limit argument of 5, then
        ' returns the folder that holds the match.
        Return Path.GetDirectoryName(FENSALIXFilePathLibrary.FindFilePath(FENSALIXEnvironmentLibrary.ApplicationLocation, "*.sln", 5))
    End Function

#End Region


#Region "ApplicationInfo"
    Public Shared Property ApplicationInfo_ProductName As String
        Get
            ' Uses the main assembly's product attribute first, then My.Application.Info; a
            ' non-empty result is cached, and a value assigned through the setter skips both
            ' lookups.
            If Len(m_ApplicationInfo_ProductName) = 0 AndAlso
                         (Not IsNothing(FENSALIXAssemblyLibrary.MainApplicationAssembly)) Then
                Dim AttribProduct As AssemblyProductAttribute = FENSALIXAssemblyLibrary.FindAssemblyAttribute(Of AssemblyProductAttribute)(FENSALIXAssemblyLibrary.MainApplicationAssembly)
                If Not AttribProduct Is Nothing Then
                    m_ApplicationInfo_ProductName = AttribProduct.Product
                End If
            End If
            If Len(m_ApplicationInfo_ProductName) = 0 Then
                m_ApplicationInfo_ProductName = My.Application.Info.ProductName
            End If

            Return m_ApplicationInfo_ProductName
        End Get
        Set(value As String)
            m_ApplicationInfo_ProductName = value
        End Set
    End Property
    Dim Shared m_ApplicationInfo_ProductName As String
    Public Shared Property ApplicationInfo_Description As String
        Get
            ' Same lookup order and caching as the product name, using the description attribute.
            If Len(m_ApplicationInfo_Description) = 0 AndAlso
                         (Not IsNothing(FENSALIXAssemblyLibrary.MainApplicationAssembly)) Then
                Dim AttribDescription As AssemblyDescriptionAttribute = FENSALIXAssemblyLibrary.FindAssemblyAttribute(Of AssemblyDescriptionAttribute)(FENSALIXAssemblyLibrary.MainApplicationAssembly)
                If Not AttribDescription Is Nothing Then
                    m_ApplicationInfo_Description = AttribDescription.Description
                End If
            End If
            If Len(m_ApplicationInfo_Description) = 0 Then
                m_ApplicationInfo_Description = My.Application.Info.Description
            End If

            Return m_ApplicationInfo_Description
        End Get
        Set(value As String)
            m_ApplicationInfo_Description = value
        End Set
    End Property
    Dim Shared m_ApplicationInfo_Description As String
    Public Shared Property ApplicationInfo_Title As String
        Get
            ' Same lookup order and caching as the product name, using the title attribute.
            If Len(m_ApplicationInfo_Title) = 0 AndAlso
                         (Not IsNothing(FENSALIXAssemblyLibrary.MainApplicationAssembly)) Then
                Dim AttribTitle As AssemblyTitleAttribute = FENSALIXAssemblyLibrary.FindAssemblyAttribute(Of AssemblyTitleAttribute)(FENSALIXAssemblyLibrary.MainApplicationAssembly)
                If Not AttribTitle Is Nothing Then
                    m_ApplicationInfo_Title = AttribTitle.Title
                End If
            End If
            If Len(m_ApplicationInfo_Title) = 0 Then
                m_ApplicationInfo_Title = My.Application.Info.Title
            End If

            Return m_ApplicationInfo_Title
        End Get
        Set(value As String)
            m_ApplicationInfo_Title = value
        End Set
    End Property
    Dim Shared m_ApplicationInfo_Title As String
    Public Shared Property ApplicationInfo_CompanyName As String
        Get
            ' Same lookup order and caching as the product name, using the company attribute.
            If Len(m_ApplicationInfo_CompanyName) = 0 AndAlso
                         (Not IsNothing(FENSALIXAssemblyLibrary.MainApplicationAssembly)) Then
                Dim AttribCompany As AssemblyCompanyAttribute = FENSALIXAssemblyLibrary.FindAssemblyAttribute(Of AssemblyCompanyAttribute)(FENSALIXAssemblyLibrary.MainApplicationAssembly)
                If Not AttribCompany Is Nothing Then
                    m_ApplicationInfo_CompanyName = AttribCompany.Company
                End If
            End If
            If Len(m_ApplicationInfo_CompanyName) = 0 Then
                m_ApplicationInfo_CompanyName = My.Application.Info.CompanyName
            End If

            Return m_ApplicationInfo_CompanyName
        End Get
        Set(value As String)
            m_ApplicationInfo_CompanyName = value
        End Set
    End Property
    Dim Shared m_ApplicationInfo_CompanyName As String
#End Region

    Public Shared Function GetContextForAuditTrail() As String
        ' Bulk updates take precedence over importing, which takes precedence over the current
        ' screen context with its Screen: prefix removed; when none applies, Unknown is returned.
        If FENSALIXExecutionContext.Contains("BulkUpdates") Then
            Return "BulkUpdates"
        ElseIf FENSALIXExecutionContext.Contains("Importing") Then
            Return "Importing"
        Else
            Dim strAuditTrail_Context As String = FENSALIXExecutionContext.FindCurrentContextWithPrefixRemoved("Screen:")
            If Len(strAuditTrail_Context) > 0 Then
                Return strAuditTrail_Context
            End If
        End If

        Return "Unknown"
    End Function

    Public Shared Function GetProductNameForAuditTrail() As String
        Dim strProductName As String

        strProductName = ApplicationInfo_ProductName
        ' Len treats Nothing as zero, so both a missing and an empty product name become the
        ' bracketed placeholder and audit rows never carry a blank product.
        If Len(strProductName) = 0 Then
            strProductName = "[Unknown]"
        End If

        Return strProductName
    End Function

End Class
