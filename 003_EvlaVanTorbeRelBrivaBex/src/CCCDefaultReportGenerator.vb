' Turns an on-screen data view into a temporary grid report and then previews it or prints it on
' paper. The shared ExecuteReport passes the call to an instance's ExecuteReportInner. That method
' calls CreateReportFromView, which copies the view's visible columns, sort order, conditional
' formats, filters and criteria into exported report views and imports them back.
' ExecuteReportInner then derives user views, fills criteria values from the view and hands
' everything to CCCReportLibrary. The shared UseColumnFiltersAsExtraCriteriaByDefault decides
' whether the view's non-editable filters with ExpressionOrder -1 become fixed report filters or
' editable criteria.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDefaultReportGenerator
	Inherits CCCbaseSharedReplaceableLibrary(Of CCCDefaultReportGenerator)

	''' <summary>
	''' The parameterless constructor passes False, the same as calling New(False).
	''' </summary>
	Public Sub New()
		MyBase.New(False)
	End Sub

	Public Sub New(UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)
	End Sub

#Region " Shared Methods "
	''' <summary>
	''' Runs on the object returned by GetInstance, so a subclass that overrides ExecuteReportInner
	''' or the CreateReportFromView_ hooks changes what this call does.
	''' </summary>
	Public Shared Sub ExecuteReport(View As CCCDataViewDataSet, PrintPreviewOption As PrintPreviewOption, DefaultReportName As String)
		GetInstance().ExecuteReportInner(View, PrintPreviewOption, DefaultReportName)
	End Sub
#End Region

#Region " Main Methods "
	Public Overridable Sub ExecuteReportInner(View As CCCDataViewDataSet, PrintPreviewOption As PrintPreviewOption, DefaultReportName As String)
		Dim ReportName = "Default Report"
		' Len of Nothing is 0, so an empty or missing name gives "Default Report".
		If Len(DefaultReportName) > 0 Then
			ReportName = DefaultReportName
		End If

		' The report is built by this instance, so local instances and overrides are honoured.
		Dim r = Me.CreateReportFromView(View, ReportName)

		' The user views are derived from the finished report, so they must be created after
		' CreateReportFromView has imported its columns, filters and criteria.
		Dim UserViewForReport = r.CreateDefaultUserViewForReport(False)
		Dim UserViewForReportDataSource = r.CreateDefaultUserViewForReportDataSource()

		'Only retain the actual filters from the View
		SetCriteriaValuesFromView(r, View, UserViewForReport, UserViewForReportDataSource)

		'Make sure the view sort order,  selected rows etc also becomes default
		UserViewForReport.CopyLocalValues(View)
		UserViewForReportDataSource.CopyLocalValues(View)

		' Any option other than Preview or Print produces neither a preview nor a printout.
		If PrintPreviewOption = PrintPreviewOption.Preview Then
			CCCReportLibrary.PreviewReport(r, UserViewForReport, UserViewForReportDataSource, Nothing, True)
		ElseIf PrintPreviewOption = PrintPreviewOption.Print Then
			CCCReportLibrary.PrintReport(r, UserViewForReport, UserViewForReportDataSource, ReportFormat.Paper, True)
		End If

	End Sub

	Public Overridable Function CreateReportFromView(View As CCCDataViewDataSet, ReportName As String) As CCCReportDataSet
		Dim DataSourceDef = View.GetDataSourceDefinition()
		Dim r = New CCCReportDataSet(DataSourceDef)
		r.IsUnsavedTemporaryReport = True

		With r.Report(0)
			.IsAvailableFromCentralReports = True
			.IsLinkedToDataSourceScreens = True
			.ReportTypeID = ReportType.Standard
			.ReportSourceID = ReportSource.Standard
			.IsPaper = True
			.IsGrid = True

			Dim HasTotals As Boolean = False
			Dim HeadingsSoFar As Byte = 0
			Dim ReportWidth As Integer = 0
			' Default formatting is used unless the main view row sets
			' ShouldTurnOffSystemFormatting; a null flag counts as False.
			Dim UseDefaultFormat As Boolean = Not View.GetMainDataViewRow.ShouldTurnOffSystemFormatting.GetValueOrDefault

			'Make sure that we have the FULL column definitions for all the columns
			r.EnsureDataViewDataIsPresent()

			For Each vCol In View.Columns.SelectOrdered
				' Returns Nothing for hidden columns and for duplicate captions, and those columns
				' add nothing to the totals flag or the width.
				Dim rCol = CreateReportFromView_AddReportColumn(r, vCol, UseDefaultFormat, HeadingsSoFar)
				If rCol IsNot Nothing Then
					If rCol.ColumnTotalAggregationTypeID IsNot Nothing Then
						HasTotals = True
					End If
					' A grouping column becomes a heading and counts a fixed 20 toward the width
					' instead of its field width.
					If rCol.ReportHeadingLevel IsNot Nothing Then
						ReportWidth += 20
					Else
						ReportWidth += rCol.FieldWidth.GetValueOrDefault
					End If
				End If
			Next

			' The helpers below edit these exported views, and their changes are written back to
			' the report only by the imports further down, so the helpers must run between the
			' exports and the imports.
			Dim ViewForReport = r.ExportViewForReport(True, True, True, True, True)
			Dim ViewForReportDataSource = r.ExportViewForReportDataSource(True, True, True)

			CreateReportFromView_SortOrder(r, View, ViewForReport)

			' Only formats tied to a filter view are copied, and a non-editable format is copied
			' only when default formatting is on.
			For Each CondFormat In View.Formats.SelectOrdered
				If CondFormat.FilterDataViewID IsNot Nothing Then
					If CondFormat.IsUserEditable OrElse UseDefaultFormat Then
						CreateReportFromView_AddConditionalFormat(r, CondFormat, View, ViewForReport)
					End If
				End If
			Next

			' The user filter call takes the editable rows. The system filter call takes
			' non-editable rows with ExpressionOrder 0 or more, where null counts as 0. The column
			' filter call takes non-editable rows with ExpressionOrder -1, but only when those
			' rows are not being turned into criteria.
			CreateReportFromView_UserFilter(r, View, ViewForReportDataSource)
			CreateReportFromView_SystemFilter(r, View, ViewForReportDataSource)
			CreateReportFromView_ColumnFilters(r, View, ViewForReportDataSource)
			CreateReportFromView_Criteria(r, View, ViewForReport, ViewForReportDataSource)

			r.ImportViewForReport(ViewForReport, True, True, True, True, False)
			r.ImportViewForReportDataSource(ViewForReportDataSource, True, True, False)

			' Every imported filter is made editable, so the user can change the report's fixed
			' filters.
			For Each filter As CCC_DataView_FilterExpressionRow In r.Filters
				filter.IsUserEditable = True
			Next

			With r.Report(0)
				If HasTotals Then
					.PaperHasGrandTotals = True
				End If
				If HeadingsSoFar > 0 Then
					.PaperHasHeading = True
					.PaperRepeatLabelsOnAllHeadings = True
					' The number of grouping levels found above is used as the heading total
					' setting.
					.PaperShowTotalsOnHeading = HeadingsSoFar
				End If

				' For example, with a total width of 900, which exceeds 682, the landscape
				' template is chosen and the space becomes 1012. With size-to-fit, the factor is
				' 1012/900, about 1.124, so a column of width 100 becomes CInt(112.4) = 112.
				Dim AvailableReportWidth = 682
				If ReportWidth > AvailableReportWidth Then
					.PaperReportTemplateName = "StdA4LandscapeTemplate"
					AvailableReportWidth += 330
				End If

				' The ReportWidth > 0 guard avoids dividing by zero when no visible column added
				' any width.
				If View.View(0).ShouldSizeColumnstoFitGrid AndAlso ReportWidth > 0 Then
					Dim fct = AvailableReportWidth / ReportWidth
					For Each c In r.Columns.SelectVisibleOrdered()
						Dim w = c.FieldWidth * fct
						c.FieldWidth = CInt(w)
					Next
				End If

				.ReportName = ReportName
			End With
		End With

		Return r
	End Function

	''' <summary>
	''' HeadingsSoFar is passed ByRef, so each grouping column gets the next heading level (1, 2,
	''' ...) and the caller ends up with the number of levels.
	''' </summary>
	Protected Overridable Function CreateReportFromView_AddReportColumn(r As CCCReportDataSet, vCol As CCC_DataView_ColumnRow, UseDefaultFormat As Boolean, ByRef HeadingsSoFar As Byte) As CCC_Report_ColumnRow
		Dim rCol As CCC_Report_ColumnRow = Nothing
		If vCol.IsVisible Then
			Dim DataSourceCol = vCol.AvailableColumn
			' A column is added only if no report column already has this caption, because later
			' steps look up report columns by caption.
			If r.Columns.FindByCaption(vCol.Caption) Is Nothing Then
				rCol = r.Columns.EnsureColumnIsAdded(DataSourceCol, False, True, False, UseDefaultFormat)
				With rCol
					' For linked data source columns, the report column's expression is set to the
					' view's column name.
					If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(vCol) Then
						.ColumnExpressionText = vCol.DataViewColumnName
					End If
					.Caption = vCol.Caption
					.FieldWidth = vCol.ColumnWidth
					.LabelWidth = vCol.ColumnWidth
					If vCol.IsGroupingColumn Then
						HeadingsSoFar += CType(1, Byte)
						.ReportHeadingLevel = HeadingsSoFar
					End If

					.ColumnTotalAggregationTypeID = vCol.ColumnTotalAggregationTypeID
					' Indicator-icon columns are still added but are hidden by default.
					If vCol.UseIndicatorIcon Then
						.ShowByDefault = False
					End If

				End With
			End If
		End If

		Return rCol
	End Function

	Protected Overridable Function CreateReportFromView_AddConditionalFormat(r As CCCReportDataSet, CondFormat As CCC_DataView_ConditionalFormattingExpressionRow, View As CCCDataViewDataSet, ViewForReport As CCCDataViewDataSet) As CCC_DataView_ConditionalFormattingExpressionRow
		Dim cn = CCCObjectFactory.CreateObject(Of CCCColumnNameRepairer)()
		Dim renamed As New List(Of RenamedColumn)

		' Maps each data source column name to its view caption, because report columns take view
		' captions. The repairer can then rewrite names used in the format's column list and
		' filter rows.
		For Each sCondCol In View.Columns.SelectOrdered
			Dim DataSourceCol = sCondCol.AvailableColumn
			renamed.Add(New RenamedColumn With {.From = DataSourceCol.ColumnName, .To = sCondCol.Caption})
		Next

		cn.Initialise(r, View.GetAvailableColumnList(), renamed)
		Dim rCondFormat = ViewForReport.Formats.NewRow(CondFormat, True)
		rCondFormat.IsUserEditable = True
		If Len(rCondFormat.ColumnList) > 0 Then
			rCondFormat.ColumnList = cn.RepairCSVColumnList(rCondFormat.ColumnList)
		End If
		' The copied format is detached from the view's filter id, and the view's filter is
		' attached to it below.
		rCondFormat.FilterDataViewID = Nothing
		rCondFormat.FilterDisplayText = Nothing
		ViewForReport.Formats.AddRow(rCondFormat)

		' .Value is always present here, because the caller only passes formats with a
		' FilterDataViewID.
		Dim FilterView = View.ExportFilter(CondFormat.FilterDataViewID.Value)
		For Each FilterRow In FilterView.Filters
			CCC_DataView_FilterExpressionDataTable.RepairColumnNames(FilterRow, cn)
		Next
		FilterView.UpdateDataViewForReport(r)
		ViewForReport.Formats.ImportFilterForConditionalFormatRow(rCondFormat, FilterView)

		Return rCondFormat
	End Function

	Protected Overridable Sub CreateReportFromView_SortOrder(r As CCCReportDataSet, View As CCCDataViewDataSet, ViewForReport As CCCDataViewDataSet)
		For Each sortCol In View.SortOrders.SelectOrdered
			Dim c = r.Columns.FindByDataSourceColumnName(sortCol.DataSourceColumnName)
			' A sort column that is missing from the report is added from the data source
			' definition with width 0, so the report can sort on it. If the definition has no such
			' column, the sort entry is skipped.
			If c Is Nothing Then
				Dim DefSortCol = r.DataSourceDefinition.Columns.FindByDataSourceColumnName(sortCol.DataSourceColumnName)
				If DefSortCol IsNot Nothing Then
					c = r.Columns.EnsureColumnIsAdded(DefSortCol, False, True, False, False)
					c.FieldWidth = 0
				End If
			End If
			If c IsNot Nothing Then
				' The sort is keyed by the report column's caption, not by its data source name.
				ViewForReport.SortOrders.SetColumnSortOrder(sortCol.SortDirection.GetValueOrDefault, c.Caption)
			End If
		Next
	End Sub

	Protected Overridable Sub CreateReportFromView_UserFilter(r As CCCReportDataSet, View As CCCDataViewDataSet, ViewForReportDataSource As CCCDataViewDataSet)
		ViewForReportDataSource.Filters.ImportFilterRows(View.Filters.SelectOrderedUserEditable(View.GetMainDataViewRow.DataViewID.Value), False, False, False, Nothing)
	End Sub

	Protected Overridable Sub CreateReportFromView_SystemFilter(r As CCCReportDataSet, View As CCCDataViewDataSet, ViewForReportDataSource As CCCDataViewDataSet)
		Dim ViewFilterRows = View.Filters.SelectOrdered(View.GetMainDataViewRow())
		' Not x < 0 keeps ExpressionOrder values of 0 and above, and a null order counts as 0, so
		' column filters (order -1) are left for the column filter or criteria step.
		Dim ReportFilterRows = ViewFilterRows.Where(Function(f) Not f.IsUserEditable.GetValueOrDefault AndAlso Not f.ExpressionOrder.GetValueOrDefault < 0)
		ViewForReportDataSource.Filters.ImportFilterRows(ReportFilterRows, False, False, False, Nothing)
	End Sub

	Protected Overridable Sub CreateReportFromView_ColumnFilters(r As CCCReportDataSet, View As CCCDataViewDataSet, ViewForReportDataSource As CCCDataViewDataSet)
		' When column filters are used as extra criteria, these rows become criteria in
		' CreateReportFromView_Criteria instead of fixed filters.
		If Not UseColumnFiltersAsExtraCriteria Then
			Dim ViewFilterRows = View.Filters.SelectOrdered(View.GetMainDataViewRow())
			Dim ReportFilterRows = ViewFilterRows.Where(Function(f) Not f.IsUserEditable.GetValueOrDefault AndAlso f.ExpressionOrder.GetValueOrDefault = -1)
			ViewForReportDataSource.Filters.ImportFilterRows(ReportFilterRows, False, False, False, Nothing)
		End If
	End Sub

	Protected Overridable Sub CreateReportFromView_Criteria(r As CCCReportDataSet, View As CCCDataViewDataSet, ViewForReport As CCCDataViewDataSet, ViewForReportDataSource As CCCDataViewDataSet)

		For Each filterRow In GetFilterExpressionsForCriteria(View)
			' Each qualifying filter becomes a report criterion named after the column caption, or
			' after its AlternativeCaption when one exists. SetCriteriaValuesFromView looks names
			' up in that same order.
			If Not filterRow.IsUserEditable.GetValueOrDefault AndAlso Len(filterRow.Expression1) > 0 Then
				Dim ci = View.FindAvailableColumnInfo(filterRow.Expression1)
				Dim crit = ViewForReportDataSource.Criteria.SetColumnCriteria(ci, View.GetAvailableColumnList(), Nothing, Nothing, True, ci.Caption)
				If ci IsNot Nothing AndAlso Len(ci.AlternativeCaption) > 0 Then
					crit.CriteriaName = ci.AlternativeCaption
				End If
			End If
		Next

		'Also repair the 'Expression1' symbols for an extra criteria fields
		For Each cr In View.Criteria.SelectOrdered()
			Dim dacol = View.FindAvailableColumnInfo(cr.Expression1)
			ViewForReportDataSource.Criteria.SetColumnCriteria(dacol, View.GetAvailableColumnList(), Nothing, Nothing, True, cr.CriteriaName)
		Next

	End Sub

	Public Overridable Sub SetCriteriaValuesFromView(r As CCCReportDataSet, View As CCCDataViewDataSet, UserViewForReport As CCCDataViewDataSet, UserViewForReportDataSource As CCCDataViewDataSet)
		For Each viewFilterRow In GetFilterExpressionsForCriteria(View)
			Dim ci = View.FindAvailableColumnInfo(viewFilterRow.Expression1)
			' The rows come from GetFilterExpressionsForCriteria, which keeps only rows with
			' column info, so ci is not Nothing here.
			Dim critRow = UserViewForReportDataSource.Criteria.FindByCriteriaName(ci.Caption)

			If critRow Is Nothing AndAlso Len(ci.AlternativeCaption) > 0 Then
				critRow = UserViewForReportDataSource.Criteria.FindByCriteriaName(ci.AlternativeCaption)
			End If

			If critRow IsNot Nothing Then
				With critRow
					.Expression2 = viewFilterRow.Expression2
					.Expression2Type = viewFilterRow.Expression2Type

					Dim crType = CCCReportUserViews.GetCriteriaDefaultType(ci, View.GetAvailableColumnList())
					' Date picker criteria always use the Between operator. Other criteria keep
					' the filter's operator, and their display text is rebuilt for the type.
					If crType = CriteriaType.DatePicker Then
						._Operator = FilterOperator.OperatorBetween
						Dim report As New CCCReportUserViews(r, UserViewForReport, UserViewForReportDataSource)
						report.WorkOutCriteriaDisplayText(critRow, CriteriaType.DatePicker, ci)
					Else
						._Operator = viewFilterRow._Operator
						CCC_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(critRow, crType, ci)
					End If
				End With
			End If
		Next

		'Also set the values for any extra criteria fields
		For Each crit In View.Criteria.SelectOrdered
			Dim critRow = UserViewForReportDataSource.Criteria.FindByCriteriaName(crit.CriteriaName)
			If critRow IsNot Nothing Then
				CCC_DataView_CriteriaExpressionDataTable.CopyCriteriaValue(crit, critRow)
			End If
		Next

	End Sub

	Public Overridable Function GetFilterExpressionsForCriteria(View As CCCDataViewDataSet) As IEnumerable(Of CCC_DataView_FilterExpressionRow)
		' Keeps rows with ExpressionOrder -1 whose Expression1 resolves to a view column and that
		' are non-editable or have an empty Expression1. When the option is off, an empty array is
		' returned, so no criteria are created or filled.
		If UseColumnFiltersAsExtraCriteria Then
			Return View.Filters.SelectOrdered(View.GetMainDataViewRow().DataViewID.Value).Where(
				Function(r) (Not r.IsUserEditable.GetValueOrDefault OrElse Len(r.Expression1) = 0) AndAlso
						  View.FindAvailableColumnInfo(r.Expression1) IsNot Nothing AndAlso
						  r.ExpressionOrder.GetValueOrDefault = -1)
		End If
		Return New CCC_DataView_FilterExpressionRow() {}
	End Function

#End Region

#Region " Properties "

	''' <summary>
	''' A shared default for all instances; a subclass can override UseColumnFiltersAsExtraCriteria
	''' to decide per instance.
	''' </summary>
	Public Shared Property UseColumnFiltersAsExtraCriteriaByDefault As Boolean = True
	Public Overridable ReadOnly Property UseColumnFiltersAsExtraCriteria As Boolean
		Get
			Return UseColumnFiltersAsExtraCriteriaByDefault
		End Get
	End Property

#End Region

End Class
