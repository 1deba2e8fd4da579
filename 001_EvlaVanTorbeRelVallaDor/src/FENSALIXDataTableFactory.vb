' Builds ADO.NET tables from data source and report definitions. Each shared entry point resolves
' the current instance through GetInstance on the replaceable-library base and calls an
' overridable Core method, so a replacement instance changes every caller's tables. The data
' source path first tries a business table class found by the definition's table name and falls
' back to a generic table; columns come from CreateDataColumnCore, then the primary key is
' assigned. The report paths walk report or user-view columns, pick each type through
' GetColumnDataType and aggregate widening, and add helper columns for expressions, links and
' percentages.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq

''' <summary>
''' Equality for string keys that ignores case by ordinal rules and not by culture, so "Name" and
''' "NAME" compare equal.
''' </summary>
Public Class FENSALIXCaseInsensitiveEqualityComparer
	Implements IEqualityComparer(Of String)

	Public Overloads Function Equals(x As String, y As String) As Boolean Implements IEqualityComparer(Of String).Equals
		' Two Nothing values compare equal, and Nothing against any string compares unequal.
		Return String.Equals(x, y, StringComparison.OrdinalIgnoreCase)
	End Function

	Public Overloads Function GetHashCode(obj As String) As Integer Implements IEqualityComparer(Of String).GetHashCode
		' Hashing with the ordinal ignore-case rule keeps names that differ only in case in the same bucket,
		' matching Equals. A Nothing key throws here.
		Return StringComparer.OrdinalIgnoreCase.GetHashCode(obj)
	End Function
End Class

Public Class FENSALIXDataTableFactory
	Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory)


