Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Data.SqlClient


''' <summary>
''' Stores DB values (DBName, Login, Password, etc), and can check them OK.
''' </summary>
Public Class FENSALIXDatabaseConnectInfo
    ''' <summary>
    ''' Substituted by LoginName when no login is given and UseTrustedConnection is False. A
    ''' supplied login equal to this, ignoring case, counts as the default too.
    ''' </summary>
    Private m_strDefaultL As String = "AppServiceLogin"
    Private m_strDefaultP As String = "<DEFAULT_PASSWORD_1>"
    Private m_strDefaultP2 As String = "<DEFAULT_PASSWORD_2>"
    Private m_strDefaultP3 As String = "<DEFAULT_PASSWORD_3>"

    Private m_LogicalDatabaseName As String
    ''' <summary>
    ''' The name of the database - used to access the server.
    ''' </summary>
    Public Property LogicalDatabaseName() As String
        Get
            Return m_LogicalDatabaseName
        End Get
        Set(ByVal Value As String)
            m_LogicalDatabaseName = Value
        End Set
    End Property

    Private m_ServerName As String
    ''' <summary>
    ''' The Server Name - e.g. "ServerA".
    ''' </summary>
    Public Property ServerName() As String
        Get
            Return m_ServerName
        End Get
        Set(ByVal Value As String)
            m_ServerName = Value
        End Set
    End Property

    Private m_PhysicalDatabaseName As String
    ''' <summary>
    ''' The actual name of the database - used eg for the database connection string
    ''' </summary>
    Public Property PhysicalDatabaseName() As String
        Get
            Return m_PhysicalDatabaseName
        End Get
        Set(ByVal Value As String)
            m_PhysicalDatabaseName = Value
        End Set
    End Property

    ''' <summary>
    ''' A user-friendly readable description of the database, with the LogicalDatabaseName and the PhysicalDatabaseName if they are different.
    ''' </summary>
    Public ReadOnly Property DatabaseDescription() As String
        Get
            ' Names equal ignoring case are shown once. Otherwise the result looks like
            ' "Sample Database (Sample_DB)".
            If String.Equals(m_LogicalDatabaseName, m_PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
                Return m_PhysicalDatabaseName
            Else
                Return m_LogicalDatabaseName & " (" & m_PhysicalDatabaseName & ")"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-friendly readable description of the database, with the DatabaseDescription and the ServerName - 
    ''' e.g. "Sample Database (Sample_DB), ServerName".
    ''' </summary>
    Public ReadOnly Property FullDatabaseDescription() As String
        Get
            Return DatabaseDescription & ", " & ServerName
        End Get
    End Property

    ''' <summary>
    ''' A user-friendly readable description of the database, with the full details of the database - 
    ''' e.g. "Database:Sample Database (Sample_DB), ServerName:ServerName, UseTrustedConnection:False, UserName:..., Password:..., Provider:System.Data.SqlClient"
    ''' </summary>
    Public ReadOnly Property DetailedDatabaseDescription() As String
        Get
            Return "Database:" & DatabaseDescription &
             ", ServerName:" & ServerName &
             ", UseTrustedConnection:" & UseTrustedConnection.ToString &
             ", UserName:" & LoginName &
             ", Password:********" &
             ", Provider:" & m_ProviderName
        End Get
    End Property

    Private m_UseTrustedConnection As Boolean
    Public Property UseTrustedConnection() As Boolean
        Get
            Return m_UseTrustedConnection
        End Get
        Set(ByVal Value As Boolean)
            m_UseTrustedConnection = Value
        End Set
    End Property

    Private m_LoginName As String
    ''' <summary>
    ''' The Login Name used to access the server. If m_LoginName has not been set or is the default Compass value and UseTrustedConnection is false, 
    ''' then we always return the default login.
    ''' </summary>
    Public Property LoginName() As String
        Get
            If UseCompassDefaultLoginName Then
                Return m_strDefaultL
            Else
                Return m_LoginName
            End If
        End Get
        Set(ByVal Value As String)
            m_LoginName = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns true if we will use the Compass default login name when building the DBConnection string. This will be so if no login name was actually provided,
    ''' or it was the compass default login name AND useTrustedConnection is false.
    ''' </summary>
    Public ReadOnly Property UseCompassDefaultLoginName() As Boolean
        Get
            Dim UseCompassDefault As Boolean
            ' Len treats Nothing as 0, so an unset login counts as empty. UseTrustedConnection
            ' = True always disables the default, whatever the login.
            UseCompassDefault = (Len(m_LoginName) = 0 OrElse String.Equals(m_LoginName, m_strDefaultL, StringComparison.OrdinalIgnoreCase)) AndAlso Not UseTrustedConnection
            Return UseCompassDefault
        End Get
    End Property

    Private m_Password As String
    ''' <summary>
    ''' The Password used to access the server. If the default login is used and no password has been set, then we return the default Compass password,
    ''' chosen according to the Compass password version.
    ''' </summary>
    Public Property Password() As String
        Get
            ' An explicitly set password wins even with the default login. Without one,
            ' version 1 picks m_strDefaultP and every other version, including 0, picks
            ' m_strDefaultP2.
            If UseCompassDefaultLoginName Then
                If Len(m_Password) > 0 Then
                    EnsurePasswordIsDecrypted()
                    Return m_Password
                ElseIf m_intCompassPasswordVersion = 1 Then
                    Return m_strDefaultP
                Else
                    Return m_strDefaultP2
                End If
            Else
                EnsurePasswordIsDecrypted()
                Return m_Password
            End If
        End Get
        Set(ByVal Value As String)
            m_Password = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the m_Password value WITHOUT checking for UseCompassDefaultLoginName. The result is that, for example, the result will usually be an empty string
    ''' if Password has not explicitly been set, even though we will behave as if the user had used the Compass default password. Don't use this
    ''' method outside the DBInfo class.
    ''' </summary>
    Public Function GetPrivatePassword() As String
        ' No decryption happens here. The stored value may still be encrypted, and is Nothing
        ' or empty when unset.
        Return m_Password
    End Function

    ''' <summary>
    ''' Ensures that m_Password has been decrypted.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnsurePasswordIsDecrypted()
        ' Decryption runs at most once per instance. The setter does not reset the flag, so
        ' only the value held at the first read is decrypted.
        If Not m_blnPasswordBeenDecrypted Then
            If Len(m_Password) > 0 Then
                m_Password = FENSALIXLoginDecryptionLibrary.PerformDecrypt(m_Password)
            End If
            ' An empty password still marks the instance as decrypted.
            m_blnPasswordBeenDecrypted = True
        End If
    End Sub
    Private m_blnPasswordBeenDecrypted As Boolean = False
    Private m_intCompassPasswordVersion As Integer = 1

    ''' <summary>
    ''' Only a value of 1 selects the first default password; every other value selects the
    ''' second.
    ''' </summary>
    Public Property CompassPasswordVersion() As Integer
        Get
            Return m_intCompassPasswordVersion
        End Get
        Set(ByVal Value As Integer)
            m_intCompassPasswordVersion = Value
        End Set
    End Property

    Private m_strConnectionSource As String
    ''' <summary>
    ''' Gets/sets a short description of whence the connection information came from e.g. that
    ''' it was from the .dbconfig file.
    ''' </summary>
    Public Property ConnectionSource() As String
        Get
            ' Nothing or empty falls back to a label chosen by IsSystem, which the base class
            ' always answers True.
            If Len(m_strConnectionSource) = 0 Then
                If IsSystem Then
                    Return ".dbconfig file"
                Else
                    Return "User Database connection details"
                End If
            Else
                Return m_strConnectionSource
            End If
        End Get
        Set(ByVal Value As String)
            m_strConnectionSource = Value
        End Set
    End Property


