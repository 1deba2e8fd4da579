Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.SharedReplaceable

''' -----------------------------------------------------------------------------
''' <summary>
''' represents a table of data
''' </summary>
''' -----------------------------------------------------------------------------
Public Class CCCDataTable
    Inherits CCCBaseDataTable

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Ignores columns when copying this tree
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private _IgnoreInitVars As Boolean = False
    Public Property IgnoreInitVars() As Boolean
        Get
            Return _IgnoreInitVars
        End Get
        Set(ByVal Value As Boolean)
            _IgnoreInitVars = Value
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' used for UI code that needs to work differently for different clients
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private _ClientVersion As String
    Public Property ClientVersion() As String
        Get
            Return _ClientVersion
        End Get
        Set(ByVal Value As String)
            _ClientVersion = Value
        End Set
    End Property

#Region " Constructor "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' used by framework to construct new objects from a data reader.  
    ''' In the new CCC approach, this method should not be used to create new objects 
    ''' as they don't have the correct properties set, i.e. version props for SharedReplaceable, Category.
    ''' Use Factory methods such as CCCDataTableFactory.CreateDataTable or CCCObjectFactory.CreateObject instead 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Friend Sub New()
        MyBase.New()
        UserProps = CCCUserPropsHolder.CurrentUserProps
    End Sub

    Protected Friend Sub New(ByVal TableName As String)
        MyBase.New(TableName)
        UserProps = CCCUserPropsHolder.CurrentUserProps
    End Sub

    Protected Friend Sub New(ByVal tableName As String, ByVal DataSourceID As Guid)
        MyBase.New(tableName)
        m_uidDataSourceID = DataSourceID
        UserProps = CCCUserPropsHolder.CurrentUserProps
    End Sub

    Protected Friend Sub New(ByVal DataSourceDefinition As CCCDataSourceDataSet)
        Me.New(DataSourceDefinition.DataSourceRow.DataSourceName, DataSourceDefinition.DataSourceRow.DataSourceID.GetValueOrDefault())
        m_dstDataSourceDefinition = DataSourceDefinition
        ' The chained constructor already took the current props. The definition's props are used
        ' only when there were none, and the current props are read again if the definition has
        ' none either.
        If (UserProps Is Nothing AndAlso Not (DataSourceDefinition.UserProps Is Nothing)) Then UserProps = DataSourceDefinition.UserProps Else If (UserProps Is Nothing) Then UserProps = CCCUserPropsHolder.CurrentUserProps
    End Sub

#End Region

#Region " Data Source "

#Region " CreateInstance "

    ''' <summary>
    ''' ADO.NET Clone and Copy create the new table through this method, so the data source ID,
    ''' definition and validation rules are carried over here.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
        Dim dt As DataTable = TryCast(CCCObjectFactory.CreateObject(Me.GetType, Me), DataTable)
        Dim dTable As CCCDataTable = TryCast(dt, CCCDataTable)
        If Not (dTable Is Nothing) Then
            dTable.m_uidDataSourceID = m_uidDataSourceID
            dTable.m_dstDataSourceDefinition = m_dstDataSourceDefinition
            dTable.m_dstValidationRules = m_dstValidationRules
        End If
        Return dt
    End Function

#End Region

#Region " Clone "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' should not be overridden to set properties as CCCDataTable.CreateInstance will be used instead
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function Clone() As DataTable
        Dim table As CCCDataTable = CType(MyBase.Clone(), CCCDataTable)
        ' When IgnoreInitVars is True, InitVars and CloneInitVarsForColumns are not run on the
        ' clone. The flag itself is copied, so clones of the clone behave the same.
        If Not IgnoreInitVars Then
            table.InitVars()
            CloneInitVarsForColumns(table)
        End If
        table.IgnoreInitVars = IgnoreInitVars
        table.m_dstDataSourceDefinition = m_dstDataSourceDefinition
        table.m_dstValidationRules = m_dstValidationRules
        table.UseOfflineData = UseOfflineData
        table.AllowSQLParameters = AllowSQLParameters
        table.IsACustomDataSource = IsACustomDataSource
        table.UserProps = UserProps
        Return table
    End Function

#End Region

#Region " Generate Data Source Based Collection "

    Protected Overrides Function GetRowType() As Type
        Return GetType(CCCDataRow)
    End Function
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCCDataRow(builder)
    End Function

#End Region

#End Region

#Region " Offline Versions of data "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This property is used by the LoadSQLCommandText() method of the CCCDataTableAdapter
    ''' class to load the data from an alternate offline database
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private _UseOfflineData As Boolean
    Public Property UseOfflineData() As Boolean
        Get
            Return _UseOfflineData
        End Get
        Set(ByVal Value As Boolean)
            _UseOfflineData = Value
        End Set
    End Property

#End Region

#Region " Caching "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Does a table allow data to be reloaded even when it has already been loaded.
    ''' i.e. data is cached after being loaded the first time.
    ''' </summary>
    ''' <remarks>
    ''' This property is stored here instead of on the CCCDataTableAdapter as the
    ''' CCCDataTableAdapter is deleted after calling Load,
    ''' as it is only used to load in data.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private m_blnAllowReloadData As Boolean = True
    Public Property AllowReloadData() As Boolean
        Get
            ' A table inside a DataSet always follows the DataSet's setting. The local field only
            ' applies while the table is standalone, and setting it while inside a DataSet fails
            ' the check.
            If (DataSet IsNot Nothing) Then
                'Does DataSet allow reload data
                Return DataSet.AllowReloadData
            Else
                Return m_blnAllowReloadData
            End If
        End Get
        Set(ByVal Value As Boolean)
            CCCCheck.CheckCondition(DataSet Is Nothing, "Cannot change DataAccessMode of a CCCDataTable that belongs to a CCCDataSet, change the DataAccessMode of the DataSet.")
            m_blnAllowReloadData = Value
        End Set
    End Property

    Public Sub DisableCaching()
        AllowReloadData = False
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' rows will only be cached in memory if the number of rows is less than this property value.
    ''' </summary>
    ''' <remarks>
    ''' Setting a row load limit resolves the problem caused by caching datasets in memory,
    ''' and having memory leaks as a result
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private m_intRowLoadLimit As Int32
    Public Property RowLoadLimit() As Int32
        Get
            Return m_intRowLoadLimit
        End Get
        Set(ByVal Value As Int32)
            m_intRowLoadLimit = Value
        End Set
    End Property

#Region " Cacheing Utilities "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This is used to determine if we can cache two records with the same key or not
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetCanCache() As Boolean
        ' A limit of 0 means no limit. Example: with a limit of 100, a table with 99 rows can
        ' cache and one with 100 cannot.
        Return (Me.RowLoadLimit = 0 OrElse Me.Rows.Count < Me.RowLoadLimit)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the CacheLevel of the data source definition
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetCacheLevel() As CacheLevel
        Dim level As CacheLevel = CacheLevel.Never
        If (Me.DataSourceDefinitionRow IsNot Nothing) Then
            level = DataSourceDefinitionRow.CacheLevel.Value
        End If
        Return level
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method returns the database connection information that will be used to 
    ''' load (and save) data of this table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Friend Overridable Function FindDBInfo(ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As CCCDatabaseConnectInfo
        ' On a miss the database connections are initialised again and the lookup is retried once.
        ' A second miss returns Nothing.
        Dim db As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me, False, AlwaysAllowReturnDisabledDBInfo)
        If (db Is Nothing) Then
            'Make sure all database connections are up to date
            CCCResetDataBaseConnections.ReInitialiseDatabaseConnections()
            db = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me, False, AlwaysAllowReturnDisabledDBInfo)
        End If
        Return db
    End Function

#End Region

#End Region

#Region " DataTableAdapter "

    Private m_DataTableAdapter As CCCDataTableAdapter

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates new DataTableAdapter or returns an existing one
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Function GetDataTableAdapter() As CCCDataTableAdapter
        ' The adapter is created once per table and then reused. It is only stored when connect
        ' info was found, so a failed attempt is tried again on the next call and throws again if
        ' there is still no connect info.
        If (m_DataTableAdapter Is Nothing) Then
            Dim da As CCCDataTableAdapter = CCCObjectFactory.CreateObject(Of CCCDataTableAdapter)(Me)
            Dim db As CCCDatabaseConnectInfo = Me.FindDBInfo(False)
            If (db IsNot Nothing) Then
                da.SetDBInfo(db)
                m_DataTableAdapter = da
            Else
                'throw error as we can't find a valid database connect info
                Dim adminModeHeading As String
                Dim sType As String
                Dim sDB As String = "#Unknown#"
                Dim ds As CCC_DataSourceRow = Me.DataSourceDefinitionRow
                If (ds IsNot Nothing) Then
                    sDB = ds.DatabaseName
                End If
                sType = Me.TableName
                If (Me.UseOfflineData) Then
                    adminModeHeading = "Can't find Offline/Snapshot Database connect info for data table: "
                Else
                    adminModeHeading = "Can't find Database connect info for data table: "
                End If
                adminModeHeading = adminModeHeading & sType & " and database: " & sDB & vbCrLf & vbCrLf & _
                "NOTE: Database connect info for this Database can be added (or just enabled if it already exists) using the Databases tab on the Data Source Manager screen."
                Throw New CCCBusinessException(adminModeHeading)
            End If
        End If

        ' UserProps are copied on every call, so the adapter follows any change to this table's
        ' UserProps.
        m_DataTableAdapter.UserProps = Me.UserProps
        Return m_DataTableAdapter
    End Function

    Public ReadOnly Property TableAdapter() As CCCDataTableAdapter
        Get
            Return GetDataTableAdapter()
        End Get
    End Property

#End Region

#Region "CCC Data Table Methods"

#Region " Load/Save "

    Public Overridable Function GetAdditionalDataSourcesForInvalidateCache() As String()
        ' Nothing is returned, not an empty array, when there are no extra sources.
        Return Nothing
    End Function

    Public Sub Load(ByVal dataView As CCCDataViewDataSet)
        Me.TableAdapter.Load(Me, dataView)
    End Sub
    Public Sub Load(ByVal dataView As CCCDataViewDataSet, ByVal cmd As CCCDataCommandParameters, ByVal StartRowIndex As Nullable(Of Int32), ByVal MaximumNumberOfRows As Nullable(Of Int32))
        Me.TableAdapter.Load(Me, dataView, cmd, StartRowIndex, MaximumNumberOfRows)
    End Sub

    Public Sub Save()
        Me.TableAdapter.Save(Me)
    End Sub

#End Region

#Region " Command Text "

    ''' -----------------------------------------------------------------------------
    ''' <Summary>
    ''' Override in derrived DataTable to apply advance DB filters to the Command Text
    ''' </Summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub JustBuiltSelectCommandText(ByVal CommandText As String)


    End Sub

#End Region

#Region " SQL Parameters "
    Private _AllowSQLParameters As Boolean = True
    Public Property AllowSQLParameters() As Boolean
        Get
            Return _AllowSQLParameters
        End Get
        Set(value As Boolean)
            _AllowSQLParameters = value
        End Set
    End Property
#End Region

#Region " Database "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' returns which database connect data will come from when using this table adapter
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetDBInfoQueryWillBeExecutedUsing() As CCCDatabaseConnectInfo
        Dim db As CCCDatabaseConnectInfo = Nothing
        If (db Is Nothing AndAlso Me.DataSourceDefinition IsNot Nothing) Then
            db = DataSourceDefinition.GetDBInfoQueryWillBeExecutedUsing()
        End If
        If (db Is Nothing) Then
            db = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
        End If

        If db IsNot Nothing Then
            ' Every result, including the main system database fallback, is adjusted with this
            ' table's DBSuffix.
            db = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(db, DBSuffix)
        End If

        Return db
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' returns the database connect info which the data will come from when using this table adapter
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetDBInfoDataWillComeFrom() As CCCDatabaseConnectInfo
        Dim db As CCCDatabaseConnectInfo = Nothing
        If (db Is Nothing) Then
            db = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me, False)
        End If
        If (db Is Nothing) Then
            ' Unlike GetDataTableAdapter, a missing connect info here falls back to the main
            ' system database instead of throwing.
            db = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
        End If

        If db IsNot Nothing Then
            db = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(db, DBSuffix)
        End If
        Return db
    End Function

#End Region

#Region " ExtraRowsAddedAfterLoad "
    Private _ExtraRowsAddedAfterLoad As Int32
    Public Property ExtraRowsAddedAfterLoad() As Int32
        Get
            Return _ExtraRowsAddedAfterLoad
        End Get
        Set(value As Int32)
            _ExtraRowsAddedAfterLoad = value
        End Set
    End Property
#End Region

#Region " SaveWithoutUsingDBChecks "
    Private _SaveWithoutUsingDBChecks As Boolean
    Public Property SaveWithoutUsingDBChecks() As Boolean
        Get
            Return _SaveWithoutUsingDBChecks
        End Get
        Set(value As Boolean)
            _SaveWithoutUsingDBChecks = value
        End Set
    End Property
#End Region

#Region " Agrregated Tables "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a list of tables that we need to build offline Aggregated Views from
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetOfflineAggregatedTableList() As List(Of CCCDataViewDataSet)
        Return New List(Of CCCDataViewDataSet)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to Create a new dataview for creating a new aggregated table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetOfflineAggregatedTableListNewView() As CCCDataViewDataSet
        Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        v.Columns.UseDataViewColumnNameIndex = False
        Return v
    End Function

#End Region

#Region " Selecting Data "

#Region " Thread Lock Select "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Places a lock on the DataTable while this operation is running.
    ''' This is needed because the row cache is updated when this operation is completed.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overloads Function [Select]() As DataRow()
        ' The no-argument, row-state and three-argument overloads call the base Select directly
        ' and never use or fill the select cache.
        Dim sel As DataRow()
        ' The lock is taken on the table instance itself, so any other code that locks this table
        ' waits on these selects and they wait on it.
        SyncLock Me
            sel = MyBase.Select()
        End SyncLock
        Return sel
    End Function
    ''' <summary>
    ''' This goes through the cached overload with an empty sort, so its key is the filter followed
    ''' by "_".
    ''' </summary>
    Public Overloads Function [Select](ByVal filterExpression As String) As DataRow()
        Return Me.Select(filterExpression, "")
    End Function
    Public Overloads Function [Select](ByVal filterExpression As String, ByVal sortExpression As String) As DataRow()
        Dim sel As DataRow()
        SyncLock Me
            sel = SelectWithCaching(filterExpression, sortExpression)
        End SyncLock
        Return sel
    End Function
    Public Overloads Function [Select](ByVal filterExpression As String, ByVal sort As String, ByVal recordStates As System.Data.DataViewRowState) As DataRow()
        Dim sel As DataRow()
        SyncLock Me
            sel = MyBase.Select(filterExpression, sort, recordStates)
        End SyncLock
        Return sel
    End Function
    Public Overloads Function [Select](ByVal recordStates As DataViewRowState) As DataRow()
        Dim sel As DataRow()
        SyncLock Me
            sel = MyBase.Select("", "", recordStates)
        End SyncLock
        Return sel
    End Function

    Public Function SelectCCCRows() As CCCDataRow()
        Dim cccRows As New List(Of CCCDataRow)
        Dim selRows() As DataRow = Me.Select()
        For Each dRow As DataRow In selRows
            ' Rows that are not CCCDataRow are skipped rather than failing the cast.
            Dim cccRow As CCCDataRow = TryCast(dRow, CCCDataRow)
            If (cccRow IsNot Nothing) Then
                cccRows.Add(cccRow)
            End If
        Next
        Return cccRows.ToArray
    End Function

#End Region

