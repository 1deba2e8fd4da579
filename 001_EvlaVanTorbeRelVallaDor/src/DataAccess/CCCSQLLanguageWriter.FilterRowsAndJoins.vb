Imports System.Text

Namespace DataAccess
'''<summary>
'''  Class CCCSQLLanguageWriter
'''</summary>

Partial Public Class CCCSQLLanguageWriter

#Region " Write Column Filter "

  '''<summary>
  ''' This function creates a where criteria (without the WHERE keyword) for a data view filter expression row.
  '''</summary>
  Public Overridable Function GetWhereClauseForColumnFilterRow(rowExpr As CCC_DataView_FilterExpressionRow, DataView As CCCDataViewDataSet, IncludeTableAlias As Boolean, TreatBooleansAsStrings As Boolean, GenerateChartSQL As Boolean, UseSQLParameter As Boolean) As String

    CCCCheck.CheckNotNothing(rowExpr, "rowExpr")
    CCCCheck.CheckNotNothing(DataView, "DataView")

    ' columnInfo is Nothing when the column is not found. In that case DBType falls back to String
    ' and chart captions are not looked up.
    Dim columnInfo As ICCCAvailableColumn = DataView.FindAvailableColumnInfo(rowExpr.Expression1)

    ' find whether we want to fully reference the DB object
    Dim dsCurrent As CCCDataSourceDataSet = Nothing
    Dim strSourceDBObjectAlias As String = Nothing
    ' The alias stays Nothing when IncludeTableAlias is False, so the column is written without a
    ' table prefix.
    If IncludeTableAlias AndAlso DataView IsNot Nothing Then
      dsCurrent = DataView.GetDataSourceDefinition()
      strSourceDBObjectAlias = GetDBObjectAlias(dsCurrent)
    End If


    ' First find the DB Type for the column
    Dim DBType As System.Type
    ' For a DB Field, we need to figure out the data type from the available column information
    If (DataView.DoesAvailableColumnHaveIsReportColumnExpressionTextSet(columnInfo) = False) AndAlso (columnInfo IsNot Nothing) AndAlso (Len(columnInfo.CodeDataType) <> 0) AndAlso _
                            Not (TreatBooleansAsStrings AndAlso columnInfo.CodeDataType.ToLower() = "system.boolean") Then
      'We derivde the datatype base on the CodeType of SummaryColumn
      DBType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(columnInfo.CodeDataType)
    Else
      'DBtype will be string. if user selected a column for reporting. Later on, user may change the column to filter.
      'In this case, we cannot derive the datatype of the column used for reporting because user changed the column
      'to filter on. When we cannot derive the database type, always use string.
      'Also for report columns see useLiteralValueFromReportColumnExpressionText which replaces the datatype for text report columns
      DBType = GetType(System.String)
    End If
    Dim Expression1 As String
    ' The chart caption of the report column whose caption equals the column name is used only if
    ' it is not empty. Otherwise the raw expression is kept.
    If GenerateChartSQL AndAlso columnInfo IsNot Nothing Then
      'Need to use the chart caption instead of expression column name.
      Dim SummaryReport = DataView.GetReportDefinition
      If SummaryReport IsNot Nothing Then
        Dim ColumnInfoFromReportColumn = SummaryReport.Columns.FindByCaption(columnInfo.ColumnName)
        If ColumnInfoFromReportColumn IsNot Nothing AndAlso Len(ColumnInfoFromReportColumn.ChartCaption) > 0 Then
          Expression1 = ColumnInfoFromReportColumn.ChartCaption
        Else
          Expression1 = rowExpr.Expression1
        End If
      Else
        Expression1 = rowExpr.Expression1
      End If
    Else
      Expression1 = rowExpr.Expression1
    End If
    Dim FilterOperator As FilterOperator? = rowExpr._Operator
    Dim strValue2 As String
    Dim Type2 As ColumnType = rowExpr.Expression2Type.GetValueOrDefault()


    ' Boolean columns filtered as strings compare against the column's text format for true or
    ' false. A blank value asks for the text of a Nothing boolean.
    If (TreatBooleansAsStrings AndAlso columnInfo IsNot Nothing AndAlso Len(columnInfo.CodeDataType) > 0) AndAlso columnInfo.CodeDataType.ToLower() = "system.boolean" Then
      'We derivde the datatype base on the CodeType of SummaryColumn.
      'We want to translate the boolean filter into a string filter.
      If CCCBlankLibrary.IsBlankIgnoreSpaces(rowExpr.Expression2) Then
        'If user not setting up a value, use the text entered by End User to determine whether Null or Not Null filter is used.
        strValue2 = Me.FindBooleanValueAsString(columnInfo.TextFieldFormat, Nothing)
        ' These operator remaps apply only when no value was entered, so the comparison runs
        ' against the text found for a Nothing boolean.
        If FilterOperator = CType(10, FilterOperator) Then   'We use the string value of the text field to check whether user wants Null or Not Null filter.
          FilterOperator = CType(0, FilterOperator)
        ElseIf FilterOperator = CType(11, FilterOperator) Then
          FilterOperator = CType(1, FilterOperator)
        End If
      Else
        ' Only "True", ignoring case, maps to the true text. Any other non-blank value maps to the
        ' false text.
        If String.Equals(rowExpr.Expression2, "True", StringComparison.OrdinalIgnoreCase) Then
          strValue2 = FindBooleanValueAsString(columnInfo.TextFieldFormat, True)
        Else
          strValue2 = FindBooleanValueAsString(columnInfo.TextFieldFormat, False)
        End If
      End If
    Else
      strValue2 = rowExpr.Expression2
    End If

    ' When parameters are used, the value becomes a parameter name built from the raw Expression1,
    ' even when a chart caption is used on the left side. Type2 is forced to ExpressionColumn so
    ' the parameter name is not written as a literal value.
    If UseSQLParameter AndAlso CCC_DataView_FilterExpressionDataTable.DoesFilterWorkInSQLParameters(FilterOperator, columnInfo) = True Then
      ' Indicate we want to use a parameter for the filter expression
      strValue2 = SQLLanguageFormatter.FormatColumnNameForParameterColumnFilter(rowExpr.Expression1)
      ' Indicate that the filter is an expression column, even if it is a Literal or a DB Column
      Type2 = ColumnType.ExpressionColumn
    End If

    ' A missing operator is passed on as the enum's default value.
    Return GetWhereClause(Expression1, DBType, columnInfo, FilterOperator.GetValueOrDefault(), strValue2, Type2, strSourceDBObjectAlias)
  End Function

  '''<summary>
  ''' This function creates a where criteria (without the WHERE keyword) for a data view filter expression row that is a linked data view filter.
  ''' For example to get all customers that have invoice(s), you filter the Customers to apply linked filter with invoice data view. In behind the scene, it will generate EXISTS (SELECT * FROM Invoice WHERE Invoice.TenantID = Customers.TenantID AND invoice.CustomerID = Customers.CustomerID)
  '''</summary>
  Public Overridable Function GetWhereClauseForLinkedFilterRow(rowFilter As CCC_DataView_FilterExpressionRow) As String

    CCCCheck.CheckNotNothing(rowFilter, "rowFilter")
    Dim dv As CCCDataViewDataSet = rowFilter.Table.DataSet
    With dv.View

      ' CType of an empty nullable ID throws before this lookup. The exception below only covers
      ' an ID that is set but not found.
      Dim rowLinkedView As CCC_DataViewRow = .FindByDataViewID(CType(rowFilter.LinkedFilterDataViewID, Guid))
      If rowLinkedView Is Nothing Then
        Throw New CCCTechnicalException("Unable to find linked data view for ID " & rowFilter.LinkedFilterDataViewID.GetValueOrDefault().ToString())
      End If

      Dim listFilters As IEnumerable(Of CCC_DataView_FilterExpressionRow) = dv.Filters.SelectOrdered(rowLinkedView)

      Dim dsLinkedDataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(rowLinkedView.DataSourceID.Value, UserProps, Nothing)
      Dim dsCurrentDataSource As CCCDataSourceDataSet = dv.GetDataSourceDefinition()

      Dim listPKColumns As IEnumerable(Of CCC_DataSource_ColumnRow) = dsLinkedDataSource.Columns.GetPrimaryKeyColumns()
      ' Primary key columns are required. The subquery selects them, and the self-join branch
      ' joins on them.
      CCCCheck.CheckCondition(listPKColumns.Count > 0, "There are no Primary Key columns specified for the data source. A linked filter cannot be built for a data source with no PK Columns.")

      Dim strLinkedDatasourceDBName As String = GetDBObjectAlias(dsLinkedDataSource)

      ' Note that we build separate AND clauses for each pair of PK columns, rather than building a concatenated column expression
      ' We do this because SQL's joining of concatenated columns in some cases doesn't use the column indices as effectively as when you apply an AND clause
      ' for each pair of PK columns in the join clause.

      Dim dvSubQuery As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dsLinkedDataSource, Nothing)

      ' Add a column for each PK column in the linked data source table
      dvSubQuery.Columns.AddPKColumns()
      ' Import the filters for the linked data view
      dvSubQuery.Filters.ImportFilterRows(listFilters, False, True)
      dvSubQuery.AddColumnsForFilterRows(False)


      Dim rowLinkToUse As CCC_DataSource_LinkRow

      ' The link is looked up first among the linked data source's links and then among the
      ' current one's. If neither has it, the self-join branch below is used.
      rowLinkToUse = dsLinkedDataSource.Links.FindByDataSourceLinkID(CType(rowFilter.LinkID, Guid))
      If rowLinkToUse Is Nothing Then
        rowLinkToUse = dsCurrentDataSource.Links.FindByDataSourceLinkID(CType(rowFilter.LinkID, Guid))
      End If

      Dim sb As New StringBuilder()

      ' this is a linked data source of one to zero or more join by filter of query join style of link
      If rowLinkToUse IsNot Nothing Then

        Dim strParent As String
        Dim strChild As String

        'Let's examine which side of the join is the linked datasource and which alias each side uses in the join clause
        Dim strParentSourceName As String
        Dim strChildSourceName As String

        If rowLinkToUse.ParentDataSourceID = dsLinkedDataSource.DataSourceRow.DataSourceID Then

          ' the linked datasource is the parent of the link
          strParentSourceName = strLinkedDatasourceDBName
          Dim dsChildDataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(rowLinkToUse.ChildDataSourceID.GetValueOrDefault(), UserProps, Nothing)
          strChildSourceName = GetDBObjectAlias(dsChildDataSource)
          If String.Equals(strChildSourceName, strParentSourceName, StringComparison.OrdinalIgnoreCase) Then
            'Both sides use the same alias. SQL cannot use the same alias name. We use "_Link" to differentiate aliases.
            strParentSourceName = strLinkedDatasourceDBName.Replace("]", "_Link]")
            strLinkedDatasourceDBName = strParentSourceName
          End If

        Else
          ' the linked datasource is the child of the link
          Dim dsParentDataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(rowLinkToUse.ParentDataSourceID.GetValueOrDefault(), UserProps, Nothing)
          strParentSourceName = GetDBObjectAlias(dsParentDataSource)
          strChildSourceName = strLinkedDatasourceDBName

        End If

        Dim astrParentKeyFields() As String = rowLinkToUse.GetParentKeyFields
        Dim astrChildKeyFields() As String = rowLinkToUse.GetChildKeyFields
        ' Parent and child key fields are paired by position. The child array must have at least
        ' as many entries as the parent array.
        For iKey As Integer = 0 To astrParentKeyFields.Length - 1
          If sb.Length > 0 Then
            sb.Append(" AND ")
          End If

          strParent = astrParentKeyFields(iKey)
          strChild = astrChildKeyFields(iKey)

          Dim strJoinTerm As String = BuildJoinClauseForLink_ColumnJoin(rowLinkToUse, strParentSourceName, strParent, strChildSourceName, strChild)
          sb.Append(strJoinTerm)
        Next

        ' The outer WHERE refers to these key fields through the derived-table alias, so the
        ' subquery must select them.
        If rowLinkToUse.ParentDataSourceID = dsLinkedDataSource.DataSourceRow.DataSourceID Then
          'Need to add the key fields of the linked datasource into the linked filter SubQuery. 
          For iKey As Integer = 0 To astrParentKeyFields.Length - 1

            dvSubQuery.Columns.EnsureColumnIsSelected(True, False, astrParentKeyFields(iKey))

          Next
        Else
          For iKey As Integer = 0 To astrChildKeyFields.Length - 1

            dvSubQuery.Columns.EnsureColumnIsSelected(True, False, astrChildKeyFields(iKey))

          Next
        End If

      Else
        ' No link was found, so the linked view is joined to the same table on its own primary
        ' key. The original alias refers to the outer query, and the "_Link" alias refers to the
        ' derived table. rowLinkToUse is Nothing here, so the column join does no type conversion.
        Dim strOrigAliasName As String = strLinkedDatasourceDBName
        'The linked datasource is based on the same table. SQL cannot used the same alias name. We use "_Link" to differentiate aliases.
        'Let's change the alias name for the linked datasource.
        strLinkedDatasourceDBName = strLinkedDatasourceDBName.Replace("]", "_Link]")
        For Each rowPKColumn As CCC_DataSource_ColumnRow In listPKColumns
          ' Build the AND clause for joining this particular pkid column with its equivalent in the linked data source table
          Dim strPKColumnName As String = rowPKColumn.DataSourceColumnName

          If sb.Length > 0 Then
            sb.Append(" AND ")
          End If
          Dim strJoinTerm As String = BuildJoinClauseForLink_ColumnJoin(rowLinkToUse, strOrigAliasName, strPKColumnName, strLinkedDatasourceDBName, strPKColumnName)
          sb.Append(strJoinTerm)
          dvSubQuery.Columns.EnsureColumnIsSelected(True, False, strPKColumnName)

        Next

      End If  'rowLinkToUse is Nothing

      ' The result looks like "EXISTS (SELECT * FROM (subquery) AS [Invoice] WHERE
      ' [Customers].[CustomerID] = [Invoice].[CustomerID])". Operators that include a negative add
      ' the NOT prefix.
      Dim strSQL As String = BuildSelectQuerySQL(Nothing, dsLinkedDataSource, dvSubQuery, False, 0)
      ' Now we put together all the pieces
      Return String.Format("{0}EXISTS (SELECT * FROM ({1}) AS {2} WHERE {3})", IIf(CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value), "NOT ", ""), strSQL, strLinkedDatasourceDBName, sb.ToString)
    End With

  End Function

  ''' <summary>
  ''' This function is used to build the join clause between two data sources used in a link expression.
  ''' </summary>
  ''' <param name="MainDataSource">The main data source in the dataset, this would usually be the Invoice, Customers, etc. data source</param>
  ''' <param name="rowLink">the link row between the two data sources</param>
  ''' <returns>the string to be used in the join clause between two data sources</returns>
  Public Function BuildJoinClauseForLink(MainDataSource As CCCDataSourceDataSet, rowLink As CCC_DataSource_LinkRow, ShouldUseOfflineData As Boolean) As String

    Dim ParentDataSourceName As String
    Dim ChildDataSourceName As String


    ' When a link joins two fields of the same data source, the main data source is always treated
    ' as the child side.
    If rowLink.ChildDataSourceID = rowLink.ParentDataSourceID Then
      'This happens when we linked two fields within the same table/datasource (ie.. SubscriberID to MasterSID) TFS54396
      ParentDataSourceName = SQLLanguageFormatter.FormatDBObjectName(rowLink.ParentDataSourceLinkName)
      ChildDataSourceName = GetDBObjectAlias(MainDataSource)

    ElseIf rowLink.ParentDataSourceID = MainDataSource.DataSourceRow.DataSourceID Then
      'This mean that the parent of the link is the main datasource
      ParentDataSourceName = GetDBObjectAlias(MainDataSource)
      ChildDataSourceName = SQLLanguageFormatter.FormatDBObjectName(rowLink.ChildDataSourceLinkName)

    Else
      'Otherwise the main datasource is the child of the link
      ParentDataSourceName = SQLLanguageFormatter.FormatDBObjectName(rowLink.ParentDataSourceLinkName)
      ChildDataSourceName = GetDBObjectAlias(MainDataSource)
    End If
    Return BuildJoinClauseForLink(ParentDataSourceName, ChildDataSourceName, rowLink, ShouldUseOfflineData)

  End Function


  ''' <summary>
  ''' TenantID and then the snapshot column are appended to both lists at the same position. This
  ''' keeps the pairs aligned after the link's own key fields.
  ''' </summary>
  Public Function BuildJoinClauseForLink(ParentDataSourceName As String, ChildDataSourceName As String, rowLink As CCC_DataSource_LinkRow, ShouldUseOfflineData As Boolean) As String

    Dim sb As New StringBuilder

    Dim listParent As New List(Of String)(rowLink.GetParentKeyFields())
    Dim listChild As New List(Of String)(rowLink.GetChildKeyFields())

    If UseMultiTenantID Then
      ' always add the TenantID to the join
      listParent.Add("TenantID")
      listChild.Add("TenantID")
    End If

    If ShouldUseOfflineData Then
      listParent.Add(CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
      listChild.Add(CCCMetaData.SnapshotIDVirtualDataSourceColumnName)
    End If


    For iKey As Integer = 0 To listParent.Count - 1
      If sb.Length > 0 Then
        sb.Append(" AND ")
      End If

      Dim strParent As String = listParent(iKey)
      Dim strChild As String = listChild(iKey)

      ' if the link is against Virtual Data Source which by default has TenantID set to System.TenantID (TFS-36695)
      'we should use table's TenantID instead of System's
      Dim strJoinTerm As String = BuildJoinClauseForLink_ColumnJoin(rowLink, ParentDataSourceName, strParent, ChildDataSourceName, strChild)
      sb.Append(strJoinTerm)
    Next

    Return sb.ToString

  End Function

  ''' <summary>
  ''' Builds one "parent = child" term. rowLink may be Nothing; then no column metadata is read and
  ''' no conversion is applied. Both data sources are loaded again on every call.
  ''' </summary>
  Public Function BuildJoinClauseForLink_ColumnJoin(rowLink As CCC_DataSource_LinkRow, ParentDataSourceName As String, strColParent As String, ChildDataSourceName As String, strColChild As String) As String

    Dim SqlJoinClause As String
    Dim ParentColumnName = ParentDataSourceName & "." & m_SQLFormatter.FormatDBObjectName(strColParent)
    Dim rowDSColParent As CCC_DataSource_ColumnRow = Nothing
    Dim ParentDatasource As CCCDataSourceDataSet = Nothing
    If rowLink IsNot Nothing Then
      ParentDatasource = CCCMetaData.GetDataSource(rowLink.ParentDataSourceID.GetValueOrDefault(), UserProps, Nothing)
      If ParentDatasource IsNot Nothing Then
        rowDSColParent = ParentDatasource.Columns.FindByDataSourceColumnName(strColParent)
      End If
    End If
    Dim ChildColumnName = ChildDataSourceName & "." & m_SQLFormatter.FormatDBObjectName(strColChild)
    Dim rowDSColChild As CCC_DataSource_ColumnRow = Nothing
    Dim ChildDatasource As CCCDataSourceDataSet = Nothing
    If rowLink IsNot Nothing Then
      ChildDatasource = CCCMetaData.GetDataSource(rowLink.ChildDataSourceID.GetValueOrDefault(), UserProps, Nothing)
      If ChildDatasource IsNot Nothing Then
        rowDSColChild = ChildDatasource.Columns.FindByDataSourceColumnName(strColChild)
      End If
    End If
    'TFS-21105 Replaced the Native function CAST(XXX AS VARCHAR(MAX)) with CONVERT(VARCHAR(MAX), XXX) 
    'See the SQL documentation for more information on CAST and CONVERT
    'TFS-38100 Only insert the CONVERT function if the columns are not the same type
    If ((rowDSColParent IsNot Nothing) AndAlso (rowDSColChild IsNot Nothing)) AndAlso (Not String.Equals(rowDSColParent.CodeDataType, rowDSColChild.CodeDataType, StringComparison.OrdinalIgnoreCase)) AndAlso IsSQLServer Then
      'Only applies to SQLServer
      If rowDSColParent.CodeDataType = "System.String" Then
        'Parent dta type is String. Convert the child column into a string.
        ChildColumnName = "CONVERT(VARCHAR(MAX)," & ChildColumnName & ")"
      ElseIf rowDSColChild.CodeDataType = "System.String" Then
        'Child data type is string. Convert the parent column into a string.
        ParentColumnName = "CONVERT(VARCHAR(MAX)," & ParentColumnName & ")"
      End If
    End If
    ' Either side may already be wrapped in CONVERT here. That only happens when both column
    ' definitions were found, their type names differ (ignoring case), the server is SQL Server,
    ' and one side is typed exactly "System.String". For example, a String parent and an Int32
    ' child give "[P].[Code] = CONVERT(VARCHAR(MAX),[C].[Code])". Two differing non-string types,
    ' such as Int32 and Int64, are joined without conversion.
    SqlJoinClause = ParentColumnName & " = " & ChildColumnName
    ' A TenantID pair is widened so that shared rows also match. If the parent supports TenantID
    ' 0, the term becomes "([P].[TenantID] = [C].[TenantID] OR [P].TenantID = 0)". The parentheses
    ' keep the OR from breaking out of the surrounding AND chain. If either data source cannot be
    ' found, the plain equality stays and gets no parentheses.
    If UseMultiTenantID AndAlso (rowLink IsNot Nothing) AndAlso (strColParent = "TenantID") AndAlso (strColChild = "TenantID") Then
      ' if the link is against Virtual Data Source which by default has TenantID set to System.TenantID (TFS-36695)
      ' we should use table's TenantID instead of System's
      If (ParentDatasource Is Nothing) Then
        ' it could be possible that link rows are not set in parent datasource structure
        ParentDatasource = CCCMetaData.FindDataSource(rowLink.ParentDataSourceID.GetValueOrDefault(), UserProps, False)
      End If
      If (ChildDatasource Is Nothing) Then
        ' it could be possible that link rows are not set in child datasource structure
        ChildDatasource = CCCMetaData.FindDataSource(rowLink.ChildDataSourceID.GetValueOrDefault(), UserProps, False)
      End If
      If (ParentDatasource IsNot Nothing) AndAlso (ChildDatasource IsNot Nothing) Then
        SqlJoinClause = "(" & SqlJoinClause
        ' if Parent datasource supports TenantID=0 then we should show in link
        If ParentDatasource.DoesDataSourceSupportTenantID0 Then
          SqlJoinClause = SqlJoinClause & " OR " & ParentDataSourceName & ".TenantID = 0"
        End If
        ' if Child datasource supports TenantID=0 then we should show in link
        If ChildDatasource.DoesDataSourceSupportTenantID0 Then
          SqlJoinClause = SqlJoinClause & " OR " & ChildDataSourceName & ".TenantID = 0"
        End If

        SqlJoinClause = SqlJoinClause & ")"
      End If
    End If

    Return SqlJoinClause
  End Function

#End Region


#Region " Write List Filter "

  ''' <summary>
  ''' Create the where clause for the filter row created for the "ListItem" data source column. </summary>
  ''' <remarks>Return value should look like below EXISTS (SELECT KeyColumn1Value FROM [CCCMessageStore]..[_CCC_ListItem] WHERE [ListID] = 'YesNoList' ) ListItemValues WHERE [ListItemValues].ListItemValue = [Customers].SolicitEmail </remarks>
  '''<summary>
  ''' This function creates a where criteria (without the WHERE keyword) for a data view filter expression row.
  '''</summary>
  Public Overridable Function GetWhereClauseForListFilterRow(rowFilter As CCC_DataView_FilterExpressionRow) As String

    CCCCheck.CheckNotNothing(rowFilter, "rowFilter")

    ' Only the first view row decides the data source being filtered. Expression2 holds the
    ' ListID, and a blank value throws.
    Dim ds As CCCDataViewDataSet = rowFilter.Table.DataSet
    ' Make a DB Object name for the datasource
    Dim dataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(ds.View(0).DataSourceID.Value, UserProps, Nothing)

    Dim strValue2 As String = rowFilter.Expression2
    CCCCheck.CheckCondition(Len(strValue2) > 0, "ListID is not defined for the data source '{0}'", dataSource.DataSourceRow.DataSourceName)


    Dim strFilteredTableDBName As String = GetDBObjectAlias(dataSource)

    Dim DefaultDBSetting As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
    Dim strCCCDB As String = DefaultDBSetting.PhysicalDatabaseName


    ' Construct the SELECT Column SQL
    Dim SelectColumnSQL As New StringBuilder
    ' Construct the WHERE clause SQL
    Dim WhereClauseSQL As New StringBuilder

    Dim strSelectColumnSQL As String = ""
    Dim strWhereClauseSQL As String = ""
    Dim strCollateClauseSQL As String = ""


    ' Store the PK Column values under a temporary vipartion. They will be used to build real table JOIN
    Dim iKeyColumnValueIdx As Integer = 1
    ' Find the first primary key column name
    For Each rowColumn As CCC_DataSource_ColumnRow In dataSource.Columns.GetPrimaryKeyColumns
      If SelectColumnSQL.Length > 0 Then
        SelectColumnSQL.Append(",")
      End If
      ' The names are quoted before String.Format fills in the placeholders, so the formatter must
      ' leave "{0}" and "{1}" intact. The first key gives "[KeyColumn1Value] AS [CustomerID]",
      ' which maps list-item key slots to primary key columns in key order.
      SelectColumnSQL.Append(String.Format(m_SQLFormatter.FormatDBObjectName("KeyColumn{0}Value") & " AS " & m_SQLFormatter.FormatDBObjectName("{1}"), iKeyColumnValueIdx.ToString(), rowColumn.DataSourceColumnName))


      If WhereClauseSQL.Length > 0 Then
        WhereClauseSQL.Append(" AND")
      End If
      ' String keys get the formatter's collate clause. This lets the comparison across databases
      ' use one collation.
      If CCCFieldLibrary.FENSALIXConvertDataTypeFromString(rowColumn.CodeDataType) Is GetType(String) Then
        strCollateClauseSQL = " " & m_SQLFormatter.StringJoinCollateStatement
      Else
        strCollateClauseSQL = ""
      End If

      WhereClauseSQL.Append(String.Format(m_SQLFormatter.FormatDBObjectName("ListItemValues") & ".{0} = {1}.{2}{3}", m_SQLFormatter.FormatDBObjectName(rowColumn.DataSourceColumnName), strFilteredTableDBName, m_SQLFormatter.FormatDBObjectName(rowColumn.DataSourceColumnName), strCollateClauseSQL))

      iKeyColumnValueIdx = iKeyColumnValueIdx + 1

    Next
    ' A data source without primary key columns throws here, before any SQL is built.
    CCCCheck.CheckCondition(SelectColumnSQL.Length > 0, "Primary key is not defined for the data source '{0}'", dataSource.DataSourceRow.DataSourceName)

    strSelectColumnSQL = SelectColumnSQL.ToString

    If strSelectColumnSQL.EndsWith(",") Then strSelectColumnSQL.TrimEnd(","c)


    strWhereClauseSQL = WhereClauseSQL.ToString

    If strWhereClauseSQL.EndsWith("AND") Then strSelectColumnSQL.TrimEnd("A"c)

    ' The ListID is embedded as a literal, so single quotes are doubled. For example, O'Neil
    ' becomes 'O''Neil'.
    Dim strSubQuery As String =
      String.Format("SELECT {0} FROM " & m_SQLFormatter.FormatDBObjectName("{1}") & ".." & m_SQLFormatter.FormatDBObjectName("_CCC_ListItem") & m_SQLFormatter.SQLServerNOLOCKHint & " WHERE " & m_SQLFormatter.FormatDBObjectName("ListID") & " = '{2}'",
                    strSelectColumnSQL, strCCCDB, Strings.Replace(strValue2, "'", "''"))


    Return String.Format("{0}EXISTS (SELECT * FROM ({1}) AS " & m_SQLFormatter.FormatDBObjectName("ListItemValues") & " WHERE {2})",
                    IIf(CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value), "NOT ", ""), strSubQuery, strWhereClauseSQL)

  End Function