#Region "Current Database property"
    ''' <summary>
    ''' Returns the DBInfo that should be used for this thread i.e. In the context of a transaction scope, whatever DBInfo that has been set when the 
    ''' transaction is set up. Otherwise the default database.
    ''' </summary>
    ''' <value>The current database.</value>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property CurrentDBInfo() As FENSALIXDatabaseConnectInfo
        Get
            ' An active transaction scope overrides the default, so code inside a scope
            ' reaches that scope's database.
            If FENSALIXTransactionScope.CurrentTransactionScope IsNot Nothing Then
                Return FENSALIXTransactionScope.CurrentTransactionScope.DBInfo
            Else
                Return DefaultDatabaseDBInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the DBInfo that should be used as the default database. 
    ''' </summary>
    ''' <value>The current database.</value>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property DefaultDatabaseDBInfo() As FENSALIXDatabaseConnectInfo
        Get
            Dim ReturnDBInfo As FENSALIXDatabaseConnectInfo

            Dim FoundDB As FENSALIXDatabaseConnectInfo
            FoundDB = FENSALIXTransactionScope.FindDefaultDatabaseFromTransactions()

            If FoundDB IsNot Nothing Then
                ReturnDBInfo = FoundDB
            Else
                ReturnDBInfo = MainSystemDatabaseDBInfo
            End If

            Return ReturnDBInfo
        End Get

    End Property
    ''' <summary>
    ''' Returns the main System database.
    ''' </summary>
    Public Shared ReadOnly Property MainSystemDatabaseDBInfo() As FENSALIXDatabaseConnectInfo
        Get
            ' Entry 0 of the list is taken as the main system database. With no databases
            ' loaded this returns Nothing, which DefaultDatabaseDBInfo then returns, and so
            ' does CurrentDBInfo outside a scope.
            If FENSALIXDatabaseConnectInfoList.Count = 0 Then
                Return Nothing
            Else
                Return FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfo(0)
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property IsSystem() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overridable ReadOnly Property IsFixed() As Boolean
        Get
            Return True
        End Get
    End Property

    Private m_DBConnectionStatus As DBConnectionStatus = DBConnectionStatus.Untested
    Public Property DBConnectionStatus() As DBConnectionStatus
        Get
            Return m_DBConnectionStatus
        End Get
        Set(ByVal value As DBConnectionStatus)
            m_DBConnectionStatus = value
        End Set
    End Property