#Region " Select caching "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Are we caching results of CCCDataTable.Select() calls.  
    ''' If AllowCacheSelectedRows = False then we don't cache, but always use the 
    ''' base.Select() method
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property AllowCachingSelectedRows() As Boolean
        Get
            Return m_AllowCachingSelectedRows
        End Get
        Set(ByVal value As Boolean)
            m_AllowCachingSelectedRows = value
        End Set
    End Property

    Private m_AllowCachingSelectedRows As Boolean = True

    ''' <summary>
    ''' Results are cached under the key filter &amp; "_" &amp; sort, for example "Active = 1_Name
    ''' ASC". Every caller gets the same array until a row change, row deletion or table clear
    ''' empties the cache, so callers must not change the returned array.
    ''' </summary>
    Protected Function SelectWithCaching(ByVal filterExpression As String, ByVal sortExpression As String) As DataRow()
        Dim Rws() As DataRow = Nothing
        Dim strFilter As String = Nothing
        If (m_AllowCachingSelectedRows) Then
            strFilter = filterExpression & "_" & sortExpression
            m_CachedSelectedRows.TryGetValue(strFilter, Rws)
        End If
        ' An empty result is an empty array, not Nothing, so empty results are cached as well.
        If (Rws Is Nothing) Then
            Rws = MyBase.Select(filterExpression, sortExpression)
            If (m_AllowCachingSelectedRows) Then m_CachedSelectedRows.Item(strFilter) = Rws
        End If
        Return Rws
    End Function

    Protected Overridable Sub ClearCachedSelectedRows()
        If (m_CachedSelectedRows.Count > 0) Then
            m_CachedSelectedRows.Clear()
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This is the dictionary that stores the cached data in
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private m_CachedSelectedRows As New Dictionary(Of String, DataRow())

#End Region

#End Region

#Region " Edited Data Event "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fires when this table has been edited by the user
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Event UserHasEditedData As EventHandler

    Protected Overridable Sub OnUserHasEditedData()
        RaiseEvent UserHasEditedData(Me, New System.EventArgs())
    End Sub

#End Region

#Region " Auto Update Columns "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Can auto update column work on this table.
    ''' In the code this equates to adding default values to columns when the record is added
    ''' </summary>
    ''' <remarks>
    ''' As of January 2013 we want auto update columns and default values to be
    ''' by default not added.  
    ''' i.e. if we are creating a new user then
    ''' we don't want a new guid to be automatically created for them.
    ''' Instead you want to allow the person who is creating the record to enter in this data,
    ''' which is not always possible to do using Forms based UI
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private m_blnAllowAutoUpdateColumns As Boolean = False
    Public Property AllowAutoUpdateColumns() As Boolean
        Get
            Return m_blnAllowAutoUpdateColumns
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowAutoUpdateColumns = Value
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Advanced property used to include none database columns in the Auto Update,
    ''' for the bulk update screen
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private m_blnIncludeNoneDBColumnsInAutoUpdateColumns As Boolean = False
    Public Property IncludeNoneDBColumnsInAutoUpdateColumns() As Boolean
        Get
            Return m_blnIncludeNoneDBColumnsInAutoUpdateColumns
        End Get
        Set(ByVal Value As Boolean)
            m_blnIncludeNoneDBColumnsInAutoUpdateColumns = Value
        End Set
    End Property

#End Region

#Region " Loading Data "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to resolve the issue when the user edit flag is set to false
    ''' when setting values of custom fields when the record is first created.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected m_blnIsLoadingData As Boolean
    Public Property IsLoadingData() As Boolean
        Get
            Return m_blnIsLoadingData
        End Get
        Set(ByVal Value As Boolean)
            ' Only a change from True to False marks the table as having loaded data. Setting
            ' False when it is already False changes nothing.
            If (m_blnIsLoadingData AndAlso Not Value) Then
                HasLoadedData = True
            End If
            m_blnIsLoadingData = Value
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Keeps track of if we have loaded data for this table before
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private m_blnHasLoadedData As Boolean
    Public Property HasLoadedData() As Boolean
        Get
            Return m_blnHasLoadedData
        End Get
        Set(ByVal Value As Boolean)
            m_blnHasLoadedData = Value
        End Set
    End Property

    Public Overridable Function GetShouldLoadLookupNow _
         (ByVal EstimatedRowCountToLoadAllDataForLookups As Int32, ByVal EstimatedRowCount As Int32?) As Boolean
        ' A missing row count counts as 0, so lookups load now. Example: with a threshold of 500,
        ' 500 rows loads now and 501 does not.
        Return (EstimatedRowCount.GetValueOrDefault <= EstimatedRowCountToLoadAllDataForLookups)
    End Function

    Public Overloads Sub BeginLoadData()
        ' The flag is set before the base BeginLoadData and cleared after the base EndLoadData, so
        ' events raised inside either base call are treated as loading.
        IsLoadingData = True
        MyBase.BeginLoadData()
    End Sub

    Public Overloads Sub EndLoadData()
        MyBase.EndLoadData()
        IsLoadingData = False
    End Sub

#End Region

#Region " Row Changes "

    Public Overloads Function HasChanges() As Boolean
        Return Me.HasChanges(DataRowState.Added Or DataRowState.Modified Or DataRowState.Deleted)
    End Function
    Public Overloads Function HasChanges(ByVal RowState As DataRowState) As Boolean
        For Each row As DataRow In Rows
            ' RowState values are single flags, so a row matches when its state is one of the
            ' flags in the mask. Example: Modified against Added Or Modified Or Deleted matches,
            ' and Unchanged does not.
            If ((row.RowState And RowState) = row.RowState) Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region " Row Edited Events "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event fires on table when row is added or deleted
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
        ' The select cache is cleared even while loading, because any added or removed row changes
        ' what a filter returns. The edited event and validation clearing are skipped during
        ' loads.
        MyBase.OnRowDeleted(e)
        ClearCachedSelectedRows()
        If (Not m_blnIsLoadingData) Then
            Me.OnUserHasEditedData()
            Me.ClearValidationErrors()
        End If
    End Sub

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanged(e)
        ClearCachedSelectedRows()
        If (Not m_blnIsLoadingData) Then
            OnUserHasEditedData()
            Me.ClearValidationErrors()
        End If
    End Sub

    Protected Overrides Sub OnTableCleared(e As System.Data.DataTableClearEventArgs)
        MyBase.OnTableCleared(e)
        ClearCachedSelectedRows()
        ' Unlike the row events, clearing the table clears validation even while loading.
        Me.ClearValidationErrors()
    End Sub
#End Region

#Region " Column Edited Events "

    Protected Sub CallBasicTableOnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        ' Only edits to DBColumn-typed columns on attached rows count as user edits. Linked and
        ' other column types, and detached rows still being filled, leave the edited event and
        ' validation alone.
        If (Not m_blnIsLoadingData AndAlso e.Row IsNot Nothing) Then
            Dim cccCol As CCCDataColumn = TryCast(e.Column, CCCDataColumn)
            If (cccCol IsNot Nothing) Then
                If (cccCol.ColumnType.HasValue) Then
                    Select Case cccCol.ColumnType.Value
                        Case ColumnType.DBColumn
                            If (e.Row.RowState <> DataRowState.Detached) Then
                                OnUserHasEditedData()
                                Me.ClearValidationErrors()
                            End If
                    End Select
                End If
            End If
        End If
        ' The base handler runs after the edit bookkeeping, so ColumnChanged listeners already see
        ' validation cleared.
        MyBase.OnColumnChanged(e)
    End Sub

    Protected Overridable Sub OnColumnsCleared()

    End Sub

    Public Overloads Sub Clear()
        MyBase.Clear()
        OnColumnsCleared()
    End Sub

    Public Overloads Sub Clear(ByVal HasLoadedData As Boolean)
        MyBase.Clear()
        Me.HasLoadedData = HasLoadedData
        OnColumnsCleared()
    End Sub


#End Region

#Region " Load Data Row "

    Public Function LoadDataRow(ByVal RowToCopyFrom As CCCDataRow, ByVal AcceptChanges As Boolean) As CCCDataRow
        Return DirectCast(CCCDataSetLibrary.LoadDataRow(Me, RowToCopyFrom, AcceptChanges, Nothing), CCCDataRow)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Internal Advanced property.  If true then only the new value will
    ''' only be set if it is different from what is already in the record.
    ''' This allows us to control the DataRowState of the row minimising the number of fields that are modified.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property OnlySetRowItemDataIfValueChanged() As Boolean

#End Region

#Region " New Row "

#Region " NewRowWithDefaults "

    Public Overridable Function NewRowWithDefaults() As CCCDataRow
        ' The loading flag stops the default assignments below from raising UserHasEditedData or
        ' clearing validation. Setting it back to False afterwards also sets HasLoadedData to True
        ' through the property setter.
        IsLoadingData = True
        Dim Row As CCCDataRow = DirectCast(Me.NewRow, CCCDataRow)
        Using (New CCCUserPropsHolder(UserProps))
            ' Order matters because each step may overwrite the one before. Metadata defaults run
            ' last, so they win over generated keys, parent IDs, linked values and custom defaults
            ' for any column that has a metadata default.
            AutoDefaultValues(Row)
            SetLinkedColumnValuesFromDataSet(Row)
            CustomDefaultValues(Row)
            DefaultValuesFromMetaData(Row)
        End Using
        IsLoadingData = False
        Return Row
    End Function
    Public Overridable Function NewRowWithMinimumDefaults() As CCCDataRow
        ' Linked column lookup and metadata defaults are skipped, so only the primary key, parent
        ' IDs and custom defaults are set.
        IsLoadingData = True
        Dim Row As CCCDataRow = DirectCast(Me.NewRow, CCCDataRow)
        Using (New CCCUserPropsHolder(UserProps))
            AutoDefaultValues(Row)
            CustomDefaultValues(Row)
        End Using
        IsLoadingData = False
        Return Row
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Derived classes can overried to automatically assign default values to certain columns
    ''' within the data source.
    ''' e.g Created By column can be filled in automatically.
    ''' </summary>
    ''' <remarks>
    ''' This code is tied to the database schema
    ''' This routine only runs when adding a row to the table, and not when editing a row
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AutoDefaultValues(ByVal Row As CCCDataRow)
        DefaultPrimaryKeyValue(Row)
        Dim mySet As CCCDataSet = Me.DataSet
        Dim allowDefaultFromMultipleParentRelations As Boolean = False
        If (mySet IsNot Nothing) Then allowDefaultFromMultipleParentRelations = mySet.AllowDefaultFromMultipleColumnRelations
        DefaultIDValuesFromSingleParentRows(Row, allowDefaultFromMultipleParentRelations)
    End Sub

    Public Overridable Sub DefaultPrimaryKeyValue(ByVal Row As CCCDataRow)
        ' The key as this table reads it: a table built from its definition has no ADO.NET key set.
        Dim pk() As DataColumn = Me.PrimaryKey
        'Check if it is a Primary Key Column
        If (pk.Length = 1) Then
            Dim col As DataColumn = pk(0)
            If col.DataType Is GetType(System.Guid) Then
                'This needs to be also done when an actual record is being created
                Row.Item(col) = Guid.NewGuid
            End If
        End If

        'Check if there are any Auto Increment Columns
        If Me.DataSet IsNot Nothing AndAlso Me.DataSet.OriginalDataSet IsNot Nothing Then
            Dim cols() As DataColumn = CCCDataSetLibrary.GetAutoIncrementColumns(Me)
            ' For each auto-increment column, the chain of OriginalDataSet links is walked. Each
            ' set's table for the same data source supplies the value a fresh NewRow would get,
            ' and the value furthest from zero is kept. Example: values -3 and -7 give -7.
            If (cols.Length > 0) Then  'if there are Auto increment cols, Look up the original DataSets & iterate them until the parent is not found
                For Each col As DataColumn In cols

                    Dim ID As Nullable(Of Int32)
                    ID = Nothing
                    Dim ds As CCCDataSet = Me.DataSet.OriginalDataSet
                    While ds IsNot Nothing

                        Dim tbl As CCCDataTable = ds.FindTableByDataSourceID(Me.DataSourceID)
                        ' Tables with no rows are skipped. If no set supplies a value, the column
                        ' keeps the value NewRow already gave the new row.
                        If (tbl IsNot Nothing AndAlso tbl.Rows.Count > 0) Then
                            Dim i As Int32 = CCCDataTypeConverter.Convert(Of Int32)(CCCDataSetLibrary.GetRowItemData(tbl.NewRow, col))
                            If (ID Is Nothing) Then
                                ID = i
                            Else
                                If (System.Math.Abs(i) > System.Math.Abs(ID.GetValueOrDefault)) Then ID = i
                            End If
                        End If
                        ds = ds.OriginalDataSet   'Look to see if we have any more DataSets
                    End While
                    If (ID IsNot Nothing) Then
                        CCCDataSetLibrary.SetRowItemData(Row, col, ID)
                    End If
                Next
            End If
        End If
    End Sub

    Public Overridable Sub DefaultIDValuesFromSingleParentRows(ByVal Row As CCCDataRow, ByVal AllowDefaultOfMultipleColumnRelations As Boolean)
        CCCDataSetLibrary.DefaultIDValuesFromSingleParentRows(Row, AllowDefaultOfMultipleColumnRelations)
    End Sub

    Public Overridable Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)
        Dim c As CCCDataColumn
        'CheckDefaultValue
        For Each col As DataColumn In Columns
            c = TryCast(col, CCCDataColumn)
            If (c IsNot Nothing AndAlso c.DataSourceColumnInfo IsNot Nothing) Then
                Dim colInfo As ICCCAvailableColumn = c.DataSourceColumnInfo
                If (Len(colInfo.DefaultValue) <> 0) Then
                    Dim typ As Type = CCCFieldLibrary.GetFieldType(colInfo)
                    ' All date and time field types are converted as Date. A column with an empty
                    ' default keeps whatever value earlier steps set.
                    Select Case Convert.ToString(typ)
                        Case "System.DateTime", "System.Date", "System.Time"
                            Row.Item(c) = CCCDataTypeConverter.Convert(colInfo.DefaultValue, GetType(Date))
                        Case Else
                            Row.Item(c) = CCCDataTypeConverter.Convert(colInfo.DefaultValue, typ)
                    End Select

                End If
            End If
        Next
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used in derrived classes to set extra defaults for columns
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Overridable Sub CustomDefaultValues(ByVal Row As CCCDataRow)
    End Sub

#End Region

#End Region

#Region " Set Linked Columns "

    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    ''' Use this when populating a control on a Web Page
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
        ' The DataSet pass runs first, and anything it filled is excluded from the database pass.
        ColumnsAlreadyLoaded = Me.SetLinkedColumnValuesFromDataSet(Row, ColumnsAlreadyLoaded, LinkedColumnsNeeded)
        SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadColumnsForEditing, ColumnsAlreadyLoaded, LinkedColumnsNeeded)
    End Sub

#Region " From Data Set "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This will find the linked column values from the CCCDataSet that it is contained in,
    ''' by searching of linked Rows
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function SetLinkedColumnValuesFromDataSet(ByVal Row As CCCDataRow) As CCCDataColumn()
        Return SetLinkedColumnValuesFromDataSet(Row, Nothing, Nothing)
    End Function

    Public Overridable Function SetLinkedColumnValuesFromDataSet(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal ColumnsNeeded() As CCCDataColumn) As CCCDataColumn()
        ' The row state is captured so that copying linked values into a previously Unchanged row
        ' does not leave it Modified.
        Dim ovRowState As DataRowState = Row.RowState
        Dim lstColumnsAlreadyLoaded As New List(Of CCCDataColumn)
        If (ColumnsAlreadyLoaded IsNot Nothing) Then lstColumnsAlreadyLoaded.AddRange(ColumnsAlreadyLoaded)

        Dim mainSource As CCCDataSourceDataSet = Row.Table.DataSourceDefinition
        If (mainSource IsNot Nothing AndAlso DataSet IsNot Nothing) Then
            'Check for any columns that came from another datasource
            Dim lstColumnInfoLoadedFromDataSource As List(Of CCCDataColumn) = New List(Of CCCDataColumn)
            Dim req As CCCDataColumn
            For Each col As DataColumn In Row.Table.Columns
                req = TryCast(col, CCCDataColumn)
                If (req IsNot Nothing) Then
                    lstColumnInfoLoadedFromDataSource.Add(req)
                End If
            Next
            If (ColumnsAlreadyLoaded IsNot Nothing) Then
                For Each req In ColumnsAlreadyLoaded
                    If (lstColumnInfoLoadedFromDataSource.Contains(req)) Then
                        lstColumnInfoLoadedFromDataSource.Remove(req)
                    End If
                Next
            End If

            Dim clmnIf As CCC_DataSource_ColumnRow
            For Each clmnIf In mainSource.Columns.SelectOrdered
                If (clmnIf IsNot Nothing AndAlso clmnIf.ColumnType = ColumnType.LinkedColumn) Then

                    'If the key column (SiteID) has a value in the row
                    If (Row.Table.Columns.Contains(clmnIf.LinkKeyColumnFromThisDataSource) AndAlso Not Row.IsNull(clmnIf.LinkKeyColumnFromThisDataSource)) Then

                        'Check if we have the datasource the column is from
                        If (Me.DataSet.Tables.Contains(clmnIf.LinkLinkedTable)) Then
                            'This is a join between the different sources
                            Dim sourceColumn As CCCDataColumn = Row.Table.FindColumn(clmnIf.LinkKeyColumnFromThisDataSource, True)
                            Dim NameColumn As CCCDataColumn = Row.Table.FindColumn(clmnIf.DataSourceColumnName, True)
                            Dim linkedTable As DataTable = Me.DataSet.Tables(clmnIf.LinkLinkedTable)


                            If sourceColumn IsNot Nothing AndAlso NameColumn IsNot Nothing Then

                                Dim linkJoinedColumn As DataColumn = CCCDataSetLibrary.FindColumn(linkedTable, clmnIf.LinkKeyColumnInLinkedTable, True)
                                Dim linkColumnToUse As DataColumn = CCCDataSetLibrary.FindColumn(linkedTable, clmnIf.LinkColumnToUseFromLinkedTable, True)
                                ' Keys are compared with Object.Equals on the boxed values, so the
                                ' key types must match exactly and an Int32 key never equals an
                                ' Int64 one. Only the first matching row is used.
                                Dim dRows() As DataRow = linkedTable.Select().Where(Function(r) Object.Equals(r.Item(linkJoinedColumn), Row(clmnIf.LinkKeyColumnFromThisDataSource))).ToArray

                                If (dRows.Length > 0) Then
                                    Dim linkedItm As DataRow = dRows(0)
                                    Row(NameColumn) = linkedItm.Item(linkColumnToUse)
                                    lstColumnsAlreadyLoaded.Add(NameColumn)
                                End If

                            End If
                        End If
                    End If
                End If
            Next
        End If

        'the Row State may have been changed so set it back if it was originally Unchanged
        If (Row.RowState = DataRowState.Modified AndAlso ovRowState = DataRowState.Unchanged) Then Row.AcceptChanges()

        ' The incoming already-loaded columns are returned together with every column filled here,
        ' so the database pass can skip them.
        Return lstColumnsAlreadyLoaded.ToArray
    End Function

