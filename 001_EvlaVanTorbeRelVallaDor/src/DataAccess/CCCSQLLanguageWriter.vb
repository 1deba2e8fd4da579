Option Explicit On
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text
Imports System.Web

Imports EvlaVan.TorbeRel.VallaDor.VallaDorDataSets
Imports EvlaVan.TorbeRel.VallaDor.VallaDorDataSets.FENSALIX_DataView_ColumnExpressionDataTable
Imports EvlaVan.TorbeRel.VallaDor.DataTableExtensions
Imports EvlaVan.TorbeRel.VallaDor.WebUtilities
Namespace DataAccess
Partial Public Class CCCSQLLanguageWriter

#Region "Properties"
    ''' <summary>
    ''' Used by the FENSALIX language writer to create the appropriate format language for the database we are accessing.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SQLFormatter As CCCSQLLanguageFormatter

    Private _UserProps As FENSALIXUserProps

    ''' <summary>
    ''' We create a copy of System_Values the first time we access it so that we don't have to go to the database every time we need it
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tblSystemValues As FENSALIX_Reference_SystemValueDataTable

    ''' <summary>
    ''' As we use cached values for System Values, we know when we last loaded System Values
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SystemValuesAccessTime As DateTime?

#End Region

    Protected Friend Sub New(ByVal dbInfo As FENSALIXDatabaseConnectInfo)
        SetDBInfo(dbInfo)
    End Sub

    ''' <summary>
    ''' Uses the current connection info. It takes no parameters so that FENSALIXObjectFactory can
    ''' create it.
    ''' </summary>
    Public Sub New() 'Public so that we can use FENSALIXObjectFactory
        Me.New(FENSALIXDatabaseConnectInfo.CurrentDBInfo)
    End Sub

    Public Sub SetDBInfo(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        m_SQLFormatter = CCCSQLLanguageFormatter.CreateLanguageFormatter(DBInfo)
    End Sub

    Public Shared Function CreateSQLWriterForADONET() As CCCSQLLanguageWriter
        Dim objSQLWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
        ' Replaces the formatter chosen by the constructor with the one CreateLanguageFormatter
        ' returns for no connection info.
        objSQLWriter.SetDBInfo(Nothing)
        Return objSQLWriter
    End Function

    Public ReadOnly Property SQLLanguageFormatter As CCCSQLLanguageFormatter
        Get
            Return m_SQLFormatter
        End Get
    End Property

    Public ReadOnly Property IsMySQL As Boolean
        Get
            ' Dialect detection matches substrings of the formatter's type name, so renaming a
            ' formatter class changes these answers and everything that depends on them.
            Return (Me.m_SQLFormatter.GetType.Name.Contains("MySQL"))
        End Get
    End Property
    Public ReadOnly Property IsSQLServer As Boolean
        Get
            Return (Me.m_SQLFormatter.GetType.Name.Contains("SQLServer"))
        End Get
    End Property
    Public ReadOnly Property IsADONET As Boolean
        Get
            Return (Me.m_SQLFormatter.GetType.Name.Contains("ADONET"))
        End Get
    End Property
    Public ReadOnly Property UseMultiTenantID As Boolean
        Get
            ' The tenant filter applies only when the feature is on, user properties with a
            ' TenantID are set, and the formatter is not the ADONET one.
            If FENSALIXFeatures.UseMultiTenantID Then
                If Me.UserProps IsNot Nothing Then
                    If Me.UserProps.TenantID IsNot Nothing Then
                        'We don't filter by MultiTenantID if the datatable is from an ADONET DB but we are running with SQL stored server
                        Return Not Me.IsADONET
                    End If
                End If
            End If
            Return False
        End Get
    End Property
    Public Property UserProps As FENSALIXUserProps
        Get
            Return _UserProps
        End Get
        Set(value As FENSALIXUserProps)
            _UserProps = value
        End Set
    End Property
    Public ReadOnly Property DBSuffix As String
        Get
            ' With no user properties, the suffix is empty.
            If UserProps IsNot Nothing Then
                Return UserProps.DBSuffix
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the SQL required to fill the given datatable, using the definition provided by the datasource dataset.  If a dataview is given, then that is also taken into account.
    ''' </summary>
    ''' <param name="Datatable">The datatable for which the definition applies.</param>
    ''' <param name="DataSourceDefinition">The datasource definition.</param>
    ''' <param name="DataViewDefinition">The dataview definition (may be nothing).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BuildSelectQuerySQL(Datatable As FENSALIXDataTable, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal RowLoadLimit As Integer) As String
        Return BuildSelectQuerySQL(Datatable, DataSourceDefinition, DataViewDefinition, UseOfflineData, Nothing, RowLoadLimit, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Returns the SQL required to fill the given datatable, using the definition provided by the datasource dataset.  If a dataview is given, then that is also taken into account.
    ''' </summary>
    ''' <param name="Datatable">The datatable for which the definition applies.</param>
    ''' <param name="DataSourceDefinition">The datasource definition.</param>
    ''' <param name="DataViewDefinition">The dataview definition (may be nothing).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BuildSelectQuerySQL(Datatable As FENSALIXDataTable, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal RowLoadLimit As Integer, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo) As String
        Return Me.BuildSelectQuerySQL(Datatable, DataSourceDefinition, DataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, RowLoadLimit, DBInfoQueryWillBeExecutedUsing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Returns the SQL required to fill the given datatable, using the definition provided by the datasource dataset.  If a dataview is given, then that is also taken into account.
    ''' </summary>
    ''' <param name="Datatable">The datatable for which the definition applies.</param>
    ''' <param name="DataSourceDefinition">The datasource definition.</param>
    ''' <param name="DataViewDefinition">The dataview definition (may be nothing).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function BuildSelectQuerySQL(ByVal Datatable As FENSALIXDataTable, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal RowLoadLimit As Integer, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As String
        Dim sw As Stopwatch = Stopwatch.StartNew
        FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")

        ' With no data view, the query is built from a view of every column of the data source.
        If DataViewDefinition Is Nothing Then
            DataViewDefinition = FENSALIXDataViewDataSet.CreateDataView(DataSourceDefinition, UserProps)
            DataViewDefinition.Columns.AddAllColumns()
        End If
        'Step Zero: Run checks on our dataview, to ensure DataView, DataViewViews etc. are all consistent.
        DataViewDefinition.RunChecks()

        DataViewDefinition.Columns.AllowCachingSelectedRows = True
        DataViewDefinition.Criteria.AllowCachingSelectedRows = True
        DataViewDefinition.Filters.AllowCachingSelectedRows = True
        DataViewDefinition.SortOrders.AllowCachingSelectedRows = True
        DataViewDefinition.Formats.AllowCachingSelectedRows = True

        ' When no connection info is given, it is found from the data source definition.
        If DBInfoDataWillComeFrom Is Nothing Then
            'Find the correct DBInfo
            DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition, True)
        End If


        'Step One: Work out the mapping between DataSourceColumns and DataViewColumns
        DataViewDefinition.EnsureAllReferencedColumnsAreAdded(Me)
        Dim strDBObjectAlias As String = GetDBObjectAlias(DataSourceDefinition)

        Dim strOrderBySQL = Me.BuildOrderByClause(DataViewDefinition, True, True, Nothing, Nothing)

        'If the data view contains a search value, then we must make a spot to sort by the Score value
        If DataViewDefinition.DoesFilterContainSearch() AndAlso Not DataViewDefinition.IgnoreSortOrder Then
            If Len(strOrderBySQL) > 0 Then
                ' This relies on BuildOrderByClause returning text that starts with exactly "ORDER
                ' BY ". For example, "ORDER BY Name ASC" becomes "Name ASC", and then "ORDER BY
                ' <score column> DESC, Name ASC", so search relevance always sorts ahead of the
                ' user's own order.
                strOrderBySQL = strOrderBySQL.Substring(Len("ORDER BY "))
                strOrderBySQL = "ORDER BY " & FENSALIXDataTable.SearchScoreColumnName & " DESC, " & strOrderBySQL
            Else
                strOrderBySQL = "ORDER BY " & FENSALIXDataTable.SearchScoreColumnName & " DESC"
            End If
        End If

        Dim MainSQL = Me.BuildSelectQuerySQL_MainSQL(Datatable, DataSourceDefinition, DataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        'Step Seven: Insert main sql into appropriate template
        Dim strFinalSQL As String = Me.BuildSelectQuerySQL_FromTemplates(MainSQL, strOrderBySQL, DataSourceDefinition, UseOfflineData, RowLoadLimit, StartRowIndex, MaximumNumberOfRows)

        Return strFinalSQL
    End Function

    ''' <summary>
    ''' Returns the SQL required to fill the given datatable, using the definition provided by the datasource dataset.  If a dataview is given, then that is also taken into account.
    ''' </summary>
    ''' <param name="Datatable">The datatable for which the definition applies.</param>
    ''' <param name="DataSourceDefinition">The datasource definition.</param>
    ''' <param name="DataViewDefinition">The dataview definition (may be nothing).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function BuildSelectQuerySQL_MainSQL(ByVal Datatable As FENSALIXDataTable, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo) As String
        If DBInfoDataWillComeFrom Is Nothing Then

            DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition, True)
        End If


        FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
        DataSourceDefinition.RunChecks()
        If DataViewDefinition IsNot Nothing Then
            ' DataSourceID.Value throws when the data source row has no ID.
            DataViewDefinition.RunChecks(DataSourceDefinition.DataSourceRow.DataSourceID.Value)
        End If

        Dim strDBObjectAlias As String = Me.GetDBObjectAlias(DataSourceDefinition)
        Dim localUseSQLParameters As Boolean = False
        ' SQL parameters are used only when a datatable is given and it allows them. With no
        ' datatable, values are written into the text.
        If Datatable IsNot Nothing Then localUseSQLParameters = Datatable.AllowSQLParameters


        'Step One: Write our dataview columns, and we can then see what aggregations are required
        Dim TargetDataViewDefinition = DataViewDefinition
        Dim strInnerSelectTables = Me.BuildInnerSelectQuerySQL_ExpressionColumns(Datatable, DataSourceDefinition, TargetDataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        Dim strLinkedTypeJoins = Me.BuildLinkedDataSourceSelectSQL(Datatable, DataSourceDefinition, TargetDataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        'Step One: Build where clause SQL
        Dim strWhereClause = Me.BuildWhereClause(TargetDataViewDefinition, True, True, Nothing, False, False, localUseSQLParameters, False)

        'Step Two: Build list of field names.
        Dim columnsToSelect = TargetDataViewDefinition.Columns.SelectNonADONETExpressionColumns(DataSourceDefinition, True)

        Dim strInnerSelectColumns As String = Me.BuildColumnListNamesOnly(columnsToSelect, strDBObjectAlias, True, TargetDataViewDefinition.IdentityColumnName)
        If Me.UseMultiTenantID Then
            ' TenantID is added to the selected columns so that later parts of the query can read
            ' it from this select.
            strInnerSelectColumns &= ", " & m_SQLFormatter.FormatDBObjectName(strDBObjectAlias) & "." & m_SQLFormatter.FormatDBObjectName("TenantID")
        End If


        ' The search score becomes both a selected column and a filter, keeping only rows scoring
        ' above SearchMinimumScore.
        If TargetDataViewDefinition.DoesFilterContainSearch Then
            strInnerSelectTables = Me.BuildSQLForSearchScore(TargetDataViewDefinition, DataSourceDefinition, TargetDataViewDefinition.Filters.SelectOrdered(TargetDataViewDefinition.GetMainDataViewRow), TargetDataViewDefinition.GetAvailableColumnList, strInnerSelectTables)
            strInnerSelectColumns = strInnerSelectColumns & ", " & FENSALIXDataTable.SearchScoreColumnName
            ' BuildWhereClause returns either an empty string or text that already begins with
            ' WHERE, so the score condition either starts the clause or is joined to it with AND.
            If Len(strWhereClause) = 0 Then
                strWhereClause = "WHERE "
            Else
                strWhereClause = strWhereClause & " AND "
            End If
            ' The score filter refers to the score column by name, so it depends on
            ' strInnerSelectTables having been rebuilt by BuildSQLForSearchScore above to produce
            ' that column.
            strWhereClause = strWhereClause & FENSALIXDataTable.SearchScoreColumnName & " > " & FENSALIXDataTable.SearchMinimumScore.ToString
        End If

        Dim mainSQL = New System.Text.StringBuilder
        mainSQL.Append("SELECT ")
        ' With linked joins, the joined select becomes a derived table under the same alias,
        ' "SELECT * FROM (SELECT ... FROM ... joins) AS alias". The WHERE clause written after it
        ' can then reference columns that only the joins provide.
        If Len(strLinkedTypeJoins) > 0 Then
            'If we must run a subquery very early as the WHERE clause requires it...
            mainSQL.Append("* FROM (SELECT ")
        End If
        mainSQL.AppendLine(strInnerSelectColumns)
        mainSQL.AppendLine("FROM ")
        mainSQL.AppendLine(strInnerSelectTables)
        If Len(strLinkedTypeJoins) > 0 Then
            'If we must run a subquery very early as the WHERE clause requires it...
            mainSQL.Append(strLinkedTypeJoins)
        End If
        If Len(strLinkedTypeJoins) > 0 Then
            mainSQL.Append(") AS ").Append(strDBObjectAlias).AppendLine()
        End If
        If Len(strWhereClause) > 0 Then
            mainSQL.AppendLine(strWhereClause)
        End If

        Dim mainSQLStr = mainSQL.ToString

        'Local and SystemValues are meant to be replaced in the application, not on the server.  
        'Unfortunately, ever since they were introduced, we have accidentally replaced them in SelectQuerySQL.  
        'We are now too close to release to fix them to where they should be replaced, so we will continue to replace them here.
        If Not TypeOf Datatable Is FENSALIX_Reference_SystemValueDataTable Then
            If TargetDataViewDefinition.HasLocalValues Then
                mainSQLStr = Me.ReplaceLocalValueTags(mainSQLStr, TargetDataViewDefinition.LocalValues)
            End If

            mainSQLStr = Me.ReplaceSystemValueTags(mainSQLStr, FilterOperator.OperatorEquals, True, Nothing)
        End If



        Return mainSQLStr
    End Function

    ''' <summary>
    ''' Returns the SQL required to fill the given datatable, using the definition provided by the datasource dataset.  If a dataview is given, then that is also taken into account.
    ''' </summary>
    ''' <param name="MainSQL">The main body part of the sql statement.</param>
    ''' <param name="DataSourceDefinition">The datasource definition.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function BuildSelectQuerySQL_FromTemplates(ByVal MainSQL As String, ByVal OrderBySQL As String, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UseOfflineData As Boolean, ByVal RowLoadLimit As Integer, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?) As String
        ' Paging applies only when both StartRowIndex and MaximumNumberOfRows are given. Otherwise
        ' a RowLoadLimit of 0 selects the template without any row limit.
        Dim includeRowsForPaging As Boolean = (StartRowIndex IsNot Nothing AndAlso MaximumNumberOfRows IsNot Nothing)
        Dim SelectSQL As String
        Dim strDBObjectAlias As String = Me.GetDBObjectAlias(DataSourceDefinition)

        If includeRowsForPaging Then
            SelectSQL = m_SQLFormatter.GetSelectTemplateForPaging()
        Else
            If RowLoadLimit <> 0 Then
                SelectSQL = m_SQLFormatter.GetSelectTemplateForRowLimit
            Else
                SelectSQL = m_SQLFormatter.GetSelectTemplate()
            End If
        End If
        ' Templates that cannot take an empty ORDER BY use <OrderByNoBlank>. It gets the
        ' formatter's fallback order unless the caller supplied one, in which case the caller's
        ' order is used for both placeholders.
        Dim orderBySQLNoBlank = m_SQLFormatter.GetSelectTemplateForPaging_OrderByNoBlank()
        If FENSALIXBlankLibrary.IsNotBlank(OrderBySQL) Then
            'COR-2916: I changed this from "OrderBySQL" to String.Empty but this caused an error with DataViewView 1216(In-Take Tab).  I think it best to return what the user used
            orderBySQLNoBlank = OrderBySQL
        End If

        ' Every other placeholder is replaced before <Select> is inserted, so text inside MainSQL
        ' that happens to look like a placeholder, such as <RowLimit>, is never substituted.
        SelectSQL = SelectSQL.Replace("<OrderBy>", OrderBySQL)
        SelectSQL = SelectSQL.Replace("<OrderByNoBlank>", orderBySQLNoBlank)
        SelectSQL = SelectSQL.Replace("<TableName>", strDBObjectAlias)
        SelectSQL = SelectSQL.Replace("<RowLimit>", RowLoadLimit.ToString)
        If StartRowIndex.HasValue Then SelectSQL = SelectSQL.Replace("<StartRowIndex>", StartRowIndex.Value.ToString)
        ' StartRowIndex counts from 1. For example, 11 gives <StartRowIndex> 11 and
        ' <StartRowIndex0> 10.
        If StartRowIndex.HasValue Then SelectSQL = SelectSQL.Replace("<StartRowIndex0>", (StartRowIndex.Value - 1).ToString) 'Same as StartRowIndex but counts from 0
        If MaximumNumberOfRows.HasValue Then SelectSQL = SelectSQL.Replace("<MaximumNumberOfRows>", MaximumNumberOfRows.ToString)
        SelectSQL = SelectSQL.Replace("<Select>", MainSQL)

        SelectSQL = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(SelectSQL, "", vbCrLf)
        SelectSQL = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(SelectSQL, "", vbCrLf)


        ' Output the result queries
        Return SelectSQL
    End Function

    ''' <summary>
    ''' Builds one UNION ALL part per grouping level plus a part for detail rows, each tagged in
    ''' _TypeOfDataRow. For example, grouping by Region then City gives 'AggregatedDataRow1',
    ''' grouped by Region, then 'AggregatedDataRow2', grouped by Region and City, and then 'DataRow'
    ''' for the detail rows.
    ''' </summary>
    Public Overridable Function BuildSelectQuerySQLWithAggregates(ByVal Datatable As FENSALIXDataTable, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, ByVal DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?, ByVal AggregateLevelCollapsedByDefault As Boolean?, ByVal ParentAggregateToggleValues As List(Of String)) As String

        FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
        If DataViewDefinition IsNot Nothing Then
            'Step Zero: Run checks on our dataview, to ensure DataView, DataViewViews etc. are all consistent.
            DataViewDefinition.RunChecks()

            DataViewDefinition.Columns.AllowCachingSelectedRows = True
            DataViewDefinition.Criteria.AllowCachingSelectedRows = True
            DataViewDefinition.Filters.AllowCachingSelectedRows = True
            DataViewDefinition.SortOrders.AllowCachingSelectedRows = True
            DataViewDefinition.Formats.AllowCachingSelectedRows = True
        End If

        If DBInfoDataWillComeFrom Is Nothing Then

            DBInfoDataWillComeFrom = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition, True)
        End If


        'Step One: Work out the mapping between DataSourceColumns and DataViewColumns
        DataViewDefinition.EnsureAllReferencedColumnsAreAdded(Me)

        ' Get the Database object name:
        Dim strDBObjectAlias As String = Me.GetDBObjectAlias(DataSourceDefinition)

        'Always add the data grouping columns
        Dim aryGroupingColumns As FENSALIX_DataView_ColumnRow() = DataViewDefinition.Columns.SelectGroupingColumnsOrdered().ToArray
        Dim iLastCollapsedGroupLevel As Integer
        Dim ColumnsForSelect As New List(Of String)
        Dim strToggleValuesFilters = Me.BuildSelectQuerySQLWithAggregates_GetTogleValuesFilters(Datatable, aryGroupingColumns, AggregateLevelCollapsedByDefault, ParentAggregateToggleValues, iLastCollapsedGroupLevel)

        ' The main select is built once and reused as the derived table of every aggregated part
        ' and of the detail part.
        Dim mainSQL As String = Me.BuildSelectQuerySQL_MainSQL(Datatable, Datatable.DataSourceDefinition, DataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)

        Dim sqlAllParts As New System.Text.StringBuilder

        For Each ColumnExpressionRow In aryGroupingColumns

            ' IndexOf matches by reference, so this is the zero-based level of the grouping
            ' column.
            Dim iColumnExpressionRowIndex = Array.IndexOf(aryGroupingColumns.ToArray, ColumnExpressionRow)
            Dim columnJoins As New List(Of String) 'These are when different levels must link
            'Calculate whether we should filter by aggregation value first
            Dim APartTemplateDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Datatable)
            For Each temporaryColumnRow In DataViewDefinition.Columns.SelectOrdered()
                Select Case temporaryColumnRow.ColumnTotalAggregationTypeID
                    Case AggregateFunction.None
                        If Array.IndexOf(aryGroupingColumns.ToArray, temporaryColumnRow) <= iColumnExpressionRowIndex Then
                            APartTemplateDV.Columns.EnsureColumnIsSelected(True, True, temporaryColumnRow.DataViewColumnName)
                        End If
                    Case Else
                        If temporaryColumnRow.ColumnTotalAggregationTypeID.HasValue Then
                            APartTemplateDV.Columns.EnsureColumnIsSelected(True, True, temporaryColumnRow.DataViewColumnName, temporaryColumnRow.ColumnTotalAggregationTypeID.Value)
                        End If
                End Select
            Next

            ' Levels deeper than the last collapsed level are not written when collapsed by
            ' default. A Nothing value makes the condition Nothing, which If treats as False, so
            ' every level is written.
            If AggregateLevelCollapsedByDefault AndAlso iColumnExpressionRowIndex > iLastCollapsedGroupLevel Then Exit For

            'Write SQL for only grouping columns at this level
            Dim strColumns As String = ""
            'Always add the columns which we are grouping by
            For iIndex = 0 To iColumnExpressionRowIndex Step 1
                If strColumns.Length > 0 Then strColumns &= ", "
                Dim temporaryColumnRow = aryGroupingColumns(iIndex)
                strColumns &= m_SQLFormatter.FormatDBObjectName(temporaryColumnRow.DataViewColumnName)
            Next

            'Check to see if we can reduce the amount of scanning we do at this level by checking if the views have already been created
            Dim aggregatedOfflineDataView As FENSALIXDataViewDataSet = Nothing
            ' Pre-aggregated views are looked up only for tables that use offline data.
            If Datatable.UseOfflineData Then aggregatedOfflineDataView = FENSALIXOfflineDataLibrary.GetInstance().FindOfflineAggregatedTableView(Datatable, APartTemplateDV)

            If aggregatedOfflineDataView IsNot Nothing Then
                If sqlAllParts.Length > 0 Then sqlAllParts.AppendLine().AppendLine("UNION ALL").AppendLine()
                sqlAllParts.AppendLine().Append("SELECT * FROM (")

                ' The tag is numbered from 1, so level index 0 writes 'AggregatedDataRow1'.
                sqlAllParts.AppendLine().Append("SELECT '").Append("AggregatedDataRow").Append(iColumnExpressionRowIndex + 1).Append("' As _TypeOfDataRow ")

                For Each ColumnExpressionRowInner In DataViewDefinition.Columns.SelectOrdered()
                    Dim ADORow = DataSourceDefinition.FindByColumnName(ColumnExpressionRowInner.DataViewColumnName)
                    Dim aggregatedMatch = aggregatedOfflineDataView.Columns.Select.Where(Function(x) x.DataViewColumnName = ColumnExpressionRowInner.DataViewColumnName).FirstOrDefault
                    Dim strNULLValue = m_SQLFormatter.GetLiteralValueForNULL(ADORow)
                    If aggregatedMatch Is Nothing Then
                        sqlAllParts.Append(", " & strNULLValue & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                    Else
                        Select Case ColumnExpressionRowInner.ColumnTotalAggregationTypeID
                            Case AggregateFunction.None
                                sqlAllParts.Append("," & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName) & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                                If ColumnsForSelect.Contains(ColumnExpressionRowInner.DataViewColumnName) = False Then ColumnsForSelect.Add(ColumnExpressionRowInner.DataViewColumnName)
                            Case Else
                                If ColumnExpressionRowInner.ColumnTotalAggregationTypeID.HasValue Then
                                    'BuildAggregateFunction is best here but if we add "COUNT(1)" to our available columns then it will add another column each time it is run
                                    Dim TempTotalFunction = "SUM"
                                    Dim TempTotalFunctionSuffix = ""
                                    Dim TempTotalFunctionExpression = ColumnExpressionRowInner.DataViewColumnName & "_" & ColumnExpressionRowInner.ColumnTotalAggregationTypeID.Value.ToString.ToUpper
                                    TempTotalFunctionExpression = m_SQLFormatter.FormatDBObjectName(TempTotalFunctionExpression)
                                    sqlAllParts.Append("," & TempTotalFunction & "(" & TempTotalFunctionSuffix & " " & TempTotalFunctionExpression & ") AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName & "__Stats"))
                                    sqlAllParts.Append(", " & strNULLValue & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                                    'BuildAggregateFunction is best here but if we add "COUNT(1)" to our available columns then it will add another column each time it is run
                                    If ColumnsForSelect.Contains(ColumnExpressionRowInner.DataViewColumnName & "__Stats") = False Then ColumnsForSelect.Add(ColumnExpressionRowInner.DataViewColumnName & "__Stats")
                                Else
                                    sqlAllParts.Append(", " & strNULLValue & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                                End If
                        End Select
                    End If
                Next
                ' TenantID is appended to each part so that every part of the union has the same
                ' number of columns.
                If UseMultiTenantID Then
                    sqlAllParts.Append(m_SQLFormatter.ColumnSeparator)
                    sqlAllParts.Append(" ").Append(m_SQLFormatter.FormatDBObjectName("TenantID"))
                End If

                Dim tableName = FENSALIXOfflineDataLibrary.GetInstance().FindOfflineAggregatedTableName(Datatable, aggregatedOfflineDataView)

                sqlAllParts.AppendLine().Append("FROM ").AppendLine(m_SQLFormatter.FormatDBObjectName(tableName))
                If Len(strColumns) > 0 Then sqlAllParts.Append("GROUP BY ") : sqlAllParts.AppendLine(strColumns)

                sqlAllParts.Append(") AS ").AppendLine(strDBObjectAlias)


                ' In the offline branch the filter goes outside the aggregated derived table. The
                ' online branch needs no separate filter because mainSQL already carries its WHERE
                ' clause.
                Dim WHERE_Clause_SQL = Me.BuildWhereClause(DataViewDefinition, True, True, Nothing, False, False, False, False)
                If Len(WHERE_Clause_SQL) > 0 Then sqlAllParts.AppendLine(WHERE_Clause_SQL)
                sqlAllParts.AppendLine()
            Else
                If sqlAllParts.Length > 0 Then sqlAllParts.AppendLine().AppendLine("UNION ALL").AppendLine()
                ' Every part of the UNION ALL must produce the same columns in the same order.
                ' That order is _TypeOfDataRow, then for each data view column either its value,
                ' or its "__Stats" total followed by the value, and finally TenantID when it is
                ' used. Changing one part without the others breaks the union.
                sqlAllParts.Append("SELECT '").Append("AggregatedDataRow").Append(iColumnExpressionRowIndex + 1).Append("' As _TypeOfDataRow ")
                'Next must be column for _TypeOfDatarow
                For Each ColumnExpressionRowInner In DataViewDefinition.Columns.SelectOrdered()
                    Dim ADORow = DataSourceDefinition.FindByColumnName(ColumnExpressionRowInner.DataViewColumnName)
                    Dim strNULLValueadded = m_SQLFormatter.GetLiteralValueForNULL(ADORow)
                    Select Case ColumnExpressionRowInner.ColumnTotalAggregationTypeID
                        Case AggregateFunction.None
                            If Array.IndexOf(aryGroupingColumns.ToArray, ColumnExpressionRowInner) <= iColumnExpressionRowIndex Then
                                sqlAllParts.Append("," & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName) & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                                If ColumnsForSelect.Contains(ColumnExpressionRowInner.DataViewColumnName) = False Then ColumnsForSelect.Add(ColumnExpressionRowInner.DataViewColumnName)
                            Else
                                sqlAllParts.Append(", NULL AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                            End If
                        Case Else
                            If ColumnExpressionRowInner.ColumnTotalAggregationTypeID.HasValue Then
                                'BuildAggregateFunction is best here but if we add "COUNT(1)" to our available columns then it will add another column each time it is run
                                Dim TempTotalFunction = GetAggregateFunction(New AggregateFunction?(ColumnExpressionRowInner.ColumnTotalAggregationTypeID.Value), DataFilteringType.SQLServer_Database)
                                Dim TempTotalFunctionExpression = GetAggregateFunctionExpression(New AggregateFunction?(ColumnExpressionRowInner.ColumnTotalAggregationTypeID.Value), DataFilteringType.SQLServer_Database)
                                sqlAllParts.Append("," & TempTotalFunction & "(" & TempTotalFunctionExpression & " " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName) & ") AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName & "__Stats"))
                                If ColumnsForSelect.Contains(ColumnExpressionRowInner.DataViewColumnName & "__Stats") = False Then ColumnsForSelect.Add(ColumnExpressionRowInner.DataViewColumnName & "__Stats")
                                sqlAllParts.Append(", NULL AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                            Else
                                sqlAllParts.Append(", NULL AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRowInner.DataViewColumnName))
                            End If
                    End Select
                Next
                If UseMultiTenantID Then
                    sqlAllParts.Append(m_SQLFormatter.ColumnSeparator)
                    sqlAllParts.Append(" ").Append(m_SQLFormatter.FormatDBObjectName("TenantID"))
                End If

                sqlAllParts.AppendLine()
                sqlAllParts.AppendLine("FROM").AppendLine("(")
                sqlAllParts.AppendLine(mainSQL)
                sqlAllParts.AppendLine(") AS " & strDBObjectAlias)
                If Len(strColumns) > 0 Then sqlAllParts.Append("GROUP BY ") : sqlAllParts.AppendLine(strColumns)


            End If
        Next
        ' End of section to extract out sql for offline tables


        ' Start of section to add the bottom level data row to the total query string.
        Dim addDataRowsBottom As Boolean? = Not (AggregateLevelCollapsedByDefault.GetValueOrDefault AndAlso iLastCollapsedGroupLevel < aryGroupingColumns.Length)
        If addDataRowsBottom Then

            If sqlAllParts.Length > 0 Then sqlAllParts.AppendLine().AppendLine("UNION ALL").AppendLine()
            sqlAllParts.Append("SELECT '").Append("DataRow").Append("' As _TypeOfDataRow ")

            For Each ColumnExpressionRow In DataViewDefinition.Columns.SelectOrdered
                If ColumnsForSelect.Contains(ColumnExpressionRow.DataViewColumnName) = False Then ColumnsForSelect.Add(ColumnExpressionRow.DataViewColumnName)
                Select Case ColumnExpressionRow.ColumnTotalAggregationTypeID
                    Case AggregateFunction.None
                        sqlAllParts.Append("," & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName) & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName))
                    Case Else
                        If ColumnExpressionRow.ColumnTotalAggregationTypeID.HasValue Then
                            ' Detail rows mirror the subtotal rows. The "__Stats" slot is NULL and
                            ' the column carries the row's own value, the opposite of the
                            ' aggregated parts.
                            sqlAllParts.Append(", NULL AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName & "__Stats"))
                            If ColumnsForSelect.Contains(ColumnExpressionRow.DataViewColumnName & "__Stats") = False Then ColumnsForSelect.Add(ColumnExpressionRow.DataViewColumnName & "__Stats")
                            sqlAllParts.Append("," & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName) & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName))
                        Else
                            sqlAllParts.Append("," & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName) & " AS " & m_SQLFormatter.FormatDBObjectName(ColumnExpressionRow.DataViewColumnName))
                        End If
                End Select
            Next
            If UseMultiTenantID Then
                sqlAllParts.Append(m_SQLFormatter.ColumnSeparator)
                sqlAllParts.Append(" ").Append(m_SQLFormatter.FormatDBObjectName("TenantID"))
            End If

            sqlAllParts.AppendLine()
            sqlAllParts.AppendLine("FROM").AppendLine("(")
            sqlAllParts.AppendLine(mainSQL)
            sqlAllParts.AppendLine(") AS " & strDBObjectAlias)
        End If

        Dim sqlAllPartsStr = sqlAllParts.ToString

        ' The outer ORDER BY can only name columns that the union produces, so sort orders on
        ' columns missing from ColumnsForSelect are dropped. The loop walks a copy made by
        ' ToArray, so removing items from the list during it is safe.
        Dim aryCurrentSortOrder As List(Of FENSALIX_DataView_SortOrderExpressionRow) = DataViewDefinition.SortOrders.SelectOrdered().ToList
        For Each sortColumnInfoRow In aryCurrentSortOrder.ToArray
            If ColumnsForSelect.Contains(sortColumnInfoRow.DataSourceColumnName) = False Then aryCurrentSortOrder.Remove(sortColumnInfoRow)
        Next



        Dim orderBySQL = Me.BuildOrderByClause(DataViewDefinition, True, False, aryCurrentSortOrder, AggregateLevelCollapsedByDefault)

        'Add other columns to query
        Dim strColumnList As String = ""
        ' An explicit column list is written only when the formatter's row-limit template needs
        ' one. Otherwise "*" is used.
        If Me.m_SQLFormatter.GetSelectTemplateForRowLimitNeedsColumnList Then
            strColumnList = "_TypeOfDataRow"
            For Each strColumnName In ColumnsForSelect
                strColumnList &= ", " & m_SQLFormatter.FormatDBObjectName(strColumnName)
            Next
            If Len(strColumnList) = 0 Then strColumnList = "*"
        Else
            strColumnList = "*"
        End If


        ' The whole union is wrapped as a single derived table under the data source alias, so the
        ' toggle filters and the ORDER BY apply across every part.
        sqlAllPartsStr = "SELECT " & strColumnList & " FROM (" & sqlAllPartsStr & ") AS " & strDBObjectAlias

        ' Toggle value filters restrict the combined rows after the union, not the individual
        ' parts.
        If Len(strToggleValuesFilters) > 0 Then
            sqlAllPartsStr &= vbCrLf & "WHERE " & vbCrLf & strToggleValuesFilters
        End If
        ' MaximumNumberOfRows doubles as the row limit. When it is Nothing, GetValueOrDefault
        ' gives 0, which means no limit, and the paging template is not used either.
        Return Me.BuildSelectQuerySQL_FromTemplates(sqlAllPartsStr, orderBySQL, DataSourceDefinition, UseOfflineData, MaximumNumberOfRows.GetValueOrDefault, StartRowIndex, MaximumNumberOfRows)
    End Function


End Class
End Namespace