#End Region

#Region "Equals etc"
    ''' <summary>
    ''' Key of the connection identity, e.g. "ServerA_Sample_DB_False_AppServiceLogin".
    ''' LogicalDatabaseName and Password are not part of it. LoginName is the resolved value, so
    ''' an empty login and the default login give the same key.
    ''' </summary>
    Private Function GetUniqueString() As String
        Dim str As New System.Text.StringBuilder
        str.Append(ServerName).Append("_")
        str.Append(PhysicalDatabaseName).Append("_")
        str.Append(UseTrustedConnection).Append("_")
        str.Append(LoginName)

        Return (str.ToString)
    End Function

    ''' <summary>
    ''' Hashes the same key that GetIsForSameDatabase compares.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return StringComparer.OrdinalIgnoreCase.GetHashCode(GetUniqueString())
    End Function

    ''' <summary>
    ''' True if this DBInfo is for the same database as the other DBInfo.
    ''' </summary>
    Public Function GetIsForSameDatabase(ByVal OtherDB As FENSALIXDatabaseConnectInfo) As Boolean
        If Me Is OtherDB Then
            Return True
        End If

        If OtherDB Is Nothing Then
            Return False
        End If

        ' The keys are compared ignoring case.
        If String.Equals(GetUniqueString(), OtherDB.GetUniqueString, StringComparison.OrdinalIgnoreCase) Then
            Return True
        ElseIf DBInfoOriginalWithoutDBSuffix IsNot Nothing AndAlso String.Equals(DBInfoOriginalWithoutDBSuffix.GetUniqueString(), OtherDB.GetUniqueString, StringComparison.OrdinalIgnoreCase) Then
            'Also compare between the original DBInfo (without the suffix) and the other DBInfo.
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' True if this DBInfo is on the same server as the other DBInfo.
    ''' </summary>
    Public Function GetIsForSameServer(ByVal OtherDB As FENSALIXDatabaseConnectInfo) As Boolean
        If Me Is OtherDB Then
            Return True
        Else
            Return (OtherDB IsNot Nothing AndAlso _
               String.Equals(OtherDB.ServerName, ServerName, StringComparison.OrdinalIgnoreCase))
        End If
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TryCast yields Nothing for other types, which GetIsForSameDatabase answers with
        ' False.
        Dim OtherDBInfo As FENSALIXDatabaseConnectInfo = TryCast(obj, FENSALIXDatabaseConnectInfo)
        Return GetIsForSameDatabase(OtherDBInfo)
    End Function
#End Region

#Region "Copy constructors"
    ''' <summary>
    ''' Default parameterless constructor. Initialises m_blnIsEnabled to true
    ''' </summary>
    Public Sub New()
        ProviderName = "System.Data.SqlClient"
        ' IsEnabled has no setter, so a constructor is the only place it is decided.
        m_blnIsEnabled = True
    End Sub

    ''' <summary>
    ''' Constructor that populates all values, and sets m_blnIsEnabled to true.
    ''' </summary>
    Public Sub New(ByVal LogicalDatabaseName As String, ByVal ServerName As String, ByVal PhysicalDatabaseName As String, _
        ByVal UseTrustedConnection As Boolean, _
        ByVal LoginName As String, ByVal Password As String)

        Me.New(LogicalDatabaseName, ServerName, PhysicalDatabaseName, UseTrustedConnection, LoginName, Password, True)
    End Sub

    ''' <summary>
    ''' Constructor that populates all values and m_blnIsEnabled.
    ''' </summary>
    Public Sub New(ByVal LogicalDatabaseName As String, ByVal ServerName As String, ByVal PhysicalDatabaseName As String, _
        ByVal UseTrustedConnection As Boolean, _
        ByVal LoginName As String, ByVal Password As String, ByVal IsEnabled As Boolean)

        m_blnIsEnabled = IsEnabled
        m_LogicalDatabaseName = LogicalDatabaseName
        m_ServerName = ServerName
        m_PhysicalDatabaseName = PhysicalDatabaseName
        m_UseTrustedConnection = UseTrustedConnection
        m_LoginName = LoginName
        m_Password = Password
        m_ProviderName = "System.Data.SqlClient"

    End Sub

    ''' <summary>
    ''' Copies through the public getters, so the copy gets the resolved login and the decrypted
    ''' or default password, and is always enabled. CompassPasswordVersion, DBConnectionStatus,
    ''' cached version data and DBInfoOriginalWithoutDBSuffix keep their defaults.
    ''' </summary>
    Public Sub New(ByVal DBInfoToCopyFrom As FENSALIXDatabaseConnectInfo)
        Me.New(DBInfoToCopyFrom.LogicalDatabaseName, DBInfoToCopyFrom.ServerName, DBInfoToCopyFrom.PhysicalDatabaseName, _
            DBInfoToCopyFrom.UseTrustedConnection, DBInfoToCopyFrom.LoginName, DBInfoToCopyFrom.Password)
        Me.m_blnPasswordBeenDecrypted = True
        Me.SupportsReports = DBInfoToCopyFrom.SupportsReports
        Me.SupportsTasks = DBInfoToCopyFrom.SupportsTasks
        Me.CanWriteAuditTrail = DBInfoToCopyFrom.CanWriteAuditTrail

        Me.ProviderName = DBInfoToCopyFrom.ProviderName
        ' A blank provider in the source falls back to SQL Server.
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Me.ProviderName) Then
            Me.ProviderName = "System.Data.SqlClient"
        End If
    End Sub
#End Region

#Region "Extra database info that goes in the compass_master database"
    Private m_blnIsEnabled As Boolean
    ''' <summary>
    ''' Returns true if this database is currently enabled.
    ''' </summary>
    Public ReadOnly Property IsEnabled() As Boolean
        Get
            Return m_blnIsEnabled
        End Get
    End Property
    ''' <summary>
    ''' Returns true if we expect this database to have database version info. Disabled DBInfos will not have it.
    ''' </summary>
    Public ReadOnly Property ShouldHaveDatabaseVersionInfo() As Boolean
        Get
            ' Derived classes whose IsFixed is False never expect version info.
            Return IsEnabled AndAlso Me.IsFixed
        End Get
    End Property

    Private m_IsCAFMainDataBase As System.Nullable(Of Boolean)
    ''' <summary>
    ''' Returns true if this database is indeed one of the CAF main databases.
    ''' </summary>
    Public Function IsCAFMainDataBase() As Boolean
        ' Computed once. A lookup that returns no version caches False for the life of this
        ' instance.
        If Not m_IsCAFMainDataBase.HasValue Then
            'Seeing if we can find a database version is a pretty quick way to find out whether 
            'this is a main CAF database or not
            Dim DBVersion As FENSALIXVersion = FENSALIXVersionLibrary.GetDatabaseVersion(Me)
            Me.m_IsCAFMainDataBase = (DBVersion IsNot Nothing)
        End If
        Return m_IsCAFMainDataBase.Value
    End Function

    Private m_ServerLanguage As String = Nothing
    ''' <summary>
    ''' Returns the language to be used for stored procedure output on the server.
    ''' </summary>
    ''' <value>The server language.</value>
    ''' <remarks></remarks>
    Public ReadOnly Property ServerLanguage() As String
        Get
            Return Me.m_ServerLanguage
        End Get
    End Property

    Private m_blnHasCalculatedServerLanguage As Boolean = False
    ''' <summary>
    ''' Returns true if the ServerLanguage has been set on this DBInfo.
    ''' </summary>
    Public ReadOnly Property HasCalculatedServerLanguage() As Boolean
        Get
            Return Me.m_blnHasCalculatedServerLanguage
        End Get
    End Property
    ''' <summary>
    ''' Sets the ServerLanguage value for this DBInfo. Should only be called once.
    ''' </summary>
    Friend Sub SetServerLanguage(ByVal Language As String)
        ' Once-only: a second call fails the check, because HasCalculatedServerLanguage is
        ' already True.
        FENSALIXCheck.CheckCondition(Me.HasCalculatedServerLanguage = False, "SetServerLanguage() already called for this DBInfo")
        Me.m_ServerLanguage = Language
        Me.m_blnHasCalculatedServerLanguage = True
    End Sub

    ''' <summary>
    ''' Returns the database version of this DBInfo, read from the database the first time it is
    ''' asked for (Nothing where the database has no version).
    ''' </summary>
    Private m_DatabaseVersion As FENSALIXVersion = Nothing
    Public ReadOnly Property DatabaseVersion() As FENSALIXVersion
        Get
            If Not Me.HasCalculatedDatabaseVersion Then Me.SetDatabaseVersion(FENSALIXVersionLibrary.GetDatabaseVersion(Me))
            Return Me.m_DatabaseVersion
        End Get
    End Property

    Private m_blnHasCalculatedDatabaseVersion As Boolean = False
    ''' <summary>
    ''' Returns true if the DatabaseVersion property has been set on this DBInfo with SetDatabaseVersion(FENSALIXVersion).
    ''' </summary>
    Public ReadOnly Property HasCalculatedDatabaseVersion() As Boolean
        Get
            Return Me.m_blnHasCalculatedDatabaseVersion
        End Get
    End Property
    ''' <summary>
    ''' Sets the DatabaseVersion value for this DBInfo. Should only be called once.
    ''' </summary>
    Friend Sub SetDatabaseVersion(ByVal DBVersion As FENSALIXVersion)
        ' Once-only: a second call with a FENSALIXVersion argument fails the check.
        FENSALIXCheck.CheckCondition(Me.HasCalculatedDatabaseVersion = False, "SetDatabaseVersion() already called for this DBInfo")
        Me.m_DatabaseVersion = DBVersion
        Me.m_blnHasCalculatedDatabaseVersion = True
    End Sub
    ''' <summary>
    ''' Sets the DatabaseVersion value for this DBInfo, but does NOT set the HasCalculatedDatabaseVersion property.
    ''' </summary>
    Friend Sub SetDatabaseVersion(ByVal DBInvalidVersion As FENSALIXVersionUnknown)
        ' Chosen over the other overload only when the argument's static type is
        ' FENSALIXVersionUnknown. The flag stays False, so a later
        ' SetDatabaseVersion(FENSALIXVersion) call is still accepted.
        Me.m_DatabaseVersion = DBInvalidVersion
    End Sub

    ''' <summary>
    ''' Returns the Database CAF version of the software needed for this database.
    ''' </summary>
    Private m_DatabaseCAFVersion As FENSALIXVersion
    Public ReadOnly Property DatabaseCAFVersion() As FENSALIXVersion
        Get
            Return Me.m_DatabaseCAFVersion
        End Get
    End Property
    ''' <summary>
    ''' Sets the DatabaseCAFVersion value for this DBInfo.
    ''' </summary>
    Friend Sub SetDatabaseCAFVersion(ByVal Version As FENSALIXVersion)
        Me.m_DatabaseCAFVersion = Version
    End Sub

