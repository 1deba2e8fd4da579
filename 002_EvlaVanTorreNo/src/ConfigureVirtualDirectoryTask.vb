' Creates or updates an IIS virtual directory for a website chosen by ID, and removes the folder
' it used to point at when the home directory moves. ExecuteTask first checks that IIS is present
' and creates an application pool on IIS versions above 5. It then asks IsHomeDirMoving about the
' current path before ConfigureVirtualDirectory and RegisterASPNETWithVirtualDir apply the new
' settings. IsHomeDirMoving hands the old folder to ExecuteTask through the shared m_OldPath
' field, so the two must run in that order on the same instance.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Public Class ConfigureVirtualDirectoryTask
    Inherits baseInstallTask

    ''' <summary>
    ''' Defaults to .NET v4.0 and a Classic pipeline pool; both can be replaced through their
    ''' properties after construction.
    ''' </summary>
    Public Sub New()
        Me.NETFrameworkVersion = "v4.0"
        ApplicationPoolMode = "Classic"
        m_IISManager = FENSALIXObjectFactory.CreateObject(Of IISManager)()
    End Sub

    Private _HomeDir As String
    Private _AppName As String
    Private _WebsiteID As Integer
    Private _UseWinAuth As Boolean
    Private _NETFrameworkVersion As String
    Private _ApplicationPoolMode As String

    Property HomeDir() As String
        Get
            Return _HomeDir
        End Get
        Set(ByVal Value As String)
            _HomeDir = Value
        End Set
    End Property

    Property AppName() As String
        Get
            Return _AppName
        End Get
        Set(ByVal Value As String)
            _AppName = Value
        End Set
    End Property


    Property WebsiteID() As Integer
        Get
            Return _WebsiteID
        End Get
        Set(ByVal Value As Integer)
            _WebsiteID = Value
        End Set
    End Property

    Property UseWinAuth() As Boolean
        Get
            Return _UseWinAuth
        End Get
        Set(ByVal Value As Boolean)
            _UseWinAuth = Value
        End Set
    End Property


    Property NETFrameworkVersion() As String
        Get
            Return _NETFrameworkVersion
        End Get
        Set(ByVal Value As String)
            _NETFrameworkVersion = Value
        End Set
    End Property

    Property ApplicationPoolMode() As String
        Get
            Return _ApplicationPoolMode
        End Get
        Set(ByVal Value As String)
            _ApplicationPoolMode = Value
        End Set
    End Property


    Protected m_IISManager As IISManager

    Protected m_OldPath As String

    ''' <summary>
    ''' Slashes are stripped from AppName, so "/MyApp" yields "MyApp Application Pool" and "a/b"
    ''' yields "ab Application Pool". ExecuteTask uses this same name both to create the pool and to
    ''' assign it to the virtual directory.
    ''' </summary>
    Protected ReadOnly Property AppPoolName() As String
        Get
            Return Replace(AppName, "/", "") & " Application Pool"
        End Get
    End Property

    Public Overrides Sub ExecuteTask()
        If IISManager.IISPresent Then
            ' Pools are only created when the IIS version is above 5.
            If IISManager.IISVersion > IISVersion.IIS5 Then
                m_IISManager.CreateApplicationPool(AppPoolName, NETFrameworkVersion, ApplicationPoolMode)
            End If
            ' A website ID missing from IIS leads to the exception at the end of this block, after
            ' the pool may already have been created.
            Dim OurWebsite As Website = m_IISManager.Websites.FindByID(WebsiteID)
            If Not OurWebsite Is Nothing Then
                ' Must be evaluated before ConfigureVirtualDirectory runs, while the virtual
                ' directory still holds its previous settings.
                Dim bIsHomeDirMoving As Boolean = IsHomeDirMoving(OurWebsite, AppName, HomeDir)
                OurWebsite.ConfigureVirtualDirectory(AppName, HomeDir, UseWinAuth, AppPoolName)
                OurWebsite.RegisterASPNETWithVirtualDir(AppName, NETFrameworkVersion)
                ' The old folder is removed recursively only after the new configuration is in
                ' place; a failed delete is logged and does not stop the task.
                If bIsHomeDirMoving AndAlso Not FENSALIXBlankLibrary.IsBlank(m_OldPath) Then
                    Try
                        System.IO.Directory.Delete(m_OldPath, True)
                    Catch ex As Exception
                        FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Error occurred deleting old VirtualDirectory path. " + ex.Message,
                                        LogMessageType.Error)
                    End Try
                End If

            Else
                Throw New FENSALIXTechnicalException("Specified Website not found in IIS")
            End If
        Else 'IIS not installed
            Throw New FENSALIXTechnicalException("IIS not installed")
        End If

    End Sub

    ''' <summary>
    ''' Returns True, and sets m_OldPath, only when the current path exists locally and differs from
    ''' HomeDir and does not hold it.
    ''' </summary>
    Protected Overridable Function IsHomeDirMoving(ByVal SelectedWebsite As Website, ByVal AppName As String, ByVal HomeDir As String) As Boolean
        FENSALIXCheck.CheckNotNothing(HomeDir, "HomeDir")
        FENSALIXCheck.CheckNotNothing(AppName, "AppName")
        ' Cleared on every call so a path found by an earlier call can never be deleted by a later
        ' one.
        m_OldPath = Nothing

        Dim Result As Boolean = False

        If Not SelectedWebsite Is Nothing Then
            Dim VirtualDirectory As System.DirectoryServices.DirectoryEntry = SelectedWebsite.FindVirtualDirectory(AppName)
            If Not VirtualDirectory Is Nothing Then
                Dim propCollection As System.DirectoryServices.PropertyValueCollection = VirtualDirectory.Properties("Path")
                If Not propCollection Is Nothing AndAlso propCollection.Count > 0 Then
                    Try
                        Dim strPath As String = TryCast(propCollection(0), String)
                        'only local paths will do
                        If Not FENSALIXBlankLibrary.IsBlank(strPath) AndAlso Directory.Exists(strPath) Then
                            ' Both sides are made absolute and stripped of trailing backslashes
                            ' before comparing, so "C:\Sites\Old\" and "c:\sites\old" count as the
                            ' same folder.
                            strPath = Path.GetFullPath(strPath)
                            strPath = strPath.TrimEnd("\"c)
                            Dim strHomeDir As String = Path.GetFullPath(HomeDir)
                            strHomeDir = strHomeDir.TrimEnd("\"c)
                            ' Example: old "C:\Sites\Old" and new "C:\Sites\New" give True. A new
                            ' "C:\Sites\Old\v2" lies inside the old folder, so the result stays
                            ' False and that folder is kept.
                            If Not strPath.Equals(strHomeDir, StringComparison.OrdinalIgnoreCase) AndAlso
                                Not strHomeDir.StartsWith(strPath & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                                m_OldPath = strPath
                                Result = True
                            End If
                        End If
                    Catch ex As Exception
                        ' Any failure while reading or normalising the path is logged and leaves
                        ' the result False, so ExecuteTask deletes nothing.
                        FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Error occurred getting virtual directory property 'Path'. " + ex.Message,
                                LogMessageType.Error)
                    End Try
                Else
                    FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Directory Entry property collection for 'Path' has no items. Value could not be returned.",
                             LogMessageType.Warning)
                End If

            End If
        End If

        Return Result
    End Function


End Class
