Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor

#Region "StopStartWebsiteTask.vb"
Public Class StopStartWebsiteTask
    Inherits EvlaVan.TorreNo.baseInstallTask

    Protected m_WebsiteID As Integer
    Protected m_Action As String
    ''' <summary>
    ''' Created once per task through the object factory, so its website list is cached for the
    ''' task's lifetime.
    ''' </summary>
    Protected m_IISManager As IISManager = FENSALIXObjectFactory.CreateObject(Of IISManager)()

    Public Property WebsiteID() As Integer
        Get
            Return m_WebsiteID
        End Get
        Set(ByVal value As Integer)
            m_WebsiteID = value
        End Set
    End Property

    Public Property Action() As String
        Get
            Return m_Action
        End Get
        Set(ByVal value As String)
            m_Action = value
        End Set
    End Property


    ''' <summary>
    ''' The IIS check comes first, so a machine without IIS fails even when the ID would not
    ''' match. An unmatched WebsiteID does nothing, and the Action value is then never checked.
    ''' Action is compared case-insensitively, and a Nothing Action throws on ToLower.
    ''' </summary>
    Public Overrides Sub ExecuteTask()
        If IISManager.IISPresent Then
            Dim Website As Website = m_IISManager.Websites.FindByID(WebsiteID)
            If Website IsNot Nothing Then
                Select Case Action.ToLower()
                    Case "start"
                        Website.StartWebsite()
                    Case "stop"
                        Website.StopWebsite()
                    Case Else
                        Throw New FENSALIXTechnicalException("StopStartWebsiteTask: Action property must be either 'Start' or 'Stop'")
                End Select

            End If
        Else
            Throw New FENSALIXTechnicalException("StopStartWebsiteTask: IIS not installed so cannot proceed.")
        End If


    End Sub

End Class
#End Region

#Region "InstallWorkerServiceTask.vb"
Public Class InstallWorkerServiceTask

    Inherits baseMSITask

    Protected m_UseLocalSystem As String = "True"
    Protected m_strServiceUserName As String = ""
    Protected m_strServicePassword As String = ""

#Region " Public Properties "

    Public Property UseLocalSystem() As String
        Get
            Return Me.m_UseLocalSystem
        End Get
        Set(ByVal Value As String)
            m_UseLocalSystem = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Service Username if UseLocalSystem is not true, otherwise returns "".
    ''' </summary>
    Public Property ServiceUserName() As String
        Get
            If Vars.CheckCondition(UseLocalSystem) Then
                ServiceUserName = ""
            Else
                ServiceUserName = Me.m_strServiceUserName
            End If
        End Get
        Set(ByVal Value As String)
            m_strServiceUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Service Password if UseLocalSystem is not true, otherwise returns "".
    ''' </summary>
    Public Property ServicePassword() As String
        Get
            If Vars.CheckCondition(UseLocalSystem) Then
                ServicePassword = ""
            Else
                ServicePassword = Me.m_strServicePassword
            End If
        End Get
        Set(ByVal Value As String)
            m_strServicePassword = Value
        End Set
    End Property

#End Region

#Region " Public Methods "
    Public Overrides Function GetArguments() As String
        ' Credentials are required only when CheckCondition(UseLocalSystem) is false.
        ' Otherwise the getters return "", and empty SERVICEUSERNAME and SERVICEPASSWORD
        ' values reach msiexec.
        FENSALIXCheck.CheckNotBlank(UseLocalSystem, "UseLocalSystem (Check the Install WorkerService Task property is set)")
        FENSALIXCheck.CheckNotBlank(PathToMSI, "PathToMSI (Check the Install WorkerService Task property is set)")
        FENSALIXCheck.CheckNotBlank(TargetPath, "TargetPath (Check the Install WorkerService Task property is set)")
        If Not Vars.CheckCondition(UseLocalSystem) Then
            FENSALIXCheck.CheckNotBlank(ServiceUserName, "ServiceUserName (Check the Install WorkerService Task property is set)")
        End If
        If Not Vars.CheckCondition(UseLocalSystem) Then
            FENSALIXCheck.CheckNotBlank(ServicePassword, "ServicePassword (Check the Install WorkerService Task property is set)")
        End If
        ' The whole msiexec command sits in one outer pair of quotes after /c. /q runs msiexec
        ' with no UI, and /le writes error messages to InstallLogLocation.
        Return String.Format("/c ""msiexec /i ""{0}"" /q /le ""{1}"" TARGETDIR=""{2}"" SERVICEUSERNAME=""{3}"" SERVICEPASSWORD=""{4}"" """, PathToMSI, InstallLogLocation, TargetPath, ServiceUserName, ServicePassword)

    End Function
#End Region

    Public Overrides Sub ExecuteTask()

        ' Both states are captured before the install, because the MSI run below changes them.
        Dim bServiceExists As Boolean = ServiceExists()
        Dim bServiceExistsInAddRemovePrograms As Boolean = ServiceExistsInAddRemovePrograms()

        If Not bServiceExists OrElse Not bServiceExistsInAddRemovePrograms Then

            'If the service is not 'installed' as far as Windows is concerned,
            'do some 'tidying up'


            If bServiceExists AndAlso Not bServiceExistsInAddRemovePrograms Then
                'If the Service is not listed on 'Add/Remove Programs' but *does* exist, then:
                ' Deregister it and the reinstall it.

                ' available actions in SC are: start, stop, pause, continue, interrogate, delete, create

                Dim strArguments As String = String.Format("/c ""SC DELETE ""{0}"" """, ProductName)

                ' A service that is registered but not listed is deleted first, so the package
                ' can register it again. When neither exists, no cleanup is done.
                ExecuteCommandLineProcess(strArguments)

            ElseIf Not bServiceExists Then

            End If

        End If

        ' This is the first install run. The block below only acts if it left the product
        ' listed but the service unregistered.
        MyBase.ExecuteTask()


        ' The states are re-queried here rather than reusing the values captured before the
        ' install.
        If Not ServiceExists() AndAlso ServiceExistsInAddRemovePrograms() Then

            Dim strArguments As String

            Try
                strArguments = ""
                ' SC needs a space after each "option=", so "start= " and "binPath= " must
                ' keep that spacing. Without an obj= account the service runs as LocalSystem.
                If Vars.CheckCondition(UseLocalSystem) Then

                    ' use MY LOCAL SYSTEM account when it comes to running the windows service.

                    strArguments = String.Format("/c ""SC CREATE ""{0}"" start= ""auto"" binPath= ""{1}"" """, ProductName, Path.Combine(TargetPath, TargetEXE))
                Else
                    ' use the credentials provided in the UI

                    strArguments = String.Format("/c ""SC CREATE ""{0}"" start= ""auto"" binPath= ""{1}"" obj= ""{2}"" password= ""{3}"" """, ProductName, Path.Combine(TargetPath, TargetEXE), ServiceUserName, ServicePassword)

                End If

                ExecuteCommandLineProcess(strArguments)


                ' The base install runs a second time once the service entry exists.
                MyBase.ExecuteTask()

            Catch ex As Exception

                ' Any failure in this block is reported as an SC CREATE error, including one
                ' from the second install run.
                Throw New FENSALIXTechnicalException("The Service installed correctly but the Local Service Entry does not exist. An error occured calling 'SC CREATE'.", ex)
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can replace how SC commands are launched.
    ''' </summary>
    Protected Overridable Sub ExecuteCommandLineProcess(ByVal arguments As String)

        DeploymentLibrary.ExecuteCommandLineProcess(arguments, ProductName, arguments)
    End Sub