#End Region

#Region "Analytics connection info"

    Private _SupportsTasks As Boolean
    Public Property SupportsTasks() As Boolean
        Get
            Return _SupportsTasks
        End Get
        Set(ByVal value As Boolean)
            _SupportsTasks = value
        End Set
    End Property

    Private _SupportsReports As Boolean
    Public Property SupportsReports() As Boolean
        Get
            Return _SupportsReports
        End Get
        Set(ByVal value As Boolean)
            _SupportsReports = value
        End Set
    End Property

    Private _CanWriteAuditTrail As DBConnectionCanWriteAuditTrail = DBConnectionCanWriteAuditTrail.Default
    ''' <summary>
    ''' Can be used to force an audit trail to be written if we would not normally want
    ''' one to be written.
    ''' </summary>
    Public Property CanWriteAuditTrail() As DBConnectionCanWriteAuditTrail
        Get
            Return _CanWriteAuditTrail
        End Get
        Set(ByVal value As DBConnectionCanWriteAuditTrail)
            _CanWriteAuditTrail = value
        End Set
    End Property
#End Region

#Region "ProviderName and MySql"
    Private m_ProviderName As String

    ''' <summary>
    ''' Returns the name of the provider e.g. "System.Data.SqlClient" or "MySql.Data.MySqlClient".
    ''' </summary>
    ''' <value>The name of the provider.</value>
    ''' <remarks></remarks>
    Public Property ProviderName() As String
        Get
            Return Me.m_ProviderName
        End Get
        Set(ByVal value As String)
            Me.m_ProviderName = value
        End Set
    End Property

    Public Enum ProviderType
        SQLServer = 0
        MySQL = 1
    End Enum
    Public Function GetProviderType() As ProviderType
        ' The match is case-sensitive: a provider name like "mysql.data.mysqlclient" falls to
        ' SQLServer, as does Nothing.
        If Me.m_ProviderName IsNot Nothing AndAlso Me.m_ProviderName.Contains("MySql") Then
            Return ProviderType.MySQL
        End If
        Return ProviderType.SQLServer
    End Function

    ''' <summary>
    ''' Runs checks - does nothing at the moment.
    ''' </summary>
    Public Sub RunChecks()

    End Sub
