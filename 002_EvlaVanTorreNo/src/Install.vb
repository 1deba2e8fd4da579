' Reads an XML install definition, exposes the active install's settings and components, checks
' each active component's declared requirements against SQL Server, the file system and the
' registry, and then runs that component's task elements in order. InitialiseInstall must run
' first, because it creates the shared variable set and the component map that every other member
' reads. Settings are published as $-prefixed variables. CheckRequirements substitutes them into a
' copy of the XML, while Execute substitutes them into the loaded document itself before it builds
' tasks. Progress from the tasks reaches callers through the two progress events.
Imports System.Xml
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.FENSALIXDataAccess

Public Class Install
    ''' <summary>
    ''' Raised once per task, before the task runs, with the overall percentage and the task's
    ''' description.
    ''' </summary>
    Public Delegate Sub UpdateOverallProgressEventHandler(ByVal sender As Object, ByVal e As InstallUpdateProgressEventArgs)
    Public Event UpdateOverallProgress As UpdateOverallProgressEventHandler

    ''' <summary>
    ''' Raised whenever the running task reports its own progress. The task is passed as the sender.
    ''' </summary>
    Public Delegate Sub UpdateTaskProgressEventHandler(ByVal sender As Object, ByVal e As InstallTaskUpdateProgressEventArgs)
    Public Event UpdateTaskProgress As UpdateTaskProgressEventHandler

    ''' <summary>
    ''' The loaded install definition. Execute replaces its text with the variable-substituted
    ''' version, so any later read sees substituted values.
    ''' </summary>
    Protected m_XML As XmlDocument
    Protected m_Vars As InstallVariables

    Protected m_ProductName As String = ""
    Protected m_ActiveInstall As String = ""
    Protected m_Version As String = ""
    Protected m_MinPreviousVersion As String = ""
    Protected m_ShowInstallOrUpgradeOption As Boolean
    ''' <summary>
    ''' Stays False when the XML has no defaultinstallorupgradeoption attribute. In that case
    ''' $IsInstall and $IsUpgrade are never set.
    ''' </summary>
    Protected m_IsNewInstall As Boolean = False

    ''' <summary>
    ''' Maps component name to whether it is active. InitialiseInstall fills it, and every listed
    ''' component starts active.
    ''' </summary>
    Protected m_Components As Dictionary(Of String, Boolean)
    Protected m_DefaultDatabase As String = ""

    Public ReadOnly Property Vars() As InstallVariables
        Get
            Return m_Vars
        End Get
    End Property

    Public Property ProductName() As String
        Get
            Return m_ProductName
        End Get
        Set(ByVal Value As String)
            m_ProductName = Value
            ' Keeps $ProductName in step with the property, so it needs Vars to exist already.
            Vars.SetVar("$ProductName", Value)
        End Set
    End Property

    Public ReadOnly Property ActiveInstall() As String
        Get
            Return m_ActiveInstall
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return m_Version
        End Get
    End Property

    Public ReadOnly Property MinPreviousVersion() As String
        Get
            Return m_MinPreviousVersion
        End Get
    End Property

    Public ReadOnly Property ShowInstallOrUpgradeOption() As Boolean
        Get
            Return m_ShowInstallOrUpgradeOption
        End Get
    End Property

    Public Property IsNewInstall() As Boolean
        Get
            Return m_IsNewInstall
        End Get
        Set(ByVal Value As Boolean)
            m_IsNewInstall = Value
            ' Both flags are written as Boolean.ToString ("True"/"False") and are always
            ' opposites. For example, setting False gives $IsInstall=False and $IsUpgrade=True.
            Vars.SetVar("$IsInstall", Value.ToString)
            Vars.SetVar("$IsUpgrade", (Not Value).ToString)
        End Set
    End Property

    ''' <summary>
    ''' Names that were never listed or set count as inactive rather than throwing.
    ''' </summary>
    Public Overridable Function IsComponentActive(ByVal Component As String) As Boolean
        If m_Components.ContainsKey(Component) Then
            Return m_Components(Component)
        Else
            Return False
        End If
    End Function

    Public Overridable Sub SetComponentActive(ByVal Component As String, ByVal IsActive As Boolean)
        ' Adds the name if it is unknown and overwrites it otherwise. This lets callers switch on
        ' components the XML did not list.
        m_Components(Component) = IsActive
    End Sub

    Public ReadOnly Property DefaultDatabase() As String
        Get
            Return m_DefaultDatabase
        End Get
    End Property

    Protected ReadOnly Property ActiveInstallNode() As XmlNode
        Get
            ' The node is looked up again on every access, so after Execute reloads m_XML it comes
            ' from the substituted document.
            Return m_XML.SelectSingleNode("//install [@name='" & m_ActiveInstall & "']")
        End Get
    End Property

    Public Overridable Sub InitialiseInstall(ByVal path As String)
        ' Vars has to be created before anything else, because every later step and the
        ' ProductName setter write into it.
        m_Vars = FENSALIXObjectFactory.CreateObject(Of InstallVariables)()
        m_XML = New XmlDocument
        Dim install As String = File.ReadAllText(path)
        m_XML.LoadXml(install)

        ' productname, activeinstall and the active install's version are required. A missing one
        ' yields Nothing, and reading .Value from it throws.
        m_ProductName = m_XML.SelectSingleNode("//installFile/@productname").Value

        Vars.SetVar("$ProductName", m_ProductName)

        m_ActiveInstall = m_XML.SelectSingleNode("//installFile/@activeinstall").Value
        Vars.SetVar("$ActiveInstall", m_ActiveInstall)

        m_Version = ActiveInstallNode.SelectSingleNode("@version").Value
        Vars.SetVar("$Version", m_Version)

        If ActiveInstallNode.SelectSingleNode("@minpreviousversion") IsNot Nothing Then
            m_MinPreviousVersion = ActiveInstallNode.SelectSingleNode("@minpreviousversion").Value
            Vars.SetVar("$MinPreviousVersion", m_MinPreviousVersion)
        End If

        m_Components = New Dictionary(Of String, Boolean)
        ' Component names must be unique, because Dictionary.Add throws when a key is added twice.
        For Each node As XmlNode In ActiveInstallNode.SelectNodes("component")
            m_Components.Add(node.SelectSingleNode("@name").Value, True)
        Next

        If ActiveInstallNode.SelectSingleNode("@defaultdatabase") IsNot Nothing Then
            m_DefaultDatabase = ActiveInstallNode.SelectSingleNode("@defaultdatabase").Value
            Vars.SetVar("$DefaultDatabase", m_DefaultDatabase)
        End If

        If ActiveInstallNode.SelectSingleNode("@defaultinstallorupgradeoption") IsNot Nothing Then
            ' This match ignores case, so "INSTALL" selects a new install. Any other value selects
            ' upgrade.
            If ActiveInstallNode.SelectSingleNode("@defaultinstallorupgradeoption").Value.ToLower = "install" Then
                IsNewInstall = True
            Else
                IsNewInstall = False
            End If
        End If

        If ActiveInstallNode.SelectSingleNode("@showinstallorupgradeoption") IsNot Nothing Then
            ' Unlike the option above, this compares case-sensitively: only the exact text "True"
            ' shows the option.
            If ActiveInstallNode.SelectSingleNode("@showinstallorupgradeoption").Value = "True" Then
                m_ShowInstallOrUpgradeOption = True
            Else
                m_ShowInstallOrUpgradeOption = False
            End If
        End If

        ' Every other attribute of the active install becomes a variable of the same name. For
        ' example, rootdir="C:\App" becomes $rootdir. The attributes already handled above are
        ' excluded so that they are not published twice.
        For Each att As XmlAttribute In ActiveInstallNode.Attributes
            If att.Name <> "version" And att.Name <> "name" And att.Name <> "minpreviousversion" And att.Name <> "showinstallorupgradeoption" And att.Name <> "defaultinstallorupgradeoption" And att.Name <> "defaultdatabase" Then
                Vars.SetVar("$" & att.Name, att.Value)
            End If
        Next
    End Sub

    Public Overridable Function CheckRequirements(ByVal Component As String) As FENSALIXBrokenRulesList
        ' Checks run against a substituted copy, so the stored m_XML keeps its placeholders for
        ' Execute.
        Dim xml As String = m_XML.InnerXml
        xml = Vars.ReplaceVars(xml)
        Dim objXML As New XmlDocument
        objXML.LoadXml(xml)

        Dim list As New FENSALIXBrokenRulesList
        For Each component_node As XmlNode In objXML.SelectSingleNode("//install [@name='" & m_ActiveInstall & "']").SelectNodes("component")
            Dim active As Boolean
            ' A blank Component means every active component is checked. Otherwise only the
            ' component with that exact name is checked, and only if it is active.
            If FENSALIXBlankLibrary.IsBlank(Component) OrElse component_node.Attributes.GetNamedItem("name").Value = Component Then
                active = IsComponentActive(component_node.Attributes.GetNamedItem("name").Value)
            Else
                active = False
            End If

            If active Then
                For Each requirement_node As XmlNode In component_node.SelectNodes("requirements")
                    ' A requirements block without a condition always applies. With a condition,
                    ' Vars.CheckCondition decides.
                    If requirement_node.Attributes.GetNamedItem("condition") Is Nothing OrElse Vars.CheckCondition(requirement_node.Attributes.GetNamedItem("condition").Value) Then
                        'server checks
                        For Each server_node As XmlNode In requirement_node.SelectNodes("server")
                            Dim min_version, max_version As String
                            Dim system_admin, is_local As Boolean

                            min_version = ""
                            max_version = ""
                            system_admin = False
                            is_local = False
                            If Not server_node.Attributes.GetNamedItem("minversion") Is Nothing Then
                                min_version = server_node.Attributes.GetNamedItem("minversion").Value
                            End If
                            If Not server_node.Attributes.GetNamedItem("maxversion") Is Nothing Then
                                max_version = server_node.Attributes.GetNamedItem("maxversion").Value
                            End If
                            ' A flag counts as set only when its value is "true", in any case. A
                            ' missing or other value leaves it False.
                            If Not server_node.Attributes.GetNamedItem("sysadmin") Is Nothing AndAlso server_node.Attributes.GetNamedItem("sysadmin").Value.ToLower = "true" Then
                                system_admin = True
                            End If
                            If Not server_node.Attributes.GetNamedItem("islocal") Is Nothing AndAlso server_node.Attributes.GetNamedItem("islocal").Value.ToLower = "true" Then
                                is_local = True
                            End If

                            list.AddRange(CheckServer(min_version, max_version, system_admin, is_local))
                        Next
                        'db checks
                        If Not list.IsAllValid Then Return list
                        For Each database_node As XmlNode In requirement_node.SelectNodes("database")
                            Dim database_name As String
                            Dim min_version, max_version As String
                            Dim single_user As Boolean

                            database_name = ""
                            min_version = ""
                            max_version = ""
                            single_user = False
                            If Not database_node.Attributes.GetNamedItem("name") Is Nothing Then
                                database_name = database_node.Attributes.GetNamedItem("name").Value
                            End If
                            If Not database_node.Attributes.GetNamedItem("minversion") Is Nothing Then
                                min_version = database_node.Attributes.GetNamedItem("minversion").Value
                            End If
                            If Not database_node.Attributes.GetNamedItem("maxversion") Is Nothing Then
                                max_version = database_node.Attributes.GetNamedItem("maxversion").Value
                            End If
                            If Not database_node.Attributes.GetNamedItem("singleuser") Is Nothing AndAlso database_node.Attributes.GetNamedItem("singleuser").Value.ToLower = "true" Then
                                single_user = True
                            End If

                            ' An empty database_name is passed through as is when the name
                            ' attribute is absent.
                            list.AddRange(CheckDatabase(database_name, min_version, max_version, single_user))
                        Next

                        For Each node As XmlNode In requirement_node.SelectNodes("nodatabase")
                            Dim database_name As String
                            Dim warning As String
                            Dim warn_only As Boolean

                            database_name = ""
                            warning = ""
                            warn_only = False
                            If Not node.Attributes.GetNamedItem("name") Is Nothing Then
                                database_name = node.Attributes.GetNamedItem("name").Value
                            End If
                            If Not node.Attributes.GetNamedItem("warnonly") Is Nothing AndAlso node.Attributes.GetNamedItem("warnonly").Value.ToLower = "true" Then
                                warn_only = True
                            End If

                            If Not node.Attributes.GetNamedItem("warning") Is Nothing Then
                                warning = node.Attributes.GetNamedItem("warning").Value
                            End If

                            ' warn_only decides whether an existing database is reported as a
                            ' warning or as a strict rule.
                            list.AddRange(CheckNoDatabase(database_name, warn_only, warning))
                        Next

                        'file checks
                        For Each file_node As XmlNode In requirement_node.SelectNodes("file")
                            Dim filename As String
                            filename = ""
                            If Not file_node.Attributes.GetNamedItem("name") Is Nothing Then
                                filename = file_node.Attributes.GetNamedItem("name").Value
                            End If

                            list.AddRange(CheckFile(filename))
                        Next

                        'dotnet checks
                        For Each dotnet_node As XmlNode In requirement_node.SelectNodes("dotnet")
                            Dim version As String
                            version = ""
                            If Not dotnet_node.Attributes.GetNamedItem("version") Is Nothing Then
                                version = dotnet_node.Attributes.GetNamedItem("version").Value
                            End If

                            list.AddRange(CheckDotNet(version))
                        Next

                    End If
                Next
            End If
        Next

        Return list
    End Function

    ''' <summary>
    ''' Reports a missing database or a version outside the allowed range. A failed query or an
    ''' empty version table throws instead of adding a rule.
    ''' </summary>
    Public Overridable Function CheckDatabase(ByVal DatabaseName As String, ByVal MinVersion As String, ByVal MaxVersion As String, ByVal SingleUser As Boolean) As FENSALIXBrokenRulesList
        Dim BrokenRules As New FENSALIXBrokenRulesList()
        If Not Vars.Server.Databases.Contains(DatabaseName) Then
            BrokenRules.Add("This upgrade requires " & DatabaseName)
            Return BrokenRules
        End If

        Dim versionquery As String

        ' The version table is looked up under either of two names, and _FENSALIXVersion is
        ' preferred when both exist.
        If Vars.Server.Databases(DatabaseName).Tables.Contains("_FENSALIXVersion") Then
            versionquery = "SELECT '0.' + CAST(MajorVersion as varchar) + '.' + CAST(MinorVersion as varchar) + '.' + CAST(Revision as varchar) as Version FROM _FENSALIXVersion"
        Else
            versionquery = "SELECT '0.' + CAST(MajorVersion as varchar) + '.' + CAST(MinorVersion as varchar) + '.' + CAST(Revision as varchar) as Version FROM _FENSALIX_Version"
        End If

        Dim versionds As DataSet
        Try
            versionds = Vars.Server.Databases(DatabaseName).ExecuteWithResults(versionquery)
        Catch ex As Exception
            ' The query text is attached to the wrapped exception so that the failing script can
            ' be identified.
            Throw New ExecuteScriptException(versionquery, ex.GetBaseException)
        End Try

        If versionds.Tables(0).Rows.Count = 0 Then
            Throw New ExecuteScriptException(versionquery, New System.Exception("_FENSALIXVersion returned no rows"))
        End If
        ' Only the first row is read. A value that does not parse as a version makes the Version
        ' constructor throw.
        Dim currentversion As New Version(CStr(versionds.Tables(0).Rows(0).Item("Version")))

        If Not FENSALIXBlankLibrary.IsBlank(MinVersion) AndAlso currentversion < New Version("0." & MinVersion) Then
            BrokenRules.Add(DatabaseName & " version " & MinVersion & " or higher is required")
            Return BrokenRules
        ElseIf Not FENSALIXBlankLibrary.IsBlank(MaxVersion) AndAlso currentversion > New Version("0." & MaxVersion) Then
            BrokenRules.Add("Maximum " & DatabaseName & " version supported is " & MaxVersion)
            Return BrokenRules
        End If

        Return BrokenRules
    End Function

    Public Overridable Function CheckNoDatabase(ByVal DatabaseName As String, ByVal WarnOnly As Boolean, ByVal Warning As String) As FENSALIXBrokenRulesList
        Dim BrokenRules As New FENSALIXBrokenRulesList
        If Vars.Server.Databases.Contains(DatabaseName) Then
            If WarnOnly Then
                ' A warning-level rule carries the caller's extra text. A strict rule carries only
                ' the fixed message.
                BrokenRules.Add("The database " & DatabaseName & " already exists on this server. " & Warning, EnforcementLevel.WarningEnforcement)
            Else
                BrokenRules.Add("The database " & DatabaseName & " already exists on this server.", EnforcementLevel.StrictEnforcement)
            End If
            Return BrokenRules
        Else
            Return BrokenRules
        End If
    End Function

    ''' <summary>
    ''' Checks sysadmin membership first, then the server's version against optional limits. Each
    ''' failure returns at once with a single rule.
    ''' </summary>
    Public Overridable Function CheckServer(ByVal MinVersion As String, ByVal MaxVersion As String, ByVal SysAdmin As Boolean, ByVal IsLocal As Boolean) As FENSALIXBrokenRulesList
        Dim BrokenRules As New FENSALIXBrokenRulesList()
        If SysAdmin And Not Vars.Server.ConnectionContext.IsInFixedServerRole(Microsoft.SqlServer.Management.Common.FixedServerRoles.SysAdmin) Then
            BrokenRules.Add("User " & Vars.Server.ConnectionContext.Login & " is not a sysadmin")
            Return BrokenRules
        End If

        ' The server version is padded to four parts with a leading 0 to match the padded limits.
        ' For example, 10.50.1600 becomes 0.10.50.1600, which is above a MinVersion of "10.0"
        ' (0.10.0), so it passes.
        Dim currentversion As New Version(0, Vars.Server.Information.Version.Major, Vars.Server.Information.Version.Minor, Vars.Server.Information.Version.Build)

        If Not FENSALIXBlankLibrary.IsBlank(MinVersion) AndAlso currentversion < New Version("0." & MinVersion) Then
            BrokenRules.Add("SQL Server version " & MinVersion & " or higher is required")
            Return BrokenRules
        ElseIf Not FENSALIXBlankLibrary.IsBlank(MaxVersion) AndAlso currentversion > New Version("0." & MaxVersion) Then
            BrokenRules.Add("Maximum SQL Server version supported is " & MaxVersion)
            Return BrokenRules
        Else
            Return BrokenRules
        End If

    End Function


    ''' <summary>
    ''' Looks for the file in the top level of its directory, using the file name as the search
    ''' pattern.
    ''' </summary>
    Public Overridable Function CheckFile(ByVal Filename As String) As FENSALIXBrokenRulesList
        Dim BrokenRules As New FENSALIXBrokenRulesList()
        Try

            If My.Computer.FileSystem.GetFiles(Path.GetDirectoryName(Filename), Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, Path.GetFileName(Filename)).Count = 0 Then
                BrokenRules.Add("Cannot find existing " & Path.GetFileName(Filename) & " file at " & Path.GetDirectoryName(Filename))
            End If
        Catch ex As DirectoryNotFoundException
            ' A missing directory or an unsupported path format becomes a broken rule holding the
            ' exception message. Any other exception propagates.
            BrokenRules.Add(ex.Message)
        Catch ex As NotSupportedException
            BrokenRules.Add(ex.Message)
        Catch ex As Exception
            Throw
        End Try

        Return BrokenRules
    End Function

    Public Overridable Function CheckDotNet(ByVal Version As String) As FENSALIXBrokenRulesList
        Dim BrokenRules As New FENSALIXBrokenRulesList
        ' Only "4" is checked. Any other value, including blank, returns an empty list.
        Select Case Version
            Case "4"
                Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full")
                If regkey Is Nothing Then
                    BrokenRules.Add("Microsoft .NET 4 is required")
                Else
                    ' The registry key must exist and its Install value must equal 1. The key is
                    ' closed on both branches.
                    If (Not regkey.GetValue("Install") Is Nothing) AndAlso CInt(regkey.GetValue("Install")) = 1 Then
                        regkey.Close()
                        regkey.Dispose()
                    Else
                        regkey.Close()
                        regkey.Dispose()
                        BrokenRules.Add("Microsoft .NET 4 is required")
                    End If
                End If
        End Select

        Return BrokenRules
    End Function


    Public Overridable Sub Execute()
        ' after upgrade vars have been set, we need to reload the xml with these vars replaced!
        Dim xml As String = m_XML.InnerXml
        xml = Vars.ReplaceVars(xml)
        m_XML.LoadXml(xml)

        InstallTaskFactory.RootDir = Vars.RootDir

        ' Each task is keyed by the current count, so the list keeps the order in which tasks were
        ' found: components in document order, then each component's child elements in order.
        Dim orderedtasks As New SortedList(Of Integer, baseInstallTask)
        For Each node As XmlNode In ActiveInstallNode.SelectNodes("component")
            If IsComponentActive(node.SelectSingleNode("@name").Value) Then
                For Each task As XmlNode In node.ChildNodes
                    ' Only child elements whose name ends in "task", in any case, become tasks. A
                    ' condition attribute, when present, must pass Vars.CheckCondition.
                    If task.Name.ToLower.EndsWith("task") Then
                        If task.Attributes.GetNamedItem("condition") Is Nothing OrElse Vars.CheckCondition(task.Attributes.GetNamedItem("condition").Value) Then
                            Dim t As baseInstallTask = InstallTaskFactory.CreateTask(task)
                            orderedtasks.Add(orderedtasks.Count, t)
                        End If
                    End If
                Next
            End If
        Next

        Dim counter As Integer = 1
        FENSALIXTrace.TraceMessage(orderedtasks.Count.ToString & " tasks loaded for execution")

        For Each task As baseInstallTask In orderedtasks.Values
            AddHandler task.UpdateProgress, AddressOf OnUpdateTaskProgress
            ' The percentage is reported before the task runs and counts that task as done. For
            ' example, with four tasks the reports are 25, 50, 75 and 100.
            Dim e As New InstallUpdateProgressEventArgs(100 * counter / orderedtasks.Count, task.Description)
            RaiseEvent UpdateOverallProgress(Me, e)
            ' Each task gets the shared variable set just before it runs, so it sees values set by
            ' earlier tasks.
            task.Vars = Vars
            FENSALIXTrace.TraceMessage("Starting execution of task '" & task.Description & "'")
            task.ExecuteTask()
            FENSALIXTrace.TraceMessage("Completed execution of task '" & task.Description & "'")
            counter += 1
            ' The handler is attached only while the task runs, so only the current task's
            ' progress is forwarded. If ExecuteTask throws, the loop stops and the handler stays
            ' attached.
            RemoveHandler task.UpdateProgress, AddressOf OnUpdateTaskProgress
        Next

    End Sub

    ''' <summary>
    ''' Relays a task's progress event unchanged, keeping the task as the sender.
    ''' </summary>
    Protected Overridable Sub OnUpdateTaskProgress(ByVal sender As Object, ByVal e As InstallTaskUpdateProgressEventArgs)
        RaiseEvent UpdateTaskProgress(sender, e)
    End Sub

End Class
