Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Runs the pre-login and login stages of start-up. Every step is Overridable so a subclass can
''' replace it. Steps in InitialiseApplication_Part2_PreLogin depend on the ones before them:
''' config before database info, database connections before upgrade scripts, upgrades before
''' the version check.
''' </summary>
Public Class CCCApplicationStartup
    Implements ICCCResetDataBaseConnections

    ''' <summary>
    ''' Will be set after successful startup. After that, this app will exit on unhandled exceptions without showing the exception.
    ''' This app is set to default to showing all unhandled exceptions which are not caught manually.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_blnWasStartupSuccessful As Boolean = False

    ''' <summary>
    ''' Avoids double handling of an exception when closing up.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_blnShuttingDown As Boolean = False

    ''' <summary>
    ''' This is set True only at the end of InitialiseApplication_Part3_Login, after a
    ''' successful login.
    ''' </summary>
    Public Shared Property WasStartupSuccessful As Boolean
        Get
            Return m_blnWasStartupSuccessful
        End Get
        Set(value As Boolean)
            m_blnWasStartupSuccessful = value
        End Set
    End Property

    ''' <summary>
    ''' This is set True by Application_Shutdown. After that, Application_UnhandledException
    ''' ignores every exception.
    ''' </summary>
    Public Shared Property ShuttingDown As Boolean
        Get
            Return m_blnShuttingDown
        End Get
        Set(value As Boolean)
            m_blnShuttingDown = value
        End Set
    End Property

    ''' <summary>
    ''' Most settings will have already been set such as database settings. Subclass may need to add custom settings if any.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitialiseApplication_Part2_PreLogin(ByVal ApplicationEventsObject As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)

        'Configure things which depend on development environment
        InitialiseApplication_SetEnvironmentProperties()

        'Set the application ID if possible
        InitialiseApplication_SetApplicationID()

        'Set up handler for unhandled exceptions in the main application
        InitialiseApplication_SetupUnhandledExceptionHandler(ApplicationEventsObject)

        'Force the default culture so that date and number formats work as expected
        InitialiseApplication_SetDefaultCulture()

        'Make sure that the libraries are set up and ready for use
        InitialiseApplication_InitialiseLibraryClasses()

        'Setup up handler for shutdown which avoids the CCCThreadLibrary from complaining 
        'when trying to show an exception on a second thread during shutdown
        InitialiseApplication_SetupShutdownHandler(ApplicationEventsObject)

        'Read the config settings from relevant configuration files
        InitialiseApplication_Config()

        'Set up countly configs if setup
        InitialiseCountly_Config()

        'Load any system specific defaults (will be replaceable from a mySystemLibrary class which customers can implement if desired)
        InitialiseApplication_SystemInitialise()

        'Load startup options to check if we are overriding things
        InitialiseApplication_StartupOptions()

        'Exit application early if the prevent Logging in flag is there before connecting to DB
        If InitialiseApplication_IsPreventUsersLoginFlagSet() Then
            ' This throws before ReInitialiseDatabaseConnections, so no database connection is
            ' set up when login is blocked. The user has already seen the reason, shown inside
            ' InitialiseApplication_IsPreventUsersLoginFlagSet.
            Throw New CCCBusinessException("Exiting application due to Prevent Users Login flag being set")
        End If
        'Note that the following is always done early in the startup process because some startup options may change some connection parameters such as a different user id
        ReInitialiseDatabaseConnections()

        'Run database upgrade scripts if required, so that things like new tables for what will be the first login attempt will exist and won't be wiped afterwards
        InitialiseApplication_RunDBUpgradeScripts()

        'Set settings according to user preferences
        InitialiseApplication_UserPreferences()

        ' The cache sync needs the database connections set up by
        ' ReInitialiseDatabaseConnections.
        InitialiseApplication_DataCacheCheck()

        ' This is empty here. It runs after the connections exist, so an override can read
        ' licence data from the database.
        InitialiseApplication_Licences()

        ' This runs after InitialiseApplication_Licences, so any override there is in effect
        ' before feature flags are reduced by licence.
        InitialiseApplication_CAFLicenceChecking()

        'Setup up notification handlers for trigger events
        InitialiseApplication_SetupSharedEventHandlers()

        'Check that database version (schema and data) matches software version
        InitialiseApplication_CheckDatabaseVersion()

        ' System settings from the database load last. They replace the authentication and
        ' grid values that config set earlier.
        If CCCFeatures.UseTorbeRelSettings Then
            InitialiseApplication_LoadSystemSettingsFromDB()
        End If

    End Sub

    Public Overridable Sub InitialiseApplication_SetEnvironmentProperties()
        CCCEnvironmentLibrary.IsRunningInWebServer = False
        CCCEnvironmentLibrary.IsRunningInWindowsClient = True
        ' This is the first step, so these environment flags are in place before anything
        ' later reads them.
        Janus.Windows.Common.VisualStyleManager.Windows7RendererEnabled = False
    End Sub

    ''' <summary>
    ''' Checks the version of CCC Application reference and DB has and updates the one lower with the highest
    ''' </summary>
    Protected Overridable Sub InitialiseApplication_CheckDatabaseVersion()
        ' This runs after the upgrade scripts, so a database upgraded during this start-up is
        ' the one compared.
        CCCVersionLibrary.CheckApplicationVersionMatchesDatabaseVersion()
    End Sub

    ''' <summary>
    ''' At this point, licence information is only verifiable once the database connection string has been set up.
    ''' </summary>
    Protected Overridable Sub InitialiseApplication_Licences()

    End Sub

    ''' <summary>
    ''' Turns off the part of messaging that that the customer doesn't have the licence for
    ''' </summary>
    Protected Overridable Sub InitialiseApplication_CAFLicenceChecking()
        ' Each flag can only be turned off here, never on. A flag already False stays False.
        ' For example, IsMessagingEnabled may already have been cleared when the message store
        ' database info failed to load.
        CCCFeatures.IsMessageEmailEnabled = CCCFeatures.IsMessageEmailEnabled AndAlso CCCLicence.DoesHaveValidCoreLicence()
        CCCFeatures.IsMessageSMSEnabled = CCCFeatures.IsMessageSMSEnabled AndAlso CCCLicence.DoesHaveValidCoreLicence()
        CCCFeatures.IsMessagingEnabled = CCCFeatures.IsMessagingEnabled AndAlso CCCLicence.DoesHaveValidCoreLicence()
        CCCFeatures.IsReportingEnabled = CCCFeatures.IsReportingEnabled AndAlso CCCLicence.DoesHaveValidCoreLicence()
    End Sub

    Protected Overridable Sub InitialiseApplication_SetupSharedEventHandlers()
        ' Each call adds another handler. Calling this twice would show every task
        ' notification twice.
        AddHandler CCCTaskLibrary.TaskQueued, AddressOf TaskTriggered
    End Sub

    Protected Overridable Sub TaskTriggered(sender As Object, e As CCCTaskQueuedEventArgs)
        If e.Task.DisplayMessageToUseWhenTriggered Then
            ' With a row and extra text, the message reads "Task triggered: <Description> -
            ' <row description>", a new line, then the additional text. Len of Nothing is 0,
            ' so a null AdditionalMessageText is skipped.
            Dim strMessage = "Task triggered: " & e.Task.Description
            If Not e.DataRow Is Nothing Then
                strMessage &= " - " & e.DataRow.GetRowDescription
            End If
            If Len(e.Task.AdditionalMessageText) > 0 Then
                strMessage &= vbNewLine & e.Task.AdditionalMessageText
            End If
            CCCMessagePresentation.ShowStatusNotification(strMessage)
        End If
    End Sub

    ''' <summary>
    ''' This is done at the later stage Class Initialise so that objects needed for start up are available.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitialiseApplication_Part3_Login(ByVal ApplicationEventsObject As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)

        'Login, will try CAF login first, then an integrated Windows Login.
        'If that fails, a form will be shown to login, with form level overrides for things like windows login and password changing.
        'Show a login Form to the user
        If Not CCCWinLoginLibrary.Login() Then
            ' The exception ends start-up. WasStartupSuccessful stays False, so the unhandled
            ' exception handler closes the application.
            Throw New CCCBusinessException("Exiting application due to failed login")
        End If

        WasStartupSuccessful = True

    End Sub

    ''' <summary>
    ''' Makes sure that exceptions that are not caught are logged and displayed.
    ''' </summary>
    ''' <param name="ApplicationEventsObject"></param>
    ''' <remarks></remarks>
    Public Overridable Sub InitialiseApplication_SetupUnhandledExceptionHandler(ByVal ApplicationEventsObject As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        ' With no application object, no handler is attached.
        If Not ApplicationEventsObject Is Nothing Then
            AddHandler ApplicationEventsObject.UnhandledException, AddressOf Application_UnhandledException
        End If
    End Sub

    Private Sub InitialiseApplication_SetDefaultCulture()
        ' The culture is set before config files are read, so values parsed from them use it.
        CCCThreadLibrary.SetCultureOfCurrentThread()
    End Sub

    Public Overridable Sub InitialiseApplication_InitialiseLibraryClasses()
        'Make sure that library methods are all setup and ready to go
        CCCObjectFactory.InitialiseLibraryClasses()
    End Sub

    Public Overridable Sub InitialiseApplication_SetupShutdownHandler(ByVal ApplicationEventsObject As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        If Not ApplicationEventsObject Is Nothing Then
            AddHandler ApplicationEventsObject.Shutdown, AddressOf Application_Shutdown
        End If
    End Sub

    Public Overridable Sub Application_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs)
        If Not ShuttingDown Then
            CCCMessagePresentation.ShowExceptionMessage(e.Exception, Nothing, Nothing)
            ' Before login succeeds, any unhandled exception is shown and then closes the
            ' application. Once WasStartupSuccessful is True, the exception is still shown but
            ' the application keeps running. While ShuttingDown is True, nothing is shown and
            ' ExitApplication is left unchanged.
            e.ExitApplication = Not WasStartupSuccessful
        End If
    End Sub

    Public Overridable Sub Application_Shutdown(sender As Object, e As EventArgs)
        ' Only sets the flag. Exceptions after this point are left unhandled by
        ' Application_UnhandledException.
        ShuttingDown = True
    End Sub

    Public Overridable Sub InitialiseApplication_StartupOptions()
        'Load startup options to check if we are overrideing things
        Dim blnCtrlKeyIsDown = My.Computer.Keyboard.CtrlKeyDown
        ' A non-debug run always clears developer overrides, so saved start-up options never
        ' apply outside debug mode. In debug mode the saved options load, and holding Ctrl at
        ' start-up also opens the form to change them. The Ctrl state is read before loading.
        If Not CCCEnvironmentLibrary.IsMainApplicationInDebugMode Then
            InitialiseApplication_StartupOptions_Clear()
        Else
            InitialiseApplication_StartupOptions_Load()
            If blnCtrlKeyIsDown Then
                InitialiseApplication_StartupOptions_Set()
            End If
        End If
    End Sub

    Protected Overridable Sub InitialiseApplication_StartupOptions_Load()
        CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.LoadSettings()
    End Sub

    ''' <summary>
    ''' Show the Startup Options form and change the settings.
    ''' This is a replaceable method so that customers can modify to suit their environment. 
    ''' Due to the need to be able to configure pre-login, this Form should be very limited with what it touches and only relies on very core framework code to show it.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub InitialiseApplication_StartupOptions_Set()

        Dim StartupOptionsForm1 = CCCObjectFactory.CreateObject(Of CCCStartupOptionsForm)()
        StartupOptionsForm1.StartupOptions_Set(StartupOptionsForm1)

    End Sub

    ''' <summary>
    ''' Ensures that if the Options are not desired, that none of the settings are overrided
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub InitialiseApplication_StartupOptions_Clear()

        ' These developer flags are forced off after InitialiseApplication_Config, overriding
        ' any value the config files set.
        CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.ClearDevelStartupOverridesDescription()
        CCCFeatures.IsDeveloperPanelEnabled = False
        CCCEnvironmentLibrary.IgnoreIsDevelopmentEnvironment = False
        CCCEnvironmentLibrary.ForceExecuteApplicationEvents = False

    End Sub

    ''' <summary>
    ''' Order matters here: the app config, then the database config file, then database info,
    ''' and framework values last, once both files are loaded.
    ''' </summary>
    Public Overridable Sub InitialiseApplication_Config()
        'Will hold all the settings needed for program to behave is a nice way.
        'Need to have this first in the start up.
        CCCConfigLibrary.ReadConfigFromMyAppConfigFile()

        'Set Config Setting to decide if keep going on the DB connection settings
        CCCConfigLibrary.ReadConfigFromMyAppDBConfigFile()

        InitialiseApplication_Config_LoadDatabaseInfo()

        CCCConfigLibrary.SetAllFrameworkValuesFromConfig()

    End Sub


    Public Overridable Sub InitialiseCountly_Config()

        ' This runs after InitialiseApplication_Config. With the flag off, no Countly setup is
        ' done.
        If CCCFeatures.UseCountlyLogging Then
            CCCApplicationLoggingLibrary.SetUpCountlyConfig()
        End If

    End Sub


    Public Overridable Sub InitialiseApplication_SystemInitialise()
        CCCbaseSharedReplaceableLibrary(Of TorbeRelInitialise).GetInstance.Initialise()
    End Sub

    Public Overridable Sub InitialiseApplication_Config_LoadDatabaseInfo()
        'On the client, we may need a connection to the source database as there are some local versions of system tables hosted locally
        'which are used to remember configuration settings without impacting the server.
        'We must load the info before we try to connect to something!
        CCCDatabaseConnectInfoList.LoadDatabaseInfoFromConfig()

        'Database settings should be in the config files, but in case they are not available for some old config files...
        LoadDatabaseInfoFromConfig_CCCMessageStore()
        ' A failure to load either database's info turns off that feature instead of stopping
        ' start-up.
        LoadDatabaseInfoFromConfig_CCCOffline()

    End Sub

    Public Overridable Sub InitialiseApplication_UserPreferences()

        ' Images are cleared before and after the new scaling is applied. The second clear
        ' drops any image cached at the old scale while open forms were restyled.
        BrivaBexResourcesLibrary.ClearImages()

        'Look at the saved settings and set up the screen display for those settings
        BrivaBexStandardAppearanceLibrary.ScaleMode = CCCDataTypeConverter.Convert(Of ScaleMode)(My.Settings.ScreenScalingMode)
        ' The setting is a percentage, so 125 gives a scale of 1.25 and 100 gives 1.0.
        BrivaBexStandardAppearanceLibrary.CustomScale = My.Settings.ScreenScalingCustomScalePercent / 100.0R
        BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands = My.Settings.UseNewStyleRHSForCommands
        BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForContextPanel = My.Settings.UseNewStyleRHSForContextPanel
        BrivaBexStandardAppearanceLibrary.UseNewStyleGridRowPadding = My.Settings.UseNewStyleGridRowPadding
        BrivaBexLibrary.PlaySounds = My.Settings.PlaySystemSounds
        ' The setting is inverted here: IsTracingEnabled True means DisableTracing False.
        CCCTrace.DisableTracing = Not My.Settings.IsTracingEnabled

        BrivaBexStandardAppearanceLibrary.LoadColourThemeFromSettings()

        Dim frm As Form
        ' Forms opened before preferences were read are restyled with the new settings.
        For Each frm In Application.OpenForms
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(frm)
        Next

        'Clear the images cache to ensure we use the proper scaling
        BrivaBexResourcesLibrary.ClearImages()

    End Sub

    ''' <summary>
    ''' Returns true if the prevent logging in flag is set
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function InitialiseApplication_IsPreventUsersLoginFlagSet() As Boolean
        Dim strPreventUsersLogginginFromLauncher As String = CCCEnvironmentLibrary.GetPreventUsersLogginginFromLauncher()
        Dim blnPreventUsersLogginginFromLauncher As Boolean = False
        If Not CCCBlankLibrary.IsBlank(strPreventUsersLogginginFromLauncher) Then
            ' Only "True", in any letter case, blocks login. Blank, "False", "1" or "yes" all
            ' leave login allowed.
            blnPreventUsersLogginginFromLauncher = strPreventUsersLogginginFromLauncher.Equals("True", StringComparison.OrdinalIgnoreCase)
        End If

        If blnPreventUsersLogginginFromLauncher Then
            Dim strMessagesFromLauncher As String = CCCEnvironmentLibrary.GetPreventUsersLogginginMessagesFromLauncher()
            Dim strMessage = CCCEnvironmentLibrary.ApplicationInfo_Title & " has been made unavailable by the system administrator, please try again later"
            If Len(strMessagesFromLauncher) > 0 Then
                ' With a launcher message, the text becomes "<title> has been made unavailable
                ' by the system administrator, please try again later", a blank line, then the
                ' launcher text.
                strMessage &= vbNewLine & vbNewLine & strMessagesFromLauncher
            End If
            CCCMessagePresentation.ShowMessage(strMessage, "Application not available", Nothing, Nothing, MessageIconType.WarningMessage, MessageType.DialogMessage)
        End If

        Return blnPreventUsersLogginginFromLauncher
    End Function

    ''' <summary>
    ''' This is done at the outset, before we try and read out user preferences.
    ''' Because someone may have an ealier version the name tags and old names for the sets of tables they use. Some of these sets are shared with other apps.
    ''' To prevent someone from saving a user preference which has changed the name of the CCC set, or some other set.
    ''' Hence, we reinitialise the set names from the config file before we use database connections.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReInitialiseDatabaseConnections() Implements ICCCResetDataBaseConnections.ReInitialiseDatabaseConnections

        'Update the Server flags, only update a flags for server if userpreferenes is empty string ie has not already been updated.
        InitialiseApplication_DatabaseConnections_StartupOptions()

        'Only try and work with the databases if we are not about the create the master database. Otherwise database does not yet exist!
        If Not CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.ShouldRunDBUpgradeScripts Then

            'Create database info if missing for any databases which are always supposed to be there.
            'If the settings are already in the local user config settings, this will load them into the appropriate database connections.
            'This library method gets references to a library to save user settings to a local database.
            CCCDatabaseConnectionLibrary.InitialiseSystemDatabases()

            ' Any exception from setting up user databases is discarded and start-up
            ' continues.
            Try
                CCCDatabaseConnectionLibrary.InitialiseUserDatabases()
            Catch ex As Exception
                'Drop Exception as may not be able to run upgrade scripts as database not set up or version incorrect
            End Try

        End If

    End Sub

    Public Overridable Sub InitialiseApplication_DatabaseConnections_StartupOptions()
        CCCDatabaseConnectInfoList.UpdateDBServerOverrideInfo()
    End Sub

    ''' <summary>
    ''' If setting is not empty, will try and upgrade database to match app version.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property SQLScriptUpgradeFolderForMainDB As String

    ''' <summary>
    ''' If setting is not empty, will try and upgrade database to match app version.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property SQLScriptUpgradeFolderForMessageStoreDB As String

    ''' <summary>
    ''' Will create a database if the folder is not blank
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property SQLScriptCreateDBFolderForMasterDB As String

    ''' <summary>
    ''' Errors from every step go into one list and are reported once at the end. Each step has
    ''' its own Try, so one failing step does not stop the next. strScriptPurpose builds the
    ''' dialog title from the steps that ran, e.g. "Upgrade, Sync MetaData, Ensure User Name
    ''' Exists". If no option is set, it stays empty and no message is shown.
    ''' </summary>
    Public Overridable Sub InitialiseApplication_RunDBUpgradeScripts()

        'Don't rely on CCCMessagePresentation as no form to show messages on yet
        Dim ErrorsWhenRunningUpgradeScripts As New List(Of String)
        Dim ScriptsInfo As New List(Of String)

        Dim strScriptPurpose = ""

        ' The drop runs before the upgrade scripts, and only when upgrade scripts are
        ' requested. InitialiseApplication_RunDBDrop does nothing unless ShouldCreateDatabase
        ' is also set. strScriptPurpose is overwritten to "Upgrade" before anything reads it.
        If CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.ShouldRunDBUpgradeScripts Then
            strScriptPurpose = "Drop ready for Upgrade to re-create"
            'Drop the main database if it pre-exists so that create database scripts don't fail.
            'Also ensures that empty file groups created in base app are dropped plus objects using them.
            '--------------------------------------------------------------
            InitialiseApplication_RunDBDrop()
            '--------------------------------------------------------------

            strScriptPurpose = "Upgrade"
            Try
                InitialiseApplication_RunDBUpgradeScripts_RunScripts(ErrorsWhenRunningUpgradeScripts, ScriptsInfo)
            Catch ex As Exception
                ErrorsWhenRunningUpgradeScripts.Add("Error in code during running scripts: " & ex.Message)
            End Try
        End If

        'Always run check, even if not asked to run script, in case missed due to error elsewhere...
        If CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.SyncLocalMetaDataWithServer Then
            If Len(strScriptPurpose) > 0 Then
                strScriptPurpose &= ", "
            End If
            strScriptPurpose &= "Sync MetaData"
            Try
                InitialiseApplication_RunDBUpgradeScripts_SyncMetaData(ErrorsWhenRunningUpgradeScripts, ScriptsInfo)
            Catch ex As Exception
                ErrorsWhenRunningUpgradeScripts.Add("Error in code during running scripts to sync meta data: " & ex.Message)
            End Try
        End If

        'Always run check, even if not asked to run script, in case missed...
        If CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.EnsureUserNameExists Then
            If Len(strScriptPurpose) > 0 Then
                strScriptPurpose &= ", "
            End If
            strScriptPurpose &= "Ensure User Name Exists"
            Try
                InitialiseApplication_RunDBUpgradeScripts_EnsureUserNameExists(ErrorsWhenRunningUpgradeScripts, ScriptsInfo)
            Catch ex As Exception
                ErrorsWhenRunningUpgradeScripts.Add("Error in code during running scripts to add user: " & ex.Message)
            End Try
        End If

        If ErrorsWhenRunningUpgradeScripts.Count > 0 Then
            ' Only the "Exit" answer stops start-up, by throwing. "Start Anyway" carries on
            ' with whatever the scripts managed to do.
            If CCCMessagePresentation.ShowAskCustomQuestion("Errors running " & strScriptPurpose & " scripts:" & vbNewLine & String.Join(vbNewLine, ErrorsWhenRunningUpgradeScripts), strScriptPurpose & " Scripts", Nothing, Nothing, New CCCButtonOption("Start Anyway", "Start Anyway"), New CCCButtonOption("Exit", "Exit"), Nothing, Nothing, Nothing).Caption = "Exit" Then
                'Stop the program starting
                Throw New CCCTechnicalException("Exiting Application")
            End If
        Else
            ' With no errors, the script counts and the meta data change list are shown as a
            ' persistent message.
            If Len(strScriptPurpose) > 0 Then
                Dim strNewLine = vbNewLine & String.Join(vbNewLine, ScriptsInfo)
                CCCMessagePresentation.ShowMessage("Just ran " & strScriptPurpose & " scripts with no errors..." & vbNewLine & strNewLine, strScriptPurpose & " Scripts", Nothing, Nothing, MessageIconType.InfoMessage, MessageType.PersistantMessage)
            End If
        End If
    End Sub

    Public Overridable Sub InitialiseApplication_RunDBDrop()
        ' Drop errors are asked about in their own dialog, before the upgrade scripts run.
        If CCCbaseSharedReplaceableLibrary(Of CCCDevelStartupOptions).GetInstance.ShouldCreateDatabase Then
            'Don't rely on CCCMessagePresentation as no form to show messages on yet
            Dim ErrorsWhenRunningUpgradeScripts As New List(Of String)
            Dim ScriptsInfo As New List(Of String)
            Dim strScriptPurpose = ""

            strScriptPurpose = "Drop (ready for Upgrade to re-create)"
            Try
                InitialiseApplication_RunDBDrop_RunScripts(ErrorsWhenRunningUpgradeScripts, ScriptsInfo)
            Catch ex As Exception
                ErrorsWhenRunningUpgradeScripts.Add("Error in code during Drop Database scripts: " & ex.Message)
            End Try

            If ErrorsWhenRunningUpgradeScripts.Count > 0 Then
                If CCCMessagePresentation.ShowAskCustomQuestion("Errors running " & strScriptPurpose & " scripts:" & vbNewLine & String.Join(vbNewLine, ErrorsWhenRunningUpgradeScripts), strScriptPurpose & " Scripts", Nothing, Nothing, New CCCButtonOption("Start Anyway", "Start Anyway"), New CCCButtonOption("Exit", "Exit"), Nothing, Nothing, Nothing).Caption = "Exit" Then
                    'Stop the program starting
                    Throw New CCCTechnicalException("Exiting Application")
                End If
            Else
                If Len(strScriptPurpose) > 0 Then
                    Dim strNewLine = vbNewLine & String.Join(vbNewLine, ScriptsInfo)
                    CCCMessagePresentation.ShowMessage("Just ran " & strScriptPurpose & " scripts with no errors..." & vbNewLine & strNewLine, strScriptPurpose & " Scripts", Nothing, Nothing, MessageIconType.InfoMessage, MessageType.FadingMessage)
                End If
            End If
        End If
    End Sub

    Public Overridable Sub InitialiseApplication_RunDBDrop_RunScripts(ErrorsWhenRunningUpgradeScripts As List(Of String), ScriptsInfo As List(Of String))
        ' If a create-database folder is set, its scripts run against the main system database
        ' over the SA connection, e.g. "3 scripts ran for create database". Otherwise the main
        ' database is dropped if it exists. A blank or Nothing folder gives Len 0.
        If Len(SQLScriptCreateDBFolderForMasterDB) > 0 Then
            Dim DatabaseConnectInfo = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo)
            Dim intScriptCountCreateDB = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.RunScriptsInFolder(SQLScriptCreateDBFolderForMasterDB, "", DatabaseConnectInfo, ErrorsWhenRunningUpgradeScripts)
            ScriptsInfo.Add(intScriptCountCreateDB & " scripts ran for create database")
        Else
            'Avoid calling VallaDor methods during create database as latest version of common will use new tables which have not been created yet
            Dim DropCheckBrokenRulesList As New CCCBrokenRulesList
            Dim userPropsShellScripts As CCCUserProps = Nothing
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo), userPropsShellScripts, DropCheckBrokenRulesList)

            ' Broken rules from the drop are copied into the shared error list, so they appear
            ' with the other script errors.
            If Not DropCheckBrokenRulesList.IsAllValid Then
                For Each BrokenRule In DropCheckBrokenRulesList
                    ErrorsWhenRunningUpgradeScripts.Add(BrokenRule.Description)
                Next
            End If
        End If
    End Sub

    Public Overridable Sub InitialiseApplication_RunDBUpgradeScripts_RunScripts(ErrorsWhenRunningUpgradeScripts As List(Of String), ScriptsInfo As List(Of String))
        'Must call VallaDor or TorbeRel methods before we try and run scripts to create new versions of tables or views, otherwise such methods will use the old versions of columns/views which have not yet been created or updated.

        If Len(SQLScriptUpgradeFolderForMainDB) > 0 Then
            Dim DatabaseConnectInfo = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
            Dim intScriptCount = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.RunScriptsInFolder(SQLScriptUpgradeFolderForMainDB, "", DatabaseConnectInfo, ErrorsWhenRunningUpgradeScripts)
            ScriptsInfo.Add(intScriptCount & " scripts ran for main database")
        End If

        If Len(SQLScriptUpgradeFolderForMessageStoreDB) > 0 Then
            Dim DatabaseConnectInfo = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo)
            Dim intScriptCount = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.RunScriptsInFolder(SQLScriptUpgradeFolderForMessageStoreDB, "", DatabaseConnectInfo, ErrorsWhenRunningUpgradeScripts)
            ScriptsInfo.Add(intScriptCount & " scripts ran for Message Store database")
        End If

    End Sub

    Public Overridable Sub InitialiseApplication_RunDBUpgradeScripts_SyncMetaData(ErrorsWhenRunningUpgradeScripts As List(Of String), ScriptsInfo As List(Of String))

        'Make sure we connect in a privileged way for DB related scripts to run successfully
        Dim DatabaseConnectInfo = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        Dim CCCDatabaseScriptLibrary1 = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance
        Dim metaDataScriptDataCommandParameters1 = New CCCDataCommandParameters(CCCMetaData.GetSyncMetaDataViewScript(), CommandType.Text, Nothing, Nothing)
        With metaDataScriptDataCommandParameters1
            .CommandTimeoutFactor = 10.0F
        End With
        ' The differences query runs before the sync script, so the report lists what the sync
        ' is about to change. The sync script below runs whether or not any rows came back.
        Dim dtDifferences = CCCDatabaseScriptLibrary1.CommandLibrary.CommandExecuteDataTable(metaDataScriptDataCommandParameters1)

        If dtDifferences.Rows.Count = 0 Then
            ScriptsInfo.Add("Data Source data was all up to date")
        Else
            Dim strDifferences = "Data Source Updates..."
            ScriptsInfo.Add(strDifferences)
            For Each dr As DataRow In dtDifferences.Select()
                ' NoBlank turns a blank DataSourceName or DataSourceColumnName into "" before
                ' CStr, because CStr of DBNull throws. A row might read "<ChangeDescription>
                ' Customers.Name".
                Dim changeDescription = CStr(dr("ChangeDescription")) & "   " & CStr(CCCBlankLibrary.NoBlank(dr("DataSourceName"), ""))
                Dim sourceColumnName = CStr(CCCBlankLibrary.NoBlank(dr("DataSourceColumnName"), ""))
                If Len(sourceColumnName) > 0 Then
                    changeDescription &= "." & sourceColumnName
                End If
                ScriptsInfo.Add(changeDescription)
            Next
        End If

        Dim strScript = CCCMetaData.GetSyncMetaDataExecuteScript()
        ' The sync script runs over the SA connection whether or not any differences were
        ' listed.
        CCCDatabaseScriptLibrary1.RunScriptSQL(strScript, DatabaseConnectInfo)

    End Sub

    Public Overridable Sub InitialiseApplication_RunDBUpgradeScripts_EnsureUserNameExists(ErrorsWhenRunningUpgradeScripts As List(Of String), ScriptsInfo As List(Of String))

        'Make sure we connect in a privileged way for DB related scripts to run successfully
        Dim DatabaseConnectInfo = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        Dim CCCDatabaseScriptLibrary1 = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSciptLibrary).GetInstance
        ' WindowsIdentity.Name is the account running this process, in DOMAIN\name form. It is
        ' reduced to the user part before the script is built.
        Dim strUserName As String = System.Security.Principal.WindowsIdentity.GetCurrent.Name
        strUserName = CCCbaseSharedReplaceableLibrary(Of CCCAuthenticationLibrary).GetInstance.GetUserFromFullUserName(strUserName)

        Dim strScript = CCCMetaData.GetEnsureUserNameExistsExecuteScript(strUserName)
        CCCDatabaseScriptLibrary1.RunScriptSQL(strScript, DatabaseConnectInfo)

    End Sub

    Public Overridable Sub InitialiseApplication_DataCacheCheck()
        'Make sure we are in sync with server
        CCCDataCache.SyncCacheInfoWithDatabase()
    End Sub

    Public Overridable Sub InitialiseApplication_SetApplicationID()
        CCCShellLibrary.SetApplicationIDIfPossible()
    End Sub


    Protected Overridable Sub LoadDatabaseInfoFromConfig_CCCOffline()
        'For CCCOffline, sometimes a connection to the server system will be needed to resync data. Usually to view data, only the local offline database will be used.
        'Load Database Info, uses defaults from CCCDatabaseConnectInfo, only override if defined in config.
        'We don't currently create DB if not there on a client machine.
        If CCCFeatures.IsOfflineDataEnabled Then
            Try
                CCCDatabaseConnectInfoList.LoadDatabaseInfoFromConfig("CCCOffline", False)
            Catch ex As Exception
                'Make it so that offline data is just not available, rather than blowing up in the customer's face
                CCCFeatures.IsOfflineDataEnabled = False
                'Don't create exception message as may be just not set up or whatever.
            End Try
        End If
    End Sub

    Protected Overridable Sub LoadDatabaseInfo_master()
        Try
            CCCDatabaseConnectInfoList.LoadDatabaseInfoFromConfig("master", False)
        Catch ex As Exception
            'Make it so that offline data is just not available, rather than blowing up in the customer's face
            CCCFeatures.IsOfflineDataEnabled = False
            'Don't create exception message as may be just not set up or whatever.
        End Try
    End Sub

    Protected Overridable Sub LoadDatabaseInfoFromConfig_CCCMessageStore()
        'For CCCMessageStore, don't break down CCC if messaging is not available, but don't create CCCException as may not be set up.
        Try
            CCCDatabaseConnectInfoList.LoadDatabaseInfoFromConfig("CCCMessageStore", False)
        Catch ex As Exception
            CCCFeatures.IsMessagingEnabled = False
            'Don't create exception message as may be just not set up or whatever.
        End Try
    End Sub

    ''' <summary>
    ''' My.Settings changes stay in memory until this saves them.
    ''' </summary>
    Public Shared Sub SaveSettings()
        My.Settings.Save()
    End Sub

    Protected Overridable Sub InitialiseApplication_LoadSystemSettingsFromDB()
        'Make sure we get the latest settings set in CASD
        CCCConfigLibrary.SetFENSALIXSettingsValues(Nothing)

        'Authentication:
        'Load domain
        CCCAuthenticationLibrary.RequiredWindowsLoginDomainName = CCCConfigLibrary.GetValue("RequiredWindowsLoginDomainName")

        'Load config allowing it to be overwritten to a different number.
        CCCAuthenticationLibrary.MaxInvalidLoginAttempts = CInt(CCCConfigLibrary.GetValue("InvalidLoginAttempts"))

        CCCAuthenticationLibrary.LockedOutAdditionalMessage = CCCConfigLibrary.GetValue("UseCustomLockedOutMessage")


        ' This is reset on every load, so an override from an earlier load does not carry
        ' over.
        CCCAuthenticationLibrary.OverrideShowChangePasswordFacilities = AutoBoolean.UseDefault

        'DoubleClickGrid:
        'Should default to True if not true - that's how we want the delivery system
        CCCWinDataGrid.DoubleClickToOpenDetailsForm = CBool(CCCConfigLibrary.GetValue("DoubleClickGrid"))

        'Not sure what warning is about (thought it had something to do with tasks but I cannot find the problem)
        CCCFeatures.EnableWarningWhenAdministratorSetsBlankPassword = False

        'Set Windows Server TLS version (ie secure web service)
        Dim strValue As String
        ' A missing SecurityProtocolType setting falls back to "768". Enum.Parse accepts
        ' either a numeric string or a SecurityProtocolType member name. Any other text throws
        ' ArgumentException, which stops the load of system settings.
        If CCCBlankLibrary.IsNull(CCCConfigLibrary.GetValue("SecurityProtocolType")) Then
            strValue = "768"
        Else
            strValue = Convert.ToString(CCCConfigLibrary.GetValue("SecurityProtocolType"))
        End If
        ' CInt stores the numeric value of the parsed SecurityProtocolType.
        CCCAuthenticationLibrary.TLSVersion = CInt(System.Enum.Parse(GetType(System.Net.SecurityProtocolType), strValue))

    End Sub

End Class