#End Region


#Region "Databases that use snapshot IDs"
    Private m_DoesDatabaseUseSnapshotIDs As Nullable(Of Boolean)
    ''' <summary>
    ''' Returns true if this database is one that uses snapshot IDs. Old databases don't use snapshot IDs.
    ''' </summary>
    Public Function DoesDatabaseUseSnapshotIDs() As Boolean
        If Not m_DoesDatabaseUseSnapshotIDs.HasValue Then
            Dim CommandParams As FENSALIXDataCommandParameters = New FENSALIXDataCommandParameters("", CommandType.Text, Nothing, Nothing)
            CommandParams.CommandText = "SELECT COUNT(*) FROM Information_Schema.Columns WHERE Table_Name = '_FENSALIX_DataSource_OfflineInfo' AND Column_Name = 'SnapshotID'"
            Dim CommandLib As FENSALIXDataCommandLibrary = New FENSALIXDataCommandLibrary
            ' The check must run against this database, so the command library is bound to Me.
            CommandLib.SetDBInfo(Me)
            ' This is a reference check, so a copy of the main system DBInfo, including a
            ' suffixed one, still runs the query.
            If Me Is FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo Then 'For the first database, we assume that the database will always have the SnapshotID column.
                m_DoesDatabaseUseSnapshotIDs = True
            Else
                Dim ExecuteScalarResult As Integer
                Try
                    ' Any exception answers False for this call only; nothing is cached, so a
                    ' later call queries again.
                    ExecuteScalarResult = CommandLib.CommandExecuteScalar(Of Integer)(CommandParams)
                Catch ex As Exception
                    Return False
                End Try
                ' Only a count of exactly 1 means the SnapshotID column exists on
                ' _FENSALIX_DataSource_OfflineInfo.
                If ExecuteScalarResult = 1 Then
                    m_DoesDatabaseUseSnapshotIDs = True
                Else
                    m_DoesDatabaseUseSnapshotIDs = False
                End If
            End If
        End If
        Return m_DoesDatabaseUseSnapshotIDs.Value

    End Function
#End Region

#Region "SETUP AS EITHER LIVE OR DEV OR STAGING"
    Private Shared _DatabaseTypeSuffix As String
    ''' <summary>
    ''' Shared by every instance in the process. Changing it changes every server and database
    ''' name derived afterwards by the suffix functions.
    ''' </summary>
    Public Shared Property DatabaseTypeSuffix As String
        Get
            Return _DatabaseTypeSuffix
        End Get
        Set(ByVal Value As String)
            _DatabaseTypeSuffix = Value
        End Set
    End Property

    Private _DBInfoOriginalWithoutDBSuffix As FENSALIXDatabaseConnectInfo
    Public Property DBInfoOriginalWithoutDBSuffix() As FENSALIXDatabaseConnectInfo
        Get
            Return _DBInfoOriginalWithoutDBSuffix
        End Get
        Set(ByVal Value As FENSALIXDatabaseConnectInfo)
            _DBInfoOriginalWithoutDBSuffix = Value
        End Set
    End Property

    ''' <summary>
    ''' To know when a user DBInfo has been built with the DBSuffix, because then
    ''' the DB name may change.
    ''' </summary>
    Private _HasBeenUpdatedWithUserProps As Boolean
    Public Property HasBeenUpdatedWithUserProps() As Boolean
        Get
            Return _HasBeenUpdatedWithUserProps
        End Get
        Set(ByVal Value As Boolean)
            _HasBeenUpdatedWithUserProps = Value
        End Set
    End Property

    ''' <summary>
    ''' Used for the public APIs that can have a DBSuffix to differentiate live,
    ''' dev or main side. 
    ''' </summary>
    ''' <param name="DBInfoOriginal">Original DBInfo object (not suffix aware)</param>
    ''' <param name="UserProps">Needs to be passed to retrieve the DBSuffix.</param>
    ''' <returns>DBInfo Object that is suffix aware and can access the live or dev side</returns>
    Public Shared Function GetAPIDBInfoWithDBSuffix(ByVal DBInfoOriginal As FENSALIXDatabaseConnectInfo, ByVal UserProps As FENSALIXUserProps) As FENSALIXDatabaseConnectInfo
        Dim DBSuffix As String = Nothing
        If UserProps IsNot Nothing Then
            DBSuffix = UserProps.DBSuffix
        End If

        ' A missing UserProps is treated as no suffix.
        Return GetAPIDBInfoWithDBSuffix(DBInfoOriginal, DBSuffix)

    End Function

    Public Shared Function GetAPIDBInfoWithDBSuffix(ByVal DBInfoOriginal As FENSALIXDatabaseConnectInfo, ByVal DBSuffix As String) As FENSALIXDatabaseConnectInfo
        Dim NewDBName As String = GetAPIDBInfoNameWithDBSuffix(DBInfoOriginal.PhysicalDatabaseName, DBSuffix, DBInfoOriginal)
        Dim NewServerName = GetAPIDBServerNameWithDBSuffix(DBInfoOriginal.ServerName, DBSuffix, DBInfoOriginal)

        Dim NewDBInfo As FENSALIXDatabaseConnectInfo
        ' When neither name changes, the original instance itself is returned. The flag set
        ' below then lands on that shared original.
        If NewDBName.Equals(DBInfoOriginal.PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase) AndAlso NewServerName.Equals(DBInfoOriginal.ServerName, StringComparison.OrdinalIgnoreCase) Then
            NewDBInfo = DBInfoOriginal
        Else
            ' The new instance takes the original's resolved LoginName and Password, so
            ' default login substitution and decryption have already been applied. Its
            ' CompassPasswordVersion is left at 1.
            NewDBInfo = New FENSALIXDatabaseConnectInfo(DBInfoOriginal.LogicalDatabaseName,
                                                NewServerName,
                                                NewDBName, DBInfoOriginal.UseTrustedConnection, DBInfoOriginal.LoginName, DBInfoOriginal.Password)
            NewDBInfo.m_blnPasswordBeenDecrypted = True
            NewDBInfo.ProviderName = DBInfoOriginal.ProviderName
            NewDBInfo.SupportsReports = DBInfoOriginal.SupportsReports
            NewDBInfo.SupportsTasks = DBInfoOriginal.SupportsTasks
            NewDBInfo.CanWriteAuditTrail = DBInfoOriginal.CanWriteAuditTrail
            ' Reference check against the default at call time. That default depends on any
            ' transaction found by FindDefaultDatabaseFromTransactions.
            If DBInfoOriginal Is FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Then '** Since it's being redefined let's give it latitude for audit trail on persistence on all DBs
                NewDBInfo.CanWriteAuditTrail = DBConnectionCanWriteAuditTrail.Yes
            End If
            ' Lets GetIsForSameDatabase match this suffixed copy against the original's
            ' connection details.
            NewDBInfo.DBInfoOriginalWithoutDBSuffix = DBInfoOriginal
        End If
        NewDBInfo.HasBeenUpdatedWithUserProps = True 'Each time it's called even if it's not the first time we call it.

        Return NewDBInfo

    End Function

    ''' <summary>
    ''' Given a ServerName and a DBSuffix, returns the server name with the DBSuffix and the DatabaseTypeSuffix (live, dev, staging or localdev) added.
    ''' </summary>
    ''' <param name="PhysicalServerName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAPIDBServerNameWithDBSuffix(ByVal PhysicalServerName As String, ByVal DBSuffix As String, Optional ByVal DBInfoOriginal As FENSALIXDatabaseConnectInfo = Nothing) As String

        Dim FinalSuffix As String = ""
        ' When IgnoreDBSuffixFromToken is on, only DatabaseTypeSuffix can change the server
        ' name. Trim turns a Nothing suffix into an empty string.
        If FENSALIXFeatures.IgnoreDBSuffixFromToken = False Then
            FinalSuffix = Trim(DBSuffix)
            ' The literal is compared against the untrimmed DBSuffix, so padded input does not
            ' match it.
            If DBSuffix = "12345" Then
                FinalSuffix = "a" 'A safe suffix that avoids making changes on the live side.
            End If
        End If

        If DBInfoOriginal IsNot Nothing Then
            Dim originalServerName = DBInfoOriginal.ServerName
        End If
        ' Local server names never receive suffixes, whatever the settings.
        If PhysicalServerName.ToLower() = "localhost" OrElse PhysicalServerName.ToLower = "(local)" Then
            Return PhysicalServerName
        Else
            ' Each marker counts only at index 1 or later, so a name starting with "-dev" is
            ' not treated as marked. Names that already carry -dev, -staging or -prod
            ' anywhere, including the domain part, skip this branch and reach the final Return
            ' unchanged. So do names with no "." after the first character.
            If PhysicalServerName.ToLower.IndexOf("-dev") <= 0 AndAlso PhysicalServerName.ToLower.IndexOf("-staging") <= 0 AndAlso
                    PhysicalServerName.ToLower.IndexOf("-prod") <= 0 AndAlso PhysicalServerName.IndexOf(".") > 0 Then
                'Split the server name into the part before the first "." and the rest.
                Dim ServerNameFirstPart As String = PhysicalServerName.Substring(0, PhysicalServerName.IndexOf("."))
                Dim ServerNameSecondPart As String = PhysicalServerName.Substring(PhysicalServerName.IndexOf(".") + 1)
                ' With neither suffix the name is kept as it is, including any hyphen part
                ' that the branch below would strip.
                If FENSALIXBlankLibrary.IsBlank(FinalSuffix) AndAlso FENSALIXBlankLibrary.IsBlank(DatabaseTypeSuffix) Then
                    Return PhysicalServerName
                Else
                    Dim ServerName As String
                    ' Everything from the first "-" on is dropped before the suffixes are
                    ' added. For example, "ServerA-blue.Domain" with suffix "a" and
                    ' DatabaseTypeSuffix "dev" gives "ServerA-a-dev.Domain". A "-" at index 0
                    ' is kept.
                    If ServerNameFirstPart.IndexOf("-") > 0 Then
                        ServerName = ServerNameFirstPart.Substring(0, ServerNameFirstPart.IndexOf("-"))
                    Else
                        ServerName = ServerNameFirstPart
                    End If
                    If FENSALIXBlankLibrary.IsNotBlank(FinalSuffix) Then
                        'Appends the suffix to the servername
                        ServerName = ServerName & "-" & FinalSuffix
                    End If
                    If FENSALIXBlankLibrary.IsNotBlank(DatabaseTypeSuffix) Then
                        'Appends the database type suffix to the servername
                        ServerName = ServerName & "-" & DatabaseTypeSuffix
                    End If
                    Return ServerName & "." & ServerNameSecondPart
                End If

            End If
        End If

        Return PhysicalServerName

    End Function

    ''' <summary>
    ''' Given the actual DB name adds a suffix.
    ''' </summary>
    ''' <param name="PhysicalDatabaseName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAPIDBInfoNameWithDBSuffix(ByVal PhysicalDatabaseName As String, ByVal DBSuffix As String, Optional ByVal DBInfoOriginal As FENSALIXDatabaseConnectInfo = Nothing) As String

        Dim NewDBname As String = ""
        If DBInfoOriginal IsNot Nothing Then
            Dim originalServerName = DBInfoOriginal.ServerName
        End If
        If Len(PhysicalDatabaseName) > 0 Then
            ' Names ending in "unittest" (any case) go through the unittest handling and are
            ' excluded from the literal-suffix step below.
            If PhysicalDatabaseName.EndsWith("unittest", StringComparison.OrdinalIgnoreCase) = True Then 'unittest db names should not have suffixes
                NewDBname = "unittest"
                PhysicalDatabaseName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(PhysicalDatabaseName, "", NewDBname)
            End If
            PhysicalDatabaseName = FENSALIXStringLibrary.EnsureStringIsEnclosed(PhysicalDatabaseName, "", NewDBname)
        End If
        ' Apart from the EnsureStringIsEnclosed calls above, this is the only place DBSuffix
        ' reaches the database name. It applies only when DatabaseTypeSuffix is empty and the
        ' name does not end with "unittest".
        If Len(DatabaseTypeSuffix) = 0 AndAlso DBSuffix = "12345" AndAlso PhysicalDatabaseName.EndsWith("unittest", StringComparison.OrdinalIgnoreCase) = False Then
            PhysicalDatabaseName = FENSALIXStringLibrary.EnsureStringIsEnclosed(PhysicalDatabaseName, "", DBSuffix)
        End If
        Return PhysicalDatabaseName
    End Function



#End Region

End Class