#End Region

  ''' <summary>
  ''' Writes one "column = parameter" term per primary key column, in column order. "WHERE" is
  ''' written only before the first term. A data source without a primary key throws.
  ''' </summary>
  Public Overridable Function BuildWhereClauseForPrimaryKey(data As CCCDataTable, IncludeKeywordWHERE As Boolean, AllowChecksForDataConflicts As Boolean, Optional AllowTenantIDZero As Boolean = False) As String

    CCCCheck.CheckNotNothing(data, "data")

    Dim ds As CCCDataSourceDataSet = data.DataSourceDefinition
    Dim sb As New StringBuilder()

    For Each rowColumn As CCC_DataSource_ColumnRow In ds.Columns
      If rowColumn.IsPrimaryKey.GetValueOrDefault() Then
        'note that we are not sure if this is normal or weird, but this process is similar to CCCDBCommandHelper.OpenExisting
        If sb.Length <> 0 Then
          sb.Append(" AND ")
        ElseIf IncludeKeywordWHERE Then
          sb.Append(" WHERE ")
        End If
        sb.AppendFormat("{0} = {1}", m_SQLFormatter.FormatDBObjectName(rowColumn.DataSourceColumnName), m_SQLFormatter.FormatColumnNameForParameterPK(rowColumn.DataSourceColumnName))
      End If
    Next
    CCCCheck.CheckCondition(sb.Length > 0, "Primary key is not defined for the data source '{0}'", ds.DataSourceRow.DataSourceName)

    If AllowChecksForDataConflicts AndAlso data.ShouldCheckForDataConflicts Then
      Dim colCheckDataConflict As CCCDataColumn = data.FindColumnForCheckingDataConflicts()
      If colCheckDataConflict IsNot Nothing Then
        sb.Append(" AND ")
        ' The original-value check also matches when both values are NULL. A plain "=" would never
        ' match a NULL original value.
        sb.AppendFormat("({0} = {1} OR ({0} IS NULL AND {1} IS NULL))", m_SQLFormatter.FormatDBObjectName(colCheckDataConflict.DataSourceColumnInfo.ColumnName), m_SQLFormatter.FormatColumnNameForParameterOriginalValue(colCheckDataConflict.DataSourceColumnInfo.ColumnName))
      End If
    End If

    If Me.UseMultiTenantID Then
      If (sb.Length <> 0) Then
        sb.Append(" AND ")
      ElseIf (IncludeKeywordWHERE) Then
        sb.Append(" WHERE ")
      End If
      sb.AppendFormat("(")
      'If there is a column with the name TenantID, it is actually a PK column (See the filter in the SP InsertColumnIDs)
      sb.AppendFormat("{0} = {1}", m_SQLFormatter.FormatDBObjectName("TenantID"), m_SQLFormatter.FormatColumnNameForParameterPK("TenantID"))
      ' With TenantID 0 allowed, rows with TenantID 0 also match.
      If AllowTenantIDZero Then
        sb.AppendFormat(" OR {0} = {1}", m_SQLFormatter.FormatDBObjectName("TenantID"), 0)
      End If
      sb.AppendFormat(")")
    End If

    Return sb.ToString()
  End Function


  ''' <summary>
  ''' Build up the condition that data either:
  ''' 1. used/sent to the data source linked by the having filter condition. This logic applies when message sent to person roles or user group roles
  ''' 2. is passed as an argument when executing report - this logic applies else
  ''' </summary>
  Public Overridable Function GetWhereClauseForDataUsedInSentMessagesFilterRow(rowFilter As CCC_DataView_FilterExpressionRow) As String

    CCCCheck.CheckNotNothing(rowFilter, "rowFilter")
    Dim ds As CCCDataViewDataSet = rowFilter.Table.DataSet
    Dim strWhere As String
    'Store Filter report ID in filterExpression
    Dim ReportID As Guid = GetReportIDFromExpression(rowFilter.Expression2)
    'Find the datasource that we will be filtering on.
    Dim sourceFilteredDS As CCCDataSourceDataSet = ds.GetDataSourceDefinition
    ' Messages logged against any equivalent data source count. The filtered data source must have
    ' a single primary key column.
    Dim strEquivalentDatasourcesIDsCSV As String = sourceFilteredDS.GetAllEquivalentDataSourcesIDsCSV()
    Dim strFilteredTableDBName As String = GetDBObjectAlias(sourceFilteredDS)

    Dim strFilteredDataSourcePKName As String = sourceFilteredDS.Columns.FindSinglePrimaryKeyColumnName


    Dim ServerDBSetting As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo("CCCMessageStore")
    Dim strCCCMessageStoreDB As String = ServerDBSetting.PhysicalDatabaseName


    Dim rowSummaryReport As CCCReportDataSet = CCCMetaData.FindReport(ReportID)
    ' Rows with a PendingID are excluded, except for notification reports.
    If rowSummaryReport IsNot Nothing Then
      strWhere = String.Format("{0}EXISTS (SELECT * FROM " & m_SQLFormatter.FormatDBObjectName("{1}") & ".[dbo]." & m_SQLFormatter.FormatDBObjectName("_CCC_MessageData") & " msg " &
                        IIf(rowSummaryReport.ReportRow.IsNotification.GetValueOrDefault(), "WHERE msg.ReportID='{2}' ", "WHERE msg.PendingID IS NULL AND msg.ReportID='{2}' ").ToString &
                        "AND msg.DataSourceID IN ({3}) AND msg.RowPrimaryKeyValue={4}." & m_SQLFormatter.FormatDBObjectName("{5}") & ")",
                        IIf(CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value), "NOT ", ""), strCCCMessageStoreDB, ReportID,
                        strEquivalentDatasourcesIDsCSV, strFilteredTableDBName, strFilteredDataSourcePKName)

    Else
      ' No report exists, so no message can match. A negative operator keeps every row, and a
      ' positive one keeps none.
      If CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value) Then
        strWhere = "1=1"
      Else
        strWhere = "1=0"
      End If
    End If
    Return strWhere
  End Function

  Private Function GetReportIDFromExpression(Expression As String) As Guid
    Dim strReportID As String
    Dim strExpression2 As String = Expression

    ' The report ID is the text before the first "_" in the expression; for example, "guid_x"
    ' gives "guid". If there is no "_", or the expression starts with one, the whole text is
    ' converted to a Guid.
    If strExpression2.IndexOf("_") > 0 Then
      strReportID = strExpression2.Substring(0, strExpression2.IndexOf("_"))
    Else
      strReportID = strExpression2
    End If

    Return CCCDataTypeConverter.Convert(Of Guid)(strReportID)
  End Function

  ''' <summary>
  ''' Construct for the case where the filter OP was done against Person Roles or User Group 
  ''' Focus link TFS-46676
  ''' </summary>
  ''' <param name="rowFilter"></param>
  ''' <returns></returns>
  Public Overridable Function GetWhereClauseForPersonSentMessagesFilterRow(rowFilter As CCC_DataView_FilterExpressionRow) As String

    CCCCheck.CheckNotNothing(rowFilter, "rowFilter")
    Dim ds As CCCDataViewDataSet = rowFilter.Table.DataSet
    Dim strWhere As String

    'Find the datasource that we will be filtering on.
    Dim sourceFilteredDS As CCCDataSourceDataSet = Nothing
    If ds IsNot Nothing Then
      sourceFilteredDS = ds.GetDataSourceDefinition()
    End If
    Dim ReportID As Guid = GetReportIDFromExpression(rowFilter.Expression2)

    Dim rowSummaryReport As CCCReportDataSet = CCCMetaData.FindReport(ReportID)

    If rowSummaryReport IsNot Nothing Then
      Dim MessageLinkInfo As CCCMessageLinkInfo = Nothing
      ' Reports without a person link fall back to the data-used filter.
      If rowSummaryReport.ReportRow.PersonDataSourceLinkID.HasValue Then
        MessageLinkInfo = CCCMessageLibrary.GetPersonMessageLinkInfo(rowSummaryReport)
        Dim strDataSourceID As String = "'" & Guid.Empty.ToString & "'"
        Dim strParentDataSourceKey As String = "''"
        If MessageLinkInfo IsNot Nothing AndAlso MessageLinkInfo.DataSourceToLogMessagesAgainst IsNot Nothing Then
          Dim strFilteredTableDBName As String = GetDBObjectAlias(sourceFilteredDS)
          Dim strParentDataSourceName As String = m_SQLFormatter.FormatDBObjectName(MessageLinkInfo.DataSourceToLogMessagesAgainst.DataSourceRow.DataSourceName)
          Dim strFilteredDataSourcePKName = ""
          strDataSourceID = MessageLinkInfo.DataSourceToLogMessagesAgainst.GetAllEquivalentDataSourcesIDsCSV()
          strFilteredDataSourcePKName = MessageLinkInfo.KeyColumnNameToLogMessagesAgainst
          ' When the filtered alias differs from the data source the messages are logged against,
          ' the key column of the logged message data is used instead.
          If strFilteredTableDBName <> strParentDataSourceName Then
            'if we call where clause for the Person Sent Messages filter row from Ad Hoc Filter screen then we need column of logged data
            strFilteredDataSourcePKName = MessageLinkInfo.KeyColumnNameOfMessageData
          End If
          ' The key is cast to VARCHAR(100) so it compares as text with RowPrimaryKeyValue.
          strParentDataSourceKey = String.Format("CAST({0}." & m_SQLFormatter.FormatDBObjectName("{1}") & " AS VARCHAR(100))", strFilteredTableDBName, strFilteredDataSourcePKName)
        End If

        Dim ServerDBSetting As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo("CCCMessageStore")
        Dim strCCCMessageStoreDB As String = ServerDBSetting.PhysicalDatabaseName
        ' The first true flag picks the message table, checked in order: document, email, SMS,
        ' notification, envelope, Teams. If no flag is set, the email table is used.
        Dim strMessageUnit As String = "_CCC_Email"
        If rowSummaryReport.ReportRow.IsDocument.GetValueOrDefault Then
          strMessageUnit = "_CCC_Document"
        ElseIf rowSummaryReport.ReportRow.IsEmail.GetValueOrDefault Then
          strMessageUnit = "_CCC_Email"
        ElseIf rowSummaryReport.ReportRow.IsSMS.GetValueOrDefault Then
          strMessageUnit = "_CCC_SMS"
        ElseIf rowSummaryReport.ReportRow.IsNotification.GetValueOrDefault Then
          strMessageUnit = "_CCC_Notification"
        ElseIf rowSummaryReport.ReportRow.IsEnvelope.GetValueOrDefault Then
          strMessageUnit = "_CCC_Envelope"
        ElseIf rowSummaryReport.ReportRow.IsTeams.GetValueOrDefault Then
          strMessageUnit = "_CCC_TeamsMessage"
        End If

        strWhere = String.Format("{0}EXISTS (SELECT * FROM " & m_SQLFormatter.FormatDBObjectName("{1}") & ".[dbo]." & m_SQLFormatter.FormatDBObjectName("{2}") & " msg " &
                          IIf(rowSummaryReport.ReportRow.IsNotification.GetValueOrDefault(), "WHERE msg.ReportID='{3}' ", "WHERE msg.PendingID IS NULL AND msg.ReportID='{3}' ").ToString &
                          "AND msg.DataSourceID IN ({4}) AND msg.RowPrimaryKeyValue={5})",
                          IIf(CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value), "NOT ", ""), strCCCMessageStoreDB, strMessageUnit, ReportID,
                          strDataSourceID, strParentDataSourceKey)
      Else
        strWhere = GetWhereClauseForDataUsedInSentMessagesFilterRow(rowFilter)
      End If
    Else
      If CCC_DataView_FilterExpressionDataTable.DoesFilterOperatorIncludeNegative(rowFilter._Operator.Value) Then
        strWhere = "1=1"
      Else
        strWhere = "1=0"
      End If
    End If
    Return strWhere
  End Function


End Class 'CCCSQLLanguageWriter
End Namespace
