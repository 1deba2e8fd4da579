' Creates, drops and versions SQL Server and MySQL databases by running folders of upgrade
' scripts, and can also write those scripts out as converted files for one provider.
' GenerateSQLFromFiles walks a sorted folder tree and turns each file name into a version. It runs
' only files newer than the row kept in the version table, or every file when no version is given.
' Each file it runs passes through GenerateSQLFromFile, GenerateSQL and ExecSQLCore, is logged in
' _CCC_DatabaseUpgrade_History and advances the version row. Lines starting "-- UPDATE_" inside
' scripts are not executed; they register object and data files in FileScript lists, which are
' inverted after the main pass and run with the history IDs of the scripts that named them. Shared
' state is held in process-wide caches of table and data-source checks, a tri-state flag choosing
' how history rows are written, a cached solution folder, and a caller's CCCVersion that is
' overwritten as newer files run.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCSQLUpgradeLibrary

    ''' <summary>
    ''' One shared converter turns SQL Server syntax into MySQL and strips commented-out lines;
    ''' GenerateSQL, EditSQLBeforeExecute and ExecSQLCore all use this same instance for every
    ''' database and call.
    ''' </summary>
    Protected Shared mySQLFixer As CCCChangeSQLServerIntoMySQL = CCCObjectFactory.CreateObject(Of CCCChangeSQLServerIntoMySQL)()
    Public Shared InitialVersions As Dictionary(Of String, CCCVersion) = New Dictionary(Of String, CCCVersion)
    ''' <summary>
    ''' Tri-state for the whole process: Nothing means untested, True means history rows are saved
    ''' through the typed data table, and False means that path failed or was unavailable once,
    ''' after which every later call writes history with a literal INSERT instead.
    ''' </summary>
    Private Shared CanUseUpgradeHistoryDataSource As Boolean?
    ''' <summary>
    ''' Table-existence cache keyed by "&lt;table&gt;__&lt;PhysicalDatabaseName&gt;", e.g.
    ''' "_CCC_DatabaseUpgrade_History__Sales", so the same table name in two databases is checked
    ''' separately. Entries are never removed, so a cached False stays until a caller asks with
    ''' CacheResult False or AddDatabaseUpgradeHistory sets True after creating the table.
    ''' </summary>
    Private Shared CanUseDataTables As Dictionary(Of String, Boolean?) = New Dictionary(Of String, Boolean?)
    ''' <summary>
    ''' Same key form as CanUseDataTables, holding whether a table is registered as a fixed data
    ''' source; one extra entry under the bare key "_CCC_DataSource" records whether the three
    ''' data-source tables were all found on the last check.
    ''' </summary>
    Private Shared CanUseDataSources As Dictionary(Of String, Boolean?) = New Dictionary(Of String, Boolean?)
    ''' <summary>
    ''' Name of the table holding one version row per logical area. It is concatenated unquoted and
    ''' unescaped into every version statement and into both CREATE TABLE scripts, so it has to stay
    ''' a plain identifier.
    ''' </summary>
    Public Shared VersionTableName As String = "_CCC_DatabaseUpgrade_Version"
    ''' <summary>
    ''' Explicit override for ReRunUpgradeFilesUsingBuildNumber; Nothing lets the property decide
    ''' from the environment.
    ''' </summary>
    Private Shared m_ReRunUpgradeFilesUsingBuildNumber As Boolean?
    ''' <summary>
    ''' Chooses which files a "D:" data tag resolves to: True searches *.data.json, False searches
    ''' *.data.sql. The "D-JSON:" and "D-SQL:" tags ignore this flag.
    ''' </summary>
    Public Shared Property DataFromFileTypeUseJson As Boolean = False
    ''' <summary>
    ''' When one of these three flags is False, its UDF, V or SP folder is searched with *.sql even
    ''' on MySQL instead of *.mysql. GenerateSQL reads them each time it meets an UPDATE_OBJECTS
    ''' tag, so changing them affects later tags at once.
    ''' </summary>
    Public Shared Property OnlyUseCorrectFilesForUDF As Boolean = True
    Public Shared Property OnlyUseCorrectFilesForV As Boolean = False
    Public Shared Property OnlyUseCorrectFilesForSP As Boolean = True


#Region " Add a new Database to the server "
    ''' <summary>
    ''' Applies the user's database suffix to the generic connection info before creating, so each
    ''' suffixed database is created on its own.
    ''' </summary>
    Public Shared Sub EnsureDatabaseExists(DBInfoGeneric As CCCDatabaseConnectInfo,
                                           UserProps As CCCUserProps,
                                           issues As CCCBrokenRulesList)
        Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfoGeneric, UserProps)
        EnsureDatabaseExists(DBInfo, issues)
    End Sub
    ''' <summary>
    ''' Connects at server level rather than to the target database, since the target may not exist
    ''' yet. MySQL runs one CREATE DATABASE IF NOT EXISTS and reports errors straight into issues.
    ''' SQL Server connects to master and creates only when db_id returns NULL. If that fails it
    ''' retries once with the same login and a fixed fallback password. Only the retry's errors
    ''' reach issues, because the first attempt's list is cleared.
    ''' </summary>
    Public Shared Sub EnsureDatabaseExists(DBInfoForDatabase As CCCDatabaseConnectInfo,
                                           issues As CCCBrokenRulesList)
        Dim DBInfoMaster As CCCDatabaseConnectInfo

        If GetIsMySQL(DBInfoForDatabase) Then
            ' Blank database and catalogue names make this connection open at server level, where
            ' the target database does not have to exist.
            DBInfoMaster = New CCCDatabaseConnectInfo("",
                                                      DBInfoForDatabase.ServerName,
                                                      "",
                                                      DBInfoForDatabase.UseTrustedConnection,
                                                      DBInfoForDatabase.LoginName,
                                                      DBInfoForDatabase.Password)
            DBInfoMaster.ProviderName = DBInfoForDatabase.ProviderName
            ' The database name is concatenated unquoted here, so it must be a name MySQL accepts
            ' without backticks.
            ExecSQLCore("CREATE DATABASE IF NOT EXISTS " & DBInfoForDatabase.PhysicalDatabaseName,
                        DBInfoMaster, "", issues,
                        False, False)
        Else
            Dim issuesInternal As CCCBrokenRulesList = New CCCBrokenRulesList
            DBInfoMaster = New CCCDatabaseConnectInfo("master",
                                                      DBInfoForDatabase.ServerName,
                                                      "master",
                                                      DBInfoForDatabase.UseTrustedConnection,
                                                      DBInfoForDatabase.LoginName,
                                                      DBInfoForDatabase.Password)
            ' The recovery model is changed inside the same IF block as the CREATE, so an existing
            ' database keeps whatever setting it already has.
            Dim sql As String = "If(db_id(N'<DBName>') IS NULL) 
BEGIN 
	CREATE DATABASE [<DBName>]
	ALTER DATABASE [<DBName>] SET RECOVERY SIMPLE 
END"
            ' Every <DBName> marker is replaced, e.g. Sales gives db_id(N'Sales') and CREATE
            ' DATABASE [Sales].
            sql = sql.Replace("<DBName>", DBInfoForDatabase.PhysicalDatabaseName)
            ' Errors go into a private list first, so a failure with the given password can be
            ' dropped before the fallback attempt.
            ExecSQLCore(sql, DBInfoMaster, "", issuesInternal, False, False)
            If issuesInternal.IsAllValid = False Then
                issuesInternal.Clear()
                ' Same server, login and trusted-connection setting as the first attempt; only the
                ' password differs.
                DBInfoMaster = New CCCDatabaseConnectInfo("master",
                                                          DBInfoForDatabase.ServerName,
                                                          "master",
                                                          DBInfoForDatabase.UseTrustedConnection,
                                                          DBInfoForDatabase.LoginName,
                                                          "<fallback-sa-password>")
                ' The statement is idempotent because of its db_id guard, so a retry after a
                ' partial first attempt does not create twice.
                ExecSQLCore(sql, DBInfoMaster, "", issuesInternal, False, False)
                ' DBInfoForDatabase keeps this password afterwards when the retry
                ' succeeded.
                If issuesInternal.IsAllValid Then DBInfoForDatabase.Password = "<fallback-sa-password>"
            End If
            issues.AppendRules(issuesInternal)
        End If


    End Sub

