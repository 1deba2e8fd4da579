Public Class FENSALIX_DataSource_OfflineInfoDataTable
  Inherits baseFENSALIX_DataSource_OfflineInfoDataTable

  ''' <summary>
  ''' Standard Public Constructor, to be coded as a shim calling the FENSALIXObjectFactory.CreateObject(Of DataTableClass) method
  ''' </summary>
  ''' <remarks></remarks>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
  Public Sub New()
    MyBase.New()
    ' Code any special constraints that should be added here
  End Sub

  ''' <summary>
  ''' Protected no-parameters constructor for use by the FENSALIXObjectFactory.CreateObject(Of DataTable) method ONLY
  ''' </summary>
  ''' <remarks></remarks>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
    ' Code any special constraints that should be added here
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
    ' Code special lookup queries here
  End Sub

  ''' <summary>
  ''' Kept False to avoid large audit trails from frequent snapshot updates.
  ''' </summary>
  Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
    Get
      ' Unless required for security reasons, set this to False to avoid creating large audit trails
      Return False
    End Get
  End Property

  'FENSALIX Custom Code Region Start - User Code Here Use this line to show this region in FENSALIX-Explorer	

  Public Shared Function FindOfflineInfoRowForDataSource(ByVal DataSourceID As Guid) As FENSALIX_DataSource_OfflineInfoRow
    Dim OfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)

    ' The table is loaded directly only when the default database is the main system database.
    ' Otherwise it is read from the default database.
    If FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Is FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
      OfflineInfo.TableAdapter.Load(OfflineInfo, CreateDataViewDataSet(OfflineInfo, DataSourceID, True))
    Else
      Dim bFallBackToPending As Boolean = False
      Try
        OfflineInfo.TableAdapter.LoadFromOtherDatabase(OfflineInfo, CreateDataViewDataSet(OfflineInfo, DataSourceID, True), FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
      Catch ex As Exception
        'This table isn't in the OfflineLinked database so we need to specifically load the system database table that doesn't come from an actual table
        bFallBackToPending = True
      End Try

      ' The load from the default database failed, so a fresh table and data set are built.
      ' Nothing from the failed attempt is reused.
      If bFallBackToPending Then
        OfflineInfo = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)
        Dim ds As FENSALIXDataViewDataSet = CreateDataViewDataSet(OfflineInfo, DataSourceID, True)
        ds.Columns.AddDBColumns(False, False)
        OfflineInfo.TableAdapter.LoadTable(OfflineInfo, ds, Nothing)
      End If
    End If

    ' Only the first row is returned. Nothing is returned when the source has no current offline
    ' record.
    If OfflineInfo.Count > 0 Then
      Return OfflineInfo(0)
    Else
      Return Nothing
    End If
  End Function

  Protected Shared Function CreateDataViewDataSet(ByVal table As FENSALIX_DataSource_OfflineInfoDataTable, ByVal DataSourceID As Guid, ByVal IncludeColumns As Boolean) As FENSALIXDataViewDataSet
    FENSALIXCheck.CheckNotNothing(table, "table")
    Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
    If IncludeColumns Then
      View.Columns.AddAllColumns(False, False)
    End If
    View.Filters.SetColumnFilter(table.DataSourceIDColumn, DataSourceID)
    ' SnapshotID 0 marks the current offline record for the source, as opposed to a time-based
    ' snapshot.
    View.Filters.SetColumnFilter(table.SnapshotIDColumn, 0)
    Return View
  End Function

  ''' <summary>
  ''' Trims daily, weekly and monthly snapshot flags to the configured limits, then deletes rows
  ''' left with no description or no snapshot type.
  ''' </summary>
  Public Shared Sub TidyExistingSnapshotData(ByVal DataSource As FENSALIXDataSourceDataSet)
    Dim CurrentTime As DateTime = FENSALIXDateTimeLibrary.Now
    With DataSource.DataSourceRow
      Dim bDaily As Boolean = .DailySnapshot.GetValueOrDefault
      ' Weekly trimming only runs on a Monday and monthly trimming only on day 1. On other days
      ' the existing weekly and monthly rows are kept unless the type is switched off.
      Dim bWeekly As Boolean = (.WeeklySnapshot.GetValueOrDefault AndAlso CurrentTime.DayOfWeek = DayOfWeek.Monday)
      Dim bMonthly As Boolean = (.MonthlySnapshot.GetValueOrDefault AndAlso CurrentTime.Day = 1)

      Dim OfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)
      Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(OfflineInfo)
      With View
        .Columns.AddAllColumns(False, False)
        .Filters.SetColumnFilter(OfflineInfo.DataSourceIDColumn, DataSource.DataSourceRow.DataSourceID)
        ' Excludes SnapshotID 0, the current offline record, so tidying never touches it.
        .Filters.SetColumnFilter(OfflineInfo.SnapshotIDColumn, 0, FilterOperator.OperatorNotEquals)
      End With
      OfflineInfo.TableAdapter.Load(OfflineInfo, View)

      ' Rows without a description are deleted regardless of their snapshot flags.
      Dim RowsWithNoInfo = From OfflineRow As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo Where IsBlank(OfflineRow.SnapshotDescription)
      For Each OfflineRow As FENSALIX_DataSource_OfflineInfoRow In RowsWithNoInfo
        OfflineRow.Delete()
      Next

      If OfflineInfo IsNot Nothing AndAlso OfflineInfo.Rows.Count > 0 Then

        ' Ascending LastSnapshotTime, so the trim loop below clears the oldest daily rows first.
        Dim RowsWithDailyData = From Row As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo Where (Row.DailySnapshot.GetValueOrDefault) Order By Row.LastSnapshotTime
        If bDaily Then
          'We are doing a new daily snapshot so we need to remove/decide if we need to remove any daily snapshots
          Dim bLooped As Integer = 0
          Dim iDailyCount As Integer = RowsWithDailyData.Count
          ' Count > Max - 1 means trimming starts once the count reaches Max. With 7 rows and a
          ' max of 7, one row is cleared.
          If iDailyCount > FENSALIXFeatures.TimebasedSnapshot_DailyMax - 1 Then
            For Each x As FENSALIX_DataSource_OfflineInfoRow In RowsWithDailyData
              x.DailySnapshot = False
              bLooped += 1
              ' Trims the oldest rows so the new snapshot brings the total to DailyMax. With
              ' DailyMax = 7 and 9 daily rows, 9 + 1 - 7 = 3 rows lose the flag, leaving 6 plus
              ' the new one.
              If bLooped = (iDailyCount + 1 - FENSALIXFeatures.TimebasedSnapshot_DailyMax) Then
                Exit For
              End If
            Next
          End If
        Else
          ' On days with no new daily snapshot, existing daily rows are kept unless the source
          ' has daily snapshots switched off. In that case every daily flag is cleared.
          If Not DataSource.DataSourceRow.DailySnapshot.GetValueOrDefault Then
            For Each OfflineRow As FENSALIX_DataSource_OfflineInfoRow In RowsWithDailyData
              OfflineRow.DailySnapshot = False
            Next
          End If
        End If

        Dim RowsWithWeeklyData = From Row As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo Where (Row.WeeklySnapshot.GetValueOrDefault) Order By Row.LastSnapshotTime
        If bWeekly Then
          'We are doing a new weekly snapshot so we need to remove/decide if we need to remove any weekly snapshots
          Dim bLooped As Integer = 0
          Dim iWeeklyCount As Integer = RowsWithWeeklyData.Count
          If iWeeklyCount > FENSALIXFeatures.TimebasedSnapshot_WeeklyMax - 1 Then
            For Each x As FENSALIX_DataSource_OfflineInfoRow In RowsWithWeeklyData
              x.WeeklySnapshot = False
              bLooped += 1
              If bLooped = (iWeeklyCount + 1 - FENSALIXFeatures.TimebasedSnapshot_WeeklyMax) Then
                Exit For
              End If
            Next
          End If
        Else
          If Not DataSource.DataSourceRow.WeeklySnapshot.GetValueOrDefault Then
            For Each OfflineRow As FENSALIX_DataSource_OfflineInfoRow In RowsWithWeeklyData
              OfflineRow.WeeklySnapshot = False
            Next
          End If
        End If

        Dim RowsWithMonthlyData = From Row As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo Where (Row.MonthlySnapshot.GetValueOrDefault) Order By Row.LastSnapshotTime
        If bMonthly Then
          'We are doing a new monthly snapshot so we need to remove/decide if we need to remove any monthly snapshots
          Dim bLooped As Integer = 0
          Dim iMonthlyCount As Integer = RowsWithMonthlyData.Count
          If iMonthlyCount > FENSALIXFeatures.TimebasedSnapshot_MonthlyMax - 1 Then
            For Each x As FENSALIX_DataSource_OfflineInfoRow In RowsWithMonthlyData
              x.MonthlySnapshot = False
              bLooped += 1
              If bLooped = (iMonthlyCount + 1 - FENSALIXFeatures.TimebasedSnapshot_MonthlyMax) Then
                Exit For
              End If
            Next
          End If
        Else
          If Not DataSource.DataSourceRow.MonthlySnapshot.GetValueOrDefault Then
            For Each OfflineRow As FENSALIX_DataSource_OfflineInfoRow In RowsWithMonthlyData
              OfflineRow.MonthlySnapshot = False
            Next
          End If
        End If

        ' Must run after all three trims, because those only clear flags. A row left with no
        ' daily, weekly or monthly flag is deleted here.
        Dim RowsWithNoSnapshotType = From Row As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo _
                                     Where Not Row.DailySnapshot.GetValueOrDefault AndAlso Not Row.WeeklySnapshot.GetValueOrDefault AndAlso Not Row.MonthlySnapshot.GetValueOrDefault

        For Each DelOfflineRow As FENSALIX_DataSource_OfflineInfoRow In RowsWithNoSnapshotType
          DelOfflineRow.Delete()
        Next

        ' One Save writes the cleared flags and all deletions together. When no rows were loaded
        ' nothing is saved.
        OfflineInfo.TableAdapter.Save(OfflineInfo)
      End If

    End With

  End Sub

  ''' <summary>
  ''' Invalidates the cached data for this table as a whole, not for one data source.
  ''' </summary>
  Public Shared Sub InvalidDataCache()
    FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable), True)
  End Sub

  Public Shared Sub DeleteExistingSnapshopData(ByVal SnapshotID As Integer)
    Dim OfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)
    Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(OfflineInfo)
    With View
      .Columns.AddAllColumns(False, False)
      .Filters.SetColumnFilter(OfflineInfo.SnapshotIDColumn, SnapshotID)
    End With
    OfflineInfo.TableAdapter.Load(OfflineInfo, View)
    If OfflineInfo IsNot Nothing AndAlso OfflineInfo.Rows.Count > 0 Then
      For Each Info As FENSALIX_DataSource_OfflineInfoRow In OfflineInfo.Rows
        Info.Delete()
      Next
    End If
    ' Save runs even when no rows matched, so the cache below is always invalidated.
    OfflineInfo.TableAdapter.Save(OfflineInfo)
    OfflineInfo.AcceptChanges()
    ' Invalidated after saving so later reads reload without the deleted snapshot.
    FENSALIXDataCache.InvalidateCacheForDataSource(OfflineInfo, True)
  End Sub

  Public Shared Function FindSnapshotIDList(ByVal DataSourceID As Guid) As String
    Dim OfflineInfo As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)
    Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(OfflineInfo)
    With View
      .Columns.AddAllColumns(False, False)
      .Filters.SetColumnFilter(OfflineInfo.DataSourceIDColumn, DataSourceID)
    End With
    OfflineInfo.TableAdapter.Load(OfflineInfo, View)
    If OfflineInfo IsNot Nothing AndAlso OfflineInfo.Rows.Count > 0 Then
      ' Returns the SnapshotID values of every row for the source, including the current record
      ' with SnapshotID 0.
      Return GetListFromColumn(OfflineInfo.SnapshotIDColumn, False, False)
    Else
      ' Nothing, not an empty list, when the source has no rows.
      Return Nothing
    End If
  End Function

  'FENSALIX End of Custom Code Region   Use this line to show this region in FENSALIX-Explorer


  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    'Set any defaults here when the Row is created
  End Sub

End Class