#End Region

#Region " From Database "

    Public Sub SetLinkedColumnValuesFromDatabase(ByVal Row As CCCDataRow)
        SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadColumnsForEditing, Nothing, Nothing)
    End Sub
    Public Sub SetLinkedColumnValuesFromDatabase(ByVal Row As CCCDataRow, ByVal ForceReloadIfColumnValueHasNotChanged As Boolean)
        SetLinkedColumnValuesFromDatabase(Row, ForceReloadIfColumnValueHasNotChanged, ColumnsToLoad.ReloadColumnsForEditing, Nothing, Nothing)
    End Sub
    Public Sub SetLinkedColumnValuesFromDatabase(ByVal Row As CCCDataRow, ByVal ForceReloadIfColumnValueHasNotChanged As Boolean, ByVal ColumnsToLoadOptions As ColumnsToLoad)
        SetLinkedColumnValuesFromDatabase(Row, ForceReloadIfColumnValueHasNotChanged, ColumnsToLoadOptions, Nothing, Nothing)
    End Sub

    Public Overridable Sub SetLinkedColumnValuesFromDatabase(ByVal Row As CCCDataRow, ByVal ForceReloadIfColumnValueHasNotChanged As Boolean, ByVal ColumnsToLoadOptions As ColumnsToLoad, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal ColumnsNeeded() As CCCDataColumn)

        Dim ovRowState As DataRowState = Row.RowState
        Dim lstColumnsNeeded As New List(Of CCCDataColumn)
        If (ColumnsNeeded IsNot Nothing) Then lstColumnsNeeded.AddRange(ColumnsNeeded)

        ' ReloadAllColumns takes every linked column. ReloadAlreadyLoadedColumns takes only linked
        ' columns marked loaded. ReloadColumnsForEditing takes the linked columns of the edit
        ' view. Any ColumnsNeeded passed in are kept in all three cases.
        Select Case ColumnsToLoadOptions
            Case ColumnsToLoad.ReloadAllColumns
                'Add All Linked Columns that are not already in the list of Ones needed
                For Each col As DataColumn In Row.Table.Columns
                    Dim c As CCCDataColumn = TryCast(col, CCCDataColumn)
                    If (c IsNot Nothing AndAlso c.ColumnType.HasValue AndAlso c.ColumnType.Value = ColumnType.LinkedColumn AndAlso Not lstColumnsNeeded.Contains(c)) Then lstColumnsNeeded.Add(c)
                Next
            Case ColumnsToLoad.ReloadAlreadyLoadedColumns
                'Add All Linked Columns that are not already in the list of Ones needed
                For Each col As DataColumn In Row.Table.Columns
                    Dim c As CCCDataColumn = TryCast(col, CCCDataColumn)
                    If (c IsNot Nothing AndAlso c.ColumnType.HasValue AndAlso c.ColumnType.Value = ColumnType.LinkedColumn AndAlso c.IsColumnLoaded AndAlso Not lstColumnsNeeded.Contains(c)) Then lstColumnsNeeded.Add(c)
                Next

            Case ColumnsToLoad.ReloadColumnsForEditing
                Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
                AddColumnsForLoadingRowToEdit(v)
                Dim fs() As CCC_DataView_ColumnRow = v.Columns.Select
                For Each f As CCC_DataView_ColumnRow In fs
                    Dim col As CCCDataColumn = Me.FindColumn(f.DataViewColumnName, True)
                    If (col IsNot Nothing AndAlso col.ColumnType.HasValue) Then
                        If col.ColumnType.Value = ColumnType.LinkedColumn AndAlso Not lstColumnsNeeded.Contains(col) Then
                            lstColumnsNeeded.Add(col)
                        End If
                    End If
                Next
        End Select

        'If there are Some Columns already filled out then take them out
        If (ColumnsAlreadyLoaded IsNot Nothing) Then
            For Each col As CCCDataColumn In ColumnsAlreadyLoaded
                If (lstColumnsNeeded.Contains(col)) Then lstColumnsNeeded.Remove(col)
            Next
        End If

        'Set all Linked Columns from the Database
        SetColumnValuesFromDatabase(Row, ForceReloadIfColumnValueHasNotChanged, lstColumnsNeeded.ToArray)

        'the Row State may have been changed so set it back if it was originally Unchanged
        If (Row.RowState = DataRowState.Modified AndAlso ovRowState = DataRowState.Unchanged) Then Row.AcceptChanges()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Is used to set other Linked Columns in the drop down that are not needed,
    ''' data is retrived from the database
    ''' </summary>
    ''' <remarks>
    ''' This is done so that Edit Change records show the joined column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub SetColumnValuesFromDatabase(ByVal Row As CCCDataRow, ByVal ForceReloadIfColumnValueHasNotChanged As Boolean, ByVal ParamArray Columns() As CCCDataColumn)
        TableAdapter.SetColumnValuesFromDatabase(Row, ForceReloadIfColumnValueHasNotChanged, Columns)
    End Sub

#End Region

#End Region

#Region " Merge "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Indicates that we have used a merge command and copies column information from
    ''' table passed in.
    ''' </summary>
    ''' <remarks>
    ''' For instance we need to copy the IsColumnLoaded info which says if we have loaded up the column or not
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub Merge(ByVal table As DataTable)
        ' The loaded flags are copied after the base merge, so columns the merge added to this
        ' table are included.
        MyBase.Merge(table)
        Dim cccTbl As CCCDataTable = TryCast(table, CCCDataTable)
        If (cccTbl IsNot Nothing) Then
            CopyIsColumnLoadedInformation(cccTbl)
        End If
    End Sub

#End Region

#Region " Select / Remove Row "

    Public Overloads Function [Select](ByVal view As CCCDataViewDataSet) As DataRow()
        ' The writer produces ADO.NET expression syntax, so the clauses can go through the cached
        ' Select(filter, sort).
        Dim bldr As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET()
        Dim strWhere As String = bldr.BuildWhereClause(view, False, True, Nothing, False)
        Dim strOrderBy As String = bldr.BuildOrderByClause(view, False, False, Nothing, Nothing)
        Return Me.Select(strWhere, strOrderBy)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method is used to remove records that meet the filter
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub RemoveRows(ByVal Filter As CCCDataViewDataSet)
        'Check if there are rows to delete
        If Rows.Count = 0 Then Return
        ' Rows.Remove takes rows out of the collection without marking them Deleted, so no Deleted
        ' row is left behind for a later save.
        Dim Rws() As DataRow = Me.Select(Filter)
        ' Rws is a separate array, so removing rows from the collection does not disturb this
        ' loop.
        For Each Row As DataRow In Rws
            Rows.Remove(Row)
        Next
    End Sub
    Public Overloads Sub RemoveRows(ByVal Filter As String)
        'Check if there are rows to delete
        If Rows.Count = 0 Then Return
        Dim Rws() As DataRow = Me.Select(Filter)
        For Each Row As DataRow In Rws
            Rows.Remove(Row)
        Next
    End Sub

#End Region

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Uses a row from another CCCDataTable to find a corresponding row within this
    ''' CCCDataTable.  It uses this objects primary key and the rows corresponding primary
    ''' key in this table to try to find a matching row
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function FindMatchingRow(ByVal rowFromAnotherMatchingTable As CCCDataRow) As CCCDataRow
        Dim PrimaryKeyValues() As Object = CCCDataSetLibrary.GetPrimaryKeyValues(rowFromAnotherMatchingTable)
        Return FindMatchingRow(PrimaryKeyValues)
    End Function

    Public Function FindMatchingRow(ByVal PrimaryKeyValues() As Object) As CCCDataRow
        If (PrimaryKeyValues IsNot Nothing AndAlso PrimaryKeyValues.Length > 0) Then
            Dim rFind As CCCDataRow = Nothing
            'Find a record with the ID values of the rowFromAnotherMatchingTable
            If (MyBase.PrimaryKey.Length = 0) Then
                Dim lst() As DataColumn = Me.PrimaryKey
                If (lst.Length > 0) Then
                    Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
                    For i As Int32 = 0 To lst.Count - 1
                        Dim col As DataColumn = lst(i)
                        ' Values are matched to key columns by position, so PrimaryKeyValues must
                        ' follow the key column order and have at least one value per column.
                        Dim nTestVal As Object = PrimaryKeyValues(i)
                        ' A blank key value returns Nothing rather than matching rows where that
                        ' key column is blank.
                        If (CCCBlankLibrary.IsBlank(nTestVal)) Then
                            Return Nothing
                        Else
                            view.Filters.SetColumnFilter(col, nTestVal)
                        End If
                    Next
                    rFind = TryCast(Me.Select(view).FirstOrDefault, CCCDataRow)
                End If
            Else
                rFind = TryCast(Rows.Find(PrimaryKeyValues), CCCDataRow)
            End If
            Return rFind
        Else
            Return Nothing
        End If
    End Function

#Region " Loading View "

    Public Shared Property DefaultAddExtraLinkedViewColumnsForLoadingRowToEdit() As Boolean = False

    Public Overridable Sub AddColumnsForLoadingRowToEdit(ByVal View As CCCDataViewDataSet)
        View.Columns.AddViewColumnsForLoadingRowToEdit(DefaultAddExtraLinkedViewColumnsForLoadingRowToEdit)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to load a single record from an API.  This is used when you want to load a record that is reported on, 
    ''' via an API Date Range.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AddColumnsForLoadingSingleRowFromAPI(ByVal View As CCCDataViewDataSet)
        AddColumnsForLoadingRowToEdit(View)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to add columns to Views that are maintained by all users
    ''' and these are universal. e.g. BU, Staff, Type 'Used in Leave Applications
    ''' This is used when you want to load a record that is reported on, 
    ''' via an API Date Range.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AddColumnsForLoadingRowsFromAPI(ByVal View As CCCDataViewDataSet)
        AddColumnsForLoadingRowToEdit(View)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Derived classes can add a sort order if required to the view that will be loaded by mobile API calls
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AddDefaultColumnSortOrder(ByVal View As CCCDataViewDataSet)
        ' Existing sort orders are discarded. Every descriptive column with an available column is
        ' then sorted ascending, in view order.
        View.SortOrders.Clear()
        For Each vCol As CCC_DataView_ColumnRow In View.Columns.SelectDescriptiveColumns(False)
            Dim aCol As ICCCAvailableColumn = vCol.AvailableColumn
            If (aCol IsNot Nothing) Then
                View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, aCol.ColumnName, True)
            End If
        Next vCol
    End Sub

#End Region

#Region " Remove Unneeded Data Columns "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to Remove Data columns that are not needed from Temp Tables that
    ''' are not being used to capture new data in.  
    ''' This currently applies to Report Data and in Dashboards.  
    ''' Data source columns of this data source that are not in the view and are not
    ''' columns that should never be removed are removed.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub RemoveColumnsNotNeeded(ByVal View As CCCDataViewDataSet)
        If (GetCanRemoveColumnsNotNeeded()) Then
            Dim ds As CCCDataSourceDataSet = DataSourceDefinition
            ' The keep list starts with the columns that must never be removed and then gains
            ' every view column found in the definition.
            Dim colAvailableList As List(Of CCC_DataSource_ColumnRow) = ds.Columns.GetColumnsShouldNeverRemove(ds.Columns.Select(), ds)
            Dim vCols() As CCC_DataView_ColumnRow = View.Columns.Select
            For Each vCol As CCC_DataView_ColumnRow In vCols
                Dim aCol As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(vCol.DataViewColumnName)
                If (aCol IsNot Nothing AndAlso Not colAvailableList.Contains(aCol)) Then colAvailableList.Add(aCol)
            Next vCol

            Dim lstColumnsList As List(Of CCCDataColumn) = Me.GetCCCColumns(False)
            ' The loop runs over a separate list, so removing from Me.Columns inside it is
            ' allowed.
            For Each col As CCCDataColumn In lstColumnsList
                Dim dscill As CCC_DataSource_ColumnRow = TryCast(col.DataSourceColumnInfo, CCC_DataSource_ColumnRow)
                If (dscill IsNot Nothing) Then
                    ' Only columns of this table's own data source are removed, matched by column
                    ' name. Columns from other sources and columns without definition info stay.
                    If (dscill.DataSourceID.GetValueOrDefault = ds.DataSourceRow.DataSourceID.GetValueOrDefault AndAlso colAvailableList.Where(Function(r) r.DataSourceColumnName = dscill.DataSourceColumnName).FirstOrDefault Is Nothing) Then
                        Me.Columns.Remove(col)
                    End If
                End If
            Next col
        End If
    End Sub

#End Region

#Region " Identity - PK Columns "

    Public Overridable Function FindIdentityPKColumn() As CCCDataColumn
        ' This uses the shadowing PrimaryKey, so an auto-increment key inferred from metadata also
        ' qualifies.
        If (Me.PrimaryKey.Length = 1 AndAlso Me.PrimaryKey(0).AutoIncrement) Then
            Return TryCast(Me.PrimaryKey(0), CCCDataColumn)
        Else
            Return Nothing
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Checks if there is only 1 primary key column in the table.
    ''' If so then returns it, otherwise returns nothing
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function FindSinglePKColumn() As CCCDataColumn
        If (Me.PrimaryKey.Length = 1) Then
            ' A key column that is not a CCCDataColumn gives Nothing, the same as having no single
            ' key.
            Return TryCast(Me.PrimaryKey(0), CCCDataColumn)
        Else
            Return Nothing
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Tries to create from the DataSource Definition if not set in code.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shadows Property [PrimaryKey]() As DataColumn()
        Get
            ' The metadata fallback is worked out on every get and never stored in
            ' MyBase.PrimaryKey, so ADO.NET features such as Rows.Find still see no key. Code that
            ' holds this table as a plain DataTable gets the base property without the fallback.
            ' Definition key columns missing from the table are skipped, so the result can be a
            ' partial key.
            Dim cols() As DataColumn = MyBase.PrimaryKey
            If (cols.Count = 0) Then
                Dim colList As New List(Of DataColumn)
                Dim dsd As CCCDataSourceDataSet = Me.DataSourceDefinition
                If (dsd IsNot Nothing) Then
                    For Each def As CCC_DataSource_ColumnRow In dsd.Columns.GetPrimaryKeyColumns
                        Dim c As CCCDataColumn = Me.FindColumn(def.DataSourceColumnName, False)
                        If (c IsNot Nothing) Then
                            colList.Add(c)
                        End If
                    Next def
                End If
                cols = colList.ToArray
            End If
            Return cols
        End Get
        Set(ByVal value As DataColumn())
            MyBase.PrimaryKey = value
        End Set
    End Property

#End Region

#Region "Synchronisation"

#Region " Find DateTime Columns "

    Public Overridable Function GetDateTimeColumnUseToSync() As CCCDataColumn
        Dim col As CCCDataColumn
        ' The modified date is preferred, and the created date is the fallback for tables with no
        ' modified column.
        col = TryCast(CCCDataSetLibrary.FindModifiedDateAuditColumn(Me), CCCDataColumn)
        If (col Is Nothing) Then
            col = TryCast(CCCDataSetLibrary.FindCreatedDateAuditColumn(Me), CCCDataColumn)
        End If
        Return col
    End Function

#End Region

#Region "Find Columns"

    Public Overridable Function FindDataSourceColumnForSync(ByVal ColumnName As String) As CCC_DataSource_ColumnRow
        'First see if we can get the column by the correct name
        Dim dsColInfo As CCC_DataSource_ColumnRow

        Dim ds As CCCDataSourceDataSet = Me.DataSourceDefinition
        If (ds IsNot Nothing) Then
            dsColInfo = TryCast(ds.FindByColumnName(ColumnName), CCC_DataSource_ColumnRow)
            If (dsColInfo Is Nothing) Then
                'Find the MetaColumn from the column mapping.
                Dim mtc As KeyValuePair(Of String, String) = ColumnMappingsForSync.Where(Function(m) String.Equals(m.Key, ColumnName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                If (Not mtc.Equals(New KeyValuePair(Of String, String)())) Then
                    dsColInfo = TryCast(ds.FindByColumnName(mtc.Value), CCC_DataSource_ColumnRow)
                End If
            End If
        Else
            dsColInfo = Nothing
        End If
        Return dsColInfo

    End Function

    Public Overridable Function ColumnMappingsForSync() As List(Of KeyValuePair(Of String, String))
        Dim mappings As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))
        Return mappings
    End Function

    Public Overridable Function FindCreatedByAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.CreatedByColumnNames), CCCDataColumn)
    End Function
    Public Overridable Function FindCreatedDateAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.CreatedDateColumnNames), CCCDataColumn)
    End Function
    Public Overridable Function FindCreatedContextAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.CreatedContextColumnNames), CCCDataColumn)
    End Function
    Public Overridable Function FindCreatedProductNameAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.CreatedProductNameColumnNames), CCCDataColumn)
    End Function
    Public Overridable Function FindModifiedByAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.ModifiedByColumnNames), CCCDataColumn)
    End Function
    Public Overridable Function FindModifiedDateAuditColumn() As CCCDataColumn
        Return TryCast(CCCDataSetLibrary.FindColumnFromNames(Me, True, CCCDataSetLibrary.ModifiedDateColumnNames), CCCDataColumn)
    End Function

#End Region

#Region " Audit Columns "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to set the Created, CreatedBy, CreatedContext, Modified, ModifiedBy, ModifiedContext etc.
    ''' Columns within the dataset being inserted
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property [ForSavingDataContext]() As String

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to set the Created By and Modified By Users name.  
    ''' This can be different than the user performing the save operation if they are 
    ''' saving data on behalf of the other user
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property [ForSavingDataUserName]() As String

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Is the ID of the AuditTrailAPILink entry in the database. 
    ''' If a record is saved in a mobile or to a record in the database that is later
    ''' offline and then synchronised, then we record where the changes came to this
    ''' record in the AuditTrailAPILink table, and we need to link it to the AuditTrail for the record.
    ''' This requires us to have to have this ID 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property AuditTrailAPILinkID() As Nullable(Of Guid)