End Class

#End Region

#Region "RegisterFileTypeTask.vb"

Public Class RegisterFileTypeTask
    Inherits baseInstallTask

    ''' <summary>
    ''' Pointer parameters are declared as Int32 and only ever receive 0.
    ''' </summary>
    Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Int32, ByVal uFlags As Int32, ByVal dwItem1 As Int32, ByVal dwItem2 As Int32)

    ''' <summary>
    ''' SHCNE_ASSOCCHANGED is sent with SHCNF_IDLIST and both items 0, the form the shell
    ''' expects for an association change.
    ''' </summary>
    Const SHCNE_ASSOCCHANGED As Int32 = &H8000000
    Const SHCNF_IDLIST As Int32 = 0

#Region " Member Variables "

    Protected m_FileExtension As String = ""
    Protected m_ClassName As String = ""
    Protected m_PathToEXE As String = ""

#End Region

#Region " Public Properties "


    Public Property FileExtension() As String
        Get
            Return (Me.m_FileExtension)
        End Get
        Set(ByVal Value As String)
            m_FileExtension = Value
        End Set
    End Property

    Public Property ClassName() As String
        Get
            Return (Me.m_ClassName)
        End Get
        Set(ByVal Value As String)
            m_ClassName = Value
        End Set
    End Property

    Public Property PathToEXE() As String
        Get
            Return (Me.m_PathToEXE)
        End Get
        Set(ByVal Value As String)
            m_PathToEXE = Value
        End Set
    End Property

#End Region

#Region " Public Methods "


    Public Overrides Sub ExecuteTask()
        ' CreateSubKey opens the key if it already exists. Re-running therefore overwrites the
        ' default value, which maps the extension to ClassName.
        Dim rk As RegistryKey = Registry.ClassesRoot.CreateSubKey(m_FileExtension)
        rk.SetValue("", m_ClassName)
        rk.Close()

        rk.Dispose()

        ' create and open the key for the new class type
        Dim kFileType As RegistryKey = Registry.ClassesRoot.CreateSubKey(m_ClassName)

        ' create subkey for associated action and set the key value as the path to your file
        Dim kCommand As RegistryKey = kFileType.CreateSubKey("Shell\Open\Command")
        ' Both the EXE path and %1 are quoted, so paths with spaces reach the program as one
        ' argument each.
        kCommand.SetValue("", """" & m_PathToEXE & """ ""%1""")
        kCommand.Close()


        kCommand.Dispose()

        kFileType.Close()

        kFileType.Dispose()


        'Write to registery incase the Classes Root is not in HKLM
        Dim kLMSoftware As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Classes\Applications\" & System.IO.Path.GetFileName(m_PathToEXE) & "\Shell\Open\Command")
        kLMSoftware.SetValue("", """" & m_PathToEXE & """ ""%1""")
        kLMSoftware.Close()


        kLMSoftware.Dispose()


        ' tell the system shell that the file associations have changed
        SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, 0, 0)

    End Sub

#End Region

End Class

#End Region

#Region "CopyFilesTask.vb"
Public Class CopyFilesTask
    Inherits baseInstallTask

#Region " Member Variables and structures "


    Protected m_Destination As String
    Protected m_IgnoreErrors As Boolean = False
    ''' <summary>
    ''' Filters apply when files are added, not when they are copied. ExcludeFiles must be
    ''' called before AddFile, AddFiles or AddDirectory to have any effect.
    ''' </summary>
    Protected m_ExcludedFiles As New List(Of String)
    Protected m_files As New List(Of CopyFileInfo)

    ''' <summary>
    ''' A value type. The getters turn Nothing into "", so callers compare against "" rather
    ''' than Nothing.
    ''' </summary>
    Protected Structure CopyFileInfo

        Private m_Filename As String
        Private m_RelativePath As String
        Private m_RenameTo As String

        Public Property Filename() As String
            Get
                If m_Filename Is Nothing Then
                    m_Filename = ""

                End If
                Return m_Filename
            End Get
            Set(ByVal Value As String)
                m_Filename = Value
            End Set

        End Property

        Public Property RelativePath() As String
            Get
                If m_RelativePath Is Nothing Then
                    m_RelativePath = ""

                End If
                Return m_RelativePath
            End Get
            Set(ByVal Value As String)
                m_RelativePath = Value
            End Set

        End Property

        Public Property RenameTo() As String
            Get
                If m_RenameTo Is Nothing Then
                    m_RenameTo = ""

                End If
                Return m_RenameTo
            End Get
            Set(ByVal Value As String)
                m_RenameTo = Value
            End Set

        End Property

    End Structure

#End Region

#Region " Public Properties "

    Public Property Destination() As String
        Get
            Return Me.m_Destination
        End Get
        Set(ByVal Value As String)
            m_Destination = Value
        End Set
    End Property

    Public Property IgnoreErrors() As Boolean
        Get
            Return Me.m_IgnoreErrors
        End Get
        Set(ByVal Value As Boolean)
            m_IgnoreErrors = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Overridable Sub ExcludeFiles(ByVal FilenameFilter As String)

        m_ExcludedFiles.Add(FilenameFilter)

    End Sub

    ''' <summary>
    ''' Source is relative to RootDir. Only "true", in any case, enables recursion, and a
    ''' Nothing IncludeSubFolders throws on ToLower.
    ''' </summary>
    Public Overridable Sub AddDirectory(ByVal Source As String, ByVal IncludeSubFolders As String)

        If Not Directory.Exists(Path.Combine(RootDir, Source)) Then
            Throw New FENSALIXTechnicalException("Cannot find folder " & Path.Combine(RootDir, Source))
        End If

        Dim Subfolders As Boolean = False
        If IncludeSubFolders.ToLower = "true" Then
            Subfolders = True
        End If

        AddDirectory(Path.Combine(RootDir, Source), Subfolders, "")

    End Sub

    ''' <summary>
    ''' Source is a full path here. RelativePath grows one folder per level, e.g. "" then "bin"
    ''' then "bin\x86", so the destination mirrors the source tree. Each folder's files are
    ''' queued before its subfolders.
    ''' </summary>
    Public Overridable Sub AddDirectory(ByVal Source As String, ByVal IncludeSubFolders As Boolean, ByVal RelativePath As String)

        With New DirectoryInfo(Source)
            Dim fi As FileInfo
            For Each fi In .GetFiles()
                Dim cfi As New CopyFileInfo
                cfi.Filename = fi.FullName
                cfi.RelativePath = RelativePath
                AddCopyFileInfo(cfi)
            Next
            If IncludeSubFolders Then
                Dim di As DirectoryInfo
                For Each di In .GetDirectories
                    AddDirectory(di.FullName, IncludeSubFolders, Path.Combine(RelativePath, di.Name))
                Next

            End If
        End With

    End Sub

    Public Overridable Sub AddFile(ByVal Source As String)

        Dim cfi As New CopyFileInfo
        cfi.Filename = Path.Combine(RootDir, Source)
        If Not File.Exists(cfi.Filename) Then
            Throw New FENSALIXTechnicalException("Cannot find file " & cfi.Filename)
        End If
        AddCopyFileInfo(cfi)

    End Sub

    ''' <summary>
    ''' Only the destination file name changes. The file still lands directly in Destination,
    ''' because RelativePath stays "".
    ''' </summary>
    Public Overridable Sub AddFile(ByVal Source As String, ByVal RenameTo As String)

        Dim cfi As New CopyFileInfo
        cfi.Filename = Path.Combine(RootDir, Source)
        If Not File.Exists(cfi.Filename) Then
            Throw New FENSALIXTechnicalException("Cannot find file " & cfi.Filename)
        End If
        cfi.RenameTo = RenameTo

        AddCopyFileInfo(cfi)
    End Sub

    ''' <summary>
    ''' Not recursive. "." is taken literally and "*" matches any run of characters, e.g.
    ''' "*.dll" becomes "^.*\.dll$". Other regex characters, including "?", keep their regex
    ''' meaning.
    ''' </summary>
    Public Overridable Sub AddFiles(ByVal Source As String, ByVal FilenameFilter As String)

        If Not Directory.Exists(Path.Combine(RootDir, Source)) Then
            Throw New FENSALIXTechnicalException("Cannot find folder " & Path.Combine(RootDir, Source))
        End If

        Dim fi As FileInfo

        With New DirectoryInfo(Path.Combine(RootDir, Source))
            Dim cfi As CopyFileInfo
            For Each fi In .GetFiles()
                If Regex.IsMatch(fi.Name, "^" & FilenameFilter.Replace(".", "\.").Replace("*", ".*") & "$", RegexOptions.IgnoreCase) Then
                    cfi = New CopyFileInfo
                    cfi.Filename = fi.FullName
                    AddCopyFileInfo(cfi)
                End If
            Next
        End With

    End Sub


    Protected Overridable Sub AddCopyFileInfo(ByVal cfi As CopyFileInfo)

        ' m_ExcludedFiles is initialised at declaration, so this branch runs only if a derived
        ' class sets it to Nothing.
        If m_ExcludedFiles Is Nothing Then
            m_files.Add(cfi)
            Exit Sub
        End If

        Dim IsExcluded As Boolean = False

        For Each FilenameFilter As String In m_ExcludedFiles
            ' Only the file name is matched, case-insensitively, and the first matching filter
            ' excludes the file. Duplicates are not detected, so a file added twice is copied
            ' twice.
            If Regex.IsMatch(System.IO.Path.GetFileName(cfi.Filename), "^" & FilenameFilter.Replace(".", "\.").Replace("*", ".*") & "$", RegexOptions.IgnoreCase) Then
                IsExcluded = True
                Exit For
            End If
        Next

        If Not IsExcluded Then
            m_files.Add(cfi)
        End If

    End Sub

    Public Overrides Sub ExecuteTask()
        Dim count As Integer = 0
        For Each fi As CopyFileInfo In m_files
            count += 1
            ' "/" yields a Double, e.g. the 3rd of 8 files reports 37.5. Progress is raised
            ' before each copy, so 100 is reported before the last file is copied. An empty
            ' list never reaches this division.
            OnUpdateProgress(New TorreNo.InstallTaskUpdateProgressEventArgs((100 * count) / m_files.Count))

            Dim DestinationFilenameOnly As String

            If fi.RenameTo <> "" Then
                DestinationFilenameOnly = fi.RenameTo

            Else
                DestinationFilenameOnly = Path.GetFileName(fi.Filename)

            End If

            ' RenameTo replaces only the file name. RelativePath still places the file in the
            ' mirrored subfolder.
            DestinationFilenameOnly = Path.Combine(fi.RelativePath, DestinationFilenameOnly)

            Dim sPath As String
            sPath = Path.Combine(Destination, DestinationFilenameOnly)

            ' An overwrite fails on a read-only target, so the flag is cleared first. This
            ' runs outside the Try, so a failure here throws even with IgnoreErrors set.
            If System.IO.File.Exists(sPath) Then
                If My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly Then
                    My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly = False
                End If
            End If

            Try

                My.Computer.FileSystem.CopyFile(fi.Filename, sPath, True)
                ' The copy keeps the source's read-only attribute. Clearing it lets a later
                ' run overwrite the file.
                My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly = False
            Catch ex As Exception
                ' With IgnoreErrors set, a failed file is skipped silently and the loop
                ' continues.
                If Not Me.IgnoreErrors Then
                    Throw New FENSALIXTechnicalException("Error copying file  " & fi.Filename, ex)
                End If
            End Try

        Next


    End Sub
#End Region

End Class
#End Region

#Region "CreateDatabaseTask.vb"
Public Class CreateDatabaseTask
    Inherits baseInstallTask

#Region " Member Variables "

    Protected m_DatabaseName As String
    Protected m_DataPath As String
    Protected m_LogPath As String
    Protected m_InitialDataSize As Integer
    Protected m_InitialLogSize As Integer
    Protected m_DropIfExists As Boolean

    'Full, Simple, BulkLogged
    Protected m_RecoveryModel As String

#End Region

#Region " Public Properties "

    Public Property DatabaseName() As String
        Get
            Return Me.m_DatabaseName
        End Get
        Set(ByVal Value As String)
            m_DatabaseName = Value
        End Set
    End Property

    Public Property DataPath() As String
        Get
            Return Me.m_DataPath
        End Get
        Set(ByVal Value As String)
            m_DataPath = Value
        End Set
    End Property

    Public Property LogPath() As String
        Get
            Return Me.m_LogPath
        End Get
        Set(ByVal Value As String)
            m_LogPath = Value
        End Set
    End Property

    Public Property InitialDataSize() As Integer
        Get
            Return (Me.m_InitialDataSize)
        End Get
        Set(ByVal Value As Integer)
            m_InitialDataSize = Value
        End Set
    End Property

    Public Property InitialLogSize() As Integer
        Get
            Return (Me.m_InitialLogSize)
        End Get
        Set(ByVal Value As Integer)
            m_InitialLogSize = Value
        End Set
    End Property

    Public Property DropIfExists() As Boolean
        Get
            Return (Me.m_DropIfExists)
        End Get
        Set(ByVal Value As Boolean)
            m_DropIfExists = Value
        End Set
    End Property

    ''' <summary>
    ''' This auto-property is the backing store for IgnoreIfExists.
    ''' </summary>
    Public Property m_IgnoreIfExists As Boolean = False

    Public Property IgnoreIfExists() As Boolean
        Get
            Return (Me.m_IgnoreIfExists)
        End Get
        Set(ByVal Value As Boolean)
            m_IgnoreIfExists = Value
        End Set
    End Property

    Public Property RecoveryModel() As String
        Get
            Return (Me.m_RecoveryModel)
        End Get
        Set(ByVal Value As String)
            m_RecoveryModel = Value
        End Set
    End Property
