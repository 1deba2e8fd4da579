' Generates SQL fragments for a data view: filter text that picks which aggregate and detail rows
' show for a set of expand/collapse toggles, nested inner SELECTs that compute expression columns
' over a base query, and JOIN clauses that bring in columns from linked data sources as
' subqueries. BuildInnerSelectQuerySQL_ExpressionColumns calls
' BuildInnerInnerSelectQuerySQL_LinkedColumns for its FROM source, and each wraps its source in a
' SELECT only when it has to. BuildLinkedDataSourceSelectSQL builds a full select command for each
' linked data source through that source's table adapter and merges its pre- and post-select SQL
' into the main view. A toggle value is a pipe-separated path with one segment per grouping level,
' and every method here quotes names through the shared m_SQLFormatter.
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.Enumerations

Namespace DataAccess
Partial Public Class CCCSQLLanguageWriter

#Region "Constructors and Private Member Variables"


#End Region

#Region "SQLLanguageFormatter"


#End Region

#Region "Where Clause"

    ''' <summary>
    ''' Passes IncludeTableAlias, TreatBooleansAsStrings and the last three flags as False and the
    ''' outer-filter choice as Nothing.
    ''' </summary>
    Public Function BuildWhereClause(DataFilterDefinition As CCCDataViewDataSet, IncludeKeywordWHERE As Boolean) As String
        Return BuildWhereClause(DataFilterDefinition, IncludeKeywordWHERE, False, Nothing, False, False, False, False)
    End Function

    ''' <summary>
    ''' Like the short form, but the caller sets alias, outer-filter and boolean handling; the last
    ''' three flags are still passed as False.
    ''' </summary>
    Public Function BuildWhereClause(DataFilterDefinition As CCCDataViewDataSet, IncludeKeywordWHERE As Boolean, IncludeTableAlias As Boolean, blnIncludeFiltersForOuterWhereClause As Boolean?, TreatBooleansAsStrings As Boolean) As String
        Return BuildWhereClause(DataFilterDefinition, IncludeKeywordWHERE, IncludeTableAlias, blnIncludeFiltersForOuterWhereClause, TreatBooleansAsStrings, False, False, False)
    End Function

#Region "Properties"

    Private _AddExtraNotToWhereClause As Boolean
    Public Property AddExtraNotToWhereClause As Boolean
        Get
            Return Me._AddExtraNotToWhereClause
        End Get
        Set(value As Boolean)
            Me._AddExtraNotToWhereClause = value
        End Set
    End Property

#End Region

#End Region

#Region "Calculated Column Query"

