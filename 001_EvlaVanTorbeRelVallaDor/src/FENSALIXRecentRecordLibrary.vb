' Keeps one shared recent-records table for the current system user, loading each data source's
' rows on demand and clearing them when the user changes. AddRecordAsRecent adds or replaces a row
' and then calls PeriodicallySaveRecentRecordData(False); SaveRecentRecords calls it with True,
' and only when the table already exists. DeleteSpecificRecentRecord builds one filter and applies
' it first to the cached table and then to the database. GetRecentRecordTableForGrid returns a
' separate copy limited to one data source. Of the shared settings, only MaxAgeOfRecentRecords is
' read in this file.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXRecentRecordLibrary

#Region " Properties "

  Public Shared Property RecentRecordSaveFrequency As New TimeSpan(0, 30, 0)

  Public Shared Property MaxNumberOfRecentRecords As Integer = 20

  ''' <summary>
  ''' Counted in days by FindDateOfOldestRecordsAllowed. A value of zero or below makes that
  ''' function return Nothing.
  ''' </summary>
  Public Shared Property MaxAgeOfRecentRecords As Integer = 14

  Public Shared Property ClearRecentRecordsOnAppClose As Boolean = False

  Public Shared Property DeleteUnneededItemsFromDatabase As Boolean = True

#End Region

