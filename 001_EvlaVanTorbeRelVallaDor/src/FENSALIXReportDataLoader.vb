Imports EvlaVan.TorbeRel.VallaDor.DataAccess



''' <summary>
''' Loads the report's rows from its database inside a transaction scope, and turns data-access
''' failures into business exceptions that name the report and its data source.
''' </summary>
Public Class FENSALIXReportDataLoader
	Inherits CCCbaseReportDataLoader


	'''' <summary>
	'''' Loads the Report Data - NOTE that this works directly on the passed-in Report, and does not produce any different
	'''' tables or views.
	'''' </summary>
	Public Overrides Function GetReportDataCore(ByVal Report As FENSALIXReportDataSet, _
												ByVal UserViewForReport As FENSALIXDataViewDataSet, _
												ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
												ByVal DataRegion As RDLDataRegion, _
												ByVal GenerateChartSQL As Boolean) As FENSALIXDataTable

		' DataRegion is not used here; this call always takes the plain Load path with no
		' paging or aggregate toggles.
		Return LoadReportData(Report, UserViewForReport, UserViewForReportDataSource, GenerateChartSQL)

	End Function


	''' <summary>
	''' Loads the data for a Report and returns a FENSALIXReportDataTable.
	''' </summary>
	''' <param name="Report">The Report definition.</param>
	''' <param name="UserViewForReport">The UserView to use on the Report data (Aggregates, Columns Hidden etc)  Passing this as 'Nothing' 
	'''     will load data for all columns with default aggregate types, and is used primarily by the Report Wizard.
	'''     NOTE: If the PaperLayoutDataSet is passed in, it MUST be the 'master' ExportView and not the standard UserView.  The user wil
	'''	    not be given the option to modify properties of these columns, like Aggregates, Column Hide Values etc.</param>
	''' <param name="UserViewForReportDataSource">The 'master' ExportView that is used to deduce which columns to hide at the datasource side of things.  
	'''     This must include all columns in the ReportDataSet, especially to deduce columns on a SubReport. 'Master' UserView must be created
	'''     with UserProps = ucbpaKeepHiddenColumnsInDataTable, and must be the REAL runtime UserView for the report, not some little paper-
	'''     only user view as is usually used for ReportExports</param>
	''' <param name="GenerateChartSQL">Indicates if the SQL query should include columns not in the report, the MSChartAction, grouped columns and limit rows to the top ChartTopN only.  
	'''     Used to determine what data is required for Charts in a Report</param>
	''' <returns>The data in the form of a FENSALIXReportDataTable</returns>
	''' <remarks></remarks>
	Public Shared Function LoadReportData(ByVal Report As FENSALIXReportDataSet, _
										  ByVal UserViewForReport As FENSALIXDataViewDataSet, _
										  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
										  ByVal GenerateChartSQL As Boolean, _
										  Optional ByVal StartRowIndex As Integer? = Nothing, _
										  Optional ByVal MaximumNumberOfRows As Integer? = Nothing, _
										  Optional ByVal AggregateLevelCollapsedByDefault As Boolean? = Nothing, _
										  Optional ByVal AggregateToggleValues As List(Of String) = Nothing) As FENSALIXReportDataTable

		' The HasValue check must stay ahead of .Value on the next line, or a report with no
		' data source throws InvalidOperationException instead of this message.
		FENSALIXCheck.CheckCondition(Report.ReportRow.DataSourceID.HasValue, "The Report must have a data source defined")
		FENSALIXCheck.CheckGuidNotEmpty(Report.ReportRow.DataSourceID.Value, "DataSourceID")
		' UserViewForReport must not be Nothing on this path.
		FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
		FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

		Dim rptTable As FENSALIXReportDataTable = FENSALIXDataTableFactory.CreateDataTable(Report, False, GenerateChartSQL)

		''same as done in GetExportDataSql()
		rptTable.GenerateChartSQL = GenerateChartSQL
		rptTable.UserProps = Report.UserProps

		Dim tmrUpdateDataSum As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

		'---------
		'Load the data table with data
		'---------
		'NOTE: we have to explicitly enlist in the UltraInfoDataAccessTransaction here, even though it is in DB, because the report could be 
		'being executed with a different transaction in which case we won't pick this one up (see bug 10973)
		Dim oConnector As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(rptTable, Report)

		' Disposed on every path, including the throws in the catch blocks below.
		Using oTrans As New FENSALIXTransactionScope(oConnector)

			rptTable.UseOfflineData = FENSALIXOfflineDataLibrary.ShouldUseOfflineData(Report)

			' Set before the load because the adapter is given only the table and
			' UserViewForReport, not this view.
			rptTable.UserViewForReportDataSource = UserViewForReportDataSource
			Try

				' Any AggregateLevelCollapsedByDefault value selects the aggregate load, and
				' AggregateToggleValues is only read on that path. Nothing for StartRowIndex
				' or MaximumNumberOfRows is passed through unchanged.
				If AggregateLevelCollapsedByDefault IsNot Nothing Then
					rptTable.TableAdapter.LoadWithAggregates(rptTable, UserViewForReport, Nothing, StartRowIndex, MaximumNumberOfRows, AggregateLevelCollapsedByDefault.Value, AggregateToggleValues)
				Else
					rptTable.TableAdapter.Load(rptTable, UserViewForReport, Nothing, StartRowIndex, MaximumNumberOfRows)
				End If


			Catch ex As FENSALIXDataAccessException
				' Both catch branches throw, so oTrans.Complete is skipped whenever the load
				' fails.
				Dim strOffline As String = ""
				Dim strAdditionalInfo As String = ""
				Dim strDSName As String = "<Unknown>"
				Dim dsDefinition As FENSALIXDataSourceDataSet = Report.DataSourceDefinition
				If dsDefinition IsNot Nothing Then
					strDSName = dsDefinition.DataSourceRow.Caption
				End If
				' The hint depends on the provider's message text. With offline data it reads
				' "Error loading snapshotted data for report 'R' from Data Source 'D'", then a
				' blank line, the hint, a blank line and the original message.
				If rptTable.UseOfflineData AndAlso ex.Message.Contains("Invalid object name") Then
					strOffline = "snapshotted "
					'Need to log more detail, because customers don't understand that.
					strAdditionalInfo = "NOTE: Please check that there is offline/snapshotted data available for the report's data source."
					strAdditionalInfo = strAdditionalInfo & vbCrLf & vbCrLf & ex.Message
				Else
					strAdditionalInfo = ex.Message
				End If

				Dim strInfoMessage As String = "Error loading " & strOffline & "data for report '" & Report.ReportRow.ReportName & "' from Data Source '" & strDSName & "'"
				Dim strAdditional As String = strInfoMessage & vbCrLf & vbCrLf & strAdditionalInfo
				'' (If there is an error querying the database by the report, then this is how it flags up to the user)
				'need to pick off those scriptalicious errors and display the error as they are REALLY user errors.
				Throw New FENSALIXBusinessException(strAdditional, ex)
			Catch ex As Exception
				' Any other exception is rethrown with its original stack trace.
				Throw
			End Try

			oTrans.Complete()
		End Using

		' The elapsed time covers the connection lookup, the load and the disposal of the
		' scope.
		FENSALIX_Web_ReportTraceDataTable.LogWebReportTrace(Report, "1.2.1.2 Load Report Data From Database", tmrUpdateDataSum, "")

		''Apply RTF Formatting objects to columns where the Conditional Format is a string that starts with 'RTF=' or
		''the Conditional Format is an RDF reference..
		FENSALIXDataTableConditionalFormatLibrary.AddFormatExpressionsToTable(rptTable, UserViewForReport, GenerateChartSQL)

		' The export view's format expressions are added in a second pass, after those of
		' UserViewForReport.
		Dim exportView As FENSALIXDataViewDataSet = Report.ExportViewForReport(False, False, False, True, False)
		If exportView IsNot Nothing Then
			'''' Also apply any conditional formatting from the End User ExportView to the report table (tblResult)
			'''' This means we get conditional formatting selected by End User on previous reports.
			FENSALIXDataTableConditionalFormatLibrary.AddFormatExpressionsToTable(rptTable, exportView, GenerateChartSQL)
		End If

		Return rptTable

	End Function


End Class
