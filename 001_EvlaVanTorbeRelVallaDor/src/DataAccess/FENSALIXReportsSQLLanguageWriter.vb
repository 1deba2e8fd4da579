Imports System.Text

Namespace DataAccess

    ''' <summary>
    ''' Writes the SQL that loads a report's rows. The report's data source is selected through the
    ''' data source view (its filters and criteria) by the base SQL writer; around it each report
    ''' column becomes an expression named by its caption (aggregated for chart SQL, grouped by the
    ''' chart's group columns), and the report view's filters and sort order apply to those captions.
    ''' </summary>
    Public Class FENSALIXReportsSQLLanguageWriter

        ''' <summary>The row limit for reports whose table sets none (0: no limit).</summary>
        Public Shared Property SharedRowLoadLimit As Integer = 0

        Public Property UserProps As FENSALIXUserProps

        Private m_SQLLanguageWriter As CCCSQLLanguageWriter

        Public Sub Initialise(ByVal SQLLanguageWriter As CCCSQLLanguageWriter)
            FENSALIXCheck.CheckNotNothing(SQLLanguageWriter, "SQLLanguageWriter")
            m_SQLLanguageWriter = SQLLanguageWriter
        End Sub

        Public ReadOnly Property SQLLanguageWriter As CCCSQLLanguageWriter
            Get
                Return m_SQLLanguageWriter
            End Get
        End Property

        Private ReadOnly Property Formatter As CCCSQLLanguageFormatter
            Get
                Return m_SQLLanguageWriter.SQLLanguageFormatter
            End Get
        End Property

#Region " Report columns "

        ''' <summary>
        ''' The report's columns in report order. With a report view, only the columns the view
        ''' selects; hidden report columns only when IncludeHiddenColumns is set.
        ''' </summary>
        Public Shared Function GetAllColumnsForToIncludeInReport(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal IncludeHiddenColumns As Boolean) As List(Of FENSALIX_Report_ColumnRow)
            FENSALIXCheck.CheckNotNothing(Report, "Report")
            Dim Result As New List(Of FENSALIX_Report_ColumnRow)
            For Each Column As FENSALIX_Report_ColumnRow In Report.Columns.SelectOrdered()
                If Column.IsHidden.GetValueOrDefault() AndAlso Not IncludeHiddenColumns Then Continue For
                If UserViewForReport IsNot Nothing AndAlso Not Column.IsHidden.GetValueOrDefault() AndAlso
                   UserViewForReport.Columns.FindByDataViewColumnName(Column.Caption) Is Nothing Then Continue For
                Result.Add(Column)
            Next
            Return Result
        End Function

        ''' <summary>True for a chart column the chart groups by (no aggregation).</summary>
        Protected Overridable Function IsGroupColumn(ByVal Column As FENSALIX_Report_ColumnRow) As Boolean
            Return Column.ChartAggregationTypeID.GetValueOrDefault(AggregateFunction.None) = AggregateFunction.None
        End Function

        ''' <summary>The SQL of a report column's value over the data source select aliased MainDbObjectAlias.</summary>
        Protected Overridable Function GetReportColumnExpression(ByVal Column As FENSALIX_Report_ColumnRow, ByVal MainDbObjectAlias As String, ByVal ForChart As Boolean) As String
            If ForChart AndAlso Column.IsReportColumnExpressionTextChartSet Then Return Column.GetReportColumnExpressionTextChart
            If Column.IsReportColumnExpressionTextSet Then Return Column.GetReportColumnExpressionText
            If Column.ColumnExpressionType = ColumnType.ExpressionColumn OrElse Column.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn Then Return m_SQLLanguageWriter.FormatColumnExpression(Column.ColumnExpressionText, Column.ColumnExpressionType.Value, FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Column.CodeDataType), FilterOperator.OperatorNone)
            Return Formatter.FormatDBObjectName(MainDbObjectAlias) & "." & Formatter.FormatDBObjectName(Column.ColumnExpressionText)
        End Function

        ''' <summary>
        ''' The select items of one report column for a chart or dashboard: its value (aggregated
        ''' when ShouldApplyAggregation and the column is not a group column) named by its caption.
        ''' For a grand total (IsForGrandTotal) a group column gives no item.
        ''' </summary>
        Public Overridable Function GetChartOnlyColumnForReportBase(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal MainDbObjectAlias As String, ByVal ReportColumn As FENSALIX_Report_ColumnRow, ByVal ShouldApplyAggregation As Boolean, ByVal IsForGrandTotal As Boolean) As FENSALIXChartOnlyColumnList
            Dim Result As New FENSALIXChartOnlyColumnList
            Dim Expression As String = GetReportColumnExpression(ReportColumn, MainDbObjectAlias, True)
            If ShouldApplyAggregation AndAlso Not IsGroupColumn(ReportColumn) Then
                Dim DataType As Type = Nothing
                If Len(ReportColumn.CodeDataType) > 0 Then DataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ReportColumn.CodeDataType)
                Expression = CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(Formatter, ReportColumn.ChartAggregationTypeID, Expression, Not ReportColumn.IsReportColumnExpressionTextSet, DataType, ReportColumn)
            ElseIf IsForGrandTotal AndAlso IsGroupColumn(ReportColumn) Then
                Return Result
            End If
            Result.AddItem(Expression, Formatter.FormatDBObjectName(ReportColumn.Caption))
            Return Result
        End Function

