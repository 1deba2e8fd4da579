' Runs database commands through a lazily created provider and wraps each call with
' connection-info resolution, SQL fixes, data caching, timing traces and shared counters. Every
' execute path follows the same order: resolve and check the connection info, work out a cache
' level, try the cache, apply PerformBasicFixesToSQL, call the provider, then store to or
' invalidate the cache. If no connection info resolves and the connection info list is empty, a
' call does nothing. In that case the scalar paths return the default of T. Save and non-query
' paths invalidate cached data for the source instead of reading from the cache.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Diagnostics

Namespace DataAccess
    Public Class FENSALIXDataCommandLibrary

#Region "Debugging Fields"

        ''' <summary>
        ''' Shared across all instances. Load counts are raised once per load call, including calls
        ''' answered from the cache, and save counts once per save call.
        ''' </summary>
        Public Shared Property CountOfLoadCommandsExecuted As Integer
        Public Shared Property CountOfSaveCommandsExecuted As Integer

#End Region

#Region "Provider"

        Private m_Provider As ICCCDataCommandLibraryProvider
        ''' <summary>
        ''' Created once per instance through the object factory as the concrete provider type, then
        ''' reused for every command.
        ''' </summary>
        Public ReadOnly Property Provider As ICCCDataCommandLibraryProvider
            Get
                If m_Provider Is Nothing Then
                    m_Provider = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCommandLibraryProvider)()
                End If
                Return m_Provider
            End Get
        End Property
#End Region

#Region "DBInfo"
        Private m_DBInfo As FENSALIXDatabaseConnectInfo
        Public Sub SetDBInfo(DBInfo As FENSALIXDatabaseConnectInfo)
            m_DBInfo = DBInfo
        End Sub
        ''' <summary>
        ''' Uses the instance connection info when set, otherwise the current shared one. With
        ''' Params it then applies the DB suffix for Params.UserProps. When CheckConnection is True,
        ''' CheckDBConnectionInfo throws if the result fails validation.
        ''' </summary>
        Private Function GetDBInfo(CheckConnection As Boolean, Params As FENSALIXDataCommandParameters) As FENSALIXDatabaseConnectInfo
            Dim RetVal As FENSALIXDatabaseConnectInfo
            If m_DBInfo IsNot Nothing Then
                RetVal = m_DBInfo
            Else
                RetVal = FENSALIXDatabaseConnectInfo.CurrentDBInfo
            End If
            If Params IsNot Nothing Then
                RetVal = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(RetVal, Params.UserProps)
            End If
            If CheckConnection Then CheckDBConnectionInfo(RetVal)
            Return RetVal
        End Function
        'Loads based off a table
        Public Function GetDBInfo(ByVal Table As FENSALIXDataTable, ByVal Params As FENSALIXDataCommandParameters) As FENSALIXDatabaseConnectInfo
            Dim RetVal As FENSALIXDatabaseConnectInfo = Nothing
            'First, check if the table is an output of a DBInfo with a query command
            If Table IsNot Nothing Then
                RetVal = Table.GetDBInfoQueryWillBeExecutedUsing
                If RetVal IsNot Nothing Then CheckDBConnectionInfo(RetVal)
            End If
            If RetVal Is Nothing Then
                RetVal = GetDBInfo(True, Params)
            End If
            If Params IsNot Nothing Then
                RetVal = FENSALIXDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(RetVal, Params.UserProps)
            End If
            Return RetVal
        End Function
#End Region

#Region "Command Executes"

#Region "Execute"

        ''' <summary>
        ''' Executes a command without returning a row set
        ''' </summary>
        ''' <param name="Params"></param>
        ''' <remarks></remarks>
        Public Sub CommandExecute(ByVal Params As FENSALIXDataCommandParameters)
            CommandExecute(Params, Nothing)
        End Sub

        ''' <summary>
        ''' Executes a command without returning a row set
        ''' </summary>
        ''' <param name="Params"></param>
        Public Overridable Sub CommandExecute(ByVal Params As FENSALIXDataCommandParameters, ByVal Table As FENSALIXDataTable)
            ' Params is required. Table may be Nothing, and then connection resolution and cache
            ' invalidation work from Params alone.
            FENSALIXCheck.CheckNotNothing(Params, "Params")
            Dim DBInfo As FENSALIXDatabaseConnectInfo
            DBInfo = GetDBInfo(Table, Params)
            If DBInfo IsNot Nothing OrElse FENSALIXDatabaseConnectInfoList.Count <> 0 Then
                Dim CacheLevel As CacheLevel = FENSALIXDataCache.GetCacheLevel(Params, Table, False, DBInfo) 'Only Save commands retrieve/store the data in cache
                Dim LoadTime As Stopwatch
                LoadTime = Stopwatch.StartNew()
                CountOfLoadCommandsExecuted += 1

                ' Fixes are applied after the cache level has been computed, so the level is based
                ' on the command as received.
                Params = Me.PerformBasicFixesToSQL(Params)

                Provider.CommandExecute(Params, DBInfo, Table)
                FENSALIXTrace.TraceMessage("Completed CommandExecute: {0}", LoadTime, Params)

                ' Only the Always and ShortDurationOnly levels clear cached data for the affected
                ' source. With a table, that table's source is cleared, otherwise the source built
                ' from DBInfo and Params.
                Select Case CacheLevel
                    Case CacheLevel.Always, CacheLevel.ShortDurationOnly
                        If Table IsNot Nothing Then
                            FENSALIXDataCache.InvalidateCacheForDataSource(Table, True)
                        Else
                            FENSALIXDataCache.InvalidateCacheForDataSource(DBInfo, Params, True)
                        End If
                End Select
            End If
        End Sub