#End Region

#Region " Public Methods "

    Public Overrides Sub ExecuteTask()

        ' IgnoreIfExists wins over DropIfExists. With neither set, an existing database raises
        ' DatabaseAlreadyExistsError.
        If Vars.Server.Databases.Contains(m_DatabaseName) Then
            If IgnoreIfExists Then
                Exit Sub
            Else
                If Me.DropIfExists Then
                    'Attempt to drop any users using the DB
                    'This is still unsuccessful if logged in as Windows
                    '(rather than SQL Server) authentication
                    Vars.Server.KillAllProcesses(m_DatabaseName)
                    ' Connections are killed first because the drop fails while the database
                    ' is in use.
                    Vars.Server.Databases(m_DatabaseName).Drop()
                Else
                    Throw New DatabaseAlreadyExistsError(m_DatabaseName)
                End If
            End If
        End If

        Dim db As Microsoft.SqlServer.Management.Smo.Database
        db = New Microsoft.SqlServer.Management.Smo.Database(Vars.Server, m_DatabaseName)

        ' A Nothing RecoveryModel throws on ToLower. Any other unrecognised value falls back
        ' to Simple.
        Select Case Me.RecoveryModel.ToLower()
            Case "full"
                db.DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.Full
            Case "simple"
                db.DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.Simple
            Case "bulklogged"
                db.DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.BulkLogged
            Case Else
                db.DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.Simple
        End Select

        ' create the primary filegroup
        Dim fg As Microsoft.SqlServer.Management.Smo.FileGroup
        fg = New Microsoft.SqlServer.Management.Smo.FileGroup(db, "PRIMARY")
        db.FileGroups.Add(fg)

        'create the data file in the file group
        Dim dtFile As Microsoft.SqlServer.Management.Smo.DataFile
        ' File names derive from DatabaseName, e.g. "Sales" gives Sales_Data.MDF in DataPath.
        dtFile = New Microsoft.SqlServer.Management.Smo.DataFile(fg, m_DatabaseName & "_Data", Path.Combine(m_DataPath, m_DatabaseName & "_Data.MDF"))
        db.FileGroups("PRIMARY").Files.Add(dtFile)

        'Add the desired datafile properties
        dtFile.Size = m_InitialDataSize * 1024
        dtFile.GrowthType = Microsoft.SqlServer.Management.Smo.FileGrowthType.Percent
        dtFile.Growth = 10.0
        dtFile.MaxSize = 0

        'add the primary filegroup for the log files
        Dim lgFile As Microsoft.SqlServer.Management.Smo.LogFile
        lgFile = New Microsoft.SqlServer.Management.Smo.LogFile(db, m_DatabaseName & "_Log", Path.Combine(m_LogPath, m_DatabaseName & "_Log.LDF"))
        db.LogFiles.Add(lgFile)

        'add the desired logfile properties
        lgFile.Size = m_InitialLogSize * 1024
        lgFile.GrowthType = Microsoft.SqlServer.Management.Smo.FileGrowthType.Percent
        lgFile.Growth = 10.0
        lgFile.MaxSize = 0

        ' create the actual database
        Try
            ' Nothing exists on the server until Create. Failures are wrapped with the task
            ' Description and the innermost exception.
            db.Create()
        Catch ex As Exception
            Throw New ExecuteScriptException(MyBase.Description, ex.GetBaseException)
        End Try

    End Sub