#End Region

#End Region

#Region " Col Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a list of EvlaVan Columns
    ''' </summary>
    ''' <remarks>
    ''' Views of data can be made with with expression columns, these are not
    ''' EvlaVan Columns, this method allows the user to loop through columns
    ''' that are not expressions
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetCCCColumns(Optional ByVal EnsureColumnsAreAdded As Boolean = False) As List(Of CCCDataColumn)
        Return GetCCCColumns(Me, EnsureColumnsAreAdded)
    End Function

    Public Shared Function GetCCCColumns(ByVal table As DataTable, Optional ByVal EnsureColumnsAreAdded As Boolean = False) As List(Of CCCDataColumn)
        Dim lst As List(Of CCCDataColumn) = New List(Of CCCDataColumn)
        Dim cccTable As CCCDataTable = TryCast(table, CCCDataTable)
        ' Without a loaded definition EnsureColumnsAreAdded is ignored. This reads the field
        ' directly, so it never fetches a definition.
        If (cccTable Is Nothing OrElse cccTable.m_dstDataSourceDefinition Is Nothing) Then EnsureColumnsAreAdded = False
        If (cccTable IsNot Nothing) Then
            If (EnsureColumnsAreAdded = True) Then
                cccTable.EnsureCCCColumnsAreAdded()
            End If
        End If
        For Each col As Object In table.Columns
            Dim cccCol As CCCDataColumn = TryCast(col, CCCDataColumn)
            If (cccCol IsNot Nothing) Then lst.Add(cccCol)
        Next
        Return lst
    End Function

    Public Overridable Sub EnsureCCCColumnsAreAdded()
        If (m_dstDataSourceDefinition IsNot Nothing) Then
            ' This reads the field and not the DataSourceDefinition property, so a table without a
            ' loaded definition gets no columns and nothing is fetched.
            For Each DataSourceColumn As CCC_DataSource_ColumnRow In m_dstDataSourceDefinition.Columns.SelectOrdered.Where(Function(r) CCC_DataSource_ColumnDataTable.ShouldGenerateCode(r))
                Me.FindColumn(DataSourceColumn.DataSourceColumnName, True) 'This will automatically add the column
            Next DataSourceColumn
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a list of ADO.NET Columns
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function GetColumns(ByVal table As DataTable) As List(Of DataColumn)
        Dim lst As List(Of DataColumn) = New List(Of DataColumn)
        For Each col As DataColumn In table.Columns
            lst.Add(col)
        Next
        Return lst
    End Function

    Public Overridable Function GetCCCDataRows() As List(Of CCCDataRow)
        Dim lst As List(Of CCCDataRow) = New List(Of CCCDataRow)
        For Each r As Object In Me.Rows
            Dim cr As CCCDataRow = TryCast(r, CCCDataRow)
            If (cr IsNot Nothing) Then
                lst.Add(cr)
            End If
        Next r
        Return lst
    End Function

#End Region

#Region " Row Count For Changes "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a comma separated list of the audit column names of this table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetListOfAuditColumnNames() As String
        ' Names are read from the column definitions in a fixed order, from created-by first to
        ' modified date last. They are joined with commas and no spaces, for example
        ' "CreatedBy,Created,ModifiedDate". Columns without definition info are left out.
        Dim lstAudits As New System.Text.StringBuilder
        Dim CreatedByCol As CCCDataColumn = Me.FindCreatedByAuditColumn
        Dim CreatedDateCol As CCCDataColumn = Me.FindCreatedDateAuditColumn
        Dim CreatedContextCol As CCCDataColumn = Me.FindCreatedContextAuditColumn
        Dim CreatedProductNameCol As CCCDataColumn = Me.FindCreatedProductNameAuditColumn
        Dim ModifiedByCol As CCCDataColumn = Me.FindModifiedByAuditColumn
        Dim ModifiedDateCol As CCCDataColumn = Me.FindModifiedDateAuditColumn

        If (CreatedByCol IsNot Nothing AndAlso CreatedByCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(CreatedByCol.DataSourceColumnInfo.ColumnName)
        End If
        If (CreatedDateCol IsNot Nothing AndAlso CreatedDateCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(CreatedDateCol.DataSourceColumnInfo.ColumnName)
        End If
        If (CreatedContextCol IsNot Nothing AndAlso CreatedContextCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(CreatedContextCol.DataSourceColumnInfo.ColumnName)
        End If
        If (CreatedProductNameCol IsNot Nothing AndAlso CreatedProductNameCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(CreatedProductNameCol.DataSourceColumnInfo.ColumnName)
        End If
        If (ModifiedByCol IsNot Nothing AndAlso ModifiedByCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(ModifiedByCol.DataSourceColumnInfo.ColumnName)
        End If
        If (ModifiedDateCol IsNot Nothing AndAlso ModifiedDateCol.DataSourceColumnInfo IsNot Nothing) Then
            If (lstAudits.Length > 0) Then lstAudits.Append(",")
            lstAudits.Append(ModifiedDateCol.DataSourceColumnInfo.ColumnName)
        End If
        Return lstAudits.ToString
    End Function

    Public Overridable Sub AddSummaryForDataTableChanges(ByVal sb As System.Text.StringBuilder)
        CCCDataSetLibrary.AddSummaryForDataTableChanges(sb, Me)
    End Sub
    Public Overridable Function GetRowCountForDataTableChanges(ByVal recordStates As DataViewRowState) As Int32
        Return CCCDataSetLibrary.GetRowCountForDataTableChangesCore(Me, recordStates)
    End Function
    Public Overridable Function GetSummaryForDataTableChanges(ByVal AddedRows As Int32, ByVal ModifiedRows As Int32, ByVal DeletedRows As Int32) As String
        Return CCCDataSetLibrary.GetSummaryForDataTableChangesCore(Me, AddedRows, ModifiedRows, DeletedRows)
    End Function

#End Region

#Region " Audit - Datetime Stamping "

#Region " Should do Datetime Stamping and Change Audit Table "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Advance Property. This is so we can control when we say that we want to save an 
    ''' entry in the AuditTrail and capture previous and changes made to all rows in this
    ''' datatable
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property ShouldRecordAuditTrail() As Boolean
        Get
            Return True
        End Get
    End Property

    Private _IgnoreAuditTrail As Boolean
    Public Property IgnoreAuditTrail() As Boolean
        Get
            Return _IgnoreAuditTrail
        End Get
        Set(value As Boolean)
            _IgnoreAuditTrail = value
        End Set
    End Property

#End Region

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to control if we run triggering tasks with data changes
    ''' </summary>
    ''' <remarks>
    ''' Set this to true if you are updating data, and you do not want to trigger an
    ''' task specific to it.  In short if this is true no triggering tasks are run.
    ''' Advanced. Do not use this property unless you know what you are doing. 
    ''' This property is used internally and in the CCCAdmin in formation or Admin commands
    ''' with code that runs in the Administration areas,
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private _IgnoreTriggeringTasks As Boolean
    Public Property IgnoreTriggeringTasks() As Boolean
        Get
            Return _IgnoreTriggeringTasks
        End Get
        Set(value As Boolean)
            _IgnoreTriggeringTasks = value
        End Set
    End Property

#End Region

#Region " Data Conflict Checks"

    Public Overridable Function FindColumnForCheckingDataConflicts() As CCCDataColumn
        Return Me.FindModifiedDateAuditColumn       'Use the Modified Column
    End Function

    Private _IgnoreDataConflicts As Boolean
    Public Property IgnoreDataConflicts() As Boolean
        Get
            Return _IgnoreDataConflicts
        End Get
        Set(value As Boolean)
            _IgnoreDataConflicts = value
        End Set
    End Property


    ''' <summary>
    ''' ADVANCED property: Indicates whether to perform a check on whether the table should
    ''' check for a data conflict.
    ''' </summary>
    Public ReadOnly Property ShouldCheckForDataConflicts() As Boolean
        Get
            ' The feature switch and IgnoreDataConflicts are checked before any column lookup.
            If (Not CCCFeatures.ShouldCheckForDataConflicts) OrElse (Me.IgnoreDataConflicts) Then Return False
            Dim col As CCCDataColumn = Me.FindColumnForCheckingDataConflicts
            ' Without a loaded conflict column there is no value to compare, so no check is made.
            Return (col IsNot Nothing AndAlso col.IsColumnLoaded)       'Makes sure that we have a column and that we have data to check for a conflict
        End Get
    End Property

#End Region

#Region " Adding All Columns When Deserializing "

    Private _ShouldAddAllColumnsWhenDeserializing As Boolean = False
    Public Property ShouldAddAllColumnsWhenDeserializing() As Boolean
        Get
            Return _ShouldAddAllColumnsWhenDeserializing
        End Get
        Set(value As Boolean)
            _ShouldAddAllColumnsWhenDeserializing = value
        End Set
    End Property

#End Region

#Region " Update Columns and Datasource for Raw Data "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to set columns on the datatable so they can show raw data.  
    ''' </summary>
    ''' <remarks>
    ''' This has the effect of making required columns not required, and turns off
    ''' other options that control whether a column is saved to the database
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub UpdateColumnsAndDataSourceForRawData()
        'Turn of various options for columns to allow the data to be saved
        For Each col As DataColumn In Columns
            If (Not col.AllowDBNull) Then col.AllowDBNull = True
            If (col.AutoIncrement) Then col.AutoIncrement = False
            Dim CCCCol As CCCDataColumn = TryCast(col, CCCDataColumn)
            If (CCCCol IsNot Nothing) Then
                If (CCCCol.DBIsRequired.GetValueOrDefault) Then CCCCol.DBIsRequired = False
            End If
        Next
        ' After this, no table constraint rejects duplicate or unrelated raw values.
        Constraints.Clear()
    End Sub

#End Region

#Region " Command used to load Data "

    Private _DataCommandUsedToLoadData As CCCDataCommandParameters
    Public Property DataCommandUsedToLoadData() As CCCDataCommandParameters
        Get
            Return _DataCommandUsedToLoadData
        End Get
        Set(ByVal Value As CCCDataCommandParameters)
            _DataCommandUsedToLoadData = Value
        End Set
    End Property

#End Region

#Region " Validation "

