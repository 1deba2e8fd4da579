Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports FENSALIXDataAccess = EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Provides a mechanism to store the most recently accessed records.
''' </summary>
Public Class FENSALIX_RecentRecordDataTable
    Inherits baseFENSALIX_RecentRecordDataTable
#Region " Member Variables & Types "
    ''' <summary>
    ''' Starts at construction, so the first periodic save waits a full
    ''' RecentRecordSaveFrequency after the table is created.
    ''' </summary>
    Friend m_dtRecentRecordsLastSaved As Date = FENSALIXDateTimeLibrary.Now

#Region " FENSALIX_RecentRecordDataTable_Loading model "
    '' The FENSALIX_RecentRecordDataTable_Loading model allows each DataSource to load its recent records when it is needed, and only once since the last time it was saved.
    Private m_dictLoadedRecordsForDataSources As New Dictionary(Of Guid, Boolean)
#End Region

    Private m_blnAlwaysRemoveUnneededRecordsWhenLoading As Boolean = False
#End Region

#Region " Constructors "

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Override to indicate that IDE use is intended, and to suppress the Obsolete constructor warning "

    '' Without Intellisense, the IDE constructor has no parameters.
    '' To both indicate that IDE usage is intended, and yet to avoid accidentally calling a no-argument constructor
    '' with the Intellisense constructor, this constructor is explicitly different and suppresses the Obsolete warning.
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region

#End Region

#Region " Validation "

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' PKKeyValueColumn is not marked DBIsRequired in the schema, so the non-null rule is
    ''' enforced here.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(Row As FENSALIX_RecentRecordRow)
        MyBase.CustomValidateRow(Row)
        If Row.IsNull(Row.Table.PKKeyValueColumn) Then
            Row.BrokenRules.Add("The value for 'PKKeyValue' cannot be NULL", EnforcementLevel.StrictEnforcement)
        End If
    End Sub

#End Region

#Region " AddOrReplaceRow "

    ''' <summary>
    ''' A record is identified by user, data source and PK value together. On a match only
    ''' RowDescription and LastAccessed are copied and NewRow is dropped, so the existing
    ''' RecentRecordID is kept and no row is added.
    ''' </summary>
    Public Sub AddOrReplaceRow(ByVal NewRow As FENSALIX_RecentRecordRow)
        '' Make sure that the row is valid
        FENSALIXCheck.CheckNotNothing(NewRow, "NewRow")
        FENSALIXCheck.CheckCondition(Not NewRow.IsNull(NewRow.Table.PKKeyValueColumn), "The PKKeyValueColumn for the recent record row has no value")

        Dim SqlFormatter As New FENSALIXDataAccess.CCCSQLLanguageFormatterADONET '' This is meant to be a database-representation of the rows. The specific RDBMS used does not matter for the purpose of this code, since it is basic SQL.
        '' See if there is a matching record which is already loaded and can act as the RecentRecord container. (There will never be another record from the same DataSource and keyed off the same PK value).
        Dim strSelectSimilarRow As String = String.Format("{0}={1} AND {2}={3} AND {4}='{5}'", _
           SqlFormatter.FormatDBObjectName(Me.SystemUserIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(NewRow.SystemUserID.Value), _
           SqlFormatter.FormatDBObjectName(Me.DataSourceIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(NewRow.DataSourceID.Value), _
           SqlFormatter.FormatDBObjectName(Me.PKKeyValueColumn.ColumnName), NewRow.PKKeyValue.Replace("'", "''"))
        ' The filter uses DataTable.Select syntax. Quotes in the PK value are doubled so the
        ' literal stays closed, e.g. ab'c becomes 'ab''c'. Only the first match is updated.
        Dim SimilarRows() As FENSALIX_RecentRecordRow = [Select](strSelectSimilarRow)
        If SimilarRows.Length >= 1 Then '' We found a similar record - overwrite that record's information, and move on.
            SimilarRows(0).RowDescription = NewRow.RowDescription
            SimilarRows(0).LastAccessed = NewRow.LastAccessed
            Exit Sub
        Else
            '' No similar records were found - so add the new record to this table.
            Rows.Add(NewRow)
        End If
    End Sub

#End Region

#Region " Create Row "

    ''' <summary>
    ''' Builds a row for the current user without adding it to the table; pass it to
    ''' AddOrReplaceRow. Throws unless the source table has exactly one primary key column and
    ''' its value is not null.
    ''' </summary>
    Public Function NewRowFromDataRow(ByVal Row As FENSALIXDataRow) As FENSALIX_RecentRecordRow
        '' Check parameters
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        '' Create the row
        Dim RecentRow As FENSALIX_RecentRecordRow = NewRow()
        RecentRow.RecentRecordID = Guid.NewGuid()
        ' 255 matches RowDescriptionColumn.MaxLength.
        RecentRow.RowDescription = FENSALIXStringLibrary.TruncateText(255, Row.GetRowDescription(), True)
        RecentRow.SystemUserID = FENSALIX_SystemUserDataTable.CurrentSystemUserID
        RecentRow.LastAccessed = FENSALIXDateTimeLibrary.Now
        RecentRow.DataSourceID = Row.Table.DataSourceID
        '' currently the PK can be, at most, a series of columns. This gets the first 1 of them, to ensure PK Columns like _ID or Name get stored.
        '' The other option would be to add a PKColumnNames column rather than a PKKeyValue column - but the purpose of this is to enable quick lookup, and identification. There isn't a specific reason that all columns must be recorded - I'd rather have a pseudo-Primary Key-ish column than a reversed-concatenated list of columns.
        FENSALIXCheck.CheckCondition(Row.Table.PrimaryKey.Length = 1, "There must only be 1 PK Value to add as a recent record")
        '' Only add records with a non-null PK - otherwise we don't have a unique ID for the record we've loaded.
        FENSALIXCheck.CheckCondition(Not Row.IsNull(Row.Table.PrimaryKey(0)), "PK cannot be NULL")
        ' Stored as text, so a Guid or integer key is matched by its string form in
        ' AddOrReplaceRow.
        RecentRow.PKKeyValue = Row(Row.Table.PrimaryKey(0)).ToString
        Return RecentRow
    End Function