#Region " Methods "

  ''' <summary>
  ''' Each row with a single-column primary key whose value is not null adds one bracketed block
  ''' that pairs its table's DataSourceID with its key value. Rows with composite keys or null keys
  ''' are skipped.
  ''' </summary>
  Public Shared Sub DeleteSpecificRecentRecord(ByVal rows As FENSALIXDataRow())
    '
    'Make sure we have rows to be removed
    '
    If (rows Is Nothing OrElse rows.Length <= 0) Then Exit Sub
    '
    'Get the recent records so we can find them
    '
    Dim Recents As FENSALIX_RecentRecordDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecentRecordDataTable)
    ' The new Recents table supplies the column objects and the TableAdapter for the filter, which
    ' is then reused against both the shared table and the database.
    Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Recents)
    For Each row As FENSALIXDataRow In rows
      If (row.Table.PrimaryKey.Length = 1 AndAlso Not row.IsNull(row.Table.PrimaryKey(0))) Then
        DVDS.Filters.StartBracketBlock()
        DVDS.Filters.AddRow(LogicAndOr.[And], Recents.DataSourceIDColumn,, row.Table.DataSourceID)
        ' The key goes in as text via ToString, to compare against PKKeyValueColumn.
        DVDS.Filters.AddRow(LogicAndOr.[Or], Recents.PKKeyValueColumn,, row(row.Table.PrimaryKey(0)).ToString)
        DVDS.Filters.EndBracketBlock()
      End If
    Next
    ' At least one block must have been added. If every row was skipped, or the array was empty,
    ' neither the cached table nor the database is touched.
    If (DVDS.Filters.Rows.Count > 0) Then
      FENSALIXRecentRecordLibrary.RecentRecords(Nothing).RemoveRows(DVDS)
      Recents.TableAdapter.Delete(Recents, DVDS)
    End If
  End Sub

  Public Shared Function FindDateOfOldestRecordsAllowed() As Date?
    '
    'Figure out which date will result in the oldest record allowed
    '
    If (FENSALIXRecentRecordLibrary.MaxAgeOfRecentRecords > 0) Then
      ' With 14 days and a current time of 15:00, this subtracts 14 days and then uses .Date to
      ' drop the time, giving 00:00 fourteen days earlier.
      Return FENSALIXDateTimeLibrary.Now.Subtract(New TimeSpan(FENSALIXRecentRecordLibrary.MaxAgeOfRecentRecords, 0, 0, 0)).Date
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Records which user the cached table was filled for; every read of RecentRecords compares it
  ''' with the current user.
  ''' </summary>
  Private Shared m_RecentRecordsLoadedForUser As Guid? = Nothing
  Private Shared m_tblRecentRecords As FENSALIX_RecentRecordDataTable = Nothing
  ''' <summary>
  ''' On the first read, this creates the table and stamps the user. On every read, a user switch
  ''' clears all rows. The rows for DataSourceID are then loaded only if that source is not yet
  ''' loaded, so passing Nothing never loads anything.
  ''' </summary>
  Public Shared ReadOnly Property RecentRecords(ByVal DataSourceID As Guid?) As FENSALIX_RecentRecordDataTable
    Get
      If (m_tblRecentRecords Is Nothing) Then
        'Create our internal object and load data from the database if possible
        m_tblRecentRecords = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecentRecordDataTable)
        m_tblRecentRecords.AlwaysRemoveUnneededRecordsWhenLoading = True
        m_tblRecentRecords.AllowReloadData = False
        m_tblRecentRecords.HasLoadedData = True
        m_RecentRecordsLoadedForUser = FENSALIX_SystemUserDataTable.CurrentSystemUserID
        If (DataSourceID.HasValue AndAlso
          Not m_tblRecentRecords.HasLoadedDataForDataSource(DataSourceID.Value)) Then

          m_tblRecentRecords.LoadRecentRecordsFromDatabaseForCurrentUser(DataSourceID.Value)
        End If
      End If
      If (Not m_RecentRecordsLoadedForUser.HasValue OrElse
          m_RecentRecordsLoadedForUser.Value <> FENSALIX_SystemUserDataTable.CurrentSystemUserID) Then
        'The currently loaded recent records do not match the current user.  Reload the records
        m_tblRecentRecords.ClearData()
        m_RecentRecordsLoadedForUser = FENSALIX_SystemUserDataTable.CurrentSystemUserID

        If (DataSourceID.HasValue AndAlso
          Not m_tblRecentRecords.HasLoadedDataForDataSource(DataSourceID.Value)) Then

          m_tblRecentRecords.LoadRecentRecordsFromDatabaseForCurrentUser(DataSourceID.Value)
        End If
      Else
        ' On the first read, a source loaded in the creation block already reports as loaded here,
        ' so it is not loaded twice.
        If (DataSourceID.HasValue AndAlso
            Not m_tblRecentRecords.HasLoadedDataForDataSource(DataSourceID.Value)) Then

          m_tblRecentRecords.LoadRecentRecordsFromDatabaseForCurrentUser(DataSourceID.Value)
        End If
      End If
      Return m_tblRecentRecords
    End Get
  End Property

  Public Shared Function GetRecentRecordTableForGrid(ByVal DataSourceID As Guid) As FENSALIX_RecentRecordDataTable
    '
    'We want to return a copy of the recent records otherwise this may interfere with the alwaysremoveunnecessaryrecords stuff
    '
    Dim dt As FENSALIX_RecentRecordDataTable = FENSALIXRecentRecordLibrary.RecentRecords(DataSourceID).Clone
    Dim sqlFormatter As New CCCSQLLanguageFormatterADONET
    ' The formatter quotes the column name and the GUID so the string works as a Select filter,
    ' which keeps only this data source's rows.
    Dim rows As FENSALIX_RecentRecordRow() = FENSALIXRecentRecordLibrary.RecentRecords(DataSourceID).Select(String.Format("{0}={1}", sqlFormatter.FormatDBObjectName(dt.DataSourceIDColumn.ColumnName), sqlFormatter.GetGUIDValueFormat(DataSourceID)))
    dt.BeginLoadData()
    For Each row As FENSALIXDataRow In rows
      dt.LoadDataRow(row, False)
    Next
    dt.EndLoadData()
    ' Marks the copied rows as unchanged, so the copy carries no pending additions.
    dt.AcceptChanges()
    ' Trims only the copy; the shared table keeps all of its rows.
    dt.RemoveUnneededRecords(True, DataSourceID)
    dt.HasLoadedData = True
    dt.AllowReloadData = False
    Return dt
  End Function

  ''' <summary>
  ''' Does nothing while the feature is disabled. The null check on Row runs only when the feature
  ''' is enabled, and any exception raised inside the Try is caught and ignored.
  ''' </summary>
  Public Shared Sub AddRecordAsRecent(ByVal Row As FENSALIXDataRow)
    If (FENSALIXFeatures.EnableRecentRecords) Then
      FENSALIXCheck.CheckNotNothing(Row, "Row")
      Dim dsid As Guid = Row.Table.DataSourceID
      Try
        Dim dt As FENSALIX_RecentRecordDataTable = FENSALIXRecentRecordLibrary.RecentRecords(dsid)
        Dim rr As FENSALIX_RecentRecordRow = dt.NewRowFromDataRow(Row)
        dt.AddOrReplaceRow(rr)
        ' Passes False, whereas SaveRecentRecords passes True.
        FENSALIXRecentRecordLibrary.RecentRecords(Nothing).PeriodicallySaveRecentRecordData(False)
      Catch ex As Exception

      End Try
    End If
  End Sub

  ''' <summary>
  ''' Unlike reading RecentRecords, this never creates the table, so it does nothing if no recent
  ''' record has been used yet.
  ''' </summary>
  Public Shared Sub SaveRecentRecords()
    If (FENSALIXFeatures.EnableRecentRecords AndAlso
        Not FENSALIXRecentRecordLibrary.m_tblRecentRecords Is Nothing) Then
      FENSALIXRecentRecordLibrary.m_tblRecentRecords.PeriodicallySaveRecentRecordData(True)
    End If
  End Sub

#End Region

End Class