#Region "Select Clause"

    ''' <summary>
    ''' Builds the _TypeOfDataRow filter for a grouped view, where each toggle is a path of grouping
    ''' values. When the view is collapsed by default, toggles are expanded nodes and their children
    ''' are ORed in; otherwise toggles are collapsed nodes and everything beneath them is excluded
    ''' with AND NOT. GroupingLevelsNeeded is set as an output.
    ''' </summary>
    Public Overridable Function BuildSelectQuerySQLWithAggregates_GetTogleValuesFilters(Datatable As CCCDataTable, vGroupingColumns As CCC_DataView_ColumnRow(), AggregateLevelCollapsedByDefault As Boolean?, ParentAggregateToggleValues As List(Of String), ByRef GroupingLevelsNeeded As Integer) As String
        Dim DataSourceDefinition As CCCDataSourceDataSet = Datatable.DataSourceDefinition
        Dim strFilter As String = ""

        ' A Nothing nullable counts as False here, so an unset value takes the expanded-by-default
        ' branch.
        If AggregateLevelCollapsedByDefault Then
            ' Collapsed mode always starts with the top level, so the later "OR" additions never
            ' begin the string.
            strFilter &= "_TypeOfDataRow IN ('AggregatedDataRow1')"
            GroupingLevelsNeeded = 0
        Else
            ' Expanded by default means all levels below the first are shown. For example, 3
            ' grouping columns gives 2.
            GroupingLevelsNeeded = vGroupingColumns.Count - 1
        End If

        ' With no toggles, collapsed mode returns only the top-level clause and expanded mode
        ' returns "".
        If ParentAggregateToggleValues IsNot Nothing AndAlso ParentAggregateToggleValues.Count > 0 Then
            If AggregateLevelCollapsedByDefault Then
                For Each strToggleValue As String In ParentAggregateToggleValues
                    ' A toggle is used only if its parent path is also a toggle and it has no more
                    ' segments than there are grouping columns. The second check keeps
                    ' vGroupingColumns(intLevel) below in range.
                    If AggregateToggleValueIsValidForParentLevels(ParentAggregateToggleValues, strToggleValue) AndAlso AggregateToggleValueIsValidLevelCounts(vGroupingColumns, strToggleValue) Then
                        strFilter &= vbCrLf
                        strFilter &= "OR ("
                        strFilter &= "("
                        Dim arrValues As String() = strToggleValue.Split("|"c)
                        ' Raises the level count to the deepest expanded path. With "North" and
                        ' "North|Leeds" it ends at 2.
                        If arrValues.Length > GroupingLevelsNeeded Then
                            GroupingLevelsNeeded = arrValues.Length
                        End If
                        Dim intLevels As Integer = arrValues.Length
                        For intLevel As Integer = 0 To intLevels - 1
                            Dim GroupingColumn As CCC_DataView_ColumnRow = vGroupingColumns(intLevel)
                            ' Looks up the grouping column in the data source definition by name
                            ' and converts its stored CodeDataType so the value is formatted for
                            ' that type.
                            Dim ColumnDataType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(DataSourceDefinition.FindByColumnName(GroupingColumn.DataViewColumnName).CodeDataType)
                            If intLevel > 0 Then
                                strFilter &= " AND "
                            End If
                            Dim strValue As String = arrValues(intLevel)
                            Dim strFormattedValue As String = SQLLanguageFormatter.FormatFilterValue(ColumnDataType, strValue, FilterOperator.OperatorInList, True)
                            strFilter &= m_SQLFormatter.FormatDBObjectName(GroupingColumn.DataViewColumnName) & " IN " & strFormattedValue
                        Next
                        Dim strTypeOfDataRow As String
                        ' Expanding a path of n levels reveals rows of level n+1. If the path
                        ' already covers every grouping column, detail rows show instead. With 3
                        ' columns, "North" gives AggregatedDataRow2 and "North|Leeds|S1" gives
                        ' DataRow.
                        If arrValues.Length < vGroupingColumns.Length Then
                            strTypeOfDataRow = "AggregatedDataRow" & (intLevels + 1).ToString()
                        Else
                            strTypeOfDataRow = "DataRow"
                        End If
                        strFilter &= ") AND _TypeOfDataRow = '" & strTypeOfDataRow & "'"
                        strFilter &= ")"
                    End If
                Next
            Else
                For Each strToggleValue As String In ParentAggregateToggleValues
                    ' Expanded mode checks only the level count and does not check the parent
                    ' path.
                    If AggregateToggleValueIsValidLevelCounts(vGroupingColumns, strToggleValue) Then
                        ' The filter is empty until the first excluded toggle, so only later
                        ' toggles get the "AND" prefix.
                        If Len(strFilter) > 0 Then
                            strFilter &= vbCrLf & "AND "
                        End If
                        strFilter &= "NOT ("
                        strFilter &= "("
                        Dim arrValues As String() = strToggleValue.Split("|"c)
                        Dim intLevels As Integer = arrValues.Length
                        For intLevel As Integer = 0 To intLevels - 1
                            Dim GroupingColumn As CCC_DataView_ColumnRow = vGroupingColumns(intLevel)
                            Dim ColumnDataType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(DataSourceDefinition.FindByColumnName(GroupingColumn.DataViewColumnName).CodeDataType)
                            If intLevel > 0 Then
                                strFilter &= " AND "
                            End If
                            Dim strValue As String = arrValues(intLevel)
                            Dim strFormattedValue As String = SQLLanguageFormatter.FormatFilterValue(ColumnDataType, strValue, FilterOperator.OperatorInList, True)
                            strFilter &= m_SQLFormatter.FormatDBObjectName(GroupingColumn.DataViewColumnName) & " IN " & strFormattedValue
                        Next
                        ' The comparison is textual. 'DataRow' sorts after every
                        ' 'AggregatedDataRowN' because 'D' follows 'A', and 'AggregatedDataRow3'
                        ' sorts after 'AggregatedDataRow2'. Collapsing "North" (n=1) therefore
                        ' hides its level 2, level 3 and detail rows but keeps the
                        ' AggregatedDataRow1 row itself.
                        strFilter &= ") AND _TypeOfDataRow > 'AggregatedDataRow" & intLevels.ToString() & "'"
                        strFilter &= ")"
                    End If
                Next
            End If
        End If

        Return strFilter
    End Function

    ''' <summary>
    ''' A path with no pipe is top level and always valid. Otherwise the text before the last pipe
    ''' must be in the list exactly: "A|B|C" needs "A|B". Because every toggle is checked this way
    ''' on its own, "A|B" in turn needs "A".
    ''' </summary>
    Public Overridable Function AggregateToggleValueIsValidForParentLevels(AggregateToggleValues As List(Of String), AggregateToggleValue As String) As Boolean
        If AggregateToggleValue.IndexOf("|") < 0 Then
            Return True
        Else
            Dim strParentToggleValue As String = AggregateToggleValue.Substring(0, AggregateToggleValue.LastIndexOf("|"))
            Return AggregateToggleValues.Contains(strParentToggleValue)
        End If
    End Function

    ''' <summary>
    ''' Counts pipe-separated segments. An empty string still splits into one segment, so it passes
    ''' whenever at least one grouping column exists.
    ''' </summary>
    Public Function AggregateToggleValueIsValidLevelCounts(vGroupingColumns As CCC_DataView_ColumnRow(), strValues As String) As Boolean
        Return strValues.Split("|"c).Length <= vGroupingColumns.Length
    End Function

    ''' <summary>
    ''' The same segment check, counted against the number of grouping groups instead of single
    ''' columns.
    ''' </summary>
    Public Function AggregateToggleValueIsValidLevelCounts(lstvGroupingColumns As List(Of List(Of CCC_DataView_ColumnRow)), strValues As String) As Boolean
        Return strValues.Split("|"c).Length <= lstvGroupingColumns.Count
    End Function

    ''' <summary>
    ''' Splits the view's columns into SQL expression and non-expression columns. The expressions
    ''' are computed in an outer SELECT over the source from
    ''' BuildInnerInnerSelectQuerySQL_LinkedColumns, aliased with the same data source alias so
    ''' outer queries can keep referring to it.
    ''' </summary>
    Public Overridable Function BuildInnerSelectQuerySQL_ExpressionColumns(Datatable As CCCDataTable, DataSourceDefinition As CCCDataSourceDataSet, DataViewDefinition As CCCDataViewDataSet, UseOfflineData As Boolean, DBInfoDataWillComeFrom As CCCDatabaseConnectInfo, DBInfoQueryWillBeExecutedUsing As CCCDatabaseConnectInfo) As String
        With DataViewDefinition
            Dim strAlias As String = GetDBObjectAlias(DataSourceDefinition)
            Dim lstSQLExpressionColumns As List(Of CCC_DataView_ColumnRow) = .Columns.SelectSQLExpressionColumns(DataSourceDefinition).ToList()
            Dim arrNonExpressionColumns As CCC_DataView_ColumnRow() = .Columns.SelectNonExpressionColumns(DataSourceDefinition).ToArray()

            Dim strInnerSQL As String = BuildInnerInnerSelectQuerySQL_LinkedColumns(Datatable, DataSourceDefinition, DataViewDefinition, UseOfflineData, DBInfoDataWillComeFrom, lstSQLExpressionColumns, arrNonExpressionColumns, DBInfoQueryWillBeExecutedUsing)

            Dim strExpressionColumns As String
            ' With offline data, the inner query already returns the expression columns, so they
            ' are selected by name only. Online, BuildColumnList produces their SQL.
            If UseOfflineData Then
                strExpressionColumns = BuildColumnListNamesOnly(lstSQLExpressionColumns, strAlias, False)
            Else
                strExpressionColumns = BuildColumnList(DataSourceDefinition, lstSQLExpressionColumns, UseOfflineData, Nothing, DataViewDefinition, False)
            End If
            Dim strNonExpressionColumns As String = BuildColumnListNamesOnly(arrNonExpressionColumns, strAlias, False)

            Dim strColumns As String
            ' The comma is added only when both lists are non-empty, so no leading or trailing
            ' comma appears.
            If Len(strExpressionColumns) > 0 AndAlso Len(strNonExpressionColumns) > 0 Then
                strColumns = strExpressionColumns & "," & strNonExpressionColumns
            Else
                strColumns = strExpressionColumns & strNonExpressionColumns
            End If

            ' TenantID is carried through the wrapper so filters on it still resolve. It only
            ' appears when the wrapper is built.
            If UseMultiTenantID Then
                strColumns = strColumns & ", " & m_SQLFormatter.FormatDBObjectName(strAlias) & "." & m_SQLFormatter.FormatDBObjectName("TenantID")
            End If

            Dim strSQL As String = String.Empty
            ' Without expression columns, the wrapper would add nothing, so the inner SQL is
            ' returned as is.
            If Len(strExpressionColumns) > 0 Then
                Dim sb As New StringBuilder
                sb.AppendLine("(SELECT ")
                sb.AppendLine(strColumns)
                sb.AppendLine("FROM ")
                sb.AppendLine(strInnerSQL)
                sb.Append(") AS ").Append(strAlias)
                strSQL = CCCStringLibrary.IndentString(sb.ToString(), 1)
            Else
                strSQL = strInnerSQL
            End If

            Return strSQL.ToString()
        End With
    End Function

    ''' <summary>
    ''' Returns the FROM source for the expression wrapper. This is either the plain FROM clause or,
    ''' when some column needs SQL of its own, a SELECT of those columns over the FROM clause under
    ''' the same alias. Offline, the expression columns are selected here too.
    ''' </summary>
    Public Overridable Function BuildInnerInnerSelectQuerySQL_LinkedColumns(Datatable As CCCDataTable, DataSourceDefinition As CCCDataSourceDataSet, DataViewDefinition As CCCDataViewDataSet, UseOfflineData As Boolean, DBInfoDataWillComeFrom As CCCDatabaseConnectInfo, DataViewSQLExpressionColumns As IEnumerable(Of CCC_DataView_ColumnRow), DataViewNonExpressionColumns As IEnumerable(Of CCC_DataView_ColumnRow), DBInfoQueryWillBeExecutedUsing As CCCDatabaseConnectInfo) As String
        Dim strSQL As String
        Dim strAlias As String = GetDBObjectAlias(DataSourceDefinition)

        Dim Columns As IEnumerable(Of CCC_DataView_ColumnRow)
        If UseOfflineData Then
            Dim lstColumns As New List(Of CCC_DataView_ColumnRow)
            lstColumns.AddRange(DataViewNonExpressionColumns)
            If UseOfflineData Then
                lstColumns.AddRange(DataViewSQLExpressionColumns)
            End If
            Columns = lstColumns
        Else
            Columns = DataViewNonExpressionColumns
        End If

        ' The loop stops at the first column that needs an inner select. Columns whose
        ' AvailableColumn is not a data source column never set it.
        Dim blnNoInnerSelectNeeded As Boolean = True
        For Each DataViewColumn As CCC_DataView_ColumnRow In Columns
            Dim DataSourceColumn As CCC_DataSource_ColumnRow = TryCast(DataViewColumn.AvailableColumn, CCC_DataSource_ColumnRow)
            If DataSourceColumn IsNot Nothing Then
                If DataSourceColumn.ColumnType = ColumnType.DBColumn Then
                    ' A DB column needs no inner select if the formatter leaves the "[column]"
                    ' placeholder unchanged, meaning no type conversion SQL is applied. Any other
                    ' data source column type always needs one.
                    If m_SQLFormatter.ChangeServerColumnSQLForDataType("[column]", DataSourceColumn, True) = "[column]" Then
                        Continue For
                    End If
                    blnNoInnerSelectNeeded = False
                    Exit For
                End If
                blnNoInnerSelectNeeded = False
                Exit For
            End If
        Next

        ' The link list is initialised once and shared by the column list and FROM clause, so both
        ' see the same links.
        Dim UniqueLinkList As New CCCSQLLanguageWriter_UniqueLinkList(DataSourceDefinition)
        UniqueLinkList.Initialise(DataViewDefinition, UseOfflineData, m_SQLFormatter)

        Dim strLocalCopyColumns As String = ""
        ' Local copies are stored in columns named with a "__" prefix on the data source alias.
        ' They are added only for expression columns, and only in the wrapped form below.
        If DataViewDefinition.UseLocalCopiesOfValues Then
            For Each DataViewColumn As CCC_DataView_ColumnRow In DataViewSQLExpressionColumns
                Dim DataSourceColumn As CCC_DataSource_ColumnRow = TryCast(DataViewColumn.AvailableColumn, CCC_DataSource_ColumnRow)
                If DataSourceColumn IsNot Nothing Then
                    If DataSourceColumn.HasLocalCopyOfValue Then
                        Dim strLocalCopyColumn As String = m_SQLFormatter.FormatDBObjectName(m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition)) & "." & m_SQLFormatter.FormatDBObjectName("__" & DataSourceColumn.DataSourceColumnName)
                        If Len(strLocalCopyColumns) > 0 Then
                            strLocalCopyColumns &= ", "
                        End If
                        strLocalCopyColumns &= strLocalCopyColumn
                    End If
                End If
            Next
        End If

        ' SQL parameters stay off when no data table is supplied.
        Dim blnAllowSQLParameters As Boolean = False
        If Datatable IsNot Nothing Then
            blnAllowSQLParameters = Datatable.AllowSQLParameters
        End If

        ' Offline data always gets the wrapper.
        If UseOfflineData OrElse Not blnNoInnerSelectNeeded Then
            Dim strColumnList As String = BuildColumnList(DataSourceDefinition, Columns, UseOfflineData, UniqueLinkList, DataViewDefinition, True)
            Dim sb As New StringBuilder
            sb.AppendLine("(SELECT ")
            sb.AppendLine(strColumnList)
            If Len(strLocalCopyColumns) > 0 Then
                sb.AppendLine(", " & strLocalCopyColumns)
            End If
            sb.AppendLine("FROM ")
            sb.AppendLine(BuildFromClause(DataSourceDefinition, DataViewDefinition, False, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, UniqueLinkList, blnAllowSQLParameters))
            sb.Append(") AS ").Append(strAlias)
            strSQL = CCCStringLibrary.IndentString(sb.ToString(), 1)
        Else
            ' Here the local-copy column list is not used.
            strSQL = BuildFromClause(DataSourceDefinition, DataViewDefinition, False, UseOfflineData, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, UniqueLinkList, blnAllowSQLParameters)
        End If

        Return strSQL
    End Function

