Imports System.IO
Imports Microsoft.Win32
Imports EvlaVan.TorbeRel.VallaDor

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

            If IISVersion > IISVersion.IIS5 Then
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
            If IISVersion > IISVersion.IIS5 Then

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
        If IISVersion > IISVersion.IIS5 Then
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