#End Region

End Class
#End Region

#Region "IISManager.vb"
Public Class IISManager

#Region " Member Variables "

    Protected m_AppPoolContainer As DirectoryServices.DirectoryEntry
    Protected m_ApplicationPools As New List(Of DirectoryServices.DirectoryEntry)
    Protected m_WebServer As DirectoryServices.DirectoryEntry
    Protected m_Websites As Websites = FENSALIXObjectFactory.CreateObject(Of Websites)()
#End Region


#Region " Public Functions "

    ''' <summary>
    ''' IIS counts as present only when the InetStp key exists and has a MajorVersion value.
    ''' </summary>
    Public Shared ReadOnly Property IISPresent() As Boolean

        Get
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\InetStp")

            If rk Is Nothing Then
                Return False
            End If

            With rk

                If .GetValue("MajorVersion") Is Nothing Then
                    .Close()
                    .Dispose()
                    Return False
                Else
                    .Close()
                    .Dispose()
                End If

            End With

            Return True
        End Get

    End Property

    ''' <summary>
    ''' A missing key falls off the end and returns the default, 0. A missing MajorVersion value
    ''' also converts to 0.
    ''' </summary>
    Public Shared ReadOnly Property IISVersion() As IISVersion

        Get
            Dim iVersion As Integer
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\InetStp")

            If rk IsNot Nothing Then
                With rk
                    iVersion = CType(.GetValue("MajorVersion"), Integer)
                    .Close()
                    .Dispose()

                    Return (CType(iVersion, IISVersion))
                End With
            End If

        End Get

    End Property

    ''' <summary>
    ''' Returns False when the key or the value is missing.
    ''' </summary>
    Public Shared ReadOnly Property IIS6MetabaseInstalled() As Boolean

        Get
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\InetStp\Components")

            If rk IsNot Nothing Then
                With rk
                    Dim oTest As Object = .GetValue("Metabase")
                    Dim bVal As Boolean = CType(oTest, Boolean)
                    .Close()
                    .Dispose()

                    Return bVal
                End With
            End If

        End Get

    End Property

    ''' <summary>
    ''' Returns False when the key or the value is missing.
    ''' </summary>
    Public Shared ReadOnly Property WindowsAuthenticationInstalled() As Boolean

        Get
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\InetStp\Components")

            If rk IsNot Nothing Then
                With rk
                    Dim oTest As Object = .GetValue("WindowsAuthentication")
                    Dim bVal As Boolean = CType(oTest, Boolean)
                    .Close()
                    .Dispose()

                    Return bVal
                End With
            End If

        End Get

    End Property

    ''' <summary>
    ''' Bound lazily to the IIS AppPools container via the ADSI provider.
    ''' </summary>
    Public Overridable ReadOnly Property AppPoolContainer() As DirectoryServices.DirectoryEntry
        Get
            If m_AppPoolContainer Is Nothing Then
                m_AppPoolContainer = New DirectoryServices.DirectoryEntry("IIS://localhost/W3SVC/AppPools")
            End If
            Return m_AppPoolContainer
        End Get
    End Property

    ''' <summary>
    ''' Filled once, on first access, when the IIS version is above 5, and never refreshed. A
    ''' pool created afterwards is not in the list, and version 5 or below always yields an
    ''' empty list.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationPools() As List(Of DirectoryServices.DirectoryEntry)
        Get

            If CType(IISVersion, Integer) > 5 Then
                If m_ApplicationPools.Count = 0 Then
                    Dim DirectoryEntry As DirectoryServices.DirectoryEntry
                    For Each DirectoryEntry In AppPoolContainer.Children
                        m_ApplicationPools.Add(DirectoryEntry)
                    Next
                End If
            End If

            Return m_ApplicationPools

        End Get
    End Property

    ''' <summary>
    ''' An existing pool is reused and only its settings are rewritten. Nothing is persisted
    ''' until CommitChanges.
    ''' </summary>
    Public Overridable Sub CreateApplicationPool(ByVal ApplicationPoolName As String, ByVal NETFrameworkVersion As String, ByVal Mode As String)

        Try
            Dim appPool As DirectoryServices.DirectoryEntry

            appPool = GetApplicationPool(ApplicationPoolName)
            If appPool Is Nothing Then
                appPool = AppPoolContainer.Children.Add(ApplicationPoolName, "IIsApplicationPool")
            End If

            ' Versions of IIS below version 5 (XP Pro, 2000 etc) don't have these properties,
            ' so check at runtime
            If CType(IISVersion, Integer) > 5 Then

                appPool.Properties("ManagedRuntimeVersion")(0) = NETFrameworkVersion

                Dim appPoolMode As ApplicationPoolMode = ApplicationPoolMode.Classic
                ' Any Mode other than "Integrated", in any case, gives Classic.
                If Mode.Equals("Integrated", StringComparison.OrdinalIgnoreCase) Then
                    appPoolMode = ApplicationPoolMode.Integrated
                End If
                appPool.Properties("ManagedPipelineMode")(0) = appPoolMode

            End If

            'runs all 32 bit applications on the pool if the OS is 64 bit.
            If baseSetupWizard.GetPlatform = Platform.X64 Then
                ' The property is set only if the entry exposes it.
                If appPool.Properties.Contains("Enable32BitAppOnWin64") Then
                    appPool.Properties("Enable32BitAppOnWin64")(0) = True
                End If
            End If

            appPool.CommitChanges()
        Catch ex As Exception
            Throw New FENSALIXTechnicalException("Error creating Application Pool '" & ApplicationPoolName & "'", ex)
        End Try

    End Sub

    Public Overridable Function GetApplicationPool(ByVal ApplicationPoolName As String) As DirectoryServices.DirectoryEntry

        ' For version 5 or below this always returns Nothing, so CreateApplicationPool always
        ' adds a new pool. Names are compared case-insensitively.
        If CType(IISVersion, Integer) > 5 Then
            'Pre-7
            Dim directoryEntry As DirectoryServices.DirectoryEntry

            For Each directoryEntry In ApplicationPools
                If directoryEntry.Name.ToLower = ApplicationPoolName.ToLower Then
                    Return directoryEntry
                End If
            Next
        End If

        Return Nothing

    End Function

    Public Overridable ReadOnly Property WebServer() As DirectoryServices.DirectoryEntry
        Get
            If m_WebServer Is Nothing Then
                m_WebServer = New DirectoryServices.DirectoryEntry("IIS://localhost/W3SVC")
            End If
            Return m_WebServer
        End Get
    End Property

    ''' <summary>
    ''' Filled once, then cached. A development environment gets only site 1. Otherwise only
    ''' IIsWebServer children count, and other W3SVC entries are skipped.
    ''' </summary>
    Public Overridable ReadOnly Property Websites() As Websites
        Get
            Dim website As Website

            If m_Websites.Count = 0 Then

                If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then

                    website = GetWebsite("IIS://localhost/W3SVC/1")
                    m_Websites.Add(website)
                Else

                    Dim directoryEntry As DirectoryServices.DirectoryEntry
                    For Each directoryEntry In WebServer.Children
                        If directoryEntry.SchemaClassName = "IIsWebServer" Then
                            website = GetWebsite(directoryEntry.Path)
                            m_Websites.Add(website)
                        End If
                    Next

                End If

            End If
            Return m_Websites
        End Get
    End Property

    Public Overridable Function GetWebsite(ByVal Path As String) As Website
        Dim w As Website = FENSALIXObjectFactory.CreateObject(Of Website)()
        w.Initialise(Path)
        Return w
    End Function

    ''' <summary>
    ''' The columns are untyped, so IDs are stored as strings. A new table is built on every
    ''' read.
    ''' </summary>
    Public Overridable ReadOnly Property WebsitesAsDataTable() As System.Data.DataTable
        Get
            Dim dt As New System.Data.DataTable
            With dt

                .Columns.Add("ID")
                .Columns.Add("Name")

                Dim dr As System.Data.DataRow

                Dim website As Website
                For Each website In Me.Websites
                    dr = .NewRow
                    dr.Item(0) = website.WebsiteID
                    dr.Item(1) = website.WebsiteName
                    .Rows.Add(dr)
                Next

                Return dt
            End With
        End Get
    End Property


#End Region

End Class
#End Region

''' <summary>
''' Progress 0 to 100. 
''' </summary>
Public Class InstallTaskUpdateProgressEventArgs
    Private m_Percentage As Double

    Public Property Percentage As Double
        Get
            Return m_Percentage
        End Get
        Set(value As Double)
            m_Percentage = value
        End Set
    End Property

    ''' <summary>
    ''' Progress is stored as given; callers pass 0 to 100.
    ''' </summary>
    Public Sub New(ByVal Progress As Double)
        Me.m_Percentage = Progress
    End Sub

End Class