#Region " DisableDataValidation "

    ''' -----------------------------------------------------------------------------
    ''' <Summary>
    ''' To Allow the disableing of Table Validation
    ''' </Summary>
    ''' -----------------------------------------------------------------------------
    Private m_blnDisableDataValidation As Boolean = False
    Public Property DisableDataValidation() As Boolean
        Get
            Return m_blnDisableDataValidation
        End Get
        Set(ByVal Value As Boolean)
            m_blnDisableDataValidation = Value
        End Set
    End Property

#End Region

#Region " Validate "

    Public Function Validate() As CCCBrokenRulesList
        Return Validate(False)
    End Function

    Public Overridable Function Validate(ByVal ValidateUnchangedRowsAlso As Boolean) As CCCBrokenRulesList
        Dim sw As Stopwatch = Stopwatch.StartNew  'Used for Timing Data
        Me.ClearValidationErrors()
        Dim lst As CCCBrokenRulesList = Nothing
        If (Not Me.m_blnDisableDataValidation) Then
            Dim selRows() As DataRow = Me.Select()
            Dim row As CCCDataRow
            For i As Integer = 0 To selRows.Length - 1
                row = DirectCast(selRows(i), CCCDataRow)
                ' AndAlso binds tighter than OrElse. Added and Modified rows are always validated,
                ' Unchanged rows only when ValidateUnchangedRowsAlso is True, and Deleted rows
                ' never.
                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified OrElse _
                     row.RowState = DataRowState.Unchanged AndAlso ValidateUnchangedRowsAlso Then
                    ValidateAllColumnsForRow(row)
                    Using (New CCCUserPropsHolder(Me.UserProps))
                        Me.CustomValidateRow(row)
                    End Using
                End If
            Next
            'Check to see if I Have Errors
            m_lstRules = Nothing
            lst = Me.BrokenRules

            'If the Table Contains some Rows
            If Me.Select().Length > 0 Then
                'Get All the Table Rules
                lst.AppendRules(Me.PerformTableDataDrivenValidation)
            End If
            CCCTrace.TraceMessage("Completed DataTable.Validate for table '{0}'", sw, Me.TableName)
        Else
            CCCTrace.TraceMessage("Completed DataTable.Validate :: Validation disabled for table '{0}'", sw, Me.TableName)
        End If
        ' Nothing is returned when validation is disabled, not an empty list, so callers must
        ' check for Nothing.
        Return lst
    End Function

#End Region

    Public Overrides Function GetColumnsNeededForValidation() As ICCCAvailableColumn()
        Return CCCDataTableValidation.GetNonDBColumnsUsedInValidationRules(Me)
    End Function

    Friend Overrides Sub PerformRowDataDrivenValidation(ByVal Row As CCCDataRow)
        Using (New CCCUserPropsHolder(UserProps))
            CCCDataTableValidation.PerformDataDrivenValidation(Me, Row)
        End Using
    End Sub

    Public Overridable Function PerformTableDataDrivenValidation() As CCCBrokenRulesList
        Dim lst As CCCBrokenRulesList
        Using (New CCCUserPropsHolder(UserProps))
            lst = CCCDataTableValidation.PerformDataDrivenValidation(Me, Nothing)
        End Using
        Return lst
    End Function

#Region " Broken Rules "

    Public ReadOnly Property BrokenRules() As CCCBrokenRulesList
        Get
            ' The list is built once and cached until ClearValidationErrors resets it, and every
            ' row change, deletion or clear outside loading calls that. Deleted rows add no rules.
            If (m_lstRules Is Nothing) Then
                Dim lst As New CCCBrokenRulesList(Me.UserProps)
                'Get all the Rules for this Rows (Not Deleted Rows)
                Dim row As CCCDataRow
                ' The cast to CCCDataRow holds because NewRowFromBuilder creates every row of this
                ' table as a CCCDataRow.
                For Each row In Me.Rows
                    If (row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified OrElse row.RowState = DataRowState.Unchanged) Then
                        lst.AppendRules(row.BrokenRules)
                    End If
                Next
                m_lstRules = lst
            End If
            Return m_lstRules
        End Get
    End Property

    Public ReadOnly Property HasValidationBeenDone() As Boolean
        Get
            ' Any cached list counts, including the empty list that SetValidationAsDone stores.
            Return (m_lstRules IsNot Nothing)
        End Get
    End Property

    Public Sub SetValidationAsDone()
        If (m_lstRules Is Nothing) Then m_lstRules = New CCCBrokenRulesList(Me.UserProps)
    End Sub

    'broken rules 
    Protected m_lstRules As CCCBrokenRulesList

    Public Sub ClearValidationErrors(ByVal ForceClearErrorsForEachRow As Boolean)
        ' Rows are only walked when a cached list exists or clearing is forced. The cached list
        ' itself is always dropped.
        If (m_lstRules IsNot Nothing OrElse ForceClearErrorsForEachRow) Then
            For Each row As CCCDataRow In Me.Rows
                row.BrokenRules = Nothing
                row.ClearErrors()
            Next
        End If
        m_lstRules = Nothing
    End Sub

    Public Sub ClearValidationErrors()
        ClearValidationErrors(False)
    End Sub

#End Region

#End Region


#End Region

#Region "Data Source Properties Definitions"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This value is copied from the DataSource from when the Definition is made. 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private m_blnIsTempTable As Boolean?
    Public Overridable ReadOnly Property IsTempTable() As Boolean
        Get
            ' The value is cached after the first read that finds a definition. Without a
            ' definition it returns False and tries again on the next read.
            If Not m_blnIsTempTable.HasValue AndAlso Not Me.DataSourceDefinition Is Nothing Then
                m_blnIsTempTable = Me.DataSourceDefinition.DataSourceRow.IsTempTable.GetValueOrDefault
            End If
            Return m_blnIsTempTable.GetValueOrDefault
        End Get
    End Property

#End Region

#Region " Data Source "

#Region "Get and set DataSourceID for the Table"

    Protected Sub SetDataSourceID(ByVal NewDataSourceID As Guid)
        ' Changing the ID drops the cached definition and rules, so both are fetched again for the
        ' new source.
        m_uidDataSourceID = NewDataSourceID
        m_dstDataSourceDefinition = Nothing
        m_dstValidationRules = Nothing
    End Sub

#End Region

    Public ReadOnly Property DataSourceDefinitionRow() As CCC_DataSourceRow
        Get
            If (Me.DataSourceDefinition IsNot Nothing) Then
                Return Me.DataSourceDefinition.DataSourceRow
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ColumnInfoList() As ICCCAvailableColumnList
        Get
            Return FindDataSourceDefinition()
        End Get
    End Property

    Public Overridable ReadOnly Property DataSourceName() As String
        Get
            Dim row As CCC_DataSourceRow = FindDataSourceDefinitionRow()
            If (row IsNot Nothing) Then Return row.DataSourceName
            Return Nothing
        End Get
    End Property


    Private _IncludeDataSourceOptions As Boolean?
    Public Property [IncludeDataSourceOptions]() As Boolean?
        Get
            Return _IncludeDataSourceOptions
        End Get
        Set(value As Boolean?)
            _IncludeDataSourceOptions = value
        End Set
    End Property
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Stores the column definitions for the table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property DataSourceDefinition() As CCCDataSourceDataSet
        Get
            If m_dstDataSourceDefinition Is Nothing Then
                ' The definition is fetched on first use and cached. IncludeDataSourceOptions is
                ' only read on that fetch, so changing it later has no effect until the definition
                ' is reset.
                m_dstDataSourceDefinition = CCCMetaData.GetDataSource(Me.DataSourceID, Me.UserProps, Me.IncludeDataSourceOptions)
            End If
            Return m_dstDataSourceDefinition
        End Get
    End Property
    Friend Overloads Sub SetDataSourceDefinition(ByVal DataSourceDefinition As CCCDataSourceDataSet)
        m_dstDataSourceDefinition = DataSourceDefinition
        m_dstValidationRules = Nothing
    End Sub

    Public Overridable Function FindDataSourceDefinition() As CCCDataSourceDataSet
        If m_dstDataSourceDefinition Is Nothing Then m_dstDataSourceDefinition = CCCMetaData.FindDataSource(Me.DataSourceID, Me.UserProps, Me.IncludeDataSourceOptions)
        Return m_dstDataSourceDefinition
    End Function

    Public Function FindDataSourceDefinitionRow() As CCC_DataSourceRow
        Dim ds As CCCDataSourceDataSet = FindDataSourceDefinition()
        If (ds IsNot Nothing) Then Return ds.DataSourceRow
        Return Nothing
    End Function

    Private m_dstValidationRules As CCCDataValidationRuleDataSet
    Public Overridable Property ValidationRules() As CCCDataValidationRuleDataSet
        Get
            If (m_dstValidationRules Is Nothing) Then
                ' Rules are fetched on first use and cached until SetDataSourceID,
                ' SetDataSourceDefinition or InferMissingMetaData drops them.
                m_dstValidationRules = CCCMetaData.GetDataValidationRules(Me.DataSourceID, Me.UserProps)
            End If
            Return m_dstValidationRules
        End Get
        Set(ByVal Value As CCCDataValidationRuleDataSet)
            m_dstValidationRules = Value
        End Set
    End Property

#Region " Add Columns from Data View "

    Public Overridable Sub AddDataColumnsFromView( _
      ByVal DataView As CCCDataViewDataSet, _
      ByVal UseADOExpressionColumns As Boolean)

        For Each myRow As CCC_DataView_ColumnRow In DataView.Columns
            ' Existing columns are kept as they are. Only view columns that are missing and have a
            ' definition are created.
            Dim col As DataColumn = CCCDataSetLibrary.FindColumn(Me, myRow.DataViewColumnName, False)
            If (col Is Nothing) Then
                Dim Def As CCC_DataSource_ColumnRow = CCCDataSourceDataSet.FindDataSourceColumn(myRow.AvailableColumn)
                If (Def IsNot Nothing) Then
                    Dim dataCol As CCCDataColumn = CCCDataTableFactory.CreateDataColumn(Def, UseADOExpressionColumns, myRow.DataViewColumnName)

                    'If our column is a linked column from another datasource we need to allow it to be null so it doesn't break the tables loading views
                    If (CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(myRow)) Then
                        dataCol.AllowDBNull = True
                    End If
                    Me.Columns.Add(dataCol)
                End If
            End If
        Next myRow

        'Columns that are added for storing manipulated data
        If (DataView.DoesFilterContainSearch) Then
            Dim strSearchColumnName As String = Me.SearchScoreColumnName
            If (Me.Columns.Contains(strSearchColumnName) = False) Then
                ' The search score column is created as Int32 here, while UpdateSearchScore
                ' creates it as Decimal. Whichever runs first decides the type.
                Dim srchCol As New CCCDataColumn(strSearchColumnName, GetType(Int32), "", MappingType.Element, Guid.NewGuid)
                Me.Columns.Add(srchCol)
            End If
        End If

    End Sub


    Public Sub AddDataColumnsFromDataSourceDefinition( _
      ByVal UseADOExpressionColumns As Boolean)

        ' Unlike AddDataColumnsFromView, this reads DataSourceDefinition, which fetches the
        ' definition when it is not loaded yet.
        For Each myRow As CCC_DataSource_ColumnRow In Me.DataSourceDefinition.Columns.SelectOrdered
            Dim col As DataColumn = CCCDataSetLibrary.FindColumn(Me, myRow.DataSourceColumnName, False)
            If (col Is Nothing) Then
                Dim dataCol As CCCDataColumn = CCCDataTableFactory.CreateDataColumn(myRow, UseADOExpressionColumns)
                Me.Columns.Add(dataCol)
            End If
        Next myRow

    End Sub

    Public Sub RemoveDataColumnsFromLinkedDataSourceDefinitions()
        Dim cols As List(Of CCCDataColumn) = Me.GetCCCColumns(False)
        Dim lstLinkedColumns As IEnumerable(Of CCCDataColumn) = cols.Where(Function(col) col.ColumnName.StartsWith(CCCbaseAvailableColumnsDataSet.LinkDataSourceColumnPrefix, StringComparison.OrdinalIgnoreCase))
        ' The Where is evaluated lazily over the cols list, not over Me.Columns, so removing
        ' columns during the loop is allowed.
        For Each linkedCol As CCCDataColumn In lstLinkedColumns
            Me.Columns.Remove(linkedCol)
        Next linkedCol
    End Sub

#End Region

#Region " Infer Missing Metadata "

    Public Sub InferMissingMetaData()
        InferMissingMetaData(False)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to Find all Un-Mapped columns and automatically create DataSource Column
    ''' Records in Memory so they can be saved back to the database. This is 
    ''' a performance Hit when loading large tables however needed to update a schema
    ''' The first time a dynamic Table is used for example in the API User interface
    ''' </summary>
    ''' <param name="AllowSavingOfAddedFields"></param>
    ''' <remarks>
    ''' This should not be done when Not Needed.
    ''' AllowSavingOfAddedFields is advance, and is only used when you want to 
    ''' be able to save data to you Dynamic Datatable.
    ''' e.g. In the CCCTimeRecording module when ad-hoc records are created.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub InferMissingMetaData(ByVal AllowSavingOfAddedFields As Boolean)
        ' There are three cases. With no data source ID and no definition, a fresh definition is
        ' built. Otherwise the definition is fetched or reused, and it is copied first whenever it
        ' may not be edited.
        If (Me.DataSourceID.Equals(Guid.Empty) AndAlso Me.m_dstDataSourceDefinition Is Nothing) Then
            Dim set1 As CCCDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)(Me)
            'Clear any Validation Rules that were already set to this table
            Me.m_dstValidationRules = Nothing
            InferMissingMetaData(Me, set1, AllowSavingOfAddedFields)
            'Set the Missing Columns into the Definition Properly
            Me.m_dstDataSourceDefinition = set1
        Else
            Dim set1 As CCCDataSourceDataSet = Nothing
            If (Me.m_dstDataSourceDefinition Is Nothing) Then
                '------------------------------------------------------------------------------
                ' First retrieve the DataSource Definition
                '------------------------------------------------------------------------------
                set1 = Me.FindDataSourceDefinition
                ' The fetched definition is not kept. Only the edited copy below becomes this
                ' table's definition.
                Me.m_dstDataSourceDefinition = Nothing
                If (set1 IsNot Nothing) Then
                    ' The fetched definition may be shared from a cache, so it is copied and its
                    ' tables made editable before columns are added to it.
                    set1 = set1.Copy   'Create a Copy Of the DataSource Definition
                    ' NOTE: The Definition could have been cached
                    '       Mark the Tables within the definition we can change again
                    For Each tbl As DataTable In set1.Tables
                        CCCDataSetLibrary.MakeDataTableEditable(tbl)
                    Next tbl
                Else
                    'Create a New DataSource DataSet if it is not found, for this table's own data source.
                    set1 = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)(Me)
                    set1.DataSource.AddCCC_DataSourceRow(Me.DataSourceID, Me.TableName, Me.TableName)
                    set1.DataSource.AcceptChanges()
                End If

            ElseIf (CCCDataSetLibrary.IsDataSetEditable(Me.m_dstDataSourceDefinition) = False) Then
                'if set1 is not editable then make a copy of it.
                set1 = Me.m_dstDataSourceDefinition.Copy
                For Each tbl As DataTable In set1.Tables
                    CCCDataSetLibrary.MakeDataTableEditable(tbl)
                Next
                'As we have changed m_dstDataSourceDefinition, make sure the column info is set to nothing so we find them again
                For Each col As Object In Me.Columns
                    Dim c As CCCDataColumn = TryCast(col, CCCDataColumn)
                    If (c IsNot Nothing) Then
                        ' Columns still hold column info from the old definition, and clearing it
                        ' makes them resolve against the copy.
                        c.m_DataSourceColumnInfo = Nothing
                    End If
                Next
            Else
                set1 = Me.m_dstDataSourceDefinition
            End If
            '------------------------------------------------------------------------------
            ' Second find all columns that are not set on the Definition
            '------------------------------------------------------------------------------
            InferMissingMetaData(Me, set1, AllowSavingOfAddedFields)
            Me.m_dstDataSourceDefinition = set1
        End If
        ' This relies on the definition now having a DataSource row with an ID. The shared
        ' overload adds a row when there is none.
        m_uidDataSourceID = Me.DataSourceDefinitionRow.DataSourceID.Value
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Infers Missing Metadata and sets data source definition if dest set is not null.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Sub InferMissingMetaData(ByVal Table As DataTable, ByVal DataSourceDefinition As CCCDataSourceDataSet)
        InferMissingMetaData(Table, DataSourceDefinition, False)
    End Sub


    Public Shared Sub InferMissingMetaData(ByVal Table As DataTable, ByVal DataSourceDefinition As CCCDataSourceDataSet, ByVal AllowSavingOfAddedFields As Boolean)
        ' A definition with no DataSource row gets one named after the table, accepted at once so
        ' it is not left as an added row.
        If DataSourceDefinition.DataSource.Count = 0 Then
            DataSourceDefinition.DataSource.Add_CCC_DataSourceRow(Table.TableName)
            DataSourceDefinition.DataSource.AcceptChanges()
        End If

        '------------------------------------------------------------------------------
        ' Find All columns not recorded in the DataSource Definition
        '------------------------------------------------------------------------------
        For Each TableColumn As DataColumn In Table.Columns
            Dim DataSourceColumn As CCC_DataSource_ColumnRow
            DataSourceColumn = DataSourceDefinition.Columns.FindByDataSourceColumnName(TableColumn.ColumnName)
            If DataSourceColumn Is Nothing Then
                DataSourceColumn = DataSourceDefinition.Columns.NewRow
                With DataSourceColumn
                    ' Inferred columns are typed DBColumn only when saving added fields is
                    ' allowed, and are typed None otherwise.
                    If AllowSavingOfAddedFields = True Then
                        .ColumnType = ColumnType.DBColumn
                    Else
                        .ColumnType = ColumnType.Unspecified
                    End If
                    .DataSourceID = DataSourceDefinition.DataSourceRow.DataSourceID
                    .DataSourceColumnID = Guid.NewGuid
                    .DataSourceColumnName = TableColumn.ColumnName
                    If Len(TableColumn.Caption) > 0 Then
                        .Caption = TableColumn.Caption
                    Else
                        .Caption = TableColumn.ColumnName   'Added December 2008 to set caption of column
                    End If
                    .CodeDataType = TableColumn.DataType.ToString
                    .IsVisible = True
                    .DescriptiveText = "NOTE: Temp Added Meta Data Column"
                End With
                DataSourceDefinition.Columns.Add_CCC_DataSource_ColumnRow(DataSourceColumn)
                ' Each inferred column row is accepted at once, so it is Unchanged rather than
                ' Added.
                DataSourceColumn.AcceptChanges()
            End If
        Next
        Dim cccTable As CCCDataTable = TryCast(Table, CCCDataTable)
        If (cccTable IsNot Nothing) Then
            ' Any table that goes through inference is marked as a custom data source, even one
            ' that started with a stored definition.
            cccTable.m_IsACustomDataSource = True
        End If
    End Sub

#End Region

#Region " IsACustomDataSource "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Advance Property => Indicates that this table does not have a DataSourceDefinition.
    ''' i.e we don't save Data sourceID information in its definition
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private m_IsACustomDataSource As Boolean
    Public Property IsACustomDataSource() As Boolean
        Get
            Return m_IsACustomDataSource
        End Get
        Set(ByVal Value As Boolean)
            m_IsACustomDataSource = Value
        End Set
    End Property

#End Region

#Region " Save Data "

    Public Property PreventSavingOfData As Boolean = False

    Public Overridable ReadOnly Property AllowSaveData() As Boolean
        Get
            ' All of these must hold: saving is not prevented, the definition has a single primary
            ' key column name, and it is marked IsFixed. Anything else, including a missing
            ' IsFixed value, returns False.
            If (Not Me.PreventSavingOfData AndAlso Me.DataSourceDefinition IsNot Nothing AndAlso Len(Me.DataSourceDefinition.Columns.FindSinglePrimaryKeyColumnName) > 0 AndAlso Me.DataSourceDefinitionRow IsNot Nothing) Then
                If (Me.DataSourceDefinitionRow.IsFixed.GetValueOrDefault) Then
                    ' A fixed definition can still refuse saving when its object type is not
                    ' Standard.
                    Return Me.DataSourceDefinition.DataSourceObjectType = DataSourceObjectType.Standard
                End If
            End If
            Return False
        End Get
    End Property

#End Region

#Region " Add Columns later "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Add the DataSourceID directly as an Attribute
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return m_uidDataSourceID
        End Get
    End Property
    Private m_uidDataSourceID As Guid
    Friend m_dstDataSourceDefinition As CCCDataSourceDataSet
    Private m_dstEditableDataSourceDefinition As CCCDataSourceDataSet

#Region " Find Column Info "

    Public Function FindColumnInfo(ByVal DataSourceColumnID As Guid, ByVal ColumnName As String) As ICCCAvailableColumn
        Dim collDefinitionInfo As ICCCAvailableColumnList = Me.ColumnInfoList()
        If (collDefinitionInfo IsNot Nothing) Then
            ' The column ID is tried first, and the name is only a fallback.
            Dim ColInfo As ICCCAvailableColumn = collDefinitionInfo.FindByDataSourceColumnID(DataSourceColumnID)
            If (ColInfo Is Nothing) Then
                ColInfo = collDefinitionInfo.FindByColumnName(ColumnName)
            End If
            Return ColInfo
        Else
            Return Nothing
        End If
    End Function

#End Region

#End Region

#End Region

#Region " Column Loaded Data "

