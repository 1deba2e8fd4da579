' Copies calendar-event rows and their attendee rows from source tables into two tables in the
' message-store database. It builds and runs set-based SQL for this rather than moving rows
' through memory. DoSync walks each event table a subclass supplies: it reads and restamps the
' last sync time for that data source, narrows the event view, then runs insert-missing,
' mark-removed and update-changed statements for events, and the same three for that table's
' attendees. The event view is shared state: the add step adds a start-date filter and selects the
' columns later steps read, and the attendee add links its filter to that same view, so the step
' order in DoSync must be kept. Table names are prefixed with the message-store database name.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Every step is Overridable, so a subclass supplies the source tables, the attendee table and any
''' changed SQL. With the base members alone DoSync processes nothing, because the table list is
''' empty.
''' </summary>
Public Class FENSALIXSyncTeamsEventsWithAzureAD
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXSyncTeamsEventsWithAzureAD)


    Public Sub New()
        MyBase.New(False)
    End Sub


    ''' <summary>
    ''' Runs once per table from GetTablesForAzureADTeamsEvent. Events are added before the update
    ''' step runs. A new source row is inserted with LastModifiedDate set to now, so the update step
    ''' rewrites it only if its sync column is later than that stamp.
    ''' </summary>
    Public Overridable Sub DoSync()
        Dim axTables = GetTablesForAzureADTeamsEvent()
        For Each tblEvent In axTables
            ' One view per event table; every event step below changes and reuses this same view,
            ' and the attendee add links to it.
            Dim tTeamsEvent = FENSALIXDataViewDataSet.CreateDataView(tblEvent)
            ' Must be read before UpdateViewForAzureADTeamsEvent, which takes it. It is Nothing on
            ' the first run for this data source, and calling it twice would return the time just
            ' written.
            Dim LastSyncTime = GetLastSyncTime(tblEvent.DataSourceID)
            UpdateViewForAzureADTeamsEvent(tblEvent, tTeamsEvent, LastSyncTime)
            ' Add, then remove, then update; each is a single SQL statement against the
            ' message-store event table.
            UpdateDataForAzureADTeamsEventAdd(tblEvent, tTeamsEvent)
            UpdateDataForAzureADTeamsEventRemove(tblEvent, tTeamsEvent)
            UpdateDataForAzureADTeamsEventUpdate(tblEvent, tTeamsEvent)

            'attendee
            Dim tAttendee = GetTableForAzureADTeamsEventAttendee(tblEvent)
            Dim vAttendee = FENSALIXDataViewDataSet.CreateDataView(tAttendee)
            ' Gets the event table and view so its filter can be linked to the events that view
            ' selects, including the start-date filter set during the event add step.
            UpdateDataForAzureADTeamsAttendeeAdd(tAttendee, vAttendee, tblEvent, tTeamsEvent)
            UpdateDataForAzureADTeamsAttendeeRemove(tAttendee, vAttendee)
            UpdateDataForAzureADTeamsAttendeeUpdate(tAttendee, vAttendee)
        Next
    End Sub
    ''' <summary>
    ''' Returns the stamp from the previous run for this data source and stores the current time in
    ''' its place. Example: a stored row holding time T returns T and is saved with Now. With no
    ''' row, a new one is created with Now and the result is Nothing, so the first run has no lower
    ''' bound.
    ''' </summary>
    Public Overridable Function GetLastSyncTime(ByVal DataSourceID As Guid) As Date?

        Dim LastSyncTime As Date?

        Dim tAzureADTeamsSync As FENSALIX_AzureADTeamsSyncDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsSyncDataTable)()

        Dim vAzureADTeamsSync As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tAzureADTeamsSync)
        vAzureADTeamsSync.Columns.AddAllColumns()
        ' Only rows for this data source are loaded; FirstOrDefault takes the first if more than
        ' one comes back, and Nothing if none does.
        vAzureADTeamsSync.Filters.SetColumnFilter(tAzureADTeamsSync.SyncDataSourceIDColumn, DataSourceID)

        tAzureADTeamsSync.TableAdapter.Load(tAzureADTeamsSync, vAzureADTeamsSync)
        Dim rLastSyncAzureADTeamsSync As FENSALIX_AzureADTeamsSyncRow = tAzureADTeamsSync.Select().FirstOrDefault()

        If rLastSyncAzureADTeamsSync IsNot Nothing Then
            ' A blank stored time is treated like no row: the result stays Nothing, but the row is
            ' still restamped below.
            If Not IsBlank(rLastSyncAzureADTeamsSync.LastSyncTime) Then
                LastSyncTime = rLastSyncAzureADTeamsSync.LastSyncTime.Value
            End If
            ' The previous value was already copied into LastSyncTime, so overwriting the row here
            ' does not change what is returned.
            rLastSyncAzureADTeamsSync.LastSyncTime = Now
        Else
            Dim rNewAzureADTeamsSync As FENSALIX_AzureADTeamsSyncRow = tAzureADTeamsSync.NewRow()
            rNewAzureADTeamsSync.LastSyncTime = Now
            rNewAzureADTeamsSync.SyncDataSourceID = DataSourceID
            tAzureADTeamsSync.AddRow(rNewAzureADTeamsSync)
        End If

        ' Saves the new or restamped row before any of the sync SQL for this table runs.
        tAzureADTeamsSync.TableAdapter.BulkInsertOrReplace(tAzureADTeamsSync)

        Return LastSyncTime
    End Function
    ''' <summary>
    ''' Creates the list of Tabels for AzureAD Teams Event
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function GetTablesForAzureADTeamsEvent() As List(Of FENSALIXDataTable)

        ' Left empty here, so the base DoSync loop never runs. A subclass returns the source event
        ' tables, and each table's DataSourceID keys both its sync stamp and its rows in the
        ' message store.
        Dim axTables As New List(Of FENSALIXDataTable)

        Return axTables
    End Function

    ''' <summary>
    ''' DoSync calls this for each event table, so an override is required whenever
    ''' GetTablesForAzureADTeamsEvent returns anything.
    ''' </summary>
    Public Overridable Function GetTableForAzureADTeamsEventAttendee(ByVal tblEvent As FENSALIXDataTable) As FENSALIXDataTable
        Throw New FENSALIXTechnicalException("GetTableForAzureADTeamsEventAttendee must be overridden to find Attendee data")
    End Function
    ''' <summary>
    ''' Number of days since last sync time
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property NumberOfDaysBackToSyncFrom As Integer = 2

    ''' <summary>
    ''' Delegates to the table's own method with the previous sync time (Nothing on first run) and
    ''' the shared day count. That count defaults to 2 and is the same for every instance.
    ''' </summary>
    Public Overridable Sub UpdateViewForAzureADTeamsEvent(ByVal tblEvent As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet, ByVal LastSyncTime As Date?)
        tblEvent.UpdateViewForAzureADTeamsEvent(vEvent, LastSyncTime, NumberOfDaysBackToSyncFrom)
    End Sub


    ''' <summary>
    ''' This add the row that are isn't there yet (IE new to us)  
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsEventAdd(ByVal tblEvent As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet)
        ' Builds one INSERT ... SELECT so all missing events are copied by the database in a
        ' single call. The column list here and the aliases in
        ' UpdateDataForAzureADTeamsEventAdd_BuildSelect are matched by position, so a column added
        ' to one must be added to the other at the same place.
        Dim SqlLanguageFormatter = tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        ' Turned off before any SQL is generated from this table, including inside the select
        ' builder.
        tblEvent.AllowSQLParameters = False
        Dim tmFormatTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEvent", SqlLanguageFormatter)
        Dim tmSQL As String
        tmSQL = String.Format("INSERT INTO {0} ( {1},{2},{3},
                                                                         {4},
                                                                         {5},
                                                                         {6},
                                                                         {7},
                                                                         {8},
                                                                         {9},
                                                                         {10},
                                                                         {11},
                                                                         {12},
                                                                         {13})",
                              tmFormatTableName,
                              SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                              SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                              SqlLanguageFormatter.FormatDBObjectName("StartDate"),
                              SqlLanguageFormatter.FormatDBObjectName("EndDate"),
                              SqlLanguageFormatter.FormatDBObjectName("Body"),
                              SqlLanguageFormatter.FormatDBObjectName("OnlineMeetingProvider"),
                              SqlLanguageFormatter.FormatDBObjectName("IsOnlineMeeting"),
                              SqlLanguageFormatter.FormatDBObjectName("AllowNewTimeProposals"),
                              SqlLanguageFormatter.FormatDBObjectName("LocationDisplayName"),
                              SqlLanguageFormatter.FormatDBObjectName("Subject"),
                              SqlLanguageFormatter.FormatDBObjectName("TransactionID"),
                              SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                              SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))

        ' Returns the full SELECT ... FROM (...) AS alias text; it also changes vEvent, which the
        ' later steps reuse.
        Dim axSelectParts = UpdateDataForAzureADTeamsEventAdd_BuildSelect(tblEvent, vEvent)
        ' The select is counted before the insert runs, so the logged number is the events about
        ' to be added.
        LogRowCountIfNeeded(axSelectParts, tblEvent, "UpdateDataForAzureADTeamsEventAdd")

        tmSQL &= vbCrLf & axSelectParts

        ' Only this table's adapter is used to run the command; the SQL text and data source name
        ' come from the parameters built next.
        Dim tAzureADTeamsEvent = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()

        Dim Parameters = New FENSALIXDataCommandParameters(tmSQL, CommandType.Text, tblEvent.DataSourceName, tblEvent.UserProps)

        tAzureADTeamsEvent.TableAdapter.CommandExecute(Parameters, tAzureADTeamsEvent)

    End Sub


    ''' <summary>
    ''' Produces SELECT &lt;values&gt; FROM ( &lt;source select&gt; WHERE|AND NOT EXISTS (
    ''' &lt;message-store lookup&gt; ) ) AS &lt;alias&gt;_1_FENSALIX_AzureADTeamsEvent. The inner
    ''' source select applies the view's filters. The NOT EXISTS drops any source row whose first
    ''' primary key already has a message-store row for this data source, so reruns do not insert
    ''' duplicates.
    ''' </summary>
    Public Overridable Function UpdateDataForAzureADTeamsEventAdd_BuildSelect(ByVal tblEvent As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet) As String
        Dim SqlLanguageFormatter = tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        tblEvent.AllowSQLParameters = False
        Dim tmFormatTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEvent", SqlLanguageFormatter)

        Dim tmTableAlias As String = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter).GetDBObjectAlias(tblEvent.DataSourceDefinition)
        ' The source alias is unwrapped from its enclose characters so a suffix can go inside one
        ' enclosed name. With bracket enclosing, an alias [E] becomes E and then
        ' [E_1_FENSALIX_AzureADTeamsEvent]. All outer column references use this derived-table
        ' name.
        Dim tmTeamsEventTableName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tmTableAlias, tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharBegin, tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharEnd)
        'the _1_tablename always stays constant 
        tmTeamsEventTableName = SqlLanguageFormatter.FormatDBObjectName(tmTeamsEventTableName & "_1_FENSALIX_AzureADTeamsEvent")

        ' Only the first primary key column is used for matching, here and below; composite keys
        ' are matched on their first part only.
        Dim axPrimaryKeys = tblEvent.DataSourceDefinition.Columns.GetPrimaryKeyColumns()

        Dim OtherColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()

        ' Each call returns an expression over the derived-table name and also selects that source
        ' column in vEvent. These calls must therefore come before BuildSelectCommand below, or
        ' the inner select would not return the columns the outer select reads. Start date is the
        ' only required column; if its name is missing, BuildColumnFormat throws.
        Dim tmStartDateColFmt = BuildColumnFormat(tblEvent.GetTeamsEventStartDateColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.StartDateColumn, vEvent, True)
        Dim tmEndDateColFmt = BuildColumnFormat(tblEvent.GetTeamsEventEndDateColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.EndDateColumn, vEvent, False)
        Dim tmBodyColFmt = BuildColumnFormat(tblEvent.GetTeamsEventBodyColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.BodyColumn, vEvent, False)
        Dim tmOnlineMeetingProviderColFmt = BuildColumnFormat(tblEvent.GetTeamsEventOnlineMeetingProviderColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.OnlineMeetingProviderColumn, vEvent, False)
        Dim tmIsOnlineMeetingColFmt = BuildColumnFormat(tblEvent.GetTeamsIsOnlineMeetingColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.IsOnlineMeetingColumn, vEvent, False)
        Dim tmAllowNewTimeProposalsColFmt = BuildColumnFormat(tblEvent.GetTeamsAllowNewTimeProposalsColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.AllowNewTimeProposalsColumn, vEvent, False)
        Dim tmLocationDisplayNameColFmt = BuildColumnFormat(tblEvent.GetTeamsLocationDisplayNameColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.LocationDisplayNameColumn, vEvent, False)
        Dim tmSubjectColFmt = BuildColumnFormat(tblEvent.GetTeamsSubjectColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.SubjectColumn, vEvent, False)
        ' The first primary key value becomes RowPrimaryKeyValue, the key that the NOT EXISTS,
        ' remove and update steps join on.
        Dim tmPrimaryKeyColFmt = BuildColumnFormat(tblEvent.PrimaryKey.FirstOrDefault.ColumnName, tmTeamsEventTableName, SqlLanguageFormatter, OtherColumns.RowPrimaryKeyValueColumn, vEvent, False)

        Dim tmSelectSQL As String
        ' Values whose placeholders sit in quotes are written as string literals; SendingStatusID
        ' is the bare number 0. Guid.NewGuid and Now are evaluated once per call, so every row
        ' inserted by one run of this step shares one TransactionID and one LastModifiedDate.
        tmSelectSQL = String.Format("SELECT '{0}' AS {1},
                                {2} AS {3},
                                {4} AS {5},
                                {6} AS {7},
                                {8} AS {9},
                                {10} AS {11},
                                {12} AS {13},
                                {14} AS {15},
                                {16} AS {17},
                                {18} AS {19},
                                '{20}' AS {21},
                                {22} AS {23},
                                '{24}' AS {25} FROM (",
                                tblEvent.DataSourceID.ToString(), SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                tmPrimaryKeyColFmt, SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                tmStartDateColFmt, SqlLanguageFormatter.FormatDBObjectName("StartDate"),
                                tmEndDateColFmt, SqlLanguageFormatter.FormatDBObjectName("EndDate"),
                                tmBodyColFmt, SqlLanguageFormatter.FormatDBObjectName("Body"),
                                tmOnlineMeetingProviderColFmt, SqlLanguageFormatter.FormatDBObjectName("OnlineMeetingProvider"),
                                tmIsOnlineMeetingColFmt, SqlLanguageFormatter.FormatDBObjectName("IsOnlineMeeting"),
                                tmAllowNewTimeProposalsColFmt, SqlLanguageFormatter.FormatDBObjectName("AllowNewTimeProposals"),
                                tmLocationDisplayNameColFmt, SqlLanguageFormatter.FormatDBObjectName("LocationDisplayName"),
                                tmSubjectColFmt, SqlLanguageFormatter.FormatDBObjectName("Subject"),
                                Guid.NewGuid.ToString, SqlLanguageFormatter.FormatDBObjectName("TransactionID"),
                                0.ToString, SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                Now.ToString(SqlLanguageFormatter.DateAndTimeFormatWithMilliseconds), SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))

        ' Sort order is left out of the generated select, which here is only wrapped inside a
        ' derived table.
        vEvent.IgnoreSortOrder = True
        ' Rows without a start date are excluded. The filter stays on the shared view, so it also
        ' limits the events the attendee add links to.
        vEvent.Filters.SetColumnFilter(tblEvent.GetTeamsEventStartDateColumnName, GetType(DateTime), "", FilterOperator.OperatorNotIsBlank)

        Dim tmWhereNotExistsPart As String
        ' The source table's own select text, carrying the view's filters and the columns
        ' BuildColumnFormat selected above.
        tmWhereNotExistsPart = tblEvent.TableAdapter.BuildSelectCommand(tblEvent, tblEvent.DataSourceDefinition, vEvent, False, tblEvent.GetDBInfoDataWillComeFrom).CommandText
        Dim tmWhereNotPart As String
        ' Chooses how the NOT EXISTS is attached: if the view yields no WHERE clause it must open
        ' one, otherwise it is appended with AND.
        If tblEvent.TableAdapter.SQLLanguageWriter.BuildWhereClause(vEvent, True) = String.Empty Then
            tmWhereNotPart = " WHERE NOT EXISTS"
        Else
            tmWhereNotPart = " AND NOT EXISTS"
        End If

        Dim tEventNotExists = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()
        tEventNotExists.AllowSQLParameters = False
        Dim vEventNotExists = FENSALIXDataViewDataSet.CreateDataViewDefault(tEventNotExists)
        ' Selects only the key and data source columns of the message-store table, since the
        ' subquery only tests whether a row exists.
        vEventNotExists.Columns.EnsureColumnsAreSelected(True, False, tEventNotExists.RowPrimaryKeyValueColumn, tEventNotExists.DataSourceIDColumn)
        Dim tmFilterColumnValue = SqlLanguageFormatter.FormatDBObjectName(tmTableAlias) & "." & SqlLanguageFormatter.FormatDBObjectName(axPrimaryKeys.ElementAtOrDefault(0).DataSourceColumnName)
        ' Marked as an SQL-only expression so the right side is written as the outer alias.column
        ' reference, e.g. [E].[ID], not as a quoted value. This makes the subquery correlated with
        ' each source row.
        vEventNotExists.Filters.AddRow(LogicAndOr.And, tEventNotExists.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, tmFilterColumnValue).Expression2Type = ColumnType.SQLOnlyExpressionColumn
        ' Limits the lookup to this data source, so the same key stored under another data source
        ' does not block the insert.
        vEventNotExists.Filters.AddRow(LogicAndOr.And, tEventNotExists.DataSourceIDColumn, FilterOperator.OperatorEquals, tblEvent.DataSourceID)
        vEventNotExists.IgnoreSortOrder = True
        Dim tmWhereNotExistsPart1 As String = tEventNotExists.TableAdapter.BuildSelectCommand(tEventNotExists, tEventNotExists.DataSourceDefinition, vEventNotExists, False, tEventNotExists.GetDBInfoDataWillComeFrom).CommandText

        ' The two closing parentheses end the NOT EXISTS and the FROM ( opened at the end of
        ' tmSelectSQL. The derived table gets the suffixed name the outer columns refer to.
        Return String.Format("{0}{1}{2}( {3} ))  AS {4}", tmSelectSQL, tmWhereNotExistsPart, tmWhereNotPart, tmWhereNotExistsPart1, tmTeamsEventTableName)

    End Function
    ''' <summary>
    ''' Sets SendingStatusID to 4 on every message-store event of this data source whose
    ''' RowPrimaryKeyValue no longer exists as the first primary key in the source table. The source
    ''' table is read by name, without vEvent's filters. An event is therefore marked only when its
    ''' row is gone from the whole table, not when it falls outside the sync window.
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsEventRemove(ByVal tblEvent As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet)
        Dim SqlLanguageFormatter = tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter

        Dim tmFormatTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEvent", SqlLanguageFormatter)
        Dim tmPrimaryKeyColName As String = tblEvent.PrimaryKey.FirstOrDefault.ColumnName
        Dim tmUseToSyncColName As String = tblEvent.GetDateTimeColumnUseToSync().ColumnName
        Dim tOtherTeamsEvents = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()
        Dim vOtherTeamsEvents = FENSALIXDataViewDataSet.CreateDataViewDefault(tOtherTeamsEvents)

        Dim tmWhereChunk As String
        ' TE is the message-store alias. The data source test appears inside the subquery and
        ' again outside it, so only this data source's rows are considered.
        tmWhereChunk = String.Format("FROM {0} TE WHERE NOT EXISTS(SELECT * FROM  {1}
                                             WHERE {2} = TE.{3}
                                             AND TE.{4} = '{5}') 
                                             AND TE.{6} = '{7}'",
                                             tmFormatTableName,
                                             SqlLanguageFormatter.FormatDBObjectName(tblEvent.TableName),
                                             SqlLanguageFormatter.FormatDBObjectName(tmPrimaryKeyColName),
                                             SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                             SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                             tblEvent.DataSourceID.ToString,
                                             SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                             tblEvent.DataSourceID.ToString)


        Dim tmSQL As String
        tmSQL = String.Format("UPDATE {0} 
                                             SET {1} = {2}
                                             {3}",
                                              tmFormatTableName,
                                              SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                              4.ToString,
                                              tmWhereChunk)
        ' The count runs a SELECT * over the same FROM and WHERE, so it counts the rows about to
        ' be marked.
        LogRowCountIfNeeded("SELECT * " & tmWhereChunk, tblEvent, "UpdateDataForAzureADTeamsEventRemove")


        Dim Parameters As New FENSALIXDataCommandParameters
        Parameters.CommandText = tmSQL
        ' Runs on the source table's adapter; every value is already written into the text.
        tblEvent.TableAdapter.CommandExecute(Parameters, tblEvent)

    End Sub


    ''' <summary>
    ''' Rewrites message-store events whose source row changed since they were last written. Each
    ''' stored row is joined to its source row by first primary key and data source, and is updated
    ''' only when the source's sync date column is later than the stored LastModifiedDate. Example:
    ''' a source change at 10:05 against a stored 10:00 is rewritten and restamped with the current
    ''' time, so the next run skips it unless the source changes again.
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsEventUpdate(ByVal tblEvent As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet)
        Dim SqlLanguageFormatter = tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim tmFormatTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEvent", SqlLanguageFormatter)
        ' Unwrapped alias that names the joined source subquery; the column expressions below read
        ' from it.
        Dim tmTableAlias As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter).GetDBObjectAlias(tblEvent.DataSourceDefinition), tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharBegin, tblEvent.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharEnd)
        Dim OtherColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()
        ' These calls also select each mapped column in vEvent before the view is copied below, so
        ' the copy carries them into its select list.
        Dim tmStartDateColFmt = BuildColumnFormat(tblEvent.GetTeamsEventStartDateColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.StartDateColumn, vEvent, True)
        Dim tmEndDateColFmt = BuildColumnFormat(tblEvent.GetTeamsEventEndDateColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.EndDateColumn, vEvent, False)
        Dim tmBodyColFmt = BuildColumnFormat(tblEvent.GetTeamsEventBodyColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.BodyColumn, vEvent, False)
        Dim tmOnlineMeetingProviderColFmt = BuildColumnFormat(tblEvent.GetTeamsEventOnlineMeetingProviderColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.OnlineMeetingProviderColumn, vEvent, False)
        Dim tmIsOnlineMeetingColFmt = BuildColumnFormat(tblEvent.GetTeamsIsOnlineMeetingColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.IsOnlineMeetingColumn, vEvent, False)
        Dim tmAllowNewTimeProposalsColFmt = BuildColumnFormat(tblEvent.GetTeamsAllowNewTimeProposalsColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.AllowNewTimeProposalsColumn, vEvent, False)
        Dim tmLocationDisplayNameColFmt = BuildColumnFormat(tblEvent.GetTeamsLocationDisplayNameColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.LocationDisplayNameColumn, vEvent, False)
        Dim tmSubjectColFmt = BuildColumnFormat(tblEvent.GetTeamsSubjectColumnName, tmTableAlias, SqlLanguageFormatter, OtherColumns.SubjectColumn, vEvent, False)

        Dim tmPrimaryKeyColName As String = tblEvent.PrimaryKey.FirstOrDefault.ColumnName
        Dim tmUseToSyncColName As String = tblEvent.GetDateTimeColumnUseToSync().ColumnName

        Dim tOtherTeamsEvents = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)()
        Dim vOtherTeamsEvents = FENSALIXDataViewDataSet.CreateDataViewDefault(tOtherTeamsEvents)

        ' The sync date column must be in the select list because the WHERE compares it with
        ' LastModifiedDate.
        vEvent.Columns.EnsureColumnIsSelected(False, True, tmUseToSyncColName)
        ' The copy drops criteria, filters and sort orders and keeps only the column selection.
        ' The join therefore sees every source row rather than only the sync window, and the
        ' shared vEvent keeps its filters for the attendee steps.
        Dim vForUpdatedTeamsUser = vEvent.Copy
        vForUpdatedTeamsUser.Criteria.Clear()
        vForUpdatedTeamsUser.Filters.Clear()
        vForUpdatedTeamsUser.SortOrders.Clear()

        Dim tmWhereChunkResult = tblEvent.TableAdapter.BuildSelectCommand(tblEvent, tblEvent.DataSourceDefinition, vForUpdatedTeamsUser, False, tblEvent.DataSourceDefinition.GetDBInfoDataWillComeFrom)

        Dim tmWhereChunk As String
        ' Rows whose sync column is equal to, earlier than or NULL against LastModifiedDate fail
        ' the > test and are left untouched.
        tmWhereChunk = String.Format("FROM {0} TE INNER JOIN ({1}) AS {2}
                                            ON {3}.{4} = TE.{5}
                                            And TE.{6} = '{7}'
                                            WHERE {8}.{9} > TE.{10}",
                                             tmFormatTableName,
                                             tmWhereChunkResult.CommandText,
                                             SqlLanguageFormatter.FormatDBObjectName(tmTableAlias),
                                             SqlLanguageFormatter.FormatDBObjectName(tmTableAlias),
                                             SqlLanguageFormatter.FormatDBObjectName(tmPrimaryKeyColName),
                                             SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                             SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                             tblEvent.DataSourceID.ToString,
                                             SqlLanguageFormatter.FormatDBObjectName(tmTableAlias),
                                             SqlLanguageFormatter.FormatDBObjectName(tmUseToSyncColName),
                                             SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))


        Dim tmSQL As String
        ' Sets every mapped field from the joined source row; optional columns with no source name
        ' fall back to their default or NULL through BuildColumnFormat. TransactionID,
        ' DataSourceID and RowPrimaryKeyValue keep the values they were inserted with, and
        ' SendingStatusID goes back to 0.
        tmSQL = String.Format("UPDATE {0} SET {1} = {2},
                                            {3} = '{4}',
                                            {5} = {6},
                                            {7} = {8},
                                            {9} = {10},
                                            {11} = {12},
                                            {13} = {14},
                                            {15} ={16},
                                            {17} = {18},
                                            {19} = {20}
                                            {21}",
                                            tmFormatTableName,
                                            SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                            0.ToString,
                                            SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"),
                                            Now.ToString(SqlLanguageFormatter.DateAndTimeFormatWithMilliseconds),
                                            SqlLanguageFormatter.FormatDBObjectName("StartDate"),
                                            tmStartDateColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("EndDate"),
                                            tmEndDateColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("Body"),
                                            tmBodyColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("LocationDisplayName"),
                                            tmLocationDisplayNameColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("Subject"),
                                            tmSubjectColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("IsOnlineMeeting"),
                                            tmIsOnlineMeetingColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("OnlineMeetingProvider"),
                                            tmOnlineMeetingProviderColFmt,
                                            SqlLanguageFormatter.FormatDBObjectName("AllowNewTimeProposals"),
                                            tmAllowNewTimeProposalsColFmt,
                                            tmWhereChunk)
        ' The chunk starts with FROM, so the logged count is the number of joined rows that will
        ' be rewritten.
        LogRowCountIfNeeded(tmWhereChunk, tblEvent, "UpdateDataForAzureADTeamsEventUpdate")


        Dim Parameters As New FENSALIXDataCommandParameters
        Parameters.CommandText = tmSQL
        tblEvent.TableAdapter.CommandExecute(Parameters, tblEvent)

    End Sub
    ''' <summary>
    ''' Inserts attendees that belong to events in the event view and are not yet in the
    ''' message-store attendee table. It uses the same INSERT ... SELECT FROM ( ... NOT EXISTS ... )
    ''' AS alias shape as the event add. EventRowPrimaryKeyValue is read from the column the
    ''' attendee table names for its event, which ties each attendee to an event's
    ''' RowPrimaryKeyValue.
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsAttendeeAdd(ByVal tblAttendee As FENSALIXDataTable, ByVal vAttendee As FENSALIXDataViewDataSet, tTeamsEvent As FENSALIXDataTable, vTeamsEvent As FENSALIXDataViewDataSet)
        ' Turned off before the view's SQL is generated below.
        tblAttendee.AllowSQLParameters = False
        Dim SqlLanguageFormatter = tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim tmTableAlias As String = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter).GetDBObjectAlias(tblAttendee.DataSourceDefinition)
        Dim tmAttendeePartOfTeamsEvent = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tmTableAlias, tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharBegin, tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharEnd)
        ' With bracket enclosing, an attendee alias [A] becomes
        ' [A_1_FENSALIX_AzureADTeamsEventAttendee], the derived-table name the outer select reads
        ' from.
        tmAttendeePartOfTeamsEvent = SqlLanguageFormatter.FormatDBObjectName(tmAttendeePartOfTeamsEvent & "_1_FENSALIX_AzureADTeamsEventAttendee")

        Dim OtherColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventAttendeeDataTable)()

        ' No attendee column is required; a missing one becomes its target default or NULL. Each
        ' call also selects the source column in vAttendee, which must happen before the select
        ' command is built below.
        Dim tmEmailAddressColFmt = BuildColumnFormat(tblAttendee.GetTeamsEmailColumnName, tmAttendeePartOfTeamsEvent, SqlLanguageFormatter, OtherColumns.EmailAddressColumn, vAttendee, False)
        Dim tmNameColFmt = BuildColumnFormat(tblAttendee.GetTeamsNameColumnName, tmAttendeePartOfTeamsEvent, SqlLanguageFormatter, OtherColumns.NameColumn, vAttendee, False)

        Dim tmTeamsEventIDColFmt = BuildColumnFormat(tblAttendee.GetTeamsAzureADTeamsEventIDColumnName(tTeamsEvent), tmAttendeePartOfTeamsEvent, SqlLanguageFormatter, OtherColumns.EventRowPrimaryKeyValueColumn, vAttendee, False)
        Dim tmPrimaryKeyColFmt = BuildColumnFormat(tblAttendee.PrimaryKey.FirstOrDefault.ColumnName, tmAttendeePartOfTeamsEvent, SqlLanguageFormatter, OtherColumns.RowPrimaryKeyValueColumn, vAttendee, False)

        Dim tmFormatAttendeeTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEventAttendee", SqlLanguageFormatter)
        Dim tmInsertPartSQL As String
        tmInsertPartSQL = String.Format("INSERT INTO {0}  ({1},
                                                                          {2},
                                                                          {3},
                                                                          {4},
                                                                          {5},
                                                                          {6},
                                                                          {7}) ",
                                     tmFormatAttendeeTableName,
                                     SqlLanguageFormatter.FormatDBObjectName("EventRowPrimaryKeyValue"),
                                     SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                     SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                     SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                     SqlLanguageFormatter.FormatDBObjectName("EmailAddress"),
                                     SqlLanguageFormatter.FormatDBObjectName("Name"),
                                     SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))

        Dim tmSelectPartSQL As String
        ' Aliases match the insert list by position. Only DataSourceID and LastModifiedDate are
        ' quoted, SendingStatusID is the bare number 0, and Now is evaluated once, so attendees
        ' inserted together share one LastModifiedDate.
        tmSelectPartSQL = String.Format("SELECT {0} AS {1}, 
                               '{2}'  AS {3},
                               {4}  AS {5},
                               {6} AS {7},
                               {8} AS {9},
                               {10} AS {11},
                               '{12}' AS {13} FROM (",
                           tmTeamsEventIDColFmt, SqlLanguageFormatter.FormatDBObjectName("EventRowPrimaryKeyValue"),
                           tblAttendee.DataSourceID.ToString(), SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                           SqlLanguageFormatter.FormatDBObjectName(tmPrimaryKeyColFmt), SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                           0.ToString, SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                           tmEmailAddressColFmt, SqlLanguageFormatter.FormatDBObjectName("EmailAddress"),
                           tmNameColFmt, SqlLanguageFormatter.FormatDBObjectName("Name"),
                           Now.ToString(SqlLanguageFormatter.DateAndTimeFormatWithMilliseconds), SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))

        vAttendee.IgnoreSortOrder = True
        ' Links vAttendee's filter to the event view so only attendees of events that view selects
        ' are read. When both tables share a data source the overload taking Guid.Empty is used;
        ' otherwise the one without it is used.
        If tTeamsEvent.DataSourceID = tblAttendee.DataSourceID Then
            vAttendee.Filters.AddLinkedFilter(vTeamsEvent, Guid.Empty)
        Else
            vAttendee.Filters.AddLinkedFilter(vTeamsEvent)
        End If

        Dim tmWhereNotExistsResult = tblAttendee.TableAdapter.BuildSelectCommand(tblAttendee, tblAttendee.DataSourceDefinition, vAttendee, False, tblAttendee.GetDBInfoDataWillComeFrom)
        Dim tmWhereNotExistsPart As String = tmWhereNotExistsResult.CommandText
        Dim tmWhereNotPart As String
        ' As in the event add: NOT EXISTS opens the WHERE clause when the view produced none,
        ' otherwise it is appended with AND.
        If tblAttendee.TableAdapter.SQLLanguageWriter.BuildWhereClause(vAttendee, True) = String.Empty Then
            tmWhereNotPart = " WHERE NOT EXISTS"
        Else
            tmWhereNotPart = " AND NOT EXISTS"
        End If

        Dim tAttendeeNotExists = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventAttendeeDataTable)()
        tAttendeeNotExists.AllowSQLParameters = False
        Dim vAttendeeNotExists = FENSALIXDataViewDataSet.CreateDataViewDefault(tAttendeeNotExists)
        vAttendeeNotExists.Columns.EnsureColumnsAreSelected(True, False, tAttendeeNotExists.RowPrimaryKeyValueColumn, tAttendeeNotExists.DataSourceIDColumn)
        Dim AttendeePrimaryKey = tblAttendee.PrimaryKey.FirstOrDefault().ColumnName
        Dim tmFilterColumnValue = SqlLanguageFormatter.FormatDBObjectName(tmTableAlias) & "." & SqlLanguageFormatter.FormatDBObjectName(AttendeePrimaryKey)
        ' SQL-only expression, so the right side is the outer alias.column text and the lookup is
        ' correlated with each attendee row.
        vAttendeeNotExists.Filters.AddRow(LogicAndOr.And, tAttendeeNotExists.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, tmFilterColumnValue).Expression2Type = ColumnType.SQLOnlyExpressionColumn
        vAttendeeNotExists.Filters.AddRow(LogicAndOr.And, tAttendeeNotExists.DataSourceIDColumn, FilterOperator.OperatorEquals, tblAttendee.DataSourceID)
        vAttendeeNotExists.IgnoreSortOrder = True
        Dim tmWhereNotExistsResult1 = tAttendeeNotExists.TableAdapter.BuildSelectCommand(tAttendeeNotExists, tAttendeeNotExists.DataSourceDefinition, vAttendeeNotExists, False, tAttendeeNotExists.GetDBInfoDataWillComeFrom)
        Dim tmWhereNotExistsPart1 As String = tmWhereNotExistsResult1.CommandText
        ' Parameters built for the lookup are copied onto the outer command. Only that command is
        ' executed, and its text will contain both parts.
        For Each Parameter In tmWhereNotExistsResult1.Parameters
            tmWhereNotExistsResult.AddParameter(Parameter.ParameterName, Parameter.Value)
        Next

        Dim tmSelect As String

        tmSelect = String.Format("{0}{1}{2}( {3})) AS {4}",
                             tmSelectPartSQL,
                             tmWhereNotExistsPart,
                             tmWhereNotPart,
                             tmWhereNotExistsPart1,
                             tmAttendeePartOfTeamsEvent)
        LogRowCountIfNeeded(tmSelect, tblAttendee, "UpdateDataForAzureADTeamsAttendeeAdd")
        tmWhereNotExistsPart = String.Format("{0}{1}{2}", tmInsertPartSQL, vbCrLf, tmSelect)
        ' The outer command keeps its parameters, including any from the linked filter, while its
        ' text is replaced with the full INSERT ... SELECT.
        tmWhereNotExistsResult.CommandText = tmWhereNotExistsPart

        ' Runs through the message-store attendee table's adapter, with tblAttendee given as the
        ' table argument.
        tAttendeeNotExists.TableAdapter.CommandExecute(tmWhereNotExistsResult, tblAttendee)
    End Sub

    ''' <summary>
    ''' Sets SendingStatusID to 4 on attendees of this data source whose RowPrimaryKeyValue is no
    ''' longer found as the first primary key in the source attendee table. The source table is read
    ''' by name with no view filters, so the event window does not limit which attendees are marked.
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsAttendeeRemove(ByVal tblAttendee As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet)
        Dim SqlLanguageFormatter = tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim tmFormatAttendeeTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEventAttendee", SqlLanguageFormatter)
        Dim tmPrimaryKeyColName As String = tblAttendee.PrimaryKey.FirstOrDefault.ColumnName
        Dim tTeamsEvents = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventAttendeeDataTable)()

        Dim tmUseToSyncColName As String = tblAttendee.GetDateTimeColumnUseToSync().ColumnName
        Dim vTeamsEvents = FENSALIXDataViewDataSet.CreateDataViewDefault(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventDataTable)())

        Dim tmWhereChunk As String
        tmWhereChunk = String.Format("FROM {0} TE WHERE NOT EXISTS(SELECT * FROM  {1}
                                      WHERE {2} = TE.{3}
                                      And TE.{4} = '{5}') 
                                      And TE.{6} = '{7}'",
                                      tmFormatAttendeeTableName,
                                      SqlLanguageFormatter.FormatDBObjectName(tblAttendee.TableName),
                                      SqlLanguageFormatter.FormatDBObjectName(tmPrimaryKeyColName),
                                      SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                      SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                      tblAttendee.DataSourceID.ToString,
                                      SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                      tblAttendee.DataSourceID.ToString)

        Dim tmSQL As String
        tmSQL = String.Format("UPDATE {0} 
                                      SET {1} = {2}
                                      {3}",
                                      tmFormatAttendeeTableName,
                                      SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                      4.ToString,
                                      tmWhereChunk)
        ' The chunk starts with FROM, so the logged count is the number of attendee rows the
        ' UPDATE will mark.
        LogRowCountIfNeeded(tmWhereChunk, tblAttendee, "UpdateDataForAzureADTeamsAttendeeRemove")


        Dim Parameters As New FENSALIXDataCommandParameters
        Parameters.CommandText = tmSQL
        tblAttendee.TableAdapter.CommandExecute(Parameters, tblAttendee)
    End Sub
    ''' <summary>
    ''' Rewrites EmailAddress and Name for stored attendees whose source sync date is later than the
    ''' stored LastModifiedDate. It then restamps LastModifiedDate with the current time and sets
    ''' SendingStatusID to 0. DoSync passes the attendee view in as vEvent.
    ''' </summary>
    Public Overridable Sub UpdateDataForAzureADTeamsAttendeeUpdate(ByVal tblAttendee As FENSALIXDataTable, ByVal vEvent As FENSALIXDataViewDataSet)
        Dim SqlLanguageFormatter = tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter
        Dim tTeamsEventAttendee = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsEventAttendeeDataTable)()

        Dim vTeamsEventAttendee = FENSALIXDataViewDataSet.CreateDataViewDefault(tTeamsEventAttendee)

        Dim SqlLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)

        Dim tmAzureADAttendeeTableName = FormatDbObjectName("_FENSALIX_AzureADTeamsEventAttendee", SqlLanguageFormatter)
        Dim tmTableAlias As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(SqlLanguageWriter.GetDBObjectAlias(tblAttendee.DataSourceDefinition), tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharBegin, tblAttendee.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.DBObjectEncloseCharEnd)
        ' Formatted once and reused for the join alias and the WHERE comparison.
        tmTableAlias = SqlLanguageFormatter.FormatDBObjectName(tmTableAlias)

        Dim tmEmailAddressColFmt = BuildColumnFormat(tblAttendee.GetTeamsEmailColumnName, tmTableAlias, SqlLanguageFormatter, tTeamsEventAttendee.EmailAddressColumn, vEvent, False)
        Dim tmNameColFmt = BuildColumnFormat(tblAttendee.GetTeamsNameColumnName, tmTableAlias, SqlLanguageFormatter, tTeamsEventAttendee.NameColumn, vEvent, False)

        Dim tmPrimaryKeyColName As String = tblAttendee.PrimaryKey.FirstOrDefault.ColumnName
        Dim tmUseToSyncColName As String = tblAttendee.GetDateTimeColumnUseToSync().ColumnName

        ' The sync column must be selected before the copy so the WHERE can compare it.
        vEvent.Columns.EnsureColumnIsSelected(False, True, tmUseToSyncColName)
        ' The copy has no criteria, filters or sort orders, so every source attendee is joined,
        ' not only those linked to the current event window.
        Dim vForUpdatedTeamsUser = vEvent.Copy
        vForUpdatedTeamsUser.Criteria.Clear()
        vForUpdatedTeamsUser.Filters.Clear()
        vForUpdatedTeamsUser.SortOrders.Clear()

        Dim tmWhereChunkResult = tblAttendee.TableAdapter.BuildSelectCommand(tblAttendee, tblAttendee.DataSourceDefinition, vForUpdatedTeamsUser, False, tblAttendee.DataSourceDefinition.GetDBInfoDataWillComeFrom)

        Dim tmWhereChunk As String
        tmWhereChunk = String.Format("FROM {0} TE INNER JOIN ({1})  
                                        AS {2} On {3}.{4} =  TE.{5}  
                                        And TE.{6} = '{7}'  
                                        WHERE {8}.{9}>  TE.{10}",
                                             tmAzureADAttendeeTableName,
                                             tmWhereChunkResult.CommandText,
                                             tmTableAlias,
                                             tmTableAlias,
                                             SqlLanguageFormatter.FormatDBObjectName(tmPrimaryKeyColName),
                                             SqlLanguageFormatter.FormatDBObjectName("RowPrimaryKeyValue"),
                                             SqlLanguageFormatter.FormatDBObjectName("DataSourceID"),
                                             tblAttendee.DataSourceID.ToString,
                                             tmTableAlias,
                                             SqlLanguageFormatter.FormatDBObjectName(tmUseToSyncColName),
                                             SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"))

        Dim tmSQL As String
        ' Only email, name, status and modified date change; the event key, data source and key
        ' keep their inserted values.
        tmSQL = String.Format("UPDATE {0}  SET {1}  = {2}, 
                                        {3} = {4}, 
                                        {5} = {6}, 
                                        {7} = '{8}' 
                                        {9}",
                                      tmAzureADAttendeeTableName,
                                      SqlLanguageFormatter.FormatDBObjectName("SendingStatusID"),
                                      0.ToString,
                                      SqlLanguageFormatter.FormatDBObjectName("EmailAddress"),
                                      tmEmailAddressColFmt,
                                      SqlLanguageFormatter.FormatDBObjectName("Name"),
                                      tmNameColFmt,
                                      SqlLanguageFormatter.FormatDBObjectName("LastModifiedDate"),
                                      Now.ToString(SqlLanguageFormatter.DateAndTimeFormatWithMilliseconds),
                                      tmWhereChunk)
        ' The chunk starts with FROM, so the count is the number of attendee rows that will be
        ' rewritten.
        LogRowCountIfNeeded(tmWhereChunk, tblAttendee, "UpdateDataForAzureADTeamsAttendeeUpdate")

        Dim Parameters As New FENSALIXDataCommandParameters
        Parameters.CommandText = tmSQL
        tblAttendee.TableAdapter.CommandExecute(Parameters, tblAttendee)

    End Sub

    ''' <summary>
    ''' Turns a source column name into an SQL expression for the generated statements. An empty
    ''' name throws when the column is required; otherwise it yields the target column's default as
    ''' a literal, or NULL when there is no default. A name wrapped in single quotes, e.g. 'Teams',
    ''' is a constant and is returned unchanged. Any other name is selected in vEvent and returned
    ''' as TableName.column, e.g. [E_1_X].[Subject].
    ''' </summary>
    Public Overridable Function BuildColumnFormat(ByVal columnName As String, ByVal TableName As String, ByVal SqlLanguageFormatter As CCCSQLLanguageFormatter, ByVal columnInTeams As FENSALIXDataColumn, ByVal vEvent As FENSALIXDataViewDataSet, ByVal IsRequiredColumn As Boolean) As String
        If Len(columnName) = 0 Then
            If IsRequiredColumn Then
                Throw New FENSALIXBusinessException("The Data Source table '" & TableName & "' doesn't provide the required '" & columnName & "' column. NOTE: This is done using the GetTeamsEvent*ColumnName overridable method.")
            Else
                'If no column is provided, then default to the default value for that column.
                If columnInTeams IsNot Nothing AndAlso columnInTeams.DataSourceColumnInfo IsNot Nothing AndAlso Len(columnInTeams.DataSourceColumnInfo.DefaultValue) > 0 Then
                    ' The default comes from the target message-store column's info, not from the
                    ' source, and is converted to a literal for this SQL dialect.
                    Dim tmDefaultValue = columnInTeams.DataSourceColumnInfo.DefaultValue
                    tmDefaultValue = SqlLanguageFormatter.GetLiteralValue(tmDefaultValue, True, columnInTeams.DataSourceColumnInfo, True)
                    Return tmDefaultValue
                Else
                    Return "NULL"
                End If
            End If
        ElseIf columnName.StartsWith("'") AndAlso columnName.EndsWith("'") Then
            Return columnName
        End If
        ' Selecting the column here is what makes the inner source select return it; constants and
        ' defaults need no source column, so they return before this line.
        vEvent.Columns.EnsureColumnIsSelected(True, False, columnName)
        Return SqlLanguageFormatter.FormatDBObjectName(TableName) & "." & SqlLanguageFormatter.FormatDBObjectName(columnName)
    End Function

    ''' <summary>
    ''' Prefixes a table name with the message-store database's physical name. When the current
    ''' connection's provider is System.Data.SqlClient (compared case-insensitively), the form is
    ''' db..table, which leaves the schema to the default; other providers get db.table. Example
    ''' with brackets: database Msg and table _FENSALIX_AzureADTeamsEvent give
    ''' [Msg]..[_FENSALIX_AzureADTeamsEvent].
    ''' </summary>
    Public Overridable Function FormatDbObjectName(ByVal TableName As String, ByVal SqlLanguageFormatter As CCCSQLLanguageFormatter) As String
        If FENSALIXDatabaseConnectInfo.CurrentDBInfo.ProviderName.ToLower = "system.data.sqlclient" Then
            Return String.Format("{0}..{1}", SqlLanguageFormatter.FormatDBObjectName(FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo().PhysicalDatabaseName), SqlLanguageFormatter.FormatDBObjectName(TableName))
        Else
            Return String.Format("{0}.{1}", SqlLanguageFormatter.FormatDBObjectName(FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo().PhysicalDatabaseName), SqlLanguageFormatter.FormatDBObjectName(TableName))
        End If
    End Function

#Region "Row Count testing support"
    ''' <summary>
    ''' Shared switch; while False, LogRowCountIfNeeded does nothing and runs no extra query.
    ''' </summary>
    Public Shared Property IncludeTestRowCountLogging As Boolean = False
    ''' <summary>
    ''' Shared by all instances and keyed by data source name, a space and the step name; each run
    ''' overwrites the previous count for that key.
    ''' </summary>
    Public Shared Property CountLogging As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Runs an extra COUNT query before a step's modifying statement, so the count reflects the
    ''' rows about to change. Text starting with FROM gets SELECT COUNT(*) put in front; anything
    ''' else is wrapped as derived table T. A null result is recorded as 0.
    ''' </summary>
    Public Sub LogRowCountIfNeeded(ByVal SelectSQL As String, ByVal table As FENSALIXDataTable, ByVal SyncName As String)
        If IncludeTestRowCountLogging Then
            Dim sql As String = ""
            If SelectSQL.StartsWith("FROM ", StringComparison.OrdinalIgnoreCase) Then
                sql = "SELECT COUNT(*) " & SelectSQL
            Else
                sql = "SELECT COUNT(*) FROM (" & SelectSQL & ") AS T"
            End If
            ' Uses the table's data source name and no user properties, through the table's data
            ' command library.
            Dim Count = table.TableAdapter.DataCommandLibrary.CommandExecuteScalar(Of Integer?)(New DataAccess.FENSALIXDataCommandParameters(sql, CommandType.Text, table.DataSourceName, CType(Nothing, FENSALIXUserProps)))
            CountLogging(table.DataSourceName & " " & SyncName) = Count.GetValueOrDefault
            FENSALIXTrace.TraceMessage("FENSALIXSync row count " & Count.GetValueOrDefault.ToString & " in query for DataSource " & table.DataSourceName & " info:" & SyncName)
        End If

    End Sub
#End Region

End Class
