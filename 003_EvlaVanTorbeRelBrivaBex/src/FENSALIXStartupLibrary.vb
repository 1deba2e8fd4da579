' Starts a Windows Forms host application through reflection, runs a separate design-time startup
' path, and saves and restores the main window's size and position. Application_Startup works out
' the root namespace from the entry assembly and finds its My.MyApplication type. It creates one
' instance of that type and keeps it in a shared field, then calls that instance's non-public
' members in order: splash, OnInitialize, OnStartup, and then either MainForm or exit.
' Application_Shutdown later reuses the kept instance to call OnShutdown. Startup reads
' command-line arguments, resolves a solution folder, runs EnsureDesignTimeIsSetup, and opens a
' help or data-source form whose closing triggers StoreSettings. Every member and field is Shared,
' so values written by one call are seen by all later calls.
Imports EvlaVan.TorbeRel.VallaDor
Imports Microsoft.VisualBasic.ApplicationServices

Public Class FENSALIXStartupLibrary

    ' stores the Type of MyApplication class 
    ' in ApplicationEvents.vb file of a 
    ' Windows Forms referencing/launching Assembly    

    Private Shared m_MyApplicationAssemblyType As Type
    ''' <summary>
    ''' Set by Application_Startup from its caller's argument, and also settable through the
    ''' property. Only when it is True are ShowSplashScreen and HideSplashScreen looked up and
    ''' called.
    ''' </summary>
    Private Shared m_IsLaunchedWithinAssembly As Boolean = False
    ''' <summary>
    ''' Stays Nothing until Application_Startup has created the My.MyApplication instance.
    ''' Application_Shutdown reuses this instance rather than creating a new one.
    ''' </summary>
    Private Shared m_MyApplication As Object

#Region "Properties"

    Public Shared Property IsLaunchedWithinAssembly() As Boolean
        Get
            Return m_IsLaunchedWithinAssembly
        End Get
        Set(ByVal value As Boolean)
            m_IsLaunchedWithinAssembly = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until Application_Startup resolves the type, which is why Application_Shutdown
    ''' checks it with IsBlank before using it.
    ''' </summary>
    Public Shared ReadOnly Property MyApplicationAssemblyType() As Type
        Get
            Return m_MyApplicationAssemblyType
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Does nothing if startup never resolved the My.MyApplication type. OnShutdown is looked up as
    ''' a non-public instance method and invoked with an empty argument array, so it must take no
    ''' parameters.
    ''' </summary>
    Public Shared Sub Application_Shutdown()

        ' calls OnShutdown method of instance of MyApplication class
        If FENSALIXBlankLibrary.IsBlank(MyApplicationAssemblyType) = False Then
            Dim myAppAssemblyMyAppOnShutdownMethodInfo As System.Reflection.MethodInfo = MyApplicationAssemblyType.GetMethod("OnShutdown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
            ' OnShutdown runs on the instance created in Application_Startup, so it sees
            ' state set on that instance; a new one is created only if none was kept.
            Dim myApplication As Object = m_MyApplication
            If myApplication Is Nothing Then
                myApplication = FENSALIXObjectFactory.CreateObject(MyApplicationAssemblyType, Nothing)
            End If

            ' Call "My.MyApplication" OnShutdown
            myAppAssemblyMyAppOnShutdownMethodInfo.Invoke(myApplication, New Object() {})
        End If

    End Sub

    ''' <summary>
    ''' Order matters: the type and instance must exist before any reflected call, and the splash is
    ''' shown before the slow OnInitialize/OnStartup calls. Any exception from any step goes to the
    ''' Catch, which shows a dialog, logs the exception and exits the application.
    ''' </summary>
    Public Shared Sub Application_Startup(ByVal blnIsLaunchedWithinAssembly As Boolean, _
            ByVal assemblyApplication As System.Reflection.Assembly, ByVal strExeFileName As String, _
            ByVal args() As String)
        Try
            ' loads the Assembly of MyApplication class file (in ApplicationEvents.vb)
            ' as determined using the deduced root namespace of the Assembly executing this function                    
            Dim strRootNamespace As String = assemblyApplication.EntryPoint.ReflectedType.Namespace.ToString()
            ' Example: an entry-point namespace "Foo.Bar.My" gives LastIndexOf(".My") = 7, so the
            ' root becomes "Foo.Bar". If the namespace contains no ".My", LastIndexOf returns -1,
            ' Substring throws, and the Catch ends the application.
            strRootNamespace = strRootNamespace.Substring(0, strRootNamespace.LastIndexOf(".My"))

            m_IsLaunchedWithinAssembly = blnIsLaunchedWithinAssembly
            FENSALIXEnvironmentLibrary.ExeFileName = strExeFileName
            ' With throwOnError and ignoreCase both True, the lookup for
            ' "Foo.Bar.My.MyApplication" matches regardless of case, and a missing type raises an
            ' exception instead of returning Nothing.
            m_MyApplicationAssemblyType = assemblyApplication.GetType(String.Format("{0}.{1}" _
                    , strRootNamespace _
                    , "My.MyApplication"), True, True)

            ' creates instance of MyApplication class          
            Dim objMyApplication As Object = FENSALIXObjectFactory.CreateObject(MyApplicationAssemblyType, Nothing)
            ' Kept so that Application_Shutdown later calls OnShutdown on this same object.
            m_MyApplication = objMyApplication

            ' if being launched within Assembly
            'Splash screen will show here
            If IsLaunchedWithinAssembly = True Then
                ' calls ShowSplashScreen 
                ' of MyApplication instance object


                Dim myAppAssemblyMyAppOnShowSplashMethodInfo As System.Reflection.MethodInfo = MyApplicationAssemblyType.GetMethod("ShowSplashScreen", _
                                                                            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
                ' The splash is optional: if the type has no non-public instance ShowSplashScreen
                ' method, nothing is shown and startup continues.
                If (Not myAppAssemblyMyAppOnShowSplashMethodInfo Is Nothing) Then
                    myAppAssemblyMyAppOnShowSplashMethodInfo.Invoke(objMyApplication, New Object() {})

                End If
            End If

            ' The arguments are handed to the config library before the My application callbacks
            ' run.
            FENSALIXConfigLibrary.SetCommandLineArguments(args)

            ' AssemblyCompanyAttributes, etc. in AssemblyInfo.vb file 
            ' of WinForms Assembly
            ' from which FENSALIXStartupLibrary.Application_Startup has been called
            Dim assemblyTitleAttribute As System.Reflection.AssemblyTitleAttribute = System.Attribute.GetCustomAttribute(assemblyApplication, GetType(System.Reflection.AssemblyTitleAttribute))
            Dim assemblyProductAttribute As System.Reflection.AssemblyProductAttribute = System.Attribute.GetCustomAttribute(assemblyApplication, GetType(System.Reflection.AssemblyProductAttribute))
            Dim assemblyCompanyAttribute As System.Reflection.AssemblyCompanyAttribute = System.Attribute.GetCustomAttribute(assemblyApplication, GetType(System.Reflection.AssemblyCompanyAttribute))

            ' If the assembly lacks any one of these three attributes, GetCustomAttribute returns
            ' Nothing, reading the property throws, and the Catch ends the application.
            FENSALIXEnvironmentLibrary.ApplicationInfo_Title = assemblyTitleAttribute.Title
            FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName = assemblyProductAttribute.Product
            FENSALIXEnvironmentLibrary.ApplicationInfo_CompanyName = assemblyCompanyAttribute.Company

            Dim myAppAssemblyMyAppOnInitializeMethodInfo As System.Reflection.MethodInfo = MyApplicationAssemblyType.GetMethod("OnInitialize", _
                                                                            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
            Dim myAppAssemblyMyAppOnStartupMethodInfo As System.Reflection.MethodInfo = MyApplicationAssemblyType.GetMethod("OnStartup", _
                                                                            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)

            ' MethodInfo.Invoke takes an array of parameters, so the ReadOnlyCollection is wrapped
            ' as the single element of a one-item array. ConvertToCommandLineArgsCollection
            ' rejects a Nothing or empty args array, so this path needs at least one argument.
            myAppAssemblyMyAppOnInitializeMethodInfo.Invoke(objMyApplication, FENSALIXStartupLibrary.ConvertToCommandLineArgumentsObjectArray(FENSALIXStartupLibrary.ConvertToCommandLineArgsCollection(args)))

            'Authentication Window will show here
            Dim result = myAppAssemblyMyAppOnStartupMethodInfo.Invoke(objMyApplication, FENSALIXStartupLibrary.ConvertToCommandLineArgumentsObjectArray(FENSALIXStartupLibrary.CreateStartupEventArgs(args)))

            ' Get the main form type
            Dim mainAppFormType As Type = assemblyApplication.GetType(String.Format("{0}.{1}" _
                    , strRootNamespace _
                    , "MainForm"), True, True)
            ' MainForm is resolved as "<root>.MainForm" before this branch, so a missing form type
            ' fails even when startup is cancelled. The Object returned by OnStartup is converted
            ' to Boolean here; False skips the main form and exits.
            If result Then
                ' invoke opening of the main form
                FENSALIXApplicationLoggingLibrary.ShouldLogTraceMessages = True
                ' Trace logging is switched on only after OnStartup has succeeded. The form is
                ' created through the object factory and cast to Form.
                Dim mainAppForm As Form = TryCast(FENSALIXObjectFactory.CreateObject(mainAppFormType, Nothing), Form)
                mainAppForm.Show()

                ' if being launched within Assembly
                'Splash screen will hide here
                If IsLaunchedWithinAssembly = True Then
                    ' The splash is hidden only after the main form is shown, so there is no
                    ' moment with no window on screen.
                    Dim myAppAssemblyMyAppOnHideSplashMethodInfo As System.Reflection.MethodInfo = MyApplicationAssemblyType.GetMethod("HideSplashScreen", _
                                                                            System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
                    If (Not myAppAssemblyMyAppOnHideSplashMethodInfo Is Nothing) Then
                        myAppAssemblyMyAppOnHideSplashMethodInfo.Invoke(objMyApplication, New Object() {})
                    End If
                End If
            Else
                'End program
                System.Windows.Forms.Application.Exit()
            End If
        Catch ex As System.Exception
            ' The user sees the message first; the exception is then logged and the application
            ' exits.
            FENSALIXMessagePresentation.ShowMessage(FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex), "Exiting Application", Nothing, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            FENSALIXApplicationLoggingLibrary.WriteException(ex)
            System.Windows.Forms.Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the StartupEventArgs passed to OnStartup. It applies the same Nothing and zero-length
    ''' checks as ConvertToCommandLineArgsCollection, so an empty args array fails here.
    ''' </summary>
    Public Shared Function CreateStartupEventArgs(ByVal args() As String) As StartupEventArgs

        FENSALIXCheck.CheckNotNothing(args, "CommandLineArguments")
        FENSALIXCheck.CheckNotEquals(0, args.Length, "CommandLineArgs")

        Dim myStartupEventArgs As StartupEventArgs = New StartupEventArgs(FENSALIXStartupLibrary.ConvertToCommandLineArgsCollection(args))

        Return myStartupEventArgs

    End Function

    ''' <summary>
    ''' Copies the args into a List and wraps that list read-only; for example, {"a", "b"} gives a
    ''' two-item collection in the same order. A Nothing or zero-length array is rejected by the
    ''' checks before any copy is made.
    ''' </summary>
    Public Shared Function ConvertToCommandLineArgsCollection(ByVal args() As String) As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        FENSALIXCheck.CheckNotNothing(args, "CommandLineArgs")
        FENSALIXCheck.CheckNotEquals(0, args.Length, "CommandLineArgs")

        Dim strList As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
        For Each strArg As String In args
            strList.Add(strArg)
        Next

        Dim commandLineArgsCollection As New System.Collections.ObjectModel.ReadOnlyCollection(Of String)(strList)

        Return commandLineArgsCollection

    End Function

    ' 'Cast to object()' because of ParamArray argument
    Public Shared Function ConvertToCommandLineArgumentsObjectArray(ByVal objInput As Object) As Object()
        ' Example: passing a ReadOnlyCollection returns a one-element array holding that
        ' collection, so Invoke sees one parameter instead of spreading the collection's items.
        Return New Object() {objInput}
    End Function

    ''' <summary>
    ''' Design-time entry: takes the arguments, resolves the solution folder, runs the shared setup,
    ''' opens the chosen form with a descriptive title, closes the calling form and restores the
    ''' saved window bounds.
    ''' </summary>
    Public Shared Sub Startup(ByVal CallingForm As Form, ByVal CommandLineArguments() As String)
        FENSALIXConfigLibrary.SetCommandLineArguments(CommandLineArguments)
        Dim strSolutionDirFromArgs As String = ""
        Dim blnIsHelpMode As Boolean = False

        ' try to extract solution directory from command line arguments
        Dim listCommandLineArguments As New List(Of String)
        For Each arg As String In FENSALIXConfigLibrary.CommandLineArguments
            ' Empty arguments and arguments that begin with a backslash are dropped from the list.
            ' Example: {"tool", "C:\Sln", "\x"} keeps {"tool", "C:\Sln"}, and item 1 is taken
            ' because it contains a backslash. The help check below still scans every argument,
            ' and any argument containing "/help" sets help mode.
            If Len(arg) > 0 AndAlso arg.StartsWith("\", StringComparison.OrdinalIgnoreCase) = False Then
                listCommandLineArguments.Add(arg)
            End If
            If arg.IndexOf("/help", StringComparison.OrdinalIgnoreCase) >= 0 Then
                blnIsHelpMode = True
            End If
        Next
        If (listCommandLineArguments.Count >= 2) Then
            If listCommandLineArguments(1).Contains("\") Then
                strSolutionDirFromArgs = listCommandLineArguments(1)
            End If
        End If

        ' if not set, prompt the user to define the solution directory
        If Len(Trim(strSolutionDirFromArgs)) = 0 Then
            Dim dlgOpenSolutionFolder As New System.Windows.Forms.FolderBrowserDialog
            dlgOpenSolutionFolder.Description = "Please select the Visual Studio Solution folder"
            If dlgOpenSolutionFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strSolutionDirFromArgs = dlgOpenSolutionFolder.SelectedPath
                SolutionDir = strSolutionDirFromArgs
            End If
        End If

        Dim mainForm As CCCbaseForm
        If blnIsHelpMode Then
            mainForm = New FENSALIXHelpTopicListForm
        Else
            mainForm = New FENSALIXDesignTimeDataSources
        End If
        mainForm.ShowInTaskbar = True

        ' Runs before the title is built because the title reads MainSystemDatabaseDBInfo, which
        ' the setup may fill from the dbconfig file.
        EnsureDesignTimeIsSetup(CallingForm)

        ' Closing the main form saves its size and position through m_Form_Closed.
        AddHandler mainForm.FormClosed, AddressOf m_Form_Closed

        Dim strTitleSuffix As String = ""
        Dim dbInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        If dbInfo IsNot Nothing Then
            strTitleSuffix = strTitleSuffix & "DB Connection: '" & dbInfo.FullDatabaseDescription & "'"
        End If

        Dim assemblyFileVersionAttribute As System.Reflection.AssemblyFileVersionAttribute = FENSALIXAssemblyLibrary.FindAssemblyAttribute(Of System.Reflection.AssemblyFileVersionAttribute)(mainForm.GetType.Assembly)
        If Not assemblyFileVersionAttribute Is Nothing Then
            strTitleSuffix = strTitleSuffix & "  CAF Version: '" & assemblyFileVersionAttribute.Version & "'"
        End If

        Dim strDevelOverrides As String = CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions).GetInstance().GetDevelStartupOverridesDescription("  ###  ")
        ' Example result: "Title (DB Connection: 'X'  CAF Version: '1.2')" followed by any
        ' developer overrides text. With no database info and no version attribute, the suffix is
        ' empty and the title ends in " ()".
        mainForm.Text = mainForm.Text & " (" & strTitleSuffix & ")" & strDevelOverrides
        mainForm.Show()
        ' The calling form closes only after the main form is visible. The saved bounds are then
        ' applied to the form that is already showing.
        CallingForm.Close()
        FENSALIXStartupLibrary.RetrieveSettings(mainForm)
    End Sub

    ''' <summary>
    ''' Acts only when the sender is a CCCbaseForm; any other sender is ignored.
    ''' </summary>
    Private Shared Sub m_Form_Closed(ByVal sender As Object, ByVal e As EventArgs)
        Dim MyForm As CCCbaseForm = TryCast(sender, CCCbaseForm)
        If Not MyForm Is Nothing Then
            My.Settings.Save()
            StoreSettings(MyForm)
            MyForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Filled by EnsureDesignTimeIsSetup from the second kept command-line argument, and consulted
    ''' by the SolutionDir getter.
    ''' </summary>
    Public Shared Property SolutionDirFromCmdArgs() As String

    ''' <summary>
    ''' Resolved lazily in this order: a value already set, then SolutionDirFromCmdArgs, then the
    ''' folder of a *.sln file found from the application location with a search limit of 5. Once
    ''' m_SolutionDir is non-empty it is cached and never recomputed unless the setter replaces it.
    ''' </summary>
    Public Shared Property SolutionDir() As String
        Get
            ' try to find location of solution folder from cmd line first
            If Len(m_SolutionDir) = 0 Then
                If Len(SolutionDirFromCmdArgs) > 0 Then
                    m_SolutionDir = SolutionDirFromCmdArgs
                Else
                    Dim filePath As String = FENSALIXFilePathLibrary.FindFilePath(FENSALIXEnvironmentLibrary.ApplicationLocation, "*.sln", 5)
                    m_SolutionDir = IO.Path.GetDirectoryName(filePath)
                End If
            End If
            Return m_SolutionDir
        End Get
        Set(value As String)
            m_SolutionDir = value
        End Set
    End Property
    Private Shared m_SolutionDir As String


    ''' <summary>
    ''' Set to True only as the last step of EnsureDesignTimeIsSetup. An exception earlier in the
    ''' setup leaves it False, so the next call runs the whole setup again.
    ''' </summary>
    Public Shared m_DesignTimeIsSetup As Boolean

    ' Make sure that the design-time environment is set up correctly
    Public Shared Sub EnsureDesignTimeIsSetup(ByVal CallingForm As Form)
        ' Work is done at most once per successful run; later calls return immediately.
        If m_DesignTimeIsSetup = False Then
            ' Make sure that the ObjectFactory has all the Assemblies registered 
            ' - do this by examining for the FENSALIXTrace type
            If FENSALIXObjectFactory.GetInstance().ApplicationAssemblies.Count = 0 Then
                ' Both assemblies are registered only when the object factory has none registered
                ' yet, so an already-initialised factory is left as it is.
                Dim assemblyVallaDor As System.Reflection.Assembly = GetType(FENSALIXTrace).Assembly

                ' make sure that BrivaBexLibrary is called
                ' - this will make sure that the BrivaBex Assemblies is also registered
                Dim assemblyCAFWinUI As System.Reflection.Assembly = GetType(BrivaBexLibrary).Assembly

                FENSALIXObjectFactory.InitialiseForAssembly(assemblyVallaDor, AssemblyType.Common)
                FENSALIXObjectFactory.InitialiseForAssembly(assemblyCAFWinUI, AssemblyType.WinUI)
            End If

            ' Uses the same filter as Startup, but here item 1 is taken whether or not it contains
            ' a backslash.
            Dim listCommandLineArguments As New List(Of String)
            For Each arg As String In FENSALIXConfigLibrary.CommandLineArguments
                If Len(arg) > 0 AndAlso arg.StartsWith("\", StringComparison.OrdinalIgnoreCase) = False Then
                    listCommandLineArguments.Add(arg)
                End If
            Next
            If (listCommandLineArguments.Count >= 2) Then
                SolutionDirFromCmdArgs = listCommandLineArguments(1)
            End If
            Dim dbInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo

            ' Database setup runs only when no main database info exists yet; otherwise the code
            ' goes straight to the lookup and regional settings.
            If dbInfo Is Nothing Then
                ' Reading SolutionDir here may trigger the getter's search for a .sln file.
                Dim strDBConfigFile As String = GetDBConfigFilePath(SolutionDir)
                If Len(strDBConfigFile) > 0 Then
                    ' If we found the database-config file, then read to database settings from there
                    Dim listDBPInfos As List(Of FENSALIXDatabaseConnectInfo) = FENSALIXDesignTimeLibrary.LoadDatabaseInfoFromConfigFile(strDBConfigFile)
                    ' Each entry read from the file is added or updated by its logical database
                    ' name.
                    For Each dbInfoFromFile As FENSALIXDatabaseConnectInfo In listDBPInfos
                        ' Import the Database info from the DBConfig file
                        FENSALIXDatabaseConnectInfoList.AddOrUpdate(dbInfoFromFile.LogicalDatabaseName, dbInfoFromFile.ServerName, _
                            dbInfoFromFile.PhysicalDatabaseName, dbInfoFromFile.UseTrustedConnection, dbInfoFromFile.LoginName, dbInfoFromFile.GetPrivatePassword(), False, True)
                    Next

                    ' load settings from user config file
                    ' - these may determine that we're using different databases
                    CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions).GetInstance().LoadSettings()
                    ' if ctrl-key is pressed, allow user to set startup options
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        ' Holding Ctrl during startup lets the user change startup options before
                        ' the server override info is updated and the connections are checked.
                        Dim optionsForm As FENSALIXStartupOptionsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXStartupOptionsForm)()
                        optionsForm.StartupOptions_Set(optionsForm)
                    End If

                    ' Update the Database descriptions, in the dbo.SYSTEMINPUT record
                    FENSALIXDatabaseConnectInfoList.UpdateDBServerOverrideInfo()

                    ' Make sure that the Database connection is valid
                    ' - do this by connecting to both the Main database and the Messagestore database
                    Dim listDBsToCheck As New List(Of FENSALIXDatabaseConnectInfo)
                    ' Read again because the imported entries and the chosen options can change
                    ' which database is the main one.
                    dbInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                    If dbInfo Is Nothing Then
                        Throw New FENSALIXTechnicalException("FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo couldn't be found") 'Not translating as developer error
                    End If
                    listDBsToCheck.Add(dbInfo)
                    Dim dbinfoMSGSTORE As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo
                    If dbinfoMSGSTORE IsNot Nothing Then
                        listDBsToCheck.Add(dbinfoMSGSTORE)
                    End If
                    ' Connections are checked first. The command-execution test runs against the
                    ' main database only if every check passes, and any broken rule ends setup
                    ' with an exception carrying the rules text.
                    Dim brokenRulesDBConnectionList As FENSALIXBrokenRulesList = FENSALIXDatabaseConnectionLibrary.CheckDBConnectionInfos(listDBsToCheck.ToArray, True)
                    If (brokenRulesDBConnectionList.IsAllValid) AndAlso (Not dbInfo Is Nothing) Then
                        brokenRulesDBConnectionList = FENSALIXDatabaseConnectionLibrary.TestDatabaseCommandExecution(dbInfo)
                    End If
                    If Not brokenRulesDBConnectionList.IsAllValid Then
                        Throw New FENSALIXTechnicalException("One or more database connections is not valid: " & brokenRulesDBConnectionList.GetBrokenRulesText()) 'Not translating as developer error
                    End If
                Else
                    Throw New FENSALIXTechnicalException("No dbconfig file found") 'Not translating as developer error
                End If
            End If

            ' use new lookup search by default
            FENSALIXFieldLibrary.UseNewLookupSearchByDefault = True

            ' make sure that the regional library is initialized
            BrivaBexLibrary.ApplicationStartup.InitialiseApplication_UserPreferences()

            m_DesignTimeIsSetup = True
        End If
    End Sub

    'Find the path of the DBConfig File that has been added in the SOlution
    Public Shared Function GetDBConfigFilePath(ByVal SolutionDir As String) As String
        ' An empty or whitespace-only SolutionDir falls back to the application location. The
        ' search limit differs by branch: 1 for the solution folder, 3 for the application
        ' location. Whatever FindFilePath returns is passed straight back.
        Dim strDBConfigFilePath As String = Nothing
        ' look for the ".dbconfig" file in the folder structure of the solution directory
        If Len(Trim(SolutionDir)) > 0 Then
            strDBConfigFilePath = FENSALIXFilePathLibrary.FindFilePath(SolutionDir, "*.dbconfig", 1)
        Else
            strDBConfigFilePath = FENSALIXFilePathLibrary.FindFilePath(FENSALIXEnvironmentLibrary.ApplicationLocation, "*.dbconfig", 3)
        End If
        Return strDBConfigFilePath
    End Function

    ''' <summary>
    ''' Size is applied only when both stored dimensions are positive. Position is applied only when
    ''' both stored coordinates are zero or more; otherwise the form is placed at 0,0 and maximized
    ''' (for example, a stored PosX of -1).
    ''' </summary>
    Public Shared Sub RetrieveSettings(ByVal MyForm As Form)
        If My.Settings.LastAppHeight > 0 AndAlso My.Settings.LastAppWidth > 0 Then
            MyForm.Height = My.Settings.LastAppHeight
            MyForm.Width = My.Settings.LastAppWidth
        End If

        If My.Settings.LastAppPosX >= 0 AndAlso _
            My.Settings.LastAppPosY >= 0 Then
            MyForm.Left = My.Settings.LastAppPosX
            MyForm.Top = My.Settings.LastAppPosY
        Else
            MyForm.Left = 0
            MyForm.Top = 0
            MyForm.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's current size and position into the settings and then calls
    ''' FENSALIXApplicationStartup.SaveSettings. RetrieveSettings reads these same four values back.
    ''' </summary>
    Public Shared Sub StoreSettings(ByVal MyForm As Form)
        My.Settings.LastAppWidth = MyForm.Width
        My.Settings.LastAppHeight = MyForm.Height
        My.Settings.LastAppPosX = MyForm.Left
        My.Settings.LastAppPosY = MyForm.Top
        FENSALIXApplicationStartup.SaveSettings()
    End Sub

End Class
