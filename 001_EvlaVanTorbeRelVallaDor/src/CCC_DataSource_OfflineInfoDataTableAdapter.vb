' Stores and reads the snapshot status rows for each data source in the
' _CCC_DataSource_OfflineInfo table. UpdateInfo upserts the general row, which is kept under
' SnapshotID 0. When a snapshot ID is given, it also replaces that snapshot's own row and sets its
' daily, weekly and monthly flags from the data source's settings and the current date. RemoveInfo
' deletes all rows of a data source, limited to the caller's tenant when multi-tenant IDs are on.
' LoadTable sets up the table's columns, builds a select through BuildSelectCommand_OldVersion
' when no command is passed, and fills the table, falling back to LoadFromOtherDatabase on a data
' access error from a non-main database.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class CCC_DataSource_OfflineInfoDataTableAdapter
    Inherits CCCDataTableAdapter

    ''' <summary>
    ''' Passes Nothing as SnapshotID, so only the general row with SnapshotID 0 is written and no
    ''' per-snapshot row is touched.
    ''' </summary>
    Public Sub UpdateInfo(DataSourceID As Guid, SizeInMB As Integer, WasSnapshotCompleted As Boolean, StatusMessage As String, TimeTaken As TimeSpan)
        UpdateInfo(DataSourceID, SizeInMB, WasSnapshotCompleted, StatusMessage, TimeTaken, Nothing)
    End Sub

    ''' <summary>
    ''' The SQL runs as one batch; IF EXISTS chooses between update and insert on the SnapshotID 0
    ''' row, so repeated calls keep a single general row per data source.
    ''' </summary>
    Public Sub UpdateInfo(DataSourceID As Guid, SizeInMB As Integer, WasSnapshotCompleted As Boolean, StatusMessage As String, TimeTaken As TimeSpan, SnapshotID As Integer?)

        'If the record does NOT exist then we will insert a new reocrd otherwise we will update it, we also need to check if the specific snapshot data has been enabled
        Dim SQL = "IF EXISTS(SELECT * FROM _CCC_DataSource_OfflineInfo " &
            "WHERE DataSourceID = @DataSourceID AND SnapshotID = 0) " & vbCrLf &
            "   UPDATE _CCC_DataSource_OfflineInfo " &
            "   SET [SnapshotSize]=@SnapshotSize, WasSnapshotCompleted=@WasSnapshotCompleted, StatusMessage=@StatusMessage, LastSnapshotTime=@LastSnapshotTime, Duration=@Duration " &
            "   WHERE DataSourceID=@DataSourceID AND SnapshotID = 0 " & vbCrLf &
            "ELSE " & vbCrLf &
            "   INSERT INTO _CCC_DataSource_OfflineInfo " &
            "   (DataSourceID,[SnapshotSize], WasSnapshotCompleted, StatusMessage, LastSnapshotTime, Duration , SnapshotID) " &
            "   VALUES (@DataSourceID,@SnapshotSize,@WasSnapshotCompleted,@StatusMessage,@LastSnapshotTime,@Duration, 0) "

        ' The per-snapshot part deletes and then reinserts instead of updating, so a repeated call
        ' for the same snapshot ID leaves one row; because the insert selects FROM
        ' _CCC_DataSource, nothing is inserted when that data source row does not exist.
        If SnapshotID.HasValue Then
            SQL &= vbCrLf &
                "   Delete from _CCC_DataSource_OfflineInfo WHERE DataSourceID = @DataSourceID AND SnapshotID = @SnapshotID" & vbCrLf &
                "   INSERT INTO _CCC_DataSource_OfflineInfo " &
                "   (DataSourceID,[SnapshotSize], WasSnapshotCompleted, StatusMessage, LastSnapshotTime, Duration, DailySnapshot, WeeklySnapshot, MonthlySnapshot, SnapshotID) " &
                "   SELECT @DataSourceID,@SnapshotSize,@WasSnapshotCompleted,@StatusMessage,@LastSnapshotTime,@Duration, @DailySnapshot, @WeeklySnapshot, @MonthlySnapshot, @SnapshotID " & vbCrLf &
                "   FROM _CCC_DataSource AS DS WHERE DS.DataSourceID = @DataSourceID "
        End If

        Dim Command = New CCCDataCommandParameters(SQL, CommandType.Text, "_CCC_DataSource_OfflineInfo", UserProps)
        Command.AddParameter("@DataSourceID", DataSourceID)
        Command.AddParameter("@SnapshotSize", SizeInMB)
        Command.AddParameter("@WasSnapshotCompleted", WasSnapshotCompleted)
        ' Len gives 0 for Nothing, so a missing message is not cut; a 1200-character message
        ' becomes its first 995 characters plus "..." for 998 in all.
        If Len(StatusMessage) > 1000 Then
            StatusMessage = StatusMessage.Substring(0, 995) & "..."
        End If
        Command.AddParameter("@StatusMessage", StatusMessage)
        ' The timestamp is taken when UpdateInfo runs, not when the snapshot started.
        Command.AddParameter("@LastSnapshotTime", CCCDateTimeLibrary.Now)
        ' Duration is stored in seconds, for example a TimeSpan of 2 minutes 30 seconds gives 150.
        Command.AddParameter("@Duration", TimeTaken.TotalSeconds)
        If SnapshotID.HasValue Then
            Command.AddParameter("@SnapshotID", SnapshotID)
            ' The data source metadata is looked up only for per-snapshot rows; if it is missing
            ' or has no rows, all three frequency flags are written as False.
            Dim DSDS = CCCMetaData.FindDataSource(DataSourceID, UserProps, Nothing)
            ' Read once so the weekly and monthly checks use the same instant.
            Dim RightNow = CCCDateTimeLibrary.Now
            If DSDS IsNot Nothing AndAlso DSDS.DataSource IsNot Nothing AndAlso DSDS.DataSource.Rows.Count > 0 AndAlso DSDS.DataSource(0).DailySnapshot Then
                Command.AddParameter("@DailySnapshot", True)
            Else
                Command.AddParameter("@DailySnapshot", False)
            End If
            If DSDS IsNot Nothing AndAlso DSDS.DataSource IsNot Nothing AndAlso DSDS.DataSource.Rows.Count > 0 AndAlso DSDS.DataSource(0).WeeklySnapshot Then
                ' Weekly is true only if the setting is on and today is Monday; monthly below
                ' needs day 1. With all three settings on, Monday the 1st sets all three flags,
                ' while Tuesday the 15th sets only the daily flag.
                Command.AddParameter("@WeeklySnapshot", RightNow.DayOfWeek = DayOfWeek.Monday)
            Else
                Command.AddParameter("@WeeklySnapshot", False)
            End If
            If DSDS IsNot Nothing AndAlso DSDS.DataSource IsNot Nothing AndAlso DSDS.DataSource.Rows.Count > 0 AndAlso DSDS.DataSource(0).MonthlySnapshot Then
                Command.AddParameter("@MonthlySnapshot", RightNow.Day = 1)
            Else
                Command.AddParameter("@MonthlySnapshot", False)
            End If
        End If
        DataCommandLibrary.CommandExecute(Command)

    End Sub

    Public Sub RemoveInfo(DataSourceID As Guid)
        Dim SQL = "DELETE FROM _CCC_DataSource_OfflineInfo WHERE DataSourceID = @DataSourceID"
        ' The tenant filter and its parameter below are added under the same condition, so the SQL
        ' and the parameter list stay matched.
        If CCCFeatures.UseMultiTenantID Then
            SQL &= " AND TenantID = @TenantID"
        End If
        Dim Command = New CCCDataCommandParameters(SQL, CommandType.Text, "_CCC_DataSource_OfflineInfo", UserProps)
        Command.AddParameter("@DataSourceID", DataSourceID)
        If CCCFeatures.UseMultiTenantID Then
            Command.AddParameter("@TenantID", UserProps.TenantID)
        End If
        ' Uses the long-operation timeout because this deletes every row of the data source,
        ' general and per-snapshot alike.
        Command.TimeoutType = TimeOutType.LongOperations
        DataCommandLibrary.CommandExecute(Command)
    End Sub

    Public Sub LoadTable(data As CCCDataTable, dataView As CCCDataViewDataSet, cmd As CCCDataCommandParameters)
        CCCCheck.CheckNotNothing(data, NameOf(data))
        CCCCheck.CheckNotNothing(dataView, NameOf(dataView))
        dataView.RunChecks()
        ' A view tied to a report is rejected; an empty Guid counts as no report.
        If dataView.GetMainDataViewRow.ReportID IsNot Nothing AndAlso dataView.GetMainDataViewRow.ReportID <> Guid.Empty Then Throw New CCCTechnicalException($"The dataView cannot contain a ReportID")

        ' Without reload the columns come from the data source definition; with reload they come
        ' from the view, after its description columns are added.
        If Not data.AllowReloadData Then
            data.AddDataColumnsFromDataSourceDefinition(False)
        Else
            dataView.Columns.AddDescriptionColumns(False)
            data.AddDataColumnsFromView(dataView, False)
        End If


        ' Resolved before the command is built because the from-clause builder needs the database
        ' info.
        Dim DBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(data, True)

        If cmd Is Nothing Then
            cmd = BuildSelectCommand_OldVersion(data, data.DataSourceDefinition, dataView, data.UseOfflineData, DBInfo)
        End If

        data.MarkColumnsAsLoaded(dataView)

        ' A reference comparison: only a database other than the main system one gets the fallback
        ' path. Other exception types propagate unchanged.
        If DBInfo IsNot CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
            Try
                DataCommandLibrary.CommandExecuteFillDataTable(cmd, data)
            Catch ex As CCCDataAccessException
                CCCApplicationLoggingLibrary.WriteException(ex, "Error while loading data table from another database (Data will now be loaded in fallback mode)", Nothing)
                CCCCheck.DeveloperWarning("Error loading data for '" & data.TableName & "': " & ex.Message & " (Error has been logged to Log.txt and data will now be loaded in fallback mode!)")
                LoadFromOtherDatabase(data, dataView, DBInfo)
            Catch ex As Exception
                Throw
            End Try
        Else
            DataCommandLibrary.CommandExecuteFillDataTable(cmd, data)
        End If
    End Sub

    ''' <summary>
    ''' Builds the select command used to load the OfflineInfo table.
    ''' </summary>
    ''' <param name="dataSourceDefinition">The data source definition used to build the from clause</param>
    ''' <param name="UseOfflineData">If true we will use _OFFLINE_.... tables in the from clause instead of the actual tables</param>
    ''' <param name="dataView">The view that defines the data to load into the table</param>
    ''' <returns>The select command parameters to be used to load the table</returns>
    Function BuildSelectCommand_OldVersion(ByRef data As CCCDataTable, ByRef dataSourceDefinition As CCCDataSourceDataSet, dataView As CCCDataViewDataSet, UseOfflineData As Boolean, DBInfo As CCCDatabaseConnectInfo) As CCCDataCommandParameters

        ' An online-only data source overrides the caller's request for offline tables.
        If DataSourceDefinition.DataSourceRow.DataSourceAvailability = DataToUse.OnlineOnly Then
            UseOfflineData = False
        End If
        ' SnapshotID and the three frequency flags come back as the constant 0 rather than from
        ' the table, so every loaded row looks like a general row.
        Dim SQL = String.Format("SELECT [DataSourceID],[LastSnapshotTime],[StatusMessage],[SnapshotSize],[WasSnapshotCompleted], [Duration], 0 AS  [SnapshotID], 0 AS [DailySnapshot], 0 AS [WeeklySnapshot], 0 AS [MonthlySnapshot] FROM {0}", SQLLanguageWriter.BuildFromClauseMain(DataSourceDefinition, dataView, False, UseOfflineData, DBInfo, Nothing, False))
        ' The command inherits the adapter's CommandTimeoutFactor.
        Return New CCCDataCommandParameters(SQL, CommandType.Text, data.DataSourceName, UserProps) With {.CommandTimeoutFactor = CommandTimeoutFactor}
    End Function

End Class