#End Region

#Region "Execute Scalar"

        Public Function CommandExecuteScalar(Of T)(ByVal Params As FENSALIXDataCommandParameters) As T
            Return CommandExecuteScalar(Of T)(True, Params)
        End Function

        ''' <summary>
        ''' CheckConnection = False skips validation of the fallback connection info but still
        ''' applies the user suffix. The public overload always passes True.
        ''' </summary>
        Protected Friend Overridable Function CommandExecuteScalar(Of T)(CheckConnection As Boolean, ByVal Params As FENSALIXDataCommandParameters) As T
            FENSALIXCheck.CheckNotNothing(Params, "Params")
            Dim RetVal As T
            Dim myDatasLoadTime As Stopwatch
            myDatasLoadTime = Stopwatch.StartNew()
            Dim DataValue As T
            DataValue = Nothing
            Dim DBInfo As FENSALIXDatabaseConnectInfo
            DBInfo = GetDBInfo(CheckConnection, Params)
            If DBInfo IsNot Nothing OrElse FENSALIXDatabaseConnectInfoList.Count <> 0 Then
                Dim CacheLevel As CacheLevel = FENSALIXDataCache.GetCacheLevel(Params, DBInfo)
                Dim RetrievedFromCache As Boolean = False
                CountOfLoadCommandsExecuted += 1
                ' With CacheLevel.Never the cache is neither read nor written. Otherwise a cache
                ' hit skips both the SQL fixes and the provider call.
                If CacheLevel <> CacheLevel.Never Then
                    RetrievedFromCache = FENSALIXDataCache.RetrieveDataValueIfExists(Of T)(DBInfo, Params, DataValue)
                End If
                If Not RetrievedFromCache Then
                    Params = PerformBasicFixesToSQL(Params)
                    ' The provider's raw result is converted to T before it is cached. The cache
                    ' therefore holds the typed value, and that is what later hits return.
                    DataValue = FENSALIXDataTypeConverter.Convert(Of T)(Provider.CommandExecuteScalar(Params, DBInfo))
                    If CacheLevel <> CacheLevel.Never Then
                        FENSALIXDataCache.StoreValue(DBInfo, Params, DataValue)
                    End If
                End If
                Dim DataFingerprint As Object = Nothing
                ' Builds only the trace text. Values with Len under 100 are logged as they are,
                ' longer ones as text cut to 100 characters, so a 250-character string is logged
                ' as its first 100. Any failure logs an empty string instead of throwing.
                Try
                    If Len(DataValue) < 100 Then
                        DataFingerprint = DataValue
                    Else
                        DataFingerprint = FENSALIXStringLibrary.TruncateText(100, FENSALIXDataTypeConverter.Convert(Of String)(DataValue), True)
                    End If
                Catch ex As Exception
                    DataFingerprint = ""
                End Try
                FENSALIXTrace.TraceMessage("Completed CommandExecuteScalar returned value: {0}. Loaded from Cache = {1}.  {2}", myDatasLoadTime, FENSALIXTrace.LogOpSQLEnabled, DataFingerprint, RetrievedFromCache, Params)
                RetVal = DataValue
            End If
            Return RetVal
        End Function

        ''' <summary>
        ''' Executes a command and returns a single value
        ''' </summary>
        ''' <param name="Params"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CommandExecuteScalar(ByVal Params As FENSALIXDataCommandParameters) As Object
            Dim RetVal As Object
            RetVal = Me.CommandExecuteScalar(Of Object)(Params)
            ' A result whose runtime type is exactly Object() becomes Nothing, so this overload
            ' never returns an Object() array.
            If RetVal IsNot Nothing AndAlso RetVal.GetType Is GetType(Object()) Then RetVal = Nothing
            Return RetVal
        End Function