#End Region

#Region " Remove Unneeded Rows "

    ''' <summary>Deletes expired rows from this datatable</summary>
    ''' <param name="blnRemoveExpiredRecords">If False, then no rows will be deleted based upon the date the row was last accessed.</param>
    Public Sub RemoveUnneededRecords(ByVal blnRemoveExpiredRecords As Boolean, DataSourceID As Guid?)
        '' This function just needs to do one thing - decide which rows shouldn't be in this table, 
        '' given the settings and also which rows shouldn't be saved, given the record limit and expiration cutoff.

        '' Only delete the expired rows if the Settings called for expiration
        If blnRemoveExpiredRecords Then
            ' No value means no cutoff, so nothing is removed by age.
            Dim dtOldestAllowed As Date? = FENSALIXRecentRecordLibrary.FindDateOfOldestRecordsAllowed
            If dtOldestAllowed.HasValue Then
                '' Find all rows that are dated before the dtOldestAllowed, and delete them.
                Dim SqlFormatter As New FENSALIXDataAccess.CCCSQLLanguageFormatterADONET '' This is meant to be a database-representation of the rows. The specific RDBMS used does not matter for the purpose of this code, since it is basic SQL.
                ' The cutoff is formatted date-only and compared with <, so rows from the
                ' cutoff day itself are kept whatever their time of day.
                Dim strSelectOldRecentRecords As String
                If DataSourceID.HasValue Then
                    strSelectOldRecentRecords = String.Format("{0}={1} AND {2}={3} AND {4}<'{5}'", _
                       SqlFormatter.FormatDBObjectName(Me.SystemUserIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(FENSALIX_SystemUserDataTable.CurrentSystemUserID), _
                       SqlFormatter.FormatDBObjectName(Me.DataSourceIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(DataSourceID.Value), _
                       SqlFormatter.FormatDBObjectName(Me.LastAccessedColumn.ColumnName), SqlFormatter.FormatDateValue(dtOldestAllowed.Value, DateTimeOptions.DateOnly))
                Else '' This results in the 'recently accessed' tab being cleared out whenever it's calculated, or when it is force-calculated.
                    strSelectOldRecentRecords = String.Format("{0}={1} AND {2}<'{3}'", _
                       SqlFormatter.FormatDBObjectName(Me.SystemUserIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(FENSALIX_SystemUserDataTable.CurrentSystemUserID), _
                       SqlFormatter.FormatDBObjectName(Me.LastAccessedColumn.ColumnName), SqlFormatter.FormatDateValue(dtOldestAllowed.Value, DateTimeOptions.DateOnly))
                End If
                '' Delete all of the rows that fulfill the select predicate
                For Each Row As FENSALIX_RecentRecordRow In [Select](strSelectOldRecentRecords)
                    If Row.RowState <> DataRowState.Deleted Then Row.Delete()
                Next
            End If
        End If
        '' Only try and limit the number of records if the MaxNumberOfRecentRecords is set
        If FENSALIXRecentRecordLibrary.MaxNumberOfRecentRecords > 0 Then
            '' Remove extra records due to limit in rows
            '' Find the rows, and retain only the top MaxNumberOfRecentRecords for the current user.
            Dim intRecordsRetained As Integer = 0
            ' Rows are sorted by DataSourceID, then LastAccessed descending, so each data
            ' source's rows sit together, newest first. The counter restarts at each new data
            ' source, so the newest MaxNumberOfRecentRecords are kept per data source, for the
            ' current user only. Example: with a limit of 3 and 5 rows for one data source,
            ' positions 0 to 2 are kept and the 2 oldest are deleted.
            Dim currentDataSourceID As Guid? = New Guid?
            Dim SqlFormatter As New FENSALIXDataAccess.CCCSQLLanguageFormatterADONET '' This is meant to be a database-representation of the rows. The specific RDBMS used does not matter for the purpose of this code, since it is basic SQL. 
            '' Build the comparison string
            Dim strSelectExpiredRecentRecords As String
            If DataSourceID.HasValue Then
                strSelectExpiredRecentRecords = String.Format("{0}={1} AND {2}={3}", _
                   SqlFormatter.FormatDBObjectName(Me.SystemUserIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(FENSALIX_SystemUserDataTable.CurrentSystemUserID), _
                   SqlFormatter.FormatDBObjectName(Me.DataSourceIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(DataSourceID.Value))
            Else '' This results in the 'recently accessed' tab being cleared out whenever it's calculated, or when it is force-calculated.
                strSelectExpiredRecentRecords = String.Format("{0}={1}", _
                   SqlFormatter.FormatDBObjectName(Me.SystemUserIDColumn.ColumnName), SqlFormatter.GetGUIDValueFormat(FENSALIX_SystemUserDataTable.CurrentSystemUserID))
            End If
            '' Sort the rows in order of last accessed, descending.
            Dim strOrderExpiredRecentRecords As String = String.Format("{0} ASC, {1} DESC", _
               SqlFormatter.FormatDBObjectName(Me.DataSourceIDColumn.ColumnName), SqlFormatter.FormatDBObjectName(Me.LastAccessedColumn.ColumnName))
            '' Select and reduce the rows so that only the correct number of each type of recent record are preserved.
            For Each Row As FENSALIX_RecentRecordRow In [Select](strSelectExpiredRecentRecords, strOrderExpiredRecentRecords)
                '' reset the number of records retained each datasource
                If currentDataSourceID.HasValue Then
                    If Row.DataSourceID.Value <> currentDataSourceID.Value Then
                        intRecordsRetained = 0
                        currentDataSourceID = Row.DataSourceID
                    End If
                End If
                If Not currentDataSourceID.HasValue Then currentDataSourceID = Row.DataSourceID '' Set the original value of this GUID? object
                If Row.RowState = DataRowState.Deleted Then Continue For '' This doesn't count towards the number of rows retained in any case.
                If intRecordsRetained >= FENSALIXRecentRecordLibrary.MaxNumberOfRecentRecords Then
                    Row.Delete()
                End If
                intRecordsRetained += 1
            Next
        End If
    End Sub

#End Region

#Region " Public Utility Functions "

#Region " ClearData "

    ''' <summary>
    ''' Shadows, not Overrides: a call through a base-class reference runs the base ClearData
    ''' and leaves the load flags set. HasLoadedDataForDataSource then keeps returning True for
    ''' data that is gone.
    ''' </summary>
    Public Shadows Sub ClearData()
        '' Remove all records
        Me.Clear()
        '' Remove all record-load flags
        m_dictLoadedRecordsForDataSources.Clear()
    End Sub

#End Region

#Region " Background functions - Save - shouldn't need these "

    Public Sub PeriodicallySaveRecentRecordData(ByVal blnForceSave As Boolean)
        ' The value is in milliseconds. Math.Abs counts a clock set backwards as elapsed time.
        ' CInt throws OverflowException past Int32.MaxValue ms, about 24.8 days since the last
        ' save. Example: a 5-minute frequency is 300000 ms.
        Dim intNumberOfGoldenSecondsSinceLastSave As Integer = Math.Abs(CInt(Math.Round(FENSALIXDateTimeLibrary.Now.Subtract(m_dtRecentRecordsLastSaved).TotalMilliseconds, 0))) '' Store this locally.
        If blnForceSave OrElse intNumberOfGoldenSecondsSinceLastSave >= FENSALIXRecentRecordLibrary.RecentRecordSaveFrequency.TotalMilliseconds Then
            TableAdapter.Save(Me)
        End If
    End Sub
#End Region


#Region " Lazy loading of records "
    ''' <summary>
    ''' Loads into a separate table and merges it in, so rows already in this table stay.
    ''' RowLoadLimit combined with the descending LastAccessed sort loads only the newest
    ''' MaxNumberOfRecentRecords rows for the data source.
    ''' </summary>
    Public Sub LoadRecentRecordsFromDatabaseForCurrentUser(ByVal DataSourceID As Guid)
        Dim tblLoader As FENSALIX_RecentRecordDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecentRecordDataTable)(Me)
        tblLoader.AlwaysRemoveUnneededRecordsWhenLoading = True

        Dim dvLoader As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        tblLoader.RowLoadLimit = FENSALIXRecentRecordLibrary.MaxNumberOfRecentRecords
        dvLoader.Columns.AddAllColumns
        dvLoader.Filters.SetColumnFilter(Me.DataSourceIDColumn, DataSourceID)
        dvLoader.Filters.SetColumnFilter(Me.SystemUserIDColumn, FENSALIX_SystemUserDataTable.CurrentSystemUserID, FilterOperator.OperatorEquals)
        dvLoader.SortOrders.SetColumnSortOrder(SortDirection.Descending, tblLoader.LastAccessedColumn)
        tblLoader.TableAdapter.Load(tblLoader, dvLoader)

        ' Merge is called without preserveChanges, so a loaded row with the same
        ' RecentRecordID overwrites this table's current values for that row.
        Merge(tblLoader)

        '' Now that the load has completed, document that the DataSource-specific load has actually completed.
        If Not m_dictLoadedRecordsForDataSources.ContainsKey(DataSourceID) Then
            m_dictLoadedRecordsForDataSources.Add(DataSourceID, True)
        End If
    End Sub

    Public Function HasLoadedDataForDataSource(ByVal DataSourceID As Guid) As Boolean
        Return m_dictLoadedRecordsForDataSources.ContainsKey(DataSourceID)
    End Function
#End Region

    Public Property AlwaysRemoveUnneededRecordsWhenLoading() As Boolean
        Get
            Return m_blnAlwaysRemoveUnneededRecordsWhenLoading
        End Get
        Set(ByVal value As Boolean)
            m_blnAlwaysRemoveUnneededRecordsWhenLoading = value
        End Set
    End Property

    ''' <summary>
    ''' DataTable.Clone knows nothing of this field, so the flag is copied over by hand. TryCast
    ''' leaves a clone of another type unchanged.
    ''' </summary>
    Public Overrides Function Clone() As Data.DataTable
        Dim SuperClone As Data.DataTable = MyBase.Clone()
        Dim DerivedClassClone As FENSALIX_RecentRecordDataTable = TryCast(SuperClone, FENSALIX_RecentRecordDataTable)
        If DerivedClassClone IsNot Nothing Then
            DerivedClassClone.AlwaysRemoveUnneededRecordsWhenLoading = Me.AlwaysRemoveUnneededRecordsWhenLoading
        End If
        Return SuperClone
    End Function

#End Region


    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Deletes the current user's recent records for every data source through the adapter.
    ''' </summary>
    Public Shared Sub DeleteRecentRecordsForCurrentUser()
        Dim RecentRecords As FENSALIX_RecentRecordDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecentRecordDataTable)()
        Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RecentRecords)
        DV.Filters.SetColumnFilter(RecentRecords.SystemUserIDColumn, FENSALIX_SystemUserDataTable.CurrentSystemUserID, FilterOperator.OperatorEquals)
        RecentRecords.TableAdapter.Delete(RecentRecords, DV)
    End Sub

    ''' <summary>
    ''' Empty and without a MyBase call, so no metadata defaults are applied; NewRowFromDataRow
    ''' sets the fields itself.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
    End Sub

    ''' <summary>
    ''' Also empty, so the Linked columns DataSource and SystemUserName are not filled by this
    ''' table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

#Region " DeleteForRelatedData "

    ''' <summary>
    ''' Shared, so setting it changes the behaviour for every instance in the process.
    ''' </summary>
    Private Shared m_blnEnableDeleteForRelatedData As AutoBoolean = AutoBoolean.Auto

    Public Shared Property EnableDeleteForRelatedData As AutoBoolean
        Get
            Return m_blnEnableDeleteForRelatedData
        End Get
        Set(value As AutoBoolean)
            m_blnEnableDeleteForRelatedData = value
        End Set
    End Property

    ''' <summary>
    ''' True and False decide directly; Auto defers to
    ''' FENSALIXFeatures.DeletedRelatedDataByDefault.
    ''' </summary>
    Private Shared Function ShouldDeleteRelatedData() As Boolean
        If m_blnEnableDeleteForRelatedData = AutoBoolean.False Then Return False
        If m_blnEnableDeleteForRelatedData = AutoBoolean.True Then Return True
        Return FENSALIXFeatures.DeletedRelatedDataByDefault
    End Function

    Public Shared Sub DeleteForRelatedData(ByVal rows As DataRow())
        If ShouldDeleteRelatedData() Then
            Dim oDataTable As FENSALIX_RecentRecordDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecentRecordDataTable)
            oDataTable.DeleteForRelatedDataCore(rows)
        End If
    End Sub

    Protected Overridable Sub DeleteForRelatedDataCore(ByVal rows As DataRow())
        FENSALIXRecentRecordLibrary.DeleteSpecificRecentRecord(rows)
    End Sub

#End Region

End Class