#Region " Column Data Loaded  "

    ''' ----------------------------------------------------------------------------- 
    ''' <summary> 
    ''' If a Column is of type DBColumn or none is stored in the database, then this Property dictates if they are Loaded by the SELECT query being used. 
    ''' If they are not loaded then these Columns are excluded from the SELECT &amp; are NOT LOADED and this CCC Column's Property IsColumnLoaded is set to false.
    ''' By Default this is on them All Data Columns are Loaded
    ''' The IsColumnLoaded property can be set to make sure these columns are loaded.                                                           
    ''' So to Summarise Linked Columns have a database cost and Property Data Columns not have a database cost attached to loading them and therefore 
    ''' are always selected.  It is only Linked Columns have a performance cost attached to them.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub MarkAllColumnsAsLoaded()
        For Each camsCol As CCCDataColumn In Me.GetCCCColumns(False)
            If (camsCol IsNot Nothing) Then
                camsCol.IsColumnLoaded = True
            End If
        Next camsCol
    End Sub

    Public Sub MarkAllColumnsAsNotLoaded()
        For Each camsCol As CCCDataColumn In Me.GetCCCColumns(False)
            If (camsCol IsNot Nothing) Then
                camsCol.IsColumnLoaded = False
            End If
        Next camsCol
    End Sub

    Public Sub MarkColumnsAsLoaded(ByVal ParamArray LoadedColumns() As DataColumn)
        MarkColumnsAsLoaded_internal(LoadedColumns)
    End Sub
    Public Sub MarkColumnsAsLoaded(ByVal LoadedColumns As IEnumerable(Of DataColumn))
        MarkColumnsAsLoaded_internal(LoadedColumns)
    End Sub

    Public Sub MarkColumnsAsLoaded(ByVal v As CCCDataViewDataSet)
        Dim lstLoadedColumns As New List(Of DataColumn)

        For Each r As CCC_DataView_ColumnRow In v.Columns
            ' DataColumnCollection returns Nothing for an unknown name, and such entries are
            ' dropped by the TryCast in MarkColumnsAsLoaded_internal.
            lstLoadedColumns.Add(Me.Columns.Item(r.DataViewColumnName))
        Next
        MarkColumnsAsLoaded_internal(lstLoadedColumns.ToArray)

        ' The search score column is marked after the reset, because the reset would otherwise
        ' clear it again.
        If (v.DoesFilterContainSearch AndAlso Me.Columns.Contains(Me.SearchScoreColumnName)) Then
            Dim col As CCCDataColumn = TryCast(Me.Columns.Item(Me.SearchScoreColumnName), CCCDataColumn)
            If (col IsNot Nothing) Then col.IsColumnLoaded = True
        End If
    End Sub

    Private Sub MarkColumnsAsLoaded_internal(ByVal LoadedColumns As IEnumerable(Of DataColumn))
        ' This replaces rather than adds. Every column is reset first, so only the columns passed
        ' in end up marked loaded.
        MarkAllColumnsAsNotLoaded()
        For Each loadedCol As DataColumn In LoadedColumns
            Dim col As CCCDataColumn = TryCast(loadedCol, CCCDataColumn)
            If (col IsNot Nothing) Then col.IsColumnLoaded = True
        Next
    End Sub

    Public Function HaveAllDBColumnsBeenLoaded() As Boolean
        Dim notAllColumnLoaded As Boolean = False
        Dim AtLeastOneColumnHasBeenLoad As Boolean = False

        'Count the DB Columns in the definition and the DB Columns in this table
        Dim intCountColumns As Int32 = Me.DataSourceDefinition.Columns.Select().Where(Function(r) r.ColumnType.GetValueOrDefault = ColumnType.DBColumn).Count
        Dim intCountColumnsWithDataSource As Int32 = 0

        For Each col As CCCDataColumn In Me.GetCCCColumns(False)
            If (col IsNot Nothing AndAlso col.DataSourceColumnInfo IsNot Nothing) Then
                If (col.DataSourceColumnInfo.ColumnType.GetValueOrDefault = ColumnType.DBColumn) Then
                    intCountColumnsWithDataSource += 1
                End If
                If (col.IsColumnLoaded = False) Then
                    If (col.DataSourceColumnInfo.ColumnType.GetValueOrDefault = ColumnType.DBColumn) Then
                        notAllColumnLoaded = True
                    End If
                Else
                    AtLeastOneColumnHasBeenLoad = True
                End If
            End If
        Next

        ' The result is True only when the table holds as many definition-linked DB columns as the
        ' definition has DB columns. In addition, either every one of them must be loaded or no
        ' column with definition info is marked loaded at all. Example: a definition with 3 DB
        ' columns and a table holding all 3 gives True when none are marked loaded and False when
        ' 2 of 3 are loaded. A table holding only 2 of the 3 gives False.
        If (intCountColumns <> intCountColumnsWithDataSource) Then
            Return False
        Else
            Return ((Not notAllColumnLoaded) OrElse Not AtLeastOneColumnHasBeenLoad)
        End If
    End Function


    Public Function HaveAnyDBColumnsBeenIgnored() As Boolean
        'Does this column only exist in the local database that we do not want to save the data in

        For Each dCol As DataColumn In Me.Columns
            Dim col As CCCDataColumn = TryCast(dCol, CCCDataColumn)
            If (col IsNot Nothing AndAlso col.ForceColumnNotToBeSaved AndAlso col.DataSourceColumnInfo IsNot Nothing) Then
                If (col.DataSourceColumnInfo.ColumnType.GetValueOrDefault = ColumnType.DBColumn) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function


    Public Sub CopyIsColumnLoadedInformation(ByVal TableToCopyFrom As CCCDataTable)
        For Each dCol As DataColumn In TableToCopyFrom.Columns
            Dim copyColumn As CCCDataColumn = TryCast(dCol, CCCDataColumn)
            If (copyColumn IsNot Nothing) Then
                Dim col As CCCDataColumn = CCCDataSetLibrary.EnsureColumnIsFromTable(Me, copyColumn)
                If (col IsNot Nothing) Then
                    ' Flags are OR-merged, so a column loaded in either table stays loaded and
                    ' merging never clears a flag.
                    col.IsColumnLoadedIgnore = col.IsColumnLoadedIgnore OrElse copyColumn.IsColumnLoadedIgnore
                    col.IsColumnLoaded = col.IsColumnLoaded OrElse copyColumn.IsColumnLoaded
                End If
            End If
        Next
    End Sub

#End Region

#Region " have some columns been marked as loaded  "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the columns in the data source have been marked as loaded in the datatable
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property HaveSomeColumnsBeenMarkedAsLoaded() As Boolean
        Get
            ' flg stays True until a loaded non-expression column is found, and the property
            ' returns its inverse. An exception during the scan also sets flg to False, so the
            ' property then returns True.
            Dim flg As Boolean = True
            Try
                For Each dCol As DataColumn In Me.Columns
                    Dim col As CCCDataColumn = TryCast(dCol, CCCDataColumn)
                    If (col IsNot Nothing AndAlso col.IsColumnLoaded AndAlso Len(col.Expression) = 0) Then
                        flg = False
                        Exit For
                    End If
                Next

            Catch ex As Exception
                flg = False
            End Try
            Return Not flg
        End Get
    End Property

#End Region

#End Region

#Region " Drop Down SetIDValuesFromLinkedColumns"

#Region " Set ID Values "

    Private Sub AddIdValueToCache(ByVal ID As String, ByVal Value As [Object], ByVal DataColumnName As String, ByVal DataSourceName As String)
        Dim cachedItm As New CCCCacheItem(ID, Value.ToString, DataSourceName, String.Format("{0}:{1}:{2}", DataSourceName, DataColumnName, Value))
        Me.cacheForIdValues.StoreItem(cachedItm.DatabaseKey, cachedItm.CommandText, cachedItm)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Searches for a Value in a List that is contained in a table
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks>
    ''' First check the cache in memory if it is not in the cache hit the Database
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function SearchInListAddIfNotExist _
      (ByVal Value As [Object], ByVal LinkLinkedTable As String, ByVal LinkColumnToUseFromLinkedTable As String, ByVal LinkKeyColumnInLinkedTable As String, ByVal LookupDataSourceName As String, ByVal CurrentRow As DataRow) As Object
        ' 1. Retrieve the Key in the linked Table List for this Value item
        ' 2. If not found check to see if the Name is in the list
        ' 3. Return the found Key
        ' Check to see if this there is already a record in the look ups database  

        Dim cachedItm As CCCCacheItem = Me.cacheForIdValues.FindItem(Value.ToString, String.Format("{0}:{1}:{2}", LinkLinkedTable, LinkKeyColumnInLinkedTable, Value))
        If (cachedItm IsNot Nothing) Then
            Return cachedItm.Data
        Else
            Dim ds_ As CCCDataSourceDataSet

            If (CCCBlankLibrary.IsBlank(LookupDataSourceName)) Then
                ' Without a lookup database name, the linked data source is found with this
                ' table's UserProps. With one, it is found by that name and without user props.
                ds_ = CCCMetaData.FindDataSource(LinkLinkedTable, Nothing, Me.UserProps, Nothing)
            Else
                ds_ = CCCMetaData.FindDataSource(LinkLinkedTable, LookupDataSourceName, Nothing, Nothing)
            End If

            If (ds_ IsNot Nothing) Then
                Dim tbl As CCCDataTable = CCCDataTableFactory.CreateDataTable(ds_)
                tbl.UserProps = Me.UserProps

                Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tbl)
                Dim strTypeName As String = ds_.FindByColumnName(LinkColumnToUseFromLinkedTable).CodeDataType
                Dim dictionaryList As New Dictionary(Of String, String)
                ' Description-column lookups filter on the unique column values of the current
                ' row. Any other column filters on the value itself, typed from the column's
                ' CodeDataType.
                If (ds_.FindByColumnName(LinkColumnToUseFromLinkedTable).IsDescriptionColumn.GetValueOrDefault) Then

                    dictionaryList = FindUniqueColumns(CurrentRow, tbl)
                    If (Not dictionaryList Is Nothing) AndAlso (dictionaryList.Count > 0) Then
                        For Each kvp As KeyValuePair(Of String, String) In dictionaryList
                            ' NOTE: This filter will not work if the value is a date 
                            view.Filters.AddRow(LogicAndOr.[And], kvp.Key, FilterOperator.OperatorEquals, kvp.Value, False)
                        Next
                    End If

                Else
                    view.Filters.SetColumnFilter(LinkColumnToUseFromLinkedTable, System.Type.GetType(strTypeName, False), Value, FilterOperator.OperatorEquals)
                End If
                ' With no filter nothing is loaded and DBNull is returned, so the whole linked
                ' table is never loaded.
                If (view.Filters.Count > 0) Then
                    view.Columns.EnsureColumnIsSelected(True, False, LinkKeyColumnInLinkedTable)
                    tbl.TableAdapter.Load(tbl, view)
                    ' Only the first loaded row's key is used and cached. A DBNull result is not
                    ' cached, so a miss is looked up again on the next call.
                    If Not tbl Is Nothing AndAlso tbl.Rows.Count > 0 Then
                        'Add to the Cache the [LinkKeyColumnInLinkedTable]
                        AddIdValueToCache(Convert.ToString(tbl.Rows(0)(LinkKeyColumnInLinkedTable)), Value, LinkKeyColumnInLinkedTable, LinkLinkedTable)
                        Return tbl.Rows(0)(LinkKeyColumnInLinkedTable)
                    Else
                        Return DBNull.Value
                    End If
                Else
                    Return DBNull.Value
                End If
            End If
        End If
        Return DBNull.Value

    End Function

    ''' <summary>
    ''' The cache belongs to this table instance, so keys found for one table are not shared with
    ''' other tables and live as long as the table.
    ''' </summary>
    Private cacheForIdValues As New CCCDataCacheInMemoryStorage

    Public Overridable Sub SetIDValuesFromLinkedColumns()
        Dim lstLinkedDataSourceCols As List(Of CCC_DataSource_ColumnRow) = Me.DataSourceDefinition.Columns.GetColumnsByColumnType(ColumnType.LinkedColumn, False).ToList
        For Each LinkedDataSourceCCol As CCC_DataSource_ColumnRow In lstLinkedDataSourceCols
            ' The key column is found by exact name match with Object.Equals.
            Dim sourceCCCInfo As CCC_DataSource_ColumnRow = Me.DataSourceDefinition.Columns.Where(Function(r) Object.Equals(r.DataSourceColumnName, LinkedDataSourceCCol.LinkKeyColumnFromThisDataSource)).FirstOrDefault
            'Check that we Have a Link Key column from this source
            'that we want to set the value of
            If (sourceCCCInfo IsNot Nothing AndAlso Me.IsColumnAvailableInCurrentDataSource(LinkedDataSourceCCol) AndAlso Me.IsColumnAvailableInCurrentDataSource(sourceCCCInfo)) Then
                For Each Row As CCCDataRow In Me.Rows
                    'Get the DataColumn being set
                    Dim setDestColumn As CCCDataColumn = Me.FindColumn(LinkedDataSourceCCol.LinkKeyColumnFromThisDataSource, True)
                    'Get the Column to set the key values from
                    Dim linkedColumn As CCCDataColumn = Me.FindColumn(LinkedDataSourceCCol.DataSourceColumnName, True)
                    'Set the KeyValueColumnInLInkedTable
                    Dim linkedKeyColumn As CCCDataColumn = Me.FindColumn(LinkedDataSourceCCol.LinkKeyColumnInLinkedTable, True)

                    ' A key is only looked up when the row's key column is blank and the linked
                    ' display column has a value, so rows that already have a key keep it.
                    If (CCCBlankLibrary.IsBlank(Row(setDestColumn)) AndAlso Not CCCBlankLibrary.IsBlank(Row.Item(linkedColumn))) Then
                        ' Look up the key value in the linked table using the value of the linked column
                        Row.Item(setDestColumn) = SearchInListAddIfNotExist(CCCDataTypeConverter.Convert(Of String)(Row.Item(linkedColumn)), LinkedDataSourceCCol.LinkLinkedTable, LinkedDataSourceCCol.LinkColumnToUseFromLinkedTable, LinkedDataSourceCCol.LinkKeyColumnInLinkedTable, LinkedDataSourceCCol.LookupDatabaseLogicalName, Row)

                    ElseIf (CCCBlankLibrary.IsBlank(Row(setDestColumn)) AndAlso CCCBlankLibrary.IsBlank(Row.Item(linkedColumn))) Then
                        Dim relatedLinkedCol As IEnumerable(Of CCC_DataSource_ColumnRow) = Me.DataSourceDefinition.Columns.GetColumnsByColumnType(ColumnType.LinkedColumn, False).Where(Function(r) Object.Equals(r.LinkKeyColumnFromThisDataSource, LinkedDataSourceCCol.LinkKeyColumnFromThisDataSource) AndAlso Object.Equals(r.LinkKeyColumnInLinkedTable, LinkedDataSourceCCol.LinkKeyColumnFromThisDataSource))
                        For Each dataSourceCol As CCC_DataSource_ColumnRow In relatedLinkedCol
                            'Find the column in the dataset
                            If (IsColumnAvailableInCurrentDataSource(dataSourceCol)) Then
                                Dim sinkDestColumn As CCCDataColumn = Me.FindColumn(dataSourceCol.DataSourceColumnName, True)
                                If (sinkDestColumn IsNot Nothing AndAlso Not CCCBlankLibrary.IsBlank(Row.Item(sinkDestColumn))) Then
                                    Row.Item(setDestColumn) = SearchInListAddIfNotExist(CCCDataTypeConverter.Convert(Of String)(Row.Item(sinkDestColumn)), dataSourceCol.LinkLinkedTable, dataSourceCol.LinkColumnToUseFromLinkedTable, dataSourceCol.LinkKeyColumnInLinkedTable, dataSourceCol.LookupDatabaseLogicalName, Row)
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    Protected Overridable Function IsColumnAvailableInCurrentDataSource(ByVal columnInfo As CCC_DataSource_ColumnRow) As Boolean
        If (columnInfo IsNot Nothing) Then
            ' A missing column definition counts as not available.
            Return CCC_DataSource_ColumnDataTable.ShouldGenerateCode(columnInfo)
        End If
        Return False
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Finds the unique columns used to identify the linked record in the table passed in.
    ''' If the linked column of the primary key has a value, the primary key value is used.
    ''' Otherwise the unique column sets of the table are searched and the linked columns
    ''' with values are added to the dictionary, so the data can be filtered by them.
    ''' </summary>
    ''' <param name="currentRow"></param>
    ''' <param name="tblName"> this is the table to be searched for the link</param>
    ''' <returns></returns>
    ''' -----------------------------------------------------------------------------
    Private Function FindUniqueColumns(ByVal currentRow As DataRow, ByVal tblName As CCCDataTable) As Dictionary(Of String, String)
        Dim PKcol As CCCDataColumn = tblName.FindSinglePKColumn
        Dim strPK As String = PKcol.ColumnName
        Dim dictUniqueColumns As New Dictionary(Of String, String)
        Dim myLinkColumnName As String = DataSourceDefinition.Columns.GetColumnsByColumnType(ColumnType.LinkedColumn, False).Where(Function(r) Object.Equals(r.LinkColumnToUseFromLinkedTable, strPK)).Select(Function(r) r.DataSourceColumnName).FirstOrDefault
        If Not (myLinkColumnName Is Nothing) Then
            ' This is called for its side effect and its return value is not used.
            CCCDataSetLibrary.FindColumn(currentRow.Table, myLinkColumnName, True)
        End If
        If Not myLinkColumnName Is Nothing AndAlso Not CCCBlankLibrary.IsBlank(currentRow(myLinkColumnName)) Then
            'add linkedColumn and the corresponding Value to the dicitonary 
            dictUniqueColumns.Add(strPK, currentRow(myLinkColumnName).ToString)
        Else
            'Search for the unique columns and add them to the dictonary with the value
            Dim lstUniqueColumnSet As List(Of List(Of ICCCAvailableColumn)) = tblName.GetListOfUniqueColumnSets()
            For i As Integer = 0 To lstUniqueColumnSet.Count - 1
                Dim uniqueColumnSet As List(Of ICCCAvailableColumn) = lstUniqueColumnSet(i)
                For Each clmn As ICCCAvailableColumn In uniqueColumnSet
                    Dim linkColumn1 As List(Of CCC_DataSource_ColumnRow) = DataSourceDefinition.Columns.GetColumnsByColumnType(ColumnType.LinkedColumn, False).Where(Function(r) Object.Equals(r.LinkColumnToUseFromLinkedTable, clmn.ColumnName)).ToList()
                    For Each cl As CCC_DataSource_ColumnRow In linkColumn1
                        Dim myLinkColumn As CCCDataColumn = Me.FindColumn(cl.DataSourceColumnName, True)
                        Dim joinColumnValue As CCCDataColumn = tblName.FindColumn(cl.LinkColumnToUseFromLinkedTable, True)
                        If Not joinColumnValue Is Nothing AndAlso Not CCCBlankLibrary.IsBlank(currentRow(myLinkColumn)) Then
                            'add linkedColumn and the corresponding Value to the dicitonary 
                            dictUniqueColumns.Add(cl.LinkColumnToUseFromLinkedTable, currentRow(myLinkColumn).ToString)
                            ' One matching link column per unique column is enough.
                            Exit For
                        End If
                    Next

                Next
                'if the no of the unique columns is one, there is no need to filter by any other columns further
                'if a single value was found for a set with more columns, it is not unique so it is cleared
                If Not dictUniqueColumns Is Nothing AndAlso dictUniqueColumns.Count <> 0 Then
                    If dictUniqueColumns.Count = 1 AndAlso dictUniqueColumns.Count = lstUniqueColumnSet(i).Count Then
                        Exit For
                    ElseIf dictUniqueColumns.Count = 1 AndAlso dictUniqueColumns.Count < lstUniqueColumnSet(i).Count Then
                        dictUniqueColumns.Clear()
                    End If
                End If


            Next
        End If
        Return dictUniqueColumns

    End Function

    ''' <summary>
    ''' Gets the list of columns of type description(default) 
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function GetListOfUniqueColumnSets() As List(Of List(Of ICCCAvailableColumn))
        Dim NewList As New List(Of List(Of ICCCAvailableColumn))
        Dim lstAllcolumns As IEnumerable(Of ICCCAvailableColumn) = Me.DataSourceDefinition.GetAllColumns()
        'Based on the column type. now tableset is storing the description columns only
        Dim lstuniqueCols As List(Of ICCCAvailableColumn) = (lstAllcolumns.Where(Function(d) Object.Equals(d.IsDescriptionColumn, True)).ToList())
        NewList.Add(lstuniqueCols)
        Return NewList
    End Function

#End Region

#End Region

#Region "Used to Control the Authentication of this Object"

#Region "Used To Control Security For DataSources"

    'Keeps track if we have set the Authentication Properties of this table to view, add or edit
    Protected m_blnPermissionsSet As Boolean

    Protected Overridable Sub EnsurePermissionsLoadedForTable()
        ' Permissions are read once per table and then cached. A later change to UserProps or to
        ' the user's rights is not seen by this table.
        If (Not m_blnPermissionsSet) Then
            Dim lUserName As String = Me.GetCurrentUserName
            Dim up As CCCUserProps = Me.UserProps
            'This determines if the Edit Screens can be shown.
            m_blnDoesUserHaveEditPermission = CCCPermissionsLibrary.DoesUserHavePermission(lUserName, Me.DataSourceName, "Edit", PermissionObjectType.DataSource, False, up)
            m_blnDoesUserHaveDeletePermission = CCCPermissionsLibrary.DoesUserHavePermission(lUserName, Me.DataSourceName, "Delete", PermissionObjectType.DataSource, False, up)
            m_blnDoesUserHaveAddPermission = CCCPermissionsLibrary.DoesUserHavePermission(lUserName, Me.DataSourceName, "Add", PermissionObjectType.DataSource, False, up)
            ' Bulk update needs both the global Bulk Updates action and this data source's own
            ' Bulk Update permission.
            m_blnDoesUserHaveBulkUpdatePermission = CCCPermissionsLibrary.DoesUserHavePermission(lUserName, "Bulk Updates", "Allow", "Action", False, up) AndAlso _
                    CCCPermissionsLibrary.DoesUserHavePermission(lUserName, Me.DataSourceName, "Bulk Update", PermissionObjectType.DataSource, False, up)
        End If
        m_blnPermissionsSet = True
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <Summary>
    ''' To control if you Edits are Shown or hidden for this Data Source object
    ''' </Summary>
    ''' <remarks>
    ''' If True then Edit Screens can be shown for the user
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property DoesUserHaveEditPermission() As Boolean
        Get
            EnsurePermissionsLoadedForTable()
            Return m_blnDoesUserHaveEditPermission
        End Get
    End Property

    Protected m_blnDoesUserHaveEditPermission As Boolean

    ''' <summary>
    ''' Checks if the User Can Delete data from this table.
    ''' </summary>
    Public Overridable ReadOnly Property DoesUserHaveDeletePermission() As Boolean
        Get
            EnsurePermissionsLoadedForTable()
            Return m_blnDoesUserHaveDeletePermission
        End Get
    End Property

    Protected m_blnDoesUserHaveDeletePermission As Boolean

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Checks if you can Add a record for this DataSource Entry
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property DoesUserHaveAddPermission() As Boolean
        Get
            EnsurePermissionsLoadedForTable()
            Return m_blnDoesUserHaveAddPermission
        End Get
    End Property

    Protected m_blnDoesUserHaveAddPermission As Boolean

    ''' <summary>
    ''' Checks if this user can do bulk updates for this data source
    ''' </summary>
    Public Overridable ReadOnly Property DoesUserHaveBulkUpdatePermission() As Boolean
        Get
            EnsurePermissionsLoadedForTable()
            Return m_blnDoesUserHaveBulkUpdatePermission
        End Get
    End Property

    Protected m_blnDoesUserHaveBulkUpdatePermission As Boolean

#End Region

    Public ReadOnly Property GetCurrentUserName() As String
        Get
            Return CCCAuthenticationLibrary.GetCurrentUserName(Me.UserProps)
        End Get
    End Property


#End Region

#Region " Get Current System User ID "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' When properly initialised finds the System User who has logged into the system
    ''' either on the Desktop or via the Web
    ''' </summary>
    ''' <param name = "AllowCachingOfUserRow">As Queries on 
    ''' CCC_SystemUserDataTable.CurrentSystemUserID can be called multiple times
    ''' the caching of this data does not need to be updated, i.e it can be 
    ''' cached once in memory as this data is specific to the user and only changes 
    ''' when the user logs off</param>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property GetCurrentSystemUserID(Optional ByVal AllowCachingOfUserRow As Boolean = True) As Guid
        Get
            Dim up As CCCUserProps = Me.UserProps
            ' A system user ID in UserProps wins, and the shared current user lookup is only used
            ' when there is none.
            If (up IsNot Nothing AndAlso Not CCCBlankLibrary.IsBlank(up.SystemUserID)) Then
                Return up.SystemUserID.Value
            Else
                Return CCC_SystemUserDataTable.CurrentSystemUserID(AllowCachingOfUserRow)
            End If
        End Get
    End Property

