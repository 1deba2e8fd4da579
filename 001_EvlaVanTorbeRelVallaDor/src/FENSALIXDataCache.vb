Imports System.ComponentModel
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Shared cache keyed per database by GetDatabaseKey and per query by command text. An
''' in-memory store sits in front of an optional permanent store, alongside a per-database table
''' of data source update dates. The overridable Core methods are reached through GetInstance().
''' </summary>
Public Class FENSALIXDataCache
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXDataCache)

#Region "Constructors"

    ''' <summary>
    ''' Same as New(False).
    ''' </summary>
    Public Sub New()
        MyBase.new(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.new(UseAsLocalInstance)
    End Sub

#End Region

    ''' <summary>
    ''' Checked at every entry point. Disabling empties neither store, and removals are skipped
    ''' while it is set, so items cached beforehand are served again once it is cleared. It is
    ''' also set automatically when removing data from permanent storage fails.
    ''' </summary>
    Private Shared m_blnDisableAllCaching As Boolean

    ''' <summary>
    ''' If disabled, we won't cache anything; instead the data will be reloaded from the relevant database all the time.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property DisableAllCaching() As Boolean
        Get
            Return m_blnDisableAllCaching
        End Get
        Set(value As Boolean)
            m_blnDisableAllCaching = value
        End Set
    End Property

    ''' <summary>
    ''' Also the quiet period in AddData: results for a data source updated within this span are
    ''' not cached.
    ''' </summary>
    Private Shared m_TimeBetweenCacheSync As TimeSpan = New TimeSpan(0, 15, 0)

    ''' <summary>
    ''' The Time Between Sync - a representation of the elapsed time
    ''' between synchronisations of the cache between multiple workstations for the same session.  This prevents
    ''' cache information being regularly sent between the server and the client, resulting in transgressing the
    ''' comms limit each month.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property TimeBetweenCacheSync As TimeSpan
        Get
            Return m_TimeBetweenCacheSync
        End Get
        Set(value As TimeSpan)
            m_TimeBetweenCacheSync = value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if the cache is due for synchronisation between different workstations using the same cache.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property IsCacheDueForSynchronisation() As Boolean
        Get
            ' Before the first sync TimeCacheLastSynchronised is DateTime.MinValue, so this is
            ' True until SyncCacheInfoWithDatabase has run once.
            Return GetLocalTimeNow.Subtract(TimeCacheLastSynchronised) > m_TimeBetweenCacheSync
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of live cache items in the local instance.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCountOfLiveItems() As Integer

        ' Items reporting IsEmpty stay in the store until an OptimiseCache pass removes them,
        ' so Count can exceed this figure.
        Dim Total As Integer = 0

        ' In case all we are doing is checking the
        ' count, we don't always need to add to the
        ' formal collection, but we need to at least
        ' look at the respective rows
        For Each Item As FENSALIXCacheItem In InMemoryStore.GetAllItems()

            If Item.IsEmpty = False Then
                Total += 1
            End If

        Next

        ' Return the total
        Return Total

    End Function

    ''' <summary>
    ''' As we need to be able to segment the cached information for multiple databases,
    ''' we need a unique key to identify each database.
    ''' </summary>
    ''' <param name="DBInfo">The FENSALIXDatabaseConnectInfo object representing the database.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Function GetDatabaseKey(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As String

        ' Example: server "SRV01\SQL2016" with database "Sales" gives "SRV01_SQL2016_Sales".
        ' In-memory items, permanent data and the updates tables are all keyed by this string,
        ' so changing the format means existing entries are no longer found.
        Return DBInfo.ServerName.Replace("\", "_") & "_" & DBInfo.PhysicalDatabaseName

    End Function

    ''' <summary>
    ''' A helper method to get the database connection info from the data table passed in, then calls the
    ''' overloaded method to return the database key using that info.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Function GetDatabaseKey(ByVal data As FENSALIXDataTable) As String
        ' Throws FENSALIXTechnicalException when the table's connect info can't be found,
        ' rather than returning a key.
        Return GetDatabaseKey(GetDatabaseConnectInfo(data))
    End Function

    ''' <summary>
    ''' Steps in order. Disabled caching forces Never. Otherwise the table's own level is used,
    ''' forced to Never when the table disallows reloads unless IgnoreTableSettings is set. The
    ''' database adjustment comes last and leaves Never alone.
    ''' </summary>
    Public Shared Function GetCacheLevel(ByVal Table As FENSALIXDataTable, ByVal IgnoreTableSettings As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As CacheLevel

        Dim Level As CacheLevel = CacheLevel.Never

        If m_blnDisableAllCaching = False Then

            Level = Table.GetCacheLevel()

            ' If it should, we should only cache it if cache settings on 
            ' the table permit it.
            If (IgnoreTableSettings = False) AndAlso (Table.AllowReloadData = False) Then
                Level = CacheLevel.Never
            End If

        End If

        ' Modify the cache level for the database type
        Level = ModifyCacheLevelForDatabase(Level, DBInfo, Table.UserProps)

        ' Return the total
        Return Level

    End Function

    ''' <summary>
    ''' Gets the cache level appropriate to a data table.
    ''' </summary>
    ''' <param name="Table"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCacheLevel(ByVal Params As FENSALIXDataCommandParameters, ByVal Table As DataTable, ByVal IgnoreTableSettings As Boolean, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As CacheLevel

        Dim Level As CacheLevel = CacheLevel.Never
        Dim fensalixTable As FENSALIXDataTable = TryCast(Table, FENSALIXDataTable)

        If (m_blnDisableAllCaching = False) AndAlso (Params.ShouldUseDataCaching = True) Then
            If fensalixTable IsNot Nothing Then
                Level = GetCacheLevel(fensalixTable, IgnoreTableSettings, DBInfo)
            Else
                ' A plain DataTable with caching allowed by Params starts at Always and relies
                ' on the database adjustment alone.
                Level = CacheLevel.Always
            End If
        End If

        ' Modify the cache level for the database type
        If fensalixTable IsNot Nothing Then
            ' For FENSALIX tables the adjustment already ran inside the table overload.
            ' Running it again changes nothing, because a second pass leaves its outputs as
            ' they are.
            Level = ModifyCacheLevelForDatabase(Level, DBInfo, fensalixTable.UserProps)
        Else
            Level = ModifyCacheLevelForDatabase(Level, DBInfo, Params.UserProps)
        End If

        ' Return the total
        Return Level

    End Function

    ''' <summary>
    ''' Used when there is no table, as for data sets and single values. If Params allows
    ''' caching, the level is Always before the database adjustment.
    ''' </summary>
    Public Shared Function GetCacheLevel(ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As CacheLevel

        Dim Level As CacheLevel = CacheLevel.Never

        If (m_blnDisableAllCaching = False) AndAlso (Params.ShouldUseDataCaching = True) Then
            ' Always cache if no table available
            Level = CacheLevel.Always
        End If

        ' Modify the cache level for the database type
        Level = ModifyCacheLevelForDatabase(Level, DBInfo, Params.UserProps)

        Return Level

    End Function

    ''' <summary>
    ''' Modifies the CacheLevel passed in depending on the database type passed in
    ''' to determine whether caching is appropriate in the database
    ''' </summary>
    ''' <param name="CacheLevel"></param>
    ''' <param name="DBInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ModifyCacheLevelForDatabase(ByVal CacheLevel As CacheLevel, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal UserProps As FENSALIXUserProps) As CacheLevel

        ' With no DBInfo the level passes through unchanged, so Always stays Always without
        ' any database check.
        If DBInfo Is Nothing Then
            Return CacheLevel
        Else

            ' Depending on the cache level, we should only return a different
            ' value based on the database type
            Select Case CacheLevel

                ' Example: Always stays Always on the main system database, becomes
                ' ShortDurationOnly on a database with SupportsReports, and becomes Never
                ' elsewhere. OnlyEmptyResults takes the same path, so on a reports database it
                ' becomes ShortDurationOnly and the empty-results filter in
                ' StoreDataFromTableCore no longer applies.
                Case VallaDor.CacheLevel.Always, VallaDor.CacheLevel.OnlyEmptyResults

                    ' Only support if these databases depending on the cache type
                    If DoesDatabaseSupportFullCaching(DBInfo, UserProps) = True Then
                        Return CacheLevel
                    ElseIf DoesDatabaseSupportShortCaching(DBInfo) Then
                        Return VallaDor.CacheLevel.ShortDurationOnly
                    Else
                        Return VallaDor.CacheLevel.Never
                    End If

                ' Never and ShortDurationOnly pass through, so applying this function a second
                ' time gives the same result.
                Case Else

                    ' For any other cache level, we leave it be
                    Return CacheLevel

            End Select

        End If

    End Function

    ''' <summary>
    ''' Returns true if the DBInfo passed in is associated with a data store
    ''' that supports long term caching (e.g. the FENSALIX system database on the same
    ''' server, or the message store)
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesDatabaseSupportFullCaching(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal UserProps As FENSALIXUserProps) As Boolean

        ' Check against the system database
        Dim MainDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        ' All three connect infos go through GetAPIDBInfoWithDBSuffix with the same UserProps
        ' before comparing, so the target is matched on the same terms as the main system and
        ' message store databases. Either reference may be absent, and then only the other can
        ' match.
        Dim MessageStoreDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()

        DBInfo = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, UserProps)
        If MainDBInfo IsNot Nothing Then
            MainDBInfo = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(MainDBInfo, UserProps)
        End If
        If MessageStoreDBInfo IsNot Nothing Then
            MessageStoreDBInfo = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(MessageStoreDBInfo, UserProps)
        End If

        ' Equality here uses FENSALIXDatabaseConnectInfo.Equals, not the database key.
        If MainDBInfo IsNot Nothing AndAlso DBInfo.Equals(MainDBInfo) Then
            Return True
        ElseIf MessageStoreDBInfo IsNot Nothing AndAlso DBInfo.Equals(MessageStoreDBInfo) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns true if the DBInfo passed in is associated with a data store
    ''' that supports short term caching (e.g. the live data server during
    ''' live events)
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesDatabaseSupportShortCaching(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As Boolean

        ' Depends only on SupportsReports. ModifyCacheLevelForDatabase asks this only after
        ' full caching has been ruled out.
        If DBInfo.SupportsReports = True Then
            Return True
        Else
            Return False
        End If


    End Function


    ''' <summary>
    ''' The number of times we attempted to access a cached data
    ''' table since the code was first executed and successfully found information
    ''' in the cache.  We keep track of this and the total number of attempts so,
    ''' if the number falls dramatically in comparison to the number of attempts,
    ''' we can tell that the cache is not working as efficiently as it could and
    ''' alert the system to delete the copy on disk and re-download.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property CountOfSuccessfulAttempts() As Integer

    ''' <summary>
    ''' The number of times we attempted to access a cached data table since the code
    ''' was first executed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property CountOfAttempts() As Integer

#Region "Data Source Updates"

    ''' <summary>
    ''' Keyed by GetDatabaseKey. Written to permanent storage by StoreCacheToDisk and emptied by
    ''' RemoveAllCacheData.
    ''' </summary>
    Private Shared m_lstDataSourceUpdates As New Dictionary(Of String, FENSALIX_DataSource_UpdatesDataTable)

    ''' <summary>
    ''' Returns the data table relevant to the database of the datatable passed into the function.
    ''' The data table is special - it has a cut down structure that simply contains the data source name
    ''' against the last known date that the data source was updated, either by live Databack agents 
    ''' on other workstations (e.g. a live data server) or by Web Services over the cloud.
    ''' New rows should be added to the data table for data sources
    ''' that designers may catch some updates for.
    ''' </summary>
    ''' <remarks>
    ''' In liveDatabacks situations, theinformation is always kept up to date as database information is automatically
    ''' synchronised in real time.  In offline situations, if the system wants to read the cache immediately after the
    ''' information was written to the cache on the same database, it will bypass the cache.
    ''' Where it is possible that the data was updated before our local system was synchronised last
    ''' (i.e. sync has taken place since the data was downloaded and cached by us locally), then
    ''' we reload the data from the server and update our local cache after downloading.</remarks>
    Private Shared Function GetDataSourceUpdatesTable(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal UserProps As FENSALIXUserProps) As FENSALIX_DataSource_UpdatesDataTable

        ' There is one updates table per database key, created on first use and reused from
        ' the dictionary after that. Later changes to ShouldStoreItemsPermanently do not
        ' replace a table already created.
        Dim key As String = GetDatabaseKey(DBInfo)
        Dim tbl As FENSALIX_DataSource_UpdatesDataTable = Nothing

        ' Do we have an entry for this datasource?
        m_lstDataSourceUpdates.TryGetValue(key, tbl)
        If tbl Is Nothing Then

            ' Add it
            If ShouldStoreItemsPermanently = True Then
                ' With permanent storage on, the table starts from the stored copy. Otherwise
                ' it starts empty and is filled by MarkDataSourceAsUpdated and by the sync.
                tbl = PermanentStore.GetDataSourceUpdatesTable(key)
            Else
                tbl = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_UpdatesDataTable)(Nothing)
            End If

            ' Ensure all DataSourceNames are entered into the data table
            Dim DataSourceList As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList(True, UserProps)
            ' Names are filled before the table goes into the dictionary, so every caller sees
            ' names on rows whose ID is in the list.
            EnsureDataSourceNameIsEntered(tbl, DataSourceList)

            m_lstDataSourceUpdates(key) = tbl

        End If

        ' Return the table
        Return tbl

    End Function


    ''' <summary>
    ''' Ensures that the data source name is entered for each row
    ''' in the datatable where a datasourceID is defined.
    ''' </summary>
    ''' <param name="tbl">The table to format</param>
    ''' <param name="DataSourceList">The FENSALIX_DataSource_List DataTable - used to lookup DataSourceNames from IDs</param>
    ''' <remarks></remarks>
    Private Shared Sub EnsureDataSourceNameIsEntered(ByVal tbl As FENSALIX_DataSource_UpdatesDataTable, ByVal DataSourceList As FENSALIX_DataSourceDataTable)

        ' Go through each row
        Dim source As FENSALIX_DataSource_UpdatesRow() = tbl.Select()
        ' Select() returns an array of the current rows, so deleted rows are skipped and the
        ' loop works on a snapshot.
        For Each row As FENSALIX_DataSource_UpdatesRow In source

            ' Ensure its formatted
            EnsureDataSourceNameIsEntered(row, DataSourceList)

        Next

    End Sub

    ''' <summary>
    ''' Ensures that the data source name is entered for this row
    ''' in the datatable where a datasourceID is defined.
    ''' </summary>
    ''' <param name="row">The row to format</param>
    ''' <param name="DataSourceList">The FENSALIX_DataSource_List DataTable - used to lookup DataSourceNames from IDs</param>
    ''' <remarks></remarks>
    Private Shared Sub EnsureDataSourceNameIsEntered(ByVal row As FENSALIX_DataSource_UpdatesRow, ByVal DataSourceList As FENSALIX_DataSourceDataTable)

        ' If the row is not populated yet, ignore it, as ready for removal.
        If row.DataSourceID Is Nothing Then
            ' Nothing more to do if no ID
        Else

            ' If the column is loaded but no DatasourceName is given,
            ' check whether we have a row for that in the data source
            ' list.
            If (row.Table.DataSourceNameColumn.IsColumnLoaded = False) OrElse (Len(row.DataSourceName) = 0) Then
                ' The name is looked up only when the column is not loaded or the name is
                ' empty. A row whose ID is not in the data source list keeps an empty name,
                ' which the sync treats as a removed data source.
                Dim DataSourceInfo As FENSALIX_DataSourceRow = DataSourceList.FindByDataSourceID(row.DataSourceID.Value)
                If DataSourceInfo IsNot Nothing Then

                    ' If so, populate the DataSourceName field, but don't
                    ' flag it as updated.
                    Dim state As DataRowState = row.RowState

                    ' Set the value
                    row.DataSourceName = DataSourceInfo.DataSourceName
                    row.DatabaseName = DataSourceInfo.DatabaseName

                    ' Set original state
                    If state = DataRowState.Unchanged Then
                        ' Filling in names must not turn an unchanged row into a pending
                        ' change, or the sync would upload it. Rows already Added or Modified
                        ' keep that state.
                        row.AcceptChanges()
                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Marks the datasource as updated.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataSourceName"></param>
    ''' <param name="DataSourceID"></param>
    ''' <remarks></remarks>
    Friend Shared Sub MarkDataSourceAsUpdated(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSourceName As String, ByVal DataSourceID As Guid?, ByVal UserProps As FENSALIXUserProps)

        ' Get the 'now' time
        Dim LocalNowTime As DateTime = GetLocalTimeNow()

        ' If disabling all caching, don't mark the data source as updated
        If Not m_blnDisableAllCaching Then

            ' Get the table
            Dim tbl As FENSALIX_DataSource_UpdatesDataTable = GetDataSourceUpdatesTable(DBInfo, UserProps)

            ' If we have a row for the datasource, update it.  If not, add it.
            ' We should always know the ID now as the calling methods have been modified
            ' to determine this first.
            Dim row As FENSALIX_DataSource_UpdatesRow
            ' Looks up by ID when given, otherwise by name for callers that only know the
            ' name.
            If DataSourceID IsNot Nothing Then
                row = tbl.FindByDataSourceID(DataSourceID.Value)
            Else
                ' It has been seen that the API is still being called with Datasource Name. Until full refactoring
                ' is completed, we should search in a fuzzy way here especially for the API case
                row = tbl.FindByDataSourceName(DataSourceName)
            End If

            ' If the last updated date is populated and is later than our time now, no need to update it again
            If row IsNot Nothing Then

                ' A row already exists
                If (row.UpdatedDate Is Nothing) OrElse (row.UpdatedDate.Value < LocalNowTime) Then
                    row.UpdatedDate = LocalNowTime
                End If

            Else

                Dim newrow As FENSALIX_DataSource_UpdatesRow = Nothing

                ' Add the new row
                newrow = tbl.NewRowWithoutDefaults()

                ' It has been seen that the API sometimes tries to use DataSourceName. Until full refactoring
                ' is completed, we should still accept the DataSourceName in this case
                newrow.DataSourceName = DataSourceName

                ' Is the DataSourceID available?
                If DataSourceID IsNot Nothing Then
                    newrow.DataSourceID = DataSourceID
                Else
                    ' This code should never be run
                    Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataSourceName, Nothing, UserProps, Nothing)
                    If ds IsNot Nothing Then
                        newrow.DataSourceID = ds.DataSourceRow.DataSourceID
                    End If
                End If

                newrow.UpdatedDate = LocalNowTime

                ' With no ID, either from the caller or from the metadata lookup, nothing is
                ' recorded. The second lookup by ID catches a row the name lookup missed, so
                ' this path never adds a second row for an ID already present.
                If newrow.DataSourceID IsNot Nothing Then
                    row = tbl.FindByDataSourceID(newrow.DataSourceID.Value)
                    ' Update it if it exists or add it if it doesn't.
                    If row Is Nothing Then
                        tbl.AddRow(newrow)
                    ElseIf (row.UpdatedDate Is Nothing) OrElse (row.UpdatedDate.Value < LocalNowTime) Then
                        ' Same forward-only rule as for a row found at the start.
                        row.UpdatedDate = LocalNowTime
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Marks the datasource as updated.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataSourceName"></param>
    ''' <remarks></remarks>
    Friend Shared Sub MarkDataSourceAsUpdated(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSourceName As String)
        ' Both shorter overloads pass Nothing for UserProps, so the data source list and the
        ' metadata lookup run without user props.
        MarkDataSourceAsUpdated(DBInfo, DataSourceName, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Marks the datasource as updated.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataSourceID"></param>
    ''' <remarks></remarks>
    Friend Shared Sub MarkDataSourceAsUpdated(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSourceID As Guid)
        MarkDataSourceAsUpdated(DBInfo, Nothing, DataSourceID, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the date that this datasource was last confirmed to have been updated in real time by one of the agent.
    ''' Other datasources only get updated in low bandwidth situations
    ''' Returns nothing if the date is unknown.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataSourceName"></param>
    ''' <param name="DataSourceID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetTimeLastUpdated(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSourceName As String, ByVal DataSourceID As Guid?, ByVal UserProps As FENSALIXUserProps) As DateTime?

        ' This code should never be run.  However, if somehow it is called with the _CCC_DataSource list
        ' then we should ignore the special caching for that data.
        If String.Equals(DataSourceName, "_CCC_DataSource", StringComparison.OrdinalIgnoreCase) Then
            ' Nothing means the date is unknown, which lets AddData cache the result.
            Return Nothing
        End If

        ' Get the table
        Dim tbl As FENSALIX_DataSource_UpdatesDataTable = GetDataSourceUpdatesTable(DBInfo, UserProps)

        ' If we have a row for this data source
        Dim row As FENSALIX_DataSource_UpdatesRow
        If DataSourceID IsNot Nothing Then
            row = tbl.FindByDataSourceID(DataSourceID.Value)
        Else
            ' It has been seen that the API is still being called with Datasource Name. Until full refactoring
            ' is completed, we should search in a fuzzy way here especially for the API case
            row = tbl.FindByDataSourceName(DataSourceName)
        End If

        ' Also Nothing when the row exists but has no UpdatedDate.
        If row IsNot Nothing Then

            ' A row already exists
            Return row.UpdatedDate

        Else

            ' No row - return nothing
            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Synchronises the information about which cache items on this workstation have been refreshed live across the 
    ''' cloud with the information stored on the server that is populated when items from the data source have been uploaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SyncCacheInfoWithDatabase(Optional ByVal UserProps As FENSALIXUserProps = Nothing)

        ' Remove all expired short cache items (will be fast if none found)
        RemoveExpiredShortCachedItems(GetLocalTimeNow)

        ' Sync cache with info in all databases
        For Each DBInfo As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()

            ' Only synchronise full cache supported databases (the only ones we carry updates in)
            If DoesDatabaseSupportFullCaching(DBInfo, Nothing) = True Then

                ' Only synchronise if the connection is valid
                If DBInfo.DBConnectionStatus = DBConnectionStatus.Valid Then
                    ' Reached only for databases that support full caching and whose
                    ' connection is valid. Expired short-duration items were already removed
                    ' before the loop.
                    SyncCacheInfoWithDatabase(DBInfo, UserProps)
                Else
                    FENSALIXTrace.TraceMessage("Skipped SyncCacheInfoWithDatabase for DBInfo '" & DBInfo.DatabaseDescription & "' as connection was not valid")
                End If

            End If

        Next

        ' The sync time is recorded even when databases were skipped for an invalid connection
        ' or their sync failed. Either way, IsCacheDueForSynchronisation stays False for
        ' another TimeBetweenCacheSync.
        m_TimeCacheLastSynchronised = GetLocalTimeNow()

    End Sub

    Private Shared m_TimeCacheLastSynchronised As DateTime

    ''' <summary>
    ''' When the cache was last synchronised between multiple database sources (either on the same workstation or
    ''' the same cloud account).
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property TimeCacheLastSynchronised() As DateTime
        Get
            Return m_TimeCacheLastSynchronised
        End Get
    End Property

    ''' <summary>
    ''' Synchronises the information about which cache items on this workstation have been refreshed live across the 
    ''' cloud with the information stored on the server that is populated when items from the data source have been uploaded.
    ''' </summary>
    ''' <remarks>If the system detects that a data source should be refreshed, then we automatically find
    ''' the corresponding information in the local cache and remove it.  Thus,
    ''' the next time that information is asked for, the system will reload the down-to-date information
    ''' and replace the information in the local cache.</remarks>
    Public Shared Sub SyncCacheInfoWithDatabase(ByVal DBInfo As FENSALIXDatabaseConnectInfo, Optional ByVal UserProps As FENSALIXUserProps = Nothing)

        ' Don't bother with this unless all caching is enabled
        If m_blnDisableAllCaching = False Then

            ' Track how long this takes
            Dim sw As Stopwatch = Stopwatch.StartNew()

            Try


                ' Wrap all this code in a transaction, yet suppress the transaction so it
                ' is never committed to the database.
                Using tran As New FENSALIXTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)

                    ' Create a table to contain the current updates
                    Dim tblDataSourceServer As FENSALIX_DataSource_UpdatesDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_UpdatesDataTable)()
                    tblDataSourceServer.UserProps = UserProps
                    tblDataSourceServer.AllowReloadData = False

                    ' Would help to add the columns to avoid firing an initial load value
                    Dim dvDataSourceUpdates As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblDataSourceServer)
                    dvDataSourceUpdates.Columns.AddDBColumns(False, False)

                    ' Load the table
                    tblDataSourceServer.TableAdapter.Load(tblDataSourceServer, dvDataSourceUpdates)

                    ' Ensure all DataSourceNames are entered into the data table
                    Dim DataSourceList As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList(True, UserProps)
                    ' Names must be filled before the comparison loop, which treats a row with
                    ' an empty name as a removed data source.
                    EnsureDataSourceNameIsEntered(tblDataSourceServer, DataSourceList)

                    ' To allow for some some DBs not being upgraded, wrap this stage
                    ' in an exception handler
                    Try

                        ' If we have newly added data sources, detect the last updated date of these data sources using
                        ' information in the database and update tblDataSourceServer so when we later compare the two,
                        ' we detect datasources that are newer than the date in the central database.
                        Call GetInstance().UpdateLastUpdatedDatesFromDatabase(DBInfo, tblDataSourceServer)

                    Catch ex As Exception
                        ' If reading dates from the database fails, the error is logged and
                        ' the sync continues with the dates held on the server only.
                        FENSALIXApplicationLoggingLibrary.WriteException(ex)
                    End Try

                    ' Get the download info table local to that DB
                    Dim tblDataSourceLocal As FENSALIX_DataSource_UpdatesDataTable = GetDataSourceUpdatesTable(DBInfo, UserProps)

                    ' Go through each row from the server
                    For Each rowServer As FENSALIX_DataSource_UpdatesRow In tblDataSourceServer

                        ' Find a corresponding row for this datasource in the local table
                        Dim rowLocal As FENSALIX_DataSource_UpdatesRow = tblDataSourceLocal.FindByDataSourceID(rowServer.DataSourceID.Value)

                        ' If the data source is no longer present, mark both rows for deletion
                        If (Len(rowServer.DataSourceName) = 0) Then
                            rowServer.Delete()
                            If (rowLocal IsNot Nothing) Then
                                rowLocal.Delete()
                            End If

                        ElseIf (rowLocal Is Nothing) Then

                            ' If the row has just been added, add it here
                            tblDataSourceLocal.LoadDataRow(rowServer, True)

                            ' We need to reload any local cache item for this datasource
                            ' to reload the current data.
                            RemoveLocalCacheForDataSource(DBInfo, rowServer.DataSourceName)

                        Else

                            ' This situation occurs if we previously added a row from the server as it was
                            ' added to our list and stored on disk, but, we then opened a new instance of Databack on 
                            ' the same computer and that row was marked as changed and needing upload.
                            ' We correct this mistake here by updating the TimeNow of the new row with the more
                            ' accurate one from the server.

                            ' However, we do make a tolerance on this to avoid other
                            ' instances of Databack marking their rows as changed (we don't want them to mark
                            ' their rows as changed!)
                            Dim diff As TimeSpan = rowLocal.UpdatedDate.Value.Subtract(rowServer.UpdatedDate.Value)
                            ' The absolute gap between the two dates. Example: local
                            ' 10:00:00.050 and server 10:00:00.000 give 50 ms, which counts as
                            ' the same update, so the local row takes the server value without
                            ' reloading anything. A gap of 150 ms counts as a real difference
                            ' and goes to the branches below.
                            If diff.TotalMilliseconds < 0 Then
                                diff = diff.Negate()
                            End If

                            If diff.TotalMilliseconds < 100 Then
                                If rowLocal.UpdatedDate <> rowServer.UpdatedDate Then
                                    rowLocal.UpdatedDate = rowServer.UpdatedDate
                                    ' Accepting keeps the corrected date from showing as a
                                    ' local change waiting to be uploaded.
                                    rowLocal.AcceptChanges()
                                End If
                            ElseIf rowLocal.UpdatedDate.Value > rowServer.UpdatedDate.Value Then

                                ' If the local updated date is newer, update the server and reload.
                                ' This is because the local version of the cache refers to cached data that
                                ' has not yet been refreshed on the server.  Therefore, we can discard
                                ' it and fetch the latest copy on next request.
                                rowServer.UpdatedDate = rowLocal.UpdatedDate
                                ' The server row now carries the newer local date and is sent
                                ' back by the added/modified save below. The local row is
                                ' accepted so it doesn't count as changed again, and cached
                                ' results for the data source are dropped so the next read
                                ' reloads them.
                                rowLocal.AcceptChanges()
                                RemoveLocalCacheForDataSource(DBInfo, rowServer.DataSourceName)

                            ElseIf rowLocal.UpdatedDate.Value < rowServer.UpdatedDate.Value Then

                                ' If the local updated date is older, update and reload.
                                rowLocal.UpdatedDate = rowServer.UpdatedDate
                                ' The server is newer here. The local row takes the server
                                ' date and is accepted, and the cached results for the data
                                ' source are dropped so they are reloaded on next request.
                                rowLocal.AcceptChanges()
                                RemoveLocalCacheForDataSource(DBInfo, rowServer.DataSourceName)

                            End If

                        End If

                    Next

                    ' Go through each datasource from the local list
                    For Each rowLocal As FENSALIX_DataSource_UpdatesRow In tblDataSourceLocal.Select()

                        ' If there isn't a corresponding row in the server table
                        ' (which means that the row has just been added), add it here to make sure that
                        ' rows are synchronised
                        If tblDataSourceServer.FindByDataSourceID(rowLocal.DataSourceID.Value) Is Nothing Then
                            ' Select() with no arguments returns only current rows, so local
                            ' rows deleted above are not copied back. A local row with no
                            ' match on the server, e.g. one added by MarkDataSourceAsUpdated
                            ' since the last sync, is copied into the server table so the save
                            ' below uploads it.
                            tblDataSourceServer.LoadDataRow(rowLocal, False)
                        End If

                    Next

                    ' Upload the new (synchronised) items back into the database
                    tblDataSourceServer.IgnoreDataConflicts = True
                    tblDataSourceServer.DisableDataValidation = True
                    ' Added and modified rows go in one pass and deleted rows in a second.
                    ' AcceptChanges clears the row states only after both passes have run.
                    tblDataSourceServer.TableAdapter.Save(tblDataSourceServer, DataRowState.Added Or DataRowState.Modified)
                    tblDataSourceServer.TableAdapter.Save(tblDataSourceServer, DataRowState.Deleted)
                    tblDataSourceServer.AcceptChanges()

                    ' Complete the transaction (i.e. abandon it)
                    tran.Complete()

                End Using

                FENSALIXTrace.TraceMessage("Synchronised cache info with server", sw)

            Catch ex As Exception
                ' Any failure in the sync for this database is logged and swallowed. Changes
                ' already made to the local updates table, and cache removals already done,
                ' stay in place.
                FENSALIXApplicationLoggingLibrary.WriteException(ex)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reads SQL Server's index usage statistics for the current database: the latest user
    ''' update on each table's clustered index (index_id 1). Tables without a clustered index,
    ''' or with no update recorded since the statistics were last reset, give no date and are
    ''' skipped. Rows are matched on DataSourceName, so only data sources named after their
    ''' table pick up a date.
    ''' </summary>
    Protected Overridable Sub UpdateLastUpdatedDatesFromDatabase(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal tblDataSourceServer As FENSALIX_DataSource_UpdatesDataTable)

        ' Wrap all this code in a transaction, yet suppress the transaction so it
        ' is never committed to the database.
        Using tran As New FENSALIXTransactionScope(DBInfo, DataAccess.TransactionScopeOption.Suppress)

            ' When a datasource (e.g. FENSALIX_Contacts_Address) is not present, we
            ' try to detect the last updated date of that datasource from the
            ' database and update tblDataSourceServer accordingly.
            ' This is necessary in situations where the developer adds a new
            ' datasource.  The first time the user runs the system, the datasource
            ' will not be found in the expected location (e.g. on the update server),
            ' and therefore the system would inadvertently assume that no updates
            ' are necessary.

            ' SQL to detect the last updated date.
            Dim strSQL As String = "SELECT t.Name As [DataSourceName], MAX(i.last_user_update) AS DatabaseLastUpdatedDate " & _
                "FROM sys.tables t INNER JOIN sys.dm_db_index_usage_stats i ON t.object_id = i.object_id " & _
                "WHERE index_id = 1 And DB_NAME(database_id) = DB_NAME() " & _
                "GROUP BY t.Name"
            ' MySQL has no sys catalogue: its tables' last update times are in information_schema.
            If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
                strSQL = "SELECT TABLE_NAME AS DataSourceName, UPDATE_TIME AS DatabaseLastUpdatedDate FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE()"
            End If

            ' Get the table
            Dim cmd As FENSALIXDataCommandLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCommandLibrary)()
            cmd.SetDBInfo(DBInfo)

            ' Create the params
            ' No user props are specified here - we will be relying on the data source name rather than
            ' the user props as we need to detect it in the current database.  User props are used to
            ' build the database name from only - it is not necessary here.
            Dim params As New FENSALIXDataCommandParameters(strSQL, DataAccess.CommandType.Text, Nothing, Nothing)

            ' Execute the command
            Dim tbl As New FENSALIXAdHocDataTable() With {.UserProps = tblDataSourceServer.UserProps}
            cmd.CommandExecuteFillDataTable(params, tbl)

            ' Go through each
            For Each row As DataRow In tbl.Select()

                ' If the last updated date differs from the local date
                Dim DataSourceName As String = row("DataSourceName")
                Dim DatabaseLastUpdatedDate As DateTime? = FENSALIXDataTypeConverter.Convert(Of DateTime?)(row("DatabaseLastUpdatedDate"))

                If DatabaseLastUpdatedDate.HasValue Then

                    ' Update the main
                    Dim rowDataSource As FENSALIX_DataSource_UpdatesRow = tblDataSourceServer.FindByDataSourceName(DataSourceName)
                    If rowDataSource IsNot Nothing Then
                        ' Dates only move forward. A later date set here is then seen as newer
                        ' than the local row, so the sync drops the cached results for that
                        ' data source.
                        If (rowDataSource.UpdatedDate Is Nothing) OrElse (rowDataSource.UpdatedDate < DatabaseLastUpdatedDate.Value) Then
                            rowDataSource.UpdatedDate = New Date?(DatabaseLastUpdatedDate.Value)
                        End If
                    End If
                End If

            Next

            ' Complete the transaction (i.e. abandon it)
            tran.Complete()

        End Using

    End Sub

#End Region

#Region "Expiry Date Methods"

    ''' <summary>
    ''' Gets the time now on this workstation.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLocalTimeNow() As DateTime

        Return FENSALIXDateTimeLibrary.Now

    End Function

    ''' <summary>
    ''' Determines whether a cache item is obsolete based on whether data is carried within it.
    ''' </summary>
    ''' <param name="CacheItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DoesItemContainAnySignificantData(ByVal CacheItem As FENSALIXCacheItem) As Boolean
        Return GetInstance.DoesItemContainAnySignificantDataCore(CacheItem)
    End Function

    Public Shared Property SignificantDataThreshold As Integer = 100

    Protected Overridable Function DoesItemContainAnySignificantDataCore(ByVal CacheItem As FENSALIXCacheItem) As Boolean
        ' Significance is more than SignificantDataThreshold characters of InternalData. Smaller items are
        ' never counted by GetCountOfItemsThatCouldBeOptimised and never marked by
        ' OptimiseCache, however many there are.
        Return Len(CacheItem.InternalData) > SignificantDataThreshold
    End Function

    ''' <summary>
    ''' Finds out the number of items in the cache that *could* be optimised i.e. items containing significant amounts of data that are
    ''' not marked for emptying.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCountOfItemsThatCouldBeOptimised() As Integer
        ' Already-marked items are left out, so repeated calls don't count the same item
        ' toward the trigger twice.
        Dim count As Integer = 0

        ' Go through each item in the cache
        For Each item As FENSALIXCacheItem In InMemoryStore.GetAllItems()

            ' If the item is not marked for emptying
            If (item.IsItemMarkedForEmptying = False) AndAlso DoesItemContainAnySignificantData(item) Then
                count += 1
            End If

        Next

        Return count
    End Function

    ''' <summary>
    ''' Defaults: a target of 200 items (optimisation triggers above 240), an access threshold
    ''' rising by 2 per pass, and a 5-minute idle limit halved each pass. Short-duration items
    ''' live for 30 seconds, measured from CachedTime rather than from last access. Expired
    ''' short items are removed outright, not marked for emptying.
    ''' </summary>
    Public Shared OptimumItemCount As Integer = 200
    Public Shared ThresholdStepNoOfTimesAccessed As Integer = 2
    Public Shared TimeAfterWhichToRemoveFromCache As TimeSpan = New TimeSpan(0, 5, 0)
    Public Shared TimeAfterWhichToRemoveFromShortCache As TimeSpan = New TimeSpan(0, 0, 30)

    ''' <summary>
    ''' Set when the type is initialised, so no optimisation can happen until 30 seconds after
    ''' the class is first used.
    ''' </summary>
    Private Shared LastTimeOptimised As DateTime = GetLocalTimeNow()

    ''' <summary>
    ''' Checks whether the in-memory cache is close to forcing the GC to work, and if so, removes some items
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub OptimiseCacheIfRequired()
        ' To prevent optimising too often, optimise the cache if the required amount of time has elapsed since last
        ' optimised. Note however, that there will be an impact on Performance if the cache has to keep getting looked twice as
        ' the info will likely have to be reloaded regularly.  As such, it is important that this time interval is not too
        ' large.
        If m_blnDisableAllCaching = False AndAlso GetLocalTimeNow.Subtract(LastTimeOptimised).TotalSeconds > 30 Then
            ' LastTimeOptimised is set before the count check, so the scan of the store runs
            ' at most once per 30 seconds whether or not optimisation follows. The trigger is
            ' 20% over OptimumItemCount: with the default 200, optimisation starts at 241
            ' unmarked significant items, not 240.
            LastTimeOptimised = GetLocalTimeNow()
            If GetCountOfItemsThatCouldBeOptimised() > CInt(OptimumItemCount * 1.2) Then
                OptimiseCache(LastTimeOptimised)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Optimises the in-memory cache inside FENSALIXDataCache. To optimise, we explicitly remove references to the Data held in the FENSALIXCacheItem items
    ''' instead of letting this happen gradually on a garbage collection.  To avoid data loss, we store all data to permanent cache
    ''' before we optimise.
    ''' 
    ''' Inputs: LocalTimeNow - the local time now, passed in to prevent the delay caused by requesting it.
    ''' 
    ''' Actions: 
    ''' We (1) optimise from the items that have not been accessed for the longest time, and (2) from the items that have been least accessed.  If we previously
    ''' optimised and we are doing it again, we increase both.
    ''' Date condition = LocalTimeNow - item.LastAccessedTime
    ''' Number condition = item.NoOfTimesAccessed
    ''' 
    ''' To ensure we eventually meet the targets, we increase the threshold each time we go back through.
    ''' First pass: Date condition: Greater than 5 minutes, Number condition: 0
    ''' Next pass: Date condition: Greater than 2.5 minutes, Number condition: 2
    ''' Next pass: Date condition: Greater than 1.25 minutes, Number condition: 4
    ''' etc.
    ''' 
    ''' When an item is marked for emptying as a result of calling this, the IsItemMarkedForEmptying property will be set to true.
    ''' 
    ''' </summary>
    ''' <param name="LocalTimeNow">The local time now, passed in to prevent the delay caused by requesting it.</param>
    ''' <remarks>
    ''' It may look as though this will empty the majority of the cache in a single optimisation.
    ''' However, consider a cache with 2500 items on it
    ''' In this situation, each data source probably has 5-20 items cached, but only 1-3 items contain significant amounts of data
    ''' that are deemed large memory overheads.  These are the items most likely to need action.  As such, we find for the above situation
    ''' that in actual fact, only 2-15 items have to be cleaned up to be meet the threshold limit (as only items with significant
    ''' amounts of data can be detected, not those with small amounts of data.  Therefore, it takes little time.
    ''' <br/>
    ''' If the time threshold reaches zero, we clear out the whole in-memory cache
    ''' </remarks>
    Public Shared Sub OptimiseCache(LocalTimeNow As DateTime)

        ' Track how the time optimisation takes as to make optimisation worthwhile, so that the cost of
        ' optimising doesn't overweigh the benefit.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' Remove expired short cached items
        RemoveExpiredShortCachedItems(LocalTimeNow)

        ' Find out the number of items that could be optimised now
        Dim CountBefore As Integer = GetCountOfItemsThatCouldBeOptimised()

        ' MaxNumber starts at the count of unmarked significant items and drops by one for
        ' each item marked in this call. The loop runs until it is at or below
        ' OptimumItemCount. It is a running figure, not a recount of the store.
        Dim MaxNumber As Integer = CountBefore ' Set the number to a max. number
        Dim NoOfTimesAccessed As Integer = 0
        Dim TimeSinceLastAccessed As TimeSpan = TimeAfterWhichToRemoveFromCache

        ' Go through every item in the cache
        Do While MaxNumber > OptimumItemCount

            ' Each pass widens the net. An unmarked significant item is marked if it was
            ' accessed no more than NoOfTimesAccessed times, or has been idle for at least
            ' TimeSinceLastAccessed. With the defaults the passes use 0 accesses and 5
            ' minutes, then 2 and 2.5 minutes, then 4 and 1.25 minutes.
            For Each Item As FENSALIXCacheItem In InMemoryStore.GetAllItems()

                ' If the item has previously been marked for emptying, make sure it is removed
                If Item.IsEmpty Then
                    ' Only items already reporting IsEmpty are taken out of the store here;
                    ' items marked in this call stay in it.
                    InMemoryStore.Remove(Item)

                    ' Next check for items that are not yet marked for deletion and need optimising
                ElseIf DoesItemContainAnySignificantData(Item) Then

                    ' If the item is not marked for emptying and either the thresholds are met, flag it as to be marked for emptying and decrement
                    ' the MaxNumber to work out how many items in total are left to go.

                    If (Item.IsItemMarkedForEmptying = False) AndAlso (Item.NoOfTimesAccessed <= NoOfTimesAccessed) Then

                        ' Ensure we have a version stored in our permanent implementation before emptying
                        PermanentStore.EnsureItemIsStored(Item)

                        ' Mark it for emptying
                        Item.IsItemMarkedForEmptying = True
                        ' The item is written to permanent storage before it is marked for
                        ' emptying, so its data can still be read from there.
                        MaxNumber = MaxNumber - 1

                    ElseIf (Item.IsItemMarkedForEmptying = False) AndAlso (LocalTimeNow.Subtract(Item.LastAccessedTime) >= TimeSinceLastAccessed) Then

                        ' Ensure we have a version stored in our permanent implementation before emptying
                        PermanentStore.EnsureItemIsStored(Item)

                        ' Mark it for emptying
                        Item.IsItemMarkedForEmptying = True
                        MaxNumber = MaxNumber - 1

                    End If

                End If

            Next

            ' To ensure the loop eventually exits, increase the thresholds
            NoOfTimesAccessed = NoOfTimesAccessed + ThresholdStepNoOfTimesAccessed
            ' The ticks are halved with integer division. With the default, 5 minutes is
            ' 3,000,000,000 ticks, which reaches zero after 32 halvings, so at most 32 passes
            ' run before the whole store is cleared. One tick still gives a non-zero
            ' TotalMilliseconds, so only an exact zero leads to the clear.
            TimeSinceLastAccessed = New TimeSpan(TimeSinceLastAccessed.Ticks \ 2)

            ' If the time has gone to 0, we've effectively conditioned against all items regardless of the time.
            ' At that point, we can stop checking individual items and just blanket delete the entire in-memory cache
            If TimeSinceLastAccessed.TotalMilliseconds = 0 Then

                ' Remove the whole in-memory cache
                InMemoryStore.Clear()
                ' This empties the whole in-memory store, not only the significant items.
                ' FindDataCore can still restore items from permanent storage for full-caching
                ' databases.
                Exit Do

            End If

        Loop

        ' The second figure is MaxNumber: the starting count minus the items marked in this
        ' call, or wherever the counter stood when the store was cleared. It is not a count of
        ' what remains in memory.
        FENSALIXTrace.TraceMessage("Optimised cache from {0} to {1} items", sw, CountBefore, MaxNumber)

    End Sub

    ''' <summary>
    ''' Removes all items that are short cached and have expired
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub RemoveExpiredShortCachedItems(ByVal LocalTimeNow As DateTime)

        ' Enumerate all items in memory cache
        For Each Item As FENSALIXCacheItem In InMemoryStore.GetAllItems()

            ' If a short duration item that has expired, remove it
            If (Item.CacheLevel = CacheLevel.ShortDurationOnly) AndAlso
                (LocalTimeNow.Subtract(Item.CachedTime) >= TimeAfterWhichToRemoveFromShortCache) Then

                ' The ShortCacheItem is not marked for emptying, as ShortCacheItems are effectively never written to permanent storage.
                InMemoryStore.Remove(Item)

            End If

        Next

    End Sub

#End Region

#Region "Storing Information in the cache"

    ''' <summary>
    ''' Stores the information for the data source.  This is the normal method used by data classes to cache information
    ''' that is retrieved but which is not otherwise live.
    ''' This is where we only know the set of values for the table as opposed to a single value.
    ''' <br/>
    ''' This is a wrapper method that is signatured to accept several different types of input
    ''' </summary>
    ''' <param name="table"></param>
    ''' <param name="Params">The parameter set used to retrieve this information - this is used to work out the query.</param>
    ''' <param name="DBInfo">Optional - if DBInfo is not known, it is looked up from the table.</param>
    ''' <remarks>
    ''' All live data that enters the system, whether this be from a background Databack agent (which wuld pick up from the live
    ''' database) or from a web service operation, must call this method to ensure that the information is cached
    ''' and also mirrored to the permanent database so that (a) the data is immediately available in the local instance of the system
    ''' and (b) the data is retained for later use by the system.  It is jus important that live data enteres the cache so that the system is
    ''' quickly updated.
    ''' </remarks>
    Public Shared Sub StoreDataFromTable(ByVal table As FENSALIXDataTable, ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        Call GetInstance().StoreDataFromTableCore(table, Params, DBInfo)
    End Sub

    Protected Overridable Sub StoreDataFromTableCore(ByVal table As FENSALIXDataTable, ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo)

        Dim CacheLevel As CacheLevel = GetCacheLevel(Params, table, False, DBInfo)
        If (DBInfo Is Nothing) AndAlso (CacheLevel <> CacheLevel.Never) Then
            DBInfo = FENSALIXDataCache.GetDatabaseConnectInfo(table)
            CacheLevel = GetCacheLevel(Params, table, False, DBInfo)
        End If

        ' OnlyEmptyResults stores a table only when it has no rows. Every other level stores
        ' whatever the table holds.
        If (DisableAllCaching = False) AndAlso (CacheLevel <> CacheLevel.Never) Then

            ' If only empty results are cached, ignore tables that contain rows
            If (CacheLevel <> VallaDor.CacheLevel.OnlyEmptyResults OrElse table.Rows.Count <= 0) Then

                ' Change the table to a string
                Dim data As New StringWriter()
                FENSALIXDataSerializationLibrary.WriteTableData(data, table, False, False)

                ' Get the DBInfo if not specified
                If DBInfo Is Nothing Then
                    ' Serialisation has already happened. Resolving DBInfo throws
                    ' FENSALIXTechnicalException when the table's connect info can't be found.
                    DBInfo = FENSALIXDataCache.GetDatabaseConnectInfo(table)
                End If

                ' Add the data to the cache
                FENSALIXDataCache.AddData(DBInfo, Params, data.ToString(), CacheLevel)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores the information for the data set that is to be saved to the database to the cache.
    ''' </summary>
    ''' <param name="dataset"></param>
    ''' <param name="DBInfo">The connect info to save to</param>
    ''' <param name="Params">The parameter set used to retrieve this information - this is used to work out the query.</param>
    ''' <remarks>
    ''' All live data that enters the system, whether this be from a background Databack agent (which wuld pick up from the live
    ''' database) or from a web service operation, must call this method to ensure that the information is cached
    ''' and also mirrored to the permanent database so that (a) the data is immediately available in the local instance of the system
    ''' and (b) the data is retained for later use by the system.  It is jus important that live data enteres the cache so that the system is
    ''' quickly updated.
    ''' </remarks>
    Public Shared Sub StoreDataFromDataSet(ByVal dataset As DataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters)

        ' Singleton
        Call GetInstance().StoreDataFromDataSetCore(dataset, DBInfo, Params)

    End Sub

    Protected Overridable Sub StoreDataFromDataSetCore(ByVal dataset As DataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters)

        ' Data sets use the level from Params alone, with no table settings, so any data set
        ' allowed by Params starts as Always before the database adjustment.
        Dim CacheLevel As CacheLevel = GetCacheLevel(Params, DBInfo)

        If (DisableAllCaching = False) AndAlso (CacheLevel <> CacheLevel.Never) Then

            ' Change the table to a string
            Dim data As New StringWriter()
            FENSALIXDataSerializationLibrary.WriteDataSetData(data, dataset, False, False)

            ' Add the data to the cache
            FENSALIXDataCache.AddData(DBInfo, Params, data.ToString(), CacheLevel)

        End If

    End Sub


    ''' <summary>
    ''' Stores the information for the string value passed in.  This is the normal method used to cache information
    ''' that is retrieved but which is not otherwise live.
    ''' <br/>
    ''' This method is reserved for when only a single value is expected.
    ''' </summary>
    ''' <param name="Params">The parameter set used to retrieve this information - this is used to work out the query.</param>
    ''' <param name="DBInfo">The database to save to</param>
    ''' <param name="Value"></param>
    ''' <remarks>
    ''' All live data that enters the system, whether this be from a background Databack agent (which wuld pick up from the live
    ''' database) or from a web service operation, must call this method to ensure that the information is cached
    ''' and also mirrored to the permanent database so that (a) the data is immediately available in the local instance of the system
    ''' and (b) the data is retained for later use by the system.  It is jus important that live data enteres the cache so that the system is
    ''' quickly updated.
    ''' </remarks>
    Public Shared Sub StoreValue(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByVal Value As Object)

        GetInstance().StoreValueCore(DBInfo, Params, Value)

    End Sub

    Protected Overridable Sub StoreValueCore(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByVal Value As Object)

        Dim CacheLevel As CacheLevel = GetCacheLevel(Params, DBInfo)
        If (DisableAllCaching = False) AndAlso (CacheLevel <> CacheLevel.Never) Then

            ' Values are cached in string form and read back with GetValueFromString for the
            ' requested type.
            Dim strValue As String = FENSALIXDataSerializationLibrary.GetStringFromValue(Value, Nothing)
            FENSALIXDataCache.AddData(DBInfo, Params, strValue, CacheLevel)

        End If

    End Sub

    ''' <summary>
    ''' Adds a data set value to the system cache, implicitly using CacheLevel.OnlyEmptyResults cache level
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="Params"></param>
    ''' <param name="Data"></param>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Sub AddData(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByVal Data As String)
        ' The level is only stored on the item. AddData applies no row-count filter, so
        ' whatever Data holds is cached.
        AddData(DBInfo, Params, Data, CacheLevel.OnlyEmptyResults)
    End Sub

    ''' <summary>
    ''' Adds a data set value to the system cache.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="Params"></param>
    ''' <param name="Data"></param>
    ''' <param name="cachelevel"></param>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Sub AddData(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByVal Data As String, ByVal cachelevel As CacheLevel)

        ' Ignore if no caching allowed
        If (m_blnDisableAllCaching = False) Then

            ' Get the database key
            Dim strDatabaseKey As String = FENSALIXDataCache.GetDatabaseKey(DBInfo)

            ' If the data source was updated only recently, don't cache.
            Dim blnCache As Boolean
            ' The lookup is by data source name only, and on first use it loads the updates
            ' table for this database. A data source updated within the last
            ' TimeBetweenCacheSync is not cached at all. Example with the default 15 minutes:
            ' if it was updated at 10:00, a result arriving at 10:10 is dropped and one
            ' arriving at 10:16 is stored. An unknown update date allows caching, and so does
            ' the _CCC_DataSource list, for which GetTimeLastUpdated returns Nothing.
            Dim TimeLastUpdated As DateTime? = GetTimeLastUpdated(DBInfo, Params.DataSourceName, Nothing, Params.UserProps)

            ' If the last updated date is not known for the data source, the information is always cached.
            If (TimeLastUpdated IsNot Nothing) Then

                ' Only cache the information if the data source was last updated longer ago than the time between syncs.
                ' A data source that was updated recently is likely to change again (e.g. a seating plan being reloaded
                ' after each change on the day of a live event), so caching it would be of little use.
                If (GetLocalTimeNow.Subtract(TimeLastUpdated.Value) > TimeSpan.FromMilliseconds(TimeBetweenCacheSync.TotalMilliseconds)) Then
                    blnCache = True
                Else
                    blnCache = False
                End If

            Else
                blnCache = True
            End If

            ' If we should cache this, ensure the cache storage isn't full and then add the data here
            If blnCache = True Then

                ' Optimise the cache if required
                OptimiseCacheIfRequired()

                ' Optimisation has already run by this point, so the new item is never a
                ' candidate in the same call.
                Dim CacheItem As New FENSALIXCacheItem(Data, strDatabaseKey, Params.DataSourceName, Params.GetCommandTextAsUniqueString(False), cachelevel)
                ' Stored under the database key and the command text from
                ' GetCommandTextAsUniqueString(False). FindDataCore looks items up with the
                ' same pair, so both sides must change together.
                InMemoryStore.StoreItem(strDatabaseKey, CacheItem.CommandText, CacheItem)

            End If

        End If

    End Sub

    Protected Shared Function GetDatabaseConnectInfo(ByVal data As FENSALIXDataTable) As FENSALIXDatabaseConnectInfo

        ' Normally we get the connect info like this.  This does it from the datatable.
        Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(data, True)
        If (DBInfo Is Nothing) Then
            Throw New FENSALIXTechnicalException("Database Connection Info could not be found for table: " & data.TableName)
        End If
        Return DBInfo

    End Function

#End Region

#Region "Loading from Cache"

    ''' <summary>
    ''' This wrapper function will restore cached information for this given data source and
    ''' parameters into the table if it exists.  Returns true if the information was retrieved
    ''' successfully.
    ''' </summary>
    ''' <param name="table"></param>
    ''' <param name="DBInfo"></param>
    ''' <param name="Params"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RetrieveDataIntoTableIfExists(ByVal table As FENSALIXDataTable, ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As Boolean
        Return GetInstance().RetrieveDataIntoTableIfExistsCore(table, Params, DBInfo)
    End Function

    Protected Overridable Function RetrieveDataIntoTableIfExistsCore(ByVal table As FENSALIXDataTable, ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As Boolean

        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' Get the DBInfo if not specified
        If DBInfo Is Nothing Then
            ' Resolved before the lookup, because the database key is built from it.
            DBInfo = GetDatabaseConnectInfo(table)
        End If

        ' Now find...
        Dim DataValue As String = Nothing
        Dim blnSuccess As Boolean = FindData(DBInfo, Params, DataValue)
        If (blnSuccess = True) AndAlso (DisableAllCaching = False) Then

            ' If we have no data value, we need to reload
            If DataValue Is Nothing Then
                ' A found item with no data counts as a miss.
                blnSuccess = False
            Else

                ' Get the data from disk 
                ' Only return nothing if the whole string is empty
                Try
                    blnSuccess = FENSALIXDataSerializationLibrary.LoadTableFromData(New StringReader(DataValue), table)
                Catch ex As Exception
                    FENSALIXApplicationLoggingLibrary.WriteException(ex, "RetrieveDataIntoTableIfExistsCore:" & Params.ToString(), Nothing)
                    ' A cached string that fails to load invalidates the whole data source
                    ' without marking it as updated. The table is cleared so the caller
                    ' reloads into an empty table.
                    InvalidateCacheForDataSource(table, False)
                    table.Clear()
                    blnSuccess = False
                End Try
            End If
        Else
            blnSuccess = False
        End If

        Return blnSuccess

    End Function

    ''' <summary>
    ''' This private method will restore cached information for this given data source and
    ''' parameters into the table if it exists.  Returns true if the information was retrieved
    ''' successfully.
    ''' </summary>
    ''' <param name="DataSet"></param>
    ''' <param name="Params"></param>
    ''' <param name="DBInfo">The connect info to use to retrieve information.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RetrieveDataIntoDataSetIfExists(ByVal DataSet As System.Data.DataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters) As Boolean
        Return GetInstance().RetrieveDataIntoDataSetIfExistsCore(DataSet, DBInfo, Params)
    End Function

    Protected Overridable Function RetrieveDataIntoDataSetIfExistsCore(ByVal DataSet As System.Data.DataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters) As Boolean

        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' Try to find the information
        Dim DataValue As String = Nothing
        Dim blnSuccess As Boolean = FindData(DBInfo, Params, DataValue)
        If (blnSuccess = True) AndAlso (DisableAllCaching = False) Then

            ' If we have no data value, we need to reload
            If DataValue Is Nothing Then
                blnSuccess = False
            Else

                ' Get the data from disk 
                ' Only return nothing if the whole string is empty
                Dim Data As New StringReader(DataValue)
                ' BeginLoadData and EndLoadData bracket the load even when it fails, because
                ' the exception is caught in between.
                FENSALIXDataSet.BeginLoadData(DataSet)

                Try
                    blnSuccess = FENSALIXDataSerializationLibrary.LoadDataSetFromData(Data, DataSet)
                Catch ex As Exception
                    FENSALIXApplicationLoggingLibrary.WriteException(ex, "RetrieveDataIntoDataSetIfExistsCore:" & Params.ToString(), Nothing)
                    InvalidateCacheForDataSource(DBInfo, Params, False)
                    DataSet.Clear()
                    blnSuccess = False
                End Try

                FENSALIXDataSet.EndLoadData(DataSet)

            End If

            ' Traced whenever an item was found, whether or not it loaded.
            FENSALIXTrace.TraceMessage("Loaded data from cache into data set '{0}'", sw, DataSet.DataSetName)

        End If


        Return blnSuccess

    End Function

    ''' <summary>
    ''' This function will restore a single data value for this given data source and
    ''' parameters into the table if it exists.  Returns true if the information was retrieved
    ''' successfully.
    ''' </summary>
    ''' <param name="Params"></param>
    ''' <param name="DBInfo">The connect info to use to retrieve information</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RetrieveDataValueIfExists(Of T)(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByRef DataValue As T) As Boolean

        Return GetInstance().RetrieveDataValueIfExistsCore(DBInfo, Params, DataValue)

    End Function

    Protected Overridable Function RetrieveDataValueIfExistsCore(Of T)(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByRef DataValue As T) As Boolean

        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' Now find...
        Dim strDataValue As String = Nothing
        Dim blnSuccess As Boolean = FindData(DBInfo, Params, strDataValue)
        If (blnSuccess = True) AndAlso (m_blnDisableAllCaching = False) Then

            ' Get the data from disk 
            ' Only return nothing if the whole string is empty
            Try
                ' DataValue is assigned only here, so on a miss or a failed conversion it
                ' keeps the value the caller passed in.
                DataValue = FENSALIXDataSerializationLibrary.GetValueFromString(strDataValue, GetType(T))
                blnSuccess = True
            Catch ex As Exception
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "RetrieveDataValueIfExistsCore:" & Params.ToString(), Nothing)
                InvalidateCacheForDataSource(DBInfo, Params, False)
                blnSuccess = False
            End Try

        End If

        FENSALIXTrace.TraceMessage("Loaded data value from cache", sw)

        Return blnSuccess

    End Function

    ''' <summary>
    ''' If present in the cache, this function returns the data for this given data source and
    ''' parameters into the string passed in.  Returns true if the information was retrieved
    ''' successfully.
    ''' </summary>
    ''' <param name="DataValue"></param>
    ''' <param name="Params"></param>
    ''' <param name="DBInfo">The connect info to use to retrieve information</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Function FindData(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByRef DataValue As String) As Boolean
        Return GetInstance().FindDataCore(DBInfo, Params, DataValue)
    End Function

    Protected Overridable Function FindDataCore(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByRef DataValue As String) As Boolean

        ' Get the cached time now to avoid repetitive calls.
        Dim LocalTimeNow As DateTime = GetLocalTimeNow()

        ' Get the database key to track where this data is from
        Dim strDatabaseKey As String = GetDatabaseKey(DBInfo)

        ' DataValue is reset first, so every miss hands Nothing back to the caller, which the
        ' table and data set loaders check for.
        DataValue = Nothing

        ' If all caching is disabled, we always return False.
        If (DisableAllCaching = False) Then

            ' Increment the count of the cache to signify that we have looked for something in the cache
            CountOfAttempts += 1

            ' Find the item in the memory store
            ' Keep track of whether this has been previously saved on this workstation or not
            Dim CacheItem As FENSALIXCacheItem = InMemoryStore.FindItem(strDatabaseKey, Params.GetCommandTextAsUniqueString(False))

            ' If the item was not stored in memory, try to load it from permanent storage
            ' for restoration into memory (only if it is allowed to be stored).  However,
            ' only do this for databases that actually previously supported caching
            ' as the item may have been previously stored on this workstation for a connection that
            ' is no longer valid and supports poor caching.
            If CacheItem IsNot Nothing Then

                FENSALIXTrace.TraceMessage("Data found from in-memory cache for data source {0}", Params.DataSourceName)

                ' Increment the number of accesses
                CountOfSuccessfulAttempts += 1

            ElseIf (ShouldStoreItemsPermanently = True) AndAlso (DoesDatabaseSupportFullCaching(DBInfo, Params.UserProps) = True) Then

                ' Find the item in permanent store
                CacheItem = PermanentStore.RetrieveData(strDatabaseKey, Params.DataSourceName, Params.GetCommandTextAsUniqueString(False))

                ' A disk hit is copied into memory, so later lookups are served from there
                ' until the item is removed again.
                If CacheItem IsNot Nothing Then

                    ' Store it in our local in-memory cache
                    InMemoryStore.StoreItem(strDatabaseKey, CacheItem.CommandText, CacheItem)

                    FENSALIXTrace.TraceMessage("Data found from disk cache for data source {0}", Params.DataSourceName)

                    ' Increment the number of accesses
                    CountOfSuccessfulAttempts += 1

                End If

            End If

            ' If the item exists in the cache
            If CacheItem IsNot Nothing Then

                ' We avoid an obsolete short cache item that has not yet been removed.
                If (CacheItem.CacheLevel = CacheLevel.ShortDurationOnly) AndAlso
                       (LocalTimeNow.Subtract(CacheItem.CachedTime) >= TimeAfterWhichToRemoveFromShortCache) Then
                    ' An expired short-duration item still in memory counts as a miss but is
                    ' not removed here. RemoveExpiredShortCachedItems takes it out later.
                    Return False
                End If

                DataValue = CacheItem.Data
                Return True

            End If

        End If

        Return False

    End Function


#End Region

#Region "Removing Information from the Cache"

    ''' <summary>
    ''' Fired when the cache for a data source is removed.  This allows attached classes to recache
    ''' and reload information.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event LocalCacheForDataSourceRemoved As EventHandler(Of FENSALIXLocalCacheForDataSourceRemovedEventArgs)

    ''' <summary>
    ''' Raises the LocalCacheForDataSourceRemoved event with the details of the data source removed
    ''' </summary>
    ''' <param name="e" cref="FENSALIXLocalCacheForDataSourceRemovedEventArgs">The arguments to the function.
    ''' Include the data source names to the caches that were removed.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnLocalCacheForDataSourceRemoved(ByVal e As FENSALIXLocalCacheForDataSourceRemovedEventArgs)
        RaiseEvent LocalCacheForDataSourceRemoved(Me, e)
    End Sub

    ''' <summary>
    ''' Invalidates any local cache for a data source since it has been updated.  If DataHasJustBeenUpdated is true,
    ''' the data source is also marked as updated.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataSourceName"></param>
    ''' <param name="DataHasJustBeenUpdated">If true, that the data has just been updated so the system immediately needs to be made aware
    ''' that the system has been updated (i.e. want- and need-made changes made locally should not apply and should be discarded).</param>
    ''' <param name="AdditionalDataSourcesToInvalidate">Other data sources that are affected by this change (e.g. a table in the child datasource could
    ''' be updated to cause a change to the cache of the parent datasource)</param>
    ''' <remarks></remarks>
    Public Overridable Sub InvalidateCacheForDataSourceCore(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataHasJustBeenUpdated As Boolean, ByVal DataSourceName As String, ByVal DataSourceID As Guid?, ByVal AdditionalDataSourcesToInvalidate As String(), ByVal UserProps As FENSALIXUserProps)

        ' Remove the cache for this data source
        InvalidateCacheForIndividualDataSource(DBInfo, DataHasJustBeenUpdated, DataSourceName, DataSourceID, UserProps)

        ' Also remove the cache for any additional data sources identified
        If (AdditionalDataSourcesToInvalidate IsNot Nothing) Then
            ' The main data source is invalidated by ID when known, the additional ones by
            ' name only. With DataHasJustBeenUpdated, each is also marked as updated, which
            ' keeps AddData from caching it again until TimeBetweenCacheSync has passed.
            For Each AdditionalDataSourceName As String In AdditionalDataSourcesToInvalidate
                InvalidateCacheForIndividualDataSource(DBInfo, DataHasJustBeenUpdated, AdditionalDataSourceName, Nothing, UserProps)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Invalidates cache for an individual data source.
    ''' </summary>
    ''' <param name="DBInfo"></param>
    ''' <param name="DataHasJustBeenUpdated"></param>
    ''' <param name="DataSourceName"></param>
    ''' <remarks></remarks>
    Protected Sub InvalidateCacheForIndividualDataSource(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataHasJustBeenUpdated As Boolean, ByVal DataSourceName As String, ByVal DataSourceID As Guid?, ByVal UserProps As FENSALIXUserProps)

        ' Remove any local copies
        RemoveLocalCacheForDataSource(DBInfo, DataSourceName)

        ' Update the last updated date
        If (DataHasJustBeenUpdated = True) Then
            ' Local copies are removed before the date is recorded. If removal from permanent
            ' storage throws, caching is disabled and the date is not recorded.
            MarkDataSourceAsUpdated(DBInfo, DataSourceName, DataSourceID, UserProps)
        End If

    End Sub

    ''' <summary>
    ''' Gets the additional datasources to invalidate when a cache is invalidated - (e.g. if the Master_Event 
    ''' datasource is invalidated due to being updated, the User_Event_Table should also be invalidated.
    ''' </summary>
    ''' <param name="Params"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetAdditionalDataSourcesForInvalidateCache(ByVal Params As FENSALIXDataCommandParameters) As String()

        ' Create a sample table using the data source
        Dim tbl As FENSALIXDataTable = Nothing
        Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Params.DataSourceName, Nothing, Params.UserProps, Nothing)
        If ds IsNot Nothing Then
            tbl = FENSALIXDataTableFactory.CreateDataTable(ds)
        End If

        If (tbl IsNot Nothing) Then
            Return tbl.GetAdditionalDataSourcesForInvalidateCache()
        Else
            ' Returns an empty array, never Nothing, when the data source can't be found.
            Return New String() {}
        End If

    End Function

    ''' <summary>
    ''' Invalidates any cache for a data source since it has been updated.
    ''' </summary>
    ''' <param name="Params"></param>
    ''' <param name="DBInfo"></param>
    ''' <remarks></remarks>
    Public Shared Sub InvalidateCacheForDataSource(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters, ByVal DataHasJustBeenUpdated As Boolean)

        Dim CacheInstance As FENSALIXDataCache = GetInstance()

        ' Work out which other datasources are altered by this change
        CacheInstance.InvalidateCacheForDataSourceCore(DBInfo, DataHasJustBeenUpdated, Params.DataSourceName, Nothing, CacheInstance.GetAdditionalDataSourcesForInvalidateCache(Params), Params.UserProps)

        CacheInstance = Nothing

    End Sub

    ''' <summary>
    ''' Invalidates any cache for a data source since it has been updated.
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <remarks></remarks>
    Public Shared Sub InvalidateCacheForDataSource(ByVal Data As FENSALIXDataTable, ByVal DataHasJustBeenUpdated As Boolean)

        Dim DBInfo As FENSALIXDatabaseConnectInfo = GetDatabaseConnectInfo(Data)

        ' DBInfo comes from the table and throws when it can't be found.
        Call GetInstance().InvalidateCacheForDataSourceCore(DBInfo, DataHasJustBeenUpdated, Data.DataSourceName, Data.DataSourceID, Data.GetAdditionalDataSourcesForInvalidateCache(), Data.UserProps)

    End Sub

    ''' <summary>
    ''' Removes cached information for a data source that may not be up to date due to modifications.
    ''' </summary>
    ''' <param name="table">The table for which the cache should be removed.</param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveLocalCacheForDataSource(ByVal table As FENSALIXDataTable)
        Dim DataSourceName As String = table.DataSourceName
        RemoveLocalCacheForDataSource(GetDatabaseConnectInfo(table), DataSourceName)
    End Sub

    ''' <summary>
    ''' Removes all cached information for a data source.  To use when information has changed makes the 
    ''' cached items out of date.  This includes the Databack agent, if the datasource has been changed
    ''' or if the datasource has just been downloaded with a later update date.
    ''' </summary>
    ''' <param name="DataSourceName">The table for which the cache should be removed.</param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveLocalCacheForDataSource(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSourceName As String)

        ' Don't do anything if this is disabled
        If (m_blnDisableAllCaching = False) Then

            ' Does nothing while caching is disabled, not even raising the event. When
            ' enabled, the event is raised even if no item matched.
            Dim strDatabaseKey As String = GetDatabaseKey(DBInfo)

            ' Check the items that we have in our in-memory list for this datasource and
            ' remove them
            For Each item As FENSALIXCacheItem In InMemoryStore.GetAllItems()

                ' Matching ignores case on both the data source name and the database key.
                ' Command text plays no part, so every cached query for the data source goes.
                If String.Equals(item.DataSourceName, DataSourceName, StringComparison.OrdinalIgnoreCase) AndAlso
                    String.Equals(item.DatabaseKey, strDatabaseKey, StringComparison.OrdinalIgnoreCase) Then

                    ' Remove the item
                    InMemoryStore.Remove(item)

                End If

            Next

            ' If we're saving items on disk, remove the disk storage for it too
            If m_blnShouldStoreItemsPermanently = True Then
                Try
                    PermanentStore.RemoveDataForDataSource(strDatabaseKey, DataSourceName)
                Catch ex As Exception
                    ' A failure here turns off all caching before rethrowing, and the event
                    ' below is not raised.
                    DisableAllCaching = True
                    Throw New FENSALIXTechnicalException("Caching disabled due to following error that occurred while removing cached data: " & ex.Message, ex)
                End Try
            End If

            ' Call the singleton instance
            Call GetInstance().OnLocalCacheForDataSourceRemoved(New FENSALIXLocalCacheForDataSourceRemovedEventArgs(DataSourceName))

        End If

    End Sub

    ''' <summary>
    ''' Removes the cached information for this given data source and parameters from the cache.
    ''' </summary>
    ''' <param name="Params"></param>
    ''' <param name="DBInfo">The connect info to use to remove local cache</param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveLocalCacheForDataSource(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Params As FENSALIXDataCommandParameters)
        ' With data caching off in Params nothing is removed, not even copies cached earlier
        ' under other params.
        If Params.ShouldUseDataCaching = True Then
            RemoveLocalCacheForDataSource(DBInfo, Params.DataSourceName)
        End If
    End Sub

#End Region

#Region "In Memory Storage variables"

    ''' <summary>
    ''' An interface that represents the in-memory storage properties used to store cache data.
    ''' This property allows different in-memory storage implementations to be substituted, if needed.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The OS Compact and displayOS cache detail actually quite little.  Therefore, there is a dedicated 
    ''' interface called FENSALIXDataCacheCompactStorage in OS Compact that stores the information on disk in
    ''' a different format to the Desktop cache depending on whether caching is enabled or not.
    ''' </remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shared Property InMemoryStore() As FENSALIXDataCacheInMemoryStorage
        Get
            ' Created on first read through the object factory. Assigning Nothing makes the
            ' next read create a fresh default store.
            If m_InMemoryStore Is Nothing Then
                m_InMemoryStore = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCacheInMemoryStorage)()
            End If
            Return m_InMemoryStore
        End Get
        Set(value As FENSALIXDataCacheInMemoryStorage)
            m_InMemoryStore = value
        End Set
    End Property
    Private Shared m_InMemoryStore As FENSALIXDataCacheInMemoryStorage

    ''' <summary>
    ''' Returns the number of items in the in-memory cache
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Count() As Integer
        Get
            Return InMemoryStore.Count
        End Get
    End Property

#End Region

#Region "Permanent Storage variables"

    ''' <summary>
    ''' On by default, so items and update dates go to permanent storage unless this is switched
    ''' off.
    ''' </summary>
    Private Shared m_blnShouldStoreItemsPermanently As Boolean = True

    ''' <summary>
    ''' Indicates whether items should be stored permanently to disk as well as memory.  When off, items
    ''' are only stored in the in-memory cache - in that case they will not be stored on disk as well as memory.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' This is automatically disabled on OS Compact (when it is implemented), as the Compact application is always short lived.
    ''' </remarks>
    Public Shared Property ShouldStoreItemsPermanently() As Boolean
        Get
            Return m_blnShouldStoreItemsPermanently
        End Get
        Set(value As Boolean)
            m_blnShouldStoreItemsPermanently = value
        End Set
    End Property

    ''' <summary>
    ''' The caching interface used to store and retrieve cache items in permanent storage.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Shared Property PermanentStore() As FENSALIXDataCachePermanentStorage
        Get
            ' Created on first read through the object factory. Assigning Nothing makes the
            ' next read create a fresh default store.
            If m_PermanentStore Is Nothing Then
                m_PermanentStore = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCachePermanentStorage)()
            End If
            Return m_PermanentStore
        End Get
        Set(value As FENSALIXDataCachePermanentStorage)
            m_PermanentStore = value
        End Set
    End Property
    Private Shared m_PermanentStore As FENSALIXDataCachePermanentStorage

    ''' <summary>
    ''' Clears permanent storage even when ShouldStoreItemsPermanently is off. The updates
    ''' tables are dropped so the next lookup rebuilds them, and listeners get "*" as the data
    ''' source name.
    ''' </summary>
    Public Shared Sub RemoveAllCacheData()

        ' Remove all permanently stored cache data
        PermanentStore.RemoveAllCacheData()

        ' Remove all in-memory cache info
        InMemoryStore.Clear()

        ' Also remove the data source updates table
        m_lstDataSourceUpdates.Clear()

        ' Call the singleton instance
        Call GetInstance().OnLocalCacheForDataSourceRemoved(New FENSALIXLocalCacheForDataSourceRemovedEventArgs("*"))

    End Sub

#End Region

#Region "Private Helper Methods"

    ''' <summary>
    ''' Stores the cache to disk.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub StoreCacheToDisk()
        ' Writes all in-memory items together with the updates tables. Nothing is written when
        ' permanent storage is off.
        If m_blnShouldStoreItemsPermanently = True Then
            PermanentStore.StoreCacheToDisk(InMemoryStore.GetAllItems(), m_lstDataSourceUpdates)
        End If
    End Sub

#End Region


End Class