#End Region

#Region "FillDataTable"
        ''' <summary>
        ''' Executes a command and returns a row set
        ''' </summary>
        ''' <param name="Params"></param>
        ''' <returns></returns>
        Public Function CommandExecuteDataTable(ByVal Params As FENSALIXDataCommandParameters) As DataTable
            FENSALIXCheck.CheckNotNothing(Params, "Params")
            ' The table is created empty, so the fill path can cache the result when the cache
            ' level allows it.
            Dim RetVal As New DataTable
            CommandExecuteFillDataTable(Params, RetVal)
            Return RetVal
        End Function

        ''' <summary>
        ''' Executes a command and returns a row set
        ''' </summary>
        ''' <param name="Params"></param>
        ''' <param name="Table"></param>
        Public Sub CommandExecuteFillDataTable(ByVal Params As FENSALIXDataCommandParameters, ByVal Table As DataTable)
            CommandExecuteFillDataTable(Params, Table, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Executes a command and returns a row set
        ''' </summary>
        ''' <param name="Params"></param>
        ''' <param name="Table"></param>
        ''' <param name="DBInfoQueryWillBeExecutedUsing"></param>
        Public Overridable Sub CommandExecuteFillDataTable(ByVal Params As FENSALIXDataCommandParameters, ByVal Table As DataTable, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo)
            ' A plain DataTable still loads. Only a FENSALIXDataTable gets caching, load mode and
            ' a record of the command used.
            FENSALIXCheck.CheckNotNothing(Params, "Params")
            ' Only a FENSALIXDataTable supplies its own connection info, reads from the cache,
            ' records the command used and is stored to the cache. A plain DataTable is still
            ' filled by the provider.
            FENSALIXCheck.CheckNotNothing(Table, "Table")
            Dim myDataTableLoadTime As Stopwatch
            myDataTableLoadTime = Stopwatch.StartNew()
            Dim FENSALIXTable As FENSALIXDataTable = TryCast(Table, FENSALIXDataTable)
            Dim RetrievedFromCache As Boolean = False
            ' Captured so that only a load into an empty table is stored as this command's result.
            ' A table that already held rows is never cached.
            Dim PreviousCountBeforeLoad As Integer = Table.Rows.Count
            ' A caller-supplied query connection is only validated. Otherwise it is resolved from
            ' the table and then from Params, and GetDBInfo checks it there.
            If DBInfoQueryWillBeExecutedUsing Is Nothing Then
                DBInfoQueryWillBeExecutedUsing = GetDBInfo(FENSALIXTable, Params)
            Else
                CheckDBConnectionInfo(DBInfoQueryWillBeExecutedUsing)
            End If
            If DBInfoDataWillComeFrom Is Nothing AndAlso FENSALIXTable IsNot Nothing Then
                DBInfoDataWillComeFrom = FENSALIXTable.GetDBInfoDataWillComeFrom
            End If
            ' Falls back to the main system database as the data source used for the cache level
            ' and the cache lookups.
            If DBInfoDataWillComeFrom Is Nothing Then DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            Dim CacheLevel As CacheLevel
            ' Whether the command runs depends on the query connection, while the cache level and
            ' cache entries use the data-source connection. The two can differ.
            If DBInfoQueryWillBeExecutedUsing IsNot Nothing OrElse FENSALIXDatabaseConnectInfoList.Count <> 0 Then
                CacheLevel = FENSALIXDataCache.GetCacheLevel(Params, Table, False, DBInfoDataWillComeFrom)
                CountOfLoadCommandsExecuted += 1
                ' A cache read is wrapped in BeginLoadData/EndLoadData so rows go into the table
                ' in load mode.
                If FENSALIXTable IsNot Nothing AndAlso CacheLevel <> CacheLevel.Never Then
                    FENSALIXTable.BeginLoadData()
                    RetrievedFromCache = FENSALIXDataCache.RetrieveDataIntoTableIfExists(FENSALIXTable, Params, DBInfoDataWillComeFrom)
                    FENSALIXTable.EndLoadData()
                End If
                If Not RetrievedFromCache Then
                    If FENSALIXTable Is Nothing = False Then FENSALIXTable.BeginLoadData()
                    Params = PerformBasicFixesToSQL(Params)
                    ' Stores the command after the fixes, so the table records the SQL text that
                    ' actually ran.
                    If FENSALIXTable IsNot Nothing Then FENSALIXTable.DataCommandUsedToLoadData = Params
                    Provider.CommandExecuteFillDataTable(Params, DBInfoQueryWillBeExecutedUsing, Table)
                    If FENSALIXTable IsNot Nothing Then FENSALIXTable.EndLoadData()
                    ' Stores to the cache only when all of these hold: the table was empty before
                    ' the load, it is a FENSALIXDataTable, the level is not Never, and the table
                    ' allows caching. At OnlyEmptyResults a load returning 0 rows is stored, but
                    ' one returning 4 rows is not.
                    If PreviousCountBeforeLoad = 0 AndAlso FENSALIXTable IsNot Nothing AndAlso CacheLevel <> CacheLevel.Never AndAlso (CacheLevel <> VallaDor.CacheLevel.OnlyEmptyResults OrElse FENSALIXTable.Rows.Count <= 0) AndAlso FENSALIXTable.GetCanCache Then
                        FENSALIXDataCache.StoreDataFromTable(FENSALIXTable, Params, DBInfoDataWillComeFrom)
                    End If
                End If
                ' After a cache hit this counts the rows from the cache, and after a provider load
                ' the rows in the table.
                Dim CountAfterLoad As Integer = Table.Rows.Count
                Dim NameOfTable As String = ""
                If FENSALIXTable IsNot Nothing Then
                    NameOfTable = FENSALIXTable.TableName
                ElseIf Table IsNot Nothing Then
                    'Should not receive this clause in the table.  (should either be a FENSALIXDataTable or null)
                    NameOfTable = Table.TableName
                End If
                FENSALIXTrace.TraceMessage("Completed CommandExecuteFillDataTable '{2}' filled with {0} rows. Loaded from Cache = {1}", myDataTableLoadTime, FENSALIXTrace.LogOpSQLEnabled, CountAfterLoad, RetrievedFromCache, NameOfTable)

            End If
        End Sub

#End Region

#Region "FillDataSet"

        ''' <summary>
        ''' Unlike the other load paths, Params is not checked for Nothing here. The DataSet is
        ''' cached as a whole whenever the level is not Never, with no empty-before-load or
        ''' can-cache test.
        ''' </summary>
        Public Overridable Sub CommandExecuteFillDataSet(ByVal Params As FENSALIXDataCommandParameters, ByVal DataSet As DataSet, ParamArray TableNames() As String)
            Dim myDatalsetLoadTime As Stopwatch
            myDatalsetLoadTime = Stopwatch.StartNew()

            'COMPLETE FILL DATASET
            Dim DBInfo As FENSALIXDatabaseConnectInfo
            DBInfo = Me.GetDBInfo(True, Params)
            If DBInfo IsNot Nothing OrElse FENSALIXDatabaseConnectInfoList.Count <> 0 Then
                Dim CacheLevel As CacheLevel = FENSALIXDataCache.GetCacheLevel(Params, DBInfo)
                Dim RetrievedFromCache As Boolean = False
                CountOfLoadCommandsExecuted += 1
                If CacheLevel <> CacheLevel.Never Then
                    FENSALIXDataSet.BeginLoadData(DataSet)
                    RetrievedFromCache = FENSALIXDataCache.RetrieveDataIntoDataSetIfExists(DataSet, DBInfo, Params)
                    FENSALIXDataSet.EndLoadData(DataSet)
                End If
                If Not RetrievedFromCache Then
                    FENSALIXDataSet.BeginLoadData(DataSet)
                    Params = PerformBasicFixesToSQL(Params)
                    Provider.CommandExecuteFillDataSet(Params, DBInfo, DataSet, TableNames)
                    FENSALIXDataSet.EndLoadData(DataSet)

                    If DataSet IsNot Nothing AndAlso CacheLevel <> CacheLevel.Never Then
                        FENSALIXDataCache.StoreDataFromDataSet(DataSet, DBInfo, Params)
                    End If
                End If

            End If
        End Sub

        Public Sub CommandExecuteFillDataSet(ByVal Params As FENSALIXDataCommandParameters, ByVal DataSet As DataSet)
            ' A DataSet with exactly one table passes that table, so its name is sent to the
            ' provider. With zero or several tables the provider gets an empty name list.
            If DataSet.Tables.Count = 1 Then
                CommandExecuteFillDataSet(Params, DataSet, DataSet.Tables(0))
                Exit Sub
            Else
                CommandExecuteFillDataSet(Params, DataSet, New String() {})
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Turns tables into their names in the same order. A Nothing entry becomes an empty
        ''' string, so positions are kept.
        ''' </summary>
        Public Sub CommandExecuteFillDataSet(ByVal Params As FENSALIXDataCommandParameters, ByVal DataSet As DataSet, ParamArray Tables() As DataTable)
            Dim myTableNames As New List(Of String)
            For Each Table As DataTable In Tables
                If Table Is Nothing Then
                    myTableNames.Add("")
                Else
                    myTableNames.Add(Table.TableName)
                End If
            Next
            CommandExecuteFillDataSet(Params, DataSet, myTableNames.ToArray)
        End Sub

#End Region

#End Region

#Region "Save"

        Public Sub CommandExecuteSaveDataTable(ByVal SaveCommand As FENSALIXDataTableCommandParameters, ByVal Table As FENSALIXDataTable, ByVal rows() As DataRow, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
            Dim SaveTime As Stopwatch
            SaveTime = Stopwatch.StartNew()
            ' When DBInfo is Nothing it is resolved from the table with Nothing params, so no user
            ' DB suffix is applied. A supplied DBInfo is only validated.
            If DBInfo Is Nothing Then
                DBInfo = Me.GetDBInfo(Table, Nothing)
            Else
                CheckDBConnectionInfo(DBInfo)
            End If
            If DBInfo IsNot Nothing OrElse FENSALIXDatabaseConnectInfoList.Count <> 0 Then
                ' The level is computed with the save flag True. Saves never read the cache and
                ' only clear it afterwards.
                Dim CacheLevel As CacheLevel = FENSALIXDataCache.GetCacheLevel(Table, True, DBInfo)
                CountOfSaveCommandsExecuted += 1
                ' Collects the rows that are in the Added state before the provider saves them.
                Dim MyListOfRowsPreLoaded As New List(Of DataRow)
                For Each Row As DataRow In rows
                    If Row.RowState = DataRowState.Added Then MyListOfRowsPreLoaded.Add(Row)
                Next

                Try
                    ' The Catch only rethrows. The Finally block runs whether the save succeeds or
                    ' throws.
                    Provider.CommandExecuteSaveDataTable(SaveCommand, DBInfo, Table, rows)
                Catch ex As Exception
                    Throw
                Finally
                    ' Any pre-save Added row whose state the provider changed is accepted and then
                    ' marked Added again, so these rows leave this method in the Added state.
                    ' AcceptChanges is needed first because DataRow.SetAdded works only on
                    ' Unchanged rows.
                    For Each Row As DataRow In MyListOfRowsPreLoaded
                        If Row.RowState.Equals(DataRowState.Added) = False Then
                            Row.AcceptChanges()
                            Row.SetAdded()
                        End If
                    Next
                End Try

                Select Case CacheLevel
                    Case CacheLevel.Always, CacheLevel.ShortDurationOnly
                        ' Invalidates cached data for the table's source after the save, for the
                        ' same levels as CommandExecute.
                        FENSALIXDataCache.InvalidateCacheForDataSource(Table, True)
                End Select

                FENSALIXTrace.TraceMessage("Completed CommandExecuteSaveDataTable: {0}", SaveTime, FENSALIXTrace.LogOpSQLEnabled, SaveCommand)
            End If
        End Sub

        ''' <summary>
        ''' Throws FENSALIXTechnicalException with the broken rules text when the connection info
        ''' fails validation.
        ''' </summary>
        Public Overridable Sub CheckDBConnectionInfo(DBInfo As FENSALIXDatabaseConnectInfo)
            Dim BrokenRules As FENSALIXBrokenRulesList = Nothing
            BrokenRules = FENSALIXDatabaseConnectionLibrary.CheckDBConnectionInfo(DBInfo)
            If Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) Then
                Throw New FENSALIXTechnicalException("Unable to connect to database: " & BrokenRules.GetBrokenRulesText)
            End If
        End Sub

#End Region

#Region "Basic Fixes"

        ''' <summary>
        ''' Only CommandType.Text commands are changed. CommandText is rewritten on the passed
        ''' Params and that same object is returned.
        ''' </summary>
        Public Overridable Function PerformBasicFixesToSQL(ByVal Params As FENSALIXDataCommandParameters) As FENSALIXDataCommandParameters
            If Params.CommandType = CommandType.Text Then
                Params.CommandText = PerformBasicFixesToSQLString(Params.CommandText)
            End If
            Return Params
        End Function

        ''' <summary>
        ''' Runs the string fix first and then the tenant handling. Tenant ID lines are removed when
        ''' multi-tenant IDs are off and uncommented when they are on.
        ''' </summary>
        Public Overridable Function PerformBasicFixesToSQLString(ByVal sql As String) As String
            sql = FENSALIXStringLibrary.FixString(sql)

            If FENSALIXFeatures.UseMultiTenantID = False Then
                sql = FENSALIXDatabaseSciptLibrary.RemoveTenantIDLines(sql)
            Else
                sql = FENSALIXDatabaseSciptLibrary.UncommentTenantIDLines(sql)
            End If

            Return sql
        End Function

#End Region

    End Class
End Namespace