#End Region

#Region " Select "

        ''' <summary>The data source select, with every data source column the report reads.</summary>
        Protected Overridable Function BuildDataSourceSQL(ByVal Report As FENSALIXReportDataSet, ByVal Columns As List(Of FENSALIX_Report_ColumnRow), ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet) As String
            Dim View As FENSALIXDataViewDataSet
            If UserViewForReportDataSource IsNot Nothing Then
                View = UserViewForReportDataSource.Copy()
            Else
                View = FENSALIXDataViewDataSet.CreateDataView(DataSourceDefinition, UserProps)
            End If
            View.IgnoreSortOrder = True
            For Each Column As FENSALIX_Report_ColumnRow In Columns
                If Not Column.IsReportColumnExpressionTextSet AndAlso Len(Column.ColumnExpressionText) > 0 AndAlso
                   DataSourceDefinition.FindByColumnName(Column.ColumnExpressionText) IsNot Nothing Then
                    View.Columns.EnsureColumnIsSelected(True, True, Column.ColumnExpressionText)
                End If
            Next
            Return m_SQLLanguageWriter.BuildSelectQuerySQL_MainSQL(Nothing, DataSourceDefinition, View, UseOfflineData, Report.GetDBInfoDataWillComeFrom(), Report.GetDBInfoQueryWillBeExecutedUsing())
        End Function

        ''' <summary>
        ''' SELECT of the report columns (by caption) from the data source select, grouped for
        ''' chart SQL; then the report view's filters (and, when IncludeOrderBy, its sort order).
        ''' Returns the main SQL and the ORDER BY apart.
        ''' </summary>
        Protected Overridable Function BuildReportMainSQL(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal GenerateChartSQL As Boolean, ByVal IncludeOrderBy As Boolean, ByRef OrderBySQL As String) As String
            FENSALIXCheck.CheckNotNothing(Report, "Report")
            FENSALIXCheck.CheckCondition(m_SQLLanguageWriter IsNot Nothing, "Initialise has not been run")
            Dim DataSourceDefinition As FENSALIXDataSourceDataSet = Report.FindDataSourceDefinition()
            FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
            Dim strAlias As String = m_SQLLanguageWriter.GetDBObjectAlias(DataSourceDefinition)
            Dim Columns As List(Of FENSALIX_Report_ColumnRow) = GetAllColumnsForToIncludeInReport(Report, UserViewForReport, True)

            Dim SelectList As New List(Of String)
            Dim GroupByList As New List(Of String)
            Dim AnyAggregate As Boolean = False
            For Each Column As FENSALIX_Report_ColumnRow In Columns
                For Each Item In GetChartOnlyColumnForReportBase(Report, UserViewForReport, strAlias, Column, GenerateChartSQL, False)
                    SelectList.Add(Item.SQLExpression & " AS " & Item.SQLCaption)
                    If GenerateChartSQL Then
                        If IsGroupColumn(Column) Then
                            GroupByList.Add(Item.SQLExpression)
                        Else
                            AnyAggregate = True
                        End If
                    End If
                Next
            Next
            FENSALIXCheck.CheckCondition(SelectList.Count > 0, "The report has no columns to select")

            Dim Inner As New StringBuilder
            Inner.Append("SELECT ").AppendLine(String.Join(", ", SelectList))
            Inner.Append("FROM (").AppendLine(BuildDataSourceSQL(Report, Columns, UserViewForReportDataSource, UseOfflineData, DataSourceDefinition))
            Inner.Append(") AS ").AppendLine(Formatter.FormatDBObjectName(strAlias))
            If AnyAggregate AndAlso GroupByList.Count > 0 Then Inner.Append("GROUP BY ").AppendLine(String.Join(", ", GroupByList))

            OrderBySQL = ""
            Dim WhereSQL As String = ""
            If UserViewForReport IsNot Nothing Then
                Dim View As FENSALIXDataViewDataSet = UserViewForReport.Copy()
                View.UpdateDataViewForReport(Report)
                WhereSQL = m_SQLLanguageWriter.BuildWhereClause(View, True)
                If IncludeOrderBy AndAlso Not View.IgnoreSortOrder Then OrderBySQL = m_SQLLanguageWriter.BuildOrderByClause(View, True)
            End If

            Dim Main As New StringBuilder
            Main.AppendLine("SELECT * FROM (")
            Main.Append(Inner.ToString())
            Main.Append(") AS ").AppendLine(Formatter.FormatDBObjectName(strAlias))
            If Len(WhereSQL) > 0 Then Main.AppendLine(WhereSQL)
            Return Main.ToString()
        End Function

        Private Function GetRowLoadLimit(ByVal RowLoadLimit As Integer) As Integer
            If RowLoadLimit = 0 Then Return SharedRowLoadLimit
            Return RowLoadLimit
        End Function

        ''' <summary>The SQL that loads the report's rows (a page of them when StartRowIndex and MaximumNumberOfRows are given).</summary>
        Public Overridable Function BuildSelectQuerySQL(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal RowLoadLimit As Integer, ByVal GenerateChartSQL As Boolean, ByVal IsLinkedDataSource As Boolean, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal IncludeOrderBy As Boolean) As String
            Dim OrderBySQL As String = ""
            ' A linked data source is read as a derived table, where an ORDER BY is not allowed.
            Dim MainSQL As String = BuildReportMainSQL(Report, UserViewForReport, UserViewForReportDataSource, UseOfflineData, GenerateChartSQL, IncludeOrderBy AndAlso Not IsLinkedDataSource, OrderBySQL)
            Return m_SQLLanguageWriter.BuildSelectQuerySQL_FromTemplates(MainSQL, OrderBySQL, Report.FindDataSourceDefinition(), UseOfflineData, GetRowLoadLimit(RowLoadLimit), StartRowIndex, MaximumNumberOfRows)
        End Function

        ''' <summary>
        ''' The report's rows with one aggregated row per value of each grouping level before its
        ''' detail rows: the base writer's aggregate select over the report's data source, through
        ''' the data source view with every column the report reads.
        ''' </summary>
        Public Overridable Function BuildSelectQuerySQLWithAggregates(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal RowLoadLimit As Integer, ByVal GenerateChartSQL As Boolean, ByVal IsLinkedDataSource As Boolean, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal AggregateLevelCollapsedByDefault As Boolean, ByVal ParentAggregateToggleValues As List(Of String)) As String
            FENSALIXCheck.CheckNotNothing(Report, "Report")
            Dim DataSourceDefinition As FENSALIXDataSourceDataSet = Report.FindDataSourceDefinition()
            FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
            Dim Table As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(Report, False, GenerateChartSQL)
            Dim View As FENSALIXDataViewDataSet
            If UserViewForReportDataSource IsNot Nothing Then
                View = UserViewForReportDataSource.Copy()
            Else
                View = FENSALIXDataViewDataSet.CreateDataView(DataSourceDefinition, UserProps)
            End If
            For Each Column As FENSALIX_Report_ColumnRow In GetAllColumnsForToIncludeInReport(Report, UserViewForReport, True)
                If Not Column.IsReportColumnExpressionTextSet AndAlso Len(Column.ColumnExpressionText) > 0 AndAlso
                   DataSourceDefinition.FindByColumnName(Column.ColumnExpressionText) IsNot Nothing Then
                    View.Columns.EnsureColumnIsSelected(True, True, Column.ColumnExpressionText)
                End If
            Next
            Return m_SQLLanguageWriter.BuildSelectQuerySQLWithAggregates(Table, DataSourceDefinition, View, UseOfflineData, Report.GetDBInfoDataWillComeFrom(), Report.GetDBInfoQueryWillBeExecutedUsing(), StartRowIndex, MaximumNumberOfRows, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues)
        End Function

        ''' <summary>The record count (and column totals) of the report's rows.</summary>
        Public Overridable Function BuildGrandTotalsQuerySQL(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal Table As FENSALIXDataTable, ByVal AggregateLevelCollapsedByDefault As Boolean?, ByVal ParentAggregateToggleValues As List(Of String)) As String
            Dim OrderBySQL As String = ""
            Dim GenerateChartSQL As Boolean = False
            Dim ReportTable = TryCast(Table, FENSALIXReportDataTable)
            If ReportTable IsNot Nothing Then GenerateChartSQL = ReportTable.GenerateChartSQL
            Dim MainSQL As String = BuildReportMainSQL(Report, UserViewForReport, UserViewForReportDataSource, Table.UseOfflineData, GenerateChartSQL, False, OrderBySQL)

            Dim TotalsList As New List(Of String) From {"COUNT(*) AS " & Formatter.FormatDBObjectName("_RecordCount")}
            For Each Column As FENSALIX_Report_ColumnRow In GetAllColumnsForToIncludeInReport(Report, UserViewForReport, False)
                Dim AggFunc As AggregateFunction? = Column.ColumnTotalAggregationTypeID
                If AggFunc.HasValue AndAlso AggFunc.Value <> AggregateFunction.None Then
                    Dim DataType As Type = Nothing
                    If Len(Column.CodeDataType) > 0 Then DataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Column.CodeDataType)
                    TotalsList.Add(CCCSQLLanguageWriter.FormatColumnValueForAggregateFunction(Formatter, AggFunc, Formatter.FormatDBObjectName(Column.Caption), True, DataType, Column) &
                                   " AS " & Formatter.FormatDBObjectName(Column.Caption))
                End If
            Next
            Return "SELECT " & String.Join(", ", TotalsList) & vbCrLf & "FROM (" & vbCrLf & MainSQL & ") AS " & Formatter.FormatDBObjectName("GrandTotals")
        End Function

#End Region

#Region " Filters "

        ''' <summary>
        ''' Moves the report view's filters on the chart's group columns into the data source view
        ''' as filters on the data source columns those report columns read, so that a report
        ''' loaded with the data source view (e.g. a linked sub-report) is filtered the same way.
        ''' With RemoveFromReportView the moved filters leave the report view; with
        ''' OnlyGroupByColumns unset, filters on every plain data source column are moved.
        ''' </summary>
        Public Overridable Sub MoveFiltersOnGroupByColumns(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal RemoveFromReportView As Boolean, ByVal OnlyGroupByColumns As Boolean)
            If Report Is Nothing OrElse UserViewForReport Is Nothing OrElse UserViewForReportDataSource Is Nothing Then Exit Sub
            Dim TargetViewRow As FENSALIX_DataViewRow = UserViewForReportDataSource.GetMainDataViewRow()
            Dim ToRemove As New List(Of DataRow)
            For Each Filter As FENSALIX_DataView_FilterExpressionRow In UserViewForReport.Filters.Rows
                If Filter.RowState = DataRowState.Deleted Then Continue For
                Dim Column As FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(Filter.Expression1)
                If Column Is Nothing OrElse Column.IsReportColumnExpressionTextSet OrElse Len(Column.ColumnExpressionText) = 0 Then Continue For
                If OnlyGroupByColumns AndAlso Not IsGroupColumn(Column) Then Continue For
                Dim Moved As DataRow = UserViewForReportDataSource.Filters.NewRow()
                Moved.ItemArray = Filter.ItemArray
                Moved("DataViewFilterExpressionID") = Guid.NewGuid()
                Moved("DataViewID") = TargetViewRow.DataViewID
                Moved("Expression1") = Column.ColumnExpressionText
                UserViewForReportDataSource.Filters.Rows.Add(Moved)
                ToRemove.Add(Filter)
            Next
            If RemoveFromReportView Then
                For Each Filter As DataRow In ToRemove
                    Filter.Delete()
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