#End Region
#Region " Delete the database on the server "

    ''' <summary>
    ''' Drops the suffixed database if it exists. MySQL uses DROP DATABASE IF EXISTS at server
    ''' level. SQL Server first sets single-user mode with ROLLBACK IMMEDIATE, so other open
    ''' connections are rolled back and closed, then drops. On a SQL Server failure the statement is
    ''' repeated with the fixed fallback password. DBInfo.Password is set to that password after the
    ''' retry whatever its outcome.
    ''' </summary>
    Public Shared Sub DropDatabaseIfExists(DBInfo As CCCDatabaseConnectInfo,
                                           UserProps As CCCUserProps,
                                           issues As CCCBrokenRulesList)
        ' DBInfo is replaced by the suffixed connection info, so the database dropped and the
        ' object whose password may change below are the suffixed ones.
        DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, UserProps)

        Dim DBInfoMaster As CCCDatabaseConnectInfo
        If GetIsMySQL(DBInfo) Then
            DBInfoMaster = New CCCDatabaseConnectInfo("",
                                                      DBInfo.ServerName,
                                                      "",
                                                      DBInfo.UseTrustedConnection,
                                                      DBInfo.LoginName,
                                                      DBInfo.Password)
            DBInfoMaster.ProviderName = DBInfo.ProviderName
            ExecSQLCore("DROP DATABASE IF EXISTS " & DBInfo.PhysicalDatabaseName,
                        DBInfoMaster,
                        "",
                        issues,
                        False,
                        False)
        Else
            Dim issuesInternal As CCCBrokenRulesList = New CCCBrokenRulesList
            DBInfoMaster = New CCCDatabaseConnectInfo("master",
                                                      DBInfo.ServerName,
                                                      "master",
                                                      DBInfo.UseTrustedConnection,
                                                      DBInfo.LoginName,
                                                      DBInfo.Password)
            ' The IF guard makes a second drop of the same name a no-op instead of an error; the
            ' name appears both as an N'' literal and in square brackets.
            Dim sql As String = "If(db_id(N'" & DBInfo.PhysicalDatabaseName & "') IS NOT NULL) " & vbCrLf &
                "BEGIN" & vbCrLf &
                " ALTER DATABASE [" & DBInfo.PhysicalDatabaseName & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE ;" & vbCrLf &
                " DROP DATABASE [" & DBInfo.PhysicalDatabaseName & "];" & vbCrLf &
                "END" & vbCrLf
            ExecSQLCore(sql, DBInfoMaster, "", issuesInternal, False, False)
            If issuesInternal.IsAllValid = False Then
                issuesInternal.Clear()
                DBInfoMaster = New CCCDatabaseConnectInfo("master",
                                                DBInfo.ServerName,
                                                "master",
                                                DBInfo.UseTrustedConnection,
                                                DBInfo.LoginName,
                                                "<fallback-sa-password>")
                ExecSQLCore(sql, DBInfoMaster, "", issuesInternal, False, False)
                DBInfo.Password = "<fallback-sa-password>"
            End If
            issues.AppendRules(issuesInternal)
        End If
    End Sub

#End Region
#Region " Add current Upgrade History back into the upgrade table "

    ''' <summary>
    ''' Writes one history row for a script run and returns its new GUID, which callers store so
    ''' rows of referenced files can point back to it as a parent. A missing Version gives blank
    ''' area and version text, and a list with broken rules gives its summarised text as ErrorText.
    ''' The row goes through the typed data table while that path has not failed in this process;
    ''' otherwise a literal INSERT is used, after creating the table if it is missing.
    ''' </summary>
    Public Shared Function AddDatabaseUpgradeHistory(DBInfo As CCCDatabaseConnectInfo,
                                                     FileName As String,
                                                     issues As CCCBrokenRulesList,
                                                     Version As CCCVersion,
                                                     UserProps As CCCUserProps,
                                                     ParentScriptDatabaseUpgradeHistoryIDs As String,
                                                     ParentFolder As String) As Guid?
        ' TryConvert keeps these as strings even when the version pieces are Nothing, so the SQL
        ' path always has text to sanitise.
        Dim strDatabaseArea As String = CCCDataTypeConverter.TryConvert(Of String)(If(Version IsNot Nothing, Version.LogicalName.ToString(), ""))
        Dim VersionString As String = CCCDataTypeConverter.TryConvert(Of String)(If(Version IsNot Nothing, Version.ToString(), ""))
        Dim strErrorText As String = CCCDataTypeConverter.TryConvert(Of String)(If(issues IsNot Nothing AndAlso issues.IsAllValid = False, issues.SummariseBrokenRules.GetBrokenRulesText(), ""))
        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

        ' The ID is generated here rather than by the database, so the same value is stored on
        ' either path and returned to the caller.
        Dim ID As Guid? = Guid.NewGuid

        'Saves the row to the _DatabaseUpgrade_History table
        '  MySQL can save json
        '  SQL Server saves json as text (and not as type json)
        Dim UpgradeHistoryTable As CCC_DatabaseUpgrade_HistoryDataTable = CCCObjectFactory.CreateObject(Of CCC_DatabaseUpgrade_HistoryDataTable)
        UpgradeHistoryTable.UserProps = UserProps
        ' A blank list is left as it is and becomes the keyword NULL in the SQL path; a non-blank
        ' one is wrapped with commas by EnsureStringIsEnclosed before storing.
        If CCCBlankLibrary.IsBlank(ParentScriptDatabaseUpgradeHistoryIDs) = False Then
            ParentScriptDatabaseUpgradeHistoryIDs = CCCStringLibrary.EnsureStringIsEnclosed(ParentScriptDatabaseUpgradeHistoryIDs, ",")
        End If

        ' The data-table path is tried only while the flag is Nothing or True, and it also needs
        ' the table to exist and be a fixed data source. Either check failing, or any exception
        ' while saving, switches the whole process to the SQL path.
        If CanUseUpgradeHistoryDataSource Is Nothing OrElse CanUseUpgradeHistoryDataSource = True Then
            If CanUseDataTable(DBInfo, UpgradeHistoryTable, True) AndAlso CanUseDataSource(DBInfo, UpgradeHistoryTable) Then
                Try
                    UpgradeHistoryTable.TableAdapter.AllowIdentityInsert = True
                    ' The row is filled from the values computed above;
                    ' ParentScriptDatabaseUpgradeHistoryIDs is the comma-wrapped form.
                    Dim newRow As CCC_DatabaseUpgrade_HistoryRow = UpgradeHistoryTable.NewRow
                    newRow.DatabaseUpgradeHistoryID = ID
                    newRow.FileName = FileName
                    newRow.Version = VersionString
                    newRow.ScriptExecutedDate = CCCDateTimeLibrary.Now()
                    newRow.DatabaseAreaLogicalName = strDatabaseArea
                    newRow.ErrorText = strErrorText
                    newRow.ParentScriptDatabaseUpgradeHistoryIDs = ParentScriptDatabaseUpgradeHistoryIDs
                    newRow.ParentFolder = ParentFolder

                    ' Audit trail is skipped for this row, and the catch below turns any save
                    ' failure into a switch to the SQL path, not an error for the caller.
                    UpgradeHistoryTable.IgnoreAuditTrail = True
                    UpgradeHistoryTable.Rows.Add(newRow)
                    UpgradeHistoryTable.TableAdapter.Save(UpgradeHistoryTable)

                    CanUseUpgradeHistoryDataSource = True
                Catch ex As Exception
                    'Field 'ScriptExecutedDate' does not belong to table 
                    'Object reference
                    'spp_CreateAuditTrail
                    CanUseUpgradeHistoryDataSource = False
                End Try
            Else
                CanUseUpgradeHistoryDataSource = False
            End If
        End If
        If CanUseUpgradeHistoryDataSource = False Then
            ' The Suppress option runs the table creation and insert outside any ambient
            ' transaction, so the history row does not depend on the caller's transaction.
            Using cccTransScope As CCCTransactionScope = New CCCTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)
                ' Checked without the cache so a table created or dropped since the last check is
                ' seen; the fresh answer is still written to the cache.
                If CanUseDataTable(DBInfo, UpgradeHistoryTable, False) = False Then
                    Dim createTable As String = ""
                    If DBInfo.GetProviderType = CCCDatabaseConnectInfo.ProviderType.MySQL Then
                        createTable = "
                        CREATE TABLE `_CCC_DatabaseUpgrade_History` (
	                        `DatabaseUpgradeHistoryID` char(38) NOT NULL,
	                        `FileName` varchar(255) DEFAULT NULL,
                            `ParentFolder` varchar(255) DEFAULT NULL,
                            `Version` varchar(20) DEFAULT NULL,
	                        `ScriptExecutedDate` datetime DEFAULT NULL,
	                        `DatabaseAreaLogicalName` varchar(100) DEFAULT NULL,
	                        `ErrorText` text DEFAULT NULL,
                            `ParentScriptDatabaseUpgradeHistoryIDs` text DEFAULT NULL,
                            `TenantID` int(11) NOT NULL DEFAULT '0',
                        PRIMARY KEY (
                        	`DatabaseUpgradeHistoryID`
                        	,`TenantID`
                        )) ;
                    "
                    Else
                        createTable = "
                        CREATE TABLE [dbo].[_CCC_DatabaseUpgrade_History](
	                        [DatabaseUpgradeHistoryID] UNIQUEIDENTIFIER NOT NULL,
	                        [FileName] [VARCHAR](255) NULL,
                            [ParentFolder] [VARCHAR](255) NULL,
                            [Version] [VARCHAR](20) NULL,
	                        [ScriptExecutedDate] [DATETIME] NULL,
	                        [DatabaseAreaLogicalName] [VARCHAR](100) NULL,
	                        [ErrorText] [VARCHAR](MAX) NULL,
                            [ParentScriptDatabaseUpgradeHistoryIDs] [VARCHAR](MAX) NULL,
                        PRIMARY KEY CLUSTERED 
                        (
                        	[DatabaseUpgradeHistoryID] ASC
                        ) ON [PRIMARY]
                        ) ON [PRIMARY];
                    "
                    End If
                    ' Both CREATE scripts are passed through RemoveTenantIDLines when
                    ' multi-tenancy is off; only the MySQL one carries a TenantID column and a
                    ' composite key.
                    If CCCFeatures.UseMultiTenantID = False Then
                        createTable = CCCDatabaseSciptLibrary.RemoveTenantIDLines(createTable)
                    End If
                    ExecSQLCore(createTable, DBInfo, "", issues, False, False)
                    ' CheckIsValid is given the caller's issues list, which by this point holds
                    ' the script's own errors as well as any from the CREATE TABLE.
                    CCCCheck.CheckIsValid(issues)
                    ' Setting the cache directly means later calls skip the INFORMATION_SCHEMA
                    ' query for this table in this database.
                    CanUseDataTables(UpgradeHistoryTable.TableName & "__" & DBInfo.PhysicalDatabaseName) = True
                End If

                ' Each text value is sanitised as an SQL string literal for the target dialect
                ' before it is concatenated into the INSERT below.
                Dim SQLFormatter As CCCSQLLanguageFormatter = CCCSQLLanguageFormatter.CreateLanguageFormatter(DBInfo)
                FileName = FixDatabaseUpgradeHistoryValueString(FileName, SQLFormatter)
                VersionString = FixDatabaseUpgradeHistoryValueString(VersionString, SQLFormatter)
                strDatabaseArea = FixDatabaseUpgradeHistoryValueString(strDatabaseArea, SQLFormatter)
                strErrorText = FixDatabaseUpgradeHistoryValueString(strErrorText, SQLFormatter)

                Dim p_str_ParentScriptDatabaseUpgradeHistoryIDs As String = "NULL"
                ' Blank parent IDs and blank folder become the bare keyword NULL, otherwise a
                ' quoted literal; the folder also has single quotes doubled, e.g. O'Neil becomes
                ' 'O''Neil'.
                If Len(ParentScriptDatabaseUpgradeHistoryIDs) > 0 Then p_str_ParentScriptDatabaseUpgradeHistoryIDs = "'" & ParentScriptDatabaseUpgradeHistoryIDs & "'"

                Dim p_str_ParentFolder As String = "NULL"
                If Len(ParentFolder) > 0 Then p_str_ParentFolder = "'" & Strings.Replace(ParentFolder, "'", "''") & "'"

                ' The date uses the dialect's own date-time-with-milliseconds pattern so the
                ' server can parse it as a quoted literal.
                Dim p_str_createdisplay As String = CCCDateTimeLibrary.Now.ToString(SQLFormatter.DateAndTimeFormatWithMilliseconds)

                ' An INSERT ... SELECT of literals works on both servers. COALESCE('x', NULL)
                ' always returns the quoted text, so blank version, area or error text are stored
                ' as empty strings, not as NULL.
                ExecSQLCore("INSERT INTO _CCC_DatabaseUpgrade_History (DatabaseUpgradeHistoryID, FileName, " &
                           "Version, ScriptExecutedDate, " &
                           "DatabaseAreaLogicalName, ErrorText, ParentScriptDatabaseUpgradeHistoryIDs, ParentFolder) " & vbCrLf &
                           "SELECT '" & ID.ToString & "' AS DatabaseUpgradeHistoryID, " &
                           "'" & FileName & "' AS FileName, " &
                           "COALESCE('" & VersionString & "', NULL) AS Version, '" & p_str_createdisplay & "' AS ScriptExecutedDate, " &
                           "COALESCE('" & strDatabaseArea & "', NULL) AS DatabaseAreaLogicalName, " &
                           "COALESCE('" & strErrorText & "', NULL) AS ErrorText," & p_str_ParentScriptDatabaseUpgradeHistoryIDs & " AS ParentScriptDatabaseUpgradeHistoryIDs" &
                           ", " & p_str_ParentFolder & " AS ParentFolder;",
                            DBInfo, "", issues, False, False)


                ' Complete marks the suppressed scope as successful.
                cccTransScope.Complete()
            End Using

        End If
        ' The same GUID is returned whether the data-table save or the SQL insert wrote the row;
        ' SQL errors are reported only through issues.
        Return ID
    End Function
    ''' <summary>
    ''' Sanitises one value for the literal INSERT and rewrites the token TenantID as "Tenant ID",
    ''' so the stored text never contains that exact token; e.g. an error text mentioning column
    ''' TenantID is stored as mentioning "Tenant ID".
    ''' </summary>
    Private Shared Function FixDatabaseUpgradeHistoryValueString(str As String,
                                                                 SQLFormatter As CCCSQLLanguageFormatter) As String
        str = SQLFormatter.SanitiseSQLValueString(str, True)
        str = str.Replace("TenantID", "Tenant ID")
        Return str
    End Function

    ''' <summary>
    ''' Forwards the data table's TableName, so the cache key is based on that name.
    ''' </summary>
    Public Shared Function CanUseDataTable(DBInfo As CCCDatabaseConnectInfo,
                                           table As CCCDataTable,
                                           CacheResult As Boolean) As Boolean
        Return CanUseDataTableName(DBInfo, table.TableName, CacheResult)
    End Function
    ''' <summary>
    ''' Looks the table up in INFORMATION_SCHEMA.TABLES, limited on MySQL to the current database,
    ''' and treats exactly one row as existing. With CacheResult True a cached answer is reused;
    ''' with False the query always runs but its answer is still cached. A failed query records its
    ''' error in a local list and leaves the table empty, so False is cached. An exception thrown
    ''' here returns False without caching.
    ''' </summary>
    Public Shared Function CanUseDataTableName(DBInfo As CCCDatabaseConnectInfo,
                                               tableName As String,
                                               CacheResult As Boolean) As Boolean
        Try
            '[_CCC_DataSource_Column]
            tableName = CCCStringLibrary.EnsureStringIsNotEnclosed(tableName, "[", "]")
            If CacheResult = False OrElse CanUseDataTables.ContainsKey(tableName & "__" & DBInfo.PhysicalDatabaseName) = False Then
                Dim issues As CCCBrokenRulesList = New CCCBrokenRulesList

                Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

                Dim sql As String = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE "
                If IsMySQL Then
                    sql &= "TABLE_SCHEMA = database() AND "
                End If
                ' INFORMATION_SCHEMA is compared with the SQL name from CCCMetaData, while the
                ' cache key keeps the unbracketed name passed in.
                Dim sqlTable As String = CCCMetaData.GetTableSQLName(tableName)
                sql &= "TABLE_NAME = '" & sqlTable & "';"

                Dim DataTableName As DataTable = New DataTable()
                ExecSQLFillDataTableCore(sql, DBInfo, "", issues, DataTableName)
                CanUseDataTables(tableName & "__" & DBInfo.PhysicalDatabaseName) = (DataTableName.Rows.Count = 1)
            End If
            ' GetValueOrDefault turns a Nothing entry into False.
            Return CanUseDataTables(tableName & "__" & DBInfo.PhysicalDatabaseName).GetValueOrDefault()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the table exists and _CCC_DataSource holds a row for it with IsFixed=1. The
    ''' lookup runs once per table and database and first requires all three of _CCC_DataSource,
    ''' _CCC_DataSource_Column and _CCC_DataSource_Link; e.g. two of them present gives 2 rows and
    ''' caches False. A key missing from either cache at the return makes the indexer throw, and the
    ''' catch turns that into False.
    ''' </summary>
    Public Shared Function CanUseDataSource(DBInfo As CCCDatabaseConnectInfo,
                                           table As CCCDataTable) As Boolean
        Try
            '[_CCC_DataSource_Column]
            Dim tableName As String = table.TableName
            tableName = CCCStringLibrary.EnsureStringIsNotEnclosed(tableName, "[", "]")
            ' When the table itself does not exist, no data-source entry is written; the return
            ' then short-circuits on the table cache.
            If CanUseDataTable(DBInfo, table, True) AndAlso
                    CanUseDataSources.ContainsKey(tableName & "__" & DBInfo.PhysicalDatabaseName) = False Then
                Dim issues As CCCBrokenRulesList = New CCCBrokenRulesList

                Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

                Dim sql As String = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE "
                If IsMySQL Then
                    sql &= "TABLE_SCHEMA = database() AND "
                End If
                sql &= "TABLE_NAME IN ('_CCC_DataSource','_CCC_DataSource_Column','_CCC_DataSource_Link');"

                Dim DataTable As DataTable = New DataTable()
                ExecSQLFillDataTableCore(sql, DBInfo, "", issues, DataTable)
                ' The IN list names exactly three tables, so a count of 3 means every one was
                ' found.
                Dim blnCan3SourcesExist As Boolean = (DataTable.Rows.Count = 3)
                ' This entry uses the bare key without the database name, unlike the per-table
                ' entries.
                CanUseDataSources("_CCC_DataSource") = blnCan3SourcesExist
                'Check the DS
                If blnCan3SourcesExist Then
                    Dim sqlTable As String = CCCMetaData.GetTableSQLName(tableName)
                    Dim sqlQuery As String = "SELECT DataSourceName FROM _CCC_DataSource WHERE IsFixed=1 AND DataSourceName = '" & sqlTable & "';"

                    Dim DataTableName As DataTable = New DataTable()
                    ExecSQLFillDataTableCore(sqlQuery, DBInfo, "", issues, DataTableName)
                    CanUseDataSources(tableName & "__" & DBInfo.PhysicalDatabaseName) = (DataTableName.Rows.Count = 1)
                Else
                    CanUseDataSources(tableName & "__" & DBInfo.PhysicalDatabaseName) = False
                End If
            End If
            ' A cached Nothing passes the first test, since Nothing <> False is not False; only an
            ' explicit False stops the check there.
            Return (CanUseDataTables(tableName & "__" & DBInfo.PhysicalDatabaseName) <> False AndAlso
                    CanUseDataSources(tableName & "__" & DBInfo.PhysicalDatabaseName))
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sends one command holding two statements: the insert-if-missing from
    ''' GetEmptyVersionRecordInsert, then an UPDATE setting all four version parts and
    ''' DateInstalled. With a blank LogicalName the UPDATE has no WHERE clause and rewrites every
    ''' row. The command runs in a suppressed scope, so the version change is not tied to an ambient
    ''' transaction.
    ''' </summary>
    Public Shared Sub UpdateCurrentVersionRowFromVersionClass(DBInfo As CCCDatabaseConnectInfo,
                                          UserProps As CCCUserProps, v As CCCVersion)

        DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, UserProps)
        Dim cmdLib As DataAccess.FENSALIXDataCommandLibrary = GetCmdLib(DBInfo)
        ' The parameters are created with an empty command; CommandText is filled in below.
        Dim cmdParameters As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters("", DataAccess.CommandType.Text, VersionTableName, Nothing)
        Dim sqlScope As String = ""
        If Len(v.LogicalName) > 0 Then
            sqlScope = "WHERE LogicalName = '" & Strings.Replace(v.LogicalName, "'", "''") & "'"
        End If
        cmdParameters.CommandText = GetEmptyVersionRecordInsert(DBInfo, v.LogicalName)

        ' Fixed format with the four-digit year first and 24-hour time, passed as a quoted
        ' literal.
        Dim strDateFormatDate As String = CCCDateTimeLibrary.Now().ToString("yyyy/MM/dd HH:mm:ss")
        cmdParameters.CommandText &= ("UPDATE " & VersionTableName & " SET " &
                                           "MajorVersion=" & v.MajorVersion.ToString & ", " &
                                           "MinorVersion=" & v.MinorVersion.ToString & ", " &
                                           "Revision=" & v.Revision.ToString & "," &
                                           "Build=" & v.Build.ToString & " " & vbCrLf &
                                           ",DateInstalled='" & strDateFormatDate & "' " & vbCrLf &
                                    sqlScope)
        Using cccScope As CCCTransactionScope = New CCCTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)
            cmdLib.CommandExecute(cmdParameters)
            cccScope.Complete()
        End Using


    End Sub
    Public Shared Function GetEmptyVersionRecordInsert(DBInfo As CCCDatabaseConnectInfo,
                                                           LogicalName As String) As String
        Dim sqlScope As String = ""
        If Len(LogicalName) > 0 Then
            sqlScope = "WHERE LogicalName = '" & Strings.Replace(LogicalName, "'", "''") & "'"
        End If
        Return "INSERT INTO " & VersionTableName & " (LogicalName,MajorVersion,MinorVersion,Revision,Build) " & vbCrLf &
            "SELECT '" & Strings.Replace(LogicalName, "'", "''") & "' AS LogicalName,0,0,0,0" & vbCrLf &
            "WHERE NOT EXISTS (SELECT * FROM " & VersionTableName & " " & sqlScope & ");" & vbCrLf
    End Function

    ''' <summary>
    ''' Falls back to the default connection when DBInfo is Nothing, and returns Nothing only when
    ''' that is also Nothing. When no single row is found an empty CCCVersion is returned. Either
    ''' way LogicalName is set to the requested area, which later callers use to scope history
    ''' queries and version updates.
    ''' </summary>
    Public Shared Function GetDatabaseUpgradeVersion(DBInfo As CCCDatabaseConnectInfo,
                                                     DatabaseAreaLogicalName As String) As CCCVersion
        If DBInfo Is Nothing Then DBInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
        If DBInfo IsNot Nothing Then
            Dim v As CCCVersion = GetDatabaseUpgradeVersionCore(DBInfo, DatabaseAreaLogicalName)
            If v Is Nothing Then v = New CCCVersion
            v.LogicalName = DatabaseAreaLogicalName
            Return v
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Makes sure the version table exists, creating it when a fresh INFORMATION_SCHEMA check says
    ''' it is missing, then loads the area's row. A version is returned only for exactly one row, so
    ''' a blank area over a table with several rows gives Nothing.
    ''' </summary>
    Protected Shared Function GetDatabaseUpgradeVersionCore(DBInfo As CCCDatabaseConnectInfo,
                                                            Optional DatabaseAreaLogicalName As String = "") As CCCVersion

        Dim dtVersion As CCCDataTable = Nothing

        Try
            ' CacheResult False forces a new check, so a table dropped since an earlier call is
            ' created again.
            If CanUseDataTableName(DBInfo, VersionTableName, False) = False Then
                AddVersionTableToDatabase(DBInfo)
            End If
            dtVersion = GetDatabaseVersionCCCFrameworkCoreLoadRecord(DBInfo, DatabaseAreaLogicalName)
        Catch ex As Exception
            ' A missing table (SQL Server or MySQL wording) makes the table. Any other exception is
            ' rethrown.
            If ex.Message.IndexOf("Invalid object name", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                    ex.Message.IndexOf("doesn't exist", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ' This create and reload sit inside the catch block, so a second failure here
                ' reaches the caller.
                AddVersionTableToDatabase(DBInfo)
                dtVersion = GetDatabaseVersionCCCFrameworkCoreLoadRecord(DBInfo, DatabaseAreaLogicalName)
            Else
                Throw
            End If
        End Try

        Dim version As CCCVersion = Nothing
        If dtVersion IsNot Nothing AndAlso dtVersion.Rows.Count = 1 Then
            version = CCCVersionLibrary.GetVersionFromRow(dtVersion.Rows(0))
        End If
        Return version
    End Function


    Public Shared Function GetDatabaseVersionCCCFrameworkCoreLoadRecord(DBInfo As CCCDatabaseConnectInfo,
                                                                        Optional DatabaseAreaLogicalName As String = "") As CCCDataTable
        Dim dt As CCCDataTable = New CCCDataTable

        Dim cmdlib As DataAccess.FENSALIXDataCommandLibrary = GetCmdLib(DBInfo)

        Using tranScope As CCCTransactionScope = New CCCTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)
            Dim sql As String = "SELECT * FROM " & VersionTableName
            If CCCBlankLibrary.IsNotBlank(DatabaseAreaLogicalName) Then
                sql &= " WHERE LogicalName = '" & Strings.Replace(DatabaseAreaLogicalName, "'", "''") & "'"
            End If
            Dim cmdPara As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters(sql, DataAccess.CommandType.Text, Nothing, Nothing)
            cmdlib.CommandExecuteFillDataTable(cmdPara, dt, DBInfo, DBInfo)
            ' The insert is attempted only for a named area; a blank area with an empty table
            ' returns no rows.
            If CCCBlankLibrary.IsNotBlank(DatabaseAreaLogicalName) AndAlso dt.Rows.Count = 0 Then
                Dim cmd As String = GetEmptyVersionRecordInsert(DBInfo, DatabaseAreaLogicalName)
                Dim cmdPara2 As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters(cmd, DataAccess.CommandType.Text, Nothing, Nothing)
                cmdlib.CommandExecute(cmdPara2)
                cmdlib.CommandExecuteFillDataTable(cmdPara, dt, DBInfo, DBInfo)
            End If
            tranScope.Complete()
        End Using


        Return dt
    End Function
    ''' <summary>
    ''' Creates the version table for the provider. The MySQL form keys on LogicalName plus
    ''' TenantID; the SQL Server form has no TenantID column. Each TenantID mention sits on its own
    ''' line, and the script is given to RemoveTenantIDLines when multi-tenancy is off. No existence
    ''' check is made here, so callers decide when to call it.
    ''' </summary>
    Public Shared Sub AddVersionTableToDatabase(DBInfo As CCCDatabaseConnectInfo)
        Dim sql As String
        If DBInfo.GetProviderType = CCCDatabaseConnectInfo.ProviderType.MySQL Then
            sql = "
CREATE TABLE `" & VersionTableName & "` (
  `LogicalName` varchar(50) NOT NULL,
  `MajorVersion` smallint(6) DEFAULT NULL,
  `MinorVersion` smallint(6) DEFAULT NULL,
  `Revision` smallint(6) DEFAULT NULL,
  `Build` smallint(6) DEFAULT NULL,
  `DateInstalled` datetime DEFAULT NULL,
  `TenantID` int(11) NOT NULL DEFAULT '0',
  PRIMARY KEY (`LogicalName`
              ,`TenantID`
              )
) "
        Else
            sql = "CREATE TABLE [dbo].[" & VersionTableName & "](
	[LogicalName] [varchar](50) NOT NULL,
	[MajorVersion] [smallint] NULL,
	[MinorVersion] [smallint] NULL,
	[Revision] [smallint] NULL,
	[Build] [smallint] NULL,
	[DateInstalled] [datetime] NULL,
 CONSTRAINT [PK_" & VersionTableName & "] PRIMARY KEY CLUSTERED 
(
	[LogicalName] ASC
) ON [PRIMARY]
) ON [PRIMARY]
;
"
        End If
        If CCCFeatures.UseMultiTenantID = False Then
            sql = CCCDatabaseSciptLibrary.RemoveTenantIDLines(sql)
        End If

        ' Suppress keeps the CREATE TABLE out of any ambient transaction.
        Using scope As CCCTransactionScope = New CCCTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)
            Dim cmdLib As DataAccess.FENSALIXDataCommandLibrary = GetCmdLib(DBInfo)
            Dim cmdPara As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters(sql, DataAccess.CommandType.Text, Nothing, Nothing)
            cmdLib.CommandExecute(cmdPara)
            scope.Complete()
        End Using

    End Sub

    ''' <summary>
    ''' Returns a new command library bound to DBInfo on every call; nothing is shared between
    ''' calls.
    ''' </summary>
    Protected Shared Function GetCmdLib(DBInfo As CCCDatabaseConnectInfo) As CCCDataCommandLibrary
        Dim cmdLib As DataAccess.FENSALIXDataCommandLibrary = CCCObjectFactory.CreateObject(Of CCCDataCommandLibrary)
        cmdLib.SetDBInfo(DBInfo)
        Return cmdLib
    End Function