#Region "Create Data Tables"

	''' <summary>
	''' Passes False for UseAsLocalInstance to the base; callers of the shared methods get their
	''' instance from GetInstance, not from this constructor.
	''' </summary>
	Public Sub New()
		MyBase.New(False)
	End Sub

	Public Sub New(ByVal UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)
	End Sub

	''' <summary>
	''' Every shared method delegates to GetInstance, so one replaced instance redirects all of
	''' them.
	''' </summary>
	Public Shared Function CreateDataTable(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UseADOExpressionColumns As Boolean) As FENSALIXDataTable
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataTableCoreForDataSource(DataSourceDefinition, UseADOExpressionColumns)
	End Function

	''' <summary>
	''' Same as the overload above with ADO expressions turned off.
	''' </summary>
	Public Shared Function CreateDataTable(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As FENSALIXDataTable
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataTableCoreForDataSource(DataSourceDefinition, False)
	End Function

	Public Shared Function CreateDataColumn(ByVal dsCol As FENSALIX_DataSource_ColumnRow, ByVal UseADOExpressionColumns As Boolean) As FENSALIXDataColumn
		' Nothing as the override means the column keeps its DataSourceColumnName.
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataColumnCore(dsCol, UseADOExpressionColumns, Nothing)
	End Function

	Public Shared Function CreateDataColumn(ByVal dsCol As FENSALIX_DataSource_ColumnRow, ByVal UseADOExpressionColumns As Boolean, ByVal strColumnNameOverride As String) As FENSALIXDataColumn
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataColumnCore(dsCol, UseADOExpressionColumns, strColumnNameOverride)
	End Function

	Public Shared Function CreateDataTable(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal IncludeNoneShowByDefaultColumns As Boolean, ByVal GenerateChartSQL As Boolean) As FENSALIXReportDataTable
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataTableCoreForReport(ReportDefinition, IncludeNoneShowByDefaultColumns, GenerateChartSQL)
	End Function

	Public Shared Function CreateDataTable(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal IncludeNoneShowByDefaultColumns As Boolean, ByVal UserViewReport As FENSALIXDataViewDataSet) As FENSALIXReportDataTable
		Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTableFactory).GetInstance().CreateDataTableCoreForReportAndUserView(ReportDefinition, IncludeNoneShowByDefaultColumns, UserViewReport)
	End Function

	''' <summary>
	''' Prefers a business table class for this data source and uses BuildDataTable only when none
	''' is found, none can be created, or its DataSourceID differs. Either way the result has
	''' AllowSQLParameters set to False.
	''' </summary>
	Public Overridable Function CreateDataTableCoreForDataSource(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UseADOExpressionColumns As Boolean) As FENSALIXDataTable
		FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
		Dim ResultTable As FENSALIXDataTable = Nothing

		Try
			' The lookup key is the definition's data table name, limited to FENSALIXDataTable
			' subtypes among business assemblies; the factory itself is passed to CreateObject.
			Dim objType As Type = FENSALIXObjectFactory.FindType(DataSourceDefinition.GetDataTableName(), GetType(FENSALIXDataTable), AssemblyType.Business)
			If objType IsNot Nothing Then
				ResultTable = TryCast(FENSALIXObjectFactory.CreateObject(objType, Me), FENSALIXDataTable)
			End If
			If ResultTable IsNot Nothing Then
				' A class found by name but bound to another DataSourceID is dropped here, and the
				' generic table is built instead.
				If ResultTable.DataSourceID.Equals(DataSourceDefinition.DataSourceRow.DataSourceID) Then
					ResultTable.SetDataSourceDefinition(DataSourceDefinition)
					' Normally can show calculated columns
					AddColumnsToTable(ResultTable, UseADOExpressionColumns)
					' A business class can declare its own columns with expressions, and
					' AddColumnsToTable skips names already present, so those expressions would
					' survive unless cleared here.
					If Not UseADOExpressionColumns Then
						For Each col As DataColumn In ResultTable.Columns
							If Not FENSALIXBlankLibrary.IsBlank(col.Expression) Then
								col.Expression = Nothing
							End If
						Next
					End If

					ResultTable.UserProps = DataSourceDefinition.UserProps

				Else
					ResultTable = Nothing
				End If
			End If
		Catch ex As Exception
			' Only failures in the lookup branch are wrapped; exceptions from BuildDataTable below
			' come out unwrapped.
			Throw New FENSALIXTechnicalException("Failed to create data table for DataSource: " & DataSourceDefinition.GetDBObjectName(), ex)
		End Try

		If ResultTable Is Nothing Then
			ResultTable = BuildDataTable(DataSourceDefinition, UseADOExpressionColumns)
		End If

		If (ResultTable IsNot Nothing) Then
			ResultTable.AllowSQLParameters = False
		End If

		Return ResultTable
	End Function

	''' <summary>
	''' Builds the report table from the report's own columns in display order. Boolean values
	''' become text, expression columns get their referenced columns, and link and percentage
	''' columns get helper columns.
	''' </summary>
	Public Overridable Function CreateDataTableCoreForReport(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal IncludeNoneShowByDefaultColumns As Boolean, ByVal GenerateChartSQL As Boolean) As FENSALIXReportDataTable
		FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

		' Do a check to see if any of the columns that are set to Show on Chart are using a custom aggregate value.
		If ReportDefinition.HasAtLeastOneChartColumnUsingCustomAggregation() Then
			' Turning chart mode off here means ChartCaption and ChartAggregationTypeID are
			' ignored for every column below.
			GenerateChartSQL = False
		End If

		Dim DataSourceDefinition As FENSALIXDataSourceDataSet = ReportDefinition.GetDataSourceDefinition()

		Dim ReportDataTable As FENSALIXReportDataTable = New FENSALIXReportDataTable(ReportDefinition)
		ReportDataTable.GenerateChartSQL = GenerateChartSQL
		Dim AutomaticallyPopulateGroupBy As Boolean = False


		' Only aggregated reports get aggregate-based type changes.
		If ReportDefinition.ReportRow.ReportTypeID = ReportType.Aggregated Then
			AutomaticallyPopulateGroupBy = True
		End If


		' A column is kept when the flag asks for all columns, when it is not hidden (a null
		' IsHidden counts as visible), or when it must appear in the SQL anyway.
		For Each ReportColumn As FENSALIX_Report_ColumnRow In ReportDefinition.Columns.SelectOrdered().Where(Function(col) IncludeNoneShowByDefaultColumns OrElse Not col.IsHidden.GetValueOrDefault() OrElse col.ShouldIncludeInSQLByDefault)
			' Don't include blank columns, they will break the SQL
			Dim ColumnName As String
			' ChartCaption replaces Caption only in chart mode and only when it is non-empty; Len
			' of Nothing is 0.
			If (GenerateChartSQL AndAlso Len(ReportColumn.ChartCaption) > 0) Then
				ColumnName = ReportColumn.ChartCaption
			Else
				ColumnName = ReportColumn.Caption
			End If
			' When two report columns resolve to the same name, the first in order wins and the
			' later one is skipped with all its helper columns.
			If Len(ColumnName) > 0 AndAlso Not ReportDataTable.Columns.Contains(ColumnName) Then

				Dim DataType As Type = GetColumnDataType(ReportColumn, GenerateChartSQL, AutomaticallyPopulateGroupBy)

				' Create a column on the report table
				Dim DataSourceColumnID As Nullable(Of Guid) = Nothing
				' Only database and read-only columns are linked to a data source column, found by
				' treating ColumnExpressionText as the data source column name.
				Select Case ReportColumn.ColumnExpressionType
					Case ColumnType.DBColumn, ColumnType.DBColumn, ColumnType.ReadOnlyColumn
						Dim ColumnDef As FENSALIX_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(ReportColumn.ColumnExpressionText)
						If (ColumnDef IsNot Nothing) Then
							DataSourceColumnID = ColumnDef.DataSourceColumnID.GetValueOrDefault()
						End If
				End Select

				Dim RTColumn As FENSALIXDataColumn
				' A Boolean type is stored as String. GetColumnDataType keeps Boolean only for a
				' blank or "True/False" format, so such values are held as text, while a "1/0"
				' format arrives here as Integer and stays numeric.
				If (DataType Is GetType(Boolean)) Then
					RTColumn = AddColumnToReportTable(ReportDataTable, ReportColumn, ColumnName, DataSourceColumnID, GetType(String))
				Else
					RTColumn = AddColumnToReportTable(ReportDataTable, ReportColumn, ColumnName, DataSourceColumnID, DataType)
				End If

				' For all calculated columns, add the expression to the data table column
				' Get all column names that are being used on the report and are "CalculatedExpression" typed
				Select Case ReportColumn.ColumnExpressionType
					Case ColumnType.ExpressionColumn
						' Referenced columns are added before the expression is set at the end of
						' this case, because ADO.NET checks an expression's column references when
						' it is assigned to a column already in a table.
						Dim listOfDefiniteColmnNames = FENSALIXFieldLibrary.GetDefiniteColumnNamesFromExpression(ReportColumn.ColumnExpressionText, DataSourceDefinition)
						For Each item In listOfDefiniteColmnNames
							Dim colDefinite As ICCCAvailableColumn = DataSourceDefinition.FindByColumnName(item)
							If (colDefinite IsNot Nothing) Then
								' Add columns that are being used in the expressions if they aren't already added.
								If ReportDataTable.FindColumn(item, True) Is Nothing Then
									' Dependency columns carry no ReportColumnInfo, and their type
									' comes straight from the data source column's CodeDataType.
									AddColumnToReportTable(ReportDataTable, Nothing, item, Nothing, FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(colDefinite.CodeDataType))
								End If
							End If
						Next

						RTColumn.Expression = ReportColumn.ColumnExpressionText
				End Select

				' A link column gets an extra String column; percentage helpers are added only
				' when the column is not shown as a link.
				If (ReportColumn.ValueShowAs = ReportColumnShowAs.Link) Then
					' Can't swap the bits for the link, so add a string column
					Dim strLinkColumnName As String = ReportColumn.GetColumnNameForLink()
					If Not ReportDataTable.Columns.Contains(strLinkColumnName) Then
						AddColumnToReportTable(ReportDataTable, Nothing, strLinkColumnName, Nothing, GetType(String))
					End If
				Else
					Select Case ReportColumn.ColumnExpressionType
						' For a column named "Margin" this adds "Margin__Numerator" and
						' "Margin__Denominator", both Decimal.
						Case ColumnType.Percentage
							' Add Numerator and Denomiator Columns to handle the Percentage calculations
							AddColumnToReportTable(ReportDataTable, Nothing, ColumnName & "__Numerator", Nothing, GetType(Decimal))
							AddColumnToReportTable(ReportDataTable, Nothing, ColumnName & "__Denominator", Nothing, GetType(Decimal))
					End Select
				End If

			End If
		Next

		Return ReportDataTable
	End Function

	''' <summary>
	''' Maps a column's CodeDataType string to a Type; a CodeDataType of "System.Timespan" maps to
	''' DateTime. The result is Nothing when the string cannot be converted.
	''' </summary>
	Public Shared Function GetColumnDataType(ByVal col As ICCCAvailableColumn) As Type
		Dim CodeDataType As String = col.CodeDataType
		If (CodeDataType = "System.Timespan") Then
			' Convert Timespans to datetimes so we aren't showing time values without a date.
			CodeDataType = "System.DateTime"
		End If
		Return FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(CodeDataType)
	End Function

	''' <summary>
	''' Rules are tried in order: snapshot default gives Date; an unknown type or set expression
	''' text gives String; Boolean follows TextFieldFormat. Aggregate widening comes last. Example:
	''' Boolean with format "1/0" becomes Integer, and Sum then widens it to Long.
	''' </summary>
	Public Shared Function GetColumnDataType(ByVal col As FENSALIX_Report_ColumnRow, ByVal IsReportChartFormat As Boolean, ByVal UpdateDataTypeBasedOnAggregate As Boolean) As Type

		Dim DataType As Type = GetColumnDataType(CType(col, ICCCAvailableColumn))
		'Assume the final value is either a DateValue or a string (ie don't massage as a Number)
		If (col.UseSnapshotIDDefaultExpressionText) Then
			DataType = FENSALIXTypeLibrary.DateType
			'Since we cannot guarantee this will be replaced (user may set the expression to a blank), we can't use the native data type
		ElseIf (DataType Is Nothing) OrElse (col.IsReportColumnExpressionTextSet) Then
			DataType = FENSALIXTypeLibrary.StringType
			' For boolean data types, default to yes/no.  If the type is numeric and the format is 1/0, use an integer data type
		ElseIf (DataType Is FENSALIXTypeLibrary.BooleanType) Then
			If (col.TextFieldFormat = "1/0") Then
				DataType = FENSALIXTypeLibrary.IntegerType
			ElseIf FENSALIXBlankLibrary.IsBlank(col.TextFieldFormat) OrElse col.TextFieldFormat = "True/False" Then
				DataType = FENSALIXTypeLibrary.BooleanType
			Else
				DataType = FENSALIXTypeLibrary.StringType
			End If
		End If
		If (UpdateDataTypeBasedOnAggregate) Then
			' The column aggregate is applied first and the chart aggregate on top of its result,
			' so Count then Sum gives Long, and Sum over Single gives Double.
			DataType = UpdateDataTypeBasedOnAggregateFunction(DataType, col.ColumnAggregationTypeID)
			If (IsReportChartFormat) Then
				DataType = UpdateDataTypeBasedOnAggregateFunction(DataType, col.ChartAggregationTypeID)
			End If
		End If
		Return DataType
	End Function

	''' <summary>
	''' Builds the report table from the user view's visible columns, matched to report columns by
	''' caption. Aggregate widening is off, Boolean is not turned into text, and no expression, link
	''' or percentage helper columns are added.
	''' </summary>
	Public Overridable Function CreateDataTableCoreForReportAndUserView(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal IncludeNoneShowByDefaultColumns As Boolean, ByVal UserViewReport As FENSALIXDataViewDataSet) As FENSALIXReportDataTable
		FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
		FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")

		Dim DataSourceDefinition As FENSALIXDataSourceDataSet = ReportDefinition.GetDataSourceDefinition()

		Dim ReportDataTable As FENSALIXReportDataTable = New FENSALIXReportDataTable(ReportDefinition)
		Dim AutomaticallyPopulateGroupBy As Boolean = False

		If (UserViewReport.Columns.Count = 0) Then
			' Fills in default columns on the caller's user view dataset itself when it has none.
			UserViewReport.Columns.AddDefaultColumns()
		End If

		For Each uvCol As FENSALIX_DataView_ColumnRow In UserViewReport.Columns.SelectVisibleColumns()
			Dim colReport As FENSALIX_Report_ColumnRow = Nothing
			colReport = ReportDefinition.Columns.FindByCaption(uvCol.Caption)
			If colReport IsNot Nothing Then
				If Not ReportDataTable.Columns.Contains(uvCol.Caption) Then
					Dim DataType As Type = GetColumnDataType(colReport, False, AutomaticallyPopulateGroupBy)

					' Create a column on the report table
					Dim rptColumn As New FENSALIXDataColumn(uvCol.Caption)
					rptColumn.ColumnMapping = MappingType.Element
					' Value throws InvalidOperationException when the report column has no
					' ColumnExpressionType.
					Select Case colReport.ColumnExpressionType.Value
						Case ColumnType.DBColumn, ColumnType.DBColumn, ColumnType.ReadOnlyColumn
							Dim ColumnDef As FENSALIX_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(colReport.ColumnExpressionText)
							If (ColumnDef IsNot Nothing) Then
								rptColumn.DataSourceColumnID = ColumnDef.DataSourceColumnID.GetValueOrDefault()
							End If
					End Select

					If (DataType IsNot Nothing) Then
						rptColumn.DataType = DataType
					End If
					rptColumn.ReportColumnInfo = colReport
					ReportDataTable.Columns.Add(rptColumn)
				End If
			End If
		Next

		Return ReportDataTable
	End Function


	''' <summary>
	''' Generic fallback: a plain table for the definition, with columns from AddColumnsToTable.
	''' </summary>
	Protected Overridable Function BuildDataTable(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UseADOExpressionColumns As Boolean) As FENSALIXDataTable
		Dim ResultTable As FENSALIXDataTable = New FENSALIXDataTable(DataSourceDefinition)

		AddColumnsToTable(ResultTable, UseADOExpressionColumns)

		Return ResultTable
	End Function

	''' <summary>
	''' Adds one column for each data source column not already present, in SelectOrdered order,
	''' then sets the primary key if the table has none.
	''' </summary>
	Protected Overridable Sub AddColumnsToTable(ByVal Table As FENSALIXDataTable, ByVal UseADOExpressionColumns As Boolean)
		FENSALIXCheck.CheckNotNothing(Table, "Table")

		' The same sequence is enumerated twice, once for columns and once for key columns.
		Dim allColumns As System.Collections.Generic.IEnumerable(Of FENSALIX_DataSource_ColumnRow) = Table.DataSourceDefinition.Columns.SelectOrdered()
		For Each dsCol As FENSALIX_DataSource_ColumnRow In allColumns
			' ADO.Net DataTable does not allow to columns with same name
			' Ignore columns that are already present in the data table
			If (Not Table.Columns.Contains(dsCol.DataSourceColumnName)) Then
				Dim dtColumn As FENSALIXDataColumn = CreateDataColumnCore(dsCol, UseADOExpressionColumns, Nothing)
				Table.Columns.Add(dtColumn)
			End If
		Next

		' A key already set, for example by a business table class, is left alone; with no key
		' columns the key becomes an empty array.
		If (Table.PrimaryKey Is Nothing OrElse Table.PrimaryKey.Length = 0) Then
			Dim PrimaryKey As List(Of DataColumn) = New List(Of DataColumn)()
			For Each dsCol As FENSALIX_DataSource_ColumnRow In allColumns
				If (dsCol.IsPrimaryKey.GetValueOrDefault()) Then
					' Key columns are found by name in the table, so a column predefined under the
					' same name is used as it stands.
					PrimaryKey.Add(Table.Columns(dsCol.DataSourceColumnName))
				End If
			Next
			Table.PrimaryKey = PrimaryKey.ToArray()
		End If
	End Sub

	''' <summary>
	''' Builds one typed column from a data source column: its type from CodeDataType with TimeSpan
	''' turned into Date, then its expression, auto-increment, length, null and compression
	''' settings.
	''' </summary>
	Protected Overridable Function CreateDataColumnCore(ByVal dsCol As FENSALIX_DataSource_ColumnRow, ByVal UseADOExpressionColumns As Boolean, ByVal strColumnNameOverride As String) As FENSALIXDataColumn
		Dim CodeDataType As String = dsCol.CodeDataType
		Dim DataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(CodeDataType)
		' An unknown CodeDataType fails here, naming both the type string and the column.
		FENSALIXCheck.CheckCondition(DataType IsNot Nothing, "Failed to find system type '{0}' for column '{1}'", CodeDataType, dsCol.DataSourceColumnName)
		If (DataType Is FENSALIXTypeLibrary.TimespanType) Then
			DataType = FENSALIXTypeLibrary.DateType
		End If

		' The override replaces the name only when non-empty; the ID defaults when the definition
		' has none.
		Dim dtColumn As New FENSALIXDataColumn(IIf(Len(strColumnNameOverride) > 0, strColumnNameOverride, dsCol.DataSourceColumnName), DataType, Nothing, MappingType.Element, dsCol.DataSourceColumnID.GetValueOrDefault())
		' An expression is attached only when expressions are requested, the column is
		' calculated, and its text is not blank. The columns the metadata adds on loading are SQL
		' (CONCAT of the key values), which the database works out and ADO.NET can't.
		If (UseADOExpressionColumns) AndAlso dsCol.ColumnType = ColumnType.ExpressionColumn AndAlso dsCol.GenerateCode <> GenerateCode.DynamicallyAddedColumn Then
			If (Not FENSALIXBlankLibrary.IsBlank(dsCol.ColumnExpressionText)) Then
				dtColumn.Expression = dsCol.ColumnExpressionText
			End If
		End If
		' A null IsAutonumber is not equal to True, so the column is not auto-incremented.
		If (dsCol.IsAutonumber = True) Then
			dtColumn.AutoIncrement = True
		End If
		' MaxLength is applied only to String columns, the only type ADO.NET limits by length.
		If (dtColumn.DataType Is GetType(String)) Then
			If (dsCol.MaxTextLength.HasValue) Then
				dtColumn.MaxLength = CInt(dsCol.MaxTextLength.Value)
			End If
		End If
		' Key columns reject DBNull even before they are made part of the table's PrimaryKey.
		If (dsCol.IsPrimaryKey = True) Then
			dtColumn.AllowDBNull = False
		End If
		If (dsCol.IsCompressed.GetValueOrDefault()) Then
			dtColumn.IsCompressed = True
		End If
		Return dtColumn
	End Function

	''' <summary>
	''' Adds a named report column. ReportColumn is Nothing for helper columns, and a Nothing type
	''' leaves the ADO.NET default of String. Columns.Add throws on a duplicate name, which is why
	''' callers check first.
	''' </summary>
	Public Function AddColumnToReportTable(ByVal ReportTable As FENSALIXReportDataTable, ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal ColumnName As String, ByVal DataSourceColumnID As Nullable(Of Guid), ByVal ColumnDataType As Type) As FENSALIXDataColumn
		Dim RTColumn As New FENSALIXDataColumn(ColumnName)
		RTColumn.ColumnMapping = MappingType.Element

		If (DataSourceColumnID.HasValue) Then
			RTColumn.DataSourceColumnID = DataSourceColumnID.Value
		End If
		If (ColumnDataType IsNot Nothing) Then
			RTColumn.DataType = ColumnDataType
		End If
		RTColumn.ReportColumnInfo = ReportColumn

		ReportTable.Columns.Add(RTColumn)

		Return RTColumn
	End Function


	' end Creation
#End Region

#Region "Rows"
	'end ROWS
#End Region

#Region "Other related functions"



	''' <summary>
	''' Count and CountDistinct always give Long. Sum widens Byte, Short and Integer to Long and
	''' Single to Double. Other types and other functions, or no aggregate, return the base type
	''' unchanged, so a Decimal Sum stays Decimal.
	''' </summary>
	Public Shared Function UpdateDataTypeBasedOnAggregateFunction(ByVal BaseDataType As Type, ByVal AggregationTypeID As Nullable(Of AggregateFunction)) As Type
		Dim NewValueDataType As Type = BaseDataType
		If (AggregationTypeID.HasValue) Then
			Select Case AggregationTypeID.Value
				Case AggregateFunction.Count, AggregateFunction.CountDistinct
					NewValueDataType = GetType(Long)
				Case AggregateFunction.Sum
					If (NewValueDataType Is GetType(Byte)) OrElse (NewValueDataType Is GetType(Short)) OrElse (NewValueDataType Is GetType(Integer)) Then
						NewValueDataType = GetType(Long)
					ElseIf (NewValueDataType Is GetType(Single)) Then
						NewValueDataType = GetType(Double)
					End If

			End Select
		End If
		Return NewValueDataType
	End Function


#End Region

End Class
