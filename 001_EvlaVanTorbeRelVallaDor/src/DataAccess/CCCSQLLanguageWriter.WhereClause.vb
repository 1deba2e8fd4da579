' Builds SQL WHERE clause text from a data view's filter definition. BuildWhereClause sorts the
' view's rows into groups: criteria, system filters outside and inside brackets, and user filters
' outside and inside brackets. It renders each group through BuildWhereClauseForFilterRows and
' ANDs the non-empty groups together, then may wrap the result in NOT, add a tenant restriction
' and put WHERE in front. BuildWhereClauseForFilterRows joins rows with each row's AND/OR keyword
' and hands each row to a builder chosen by its value type. GetWhereClause renders one column
' comparison, and GetDateRangeStart/GetDateRangeEnd turn one date into a start/end pair at the
' column's date precision.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.HttpUtility

Imports EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXAvailableColumn

Namespace DataAccess

  Partial Public Class CCCSQLLanguageWriter

#Region " Where Clause Building "

    ''' <summary>
    ''' Returns an empty string when no group yields text and no tenant filter is added. A Nothing
    ''' or False outer-clause flag also brings in the view's criteria rows, and the flag is passed
    ''' on so each row builder can pick columns by their report-expression setting.
    ''' </summary>
    Public Overridable Function BuildWhereClause(DataFilterDefinition As FENSALIXDataViewDataSet,
                                                 IncludeKeywordWHERE As Boolean,
                                                 IncludeTableAlias As Boolean,
                                                 blnIncludeFiltersForOuterWhereClause As Boolean?,
                                                 TreatBooleansAsStrings As Boolean,
                                                 GenerateChartSQL As Boolean,
                                                 AllowSQLParameters As Boolean,
                                                 Optional ExcludeTenantFilter As Boolean = False) As String

      ' Fails through the check helper before any member of the definition is read, so later code
      ' can assume a definition exists.
      FENSALIXCheck.CheckNotNothing(DataFilterDefinition, NameOf(DataFilterDefinition))

      ' The main view row is passed to SelectOrdered so the filters come back in that view's
      ' order, which sets the AND/OR sequence of the output.
      Dim rowClauseFilters As FENSALIX_DataViewRow = DataFilterDefinition.GetMainDataViewRow
      Dim additionalCriteria As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow) = Nothing

      'Retrieve the list of filters that we want to execute for the inner query
      If Not blnIncludeFiltersForOuterWhereClause.GetValueOrDefault Then
        ' Criteria rows are turned into filter rows only for the inner query; when the flag is
        ' True they are skipped entirely and their string stays empty.
        additionalCriteria = DataFilterDefinition.Criteria.GetCriteriaRowsAsFilters
      End If
      ' Materialised once so the two Where queries below read the same ordered list instead of
      ' re-running SelectOrdered.
      Dim allFilters = DataFilterDefinition.Filters.SelectOrdered(rowClauseFilters).ToArray()

      ' System filters come from their own selections, so non-editable rows never enter the two
      ' user groups below.
      Dim systemAndNotInBrackets = DataFilterDefinition.Filters.SelectFiltersSystemAndNotInBrackets
      Dim systemAndInBrackets = DataFilterDefinition.Filters.SelectFiltersSystemAndInBrackets
      ' User-editable rows are split by ExpressionOrder: -1 marks a row outside brackets, and any
      ' other value marks a row inside brackets.
      Dim filtersNotInBracket = allFilters.Where(Function(Expression) Expression.IsUserEditable AndAlso Expression.ExpressionOrder = -1)
      Dim filtersInBracket = allFilters.Where(Function(Expression) Expression.IsUserEditable AndAlso (Expression.ExpressionOrder <> -1))

      Dim filtersStringNotInBrackets As String = ""
      If Not blnIncludeFiltersForOuterWhereClause.GetValueOrDefault Then
        ' Criteria are rendered with a Nothing flag, so every criteria row passes the column test
        ' whatever its report-expression setting, and parameters are off so values are inlined.
        filtersStringNotInBrackets = BuildWhereClauseForFilterRows(additionalCriteria, DataFilterDefinition, IncludeTableAlias, Nothing, TreatBooleansAsStrings, GenerateChartSQL, False)
      End If
      ' Only this group is rendered with AllowSQLParameters. The other groups pass False and
      ' always inline their values.
      Dim systemFiltersStringNotInBrackets As String = BuildWhereClauseForFilterRows(systemAndNotInBrackets, DataFilterDefinition, IncludeTableAlias, blnIncludeFiltersForOuterWhereClause, TreatBooleansAsStrings, GenerateChartSQL, AllowSQLParameters)
      Dim systemFiltersStringInBrackets As String = BuildWhereClauseForFilterRows(systemAndInBrackets, DataFilterDefinition, IncludeTableAlias, blnIncludeFiltersForOuterWhereClause, TreatBooleansAsStrings, GenerateChartSQL, False)
      Dim filtersStringNotInBracket As String = BuildWhereClauseForFilterRows(filtersNotInBracket, DataFilterDefinition, IncludeTableAlias, blnIncludeFiltersForOuterWhereClause, TreatBooleansAsStrings, GenerateChartSQL, False)
      Dim filtersStringInBracket As String = BuildWhereClauseForFilterRows(filtersInBracket, DataFilterDefinition, IncludeTableAlias, blnIncludeFiltersForOuterWhereClause, TreatBooleansAsStrings, GenerateChartSQL, False)

      Dim strWhere As New StringBuilder

      ' Each non-empty group gets its own parentheses and is ANDed to the rest, so an OR inside
      ' one group cannot widen another. For example, criteria "A = 1 OR B = 2" plus a user filter
      ' "C = 3" give "(A = 1 OR B = 2) AND (C = 3)". Len of Nothing is 0, so a Nothing result is
      ' skipped.
      If Len(filtersStringNotInBrackets) > 0 Then
        strWhere.Append("(")
        strWhere.Append(filtersStringNotInBrackets)
        strWhere.Append(")")
      End If

      If Len(systemFiltersStringNotInBrackets) > 0 Then
        If strWhere.Length > 0 Then strWhere.Append(" AND ")
        strWhere.Append("(")
        strWhere.Append(systemFiltersStringNotInBrackets)
        strWhere.Append(")")
      End If
      If Len(systemFiltersStringInBrackets) > 0 Then
        If strWhere.Length > 0 Then strWhere.Append(" AND ")
        strWhere.Append("(")
        strWhere.Append(systemFiltersStringInBrackets)
        strWhere.Append(")")
      End If

      'System filters also need to be ANDed with all other filters
      If Len(filtersStringNotInBracket) > 0 Then
        If strWhere.Length > 0 Then strWhere.Append(" AND ")
        strWhere.Append("(")
        strWhere.Append(filtersStringNotInBracket)
        strWhere.Append(")")
      End If
      If Len(filtersStringInBracket) > 0 Then
        If strWhere.Length > 0 Then strWhere.Append(" AND ")
        strWhere.Append("(")
        strWhere.Append(filtersStringInBracket)
        strWhere.Append(")")
      End If

      ' With no filters at all, "1=1" is inserted so the text becomes "NOT (1=1)" and matches no
      ' rows, rather than an invalid empty "NOT ()".
      If AddExtraNotToWhereClause Then
        'Wrap all filters with a NOT(...) if the .Read method has requested us to retrieve all records not matching the view's filters (for example Donor Editor > Non-Members)
        If strWhere.Length = 0 Then strWhere.Append("1=1")
        strWhere.Insert(0, "NOT (")
        strWhere.Append(")")
      End If

      'Add a filter for the TenantID based on the view's table.
      'We don't do that if we are building where clauses for charts from SQL since they would add the tenantID filter in the main description parameter
      'We don't add tenantID filter when doing Cross-Database SQL since the BuildSelectSQL method adds the filtering on tenantID if not exclusions (this is so that the filter can be added to each tables and not just the main table).
      'We also add 0 or tenantID = myTenantID to select system information created in default view for members and govts tenant for example.
      If ExcludeTenantFilter = False AndAlso UseMultiTenantID Then
        ' The tenant condition is appended after the NOT wrapper, so negating the view's filters
        ' never lifts the tenant restriction.
        If strWhere.Length > 0 Then strWhere.Append(" AND ")
        ' Qualified by the data source's DB object name rather than by MainDBObjectAlias, so it
        ' refers to the main table's TenantID.
        Dim strTenantID As String = SQLLanguageFormatter.FormatDBObjectName(DataFilterDefinition.GetDataSourceDefinition.GetDBObjectName) & "." & SQLLanguageFormatter.FormatDBObjectName("TenantID")

        Dim orTenantIDEquals0 As String = ""
        ' Unless the definition sets PreventFilterForTenantID0, rows stored with TenantID 0 match
        ' as well.
        If Not DataFilterDefinition.PreventFilterForTenantID0 Then
          orTenantIDEquals0 = " OR " & strTenantID & " = 0 "
        End If

        strWhere.Append("(")
        ' With parameters on, the right side is a parameter placeholder that the caller must
        ' supply. Otherwise the current user's TenantID is written inline; for tenant 7 this gives
        ' "(<table>.<TenantID> = 7 OR <table>.<TenantID> = 0 )".
        If AllowSQLParameters Then
          strWhere.Append(strTenantID & " = " & m_SQLFormatter.FormatColumnNameForParameterPK("TenantID") & orTenantIDEquals0)
        Else
          strWhere.Append(strTenantID & " = " & UserProps.TenantID.ToString & orTenantIDEquals0)
        End If
        strWhere.Append(")")
      End If

      ' Inserted at position 0 so WHERE comes before any NOT wrapper; empty text never gets a bare
      ' WHERE.
      If IncludeKeywordWHERE AndAlso strWhere.Length > 0 Then
        strWhere.Insert(0, "WHERE ")
      End If

      Return strWhere.ToString

    End Function

    ''' <summary>
    ''' Stops at the first row using the search-for operator; an empty sequence returns False.
    ''' </summary>
    Private Function HasSearchOperator(rows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow)) As Boolean
      For Each Row In rows
        If Row._Operator = FilterOperator.OperatorSearchFor Then
          Return True
        End If
      Next Row

      Return False
    End Function
    ''' <summary>
    ''' Uses a Nothing outer-clause flag, so every row passes the column test, with no alias, no
    ''' boolean-as-string handling, no chart SQL and no parameters.
    ''' </summary>
    Protected Function BuildWhereClauseForFilterRows(DataFilterRows As FENSALIX_DataView_FilterExpressionRow(),
                                                     DataView As FENSALIXDataViewDataSet) As String

      Return BuildWhereClauseForFilterRows(DataFilterRows, DataView, False, Nothing, False, False, False)

    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing sequence, and an empty string when no row qualifies.
    ''' </summary>
    Protected Overridable Function BuildWhereClauseForFilterRows(DataFilterRows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow),
                                                                 DataView As FENSALIXDataViewDataSet,
                                                                 IncludeTableAlias As Boolean,
                                                                 blnIncludeFiltersForOuterWhereClause As Boolean?,
                                                                 TreatBooleansAsStrings As Boolean,
                                                                 GenerateChartSQL As Boolean,
                                                                 UseSQLParameter As Boolean) As String
      If DataFilterRows Is Nothing Then
        Return Nothing
      End If

      Dim strBrackets1, strBrackets2 As String
      Dim strSearchFilters As New StringBuilder

      For Each FilterExpression In DataFilterRows

        ' Stays Nothing when no data view is given or Expression1 does not resolve; such rows
        ' still pass the test below.
        Dim col As ICCCAvailableColumn = Nothing
        If DataView IsNot Nothing Then
          col = DataView.FindAvailableColumnInfo(FilterExpression.Expression1)
        End If

        'We will add this filter to the where clause only if the column is known and if it matches the property IsReportColumnExpressionTextSet the filter was built with.
        If col Is Nothing OrElse Not blnIncludeFiltersForOuterWhereClause.HasValue OrElse (blnIncludeFiltersForOuterWhereClause = False AndAlso Not DataView.DoesAvailableColumnHaveIsReportColumnExpressionTextSet(col)) OrElse (blnIncludeFiltersForOuterWhereClause = True AndAlso DataView.DoesAvailableColumnHaveIsReportColumnExpressionTextSet(col)) Then
          ' A row is rendered when its column is unknown, when the flag is Nothing, or when the
          ' flag matches the column: False takes columns without IsReportColumnExpressionText set,
          ' and True takes those with it. Search-for rows are never rendered here.
          If FilterExpression._Operator <> FilterOperator.OperatorSearchFor Then
            ' Len gives a nonzero number that converts to True; trimming keeps the bracket text
            ' tight around the expression.
            If Len(FilterExpression.StartBrackets) Then
              strBrackets1 = Trim(FilterExpression.StartBrackets)
            Else
              strBrackets1 = ""
            End If
            If Len(FilterExpression.EndBrackets) Then
              strBrackets2 = Trim(FilterExpression.EndBrackets)
            Else
              strBrackets2 = ""
            End If

            ' The connector comes from the current row and is written before it, only once text
            ' exists, so the first rendered row's AND/OR is dropped. Rows "A" (And) then "B" (Or)
            ' give "A OR B".
            If strSearchFilters.Length Then strSearchFilters.AppendFormat(" {0} ", FilterExpression.ExpressionAndOr.ToString.ToUpper)
            strSearchFilters.Append(strBrackets1)

            ' When Expression2Type is Nothing, only the row's brackets are written, which keeps
            ' bracket pairs balanced across rows.
            If FilterExpression.Expression2Type IsNot Nothing Then
              Select Case FilterExpression.Expression2Type

                Case ColumnType.LinkedColumn
                  strSearchFilters.Append(GetWhereClauseForLinkedFilterRow(FilterExpression))

                Case ColumnType.List
                  strSearchFilters.Append(GetWhereClauseForListFilterRow(FilterExpression))

                Case ColumnType.DataUsedInMessage
                  ' The same filter type works for person and non-person sources; person sources
                  ' reuse the person-sent-messages builder.
                  If DataView.GetDataSourceDefinition.DataSourceRow.IsPerson Then
                    strSearchFilters.Append(GetWhereClauseForPersonSentMessagesFilterRow(FilterExpression))
                  Else
                    strSearchFilters.Append(GetWhereClauseForDataUsedInSentMessagesFilterRow(FilterExpression))
                  End If

                Case ColumnType.PersonSentMessage
                  strSearchFilters.Append(GetWhereClauseForPersonSentMessagesFilterRow(FilterExpression))

                Case ColumnType.SQLOnlyExpressionColumn
                  ' With no operator, Expression2 is taken as a ready SQL fragment after
                  ' FixColumnExpression. Any other operator treats it like a normal column
                  ' comparison.
                  If FilterExpression._Operator = FilterOperator.OperatorNone Then
                    strSearchFilters.Append(m_SQLFormatter.FixColumnExpression(FilterExpression.Expression2))
                  Else
                    strSearchFilters.Append(GetWhereClauseForColumnFilterRow(FilterExpression, DataView, IncludeTableAlias, TreatBooleansAsStrings, GenerateChartSQL, UseSQLParameter))
                  End If

                Case Else
                  strSearchFilters.Append(GetWhereClauseForColumnFilterRow(FilterExpression, DataView, IncludeTableAlias, TreatBooleansAsStrings, GenerateChartSQL, UseSQLParameter))

              End Select

            End If

            ' Closing brackets are appended even when the row's type produced no expression,
            ' matching the opening ones written above.
            strSearchFilters.Append(strBrackets2)

          End If

        End If

      Next

      Return strSearchFilters.ToString

    End Function

#Region " Generate filter text strings "

    ''' <summary>
    ''' Returns the WHERE clause for the filter definition contained in a DataView
    ''' </summary>
    ''' <param name="strColumnName">The name of the date column to filter on.</param>
    ''' <param name="ColumnDataType">The data type of the column to filter</param>
    ''' <param name="col">The available column that this table is filtering on</param>
    ''' <param name="Operator">The operator to use on the filter row.</param>
    ''' <param name="strFilterValue">The value to filter by.</param>
    ''' <param name="FilterValueType">Indicates if the FilterValue given should be interpreted as a column name or a constant.</param>
    Public Overridable Function GetWhereClause(strColumnName As String,
                                                   ColumnDataType As Type,
                                                   col As ICCCAvailableColumn,
                                                   [Operator] As FilterOperator,
                                                   strFilterValue As String,
                                                   FilterValueType As ColumnType,
                                                   MainDBObjectAlias As String) As String

      ' Holds the formatted right-hand side. Unless a branch returns early, the final text is
      ' assembled after ContinueFunction as NOT prefix, column, operator and this value.
      Dim strFilter As String
      ' Set only on the category not-like path, so rows whose category is NULL are also returned.
      Dim blnIsBlankFilter As Boolean = False

      'If a user is equal to a date this should really mean that it is within that date i.e. x>=date 0:00:00 and x<date+1 0:00:00
      If ([Operator] = FilterOperator.OperatorEquals OrElse [Operator] = FilterOperator.OperatorNotEquals) AndAlso FilterValueType = ColumnType.HardCodedValue AndAlso ColumnDataType Is GetType(Date) Then
        ' Equality on a hard-coded date becomes a range comparison and returns at once, skipping
        ' the shared assembly below.
        Return GetWhereClauseDateEquals(strColumnName, col, [Operator], strFilterValue, MainDBObjectAlias)
      End If

      ' The category column holds a comma-delimited list, so hard-coded equality becomes a LIKE on
      ' whole list entries.
      If String.Equals(strColumnName, FENSALIXDataTable.CategoryColumnName, StringComparison.OrdinalIgnoreCase) AndAlso FilterValueType = ColumnType.HardCodedValue Then
        ''This section is to handle the FENSALIX Tags column. Normally, we would use an equals or not equals sign and compare with a value e.g. '1, 2'.
        ''This won't work due to the way we store the categories (as a comma delimited list in a text data type).
        ''Instead, we need to compare with a LIKE '%1,%' AND NOT LIKE %1, 2%'.

        If [Operator] = FilterOperator.OperatorEquals OrElse [Operator] = FilterOperator.OperatorNotEquals OrElse [Operator] = FilterOperator.OperatorNotEqualsAllowBlank Then
          If [Operator] = FilterOperator.OperatorEquals Then
            [Operator] = FilterOperator.OperatorLike
          Else
            [Operator] = FilterOperator.OperatorNotLike
          End If

          strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)

          ' Both sides are padded with commas. A stored "1,12" becomes ",1,12,", the filter "2"
          ' becomes "%,2,%", and it does not match, because only whole entries are found.
          strColumnName = "','" & " + " & strColumnName & " + " & "','"

          strFilter = m_SQLFormatter.FormatFilterValue(ColumnDataType, strFilterValue, [Operator], False, col, True)
          strFilter = "'%," & strFilter & ",%'"
          ' Not-equals on categories also keeps NULL categories through the blank-filter path
          ' after ContinueFunction.
          If [Operator] = FilterOperator.OperatorNotLike Then
            blnIsBlankFilter = True
          End If
          GoTo ContinueFunction
        End If
      End If

      Select Case [Operator]

        ' The formatter returns the whole blank test; the column name is cleared so the final
        ' format does not repeat it.
        Case FilterOperator.OperatorIsBlank, FilterOperator.OperatorNotIsBlank
          strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)
          strFilter = m_SQLFormatter.GetIsBlankExpressionFormat(strColumnName, col)
          strColumnName = ""
          GoTo ContinueFunction

        Case FilterOperator.OperatorLike, FilterOperator.OperatorLike

          strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)
          ' Wildcard correction applies only to hard-coded values, never to column or expression
          ' values.
          strFilter = FormatColumnExpression(strFilterValue, FilterValueType, ColumnDataType, [Operator], col, False)
          Select Case FilterValueType
            Case ColumnType.HardCodedValue, ColumnType.HardCodedValue, ColumnType.HardCodedValue
              'Correct wildcard (*) characters in the filter value 
              strFilter = m_SQLFormatter.CorrectWildCardsFormat(strFilter)
          End Select
          GoTo ContinueFunction

        Case FilterOperator.OperatorBetween
          strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)

          ' Throws unless the value holds a comma. Splitting on every comma then yields at least
          ' two parts, and only the first two are used.
          FENSALIXCheck.CheckCondition(Len(strFilterValue) > 0 AndAlso strFilterValue.Contains(","), "Filter value for the BETWEEN operator must contain 2 comma separated values")

          Dim MultiFilterValue() As String = strFilterValue.Split(","c)

          'Special case to handle All Records With, Truncated view column and a BETWEEN filter.
          Dim dtFilterValue As TimeSpan
          ' For a DateTime column whose two bounds both parse as times, such as "08:00,17:30",
          ' only the time of day is compared, through CAST AS TIME. dtFilterValue serves only as a
          ' parse check.
          If ColumnDataType = System.Type.GetType("System.DateTime") AndAlso
            MultiFilterValue.Length = 2 AndAlso
            TimeSpan.TryParse(MultiFilterValue(0), dtFilterValue) AndAlso
            TimeSpan.TryParse(MultiFilterValue(1), dtFilterValue) Then

            Dim strTime1 As String = FormatColumnExpression(MultiFilterValue(0), FilterValueType, GetType(TimeSpan), FilterOperator.OperatorEquals, col, True)
            Dim strTime2 As String = FormatColumnExpression(MultiFilterValue(1), FilterValueType, GetType(TimeSpan), FilterOperator.OperatorEquals, col, True)

            strFilter = String.Format("(CAST({0} AS TIME) >= {1} AND CAST({0} AS TIME) <= {2})", strColumnName, strTime1, strTime2)

          Else
            Dim strTime1 As String = FormatColumnExpression(MultiFilterValue(0), FilterValueType, ColumnDataType, FilterOperator.OperatorEquals, col, True)
            Dim strTime2 As String = FormatColumnExpression(MultiFilterValue(1), FilterValueType, ColumnDataType, FilterOperator.OperatorEquals, col, True)

            strFilter = String.Format("({0} >= {1} AND {0} <= {2})", strColumnName, strTime1, strTime2)

          End If
          ' Returns directly, so BETWEEN never receives the NOT prefix or the NULL handling below.
          Return strFilter

        Case Else
          strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)

          ' A DBColumn value is another column name, so it gets the same alias as the filtered
          ' column.
          If FilterValueType = ColumnType.DBColumn Then
            strFilterValue = GetColumnNameWithAlias(strFilterValue, MainDBObjectAlias, False)
          End If

          strFilter = FormatColumnExpression(strFilterValue, FilterValueType, ColumnDataType, [Operator], col, Nothing)

      End Select

