Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Shared store of values keyed by lower-cased name. Every load overwrites values with the same
''' key, so the order of the Read... and SetFENSALIXSettingsValues calls decides which source wins.
''' </summary>
Public Class FENSALIXConfigLibrary

    ''' <summary>
    ''' Configuration values dictionary. Ensure accessed in a thread-safe way
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_settings As New Dictionary(Of String, String)
    Private Shared m_blnIsConfigLoaded As Boolean
    Private Shared m_CommandLineArguments() As String

    ''' <summary>
    ''' Names are lower-cased here and in GetValue, so "Connection.DefaultTimeout" and
    ''' "connection.defaulttimeout" are one entry. Setting a value does not mark the configuration
    ''' as loaded.
    ''' </summary>
    Public Shared Sub SetValue(ByVal ValueName As String, ByVal Value As String)
        ValueName = ValueName.ToLower
        m_settings(ValueName) = Value
    End Sub

    Public Shared Function GetValue(ByVal ValueName As String) As String
        Return GetValue(ValueName, False)
    End Function

    ''' <summary>
    ''' Gets a configuration value as a string
    ''' </summary>
    ''' <param name="ValueName">Value name (not case-sensitive)</param>
    ''' <param name="ThrowExceptionWhenMissing">Throws an exception if the value is not present</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetValue(ByVal ValueName As String, ByVal ThrowExceptionWhenMissing As Boolean) As String

        ' This fails until a Read... method has set IsConfigLoaded, even when values were already
        ' added through SetValue.
        FENSALIXCheck.CheckCondition(IsConfigLoaded, "Configuration has not been loaded. (Developer must ensure ReadConfigFromMyAppConfigFile or ReadConfigFromConfigFile is called before accessing configuration values)")
        ValueName = ValueName.ToLower
        Dim strOutput As String = Nothing
        ' A missing key leaves strOutput as Nothing and raises no exception.
        m_settings.TryGetValue(ValueName, strOutput)
        ' Len treats Nothing and "" alike, so an empty stored value also counts as missing when
        ' throwing is requested.
        If ThrowExceptionWhenMissing AndAlso Len(strOutput) = 0 Then _
         Throw New FENSALIXTechnicalException("Configuration value '" & ValueName & "' could not be located, please check a value of this name exists in the configuration file (or system settings)")
        Return strOutput

    End Function

    Public Shared Function GetValue(Of T)(ByVal ValueName As String) As T
        Return GetValue(Of T)(ValueName, False)
    End Function

    ''' <summary>
    ''' Gets a configuration value converted to the specified type
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="ValueName">Value name (not case-sensitive)</param>
    ''' <returns>Value of type T</returns>
    ''' <remarks></remarks>
    Public Shared Function GetValue(Of T)(ByVal ValueName As String, ByVal ThrowExceptionWhenMissing As Boolean) As T

        ' With ThrowExceptionWhenMissing False, a missing value reaches TryConvert as Nothing.
        Return FENSALIXDataTypeConverter.TryConvert(Of T)(GetValue(ValueName, ThrowExceptionWhenMissing))

    End Function

    Public Shared Function GetValueKeys() As String()
        ' Keys come back in their stored lower-case form.
        Return m_settings.Keys.ToArray
    End Function

    Public Shared ReadOnly Property Count As Integer
        Get
            Return m_settings.Count
        End Get
    End Property

    Public Shared Property IsConfigLoaded As Boolean
        Get
            Return m_blnIsConfigLoaded
        End Get
        Set(value As Boolean)
            m_blnIsConfigLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' SetTracingValuesFromConfig is not part of this, so callers that need it call it separately.
    ''' </summary>
    Public Shared Sub SetAllFrameworkValuesFromConfig()

        SetTimeoutValuesFromConfig()
        SetReportRowLimitFromConfig()

    End Sub

    ''' <summary>
    ''' Missing or empty keys leave the current factory timeouts unchanged.
    ''' </summary>
    Public Shared Sub SetTimeoutValuesFromConfig()
        Dim strTimeoutValue As String = GetValue("Connection.DefaultTimeout")
        If Len(strTimeoutValue) > 0 Then FENSALIXDataObjectFactory.DefaultTimeOutShort = FENSALIXDataTypeConverter.Convert(Of Integer)(strTimeoutValue)

        strTimeoutValue = GetValue("Connection.DefaultLongTimeout")
        If Len(strTimeoutValue) > 0 Then FENSALIXDataObjectFactory.DefaultTimeOutLong = FENSALIXDataTypeConverter.Convert(Of Integer)(strTimeoutValue)

        strTimeoutValue = GetValue("Connection.DefaultReportsTimeout")
        ' The short timeout is applied first, so the doubling below uses the configured value.
        If Len(strTimeoutValue) > 0 Then
            FENSALIXDataObjectFactory.DefaultTimeOutReports = FENSALIXDataTypeConverter.Convert(Of Integer)(strTimeoutValue)

        ElseIf FENSALIXDataObjectFactory.DefaultTimeOutReports < FENSALIXDataObjectFactory.DefaultTimeOutShort * 2 Then
            ' With no reports timeout configured, it is raised to at least twice the short
            ' timeout. With short 30 and reports 45 it becomes 60, while reports 90 is kept.
            FENSALIXDataObjectFactory.DefaultTimeOutReports = FENSALIXDataObjectFactory.DefaultTimeOutShort * 2

        End If
    End Sub

    Public Shared Sub SetTracingValuesFromConfig()
        Dim strValue As String = GetValue("Logging.ShouldLogTraceMessages")
        If Len(strValue) > 0 Then FENSALIXApplicationLoggingLibrary.ShouldLogTraceMessages = FENSALIXDataTypeConverter.Convert(Of Boolean)(strValue)
    End Sub

    ''' <summary>
    ''' Sets the row limit for reports from the config file or, if not set, the system settings
    ''' </summary>
    Public Shared Sub SetReportRowLimitFromConfig()
        Dim strRowCount As String = GetValue("ReportRowLimit")

        If Len(strRowCount) > 0 Then
            Dim intRowCount = FENSALIXDataTypeConverter.Convert(Of Integer)(strRowCount)
            ' Negative counts are ignored and keep the current limit, while 0 is accepted.
            If intRowCount >= 0 Then FENSALIXReportsSQLLanguageWriter.SharedRowLoadLimit = intRowCount
        End If

    End Sub

    ''' <summary>
    ''' Database system settings overwrite values of the same code already loaded from config files,
    ''' and the combined values are then applied.
    ''' </summary>
    Public Shared Sub SetFENSALIXSettingsValues(Optional ByVal UserProps As FENSALIXUserProps = Nothing)

        Dim tblConfig = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingsDataTable)()
        tblConfig.UserProps = UserProps

        Dim dvSystemDataView = FENSALIXDataViewDataSet.CreateDataView(tblConfig)
        dvSystemDataView.Columns.AddAllColumns(False, False)
        tblConfig.TableAdapter.Load(tblConfig, dvSystemDataView)

        For Each drConfig As FENSALIX_SystemSettingsRow In tblConfig
            ' Rows of type "Encrypted" (case-sensitive match) are stored decrypted, so GetValue
            ' returns plain text for them.
            If drConfig.SystemSettingType = "Encrypted" Then
                SetValue(drConfig.Code, FENSALIXDataEncryption.AESDecryptString(drConfig.EncryptedSetting))
            Else
                SetValue(drConfig.Code, drConfig.Value)
            End If
        Next

        ' This runs after the loop so the database values take part.
        SetFENSALIXSettingsFromFENSALIXConfigLibraryValues()

    End Sub

    ''' <summary>
    ''' Sets FENSALIXFeatures and FENSALIXAuthenticationLibrary values from FENSALIXConfigLibrary (called after system settings/web.config loaded)
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SetFENSALIXSettingsFromFENSALIXConfigLibraryValues()

        ' Support emails are enabled only when an address is set. With a blank address,
        ' SendSupportEmailsToEmailAddress keeps its previous value.
        If FENSALIXBlankLibrary.IsBlank(FENSALIXConfigLibrary.GetValue("SendSupportEmailsToEmailAddress")) Then
            FENSALIXFeatures.AllowSendingErrorMessagesToSupport = False
        Else
            FENSALIXFeatures.AllowSendingErrorMessagesToSupport = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("AllowSendingErrorMessagesToSupport"))
            FENSALIXFeatures.SendSupportEmailsToEmailAddress = FENSALIXConfigLibrary.GetValue("SendSupportEmailsToEmailAddress")
        End If

        FENSALIXFeatures.ShouldCheckForDataConflicts = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("CheckForDataConflicts"))

        FENSALIXFeatures.IsFeatureUsageLoggingForApplicationEnabled = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("FeatureUsageLoggingForApplication"))
        FENSALIXFeatures.IsFeatureUsageLoggingForMessagesEnabled = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("FeatureUsageLoggingForMessages"))
        FENSALIXFeatures.IsFeatureUsageLoggingForScreensEnabled = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("FeatureUsageLoggingForScreens"))
        FENSALIXFeatures.IsFeatureUsageLoggingForReportsEnabled = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("FeatureUsageLoggingForReports"))
        FENSALIXFeatures.IsFeatureUsageLoggingForExportsEnabled = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("FeatureUsageLoggingForExports"))

        ' When the conversion gives Nothing, the current maximum is kept.
        Dim cntValue As Integer?
        cntValue = FENSALIXConfigLibrary.GetValue(Of Integer?)("TimebasedSnapshot_DailyMax")
        If cntValue IsNot Nothing Then FENSALIXFeatures.TimebasedSnapshot_DailyMax = cntValue

        cntValue = FENSALIXConfigLibrary.GetValue(Of Integer?)("TimebasedSnapshot_WeeklyMax")
        If cntValue IsNot Nothing Then FENSALIXFeatures.TimebasedSnapshot_WeeklyMax = cntValue

        cntValue = FENSALIXConfigLibrary.GetValue(Of Integer?)("TimebasedSnapshot_MonthlyMax")
        If cntValue IsNot Nothing Then FENSALIXFeatures.TimebasedSnapshot_MonthlyMax = cntValue

        ' The logon mode is taken from "UseWindowsLogon" or, failing that, "UseApplicationLogonInWinUI".
        ' If neither is set, application logon is used.
        Dim blnApplicationLogonInWinUI As String = FENSALIXConfigLibrary.GetValue("UseWindowsLogon")
        Dim blnApplicationLogonInWinUI2 As String = FENSALIXConfigLibrary.GetValue("UseApplicationLogonInWinUI")

        ' The test is IsNot Nothing, not blank, so a present but empty "UseWindowsLogon" still
        ' stops the fallback to the second key.
        If blnApplicationLogonInWinUI IsNot Nothing Then
            FENSALIXAuthenticationLibrary.UseApplicationLogonInWinUI = FENSALIXDataTypeConverter.Convert(Of Boolean)(blnApplicationLogonInWinUI)

        ElseIf blnApplicationLogonInWinUI2 IsNot Nothing Then
            FENSALIXAuthenticationLibrary.UseApplicationLogonInWinUI = FENSALIXDataTypeConverter.Convert(Of Boolean)(blnApplicationLogonInWinUI2)

        Else
            FENSALIXAuthenticationLibrary.UseApplicationLogonInWinUI = True

        End If

        If FENSALIXAuthenticationLibrary.UseApplicationLogonInWinUI Then
            ' the logon settings below are assumed to be false by default (to stop LDAP authentication from 
            ' being enabled accidentally by the developer) so are only processed when using application logon

            FENSALIXAuthenticationLibrary.UseLDAP = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("AuthenticateUsingLDAP"))
            FENSALIXAuthenticationLibrary.LDAPPath = FENSALIXConfigLibrary.GetValue("LDAPServerPath")
            FENSALIXFeatures.AllowSendTwoFactorCodeEmailInstantly = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("AllowSendTwoFactorAuthenticationEMailInstantly"))
            FENSALIXAuthenticationLibrary.UseTwoFactorAuthentication = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("AllowTwoFactorAuthentication"))

        End If

        ' CInt gives 0 for a missing value and throws InvalidCastException for text that is not
        ' numeric. The same applies to MessageExpiryDays.
        FENSALIXAuthenticationLibrary.PasswordPolicy.MinimumPasswordLength = CInt(FENSALIXConfigLibrary.GetValue("MinPasswordLength"))
        FENSALIXAuthenticationLibrary.PasswordPolicy.RequireUpperCaseLetters = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("RequireUpperCaseLetters"))
        FENSALIXAuthenticationLibrary.PasswordPolicy.RequireLowerCaseLetters = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("RequireLowerCaseLetters"))
        FENSALIXAuthenticationLibrary.PasswordPolicy.RequireNumbers = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("RequireNumbers"))
        FENSALIXAuthenticationLibrary.PasswordPolicy.RequireSymbols = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("RequireSymbols"))

        FENSALIXFeatures.MessageExpiryDays = CInt(FENSALIXConfigLibrary.GetValue("MessageExpiryDays"))

        ' Only a present key changes ShouldOptimiseForMSWord. Otherwise it keeps its current
        ' setting.
        If FENSALIXConfigLibrary.GetValue("OptimiseForMSWord") IsNot Nothing Then
            FENSALIXDocumentLibrary.ShouldOptimiseForMSWord = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("OptimiseForMSWord"))
        End If

        ' A blank path leaves any existing override in place.
        If Not FENSALIXBlankLibrary.IsBlank(FENSALIXConfigLibrary.GetValue("DefaultDocumentPath")) Then
            FENSALIXDocumentLibrary.DocumentOutputDirectoryOverride = FENSALIXConfigLibrary.GetValue("DefaultDocumentPath")
        End If

        ' When the conversion gives Nothing, RecordAuditTrail keeps its current value.
        Dim blnAuditTrail As Boolean? = FENSALIXDataTypeConverter.Convert(Of Boolean?)(FENSALIXConfigLibrary.GetValue("Audittrail"))
        If blnAuditTrail IsNot Nothing Then FENSALIXAuditTrail.RecordAuditTrail = blnAuditTrail
        FENSALIXAuditTrail.RecordAuditTrailForCAFTables = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("AuditCAF"))

        ' An If on a Boolean? treats Nothing as False, so a missing value gives Never.
        If FENSALIXConfigLibrary.GetValue(Of Boolean?)("AuditNewRecords") Then
            FENSALIXAuditTrail.RecordAuditTrailForAddedRecords = RecordAuditTrailForAddedRecords.Always
        Else
            FENSALIXAuditTrail.RecordAuditTrailForAddedRecords = RecordAuditTrailForAddedRecords.Never
        End If

        ' "5", a missing value and any other code all give NoCaseEnforced.
        Select Case FENSALIXConfigLibrary.GetValue("CaseSensitive")
            Case "1"
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.NoCaseEnforced
            Case "2"
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.UpperCase
            Case "3"
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.LowerCase
            Case "4"
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.MixedCase
            Case "6"
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.SentenceCase
            Case Else
                FENSALIXStringLibrary.GlobalCaseSetting = TextCase.NoCaseEnforced
        End Select

        ' GetValueOrDefault turns a missing value into 0 (Off), and values above 2 are also Off.
        Select Case FENSALIXConfigLibrary.GetValue(Of Integer?)("AuditLogin").GetValueOrDefault()
            Case 0
                FENSALIXFeatures.LoginAuditMode = LoginAuditMode.Off
            Case 1
                FENSALIXFeatures.LoginAuditMode = LoginAuditMode.FailuresOnly
            Case 2
                FENSALIXFeatures.LoginAuditMode = LoginAuditMode.LogAllLogins
            Case Else
                FENSALIXFeatures.LoginAuditMode = LoginAuditMode.Off
        End Select
        Dim intValue As Integer?
        intValue = FENSALIXConfigLibrary.GetValue(Of Integer?)("NotesContextPanel")
        If intValue IsNot Nothing Then
            FENSALIXFeatures.AlertDisplayMode = FENSALIXDataTypeConverter.Convert(Of AlertDisplayMode)(intValue)
        End If


    End Sub
    ''' <summary>
    ''' Reads the appSettings values from the application's config file into the config library
    ''' </summary>
    Public Shared Sub ReadConfigFromMyAppConfigFile()

        ' Unlike .dbconfig files read by GetConfigValues, empty appSettings values are stored as
        ' given.
        Dim settings = System.Configuration.ConfigurationManager.AppSettings

        For Each key As String In settings.Keys
            SetValue(key, settings(key))
        Next

        ' The configuration counts as loaded even when appSettings is empty.
        IsConfigLoaded = True

    End Sub

    Public Shared Sub ReadConfigFromMyAppDBConfigFile()

        Dim strConfigFilePath = GetDBConfigFilePath()
        ' When no file is found, nothing changes and IsConfigLoaded is not set.
        If Len(strConfigFilePath) > 0 Then ReadConfigFromConfigFile(strConfigFilePath)

    End Sub

    Public Shared Function GetDBConfigFilePath() As String

        ' At design time the application location is returned as it stands, without searching for
        ' a file.
        If FENSALIXEnvironmentLibrary.IsDesignTime() Then
            Dim assembly = FENSALIXAssemblyLibrary.MainApplicationAssembly
            Return FENSALIXEnvironmentLibrary.ApplicationLocation
        Else
            ' Check the local folder before the shared folder

            Dim strConfigFilePath = GetDBConfigFilePath(FENSALIXEnvironmentLibrary.GetApplicationLocalLocationFromLauncher)
            If Len(strConfigFilePath) = 0 Then
                ' The fallback searches the parent of the application folder.
                Dim di = New IO.DirectoryInfo(FENSALIXEnvironmentLibrary.ApplicationLocation)
                strConfigFilePath = GetDBConfigFilePath(di.Parent.FullName)
            End If

            Return strConfigFilePath
        End If

    End Function

    ' Returns the path to the DBConfig file in the folder, or Nothing
    Private Shared Function GetDBConfigFilePath(Folder As String) As String

        ' Try this folder something.exe.dbconfig
        Dim strConfigFilePath = GetDBConfigFilePath(Folder, FENSALIXEnvironmentLibrary.GetProductNameFromLauncher())
        ' Names are tried in order: launcher product name, product name, then "web" or the
        ' assembly and exe names. The first existing file wins.
        If Len(strConfigFilePath) = 0 Then strConfigFilePath = GetDBConfigFilePath(Folder, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName)
        If Len(strConfigFilePath) = 0 Then

            ' If this is a webserver application, look for the web.dbconfig file
            If FENSALIXEnvironmentLibrary.IsRunningInWebServer Then
                strConfigFilePath = GetDBConfigFilePath(Folder, "web")

            Else
                ' Try the assembly that was run
                If FENSALIXAssemblyLibrary.MainApplicationAssembly IsNot Nothing Then
                    Dim assemblyName As System.Reflection.AssemblyName = New System.Reflection.AssemblyName(FENSALIXAssemblyLibrary.MainApplicationAssembly.FullName)
                    strConfigFilePath = GetDBConfigFilePath(Folder, assemblyName.Name)
                End If

                ' Finally, try the exe name
                If Len(strConfigFilePath) = 0 Then strConfigFilePath = GetDBConfigFilePath(Folder, FENSALIXEnvironmentLibrary.GetEXEName(True))

            End If
        End If

        ' If not found, try stripping off the bin folder if it's part of the path
        If Len(strConfigFilePath) = 0 AndAlso Folder.IndexOf("\bin\") > 0 Then
            ' For example, "C:\App\bin\Debug" becomes "C:\App". Only the exe name is tried there.
            ' IndexOf > 0 leaves a path that starts with "\bin\" unstripped.
            Folder = Folder.Substring(0, Folder.IndexOf("\bin\"))
            strConfigFilePath = GetDBConfigFilePath(Folder, FENSALIXEnvironmentLibrary.GetEXEName(True))
        End If

        Return strConfigFilePath

    End Function

    ' Returns the path to the file AppName.DBConfig if it exists, AppName.EXE.DBConfig or null
    Private Shared Function GetDBConfigFilePath(Folder As String, AppName As String) As String

        ' A Nothing or empty name returns Nothing without touching the disk.
        If Len(AppName) = 0 Then Return Nothing

        ' Strip off trailing .exe or .dll
        If AppName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
            ' For example, "MyApp.exe" becomes "MyApp", so "MyApp.dbconfig" and then
            ' "MyApp.exe.dbconfig" are checked.
            AppName = AppName.Substring(0, Len(AppName) - Len(".exe"))
        ElseIf AppName.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) Then
            AppName = AppName.Substring(0, Len(AppName) - Len(".dll"))
        End If

        If IO.File.Exists(IO.Path.Combine(Folder, AppName & ".dbconfig")) Then
            Return IO.Path.Combine(Folder, AppName & ".dbconfig")
        ElseIf IO.File.Exists(IO.Path.Combine(Folder, AppName & ".exe.dbconfig")) Then
            Return IO.Path.Combine(Folder, AppName & ".exe.dbconfig")
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets configuration values read from a config file (MyApp.DBConfig, or similar)
    ''' </summary>
    Public Shared Sub ReadConfigFromConfigFile(ConfigFilePath As String)
        ' FileShare.ReadWrite lets the file be read while another process has it open for writing.
        Using stmConfigFile As New IO.FileStream(ConfigFilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            ReadConfigFromConfigFile(stmConfigFile)
        End Using
    End Sub

    ''' <summary>
    ''' This only adds or overwrites keys. Values from earlier loads that are absent from this file
    ''' remain.
    ''' </summary>
    Public Shared Sub ReadConfigFromConfigFile(ConfigFile As IO.Stream)
        Dim settings = GetConfigValues(ConfigFile)
        For Each key As String In settings.Keys
            SetValue(key, settings(key))
        Next

        IsConfigLoaded = True
    End Sub

    Public Shared Function GetConfigValues(ConfigFile As IO.Stream) As Dictionary(Of String, String)
        Dim output As New Dictionary(Of String, String)

        ' Using disposes the caller's stream, so it cannot be used again after this call.
        Using ConfigFile
            Dim xmlConfigReader As Xml.XmlTextReader = New Xml.XmlTextReader(ConfigFile)
            ' With no resolver, external resources referenced by the document are not fetched.
            xmlConfigReader.XmlResolver = Nothing

            ' Only the first element named "appSettings" (case-sensitive) is read.
            If xmlConfigReader.ReadToFollowing("appSettings") Then

                Do While xmlConfigReader.Read

                    If xmlConfigReader.NodeType = Xml.XmlNodeType.Element Then
                        ' Closing tags do not end the loop. The first element that is not "add"
                        ' does, so "clear" or "remove" ends the section, and entries after it are
                        ' ignored.
                        If Not String.Equals(xmlConfigReader.Name, "add", StringComparison.OrdinalIgnoreCase) Then Exit Do

                        Dim strSettingName As String = Nothing
                        Dim strSettingValue As String = Nothing

                        If xmlConfigReader.MoveToAttribute("key") Then strSettingName = xmlConfigReader.Value
                        If xmlConfigReader.MoveToAttribute("value") Then strSettingValue = xmlConfigReader.Value
                        ' Entries whose key or value is missing or empty are dropped. A repeated
                        ' key keeps its last value.
                        If Len(strSettingName) > 0 AndAlso Len(strSettingValue) > 0 Then output(strSettingName) = strSettingValue
                    End If

                Loop
            End If
        End Using

        Return output
    End Function
    ''' <summary>
    ''' Stores the arguments passed to the exe when run from command line, unless arguments
    ''' are specifically set using SetCommandLineArgs
    ''' </summary>
    ''' <remarks>This will replace any trailing quotation mark in the arguments with a backslash (the quotation
    ''' mark occurs when an argument ends with a single backslash due to the command line parsing process)</remarks>
    Public Shared Property CommandLineArguments() As String()
        Get
            If FENSALIXBlankLibrary.IsBlank(m_CommandLineArguments) Then
                ' GetCommandLineArgs includes the program path as the first element.
                m_CommandLineArguments = System.Environment.GetCommandLineArgs

                For intCount As Integer = 0 To m_CommandLineArguments.Length - 1
                    m_CommandLineArguments(intCount) = m_CommandLineArguments(intCount).Trim()
                    ' An argument ending in a quote gets a backslash instead. For example,
                    ' C:\Temp" becomes C:\Temp\.
                    If m_CommandLineArguments(intCount).EndsWith("""") Then _
                     m_CommandLineArguments(intCount) = m_CommandLineArguments(intCount).Substring(0, m_CommandLineArguments(intCount).Length - 1) & "\"
                Next
            End If

            Return m_CommandLineArguments
        End Get
        Set(ByVal value As String())
            ' Arrays set here are returned as given, without trimming or quote replacement.
            m_CommandLineArguments = value
        End Set
    End Property

    Public Shared Sub SetCommandLineArguments(ByVal args As String())
        CommandLineArguments = args
    End Sub
    ''' <summary>
    ''' Gets the command line arguments passed to the exe, excluding the environment arguments passed by the launcher
    ''' </summary>
    ''' <value>String Array of arguments</value>
    ''' <returns>The command line arguments passed, with the last 3 arguments removed</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetUserDefinedCommandLineArgs() As String()
        Get
            ' With only the program path, or one argument after it, it is returned whole. Otherwise
            ' the last three are dropped, so five arguments give the first two.
            If CommandLineArguments.Length <= 2 Then
                Return CommandLineArguments
            Else
                Dim args(CommandLineArguments.Length - 3 - 1) As String
                For x As Integer = 0 To CommandLineArguments.Length - 3 - 1
                    args(x) = CommandLineArguments(x)
                Next
                Return args
            End If
        End Get
    End Property
    ''' <summary>
    ''' Deletes any corrupt user level config files (roaming and local).
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub FixUserConfigFiles()
        ' Fix any config errors so that the application can function
        Dim lstConfigFilesToFix As New List(Of String)
        Try
            ' Opening each user level reports a corrupt file through
            ' ConfigurationErrorsException.Filename. Any other exception propagates.
            System.Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal)
        Catch excConfig As Configuration.ConfigurationErrorsException
            lstConfigFilesToFix.Add(excConfig.Filename)
        Catch excEx As Exception
            Throw
        End Try

        Try
            System.Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoaming)
        Catch excConfig As Configuration.ConfigurationErrorsException
            lstConfigFilesToFix.Add(excConfig.Filename)
        Catch excEx As Exception
            Throw
        End Try
        ' Correct any corrupt User Config Files
        For Each strFilePath In lstConfigFilesToFix
            Try
                ' A file that cannot be deleted is left in place, and the method still returns
                ' normally.
                IO.File.Delete(strFilePath)
            Catch ex As Exception
                ' Don't care.
            End Try
        Next strFilePath
    End Sub


End Class