#End Region
#Region " Get ALL SQL Statements in a folder and execute "

    ''' <summary>
    ''' Derives a version from a script path. Major and minor come from the parent folder name, e.g.
    ''' "2.0" gives 2 and 0, but only when a Version is passed and that name has a dot. The text of
    ''' the file name before its first space is split at its first dot, e.g. "024.3 Fix.sql" gives
    ''' "024" and "3". These two are handed to the constructor after major and minor. Files directly
    ''' in SP, UDF or V folders get all zeros, and only the immediate parent folder is read.
    ''' </summary>
    Public Shared Function GetVersionFromFile(ByVal file As String, ByVal Folder As String, Optional Version As CCCVersion = Nothing, Optional FolderForUPDATE_OBJECTS As String = Nothing, Optional FolderForUPDATE_DATA As String = Nothing) As CCCVersion
        Folder = CCCFilePathLibrary.EnsureFolderSlashCorrect(Folder, True)
        FolderForUPDATE_OBJECTS = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_OBJECTS, True)
        FolderForUPDATE_DATA = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_DATA, True)

        'FileFolder : 2.0
        'MainFileName : 1.0.0.0 or 1.0.0.0_018 or 1.0.0.0_123 ScriptName or 1.0.0.0 ScriptName 

        Dim FileFolder As String = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(file))
        Dim MajorVersion As Integer = 0
        Dim MinorVersion As Integer = 0
        Dim Revision As Nullable(Of Integer)
        Dim Build As Nullable(Of Integer)

        If Version IsNot Nothing AndAlso FileFolder.Contains(".") Then
            ' Index 1 exists because the Contains check guarantees a dot; extra parts such as
            ' "2.0.1" are ignored.
            MajorVersion = CCCDataTypeConverter.TryConvert(Of Integer)(FileFolder.Split("."c)(0))
            MinorVersion = CCCDataTypeConverter.TryConvert(Of Integer)(FileFolder.Split("."c)(1))
        End If

        Dim FileName As String = System.IO.Path.GetFileName(file)
        Dim MainFileName As String = ""
        ' Only text before the first space counts, e.g. "024 Job History Changes.sql" gives "024";
        ' a name without a space leaves both parts empty.
        If FileName.Contains(" ") Then
            MainFileName = FileName.Substring(0, FileName.IndexOf(" "))
        End If
        Dim BuildAsStr As String = ""
        If MainFileName.Contains(".") Then
            BuildAsStr = MainFileName.Substring(MainFileName.IndexOf(".") + 1)
            MainFileName = MainFileName.Substring(0, MainFileName.IndexOf("."))
        End If

        If Revision Is Nothing Then
            Revision = 0
        End If

        ' Object folders keep Build unset, and their names have no dot, so their files come out as
        ' 0.0.0.0.
        If IsMainFolderJustForObjects(FileFolder) Then
            Version = Nothing
            FolderForUPDATE_OBJECTS = Nothing
        Else
            Build = CCCDataTypeConverter.TryConvert(Of Integer?)(MainFileName)
            Revision = CCCDataTypeConverter.TryConvert(Of Integer?)(BuildAsStr)
            If CCCBlankLibrary.IsBlank(FolderForUPDATE_OBJECTS) Then
                FolderForUPDATE_OBJECTS = Folder.Replace("Upgrade", "DBObjects")
            End If
        End If

        Return New CCCVersion(MajorVersion, MinorVersion, Build.GetValueOrDefault(), Revision.GetValueOrDefault())
    End Function

    ''' <summary>
    ''' Executes the folder's scripts immediately. OtherFiles is passed as Nothing, so referenced
    ''' object and data files are collected internally and run at the end of GenerateSQLFromFiles.
    ''' </summary>
    Public Shared Sub ExecSQLFromFiles(ByVal Folder As String,
                                       ByVal DBInfo As CCCDatabaseConnectInfo,
                                       UserProps As CCCUserProps,
                                       ByVal issues As CCCBrokenRulesList,
                                       Optional ByVal FileSearchPath As String = "",
                                       Optional ByVal PerformSplits As Boolean = True,
                                       Optional Version As CCCVersion = Nothing,
                                       Optional FolderForUPDATE_OBJECTS As String = Nothing,
                                       Optional FolderForUPDATE_DATA As String = Nothing,
                                       Optional AdditionalFileFilter As String = Nothing)
        GenerateSQLFromFiles(Folder, Nothing,
                             DBInfo,
                             UserProps, issues, True,
                             FileSearchPath, PerformSplits,
                             Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA,
                             AdditionalFileFilter)
    End Sub

    ''' <summary>
    ''' Central walk over a folder's scripts, returning every generated statement and, when
    ''' ExecuteNow is True, executing them as it goes. Files are listed recursively, sorted and
    ''' checked for repeated three-character prefixes per subfolder. Each is then run or skipped by
    ''' comparing its file-derived version with Version. Version is the caller's object and is
    ''' overwritten each time a newer file runs, so later comparisons and the caller see the last
    ''' run version. Files named by UPDATE_ tags are gathered in OtherFiles and run here only when
    ''' the caller passed Nothing.
    ''' </summary>
    Public Shared Function GenerateSQLFromFiles(ByVal Folder As String,
                                       OtherFiles As List(Of FileScript),
                                       ByVal DBInfo As CCCDatabaseConnectInfo,
                                       UserProps As CCCUserProps,
                                       ByVal issues As CCCBrokenRulesList,
                                       ExecuteNow As Boolean,
                                       Optional ByVal FileSearchPath As String = "",
                                       Optional ByVal PerformSplits As Boolean = True,
                                       Optional Version As CCCVersion = Nothing,
                                       Optional FolderForUPDATE_OBJECTS As String = Nothing,
                                       Optional FolderForUPDATE_DATA As String = Nothing,
                                       Optional AdditionalFileFilters As String = Nothing) As List(Of String)
        Folder = CCCFilePathLibrary.EnsureFolderSlashCorrect(Folder, True)

        'Fix any json folders that need microservice in the path.
        'replace Folder containing json
        FolderForUPDATE_OBJECTS = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_OBJECTS, True)
        FolderForUPDATE_DATA = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_DATA, True)
        ' A data folder whose path contains a MicroService segment loses its trailing slash and
        ' then a trailing MicroService part, e.g. "...\Data\MicroService\" becomes "...\Data".
        If Len(FolderForUPDATE_DATA) > 0 AndAlso
                FolderForUPDATE_DATA.IndexOf(CCCFilePathLibrary.GetFolderSlash() & "MicroService") > 0 Then
            FolderForUPDATE_DATA = CCCStringLibrary.EnsureStringIsNotEnclosed(FolderForUPDATE_DATA, "", CCCFilePathLibrary.GetFolderSlash())
            FolderForUPDATE_DATA = CCCStringLibrary.EnsureStringIsNotEnclosed(FolderForUPDATE_DATA, "", CCCFilePathLibrary.GetFolderSlash() & "MicroService")
        End If

        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)
        ' Files are searched as *.sql even for MySQL unless the caller passes another pattern;
        ' .mysql siblings are swapped in later by GenerateSQLFromFile.
        If Len(FileSearchPath) = 0 Then FileSearchPath = "*.sql"

        Dim files As List(Of String) = GetFiles(Folder, FileSearchPath)

        ' Throws before anything runs if any subfolder holds two scripts sharing the same first
        ' three characters.
        CheckUniqueFileNameVersions(files, Folder, FileSearchPath, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA)

        ' RunOtherFiles marks that this call owns the list and must run the referenced files
        ' itself.
        Dim RunOtherFiles As Boolean = False
        If OtherFiles Is Nothing Then
            OtherFiles = New List(Of FileScript)
            RunOtherFiles = True
        End If

        Dim resultList As New List(Of String)
        For Each File As String In files

            ' The folder name and file name are taken again here for the filters and name tests
            ' below.
            Dim VersionFromFile As CCCVersion = GetVersionFromFile(File, Folder, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA)
            Dim FileFolderName As String = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(File))
            Dim FileName As String = System.IO.Path.GetFileName(File)


            ' AdditionalFileFilters here is a comma-separated list of patterns to skip, e.g.
            ' "*.data.sql,*Test*" skips any file name matching either. GetFiles uses its own
            ' filter the other way round, to keep matches.
            Dim SkipThisFile As Boolean = False
            If Len(AdditionalFileFilters) > 0 Then
                Dim filters() As String = AdditionalFileFilters.Split(","c)
                For Each additionalFilter As String In filters
                    If CCCStringLibraryAdditional.IsLike(FileName, additionalFilter) Then
                        SkipThisFile = True
                        Exit For
                    End If
                Next
            End If
            If SkipThisFile = False Then
                If Version Is Nothing Then
                    'Add all files if there is no version 
                    'This happens when Version is not in Database, i.e Row removed or new section in database, i.e Data with no matching Object
                    resultList.AddRange(GenerateSQLFromFile(OtherFiles, File, False, DBInfo, issues, PerformSplits, ExecuteNow, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps))
                ElseIf VersionFromFile Is Nothing Then
                    resultList.AddRange(GenerateSQLFromFile(OtherFiles, File, False, DBInfo, issues, PerformSplits, ExecuteNow, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps))
                ElseIf FileName.IndexOf("999 Script Update Version Number.", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
                    VersionFromFile.Revision = 999 Then

                    ' The version-number script runs only when its file version is above Version.
                    ' The stored version is then read back. If the database is now beyond the
                    ' file's version, that value is adopted; otherwise Version takes the file's
                    ' parts and, when executing, the version row is written.
                    If VersionFromFile > Version Then
                        resultList.AddRange(GenerateSQLFromFile(OtherFiles, File, False, DBInfo, issues, PerformSplits, ExecuteNow, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps))

                        ' Reads the version again in case the script just executed changed the
                        ' row; with ExecuteNow False this is the version stored before the run.
                        Dim NewVersion As CCCVersion = GetDatabaseUpgradeVersion(DBInfo, Version.LogicalName)

                        ' Adopting NewVersion rebinds the local Version, so later in-place updates
                        ' no longer reach the object the caller passed in.
                        If NewVersion > VersionFromFile Then
                            'Not got all the upgrade files defined yet (Dev version numbers)
                            Version = NewVersion
                        Else
                            '  We bumping the core version, so starts with a clean app, and then bump the version number
                            Version.MajorVersion = VersionFromFile.MajorVersion
                            Version.MinorVersion = VersionFromFile.MinorVersion
                            Version.Revision = VersionFromFile.Revision
                            Version.Build = VersionFromFile.Build
                            'Need to Increment Version Number in VersionTable
                            If ExecuteNow Then
                                ' The row is written only when executing, so a generate-only pass
                                ' leaves the database untouched.
                                UpdateCurrentVersionRowFromVersionClass(DBInfo, UserProps, Version)
                            End If
                        End If
                    End If
                ElseIf FileName.IndexOf("Update Version Number", StringComparison.OrdinalIgnoreCase) < 0 AndAlso
                        VersionFromFile.Revision <> 999 Then
                    ' A regular script runs when its version is above Version.
                    ' GenerateSQLFromFilesSub then copies its version into Version, so a later
                    ' file with an equal or lower version is skipped. Files named with "Update
                    ' Version Number", or with revision 999, that did not match the branch above
                    ' are not run at all.
                    If VersionFromFile > Version Then
                        resultList.AddRange(GenerateSQLFromFilesSub(File, OtherFiles, DBInfo, UserProps, issues, ExecuteNow, PerformSplits, VersionFromFile, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA))
                    ElseIf ReRunUpgradeFilesUsingBuildNumber AndAlso VersionFromFile.Build > 0 Then
                        'Where files have a version number, i.e. 3.32.7.5, but have already been run
                        '  in the latest build, run the version collection for all builds above there current build...
                        'This way, if a change is made on 1.2.3.3 and is also moved to 1.3, it will run the 1.3 as well
                        Dim cmdLib As CCCDataCommandLibrary = GetCmdLib(DBInfo)
                        ' Builds a LIKE pattern from the file's first three parts, e.g. 3.32.7
                        ' gives "3.32.7.%", and reads top-level history rows of this area (no
                        ' parent IDs) that match it. The file counts as already run when any such
                        ' row's Build is at least the file's Build. For example, rows with Builds
                        ' 3 and 4 against a file with Build 5 match nothing, so the file runs
                        ' again.
                        Dim TagName As String = VersionFromFile.MajorVersion.ToString & "." & VersionFromFile.MinorVersion.ToString & "." & VersionFromFile.Revision.ToString & ".%"
                        Dim DatabaseAreaLogicalName As String = Version.LogicalName
                        Dim p As CCCDataCommandParameters = New CCCDataCommandParameters("SELECT * FROM _CCC_DatabaseUpgrade_History WHERE " &
                                                                                                 "Version LIKE '" & TagName & "' AND " &
                                                                                                 "DatabaseAreaLogicalName = '" & Strings.Replace(DatabaseAreaLogicalName, "'", "''") & "' AND " &
                                                                                                 "ParentScriptDatabaseUpgradeHistoryIDs IS NULL;",
                                                                                         DataAccess.CommandType.Text, "_CCC_DatabaseUpgradeHistory", UserProps)
                        Dim dt As DataTable = cmdLib.CommandExecuteDataTable(p)
                        Dim FoundVersion As Boolean = False
                        For Each row As DataRow In dt.Select()
                            'Row : DatabaseUpgradeHistoryID,FileName,Version,ScriptExecutedDate,DatabaseAreaLogicalName,ErrorText,ParentScriptDatabaseUpgradeHistoryID
                            Dim VersionString As String = row("Version").ToString()
                            If Len(VersionString) > 0 Then
                                ' Each stored Version text is parsed back into a CCCVersion; rows
                                ' with blank Version text are ignored.
                                Dim VersionObject As CCCVersion = New CCCVersion(VersionString)
                                If VersionFromFile.Build > 0 AndAlso VersionFromFile.Build <= VersionObject.Build Then
                                    FoundVersion = True
                                End If
                            End If
                        Next
                        ' When the file runs here it also overwrites Version with its own parts,
                        ' like the newer-file branch.
                        If FoundVersion = False Then
                            resultList.AddRange(GenerateSQLFromFilesSub(File, OtherFiles, DBInfo, UserProps, issues, ExecuteNow, PerformSplits, VersionFromFile, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA))
                        End If

                    End If
                End If
            End If

        Next

        'Check whether this file is also in the Other files, and thus already run with another file
        Dim FileScriptReferences As List(Of FileScript) = FileScript.GetFileScriptReferences(OtherFiles)
        If RunOtherFiles Then
            ' Referenced files run after every main file, using Version as it stands at the end of
            ' the loop.
            GenerateSQLFromFilesRunOtherFiles(FileScriptReferences, resultList, DBInfo, UserProps, issues, ExecuteNow, PerformSplits, Version)
        End If
        Return resultList
    End Function
    ''' <summary>
    ''' Scans each direct subfolder of Folder, and through GetFiles everything below it, grouping
    ''' script names by their first three characters; e.g. "024 A.sql" and "024 B.sql" share the key
    ''' "024". Every file in any group larger than one is listed in a single exception. Files lying
    ''' directly in Folder are not checked.
    ''' </summary>
    Public Shared Sub CheckUniqueFileNameVersions(Files As List(Of String),
                                                  Folder As String,
                                                  Optional ByVal FileSearchPath As String = "",
                                                  Optional Version As CCCVersion = Nothing,
                                                  Optional FolderForUPDATE_OBJECTS As String = Nothing,
                                                  Optional FolderForUPDATE_DATA As String = Nothing)

        Dim MixedUpdateVersionNumbers As List(Of String) = New List(Of String)

        Dim Folders() As String = System.IO.Directory.GetDirectories(Folder)
        For intFolder As Integer = 0 To Folders.Length - 1
            Dim subFolder As String = Folders(intFolder)
            Dim vs As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
            Files = GetFiles(subFolder, FileSearchPath)
            For Each File As String In Files
                ' The first three characters are the leading number of names such as "024
                ' Fix.sql". Grouping is per subfolder, so the same prefix in two version folders
                ' is allowed.
                Dim VersionNumber As String = System.IO.Path.GetFileName(File).Substring(0, 3)
                If vs.ContainsKey(VersionNumber) Then
                    Dim ExistingList As List(Of String) = vs(VersionNumber)
                    ExistingList.Add(File)
                    vs(VersionNumber) = ExistingList
                Else
                    Dim ExistingList As List(Of String) = New List(Of String)
                    ExistingList.Add(File)
                    vs.Add(VersionNumber, ExistingList)
                End If
            Next

            For Each kvp As KeyValuePair(Of String, List(Of String)) In vs
                If kvp.Value.Count > 1 Then
                    MixedUpdateVersionNumbers.AddRange(kvp.Value)
                End If
            Next
        Next

        If MixedUpdateVersionNumbers.Count > 0 Then
            Throw New CCCTechnicalException("Duplicate files found : " & String.Join(vbCrLf, MixedUpdateVersionNumbers))
        End If
    End Sub
    ''' <summary>
    ''' Runs each referenced file once, with its own issues list so its history row records only its
    ''' own errors. When executing, the row stores the referencing scripts' IDs and the file's
    ''' immediate parent folder, and the errors are then appended to issues. OtherFiles is Nothing
    ''' for these runs, so tags inside a referenced file queue no further files.
    ''' </summary>
    Public Shared Sub GenerateSQLFromFilesRunOtherFiles(OtherFilesToRun As List(Of FileScript),
                                       SQLScripts As List(Of String),
                                       DBInfo As CCCDatabaseConnectInfo,
                                       UserProps As CCCUserProps,
                                       issues As CCCBrokenRulesList,
                                       ExecuteNow As Boolean,
                                       Optional PerformSplits As Boolean = True,
                                       Optional Version As CCCVersion = Nothing)

        For Each otherfile As FileScript In OtherFilesToRun
            Dim issuesFile As CCCBrokenRulesList = New CCCBrokenRulesList
            SQLScripts.AddRange(GenerateSQLFromFile(Nothing, otherfile.FileName, False,
                                                         DBInfo, issuesFile, PerformSplits, ExecuteNow, Version, Nothing, Nothing, UserProps))
            If ExecuteNow Then
                Dim ParentScriptDatabaseUpgradeHistoryIDs As String = CCCDataTypeConverter.Convert(Of String)(otherfile.ParentScriptDatabaseUpgradeHistoryIDs)
                ' The "''" fallback applies only to a blank file name; otherwise just the name
                ' part of the path is logged.
                Dim strFileName As String = "''"
                If Len(otherfile.FileName) > 0 Then strFileName = System.IO.Path.GetFileName(otherfile.FileName)
                Dim ParentFolder As String = CCCFilePathLibrary.GetImediateParentFolder(otherfile.FileName)
                AddDatabaseUpgradeHistory(DBInfo, strFileName, issuesFile, Version, UserProps, ParentScriptDatabaseUpgradeHistoryIDs, ParentFolder)
            End If
            issues.AppendRules(issuesFile)
        Next


    End Sub
    ''' <summary>
    ''' Runs one newer script. Version takes the file's four parts first, so both the history row
    ''' and the version row record this file's version. A single-entry list for the file collects
    ''' the files its tags reference and is appended to OtherFiles after generation. When executing,
    ''' the history ID is stored on that entry so the referenced files later get it as a parent ID,
    ''' and the version row is advanced.
    ''' </summary>
    Public Shared Function GenerateSQLFromFilesSub(File As String,
                                       OtherFiles As List(Of FileScript),
                                       ByVal DBInfo As CCCDatabaseConnectInfo,
                                       UserProps As CCCUserProps,
                                       ByVal issues As CCCBrokenRulesList,
                                       ExecuteNow As Boolean,
                                       PerformSplits As Boolean,
                                       VersionFromFile As CCCVersion,
                                       Version As CCCVersion,
                                       Optional FolderForUPDATE_OBJECTS As String = Nothing,
                                       Optional FolderForUPDATE_DATA As String = Nothing) As List(Of String)
        Dim FileName As String = System.IO.Path.GetFileName(File)
        Version.MajorVersion = VersionFromFile.MajorVersion
        Version.MinorVersion = VersionFromFile.MinorVersion
        Version.Revision = VersionFromFile.Revision
        Version.Build = VersionFromFile.Build

        'Create an entry in the OtherFiles List for the OtherFiles
        Dim OtherFilesLocal As List(Of FileScript) = New List(Of FileScript)
        ' The entry is created before generation so GenerateSQLAddOtherFiles finds it by FileName
        ' and adds references to it, instead of making another entry.
        OtherFilesLocal.Add(New FileScript(File))

        Dim issuesInternal As CCCBrokenRulesList = New CCCBrokenRulesList

        Dim resultList As List(Of String) = GenerateSQLFromFile(OtherFilesLocal, File, False,
                                                                DBInfo, issuesInternal,
                                                                PerformSplits,
                                                                ExecuteNow, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps)
        OtherFiles.AddRange(OtherFilesLocal)
        If ExecuteNow Then
            Dim ParentFolder As String = CCCFilePathLibrary.GetImediateParentFolder(File)
            Dim DatabaseUpgradeHistoryID As Guid? = AddDatabaseUpgradeHistory(DBInfo, FileName, issuesInternal, Version, UserProps, Nothing, ParentFolder)

            ' Index 0 is the entry created above; the inversion step reads this ID as the parent
            ' for every file the script referenced.
            OtherFilesLocal(0).DatabaseUpgradeHistoryID = DatabaseUpgradeHistoryID
            UpdateCurrentVersionRowFromVersionClass(DBInfo, UserProps, Version)
        End If
        issues.AppendRules(issuesInternal)
        Return resultList

    End Function
    ''' <summary>
    ''' An explicit setting wins; otherwise rerunning by build number is on only inside unit tests
    ''' that CCCEnvironmentLibrary does not report as running on GitHub.
    ''' </summary>
    Public Shared Property ReRunUpgradeFilesUsingBuildNumber() As Boolean
        Get
            If m_ReRunUpgradeFilesUsingBuildNumber IsNot Nothing Then
                Return m_ReRunUpgradeFilesUsingBuildNumber.Value
            Else
                'If we are running unit test and NOT on github 
                If CCCEnvironmentLibrary.IsRunningInUnitTests AndAlso
                        CCCEnvironmentLibrary.IsRunningInGitHub = False Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            m_ReRunUpgradeFilesUsingBuildNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Lists files under Folder and all its subfolders, sorted, or returns an empty list when the
    ''' folder does not exist. For "*.sql" and "*.mysql" it lists everything and keeps names ending
    ''' in the extension or the extension plus ".lnk", so shortcuts are kept and longer extensions
    ''' dropped. If nothing matches, the pattern is retried wrapped in wildcards, e.g. "Contact"
    ''' becomes "*Contact*". AdditionalFileFilter then keeps only paths matching it with or without
    ''' ".lnk".
    ''' </summary>
    Public Shared Function GetFiles(ByVal Folder As String,
                                    Optional ByVal FileSearchPath As String = "",
                                    Optional ByVal AdditionalFileFilter As String = "",
                                    Optional AllowThereToBeNoFilesReturned As Boolean = False) As List(Of String)
        ' Line breaks and surrounding spaces are removed from all three inputs, so a pattern taken
        ' from a tag line carries no trailing newline.
        Folder = CCCBlankLibrary.NoNull(Folder, "").Trim.Replace(vbCrLf, "")
        FileSearchPath = CCCBlankLibrary.NoNull(FileSearchPath, "").Trim.Replace(vbCrLf, "")
        AdditionalFileFilter = CCCBlankLibrary.NoNull(AdditionalFileFilter, "").Trim.Replace(vbCrLf, "")
        If Len(FileSearchPath) = 0 Then
            FileSearchPath = "*.sql"
        End If
        Dim OnWindows As Boolean = CCCEnvironmentLibrary.GetPlatformIsWindows

        Dim files() As String = {}
        Dim returnFiles As List(Of String) = New List(Of String)
        If IO.Directory.Exists(Folder) Then
            Dim FileFilter As String = FileSearchPath
            If FileSearchPath = "*.sql" Then
                FileFilter = "*.*"
            ElseIf FileSearchPath = "*.mysql" Then
                FileFilter = "*.*"
            End If
            files = System.IO.Directory.GetFiles(Folder, FileFilter, System.IO.SearchOption.AllDirectories)
            If FileSearchPath = "*.sql" Then
                files = files.Where(Function(str) str.EndsWith(".sql", StringComparison.OrdinalIgnoreCase) OrElse
                                    str.EndsWith(".sql.lnk", StringComparison.OrdinalIgnoreCase)).ToArray()
            ElseIf FileSearchPath = "*.mysql" Then
                files = files.Where(Function(str) str.EndsWith(".mysql", StringComparison.OrdinalIgnoreCase) OrElse
                                    str.EndsWith(".mysql.lnk", StringComparison.OrdinalIgnoreCase)).ToArray()
            End If
            ' The wildcard retry uses FileSearchPath, not the "*.*" filter, so a specific name
            ' such as "Contact" gets another chance with looser matching.
            If files.Length = 0 Then
                'Add the last file if nothing is present.
                FileFilter = FileSearchPath
                FileFilter = CCCStringLibrary.EnsureStringIsEnclosed(FileFilter, "*", "")
                FileFilter = CCCStringLibrary.EnsureStringIsEnclosed(FileFilter, "", "*")

                files = System.IO.Directory.GetFiles(Folder, FileFilter, System.IO.SearchOption.AllDirectories)
            End If

            ' In a development environment an empty result throws unless the caller allows it or
            ' the pattern is "*"; elsewhere an empty list is returned.
            If AllowThereToBeNoFilesReturned = False Then
                'If we are expecting files, check any are returned 
                If files.Length = 0 AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment AndAlso FileSearchPath <> "*" Then Throw New CCCTechnicalException("Wasn't able to find any files matching these tags... Folder:" & Folder & " FileSearchPath:" & FileSearchPath & " AdditionalFileFilter:" & AdditionalFileFilter)
            End If

            ' The sort sets the run order, so numeric prefixes need the same width; e.g. "024"
            ' sorts before "100", but "24" would sort after "100".
            Array.Sort(files)
            If Len(AdditionalFileFilter) > 0 Then
                returnFiles = New List(Of String)
                For Each file As String In files
                    ' Each path is tested as is and with ".lnk" removed, so a filter such as
                    ' "*.data.sql" also keeps "X.data.sql.lnk".
                    If CCCStringLibraryAdditional.IsLike(file, AdditionalFileFilter) OrElse
                        CCCStringLibraryAdditional.IsLike(file.Replace(".lnk", ""), AdditionalFileFilter) Then
                        returnFiles.Add(file)
                    End If
                Next
            Else
                returnFiles = New List(Of String)(files)
            End If
        End If
        Return returnFiles
    End Function

    ''' <summary>
    ''' Exact, case-sensitive comparison of a folder name with SP, UDF and V; GetVersionFromFile
    ''' gives files in these folders a zero version.
    ''' </summary>
    Public Shared Function IsMainFolderJustForObjects(MainFolderName As String) As Boolean
        If MainFolderName = "SP" OrElse
            MainFolderName = "UDF" OrElse
            MainFolderName = "V" Then
            Return True
        Else
            Return False
        End If
    End Function

#Region " Execute SQL Scripts (in order) "

    Public Shared Sub ExecSQLFromFile(ByVal FilePath As String, ByVal JustDoBasicChanges As Boolean, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal issues As CCCBrokenRulesList, ByVal PerformSplits As Boolean, Optional Version As CCCVersion = Nothing, Optional FolderForUPDATE_OBJECTS As String = Nothing, Optional FolderForUPDATE_DATA As String = Nothing, Optional UserProps As CCCUserProps = Nothing)
        Dim resultList As List(Of String) = GenerateSQLFromFile(Nothing, FilePath, JustDoBasicChanges, DBInfo, issues, PerformSplits, True, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps)
        'linked to D, DS and D_JSON tags
        For Each str As String In resultList
            ExecSQLCore(str, DBInfo, FilePath, issues, PerformSplits, False)
        Next
    End Sub
    ''' <summary>
    ''' Turns one file into SQL statements, executing them when ExecuteNow is True. On MySQL a
    ''' .mysql sibling replaces the .sql path when one exists. Data-source XML, data SQL and data
    ''' JSON are handled as finished content; JSON rows are bulk-written directly and yield no SQL.
    ''' Ordinary scripts get a SCRIPT_START header and full processing in GenerateSQL, including
    ''' tags, dialect conversion and the versioned folders.
    ''' </summary>
    Public Shared Function GenerateSQLFromFile(OtherFiles As List(Of FileScript), ByVal FilePath As String, ByVal JustDoBasicChanges As Boolean, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal issues As CCCBrokenRulesList, ByVal PerformSplits As Boolean, ExecuteNow As Boolean, Optional Version As CCCVersion = Nothing, Optional FolderForUPDATE_OBJECTS As String = Nothing, Optional FolderForUPDATE_DATA As String = Nothing, Optional UserProps As CCCUserProps = Nothing) As List(Of String)
        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

        Dim VersionFileName As String = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(FilePath))

        ' Replace changes every ".sql" in the path, e.g. "X.sql.lnk" becomes "X.mysql.lnk", and
        ' that path is used only if the exact file exists.
        If IsMySQL AndAlso System.IO.File.Exists(FilePath.Replace(".sql", ".mysql")) Then
            FilePath = FilePath.Replace(".sql", ".mysql")
        End If
        Dim FileName As String = System.IO.Path.GetFileName(FilePath)
        Dim sql As String = ""

        'Check for xml file contents (D and DS tags)
        Dim xmlFileContents As Boolean = False
        If FilePath.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
            ' Other .xml files leave sql empty but are still marked as finished content, so they
            ' yield only the header entry.
            If FilePath.EndsWith(".cccdt.xml", StringComparison.OrdinalIgnoreCase) Then
                'This should create DS
                Dim ds As CCCDataSourceDataSetEditable = New CCCDataSourceDataSetEditable
                ' Upgrade properties are tenant 0 with the caller's suffix when multi-tenancy is
                ' on, otherwise Nothing.
                ds.UserProps = GetUserPropsForUpgrade(UserProps)
                Using st As System.IO.FileStream = New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                    CCCMetaDataLibrary.DataSourceReadXML(ds, st)
                End Using
                'Replace 'TenantID' with 'TenantKeepMeID' and 'AddTenantKeepMeID' back to 'AddTenantID'
                For Each row As CCC_DataSourceRow In ds.DataSource.Select()
                    If Len(row.SQLText) > 0 AndAlso row.SQLText.IndexOf("TenantID") > 0 Then
                        row.SQLText = row.SQLText.Replace("TenantID", "TenantKeepMeID")
                        row.SQLText = row.SQLText.Replace("AddTenantKeepMeID", "AddTenantID")
                    End If
                    If Len(row.SQLTextMySQL) > 0 AndAlso row.SQLTextMySQL.IndexOf("TenantID") > 0 Then
                        row.SQLTextMySQL = row.SQLTextMySQL.Replace("TenantID", "TenantKeepMeID")
                        row.SQLTextMySQL = row.SQLTextMySQL.Replace("AddTenantKeepMeID", "AddTenantID")
                    End If
                Next
                For Each row As CCC_DataSource_ColumnRow In ds.Columns.Select()
                    If Len(row.ColumnExpressionText) > 0 AndAlso row.ColumnExpressionText.IndexOf("TenantID") > 0 Then
                        row.ColumnExpressionText = row.ColumnExpressionText.Replace("TenantID", "TenantKeepMeID")
                        row.ColumnExpressionText = row.ColumnExpressionText.Replace("AddTenantKeepMeID", "AddTenantID")
                    End If
                    If Len(row.ColumnExpressionTextMySQL) > 0 AndAlso row.ColumnExpressionTextMySQL.IndexOf("TenantID") > 0 Then
                        row.ColumnExpressionTextMySQL = row.ColumnExpressionTextMySQL.Replace("TenantID", "TenantKeepMeID")
                        row.ColumnExpressionTextMySQL = row.ColumnExpressionTextMySQL.Replace("AddTenantKeepMeID", "AddTenantID")
                    End If
                Next
                Dim sqlLanguageWriter As CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of CCCSQLLanguageWriter)
                sqlLanguageWriter.SetDBInfo(DBInfo)
                sqlLanguageWriter.UserProps = GetUserPropsForUpgrade(UserProps)
                'Creates D and DS of the table
                sql = CCCDataTableGenerator.GenerateDataTableMetaDataSQLFromDataSource(sqlLanguageWriter, ds)
            End If
            xmlFileContents = True
        ElseIf FilePath.EndsWith(".data.sql", StringComparison.OrdinalIgnoreCase) OrElse
                FilePath.EndsWith(".data.mysql", StringComparison.OrdinalIgnoreCase) Then
            sql = ReadAllText(FilePath)
            xmlFileContents = True
        ElseIf FilePath.EndsWith(".cccdt.data.json", StringComparison.OrdinalIgnoreCase) Then
            ' The data source name is the file name without ".cccdt.data.json", matched
            ' case-insensitively, e.g. "Contact.cccdt.data.json" gives "Contact"; CheckNotNothing
            ' is applied when it is not registered.
            Dim DataSourceName As String = CCCStringLibrary.Replace(FileName, ".cccdt.data.json", "", StringComparison.OrdinalIgnoreCase)

            Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSourceName)
            CCCCheck.CheckNotNothing(ds, "CCCMetaData.FindDataSource for '" & DataSourceName & "'")
            Dim OriginalDT As CCCDataTable = CCCDataTableFactory.CreateDataTable(ds)
            ' The JSON is deserialised into the concrete table type built for that data source, so
            ' its columns follow the registered definition.
            Dim CurrentDT As CCCDataTable = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCDataTable)(ReadAllText(FilePath), OriginalDT.GetType())
            CurrentDT.UserProps = GetUserPropsForUpgrade(UserProps)
            CurrentDT.TableAdapter.SetDBInfo(DBInfo)
            CurrentDT.TableAdapter.AllowIdentityInsert = True
            ' The table is set up to accept explicit key values and rows with tenant 0 before the
            ' bulk write.
            CurrentDT.AllowTenantID0 = True
            ' The bulk insert-or-replace runs as soon as the file is read, only when
            ' ExecuteNow is True. Generating scripts does not write this data.
            If ExecuteNow Then CurrentDT.TableAdapter.BulkInsertOrReplace(CurrentDT, Nothing, Nothing, Nothing)
            xmlFileContents = True
        ElseIf FilePath.EndsWith(".data.json", StringComparison.OrdinalIgnoreCase) Then
            ' Table name derivation strips ".data.json", cuts at the first dot, then cuts at the
            ' last underscore; e.g. "Contact.Customer.data.json" gives "Contact" and
            ' "EmailAddress_2.data.json" gives "EmailAddress". A name such as "Contact_Type" loses
            ' "_Type" too.
            Dim TableName As String = CCCStringLibrary.Replace(FileName, ".data.json", "", StringComparison.OrdinalIgnoreCase)
            'json file contains
            '1) Table Name
            '2) Key column(s)
            '3) Values

            'Table names may have . in them, ie .Service.Product
            If TableName.IndexOf(".") > 0 Then TableName = TableName.Substring(0, TableName.IndexOf("."))
            If TableName.IndexOf("_") > 0 Then TableName = TableName.Substring(0, TableName.LastIndexOf("_"))

            Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(TableName)
            CCCCheck.CheckNotNothing(ds, "CCCMetaData.FindDataSource for '" & TableName & "'")
            Dim OriginalDT As CCCDataTable = CCCDataTableFactory.CreateDataTable(ds)
            Dim CurrentDT As CCCDataTable = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCDataTable)(ReadAllText(FilePath), OriginalDT.GetType())
            ' Unlike the .cccdt.data.json branch, this uses the caller's UserProps as given rather
            ' than the tenant-0 upgrade properties.
            CurrentDT.UserProps = UserProps
            CurrentDT.TableAdapter.SetDBInfo(DBInfo)
            CurrentDT.TableAdapter.AllowIdentityInsert = True
            CurrentDT.AllowTenantID0 = True
            If ExecuteNow Then CurrentDT.TableAdapter.BulkInsertOrReplace(CurrentDT, Nothing, Nothing, Nothing)
            xmlFileContents = True
        Else
            ' A plain script is treated as finished content only when it already contains
            ' SCRIPT_START markers and its name mentions "CCCFramework version" or "SQLCodeLib
            ' version"; then tags and conversions are not applied to it again.
            sql = ReadAllText(FilePath)
            xmlFileContents = (sql.Contains("-- SCRIPT_START:") AndAlso
                (FileName.IndexOf("CCCFramework version", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                  FileName.IndexOf("SQLCodeLib version", StringComparison.OrdinalIgnoreCase) >= 0))
        End If

        Dim issuesInternal As CCCBrokenRulesList = New CCCBrokenRulesList
        Dim resultList As List(Of String) = New List(Of String)
        ' Finished content goes to GenerateSQL with JustDoBasicChanges True and no OtherFiles,
        ' version or folders, so any tag lines in it register nothing; the header is returned as
        ' its own entry.
        If xmlFileContents Then
            resultList.Add("-- SCRIPT_START:" & vbCrLf &
                           "-- Script: '" & FilePath & "'" & vbCrLf)
            resultList.AddRange(GenerateSQL(Nothing, sql, True, DBInfo, FilePath,
                                            issuesInternal, PerformSplits, ExecuteNow, Nothing, "", ""))
        Else
            ' The header marker is one of the split points GenerateSQL uses, so this file's text
            ' starts a new piece there.
            sql = CCCStringLibrary.FixString(sql)
            sql = "-- SCRIPT_START:" & vbCrLf &
                "-- Script: '" & FilePath & "'" & vbCrLf &
                sql & vbCrLf

            resultList.AddRange(GenerateSQL(OtherFiles, sql, JustDoBasicChanges, DBInfo, FilePath,
                                            issuesInternal,
                                            PerformSplits,
                                            ExecuteNow, Version, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA))
        End If
        ' Errors gathered while generating are appended to the caller's list at the end, after
        ' every statement of the file has been tried.
        If issuesInternal IsNot Nothing Then
            issues.AppendRules(issuesInternal)
        End If
        Return resultList
    End Function

    ''' <summary>
    ''' Reads a script, following a Windows shortcut to its target when the path ends in .lnk.
    ''' </summary>
    Private Shared Function ReadAllText(FilePath As String) As String
        If FilePath.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then
            'Get the path to the target
            FilePath = GetLnkTargetPath(FilePath)
        End If
        Return System.IO.File.ReadAllText(FilePath)
    End Function

    ''' <summary>
    ''' Reads a shell link file with a BinaryReader to get its target path. It reads the flags word,
    ''' skips the fixed header and, when bit 0 of the flags is set, skips the ID list whose size is
    ''' the UInt16 read first. Two later offsets are read, and the path length is the first minus
    ''' the second minus 2; e.g. 100 and 60 give 38 bytes, decoded as UTF-8.
    ''' </summary>
    Public Shared Function GetLnkTargetPath(ByVal filepath As String) As String
        Dim target As String
        Using fs As IO.BinaryReader = New IO.BinaryReader(System.IO.File.OpenRead(filepath))
            ' skip the first 20 bytes (HeaderSize and LinkCLSID)
            fs.ReadBytes(20)
            ' read the LinkFlags structure (4 bytes)
            Dim linkFlagsOct As UInt32 = fs.ReadUInt32()
            Dim hasLinkTargetIdList As Boolean = (linkFlagsOct And &H1) = &H1
            ' These 52 bytes and the 24 already read make up the fixed 76-byte header.
            fs.ReadBytes(52)
            If hasLinkTargetIdList Then
                ' The UInt16 that follows is the size of the ID list to skip.
                fs.ReadBytes(fs.ReadUInt16())
            End If
            Dim fileStart As UInt32 = fs.ReadUInt32()
            Dim basePath As UInt32
            Dim pathLength As Long
            Dim fileBytes As Byte()

            fs.ReadBytes(12)
            basePath = fs.ReadUInt32()
            fs.ReadBytes(CInt(basePath) - 20)
            pathLength = fileStart - basePath - 2
            fileBytes = fs.ReadBytes(CInt(pathLength))
            target = Text.Encoding.UTF8.GetString(fileBytes, 0, fileBytes.Length)
        End Using
        Return target
    End Function

    ''' <summary>
    ''' Returns Nothing when multi-tenancy is off. Otherwise it returns new properties with TenantID
    ''' 0 and the caller's DBSuffix (blank if there is no caller), so upgrade data is written as
    ''' tenant 0 in the right suffixed database.
    ''' </summary>
    Private Shared Function GetUserPropsForUpgrade(UserProps As CCCUserProps) As CCCUserProps
        Dim result As CCCUserProps = Nothing
        If CCCFeatures.UseMultiTenantID Then
            result = New CCCUserProps
            result.TenantID = 0
            result.DBSuffix = ""
            If UserProps IsNot Nothing Then
                result.DBSuffix = UserProps.DBSuffix
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Splits script text into statements, handles UPDATE_ tag lines and returns the statements,
    ''' executing each when ExecuteNow is True. With PerformSplits it splits on a "$$" line, or on a
    ''' "GO" line when the text has no "$$" line, and on SCRIPT_START markers. An LF-only splitter
    ''' is tried too, and whichever split gives more pieces wins, which covers text with Unix line
    ''' endings. SplitIntoScripts then breaks each piece into tag lines and SQL blocks.
    ''' </summary>
    Public Shared Function GenerateSQL(OtherFiles As List(Of FileScript), ByVal sql As String, ByVal JustDoBasicChanges As Boolean, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal OriginalFileName As String, ByVal issues As CCCBrokenRulesList, ByVal PerformSplits As Boolean, ExecuteNow As Boolean, Optional Version As CCCVersion = Nothing, Optional FolderForUPDATE_OBJECTS As String = Nothing, Optional FolderForUPDATE_DATA As String = Nothing) As List(Of String)

        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

        Dim resultList As List(Of String) = New List(Of String)
        Dim cmdPara As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters("", DataAccess.CommandType.Text, "", Nothing)
        cmdPara.OriginalFileName = OriginalFileName

        Dim SplitterMySQL As String = vbCrLf & "$$" & vbCrLf
        Dim SplitterSQLServer As String = vbCrLf & "GO" & vbCrLf

        Dim Splitter As String = ""

        If PerformSplits Then

            Splitter = SplitterMySQL
            ' "$$" takes priority, so a text holding both kinds of splitter lines is split only on
            ' "$$".
            If sql.Contains(SplitterMySQL) = False AndAlso sql.Contains(SplitterSQLServer) Then
                'Switch to SQL Server Splitter
                Splitter = SplitterSQLServer
            End If

        End If
        Dim arr0() As String
        'SCRIPT_START
        If PerformSplits Then
            If Len(Splitter) > 0 Then
                ' Data files under basic changes split only on the statement splitter, not on
                ' SCRIPT_START markers.
                If JustDoBasicChanges AndAlso OriginalFileName.IndexOf(".data.") > 0 Then
                    arr0 = CCCStringLibrary.SplitDelimitedText(sql, {Splitter}, "", False)
                Else
                    arr0 = CCCStringLibrary.SplitDelimitedText(sql, {Splitter, "-- SCRIPT_START:"}, "", False)
                    Dim arrLine1 As String() = CCCStringLibrary.SplitDelimitedText(sql, {Splitter.Replace(vbCrLf, vbLf), "-- SCRIPT_START:"}, "", False)
                    If arrLine1.Length > arr0.Length Then
                        arr0 = arrLine1
                    End If
                End If
            Else
                arr0 = CCCStringLibrary.SplitDelimitedText(sql, {"-- SCRIPT_START:"}, "", False)
            End If
            ' A splitter at the very start or end of the text has no line break on one side and so
            ' is not split on. These lines strip "$$" plus CRLF from the start of the first piece
            ' and CRLF plus "$$" from the end of the last one.
            If arr0.Length > 0 AndAlso Len(Splitter) > 0 Then
                'Fix first
                Dim FirstLine As String = arr0(0)
                Dim SplitterTest As String = CCCStringLibrary.EnsureStringIsNotEnclosed(Splitter, vbCrLf, "")
                If FirstLine.StartsWith(SplitterTest) Then
                    arr0(0) = CCCStringLibrary.EnsureStringIsNotEnclosed(FirstLine, SplitterTest, "")
                End If
                'Fix last
                Dim LastLine As String = arr0(arr0.Count - 1)
                Dim SplitterLast As String = CCCStringLibrary.EnsureStringIsNotEnclosed(Splitter, "", vbCrLf)
                If LastLine.EndsWith(SplitterLast) Then
                    arr0(arr0.Count - 1) = CCCStringLibrary.EnsureStringIsNotEnclosed(LastLine, "", SplitterLast)
                End If
            End If
        Else
            ' Without splits the whole text is one piece, but SplitIntoScripts still separates its
            ' tag lines.
            arr0 = {sql}
        End If

        For Each str0 As String In arr0
            Dim Files() As String = SplitIntoScripts(str0)
            For Each str1 As String In Files
                ' Tag lines must start in the first column with "-- UPDATE_"; they produce no SQL
                ' themselves and only register files or inline another script.
                If str1.StartsWith("-- UPDATE_") Then

                    If str1.StartsWith("-- UPDATE_OBJECTS") Then

                        'Add the following Database Objects
                        Dim FileScriptPartIn As String = If(IsMySQL, "*.mysql", "*.sql")
                        Dim FileScriptPartUDF As String = FileScriptPartIn
                        Dim FileScriptPartV As String = FileScriptPartIn
                        Dim FileScriptPartSP As String = FileScriptPartIn
                        'Until all the mysql specific files have been migrated over,
                        '  we need at the moment to use wildcard for mysql but exact file endings for sql server
                        '  So...
                        'If the code library is in sql server, revisit the _DBObjects folders and amend all mysql files
                        '  that are causing problems...
                        If Not OnlyUseCorrectFilesForUDF Then FileScriptPartUDF = "*.sql"
                        If Not OnlyUseCorrectFilesForV Then FileScriptPartV = "*.sql"
                        If Not OnlyUseCorrectFilesForSP Then FileScriptPartSP = "*.sql"

                        ' Example tag: "-- UPDATE_OBJECTS:UDF:FN_A.sql,FN_B.sql" registers those
                        ' two files from the UDF folder. "-- UPDATE_OBJECTS:*" registers every
                        ' file of the UDF, V and SP folders, in that order.
                        Dim PathInfo As String = str1.Replace("-- UPDATE_OBJECTS:", "") '  DS:<TableName>,<TableName>....
                        'All
                        If PathInfo.StartsWith("*") Then
                            GenerateSQLAddOtherFiles("UDF:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "UDF",
                                                     PathInfo,
                                                     FileScriptPartUDF,
                                                     OtherFiles, OriginalFileName)
                            GenerateSQLAddOtherFiles("V:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "V",
                                                     PathInfo,
                                                     FileScriptPartV,
                                                     OtherFiles, OriginalFileName)
                            GenerateSQLAddOtherFiles("SP:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "SP",
                                                     PathInfo,
                                                     FileScriptPartSP,
                                                     OtherFiles, OriginalFileName)
                        ElseIf PathInfo.StartsWith("UDF:") Then
                            GenerateSQLAddOtherFiles("UDF:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "UDF",
                                                     PathInfo,
                                                     FileScriptPartUDF,
                                                     OtherFiles, OriginalFileName)
                        ElseIf PathInfo.StartsWith("V:") Then
                            GenerateSQLAddOtherFiles("V:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "V",
                                                     PathInfo,
                                                     FileScriptPartV,
                                                     OtherFiles, OriginalFileName)
                        ElseIf PathInfo.StartsWith("SP:") Then
                            GenerateSQLAddOtherFiles("SP:",
                                                     FolderForUPDATE_OBJECTS & CCCFilePathLibrary.GetFolderSlash() & "SP",
                                                     PathInfo,
                                                     FileScriptPartSP,
                                                     OtherFiles, OriginalFileName)
                        End If

                    ElseIf str1.StartsWith("-- UPDATE_DATA") Then

                        'Search for specific table meta / data files
                        Dim PathInfo As String = str1.Replace("-- UPDATE_DATA:", "") '  DS:<TableName>,<TableName>....
                        ' A bare "*" data tag registers nothing. DS: names resolve to *.cccdt.xml
                        ' files, and D-SQL: and D-JSON: to their data type, all from
                        ' FolderForUPDATE_DATA; e.g. "-- UPDATE_DATA:D-SQL:Contact" looks for
                        ' Contact data SQL files there.
                        If PathInfo <> "*" Then
                            If PathInfo.StartsWith("DS:") Then
                                'Any of the CCC Data Source changes files from the
                                '  meta data changes to the database
                                'This should come from the same folder as the specified file.
                                GenerateSQLAddOtherFiles("DS:",
                                                         FolderForUPDATE_DATA,
                                                         PathInfo,
                                                         "*.cccdt.xml",
                                                         OtherFiles, OriginalFileName)
                            ElseIf PathInfo.StartsWith("D:") Then
                                'Any of the CCC data changes (Which add data to the base tables which we have defined in our data
                                If DataFromFileTypeUseJson Then
                                    GenerateSQLAddOtherFiles("D:",
                                                             FolderForUPDATE_DATA,
                                                             PathInfo,
                                                             "*.data.json",
                                                             OtherFiles, OriginalFileName)
                                Else
                                    GenerateSQLAddOtherFiles("D:",
                                                             FolderForUPDATE_DATA,
                                                             PathInfo,
                                                             "*.data.sql",
                                                             OtherFiles, OriginalFileName)
                                End If
                            ElseIf PathInfo.StartsWith("D-JSON:") Then
                                'Any of the CCC data changes (Which add data to the base tables which we have defined in our data
                                GenerateSQLAddOtherFiles("D-JSON:",
                                                         FolderForUPDATE_DATA,
                                                         PathInfo,
                                                         "*.data.json",
                                                         OtherFiles, OriginalFileName)
                            ElseIf PathInfo.StartsWith("D-SQL:") Then
                                'Any of the CCC data changes (Which add data to the base tables which we have defined in our data
                                GenerateSQLAddOtherFiles("D-SQL:",
                                                         FolderForUPDATE_DATA,
                                                         PathInfo,
                                                         "*.data.sql",
                                                         OtherFiles, OriginalFileName)
                            End If
                        End If

                    ElseIf str1.StartsWith("-- UPDATE_REFTOSCRIPT:") Then

                        ' Inlines another script. Its path is resolved relative to the current
                        ' file, it is read (following .lnk) and run through a recursive
                        ' GenerateSQL with its own path as the file name, so decisions based on
                        ' extension follow the referenced file. The folder arguments are Nothing
                        ' for that pass.
                        Dim TagValue As String = str1.Replace("-- UPDATE_REFTOSCRIPT:", "")
                        'Read the contents of another file into the current stream.
                        '  This allows for status scripts to be created which can be used
                        Dim FileOtherScript As String = GetPathToOtherScript(OriginalFileName, TagValue)
                        Dim sqlOtherScript As String = ReadAllText(FileOtherScript)

                        ' The statements returned here are added to resultList, so the
                        ' referenced script also appears in generated files.
                        resultList.AddRange(GenerateSQL(OtherFiles, sqlOtherScript, JustDoBasicChanges, DBInfo, FileOtherScript, issues, PerformSplits, ExecuteNow, Version, Nothing, Nothing))

                    End If


                Else
                    ' Data SQL, data-source XML and JSON output passes through unchanged: no
                    ' dialect edits, no added ";", and ExecSQLCore is told it is already correct.
                    Dim DoNotEditSQL As Boolean = False
                    If OriginalFileName.EndsWith(".data.mysql", StringComparison.OrdinalIgnoreCase) OrElse
                            OriginalFileName.EndsWith(".data.sql", StringComparison.OrdinalIgnoreCase) OrElse
                            OriginalFileName.EndsWith(".cccdt.xml", StringComparison.OrdinalIgnoreCase) OrElse
                            OriginalFileName.EndsWith(".json", StringComparison.OrdinalIgnoreCase) Then
                        DoNotEditSQL = True
                    End If

                    If IsMySQL Then
                        ' Only files without a .mysql sibling still carry a .sql name here, so
                        ' only they are converted from SQL Server syntax.
                        If OriginalFileName.EndsWith(".sql", StringComparison.OrdinalIgnoreCase) OrElse
                            OriginalFileName.EndsWith(".sql.lnk", StringComparison.OrdinalIgnoreCase) Then
                            'Edit SQL Server Stuff -> Mysql
                            str1 = mySQLFixer.ConvertSQLServerIntoMySQL(str1, JustDoBasicChanges)
                        End If
                        'Edit Mysql Stuff -> Basic
                        If Not DoNotEditSQL Then
                            'This is the block of commands:
                            '   -- SCRIPT_START:
                            '   -- UPDATE: D:<TableName>
                            'Without this check this script becomes:
                            '   -- SCRIPT_START:
                            '   ;
                            '   -- UPDATE: D:<TableName>
                            'If only comments or white space then don't end in a ;
                            If CCCBlankLibrary.IsBlankIgnoreSpaces(mySQLFixer.RemoveCommentedOutLines(str1, False)) = False Then
                                ' Trailing semicolons, line breaks and spaces are stripped and
                                ' exactly one ";" plus CRLF is added, e.g. "SELECT 1;  " becomes
                                ' "SELECT 1;" plus CRLF.
                                str1 = CCCStringLibrary.EnsureStringDoesNotEndWithStrings(str1, {";", vbCrLf, " "})
                                str1 &= ";" & vbCrLf

                                'Make sure delimiters are re-placed correctly.
                                If str1.EndsWith("DELIMITER;" & vbCrLf) Then
                                    ' A block that ended "DELIMITER ;" comes out of the step above
                                    ' as "DELIMITER;", so the space is put back.
                                    str1 = str1.Substring(0, str1.Length - Len("DELIMITER;" & vbCrLf)) & "DELIMITER ;" & vbCrLf
                                End If
                            End If
                        End If
                    End If


                    If Not DoNotEditSQL Then
                        ' Runs on every provider; on SQL Server only the Create Database
                        ' substitution applies.
                        str1 = EditSQLBeforeExecute(str1, DBInfo, OriginalFileName)
                    End If

                    ' Blocks emptied by editing are neither returned nor run.
                    If Len(str1) > 0 Then
                        resultList.Add(str1)
                        If ExecuteNow Then
                            ExecSQLCore(str1, DBInfo, OriginalFileName, issues, PerformSplits, DoNotEditSQL)
                        End If
                    End If
                End If
            Next
        Next

        Return resultList
    End Function

    ''' <summary>
    ''' Each leading "..\" moves one folder up from the current file's folder, then the rest is
    ''' appended. For example, file "C:\S\Upgrade\2.0\024 X.sql" with tag "..\Common\Status.sql"
    ''' resolves to "C:\S\Upgrade\Common\Status.sql". Only backslash prefixes are recognised.
    ''' </summary>
    Public Shared Function GetPathToOtherScript(OriginalFilePath As String,
                                                TagValue As String) As String
        Const ToRemove As String = "..\"
        Dim OriginalFile As String = System.IO.Path.GetDirectoryName(OriginalFilePath)
        While TagValue.StartsWith(ToRemove)
            OriginalFile = System.IO.Path.GetDirectoryName(OriginalFile)
            TagValue = TagValue.Substring(Len(ToRemove))
        End While
        TagValue = CCCStringLibrary.EnsureStringIsNotEnclosed(TagValue, "\", "")
        Return System.IO.Path.Combine(OriginalFile, TagValue)
    End Function

    ''' <summary>
    ''' Resolves one tag's comma-separated names to files and records them against the script named
    ''' OriginalFileName in OtherFiles. Each name is the search pattern for GetFiles, and
    ''' FileExtention goes in as the additional filter; e.g. name "Contact" with "*.data.sql" keeps
    ''' only Contact data SQL files. Data tags with dotted names also pick up "_*" variants. When
    ''' nothing is found, the name is retried without underscores, and an empty result is allowed.
    ''' </summary>
    Public Shared Sub GenerateSQLAddOtherFiles(Prefix As String,
                                               Folder As String,
                                               ByVal str As String,
                                               FileExtention As String,
                                               OtherFiles As List(Of FileScript),
                                               OriginalFileName As String)
        'update_objects could have following end files
        'UDF:FN_SCR_JobSeniority.sql,FN_SCR_CoverageLimits.sql,FN_SCR_ClaimCount.sql

        'update_Data could have the following delimiters
        'DS:Contact(,D: or D-SQL: or D-JSON:)
        'D: - Contacts.data.sql
        '     Contact/Customer.data.json            Read single file and all included within it
        'D: - Contact/EmailAddress.1.data.json      Read single file and all included within it
        'D: - Contact/EmailAddress.2.data.json      Read single file and all included within it


        str = str.Replace(Prefix, "")
        Dim Files() As String = str.Split(","c)  'Contact.Customer.EmailAddress / Financial
        For intFile As Integer = 0 To Files.Length - 1
            str = Files(intFile)

            If Prefix = "DS:" Then
                If str.Contains("*") Then
                End If
            End If

            ' This first search uses the default of GetFiles, so in a development environment it
            ' throws when nothing matches and the name is not "*".
            Dim EndFileList As List(Of String) = GetFiles(Folder, str, FileExtention)

            ' Example: "Contact.Customer" becomes "Contact_*.Customer"; this second search may
            ' return nothing without throwing.
            If FileExtention.ToLower.Contains(".data.") AndAlso str.Contains(".") Then

                'Component.Start.xml
                'Component.End.xml

                'Add strFileName* if there is a strFileName.
                Dim index As Integer = str.LastIndexOf(".")
                Dim strLeft As String = str.Substring(0, index)
                Dim strRight As String = str.Substring(index)
                str = strLeft & "_*" & strRight
                EndFileList.AddRange(GetFiles(Folder, str, FileExtention, True))
            End If


            If EndFileList.Count = 0 Then
                'Add the last file if nothing is present.
                'This will always be the case with D: files
                'The exact file name may not be given
                Dim strFileName As String = str.Replace("_", "")
                EndFileList = GetFiles(Folder, strFileName, FileExtention, True)
            End If

            'we have amended this so that these scripts will be run before the first run file of the version run...
            If OtherFiles IsNot Nothing Then
                'All files at the moment are relative to the app
                Dim OtherFileScript As FileScript = OtherFiles.Find(Function(fs2) fs2.FileName = OriginalFileName)
                'If the current file is going to run other files, but hasn't already had the
                'other files associated with it yet, add it to the list
                'This will not repeat the current file,but will allow other files to repeat,
                '  as some, i.e. Query views, need to be updated twice to avoid errors,
                '  originally the table is created, then the view (First run),
                '  but table meta data hasn't been populated and the pivot columns aren't setup correctly
                'Now, we populate the table meta data, and bind the columns to the view
                If OtherFileScript Is Nothing Then
                    OtherFileScript = New FileScript(OriginalFileName)
                    OtherFiles.Add(OtherFileScript)
                End If
                ' AddReferencedByFile ignores repeats, so a file named by two tags in the same
                ' script is queued once for it.
                For Each fileOtherSCript2 As String In EndFileList
                    OtherFileScript.AddReferencedByFile(fileOtherSCript2)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ensures a trailing CRLF, then, if any "-- UPDATE_" text is present, splits by lines. Each
    ''' line starting with the tag becomes its own entry, and the lines between are joined into one
    ''' SQL block; e.g. lines "A", "-- UPDATE_DATA:D:X", "B" give three entries. Only the last block
    ''' has its trailing CRLF removed. A bare CR before CRLF is then collapsed in every entry.
    ''' </summary>
    Private Shared Function SplitIntoScripts(str As String) As String()
        Dim Files As List(Of String) = New List(Of String)

        str = CCCStringLibrary.EnsureStringIsEnclosed(str, "", vbCrLf)

        ' Contains looks anywhere, but each line is tested with StartsWith, so a tag inside a line
        ' of text stays part of the SQL block.
        If str.Contains("-- UPDATE_") Then

            'Split out update files, if in a data script, put in another script for later action.
            Dim arr1() As String = CCCStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
            Dim CurrentFileDataString As String = ""
            For Each str2 As String In arr1
                If str2.StartsWith("-- UPDATE_") Then
                    'Add current data to files
                    If Len(CurrentFileDataString) > 0 Then
                        Files.Add(CurrentFileDataString)
                        CurrentFileDataString = ""
                    End If
                    Files.Add(str2)
                Else
                    CurrentFileDataString &= str2 & vbCrLf
                End If
            Next
            If Len(CurrentFileDataString) > 0 Then
                CurrentFileDataString = CCCStringLibrary.EnsureStringIsNotEnclosed(CurrentFileDataString, "", vbCrLf)
                Files.Add(CurrentFileDataString)
            End If
        Else
            str = CCCStringLibrary.EnsureStringIsNotEnclosed(str, "", vbCrLf)
            Files.Add(str)
        End If
        'Fix start of line strDataFromDataFile
        For intFiles As Integer = 0 To Files.Count - 1
            Dim str2 As String = Files(intFiles)
            Files(intFiles) = CCCStringLibrary.Replace(str2, vbCr & vbCrLf, vbCrLf, StringComparison.OrdinalIgnoreCase)
        Next
        Return Files.ToArray
    End Function

    ''' <summary>
    ''' On MySQL commented-out lines are removed. Files whose name contains "Create Database" get
    ''' every &lt;PhysicalDatabaseName&gt; marker replaced with the target database's name.
    ''' </summary>
    Public Shared Function EditSQLBeforeExecute(ByVal sql As String, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal OriginalFileName As String) As String
        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)
        If IsMySQL Then
            sql = mySQLFixer.RemoveCommentedOutLines(sql, False)
        End If
        If OriginalFileName.Contains("Create Database") Then
            sql = sql.Replace("<PhysicalDatabaseName>", DBInfo.PhysicalDatabaseName)
        End If
        Return sql
    End Function

    ''' <summary>
    ''' Executes SQL text piece by piece on a new command library bound to DBInfo, collecting errors
    ''' rather than throwing. With PerformSplits, MySQL text splits on "$$" and SQL Server text on
    ''' GO lines. Each piece loses its DELIMITER lines and commented-out lines, and is skipped if
    ''' only semicolons and whitespace remain or if it still starts with or holds a DELIMITER line.
    ''' An error is recorded in issues and traced, and the next piece still runs.
    ''' </summary>
    Public Shared Sub ExecSQLCore(ByVal sql As String, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal OriginalFileName As String, ByVal issues As CCCBrokenRulesList, ByVal PerformSplits As Boolean, Optional ByVal IsSQLAlreadyAllOK As Boolean = False)

        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

        Dim cmdlib As DataAccess.FENSALIXDataCommandLibrary = CCCObjectFactory.CreateObject(Of DataAccess.FENSALIXDataCommandLibrary)
        cmdlib.SetDBInfo(DBInfo)

        Dim cmdPara As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters("", DataAccess.CommandType.Text, "", Nothing)
        cmdPara.OriginalFileName = OriginalFileName

        ' Already-correct SQL keeps its exact whitespace; other text is trimmed and given one
        ' trailing CRLF, so a final GO line still matches the CRLF-GO-CRLF splitter.
        If IsSQLAlreadyAllOK = False Then
            sql = Trim(sql) & vbCrLf
        End If

        Dim Splitter As String
        If PerformSplits Then
            If IsMySQL Then
                ' The MySQL splitter here is "$$" alone, with no surrounding line breaks, unlike
                ' the one in GenerateSQL.
                Splitter = "$$"
            Else
                Splitter = vbCrLf & "GO" & vbCrLf
            End If
        End If
        Dim arr As String()
        If PerformSplits Then
            arr = CCCStringLibrary.SplitDelimitedText(sql, Splitter, "", False)
        Else
            arr = {sql}
        End If

        For Each str As String In arr

            If IsSQLAlreadyAllOK = False Then
                str = CCCStringLibrary.FixString(str)
            End If

            ' DELIMITER lines are removed because they are client directives; the "$$" split has
            ' already separated the statements they surrounded.
            str = CCCStringLibrary.Replace(str, "DELIMITER $$" & vbCrLf, "", StringComparison.OrdinalIgnoreCase)
            str = CCCStringLibrary.Replace(str, "DELIMITER ;" & vbCrLf, "", StringComparison.OrdinalIgnoreCase)

            Try
                Dim str2 As String
                ' For already-correct SQL the stripped copy is used only for the emptiness test;
                ' the text executed still holds its comments.
                If IsSQLAlreadyAllOK = False Then
                    str = mySQLFixer.RemoveCommentedOutLines(str, True)
                    str2 = str
                Else
                    str2 = mySQLFixer.RemoveCommentedOutLines(str, True)
                End If
                ' Emptiness test example: ";" CRLF " ;" reduces to an empty string, so that piece
                ' is skipped.
                str2 = str2.Replace(";", "").Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "")
                If Len(str2) > 0 Then
                    'Ensure the SQL script doesn't have any delimiter stuff at the line end...
                    If str.Trim.ToUpper.StartsWith("DELIMITER") = False AndAlso
                        str.IndexOf(vbCrLf & "DELIMITER", StringComparison.OrdinalIgnoreCase) < 0 Then
                        cmdPara.CommandText = str
                        cmdPara.CommandTimeoutFactor = 10
                        cmdlib.CommandExecute(cmdPara)
                    End If
                End If
            Catch ex As Exception
                Dim strError As String = ex.Message
                strError &= vbCrLf & "OriginalFileName:" & OriginalFileName
                If cmdPara IsNot Nothing AndAlso Len(cmdPara.CommandText) >= 0 Then
                    strError &= vbCrLf & "Command: " & vbCrLf & CCCStringLibrary.TruncateText(2500, cmdPara.CommandText)
                    ' Errors whose message contains "Duplicate key" while creating an index, or
                    ' "Duplicate foreign key" on ALTER TABLE or FOREIGN KEY text, are cleared, so
                    ' re-running such statements does not add an issue.
                    If cmdPara.CommandText.IndexOf("CREATE INDEX", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                            cmdPara.CommandText.IndexOf("CREATE UNIQUE INDEX ", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        If ex.Message.IndexOf("Duplicate key", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            strError = ""
                        End If
                    End If
                    If cmdPara.CommandText.IndexOf("ALTER TABLE ", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                            cmdPara.CommandText.IndexOf("FOREIGN KEY", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        'mysql throws issues if add a foreign key, and then calls ALTER TABLE TableName CONVERT TO CHARACTER SET utf8 COLLATE utf8_unicode_ci
                        If ex.Message.IndexOf("Duplicate foreign key", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            strError = ""
                        End If
                    End If
                End If
                ' Cleared errors are neither added nor traced, and the loop moves on to the next
                ' piece.
                If Len(strError) > 0 AndAlso issues IsNot Nothing Then
                    issues.Add(strError)
                    CCCTrace.TraceMessage("Error during ExecSQLCore: " & strError)
                End If
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Returns a new table filled by the query; when it fails the table stays empty and the error
    ''' goes into issues.
    ''' </summary>
    Public Shared Function ExecSQLDataTableCore(ByVal sql As String, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal OriginalFileName As String, ByVal issues As CCCBrokenRulesList) As DataTable
        Dim t As DataTable = New DataTable
        ExecSQLFillDataTableCore(sql, DBInfo, OriginalFileName, issues, t)
        Return t
    End Function

    ''' <summary>
    ''' Runs a query into t and returns t, or Nothing when the trimmed command is empty or the query
    ''' fails. TenantID lines are removed or uncommented according to the multi-tenancy setting
    ''' before running, so the same SQL serves both modes. In debug builds the recorded error adds
    ''' connection details, with a set password shown only as asterisks.
    ''' </summary>
    Public Shared Function ExecSQLFillDataTableCore(ByVal sql As String, ByVal DBInfo As CCCDatabaseConnectInfo, ByVal OriginalFileName As String, ByVal issues As CCCBrokenRulesList, t As DataTable) As DataTable
        Dim IsMySQL As Boolean = GetIsMySQL(DBInfo)

        Dim cmdlib As DataAccess.FENSALIXDataCommandLibrary = CCCObjectFactory.CreateObject(Of DataAccess.FENSALIXDataCommandLibrary)
        cmdlib.SetDBInfo(DBInfo)

        If CCCFeatures.UseMultiTenantID = False Then
            sql = CCCDatabaseSciptLibrary.RemoveTenantIDLines(sql)
        Else
            sql = CCCDatabaseSciptLibrary.UncommentTenantIDLines(sql)
        End If

        Dim cmdPara As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters("", DataAccess.CommandType.Text, "", Nothing)
        cmdPara.OriginalFileName = OriginalFileName

        cmdPara.CommandText = Trim(sql)
        Try
            If Len(cmdPara.CommandText) > 0 Then
                cmdlib.CommandExecuteFillDataTable(cmdPara, t, DBInfo, DBInfo)
                Return t
            End If

        Catch ex As Exception
            Dim strError As String = ex.Message
            strError &= vbCrLf & "OriginalFileName:" & OriginalFileName
            If cmdPara IsNot Nothing AndAlso Len(cmdPara.CommandText) >= 0 Then
                strError &= vbCrLf & "Command: " & vbCrLf & CCCStringLibrary.TruncateText(2500, cmdPara.CommandText)
            End If
            Dim DBInfoDebug As String = ""
            If CCCEnvironmentLibrary.IsDebugBuild() Then
                DBInfoDebug &= vbCrLf & "DBInfo... "
                DBInfoDebug &= "LoginName:" & DBInfo.LoginName & ", "
                DBInfoDebug &= "Password:" & If(Len(DBInfo.Password) > 0, "********", "") & ", "
                DBInfoDebug &= "UseCompassDefaultLoginName:" & DBInfo.UseCompassDefaultLoginName & ", "
                DBInfoDebug &= "UseTrustedConnection:" & DBInfo.UseTrustedConnection & ", "
                DBInfoDebug &= "FullDatabaseDescription:" & DBInfo.FullDatabaseDescription
            End If
            If Len(strError) > 0 AndAlso issues IsNot Nothing Then
                issues.Add(strError & DBInfoDebug)
                CCCTrace.TraceMessage("Error during ExecSQLCore: " & strError)
            End If
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Provider test used throughout; DBInfo must not be Nothing, since a member is read from it.
    ''' </summary>
    Public Shared Function GetIsMySQL(ByVal DBInfo As CCCDatabaseConnectInfo) As Boolean
        Return (DBInfo.GetProviderType = CCCDatabaseConnectInfo.ProviderType.MySQL)
    End Function

#End Region
#End Region


    ''' <summary>
    ''' Shared for the process: once a folder is found, it is returned on every later call whatever
    ''' file is passed.
    ''' </summary>
    Protected Shared m_strSolutionFolder As String
    ''' <summary>
    ''' Frame 1 is the caller, so the search starts from the caller's source file; without debug
    ''' symbols GetFileName returns Nothing.
    ''' </summary>
    Public Shared Function GetSolutionFolder() As String
        'Walk back from Solution folder line
        Dim FileLocation As String = New System.Diagnostics.StackTrace(True).GetFrame(1).GetFileName()
        Return GetSolutionFolderFromFile(FileLocation)
    End Function
    ''' <summary>
    ''' Walks up from FileLocation one folder at a time and stops at the first folder holding a .sln
    ''' file; e.g. "C:\Src\App\Lib\X.vb" checks Lib, App and Src in turn. If none is found it tries
    ''' to cut the path before the main assembly's name, and any error there leaves the result
    ''' Nothing. A Nothing or empty result is not kept, so the walk repeats on the next call.
    ''' </summary>
    Public Shared Function GetSolutionFolderFromFile(FileLocation As String) As String
        'Walk back from Solution folder line
        If Len(m_strSolutionFolder) = 0 Then
            Dim strSolutionFolder As String = FileLocation
            Dim SolutionFolder As String = Nothing
            Do
                strSolutionFolder = System.IO.Path.GetDirectoryName(strSolutionFolder)
                If Len(strSolutionFolder) = 0 Then Exit Do

                Dim Files As String() = System.IO.Directory.GetFiles(strSolutionFolder, "*.sln")
                If Files.Length > 0 Then
                    SolutionFolder = strSolutionFolder
                    Exit Do
                End If
            Loop While Len(strSolutionFolder) > 0 AndAlso strSolutionFolder.Contains(CCCFilePathLibrary.GetFolderSlash())
            If Len(SolutionFolder) = 0 Then
                Try
                    SolutionFolder = strSolutionFolder.Substring(0, strSolutionFolder.IndexOf(CCCAssemblyLibrary.MainApplicationAssembly.GetName.Name))
                Catch ex As Exception
                End Try
            End If
            m_strSolutionFolder = SolutionFolder
        End If
        Return m_strSolutionFolder
    End Function

    ''' <summary>
    ''' Writes converted upgrade scripts for DBInfo's provider into a sibling Upgrades tree without
    ''' executing anything. Each version folder maps to
    ''' Upgrades\&lt;MySQL|SQLServer&gt;[MultiTenant]\&lt;folder&gt;\; e.g. "...\Upgrade\" with
    ''' folder "2.0" on single-tenant SQL Server gives "...\Upgrades\SQLServer\2.0\". A target
    ''' folder that already holds files is skipped unless it is the last folder listed. With
    ''' SingleFileName the whole folder becomes one file, otherwise one output per input script.
    ''' </summary>
    Public Shared Sub GenerateUpgradeScripts(DBInfo As CCCDatabaseConnectInfo,
                                             issues As CCCBrokenRulesList,
                                             UserProps As CCCUserProps,
                                             strScriptsFolder As String,
                                             FolderForUPDATE_OBJECTS As String,
                                             FolderForUPDATE_DATA As String,
                                             Optional SingleFileName As String = Nothing)
        strScriptsFolder = CCCFilePathLibrary.EnsureFolderSlashCorrect(strScriptsFolder, True)
        FolderForUPDATE_OBJECTS = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_OBJECTS, True)
        FolderForUPDATE_DATA = CCCFilePathLibrary.EnsureFolderSlashCorrect(FolderForUPDATE_DATA, True)

        Dim strFolderPart As String = "MySQL"
        Dim strSplitter As String = vbCrLf & vbCrLf
        If DBInfo.GetProviderType = CCCDatabaseConnectInfo.ProviderType.SqlServer Then
            strFolderPart = "SQLServer"
            strSplitter = vbCrLf & vbCrLf & "GO" & vbCrLf & vbCrLf
        End If
        If CCCFeatures.UseMultiTenantID Then
            strFolderPart &= "MultiTenant"
        End If
        Dim fileExtension As String = ".mysql"
        If DBInfo.GetProviderType = CCCDatabaseConnectInfo.ProviderType.SqlServer Then
            fileExtension = ".sql"
        End If
        Dim FileMode As Boolean = False
        If Len(SingleFileName) > 0 Then
            FileMode = True
        End If
        Dim Folders As List(Of String) = IO.Directory.EnumerateDirectories(strScriptsFolder).ToList
        For intFolder As Integer = 0 To Folders.Count - 1
            Dim Folder As String = Folders(intFolder)
            Dim FolderName As String = System.IO.Path.GetFileName(Folder)
            Dim IsLastFolder As Boolean = (intFolder = Folders.Count - 1)

            'check whether all the lines from the last version exist in the current version
            Dim strFolderSlash As String = CCCFilePathLibrary.GetFolderSlash()
            strScriptsFolder = CCCStringLibrary.EnsureStringIsEnclosed(strScriptsFolder, "", strFolderSlash)

            ' The scripts folder must contain an Upgrade segment, because the output path is made
            ' by replacing that segment with Upgrades.
            CCCCheck.CheckContains(strScriptsFolder, strFolderSlash & "Upgrade" & strFolderSlash, "Upgrade scripts folder '" & strScriptsFolder & "' doesn't contain \Upgrade\ ")
            Dim newPath As String = strScriptsFolder.Replace(strFolderSlash & "Upgrade" & strFolderSlash, strFolderSlash & "Upgrades" & strFolderSlash) & strFolderPart & strFolderSlash & FolderName & strFolderSlash
            ' This loop runs exactly once.
            For i = 0 To 0
                CCCFilePathLibrary.EnsureFolderExists(newPath)

                Dim HasData As Boolean = IO.Directory.GetFiles(newPath).Count > 0

                ' The last folder listed is always regenerated, so its output is rewritten even
                ' when files already exist there.
                If HasData = False OrElse IsLastFolder Then
                    If FileMode Then
                        Dim OtherFiles As New List(Of FileScript)
                        ' Version is left empty and ExecuteNow is False, so every script in the
                        ' folder is included and nothing is run; OtherFiles collects what the tags
                        ' reference.
                        Dim ReturnedList As List(Of String) = GenerateSQLFromFiles(Folder, OtherFiles, DBInfo, UserProps, issues, False, "", True, , FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA)
                        Dim sqlCommand As String = String.Join(strSplitter, ReturnedList)
                        ' E.g. SingleFileName "CCCFramework" and folder "2.0" give "001
                        ' CCCFramework version 2.0.sql" on SQL Server, a name GenerateSQLFromFile
                        ' later treats as finished content. Scripts are joined with GO lines
                        ' between blank lines on SQL Server and with blank lines on MySQL.
                        Dim FileName As String = newPath & "001 " & SingleFileName & " version " & FolderName & fileExtension
                        sqlCommand = "-- SCRIPT_START:" & vbCrLf &
                            sqlCommand & vbCrLf &
                            GenerateUpgradeScripts_GetOtherFilesString(OtherFiles, DBInfo, issues)
                        IO.File.WriteAllText(FileName, sqlCommand)
                    Else
                        Dim JustDoBasicChanges As Boolean = False

                        Dim OtherFilesObjects As List(Of FileScript) = New List(Of FileScript)
                        'For updating Database Objects in VB Code
                        For Each f As String In GetFiles(Folder, "*.sql")
                            ' This first pass generates each script without splits or execution
                            ' and discards the output and its tag lists; what it adds goes into
                            ' issues.
                            GenerateSQLFromFile(New List(Of FileScript),
                                                    f, JustDoBasicChanges,
                                                    DBInfo,
                                                    issues,
                                                    False,
                                                    False,
                                                    Nothing, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps)
                        Next

                        For Each strFileName As String In GetFiles(Folder, "*.sql")
                            Dim fileName2 As String = System.IO.Path.GetFileName(strFileName)
                            'FileName = 024 Job History Changes (Added pJobID from Claim).sql
                            'FileName = 025 Job History Changes.sql
                            Dim OtherFiles As List(Of FileScript) = New List(Of FileScript)
                            ' Each output keeps the input's name with a .sql extension whatever
                            ' the provider; statements are joined by line breaks and followed by
                            ' that file's referenced scripts.
                            Dim ReturnedList As List(Of String) = GenerateSQLFromFile(OtherFiles, strFileName, JustDoBasicChanges, DBInfo, issues, True, False, Nothing, FolderForUPDATE_OBJECTS, FolderForUPDATE_DATA, UserProps)
                            Dim sqlCommand As String = String.Join(vbCrLf, ReturnedList)
                            sqlCommand &= GenerateUpgradeScripts_GetOtherFilesString(OtherFiles, DBInfo, issues)
                            Dim NewFileName As String = System.IO.Path.GetFileNameWithoutExtension(strFileName)
                            Dim FileNameWithPath As String = newPath & NewFileName & ".sql"
                            IO.File.WriteAllText(FileNameWithPath, sqlCommand)
                        Next
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Collects every file referenced by any entry, keeping first-seen order and dropping repeats.
    ''' Each is generated without execution or splits and appended under a "-- Other Scripts to
    ''' Run:" heading. Returns an empty string when OtherFiles is empty.
    ''' </summary>
    Public Shared Function GenerateUpgradeScripts_GetOtherFilesString(OtherFiles As List(Of FileScript), DBInfo As CCCDatabaseConnectInfo, ByVal issues As CCCBrokenRulesList) As String
        'helper method to build up the list of other files for the actual file its been defined in...
        Dim OtherFilesString As String = ""
        If OtherFiles.Count > 0 Then
            Dim OtherFilesToRun As List(Of String) = New List(Of String)
            For Each fso As FileScript In OtherFiles
                For Each strFileName In fso.ReferencedByFiles
                    If OtherFilesToRun.Contains(strFileName) = False Then
                        OtherFilesToRun.Add(strFileName)
                    End If
                Next
            Next
            Dim OtherFilesList As List(Of String) = New List(Of String)
            For Each strFileName As String In OtherFilesToRun
                OtherFilesList.AddRange(GenerateSQLFromFile(Nothing, strFileName, False,
                                                                         DBInfo, issues, False, False, Nothing, Nothing, Nothing, Nothing))
            Next
            Dim OtherFilesString2 As String = String.Join(vbCrLf, OtherFilesList)
            OtherFilesString = vbCrLf & vbCrLf &
                "-- Other Scripts to Run:" & vbCrLf & vbCrLf &
                OtherFilesString2
        End If
        Return OtherFilesString
    End Function


    ''' <summary>
    ''' Tracks a script file, the files its tags reference and, once run, its history ID. In the
    ''' inverted form built by GetFileScriptReferences the same type describes a referenced file
    ''' instead, with its first referencing script and the history IDs of every script that
    ''' referenced it.
    ''' </summary>
    Public Class FileScript
        ''' <summary>
        ''' A blank or whitespace-only ReferencedByFile is ignored.
        ''' </summary>
        Public Sub New(FileName As String, Optional ReferencedByFile As String = Nothing)
            Me.FileName = FileName
            If CCCBlankLibrary.IsBlankIgnoreSpaces(ReferencedByFile) = False Then
                ReferencedByFiles.Add(ReferencedByFile)
            End If
        End Sub
        Public Property FileName As String
        Public Property DatabaseUpgradeHistoryID As Guid?
        Public Property ParentScriptDatabaseUpgradeHistoryIDs As List(Of Guid) = New List(Of Guid)
        Public Property ReferencedByFiles As List(Of String) = New List(Of String)

        Public Sub AddReferencedByFile(File As String)
            If ReferencedByFiles.Contains(File) = False Then
                ReferencedByFiles.Add(File)
            End If
        End Sub
        Public Sub AddReferencedByFiles(Files As IEnumerable(Of String))
            For Each file As String In Files
                AddReferencedByFile(file)
            Next
        End Sub
        ''' <summary>
        ''' Two instances are equal when their FileName strings match exactly, case included; the
        ''' lists are not compared.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim fs As FileScript = TryCast(obj, FileScript)
            If fs IsNot Nothing AndAlso fs.FileName = FileName Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Inverts per-script reference lists into one entry per referenced file, in first-seen
        ''' order. For example, A naming X and Y and B naming X give X, whose ReferencedByFiles
        ''' holds only A (the first script to name it), and Y with A alone. X's parent IDs are A's
        ''' and B's where those have history IDs. Scripts never run have no history ID, so they add
        ''' no parent ID.
        ''' </summary>
        Public Shared Function GetFileScriptReferences(lfs As List(Of FileScript)) As List(Of FileScript)
            Dim result As List(Of FileScript) = New List(Of FileScript)
            For Each fs As FileScript In lfs
                For Each strReferenceFile In fs.ReferencedByFiles
                    Dim referencedfs As FileScript = result.Find(Function(fs2) fs2.FileName = strReferenceFile)
                    If referencedfs Is Nothing Then
                        referencedfs = New FileScript(strReferenceFile, fs.FileName)
                        result.Add(referencedfs)
                    End If
                    ' Parent IDs are added without repeats, so a script naming the same file in
                    ' two tags contributes its ID once.
                    If fs.DatabaseUpgradeHistoryID IsNot Nothing Then
                        If referencedfs.ParentScriptDatabaseUpgradeHistoryIDs.Contains(fs.DatabaseUpgradeHistoryID.Value) = False Then
                            referencedfs.ParentScriptDatabaseUpgradeHistoryIDs.Add(fs.DatabaseUpgradeHistoryID.Value)
                        End If
                    End If
                Next
            Next
            Return result
        End Function

    End Class

End Class
