Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXAudit
Namespace DataAccess

    ''' <summary>
    ''' The constructor is Friend, so only code in this assembly creates instances. Connection
    ''' settings come from the current DBInfo or from SetDBInfo.
    ''' </summary>
    Public Class FENSALIXDataObjectFactory

        ''' <summary>
        ''' This class exists to consolidate creation of DB objects in one place.
        ''' That way, it can be used to set time-outs and other common properties,
        ''' configure transaction scope, etc.
        '''
        ''' Added 2008.11.27
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New()
        End Sub

        Private m_DBInfo As FENSALIXDatabaseConnectInfo

        ''' <summary>
        ''' This value is consulted only when FENSALIXDatabaseConnectInfo.CurrentDBInfo is Nothing.
        ''' </summary>
        Public Sub SetDBInfo(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
            m_DBInfo = DBInfo
        End Sub

        Protected Friend Function GetDBInfo() As FENSALIXDatabaseConnectInfo
            ' The current DBInfo wins. The instance's own value is used only when CurrentDBInfo is
            ' Nothing.
            Dim objDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.CurrentDBInfo
            If objDBInfo Is Nothing Then objDBInfo = m_DBInfo
            Return objDBInfo
        End Function

#Region "CreateConnection and CreateCommand"

        ''' <summary>
        ''' This value is shared across all instances and threads, and it stays in effect until it
        ''' is set back to Nothing.
        ''' </summary>
        Private Shared m_ProviderFactoryForTesting As DbProviderFactory

        ''' <summary>
        ''' Allows a different DbProviderFactory (and thus, connection objects, commands, etc)
        ''' to be used. For unit tests, set this from the class initialize code.
        ''' </summary>
        ''' <param name="ProviderFactoryForTesting"></param>
        ''' <remarks></remarks>
        Public Shared Sub SetProviderFactoryForTesting(ByVal ProviderFactoryForTesting As DbProviderFactory)
            m_ProviderFactoryForTesting = ProviderFactoryForTesting
        End Sub


        Private Function BuildNewConnection() As DbConnection

            ' Build the connect-string, dynamically.
            Dim DBInfo As FENSALIXDatabaseConnectInfo = GetDBInfo()
            Dim strConnect As String = BuildConnectionString(DBInfo)

            Dim con As DbConnection
            ' The test factory overrides provider selection entirely, including for MySQL. The
            ' connection string is still built by the SQL Server or MySQL builder.
            If m_ProviderFactoryForTesting IsNot Nothing Then
                con = m_ProviderFactoryForTesting.CreateConnection()
                con.ConnectionString = strConnect
            Else
                ' This check uses ProviderName, while BuildConnectionString uses GetProviderType.
                ' Both must agree, or a MySQL string would be given to a SqlConnection.
                If DBInfo IsNot Nothing AndAlso String.Equals(DBInfo.ProviderName, "MySql.Data.MySqlClient", StringComparison.OrdinalIgnoreCase) Then
                    ' The MySQL type is resolved at run time from the assembly name. A load
                    ' failure throws here, and a non-DbConnection result leaves con Nothing, so
                    ' the next line throws.
                    con = TryCast(Activator.CreateInstance("MySql.Data", "MySql.Data.MySqlClient.MySqlConnection").Unwrap(), DbConnection)
                    con.ConnectionString = strConnect
                Else
                    con = New SqlConnection(strConnect)
                End If

            End If

            Return con
        End Function

        Private Function BuildConnectionString() As String
            ' Build the connect-string, dynamically.
            Dim DBInfo As FENSALIXDatabaseConnectInfo = GetDBInfo()
            Return BuildConnectionString(DBInfo)
        End Function

        Friend Function BuildConnectionString(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As String

            Return BuildConnectionString(DBInfo, True)

        End Function

        Public Shared Property UseConnectionPooling As Boolean = True
        Public Shared Property ConnectionPoolLifetimeSeconds As Integer?

        Friend Function BuildConnectionString(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal IncludeCredentials As Boolean) As String
            'We need to build a different connection string for mysql
            Dim strConnect As String
            ' A DBInfo of Nothing falls to the SQL Server builder, which reads its properties
            ' first and so throws.
            If DBInfo IsNot Nothing AndAlso DBInfo.GetProviderType() = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                strConnect = BuildConnectionString_MySQL(DBInfo, IncludeCredentials)
            Else
                strConnect = BuildConnectionString_SQLServer(DBInfo, IncludeCredentials)
            End If
            Return strConnect
        End Function

        Friend Function BuildConnectionString_MySQL(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal IncludeCredentials As Boolean) As String

            Dim ServerName As String = DBInfo.ServerName
            ' "(local)" is matched ignoring case and surrounding spaces. Any other value,
            ' including its spaces, is used as given, and a Nothing ServerName throws.
            If ServerName.ToLower().Trim() = "(local)" Then
                ServerName = "localhost"
            End If
            Dim DatabaseName As String = ""
            ' With a blank database name, the connection opens with no default database.
            If Len(DBInfo.PhysicalDatabaseName) > 0 Then
                DatabaseName = "DATABASE=" & DBInfo.PhysicalDatabaseName & ";"
            End If
            ' The port is fixed at 3306 and pooling is always off here, whatever
            ' UseConnectionPooling says. UID and PWD are written only when IncludeCredentials is True.
            Return "SERVER=" & ServerName & ";PORT=3306;" & DatabaseName & If(IncludeCredentials, "UID=" & DBInfo.LoginName & ";PWD=""" & DBInfo.Password.Replace("""", """""") & """;", "") & "Allow User Variables=True;pooling=False;"
        End Function

        Friend Function BuildConnectionString_SQLServer(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal IncludeCredentials As Boolean) As String

            FENSALIXCheck.CheckNotBlank(DBInfo.PhysicalDatabaseName, "PhysicalDatabaseName Of DBInfo Object")
            FENSALIXCheck.CheckNotBlank(DBInfo.LogicalDatabaseName, "LogicalDatabaseName Of DBInfo Object")
            FENSALIXCheck.CheckNotBlank(DBInfo.ServerName, "ServerName Of DBInfo Object")


            If DBInfo.UseTrustedConnection = False Then
                ' Login and password are required only when a trusted connection is not used.
                FENSALIXCheck.CheckNotBlank(DBInfo.LoginName, "LoginName Of DBInfo Object (UseTrustedConnection=True)")
                FENSALIXCheck.CheckNotBlank(DBInfo.Password, "Password Of DBInfo Object (UseTrustedConnection=True)")
            End If

            Dim cnb As DbConnectionStringBuilder

            ' Keys are set by name using SqlClient keywords, so a test factory's builder must
            ' accept these names.
            If m_ProviderFactoryForTesting IsNot Nothing Then
                cnb = m_ProviderFactoryForTesting.CreateConnectionStringBuilder
            Else
                cnb = New SqlConnectionStringBuilder
            End If

            cnb("Data Source") = DBInfo.ServerName

            Dim strDBFileName As String = DBInfo.PhysicalDatabaseName

            ' A file name ending in .mdf attaches that file through a user instance instead of
            ' naming an existing catalog.
            If strDBFileName.ToLower.EndsWith(".mdf") Then
                cnb("Attachdbfilename") = DBInfo.PhysicalDatabaseName
                Dim fiDB As New FileInfo(DBInfo.PhysicalDatabaseName)
                ' Dots are removed before the extension is replaced, so the extension text stays
                ' in the name. For example, "C:\Data\Sales.mdf" gives the catalog "SalesmdfFile".
                cnb("Initial Catalog") = fiDB.Name.Replace(".", "").Replace(fiDB.Extension, "") & "File"
                cnb("User Instance") = True

            Else
                cnb("Initial Catalog") = DBInfo.PhysicalDatabaseName
            End If

            ' With IncludeCredentials False, neither integrated security nor login is written, so
            ' the result carries no credentials.
            If IncludeCredentials Then
                If DBInfo.UseTrustedConnection Then
                    cnb("integrated Security") = True
                Else
                    cnb("integrated Security") = False
                    cnb("User ID") = DBInfo.LoginName
                    cnb("password") = DBInfo.Password

                End If
            End If

            ' MARS lets several readers stay open on one connection, which matters because every
            ' command inside a transaction scope shares the scope's single connection.
            cnb("MultipleActiveResultSets") = True

            Dim strApplicationName As String = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
            If Len(strApplicationName) > 0 Then
                ' Truncation keeps the application name within 128 characters.
                strApplicationName = FENSALIXStringLibrary.TruncateText(128, strApplicationName, False)
                cnb("Application Name") = strApplicationName
            End If
            If UseConnectionPooling Then
                cnb("Pooling") = True
                ' Connection Lifetime is in seconds and is written only when pooling is on.
                ' Leaving it unset keeps the provider default.
                If ConnectionPoolLifetimeSeconds.HasValue Then
                    cnb("Connection Lifetime") = ConnectionPoolLifetimeSeconds.Value
                End If
            Else
                cnb("Pooling") = False
            End If

            Dim strResult As String = cnb.ConnectionString

            Return strResult

        End Function

        Public Function CreateConnection() As DbConnection
            ' Calls on this instance are serialized, including any connection Open, so a slow open
            ' blocks other callers of the same factory.
            SyncLock Me
                ' When transactions are suppressed, the caller always gets a new, unopened
                ' connection, and any active scope is ignored.
                If FENSALIXTransactionScope.AreTransactionsSuppressed Then
                    Return BuildNewConnection()
                End If

                ' The behavio of the connection depends on the scope settings.
                Dim con As DbConnection

                Dim ts As FENSALIXTransactionScope = FENSALIXTransactionScope.CurrentTransactionScope
                If ts IsNot Nothing Then
                    ' A scope with no transaction, or whose transaction has lost its connection
                    ' (as happens after commit or rollback), gets a new connection.
                    If ts.DBTransaction Is Nothing OrElse ts.DBTransaction.Connection Is Nothing Then
                        ' Start a new transaction wihin the scope.
                        con = BuildNewConnection()
                        ' For any other option, the new connection is returned unopened and no
                        ' transaction is stored on the scope.
                        If ts.TransactionOptions = TransactionScopeOption.Required OrElse ts.TransactionOptions = TransactionScopeOption.RequiresNew Then
                            ' Start a new transaction
                            ' If there was a previous transaction, it would not have been committed, and would quuietly roll-back.
                            con.Open()
                            ' Storing the transaction on the scope lets later calls reuse its
                            ' connection and lets CreateCommand enlist commands in it.
                            FENSALIXTransactionScope.SetDBTransactionForCurrentTransactionScope(DBBeginTransaction(con, GetIsolationLevel(ts.RequestedTransactionIsolationLevel)))
                        End If
                    Else

                        ' A DBTransaction already exists. 
                        If ts.TransactionOptions = TransactionScopeOption.RequiresNew Then
                            ' Start a new connection and transaction within the scope.
                            con = BuildNewConnection()
                            ' RequiresNew replaces the scope's stored transaction with one on a
                            ' fresh connection, so the scope no longer holds the earlier
                            ' transaction.
                            con.Open()
                            FENSALIXTransactionScope.SetDBTransactionForCurrentTransactionScope(DBBeginTransaction(con, GetIsolationLevel(ts.RequestedTransactionIsolationLevel)))
                        Else
                            FENSALIXTrace.TraceMessage("CreateConnection, Reusing existing connection within a transaction")
                            ' This connection is already open and is shared by everything in the
                            ' scope, so closing or disposing it ends it for the other callers too.
                            con = ts.DBTransaction.Connection
                        End If

                    End If

                Else

                    ' If no transaction is acive, just return a new (not yet open) connection.
                    con = BuildNewConnection()
                End If

                Return con
            End SyncLock
        End Function

        ''' <summary>
        ''' Callers in this class pass the result of GetIsolationLevel, which always has a value, so
        ''' a scope with no requested level begins at ReadUncommitted rather than the database
        ''' default.
        ''' </summary>
        Private Function DBBeginTransaction(ByVal con As DbConnection, ByVal RequestedIsolationLevel As System.Data.IsolationLevel?) As DbTransaction
            FENSALIXTrace.TraceMessage("DBBeginTransaction, starting an explicit transaction")

            ' If the current transaction scope wants to use the database's default isolation level
            ' (i.e. IsolationLevel options was not set), then we won't explicitly set it.
            Try

                If RequestedIsolationLevel.HasValue Then
                    Return con.BeginTransaction(RequestedIsolationLevel.Value)
                Else
                    Return con.BeginTransaction()
                End If
            Catch ex As Exception When FENSALIXDataCommandLibraryProvider.ShouldCommandBeRetried(ex, con)
                ' The connection might have been dropped (e.g. server is too busy).
                FENSALIXDataCommandLibraryProvider.WaitBeforeRetry()
                ' Only one retry is made. A second failure propagates, and exceptions the filter
                ' rejects go to the next Catch unchanged.
                FENSALIXDataCommandLibraryProvider.EnsureConnectionIsStillOpen(con)

                ' Retry once
                If RequestedIsolationLevel.HasValue Then
                    Return con.BeginTransaction(RequestedIsolationLevel.Value)
                Else
                    Return con.BeginTransaction()
                End If

            Catch ex As Exception
                ' A bare Throw keeps the original stack trace.
                Throw
            End Try


        End Function

        Public Shared Function GetCommandType(ByVal CommandType As CommandType) As System.Data.CommandType
            ' Anything other than StoredProcedure maps to Text.
            If CommandType = DataAccess.CommandType.StoredProcedure Then
                Return System.Data.CommandType.StoredProcedure
            Else
                Return System.Data.CommandType.Text
            End If
        End Function

        Public Shared Function GetIsolationLevel(ByVal IsolationLevel As VallaDor.DataAccess.IsolationLevel?) As System.Data.IsolationLevel
            If IsolationLevel Is Nothing Then
                ' Both Nothing and any unmapped value give ReadUncommitted.
                Return Data.IsolationLevel.ReadUncommitted
            Else
                Select Case IsolationLevel.Value
                    Case DataAccess.IsolationLevel.ReadCommitted
                        Return Data.IsolationLevel.ReadCommitted
                    Case DataAccess.IsolationLevel.ReadUncommitted
                        Return Data.IsolationLevel.ReadUncommitted
                    Case DataAccess.IsolationLevel.RepeatableRead
                        Return Data.IsolationLevel.RepeatableRead
                    Case DataAccess.IsolationLevel.Serializable
                        Return Data.IsolationLevel.Serializable
                    Case DataAccess.IsolationLevel.Snapshot
                        Return Data.IsolationLevel.Snapshot
                    Case Else
                        'nothing needs to be done here since IsolationLevel.ReadUncommitted was the default value we originally decided to make the default
                        'In the future if we make it so that we always want one particular default value to be used when nothing is passed in we will add that here 
                        Return System.Data.IsolationLevel.ReadUncommitted
                End Select
            End If
        End Function

        Public Function CreateCommand(ByVal CommandText As String, ByVal Connection As DbConnection, ByVal TimeOutType As TimeOutType) As DbCommand
            FENSALIXCheck.CheckNotNothing(Connection, "Connection")
            Dim cmd As DbCommand
            ' A factory-made command is not tied to the connection, which is why the connection is
            ' assigned below only when it is missing.
            If m_ProviderFactoryForTesting IsNot Nothing Then
                cmd = m_ProviderFactoryForTesting.CreateCommand
            Else
                cmd = Connection.CreateCommand
            End If

            cmd.CommandText = CommandText
            If cmd.Connection Is Nothing Then cmd.Connection = Connection
            ' The time-out is in seconds and is taken from the shared defaults when the command is
            ' created.
            cmd.CommandTimeout = GetDefaultTimeout(TimeOutType)
            ' The command type is always Text here, and callers change it afterwards;
            ' GetCommandType maps the library's own enum.
            cmd.CommandType = System.Data.CommandType.Text
            ' With None, adapter updates do not copy output parameters or returned rows back into
            ' the DataRow.
            cmd.UpdatedRowSource = UpdateRowSource.None

            ' When a scope transaction exists, the passed connection must be that transaction's
            ' connection, because SqlClient rejects a command whose Transaction belongs to a
            ' different connection.
            If FENSALIXTransactionScope.CurrentTransactionScope IsNot Nothing AndAlso _
            FENSALIXTransactionScope.CurrentTransactionScope.DBTransaction IsNot Nothing Then
                cmd.Transaction = FENSALIXTransactionScope.CurrentTransactionScope.DBTransaction
            End If

            Return cmd
        End Function

        Public Function CreateCommand() As DbCommand
            Return CreateCommand("", TimeOutType.ShortOperations)
        End Function

        Public Function CreateCommand(ByVal Connection As DbConnection, ByVal TimeOutType As TimeOutType) As DbCommand
            FENSALIXCheck.CheckNotNothing(Connection, "Connection")
            Return CreateCommand("", Connection, TimeOutType)
        End Function

        Public Function CreateCommand(ByVal TimeOutType As TimeOutType) As DbCommand
            Return CreateCommand("", TimeOutType)
        End Function

        Public Function CreateCommand(ByVal CommandText As String, ByVal TimeOutType As TimeOutType) As DbCommand
            ' The connection from CreateConnection is unopened unless it is a reused or newly
            ' begun transaction connection, so the caller may need to open it.
            Return CreateCommand(CommandText, CreateConnection(), TimeOutType)
        End Function

        Public Function CreateCommand(ByVal CommandText As String, ByVal Connection As DbConnection) As DbCommand
            FENSALIXCheck.CheckNotNothing(Connection, "Connection")
            Return CreateCommand(CommandText, Connection, TimeOutType.ShortOperations)
        End Function

        Public Function CreateCommand(ByVal CommandText As String) As DbCommand
            Return CreateCommand(CommandText, TimeOutType.ShortOperations)
        End Function

        Friend Function GetDefaultTimeout(ByVal TimeOutType As TimeOutType) As Integer
            If TimeOutType = TimeOutType.ShortOperations Then
                Return DefaultTimeOutShort
            ElseIf TimeOutType = TimeOutType.Reports Then
                Return DefaultTimeOutReports
            Else
                ' Any time-out type other than ShortOperations or Reports gets the long time-out.
                Return DefaultTimeOutLong
            End If
        End Function

        ''' <summary>
        ''' Values are in seconds: 120 is 2 minutes, 14400 is 4 hours, and 300 is 5 minutes. They
        ''' are shared by all instances and threads and affect only commands created later.
        ''' </summary>
        Private Shared m_intDefaultTimeOutShort As Integer = 120
        Private Shared m_intDefaultTimeOutLong As Integer = 14400
        Private Shared m_intDefaultTimeOutReports As Integer = 300

        ''' <summary>
        ''' This sets the default time-out for most routine SQL operations.  
        ''' This includes all queries except for 'long' queries and reports. 
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Property DefaultTimeOutShort As Integer
            Get
                Return m_intDefaultTimeOutShort
            End Get
            Set(value As Integer)
                m_intDefaultTimeOutShort = value
            End Set
        End Property

        ''' <summary>
        ''' This sets the default time-out for 'long' SQL operations.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Property DefaultTimeOutLong As Integer
            Get
                Return m_intDefaultTimeOutLong
            End Get
            Set(value As Integer)
                m_intDefaultTimeOutLong = value
            End Set
        End Property

        ''' <summary>
        ''' This sets the default time-out for most reports
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Property DefaultTimeOutReports As Integer
            Get
                Return m_intDefaultTimeOutReports
            End Get
            Set(value As Integer)
                m_intDefaultTimeOutReports = value
            End Set
        End Property


        Public Function CreateParameter(ByVal con As DbConnection) As DbParameter

            Dim prm As DbParameter

            If m_ProviderFactoryForTesting IsNot Nothing Then
                prm = m_ProviderFactoryForTesting.CreateParameter()
            Else
                ' The provider is chosen from the connection's type name, not from DBInfo. A
                ' Nothing connection throws here unless a test factory is set.
                If String.Equals(con.GetType().Name, "MySqlConnection", StringComparison.OrdinalIgnoreCase) Then
                    prm = TryCast(Activator.CreateInstance("MySql.Data", "MySql.Data.MySqlClient.MySqlParameter").Unwrap(), DbParameter)
                Else
                    prm = New SqlParameter()
                End If
            End If


            Return prm

        End Function

        ''' <summary>
        ''' Creates a parameter object, but does not set any other properties or specify a DB type.
        ''' In general, use one of the other overloaded CreateParameter functions.
        ''' </summary>
        ''' <param name="con"></param>
        ''' <param name="Name"></param>
        ''' <param name="Value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateParameter(ByVal con As DbConnection, ByVal Name As String, ByVal Value As Object) As DbParameter

            ' A Nothing value is typed as String, so it becomes a String parameter of size 4000.
            Dim DataType As Type = GetType(System.String)

            If Value IsNot Nothing Then
                DataType = Value.GetType()
            End If

            Return CreateParameter(con, Name, Value, DataType, 0)

        End Function


        ''' <summary>
        ''' Creates the parameter and sets the value.  But DbType and some other options
        ''' are automatically set to correspond to the type of data.  For example, ints
        ''' will use dbtype int.  Strings will use DbType string, etc.
        ''' 
        ''' Generally call one of the versions of CreateParameter that supports automatic typing.
        ''' </summary>
        ''' <param name="con">The connection that will be used to create the parameter. This is necessary to ensure that the correct providerfactory is used.</param>
        ''' <param name="Name"></param>
        ''' <param name="Value"></param>
        ''' <param name="DataType">Pass a string-data type and a maxtextlength of -1 for NTEXT</param>
        ''' <param name="MaxTextLength">Use this when necessary (only for string data types) to set a fixed maximum length when not using ntext</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateParameter(ByVal con As DbConnection, ByVal Name As String, ByVal Value As Object, ByVal DataType As Type, ByVal MaxTextLength As Integer) As DbParameter

            Dim prm As DbParameter = CreateParameter(con)

            If String.Equals(con.GetType().Name, "MySqlConnection", StringComparison.OrdinalIgnoreCase) Then
                ' Trimmed too: some callers name a parameter with a trailing space ("@DataSourceID ").
                Name = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Name, "[", "]").Trim()
                If Value IsNot Nothing Then
                    ' The Guid is converted before the string check, so the converted text also
                    ' goes through the quote step below.
                    If Value.GetType() Is GetType(Guid) Then
                        Value = FENSALIXDataTypeConverter.Convert(Of String)(Value)
                    End If
                    If Value.GetType() Is GetType(String) Then
                        Value = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Value.ToString(), "'")
                    End If
                End If
            End If

            prm.ParameterName = Name
            prm.Value = Value
            ' An explicit DataType wins. The value's type is used only when DataType is Nothing.
            SetParamaterOptionsForDataType(prm, Value, DataType, MaxTextLength)

            Return prm
        End Function

        ''' <summary>
        ''' Creates the parameter and sets the value.  But DbType and some other options
        ''' are automatically set to correspond to the type of data.  For example, ints
        ''' will use dbtype int.  Strings will use DbType string, etc.
        ''' 
        ''' Generally call one of the versions of CreateParameter that supports automatic typing.
        ''' </summary>
        ''' <param name="con">The connection that will be used to create the parameter. This is necessary to ensure that the correct providerfactory is used.</param>
        ''' <param name="Name"></param>
        ''' <param name="Value"></param>
        ''' <param name="Direction"></param>
        ''' <param name="DataType">Pass a string-data type and a maxtextlength of 1073741823 for NTEXT/NVARCHAR(MAX)</param>
        ''' <param name="MaxTextLength">Use this when necessary (only for string data types) to set a fixed maximum length when not using ntext</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateParameter(ByVal con As DbConnection, ByVal Name As String, ByVal Value As Object, ByVal Direction As ParameterDirection, ByVal DataType As Type, ByVal MaxTextLength As Integer) As DbParameter

            Dim prm As DbParameter = CreateParameter(con, Name, Value, DataType, MaxTextLength)

            Select Case Direction
                Case ParameterDirection.Input
                    prm.Direction = Data.ParameterDirection.Input
                Case ParameterDirection.Output
                    prm.Direction = Data.ParameterDirection.Output
                Case Else
                    ' Any direction other than Input or Output becomes InputOutput.
                    prm.Direction = Data.ParameterDirection.InputOutput
            End Select

            Return prm

        End Function

        Public Function CreateParameter(ByVal con As DbConnection, ByVal Param As FENSALIXDataCommandParameters.FENSALIXDataCommandParameter) As DbParameter
            Dim prm As DbParameter = CreateParameter(con, Param.ParameterName, Param.Value, Param.DataType, Param.MaxTextLength)

            Select Case Param.Direction
                Case ParameterDirection.Input
                    prm.Direction = Data.ParameterDirection.Input
                Case ParameterDirection.Output
                    prm.Direction = Data.ParameterDirection.Output
                Case Else
                    prm.Direction = Data.ParameterDirection.InputOutput
            End Select


            prm.SourceColumn = Param.SourceColumnName

            ' An unmatched RowVersion leaves the provider's default SourceVersion.
            Select Case Param.RowVersion
                Case RowVersion.Current
                    prm.SourceVersion = Data.DataRowVersion.Current
                Case RowVersion.Default
                    prm.SourceVersion = Data.DataRowVersion.Default
                Case RowVersion.Original
                    prm.SourceVersion = Data.DataRowVersion.Original
                Case RowVersion.Proposed
                    prm.SourceVersion = Data.DataRowVersion.Proposed
            End Select

            Return prm
        End Function

        Public Shared Function GetDbTypeFromType(ByVal DataType As Type) As DbType
            Dim DbType As DbType
            If DataType Is GetType(System.Boolean) Then
                DbType = DbType.Boolean
            ElseIf DataType Is GetType(System.Byte) Then
                DbType = DbType.Byte
            ElseIf DataType Is GetType(System.Byte()) Then
                DbType = DbType.Binary
            ElseIf DataType Is GetType(System.DateTime) Then
                ' DateTime maps to DateTime2 so the time part is kept. For MySQL parameters it is
                ' set to DateTime further down.
                DbType = DbType.DateTime2
            ElseIf DataType Is GetType(System.TimeSpan) Then
                DbType = DbType.Time
            ElseIf DataType Is GetType(System.Decimal) Then
                DbType = DbType.Decimal
            ElseIf DataType Is GetType(System.Double) Then
                DbType = DbType.Double
            ElseIf DataType Is GetType(System.Single) Then
                DbType = DbType.Single
            ElseIf DataType Is GetType(System.Guid) Then
                DbType = DbType.Guid
            ElseIf DataType Is GetType(System.Int16) Then
                DbType = DbType.Int16
            ElseIf DataType Is GetType(System.Int32) Then
                DbType = DbType.Int32
            ElseIf DataType Is GetType(System.Int64) Then
                DbType = DbType.Int64
            Else
                DbType = DbType.String

            End If
            Return DbType
        End Function

        Public Shared Sub SetParamaterOptionsForDataType(ByVal prm As System.Data.Common.DbParameter, ByVal Value As Object, ByVal DataType As Type, ByVal MaxTextLength As Integer)

            If DataType Is Nothing Then
                DataType = GetType(System.String)
                If Value IsNot Nothing Then
                    DataType = Value.GetType
                End If
            End If

            prm.DbType = GetDbTypeFromType(DataType)

            Select Case prm.DbType

                Case DbType.String

                    ' For example, -1 gives 1073741823, 0 gives 4000, and 50 gives 50.
                    If MaxTextLength < 0 Then
                        prm.Size = 1073741823
                    ElseIf MaxTextLength = 0 Then
                        prm.Size = 4000
                    Else
                        prm.Size = MaxTextLength
                    End If

                    ' Only a SqlParameter is switched to NText. Other providers keep DbType String
                    ' with the larger size.
                    If prm.Size > 4000 Then
                        ' NText
                        Dim SqlParam As SqlClient.SqlParameter = TryCast(prm, SqlClient.SqlParameter)
                        If SqlParam IsNot Nothing Then
                            SqlParam.SqlDbType = SqlDbType.NText
                        End If
                    End If

                Case DbType.Decimal, DbType.Currency

                    ' DBTYPE :  MONEY, DECIMAL
                    ' Requires precision and scale
                    prm.Scale = 10
                    ' A scale of 10 and precision of 30 leave 20 digits before the decimal point.
                    prm.Precision = 30

                Case DbType.DateTime

                    ' DBTYPE :  TIME

                    If DataType Is GetType(TimeSpan) Then
                        Dim SqlParam As SqlClient.SqlParameter = TryCast(prm, SqlClient.SqlParameter)
                        If SqlParam IsNot Nothing Then
                            SqlParam.SqlDbType = SqlDbType.Time
                        End If

                    End If

                Case DbType.Guid

                    ' MySQL Guid parameters are sent as strings, matching the conversion of the
                    ' value done in CreateParameter.
                    If String.Equals(prm.GetType().Name, "MySqlParameter", StringComparison.OrdinalIgnoreCase) Then

                        prm.DbType = DbType.String

                    End If
                Case DbType.Date, DbType.DateTime2

                    ' DBTYPE : DATE, DATETIME


                    If String.Equals(prm.GetType().Name, "MySqlParameter", StringComparison.OrdinalIgnoreCase) Then

                        ' For MySQL, DateTime keeps the time part that Date would drop.
                        prm.DbType = DbType.DateTime

                    End If

                Case DbType.Double

                    ' DBTYPE: DECIMAL, MONEY

            End Select

        End Sub

        Public Function CreateParameter(ByVal con As DbConnection, ByVal ParamName As String, ByVal SourceColumnName As String, ByVal RowVersion As RowVersion, ByVal DataType As Type, ByVal MaxTextLength As Integer) As DbParameter

            ' No value is set. An adapter fills it per row from SourceColumn and SourceVersion.
            Dim prm As DbParameter = CreateParameter(con)

            prm.ParameterName = ParamName
            prm.SourceColumn = SourceColumnName

            Select Case RowVersion
                Case RowVersion.Current
                    prm.SourceVersion = Data.DataRowVersion.Current
                Case RowVersion.Default
                    prm.SourceVersion = Data.DataRowVersion.Default
                Case RowVersion.Original
                    prm.SourceVersion = Data.DataRowVersion.Original
                Case RowVersion.Proposed
                    prm.SourceVersion = Data.DataRowVersion.Proposed
            End Select

            ' Nothing is passed as the value, so DataType decides the type, and a Nothing DataType
            ' gives String.
            SetParamaterOptionsForDataType(prm, Nothing, DataType, MaxTextLength)

            Return prm
        End Function

#End Region

#Region "Data Adapters"

        Public Function CreateDataAdapter(ByVal Connection As DbConnection) As DbDataAdapter
            Dim da As DbDataAdapter
            If m_ProviderFactoryForTesting IsNot Nothing Then
                da = m_ProviderFactoryForTesting.CreateDataAdapter
            ElseIf Connection IsNot Nothing AndAlso String.Equals(Connection.GetType().Name, "MySqlConnection", StringComparison.OrdinalIgnoreCase) Then
                da = TryCast(Activator.CreateInstance("MySql.Data", "MySql.Data.MySqlClient.MySqlDataAdapter").Unwrap(), DbDataAdapter)
            Else
                da = New SqlDataAdapter
            End If
            Return da
        End Function

        Public Function CreateDataAdapter(ByVal SelectCommand As DbCommand) As DbDataAdapter
            FENSALIXCheck.CheckNotNothing(SelectCommand, "SelectCommand")

            Dim con As DbConnection
            con = SelectCommand.Connection
            Dim da As DbDataAdapter = CreateDataAdapter(con)
            da.SelectCommand = SelectCommand
            Return da
        End Function

        Public Function CreateDataAdapter(ByVal Connection As DbConnection, ByVal SelectCommandText As String) As DbDataAdapter
            Dim da As DbDataAdapter = CreateDataAdapter(Connection)
            ' The select command uses the given connection. Without one, it gets its own
            ' connection from CreateConnection.
            da.SelectCommand = If(Connection IsNot Nothing, CreateCommand(SelectCommandText, Connection), CreateCommand(SelectCommandText))
            Return da
        End Function

#End Region

#Region "Audit Trail Defaults"

        Private Shared m_AuditTrailWriter As ICCCAuditTrailWriter
        Public Overloads Shared Property AuditTrailWriter As ICCCAuditTrailWriter
            Get
                ' The first read creates a default writer. Setting Nothing makes the next read
                ' create a new default.
                If m_AuditTrailWriter Is Nothing Then
                    m_AuditTrailWriter = New FENSALIXAuditTrailWriter
                End If
                Return m_AuditTrailWriter
            End Get
            Set(value As ICCCAuditTrailWriter)
                m_AuditTrailWriter = value
            End Set
        End Property

#End Region

    End Class

End Namespace