ContinueFunction:
      Dim strNotExpression As String = ""

      ' Negative operators contribute a leading NOT, and the operator text from the formatter
      ' follows the column.
      If FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative([Operator]) Then
        strNotExpression = "NOT "
      End If

      ' When an IN or NOT IN list formats to empty text, a pair of comparisons against a blank
      ' value of the column's type is built in its place.
      If ([Operator] = FilterOperator.OperatorInList OrElse [Operator] = FilterOperator.OperatorNotInList) Then
        ' Handles the special case of retrieving NULL value in a list e.g In ('A', 'B', NULL)
        If Len(strFilter) = 0 Then
          Dim strOrAndPart As String

          If [Operator] = FilterOperator.OperatorInList Then
            ' The helpers read the raw filter value to choose the joining word: OR for IN when it
            ' should match all rows, AND for NOT IN when it should match none.
            strOrAndPart = If(IfInListAndNoExpressionThenMatchAllRecords(strFilterValue), "OR ", "AND ")
          Else
            strOrAndPart = If(IfNotInListAndNoExpressionThenMatchNoRecords(strFilterValue), "AND ", "OR ")
          End If

          'Return a blank string of the given data type
          Dim s As String
          ' Dates use a fixed placeholder date, strings use an empty string, and other types use
          ' their default instance, for example 0 for Integer.
          If ColumnDataType.Equals(GetType(Date)) OrElse ColumnDataType.Equals(GetType(DateTime)) Then
            Dim d As New Date(2000, 1, 1, 0, 0, 0)
            s = d.ToString
          ElseIf ColumnDataType.Equals(GetType(String)) Then
            s = String.Empty
          Else
            s = Activator.CreateInstance(ColumnDataType).ToString
          End If

          ' Gives "(<col> <equals> <blank> OR|AND [NOT ]<col> <not-equals> <blank>)"; the NOT for
          ' the second half depends only on how NotEquals is classified, not on the original
          ' operator.
          Dim newStrFilterValue As String = String.Format("({0} {1} {2} {3}", strColumnName, m_SQLFormatter.FilterOperatorGetExpression(FilterOperator.OperatorEquals, col), FormatColumnExpression(s, ColumnType.HardCodedValue, ColumnDataType, FilterOperator.OperatorEquals, col, True), strOrAndPart).TrimStart

          strNotExpression = ""
          If FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(FilterOperator.OperatorNotEquals) Then strNotExpression = "NOT "
          Return newStrFilterValue + String.Format("{0}{1} {2} {3})", strNotExpression, strColumnName, m_SQLFormatter.FilterOperatorGetExpression(FilterOperator.OperatorNotEquals, col), FormatColumnExpression(s, ColumnType.HardCodedValue, ColumnDataType, FilterOperator.OperatorNotEquals, col, True)).Trim
        End If

      End If

      ' A plain not-equals or NOT LIKE comparison drops NULL rows in SQL, so "OR <col> IS NULL" is
      ' added to keep them.
      If blnIsBlankFilter OrElse [Operator] = FilterOperator.OperatorNotEqualsAllowBlank Then
        'Ensure NULL values are also returned for string columns
        strFilter = String.Format("({0}{1} {2} {3} OR {1} IS NULL)", strNotExpression, strColumnName, m_SQLFormatter.FilterOperatorGetExpression([Operator], col), strFilter).Trim
      Else
        'The month selection for the date filter applies to all years
        If strFilterValue IsNot Nothing AndAlso strFilterValue.EndsWith("]") AndAlso col.CodeDataType = "System.DateTime" AndAlso [Operator] = FilterOperator.OperatorInList Then
          ' Applies when an IN list on a DateTime column ends in "]". A "0" before "[" compares
          ' DATEPART(WEEKDAY), and any other prefix compares DATEPART(MONTH), so the list matches
          ' in every year.
          If strFilterValue.Split("["c)(0).ToString = "0" Then ' Weekday filter applies
            strFilter = String.Format("{0}DATEPART(WEEKDAY,{1}) {2} {3}", strNotExpression, strColumnName, m_SQLFormatter.FilterOperatorGetExpression([Operator], col), strFilter).Trim
          Else
            strFilter = String.Format("{0}DATEPART(MONTH,{1}) {2} {3}", strNotExpression, strColumnName, m_SQLFormatter.FilterOperatorGetExpression([Operator], col), strFilter).Trim
          End If
        Else
          ' General form "[NOT ]<col> <op> <value>", trimmed so an empty column or value leaves no
          ' stray spaces at the ends.
          strFilter = String.Format("{0}{1} {2} {3}", strNotExpression, strColumnName, m_SQLFormatter.FilterOperatorGetExpression([Operator], col), strFilter).Trim
        End If
      End If

      ' Branches that returned early, such as date equality, BETWEEN and empty IN lists, never
      ' reach this point.
      Return strFilter

    End Function

    Public Overridable Function GetWhereClauseDateEquals(strColumnName As String,
                                                         col As ICCCAvailableColumn,
                                                         [Operator] As FilterOperator,
                                                         strFilterValue As String,
                                                         MainDBObjectAlias As String) As String

      'NOTE: The .OperatorEqual comparison operator with a date range is valid because our date time values have a 3 millisecond precision (for MS SQL, unknown for other DB platforms)
      Dim strNotExpression As String = ""
      Dim strEqualCompare, strEndOfDayCompare, strGreaterThanCompare, strLessThanCompare As String

      ' Negative operators such as not-equals wrap the whole range in NOT, so the result matches
      ' values outside the range.
      If FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative([Operator]) Then
        strNotExpression = "NOT "
      End If

      Dim FilterValueStartOfDay, FilterValueEndOfDay As Date
      ' The filter text is converted to a Date, and the same value is used as the base for both
      ' ends of the range.
      FilterValueStartOfDay = FENSALIXDataTypeConverter.Convert(Of Date)(strFilterValue)

      FilterValueEndOfDay = FilterValueStartOfDay

      Dim dateOptions As DateTimeOptions = DateTimeOptions.Unspecified
      If col IsNot Nothing Then
        ' Without a column the options stay Unspecified, which takes the Case Else path in both
        ' range helpers.
        dateOptions = col.DateTimeOptions.GetValueOrDefault
      End If
      FilterValueStartOfDay = GetDateRangeStart(FilterValueStartOfDay, dateOptions)
      FilterValueEndOfDay = GetDateRangeEnd(FilterValueEndOfDay, dateOptions)

      ' Both bounds are written with milliseconds and enclosed in the formatter's date delimiter,
      ' whatever precision the column uses.
      strEqualCompare = m_SQLFormatter.FormatDateValue(FilterValueStartOfDay, DateTimeOptions.DateAndTimeWithMilliseconds)
      strEqualCompare = FENSALIXStringLibrary.EnsureStringIsEnclosed(strEqualCompare, m_SQLFormatter.DateEncloseChar)

      strEndOfDayCompare = m_SQLFormatter.FormatDateValue(FilterValueEndOfDay, DateTimeOptions.DateAndTimeWithMilliseconds)
      strEndOfDayCompare = FENSALIXStringLibrary.EnsureStringIsEnclosed(strEndOfDayCompare, m_SQLFormatter.DateEncloseChar)
      strColumnName = GetColumnNameWithAlias(strColumnName, MainDBObjectAlias, False)
      strGreaterThanCompare = m_SQLFormatter.FilterOperatorGetExpression(FilterOperator.OperatorGreaterThanOrEquals, Nothing)
      strLessThanCompare = m_SQLFormatter.FilterOperatorGetExpression(FilterOperator.OperatorLessThanOrEquals, Nothing)

      ' Produces "[NOT ](<col> >= <start> AND <col> <= <end>)" with inclusive bounds on both
      ' sides.
      Return String.Format("{0}({1} {2} {3} AND {1} {4} {5})", strNotExpression, strColumnName, strGreaterThanCompare, strEqualCompare, strLessThanCompare, strEndOfDayCompare)

    End Function

    ' Returns the start date/time range. setup the value for the specified datetimeoptions.
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function GetDateRangeStart(Value As Date, DateTimeOptions As DateTimeOptions) As Date
      ' Cuts the time down to the unit of the option. For 14:37:12.345, DateAndTime gives
      ' 14:37:00.000 and DateAndTimeWithSeconds gives 14:37:12.000. Time-only options put the time
      ' on ZeroDate so the date part is dropped.
      Dim tspTimeOfDay = Value.TimeOfDay
      Select Case DateTimeOptions
        Case DateTimeOptions.DateOnly
          Value = Value.Subtract(Value.TimeOfDay)
        Case DateTimeOptions.DateAndTime
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 0))
        Case DateTimeOptions.DateAndTimeWithSeconds
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, tspTimeOfDay.Seconds, 0))
        Case DateTimeOptions.TimeOnly
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(New TimeSpan(tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 0))
        Case DateTimeOptions.TimeOnlyWithSeconds
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, tspTimeOfDay.Seconds, 0))
        Case DateTimeOptions.TimeOnlyWithMilliseconds
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(tspTimeOfDay)
        Case DateTimeOptions.DateAndTimeWithMilliseconds
          'The value is kept as it is
        Case Else
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 0))
      End Select

      Return Value
    End Function

    ' Returns the end date/time range. setup the value for the specified datetimeoptions.
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Function GetDateRangeEnd(Value As Date, DateTimeOptions As DateTimeOptions) As Date
      ' Uses the same truncation as GetDateRangeStart, then appends the fixed seconds and
      ' milliseconds shown in each case. DateAndTimeWithSeconds turns 14:37:12.345 into
      ' 14:37:12.998, and with milliseconds the start and end are equal, so the range matches the
      ' exact value.
      Dim tspTimeOfDay = Value.TimeOfDay
      Select Case DateTimeOptions
        Case DateTimeOptions.DateOnly
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(0, 23, 59, 29, 998))
        Case DateTimeOptions.DateAndTime
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 29, 998))
        Case DateTimeOptions.DateAndTimeWithSeconds
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, tspTimeOfDay.Seconds, 998))
        Case DateTimeOptions.TimeOnly
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 29, 998))
        Case DateTimeOptions.TimeOnlyWithSeconds
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, tspTimeOfDay.Seconds, 998))
        Case DateTimeOptions.TimeOnlyWithMilliseconds
          Value = FENSALIXDateTimeLibrary.ZeroDate.Add(tspTimeOfDay)
        Case DateTimeOptions.DateAndTimeWithMilliseconds
          'The value is kept as it is
        Case Else
          Value = Value.Subtract(tspTimeOfDay)
          Value = Value.Add(New TimeSpan(0, tspTimeOfDay.Hours, tspTimeOfDay.Minutes, 29, 998))
      End Select

      Return Value
    End Function

    Public Function GetWhereClauseForColumnFilterRow(rowExpr As FENSALIX_DataView_FilterExpressionRow,
                                                     DataView As FENSALIXDataViewDataSet) As String

      ' Uses no alias, no boolean-as-string handling, no chart SQL and no parameters.
      Return GetWhereClauseForColumnFilterRow(rowExpr, DataView, False, False, False, False)

    End Function

    Public Function GetWhereClauseForColumnFilterRow(rowExpr As FENSALIX_DataView_FilterExpressionRow,
                                                     DataView As FENSALIXDataViewDataSet,
                                                     IncludeTableAlias As Boolean,
                                                     TreatBooleansAsStrings As Boolean) As String

      ' Keeps the caller's alias and boolean settings while leaving chart SQL and parameters off.
      Return GetWhereClauseForColumnFilterRow(rowExpr, DataView, IncludeTableAlias, TreatBooleansAsStrings, False, False)

    End Function

#End Region

#End Region

  End Class

End Namespace
