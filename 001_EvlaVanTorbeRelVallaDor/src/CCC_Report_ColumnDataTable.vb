Imports EvlaVan.TorbeRel.VallaDor.CCCCheck
Imports System.Text

''' <summary>
''' A data table which stores information about the Report Column records.
''' This class is allows custom build code to be added to the generated object
''' </summary>
Public Class CCC_Report_ColumnDataTable
	Inherits baseCCC_Report_ColumnDataTable


	Private m_CaptionIndex As FENSALIXDataTableIndex(Of CCC_Report_ColumnRow, String)

	<Obsolete("Use CCCObjectFactory to create this DataTable")>
	Public Sub New()
		Me.New(True)
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return MyBase.NewRowFromBuilder(builder)
	End Function

	Protected Overrides Sub OnTableNewRow(ByVal e As System.Data.DataTableNewRowEventArgs)
		MyBase.OnTableNewRow(e)
	End Sub

	''' <summary>
	''' Sub ensures that the columns required to successfully load, edit and post a row are selected
	''' when using the generated data classes in some other code
	''' </summary>
	''' <param name="View">The view to which those columns will be added</param>
	Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal View As CCCDataViewDataSet)
		MyBase.AddColumnsForLoadingRowToEdit(View)

		' On top of the base columns, the allocated sub-report ID is loaded because
		' CreateLookup builds a lookup for it.
		View.Columns.EnsureColumnsAreSelected(False, False, ReportAllocatedSubReportIDColumn)
	End Sub

	''' <summary>
	''' Returns whether report column is chart stat column or not
	''' </summary>
	''' <param name="ReportColumnCaption"></param>
	''' <returns></returns>
	Public Function IsReportColumnAChartStatColumn(ByVal ReportColumnCaption As String) As Boolean
		Dim ReportColumnDefinition = FindByCaption(ReportColumnCaption)
		If Not ReportColumnDefinition Is Nothing Then
			' A value of 0 is treated the same as no value. An unknown caption gives False.
			Return ReportColumnDefinition.ChartAggregationTypeID.HasValue AndAlso ReportColumnDefinition.ChartAggregationTypeID.Value <> 0
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Starts from the base lookup and changes it for four columns. Each change applies only
	''' when the table belongs to a CCCReportDataSet that has a report row; otherwise the base
	''' lookup is returned.
	''' </summary>
	Public Overrides Function CreateLookup(ByVal Column As CCCDataColumn, ByVal Row As CCC_Report_ColumnRow, ByVal ViewFromGrid As CCCDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup
		Dim Result = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

		Select Case Column
			Case GaugePointerTypeColumn
				Dim DS = TryCast(DataSet, CCCReportDataSet)
				If DS IsNot Nothing AndAlso DS.ReportRow IsNot Nothing Then
					Dim ReportRow = DS.ReportRow
					' Linear and radial gauges each pass a different set of pointer types. Any
					' other chart type keeps the base lookup.
					If CCCRDLLibrary.IsLinearGauge(ReportRow, Row) Then
						Result = CCCLookupFactory.GetLookupFromEnum(Of GaugePointerType)(True, "ID", GaugePointerType.Arrow, GaugePointerType.ArrowWithTail, GaugePointerType.Pointer, GaugePointerType.PointerWithTail)
					ElseIf CCCRDLLibrary.IsRadialGauge(ReportRow, Row) Then
						Result = CCCLookupFactory.GetLookupFromEnum(Of GaugePointerType)(True, "ID", GaugePointerType.Thermometer)
					End If
				End If
			Case ReportAllocatedSubReportIDColumn
				Dim DS = TryCast(DataSet, CCCReportDataSet)
				If DS IsNot Nothing AndAlso DS.ReportRow IsNot Nothing Then
					' Rows come from the dataset's AllocatedSubReports table, while the base
					' lookup's data view is kept.
					Dim LookupTable = DS.AllocatedSubReports
					Dim LookupView = Result.DataView
					Result = New CCCLookup(LookupTable, LookupView, LookupTable.ReportAllocatedSubReportIDColumn)
				End If
			Case ColumnTotalAggregationTypeIDColumn
				Dim DS = TryCast(DataSet, CCCReportDataSet)
				If DS IsNot Nothing AndAlso DS.ReportRow IsNot Nothing Then
					Result = CCCLookupFactory.GetLookupFromEnum(Of AggregateFunction)(True, "ID", AggregateFunction.GroupBy, AggregateFunction.Pivot)
				End If
			Case ColumnAggregationTypeIDColumn
				Dim DS = TryCast(DataSet, CCCReportDataSet)
				If DS IsNot Nothing AndAlso DS.ReportRow IsNot Nothing Then

					' Custom is offered along with Pivot and CustomSQL only when a row exists
					' and does not already hold Custom. A null row is handled like a Custom
					' row.
					If Row Is Nothing OrElse _
						(Row.ColumnAggregationTypeID.HasValue AndAlso Row.ColumnAggregationTypeID.Value = AggregateFunction.Custom) Then

						Result = CCCLookupFactory.GetLookupFromEnum(Of AggregateFunction)(True, "ID", _
							AggregateFunction.Pivot, _
							AggregateFunction.CustomSQL _
							)

					Else
						Result = CCCLookupFactory.GetLookupFromEnum(Of AggregateFunction)(True, "ID", _
							AggregateFunction.Pivot, _
							AggregateFunction.Custom, _
							AggregateFunction.CustomSQL _
							)
					End If

				End If

		End Select

		Return Result

	End Function

	Public ReadOnly Property DataSetAvailableColumns() As CCCbaseAvailableColumnsDataSet
		Get
			' Nothing when the table is not in a CCCbaseAvailableColumnsDataSet.
			Return TryCast(MyBase.DataSet, CCCbaseAvailableColumnsDataSet)
		End Get
	End Property

	''' <summary>
	''' HeadingLevel is a 1-based position in the list of visible levels, so it must lie between
	''' 1 and the number of levels kept, or the array index throws. If levels 1 and 3 are
	''' visible and level 2 is hidden, HeadingLevel 2 returns 3.
	''' </summary>
	Public Function GetActualGroupLevel(ByVal ViewForReport As CCCDataViewDataSet, ByVal HeadingLevel As Integer, ByVal TotalGroupLevels As Integer) As Integer
		'-- <Summary>
		'As the user can hide the parent heading levels 
		'to a column makes sure to get the appropriate 
		'groupbyRow depending on our DS definition.
		'
		'This works by getting the group by rows and checking whether
		' the row is visible or not.
		'
		'We get the parent heading levels of a column (Say we pass HeadingLevel 2). 
		'This is so we can have our items in an array. If the item at a given heading  
		'level is visible than we have the correct groupbyRow, else we return nothing
		'</Summary>

		Return GetActualGroupLevels(ViewForReport, TotalGroupLevels).ToArray()(HeadingLevel - 1)
	End Function

	''' <summary>
	''' Walks the visible heading columns in level order. A level is opened by the first column
	''' found at that level, and only that column's visibility in ViewForReport decides whether
	''' the level is kept. Later columns at the same level are never checked, because
	''' CurrentLevel already equals their level.
	''' </summary>
	Protected Overridable Function GetActualGroupLevels(ByVal ViewForReport As CCCDataViewDataSet, ByVal TotalGroupLevels As Integer) As List(Of Integer)
		Dim Result As New List(Of Integer)()
		' Starting at 0 means a column whose heading level is 0 never opens a level.
		Dim CurrentLevel As Integer = 0
		' OrderBy is stable, so within one level the order from SelectVisibleOrdered is kept.
		Dim Columns = SelectVisibleOrdered().Where(Function(r) r.ReportHeadingLevel.HasValue).OrderBy(Function(r) r.ReportHeadingLevel.GetValueOrDefault()).ToList()
		Dim AddNewLevel As Boolean = False
		For Each ReportColumn As CCC_Report_ColumnRow In Columns.ToArray()
			If CurrentLevel = ReportColumn.ReportHeadingLevel.GetValueOrDefault() Then
				AddNewLevel = False
			Else
				AddNewLevel = True
			End If

			If AddNewLevel Then
				'Incrementing actual group level
				CurrentLevel = ReportColumn.ReportHeadingLevel.GetValueOrDefault()
				' A level is kept if it is within TotalGroupLevels, or if fewer than
				' TotalGroupLevels levels have been kept so far. With TotalGroupLevels 2 and
				' visible levels 1, 5 and 7: level 1 is kept (1 <= 2), level 5 is kept (count
				' 1 < 2), and level 7 is skipped (7 > 2 and count is 2).
				If CurrentLevel <= TotalGroupLevels OrElse Result.Count < TotalGroupLevels Then

					'Check whether column is visible or not
					Dim ViewForReportColumnRow = ViewForReport.Columns.FindByCaption(ReportColumn.Caption)
					If ViewForReportColumnRow IsNot Nothing Then
						If ViewForReportColumnRow.IsVisible.GetValueOrDefault() Then
							Result.Add(CurrentLevel)
						End If
					End If
				End If
			End If
		Next

		Return Result
	End Function

	''' <summary>
	''' As the user can hide the parent heading levels 
	''' to a column makes sure to get the appropriate 
	''' groupbyRow depending on our DS definition 
	''' </summary>
	Public Function SelectVisibleOrdered(ByVal ViewForReport As CCCDataViewDataSet, ByVal HeadingLevel As Integer, ByVal TotalGroupLevels As Integer) As CCC_Report_ColumnRow()

		Dim ActualGroupLevels As List(Of Integer) = GetActualGroupLevels(ViewForReport, TotalGroupLevels)
		' Uses the same 1-based position. Columns are matched on the resolved level only, with
		' no per-view visibility check.
		Dim Result As List(Of CCC_Report_ColumnRow) = New List(Of CCC_Report_ColumnRow)(SelectVisibleOrdered.Where(Function(r) r.ReportHeadingLevel.GetValueOrDefault() = ActualGroupLevels.ToArray()(HeadingLevel - 1)))
		Return Result.ToArray()
	End Function

	''' <summary>
	''' If the column does not exist in a Dataview of main columns
	''' make sure not to add it.
	''' </summary>
	''' <param name="ViewForReport">Dataview</param>
	''' <param name="HeadingLevel">What Heading Level they wishing to place this column into</param>
	Public Function SelectVisibleOrdered(ByVal ViewForReport As CCCDataViewDataSet, ByVal HeadingLevel As Integer) As CCC_Report_ColumnRow()

		' Keeps only the columns at this level that are found by caption in ViewForReport and
		' are visible there.
		Dim Result As List(Of CCC_Report_ColumnRow) = New List(Of CCC_Report_ColumnRow)(SelectVisibleOrdered.Where(Function(r) r.ReportHeadingLevel.GetValueOrDefault() = HeadingLevel))
		Dim ResultArray As CCC_Report_ColumnRow() = Result.ToArray()
		' Loops over the array copy because Result is changed inside the loop.
		For Each RowTemp As CCC_Report_ColumnRow In ResultArray
			Dim ViewForReportColumnRow = ViewForReport.Columns.FindByCaption(RowTemp.Caption)
			If ViewForReportColumnRow IsNot Nothing Then
				If ViewForReportColumnRow.IsVisible.GetValueOrDefault() Then
					Continue For
				End If
			End If
			Result.Remove(RowTemp)
		Next
		Return Result.ToArray()
	End Function

	''' <summary>
	''' Returns all the report columns that are not hidden and
	''' ordered so as to be viewed in the grid
	''' </summary>
	Public Function SelectVisibleOrdered() As CCC_Report_ColumnRow()
		Return SelectVisibleOrdered("")
	End Function

	Public Function SelectVisibleOrdered(ByVal Filter As String) As CCC_Report_ColumnRow()
		' Rows whose IsHidden is null do not satisfy this comparison and are not returned.
		' CustomDefaultValues sets IsHidden to False on every new row.
		Dim HideColFilter As String = String.Format("{0}=False", IsHiddenColumn.ColumnName)

		If Len(Filter) > 0 Then
			' The caller's filter is appended without parentheses. A filter containing OR
			' needs its own parentheses to keep the hidden test applying to all of it.
			Filter = String.Format("{0} AND {1}", HideColFilter, Filter)
		Else
			Filter = HideColFilter
		End If

		Return SelectOrdered(Filter)
	End Function

	''' <summary>
	'''Returns all report columns but this way groupby columns are mentioned at beginning
	''' irrespective of report columng order
	''' </summary>
	Public Function SelectOrdered(ByVal Filter As String) As CCC_Report_ColumnRow()

		' Heading columns (heading level not 0) always come first, ordered by level and then
		' by column order. All other columns follow, ordered by column order. Example: A
		' (level 2, order 1), B (level 1, order 5), C (no level, order 2) returns B, A, C.
		Dim ExprBuilder As New System.Text.StringBuilder
		Dim ExprBuilderStatColumns As New System.Text.StringBuilder

		' IsNull(...,0) makes null and 0 the same, so each row falls into exactly one of the
		' two selects.
		ExprBuilder.AppendFormat("IsNull({0},0)<>0", ReportHeadingLevelColumn.ColumnName)
		ExprBuilderStatColumns.AppendFormat("IsNull({0},0)=0", ReportHeadingLevelColumn.ColumnName)

		If Len(Filter) > 0 Then
			' The caller's filter is appended without parentheses. A filter containing OR
			' needs its own parentheses to keep the heading test applying to all of it.
			ExprBuilder.AppendFormat(" AND {0}", Filter)
			ExprBuilderStatColumns.AppendFormat(" AND {0}", Filter)
		End If

		Dim Result As New List(Of CCC_Report_ColumnRow)

		Result.AddRange(Me.Select(ExprBuilder.ToString, ReportHeadingLevelColumn.ColumnName & ", " & ReportColumnOrderColumn.ColumnName))
		Result.AddRange(Me.Select(ExprBuilderStatColumns.ToString, ReportColumnOrderColumn.ColumnName))

		Return Result.ToArray

	End Function

	Public Function SelectOrdered() As CCC_Report_ColumnRow()
		Return SelectOrdered("")
	End Function

	Public Function SelectOrderedToString() As String
		Dim ResultList As New List(Of String)
		For Each ReportColumn In SelectOrdered()
			ResultList.Add(ReportColumn.Caption & "(" & ReportColumn.ColumnExpressionText & ")")
		Next
		Return String.Join(",", ResultList)
	End Function

	''' <summary>
	''' Returns the report column with the specified caption
	''' or nothing if it does not exist
	''' Should insert the '_' character by the '' if required
	''' </summary>
	''' <param name="Caption"></param>
	''' <remarks></remarks>
	Public Function FindByCaption(ByVal Caption As String) As CCC_Report_ColumnRow
		' Returns Nothing for a null caption. Otherwise it tries three lookups in turn: an
		' exact index lookup, then a case-insensitive comparison against each cleaned caption,
		' then the caption with underscores turned into spaces.
		Dim Result As CCC_Report_ColumnRow
		If Caption Is Nothing Then
			Result = Nothing
		Else
			' The index is built on first use and dropped by ClearCaptionIndex whenever a
			' caption changes.
			If m_CaptionIndex Is Nothing Then
				m_CaptionIndex = New FENSALIXDataTableIndex(Of CCC_Report_ColumnRow, String)(Me, CaptionColumn, False)
			End If
			' Quotes are stripped before all three lookups, so "'Total'" finds the column
			' captioned Total.
			Caption = CCCStringLibrary.EnsureStringIsNotEnclosed(Caption, "'") ' remove any enclosing quotes
			Result = m_CaptionIndex.Find(Caption)
			If Result Is Nothing Then
				' This fallback scans every row on each miss.
				For Each reportColumn As CCC_Report_ColumnRow In Me.Select()
					If String.Equals(CCCRDLLibrary.CleanColumnName(reportColumn.Caption), Caption, StringComparison.OrdinalIgnoreCase) Then
						Result = reportColumn
						Exit For
					End If
				Next
			End If

			' Example: "Order_Date" finds a column captioned "Order Date". This step runs only
			' when both earlier lookups failed.
			If Result Is Nothing AndAlso Caption.Contains("_") Then
				'Deleted underscores should be replaced by "_" here,when being used to lookup columns 
				'so that they aren't mistaken as variables in the report
				Result = (From c In Me.Select() Where String.Equals(c.Caption, Caption.Replace("_", " "), StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
			End If
		End If
		Return Result

	End Function

	''' <summary>
	''' Returns the DataType of the source
	''' column from Report Column, if valid,
	''' otherwise sets it by the CodeDataType
	''' of the report column
	''' </summary>
	''' <param name="Caption"></param>
	''' <returns></returns>
	Public Function FindColumnDataTypeByCaption(ByVal Caption As String) As Type
		' The data source column's type wins, then the report column's CodeDataType, then
		' String. An unknown caption therefore gives String.
		Dim ReportColumn As CCC_Report_ColumnRow = FindByCaption(Caption)
		Dim ColumnDataType As Type = Nothing
		Dim DSColumn As CCC_DataSource_ColumnRow = Nothing
		If Not ReportColumn Is Nothing Then
			DSColumn = FindDataSourceColumnDefinition(ReportColumn)
		End If
		If Not DSColumn Is Nothing Then
			ColumnDataType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(DSColumn.CodeDataType)
		End If
		If ColumnDataType Is Nothing AndAlso ReportColumn IsNot Nothing AndAlso Len(ReportColumn.CodeDataType) <> 0 Then
			ColumnDataType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(ReportColumn.CodeDataType)
		End If
		If ColumnDataType Is Nothing Then
			ColumnDataType = GetType(String)
		End If
		Return ColumnDataType
	End Function

	Public Sub ClearCaptionIndex()
		' The next FindByCaption rebuilds the index from the current rows.
		m_CaptionIndex = Nothing
	End Sub

	''' <summary>
	''' Sets the Column Order for all Report Columns.
	''' <para>Columns that are hidden are given a Report Column Order of -1</para>
	''' </summary>
	Public Sub [Sort]()
		' Numbering follows SelectOrdered, so heading columns come first. Hidden columns do
		' not use up a number: visible A, hidden B, visible C get 1, -1, 2.
		Dim NextOrderNumber As Int16 = 1
		Dim ReportColumn As CCC_Report_ColumnRow
		For Each ReportColumn In SelectOrdered()
			If ReportColumn.IsHidden.GetValueOrDefault() Then
				'Set to -1 so it sorts as the first column
				ReportColumn.ReportColumnOrder = -1
			Else
				ReportColumn.ReportColumnOrder = NextOrderNumber
				NextOrderNumber += 1
			End If
		Next
	End Sub

	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)


		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Creates a new CCC_Report_Column record with values copied from 
	''' the DataSourceColumn and adds it to the table.
	''' </summary>
	''' <param name="DataSourceColumn">Infor about the 'source' column to be copied</param>
	''' <param name="StatColumn">Whether we are creating a stat column or not</param>
	Public Overloads Function AddRow(ByVal DataSourceColumn As CCC_DataSource_ColumnRow, ByVal StatColumn As Boolean) As CCC_Report_ColumnRow
		CheckNotNothing(DataSourceColumn, "DataSourceColumn")
		Dim Result As CCC_Report_ColumnRow = NewRow(DataSourceColumn, StatColumn)
		Rows.Add(Result)
		Return Result
	End Function

	Public Overloads Function AddRow(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean) As CCC_Report_ColumnRow
		CheckNotNothing(Column, "Column")
		Dim Result As CCC_Report_ColumnRow = NewRow(Column, StatColumn)
		Rows.Add(Result)
		Return Result
	End Function

	''' <summary>
	''' Checks whether the column selected (<see cref="Column"/>) is available in the <Keyword>Report Column</Keyword> table.
	''' It would note add the ColumnExpressionText to the table if an existing column can be used.
	''' The table will add a different column that has a different caption if
	''' <param name="AllowAddSameColumnMultipleTimes"/> is false.
	''' Otherwise it will have the same column more than once
	''' </summary>
	Public Function EnsureColumnIsAdded(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean, ByVal EnsureIsVisible As Boolean, ByVal AllowAddSameColumnMultipleTimes As Boolean, ByVal DefaultFormat As Boolean) As CCC_Report_ColumnRow
		' Existing rows match only when they are DBColumn rows whose expression text equals
		' Column.ColumnName. The loop does not stop at the first match: every hidden match is
		' made visible when EnsureIsVisible is set, and the last match is the one returned.
		Dim Result As CCC_Report_ColumnRow = Nothing
		Dim AlreadyVisible As Boolean = False

		For Each ReportColumn In Me.Select()
			If ReportColumn.ColumnExpressionType = ColumnType.DBColumn AndAlso ReportColumn.ColumnExpressionText = Column.ColumnName Then

				If EnsureIsVisible Then
					'Make sure the column is visible
					If ReportColumn.IsHidden.GetValueOrDefault() Then
						ReportColumn.IsHidden = False
						'Set its column order so it is shown at the end
						ReportColumn.ReportColumnOrder = GetNextReportColumnOrder()
						' Set only when a hidden match was made visible here. That stops the
						' duplicate-add branch below.
						AlreadyVisible = True
					End If
				End If
				Result = ReportColumn

			End If
		Next

		' A newly created row is hidden, ordered -1, not shown by default and left out of
		' charts when EnsureIsVisible is False.
		If Result Is Nothing Then
			Result = NewRow(Column, StatColumn, DefaultFormat)
			If Not EnsureIsVisible Then
				Result.IsHidden = True
				Result.ShowByDefault = False
				Result.ReportColumnOrder = -1
				Result.ChartAggregationTypeID = Nothing
				Result.IncludeInChartByDefault = False
			End If

			' On a caption clash the suffix "1" is tried once: if "Amount" is taken the new
			' row becomes "Amount1". If both captions are taken, the row is returned without
			' being added to the table.
			If Me.FindByCaption(Result.Caption) Is Nothing Then
				Me.AddRow(Result)
			ElseIf Me.FindByCaption(Result.Caption & "1") Is Nothing Then
				Result.Caption = Result.Caption & "1"
				Me.AddRow(Result)
			End If
		ElseIf AllowAddSameColumnMultipleTimes AndAlso Not AlreadyVisible Then
			Result = NewRow(Column, StatColumn, DefaultFormat)
			If Me.FindByCaption(Result.Caption) Is Nothing Then
				Me.AddRow(Result)
			ElseIf Me.FindByCaption(Result.Caption & "1") Is Nothing Then
				Result.Caption = Result.Caption & "1"
				Me.AddRow(Result)
			End If
		End If

		Return Result

	End Function

	Public Function EnsureColumnIsAdded(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean, ByVal EnsureIsVisible As Boolean, ByVal AllowAddSameColumnMultipleTimes As Boolean) As CCC_Report_ColumnRow
		Return EnsureColumnIsAdded(Column, StatColumn, EnsureIsVisible, AllowAddSameColumnMultipleTimes, True)
	End Function

	Public Function EnsureColumnIsAdded(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean, ByVal EnsureIsVisible As Boolean) As CCC_Report_ColumnRow
		Return EnsureColumnIsAdded(Column, StatColumn, EnsureIsVisible, False)
	End Function

	Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As DataViewRowState) As Integer
		Return CCCDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)
	End Function

	Public Function EnsureColumnIsAdded(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean) As CCC_Report_ColumnRow
		Return EnsureColumnIsAdded(Column, StatColumn, True)
	End Function

	''' <summary>
	''' Shortest overload: a non-stat column, made visible, no duplicates, default formatting.
	''' </summary>
	Public Function EnsureColumnIsAdded(ByVal Column As ICCCAvailableColumn) As CCC_Report_ColumnRow
		Return EnsureColumnIsAdded(Column, False)
	End Function

	Public Function NewRowExpressionColumn() As CCC_Report_ColumnRow

		Return NewRowExpressionColumn("New Expression Column", False)

	End Function

	''' <summary>
	''' The row is returned detached. Its order is one past the current maximum of the rows
	''' already in the table.
	''' </summary>
	Public Function NewRowExpressionColumn(ByVal Caption As String, ByVal IsHidden As Boolean) As CCC_Report_ColumnRow

		Dim Result = NewRow()

		'-- Set the name
		Result.ColumnExpressionText = ""
		Result.Caption = Caption
		Result.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn
		Result.LabelSameAsText = True

		Result.CodeDataType = "System.String"

		Result.ReportColumnOrder = GetNextReportColumnOrder()

		Result.FieldWidth = 100

		Result.IsHidden = IsHidden
		Return Result
	End Function

	''' <summary>
	''' Trying to get available column for the NewRow function is made so that
	''' all the defaults for such column is set. (for eg. In copy column functionality)
	''' </summary>
	Public Overloads Function [NewRow](ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean, ByVal DefaultFormat As Boolean) As CCC_Report_ColumnRow
		' The row is created detached; the caller adds it to Rows. Because it is not in the
		' table yet, two rows created before either is added get the same ReportColumnOrder.
		CheckNotNothing(Column, "DataSourceColumn")
		Dim Result = NewRow()

		With Result
			.ColumnExpressionText = Column.ColumnName
			.Caption = Column.Caption
			' Commas are removed from the caption, so "Cost, Net" becomes "Cost Net".
			' ValidateReportColumnBasic rejects commas in captions for message and document
			' reports.
			.Caption = If(.Caption.Contains(","), .Caption.Replace(",", ""), .Caption)
			.ColumnExpressionType = ColumnType.DBColumn
			.CodeDataType = Column.CodeDataType
			Dim FormatString As String
			'-- Copy the settings from the ADSL ok get the defaults
			If DefaultFormat Then
				If Column.TextIsBold IsNot Nothing Then .TextIsBold = Column.TextIsBold
				If Column.TextIsItalic IsNot Nothing Then .TextIsItalic = Column.TextIsItalic
				If Column.TextIsUnderline IsNot Nothing Then .TextIsUnderline = Column.TextIsUnderline
				If Column.TextCaseID IsNot Nothing Then .TextCaseID = Column.TextCaseID
				If Column.TextBackColour IsNot Nothing Then .TextBackColour = Column.TextBackColour
				If Column.TextFontColour IsNot Nothing Then .TextFontColour = Column.TextFontColour
				If Len(Column.TextFontName) > 0 Then .TextFontName = Column.TextFontName
				' Nullable.Equals(..., Nothing) = False is true only when the font size has a
				' value.
				If Nullable.Equals(Column.TextFontSize, Nothing) = False Then .TextFontSize = Column.TextFontSize
				If Column.TextAlignID IsNot Nothing Then .TextAlignID = Column.TextAlignID

				If Column.LabelIsBold IsNot Nothing Then .LabelIsBold = Column.LabelIsBold
				If Column.LabelIsItalic IsNot Nothing Then .LabelIsItalic = Column.LabelIsItalic
				If Column.LabelIsUnderline IsNot Nothing Then .LabelIsUnderline = Column.LabelIsUnderline
				If Column.LabelBackColour IsNot Nothing Then .LabelBackColour = Column.LabelBackColour
				If Column.LabelFontColour IsNot Nothing Then .LabelFontColour = Column.LabelFontColour
				If Len(Column.LabelFontName) > 0 Then .LabelFontName = Column.LabelFontName
				If Nullable.Equals(Column.LabelFontSize, Nothing) = False Then .LabelFontSize = Column.LabelFontSize
				If Column.LabelAlignID IsNot Nothing Then .LabelAlignID = Column.LabelAlignID
				If Column.LabelOrientationID IsNot Nothing Then .LabelOrientationID = Column.LabelOrientationID
			Else
				If Column.LabelOrientationID IsNot Nothing Then .LabelOrientationID = Column.LabelOrientationID
			End If
			' The text format is applied whenever it is non-empty, whatever the value of
			' DefaultFormat.
			FormatString = CCCFieldLibrary.GetFormat(Column)

			If Len(FormatString) > 0 Then .TextFieldFormat = FormatString

			If StatColumn Then
				' For a stat column the aggregate is guessed from the type and caption, and
				' CodeDataType is then replaced by the type that aggregate yields. The caption
				' gets the aggregate's name as a prefix, for example Sum and "Amount" give
				' "Sum Of Amount".
				.ColumnAggregationTypeID = CCCFieldLibrary.GuessDefaultAggregateFunction(.CodeDataType, .Caption)
				If Nullable.Equals(Column.MaxTextLength, Nothing) = False Then
					' MaxTextLength is passed on only when it has a value.
					Result.CodeDataType = CCCFieldLibrary.GetDataTypeForAggregateFunction(.ColumnAggregationTypeID.Value, Column.CodeDataType, Column.MaxTextLength)
				Else
					Result.CodeDataType = CCCFieldLibrary.GetDataTypeForAggregateFunction(.ColumnAggregationTypeID.Value, Column.CodeDataType, Nothing)
				End If
				Dim AggType As String = System.Enum.GetName(GetType(AggregateFunction), .ColumnAggregationTypeID)
				.Caption = String.Format("{0} Of {1}", AggType, .Caption)
				.ReportColumnOrder = GetNextStatisticalColumnOrder()
			Else
				Dim ReportDS = TryCast(Me.DataSet, CCCReportDataSet)
				If ReportDS IsNot Nothing Then

					' Needs a report row whenever the table belongs to a CCCReportDataSet. In
					' an aggregated report a non-stat column becomes GroupBy and is numbered
					' after the other GroupBy columns only.
					If ReportDS.ReportRow.ReportTypeID.GetValueOrDefault = ReportType.Aggregated Then

						'TextFieldFormat set in this case to field group attributes
						.ColumnAggregationTypeID = AggregateFunction.GroupBy
						.ReportColumnOrder = GetNextGroupByColumnOrder()

					Else
						' Import has already set defaults
						.ReportColumnOrder = GetNextReportColumnOrder()
					End If

				Else
					' Initialise this field for any other code who uses this function but who is not a report builder
					.ReportColumnOrder = GetNextReportColumnOrder()

				End If

			End If

		End With

		'-- Set the column width, we can do with out this previously, but because of the nature
		'   of the labeling system (captions not having the same id as fields, it seems to help
		'   get the correct widths.

		If Column.ColumnWidth Is Nothing Then
			'-- Column text field is calculated here
			Result.FieldWidth = CCCFieldLibrary.GuessColumnWidthForText(Column, False)
			'-- Column caption is also calculated here

			If CCCFieldLibrary.GuessColumnWidthForCaption(Result.Caption) > Result.FieldWidth Then
				' The caption width wins when it is wider than the text guess. It is measured
				' on the final caption, including any aggregate prefix.
				Result.FieldWidth = CCCFieldLibrary.GuessColumnWidthForCaption(Result.Caption)
			End If
		Else
			Result.FieldWidth = Column.ColumnWidth
		End If

		' Worked out after all formatting has been copied, so it is True only when every label
		' attribute equals its text counterpart.
		Result.LabelSameAsText = AreTextAndLabelAttributesTheSame(Result)

		Return Result

	End Function

	Public Overloads Function NewRow(ByVal Column As ICCCAvailableColumn, ByVal StatColumn As Boolean) As CCC_Report_ColumnRow
		Return NewRow(Column, StatColumn, True)
	End Function

	''' <summary>
	''' Gives values to those columns in the new row which need not be null.
	''' </summary>
	Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_Report_ColumnRow)
		CheckNotNothing(Row, "Row")
		With Row

			' Each new row gets a fresh Guid as its ID.
			.ReportColumnID = Guid.NewGuid()
			.AutoAdjustFieldWidth = False
			.CanAdjustFieldWidth = True
			.IsFixed = False
			.IsHidden = False
			.ShowByDefault = True

			CCCDataSetLibrary.DefaultIDValuesFromSingleParentRows(Row, False)

			.TextIsBold = False
			.TextIsItalic = False
			.TextIsUnderline = False
			.TextCaseID = TextCase.NoCaseEnforced
			.TextAlignID = TextAlign.Left
			.LabelSameAsText = True
			.LabelIsBold = False
			.LabelIsItalic = False
			.LabelIsUnderline = False
			.LabelAlignID = TextAlign.Left
			.LabelOrientationID = TextOrientation.Horizontal

			.LabelWidth = Nothing
			'Don't default value if this creation is being done from
			'Legacy rpt import process 
			If CCCExecutionContext.Contains("Importcccrpt") = False Then
				.ChartAggregationTypeID = AggregateFunction.Default
			End If
			.ChartShowDataAsLine = False
			.ChartDataMarkerTypeID = Nothing
			.ChartShowPieLabelAsPercentage = False
			.ColumnTotalSameAsTextFieldFormat = True
			.GaugeArrangement = GaugeArrangement.SeparateGauge
			.GaugeStartAngle = 20
			.GaugeSweepAngle = 320
			.GaugeAspectRatio = 4
			.GaugePointerType = GaugePointerType.Pointer
			.IncludeInChartByDefault = True
			.CopyFormatToNextColumns = False
			.ChartDisplayAsSeriesGroup = False 'default value to false
			.TreatDivideByZeroAs0 = False 'default value to false
		End With
	End Sub


	Protected Overrides Sub CustomAutoUpdateColumn(ByVal e As CCCDataColumnChangeEventArgs(Of CCC_Report_ColumnRow))
		'-- Set the LabelSameAsText field, when necessary - (Label processing needs to be improved).
		If e.Column Is Me.LabelSameAsTextColumn AndAlso e.Row.LabelSameAsText Then
			If e.Row.LabelSameAsText.Value Then

				' Auto-update is switched off while the label values are copied and switched
				' back on afterwards.
				Me.AllowAutoUpdateColumns = False

				e.Row.LabelAlignID = e.Row.TextAlignID
				e.Row.LabelBackColour = e.Row.TextBackColour
				e.Row.LabelFontColour = e.Row.TextFontColour
				e.Row.LabelFontName = e.Row.TextFontName
				e.Row.LabelFontSize = e.Row.TextFontSize
				e.Row.LabelIsBold = e.Row.TextIsBold
				e.Row.LabelIsItalic = e.Row.TextIsItalic
				e.Row.LabelIsUnderline = e.Row.TextIsUnderline

				Me.AllowAutoUpdateColumns = True
			End If
		End If
		'-- Set the LabelSameAsText field, when necessary - (Label processing needs to be improved).		
		If e.Row.LabelSameAsText.GetValueOrDefault() Then
			Select Case e.Column
				Case TextAlignIDColumn : e.Row.LabelAlignID = e.Row.TextAlignID
				Case TextBackColourColumn : e.Row.LabelBackColour = e.Row.TextBackColour
				Case TextFontColourColumn : e.Row.LabelFontColour = e.Row.TextFontColour
				Case TextFontNameColumn : e.Row.LabelFontName = e.Row.TextFontName
				Case TextFontSizeColumn : e.Row.LabelFontSize = e.Row.TextFontSize
				Case TextIsBoldColumn : e.Row.LabelIsBold = e.Row.TextIsBold
				Case TextIsItalicColumn : e.Row.LabelIsItalic = e.Row.TextIsItalic
				Case TextIsUnderlineColumn : e.Row.LabelIsUnderline = e.Row.TextIsUnderline
				Case FieldWidthColumn
					'-- Label field width could be set here (if that is required).
					'   At this point we may better off assuming that change in text width is appropriate
			End Select
		End If

		' Clearing the total aggregation, or choosing anything other than Custom or CustomSQL,
		' discards the custom expression text. Switching back does not restore it.
		If e.Column Is ColumnTotalAggregationTypeIDColumn Then
			If (Not e.Row.ColumnTotalAggregationTypeID.HasValue) OrElse (e.Row.ColumnTotalAggregationTypeID.Value <> AggregateFunction.Custom AndAlso e.Row.ColumnTotalAggregationTypeID.Value <> AggregateFunction.CustomSQL) Then
				e.Row.ColumnTotalAggregationCustomExpressionText = Nothing
			End If
		End If

		' A caption rename also rewrites every sort order, filter and criterion that names the
		' old caption, compared case-insensitively, and sets ViewForReportHasChanged. Deleted
		' and detached rows are excluded by the RowState test.
		If (e.Column Is CaptionColumn) AndAlso _
				(e.Row.RowState = DataRowState.Unchanged OrElse e.Row.RowState = DataRowState.Modified OrElse e.Row.RowState = DataRowState.Added) Then
			' The index is dropped so that the next FindByCaption rebuilds it with the new
			' caption.
			ClearCaptionIndex()

			Dim ds = TryCast(Me.DataSet, CCCReportDataSet)
			If ds IsNot Nothing Then
				' This reads the Current version as the old caption and ProposedValue as the
				' new one, so it depends on the new caption not yet being stored when this
				' runs.
				Dim oldCaption = e.Row.Item(e.Column, DataRowVersion.Current).ToString()
				For Each sortOrder As CCC_DataView_SortOrderExpressionRow In ds.SortOrders.
					Where(Function(r) String.Equals(r.DataSourceColumnName, oldCaption, StringComparison.OrdinalIgnoreCase))
					sortOrder.DataSourceColumnName = e.ProposedValue
					ds.ViewForReportHasChanged = True
				Next

				For Each filter As CCC_DataView_FilterExpressionRow In ds.Filters.
					Where(Function(r) String.Equals(r.Expression1, oldCaption, StringComparison.OrdinalIgnoreCase))
					filter.Expression1 = e.ProposedValue
					ds.ViewForReportHasChanged = True
				Next

				' Expression2 is rewritten only when its type is DBColumn. A literal value
				' that happens to equal the old caption is left as it is.
				For Each filter As CCC_DataView_FilterExpressionRow In ds.Filters.
					Where(Function(r) r.Expression2Type.GetValueOrDefault() = ColumnType.DBColumn AndAlso String.Equals(r.Expression2, oldCaption, StringComparison.OrdinalIgnoreCase))
					filter.Expression2 = e.ProposedValue
					ds.ViewForReportHasChanged = True
				Next

				For Each criteria As CCC_DataView_CriteriaExpressionRow In ds.Criteria.
					Where(Function(r) String.Equals(r.Expression1, oldCaption, StringComparison.OrdinalIgnoreCase))
					criteria.Expression1 = e.ProposedValue
					ds.ViewForReportHasChanged = True
				Next
			End If

		End If

	End Sub


	''' <summary>
	''' Returns whether all attributes such as FontSize, FontBackColour ... are same for
	''' text and Label.
	''' </summary>
	''' <param name="Row"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Shared Function AreTextAndLabelAttributesTheSame(ByVal Row As CCC_Report_ColumnRow) As Boolean
		' Nullable Equals treats two nulls as equal and a null against a value as different.
		' Font names are compared case-sensitively, and Nothing does not equal "".
		With Row
			If .LabelAlignID.Equals(.TextAlignID) Then
				If .LabelBackColour.Equals(.TextBackColour) Then
					If .LabelFontColour.Equals(.TextFontColour) AndAlso _
						String.Equals(.LabelFontName, .TextFontName) Then
						If .LabelFontSize.Equals(.TextFontSize) Then
							If .LabelIsBold.Equals(.TextIsBold) Then
								If .LabelIsItalic.Equals(.TextIsItalic) Then
									If .LabelIsUnderline.Equals(.TextIsUnderline) Then
										Return True
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End With

		Return False

	End Function

	''' <summary>
	''' Returns the next ReportColumnOrder field to be used by columns which either haven't
	''' got a ReportHeadingLevel value (aren't groupby fields) or are "TreatAsNull" columns
	''' </summary>
	''' <returns></returns>
	Public Function GetNextReportColumnOrder() As Int16
		Return GetNextReportColumnOrder("")
	End Function

	Public Function GetNextReportColumnOrder(ByVal Filter As String) As Int16
		Dim Result As Int16
		' MAX ignores null orders but includes the -1 of hidden columns. An empty table gives
		' 1, orders 1, 2 and -1 give 3, and a table holding only -1 gives 0. A maximum of
		' 32767 overflows when the next value is stored in Int16.
		Dim MaxOrderUsed = Me.Compute("MAX(" & ReportColumnOrderColumn.ColumnName & ")", Filter)
		If MaxOrderUsed Is DBNull.Value Then
			Result = 1
		Else
			Result = CShort(MaxOrderUsed) + 1
		End If
		Return Result
	End Function

	''' <summary>
	''' Returns the next ReportColumnOrder field to be used by columns of ColumnAggregationTypeID=0
	''' </summary>
	''' <returns></returns>
	Public Function GetNextGroupByColumnOrder() As Int16
		' Compares against the numeric value of GroupBy, so group-by columns are numbered only
		' among themselves.
		Dim Filter As String = ColumnAggregationTypeIDColumn.ColumnName & "=" & CType(AggregateFunction.GroupBy, Byte).ToString
		Return GetNextReportColumnOrder(Filter)
	End Function

	Public Function GetNextStatisticalColumnOrder() As Int16
		Return GetNextReportColumnOrder()
	End Function

	''' <summary>
	''' Returns the next pivot column order- takes the filter to determine which rows to take into consideration
	''' </summary>
	''' <param name="Filter"></param>
	Public Function GetNextPivotColumnOrder(ByVal Filter As String) As Int16
		Dim Result As Int16
		' Every pivot variant works from ReportColumnOrder, narrowed only by the filter.
		Dim MaxOrderUsed = Me.Compute("MAX(" & ReportColumnOrderColumn.ColumnName & ")", Filter)
		If MaxOrderUsed Is DBNull.Value Then
			Result = 1
		Else
			Result = CShort(MaxOrderUsed) + 1
		End If
		Return Result
	End Function

	''' <summary>
	''' Returns the next PivotColumnOrder field to be used by columns whose MatrixAggregationType is one of the AggregateFunctionStatisticValues
	''' </summary>
	''' <returns></returns>
	Public Function GetNextPivotStatisticalColumnColumnOrder() As Int16
		' Takes every row that has an order, hidden rows at -1 included.
		Dim Filter As String = "NOT " & ReportColumnOrderColumn.ColumnName & " Is Null"
		Return GetNextPivotColumnOrder(Filter)
	End Function

	''' <summary>
	''' Returns the next PivotColumnOrder field to be used by columns whose MatrixAggregationType is one of the AggregateFunctionGroupingValues
	''' </summary>
	''' <returns></returns>
	Public Function GetNextPivotColumnColumnOrder() As Int16
		' Rows whose matrix type is EmptyColumn or GroupBy are counted here.
		Dim Filter As String = MatrixAggregationTypeIDColumn.ColumnName & " IN (" & CType(AggregateFunction.EmptyColumn, Byte).ToString & "," & CType(AggregateFunction.GroupBy, Byte).ToString & ")"
		Return GetNextPivotColumnOrder(Filter)
	End Function

	''' <summary>
	''' Returns the next PivotColumnOrder field to be used by columns whose matrixaggregationType =0
	''' </summary>
	''' <returns></returns>
	Public Function GetNextPivotGroupingColumnOrder() As Int16
		Dim Filter As String = MatrixAggregationTypeIDColumn.ColumnName & "=" & CType(AggregateFunction.GroupBy, Byte).ToString
		Return GetNextPivotColumnOrder(Filter)
	End Function

	Public Function GetNextPivotColumnOrder(ByVal Aggregate As AggregateFunction) As Int16
		Select Case Aggregate
			Case AggregateFunction.GroupBy
				Return GetNextPivotGroupingColumnOrder()
			Case AggregateFunction.Pivot
				Return GetNextPivotColumnColumnOrder()
			Case Else
				Return GetNextPivotStatisticalColumnColumnOrder()
		End Select
	End Function

	''' <summary>
	''' Sorts the report columns by Grand total columns first and then row columns
	''' </summary>
	Public Sub SortMatrixColumnOrder()

		' Only visible rows are renumbered, from 1, ordered by MatrixColumnTypeOrder (null
		' taken as 0) and then by the existing order. Unlike Sort, hidden rows keep whatever
		' order they had.
		Dim NextOrderNumber As Int16 = 1
		For Each RC In Me.Where(Function(r) Not r.IsHidden.GetValueOrDefault()).OrderBy(Function(r) r.MatrixColumnTypeOrder.GetValueOrDefault()).ThenBy(Function(r) r.ReportColumnOrder.GetValueOrDefault())
			RC.ReportColumnOrder = NextOrderNumber
			NextOrderNumber += 1
		Next

	End Sub

	''' <summary>
	''' If the MatrixAggregationTypeID is null then sets the appropriate values for
	''' matrix columns and then sort matrixcolumns
	''' </summary>
	Public Overridable Sub SetMatrixColumnAggregationTypes()

		' Only rows without a matrix type are filled in; existing values are kept. Rows left
		' out by SelectVisibleOrdered, including those with a null IsHidden, are not touched.
		For Each RC In SelectVisibleOrdered()
			If RC.MatrixAggregationTypeID Is Nothing Then
				' Count and CountDistinct columns are summed in the matrix.
				If RC.ColumnAggregationTypeID.HasValue AndAlso (RC.ColumnAggregationTypeID = AggregateFunction.Count OrElse RC.ColumnAggregationTypeID = AggregateFunction.CountDistinct) Then
					RC.MatrixAggregationTypeID = AggregateFunction.Sum
				ElseIf RC.ColumnAggregationTypeID.HasValue AndAlso RC.ColumnAggregationTypeID <> AggregateFunction.Custom Then
					RC.MatrixAggregationTypeID = RC.ColumnAggregationTypeID
				Else
					' The type name is lower-cased and stripped of "system.", so
					' "System.Decimal" becomes "decimal". Date, time, boolean, string and
					' empty types become GroupBy. Any other type gets Sum if Sum is valid for
					' it, otherwise Count.
					Select Case If(RC.CodeDataType, "").ToLower.Replace("system.", "")
						Case "datetime", _
							"timespan", _
							"boolean", _
							"string", _
							""
							RC.MatrixAggregationTypeID = AggregateFunction.GroupBy
						Case Else
							' set default value to sum
							If CCCFieldLibrary.IsAggregateFunctionValidForDataType(AggregateFunction.Sum, RC.CodeDataType) Then
								RC.MatrixAggregationTypeID = AggregateFunction.Sum

							Else
								' set default value to count
								RC.MatrixAggregationTypeID = AggregateFunction.Count
							End If
					End Select
				End If
			End If
		Next

		SortMatrixColumnOrder()

	End Sub

	''' <summary>
	''' Clear matrix aggregation type for all report columns
	''' </summary>
	Public Overridable Sub ClearMatrixColumnAggregationTypes()

		' Clears every row, hidden ones included. Sort then puts hidden rows back to -1 and
		' numbers the rest from 1.
		For Each reportRow In Me.Select
			reportRow.MatrixAggregationTypeID = Nothing
		Next

		Sort()
	End Sub

	''' <summary>
	''' DB columns without expression text are preferred. Only if none match is any matching row
	''' accepted.
	''' </summary>
	Public Function FindByDataSourceColumnName(ByVal DataSourceColumnName As String) As CCC_Report_ColumnRow
		Dim result As CCC_Report_ColumnRow = FindByDataSourceColumnName(DataSourceColumnName, False)
		If result Is Nothing Then
			'Try again allowing columns with ExpressionColumn type
			result = FindByDataSourceColumnName(DataSourceColumnName, True)
		End If

		Return result
	End Function

	Public Function FindByDataSourceColumnName(ByVal DataSourceColumnName As String, ByVal AllowColumnsWithExpressionText As Boolean) As CCC_Report_ColumnRow
		Dim ResultRow As CCC_Report_ColumnRow = Nothing

		For Each RCrow As CCC_Report_ColumnRow In Me.Select()
			Dim DBColumn As Boolean = (RCrow.ColumnExpressionType.GetValueOrDefault = ColumnType.DBColumn)
			Dim IsMatch As Boolean? = If(DBColumn AndAlso (RCrow.ColumnExpressionText = DataSourceColumnName), DBColumn, False)
			''-- Perform a check which successfully matches Db columns
			''-- And expression columns if expression text is nothing
			If IsMatch Then
				' The first match that passes the expression-text test is returned. A match
				' that fails it is skipped and the search goes on.
				If AllowColumnsWithExpressionText OrElse Not RCrow.IsReportColumnExpressionTextSet Then
					If IsMatch Then
						ResultRow = RCrow
					End If
					Exit For
				End If
			End If

		Next

		Return ResultRow

	End Function


	''' <summary>
	''' Return suggested charting aggregation type
	''' </summary>
	''' <param name="ReportColumn">The report builder report column</param>
	Public Shared Function GetSuggestedChartAggregationType(ByVal ReportColumn As CCC_Report_ColumnRow) As AggregateFunction?
		' Follows the same rules as SetMatrixColumnAggregationTypes, except that date, time,
		' boolean, string and empty types get Nothing rather than GroupBy.
		Dim Result As AggregateFunction?
		If ReportColumn.ColumnAggregationTypeID.HasValue AndAlso (ReportColumn.ColumnAggregationTypeID = AggregateFunction.Count OrElse ReportColumn.ColumnAggregationTypeID = AggregateFunction.CountDistinct) Then
			'We default to sum for count and countdistinct because the "Total number of" makes more sence than 
			'for example "The number of" in a chart 
			Result = AggregateFunction.Sum
		ElseIf ReportColumn.ColumnAggregationTypeID.HasValue AndAlso ReportColumn.ColumnAggregationTypeID <> AggregateFunction.Custom Then
			'If the user has selected a aggregate function then we   
			'use this as the default value.
			Result = ReportColumn.ColumnAggregationTypeID
		Else
			Select Case If(ReportColumn.CodeDataType, "").ToLower.Replace("system.", "")
				Case "datetime", _
					"timespan", _
					"boolean", _
					"string", _
					""
				Case Else
					' set default value to sum
					If CCCFieldLibrary.IsAggregateFunctionValidForDataType(AggregateFunction.Sum, ReportColumn.CodeDataType) Then
						Result = AggregateFunction.Sum
					Else
						' set default value to count
						Result = AggregateFunction.Count
					End If
			End Select
		End If
		Return Result
	End Function

	Public Overrides Sub CustomValidateRow(ByVal Row As CCC_Report_ColumnRow)
		Try
			Dim Identifier As String
			If Len(Row.Caption) > 0 Then Identifier = Row.Caption Else If Row.ReportColumnOrder.HasValue Then Identifier = CInt(Row.ReportColumnOrder.Value) Else Identifier = ""

			If CCCBlankLibrary.IsBlank(Row.Caption) Then
				Row.BrokenRules.Add($"No Caption has been selected for report column {Identifier}", EnforcementLevel.StrictEnforcement)
			End If

			If Len(Row.ColumnExpressionText) = 0 Then
				Row.BrokenRules.Add($"No Data Source Column or Expression has been selected for report column '{Identifier}'", EnforcementLevel.StrictEnforcement)
			End If

			If Row.IsNull("ColumnExpressionType") Then
				Row.BrokenRules.Add($"Column Expression Type has not been specified for report column '{Identifier}'", EnforcementLevel.StrictEnforcement)
			ElseIf Len(Row.ColumnExpressionText) > 0 Then

				Dim DS = TryCast(Me.DataSet, CCCReportDataSet)
				If DS IsNot Nothing Then
					''-- Ensure that the Row.ColumnExpressionText is valid
					''-- And that its data type is the same as Row.CodeDataType
					Dim WantedDataType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(Row.CodeDataType)
					Dim DefinitionSource As ICCCAvailableColumnList = DS.GetDataSourceDefinition()

					If Row.ColumnExpressionType = ColumnType.ExpressionColumn OrElse
					   Row.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn Then
						If Row.ColumnExpressionType.Value = ColumnType.ExpressionColumn Then
							' ADO.NET expressions are checked only at Info level.
							Row.BrokenRules.AppendRules(CCCExpressionValidation.ValidateExpressionADO(Row.ColumnExpressionText, Row.Caption, DefinitionSource, WantedDataType, EnforcementLevel.WarningEnforcement))
						ElseIf Row.ColumnExpressionType.Value = ColumnType.SQLOnlyExpressionColumn Then
							Dim DBObjectName As String = "DataSourceName"
							Dim ReportDS As CCCReportDataSet = TryCast(Row.Table.DataSet, CCCReportDataSet)
							If ReportDS IsNot Nothing Then
								Dim MainDS As CCCDataSourceDataSet = ReportDS.GetDataSourceDefinition()
								If MainDS IsNot Nothing Then
									DBObjectName = MainDS.GetDBObjectName()
								End If
							End If
							Dim GroupByExprText As String = Nothing
							' A GroupBy column supplies its own text as the group-by list. Any
							' other column uses the group-by expressions of the most original
							' report dataset.
							If Row.ColumnAggregationTypeID = AggregateFunction.GroupBy Then
								GroupByExprText = Row.ColumnExpressionText
							ElseIf ReportDS IsNot Nothing Then
								Dim ReportMostOriginalDS As CCCReportDataSet = ReportDS.GetMostOriginalDataSet()
								GroupByExprText = ReportMostOriginalDS.GetGroupByExpressions()
							End If
							''-- Dont check hidden columns
							Using scope = ReportDS.CreateTransactionScope()
								' Hidden columns skip SQL validation, but the scope is still
								' completed.
								If Not Row.IsHidden.GetValueOrDefault() Then
									Row.BrokenRules.AppendRules(CCCExpressionValidation.ValidateExpressionSQL(Row.ColumnExpressionText, Row.Caption, DefinitionSource, WantedDataType, DBObjectName, GroupByExprText, Nothing, EnforcementLevel.WarningEnforcement, False, ReportDS))
								End If
								scope.Complete()
							End Using
						End If
					End If

				End If

			End If
		Catch ex As Exception
			Row.BrokenRules.Add($"Report column '{Row.Caption}' could not be validated: {ex.Message}", EnforcementLevel.WarningEnforcement)
		End Try

	End Sub

	''' <summary>
	''' Complete validation of the <paramref name="row"/> given the <paramref name="ds"/>.
	''' </summary>
	''' <returns>A collection with the broken rules, or no broken rules if there are no issues</returns>
	Public Function ValidateReportColumnFull(ByVal ds As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow, ByVal ExpressionNumber As Integer) As CCCBrokenRulesList

		' Runs in order: basic, totals, chart options, matrix. Each part may set RowError, but
		' this final assignment replaces it with the combined text.
		Dim Result As New CCCBrokenRulesList
		Result.AppendRules(ValidateReportColumnBasic(ds, row))
		Result.AppendRules(ValidateReportColumnTotals(ds, row))
		Result.AppendRules(ValidateReportColumnChartOptions(ds, row))
		Result.AppendRules(ValidateReportColumnMatrixAggregationTypes(ds, row))

		row.RowError = Result.GetBrokenRulesText

		Return Result

	End Function


	''' <summary>
	''' Basic validation of report column columns
	''' </summary>
	''' <param name="ds">The data source</param>
	''' <param name="row">The report column row</param>
	Public Function ValidateReportColumnBasic(ByVal ds As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow) As CCCBrokenRulesList
		CheckNotNothing(ds, "DataSource")
		CheckNotNothing(row, "row")
		Dim Result As New CCCBrokenRulesList

		' The row's own broken rules come first. The checks below run only when those are all
		' valid, while the drill-through check at the end always runs.
		Result.AppendRules(row.BrokenRules)

		If Result.IsAllValid Then
			CCCValidationLibrary.ValidateNotBlank(row.Caption, "Report Column Caption", EnforcementLevel.StrictEnforcement, Result)
			' Only visible columns must start with a letter; hidden columns are exempt.
			If Len(row.Caption) > 0 AndAlso Not row.IsHidden.GetValueOrDefault() AndAlso Not CCCGeneralRegExLibrary.StartsWithLetterRegEx.IsMatch(row.Caption) Then
				Result.Add("Invalid column caption. Column captions must start with a letter", EnforcementLevel.StrictEnforcement)
			End If

			Dim reportDs = TryCast(Me.DataSet, CCCReportDataSet)
			' The comma rule applies only to message or document reports that have a report
			' row.
			If (Len(row.Caption) > 0 AndAlso (reportDs IsNot Nothing AndAlso reportDs.Report.Count > 0 AndAlso (reportDs.ReportRow.IsMessage.GetValueOrDefault() OrElse reportDs.ReportRow.IsDocument.GetValueOrDefault()))) Then
				If row.Caption.Contains(",") Then
					Result.Add("Invalid column caption. For Messages/Reports that have a document layout you cannot have captions containing the comma ( , ) character.", EnforcementLevel.StrictEnforcement)
				End If
			End If

			' A heading column needs ShowByDefault set; a null value counts as False.
			If Not row.ShowByDefault.GetValueOrDefault Then
				If row.ReportHeadingLevel.HasValue Then
					Result.Add("A column that is part of a heading must have 'Show by default' = True")
				End If
			End If


			Dim ColumnExpressionType As ColumnType = row.ColumnExpressionType.GetValueOrDefault()

			Select Case ColumnExpressionType
				Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn
					''-- Check that it has a valid data source column selected
					''-- ('ColumnExpressionText' is not a column defined in the data source)
					Dim DSColumn As CCC_DataSource_ColumnRow = FindDataSourceColumnDefinition(row)
					If DSColumn Is Nothing Then
						Dim BrokenRuleMessage As String = "The report column '" + row.Caption + "' does not have a valid data source column selected. ('" + row.ColumnExpressionText + "' is not a column defined in the data source)"
						Result.Add(BrokenRuleMessage, EnforcementLevel.StrictEnforcement)
						row.SetColumnError("ColumnExpressionText", BrokenRuleMessage)
						' With no data source column, the type sync and snapshot checks are
						' skipped.
						Exit Select
					Else
						''-- Ensure column dataType is same as DSColumn's data type
						UpdateReportRowDataType(ds, row)
						If CCCExecutionContext.ContainsScreen("CCCReportBuilder") Then
							If Not (reportDs Is Nothing) AndAlso Not reportDs.ReportRow.UseOfflineData Then
								If String.Equals(DSColumn.DataSourceColumnName, CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
									Dim message As String = "The Report Column '" + row.Caption + "' is set to use SnapshotID but the Report is not set to use Snapshotted Data." + vbCrLf + "NOTE: Snapshot ID is a special column used to manage offline/snapshotted data."
									Result.Add(message, EnforcementLevel.WarningEnforcement)
								End If
							End If
							Dim UseOfflineData As Boolean? = (Not reportDs Is Nothing) AndAlso reportDs.ReportRow.UseOfflineData
							' For linked columns in offline reports, this lists the snapshot
							' frequencies the report's data source keeps but the linked source
							' does not. If the report keeps Daily and Weekly and the linked
							' source keeps only Daily, the list is 'Weekly'. The warning is
							' raised only when SnapshotID is used as a criterion.
							If UseOfflineData AndAlso Len(row.ColumnExpressionText) > 0 AndAlso row.ColumnExpressionText.StartsWith("Link:", StringComparison.OrdinalIgnoreCase) Then
								Dim ReferencedColumnName As String = DSColumn.DataSourceColumnName
								Dim ReportDSDef = reportDs.DataSourceDefinition.DataSourceRow
								Dim DSDef = (TryCast(DSColumn.Table.DataSet, CCCDataSourceDataSet)).DataSourceRow
								Dim SnapshotsAllowedOrNot As New List(Of String)
								If ReportDSDef.DailySnapshot Then
									If Not DSDef.DailySnapshot.GetValueOrDefault() Then
										SnapshotsAllowedOrNot.Add("'Daily'")
									End If
								End If
								If ReportDSDef.WeeklySnapshot Then
									If Not DSDef.WeeklySnapshot.GetValueOrDefault() Then
										SnapshotsAllowedOrNot.Add("'Weekly'")
									End If
								End If
								If ReportDSDef.MonthlySnapshot Then
									If Not DSDef.MonthlySnapshot.GetValueOrDefault() Then
										SnapshotsAllowedOrNot.Add("'Monthly'")
									End If
								End If
								''-- Check to see if we have SnapshotID selected as a criteria
								If reportDs.Criteria.Select().Count(Function(r) String.Equals(r.Expression1, CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase)) > 0 AndAlso SnapshotsAllowedOrNot.Count > 0 Then
									Dim supportedSnapshotTypes = CCCStringLibrary.GetListAsUserFreindlyText(SnapshotsAllowedOrNot)
									Result.Add("The Report Column '" + row.Caption + "' has a Data Source ('" + DSDef.Caption + "') that doesn't store " + supportedSnapshotTypes + " Snapshots like this Report's Data Source ('" + ReportDSDef.Caption + "') does." + vbCrLf + "NOTE: This means that when the user changes the snapshot's being looked at the Report will not have the Linked Column Data in some cases.", EnforcementLevel.WarningEnforcement)
								End If
							End If
						End If

						If row.ColumnAggregationTypeID.HasValue AndAlso Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.ColumnAggregationTypeID.GetValueOrDefault(), DSColumn.CodeDataType) Then
						End If
						' A boolean total using SUM or AVG is accepted only when
						' TextFieldFormat is exactly "1/0". A null format and any other format
						' get different messages.
						If row.ColumnTotalAggregationTypeID.HasValue AndAlso row.CodeDataType.ToLower.Replace("system.", "").Equals("boolean", StringComparison.OrdinalIgnoreCase) Then
							'Valid multiplication operation. Allow only if the columndatatype boolean has its format set to 1/0
							Dim ColumnAggregationType As String = EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(row.ColumnTotalAggregationTypeID, DataFilteringType.SQLServer_Database)
							If (ColumnAggregationType = "SUM" OrElse ColumnAggregationType = "AVG") Then
								If row.TextFieldFormat Is Nothing Then
									Result.Add("The selected aggregation type '" + ColumnAggregationType + "'() for column '" + row.Caption + "' is only valid for '1/0' textfieldformat.", EnforcementLevel.StrictEnforcement)
								ElseIf row.TextFieldFormat = "1/0" Then
								Else
									Result.Add("The selected aggregation type '" + ColumnAggregationType + "'() for column '" + row.Caption + "' is not valid with '" + row.TextFieldFormat + "' textfieldformat.", EnforcementLevel.StrictEnforcement)
								End If
							End If
						End If

					End If
				Case ColumnType.ExpressionColumn
					' Simple ADO.NET expressions are rejected unless that feature is switched
					' on.
					If Not CCCFeatures.ShowADONETExpressions Then
						Result.Add("The Expression (Simple) type is not valid for the column '" + row.Caption + "'. Use the SQLOnlyExpression type instead.", EnforcementLevel.StrictEnforcement)
					End If
			End Select

		End If

		' Raised at Info level: a heading column cannot also be a drill-through column.
		If row.ReportHeadingLevel.HasValue AndAlso row.ReportAllocatedSubReportID.HasValue Then
			Result.Add("This column '" + row.Caption + "' is a heading column (Has a Heading Level) and cannot be used as a Drill-through column.", EnforcementLevel.WarningEnforcement)
		End If

		' Set unconditionally, unlike the totals and chart checks, which set RowError only
		' when there is text.
		row.RowError = Result.GetBrokenRulesText

		Return Result

	End Function

	''' <summary>
	''' Update the report row's CodeDataType to match the DSColumn's CodeDataType
	''' if column is DBColumn, LinkedColumn or ReadOnlyColumn
	''' </summary>
	Public Sub UpdateReportRowDataType(ByVal DataSource As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow)
		Dim ColumnExpressionType As ColumnType = row.ColumnExpressionType.GetValueOrDefault()
		Select Case ColumnExpressionType
			Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn
				Dim DSColumn As CCC_DataSource_ColumnRow = FindDataSourceColumnDefinition(row)
				If DSColumn IsNot Nothing AndAlso Len(DSColumn.CodeDataType) > 0 Then
					If Not String.Equals(row.CodeDataType, DSColumn.CodeDataType, StringComparison.OrdinalIgnoreCase) Then
						' The read-only flag is turned off, and left off, so the data type can
						' be written.
						If Me.CodeDataTypeColumn.ReadOnly Then
							Me.CodeDataTypeColumn.ReadOnly = False
						End If
						row.CodeDataType = DSColumn.CodeDataType
					End If
				End If
		End Select
	End Sub

	''' <summary>
	''' Validation of report column total columns
	''' </summary>
	''' <param name="ds">The data source</param>
	''' <param name="row">The report column row</param>
	Public Function ValidateReportColumnTotals(ByVal ds As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow) As CCCBrokenRulesList
		CheckNotNothing(ds, "DataSource")
		CheckNotNothing(row, "row")
		Dim Result As New CCCBrokenRulesList

		Dim ColumnExpressionType As ColumnType = row.ColumnExpressionType.GetValueOrDefault()
		Select Case ColumnExpressionType
			Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn
				Dim DSColumn As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(row.ColumnExpressionText)
				If DSColumn IsNot Nothing Then

					If row.ColumnTotalAggregationTypeID.HasValue Then
						' Count and CountDistinct columns skip the data type check on the
						' total function.
						If row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.Count AndAlso row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.CountDistinct Then
							If Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.ColumnTotalAggregationTypeID.GetValueOrDefault(), DSColumn.CodeDataType) Then
								Result.Add("The total aggregate function (" + row.ColumnTotalAggregationTypeID.GetValueOrDefault().ToString + ") for the column '" + row.Caption + "' is not valid for the columns datatype.", EnforcementLevel.StrictEnforcement)
							End If
						End If
					End If
				End If

		End Select

		' A Custom or CustomSQL total needs expression text; text made only of spaces counts
		' as blank.
		If row.ColumnTotalAggregationTypeID.HasValue AndAlso (row.ColumnTotalAggregationTypeID.Value = AggregateFunction.Custom OrElse row.ColumnTotalAggregationTypeID.Value = AggregateFunction.CustomSQL) AndAlso CCCBlankLibrary.IsBlankIgnoreSpaces(row.ColumnTotalAggregationCustomExpressionText) Then
			Result.Add(String.Format("If a Column Total Aggregation type of Custom is selected then the Custom Expression text must be completed '{0}'", row.Caption), EnforcementLevel.StrictEnforcement)
		End If

		Dim ErrorMessage As String = Result.GetBrokenRulesText

		If Len(ErrorMessage) > 0 Then
			row.RowError = ErrorMessage
		End If

		Return Result

	End Function

	''' <summary>
	''' Validation of report column chart options columns
	''' </summary>
	''' <param name="ds">The data source</param>
	''' <param name="row">The report column row</param>
	Public Function ValidateReportColumnChartOptions(ByVal ds As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow) As CCCBrokenRulesList
		CheckNotNothing(ds, "DataSource")
		CheckNotNothing(row, "row")
		Dim Result As New CCCBrokenRulesList
		Dim ReportDS As CCCReportDataSet = TryCast(row.Table.DataSet, CCCReportDataSet)
		''-- Validate Chart Options for columns
		''-- Whether Chart Statistical Option and Tatal Option chosen together are allowed
		Dim ColumnExpressionType As ColumnType = row.ColumnExpressionType.GetValueOrDefault()
		Select Case ColumnExpressionType
			Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn
				Dim DSColumn As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(row.ColumnExpressionText)
				If DSColumn IsNot Nothing Then
					If row.ColumnTotalAggregationTypeID.HasValue Then
						If row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.Count AndAlso row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.CountDistinct Then

							If Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.ColumnTotalAggregationTypeID.GetValueOrDefault(), DSColumn.CodeDataType) Then
								Result.Add("The total aggregate function (" & row.ColumnTotalAggregationTypeID.GetValueOrDefault().ToString & ") for the column '" & row.Caption & "' is not valid for the column's datatype.", EnforcementLevel.StrictEnforcement)
							End If
						End If
					End If
					If row.ChartAggregationTypeID.HasValue Then
						If row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.Count AndAlso row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.CountDistinct Then
							If Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.ChartAggregationTypeID.GetValueOrDefault(), DSColumn.CodeDataType) Then
								Result.Add("The aggregate function (" & row.ChartAggregationTypeID.GetValueOrDefault().ToString & ") for the chart statistical column '" & row.Caption & "' is not valid for the column's datatype.", EnforcementLevel.StrictEnforcement)
							End If
						End If
					End If
				End If
			' SQL-only expressions have no data source column, so the row's own CodeDataType
			' is used.
			Case ColumnType.SQLOnlyExpressionColumn
				If row.ChartAggregationTypeID.HasValue Then
					If row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.Count AndAlso row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.CountDistinct Then
						If Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.ChartAggregationTypeID.GetValueOrDefault(), row.CodeDataType) Then
							Result.Add("The aggregate function (" & row.ChartAggregationTypeID.GetValueOrDefault().ToString & ") for the chart statistical column '" & row.Caption & "' is not valid for the column's datatype.", EnforcementLevel.StrictEnforcement)
						End If
					End If
				End If
		End Select

		''-- Chart styling options
		If ReportDS IsNot Nothing Then
			' Scale settings are checked only for gauge and number chart types. A zero
			' multiplier is reported instead of the range checks, not as well as them.
			If Not CCCRDLLibrary.IsGauge(ReportDS.ReportRow.ChartTypeID) AndAlso Not CCCRDLLibrary.IsNumberChartType(ReportDS.ReportRow.ChartTypeID) Then
			ElseIf row.GaugeMultiplyScaleLabelsBy.HasValue AndAlso row.GaugeMultiplyScaleLabelsBy.Value = 0 Then
				'Value of MultiplyScaleLabelsByColumn cannot be zero
				'Accomodates only when the column allows nulls
				Dim MultiplyScaleLabelsByCol As String = row.Table.GaugeMultiplyScaleLabelsByColumn.DataSourceColumnInfo.Caption
				Result.Add(String.Format("{0} cannot be zero", MultiplyScaleLabelsByCol), EnforcementLevel.StrictEnforcement)
			Else
				' A missing start or end falls back to the data minimum or maximum. With start
				' unset, data minimum 10 and end 5, 10 > 5 is reported. Equal values pass.
				' Range 1 is always checked; ranges 2 and 3 only when their start is set.
				If (GetScaleRangeStartValue(row.ScaleRange1StartValue, row) > GetScaleRangeEndValue(row.ScaleRange1EndValue, row)) Then
					Result.Add("Scale range 1 Start Value must be less than the End Value", EnforcementLevel.StrictEnforcement)
				End If
				If (row.ScaleRange2StartValue.HasValue AndAlso GetScaleRangeStartValue(row.ScaleRange2StartValue, row) > GetScaleRangeEndValue(row.ScaleRange2EndValue, row)) Then
					Result.Add("Scale range 2 Start Value must be less than the End Value", EnforcementLevel.StrictEnforcement)
				End If
				If (row.ScaleRange3StartValue.HasValue AndAlso GetScaleRangeStartValue(row.ScaleRange3StartValue, row) > GetScaleRangeEndValue(row.ScaleRange3EndValue, row)) Then
					Result.Add("Scale range 3 Start Value must be less than the End Value", EnforcementLevel.StrictEnforcement)
				End If
			End If
		End If

		Dim ErrorMessage As String = Result.GetBrokenRulesText

		If Len(ErrorMessage) > 0 Then
			row.RowError = ErrorMessage
		End If

		Return Result

	End Function
	''' <summary>
	''' Returns the ScaleRangeEndValue else returns the Minimum Value from the data
	''' </summary>
	''' <param name="ScaleRangeEndValue"></param>
	Public Shared Function GetScaleRangeEndValue(ByVal ScaleRangeEndValue As Decimal?, ByVal row As CCC_Report_ColumnRow) As Decimal
		Return GetScaleRangeEndValue(ScaleRangeEndValue, row, Nothing)
	End Function
	''' <summary>
	''' Order of precedence: the explicit end value, then the override, then
	''' ScaleRangeMaximumValue, then 0.
	''' </summary>
	Friend Shared Function GetScaleRangeEndValue(ByVal ScaleRangeEndValue As Decimal?, ByVal row As CCC_Report_ColumnRow, ByVal ScaleRangeMaxValueOverride As Decimal?) As Decimal
		If ScaleRangeEndValue.HasValue Then
			Return ScaleRangeEndValue.Value
		ElseIf ScaleRangeMaxValueOverride.HasValue Then
			'For radial gauges the maximum value will be greater than the upper bound so we use the upper bound instead.
			Return ScaleRangeMaxValueOverride.Value
		Else
			'Returns the maximum value from the returned dataset
			Return row.ScaleRangeMaximumValue.GetValueOrDefault()
		End If
	End Function
	''' <summary>
	''' Returns the ScaleRangeStartValue else returns the Minimum Value from the data
	''' </summary>
	''' <param name="ScaleRangeStartValue"></param>
	Public Shared Function GetScaleRangeStartValue(ByVal ScaleRangeStartValue As Decimal?, ByVal row As CCC_Report_ColumnRow) As Decimal
		Return GetScaleRangeStartValue(ScaleRangeStartValue, row, Nothing)
	End Function
	''' <summary>
	''' Order of precedence: the explicit start value, then the override, then
	''' ScaleRangeMinimumValue, then 0.
	''' </summary>
	Friend Shared Function GetScaleRangeStartValue(ByVal ScaleRangeStartValue As Decimal?, ByVal row As CCC_Report_ColumnRow, ByVal ScaleRangeMinValueOverride As Decimal?) As Decimal
		If ScaleRangeStartValue.HasValue Then
			Return ScaleRangeStartValue.Value
		ElseIf ScaleRangeMinValueOverride.HasValue Then
			Return ScaleRangeMinValueOverride.Value
		Else
			Return row.ScaleRangeMinimumValue.GetValueOrDefault()
		End If
	End Function

	''' <summary>
	''' Validation of Matrix Aggregation type columns
	''' </summary>
	''' <param name="ds">The data source</param>
	''' <param name="row">The report column row</param>
	Public Function ValidateReportColumnMatrixAggregationTypes(ByVal ds As CCCDataSourceDataSet, ByVal row As CCC_Report_ColumnRow) As CCCBrokenRulesList
		Dim Result As New CCCBrokenRulesList
		Dim ColumnExpressionType As ColumnType = row.ColumnExpressionType.GetValueOrDefault()
		Select Case ColumnExpressionType
			Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn
				Dim DSColumn As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(row.ColumnExpressionText)
				If DSColumn IsNot Nothing Then
					''-- Matrix Options Validation
					If row.MatrixAggregationTypeID.HasValue Then
						' Count and CountDistinct columns skip the data type check on the
						' matrix function.
						If row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.Count AndAlso row.ColumnAggregationTypeID.GetValueOrDefault <> AggregateFunction.CountDistinct Then
							If Not CCCFieldLibrary.IsAggregateFunctionValidForDataType(row.MatrixAggregationTypeID.GetValueOrDefault(), DSColumn.CodeDataType) Then
								Result.Add("The aggregate function (" & row.MatrixAggregationTypeID.GetValueOrDefault().ToString & ") for the matrix statistical column '" & row.Caption & "' is not valid for the columns datatype.", EnforcementLevel.StrictEnforcement)
							End If
						End If
					End If
				End If
		End Select
		Return Result
	End Function

	''' <summary>
	''' Returns associated Data Source Column Definition for the given report column 
	''' </summary>
	''' <param name="ReportColumn">Report Column</param>
	Public Function FindDataSourceColumnDefinition(ByVal ReportColumn As CCC_Report_ColumnRow) As CCC_DataSource_ColumnRow
		' Outside a report dataset this returns Nothing, so DB column validation then reports
		' a missing data source column.
		Dim ReportDS As CCCReportDataSet = TryCast(DataSet, CCCReportDataSet)
		If ReportDS IsNot Nothing Then
			Return ReportDS.FindDataSourceColumnDefinition(ReportColumn)
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Validation at the report column level for the presence of
	''' at least one non heading column
	''' </summary>
	''' <param name="rules">Set of broken rules</param>
	Public Sub ValidateNonHeadingColumns(ByVal rules As CCCBrokenRulesList)
		' At least one visible column must have no heading level; a null IsHidden counts as
		' visible.
		If Me.Where(Function(r) Not r.IsHidden.GetValueOrDefault AndAlso Not r.ReportHeadingLevel.HasValue).Count = 0 Then
			rules.Add("At least one column should be non heading column.")
		End If
	End Sub

	Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
		Return CCC_ReportDataTable.GetReportsDataSourcesForInvalidateCache
	End Function

	Public Sub ClearChartCaptions()
		' Clears the chart caption on every row, hidden ones included.
		For Each ReportColumn As CCC_Report_ColumnRow In Me
			ReportColumn.ChartCaption = Nothing
		Next
	End Sub

	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)
		'-- there is no defaulting to be done in report Columns	
	End Sub

	Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
		'-- SetLinkedColumns has to happen here for reportbuilder as otherwise the pick lists do not load linked column info.
	End Sub

End Class
