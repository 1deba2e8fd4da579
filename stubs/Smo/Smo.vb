' Stands in for SQL Server as managed through SMO (Microsoft.SqlServer.Management.Smo): one local instance
' whose databases (name, collation, files) live in instance.xml in the folder SQLSERVER_STANDIN_HOME names
' (default: the common application data folder's sqlserver-standin). Statements are not run: each one, and
' every create, drop, backup and shrink, is recorded in calls.log there; queries return no rows.
Namespace Smo

    Public Enum RecoveryModel
        Simple = 3
        BulkLogged = 2
        Full = 1
    End Enum

    Public Enum FileGrowthType
        KB = 0
        Percent = 1
        None = 99
    End Enum

    Public Enum ShrinkMethod
        [Default] = 0
        NoTruncate = 1
        TruncateOnly = 2
        EmptyFile = 3
    End Enum

    Public Enum CompatibilityLevel
        Version80 = 80
        Version90 = 90
        Version100 = 100
        Version110 = 110
        Version120 = 120
        Version130 = 130
        Version140 = 140
        Version150 = 150
    End Enum

    Public Enum DeviceType
        LogicalDevice = 0
        Tape = 1
        File = 2
    End Enum

    Public Enum BackupActionType
        Database = 0
        Files = 1
        Log = 2
    End Enum

    Friend NotInheritable Class Instance

        Public Shared ReadOnly Property Home As String
            Get
                Dim h As String = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_HOME")
                If String.IsNullOrEmpty(h) Then h = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "sqlserver-standin")
                Directory.CreateDirectory(h)
                Return h
            End Get
        End Property

        Public Shared Function Load() As XmlDocument
            Dim doc As New XmlDocument
            Dim file As String = Path.Combine(Home, "instance.xml")
            If IO.File.Exists(file) Then doc.Load(file) Else doc.LoadXml("<instance collation=""Latin1_General_CI_AS"" />")
            Return doc
        End Function

        Public Shared Sub Save(ByVal Doc As XmlDocument)
            Doc.Save(Path.Combine(Home, "instance.xml"))
        End Sub

        Public Shared Function FindDatabase(ByVal Doc As XmlDocument, ByVal Name As String) As XmlElement
            For Each node As XmlElement In Doc.DocumentElement.SelectNodes("database")
                If String.Equals(node.GetAttribute("name"), Name, StringComparison.OrdinalIgnoreCase) Then Return node
            Next
            Return Nothing
        End Function

        Public Shared Sub Record(ByVal Text As String)
            IO.File.AppendAllText(Path.Combine(Home, "calls.log"), String.Format("{0:s} {1}{2}", DateTime.Now, Text, Environment.NewLine))
        End Sub

    End Class

    Public Class SmoApplication
        ''' <summary>
        ''' The one local instance the stand-in is.
        ''' </summary>
        Public Shared Function EnumAvailableSqlServers(ByVal LocalOnly As Boolean) As DataTable
            Dim dt As New DataTable("SqlServers")
            dt.Columns.Add("Name")
            dt.Columns.Add("Server")
            dt.Columns.Add("Instance")
            dt.Columns.Add("IsClustered", GetType(Boolean))
            dt.Columns.Add("Version")
            dt.Columns.Add("IsLocal", GetType(Boolean))
            dt.Rows.Add(Environment.MachineName, Environment.MachineName, "", False, "15.0.2000", True)
            Return dt
        End Function
    End Class

    Public Class ServerInformation
        Public ReadOnly Property Version As Version = New Version(15, 0, 2000)
        Public Property Collation As String
    End Class

    Public Class Server

        Public Sub New(ByVal Name As String)
            Me.New(New Common.ServerConnection(Name))
        End Sub

        Public Sub New(ByVal Connection As Common.ServerConnection)
            ConnectionContext = Connection
        End Sub

        Public ReadOnly Property ConnectionContext As Common.ServerConnection

        Public ReadOnly Property Name As String
            Get
                Return ConnectionContext.ServerInstance
            End Get
        End Property

        Public ReadOnly Property Databases As DatabaseCollection
            Get
                Return New DatabaseCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Information As ServerInformation
            Get
                Return New ServerInformation With {.Collation = Instance.Load().DocumentElement.GetAttribute("collation")}
            End Get
        End Property

        Public ReadOnly Property ServiceAccount As String
            Get
                Return Environment.UserName
            End Get
        End Property

        Public Sub KillAllProcesses(ByVal DatabaseName As String)
            Instance.Record(Name & ": kill all processes in " & DatabaseName)
        End Sub

    End Class

    Public Class DatabaseCollection
        Private ReadOnly m_Server As Server

        Friend Sub New(ByVal Server As Server)
            m_Server = Server
        End Sub

        Public Function Contains(ByVal Name As String) As Boolean
            m_Server.ConnectionContext.Connect()
            Return Instance.FindDatabase(Instance.Load(), Name) IsNot Nothing
        End Function

        Default Public ReadOnly Property Item(ByVal Name As String) As Database
            Get
                If Not Contains(Name) Then Return Nothing
                Return New Database(m_Server, Name)
            End Get
        End Property
    End Class

    Public Class DatabaseOptions
        Public Property RecoveryModel As RecoveryModel = RecoveryModel.Full
    End Class

    Public Class Table
    End Class

    Public Class TableCollection
        Public Function Contains(ByVal Name As String) As Boolean
            Return False
        End Function
    End Class

    Public Class Database

        Private ReadOnly m_Server As Server

        Public Sub New(ByVal Server As Server, ByVal Name As String)
            m_Server = Server
            Me.Name = Name
            Dim node As XmlElement = Instance.FindDatabase(Instance.Load(), Name)
            If node IsNot Nothing Then
                Collation = node.GetAttribute("collation")
                Owner = node.GetAttribute("owner")
                PrimaryFilePath = node.GetAttribute("primaryFilePath")
                CompatibilityLevel = CType(CInt(node.GetAttribute("compatibilityLevel")), CompatibilityLevel)
                DatabaseOptions.RecoveryModel = CType([Enum].Parse(GetType(RecoveryModel), node.GetAttribute("recoveryModel")), RecoveryModel)
                For Each logNode As XmlElement In node.SelectNodes("logfile")
                    LogFiles.Add(New LogFile(Me, logNode.GetAttribute("name"), logNode.GetAttribute("fileName")))
                Next
            End If
        End Sub

        Public ReadOnly Property Name As String
        Public Property Collation As String = ""
        Public Property Owner As String = ""
        Public Property PrimaryFilePath As String = ""
        Public Property CompatibilityLevel As CompatibilityLevel = CompatibilityLevel.Version150
        Public ReadOnly Property DatabaseOptions As New DatabaseOptions
        Public ReadOnly Property FileGroups As New FileGroupCollection
        Public ReadOnly Property LogFiles As New LogFileCollection
        Public ReadOnly Property Tables As New TableCollection

        Public Sub Create()
            Dim doc As XmlDocument = Instance.Load()
            If Instance.FindDatabase(doc, Name) IsNot Nothing Then Throw New InvalidOperationException("Database '" & Name & "' already exists.")
            Dim node As XmlElement = doc.CreateElement("database")
            node.SetAttribute("name", Name)
            node.SetAttribute("collation", doc.DocumentElement.GetAttribute("collation"))
            node.SetAttribute("owner", m_Server.ConnectionContext.Login)
            node.SetAttribute("recoveryModel", DatabaseOptions.RecoveryModel.ToString())
            node.SetAttribute("compatibilityLevel", CInt(CompatibilityLevel).ToString())
            Dim primary As FileGroup = FileGroups("PRIMARY")
            If primary IsNot Nothing AndAlso primary.Files.Count > 0 Then node.SetAttribute("primaryFilePath", Path.GetDirectoryName(primary.Files(0).FileName))
            For Each log As LogFile In LogFiles
                Dim logNode As XmlElement = doc.CreateElement("logfile")
                logNode.SetAttribute("name", log.Name)
                logNode.SetAttribute("fileName", log.FileName)
                node.AppendChild(logNode)
            Next
            doc.DocumentElement.AppendChild(node)
            Instance.Save(doc)
            Instance.Record(m_Server.Name & ": create database " & Name)
        End Sub

        Public Sub Drop()
            Dim doc As XmlDocument = Instance.Load()
            Dim node As XmlElement = Instance.FindDatabase(doc, Name)
            If node IsNot Nothing Then doc.DocumentElement.RemoveChild(node)
            Instance.Save(doc)
            Instance.Record(m_Server.Name & ": drop database " & Name)
        End Sub

        Public Sub Alter()
            Dim doc As XmlDocument = Instance.Load()
            Dim node As XmlElement = Instance.FindDatabase(doc, Name)
            node.SetAttribute("compatibilityLevel", CInt(CompatibilityLevel).ToString())
            node.SetAttribute("recoveryModel", DatabaseOptions.RecoveryModel.ToString())
            Instance.Save(doc)
            Instance.Record(m_Server.Name & ": alter database " & Name)
        End Sub

        Public Sub ExecuteNonQuery(ByVal Sql As String)
            Instance.Record(m_Server.Name & "/" & Name & ": " & Sql)
        End Sub

        Public Function ExecuteWithResults(ByVal Sql As String) As DataSet
            Instance.Record(m_Server.Name & "/" & Name & ": " & Sql)
            Dim ds As New DataSet
            ds.Tables.Add(New DataTable)
            Return ds
        End Function

        Public Sub Shrink(ByVal PercentFreeSpace As Integer, ByVal Method As ShrinkMethod)
            Instance.Record(m_Server.Name & ": shrink database " & Name & " to " & PercentFreeSpace & "% free (" & Method.ToString() & ")")
        End Sub

    End Class

    Public Class FileGroup
        Public Sub New(ByVal Parent As Database, ByVal Name As String)
            Me.Name = Name
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Files As New List(Of DataFile)
    End Class

    Public Class FileGroupCollection
        Inherits List(Of FileGroup)
        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As FileGroup
            Get
                Return Me.Find(Function(fg) String.Equals(fg.Name, Name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public MustInherit Class DatabaseFile
        Protected Sub New(ByVal Name As String, ByVal FileName As String)
            Me.Name = Name
            Me.FileName = FileName
        End Sub
        Public ReadOnly Property Name As String
        Public Property FileName As String
        Public Property Size As Double
        Public Property GrowthType As FileGrowthType
        Public Property Growth As Double
        Public Property MaxSize As Double
    End Class

    Public Class DataFile
        Inherits DatabaseFile
        Public Sub New(ByVal Parent As FileGroup, ByVal Name As String, ByVal FileName As String)
            MyBase.New(Name, FileName)
        End Sub
    End Class

    Public Class LogFile
        Inherits DatabaseFile
        Public Sub New(ByVal Parent As Database, ByVal Name As String, ByVal FileName As String)
            MyBase.New(Name, FileName)
        End Sub
    End Class

    Public Class LogFileCollection
        Inherits List(Of LogFile)
    End Class

    Public Class BackupDeviceList
        Inherits List(Of String)
        Public Sub AddDevice(ByVal Name As String, ByVal Type As DeviceType)
            Add(Name)
        End Sub
    End Class

    ''' <summary>
    ''' Writes the database's record from the instance to each device file.
    ''' </summary>
    Public Class Backup
        Public Property Action As BackupActionType
        Public Property Database As String
        Public ReadOnly Property Devices As New BackupDeviceList
        Public Property Incremental As Boolean
        Public Property Initialize As Boolean

        Public Sub SqlBackup(ByVal Server As Server)
            Dim node As XmlElement = Instance.FindDatabase(Instance.Load(), Database)
            If node Is Nothing Then Throw New InvalidOperationException("Database '" & Database & "' does not exist.")
            For Each device As String In Devices
                File.WriteAllText(device, node.OuterXml)
                Instance.Record(Server.Name & ": backup database " & Database & " to " & device)
            Next
        End Sub
    End Class

End Namespace
