' Builds and maintains offline snapshot copies of a data source's rows in a separate database,
' records how each run ended, decides whether reports may read those snapshots, and keeps hidden
' SnapshotID filters on views in step with that choice. ProcessOfflineDataSnapshot takes one of
' two paths. When GetUseNewOfflineCode is True, OfflineDoSnapshot refreshes the nightly snapshot
' ID in place, may copy it to a new historic ID, and builds summary tables along the way.
' Otherwise CreateOfflineDataSnapshot rebuilds the table, staging through a temp table when one
' with a SnapshotID column already exists. Shared state is the UseNewOfflineCode flag, the cached
' nightly snapshot ID and MaxAgeOfSnapshot, all process-wide. Most SQL runs in
' FENSALIXTransactionScope instances opened with TransactionScopeOption.Suppress and
' long-operation timeouts.
#Region "Imports"
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text
Imports System.Transactions
Imports System.Data.SqlClient
Imports System.Data
#End Region

Namespace DataAccess
''' <summary>
''' Shared members call back through GetInstance or CCCbaseSharedReplaceableLibrary(Of
''' FENSALIXOfflineDataLibrary).GetInstance, so the instance those return decides which Overridable
''' implementation runs; instance members called directly run on Me.
''' </summary>
Public Class FENSALIXOfflineDataLibrary : Inherits CCCbaseDataLibrary(Of FENSALIXOfflineDataLibrary)

    ''' <summary>
    ''' Passes False as the UseAsLocalInstance flag to the base library; the overload below lets a
    ''' caller choose.
    ''' </summary>
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region "Public Interface"
    Public Shared Sub ProcessOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' The error text produced by the core is lost here, because the one-argument core overload
        ' passes a literal to its ByRef parameter; use the two-argument overload when the caller
        ' needs the message.
        GetInstance.ProcessOfflineDataSnapshotCore(DataSource)
    End Sub

    Public Shared Function ProcessOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String) As Boolean
        ' Returns True when a snapshot was created or the new offline path ran, and False when the
        ' snapshot was removed, skipped or the database is disabled. strErrorMessage is set only
        ' by the legacy paths, so on the new path it keeps whatever the caller passed in.
        Return GetInstance.ProcessOfflineDataSnapshotCore(DataSource, strErrorMessage)
    End Function

#End Region
    ''' <summary>
    ''' Identifies then removes any old snapshot data based on the important fields and update the snapshot info.
    ''' </summary>
    ''' <param name="DataSource"></param>
    ''' <remarks></remarks>
    Protected Sub RemoveOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' The literal passed to the ByRef parameter receives the error text and is then dropped,
        ' so failures through this overload leave nothing for the caller to see.
        RemoveOfflineDataSnapshot(DataSource, "")
    End Sub

    ''' <summary>
    ''' Identifies then removes any old snapshot data based on the important fields and update the snapshot info.
    ''' </summary>
    ''' <param name="DataSource">The data source.</param>
    ''' <param name="strErrorMessage">any errors are returned back in the ref parameter <paramref name="strErrorMessage"></paramref>.</param>
    ''' <remarks>This function ensures that any snapshotted data is removed.  It also ensures that any failure of the remove process is captured up and converted to a user frendly message.</remarks>
    Protected Overridable Sub RemoveOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String)
        ' Reset first so that Nothing at the end means both steps succeeded; every exception is
        ' caught below and turned into this message rather than thrown.
        strErrorMessage = Nothing
        ' Read before the Try so the Catch can name the data source; if DataSourceRow is Nothing,
        ' the resulting exception escapes this method uncaught.
        Dim strDataSourceCaption As String = DataSource.DataSourceRow.Caption
        ' strStep is updated before each call so the error message names the step that was
        ' running, for example 'removing snapshotted data info'.
        Dim strStep As String = ""
        Try
            strStep = "removing snapshotted data"
            ' With no name override this drops the table named by GetOfflineDBObjectName in the
            ' offline database, and does nothing if it is absent.
            DeleteAnyExistingOfflineData(DataSource)
            strStep = "removing snapshotted data info"
            ' Runs only after the drop returned, so a failed drop leaves the info row in place and
            ' the message reports the first step.
            RemoveOfflineInfo(DataSource)
        Catch Ex As Exception
            strErrorMessage = String.Format("Error encountered while {0} for data source '{1}' : {2}", _
                                            strStep, strDataSourceCaption, FENSALIXApplicationLoggingLibrary.GetMessagesFromException(Ex))
        End Try
    End Sub

    Protected Sub CreateOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' These overloads pass a literal to the ByRef message parameter, so any error text is
        ' discarded.
        CreateOfflineDataSnapshot(DataSource, "")
    End Sub

    Protected Sub CreateOfflineDataSnapshotFromStoredProc(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        CreateOfflineDataSnapshotFromStoredProc(DataSource, "")
    End Sub

    Protected Overridable Sub CreateOfflineDataSnapshotFromStoredProc(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String)
        ' Routes through GetInstance, so a replacement instance's override of the Core method runs
        ' even when this instance was the one called.
        GetInstance.CreateOfflineDataSnapshotFromStoredProcCore(DataSource, strErrorMessage)
    End Sub

    ''' <summary>
    ''' Identifies the data that is marked as important and stores that data in a seperate table in an aggregated form for fast reporting
    ''' </summary>
    ''' <param name="DataSource">The data source.</param>
    ''' <param name="strErrorMessage">any errors are returned back in the ref parameter <paramref name="strErrorMessage"></paramref>.</param>
    ''' <remarks>This function ensures that snapshotted data is created in a seperate database and stores that seperate database reference in a seperate table.  It also ensures that any failure of the create process is captured up and converted to a user frendly message.</remarks>
    Protected Overridable Sub CreateOfflineDataSnapshot(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String)
        ' Nothing at the end means success; UpdateOfflineInfo treats a zero-length message as a
        ' good snapshot.
        strErrorMessage = Nothing
        Dim strDataSourceCaption As String = DataSource.DataSourceRow.Caption
        ' Name of the staging table used when a snapshot table already exists; rows are copied
        ' into it and it is then renamed over the original.
        Dim strTempTableName As String = DataSource.GetOfflineDBObjectName_TempName
        Dim strStep As String = ""
        ' Start time for the duration that UpdateOfflineInfo records at the end, on both success
        ' and failure.
        Dim SnapshotStartTime As DateTime = UtcNow
        ' Stays Nothing unless a historic snapshot ID is allocated below; it is passed on to
        ' UpdateOfflineInfo either way.
        Dim snapShotId As Int32?
        Try
            strStep = "removing old snapshotted temp table"
            ' Clears any temp table left by an earlier run that failed between copying and
            ' renaming, so the create below does not collide with it.
            DeleteAnyExistingOfflineData(DataSource, DataSource.GetOfflineDBObjectName_TempName)
            strStep = "Check if the snapshot table already exists"
            ' DoesOfflineTableExist looks for a SnapshotID column in the table. A table that
            ' exists without that column is therefore handled by the rebuild branch, which drops
            ' it.
            Dim tableExists As Boolean = DoesOfflineTableExist(DataSource)
            Dim blnSuccess As Boolean = True
            ' Existing table: build a fresh table under the temp name, copy the current rows into
            ' it, then drop the old table and rename. This keeps earlier snapshot rows while the
            ' column layout is regenerated.
            If tableExists Then
                strStep = "creating new temp table for snapshotted data snapshot"
                ' Also forces SnapshotID to INT NOT NULL on the temp table, which must happen
                ' before the primary key that includes SnapshotID is added.
                CreateOfflineDataSnapshot_MakeNewTable(DataSource, strTempTableName)
                strStep = "dropping indexes if exists"
                ' Works on the main table name, not the temp one. The old PK_ constraint and IX_
                ' indexes are dropped first because the key added to the temp table takes the same
                ' PK_{main name} constraint name, and SQL Server requires constraint names to be
                ' unique within a schema.
                CreateOfflineDataSnapshot_DropIndexesIfExists(DataSource)
                strStep = "adding primary keys to snapshotted data snapshot"
                ' Adds the clustered key on the data source's key columns plus SnapshotID. Any
                ' failure inside is swallowed by AddIndexes, so the snapshot goes on without a
                ' key.
                CreateOfflineDataSnapshot_AddIndexes(DataSource, strTempTableName, True)

                strStep = "Alter Columns to make the non-PK columns nullable"
                ' Runs after the key is added; the stored procedure receives the offline database
                ' name and the temp table name.
                CreateOfflineDataSnapshot_MakeColumnsNullable(DataSource, strTempTableName)

                strStep = "adding ColumnStore indexes to snapshotted data snapshot"

                ' On a copy failure the exception is re-thrown to the outer Catch, so the
                ' drop-and-rename below is skipped and the old table survives. The half-filled
                ' temp table is dropped at the start of the next run.
                Try
                    strStep = "Copying snapshotted data from old table to the temp table"
                    ' Copies from the main offline table into the temp table with no SnapshotID
                    ' argument; a missing DataSourceID becomes Guid.Empty through
                    ' GetValueOrDefault.
                    CopyOfflineData(DataSource, strTempTableName, DataSource.DataSourceRow.DataSourceID.GetValueOrDefault)
                Catch ex As Exception
                    blnSuccess = False
                    Throw ex
                End Try
                If blnSuccess Then
                    strStep = "removing old snapshotted table"
                    ' The old table is dropped only after the copy succeeded, and before the
                    ' rename, because RenameOfflineTempTable does nothing while a table with the
                    ' main name exists.
                    DeleteAnyExistingOfflineData(DataSource)
                    strStep = "rename snapshotted temp table"
                    RenameOfflineTempTable(DataSource)
                    strStep = "adding indexes to snapshotted data snapshot"
                    ' Secondary indexes are added after the rename, so they are created against
                    ' the table now carrying the main name.
                    CreateOfflineDataSnapshot_AddIndexes(DataSource, False)
                End If
            Else
                ' No usable table: drop whatever carries the main name (for example a table
                ' without a SnapshotID column) and build it from scratch in place.
                strStep = "removing old snapshotted temp table"
                DeleteAnyExistingOfflineData(DataSource)
                strStep = "creating new snapshot table and data"
                CreateOfflineDataSnapshot_MakeNewTable(DataSource)
                strStep = "dropping indexes if exists"
                CreateOfflineDataSnapshot_DropIndexesIfExists(DataSource)
                strStep = "adding primary keys to snapshotted data snapshot"
                CreateOfflineDataSnapshot_AddIndexes(DataSource, True)
                strStep = "Alter Columns to make the non-PK columns nullable"
                ' Nothing makes MakeColumnsNullable fall back to the main table name.
                CreateOfflineDataSnapshot_MakeColumnsNullable(DataSource, Nothing)
                strStep = "adding indexes to snapshotted data snapshot"
                CreateOfflineDataSnapshot_AddIndexes(DataSource, False)
            End If
            strStep = "Tidy Existing Snapshot Data"
            ' Both branches reach these housekeeping calls only when every earlier step succeeded;
            ' an exception here is reported with its step name like any other.
            FENSALIX_DataSource_OfflineInfoDataTable.TidyExistingSnapshotData(DataSource)
            strStep = "Delete Redundant Snapshots"
            FENSALIX_DataSource_SnapshotDataTable.DeleteRedundantSnapshots()
            With DataSource.DataSourceRow
                ' A historic copy is made when any of the Daily, Weekly or Monthly flags is set; a
                ' null flag counts as False.
                If .DailySnapshot.GetValueOrDefault OrElse .WeeklySnapshot.GetValueOrDefault OrElse .MonthlySnapshot.GetValueOrDefault Then
                    strStep = "Add new snapshot info in the Snapshot table"
                    ' Allocates a new snapshot ID and keeps it in snapShotId, so UpdateOfflineInfo
                    ' records it even if the copy below fails.
                    snapShotId = FENSALIX_DataSource_SnapshotDataTable.AddNewSnapshot(Nothing)
                    strStep = "Make snapshots by copying from the nightly snapshot data"
                    ' With no target table name, CopyOfflineData copies from the main table into
                    ' that same main table, tagging the copied rows with the new ID.
                    CopyOfflineData(DataSource, snapShotId, DataSource.DataSourceRow.DataSourceID.GetValueOrDefault)
                End If
            End With
            ' Skipped when any step throws, because the Catch jumps past it.
            FENSALIX_DataSource_OfflineInfoDataTable.InvalidDataCache()
        Catch Ex As Exception
            ' The message starts as the text GetMessagesFromException returns and is replaced only
            ' in the linked-server case below.
            Dim strMessage As String = FENSALIXApplicationLoggingLibrary.GetMessagesFromException(Ex)
            Dim SQLException As SqlClient.SqlException = CCCSQLErrorFormatter.TryConvertExceptionToSQLException(Ex)
            ' A SQL error numbered 7202 whose text mentions sys.servers is reported as a missing
            ' linked server, as the messages below state; any other error keeps its own text.
            If SQLException IsNot Nothing AndAlso SQLException.Number = 7202 AndAlso strMessage.IndexOf("sys.servers", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ' Looks up the connection info whose physical database matches the data source's
                ' DatabaseName, so the message can name that server.
                Dim dbconnectinfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfoForPhysicalDBName(DataSource.DataSourceRow.DatabaseName)
                Dim linkedServerName As String = Nothing
                If dbconnectinfo IsNot Nothing Then linkedServerName = dbconnectinfo.ServerName
                Dim mainServerName As String = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.ServerName
                ' Len of Nothing is 0, so when no connection info was found the generic wording
                ' without server names is used.
                If Len(linkedServerName) > 0 Then
                    strMessage = String.Format("The snapshot cannot be created because a linked server has not been set up from {0} to {1}. Please contact your system administrator for assistance.", mainServerName, linkedServerName)
                Else
                    strMessage = String.Format("The snapshot cannot be created because a linked server has not been set up from the main database to the database your data source is based on. Please contact your system administrator for assistance.", strDataSourceCaption)
                End If
            End If
            ' Example: a copy failure on caption 'Sales' gives "Error encountered while Copying
            ' snapshotted data from old table to the temp table for data source 'Sales' : "
            ' followed by the message.
            strErrorMessage = String.Format("Error encountered while {0} for data source '{1}' : {2}", _
                                            strStep, strDataSourceCaption, strMessage)
        End Try
        ' Sits outside the Try, so the info row is written after both success and failure. The
        ' message's length decides the success flag, and an exception thrown here reaches the
        ' caller.
        UpdateOfflineInfo(DataSource, strErrorMessage, UtcNow.Subtract(SnapshotStartTime), snapShotId)
    End Sub

    Public Overloads Sub DeleteAnyExistingOfflineData(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' CStr(Nothing) selects the String overload with a blank name, which falls back to the
        ' main offline table name.
        DeleteAnyExistingOfflineData(DataSource, CStr(Nothing))
    End Sub

    ''' <summary>
    ''' Drops the named table in the offline database if it exists. The name is placed into the SQL
    ''' text in quotes and brackets rather than passed as a parameter.
    ''' </summary>
    Public Overridable Overloads Sub DeleteAnyExistingOfflineData(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DBObjectNameOverride As String)
        Dim strDBObjectName As String = DBObjectNameOverride
        If FENSALIXBlankLibrary.IsBlank(strDBObjectName) Then
            strDBObjectName = DataSource.GetOfflineDBObjectName
        End If
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
        ' IF EXISTS makes the drop a no-op when the table is absent, so callers can run it before
        ' creating a table or after a failure.
        params.CommandText = String.Format("IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '{0}') DROP TABLE [{0}]", strDBObjectName)
        params.TimeoutType = TimeOutType.LongOperations
        ' Runs on the data source's offline connection with Suppress, so the DDL is not enlisted
        ' in a transaction the caller may hold; Complete is skipped if the command throws.
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Counts tables with the main offline name on the offline connection. Throws
    ''' FENSALIXTechnicalException when no offline connection info exists or when the query fails;
    ''' the exception carries the caption and the original message.
    ''' </summary>
    Public Shared Function DoesSnapshotDatabaseTableExist(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet) As Boolean
        Dim strDBObjectName As String = DataSource.GetOfflineDBObjectName
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, Nothing, Nothing)
        params.CommandText = "SELECT Count(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @TableName"
        params.AddParameter("@TableName", strDBObjectName)
        Dim blnExists As Boolean = False
        FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSource, True)
        Dim dbinfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(DataSource)
        If dbinfo Is Nothing Then
            Throw New FENSALIXTechnicalException("Unable to locate valid database connection information for data source '" & DataSource.DataSourceRow.Caption & "'")
        End If
        Using scopeAsSuppress As New FENSALIXTransactionScope(dbinfo, TransactionScopeOption.Suppress)
            Try
                ' The COUNT(*) result is read as a Boolean, so any non-zero count reports the
                ' table as present.
                blnExists = CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecuteScalar(Of Boolean)(params)
            Catch Ex As Exception
                Throw New FENSALIXTechnicalException("Error while accessing snapshots database for data source '" & DataSource.DataSourceRow.Caption & "': " & Ex.Message, Ex)
            End Try
            scopeAsSuppress.Complete()
        End Using
        Return blnExists
    End Function

    Public Overloads Sub CreateOfflineDataSnapshot_MakeNewTable(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' Nothing for the name override means the table is created under the main offline name.
        CreateOfflineDataSnapshot_MakeNewTable(DataSource, Nothing)
    End Sub

    ''' <summary>
    ''' The CREATE statement comes from the table adapter for this data source. SnapshotID is then
    ''' forced to INT NOT NULL in a separate scope, so it can take part in the primary key.
    ''' </summary>
    Public Overridable Overloads Sub CreateOfflineDataSnapshot_MakeNewTable(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DBObjectNameOverride As String)
        Using scopeAsSuppress As New FENSALIXTransactionScope(TransactionScopeOption.Suppress)
            ' A fresh typed table for the data source supplies the adapter that writes the offline
            ' SQL.
            Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
            Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
            params.CommandText = tblOffline.TableAdapter.BuildSQLForCreatingOfflineData(tblOffline, DataSource, DBObjectNameOverride)
            params.TimeoutType = TimeOutType.LongOperations
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
        AlterSnapshotIDColumn(DataSource, DBObjectNameOverride)
    End Sub

    ''' <summary>
    ''' Resolves a blank override to the main name, then calls the stored procedure with the offline
    ''' database name and the table name, suppressed and with the long timeout.
    ''' </summary>
    Public Overridable Overloads Sub CreateOfflineDataSnapshot_MakeColumnsNullable(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DBObjectNameOverride As String)
        Dim strDBObjectName As String = DBObjectNameOverride
        If FENSALIXBlankLibrary.IsBlank(strDBObjectName) Then
            strDBObjectName = DataSource.GetOfflineDBObjectName
        End If
        Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
        Dim params As New FENSALIXDataCommandParameters("", CommandType.StoredProcedure, "SCHEMA", Nothing)
        params.CommandText = "_FENSALIX_CopyOfflineData_MakeColumnsNullable"
        params.TimeoutType = TimeOutType.LongOperations
        params.AddParameter("@OfflineDatabaseName", tblOffline.TableAdapter.GetOfflineDatabaseName(DataSource))
        params.AddParameter("@SourceTableName", strDBObjectName)
        Using scopeAsSuppress As New FENSALIXTransactionScope(TransactionScopeOption.Suppress)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Executes the INSERT built by the data source's adapter for the offline data, in its own
    ''' suppressed scope.
    ''' </summary>
    Public Overridable Sub CreateOfflineDataSnapshot_InsertNewData(ByVal DataSource As FENSALIXDataSourceDataSet)
        Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
        params.CommandText = tblOffline.TableAdapter.BuildSQLForInsertingOfflineData(tblOffline, DataSource)
        params.TimeoutType = TimeOutType.LongOperations
        Using scopeAsSuppress As New FENSALIXTransactionScope(TransactionScopeOption.Suppress)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Drops PK_{name} if such a primary key constraint exists, then each index named IX_{name}_…,
    ''' all on the main offline table and within one suppressed scope. For a main name 'X' the
    ''' constraint looked for is 'PK_X'.
    ''' </summary>
    Public Overridable Sub CreateOfflineDataSnapshot_DropIndexesIfExists(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
            Dim DBOBjectName As String = DataSource.GetOfflineDBObjectName
            Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
            params.CommandText = String.Format("IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS WHERE  CONSTRAINT_TYPE = 'PRIMARY KEY' AND CONSTRAINT_NAME = 'PK_{0}' ) BEGIN ALTER TABLE [{0}] DROP CONSTRAINT [PK_{0}] END ", DBOBjectName)
            params.TimeoutType = TimeOutType.LongOperations
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)

            ' The index list is read inside the same scope; each DROP reuses the same parameters
            ' object with new command text.
            Dim strIndexes() As String = GetSnapshotIndexesForDataSource(DataSource)
            For Each strIndex As String In strIndexes
                ' DROP INDEX in the table.index form, qualified by dbo.
                params.CommandText = String.Format("DROP INDEX [dbo].[{0}].[{1}]", DBOBjectName, strIndex)
                CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            Next
            scopeAsSuppress.Complete()
        End Using
    End Sub

    Public Overloads Sub CreateOfflineDataSnapshot_AddIndexes(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal AddPrimaryKeys As Boolean)
        ' Passing Nothing resolves to the main offline table name.
        CreateOfflineDataSnapshot_AddIndexes(DataSource, Nothing, AddPrimaryKeys)
    End Sub

    Public Overridable Overloads Sub CreateOfflineDataSnapshot_AddIndexes(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DBObjectNameOverride As String, ByVal AddPrimaryKeys As Boolean)
        ' The empty Catch below swallows every failure, including a primary key that cannot be
        ' created over duplicate rows, so callers continue as if the indexes were added.
        Try
            Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
                Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
                Dim sqlWriter As CCCSQLLanguageWriter = tblOffline.TableAdapter.SQLLanguageWriter
                ' View over the data source, used to check that each key column is valid for
                ' offline use.
                Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSource, Nothing)

                ' Key path: every key column is made NOT NULL in the database and then checked. If
                ' any is missing, not available offline or not valid for the view, no primary key
                ' is added at all.
                If AddPrimaryKeys Then
                    Dim blnOK As Boolean = True
                    Dim strDBTable As String = DBObjectNameOverride
                    If FENSALIXBlankLibrary.IsBlank(DBObjectNameOverride) Then
                        strDBTable = DataSource.GetOfflineDBObjectName
                    End If

                    Dim lstPrimaryKeyColumns As New List(Of String)
                    For Each col As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow In DataSource.Columns.GetPrimaryKeyColumns
                        lstPrimaryKeyColumns.Add(col.DataSourceColumnName)
                        ' Runs before the validity check, so a column can be altered to NOT NULL
                        ' even when the loop then stops without adding the key.
                        EnsureDBColumnIsNotNull(strDBTable, col.DataSourceColumnName)
                        Dim dsCol As ICCCAvailableColumn = DataSource.FindByColumnName(col.DataSourceColumnName)
                        ' A key column missing from the data source's available columns also stops
                        ' the key from being built.
                        If dsCol Is Nothing OrElse Not sqlWriter.SQLLanguageFormatter.ShouldColumnBeAvailableOffline(dsCol, DataSource) OrElse Not FENSALIXDataViewDataSet.IsValidAvailableColumn(dsCol, dstView) Then
                            blnOK = False
                            Exit For
                        End If
                    Next
                    ' No key columns means no constraint: SnapshotID alone is never made a key.
                    If blnOK AndAlso lstPrimaryKeyColumns.Count > 0 Then
                        ' SnapshotID goes last, so each snapshot ID holds its own copy of every
                        ' key. Key columns OrderID and LineNo give
                        ' "[OrderID],[LineNo],[SnapshotID]".
                        lstPrimaryKeyColumns.Add("SnapshotID")
                        Dim strColumns() As String = lstPrimaryKeyColumns.ToArray
                        Dim strColumnsAsCSV As String = "[" & String.Join("],[", strColumns) & "]"

                        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
                        ' The constraint is named after the main table even when it is added to
                        ' the temp table, so the name stays right after the rename; the old one
                        ' must have been dropped first.
                        params.CommandText = String.Format("ALTER TABLE dbo.[{0}] ADD CONSTRAINT [PK_{2}] PRIMARY KEY CLUSTERED ({1}) ON [PRIMARY]", strDBTable, strColumnsAsCSV, DataSource.GetOfflineDBObjectName)
                        params.TimeoutType = TimeOutType.LongOperations
                        CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
                    End If
                Else
                    ' Non-key path: all other indexes come from the adapter.
                    tblOffline.TableAdapter.AddAllIndexesRequiredForOfflineDataTable(tblOffline)
                End If
                ' Not reached when anything above throws; the swallowing Catch then ends the scope
                ' without completion.
                scopeAsSuppress.Complete()
            End Using
        Catch Ex As Exception
        End Try
    End Sub

    Protected Overridable Function GetSnapshotIndexesForDataSource(ByVal DataSource As FENSALIXDataSourceDataSet) As String()
        ' Throws on a Nothing data source; returns an empty array when no index matches.
        FENSALIXCheck.CheckNotNothing(DataSource, "DataSource")
        Dim lst As New List(Of String)
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
        ' Matches the pattern 'IX_' + name + '_%' against sys.indexes of whatever database the
        ' command runs on, filtering by index name only, not by table.
        params.CommandText = "SELECT [name] FROM sys.indexes WHERE name LIKE 'IX_' + @ObjectName + '_%'"
        params.AddParameter("@ObjectName", DataSource.GetOfflineDBObjectName)
        params.TimeoutType = TimeOutType.LongOperations
        Dim dt As New DataTable("Indexes")
        ' Runs in the caller's context; at its one use, in DropIndexesIfExists, that is the
        ' suppressed offline scope.
        CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecuteFillDataTable(params, dt)
        For Each dr As DataRow In dt.Rows
            lst.Add(CStr(dr("name")))
        Next
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Alters SnapshotID to INT NOT NULL on the given table or on the main one. SQL Server rejects
    ''' this if the column is missing or any row holds NULL, and the exception propagates.
    ''' </summary>
    Public Overridable Sub AlterSnapshotIDColumn(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DBObjectNameOverride As String)
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
            Dim strDBObjectName As String = DBObjectNameOverride
            If FENSALIXBlankLibrary.IsBlank(DBObjectNameOverride) Then
                strDBObjectName = DataSource.GetOfflineDBObjectName
            End If
            Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
            params.CommandText = String.Format("ALTER TABLE dbo.[{0}] ALTER COLUMN SnapshotID INT NOT NULL ", strDBObjectName)
            params.TimeoutType = TimeOutType.LongOperations
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Builds one T-SQL batch that reads the column's nullability, type and character length from
    ''' INFORMATION_SCHEMA.COLUMNS. Only when the column is nullable does it run a dynamically built
    ''' ALTER COLUMN … NOT NULL; a column that is already NOT NULL, or is not found, is left alone.
    ''' </summary>
    Friend Shared Sub EnsureDBColumnIsNotNull(ByVal TableName As String, ByVal ColumnName As String)
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("DECLARE @DataType AS VARCHAR(30),@DataTypeLength AS VARCHAR(30),@IsNull AS VARCHAR(10)")
        sql.AppendLine("SELECT @IsNull=IS_NULLABLE, @DataType=DATA_TYPE, @DataTypeLength=CHARACTER_MAXIMUM_LENGTH")
        sql.AppendLine("FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TableName AND COLUMN_NAME = @ColumnName")
        sql.AppendLine("IF @IsNull='YES'")
        sql.AppendLine("BEGIN")
        sql.AppendLine(" DECLARE @SQL AS NVARCHAR(2000)")
        ' Character length is present only for character and binary types. For example, nvarchar
        ' with length 100 becomes 'nvarchar(100) NOT NULL', while int stays 'int NOT NULL'.
        sql.AppendLine(" IF @DataTypeLength IS NOT NULL SET @DataType = @DataType + '(' + @DataTypeLength + ')'")
        sql.AppendLine(" SET @SQL = 'ALTER TABLE dbo.[' + @TableName + '] ALTER COLUMN [' + @ColumnName + '] ' + @DataType + ' NOT NULL'")
        ' ALTER COLUMN cannot take its type as a parameter, so the statement is assembled as a
        ' string and run through sp_executesql.
        sql.AppendLine(" EXEC sp_executesql @SQL")
        sql.AppendLine("END")
        ' Table and column names travel as parameters to the lookup. No transaction scope is
        ' opened here, so the batch runs in whatever scope the caller has.
        Dim params As New FENSALIXDataCommandParameters(sql.ToString, CommandType.Text, "SCHEMA", Nothing)
        params.AddParameter("@TableName", TableName)
        params.AddParameter("@ColumnName", ColumnName)
        CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
    End Sub

    Public Shared Function ShouldColumnBeAddedAsAnIndexByDefault(ByVal col As FENSALIX_DataSource_ColumnRow) As Boolean
        ' Delegates to the overridable core, which returns False unless a replacement instance
        ' overrides it.
        Return CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.ShouldColumnBeAddedAsAnIndexByDefaultCore(col)
    End Function

    Public Shared Sub UpdateOfflineInfo(ByVal DataSource As FENSALIXDataSourceDataSet, _
                                        ByVal ErrorMessage As String)
        ' These convenience overloads record a zero duration and no snapshot ID.
        UpdateOfflineInfo(DataSource, ErrorMessage, New TimeSpan(0L), Nothing)
    End Sub

    Public Shared Sub UpdateOfflineInfo(ByVal DataSource As FENSALIXDataSourceDataSet, _
                                        ByVal ErrorMessage As String, _
                                        ByVal TimeTaken As TimeSpan)
        UpdateOfflineInfo(DataSource, ErrorMessage, TimeTaken, Nothing)
    End Sub

    Public Shared Sub UpdateOfflineInfo(ByVal DataSource As FENSALIXDataSourceDataSet, _
                                        ByVal ErrorMessage As String, _
                                        ByVal TimeTaken As TimeSpan, _
                                        ByVal SnapshotID As Int32?)
        ' No TransactionScopeOption is passed here, unlike the suppressed scopes elsewhere in the
        ' file.
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource))
            Dim databaseSize As CCCDBSize = Nothing
            Dim dataSourceId As Global.System.Guid
            Dim blnSnapshotOK As Boolean
            Dim intSnapshotSizeInMB As Integer
            Try
                ' A failure to read the size is ignored; the size then counts as 0 below.
                databaseSize = FENSALIXDatabaseInfoLibrary.GetDatabaseObjectOfflineSize(DataSource)
            Catch Ex As Exception
            End Try
            ' Value throws when DataSourceID is Nothing, so a data source without an ID cannot
            ' record info.
            dataSourceId = DataSource.DataSourceRow.DataSourceID.Value
            ' Success means simply an empty or Nothing message.
            blnSnapshotOK = (Len(ErrorMessage) = 0)
            Dim tblOfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()
            tblOfflineInfo.UserProps = DataSource.UserProps
            If databaseSize Is Nothing OrElse databaseSize.TotalSizeInMB = 0 Then
                intSnapshotSizeInMB = 0
            Else
                ' Snapshots smaller than 1 MB are still recorded as 1 MB so that they don't look empty
                intSnapshotSizeInMB = CInt(databaseSize.TotalSizeInMB)
                ' Example: a size of 0.4 MB rounds to 0 through CInt and is recorded as 1, and
                ' 12.6 MB becomes 13; a reported size of exactly 0 was already recorded as 0
                ' above.
                If intSnapshotSizeInMB < 1 Then intSnapshotSizeInMB = 1
            End If
            ' The adapter stores the size, success flag, message, duration and optional snapshot
            ' ID for this data source ID.
            tblOfflineInfo.TableAdapter.UpdateInfo(dataSourceId, intSnapshotSizeInMB, blnSnapshotOK, ErrorMessage, TimeTaken, SnapshotID)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the info for the data source ID through the adapter. No scope is opened here, so it
    ''' runs in whatever scope the caller has.
    ''' </summary>
    Public Shared Sub RemoveOfflineInfo(ByVal DataSource As FENSALIXDataSourceDataSet)
        Dim dataSourceId As Global.System.Guid
        dataSourceId = DataSource.DataSourceRow.DataSourceID.Value
        Dim tblOfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()
        tblOfflineInfo.UserProps = DataSource.UserProps
        tblOfflineInfo.TableAdapter.RemoveInfo(dataSourceId)
    End Sub

    ''' <summary>
    ''' Renames the temp table to the main name with the offline database's sp_rename, but only when
    ''' the temp table exists and the main name is free; otherwise the statement does nothing.
    ''' </summary>
    Public Overridable Sub RenameOfflineTempTable(ByVal DataSource As FENSALIXDataSourceDataSet)
        Dim strDBObjectName As String = DataSource.GetOfflineDBObjectName
        Dim strTempDBObjectName As String = DataSource.GetOfflineDBObjectName_TempName
        Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
        ' Both checks read the offline database's INFORMATION_SCHEMA by prefixing the database
        ' name, so the command does not depend on which database the connection starts in.
        params.CommandText = String.Format("IF EXISTS(SELECT * FROM {2}.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '{0}') AND " & _
                             "NOT EXISTS(SELECT * FROM {2}.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '{1}') " & _
                             "EXEC {2}..sp_rename '{0}', '{1}'", strTempDBObjectName, strDBObjectName, tblOffline.TableAdapter.GetOfflineDatabaseName(DataSource))
        params.TimeoutType = TimeOutType.LongOperations
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    Public Overloads Sub CopyOfflineData(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal TABLE_NAME_CopyTo As String, ByVal DataSourceID As Global.System.Guid)
        ' Copy into a named table without a snapshot ID; this is how rows move into the temp
        ' table.
        CopyOfflineData(DataSource, TABLE_NAME_CopyTo, Nothing, DataSourceID)
    End Sub

    Public Overloads Sub CopyOfflineData(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal SnapshotID As Int32?, ByVal DataSourceID As Global.System.Guid)
        ' Copy back into the main table under a given snapshot ID.
        CopyOfflineData(DataSource, Nothing, SnapshotID, DataSourceID)
    End Sub

    ''' <summary>
    ''' The source is always the main offline table, and a blank target defaults to it, which is how
    ''' historic IDs are filled inside the same table. The work is done by the
    ''' _FENSALIX_CopyOfflineData stored procedure. It receives the offline database name, both
    ''' table names, the snapshot ID (possibly Nothing) and the data source ID.
    ''' </summary>
    Public Overridable Overloads Sub CopyOfflineData(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal TABLE_NAME_CopyTo As String, ByVal SnapshotID As Int32?, ByVal DataSourceID As Global.System.Guid)
        Dim strDBObjectName As String = DataSource.GetOfflineDBObjectName
        Dim tblOffline As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
        If FENSALIXBlankLibrary.IsBlank(TABLE_NAME_CopyTo) Then
            TABLE_NAME_CopyTo = strDBObjectName
        End If
        Dim params As New FENSALIXDataCommandParameters("", CommandType.StoredProcedure, "SCHEMA", Nothing)
        params.CommandText = String.Format("_FENSALIX_CopyOfflineData")
        params.AddParameter("@DatabaseName", tblOffline.TableAdapter.GetOfflineDatabaseName(DataSource))
        params.AddParameter("@TABLE_NAME_CopyFrom", strDBObjectName)
        params.AddParameter("@TABLE_NAME_CopyTo", TABLE_NAME_CopyTo)
        params.AddParameter("@SnapshotID", SnapshotID)
        params.AddParameter("@DataSourceID", DataSourceID)
        params.TimeoutType = TimeOutType.LongOperations
        ' This scope is opened without connection info, unlike the offline-connection scopes used
        ' for the DDL calls.
        Using scopeAsSuppress As New FENSALIXTransactionScope(TransactionScopeOption.Suppress)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Returns True only when a table with the main name has a SnapshotID column, so a table in the
    ''' older layout without that column reads as absent.
    ''' </summary>
    Public Overridable Function DoesOfflineTableExist(ByVal DataSource As FENSALIXDataSourceDataSet) As Boolean
        Dim strDBObjectName As String = DataSource.GetOfflineDBObjectName
        Dim DoesTableExist As Boolean = False
        Dim params As New FENSALIXDataCommandParameters("", CommandType.Text, "SCHEMA", Nothing)
        params.CommandText = "IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TableName AND COLUMN_NAME ='SnapshotID') SELECT 1 ELSE SELECT 0"
        params.AddParameter("@TableName", strDBObjectName)
        Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
            ' The query returns 1 or 0, which is read directly as a Boolean.
            DoesTableExist = CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecuteScalar(Of Boolean)(params)
            scopeAsSuppress.Complete()
        End Using
        Return DoesTableExist
    End Function

    ''' <summary>
    ''' Overdue when the snapshot table is missing, or when the info load for this data source does
    ''' not give exactly one row. It is also overdue when that row has no last time, or when the
    ''' frequency is missing or 0. Otherwise the time rule in the other overload decides.
    ''' </summary>
    Public Shared Function GetIsSnapshotOverdue(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet) As Boolean
        Dim isOverdue As Boolean
        If Not DoesSnapshotDatabaseTableExist(DataSource) Then
            isOverdue = True
        Else
            Dim tblOffline As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()
            Dim vwOffline As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblOffline)
            ' Loads the offline info rows filtered by this data source ID.
            vwOffline.Columns.AddDBColumns(False, False)
            vwOffline.Filters.SetColumnFilter(tblOffline.DataSourceIDColumn, DataSource.DataSourceRow.DataSourceID)
            tblOffline.TableAdapter.Load(tblOffline, vwOffline)
            ' A count of exactly 1 is required, so duplicate info rows also count as overdue.
            If tblOffline.Count = 1 AndAlso tblOffline.Item(0).LastSnapshotTime.HasValue AndAlso DataSource.DataSourceRow.SnapshotFrequencyID.HasValue AndAlso CInt(DataSource.DataSourceRow.SnapshotFrequencyID.Value) <> 0 Then
                isOverdue = GetIsSnapshotOverdue(tblOffline.Item(0).LastSnapshotTime.Value, DataSource.DataSourceRow.SnapshotFrequencyID.Value)
            Else
                isOverdue = True
            End If
        End If
        Return isOverdue
    End Function

    ''' <summary>
    ''' Each period gets 6 hours of slack. For Daily at 10:00 the cut-off is 16:00 the previous day,
    ''' so a snapshot from 15:00 yesterday is overdue and one from 17:00 is not; a daily snapshot is
    ''' therefore overdue 18 hours after it ran. Weekly is overdue after 6 days 18 hours, and
    ''' Monthly after one calendar month less 6 hours. Unknown frequencies are never overdue.
    ''' </summary>
    Public Shared Function GetIsSnapshotOverdue(ByVal LastSnapshotDate As DateTime, ByVal frequency As SnapshotFrequency) As Boolean
        Dim blnIsOverdue As Boolean = False
        ' The clock follows the offline mode: UTC with the new code and local time otherwise.
        ' LastSnapshotDate must therefore use the matching time base; the new code's
        ' OfflineUpdateInfo writes UtcNow.
        Dim currTime As DateTime = If(GetUseNewOfflineCode(), UtcNow, Now)
        Select Case frequency
            Case SnapshotFrequency.Monthly
                blnIsOverdue = LastSnapshotDate <= currTime.AddMonths(-1).AddHours(6)
            Case SnapshotFrequency.Weekly
                blnIsOverdue = LastSnapshotDate <= currTime.AddDays(-7).AddHours(6)
            Case SnapshotFrequency.Daily
                blnIsOverdue = LastSnapshotDate <= currTime.AddDays(-1).AddHours(6)
            Case Else
                blnIsOverdue = False
        End Select
        Return blnIsOverdue
    End Function

    ''' <summary>
    ''' Maximum snapshot age in days, used by IsOfflineInfoUpToDate; Nothing, or a value of 0 or
    ''' less, turns the age check off. The value is shared across the whole process.
    ''' </summary>
    Private Shared m_intMaxAgeOfSnapshot As Int32? = Nothing
    Public Shared Property MaxAgeOfSnapshot() As Int32?
        Get
            Return m_intMaxAgeOfSnapshot
        End Get
        Set(ByVal value As Int32?)
            m_intMaxAgeOfSnapshot = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the offline info and takes the single row for this data source and the nightly
    ''' snapshot ID. The snapshot is OK only if it completed without a message, has an acceptable
    ''' size on the legacy path, and is not too old.
    ''' </summary>
    Private Shared Function IsOfflineInfoOK(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet) As Boolean
        Dim OK As Boolean

        Dim tblOfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()
        tblOfflineInfo.UserProps = DataSource.UserProps

        Dim view As FENSALIXDataViewDataSet = Nothing
        Dim forcingErrorForIsOfflineInfoOK As Boolean = False

        Try
            ' The first attempt loads every info row with no filter; AllowReloadData is switched
            ' off before loading.
            FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(tblOfflineInfo, True)
            view = FENSALIXDataViewDataSet.CreateDataView(tblOfflineInfo)
            view.Columns.AddDBColumns(False, False)
            tblOfflineInfo.AllowReloadData = False
            tblOfflineInfo.TableAdapter.Load(tblOfflineInfo, view)
        Catch ex As Exception
            ' Any failure in the first load is not rethrown; it triggers a second attempt on a
            ' fresh table.
            forcingErrorForIsOfflineInfoOK = True
        End Try
        If forcingErrorForIsOfflineInfoOK Then
            Try
                tblOfflineInfo = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()
                tblOfflineInfo.UserProps = DataSource.UserProps
                view = FENSALIXDataViewDataSet.CreateDataView(tblOfflineInfo)
                view.Columns.AddDBColumns(False, False)
                tblOfflineInfo.AllowReloadData = False
                ' The retry filters on SnapshotID 0 and uses LoadTable; if this also fails, the
                ' data is reported as not OK.
                view.Filters.SetColumnFilter(tblOfflineInfo.SnapshotIDColumn, 0)
                tblOfflineInfo.TableAdapter.LoadTable(tblOfflineInfo, view, Nothing)
            Catch ex As Exception
                Return False
            End Try
        End If
        ' On providers other than MySQL this is 0, matching the retry filter above.
        Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(tblOfflineInfo.UserProps)

        ' Rows whose IDs are Nothing compare as Guid.Empty or 0, so a row with no SnapshotID
        ' matches a nightly ID of 0.
        Dim arowSnapshots As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_OfflineInfoRow() = (From row As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_OfflineInfoRow In tblOfflineInfo Where row.DataSourceID.GetValueOrDefault = DataSource.DataSourceRow.DataSourceID.GetValueOrDefault AndAlso row.SnapshotID.GetValueOrDefault = NightlySnapshotID).ToArray
        ' Exactly one matching row is required; none or several mean not OK.
        If arowSnapshots.Length = 1 Then
            Dim RowSnapshot As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_OfflineInfoRow = arowSnapshots(0)
            ' If the snapshot was done, but had errors then it's not OK either
            If RowSnapshot.WasSnapshotCompleted.GetValueOrDefault AndAlso Len(RowSnapshot.StatusMessage) = 0 AndAlso _
               (GetUseNewOfflineCode() OrElse (RowSnapshot.SnapshotSize.HasValue AndAlso RowSnapshot.SnapshotSize.Value >= 0)) Then
                ' Finally also check that it's not out of date
                OK = IsOfflineInfoUpToDate(RowSnapshot)
            Else
                ' A snapshot is unusable if it did not complete, has a non-empty status message,
                ' or (on the legacy path) has a missing or negative size.
                OK = False
            End If
        Else
            OK = False
        End If
        Return OK
    End Function

    ''' <summary>
    ''' Valid unless three things all hold: a positive maximum age is set, the row has a last time,
    ''' and its age in whole days exceeds the maximum.
    ''' </summary>
    Private Shared Function IsOfflineInfoUpToDate(ByVal rowSnapShot As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_OfflineInfoRow) As Boolean
        FENSALIXCheck.CheckNotNothing(rowSnapShot, "rowSnapShot")
        Dim Valid As Boolean
        If m_intMaxAgeOfSnapshot.HasValue AndAlso m_intMaxAgeOfSnapshot.Value > 0 Then
            If rowSnapShot.LastSnapshotTime.HasValue Then
                Dim NowLocal As Global.System.DateTime = If(GetUseNewOfflineCode(), UtcNow, Now)
                ' CLng rounds TotalDays to the nearest whole number, with ties going to even. With
                ' a maximum of 2, an age of 2.4 days rounds to 2 and is valid, 2.6 rounds to 3 and
                ' is not, and 2.5 rounds to 2.
                Dim intSnapshotAgeInDays As Long = CLng(NowLocal.Subtract(rowSnapShot.LastSnapshotTime.Value).TotalDays)
                Valid = intSnapshotAgeInDays <= m_intMaxAgeOfSnapshot.Value
            Else
                Valid = True
            End If
        Else
            Valid = True
        End If
        Return Valid
    End Function

    Public Shared Function IsOfflineDataOKToUse(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet) As Boolean
        Return IsOfflineDataOKToUse(DataSource, False)
    End Function

    Public Shared Function IsOnlineDataOKToUse(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet) As Boolean
        ' Value throws when DataSourceAvailability is Nothing.
        Dim intAvailableData As Global.EvlaVan.TorbeRel.VallaDor.DataToUse = DataSource.DataSourceRow.DataSourceAvailability.Value
        ' Live data is refused only when the offline feature is on and the data source is
        ' OfflineOnly.
        Return Not FENSALIXFeatures.IsOfflineDataEnabled OrElse intAvailableData <> TorbeRel.VallaDor.DataToUse.OfflineOnly
    End Function

    ''' <summary>
    ''' Decides whether a data source's offline data can be read. The feature switch is checked
    ''' first, then the availability setting when asked for, then the kind of database, and finally
    ''' the snapshot info and table.
    ''' </summary>
    Public Shared Function IsOfflineDataOKToUse(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, _
                                                ByVal blnCheckDataSourceSupportsOfflineData As Boolean) As Boolean
        If FENSALIXFeatures.IsOfflineDataEnabled Then
            ' Read even when blnCheckDataSourceSupportsOfflineData is False, so a Nothing
            ' availability throws in either case.
            Dim intAvailableData As Global.EvlaVan.TorbeRel.VallaDor.DataToUse = DataSource.DataSourceRow.DataSourceAvailability.Value
            ' With the check off, availability is ignored; with it on, OnlineOnly data sources are
            ' refused.
            If Not blnCheckDataSourceSupportsOfflineData OrElse intAvailableData <> TorbeRel.VallaDor.DataToUse.OnlineOnly Then
                Dim DBInfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSource, False)
                ' A database that supports reports and is not the system database is accepted
                ' without looking at any snapshot.
                If DBInfo IsNot Nothing AndAlso DBInfo.SupportsReports AndAlso Not DBInfo.IsSystem Then
                    Return True
                Else
                    ' AndAlso runs the info check first; the table-existence query runs only when
                    ' the info is OK.
                    Return IsOfflineInfoOK(DataSource) AndAlso DoesSnapshotDatabaseTableExist(DataSource)
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks if the passed report uses offline data if available
    ''' </summary>
    ''' <param name="Report">The report to check</param>
    ''' <returns></returns>
    ''' <remarks>The report passed in in which ShouldUseOfflineData = True and where the DataSource of the report is available offline</remarks>
    Public Shared Function IsOfflineDataOKToUse(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet) As Boolean
        Return IsOfflineDataOKToUse(Report, False)
    End Function

    ''' <summary>
    ''' Determines if a report is set to use Offline data
    ''' </summary>
    ''' <param name="Report">The report to check</param>
    ''' <param name="blnCheckReportDataSourceSupportsOfflineData">Specifies whether we need to check the report's datasource supports snapshots
    ''' before saying that offline data isn't OK to use</param>
    ''' <returns>The report is found where ShouldUseOfflineData = True and where the DataSource of the report is available offline</returns>
    ''' <remarks></remarks>
    Public Shared Function IsOfflineDataOKToUse(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet, _
                                                ByVal blnCheckReportDataSourceSupportsOfflineData As Boolean) As Boolean
        If FENSALIXFeatures.IsOfflineDataEnabled Then
            ' Needs exactly one report row, a DataSourceID and a loaded definition; otherwise
            ' offline data is refused.
            If Report.Report.Count = 1 AndAlso Report.ReportRow.DataSourceID.HasValue AndAlso Not Report.DataSourceDefinition Is Nothing Then
                Return FENSALIXOfflineDataLibrary.IsOfflineDataOKToUse(Report.DataSourceDefinition, blnCheckReportDataSourceSupportsOfflineData)
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a multi-line message for a report that asks for snapshot data it cannot use. 'Report'
    ''' or 'Message' is chosen from each row's IsMessage flag, and the first line differs when the
    ''' report is a sub or drill-through report of OriginalReport.
    ''' </summary>
    Private Shared Function BuildValidationMessageForNoOfflineDataAvailable(ByVal OriginalReport As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet, _
                                                       ByVal Report As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet) As String
        Dim strReportOrMessageForSubOrDrillthroughReport As String = "Report"
        If Report.ReportRow.IsMessage.GetValueOrDefault Then strReportOrMessageForSubOrDrillthroughReport = "Message"
        Dim strReportOrMessageForMainReport As String = "Report"
        If OriginalReport IsNot Nothing Then
            If OriginalReport.ReportRow.IsMessage.GetValueOrDefault Then strReportOrMessageForMainReport = "Message"
        End If
        Dim strReportOrMessageNameForSubOrDrillthroughReport As String = Report.ReportRow.ReportName
        Dim strReportOrMessageNameForMainReport As String = Nothing
        ' Example: main report 'Sales' containing message 'Detail' gives "The Report 'Sales'
        ' contains the Sub/Drill-through Message 'Detail' which is set to use Snapshotted data, …"
        ' followed by three reason lines.
        If OriginalReport IsNot Nothing Then strReportOrMessageNameForMainReport = OriginalReport.ReportRow.ReportName
        Dim strDataSource As String = "Unknown"
        ' 'Unknown' remains when the report has no data source definition.
        If Report.DataSourceDefinition IsNot Nothing Then strDataSource = Report.DataSourceDefinition.DataSourceRow.DataSourceName
        Dim sb As New Global.System.Text.StringBuilder
        If OriginalReport IsNot Nothing Then
            sb.AppendLine(String.Format("The {0} '{1}' contains the Sub/Drill-through {2} '{3}' which is set to use Snapshotted data, however the snapshotted data is invalid. Possible reasons for this are:", strReportOrMessageForMainReport, strReportOrMessageNameForMainReport, strReportOrMessageForSubOrDrillthroughReport, strReportOrMessageNameForSubOrDrillthroughReport))
        Else
            sb.AppendLine(String.Format("The {0} '{1}' is set to use Snapshotted data, however the snapshotted data is invalid. Possible reasons for this are:", strReportOrMessageForSubOrDrillthroughReport, strReportOrMessageNameForSubOrDrillthroughReport))
        End If
        sb.AppendLine("- Use of snapshotted data is disabled")
        sb.AppendLine(String.Format("- The Sub/Drill-through {0}'s data source '{1}' is not set to allow snapshotted data", strReportOrMessageForSubOrDrillthroughReport, strDataSource))
        sb.AppendLine("- The snapshot wasn't completed or has expired")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds a single-sentence message for a report that asks for live data while its data source
    ''' allows only snapshot data; the Report/Message wording follows the same rules as the offline
    ''' version.
    ''' </summary>
    Private Shared Function BuildValidationMessageForNoOnlineDataAvailable(ByVal OriginalReport As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet, _
                                                       ByVal Report As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet) As String

        Dim strReportOrMessage As String = "Report"
        If Report.ReportRow.IsMessage.GetValueOrDefault Then strReportOrMessage = "Message"
        Dim strReportOrMessageForMainReport As String = "Report"
        If OriginalReport IsNot Nothing Then
            If OriginalReport.ReportRow.IsMessage.GetValueOrDefault Then strReportOrMessageForMainReport = "Message"
        End If
        Dim strReportOrMessageName As String = Report.ReportRow.ReportName
        Dim strReportOrMessageNameForMainReport As String = Nothing
        If OriginalReport IsNot Nothing Then strReportOrMessageNameForMainReport = OriginalReport.ReportRow.ReportName
        Dim strDataSource As String = "Unknown"
        If Report.DataSourceDefinition IsNot Nothing Then strDataSource = Report.DataSourceDefinition.DataSourceRow.DataSourceName
        Dim strValidationMessage As String
        If OriginalReport IsNot Nothing Then
            strValidationMessage = String.Format("The {0} '{1}' contains the Sub/Drill-through {2} '{3}' which is set to use Live data, however the Sub/Drill-through {2}'s data source '{4}' is not set to allow Live data", strReportOrMessageForMainReport, strReportOrMessageNameForMainReport, strReportOrMessage, strReportOrMessageName, strDataSource)
        Else
            ' Placeholder {0} appears twice, so a top-level message 'M' over data source 'D' reads
            ' "The Message 'M' is set to use Live data, however the Message's data source 'D' …".
            strValidationMessage = String.Format("The {0} '{1}' is set to use Live data, however the {0}'s data source '{2}' is not set to allow Live data", strReportOrMessage, strReportOrMessageName, strDataSource)
        End If
        Return strValidationMessage
    End Function

    ''' <summary>
    ''' Checks the report to see if it wants to load the data from the Offline data or from the live database.  If the data is determined to be OK to use then no errors go back.  
    ''' Otherwise an error message indicates why the data was invalid.
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <returns>No errors mean that the data is OK to use.
    ''' Error messages go back if the data is invalid.
    ''' Warning messages go back if the user will see different results depending on which snapshot they view from.
    ''' </returns>
    ''' <remarks>The error messages say that if ShouldUseOfflineData = True but the DataSource of the report or the DataSource of a Sub/Drill-through report doesn't allow offline info then the data is not valid and reflect that in the returned broken rules list</remarks>
    Public Shared Function ValidateReportOrMessageDataToUseIsOK(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet) As FENSALIXBrokenRulesList
        Return ValidateReportOrMessageDataToUseIsOK(Nothing, Report)
    End Function

    ''' <summary>
    ''' Checks the report to see if it wants to load the data from the Offline data or from the live database.  If the data is determined to be OK to use then no errors go back.  
    ''' Otherwise an error message indicates why the data was invalid.
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <returns>No errors mean that the data is OK to use.
    ''' Error messages go back if the data is invalid.
    ''' Warning messages go back if the user will see different results depending on which snapshot they view from.
    ''' </returns>
    ''' <remarks>The error messages say that if ShouldUseOfflineData = True but the DataSource of the report or the DataSource of a Sub/Drill-through report doesn't allow offline info then the data is not valid and reflect that in the returned broken rules list</remarks>
    Private Shared Function ValidateReportOrMessageDataToUseIsOK(ByVal OriginalReport As TorbeRel.VallaDor.CCCReportDataSet, ByVal Report As TorbeRel.VallaDor.CCCReportDataSet) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        Dim brokenRulesList As New FENSALIXBrokenRulesList
        ' A Nothing ReportSourceID becomes 0. Only Standard reports have their own data checked,
        ' but every report still has its sub reports walked below.
        Dim meReportOrMessageSource As ReportSource = Report.ReportRow.ReportSourceID.GetValueOrDefault
        Dim blnShouldUseOfflineData As Boolean = False
        ' Only the Offline setting counts as asking for snapshot data; OnlineOrOffline is checked
        ' as a live report.
        If Report.ReportRow.ReportDataToUse = TorbeRel.VallaDor.ReportDataToUse.Offline Then blnShouldUseOfflineData = True
        If meReportOrMessageSource = ReportSource.Standard Then
            ' ShouldUseOfflineData returns False here when the snapshot is not usable and live
            ' data is allowed, and that becomes a strict error.
            If blnShouldUseOfflineData AndAlso Not ShouldUseOfflineData(Report) Then
                Dim strValidationMessage As String = BuildValidationMessageForNoOfflineDataAvailable(OriginalReport, Report)
                brokenRulesList.Add(strValidationMessage, EnforcementLevel.StrictEnforcement)
            ElseIf Not blnShouldUseOfflineData AndAlso Report.DataSourceDefinition IsNot Nothing AndAlso Not IsOnlineDataOKToUse(Report.DataSourceDefinition) Then
                Dim strValidationMessage As String = BuildValidationMessageForNoOnlineDataAvailable(OriginalReport, Report)
                brokenRulesList.Add(strValidationMessage, EnforcementLevel.StrictEnforcement)
            End If
            ' The warning below is produced only while the report builder screen is part of the
            ' execution context. It also applies only to a sub report that asks for snapshot data
            ' inside a Standard main report.
            If FENSALIXExecutionContext.ContainsScreen("FENSALIXReportBuilder") Then
                If blnShouldUseOfflineData AndAlso OriginalReport IsNot Nothing Then
                    ' Is the data source in the main report one that uses snapshot dates
                    If OriginalReport.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Standard Then
                        ' But the datasource for the sub report doesn't have the same type of snapshot dates and the sub report is subset of the main report table
                        ' Then we need to warn that the user could get different results depending on which snapshot date they look at.
                        If OriginalReport.DataSourceDefinition IsNot Nothing AndAlso Report.DataSourceDefinition IsNot Nothing Then
                            ' sub-report must be a subset of the original report for Drill-Through so there is no need to check both ways
                            Dim arowOriginalCriteriaExpressions As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow) = OriginalReport.Criteria.Select
                            ' True when any of the main report's criteria uses the SnapshotID
                            ' virtual column, compared without regard to case.
                            Dim blnReportUsesSnapshotID As Boolean = (From r As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow In arowOriginalCriteriaExpressions Where String.Equals(r.Expression1, TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase)).Count > 0
                            Dim OriginalDataSourceRow As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSourceRow = OriginalReport.DataSourceDefinition.DataSourceRow
                            Dim SubDataSourceRow As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSourceRow = Report.DataSourceDefinition.DataSourceRow

                            Dim lstSnapshotFrequencyMessages As New Global.System.Collections.Generic.List(Of String)

                            ' Each frequency that the main data source stores but the sub report's
                            ' does not is listed. Main Daily and Monthly against sub Daily only
                            ' gives the single entry 'Monthly'.
                            If OriginalDataSourceRow.DailySnapshot.GetValueOrDefault Then
                                If SubDataSourceRow.DailySnapshot.GetValueOrDefault = False Then
                                    lstSnapshotFrequencyMessages.Add("'Daily'")
                                End If
                            End If
                            If OriginalDataSourceRow.WeeklySnapshot.GetValueOrDefault Then
                                If SubDataSourceRow.WeeklySnapshot.GetValueOrDefault = False Then
                                    lstSnapshotFrequencyMessages.Add("'Weekly'")
                                End If
                            End If
                            If OriginalDataSourceRow.MonthlySnapshot.GetValueOrDefault Then
                                If SubDataSourceRow.MonthlySnapshot.GetValueOrDefault = False Then
                                    lstSnapshotFrequencyMessages.Add("'Monthly'")
                                End If
                            End If

                            ' If we have some snapshot violations and the report filters on the snapshot ID
                            If blnReportUsesSnapshotID AndAlso lstSnapshotFrequencyMessages.Count > 0 Then
                                Dim strListForWarningMessage As String = FENSALIXStringLibrary.GetListAsUserFreindlyText(lstSnapshotFrequencyMessages)
                                brokenRulesList.Add("The Sub Report '" & Report.ReportRow.ReportName & "' has a Data Source ('" & SubDataSourceRow.Caption & "') that doesn't store " & strListForWarningMessage & " Snapshots like this Report's Data Source ('" & OriginalDataSourceRow.Caption & "') does." & vbCrLf & "NOTE: This means that when the user changes the snapshot's being looked at the Report will not have the Child Data in some cases.", EnforcementLevel.WarningEnforcement)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Sub report lookups run inside the report's own transaction scope, which is completed
        ' after the loop.
        Using scopeAsSuppress As FENSALIXTransactionScope = Report.CreateTransactionScope()
            For Each subreport As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_AllocatedSubReportRow In Report.AllocatedSubReports
                ' Looks up the sub report or its replacement on the report's default database; a
                ' missing one is a strict error naming its ID.
                Dim drSubReport As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet = FENSALIXMetaData.FindReportOrReplacement(subreport.SubReportID.Value, FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(Report, True), Report.UserProps)
                If drSubReport IsNot Nothing Then
                    If OriginalReport IsNot Nothing Then
                        brokenRulesList.AppendRules(ValidateReportOrMessageDataToUseIsOK(OriginalReport, drSubReport))
                    Else
                        brokenRulesList.AppendRules(ValidateReportOrMessageDataToUseIsOK(Report, drSubReport))
                    End If
                Else
                    brokenRulesList.Add(String.Format("Sub report '{0}' not found", subreport.SubReportID.Value.ToString), EnforcementLevel.StrictEnforcement)
                End If
            Next
            scopeAsSuppress.Complete()
        End Using
        Return brokenRulesList
    End Function

    ''' <summary>
    ''' Determines if the main report will actually use offline data
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <returns>True if and only if the report will be using the offline data.
    ''' This is a bit more advanced than just ShouldUseOfflineData as the data actually gets loaded from online if the offline 
    ''' data isn't OK to use, and from offline if the data source doesn't allow live data.
    ''' This function determines whether the data will actually be returned from the offline data or from the live data when the report is run.</returns>
    ''' <remarks>Offline data can only be used if ShouldUseOfflineData is set to true and the data saved to offline data and is OK.
    ''' The code here checks whether offline data is OK to use.</remarks>
    Public Shared Function ShouldUseOfflineData(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet) As Boolean
        Dim blnUseOfflineData As Boolean = False
        Dim drReport As FENSALIX_ReportRow = Report.ReportRow
        If drReport.ReportDataToUse = TorbeRel.VallaDor.ReportDataToUse.Offline Then
            blnUseOfflineData = True
        ElseIf drReport.ReportDataToUse = TorbeRel.VallaDor.ReportDataToUse.OnlineOrOffline Then
            blnUseOfflineData = True
        Else
            blnUseOfflineData = False
        End If
        ' Example: OnlineOrOffline with an expired snapshot turns False here; if the data source
        ' is OfflineOnly, the next check turns it True again.
        If blnUseOfflineData AndAlso Not IsOfflineDataOKToUse(Report, True) Then
            blnUseOfflineData = False
        End If
        If Not blnUseOfflineData AndAlso Report.DataSourceDefinition IsNot Nothing AndAlso Not IsOnlineDataOKToUse(Report.DataSourceDefinition) Then
            blnUseOfflineData = True
        End If
        Return blnUseOfflineData
    End Function

#Region "Sub Class Overridables"
    Public Sub ProcessOfflineDataSnapshotCore(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        ' The literal passed ByRef swallows any error text from the core.
        ProcessOfflineDataSnapshotCore(DataSource, "")
    End Sub

    ''' <summary>
    ''' True when the data source's database is enabled, and also when no database info is found.
    ''' </summary>
    Protected Overridable Function ShouldProcessDBInfo(ByVal DataSource As FENSALIXDataSourceDataSet) As Boolean
        FENSALIXCheck.CheckNotNothing(DataSource, "DataSource")
        Dim blnShouldProcessDBInfo As Boolean
        Dim tbl As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataSource, False)
        Dim DBInfo As FENSALIXDatabaseConnectInfo = tbl.FindDBInfo(True)
        If DBInfo IsNot Nothing Then
            blnShouldProcessDBInfo = DBInfo.IsEnabled
        Else
            blnShouldProcessDBInfo = True
        End If
        Return blnShouldProcessDBInfo
    End Function

    Public Overridable Function ProcessOfflineDataSnapshotCore(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String) As Boolean
        ' New path: it always snapshots, allows historic copies and returns True. Failures are
        ' recorded in the info table by OfflineDoSnapshot, and strErrorMessage is left untouched.
        If GetUseNewOfflineCode() Then
            OfflineDoSnapshot(DataSource, True)
            Return True
        Else
            If ShouldProcessDBInfo(DataSource) Then
                With DataSource.DataSourceRow
                    ' Value throws when DataSourceAvailability is Nothing.
                    Dim DataToUseID As Global.EvlaVan.TorbeRel.VallaDor.DataToUse = .DataSourceAvailability.Value

                    ' A named snapshot stored procedure replaces the built-in snapshot. For
                    ' OnlineOnly with a procedure, nothing is created or removed and False is
                    ' returned.
                    If Len(.SnapshotStoredProcedureName) > 0 Then
                        If DataToUseID = TorbeRel.VallaDor.DataToUse.OfflineOnly OrElse DataToUseID = TorbeRel.VallaDor.DataToUse.OfflineOrOnline Then
                            CreateOfflineDataSnapshotFromStoredProc(DataSource, strErrorMessage)
                            Return True
                        End If
                    Else
                        ' Without a procedure, offline-capable data sources get a snapshot (True)
                        ' and OnlineOnly ones have their snapshot dropped (False); any other value
                        ' falls through to False.
                        Select Case DataToUseID
                            Case TorbeRel.VallaDor.DataToUse.OfflineOnly, TorbeRel.VallaDor.DataToUse.OfflineOrOnline
                                CreateOfflineDataSnapshot(DataSource, strErrorMessage)
                                Return True
                            Case TorbeRel.VallaDor.DataToUse.OnlineOnly
                                RemoveOfflineDataSnapshot(DataSource, strErrorMessage)
                                Return False
                        End Select
                    End If
                End With
            Else
                ' A disabled database records an info row with this message, so the snapshot is
                ' marked as failed.
                UpdateOfflineInfo(DataSource, "Not updated as the data source's database is disabled", New Global.System.TimeSpan(0, 0, 0, 0, 0), Nothing)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' One-step variant that runs the data source's own procedure and records the outcome; no
    ''' snapshot ID is passed to UpdateOfflineInfo.
    ''' </summary>
    Public Overridable Sub CreateOfflineDataSnapshotFromStoredProcCore(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByRef strErrorMessage As String)
        strErrorMessage = Nothing
        Dim strDataSourceCaption As String = DataSource.DataSourceRow.Caption
        Dim strStep As String = "creating snapshotted data snapshot"
        Dim SnapshotStartTime As DateTime = UtcNow
        Try
            ExecuteOfflineDataSnapshotFromStoredProcCore(DataSource)
        Catch Ex As Exception
            strErrorMessage = String.Format("Error encountered while {0} for data source '{1}' : {2}", _
                                            strStep, strDataSourceCaption, FENSALIXApplicationLoggingLibrary.GetMessagesFromException(Ex))
        End Try
        ' Outside the Try, so both outcomes are recorded.
        UpdateOfflineInfo(DataSource, strErrorMessage, UtcNow.Subtract(SnapshotStartTime))
    End Sub

    ''' <summary>
    ''' Executes SnapshotStoredProcedureName with no parameters on the offline connection,
    ''' suppressed and with the long timeout; exceptions propagate to the caller.
    ''' </summary>
    Public Overridable Sub ExecuteOfflineDataSnapshotFromStoredProcCore(ByVal DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet)
        With DataSource.DataSourceRow
            Using scopeAsSuppress As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource), TransactionScopeOption.Suppress)
                Dim params As New FENSALIXDataCommandParameters(.SnapshotStoredProcedureName, CommandType.StoredProcedure, "SCHEMA", Nothing)
                params.TimeoutType = TimeOutType.LongOperations
                CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
                scopeAsSuppress.Complete()
            End Using
        End With
    End Sub

    ''' <summary>
    ''' Default answer for the Shared ShouldColumnBeAddedAsAnIndexByDefault; override this to choose
    ''' default index columns.
    ''' </summary>
    Protected Overridable Function ShouldColumnBeAddedAsAnIndexByDefaultCore(ByVal col As FENSALIX_DataSource_ColumnRow) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Empty hook for subclasses; it does nothing here.
    ''' </summary>
    Public Overridable Sub BuildSQLForCreatingOfflineData_UpdateView(ByVal Datatable As Global.EvlaVan.TorbeRel.VallaDor.CCCDataTable, ByVal view As FENSALIXDataViewDataSet)
        ' For sub-classing
    End Sub

#End Region

#Region "SnapshotID filtering"
    ''' <summary>
    ''' Removes the hidden fixed SnapshotID filters, then deletes the report's SnapshotID column
    ''' only when IsHidden is True and ShouldIncludeInSQLByDefault holds.
    ''' </summary>
    Public Shared Sub EnsureSnapshotIDColumnRemoved(ByVal Report As FENSALIXReportDataSet)
        RemoveHiddenSnapshotIDFilter(Report)
        ' Remove the SnapshotID column if it's hidden.
        ' The user would see this column in the grid and not know where it came from, so we remove it
        If Report.FindDataSourceDefinition IsNot Nothing Then
            Dim drCol As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            ' Cases: no column gives False, so nothing is removed. IsHidden Nothing enters the If,
            ' but the HasValue test below keeps the column. IsHidden False skips it. IsHidden True
            ' removes it when ShouldIncludeInSQLByDefault is set.
            Dim blnColIsHidden As Boolean? = If(drCol IsNot Nothing, drCol.IsHidden, False)
            If Not blnColIsHidden.HasValue OrElse blnColIsHidden.GetValueOrDefault Then
                If drCol.ShouldIncludeInSQLByDefault AndAlso blnColIsHidden.HasValue Then
                    Report.Columns.RemoveRow(drCol)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies only when the data source has the SnapshotID virtual column. For offline use, it
    ''' selects that column as read-only, fixed and zero width, then adds a fixed, non-editable
    ''' filter equal to the nightly ID unless some filter on the column already exists. For live
    ''' use, it removes the hidden filters and columns.
    ''' </summary>
    Public Shared Sub AddOrRemoveFilterOnSnapshotIDAsAppropriate(ByVal UseOfflineData As Boolean, ByVal DataSource As TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DataView As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)
        If DataSource.FindByColumnName(TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName) IsNot Nothing Then
            If UseOfflineData Then
                Dim drCol As TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow = DataView.Columns.EnsureColumnIsSelected(False, False, TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
                drCol.IsEditable = False
                drCol.IsFixed = True
                drCol.ColumnWidth = 0
                ' Any existing filter on the column, including a user's, stops the nightly filter
                ' from being added.
                If (From r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow In DataView.Filters Where r.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName).Count = 0 Then
                    Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(DataSource.UserProps)
                    Dim drFilter As FENSALIX_DataView_FilterExpressionRow = DataView.Filters.AddRow(TorbeRel.VallaDor.LogicAndOr.[And], _
                            TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName, _
                            TorbeRel.VallaDor.FilterOperator.OperatorEquals, _
                            NightlySnapshotID, _
                            True)
                    drFilter.IsUserEditable = False
                    drFilter.IsPartOfFixedFilter = True
                    ' Order -1 together with the fixed and non-editable flags marks the row;
                    ' RemoveHiddenSnapshotIDFilter later finds filters by those two flags.
                    drFilter.ExpressionOrder = -1S
                End If
            Else
                ' remove from filtering
                RemoveHiddenSnapshotIDFilter(DataView)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the overload above, except that the filter uses the given SnapshotID. A value of 0
    ''' is replaced by the nightly ID, and a comma-separated value becomes an in-list filter.
    ''' </summary>
    Public Shared Sub AddOrRemoveFilterOnSnapshotIDAsAppropriate(ByVal UseOfflineData As Boolean, ByVal DataSource As TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal DataView As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal SnapshotID As Object)
        If DataSource.FindByColumnName(TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName) IsNot Nothing Then
            If UseOfflineData Then
                Dim drCol As TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow = DataView.Columns.EnsureColumnIsSelected(False, False, TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
                drCol.IsEditable = False
                drCol.IsFixed = True
                drCol.ColumnWidth = 0
                If (From r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow In DataView.Filters Where r.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName).Count = 0 Then
                    ' A value that converts to 0 is replaced. One that does not convert gives a
                    ' Nothing comparison, which If treats as False, so text such as '3,5' is kept
                    ' as it is.
                    If FENSALIXDataTypeConverter.TryConvert(Of Int32?)(SnapshotID) = 0 Then
                        SnapshotID = OfflineGetNightlySnapshotID(DataSource.UserProps)
                    End If
                    Dim FilterOperator As TorbeRel.VallaDor.FilterOperator = TorbeRel.VallaDor.FilterOperator.OperatorEquals
                    ' A comma after the first character switches to OperatorInList: '3,5' has its
                    ' comma at index 1 and becomes an in-list filter, while '7' stays an equality
                    ' filter.
                    If Len(SnapshotID) > 0 AndAlso SnapshotID.ToString.IndexOf(",") > 0 Then
                        FilterOperator = TorbeRel.VallaDor.FilterOperator.OperatorInList
                    End If
                    Dim drFilter As FENSALIX_DataView_FilterExpressionRow = DataView.Filters.AddRow(TorbeRel.VallaDor.LogicAndOr.[And], _
                            TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName, _
                            FilterOperator, _
                            SnapshotID, _
                            True)
                    drFilter.IsUserEditable = False
                    drFilter.IsPartOfFixedFilter = True
                    drFilter.ExpressionOrder = -1S
                End If
            Else
                ' remove from filtering
                RemoveHiddenSnapshotIDFilter(DataView)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the trimmed Expression2 of the first criterion on either SnapshotID virtual name,
    ''' looking in the report view before the data source view; returns '' when neither gives a
    ''' non-blank value.
    ''' </summary>
    Public Shared Function GetSnapshotIDsFromCriteria(ByVal UserViewForReport As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, _
                                                  ByVal UserViewForReportDatasource As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) As String
        Dim SnapshotID As String = ""
        If UserViewForReport IsNot Nothing Then
            ' Check if an actual user filter has been added for this virtual column.  
            Dim acriteria As TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow() = UserViewForReport.Criteria.Select()
            Dim acriteriaSnapshotID As TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow() = (From row In acriteria Where row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName).ToArray
            ' Only the first matching criterion is examined; a blank value there moves the search
            ' to the next view, not to the next criterion.
            If acriteriaSnapshotID.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(acriteriaSnapshotID(0).Expression2) Then
                ' Use the SnapshotID that they have requested 
                SnapshotID = Trim(acriteriaSnapshotID(0).Expression2)
            End If
        End If
        If Len(SnapshotID) = 0 AndAlso UserViewForReportDatasource IsNot Nothing Then
            Dim acriteria As TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow() = UserViewForReportDatasource.Criteria.Select()
            Dim acriteriaSnapshotID As TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow() = (From row In acriteria Where row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName).ToArray
            If acriteriaSnapshotID.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(acriteriaSnapshotID(0).Expression2) Then
                ' Use the SnapshotID that they have requested 
                SnapshotID = Trim(acriteriaSnapshotID(0).Expression2)
            End If
        End If
        Return SnapshotID
    End Function

    ''' <summary>
    ''' Searches filters for a snapshot ID in this order: the data source view, the report view, the
    ''' report view under the report column's own caption, then the report's filters. The first
    ''' non-blank trimmed Expression2 wins, and '' means none was found.
    ''' </summary>
    Public Shared Function GetSnapshotIDsFromFilters(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet, _
                                                  ByVal UserViewForReport As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, _
                                                  ByVal UserViewForReportDatasource As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) As String
        Dim SnapshotID As String = ""
        If UserViewForReportDatasource IsNot Nothing Then
            ' Check if an actual user filter has been added for this virtual column.  
            Dim afilters As TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow() = UserViewForReportDatasource.Filters.Select()
            Dim afoundFilters As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow) = (From row In afilters Where row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            ' As with criteria, only the first matching filter in each source is examined.
            If afoundFilters.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(afoundFilters.FirstOrDefault.Expression2) Then
                ' Use the SnapshotID that they have requested 
                SnapshotID = Trim(afoundFilters.FirstOrDefault.Expression2)
            End If
        End If
        If Len(SnapshotID) = 0 AndAlso UserViewForReport IsNot Nothing Then
            Dim afilters As TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow() = UserViewForReport.Filters.Select()
            Dim afoundFilters As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow) = (From row In afilters Where row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            If afoundFilters.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(afoundFilters.FirstOrDefault.Expression2) Then
                ' Use the SnapshotID that they have requested 
                SnapshotID = Trim(afoundFilters.FirstOrDefault.Expression2)
            End If
        End If
        ' Covers a report that renamed the SnapshotID column, whose user filter then uses the
        ' caption instead of the virtual name.
        If Len(SnapshotID) = 0 AndAlso Report IsNot Nothing AndAlso UserViewForReport IsNot Nothing Then
            ' Also check if the report column for the snapshot ID has a different caption than the virtual column
            Dim drActualCol As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            If drActualCol IsNot Nothing AndAlso Not drActualCol.Caption.Equals(FENSALIXMetaData.SnapshotIDVirtualReportColumnName, StringComparison.OrdinalIgnoreCase) Then
                Dim afoundFilters As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow) = (From row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow In UserViewForReport.Filters Where row.Expression1 = drActualCol.Caption)
                If afoundFilters.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(afoundFilters.FirstOrDefault.Expression2) Then
                    ' Use the SnapshotID that they have requested 
                    SnapshotID = Trim(afoundFilters.FirstOrDefault.Expression2)
                End If
            End If
        End If
        If Len(SnapshotID) = 0 AndAlso Report IsNot Nothing Then
            Dim filters As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataView_FilterExpressionDataTable = Report.Filters
            Dim afoundFilters As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow) = (From row In filters Where row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            If afoundFilters.Count > 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(afoundFilters.FirstOrDefault.Expression2) Then
                SnapshotID = Trim(afoundFilters.FirstOrDefault.Expression2)
            End If
        End If
        Return SnapshotID
    End Function

    Public Shared Sub AddHiddenSnapshotIDFilter(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet, _
                                                ByVal UserViewForReport As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, _
                                                ByVal UserViewForReportDatasource As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)

        ' Criteria are read first; the removals below touch only filters and SnapshotID columns.
        Dim blnSnapshotIDsWerePreviouslyOnCriteria As Boolean = (Len(GetSnapshotIDsFromCriteria(UserViewForReport, UserViewForReportDatasource)) > 0)
        ' Removing the hidden fixed filters first means the filter check below sees only filters a
        ' user set, not one this method added on an earlier call.
        RemoveHiddenSnapshotIDFilter(UserViewForReportDatasource)
        RemoveHiddenSnapshotIDFilter(UserViewForReport)
        RemoveHiddenSnapshotIDFilter(Report)
        Dim blnSnapshotIDsWillBecomeCriteria As Boolean = (Len(GetSnapshotIDsFromFilters(Report, UserViewForReport, UserViewForReportDatasource)) > 0)
        ' The nightly filter is added only when no snapshot ID came from criteria or user filters,
        ' so by default a single snapshot is loaded.
        If Not blnSnapshotIDsWerePreviouslyOnCriteria AndAlso Not blnSnapshotIDsWillBecomeCriteria Then
            ' Add a hidden filter on the SnapshotID if required.
            ' This is to ensure that only one Snapshot is loaded unless otherwise requested
            Dim DataSource As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet = Nothing
            Dim UserProps As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXUserProps = Nothing
            ' The data source and user properties come from the report when there is one,
            ' otherwise from the data source view.
            If Report IsNot Nothing Then
                DataSource = Report.DataSourceDefinition
                UserProps = Report.UserProps
            ElseIf UserViewForReportDatasource IsNot Nothing Then
                DataSource = UserViewForReportDatasource.GetDataSourceDefinition
                UserProps = UserViewForReportDatasource.UserProps
                If UserProps Is Nothing Then
                    UserProps = DataSource.UserProps
                End If
            End If

            Dim dbconnectinfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo
            ' Without a data source, the main system database decides whether snapshot IDs are
            ' used.
            If DataSource IsNot Nothing Then
                dbconnectinfo = DataSource.GetDBInfoQueryWillBeExecutedUsing()
            Else
                dbconnectinfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            End If

            ' The filter goes only onto the data source view; without one, nothing is added.
            If UserViewForReportDatasource IsNot Nothing AndAlso dbconnectinfo.DoesDatabaseUseSnapshotIDs Then
                Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(UserProps)
                Dim drFilter As FENSALIX_DataView_FilterExpressionRow = UserViewForReportDatasource.Filters.SetColumnFilter( _
                                           Global.EvlaVan.TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName, _
                                           GetType(Int32), NightlySnapshotID, _
                                           Global.EvlaVan.TorbeRel.VallaDor.FilterOperator.OperatorEquals)
                drFilter.IsUserEditable = False
                drFilter.ExpressionOrder = -1S
                drFilter.IsPartOfFixedFilter = True
            End If
        End If
    End Sub

    Public Shared Function HasAnySnapshotIDFilters(ByVal Report As TorbeRel.VallaDor.CCCReportDataSet, _
                                                        ByVal UserViewForReport As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, _
                                                        ByVal UserViewForReportDatasource As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) As Boolean
        Dim SnapshotIDFromFilters As String = GetSnapshotIDsFromCriteria(UserViewForReport, UserViewForReportDatasource)
        Dim SnapshotIDFromCriteria As String = GetSnapshotIDsFromFilters(Report, UserViewForReport, UserViewForReportDatasource)
        ' True when either criteria or filters give a non-blank snapshot ID.
        Return Not FENSALIXBlankLibrary.IsBlank(SnapshotIDFromFilters) OrElse Not FENSALIXBlankLibrary.IsBlank(SnapshotIDFromCriteria)
    End Function

    ''' <summary>
    ''' Clears hidden fixed SnapshotID filters, then deletes SnapshotID columns under either virtual
    ''' name that are not visible; a Nothing IsVisible counts as visible. Columns are kept when the
    ''' data source table rules say a SnapshotID column should be added.
    ''' </summary>
    Public Shared Sub RemoveHiddenSnapshotIDFilter(ByVal View As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)
        If View IsNot Nothing Then
            RemoveHiddenSnapshotIDFilter(CType(View.Filters, Global.EvlaVan.TorbeRel.VallaDor.baseCCC_DataView_FilterExpressionDataTable))
            ' ToArray takes the matches before any row is deleted, so the loop does not walk a
            ' collection it is changing.
            Dim x As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow) = (From row In View.Columns Where String.Equals(row.DataViewColumnName, FENSALIXMetaData.SnapshotIDVirtualReportColumnName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(row.DataViewColumnName, FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase)).ToArray
            For Each drCol As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In x
                If Not drCol.IsVisible.GetValueOrDefault(True) AndAlso Not Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSourceDataTable.ShouldAddSnapshotIDColumn(View.GetDataSourceDefinition) Then
                    drCol.Delete()
                End If
            Next
        End If
    End Sub

    Public Shared Sub RemoveHiddenSnapshotIDFilter(ByVal Report As Global.EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)
        If Report IsNot Nothing Then
            RemoveHiddenSnapshotIDFilter(CType(Report.Filters, Global.EvlaVan.TorbeRel.VallaDor.baseCCC_DataView_FilterExpressionDataTable))
        End If
    End Sub

    ''' <summary>
    ''' Deletes only SnapshotID filters that are both non-editable and part of the fixed filter,
    ''' with Nothing flags read as False. Filters a user added are editable, so they survive.
    ''' </summary>
    Private Shared Sub RemoveHiddenSnapshotIDFilter(ByVal Filters As Global.EvlaVan.TorbeRel.VallaDor.baseCCC_DataView_FilterExpressionDataTable)
        Dim afoundFilters As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow() = (From row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow In Filters Where (row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualReportColumnName OrElse row.Expression1 = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName) AndAlso Not row.IsUserEditable.GetValueOrDefault AndAlso row.IsPartOfFixedFilter.GetValueOrDefault).ToArray
        ' The matches were copied with ToArray, so deleting rows does not disturb the query.
        For Each drFilter In afoundFilters
            drFilter.Delete()
        Next
    End Sub
#End Region

#Region "Property UseNewOfflineCode"
    ''' <summary>
    ''' Three states, where Nothing behaves as False through GetUseNewOfflineCode. The flag is
    ''' shared by the process, so switching it changes the table suffix, the time base, the snapshot
    ''' path taken and whether summary views are used.
    ''' </summary>
    Private Shared m_UseNewOfflineCode As Boolean?
    ''' <summary>
    ''' Specifies whether all database server will use the same offline code or not
    ''' </summary>
    ''' <value></value>
    Public Shared Property UseNewOfflineCode() As Boolean?
        Get
            Return m_UseNewOfflineCode
        End Get
        Set(ByVal Value As Boolean?)
            m_UseNewOfflineCode = Value
        End Set
    End Property

    Public Shared Function GetUseNewOfflineCode() As Boolean
        Dim blnUseNewOfflineCode As Boolean
        If UseNewOfflineCode.HasValue Then
            blnUseNewOfflineCode = UseNewOfflineCode.Value
        Else
            blnUseNewOfflineCode = False
        End If
        Return blnUseNewOfflineCode
    End Function
#End Region

    ''' <summary>
    ''' The suffix differs by mode: '__Offline' with the new code and '_Offline' otherwise.
    ''' </summary>
    Public Shared ReadOnly Property OfflineTableSuffix() As String
        Get
            If GetUseNewOfflineCode() Then
                Return "__Offline"
            Else
                Return "_Offline"
            End If
        End Get
    End Property


#Region "Offline Snapshot Process"

#Region "Sub Class Overridables"

    ''' <summary>
    ''' Takes a manual snapshot into a newly allocated ID, copied either from live data or from the
    ''' nightly snapshot. The table schema is brought up to date first, and a failure is recorded in
    ''' the info row with the exception message rather than thrown.
    ''' </summary>
    Public Overridable Sub OfflineDoManualSnapshot(ByVal ds As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal FromLive As Boolean, ByVal ManualSnapshotName As String, ByVal ManualSnapshotDesc As String)
        Dim t As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(ds, False)
        Dim uProps As FENSALIXUserProps = ds.UserProps
        Dim SnapshotStartTime As DateTime = UtcNow
        ' Adds the table and any missing columns before anything is deleted or inserted.
        OfflineGetCreateTableScript(t)
        'even if a snapshot fails we need a new id as we might have started copying it so we can't use the same one in multiple snapshots (copying to the same snapshot from multiple snapshots)
        Dim SnapshotID As Integer = FENSALIX_DataSource_SnapshotDataTable.AddNewSnapshot(t.UserProps)
        Try
            ' Clears any rows, summary rows and info row for the new ID before copying.
            OfflineRemoveSnapshotID(t, SnapshotID)

            If FromLive Then
                OfflineCopyDataFromLiveToSnapshotID(t, SnapshotID)
            Else
                OfflineCopyDataFromSnapshot0ToSnapshotID(t, SnapshotID)
            End If
            ' Indexes are added after the bulk insert, and then summaries are built for this ID.
            t.TableAdapter.AddAllIndexesRequiredForOfflineDataTable(t)

            OfflineDoSnapshotSummaries(t, SnapshotID)
            ' An empty message with IsInitialCall False records the snapshot as Complete, with the
            ' manual name and description.
            OfflineUpdateInfo(ds, "", UtcNow.Subtract(SnapshotStartTime), SnapshotID, ManualSnapshotName, ManualSnapshotDesc, False)
        Catch ex As Exception
            OfflineUpdateInfo(ds, ex.Message, UtcNow.Subtract(SnapshotStartTime), SnapshotID, ManualSnapshotName, ManualSnapshotDesc, False)
        End Try
    End Sub

    ''' <summary>
    ''' Nightly refresh: the nightly ID is cleared, refilled from live data, indexed and summarised.
    ''' When allowed, and when the data source is set to keep snapshots, the nightly rows are then
    ''' copied into a new historic ID. Any exception is recorded rather than thrown.
    ''' </summary>
    Public Overridable Sub OfflineDoSnapshot(ByVal ds As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal AllowProcessHistoricSnapshots As Boolean)
        Dim SnapshotStartTime As DateTime = UtcNow
        ' Starts at 0 so the Catch has an ID to record when the failure happens before the nightly
        ' ID is read.
        Dim NightlySnapshotID As Int32 = 0
        Try
            Dim t As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(ds, False)
            Dim uProps As FENSALIXUserProps = ds.UserProps
            OfflineGetCreateTableScript(t)
            ' Removes the nightly rows, their summary rows and the nightly info row before the
            ' fresh copy.
            OfflineRemoveSnapshot0(t)
            NightlySnapshotID = OfflineGetNightlySnapshotID(t.UserProps)

            ' A Pending row is written before copying, so a run that dies mid-copy is not shown as
            ' the previous Complete.
            OfflineUpdateInfo(ds, "", UtcNow.Subtract(SnapshotStartTime), NightlySnapshotID, "", Nothing, True)
            OfflineCopyDataFromLiveToSnapshotID(t, NightlySnapshotID)
            t.TableAdapter.AddAllIndexesRequiredForOfflineDataTable(t)
            OfflineDoSnapshotSummaries(t, NightlySnapshotID)
            OfflineUpdateInfo(ds, "", UtcNow.Subtract(SnapshotStartTime), NightlySnapshotID, "", Nothing, False)
            Dim DataSourceRow As FENSALIX_DataSourceRow = ds.DataSourceRow
            ' Historic copies get no summaries here;
            ' FindOfflineAggregatedTableView_EnsureSnapshotSummaryIsThere builds them when a query
            ' first needs them.
            If AllowProcessHistoricSnapshots AndAlso ds.ShouldSnapshotDataSource Then
                'even if a snapshot fails we need a new id as we might have started copying it so we can't use the same one in multiple snapshots (copying to the same snapshot from multiple snapshots)
                Dim SnapshotStartTime2 As DateTime = UtcNow
                Dim SnapshotID As Integer = FENSALIX_DataSource_SnapshotDataTable.AddNewSnapshot(t.UserProps)
                ' Marked Pending, then Complete after the copy. It has its own start time, so the
                ' duration covers only the historic copy.
                OfflineUpdateInfo(ds, "", UtcNow.Subtract(SnapshotStartTime2), SnapshotID, "", Nothing, True)
                OfflineRemoveSnapshotID(t, SnapshotID)
                OfflineCopyDataFromSnapshot0ToSnapshotID(t, SnapshotID)
                OfflineUpdateInfo(ds, "", UtcNow.Subtract(SnapshotStartTime2), SnapshotID, "", Nothing, False)
            End If
        Catch ex As Exception
            ' The failure goes to the nightly ID's info row even when it happened during the
            ' historic copy; the historic ID's row then stays Pending.
            OfflineUpdateInfo(ds, ex.Message, UtcNow.Subtract(SnapshotStartTime), NightlySnapshotID, "", Nothing, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one summary for each aggregated view listed for the table.
    ''' </summary>
    Public Overridable Sub OfflineDoSnapshotSummaries(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32)
        Dim lstOfflineAggregatedTables As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) = t.GetOfflineAggregatedTableList
        For Each v As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet In lstOfflineAggregatedTables
            OfflineDoSnapshotSummary(t, SnapshotID, v)
        Next
    End Sub

    ''' <summary>
    ''' Creates the summary from the given datasource and view of the snapshot ID passed
    ''' </summary>
    ''' <param name="t">Table to copy from</param>
    ''' <param name="SnapshotID">The Snapshot ID used to copy from</param>
    ''' <param name="view">The view used to do the copy.  Duplicate columns are removed from the view first, 
    ''' and the data is then added using a copy of the view.</param>
    ''' <remarks></remarks>
    Public Overridable Sub OfflineDoSnapshotSummary(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32, ByVal view As FENSALIXDataViewDataSet)
        EnsureOfflineSummaryViewIsOK(view)
        OfflineCopyDataFromSnapshotToSummary_CreateTable(t, view)
        OfflineCopyDataFromSnapshotToSummary_RemoveData(t, SnapshotID, view)
        OfflineCopyDataFromSnapshotToSummary_AddData(t, SnapshotID, view)
        t.TableAdapter.AddAllIndexesRequiredForOfflineSummaryDataTable(t, view)
        OfflineSummaryUpdateInfo(t, view, SnapshotID)
    End Sub

    ''' <summary>
    ''' Upserts one info row for the data source and snapshot ID. A message gives Failed,
    ''' IsInitialCall gives Pending, and otherwise the status is Complete with WasSnapshotCompleted
    ''' True. The frequency flags are written as False and the time as UtcNow on every call.
    ''' </summary>
    Public Overridable Sub OfflineUpdateInfo(ByVal ds As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal ErrorMessage As String, ByVal TimeTaken As TimeSpan, ByVal SnapshotID As Int32, Optional ByVal ManualSnapshotName As String = Nothing, Optional ByVal ManualSnapshotDesc As String = Nothing, Optional ByVal IsInitialCall As Boolean = False)
        Dim tblOfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)(Me)
        tblOfflineInfo.UserProps = ds.UserProps
        Dim oflinfo As FENSALIX_DataSource_OfflineInfoRow = tblOfflineInfo.NewRow()
        oflinfo.DataSourceID = ds.DataSourceRow.DataSourceID
        oflinfo.StatusMessage = ErrorMessage
        oflinfo.SnapshotID = SnapshotID
        oflinfo.DailySnapshot = False
        oflinfo.WeeklySnapshot = False
        oflinfo.MonthlySnapshot = False
        oflinfo.IsManualSnapshot = False
        oflinfo.WasSnapshotCompleted = False
        If FENSALIXBlankLibrary.IsNotBlank(ErrorMessage) Then
            oflinfo.SnapshotStatus = TorbeRel.VallaDor.SnapshotStatus.Failed
        ElseIf IsInitialCall Then
            oflinfo.SnapshotStatus = TorbeRel.VallaDor.SnapshotStatus.Pending
        Else
            oflinfo.WasSnapshotCompleted = True
            oflinfo.SnapshotStatus = TorbeRel.VallaDor.SnapshotStatus.Complete
        End If
        oflinfo.LastSnapshotTime = UtcNow ' Set it to UTCNow on both begin and end of snapshot so that if it fails then the time isn't a time that suggests it succeeded
        ' The manual name, description and flag are set only when a name is given; the matching
        ' columns are added to the upsert view under the same test below.
        If FENSALIXBlankLibrary.IsNotBlank(ManualSnapshotName) Then
            oflinfo.ManualSnapshotName = ManualSnapshotName
            oflinfo.ManualSnapshotDescription = ManualSnapshotDesc
            oflinfo.IsManualSnapshot = True
        End If
        tblOfflineInfo.Rows.Add(oflinfo)
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblOfflineInfo)
        ' Key and description columns are selected along with the listed value columns, which
        ' together form the view BulkInsertOrReplace is given for the write.
        v.Columns.AddPKColumns()
        v.Columns.AddDescriptionColumns()
        v.Columns.EnsureColumnsAreSelected(False, False, _
                                               tblOfflineInfo.LastSnapshotTimeColumn, _
                                               tblOfflineInfo.StatusMessageColumn, _
                                               tblOfflineInfo.SnapshotSizeColumn, _
                                               tblOfflineInfo.WasSnapshotCompletedColumn, _
                                               tblOfflineInfo.DurationColumn, _
                                               tblOfflineInfo.DailySnapshotColumn, _
                                               tblOfflineInfo.WeeklySnapshotColumn, _
                                               tblOfflineInfo.MonthlySnapshotColumn, _
                                               tblOfflineInfo.SnapshotStatusColumn _
                                              )
        If FENSALIXBlankLibrary.IsNotBlank(ManualSnapshotName) Then
            v.Columns.EnsureColumnsAreSelected(False, False, _
                                                   tblOfflineInfo.ManualSnapshotNameColumn, _
                                                   tblOfflineInfo.ManualSnapshotDescriptionColumn, _
                                                   tblOfflineInfo.IsManualSnapshotColumn)
        End If
        tblOfflineInfo.TableAdapter.BulkInsertOrReplace(tblOfflineInfo, Nothing, Nothing, v)
    End Sub

    ''' <summary>
    ''' Deletes the info row that matches both this snapshot ID and this data source ID.
    ''' </summary>
    Public Overridable Sub OfflineRemoveInfo(ByVal ds As Global.EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet, ByVal SnapshotID As Int32)
        Dim tblOfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)(Me)
        tblOfflineInfo.UserProps = ds.UserProps
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblOfflineInfo)
        view.Filters.SetColumnFilter(tblOfflineInfo.SnapshotIDColumn, SnapshotID)
        view.Filters.SetColumnFilter(tblOfflineInfo.DataSourceIDColumn, ds.DataSourceRow.DataSourceID.GetValueOrDefault)
        tblOfflineInfo.TableAdapter.Delete(tblOfflineInfo, view)
    End Sub

    ''' <summary>
    ''' Records that the summary identified by the view's hash code exists for this snapshot ID. The
    ''' time is local Now, unlike the UtcNow used for snapshot info.
    ''' </summary>
    Public Overridable Sub OfflineSummaryUpdateInfo(ByVal t As FENSALIXDataTable, ByVal v As FENSALIXDataViewDataSet, ByVal SnapshotID As Int32)
        Dim OfflineSummaryCode As String = FindOfflineAggregatedTableNameEnd(t, v)
        Dim tblOfflineInfo As FENSALIX_DataSource_OfflineSummaryInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineSummaryInfoDataTable)(Me)
        tblOfflineInfo.UserProps = t.UserProps
        Dim oflinfo As FENSALIX_DataSource_OfflineSummaryInfoRow = tblOfflineInfo.NewRow()
        oflinfo.DataSourceID = t.DataSourceID
        oflinfo.LastSnapshotTime = Now
        oflinfo.OfflineSummaryCode = OfflineSummaryCode
        oflinfo.SnapshotID = SnapshotID
        tblOfflineInfo.AddRow(oflinfo)
        tblOfflineInfo.TableAdapter.BulkInsertOrReplace(tblOfflineInfo, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Makes sure the snapshot table and its columns exist by generating calls to the
    ''' _FENSALIX_DBObject_AddTableIfNotExists and _FENSALIX_DBObject_AddColumnIfNotExists
    ''' procedures. It uses CALL syntax on MySQL and EXEC otherwise, and runs the script with SQL
    ''' conversion enabled.
    ''' </summary>
    Public Overridable Sub OfflineGetCreateTableScript(ByVal t As FENSALIXDataTable)
        Dim DBInfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        DBInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, t.UserProps)
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim strSnapshotTable As String = OfflineGetSnapshotTableName(t, False)

        Dim lstPrimaryKeyColumns As New List(Of String)
        Dim lstPrimaryKeyColTypes As New List(Of String)
        Dim lstPrimaryKeyColDefaultValues As New List(Of String)
        ' The key columns and SnapshotID are passed as three parallel comma-joined lists of names,
        ' types and defaults. Example with the default overrides: one System.Int32 key OrderID
        ' with no explicit DB type gives 'OrderID,SnapshotID', 'int NOT NULL,INT NOT NULL' and
        ' ','.
        For Each col As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow In ds.Columns.GetPrimaryKeyColumns
            lstPrimaryKeyColumns.Add(col.DataSourceColumnName)
            Dim ColType As String = GetDBColumnType(col, ds.DataSourceRow, False) & " NOT NULL"
            lstPrimaryKeyColTypes.Add(ColType)
            Dim ColDefaultValue As String = GetDBColumnDefaultValue(col)
            lstPrimaryKeyColDefaultValues.Add(ColDefaultValue)
        Next
        ' Add the SnapshotID to the primary key fields.
        lstPrimaryKeyColumns.Add(Global.EvlaVan.TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
        ' SnapshotID is always part of the key and is never nullable.
        lstPrimaryKeyColTypes.Add("INT NOT NULL")
        lstPrimaryKeyColDefaultValues.Add("")

        Dim strPrimaryKeyColumns As String = String.Join(",", lstPrimaryKeyColumns)
        Dim strPrimaryKeyColTypes As String = String.Join(",", lstPrimaryKeyColTypes)
        Dim strPrimaryKeyColDefaultValues As String = String.Join(",", lstPrimaryKeyColDefaultValues)

        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ds, Nothing)
        Dim sqlformatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim sql As New Text.StringBuilder
        If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
            sql.AppendLine("CALL _FENSALIX_DBObject_AddTableIfNotExists('" & _
                           strSnapshotTable & "','" & _
                           strPrimaryKeyColumns & "','" & _
                           strPrimaryKeyColTypes & "','" & _
                           strPrimaryKeyColDefaultValues & "');")
        Else
            sql.AppendLine("EXEC _FENSALIX_DBObject_AddTableIfNotExists '" & _
                           strSnapshotTable & "','" & _
                           strPrimaryKeyColumns & "','" & _
                           strPrimaryKeyColTypes & "','" & _
                           strPrimaryKeyColDefaultValues & "';")
        End If
        ' Columns are walked in their defined order; each non-key column gets its own
        ' add-if-missing call.
        For Each aFENSALIXFieldInfo As TorbeRel.VallaDor.CCC_DataSource_ColumnRow In ds.Columns.SelectOrdered()
            Dim blnAddAsOfflineColumn As Boolean = False
            ' A column must be both available offline according to the formatter and valid for the
            ' data source view.
            If sqlformatter.ShouldColumnBeAvailableOffline(aFENSALIXFieldInfo, ds) AndAlso FENSALIXDataViewDataSet.IsValidAvailableColumn(aFENSALIXFieldInfo, v) Then
                blnAddAsOfflineColumn = True
            End If
            ' Key columns were already created with the table, and columns marked OnlineOnly are
            ' left out even if otherwise available.
            If aFENSALIXFieldInfo.IsPrimaryKey.GetValueOrDefault Then
                ' Primary keys are added when the table is created so they don't need to be added here too
                blnAddAsOfflineColumn = False
            ElseIf aFENSALIXFieldInfo.UseOfflineOrOnlineData.HasValue Then
                If aFENSALIXFieldInfo.UseOfflineOrOnlineData.Value = TorbeRel.VallaDor.DataToUse.OnlineOnly Then
                    blnAddAsOfflineColumn = False
                End If
            End If

            If blnAddAsOfflineColumn Then
                ' Non-key columns are created nullable.
                Dim strFieldType As String = GetDBColumnType(aFENSALIXFieldInfo, ds.DataSourceRow, False) & " NULL"
                Dim strColumnDefaultValue As String = GetDBColumnDefaultValue(aFENSALIXFieldInfo)
                If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                    sql.AppendLine("CALL _FENSALIX_DBObject_AddColumnIfNotExists('" & _
                                   strSnapshotTable & "','" & _
                                   aFENSALIXFieldInfo.DataSourceColumnName & "','" & _
                                   strFieldType & "','" & _
                                   strColumnDefaultValue & "');")
                Else
                    sql.AppendLine("EXEC _FENSALIX_DBObject_AddColumnIfNotExists '" & _
                                   strSnapshotTable & "','" & _
                                   aFENSALIXFieldInfo.DataSourceColumnName & "','" & _
                                   strFieldType & "','" & _
                                   strColumnDefaultValue & "';")
                End If

            End If
        Next
        ' FixSQLIsNeeded True lets OfflineExecSQL translate the script for MySQL.
        OfflineExecSQL(sql.ToString, t.UserProps, True)
    End Sub

    Public Overridable Sub OfflineRemoveSnapshot0(ByVal t As FENSALIXDataTable)
        ' The nightly ID is 0 except on MySQL, where it is read from the snapshot table and
        ' cached.
        Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(t.UserProps)
        OfflineRemoveSnapshotID(t, NightlySnapshotID)
    End Sub

    ''' <summary>
    ''' Deletes one snapshot ID: its rows in the snapshot table (limited to the tenant when
    ''' multi-tenant IDs are on), its rows in every summary table, and its info row. The summary
    ''' loop reads SnapshotID.Value, so callers pass a value.
    ''' </summary>
    Public Overridable Sub OfflineRemoveSnapshotID(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32?)
        Dim strSnapshotTable As String = OfflineGetSnapshotTableName(t, True)
        Dim formatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        ' Skipped when CanUseDataTableName rejects the table, for example before it has been
        ' created.
        If CCCSQLUpgradeLibrary.CanUseDataTableName(Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, t.UserProps), strSnapshotTable, False) Then
            Dim sql As New Text.StringBuilder
            ' Example: ID 7 with tenant 3 gives "DELETE FROM <table> WHERE <SnapshotID> = 7 AND
            ' TenantID = 3".
            sql.Append("DELETE FROM " & strSnapshotTable & " WHERE " & formatter.FormatDBObjectName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName) & " = " & SnapshotID.ToString)
            If FENSALIXFeatures.UseMultiTenantID Then
                sql.Append(" AND TenantID = " & t.UserProps.TenantID.ToString)
            End If
            sql.AppendLine()
            OfflineExecSQL(sql.ToString, t.UserProps)
        End If
        Dim lstOfflineAggregatedTables As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) = t.GetOfflineAggregatedTableList
        For Each v As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet In lstOfflineAggregatedTables
            ' Each aggregated view is given the SnapshotID column before its summary rows for this
            ' ID are deleted; the view objects themselves are changed.
            v.Columns.EnsureColumnIsSelected(True, True, FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
            OfflineCopyDataFromSnapshotToSummary_RemoveData(t, SnapshotID.Value, v)
        Next

        OfflineRemoveInfo(t.DataSourceDefinition, SnapshotID.GetValueOrDefault)
    End Sub

    ''' <summary>
    ''' Clears the nightly ID, then refills it from live data.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromLiveToSnapshot0(ByVal t As FENSALIXDataTable)
        Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(t.UserProps)
        OfflineRemoveSnapshotID(t, NightlySnapshotID)
        OfflineCopyDataFromLiveToSnapshotID(t, NightlySnapshotID)
    End Sub

    ''' <summary>
    ''' Builds INSERT INTO &lt;snapshot&gt; (&lt;columns&gt;, SnapshotID[, TenantID]) SELECT
    ''' &lt;columns&gt;, &lt;id&gt; AS SnapshotID[, TenantID] FROM (&lt;data source select&gt;) AS
    ''' &lt;data source name&gt;. Reusing the adapter's view and select keeps the joins and
    ''' conditions the same as a normal load.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromLiveToSnapshotID(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32)
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim formatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim strSnapshotTable As String = OfflineGetSnapshotTableName(t, True)
        ' We want to get it to the point that we get all the columns but don't get the values yet so 
        ' we don't have re-create or deal with all the subconditions inside there
        Dim v As FENSALIXDataViewDataSet = t.TableAdapter.BuildSQLForCreatingOfflineDataBuildViewCore(t, ds)
        ' SnapshotID is removed from the view so the live select does not supply it; the literal
        ' ID below fills it instead.
        v.Columns.RemoveRows((From r In v.Columns.Select Where r.DataViewColumnName = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName))
        Dim sqlInner As New Text.StringBuilder
        Dim strColumnNames As String = ""
        For Each row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In v.Columns.SelectNonADONETExpressionColumns(ds, True)
            If sqlInner.Length > 0 Then sqlInner.Append(", ")
            sqlInner.Append(formatter.FormatDBObjectName(row.DataViewColumnName))
        Next
        ' The plain column list is captured before SnapshotID and TenantID are appended, so it can
        ' be reused in the SELECT.
        strColumnNames = sqlInner.ToString
        sqlInner.Append(", ").Append(formatter.FormatDBObjectName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName))
        If FENSALIXFeatures.UseMultiTenantID Then
            sqlInner.Append(", ").Append(formatter.FormatDBObjectName("TenantID"))
        End If
        sqlInner.AppendLine(")")
        sqlInner.Insert(0, "INSERT INTO " & strSnapshotTable & " (")
        ' With parameters off, the select text carries its values inline. It needs them inline
        ' because it is embedded in this statement and run by OfflineExecSQL, which adds no
        ' parameters.
        t.AllowSQLParameters = False
        ' Example: columns A and B with ID 7 select "A, B, 7 AS SnapshotID", with the names
        ' formatted by the SQL formatter.
        sqlInner.Append("SELECT " & strColumnNames & ", " & SnapshotID.ToString & " AS " & FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName & " ")
        If FENSALIXFeatures.UseMultiTenantID Then
            sqlInner.Append(", ").Append(formatter.FormatDBObjectName("TenantID"))
        End If

        Dim params As FENSALIXDataCommandParameters = t.TableAdapter.BuildSelectCommand(t, ds, v, False, Nothing)
        sqlInner.AppendLine()
        sqlInner.Append("FROM (" & params.CommandText & ") AS " & formatter.FormatDBObjectName(ds.DataSourceRow.DataSourceName))
        sqlInner.AppendLine()
        OfflineExecSQL(sqlInner.ToString, t.UserProps)
    End Sub

    ''' <summary>
    ''' Copies the nightly rows within the same table into the given ID, limited to the tenant when
    ''' multi-tenant IDs are on. Unlike the live copy, TenantID joins the column list before it is
    ''' captured, so it is copied from the nightly rows.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromSnapshot0ToSnapshotID(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32)
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim strSnapshotTable As String = OfflineGetSnapshotTableName(t, True)
        ' We want to get it to the point that we get all the columns but don't get the values yet so 
        ' we don't have re-create or deal with all the subconditions inside there
        Dim v As FENSALIXDataViewDataSet = t.TableAdapter.BuildSQLForCreatingOfflineDataBuildViewCore(t, ds)
        ' SnapshotID is taken out of the column list because the new ID is supplied as a literal.
        v.Columns.RemoveRows((From r In v.Columns.Select Where r.DataViewColumnName = FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName))

        Dim sqlformatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim sqlInner As New Text.StringBuilder
        Dim strColumnNames As String = ""
        For Each row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In v.Columns.SelectNonADONETExpressionColumns(ds, True)
            If sqlInner.Length > 0 Then sqlInner.Append(", ")
            sqlInner.Append(sqlformatter.FormatDBObjectName(row.DataViewColumnName))
        Next
        If FENSALIXFeatures.UseMultiTenantID Then
            sqlInner.Append(", ").Append(sqlformatter.FormatDBObjectName("TenantID"))
        End If
        strColumnNames = sqlInner.ToString
        sqlInner.Append(", ").Append(sqlformatter.FormatDBObjectName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName))
        sqlInner.AppendLine(")")
        sqlInner.Insert(0, "INSERT INTO " & strSnapshotTable & " (")
        sqlInner.AppendLine("SELECT " & strColumnNames & ", " & SnapshotID.ToString & " AS " & FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName & " FROM " & sqlformatter.FormatDBObjectName(strSnapshotTable) & " AS " & sqlformatter.FormatDBObjectName(ds.DataSourceRow.DataSourceName))
        Dim NightlySnapshotID As Int32 = OfflineGetNightlySnapshotID(t.UserProps)
        ' Only rows of the nightly ID are copied.
        sqlInner.AppendLine("WHERE " & FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName & " = " & NightlySnapshotID.ToString)
        If FENSALIXFeatures.UseMultiTenantID Then
            sqlInner.Append(" AND TenantID = ").Append(t.UserProps.TenantID.ToString)
        End If
        OfflineExecSQL(sqlInner.ToString, t.UserProps)
    End Sub

    ''' <summary>
    ''' Adds the summary table (with an identity ID key) and its columns if missing. Group-by
    ''' columns keep their column type, each aggregated column becomes
    ''' &lt;column&gt;_&lt;aggregation text&gt; typed for aggregates, and a _RecordCount INT column
    ''' is always added.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromSnapshotToSummary_CreateTable(ByVal t As FENSALIXDataTable, ByVal v As FENSALIXDataViewDataSet)
        Dim sql As New Text.StringBuilder
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim DBInfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        DBInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, t.UserProps)

        Dim strSummaryTable As String = FindOfflineAggregatedTableName(t, v)
        If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
            sql.AppendLine("CALL _FENSALIX_DBObject_AddTableIfNotExists(" & _
                           "'" & strSummaryTable & "'," & _
                           "'ID'," & _
                           "'INT IDENTITY(1,1) NOT NULL'," & _
                           "'');")
        Else
            sql.AppendLine("EXEC _FENSALIX_DBObject_AddTableIfNotExists " & _
                           "'" & strSummaryTable & "'," & _
                           "'ID'," & _
                           "'INT IDENTITY(1,1) NOT NULL'," & _
                           "'';")
        End If
        For Each row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In v.Columns.SelectVisibleColumns
            ' The view's column name must exist in the data source, because its row supplies the
            ' type and default.
            Dim dsCol As Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(row.DataViewColumnName)
            Dim strColDefault As String = GetDBColumnDefaultValue(dsCol)
            If row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy Then
                Dim strFieldType As String = GetDBColumnType(dsCol, ds.DataSourceRow, False) & " NULL"
                If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                    sql.AppendLine("CALL _FENSALIX_DBObject_AddColumnIfNotExists(" & _
                                   "'" & strSummaryTable & "'," & _
                                   "'" & dsCol.DataSourceColumnName & "'," & _
                                   "'" & strFieldType & "'," & _
                                   "'" & strColDefault & "');")
                Else
                    sql.AppendLine("EXEC _FENSALIX_DBObject_AddColumnIfNotExists " & _
                                   "'" & strSummaryTable & "'," & _
                                   "'" & dsCol.DataSourceColumnName & "'," & _
                                   "'" & strFieldType & "'," & _
                                   "'" & strColDefault & "';")
                End If
            Else
                Dim strFieldType As String = GetDBColumnType(dsCol, ds.DataSourceRow, True) & " NULL"
                ' The aggregation value's text, upper-cased, becomes the column-name suffix;
                ' AddData builds the same names when inserting.
                Dim strFunction As String = row.ColumnTotalAggregationTypeID.GetValueOrDefault.ToString.ToUpper
                ' Count and CountDistinct are stored as int NULL whatever the source column's
                ' type.
                If row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.Count OrElse row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.CountDistinct Then
                    strFieldType = "int NULL"
                End If
                Dim strNewColumnName As String = dsCol.DataSourceColumnName & "_" & strFunction
                If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                    sql.AppendLine("CALL _FENSALIX_DBObject_AddColumnIfNotExists(" & _
                                           "'" & strSummaryTable & "'," & _
                                           "'" & strNewColumnName & "'," & _
                                           "'" & strFieldType & "'," & _
                                           "'" & strColDefault & "');")
                Else
                    sql.AppendLine("EXEC _FENSALIX_DBObject_AddColumnIfNotExists " & _
                                           "'" & strSummaryTable & "'," & _
                                           "'" & strNewColumnName & "'," & _
                                           "'" & strFieldType & "'," & _
                                           "'" & strColDefault & "';")
                End If
            End If

        Next
        ' _RecordCount receives COUNT(*) for each group, filled in by the AddData step.
        If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
            sql.AppendLine("CALL _FENSALIX_DBObject_AddColumnIfNotExists(" & _
                                               "'" & strSummaryTable & "'," & _
                                               "'_RecordCount'," & _
                                               "'INT'," & _
                                               "'');")
        Else
            sql.AppendLine("EXEC _FENSALIX_DBObject_AddColumnIfNotExists " & _
                                               "'" & strSummaryTable & "'," & _
                                               "'_RecordCount'," & _
                                               "'INT'," & _
                                               "'';")
        End If
        ' Conversion is enabled for MySQL, as for the snapshot table script.
        OfflineExecSQL(sql.ToString, t.UserProps, True)
    End Sub

    ''' <summary>
    ''' Deletes this snapshot ID's rows from the summary table, limited to the tenant when
    ''' multi-tenant IDs are on, provided CanUseDataTableName accepts the table.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromSnapshotToSummary_RemoveData(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32, ByVal v As FENSALIXDataViewDataSet)
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim strSummaryTable As String = FindOfflineAggregatedTableName(t, v)
        Dim formatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        If CCCSQLUpgradeLibrary.CanUseDataTableName(Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, t.UserProps), strSummaryTable, False) Then
            Dim sqlDelete As New Text.StringBuilder
            sqlDelete.Append("DELETE FROM " & formatter.FormatDBObjectName(strSummaryTable) & " WHERE ")
            sqlDelete.Append(formatter.FormatDBObjectName(TorbeRel.VallaDor.CCCMetaData.SnapshotIDVirtualDataSourceColumnName)).Append(" = ").Append(SnapshotID.ToString)
            If FENSALIXFeatures.UseMultiTenantID Then
                sqlDelete.Append(" AND ").Append(formatter.FormatDBObjectName("TenantID")).Append(" = ").Append(t.UserProps.TenantID)
            End If
            OfflineExecSQL(sqlDelete.ToString, t.UserProps)
        End If
    End Sub

    ''' <summary>
    ''' Fills the summary table for one snapshot ID with an INSERT … SELECT over the data source
    ''' select restricted to that ID. It groups by the view's GroupBy columns, aggregates the rest,
    ''' and writes COUNT(*) per group into _RecordCount.
    ''' </summary>
    Public Overridable Sub OfflineCopyDataFromSnapshotToSummary_AddData(ByVal t As FENSALIXDataTable, ByVal SnapshotID As Int32, ByVal v As FENSALIXDataViewDataSet)
        Dim ds As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        t.UseOfflineData = True
        ' Don't allow path replacement as this will be the same server/database as the original view is always offline data
        ' So the replacement would give an error
        t.AllowSQLParameters = False
        ' The filter and column changes below go to a copy, so the caller's view keeps its columns
        ' for naming and info.
        Dim vCopy As FENSALIXDataViewDataSet = v.Copy()

        Dim strSummaryTable As String = FindOfflineAggregatedTableName(t, vCopy)
        Dim distinctformatter As CCCSQLLanguageWriter = t.TableAdapter.SQLLanguageWriter
        Dim formatter As CCCSQLLanguageFormatter = distinctformatter.SQLLanguageFormatter
        ' Restricts the select to rows of this snapshot ID.
        vCopy.Filters.SetColumnFilter(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName, GetType(Int32), SnapshotID, FilterOperator.OperatorEquals)
        vCopy.Columns.EnsureColumnIsSelected(True, True, FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
        Dim rowsVisibleColumns As Global.System.Collections.Generic.IEnumerable(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow) = vCopy.Columns.SelectVisibleColumns
        Dim sqlInnerColumnNames As New Text.StringBuilder
        Dim sqlOuterColumnNames As New Text.StringBuilder
        Dim sqlGroupBy As New Text.StringBuilder
        For Each row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In rowsVisibleColumns
            If sqlInnerColumnNames.Length > 0 Then sqlInnerColumnNames.Append(", ")
            If sqlOuterColumnNames.Length > 0 Then sqlOuterColumnNames.Append(", ")
            ' GroupBy columns appear unchanged in the insert list, the select list and the GROUP
            ' BY clause.
            If row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy Then
                If sqlGroupBy.Length > 0 Then
                    sqlGroupBy.Append(", ")
                Else
                    sqlGroupBy.Append("GROUP BY ")
                End If
                sqlGroupBy.Append(formatter.FormatDBObjectName(row.DataViewColumnName))
                sqlInnerColumnNames.Append(formatter.FormatDBObjectName(row.DataViewColumnName))
                sqlOuterColumnNames.Append(formatter.FormatDBObjectName(row.DataViewColumnName))
            Else
                Dim strFunctionName As String = CCCSQLLanguageWriter.GetAggregateFunction(row.ColumnTotalAggregationTypeID.GetValueOrDefault, DataFilteringType.SQLServer_Database)
                Dim strInnerExpression As String = CCCSQLLanguageWriter.GetAggregateFunctionExpression(row.ColumnTotalAggregationTypeID.GetValueOrDefault, DataFilteringType.SQLServer_Database)
                Dim strFunction As String = row.ColumnTotalAggregationTypeID.GetValueOrDefault.ToString.ToUpper
                ' Aggregated columns are named <column>_<aggregation text> exactly as the
                ' CreateTable step named them, so the insert columns line up.
                Dim strNewColumnName As String = row.DataViewColumnName & "_" & strFunction
                Dim originalDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ds.Columns.FindByDataSourceColumnName(row.DataViewColumnName).CodeDataType)
                Dim strColumnToQuery As String = distinctformatter.FormatColumnValueForAggregateFunctionInner(row.ColumnTotalAggregationTypeID, row.DataViewColumnName, True, originalDataType, Nothing, False)
                Dim strCombined As String = strFunctionName & "(" & strInnerExpression & " " & strColumnToQuery & ") AS " & formatter.FormatDBObjectName(strNewColumnName)
                sqlInnerColumnNames.Append(strCombined)
                sqlOuterColumnNames.Append(formatter.FormatDBObjectName(strNewColumnName))
            End If
        Next
        If FENSALIXFeatures.UseMultiTenantID Then
            sqlInnerColumnNames.Append(formatter.ColumnSeparator).Append(" ")
            sqlInnerColumnNames.Append(formatter.FormatDBObjectName("TenantID"))
            sqlOuterColumnNames.Append(formatter.ColumnSeparator).Append(" ")
            sqlOuterColumnNames.Append(formatter.FormatDBObjectName("TenantID"))
            sqlGroupBy.Append(", ")
            sqlGroupBy.Append(formatter.FormatDBObjectName("TenantID"))
        End If
        ' COUNT(*) per group goes to _RecordCount.
        sqlInnerColumnNames.Append(formatter.ColumnSeparator).Append(" ")
        sqlInnerColumnNames.Append("COUNT(*) AS ").Append(formatter.FormatDBObjectName("_RecordCount"))
        sqlOuterColumnNames.Append(formatter.ColumnSeparator).Append(" ")
        sqlOuterColumnNames.Append(formatter.FormatDBObjectName("_RecordCount"))

        Dim strInsert As New Text.StringBuilder
        strInsert.Append("INSERT INTO " & formatter.FormatDBObjectName(strSummaryTable) & " (")
        strInsert.Append(sqlOuterColumnNames.ToString)
        strInsert.AppendLine(")")
        strInsert.Append("SELECT ").Append(sqlInnerColumnNames.ToString)
        strInsert.AppendLine().Append(" FROM (")

        ' In order to do the 'SELECT' part of the insert statement we build the view using the same
        ' code as normal with all the joins and conditions etc it needs.
        ' Columns that are referenced more than once cause an error in the generated statement,
        ' so the duplicate columns are removed here first.
        Dim c As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow() = vCopy.Columns.Select
        ' Duplicates are dropped without regard to case, keeping the first occurrence. This
        ' affects only the inner select, since the column lists above were already built.
        Dim alreadyReferenced As New List(Of String)
        For Each row As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In c
            If alreadyReferenced.Contains(row.DataViewColumnName.ToLower) Then
                vCopy.Columns.RemoveRow(row)
            Else
                alreadyReferenced.Add(row.DataViewColumnName.ToLower)
            End If
        Next

        Dim dsSelect As FENSALIXDataSourceDataSet = t.DataSourceDefinition
        Dim params As FENSALIXDataCommandParameters = t.TableAdapter.BuildSelectCommand(t, dsSelect, vCopy, True, Nothing)
        ' The inner select is aliased with the offline object name and followed by the GROUP BY
        ' clause.
        strInsert.Append(params.CommandText).Append(") AS ").AppendLine(t.DataSourceDefinition.GetOfflineDBObjectName)
        strInsert.Append(sqlGroupBy.ToString)
        OfflineExecSQL(strInsert.ToString, t.UserProps)
    End Sub

    ''' <summary>
    ''' With IncludeDBName, the name is passed through the formatter; otherwise it is returned raw.
    ''' </summary>
    Public Overridable Function OfflineGetSnapshotTableName(ByVal t As FENSALIXDataTable, ByVal IncludeDBName As Boolean) As String
        Dim formatter As CCCSQLLanguageFormatter = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim strSnapshotTable As String = t.DataSourceDefinition.GetOfflineDBObjectName
        If IncludeDBName Then
            strSnapshotTable = formatter.FormatDBObjectName(strSnapshotTable)
        End If
        Return strSnapshotTable
    End Function

    ''' <summary>
    ''' Process-wide cache for the nightly ID; it is filled only on MySQL.
    ''' </summary>
    Private Shared Property m_NightlySnapshotID As Int32?
    ''' <summary>
    ''' Non-MySQL providers get 0 on every call, without caching. On MySQL, the first call makes
    ''' sure the nightly row exists and reads its ID using the given UserProps; later calls return
    ''' the cached value whatever UserProps they pass.
    ''' </summary>
    Public Shared Function OfflineGetNightlySnapshotID(Optional ByVal UserProps As TorbeRel.VallaDor.FENSALIXUserProps = Nothing) As Int32
        If Not m_NightlySnapshotID.HasValue Then
            Dim DBInfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            If DBInfo.GetProviderType = TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                Dim sa As FENSALIX_DataSource_SnapshotDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_SnapshotDataTable)()
                sa.UserProps = UserProps
                sa.TableAdapter.MakeSureNightlySnapshotIDAddedinTable(sa.UserProps)
                m_NightlySnapshotID = sa.TableAdapter.GetNightlySnapshotID()
            Else
                Return 0
            End If
        End If
        Return m_NightlySnapshotID.GetValueOrDefault
    End Function

    ''' <summary>
    ''' Runs SQL text on the main system database (or the given one) with the user's API suffix. It
    ''' translates SQL Server syntax to MySQL only when asked and the provider is MySQL, and runs
    ''' inside a suppressed scope with the long timeout.
    ''' </summary>
    Public Overridable Sub OfflineExecSQL(ByVal sql As String, ByVal UserProps As TorbeRel.VallaDor.FENSALIXUserProps, Optional ByVal FixSQLIsNeeded As Boolean = False, Optional ByVal DBInfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = Nothing)
        If DBInfo Is Nothing Then DBInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        DBInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, UserProps)
        If FixSQLIsNeeded AndAlso DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
            Dim dbTraslator As New FENSALIXChangeSQLServerIntoMySQL
            sql = dbTraslator.ConvertSQLServerIntoMySQL(sql, False)
        End If
        Using scopeAsSuppress As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.Suppress)
            Dim params As New FENSALIXDataCommandParameters(sql, CommandType.Text, "SCHEMA", UserProps)
            params.TimeoutType = TimeOutType.LongOperations
            CCCbaseSharedReplaceableLibrary(Of FENSALIXOfflineDataLibrary).GetInstance.DataCommandLibrary.CommandExecute(params)
            scopeAsSuppress.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Returns a new list on each call, mapping SQL Server type names to .NET type names. Several
    ''' DB types share one .NET type: System.String has seven entries and System.Int32 just one.
    ''' GetDBColumnType relies on that count when it picks a type.
    ''' </summary>
    Public Overridable Function GetDBColumnTypes() As System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXColumnTypeMapping)
        Dim ColumnTypes As List(Of FENSALIXColumnTypeMapping) = New List(Of FENSALIXColumnTypeMapping)
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("varbinary", "System.Byte()"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("binary", "System.Byte()"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("image", "System.Byte()"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("timestamp", "System.Byte()"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("rowversion", "System.Byte()"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("uniqueidentifier", "System.Guid"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("tinyint", "System.Byte"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("smallint", "System.Int16"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("int", "System.Int32"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("bigint", "System.Int64"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("datetime", "System.DateTime"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("smalldatetime", "System.DateTime"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("date", "System.DateTime"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("datetime2", "System.DateTime"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("real", "System.Single"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("float", "System.Double"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("decimal", "System.Decimal"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("smallmoney", "System.Decimal"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("money", "System.Decimal"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("numeric", "System.Decimal"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("sql_variant", "System.Object"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("varchar", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("text", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("ntext", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("char", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("nchar", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("nvarchar", "System.String"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("bit", "System.Boolean"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("time", "System.Timespan"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("datetimeoffset", "System.DateTimeOffset"))
        ColumnTypes.Add(New FENSALIXColumnTypeMapping("xml", "System.String"))
        Return ColumnTypes
    End Function

    ''' <summary>
    ''' Blank means no explicit default; the value is passed straight into the add-column calls.
    ''' </summary>
    Public Overridable Function GetDBColumnDefaultValue(ByVal DSC As TorbeRel.VallaDor.CCC_DataSource_ColumnRow) As String
        'empty string means use the normal default for the type
        Return ""
    End Function

    ''' <summary>
    ''' Chooses the SQL type. For non-aggregated columns it tries an explicit DBColumnTypeToUse,
    ''' then DBColumnType, then a .NET type with exactly one mapping. Otherwise it uses fallbacks by
    ''' .NET type, and aggregated values ignore the explicit types.
    ''' </summary>
    Public Overridable Function GetDBColumnType(ByVal DSC As TorbeRel.VallaDor.CCC_DataSource_ColumnRow, ByVal DS As TorbeRel.VallaDor.FENSALIX_DataSourceRow, ByVal IsAggregatedValue As Boolean) As String
        Dim UserProps As TorbeRel.VallaDor.FENSALIXUserProps = DSC.Table.UserProps

        Dim strColumnType As String = ""
        Dim ColumnTypes As Global.System.Collections.Generic.IEnumerable(Of TorbeRel.VallaDor.DataAccess.FENSALIXColumnTypeMapping) = (From mapping As TorbeRel.VallaDor.DataAccess.FENSALIXColumnTypeMapping In GetDBColumnTypes() Where mapping.CodeColumnType = DSC.CodeDataType)
        If FENSALIXBlankLibrary.IsNotBlank(DSC.DBColumnTypeToUse) AndAlso Not IsAggregatedValue Then
            strColumnType = DSC.DBColumnTypeToUse
        ElseIf FENSALIXBlankLibrary.IsNotBlank(DSC.DBColumnType) AndAlso Not IsAggregatedValue Then
            strColumnType = DSC.DBColumnType
        ElseIf ColumnTypes.Count = 1 AndAlso Not IsAggregatedValue Then
            strColumnType = ColumnTypes.FirstOrDefault.DBColumnType
        Else
            ' String length comes from OriginalMaxTextLength, then MaxTextLength, and otherwise is
            ' 50 for keys and MAX for other columns; Unicode adds N. Example: MaxTextLength 200,
            ' Unicode, not truncated gives 'NVARCHAR(200)'.
            If DSC.CodeDataType = "System.String" Then
                If DSC.ShouldTruncateText.GetValueOrDefault Then
                    strColumnType = "CHAR"
                Else
                    strColumnType = "VARCHAR"
                End If
                If DSC.OriginalMaxTextLength.HasValue Then
                    strColumnType = strColumnType & "(" & DSC.OriginalMaxTextLength.ToString & ")"
                ElseIf DSC.MaxTextLength.HasValue Then
                    strColumnType = strColumnType & "(" & DSC.MaxTextLength.ToString & ")"
                Else
                    If DSC.IsPrimaryKey.GetValueOrDefault Then
                        strColumnType &= "(50)"
                    Else
                        strColumnType &= "(MAX)"
                    End If
                End If
                If DSC.IsUnicodeString.GetValueOrDefault Then
                    strColumnType = "N" & strColumnType
                End If
            ElseIf DSC.CodeDataType = "System.DateTime" Then
                ' Both TimeOnly and the other options give datetime.
                If DSC.DateTimeOptions = DateTimeOptions.TimeOnly Then
                    strColumnType = "datetime"
                Else
                    strColumnType = "datetime"
                End If
            ElseIf DSC.CodeDataType.StartsWith("System.Int") Then
                If DSC.IsAutonumber.GetValueOrDefault Then
                    strColumnType = "INT IDENTITY(1,1)"
                Else
                    strColumnType = "INT"
                End If
            ElseIf DSC.CodeDataType = "System.Byte()" Then
                strColumnType = "varbinary"
            ElseIf DSC.CodeDataType = "System.Decimal" Then
                ' Aggregated decimals use decimal(20,2). Other decimals ask the column schema view
                ' and fall back to decimal(8,2) when it returns blank.
                If IsAggregatedValue Then
                    strColumnType = "decimal(20,2)"
                Else
                    strColumnType = GetDBColumnTypeToUse(DS.DataSourceName, DSC.DataSourceColumnName, UserProps)
                    If FENSALIXBlankLibrary.IsBlank(strColumnType) Then
                        strColumnType = "decimal(8,2)"
                    End If
                End If
            ElseIf DSC.CodeDataType = "System.Boolean" Then
                ' Aggregated Boolean values are stored as INT, others as BIT.
                If IsAggregatedValue Then
                    strColumnType = "INT"
                Else
                    strColumnType = "BIT"
                End If
            ElseIf ColumnTypes.Count > 1 Then
                strColumnType = GetDBColumnTypeToUse(DS.DataSourceName, DSC.DataSourceColumnName, UserProps)
                If FENSALIXBlankLibrary.IsBlank(strColumnType) Then strColumnType = ColumnTypes.FirstOrDefault.DBColumnType
            Else
                ' Anything left becomes VARCHAR(100).
                strColumnType = "VARCHAR(100)"
            End If
        End If
        Return strColumnType
    End Function

    ''' <summary>
    ''' Reads DBColumnTypeToUse for this data source and column from
    ''' _FENSALIX_vDataSource_ColumnSchema with parameters, through this instance's
    ''' DataCommandLibrary; callers treat a blank result as having no preference.
    ''' </summary>
    Public Overridable Function GetDBColumnTypeToUse(ByVal DataSourceName As String, ByVal DataSourceColumnName As String, ByVal UserProps As FENSALIXUserProps) As String
        Dim dbinfo As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo

        Dim sql As String = "SELECT DBColumnTypeToUse FROM _FENSALIX_vDataSource_ColumnSchema WHERE DataSourceName = @DataSourceName AND DataSourceColumnName = @DataSourceColumnName;"
        Dim params As New FENSALIXDataCommandParameters(sql, CommandType.Text, "SCHEMA", UserProps)
        params.AddParameter("@DataSourceName", DataSourceName)
        params.AddParameter("@DataSourceColumnName", DataSourceColumnName)
        Return DataCommandLibrary.CommandExecuteScalar(Of String)(params)
    End Function

    ''' <summary>
    ''' Picks the summary view that can answer view v, and only with the new code. Candidates are
    ''' filtered to those able to supply every column and filter of v, and the one with the fewest
    ''' GroupBy columns wins. Its summaries are then built for any requested snapshot IDs that lack
    ''' them. Returns Nothing when none fits.
    ''' </summary>
    Public Overridable Function FindOfflineAggregatedTableView(ByVal t As FENSALIXDataTable, ByVal v As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet

        If Not GetUseNewOfflineCode() Then
            ' Summary Table based on this filtering is only available with the new offline code.
            Return Nothing
        End If

        Dim PossibleViewsToUse As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) = t.GetOfflineAggregatedTableList
        ' Remove any views which have columns included that aren't there in the original view that
        ' created the offline table.
        ' Filters on a view have to be repeated in the original view too, so will already be there.
        Dim FilteredPossibleViewsToUse As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet) = FindOfflineAggregatedTableView_FindAllPossibleMatches(PossibleViewsToUse, t, v)
        Dim ViewToUse As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = FindOfflineAggregatedTableView_FindBestMatch(FilteredPossibleViewsToUse)
        ' Check the snapshot summary exists for the requested snapshots.
        If ViewToUse IsNot Nothing Then
            ' Only v's own filters are searched, treated as the data source view.
            Dim SnapshotIDs As String = GetSnapshotIDsFromFilters(Nothing, Nothing, v)
            FindOfflineAggregatedTableView_EnsureSnapshotSummaryIsThere(ViewToUse, t, SnapshotIDs)
        End If
        Return ViewToUse
    End Function

    ''' <summary>
    ''' Find all possible matches for the passed view in the Offline Aggregated table list
    ''' </summary>
    ''' <param name="OfflineAggregatedTableList">The table list that we check for possible views to match</param>
    ''' <param name="t">The table</param>
    ''' <param name="v">The view to look for a match for.</param>
    ''' <returns></returns>
    ''' <remarks>This compares the view passed in with the views in the table list and keeps only the views that are possible matches.</remarks>
    Public Overridable Function FindOfflineAggregatedTableView_FindAllPossibleMatches(ByVal OfflineAggregatedTableList As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet), ByVal t As FENSALIXDataTable, ByVal v As FENSALIXDataViewDataSet) As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)
        Dim lstFilteredPossibleViews As New Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)
        For Each PossibleView As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet In OfflineAggregatedTableList
            If FindOfflineAggregatedTableView_IsPossibleMatch(PossibleView, t, v).Count = 0 Then
                lstFilteredPossibleViews.Add(PossibleView)
            End If
        Next
        Return lstFilteredPossibleViews
    End Function

    ''' <summary>
    ''' Returns the reasons a summary view cannot serve v; an empty list means it can. Every column
    ''' of v needs a column of the same name with the same aggregation, though Custom and CustomSQL
    ''' accept any. Every filter's column must also be a GroupBy column of the summary.
    ''' </summary>
    Public Overridable Function FindOfflineAggregatedTableView_IsPossibleMatch(ByVal OfflineSummaryView As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal t As FENSALIXDataTable, ByVal v As FENSALIXDataViewDataSet) As Global.System.Collections.Generic.List(Of String)
        ' Normalises the candidate view in place first, the same way it was normalised when its
        ' table was named and built.
        EnsureOfflineSummaryViewIsOK(OfflineSummaryView)
        Dim strViewName As String = Nothing
        Try
            strViewName = OfflineSummaryView.GetMainDataViewRow.DataViewName
        Catch ex As Exception
        End Try
        ' A view whose name cannot be read is called '(unknown)' in the messages.
        strViewName = FENSALIXBlankLibrary.NoBlank(strViewName, "(unknown)")
        Dim lstMessages As New Global.System.Collections.Generic.List(Of String)
        For Each rowColumn As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In v.Columns.Select
            If (From r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In OfflineSummaryView.Columns.Select Where r.DataViewColumnName = rowColumn.DataViewColumnName AndAlso (r.ColumnTotalAggregationTypeID.GetValueOrDefault = rowColumn.ColumnTotalAggregationTypeID.GetValueOrDefault OrElse rowColumn.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.Custom OrElse rowColumn.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.CustomSQL)).FirstOrDefault Is Nothing Then
                lstMessages.Add(String.Format("No match for '{0}' ({1}) in view '{2}'", rowColumn.DataViewColumnName, rowColumn.ColumnTotalAggregationTypeID, strViewName))
            End If
        Next
        Dim SimilarColumnName As String = Nothing
        For Each rowFilter As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_FilterExpressionRow In v.Filters.Select
            SimilarColumnName = rowFilter.Expression1
            If (From r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In OfflineSummaryView.Columns.Select Where r.DataViewColumnName = SimilarColumnName AndAlso r.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy).FirstOrDefault Is Nothing Then
                lstMessages.Add(String.Format("No match for '{0}' ({1}) in view '{2}'", SimilarColumnName, AggregateFunction.GroupBy, strViewName))
            ElseIf rowFilter.Expression2Type = ColumnType.HardCodedValue Then
                ' A filter against a fixed value only needs the first column to be grouped by
            ElseIf rowFilter.Expression2Type = ColumnType.DBColumn Then
                ' A comparison against another column needs that column grouped by as well; any
                ' other kind of right-hand side is reported as a mismatch.
                SimilarColumnName = rowFilter.Expression2
                If (From r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In OfflineSummaryView.Columns.Select Where r.DataViewColumnName = SimilarColumnName AndAlso r.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy).FirstOrDefault Is Nothing Then
                    lstMessages.Add(String.Format("No match for '{0}' ({1}) in view '{2}'", SimilarColumnName, AggregateFunction.GroupBy, strViewName))
                End If
            Else
                lstMessages.Add(String.Format("No match for '{0}' ({1}) in view '{2}'", SimilarColumnName, AggregateFunction.GroupBy, strViewName))
            End If
        Next
        Return lstMessages
    End Function

    ''' <summary>
    ''' Keeps the first candidate and replaces it only with one that has strictly fewer GroupBy
    ''' columns; with counts 3, 2, 2 the second candidate wins.
    ''' </summary>
    Public Overridable Function FindOfflineAggregatedTableView_FindBestMatch(ByVal lstPossibleViewsToUse As Global.System.Collections.Generic.List(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet)) As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet
        Dim ViewToUse As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = Nothing
        For Each PossibleView As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet In lstPossibleViewsToUse
            If ViewToUse Is Nothing Then
                ' Just use the first matching one
                ViewToUse = PossibleView
            Else
                ' Only use this rather than the existing view if it has fewer group-by's 
                ' (and we're just using that to tell us the summary table selects less columns)
                If (From row In ViewToUse.Columns.Select Where row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy).Count > (From row In PossibleView.Columns.Select Where row.ColumnTotalAggregationTypeID.GetValueOrDefault = AggregateFunction.GroupBy).Count Then
                    ViewToUse = PossibleView
                End If
            End If
        Next
        Return ViewToUse
    End Function

    ''' <summary>
    ''' Loads summary info for this data source and summary code, filtered to the requested IDs, and
    ''' builds the summary for each requested ID that has no info row. A blank SnapshotIDs requests
    ''' nothing, and a single number requests one ID. Otherwise the text is converted to a list and
    ''' filtered with an in-list.
    ''' </summary>
    Public Overridable Sub FindOfflineAggregatedTableView_EnsureSnapshotSummaryIsThere(ByVal PossibleViewToUse As FENSALIXDataViewDataSet, ByVal t As FENSALIXDataTable, ByVal SnapshotIDs As String)
        Dim tblSummaryInfo As FENSALIX_DataSource_OfflineSummaryInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineSummaryInfoDataTable)(Me)
        tblSummaryInfo.UserProps = t.UserProps
        Dim vwSummaryInfo As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblSummaryInfo)
        vwSummaryInfo.Columns.AddPKColumns()
        vwSummaryInfo.Columns.EnsureColumnsAreSelected(True, False, tblSummaryInfo.DataSourceIDColumn, tblSummaryInfo.OfflineSummaryCodeColumn, tblSummaryInfo.SnapshotIDColumn, tblSummaryInfo.LastSnapshotTimeColumn)
        vwSummaryInfo.Filters.SetColumnFilter(tblSummaryInfo.DataSourceIDColumn, t.DataSourceID)
        ' The summary code is the view hash, the same code OfflineSummaryUpdateInfo records.
        Dim strOfflineSummaryCode As String = FindOfflineAggregatedTableNameEnd(t, PossibleViewToUse)
        vwSummaryInfo.Filters.SetColumnFilter(tblSummaryInfo.OfflineSummaryCodeColumn, strOfflineSummaryCode)
        ' We are trying to find if a snapshot summary has been created yet.
        ' SnapshotIDs will be blank if we aren't searching for any, 
        ' otherwise it will be a list of exact IDs to look for 
        ' or a single snapshot ID.
        Dim lstSnapshotIDsToLookFor As New Global.System.Collections.Generic.List(Of Int32)
        Dim SnapshotID As Int32?
        If Len(SnapshotIDs) > 0 Then
            SnapshotID = FENSALIXDataTypeConverter.TryConvert(Of Int32?)(SnapshotIDs)
            If SnapshotID.HasValue Then
                lstSnapshotIDsToLookFor.Add(SnapshotID.Value)
                vwSummaryInfo.Filters.SetColumnFilter(tblSummaryInfo.SnapshotIDColumn, SnapshotID)
            Else
                Dim lstIDs As Global.System.Collections.Generic.List(Of Int32) = FENSALIXDataTypeConverter.TryConvert(Of Global.System.Collections.Generic.List(Of Int32))(SnapshotIDs)
                If lstIDs.Count > 0 Then
                    For Each intSnapshotIDToLookFor As Int32 In lstIDs
                        lstSnapshotIDsToLookFor.Add(intSnapshotIDToLookFor)
                    Next
                    vwSummaryInfo.Filters.SetColumnFilter(tblSummaryInfo.SnapshotIDColumn, SnapshotIDs, Global.EvlaVan.TorbeRel.VallaDor.FilterOperator.OperatorInList)
                End If
            End If
        End If
        ' The rows loaded here are the ones the loop below checks against.
        tblSummaryInfo.Load(vwSummaryInfo)
        For Each intSnapshotID As Int32 In lstSnapshotIDsToLookFor
            If (From row In tblSummaryInfo.Select Where row.SnapshotID.GetValueOrDefault = intSnapshotID).FirstOrDefault Is Nothing Then
                ' Building the summary also writes its info row, so later calls find it and skip
                ' the rebuild.
                OfflineDoSnapshotSummary(t, intSnapshotID, PossibleViewToUse)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The name is the offline object name, then 'Summary_', then the column hash.
    ''' </summary>
    Public Overridable Function FindOfflineAggregatedTableName(ByVal t As FENSALIXDataTable, ByVal vThatTheSnapshotWasBasedOn As FENSALIXDataViewDataSet) As String
        Return FindOfflineAggregatedTableNameStart(t) & FindOfflineAggregatedTableNameEnd(t, vThatTheSnapshotWasBasedOn)
    End Function

    Public Overridable Function FindOfflineAggregatedTableNameStart(ByVal t As FENSALIXDataTable) As String
        Return t.DataSourceDefinition.GetOfflineDBObjectName & "Summary_"
    End Function

    ''' <summary>
    ''' Builds 'name:aggregation,' for each visible column of the normalised view and reduces the
    ''' text to a number with GetSimpleHash. A Nothing view hashes the empty string, giving '0'.
    ''' </summary>
    Public Overridable Function FindOfflineAggregatedTableNameEnd(ByVal t As FENSALIXDataTable, ByVal vThatTheSnapshotWasBasedOn As FENSALIXDataViewDataSet) As String
        Dim sb As New System.Text.StringBuilder
        If vThatTheSnapshotWasBasedOn IsNot Nothing Then
            EnsureOfflineSummaryViewIsOK(vThatTheSnapshotWasBasedOn)
            For Each r As Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In vThatTheSnapshotWasBasedOn.Columns.SelectVisibleColumns
                Dim strFunction As String = r.ColumnTotalAggregationTypeID.GetValueOrDefault.ToString
                sb.Append(r.DataViewColumnName).Append(":").Append(strFunction).Append(",")
            Next
        End If
        Return GetSimpleHash(sb.ToString).Replace("-", "")
    End Function

    ''' <summary>
    ''' Changes the view in place: it selects SnapshotID, then removes repeats of the same
    ''' lower-cased column name and aggregation, keeping the first. Naming, matching and building
    ''' all call it, so they all see the same columns.
    ''' </summary>
    Public Sub EnsureOfflineSummaryViewIsOK(ByVal vThatTheSnapshotWasBasedOn As FENSALIXDataViewDataSet)
        vThatTheSnapshotWasBasedOn.Columns.EnsureColumnIsSelected(True, True, FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
        Dim lstColumns As New List(Of String)
        For Each row As FENSALIX_DataView_ColumnRow In vThatTheSnapshotWasBasedOn.Columns.Select
            Dim strColumnNameAndFunction As String = row.DataViewColumnName.ToLower & ":" & row.ColumnTotalAggregationTypeID.GetValueOrDefault.ToString
            If lstColumns.Contains(strColumnNameAndFunction) Then
                vThatTheSnapshotWasBasedOn.Columns.RemoveRow(row)
            Else
                lstColumns.Add(strColumnNameAndFunction)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the sum of the character codes as text: 'ab' gives 97 + 98 = '195'. Only which
    ''' characters occur affects the result, not their order.
    ''' </summary>
    Private Shared Function GetSimpleHash(ByVal s As String) As String
        Return (From c As Char In s Select Asc(c)).Sum.ToString
    End Function
#End Region


#End Region
End Class
End Namespace
