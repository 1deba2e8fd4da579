Imports System.IO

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