#End Region

#Region " LookUps & Searches "

    Public Function CreateLookupForColumn(ByVal Column As CCCDataColumn, ByVal Row As CCCDataRow, ByVal ViewFromGrid As CCCDataViewDataSet, Optional ByVal LookupDatabaseLogicalName As String = Nothing) As CCCLookup
        Return CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
    End Function

    Friend Overridable Function CreateLookup(ByVal Column As CCCDataColumn, ByVal Row As CCCDataRow, ByVal ViewFromGrid As CCCDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup
        Dim factory As CCCLookupFactory = Me.CreateLookupFactory(Column, LookupDatabaseLogicalName)
        If (factory IsNot Nothing) Then
            ' A factory without ColumnInfo fails this check instead of building a lookup.
            CCCCheck.CheckCondition(factory.ColumnInfo IsNot Nothing, "Lookup factory has not been correctly initialised with ColumnInfo")
            Return factory.CreateLookup(Row, ViewFromGrid, LookupDatabaseLogicalName)
        Else
            Return Nothing
        End If
    End Function

    Protected Friend Overridable Function CreateLookupFactory(ByVal Column As CCCDataColumn, ByVal LookupDatabaseLogicalName As String) As CCCLookupFactory
        Dim factory As CCCLookupFactory = CCCObjectFactory.CreateObject(Of CCCLookupFactory)(Me)
        factory.Initialise(Column, LookupDatabaseLogicalName)
        Return factory
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' By Default searches for a field called xxxEmail or emailxxxx
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function FindColumnContainingPersonEmailAddress() As CCCDataColumn
        Return CCCDataSetLibrary.FindColumnMatchingTextInName(Me, "email", GetType(String))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' By Default searches for a field called xxxMobile or Mobilexxxx
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function FindColumnContainingPersonMobileNumber() As CCCDataColumn
        Return CCCDataSetLibrary.FindColumnMatchingTextInName(Me, "mobile", GetType(String))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Derived or Typed Table classes can override this method to prevent a column from being a part of the search critera
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function AllowAddingAsSearchColumn(ByVal ccccol As CCCDataColumn) As Boolean
        ' ColAdd starts True, so by default only field permissions decide. Overrides can add their
        ' own conditions.
        Dim ColAdd As Boolean = True
        'Check that we Have Permissions to include this column in searches
        If (Not ColAdd OrElse Not ShouldAddSearchColumnBasedOnFieldPermissions(ccccol)) Then
            ColAdd = False
        End If
        Return ColAdd
    End Function

    Protected Function ShouldAddSearchColumnBasedOnFieldPermissions(ByVal col As CCCDataColumn) As Boolean
        CCCCheck.CheckNotNothing(col, "CCCDataColumn")
        Dim lfieldPerm As FieldPermissions = CCCPermissionsLibrary.GetFieldPermissions(Me.GetCurrentUserName, col)
        ' Only fully hidden fields are excluded, so fields with any other permission stay
        ' searchable.
        Return lfieldPerm <> FieldPermissions.FieldDataHidden
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Used to Get the columns that will be used when the user searches for the data
    ''' in all or selected columns
    ''' </summary>
    ''' <remarks>
    ''' SearchColumns are all columns that have a <b>DescriptionColumn = True</b>.
    ''' If there are no search columns and the table only has one column
    ''' then this column is used as the search column.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetSearchColumns() As CCCDataColumn()
        Dim lst As New List(Of CCCDataColumn)
        For Each c As DataColumn In Me.Columns
            Dim ccc As CCCDataColumn = TryCast(c, CCCDataColumn)
            If (ccc IsNot Nothing AndAlso ccc.DataSourceColumnInfo IsNot Nothing) Then
                If ccc.DataSourceColumnInfo.IsDescriptionColumn.GetValueOrDefault AndAlso AllowAddingAsSearchColumn(ccc) Then
                    lst.Add(ccc)
                End If
            End If
        Next c
        ' Fallback: a table with a single column uses that column even if it is not a description
        ' column, provided it has definition info.
        If (lst.Count = 0 AndAlso Me.Columns.Count = 1) Then    'Take the first column as the search column if the table
            'only has 1 column
            Dim ccc As CCCDataColumn = TryCast(Me.Columns(0), CCCDataColumn)
            If (ccc IsNot Nothing AndAlso ccc.DataSourceColumnInfo IsNot Nothing) Then
                lst.Add(ccc)
            End If
        End If
        Return lst.ToArray
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Finds the DataRow with the PrimaryKey specified.  
    ''' This can only be used if the Table has a single primary key column.
    ''' </summary>
    ''' <param name="PrimaryKeyValue"></param>
    ''' <returns>
    ''' A CCCDataRow with the PrimaryKeyValue specified if it exists
    ''' If no CCCDataRow has that PrimaryKeyValue then Nothing is returned
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function FindDataRowForSinglePrimaryKey(ByVal PrimaryKeyValue As Object) As CCCDataRow
        If (Me.PrimaryKey.Length = 1) Then
            Dim pkCol As DataColumn = Me.PrimaryKey(0)
            ' Every row is scanned with a type-tolerant comparison instead of Rows.Find, so this
            ' also works when the key only comes from metadata.
            Dim matchRows As IEnumerable(Of DataRow) = Me.Select().Where(Function(myRow) CCCDataTypeConverter.IsEqual(myRow(pkCol.ColumnName), PrimaryKeyValue))
            Dim selRows As IEnumerable(Of DataRow) = matchRows.Select(Function(myRow) myRow)
            ' Nothing is returned both when no row matches and when more than one row matches.
            If (selRows.Count = 1) Then Return DirectCast(selRows(0), CCCDataRow)
        End If
        Return Nothing
    End Function

#Region " Search Options "

    Public Shared Property SearchMinimumScore As Int32 = 9
    Public Shared Property SearchRowLoadLimit As Int32 = 100

    Public Shared ReadOnly Property SearchScoreColumnName As String
        Get
            Return "_SearchScore"
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Calculates the SearchScore column for each row
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Sub UpdateSearchScore(ByVal View As CCCDataViewDataSet)
        With Me
            If (.Columns.Contains(SearchScoreColumnName) = False) Then
                ' The column is created as Decimal here. If AddDataColumnsFromView already added
                ' it as Int32, that existing column is reused with its existing type.
                .Columns.Add(SearchScoreColumnName, GetType(Decimal))
            End If
            Dim scoreCol As DataColumn = .Columns(SearchScoreColumnName)
            ' Scores are written to every row below, and a read-only column would reject those
            ' assignments.
            scoreCol.ReadOnly = False 'A Hack as the Search usually doesn't add things in.

            'Get the Filter Texts
            Dim FilterTexts As List(Of SearchProperty) = GetFilterTexts(Me, View)

            'Check each Row in the System
            For Each r As DataRow In .Select()
                'Check the Row and add in the Search Score
                Dim SearchScore As Decimal = GetSearchScore(r, FilterTexts)
                r.Item(scoreCol) = SearchScore
            Next
        End With
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Find each of the columns and Search Text for each
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Shared Function GetFilterTexts(ByVal Table As CCCDataTable, ByVal View As CCCDataViewDataSet) As List(Of SearchProperty)
        Dim rs() As CCC_DataView_FilterExpressionRow = View.Filters.Select()
        ' Only filters using the SearchFor operator are scored. Expression1 names the column and
        ' Expression2 holds the search text, and a filter with empty text adds no entry.
        Dim rsSearches() As CCC_DataView_FilterExpressionRow = rs.Where(Function(r) r._Operator.GetValueOrDefault = FilterOperator.OperatorSearchFor).ToArray
        Dim lst As List(Of SearchProperty) = New List(Of SearchProperty)
        For Each r As CCC_DataView_FilterExpressionRow In rsSearches
            Dim col As CCCDataColumn = TryCast(Table.Columns(r.Expression1), CCCDataColumn)
            Dim strSearchText As String = r.Expression2

            'Get the list of unique Search Texts to filter upon
            If (Len(strSearchText) > 0) Then
                Dim lstSearchTextFilters As List(Of String) = GetSearchScoreFilterTexts(strSearchText)
                lst.Add(New SearchProperty(col, r, strSearchText, lstSearchTextFilters.ToArray))
            End If
        Next r

        Return lst
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Find the list of Search Terms in the search text.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function GetSearchScoreFilterTexts(ByVal FullText As String) As List(Of String)
        'Uses text to find a row in the database
        Dim SearchWords() As String = New String() {} 'as the search words
        'Split the full search text based on spaces and commas
        If (Len(FullText) > 0) Then
            ' Commas count as spaces. "Smith, John" becomes "Smith  John", which splits into
            ' "Smith", "" and "John", and the empty piece is dropped below.
            FullText = FullText.Replace(",", " ").Trim
            SearchWords = FullText.Split(" "c)
        End If

        Dim lstSearchWords As New List(Of String)
        For Each strSearch As String In SearchWords
            strSearch = strSearch.Replace(" ", "")
            ' Empty pieces from repeated spaces are skipped, so an input of only spaces and commas
            ' yields an empty list.
            If (Len(strSearch) > 0) Then lstSearchWords.Add(strSearch)
        Next

        Return lstSearchWords
    End Function

    ''' <summary>
    ''' Finds the Search Score of this row
    ''' </summary>
    Public Shared Function GetSearchScore(ByVal Row As DataRow, ByVal FilterTexts As List(Of SearchProperty)) As Decimal
        ' Each search filter adds its SearchForFactor to the total and its factor times a 0 to 100
        ' match score to the running sum. With positive factors the result is a weighted average
        ' between 0 and 100.
        Dim intRunningScoreCount As Int32 = 0
        Dim intTotalScoreCount As Int32 = 0
        'Check what the score is for that line by comparing it to the Filter Texts
        For Each sp As SearchProperty In FilterTexts
            'Check what the Search Words can be
            Dim intScoreSelectedText As Int32 = 0
            Dim col As CCCDataColumn = sp.Column
            Dim strDataText As [Object] = Row(col)
            intTotalScoreCount += sp.RowFilter.SearchForFactor 'Add in the Factor Count (1) for each word
            intScoreSelectedText += sp.RowFilter.SearchForFactor * GetSearchScore(col, strDataText, sp.SearchText)
            ' A multi-word search text that scores below half marks as a whole phrase is scored
            ' again word by word, and the average of the words is kept if it is higher. Example
            ' with a factor of 1: "john smith" against "Smith John" scores 0 as a phrase. It then
            ' scores 65 for "john" and 90 for "smith", which averages 77.5, and CInt rounds that
            ' to 78.
            If (sp.SearchTexts.Count > 1) Then
                If intScoreSelectedText < sp.RowFilter.SearchForFactor * 50 Then 'If the Search Score Is less At this Point then check for all the words
                    Dim ilTotal As Double = 0
                    For Each word As String In sp.SearchTexts
                        ilTotal += (sp.RowFilter.SearchForFactor * GetSearchScore(col, strDataText, word)) / sp.SearchTexts.Count
                    Next word
                    If ilTotal > intScoreSelectedText Then
                        intScoreSelectedText = CInt(ilTotal)
                    End If
                End If
            End If
            intRunningScoreCount += intScoreSelectedText
        Next sp

        ' Dividing two Int32 values with / gives a Double in Visual Basic, so the fraction is
        ' kept. Example: a running sum of 155 over a total of 2 gives 77.5.
        Return CCCDataTypeConverter.Convert(Of Decimal)(intRunningScoreCount / intTotalScoreCount)

    End Function

    ''' <summary>
    ''' Text scoring ladder: blank search text or empty value 0, equal ignoring case 100, value
    ''' starts with the text 90, text found later in the value 65, first two characters match the
    ''' start 20, first character matches 10, otherwise 0. Example against "Smith": "smith" 100,
    ''' "smi" 90, "mit" 65, "sma" 20, "sx" 10, "q" 0.
    ''' </summary>
    Public Shared Function GetSearchScore(ByVal ColumnDataType As Type, ByVal Value As [Object], ByVal strSearchText As String) As Int32
        strSearchText = Trim(strSearchText) 'Added trim incase a space if searchText entered
        Dim ForThisCol As Int32 = 0
        'Searching of Text Columns 
        If Len(strSearchText) = 0 Then
            ForThisCol = 0
        ElseIf ColumnDataType Is CCCTypeLibrary.StringType Then
            Dim strConvertedValue As String = CCCDataTypeConverter.Convert(Of String)(Value) 'get converted to a string
            If (Len(strConvertedValue) = 0) Then
                ForThisCol = 0
            ElseIf (String.Compare(strConvertedValue, strSearchText, StringComparison.OrdinalIgnoreCase) = 0) Then
                ForThisCol = 100
            Else
                Dim index As Int32 = strConvertedValue.IndexOf(strSearchText, StringComparison.OrdinalIgnoreCase)
                If index = 0 Then
                    ForThisCol = 90
                ElseIf index > 0 Then
                    ForThisCol = 65
                ElseIf Len(strSearchText) >= 2 AndAlso strConvertedValue.StartsWith(strSearchText.Substring(0, 2), StringComparison.OrdinalIgnoreCase) Then
                    ForThisCol = 20
                ElseIf Len(strSearchText) >= 1 AndAlso strConvertedValue.StartsWith(strSearchText.Substring(0, 1), StringComparison.OrdinalIgnoreCase) Then
                    ForThisCol = 10
                End If
            End If
        ElseIf ColumnDataType Is CCCTypeLibrary.DateType Then
            ' Dates and all other non-text types score only on equality, either 100 or 0, so a
            ' partial date or number earns nothing.
            If (CCCDataTypeConverter.IsEqual(strSearchText, Value)) Then
                ForThisCol = 100
            End If
        Else    'is numeric then check for equality
            If (CCCDataTypeConverter.IsEqual(strSearchText, Value)) Then
                ForThisCol = 100
            End If
        End If
        Return ForThisCol
    End Function

    Public Shared Function GetSearchScore(ByVal col As CCCDataColumn, ByVal Value As [Object], ByVal strSearchText As String) As Int32
        Return GetSearchScore(col.DataType, Value, strSearchText)
    End Function

    Public Class SearchProperty
        Public Sub New(ByVal Column As CCCDataColumn, ByVal RowFilter As CCC_DataView_FilterExpressionRow, ByVal SearchText As String, ByVal SearchTexts() As String)
            Me.Column = Column
            Me.RowFilter = RowFilter
            Me.SearchText = SearchText
            Me.SearchTexts = SearchTexts
        End Sub
        Property Column As CCCDataColumn
        Property SearchText As String
        Property SearchTexts As String()
        Property RowFilter As CCC_DataView_FilterExpressionRow
    End Class

#End Region

#End Region

#Region " Categories "

    Public ReadOnly Property SupportsCategories() As Boolean
        Get
            ' Categories need a string Categories column and a table that may be saved.
            Return Me.Columns.Contains(CategoryColumnName) AndAlso Me.Columns(CategoryColumnName).DataType.Equals(GetType(String)) AndAlso Me.AllowSaveData
        End Get
    End Property

    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Description("CAF: Edit Data Sources for this project. NOTE: You need a ref to BrivaBex in your business DLL for this to work.")> _
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Editor("EvlaVan.TorbeRel.BrivaBex.CCCDataSourcesEditor", GetType(System.Drawing.Design.UITypeEditor))> _
    Public ReadOnly Property CCCDataSourceManager() As String
        Get
            Return ""
        End Get
    End Property

    Public Shared ReadOnly Property CategoryColumnName() As String
        Get
            Return "Categories"
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns all the unique categories of the data source and of the rows of this table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function GetAllUniqueCategories() As String()
        If (SupportsCategories) Then
            Dim lst As New List(Of String)
            ' Duplicates are removed ignoring case, and the first spelling seen is kept. Stored
            ' categories are read before row values, so their spelling wins.
            Dim c As New CCCCaseInsensitiveEqualityComparer
            'Get the categories saved for the current Datasource
            Dim catTbl As CCC_CategoryDataTable = CCCObjectFactory.CreateObject(Of CCC_CategoryDataTable)(Me)
            catTbl.UserProps = Me.UserProps
            Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(catTbl)
            v.Columns.AddDBColumns()
            v.Filters.SetColumnFilter(catTbl.DataSourceIDColumn, Me.DataSourceID)
            catTbl.Load(v)
            For Each myCat As CCC_CategoryRow In catTbl.Select()
                If (Not lst.Contains(myCat.Category, c)) Then
                    lst.Add(myCat.Category)
                End If
            Next
            'Find the Unique Categories of every row
            Dim catCol As DataColumn = Me.Columns(CategoryColumnName)
            For Each r As CCCDataRow In Me.Rows
                ' A row whose category value fails to read or split is skipped and does not stop
                ' the others.
                Try
                    If Not r.IsNull(catCol) Then
                        Dim val As [Object] = r(catCol)
                        If Not CCCBlankLibrary.IsBlank(val) Then
                            For Each strCat As String In CCCCategoryFormatter.SplitCategories(CStr(val))
                                If Not lst.Contains(strCat, c) Then
                                    lst.Add(strCat)
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
            Dim s As String() = lst.ToArray
            ' Array.Sort on strings uses the current culture's comparison.
            Array.Sort(s)
            Return s
        Else
            Return New String() {}
        End If
    End Function

    Public Overridable Function GetIsTypedDataTable() As Boolean
        Return False 'Not a typed Datatable
    End Function

    Public Overridable Function GetObjecteDataShouldSerialize(ByVal column As CCCDataColumn) As Boolean
        Dim flg As Boolean = True

        'Check Deserialize Columns
        Dim cols As List(Of String) = Me.ColumnsToIncludeInSerialize
        ' A Nothing or empty list means every column is serialised. Otherwise only the listed
        ' names are serialised, matched case-sensitively.
        If (cols IsNot Nothing AndAlso cols.Count > 0) Then
            If (cols.Contains(column.ColumnName)) Then
                flg = True
            Else
                flg = False
            End If
        Else
            flg = True
        End If
        Return flg
    End Function

    Private m_ColumnsToIncludeInSerialize As List(Of String)
    Public Overridable Property ColumnsToIncludeInSerialize() As List(Of String)
        Get
            Return m_ColumnsToIncludeInSerialize
        End Get
        Set(ByVal value As List(Of String))
            m_ColumnsToIncludeInSerialize = value
        End Set
    End Property

#End Region

#Region " Advanced "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Adds any Fixed Parameters from the DataSource to the Criteria
    ''' </summary>
    ''' <param name="Criteria"></param>
    ''' <remarks>
    ''' Areas where this can be used
    ''' 1. API Page.  In this area all SQL Stored Procedure Parameters should be shown to the user.  
    ''' The developer can remove the ones that the user sets, and that are not important, such as date ranges
    ''' 2. Library Methods to Load Data.  In this area means that libraries can be 
    ''' created that are incharge of loading specific data.  
    ''' Ideally the user should be prompted for the parameters and these can be entered where the 
    ''' user interface wants.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Sub AddFixedParametersFromDataSourceToCriteria(ByVal Criteria As CCC_DataView_CriteriaExpressionDataTable)
        Dim dsDef As CCC_DataSourceRow = Me.DataSourceDefinitionRow
        ' Only stored procedure sources have parameters to add.
        If (dsDef IsNot Nothing AndAlso dsDef.DataSourceObjectTypeForRow = DataSourceObjectType.StoredProcedure) Then
            'Load any Parameters from the Stored Procedure as custom fields
            'What is the MainData Source
            Dim mainDsID As Guid? = Criteria.GetMainDataSourceDataViewID
            Dim params() As DataRow = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance.GetStoredProcedureParameters(dsDef.DataSourceName, dsDef.DatabaseName).Select
            For Each r As DataRow In params
                Dim strParameterName As String = CCCStringLibrary.EnsureStringIsNotEnclosed(CStr(r.Item("PARAMETER_NAME")), "@", "")

                'Check the Stored procedure parameter is not already in the criteria, if so do nothing
                Dim rProcParam As CCC_DataView_CriteriaExpressionRow = Criteria.Select.Where(Function(ri) ri.Expression1 = strParameterName).FirstOrDefault
                ' A parameter already in the criteria is left untouched, so calling this again
                ' adds nothing new.
                If (rProcParam Is Nothing) Then
                    rProcParam = Criteria.NewRow
                    rProcParam.DataViewID = mainDsID
                    rProcParam.Expression1 = strParameterName
                    rProcParam.CriteriaName = CCCFieldLibrary.ChangeDBColumnNameToCaption(strParameterName)
                    rProcParam.NeedToSelectJustASingleValue = True
                    rProcParam.Expression2Type = ColumnType.Unspecified    'We have no data source, therefore this value cannot be chosen
                    rProcParam.CriteriaFilterTarget = CriteriaFilterTarget.Custom
                    rProcParam.CriteriaTypeID = CriteriaTypeOverride.UseDefault
                    ' Types not listed fall back to Text. Only "datetime" maps to DateTime, so a
                    ' "date" parameter becomes Text.
                    Select Case CStr(r.Item("DATA_TYPE")).ToLower
                        Case "bit"
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.Boolean
                        Case "int", "tinyint", "smallint"
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.IntegerNumber
                        Case "decimal"
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.DecimalNumber
                        Case "datetime"
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.DateTime
                        Case "varchar", "nvarchar", "char", "nchar"
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.Text
                        Case Else
                            rProcParam.CustomCriteriaType = CustomCriteriaDataType.Text

                    End Select
                    rProcParam.CriteriaUserOrder = DirectCast(r.Item("ORDINAL_POSITION"), Integer?)
                    Criteria.AddRow(rProcParam)
                End If

            Next r
        End If
    End Sub

#End Region

#Region "AzureAD Calendar & Chats "
    'These methods are hare coded names on CCCT tables that we can aloow on the interface

    Public Overridable Function GetDateTimeColumnUseToSyncTeamsEvent() As CCCDataColumn
        Return Me.GetDateTimeColumnUseToSync
    End Function

    Public Overridable Sub UpdateViewForAzureADTeamsEvent(ByVal v As CCCDataViewDataSet, ByVal LastSyncTime As Date?, ByVal NumberOfDaysBackToSyncFrom As Int32?)

        'Modify the View so we can pre-filters so we can provide UI we can pre filter calendar events before syncing
        Dim dtCol As CCCDataColumn = Me.GetDateTimeColumnUseToSyncTeamsEvent()
        ' The last-sync filter is only added when both a sync column and a last sync time exist.
        If dtCol IsNot Nothing AndAlso LastSyncTime.HasValue Then
            v.Filters.SetColumnFilter(dtCol, LastSyncTime, FilterOperator.OperatorGreaterThanOrEquals)
        End If

        Dim colName As String = Me.GetTeamsEventStartDateColumnName
        If (colName IsNot Nothing) Then
            ' A missing day count means 0, so only events starting today or later pass. A count of
            ' 7 gives today minus seven days.
            Dim dtValue As Date = Date.Today.AddDays(-NumberOfDaysBackToSyncFrom.GetValueOrDefault)
            v.Filters.SetColumnFilter(colName, Nothing, dtValue, FilterOperator.OperatorGreaterThanOrEquals)
        End If

    End Sub

    Public Overridable Function GetTeamsEventStartDateColumnName() As String
        Return GetEventColumnName("startdate")
    End Function

    Public Overridable Function GetTeamsEventEndDateColumnName() As String
        Return GetEventColumnName("enddate")
    End Function

    Public Overridable Function GetTeamsEventOnlineMeetingProviderColumnName() As String
        Return "'TeamsForBusiness'"
    End Function

    Public Overridable Function GetTeamsLocationDisplayNameColumnName() As String
        Return GetEventColumnName("LocationDisplayName")
    End Function

    Public Overridable Function GetTeamsSubjectColumnName() As String
        Return GetEventColumnName("Subject")
    End Function

    Public Overridable Function GetTeamsEventBodyColumnName() As String
        Return GetEventColumnName("body")
    End Function

    Public Overridable Function GetTeamsIsOnlineMeetingColumnName() As String
        Return "'1'"
    End Function

    Public Overridable Function GetTeamsAllowNewTimeProposalsColumnName() As String
        Return "'0'"
    End Function

    Public Overridable Function GetTeamsEmailColumnName() As String
        Return String.Empty
    End Function

    Public Overridable Function GetTeamsNameColumnName() As String
        Return String.Empty
    End Function

    Public Overridable Function GetTeamsAzureADTeamsEventIDColumnName(ByVal ParentTable As CCCDataTable) As String
        ' A source joined to itself needs exactly one primary key column. Otherwise the key fields
        ' come from the link, taken from this table's side.
        If (ParentTable.DataSourceID = Me.DataSourceID) Then
            If (Me.PrimaryKey.Count = 1) Then
                Return Me.PrimaryKey(0).ColumnName
            Else
                Throw New CCCBusinessException("Unable to join a Data Source to itself with no PrimaryKey")
            End If
        Else
            'Default to the CalendarID to use from this table
            Dim lnk As CCC_DataSource_LinkRow = Me.DataSourceDefinition.FindDataSourceLink(ParentTable.DataSourceID.ToString, True, False)
            If (lnk IsNot Nothing) Then
                If (lnk.ParentDataSourceID = Me.DataSourceID) Then
                    Return lnk.ParentKeyFields
                Else
                    Return lnk.ChildKeyFields
                End If
            Else
                Throw New CCCBusinessException("Unable to find Data Source Link between '" & Me.DataSourceName & "' (child data) and '" & ParentTable.DataSourceName & "' (parent data)")
            End If
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the distinct values of the specified column.
    ''' Used to get all the unique objects that fit into Category
    ''' </summary>
    ''' <param name="column">Column to perform the operation on.</param>
    ''' <returns>A list of the distinct values of the column.</returns>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function GetDistinctOf(ByVal column As CCCDataColumn) As List(Of Object)
        ' Distinct compares the boxed values with Object.Equals, so all DBNull values collapse
        ' into one entry.
        Return Me.AsEnumerable.Select(Function(s) s(column)).Distinct.ToList
    End Function

    Public Overridable Function GetEventColumnName(ByVal ColumnName As String) As String
        ' Only the column name is lowered before the test, so a lower-case argument such as
        ' "startdate" matches a column named EventStartDate. The first match in definition order
        ' wins.
        Dim evTitleCols As IEnumerable(Of ICCCAvailableColumn) = Me.DataSourceDefinition.GetAllColumns.Where(Function(r) r.ColumnName.ToLower.Contains(ColumnName))
        Dim evTitleCol As ICCCAvailableColumn = evTitleCols.FirstOrDefault
        If (evTitleCol IsNot Nothing) Then
            Return evTitleCol.ColumnName
        Else
            Return String.Empty
        End If
    End Function

#End Region
End Class