#End Region

#End Region

#Region "GetUpdateQueries"

#End Region

#Region "Joins"

    ''' <summary>
    ''' Builds one JOIN per distinct link referenced by the view's columns. Each join wraps a
    ''' complete select of the linked data source, restricted to the referenced columns plus the key
    ''' fields. Returns "" when the view uses no linked columns.
    ''' </summary>
    Protected Overridable Function BuildLinkedDataSourceSelectSQL(Datatable As CCCDataTable, MainDataSourceDefinition As CCCDataSourceDataSet, DataViewDefinition As CCCDataViewDataSet, UseOfflineData As Boolean, DBInfoDataWillComeFrom As CCCDatabaseConnectInfo, DBInfoQueryWillBeExecutedUsing As CCCDatabaseConnectInfo) As String
        ' When no separate execution connection is given, the data's own connection is used for
        ' building the linked select.
        If DBInfoQueryWillBeExecutedUsing Is Nothing Then
            DBInfoQueryWillBeExecutedUsing = DBInfoDataWillComeFrom
        End If

        Dim lstLinkAliases As New List(Of String)
        For Each DataViewColumn As CCC_DataView_ColumnRow In DataViewDefinition.Columns
            If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(DataViewColumn) Then
                Dim strLinkAlias As String = CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(DataViewColumn)
                ' Aliases are lower-cased so that columns naming the same link in different case
                ' produce one join.
                strLinkAlias = strLinkAlias.ToLower()
                If Not lstLinkAliases.Contains(strLinkAlias) Then
                    lstLinkAliases.Add(strLinkAlias)
                End If
            End If
        Next

        If lstLinkAliases.Count > 0 Then
            Dim sbJoins As New StringBuilder
            For Each strLinkName As String In lstLinkAliases
                Dim Link As CCC_DataSource_LinkRow = MainDataSourceDefinition.Links.FindByLinkName(strLinkName)
                Dim LinkedDataSourceID As Guid
                Dim strKeyFields As String

                ' Chooses which side of the link is the linked source. A self-link uses the parent
                ' side; when the main source is the parent, the child side is used; otherwise the
                ' parent side is used. strLinkName then becomes that side's link name, which is
                ' used for column matching and as the subquery alias.
                If Link.ChildDataSourceID = Link.ParentDataSourceID Then
                    strLinkName = Link.ParentDataSourceLinkName
                    LinkedDataSourceID = Link.ParentDataSourceID.GetValueOrDefault()
                    strKeyFields = Link.ParentKeyFields
                ElseIf MainDataSourceDefinition.DataSourceRow.DataSourceID = Link.ParentDataSourceID Then
                    strLinkName = Link.ChildDataSourceLinkName
                    LinkedDataSourceID = Link.ChildDataSourceID.GetValueOrDefault()
                    strKeyFields = Link.ChildKeyFields
                Else
                    strLinkName = Link.ParentDataSourceLinkName
                    LinkedDataSourceID = Link.ParentDataSourceID.GetValueOrDefault()
                    strKeyFields = Link.ParentKeyFields
                End If

                ' Looks for the data source with FindDataSource first and falls back to loading it
                ' from the main system database.
                Dim LinkedDataSource As CCCDataSourceDataSet = CCCMetaData.FindDataSource(LinkedDataSourceID, UserProps, Nothing)
                If LinkedDataSource Is Nothing Then
                    LinkedDataSource = CCCMetaData.GetDataSource(LinkedDataSourceID, CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, UserProps, Nothing)
                End If

                Dim LinkedDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(LinkedDataSource, Nothing)
                ' Only columns whose link alias matches this side's name (ignoring case) are
                ' selected in the linked view.
                For Each DataViewColumn As CCC_DataView_ColumnRow In DataViewDefinition.Columns
                    If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(DataViewColumn) AndAlso String.Equals(strLinkName, CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(DataViewColumn), StringComparison.OrdinalIgnoreCase) Then
                        Dim strColumnName As String = CCCbaseAvailableColumnsDataSet.GetColumnLinkColumnName(DataViewColumn)
                        LinkedDataView.Columns.EnsureColumnIsSelected(False, False, strColumnName)
                    End If
                Next

                ' Key fields are comma-separated and trimmed so the join condition can reference
                ' them in the subquery.
                For Each strKeyField As String In strKeyFields.Split(","c)
                    LinkedDataView.Columns.EnsureColumnIsSelected(False, False, strKeyField.Trim())
                Next

                ' Local values are copied from the main view into the linked view before its
                ' select is built.
                LinkedDataView.CopyLocalValues(DataViewDefinition)

                Dim LinkedDataTable As CCCDataTable = CCCDataTableFactory.CreateDataTable(LinkedDataSource)
                ' Only the command text is placed in the join below, so the linked select is built
                ' without SQL parameters.
                LinkedDataTable.AllowSQLParameters = False
                If Datatable IsNot Nothing Then
                    LinkedDataTable.UserProps = Datatable.UserProps
                End If
                Dim LinkedTableAdapter As CCCDataTableAdapter = LinkedDataTable.TableAdapter

                ' The link uses offline data only if offline data was requested and that data
                ' source allows it. In that case a snapshot ID column may be added, and the join
                ' clause is told about it.
                Dim blnUseOfflineDataForLink As Boolean = UseOfflineData AndAlso CCCOfflineDataLibrary.IsOfflineDataOKToUse(LinkedDataSource)
                Dim blnAddSnapshotIDColumn As Boolean = blnUseOfflineDataForLink AndAlso CCC_DataSourceDataTable.ShouldAddSnapshotIDColumn(LinkedDataSource)
                If blnAddSnapshotIDColumn Then
                    LinkedDataView.Columns.EnsureColumnIsSelected(False, False, CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
                End If

                Dim strJoinClause As String = BuildJoinClauseForLink(MainDataSourceDefinition, Link, blnAddSnapshotIDColumn)
                Dim LinkedDBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(LinkedDataTable, False)
                Dim SelectCommand As CCCDataCommandParameters = LinkedTableAdapter.BuildSelectCommand(LinkedDataTable, LinkedDataTable.DataSourceDefinition, LinkedDataView, blnUseOfflineDataForLink, LinkedDBInfo, DBInfoQueryWillBeExecutedUsing)

                ' Only an explicit InnerJoin option gives INNER JOIN; no value or any other option
                ' gives LEFT JOIN.
                If Link.TableJoinOption.HasValue AndAlso Link.TableJoinOption = TableJoinOption.InnerJoin Then
                    sbJoins.AppendFormat("INNER JOIN ({0}) AS {1} ON {2} ", SelectCommand.CommandText, m_SQLFormatter.FormatDBObjectName(strLinkName), strJoinClause).AppendLine()
                Else
                    sbJoins.AppendFormat("LEFT JOIN ({0}) AS {1} ON {2} ", SelectCommand.CommandText, m_SQLFormatter.FormatDBObjectName(strLinkName), strJoinClause).AppendLine()
                End If

                ' Any SQL the linked view needs before or after its select is merged into the main
                ' view so it runs with the combined query.
                DataViewDefinition.EnsureSQLNeededBeforeSelectIsPresent(LinkedDataView.SQLNeededBeforeSelect)
                DataViewDefinition.EnsureSQLNeededAfterSelectIsPresent(LinkedDataView.SQLNeededAfterSelect)
            Next
            Return sbJoins.ToString()
        Else
            Return ""
        End If
    End Function

#End Region

#Region "From Clause"

#End Region

#Region "Boiler Plate Code"

#End Region

#Region "GETDATAVALUE Functions"

#End Region

#Region "Get Sub-Queries"
#End Region

End Class
End Namespace
