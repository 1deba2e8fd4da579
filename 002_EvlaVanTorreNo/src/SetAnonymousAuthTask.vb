' Configures authentication for one application of an IIS site through
' Microsoft.Web.Administration. The site is looked up by WebsiteID, and the application's
' web.config gets Windows mode in system.web/authentication. applicationHost.config is then set
' for that location to enable anonymous and disable Windows authentication, and all changes are
' saved by one CommitChanges.
Imports System.DirectoryServices
Imports Microsoft.Web.Administration

Public Class SetAnonymousAuthTask
    Inherits baseInstallTask

    Protected m_AppName As String 'website root app
    Protected m_WebsiteID As Integer

    Public Property AppName() As String
        Get
            Return m_AppName
        End Get
        Set(ByVal Value As String)
            m_AppName = Value
        End Set
    End Property

    Public Property WebsiteID() As Integer
        Get
            Return m_WebsiteID
        End Get
        Set(ByVal Value As Integer)
            m_WebsiteID = Value
        End Set
    End Property

    Public Overrides Sub ExecuteTask()
        SetApplicationAuthentication()
    End Sub

    Protected Overridable Sub SetApplicationAuthentication()

        TorbeRel.VallaDor.CCCCheck.CheckNotBlank(AppName, "AppName")

        Using srvrmgr As New Microsoft.Web.Administration.ServerManager()
            'Find our website
            Dim OurSite As Site = Nothing
            For Each currentSite As Site In srvrmgr.Sites
                If currentSite.Id = WebsiteID Then
                    OurSite = currentSite
                End If
            Next

            TorbeRel.VallaDor.CCCCheck.CheckNotNothing(OurSite, "website")
            If Not OurSite Is Nothing AndAlso Not TorbeRel.VallaDor.FENSALIXBlankLibrary.IsBlank(AppName) Then
                ' The location path is the site name and AppName joined by a slash, so "Default
                ' Web Site" and "MyApp" give "Default Web Site/MyApp"; the same path scopes the
                ' server-level sections below.
                Dim Config As Configuration = srvrmgr.GetWebConfiguration(OurSite.Name & "/" & m_AppName)

                Dim AuthSection As ConfigurationSection = Config.GetSection("system.web/authentication")
                If Not AuthSection Is Nothing Then
                    AuthSection.SetAttributeValue("mode", "Windows")
                End If
                'Finally make sure anonymous access is on and windows is off for the VD
                Dim serverLevelconfiguration As Configuration = srvrmgr.GetApplicationHostConfiguration()
                Dim AnonAuthSection As ConfigurationSection = serverLevelconfiguration.GetSection("system.webServer/security/authentication/anonymousAuthentication", OurSite.Name & "/" & m_AppName)
                Dim WindowsAuthSection As ConfigurationSection = serverLevelconfiguration.GetSection("system.webServer/security/authentication/windowsAuthentication", OurSite.Name & "/" & m_AppName)
                If Not AnonAuthSection Is Nothing Then
                    ' OverrideMode.Allow unlocks the section for this location so lower-level
                    ' configuration files may also set it.
                    AnonAuthSection.OverrideMode = OverrideMode.Allow
                    AnonAuthSection("enabled") = True
                End If
                If Not WindowsAuthSection Is Nothing Then
                    WindowsAuthSection.OverrideMode = OverrideMode.Allow
                    WindowsAuthSection("enabled") = False
                End If
                ' Nothing is written until this call; the web.config change and both
                ' applicationHost changes are saved together.
                srvrmgr.CommitChanges()

            End If

        End Using

    End Sub



End Class
