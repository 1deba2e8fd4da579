' Turns report definitions and user views into loaded data tables, and walks a report's allocated
' subreports depth-first to collect each subreport's data into a shared SubReportDataCollection.
' For each subreport it adds the link key columns to both definitions as hidden SQL columns. It
' then copies top-level criteria values into the subreport views and, for linked subreports,
' filters the subreport data source with an EXISTS clause over the parent's select SQL. Only
' non-drillthrough subreports are loaded at once, through GetReportData, which derived classes
' complete by supplying GetReportDataCore. Once data is loaded, the DataView helpers narrow a
' subreport's table to the rows matching parameter values or parent rows.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public MustInherit Class CCCbaseReportDataLoader

#Region "Properties"
	Public Property SubReportDataCollectionShouldLeave As Boolean
	''' <summary>
	''' Backing field for SubReportDataCollection; it stays Nothing until the getter first runs.
	''' </summary>
	Private m_SubReportDataCollection As FENSALIXReportDataCollection


#End Region

#Region "Properties and Public Methods"

	Public Property SubReportDataCollection() As FENSALIXReportDataCollection
		Get
			' The collection is created on first read, so assigning Nothing through the setter
			' makes the next read start a new empty collection.
			If m_SubReportDataCollection Is Nothing Then
				m_SubReportDataCollection = New FENSALIXReportDataCollection
			End If
			Return m_SubReportDataCollection
		End Get
		Set(ByVal value As FENSALIXReportDataCollection)
			m_SubReportDataCollection = value
		End Set
	End Property

	''' <summary>
	''' Subreport definitions placed here are used instead of rowSubReport.Report when their
	''' ReportID matches the allocated SubReportID.
	''' </summary>
	Public Property ReplacementSubReports As List(Of FENSALIXReportDataSet) = New List(Of FENSALIXReportDataSet)

	Public Function FindReplacementSubReport(ByVal SubReportID As Guid) As FENSALIXReportDataSet
		Dim dstResult As FENSALIXReportDataSet = Nothing

		' A missing or empty list yields Nothing; otherwise the first definition whose ReportID
		' equals SubReportID wins, so duplicates after it are never returned.
		If ReplacementSubReports IsNot Nothing AndAlso _
		  ReplacementSubReports.Count > 0 Then
			For Each dstSubReport In ReplacementSubReports
				If dstSubReport.ReportRow.ReportID.Value = SubReportID Then
					dstResult = dstSubReport
					Exit For
				End If
			Next
		Else
			dstResult = Nothing
		End If
		Return dstResult
	End Function


	Public Overridable Sub GenerateSubreportDataCollectionForReport(ByVal Report As FENSALIXReportDataSet, _
	  ByVal UserViewForReport As FENSALIXDataViewDataSet, _
	  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
	  Optional ByVal TopLevelUserViewForReport As FENSALIXDataViewDataSet = Nothing, _
	  Optional ByVal TopLevelUserViewForReportDataSource As FENSALIXDataViewDataSet = Nothing)
		'----------------------------------------
		' Check if the report has the subreports
		'----------------------------------------
		If Report.AllocatedSubReports.Count > 0 Then
			' This flag is computed here but the container decision is made again inside
			' GenerateSubreportDataCollectionForReport_Sub from the same parent row.
			Dim blnIsParentReportSourceAndSubReportSource As Boolean = (Report.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Container)


			'--------------------------------------
			' Ensure all columns are added to the 
			' Sub Report
			'--------------------------------------
			EnsureColumnsAreAddedToReport(Report, UserViewForReport)
			' On the outermost call the top-level views default to this report's own views;
			' recursive calls pass them on unchanged, so every nested level copies criteria values
			' from the outermost report.
			If TopLevelUserViewForReport Is Nothing Then
				TopLevelUserViewForReport = UserViewForReport
			End If
			If TopLevelUserViewForReportDataSource Is Nothing Then
				TopLevelUserViewForReportDataSource = UserViewForReportDataSource
			End If
			'-----------------------------
			' Process each sub report
			'-----------------------------
			For Each rowSubReport In Report.AllocatedSubReports.SelectOrdered
				' Find replacement subreport
				Dim dstReplacementSubReport As FENSALIXReportDataSet = FindReplacementSubReport(rowSubReport.SubReportID.Value)
				' Each returned data object is discarded here, because
				' GenerateSubreportDataCollectionForReport_Sub also adds it to
				' SubReportDataCollection.
				GenerateSubreportDataCollectionForReport_Sub(Report, rowSubReport, dstReplacementSubReport, UserViewForReport, UserViewForReportDataSource, TopLevelUserViewForReport, TopLevelUserViewForReportDataSource)
			Next
		End If
	End Sub

	''' <summary>
	''' Loads a single allocated subreport without iterating the parent's list. Unlike
	''' GenerateSubreportDataCollectionForReport, it does not default the top-level views, so if
	''' they are omitted the criteria-value copy in GenerateSubreportDataCollectionForReport_Sub is
	''' skipped.
	''' </summary>
	Public Overridable Function GenerateSubreportDataCollectionForReportIndividualSub(ByVal ParentReport As FENSALIXReportDataSet, ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, ByVal dstSubReport As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, Optional ByVal TopLevelUserViewForReport As FENSALIXDataViewDataSet = Nothing, Optional ByVal TopLevelUserViewForReportDataSource As FENSALIXDataViewDataSet = Nothing) As FENSALIXReportDataForChartAndPaper
		EnsureColumnsAreAddedToReport(ParentReport, UserViewForReport)
		' A caller-supplied definition takes precedence; only when none is given is
		' ReplacementSubReports searched.
		If dstSubReport Is Nothing Then
			dstSubReport = FindReplacementSubReport(rowSubReport.SubReportID.Value)
		End If
		Return GenerateSubreportDataCollectionForReport_Sub(ParentReport, rowSubReport, dstSubReport, UserViewForReport, UserViewForReportDataSource, TopLevelUserViewForReport, TopLevelUserViewForReportDataSource)
	End Function

	''' <summary>
	''' Prepares one subreport's definition and views, loads its data unless it is a drillthrough,
	''' records everything in SubReportDataCollection and then recurses into the subreport's own
	''' subreports. The returned data is Nothing for drillthrough subreports.
	''' </summary>
	Protected Overridable Function GenerateSubreportDataCollectionForReport_Sub(ByVal ParentReport As FENSALIXReportDataSet, ByVal rowSubReport As FENSALIX_Report_AllocatedSubReportRow, ByVal dstSubReport As FENSALIXReportDataSet, ByVal UserViewForParentReport As FENSALIXDataViewDataSet, ByVal UserViewForParentReportDataSource As FENSALIXDataViewDataSet, Optional ByVal TopLevelUserViewForReport As FENSALIXDataViewDataSet = Nothing, Optional ByVal TopLevelUserViewForReportDataSource As FENSALIXDataViewDataSet = Nothing) As FENSALIXReportDataForChartAndPaper

		Dim dstReportForChartAndPaper As FENSALIXReportDataForChartAndPaper = Nothing

		' When the parent's source is Container, the subreport keeps all its own criteria;
		' otherwise only criteria flagged to copy from the top-level parent survive.
		Dim blnIsParentReportSourceAndSubReportSource As Boolean = _
		  (ParentReport.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Container)

		' Order of lookup: passed-in or replacement definition first, then the definition carried
		' by the allocated row, and finally an error naming the subreport.
		If dstSubReport Is Nothing Then
			' Load report
			dstSubReport = rowSubReport.Report
		End If
		If dstSubReport Is Nothing Then
			Throw New FENSALIXBusinessException(String.Format("The subreport '{0}' was not found", rowSubReport.ReportName))
		End If

		' If the report is a non-chart only, non-summary
		' then we need to add the columns if they do not
		' already exist
		Dim blnGetSubReportData As Boolean = True
		' If the report (parent report) is of chart only, 
		' then we do not want to add additional columns
		' Also if the report is a summary report, then do not 
		' add additional columns
		If ParentReport.IsChartOnlyReport OrElse _
		 ParentReport.ReportRow.ReportTypeID.GetValueOrDefault(ReportType.Standard) = ReportType.Aggregated Then
			' For chart-only or aggregated parents no link columns are added to the subreport and
			' no link filter SQL is built, although the subreport is still loaded and recorded.
			blnGetSubReportData = False
		End If

		' The flag is set on the definition object itself, so it remains set for later users of
		' the same instance, including replacement subreports.
		dstSubReport.IsBeingLoadedAsASubReport = True

		With SubReportDataCollection
			' The counter lives on the shared collection, so nested subreports reached through
			' recursion increment the same count.
			.SubreportCounter += 1

			' Find the link for the sub report
			Dim rowLink As FENSALIX_DataSource_LinkRow = Nothing

			' If datasource link exists for the sub report,
			' add the columns to the report based on the
			' link
			If blnGetSubReportData Then
				' Only linked subreports that are not separate get the link key columns as hidden
				' SQL columns in their own definition.
				If rowSubReport.DataSourceLinkID.HasValue Then
					If Not rowSubReport.IsLinkedSeparateSubReport.GetValueOrDefault Then
						EnsureColumnsAreAddedToSubReport(dstSubReport, rowSubReport)
					End If
				End If
			End If

			If rowSubReport.DataSourceLinkID.HasValue Then
				rowLink = ParentReport.FindDataSourceLink(rowSubReport, True)
			End If

			If Not rowSubReport.IsLinkedSeparateSubReport.GetValueOrDefault Then
				' With a Nothing view this only adds the hidden link columns needed by the
				' subreport's own subreports to its definition, ready for the recursion at the
				' end.
				EnsureColumnsAreAddedToReport(dstSubReport, Nothing)
			End If

			' Group-by columns are copied from a chart parent only to drillthrough subreports, and
			' only when a link row was found.
			If rowLink IsNot Nothing Then
				If ParentReport.ReportRow.IsChart.GetValueOrDefault Then
					' If report is chart
					If rowSubReport.IsDrillthroughReport.GetValueOrDefault Then
						' If the sub-report is a linked sub-report
						' then make sure the main chart's group by columns exist
						' in the sub report
						EnsureChartReportGroupByColumnsAreAddedToReportForLinkedReports(rowLink, ParentReport, dstSubReport, UserViewForParentReport)
					End If
				End If
			End If

			' Copy the default user views for the reports
			Dim UserViewForSubReport As FENSALIXDataViewDataSet = dstSubReport.CreateDefaultUserViewForReport(False)
			' Both default views are built after the definition changes above, from the subreport
			' definition.
			Dim UserViewForSubReportDataSource As FENSALIXDataViewDataSet = dstSubReport.CreateDefaultUserViewForReportDataSource


			If Not blnIsParentReportSourceAndSubReportSource Then
				' Remove all the criteria that are not copied from the top level parent report i.e. where 
				' CopyCriteriaFromTopLevelParentReport = 0 or false to avoid duplicate criteria
				For Each rowCriteria In UserViewForSubReport.Criteria.Select.Where(Function(r) r.CopyCriteriaFromTopLevelParentReport.GetValueOrDefault() = False)
					rowCriteria.Delete()
				Next

				For Each rowCriteria In UserViewForSubReportDataSource.Criteria.Select.Where(Function(r) r.CopyCriteriaFromTopLevelParentReport.GetValueOrDefault() = False)
					rowCriteria.Delete()
				Next

				UserViewForSubReport.Criteria.AcceptChanges()
				UserViewForSubReportDataSource.Criteria.AcceptChanges()
			End If

			' If the columns are not hidden (in relation to the sub report),
			' then add the columns to the Paper UserView
			If Not rowSubReport.IsLinkedSeparateSubReport.GetValueOrDefault Then
				' The hidden link columns collected for the subreport's own subreports are now
				' placed into the paper view just created.
				EnsureColumnsAreAddedToReport(dstSubReport, UserViewForSubReport)
			End If

			' Copy the Criteria from the top level view.

			If Not TopLevelUserViewForReport Is Nothing AndAlso _
			  Not TopLevelUserViewForReportDataSource Is Nothing Then
				' Lets copy the Criteria values from the Top level report to all the subreports.
				UserViewForSubReport.Criteria.UpdateCriteriaValues(TopLevelUserViewForReport.Criteria)
				' Each subreport view takes values from both top-level views, in opposite order
				' for the two views, so a criterion present in both top-level views ends with the
				' value from whichever view is applied last.
				UserViewForSubReport.Criteria.UpdateCriteriaValues(TopLevelUserViewForReportDataSource.Criteria)
				UserViewForSubReportDataSource.Criteria.UpdateCriteriaValues(TopLevelUserViewForReportDataSource.Criteria)
				UserViewForSubReportDataSource.Criteria.UpdateCriteriaValues(TopLevelUserViewForReport.Criteria)
			End If


			If blnGetSubReportData Then
				'--------------------------------------------------------------------
				' If the datasource is linked and the columns are visible, 
				' then set the link SQL expression for the datasource
				'--------------------------------------------------------------------
				If rowSubReport.DataSourceLinkID.HasValue Then
					' Stays False unless the link ID is Guid.Empty and the parent view carries no
					' filters and no blank criteria.
					Dim blnIsTotalFieldsReport As Boolean = False
					Dim blnGenerateChartSQL As Boolean = dstSubReport.ReportRow.IsChart.GetValueOrDefault

					' This table is used here only to reach its adapter's SQL writer for moving
					' the parent's group-by filters.
					Dim tblSubReportData As FENSALIXReportDataTable = CreateReportTable(dstSubReport, UserViewForSubReport, UserViewForSubReportDataSource, blnGenerateChartSQL)
					tblSubReportData.UseOfflineData = dstSubReport.ReportRow.UseOfflineData.GetValueOrDefault

					If UserViewForParentReport IsNot Nothing AndAlso _
					  UserViewForParentReportDataSource IsNot Nothing Then
						' We need to move the filters from the chart view (on grouped by Columns)
						' to the paper view
						tblSubReportData.TableAdapter.ReportsSQLLanguageWriter.MoveFiltersOnGroupByColumns(ParentReport, UserViewForParentReport, UserViewForParentReportDataSource, True, True)
					End If

					' Guid.Empty as the link ID selects the totals path, in which the parent's
					' filters are copied instead of building an EXISTS clause.
					If rowSubReport.DataSourceLinkID.Value = Guid.Empty Then
						' If linked to Totals from the parent report
						' then check the filters of the parent to
						' see if a total filter exists
						If UserViewForParentReport IsNot Nothing AndAlso _
						  UserViewForParentReport.Filters.Count = 0 Then
							' Check if all the criteria have value
							' If so then all the criteria are being used
							' for totals
							If UserViewForParentReport.Criteria.Select.Where(Function(r) FENSALIXBlankLibrary.IsBlank(r.Expression2)).Count = 0 Then
								' For example, a parent view with no filters and criteria whose
								' Expression2 values are all non-blank counts as a totals report,
								' while one blank Expression2 sends processing to the EXISTS
								' branch.
								blnIsTotalFieldsReport = True
							End If
						End If
					End If

					If blnIsTotalFieldsReport Then
						' Copy the report filters 
						' into the report datasource user view
						' for total reports
						' Move the filters
						Dim FENSALIXReportDataSourceViewID As Guid = _
						  UserViewForSubReportDataSource.GetMainDataViewRow().DataViewID.GetValueOrDefault
						' Filters and criteria of the parent data-source view are imported into
						' the subreport data-source view under its main data view ID.
						UserViewForSubReportDataSource.Filters.ImportFilterRows(UserViewForParentReportDataSource.Filters.SelectOrdered(), True, True, False, FENSALIXReportDataSourceViewID)
						UserViewForSubReportDataSource.Criteria.ImportCriteriaRows(UserViewForParentReportDataSource.Criteria.SelectOrdered, True, True, FENSALIXReportDataSourceViewID)
					Else

						' The views created here replace the parameters for the rest of the
						' method, so they are also what gets stored in SubReportDataCollection.
						If UserViewForParentReport Is Nothing Then
							UserViewForParentReport = ParentReport.CreateDefaultUserViewForReport(False)
						End If
						If UserViewForParentReportDataSource Is Nothing Then
							UserViewForParentReportDataSource = ParentReport.CreateDefaultUserViewForReportDataSource()
						End If

						' The parent's select is generated as a linked data source without chart
						' SQL, and it is later embedded as a derived table.
						Dim strReportSQL As String = _
						  GetSelectQuerySQL(ParentReport, UserViewForParentReport, UserViewForParentReportDataSource, True, False)

						' The EXISTS clause restricts the subreport data source to rows that have
						' a matching row in the parent's result; an empty clause adds no filter.
						Dim strLinkSQL As String = GetExistSQLForReportLinkedToSubreport(rowSubReport, ParentReport, strReportSQL)
						If Len(strLinkSQL) > 0 Then
							UserViewForSubReportDataSource.Filters.AddSQLExpression(strLinkSQL)
						End If

					End If
				End If
			End If

			' Drillthrough subreports are recorded without data and are not recursed into.
			If Not rowSubReport.IsDrillthroughReport.GetValueOrDefault Then
				' If not Drillthrough (linked report) get the Paper and Chart Data
				Try
					If UserViewForParentReport IsNot Nothing Then
						' The parent's before- and after-select SQL must be present in the
						' subreport view before its query runs.
						UserViewForSubReport.EnsureSQLNeededBeforeSelectIsPresent(UserViewForParentReport.SQLNeededBeforeSelect)
						UserViewForSubReport.EnsureSQLNeededAfterSelectIsPresent(UserViewForParentReport.SQLNeededAfterSelect)
					End If
					' LoadInDashboard False means a paper table is loaded unless the subreport is
					' chart-only.
					dstReportForChartAndPaper = GetReportDataForChartAndPaper(dstSubReport, UserViewForSubReport, UserViewForSubReportDataSource, RDLDataRegion.AllDataRegion, False)

					If dstReportForChartAndPaper.ChartDataTable IsNot Nothing Then
						FENSALIXTrace.TraceMessage("Loaded sub report data for chart (" & dstReportForChartAndPaper.ChartDataTable.Rows.Count & " rows)""")
					End If
					If dstReportForChartAndPaper.PaperDataTable IsNot Nothing Then
						FENSALIXTrace.TraceMessage("Loaded sub report data for paper (" & dstReportForChartAndPaper.PaperDataTable.Rows.Count & " rows)""")
					End If
				Catch ex As Exception
					' Any load failure is rethrown with the container report's name prepended, and
					' the original exception is kept as the inner exception.
					Throw New FENSALIXTechnicalException("Error processing sub report data for container report '" & ParentReport.ReportRow.ReportName & "':" & vbNewLine & ex.Message, ex)
				End Try
			End If

			' The allocated row's own attachment format wins; otherwise the subreport definition's
			' default format is used.
			Dim AttachmentReportFormat As ReportFormat? = _
			  rowSubReport.AttachmentReportFormat
			If Not AttachmentReportFormat.HasValue Then
				AttachmentReportFormat = FENSALIXReportDataSet.GetDefaultReportFormat(dstSubReport.ReportRow)
			End If
			' The entry is added for drillthrough subreports as well, with Nothing as its data.
			SubReportDataCollection.Add(ParentReport.ReportRow.ReportName, rowSubReport.ReportName, rowLink, dstReportForChartAndPaper, ParentReport, UserViewForParentReport, UserViewForParentReportDataSource, dstSubReport, UserViewForSubReport, UserViewForSubReportDataSource, rowSubReport.IsAttachment.GetValueOrDefault, AttachmentReportFormat.Value)


			If Not rowSubReport.IsDrillthroughReport.GetValueOrDefault Then
				' If the report is not a drill through
				' i.e. it can have subreports
				' Get the subreports of the sub report
				GenerateSubreportDataCollectionForReport(dstSubReport, UserViewForSubReport, UserViewForSubReportDataSource, TopLevelUserViewForReport, TopLevelUserViewForReportDataSource)
			End If	 ' Not rowSubReport.IsDrillthroughReport 

			Return dstReportForChartAndPaper
		End With
		' With DataCollection
	End Function

	''' <summary>
	''' Nothing until GetReportData first runs; after that it holds the count from whichever call
	''' ran last, including subreport loads made during collection building.
	''' </summary>
	Public ReadOnly Property RowCountForLastCallToGetReportData As Integer?
		Get
			Return m_intRowCountForLastCallToGetReportData
		End Get
	End Property


	''' <summary>
	''' When set, GetReportData returns this table for every non-chart request on any report,
	''' including subreports, and skips loading and the heading-label columns.
	''' </summary>
	Public Property DataTableToReturnMainOrPaper As FENSALIXDataTable = Nothing
	''' <summary>
	''' When set, this table is returned for every chart request in the same way.
	''' </summary>
	Public Property DataTableToReturnChart As FENSALIXDataTable = Nothing

	''' <summary>
	''' The order of steps is: ensure link columns, use a preset table if one exists, otherwise use
	''' a one-row dummy table for containers or call GetReportDataCore, and finally record the row
	''' count.
	''' </summary>
	Public Function GetReportData(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DataRegion As RDLDataRegion, ByVal GenerateChartSQL As Boolean) As FENSALIXDataTable
		' Ensure columns are present 
		' in the Report definition
		EnsureColumnsAreAddedToReport(Report, UserViewForReport)

		Dim tblReportData As FENSALIXDataTable = Nothing

		If GenerateChartSQL Then
			If DataTableToReturnChart IsNot Nothing Then
				tblReportData = DataTableToReturnChart
			End If
		Else
			If DataTableToReturnMainOrPaper IsNot Nothing Then
				tblReportData = DataTableToReturnMainOrPaper
			End If
		End If

		If tblReportData Is Nothing Then
			' Get the data for the report
			If Report.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Container Then
				tblReportData = GetDummyReportData(Report)
			Else
				tblReportData = GetReportDataCore(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, GenerateChartSQL)
			End If

			' Heading-label expression columns are added only to freshly loaded paper tables,
			' never to chart tables or preset tables.
			If Not GenerateChartSQL Then
				' Add the report group total heading label 
				' column to the data table
				ReportTable_AddReportGroupTotalHeadingLableColumn(Report, tblReportData)
			End If
		End If

		' A container report always has data because its dummy table holds one row.
		Report.IsReportHasData = (tblReportData.Rows.Count > 0)
		m_intRowCountForLastCallToGetReportData = tblReportData.Rows.Count

		Return tblReportData
	End Function

	''' <summary>
	''' Builds a single-column table with one row, ID = "1", for container reports, which have no
	''' query of their own.
	''' </summary>
	Private Shared Function GetDummyReportData(ByVal Report As FENSALIXReportDataSet) As FENSALIXReportDataTable
		' Create a report table
		Dim tblReportData = New FENSALIXReportDataTable(Report)
		tblReportData.Columns.Add("ID", GetType(String))
		tblReportData.Rows.Add("1")
		Return tblReportData
	End Function

	''' <summary>
	''' Derived classes may override this; the base version wires the data-source view and the
	''' offline flag into the factory-made table.
	''' </summary>
	Protected Overridable Function CreateReportTable(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal GenerateChartSQL As Boolean) As FENSALIXReportDataTable
		Dim tblReportData As FENSALIXReportDataTable = _
		  FENSALIXDataTableFactory.CreateDataTable(Report, False, GenerateChartSQL)
		tblReportData.UserViewForReportDataSource = UserViewForReportDataSource
		tblReportData.UseOfflineData = FENSALIXOfflineDataLibrary.ShouldUseOfflineData(Report)
		Return tblReportData
	End Function

	''' <summary>
	''' Removes the hidden link columns of the linked sub reports from the report
	''' </summary>
	Public Overridable Sub EnsureColumnsAreRemovedFromReport(ByVal Report As FENSALIXReportDataSet)
		'----------------------------------------
		' Check if the report has the subreports
		'----------------------------------------
		If Report.AllocatedSubReports.Count > 0 Then
			'-----------------------------
			' Process each sub report
			'-----------------------------
			For Each rowSubReport In Report.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
				' Only allocations of the SubReport filter type are scanned. For each linked one,
				' the link columns found by data-source name are removed only if they are hidden,
				' so visible columns stay.
				If rowSubReport.DataSourceLinkID.HasValue Then
					' ----------------------------------------
					' Check if the columns in the link are 
					' hidden in the parent report
					'-----------------------------------------
					Dim dictLinkColumns As Dictionary(Of String, String) = GetDataSourceColumnsForLink(Report, rowSubReport)
					If dictLinkColumns.Count > 0 Then
						For Each strColumn In dictLinkColumns.Keys
							Dim rowColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(strColumn)
							If rowColumn IsNot Nothing Then
								If rowColumn.IsHidden.GetValueOrDefault Then
									Report.Columns.RemoveRow(rowColumn)
								End If
							End If
						Next
					End If
				End If
			Next
		End If	 '  If Report.AllocatedSubReports.Count > 0 Then
	End Sub

	''' <summary>
	''' Searches for all Non Display SubReports and compares with the MainReport 
	''' If the column of the subreport is already added to MainReport both hidden column 
	''' And else condition adds Hidden column if its correspondent column is not present on MainReport
	''' </summary>
	''' <param name="MainReport"></param>
	''' <param name="UserViewForReport"></param>
	''' <remarks>If AllocatedSubReports.IsLinkedSeparateSubReport = True Then
	''' do not add the columns to the the reports because
	''' they will be added to the sub report only if it is a linked report
	''' If the sub report is a linked sub report then an additional user view
	'''   needs to be added for the Chart part so as this is already added to sub report
	''' </remarks>
	Public Overridable Sub EnsureColumnsAreAddedToReport(ByVal MainReport As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet)
		' ----------------------------------------
		' Check if the links in each allocated sub report 
		' are present on the main table
		'-----------------------------------------
		Dim ColumnsToMove As List(Of ICCCAvailableColumn) = New List(Of ICCCAvailableColumn)
		' Aggregated reports never get link columns. Neither do chart-only reports whose subreport
		' is a drillthrough.
		For Each AllocatedSubReport In MainReport.AllocatedSubReports.SelectOrdered
			If AllocatedSubReport.DataSourceLinkID.HasValue Then
				Dim blnMoveColumns As Boolean = True

				Select Case MainReport.ReportRow.ReportTypeID
					Case ReportType.Aggregated
						blnMoveColumns = False

					Case Else
						If AllocatedSubReport.IsDrillthroughReport.GetValueOrDefault AndAlso MainReport.IsChartOnlyReport Then
							' Do not add columns to Parent report
							' if the sub report is a linked report and 
							' the Parent Report is a chart only report
							blnMoveColumns = False
						End If
				End Select
				If blnMoveColumns Then
					Dim dictLinkColumns As Dictionary(Of String, String) = GetDataSourceColumnsForLink(MainReport, AllocatedSubReport)
					If dictLinkColumns.Count > 0 Then
						Dim ds As FENSALIXDataSourceDataSet = MainReport.GetDataSourceDefinition()
						For Each strColumn In dictLinkColumns.Keys
							Dim dstDataSourceColumn As FENSALIX_DataSource_ColumnRow = _
							  ds.Columns.FindByDataSourceColumnName(strColumn)

							If Not dstDataSourceColumn Is Nothing Then
								' Allow caption change
								FENSALIXDataSetLibrary.MakeDataTableEditable(dstDataSourceColumn.Table)

								' The ShowByDefault column is made writable before the column rows
								' below are added or changed.
								MainReport.Columns.ShowByDefaultColumn.ReadOnly = False

								' Two lookups are made, one passing True and one passing False,
								' and they decide between adding a new column, adding one through
								' the four-argument overload, or reusing the existing row.
								Dim rowColumnNotHidden As FENSALIX_Report_ColumnRow = _
				MainReport.Columns.FindByDataSourceColumnName(dstDataSourceColumn.DataSourceColumnName, True)
								Dim rowColumnHiddenOrNot As FENSALIX_Report_ColumnRow = _
				MainReport.Columns.FindByDataSourceColumnName(dstDataSourceColumn.DataSourceColumnName, False)
								Dim rowColumn As FENSALIX_Report_ColumnRow = Nothing
								If rowColumnNotHidden Is Nothing AndAlso _
									  rowColumnHiddenOrNot Is Nothing Then
									rowColumn = MainReport.Columns.EnsureColumnIsAdded(dstDataSourceColumn, False, False)
								ElseIf (rowColumnNotHidden IsNot Nothing) AndAlso (rowColumnHiddenOrNot Is Nothing) Then
									' In this case the caption is set to the data-source column
									' name, so the column's name in the result matches the one the
									' subreport link expects.
									rowColumn = MainReport.Columns.EnsureColumnIsAdded(dstDataSourceColumn, False, False, True)
									rowColumn.Table.CaptionColumn.ReadOnly = False
									'Add same "FieldName" as sub report otherwise temp dataTable will not have a proper column name
									rowColumn.Caption = dstDataSourceColumn.DataSourceColumnName
								End If
								If Not rowColumn Is Nothing Then
									' Only rows added here are switched to hidden-but-in-SQL and
									' removed from the chart; a reused existing row keeps its
									' settings.
									rowColumn.SetColumnAsHiddenButIncludeInSQLByDefault()

									rowColumn.Table.IncludeInChartByDefaultColumn.ReadOnly = False
									rowColumn.IncludeInChartByDefault = False
								End If
								' When neither branch added a row, the existing row found by the
								' False lookup is still collected for the view.
								If rowColumn Is Nothing Then
									rowColumn = rowColumnHiddenOrNot
								End If
								If rowColumn IsNot Nothing Then
									ColumnsToMove.Add(rowColumn)
								End If
							Else
								' A link key that the report's data source does not define stops
								' the whole load.
								Throw New FENSALIXTechnicalException(String.Format("The column '{0}' required by at least one of the selected subreport(s) does not exist in the report data source", strColumn))
							End If
						Next
					End If
				End If
			End If
		Next

		' With no user view, only the definition is changed; otherwise the view is refreshed from
		' the definition before each collected column is added to it as hidden.
		If UserViewForReport IsNot Nothing AndAlso _
		  ColumnsToMove.Count > 0 Then
			UserViewForReport.UpdateDataViewForReport(MainReport)
			For Each rowColumn In ColumnsToMove
				MainReport.AddHiddenColumnToView(UserViewForReport, rowColumn.ColumnName)
			Next
		End If
	End Sub

	''' <summary>
	''' Returns the link key columns keyed by data-source column name, each mapped to the matching
	''' report column's caption, or to the name itself when the report has no such column.
	''' </summary>
	Protected Shared Function GetDataSourceColumnsForLink(ByVal Report As FENSALIXReportDataSet, ByVal AllocatedSubReportRow As FENSALIX_Report_AllocatedSubReportRow) As Dictionary(Of String, String)
		Dim blnUseOfflineData As Boolean = _
		 AllocatedSubReportRow.GetShouldUseOfflineDataForChildReport(Report)

		Dim ds As FENSALIXDataSourceDataSet = Report.GetDataSourceDefinition
		Dim dictResult As New Dictionary(Of String, String)
		Dim lstColumns As New List(Of String)

		' The default-system link ID uses the data source's primary keys; any other ID uses the
		' key fields from the side of the link that is this report's own data source.
		Select Case AllocatedSubReportRow.DataSourceLinkID
			Case FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
				' Take the primary keys of the datasource
				' as the link columns for now
				For Each rowColumn In ds.Columns.GetPrimaryKeyColumns
					lstColumns.Add(rowColumn.DataSourceColumnName)
				Next
			Case Else
				Dim rowLink As FENSALIX_DataSource_LinkRow = _
				  Report.FindDataSourceLink(AllocatedSubReportRow, False)
				If rowLink IsNot Nothing Then
					If rowLink.ParentDataSourceID = ds.DataSourceRow.DataSourceID Then
						lstColumns.AddRange(rowLink.GetParentKeyFields)
					Else
						lstColumns.AddRange(rowLink.GetChildKeyFields)
					End If
				End If
		End Select
		' Offline data adds the snapshot ID virtual column as an extra key.
		If blnUseOfflineData Then
			lstColumns.Add(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
		End If

		For Each strColumn In lstColumns
			If Not dictResult.ContainsKey(strColumn) Then
				Dim rowMainColumn As FENSALIX_Report_ColumnRow = _
				  Report.Columns.FindByDataSourceColumnName(strColumn, False)
				' Duplicates are kept once; for example, key CustomerID with report caption
				' Customer gives CustomerID -> Customer, while a key absent from the report maps
				' to itself.
				dictResult.Add(strColumn, If(rowMainColumn Is Nothing, strColumn, rowMainColumn.Caption))
			End If
		Next
		Return dictResult
	End Function

	''' <summary>
	''' Returns the data source's database name for metadata lookups, or Nothing when there is no
	''' data source, the name matches the default logical database (ignoring case), or reading it
	''' throws.
	''' </summary>
	Private Shared Function FindReportLogicalDatabaseNameforMataData(ReportDataSource As FENSALIXDataSourceDataSet) As String
		If ReportDataSource Is Nothing Then
			Return Nothing
		Else
			Try
				Dim reportDatabaseName As String = ReportDataSource.DataSource(0).DatabaseName
				If String.Equals(reportDatabaseName, FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
					reportDatabaseName = Nothing
				End If

				Return reportDatabaseName

			Catch ex As Exception
				Return Nothing
			End Try
		End If
	End Function

	''' <summary>
	''' Builds the AND-joined equality condition for the EXISTS clause. A non-empty DataSourceLinkID
	''' is required and is checked first.
	''' </summary>
	Public Shared Function GetExistSQLForReportLinkedToSubreportJoin(ByVal SubReport As FENSALIX_Report_AllocatedSubReportRow, ByVal Report As FENSALIXReportDataSet) As String
		FENSALIXCheck.CheckGuidNotEmpty(SubReport.DataSourceLinkID.GetValueOrDefault, "DataSourceLinkID")
		Dim strSubReportName As String = SubReport.ReportName
		Dim strParentReportName As String = Report.ReportRow.ReportName

		Dim props As FENSALIXUserProps = Report.UserProps
		Dim blnSubReportUseOfflineData As Boolean = _
		   SubReport.GetShouldUseOfflineDataForChildReport(Report)

		Dim dictLinkColumns As Dictionary(Of String, String) = _
		  GetDataSourceColumnsForLink(Report, SubReport)

		Dim SQLFormatter As CCCSQLLanguageFormatter = _
		  Report.Report.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter

		Dim ds As FENSALIXDataSourceDataSet = _
		  Report.GetDataSourceDefinition()

		Dim strDataSource As String = SQLFormatter.GetDBObjectAlias(ds)
		Dim rowLink As FENSALIX_DataSource_LinkRow = Report.FindDataSourceLink(SubReport, False)
		Dim strChildAlias As String = Nothing
		Dim lstParentColumns As List(Of String) = New List(Of String)
		Dim lstChildColumns As List(Of String) = New List(Of String)
		Dim builder As System.Text.StringBuilder = New Text.StringBuilder
		If rowLink IsNot Nothing Then
			' When the report's data source is the link parent, the left side is the report alias
			' using captions, and the right side is the child data source alias using child key
			' fields plus the snapshot column when offline.
			If rowLink.ParentDataSourceID = ds.DataSourceRow.DataSourceID Then
				strChildAlias = strDataSource
				lstParentColumns.AddRange(dictLinkColumns.Values)

				Dim objChildDataSource As FENSALIXDataSourceDataSet = _
				  FENSALIXMetaData.GetDataSource(rowLink.ChildDataSourceID.GetValueOrDefault, FindReportLogicalDatabaseNameforMataData(ds), props, Nothing)
				strDataSource = SQLFormatter.GetDBObjectAlias(objChildDataSource)

				lstChildColumns.AddRange(rowLink.GetChildKeyFields)
				If blnSubReportUseOfflineData Then
					lstChildColumns.Add(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
				End If
			Else
				' When the report's data source is the link child, the left side is the parent
				' data source alias with the parent key fields, and the right side is the report
				' alias using captions.
				Dim objParentDataSource As FENSALIXDataSourceDataSet = _
				  FENSALIXMetaData.GetDataSource(rowLink.ParentDataSourceID.GetValueOrDefault, FindReportLogicalDatabaseNameforMataData(ds), props, Nothing)
				strChildAlias = SQLFormatter.GetDBObjectAlias(objParentDataSource)

				lstParentColumns.AddRange(rowLink.GetParentKeyFields)
				If blnSubReportUseOfflineData Then
					lstParentColumns.Add(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
				End If

				lstChildColumns.AddRange(dictLinkColumns.Values)
			End If
		Else
			' With no link row, both sides come from the report's own data source; the right side
			' gets the alias with "_Link" appended, re-enclosed, and uses captions.
			strChildAlias = strDataSource
			strDataSource = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strDataSource, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
			strDataSource &= "_Link"
			strDataSource = FENSALIXStringLibrary.EnsureStringIsEnclosed(strDataSource, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
			lstParentColumns.AddRange(dictLinkColumns.Keys)
			lstChildColumns.AddRange(dictLinkColumns.Values)
		End If

		' The columns are paired by index up to the left-hand count, so both lists must be the
		' same length; for example, alias [Orders] with key OrderID captioned Order ID gives
		' [Orders].[OrderID] = [Orders_Link].[Order ID].
		For I As Integer = 0 To lstParentColumns.Count - 1
			If builder.Length > 0 Then
				builder.Append(" AND ")
			End If
			' Format slots 4 and 5 enclose each column name with the formatter's begin and end
			' characters.
			builder.AppendFormat("{0}.{4}{1}{5} = {2}.{4}{3}{5}", _
				   strChildAlias, lstParentColumns(I), strDataSource, _
					lstChildColumns(I), SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
		Next
		GetExistSQLForReportLinkedToSubreportJoin = builder.ToString()
	End Function

	''' <param name="Report">Parent report</param>
	Public Shared Function GetExistSQLForReportLinkedToSubreport(ByVal SubReport As FENSALIX_Report_AllocatedSubReportRow, ByVal Report As FENSALIXReportDataSet, ByVal ReportSelectSQL As String) As String
		' Wraps the parent's select SQL in an EXISTS subquery whose alias is the one the join text
		' uses for the side written with captions.
		FENSALIXCheck.CheckCondition(Len(ReportSelectSQL) > 0, "ReportSelectSQL should Not be empty")
		Dim SQLFormatter As CCCSQLLanguageFormatter = _
		  Report.Report.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter

		Dim ds As FENSALIXDataSourceDataSet = _
		  Report.GetDataSourceDefinition()
		Dim strDataSource As String = SQLFormatter.GetDBObjectAlias(ds)
		strDataSource = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strDataSource, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
		Dim strExistJoin As String = GetExistSQLForReportLinkedToSubreportJoin(SubReport, Report)

		Dim strExists As String = ""
		' An empty join yields an empty string, which callers treat as no filter.
		If Len(strExistJoin) > 0 Then
			' The alias gets "_Link" only when no link row is found, matching the alias used by
			' GetExistSQLForReportLinkedToSubreportJoin in that case.
			If Report.FindDataSourceLink(SubReport, False) Is Nothing Then
				strDataSource &= "_Link"
			End If
			strDataSource = FENSALIXStringLibrary.EnsureStringIsEnclosed(strDataSource, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)

			' For example: EXISTS (SELECT * FROM (parent SQL) AS [Orders_Link] WHERE
			' [Orders].[OrderID] = [Orders_Link].[Order ID]).
			strExists = String.Format("EXISTS (SELECT * FROM ({0}) AS {1} WHERE {2})", ReportSelectSQL, strDataSource, strExistJoin)
		End If
		Return strExists
	End Function

	''' <summary>
	''' Puts each link key column back into the subreport definition as a hidden SQL column.
	''' </summary>
	Public Overridable Sub EnsureColumnsAreAddedToSubReport(ByVal Report As FENSALIXReportDataSet, ByVal AllocatedSubReportRow As FENSALIX_Report_AllocatedSubReportRow)
		Dim dictLinkColumns As Dictionary(Of String, String) = GetDataSourceColumnsForLink(Report, AllocatedSubReportRow)

		If dictLinkColumns.Count > 0 Then
			Dim ds As FENSALIXDataSourceDataSet = Report.GetDataSourceDefinition
			For Each strColumn In dictLinkColumns.Keys
				Dim rowColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(strColumn, False)
				Dim dstDataSourceColumn As FENSALIX_DataSource_ColumnRow = _
				  ds.Columns.FindByDataSourceColumnName(strColumn)
				' An existing column is removed first when ShowByDefault is not True; a
				' ShowByDefault of Nothing makes the comparison Nothing, which leaves the row in
				' place.
				If rowColumn IsNot Nothing AndAlso rowColumn.ShowByDefault <> True Then
					Report.Columns.RemoveRow(rowColumn)
				End If
				If Not dstDataSourceColumn Is Nothing Then
					Dim rowAddColumn As FENSALIX_Report_ColumnRow = _
					  Report.Columns.EnsureColumnIsAdded(dstDataSourceColumn, False, False, True)
					' Only rows in the Added state are switched to hidden-but-in-SQL, so existing
					' visible columns keep their settings.
					If rowAddColumn.RowState = DataRowState.Added Then
						rowAddColumn.SetColumnAsHiddenButIncludeInSQLByDefault()
					End If
				Else
					Throw New FENSALIXTechnicalException(String.Format("The column '{0}' required by at least one of the selected subreport(s) does not exist in the report data source", strColumn))
				End If

			Next
		End If
	End Sub

	''' <summary>
	''' The public overload always builds a non-linked select.
	''' </summary>
	Public Function GetSelectQuerySQL(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal GenerateChartSQL As Boolean) As String
		Return GetSelectQuerySQL(Report, UserViewForReport, UserViewForReportDataSource, False, GenerateChartSQL)
	End Function

	''' <summary>
	'''  Generates the select SQL to be used as a sub query
	''' </summary>
	''' <param name="Report">The parent report</param>
	Protected Overridable Function GetSelectQuerySQL(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal IsLinkedDataSource As Boolean, ByVal GenerateChartSQL As Boolean) As String
		' Copies are used so that clearing sort orders and building SQL leave the caller's
		' definition and views untouched.
		Dim dstReportCopy As FENSALIXReportDataSet = Report.Copy
		Dim dstUserViewReportCopy As FENSALIXDataViewDataSet = UserViewForReport.Copy
		Dim dstUserViewReportDataSourceCopy As FENSALIXDataViewDataSet = UserViewForReportDataSource.Copy
		dstReportCopy.SortOrders.Clear()
		dstUserViewReportCopy.SortOrders.Clear()

		Dim tblSubReportData As FENSALIXReportDataTable = _
		  CreateReportTable(dstReportCopy, dstUserViewReportCopy, dstUserViewReportDataSourceCopy, GenerateChartSQL)
		tblSubReportData.UseOfflineData = Report.ReportRow.UseOfflineData.GetValueOrDefault

		Dim cmdSelect As FENSALIXDataCommandParameters = _
		  tblSubReportData.TableAdapter.CallBuildReportSelectCommand(dstUserViewReportCopy, tblSubReportData, IsLinkedDataSource)

		' The before- and after-select SQL produced while building the command are copied back
		' into the caller's original view.
		UserViewForReport.EnsureSQLNeededBeforeSelectIsPresent(dstUserViewReportCopy.SQLNeededBeforeSelect)
		UserViewForReport.EnsureSQLNeededAfterSelectIsPresent(dstUserViewReportCopy.SQLNeededAfterSelect)
		'------------------------------------------------------
		' Remove any sort order from the expression SQL
		'-----------------------------------------------------
		Dim intSortColPos As Integer = cmdSelect.CommandText.LastIndexOf("ORDER BY", StringComparison.OrdinalIgnoreCase)
		' Everything from the last ORDER BY onward is cut, and "Link:" is lowercased, both only
		' when ORDER BY appears after position 0; for example, "SELECT ... ORDER BY [A]" becomes
		' "SELECT ... ".
		If intSortColPos > 0 Then
			cmdSelect.CommandText = cmdSelect.CommandText.Substring(0, intSortColPos).Replace("Link:", "link:")
		End If
		Return cmdSelect.CommandText
	End Function

	''' <summary>
	''' Checks the chart group by columns of the parent report
	''' Then it checks if each such column is present in the subreport
	''' If not then it adds the column to the subreport
	''' </summary>
	Public Overridable Sub EnsureChartReportGroupByColumnsAreAddedToReportForLinkedReports(ByVal Link As FENSALIX_DataSource_LinkRow, ByVal ParentReport As FENSALIXReportDataSet, ByVal SubReport As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet)
		' Adds to a drillthrough subreport the parent's chart group-by columns that come straight
		' from the database.
		Dim ParentDataSource As FENSALIXDataSourceDataSet = ParentReport.GetDataSourceDefinition
		Dim SubReportDataSource As FENSALIXDataSourceDataSet = SubReport.GetDataSourceDefinition

		For Each rowColumn As FENSALIX_Report_ColumnRow In ParentReport.Columns.Rows
			If rowColumn.ChartAggregationTypeID.HasValue AndAlso _
				rowColumn.ChartAggregationTypeID.GetValueOrDefault = ReportAggregationType.GroupBy Then
				If rowColumn.ColumnExpressionType.GetValueOrDefault = ColumnType.DBColumn Then
					'------------------------------------------------
					' Check if the column is present in the paper
					'-----------------------------------------------
					Dim rowPaperReportColumn As FENSALIX_Report_ColumnRow = _
					SubReport.Columns.FindByDataSourceColumnName(rowColumn.ColumnExpressionText)
					' A column is added when the subreport lacks it by data-source name, when its
					' caption differs from the parent's, or when the parent column has expression
					' text.
					If rowPaperReportColumn Is Nothing OrElse _
					  Not String.Equals(rowPaperReportColumn.Caption, rowColumn.Caption) OrElse _
					  (Not FENSALIXBlankLibrary.IsBlank(rowColumn.GetReportColumnExpressionText)) Then
						' Column does not exists
						' or
						' the paper column's caption is different than 
						' the group by column of chart
						' or 
						' expression text exists for the column in main report
						' Need to add it to the paper report
						Dim DataSourceColumn As FENSALIX_DataSource_ColumnRow = _
							ParentDataSource.Columns.FindByDataSourceColumnName(rowColumn.ColumnExpressionText)
						' The subreport column is resolved through the link's linked data source
						' and the link-specific column name; nothing is added when either lookup
						' returns Nothing.
						Dim ChildDataSource As FENSALIXDataSourceDataSet = Link.GetLinkedDataSource(SubReportDataSource)
						If DataSourceColumn IsNot Nothing AndAlso ChildDataSource IsNot Nothing Then
							Dim strPaperColumnName As String = CCCbaseAvailableColumnsDataSet.GetColumnNameExpressionForLink _
								(SubReportDataSource.DataSourceRow.DataSourceID.GetValueOrDefault, Link, DataSourceColumn)
							Dim strPaperColumn As FENSALIX_DataSource_ColumnRow = _
							ChildDataSource.Columns.FindByDataSourceColumnName(strPaperColumnName)
							SubReport.Columns.EnsureColumnIsAdded(strPaperColumn, False, False)
						End If
					End If	 ' If rowPaperReportColumn Is Nothing Then
				End If
			End If	 ' If rowColumn.ChartAggregationTypeID = ReportAggregationType.GroupBy Then
		Next	 ' For Each rowColumn In ParentReport.Columns
	End Sub

	''' <summary>
	''' Builds an ADO.NET DataColumn expression for one heading level from the visible columns with
	''' a positive field width, for example 'Total: ' + 'Region(' + IsNull([Region], '') + ')'.
	''' </summary>
	Public Function BuildReportGroupTotalHeadingLableString(ByVal Report As FENSALIXReportDataSet, ByVal intTableGroup As Integer) As String
		Dim strBuilder As New Text.StringBuilder
		For Each rowReportHeadingColumn As FENSALIX_Report_ColumnRow In _
		  Report.Columns.SelectVisibleOrdered(Report.Columns.ReportHeadingLevelColumn.ColumnName & " = " & intTableGroup.ToString)

			If rowReportHeadingColumn.FieldWidth.HasValue AndAlso _
			   rowReportHeadingColumn.FieldWidth.GetValueOrDefault > 0 Then
				If strBuilder.Length = 0 Then
					strBuilder.Append("'Total: '")
				End If
				' Single quotes in the caption are doubled inside the string literal, while
				' backslash and ] are escaped inside the bracketed column reference.
				strBuilder.Append(" + '" & rowReportHeadingColumn.Caption.Replace("'", "''"))
				strBuilder.Append("(' + IsNull([" & rowReportHeadingColumn.Caption.Replace("\", "\\").Replace("]", "\]") & "], '') + '),'")
			End If
		Next

		If strBuilder.Length > 0 Then
			' Every item ends with ),' so removing the character two from the end drops the final
			' comma, leaving )'; with no qualifying columns the expression is the empty literal.
			Return strBuilder.Remove(strBuilder.Length - 2, 1).ToString
		Else
			Return "''"
		End If
	End Function

	''' <summary>
	''' Adds one computed column per heading level, GroupTotalHeadingLableLevel1 to N, where N =
	''' PaperShowTotalsOnHeading; a value of 2 adds two columns, and Nothing or zero adds none.
	''' </summary>
	Public Sub ReportTable_AddReportGroupTotalHeadingLableColumn(ByVal Report As FENSALIXReportDataSet, ByVal ReportTable As FENSALIXDataTable)
		If Report.ReportRow.PaperShowTotalsOnHeading.HasValue AndAlso _
		   Report.ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault > 0 Then
			For I As Integer = 1 To Report.ReportRow.PaperShowTotalsOnHeading.GetValueOrDefault
				ReportTable.Columns.Add(String.Format("GroupTotalHeadingLableLevel{0}", I), GetType(String), BuildReportGroupTotalHeadingLableString(Report, I))
			Next
		End If
	End Sub

	''' <summary>
	''' Returns a DataView whose RowFilter ANDs one equality per parameter; each dictionary value is
	''' the value to match, and an empty ParameterValues shows all rows.
	''' </summary>
	Public Overridable Function GetFilteredSubReportData(ByVal FullSubReportData As System.Data.DataTable, ByVal ParameterValues As Dictionary(Of FENSALIXDataColumn, String)) As System.Data.DataView
		Dim strFilterText As System.Text.StringBuilder = _
		  New System.Text.StringBuilder
		Dim SQLFormatter As CCCSQLLanguageFormatterADONET = _
		  New CCCSQLLanguageFormatterADONET

		' FullSubReportData must be a FENSALIXReportDataTable, since the cast result is used
		' without a check.
		Dim ReportDef As FENSALIXReportDataSet = TryCast(FullSubReportData, FENSALIXReportDataTable).ReportDefinition

		For Each Column As FENSALIXDataColumn In ParameterValues.Keys
			Dim strColumnName As String = ParameterValues(Column)
			' The report column is found by the data column's ColumnName, falling back to its
			' Caption, and the filter uses that report column's caption.
			Dim objColumnRow As FENSALIX_Report_ColumnRow = _
			  ReportDef.Columns.FindByCaption(Column.ColumnName)
			If objColumnRow Is Nothing Then
				objColumnRow = ReportDef.Columns.FindByCaption(Column.Caption)
			End If
			Dim strColumnForFilter As String = SQLFormatter.FormatDBObjectName(objColumnRow.Caption)
			Dim strFilterValue As String = SQLFormatter.FormatFilterValue(Column.DataType, strColumnName, FilterOperator.OperatorEquals, True)
			If strFilterText.Length > 0 Then
				strFilterText.Append(" AND ")
			End If
			' An empty value adds 1=0, which makes the whole AND filter match no rows.
			If Len(strColumnName) > 0 Then
				strFilterText.AppendFormat("{0}={1}", strColumnForFilter, strFilterValue)
			Else
				strFilterText.Append("1=0")
			End If
		Next


		Return New System.Data.DataView(FullSubReportData, strFilterText.ToString, "", DataViewRowState.CurrentRows)
	End Function

	''' <summary>
	''' Returns the subreport rows that match any of the given parent rows on the link key columns,
	''' or Nothing when the requested chart or paper table was not loaded.
	''' </summary>
	Public Overridable Function GetFilteredSubReportDataForLinkedParentRow(ByVal Item As FENSALIXReportDataItem, ByVal Rows As IEnumerable(Of DataRow), ByVal GenerateChartSQL As Boolean) As DataView
		' AndAlso binds tighter than OrElse, so this reads as (chart requested and no chart table)
		' or (paper requested and no paper table).
		If GenerateChartSQL AndAlso (Item.Data.ChartDataTable Is Nothing) OrElse _
		   (Not GenerateChartSQL) AndAlso (Item.Data.PaperDataTable Is Nothing) Then
			Return Nothing
		End If

		Dim strFilterText As System.Text.StringBuilder = _
		New System.Text.StringBuilder
		Dim SQLFormatter As CCCSQLLanguageFormatterADONET = _
		New CCCSQLLanguageFormatterADONET

		Dim ParentReportDef As FENSALIXReportDataSet = Item.MainReportDefinition
		Dim SubReportDef As FENSALIXReportDataSet = Item.SubReportDefinition
		Dim ds As FENSALIXDataSourceDataSet = SubReportDef.DataSourceDefinition
		Dim aParentColumns As String() = Nothing
		Dim aSubReportColumns As String() = Nothing

		' With no link or the default-system link, the subreport data source's primary keys are
		' used on both sides.
		If Item.Link Is Nothing OrElse Item.Link.DataSourceLinkID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
			Dim lstColumns As List(Of String) = New List(Of String)
			For Each rowColumn In ds.Columns.GetPrimaryKeyColumns
				lstColumns.Add(rowColumn.DataSourceColumnName)
			Next
			aSubReportColumns = lstColumns.ToArray
			aParentColumns = lstColumns.ToArray
		Else
			Dim rowLink As FENSALIX_DataSource_LinkRow = Item.Link
			If rowLink IsNot Nothing Then
				' Key field order follows which side of the link is the subreport's data source,
				' so the parent and subreport arrays stay paired by index.
				If rowLink.ChildDataSourceID = ds.DataSourceRow.DataSourceID Then
					aParentColumns = rowLink.GetParentKeyFields
					aSubReportColumns = rowLink.GetChildKeyFields
				Else
					aParentColumns = rowLink.GetChildKeyFields
					aSubReportColumns = rowLink.GetParentKeyFields
				End If
			End If
		End If

		' Each parent row becomes a bracketed AND group and the groups are joined with OR, for
		' example (X=v1) OR (X=v2); no parent rows gives an empty filter that shows every row.
		For Each rowParent In Rows
			If strFilterText.Length > 0 Then
				strFilterText.Append(" OR ")
			End If
			strFilterText.Append("(")
			Dim strFilterForRow As System.Text.StringBuilder = New Text.StringBuilder
			For I As Integer = 0 To aParentColumns.Length - 1
				Dim strParentColumn As String = aParentColumns(I)
				Dim strSubReportColumn As String = aSubReportColumns(I)

				Dim ParentReportColumn As FENSALIX_Report_ColumnRow = _
				ParentReportDef.Columns.FindByDataSourceColumnName(strParentColumn)
				Dim SubReportColumn As FENSALIX_Report_ColumnRow = _
				SubReportDef.Columns.FindByDataSourceColumnName(strSubReportColumn)
				' A key pair is used only when both reports define a column for it; other pairs
				' are skipped for that row.
				If ParentReportColumn IsNot Nothing AndAlso _
				 SubReportColumn IsNot Nothing Then
					Dim strColumnForFilter As String = SQLFormatter.FormatDBObjectName(SubReportColumn.Caption)

					' The parent value is read from the column named by the caption, falling back
					' to the column named by the expression text.
					Dim dataColumn As System.Data.DataColumn = rowParent.Table.Columns(ParentReportColumn.Caption)
					If (dataColumn Is Nothing) Then
						dataColumn = rowParent.Table.Columns(ParentReportColumn.ColumnExpressionText)
					End If
					Dim objColumnValue As Object = rowParent(dataColumn)
					Dim strFilterValue As String = SQLFormatter.FormatFilterValue(dataColumn.DataType, objColumnValue, FilterOperator.OperatorEquals, True)
					If strFilterForRow.Length > 0 Then
						strFilterForRow.Append(" AND ")
					End If
					' An empty formatted value adds 1=0, so that parent row matches nothing.
					If Len(strFilterValue) > 0 Then
						strFilterForRow.AppendFormat("{0}={1}", strColumnForFilter, strFilterValue)
					Else
						strFilterForRow.Append("1=0")
					End If
				End If	 ' If SubReportColumn IsNot Nothing  
			Next
			strFilterText.Append(strFilterForRow.ToString)
			strFilterText.Append(")")
		Next

		If (GenerateChartSQL) Then
			GetFilteredSubReportDataForLinkedParentRow = New System.Data.DataView(Item.Data.ChartDataTable, strFilterText.ToString, "", DataViewRowState.CurrentRows)
		Else
			GetFilteredSubReportDataForLinkedParentRow = New System.Data.DataView(Item.Data.PaperDataTable, strFilterText.ToString, "", DataViewRowState.CurrentRows)
		End If
	End Function

	''' <summary>
	''' Backing field for RowCountForLastCallToGetReportData, written only by GetReportData.
	''' </summary>
	Private m_intRowCountForLastCallToGetReportData As Integer? = Nothing

	''' <summary>
	''' Set only by CreateReportLoader; loaders built any other way return Nothing here.
	''' </summary>
	Public ReadOnly Property MainReport As FENSALIXReportDataSet
		Get
			Return m_MainReport
		End Get
	End Property
	Private m_MainReport As FENSALIXReportDataSet = Nothing

	''' <summary>
	''' Two loaders are equal when both have a main report and the report IDs match; a loader
	''' without a main report equals nothing, not even itself.
	''' </summary>
	Public Overrides Function Equals(obj As Object) As Boolean
		Dim objOther As CCCbaseReportDataLoader = TryCast(obj, CCCbaseReportDataLoader)
		If objOther Is Nothing Then
			Return False
		End If
		If objOther.MainReport Is Nothing OrElse Me.MainReport Is Nothing Then
			Return False
		End If
		Return objOther.MainReport.ReportRow.ReportID.GetValueOrDefault = Me.MainReport.ReportRow.ReportID.GetValueOrDefault()
	End Function

	''' <summary>
	''' The sample-data flag chooses which loader type the object factory builds, and the main
	''' report is then attached to it.
	''' </summary>
	Public Shared Function CreateReportLoader(ByVal Report As FENSALIXReportDataSet, ByVal UseSampleData As Boolean) As CCCbaseReportDataLoader
		Dim objRetVal As CCCbaseReportDataLoader
		If UseSampleData Then
			objRetVal = FENSALIXObjectFactory.CreateObject(Of FENSALIXSampleReportDataLoader)()
		Else
			objRetVal = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataLoader)()
		End If

		objRetVal.m_MainReport = Report

		Return objRetVal
	End Function

	''' <summary>
	''' Decides whether chart, paper or both tables are loaded and fails when neither ends up
	''' loaded.
	''' </summary>
	Public Function GetReportDataForChartAndPaper(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DataRegion As RDLDataRegion, ByVal LoadInDashboard As Boolean) As FENSALIXReportDataForChartAndPaper
		FENSALIXCheck.CheckNotNothing(Report, "Report")
		Dim objReportForChartAndPaper As New FENSALIXReportDataForChartAndPaper

		Dim blnIsChartReport As Boolean = Report.ReportRow.IsChart.GetValueOrDefault
		' Paper data is wanted unless the report is chart-only; in a dashboard it is wanted only
		' when a custom paper layout exists.
		Dim blnIsPaperReport As Boolean = ((Not LoadInDashboard OrElse Len(Report.ReportRow.PaperLayoutCustom) > 0) AndAlso Not Report.IsChartOnlyReport)

		' With split SQL, both tables may be loaded; otherwise paper is preferred, and for example
		' a dashboard chart report with no custom paper layout loads the chart table only.
		If Report.ShouldSplitChartAndPaperSQL Then
			If blnIsChartReport Then
				objReportForChartAndPaper.ChartDataTable = GetReportData(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, True)
			End If

			If blnIsPaperReport Then
				objReportForChartAndPaper.PaperDataTable = GetReportData(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, False)
			End If
		Else
			If blnIsPaperReport Then
				objReportForChartAndPaper.PaperDataTable = GetReportData(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, False)
			ElseIf blnIsChartReport Then
				objReportForChartAndPaper.ChartDataTable = GetReportData(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, True)
			End If
		End If

		FENSALIXCheck.CheckCondition(objReportForChartAndPaper.ChartDataTable IsNot Nothing OrElse objReportForChartAndPaper.PaperDataTable IsNot Nothing, "Could not load report data")

		Return objReportForChartAndPaper
	End Function

#End Region

#Region "MustOverride and OverRidable Methods"

	''' <summary>
	''' Called only for non-container reports when no preset table applies; implementations return
	''' the loaded table for the requested chart or paper SQL.
	''' </summary>
	Public MustOverride Function GetReportDataCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DataRegion As RDLDataRegion, ByVal GenerateChartSQL As Boolean) As FENSALIXDataTable

#End Region

End Class
