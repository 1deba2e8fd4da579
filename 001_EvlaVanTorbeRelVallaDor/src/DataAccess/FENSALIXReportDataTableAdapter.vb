' Builds and runs the SQL for a report against its data source. Initialise stores the report
' definition and the data source's user view, and every later query builder and loader reads those
' fields, so it must run before any load call. SQL text comes from a reports SQL writer created on
' first use, and is wrapped in command parameters that carry the report timeout. Load and
' LoadWithAggregates share one sequence: reconcile user properties, validate the view, apply fixed
' and offline filters, then build the command and fill the table inside a transaction scope.
' LoadGrandTotals runs separate aggregate queries into new tables.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient
Imports System.Data
Imports System.Linq
Imports System.Web.HttpUtility
Imports System.Drawing


Namespace DataAccess

  Public Class FENSALIXReportDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    ''' <summary>
    ''' Created lazily by ReportsSQLLanguageWriter and kept for the adapter's lifetime.
    ''' </summary>
    Private m_SQLLanguageWriter As FENSALIXReportsSQLLanguageWriter
    Private m_ReportDefinition As FENSALIXReportDataSet
    Private m_UserViewForReportDataSource As FENSALIXDataViewDataSet

    ''' <summary>
    ''' Only stores references. Nothing is validated here, so a missing report shows up later, when
    ''' a builder or loader reads m_ReportDefinition.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet)

      m_ReportDefinition = Report
      m_UserViewForReportDataSource = UserViewForReportDataSource
    End Sub

    ''' <summary>
    ''' On first access the writer is built through the object factory, given the adapter's current
    ''' UserProps and initialised from the base SQL writer. Later calls reuse the same instance, so
    ''' a later reassignment of the adapter's UserProps does not reach it.
    ''' </summary>
    Public ReadOnly Property ReportsSQLLanguageWriter() As FENSALIXReportsSQLLanguageWriter
      Get
        If m_SQLLanguageWriter Is Nothing Then
          m_SQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportsSQLLanguageWriter)(Me)
          m_SQLLanguageWriter.UserProps = UserProps
          m_SQLLanguageWriter.Initialise(SQLLanguageWriter)
        End If

        Return m_SQLLanguageWriter
      End Get

    End Property

    ''' <summary>
    ''' Paged entry point that always treats the data as not coming from a linked data source.
    ''' </summary>
    Public Function BuildReportSelectCommand(ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal data As FENSALIXDataTable, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As FENSALIXDataCommandParameters

      Return CallBuildReportSelectCommand(UserViewForReport, data, False, StartRowIndex, MaximumNumberOfRows)

    End Function

    ''' <summary>
    ''' Unpaged variant: both the start row and the row limit are Nothing.
    ''' </summary>
    Public Function CallBuildReportSelectCommand(ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal data As FENSALIXDataTable, ByVal IsLinkedDataSource As Boolean) As FENSALIXDataCommandParameters
      Return CallBuildReportSelectCommand(UserViewForReport, data, IsLinkedDataSource, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Runs the overridable builder inside a "Reports" execution context, which is disposed when
    ''' the builder returns or throws.
    ''' </summary>
    Public Function CallBuildReportSelectCommand(ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal data As FENSALIXDataTable, ByVal IsLinkedDataSource As Boolean, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As FENSALIXDataCommandParameters

      Using ctx As New FENSALIXExecutionContext(New String() {"Reports"})
        Return BuildReportSelectCommand(UserViewForReport, data, IsLinkedDataSource, StartRowIndex, MaximumNumberOfRows)
      End Using
    End Function

    ''' <summary>
    ''' Chart SQL is requested only when data is a FENSALIXReportDataTable with GenerateChartSQL
    ''' set. Any other table type gets False rather than an error, because TryCast yields Nothing.
    ''' Offline use and the row load limit are taken from the table. Paging arguments go through to
    ''' the writer unchanged.
    ''' </summary>
    Public Overridable Function BuildReportSelectCommand(ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal data As FENSALIXDataTable, ByVal IsLinkedDataSource As Boolean, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As FENSALIXDataCommandParameters

      Dim reportTable = TryCast(data, FENSALIXReportDataTable)

      Dim generateChartSQL = False
      If (reportTable IsNot Nothing) Then
        generateChartSQL = reportTable.GenerateChartSQL
      End If

      Dim strSQLText As String = ReportsSQLLanguageWriter.BuildSelectQuerySQL(m_ReportDefinition, UserViewForReport, m_UserViewForReportDataSource, data.UseOfflineData, data.RowLoadLimit, generateChartSQL, IsLinkedDataSource, StartRowIndex, MaximumNumberOfRows, True)

      ' The data source name is passed as an empty string here. The grand totals command passes
      ' table.DataSourceName instead.
      Dim reportCommandParameters = CreateFENSALIXDataCommandParameters(strSQLText, CommandType.Text, "", data.UserProps)
      ' Select commands use the Reports timeout type. The grand totals command instead copies the
      ' adapter's CommandTimeoutFactor.
      reportCommandParameters.TimeoutType = TimeOutType.Reports
      Return reportCommandParameters
    End Function

    ''' <summary>
    ''' Same steps as BuildReportSelectCommand, but calls the aggregate-aware SQL builder with the
    ''' collapse flag and the parent toggle values. LoadWithAggregates calls it directly, so no
    ''' "Reports" execution context is opened around it.
    ''' </summary>
    Public Overridable Function BuildReportSelectCommandWithAggregates(ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal data As FENSALIXDataTable, ByVal IsLinkedDataSource As Boolean, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal AggregateLevelCollapsedByDefault As Boolean, ByVal ParentAggregateToggleValues As List(Of String)) As FENSALIXDataCommandParameters

      Dim reportTable = TryCast(data, FENSALIXReportDataTable)

      Dim generateChartSQL = False
      If (reportTable IsNot Nothing) Then
        generateChartSQL = reportTable.GenerateChartSQL
      End If

      Dim strSQLText As String = ReportsSQLLanguageWriter.BuildSelectQuerySQLWithAggregates(m_ReportDefinition, UserViewForReport, m_UserViewForReportDataSource, data.UseOfflineData, data.RowLoadLimit, generateChartSQL, IsLinkedDataSource, StartRowIndex, MaximumNumberOfRows, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)

      Dim reportCommandParameters = CreateFENSALIXDataCommandParameters(strSQLText, CommandType.Text, "", data.UserProps)
      reportCommandParameters.TimeoutType = TimeOutType.Reports
      Return reportCommandParameters
    End Function

    ''' <summary>
    ''' Extension point that is empty in this class. All three loaders call it before the offline
    ''' filters. From LoadGrandTotals, ReportTable can be Nothing, because that caller uses TryCast.
    ''' </summary>
    Protected Overridable Sub AddFixedFiltersForReport(ByVal ReportTable As FENSALIXReportDataTable, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet)

      ' Adds any fixed filters required for the report, such as access/role etc

    End Sub

    ''' <summary>
    ''' Decides whether the hidden Snapshot ID filter is added to or removed from the report, its
    ''' view and its data source view. If the data source does not get a Snapshot ID column at all,
    ''' the column is dropped from the report view instead.
    ''' </summary>
    Public Overridable Sub AddFiltersForOfflineData(Report As FENSALIXReportDataSet, dstDataSource As FENSALIXDataSourceDataSet, UseOfflineData As Boolean, UserViewForReport As FENSALIXDataViewDataSet, UserViewForReportDatasource As FENSALIXDataViewDataSet)

      ' The SnapshotID filter will exist in the table returned if the datasource has an offline definition.
      ' This applies regardless of whether offline data should be used or not.
      ' The UseOfflineData argument determines whether the report is to return that data.

      ' If the report itself doesn't have offline data switched on then don't force the snapshots to be added
      ' in this case the client might add a Snaphot Filter ID criteria themselves, and if so we will already
      ' be set to use offline data, as that filter has been added. So if the client saves their data, it
      ' will include the use offline data flag, but the filters will be applied in the same way, due to the
      ' presences of the Snapshot ID filter.

      UseOfflineData = UseOfflineData AndAlso dstDataSource IsNot Nothing AndAlso (dstDataSource.DataSourceRow.DataSourceAvailability = DataToUse.OnlineOnly OrElse dstDataSource.DataSourceRow.DataSourceAvailability = DataToUse.OfflineOrOnline)

      ' Only data sources that qualify for a Snapshot ID column reach the add/remove logic below.
      ' Any other source takes the Else branch.
      If FENSALIX_DataSourceDataTable.ShouldAddSnapshotIDColumn(dstDataSource) Then

        ' if the report itself doesn't have offline data switched on then don't force the snapshots to be added
        ' in this case the client might add a "Snaphot Filter ID" criteria themselves, and if so we will already
        ' be set to use offline data, as that filter has been added. So if the client saves their data, it
        ' will include the use offline data flag, but the filters will be applied in the same way, due to the
        ' presences of the "Snapshot ID" filter.
        If Report.ReportRow.UseOnlineData Is Nothing OrElse Report.ReportRow.UseOnlineData.Value Then
          ' A report that has offline data on and an explicit online setting of True leaves the
          ' method here. No hidden filter is added or removed, so a Snapshot ID filter the client
          ' set up stays as it is.
          If Report.ReportRow.UseOfflineData AndAlso Report.ReportRow.UseOnlineData IsNot Nothing Then
            If FENSALIXOfflineDataLibrary.HasAnySnapshotIDFilters(Report, UserViewForReport, UserViewForReportDatasource) Then
              UseOfflineData = True
            Else
              UseOfflineData = False
            End If

            Exit Sub
          End If
        End If

        ' Subreports never get the hidden filter added. For them, or when offline data is not
        ' wanted, the filter is removed from all three definitions, so none remains from an
        ' earlier call.
        If (UseOfflineData AndAlso Report.IsBeingLoadedAsASubReport = False) Then
          FENSALIXOfflineDataLibrary.AddHiddenSnapshotIDFilter(Report, UserViewForReport, UserViewForReportDatasource)
        Else
          FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(UserViewForReport)
          FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(UserViewForReportDatasource)
          FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(Report)
        End If

      Else
        ' Removes the row by its exact name "Snapshot ID" from the view's column list.
        UserViewForReport.Columns.RemoveRow("Snapshot ID")
      End If

    End Sub

    ''' <summary>
    ''' The supplied cmd is not used as given; the select is built from the current view after
    ''' filters have been applied. StartRowIndex is 1-based: Nothing or 1 and above pass the check,
    ''' and 0 or a negative value fails.
    ''' </summary>
    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)


      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(UserViewForReport, "dataView")
      FENSALIXCheck.CheckCondition(StartRowIndex Is Nothing OrElse StartRowIndex.Value > 0, _
        "StartRowIndex if supplied must have a value of 1 or greater")

      ' User properties are copied to whichever side lacks them. If both are set they stay
      ' unchanged, even when they differ. If neither is set, the check that follows receives
      ' Nothing.
      If (m_ReportDefinition.UserProps Is Nothing AndAlso data.UserProps IsNot Nothing) Then
        m_ReportDefinition.UserProps = data.UserProps
      ElseIf (m_ReportDefinition.UserProps IsNot Nothing AndAlso data.UserProps Is Nothing) Then
        data.UserProps = m_ReportDefinition.UserProps
      End If

      FENSALIXUserProps.CheckUserProps(m_ReportDefinition.UserProps)

      UserViewForReport.RunChecks()
      ' DirectCast throws if data is not a FENSALIXReportDataTable, whereas the select builder
      ' accepts any table type.
      Dim repData = DirectCast(data, FENSALIXReportDataTable)

      Dim dstDataSource As FENSALIXDataSourceDataSet = m_ReportDefinition.FindDataSourceDefinition()

      ' Fixed filters and then offline filters must be applied before the command is built,
      ' because the SQL writer reads these views and the report definition.
      AddFixedFiltersForReport(repData, repData.UserViewForReportDataSource)
      AddFiltersForOfflineData(m_ReportDefinition, dstDataSource, data.UseOfflineData, UserViewForReport, repData.UserViewForReportDataSource)
      ' Two connections are resolved: one where the data lives and one where the query runs. Only
      ' the second is required to be non-null.
      Dim DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo = m_ReportDefinition.GetDBInfoDataWillComeFrom()
      Dim DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo = m_ReportDefinition.GetDBInfoQueryWillBeExecutedUsing()

      FENSALIXCheck.CheckCondition(DBInfoQueryWillBeExecutedUsing IsNot Nothing, "Cannot find database connection information for data source {0}", data.DataSourceName)
      ' Any OLE DB transfer happens before the transaction scope is opened, so it is not part of
      ' that transaction.
      If (data.DataSourceDefinition.IsOLEDB) Then

        data.DataSourceDefinition.TransferOLEDBDataToDatabaseIfNecessary(False)
      End If


      ' The scope is opened on the connection that runs the query. Complete is reached only if the
      ' fill succeeds, so an exception leaves the scope uncompleted when it is disposed.
      Using transScope As New FENSALIXTransactionScope(DBInfoQueryWillBeExecutedUsing)

        cmd = Nothing
        If (cmd Is Nothing) Then
          cmd = CallBuildReportSelectCommand(UserViewForReport, data, False, StartRowIndex, MaximumNumberOfRows)
        End If
        ' SQL the view needs before the select is prepended and SQL it needs afterwards is
        ' appended, each separated by a blank line. With both present the text reads: before SQL,
        ' blank line, select, blank line, after SQL.
        If UserViewForReport.SQLNeededBeforeSelect.Count > 0 Then
          cmd.CommandText = UserViewForReport.GetSQLNeededBeforeSelect & vbNewLine + vbNewLine + cmd.CommandText
        End If
        If UserViewForReport.SQLNeededAfterSelect.Count > 0 Then
          cmd.CommandText = cmd.CommandText & vbNewLine + vbNewLine + UserViewForReport.GetSQLNeededAfterSelect()
        End If

        DataCommandLibrary.CommandExecuteFillDataTable(cmd, data, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        transScope.Complete()

      End Using

      ' now if required we get this text case sensitive
      repData.SetTextCase()

    End Sub

    ''' <summary>
    ''' Follows the same sequence and preconditions as Load. The only difference is that the command
    ''' comes from the aggregate builder, using the collapse flag and the parent toggle values.
    ''' </summary>
    Public Overrides Sub LoadWithAggregates(ByVal data As FENSALIXDataTable, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal AggregateLevelCollapsedByDefault As Boolean, ByVal ParentAggregateToggleValues As List(Of String))
      FENSALIXCheck.CheckNotNothing(data, "data")
      FENSALIXCheck.CheckNotNothing(UserViewForReport, "dataView")
      FENSALIXCheck.CheckCondition(StartRowIndex Is Nothing OrElse StartRowIndex.Value > 0,
        "StartRowIndex if supplied must have a value of 1 or greater")

      If (m_ReportDefinition.UserProps Is Nothing AndAlso data.UserProps IsNot Nothing) Then
        m_ReportDefinition.UserProps = data.UserProps
      ElseIf (m_ReportDefinition.UserProps IsNot Nothing AndAlso data.UserProps Is Nothing) Then
        data.UserProps = m_ReportDefinition.UserProps
      End If

      FENSALIXUserProps.CheckUserProps(m_ReportDefinition.UserProps)

      UserViewForReport.RunChecks()
      Dim repData = DirectCast(data, FENSALIXReportDataTable)

      Dim dstDataSource As FENSALIXDataSourceDataSet = m_ReportDefinition.FindDataSourceDefinition()

      AddFixedFiltersForReport(repData, repData.UserViewForReportDataSource)
      AddFiltersForOfflineData(m_ReportDefinition, dstDataSource, data.UseOfflineData, UserViewForReport, repData.UserViewForReportDataSource)
      Dim DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo = m_ReportDefinition.GetDBInfoDataWillComeFrom()
      Dim DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo = m_ReportDefinition.GetDBInfoQueryWillBeExecutedUsing()

      FENSALIXCheck.CheckCondition(DBInfoQueryWillBeExecutedUsing IsNot Nothing, "Cannot find database connection information for data source {0}", data.DataSourceName)
      If (data.DataSourceDefinition.IsOLEDB) Then

        data.DataSourceDefinition.TransferOLEDBDataToDatabaseIfNecessary(False)
      End If


      Using transScope As New FENSALIXTransactionScope(DBInfoQueryWillBeExecutedUsing)

        cmd = Nothing
        If (cmd Is Nothing) Then
          cmd = BuildReportSelectCommandWithAggregates(UserViewForReport, data, False, StartRowIndex, MaximumNumberOfRows, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
        End If
        If UserViewForReport.SQLNeededBeforeSelect.Count > 0 Then
          cmd.CommandText = UserViewForReport.GetSQLNeededBeforeSelect & vbNewLine + vbNewLine + cmd.CommandText
        End If
        If UserViewForReport.SQLNeededAfterSelect.Count > 0 Then
          cmd.CommandText = cmd.CommandText & vbNewLine + vbNewLine + UserViewForReport.GetSQLNeededAfterSelect()
        End If

        DataCommandLibrary.CommandExecuteFillDataTable(cmd, data, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        transScope.Complete()
      End Using

      ' now if required we get this text case sensitive
      repData.SetTextCase()
    End Sub
    ''' <summary>
    ''' No preparation is needed for reports. LoadGrandTotals still calls this so that overrides can
    ''' add some.
    ''' </summary>
    Public Overrides Sub PrepareForLoadingData(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)

      ' Nothing to do here

    End Sub
    ''' <summary>
    ''' Connection info comes from the table here, not from the report definition as in Load.
    ''' Filters use the stored m_UserViewForReportDataSource rather than the table's own view, and
    ''' no transaction scope is opened.
    ''' </summary>
    Public Overrides Function LoadGrandTotals(ByVal table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, Optional ByVal AggregateLevelCollapsedByDefault As Boolean? = Nothing, Optional ByVal ParentAggregateToggleValues As List(Of String) = Nothing) As FENSALIXDataTable

      FENSALIXCheck.CheckNotNothing(table, "table")
      FENSALIXCheck.CheckNotNothing(view, "view")

      ' Check that the filter control values are good
      view.RunChecks()

      Dim DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo = table.GetDBInfoQueryWillBeExecutedUsing()
      Dim DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo = table.GetDBInfoDataWillComeFrom()

      Dim dstDataSource As FENSALIXDataSourceDataSet = m_ReportDefinition.FindDataSourceDefinition()

      PrepareForLoadingData(table, view)

      AddFixedFiltersForReport(TryCast(table, FENSALIXReportDataTable), Me.m_UserViewForReportDataSource)
      AddFiltersForOfflineData(m_ReportDefinition, dstDataSource, table.UseOfflineData, view, Me.m_UserViewForReportDataSource)

      ' The first query passes Nothing for both aggregate arguments, so it totals without applying
      ' any collapse or toggle state.
      Dim cmd = BuildGrandTotalsCommand(table, view, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, Nothing, Nothing)

      ' Each grand totals query fills a new table built from the same data source definition,
      ' leaving the caller's table unchanged.
      Dim GrandTotalsTable As FENSALIXDataTable = New FENSALIXDataTable(table.DataSourceDefinition)

      DataCommandLibrary.CommandExecuteFillDataTable(cmd, GrandTotalsTable, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

      ' The second, aggregate-aware query runs only when the caller supplies a collapse flag. Its
      ' record count is merged into the first result.
      If (AggregateLevelCollapsedByDefault.HasValue) Then
        Dim cmdWithAggregates = BuildGrandTotalsCommand(table, view, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
        Dim GrandTotalWithAggregatesTable As FENSALIXDataTable = New FENSALIXDataTable(table.DataSourceDefinition)
        DataCommandLibrary.CommandExecuteFillDataTable(cmdWithAggregates, GrandTotalWithAggregatesTable, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        ' Adding a column by name alone creates a String column, so the copied count is stored as
        ' text.
        GrandTotalsTable.Columns.Add("_RecordCountWithAggregates")

        ' Only the first row of each result is used. Each grand totals query is expected to return
        ' a single summary row.
        Dim GrandTotalRow = GrandTotalsTable.Select().FirstOrDefault()
        Dim GrandTotalWithAggregatesRow = GrandTotalWithAggregatesTable.Select().FirstOrDefault()
        GrandTotalRow("_RecordCountWithAggregates") = GrandTotalWithAggregatesRow("_RecordCount")

      End If
      Return GrandTotalsTable
    End Function


    ''' <summary>
    ''' The SQL is built inside a "Reports" execution context. The command carries the table's data
    ''' source name and user properties.
    ''' </summary>
    Overrides Function BuildGrandTotalsCommand(ByRef table As FENSALIXDataTable, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, ByVal AggregateLevelCollapsedByDefault As Boolean?, ByVal ParentAggregateToggleValues As List(Of String)) As FENSALIXDataCommandParameters
      Using ctx As New FENSALIXExecutionContext(New String() {"Reports"})
        Dim strAggregateSQLText As String = ReportsSQLLanguageWriter.BuildGrandTotalsQuerySQL(m_ReportDefinition, UserViewForReport, m_UserViewForReportDataSource, table, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
        Dim reportCommandParameters = CreateFENSALIXDataCommandParameters(strAggregateSQLText, Data.CommandType.Text, table.DataSourceName, table.UserProps)
        reportCommandParameters.CommandTimeoutFactor = Me.CommandTimeoutFactor
        Return reportCommandParameters
      End Using
    End Function

#Region " Events "

#End Region




  End Class

End Namespace
