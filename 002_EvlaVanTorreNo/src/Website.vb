' Wraps one IIS website node reached through System.DirectoryServices and manages its virtual
' directories, its start and stop state and its ASP.NET registration. The numeric site ID is
' parsed from the entry's Name and drives every path the class builds. That includes the cached
' Root entry, under which virtual directories are listed, created and deleted. The virtual
' directory list is read lazily from the Root's children and then kept in step by the create and
' delete methods rather than re-read. Websites is a plain list of these wrappers with lookup by
' ID.
Imports EvlaVan.TorbeRel.TorreNoInterfaces
Imports System.DirectoryServices
Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.DesignerCategory("")> _
Public Class Website
    Inherits DirectoryEntry

    ' Declarations
    Protected m_WebSiteRoot As DirectoryEntry
    ''' <summary>
    ''' Filled on the first read of VirtualDirectories and then changed in place by
    ''' ConfigureVirtualDirectory and DeleteVirtualDirectory, so changes made outside this object
    ''' are not seen.
    ''' </summary>
    Protected m_VirtualDirectories As New List(Of DirectoryEntry)

#Region "Construction"

    Public Overridable Sub Initialise(ByVal path As String)
        Me.Path = path
    End Sub

#End Region

#Region "Proterties"


    Public Overridable ReadOnly Property WebsiteID As Integer
        Get
            ' CInt throws if Name is not numeric, so this only works when Path points at a
            ' numbered site node such as W3SVC/1.
            Return CInt(Me.Name)
        End Get
    End Property

    Public Overridable ReadOnly Property WebsiteName As String
        Get
            Return CStr(Me.Properties("ServerComment").Value)
        End Get
    End Property

    Protected Overridable ReadOnly Property WebsiteRoot As DirectoryEntry
        Get
            If m_WebSiteRoot Is Nothing Then
                Dim DirectoryEntryPath As String = String.Format("IIS://localhost/W3SVC/{0}/Root", WebsiteID)
                m_WebSiteRoot = New DirectoryEntry(DirectoryEntryPath)
            End If
            Return m_WebSiteRoot
        End Get
    End Property

    Public Overridable ReadOnly Property VirtualDirectories As List(Of DirectoryEntry)
        Get
            ' An empty list triggers a fresh enumeration, so a site with no virtual directories is
            ' enumerated again on each read.
            If m_VirtualDirectories.Count = 0 Then
                For Each VirDir As DirectoryEntry In WebsiteRoot.Children
                    m_VirtualDirectories.Add(VirDir)
                Next
            End If
            Return m_VirtualDirectories
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Names are compared case-insensitively. Only the first match is deleted, and an unknown name
    ''' does nothing. Any failure is wrapped in FENSALIXTechnicalException.
    ''' </summary>
    Public Overridable Sub DeleteVirtualDirectory(ByVal VirtualDirectoryName As String)
        For Each VirDir As DirectoryEntry In VirtualDirectories
            If VirDir.Name.ToLower = VirtualDirectoryName.ToLower Then
                Try
                    WebsiteRoot.Invoke("Delete", {VirDir.SchemaClassName, VirtualDirectoryName})
                    WebsiteRoot.CommitChanges()
                    m_VirtualDirectories.Remove(VirDir)
                    ' Return must follow Remove at once, because the list being changed is the one
                    ' this For Each is walking, and going on with the loop would fail.
                    Return
                Catch ex As Exception
                    Throw New FENSALIXTechnicalException("Error deleting virtual directory '" & VirtualDirectoryName & "'", ex)
                End Try
            End If
        Next
    End Sub

    Public Overridable Sub StartWebsite()
        ' Start and stop act on the site node itself, not on its Root child. The entry is closed
        ' and disposed even when Invoke throws, and StopWebsite follows the same pattern.
        Dim entry As String = "IIS://localhost/W3SVC/" & WebsiteID
        Dim de As DirectoryEntry = New DirectoryEntry(entry)
        Try
            de.Invoke("start", New Object() {})
        Finally
            de.Close()
            de.Dispose()
        End Try
    End Sub

    Public Overridable Sub StopWebsite()
        Dim entry As String = "IIS://localhost/W3SVC/" & WebsiteID
        Dim de As DirectoryEntry = New DirectoryEntry(entry)
        Try
            de.Invoke("stop", New Object() {})
        Finally
            de.Close()
            de.Dispose()
        End Try
    End Sub

    Public Overridable Sub ConfigureVirtualDirectory(ByVal VirtualDirectoryName As String, ByVal HomeDir As String, ByVal UseWinAuth As Boolean, ByVal ApplicationPoolName As String)
        Try
            ' An existing virtual directory is reused when its name matches case-insensitively;
            ' otherwise a new IIsWebVirtualDir child is created and cached, so a second call
            ' updates the directory rather than duplicating it.
            Dim NewVirDir As DirectoryEntry = Nothing
            For Each VirDir As DirectoryEntry In VirtualDirectories
                If VirDir.Name.ToLower = VirtualDirectoryName.ToLower Then
                    NewVirDir = VirDir
                    Exit For
                End If
            Next

            If NewVirDir Is Nothing Then
                NewVirDir = WebsiteRoot.Children.Add(VirtualDirectoryName, "IIsWebVirtualDir")
                m_VirtualDirectories.Add(NewVirDir)
            End If
            SetDirectoryPropertyValue(NewVirDir, "Path", HomeDir)

            'http://support.microsoft.com/kb/247689
            'http://msdn.microsoft.com/en-us/library/ms525068(v=vs.90).aspx
            SetDirectoryPropertyValue(NewVirDir, "accessFlags", 513) 'MD_ACCESS_READ Or MD_ACCESS_SCRIPT

            If IISManager.IISVersion > IISVersion.IIS6 Then SetDirectoryPropertyValue(NewVirDir, "AppPoolId", ApplicationPoolName)


            ' NTLM is chosen only when UseWinAuth is True and the pool name does not start with
            ' "ProAPIWebAPI"; every other case gets anonymous access. ApplicationPoolName must not
            ' be Nothing when UseWinAuth is True, or StartsWith throws and the call fails with the
            ' wrapped exception.
            If UseWinAuth AndAlso Not ApplicationPoolName.StartsWith("ProAPIWebAPI") Then
                SetDirectoryPropertyValue(NewVirDir, "AuthFlags", AuthFlags.AuthNTLM) 'Windows authorisation
            Else
                SetDirectoryPropertyValue(NewVirDir, "AuthFlags", AuthFlags.AuthAnonymous)
            End If

            SetDirectoryPropertyValue(NewVirDir, "DirBrowseFlags", DirBrowseFlags.MD_DIRBROW_LOADDEFAULT)
            SetDirectoryPropertyValue(NewVirDir, "DefaultDoc", "default.aspx, index.htm")
            SetDirectoryPropertyValue(NewVirDir, "AspEnableParentPaths", True)
            SetDirectoryPropertyValue(NewVirDir, "SSIExecDisable", True)
            ' For site ID 1 and name Shop this gives /LM/W3SVC/1/Root/Shop.
            SetDirectoryPropertyValue(NewVirDir, "AppRoot", String.Format("/LM/W3SVC/{0}/Root/{1}", WebsiteID, VirtualDirectoryName))
            ' The properties are committed before AppCreate so the application is created on a
            ' saved entry; AppFriendlyName is then set and committed in a second round.
            NewVirDir.CommitChanges()
            NewVirDir.Invoke("AppCreate", {ProcFlags.POOLED})
            SetDirectoryPropertyValue(NewVirDir, "AppFriendlyName", VirtualDirectoryName)
            NewVirDir.CommitChanges()
        Catch ex As Exception
            ' A failure surfaces as the wrapped technical exception, and anything committed before
            ' it stays in place.
            Throw New FENSALIXTechnicalException("Error configuring virtual directory '" & VirtualDirectoryName & "'", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Only the first value of a property that already has values is overwritten. An empty
    ''' collection gets the value added. A missing collection logs a warning and returns without
    ''' throwing, so the caller cannot tell the value was not set.
    ''' </summary>
    Protected Overridable Sub SetDirectoryPropertyValue(ByVal Directory As DirectoryEntry, ByVal PropertyName As String, ByVal Value As Object)
        Dim PVC As PropertyValueCollection = Directory.Properties(PropertyName)
        If PVC IsNot Nothing Then
            Try
                If PVC.Count > 0 Then PVC(0) = Value Else PVC.Value = Value
            Catch ex As Exception
                Throw New FENSALIXTechnicalException("Error occurred setting virtual directory property '" & PropertyName & "'.", ex)
            End Try
        Else
            FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Directory Entry property collection for '" & PropertyName & "' has no items. Value could not be set.", LogMessageType.Warning)
        End If
    End Sub

    Public Overridable Sub RegisterASPNETWithVirtualDir(ByVal VirtualDirectoryName As String, ByVal NETFrameworkVersion As String)
        'Launch the ASP.Net registration tool
        Dim SystemRootPath As String = System.Environment.GetEnvironmentVariable("SystemRoot")
        Dim AspNetRegIISPath As String
        Dim p As Process
        Dim ps As New ProcessStartInfo
        Dim NETFrameworkDir As String = "Framework"
        ' On X64 the Framework64 folder is used, so the 64-bit aspnet_regiis runs.
        If baseSetupWizard.GetPlatform = Platform.X64 Then NETFrameworkDir = NETFrameworkDir & "64"

        ps = New ProcessStartInfo

        ' Only "v2.0" and "v4.0" select a tool path; any other value leaves FileName empty.
        Select Case NETFrameworkVersion
            Case "v2.0"
                ps.FileName = System.IO.Path.Combine(SystemRootPath, String.Format("Microsoft.NET\{0}\v2.0.50727\aspnet_regiis.exe", NETFrameworkDir))
            Case "v4.0"
                ps.FileName = System.IO.Path.Combine(SystemRootPath, String.Format("Microsoft.NET\{0}\v4.0.30319\aspnet_regiis.exe", NETFrameworkDir))
        End Select
        ps.CreateNoWindow = False
        ps.UseShellExecute = False
        ps.WindowStyle = ProcessWindowStyle.Normal

        'First step - register the ASP.NET with IIS

        ps.Arguments = "-ir -enable"

        ' The same ProcessStartInfo runs twice: first with -ir -enable for IIS as a whole, then
        ' with -s scoped to the one virtual directory.
        p = New Process
        p.StartInfo = ps
        p.Start()
        ' Polls once a second and blocks the calling thread until the tool exits, so the second
        ' step never overlaps the first.
        While Not p.HasExited
            p.Refresh()
            Threading.Thread.Sleep(1000)
        End While
        p.Dispose()

        'Second step - register the ASP.Net with the newly created webpage

        ps.Arguments = String.Format("-s /W3SVC/{0}/ROOT/{1}", WebsiteID, VirtualDirectoryName)

        ' For site ID 1 and name Shop the arguments are -s /W3SVC/1/ROOT/Shop.
        p = New Process
        p.StartInfo = ps
        p.Start()
        While Not p.HasExited
            p.Refresh()
            Threading.Thread.Sleep(1000)
        End While
        p.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same case-insensitive match as the other methods and returns the first hit from the
    ''' cached list, or Nothing.
    ''' </summary>
    Public Overridable Function FindVirtualDirectory(ByVal VirtualDirectoryName As String) As DirectoryEntry
        If VirtualDirectories IsNot Nothing Then
            For Each d As DirectoryEntry In VirtualDirectories
                If d.Name.ToLower = VirtualDirectoryName.ToLower Then
                    Return d
                End If
            Next
        End If
        Return Nothing
    End Function

#End Region

End Class

Public Class Websites
    Inherits List(Of Website)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A linear scan returns the first site whose ID matches, or Nothing. Each comparison parses
    ''' that site's Name, so a non-numeric name throws.
    ''' </summary>
    Public Function FindByID(ByVal ID As Integer) As Website
        For Each w As Website In Me
            If w.WebsiteID = ID Then Return w
        Next
        Return Nothing
    End Function

End Class
