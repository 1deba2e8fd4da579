Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.Core.Expression
Imports EvlaVan.TorbeRel.VallaDor.Core.Operation

Namespace DataAccess

    Partial Public Class CCCSQLLanguageWriter

#Region "Fields"

#End Region

#Region "Public Methods"

        Public Function DataRowsAsSQL(Table As FENSALIXDataTable, dstFilter As FENSALIXDataViewDataSet, AddExtraNotToWhereClause As Boolean, OptionalIndividualRow As FENSALIXDataRow) As String

            Dim sql As String

            Dim accessor = Table.TableAdapter.SQLLanguageWriter

            Dim rowlist As New List(Of FENSALIXDataRow)

            accessor.AddExtraNotToWhereClause = AddExtraNotToWhereClause

            If OptionalIndividualRow IsNot Nothing Then
                rowlist.Add(OptionalIndividualRow)
            Else
                rowlist.AddRange(Table.Select())
            End If

            If rowlist.Count = 0 Then
                sql = ""
            Else
                Try
                    dstFilter.Columns.AddPKColumns()
                    dstFilter.EnsureAllReferencedColumnsAreAdded(accessor)
                    Dim maintableTag As String = "<MainTableTag>"
                    accessor.AlternativeForBuildFromClauseMain = maintableTag
                    Dim tblClone = CType(Table.Clone, FENSALIXDataTable)
                    tblClone.AllowSQLParameters = False

                    Dim BasicSelectStatement As String = accessor.BuildSelectQuerySQL(tblClone, tblClone.DataSourceDefinition, dstFilter, False, 0)
                    accessor.AlternativeForBuildFromClauseMain = Nothing

                    Dim sbComplete As New StringBuilder
                    sbComplete.Append(BasicSelectStatement)

                    If OptionalIndividualRow IsNot Nothing Then
                        sbComplete.AppendFormat(" AND ({0})", FENSALIXDataSetLibrary.GetRowSQLWhereClause(OptionalIndividualRow))
                    End If

                    Dim lstColumns As New List(Of FENSALIXDataColumn)
                    For Each DataViewColumn In dstFilter.Columns.Select()
                        Dim Column = Table.FindColumn(DataViewColumn.DataViewColumnName, True)
                        If Column IsNot Nothing Then
                            If Column.DataSourceColumnInfo IsNot Nothing Then
                                If Column.DataSourceColumnInfo.ColumnType = ColumnType.DBColumn Then
                                    lstColumns.Add(Column)
                                End If
                            End If
                        End If
                    Next
                    Dim sbSelect As New StringBuilder
                    For Each row In rowlist

                        If sbSelect.Length > 0 Then
                            sbSelect.AppendLine().AppendLine("UNION ALL").AppendLine()
                        End If

                        sbSelect.AppendLine("SELECT ")
                        For Each Column In lstColumns

                            Dim colInfo = Column.DataSourceColumnInfo
                            Dim fieldtype = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(colInfo.CodeDataType)
                            Dim DataTypeCast As String = ""
                            If colInfo.CodeDataType = "System.Byte()" Then
                                DataTypeCast = "VARBINARY(MAX)"
                            End If

                            Dim itemvalue As String = FENSALIXDataTypeConverter.Convert(Of String)(row.GetItemData(Column))

                            If Len(DataTypeCast) > 0 Then
                                sbSelect.Append("CONVERT(" & DataTypeCast & ",")
                            End If

                            Dim str As String
                            If IsBlank(itemvalue) Then
                                str = " NULL "
                            Else
                                str = accessor.SQLLanguageFormatter.FormatFilterValue(fieldtype, itemvalue, FilterOperator.OperatorNone, True, colInfo, True)
                            End If
                            str = accessor.SQLLanguageFormatter.AddCastExpression(str, fieldtype)
                            sbSelect.AppendFormat(" {0} ", str)

                            If Len(DataTypeCast) > 0 Then
                                sbSelect.Append(")")
                            End If

                            sbSelect.Append(" AS ")
                            sbSelect.Append(accessor.GetColumnNameWithAlias(Column.ToString, Nothing, False))
                            sbSelect.Append(",")
                        Next

                        If FENSALIXFeatures.UseMultiTenantID Then
                            If Table.TenantID.HasValue Then
                                sbSelect.Append(Table.TenantID.ToString)
                                sbSelect.Append(" AS ")
                                sbSelect.Append(accessor.GetColumnNameWithAlias("TenantID", Nothing, False))
                                sbSelect.Append(",")
                            End If
                        End If

                        sbSelect.Length = sbSelect.Length - 1

                    Next
                    Dim strSelect As String = sbSelect.ToString
                    strSelect = EnsureStringIsNotEnclosed(strSelect, "", vbCrLf)
                    strSelect = EnsureStringIsNotEnclosed(strSelect, "", vbCr)
                    strSelect = EnsureStringIsNotEnclosed(strSelect, "", vbLf)
                    strSelect = EnsureStringIsNotEnclosed(strSelect, "", "UNION ALL")
                    strSelect = "(" & strSelect & ")"
                    strSelect = strSelect & " AS " & accessor.SQLLanguageFormatter.GetDBObjectAlias(Table.DataSourceDefinition, False)

                    sql = Strings.Replace(sbComplete.ToString, maintableTag, strSelect)

                Catch ex As Exception
                    Throw
                End Try
            End If

            Return sql
        End Function

#End Region

#Region "SQL Building"

        ''' <summary>
        ''' Override to check the table.
        ''' </summary>
        ''' <param name="data">The data to check</param>
        Protected Overridable Sub RunChecksOnTable(data As FENSALIXDataTable)
            FENSALIXCheck.CheckNotNothing(data, "data")
            FENSALIXCheck.CheckNotNothing(data.DataSourceDefinition, "data.DataSourceDefinition")
            FENSALIXCheck.CheckEquals(1, data.DataSourceDefinition.DataSource.Count, "data.DataSourceDefinition._FENSALIX_DataSource.Count")
        End Sub

        ''' <summary>
        ''' Build a select query for the primary key, used for "GetRowData".
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Overridable Function BuildSelectSQLForPrimaryKey(data As FENSALIXDataTable) As String
            FENSALIXCheck.CheckNotNothing(data, "data")
            RunChecksOnTable(data)
            data.DataSourceDefinition.RunChecks()

            Dim dst As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(data.DataSourceDefinition, Nothing)
            data.AddColumnsForLoadingRowToEdit(dst)

            Dim SelectQuery As String = BuildSelectQuerySQL(data, data.DataSourceDefinition, dst, False, 0)
            Dim WhereClauseSQL As String = BuildWhereClauseForPrimaryKey(data, True, False, True)
            Return SelectQuery.Trim & " " & WhereClauseSQL
        End Function

        ''' <summary>
        ''' Build the SQL to update this record. Used by a NonQuery
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Overridable Function BuildUpdateSQL(data As FENSALIXDataTable) As String
            FENSALIXCheck.CheckNotNothing(data, "data")
            RunChecksOnTable(data)

            Dim cols() As FENSALIXDataColumn = GetListOfPKColumns(data)
            FENSALIXCheck.CheckCondition(cols IsNot Nothing AndAlso cols.Length > 0, "Cannot build update SQL statement when no Primary Key is defined")

            Dim sb As New StringBuilder

            Dim cols2() As FENSALIXDataColumn = GetListOfColumnsToUpdate(data, True)
            For Each Column In cols2
                Dim col = Column.DataSourceColumnInfo

                If sb.Length Then sb.Append(", ")
                sb.AppendFormat("{0}={1}", m_SQLFormatter.FormatDBObjectName(col.ColumnName), m_SQLFormatter.FormatColumnNameForParameter(col.ColumnName))
            Next

            sb.Insert(0, String.Format("UPDATE {0} SET ", m_SQLFormatter.FormatDBObjectName(data.DataSourceDefinition.DataSourceRow.DataSourceName)))

            sb.Append(BuildWhereClauseForPrimaryKey(data, True, True, False))
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Build the SQL to bulk-update a table
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="filter"></param>
        ''' <param name="values"></param>
        ''' <returns></returns>
        Public Overridable Function BuildUpdateValuesSQLForFilter(data As FENSALIXDataTable,
                                                                  filter As FENSALIXDataViewDataSet,
                                                                  values As FENSALIXActionDataUpdateDataSet,
                                                                  JoinOption As TableJoinOption) As String
            RunChecksOnTable(data)

            Dim cols() As FENSALIXDataColumn = GetListOfPKColumns(data)
            FENSALIXCheck.CheckCondition(cols IsNot Nothing AndAlso cols.Length > 0, "Cannot build update SQL statement when no Primary Key is defined")

            filter.Columns.EnsureColumnsAreSelected(False, False, cols)

            Dim sql_template As String = m_SQLFormatter.GetBulkUpdateSQLTemplate()

            Dim filter_copy As FENSALIXDataViewDataSet = filter.Copy
            filter_copy.SortOrders.Clear()

            Dim DataSource As FENSALIXDataSourceDataSet = data.DataSourceDefinition
            Dim DBObjectName As String = GetDBObjectAlias(DataSource)

            sql_template = sql_template.Replace("<TableName>", DBObjectName)

            Dim UnformattedDBObjectAlias2 As String = m_SQLFormatter.UnformatDBObjectName(DBObjectName) & "2"
            Dim DBObjectAlias2 As String = m_SQLFormatter.FormatDBObjectName(UnformattedDBObjectAlias2)
            sql_template = sql_template.Replace("<TableName2>", DBObjectAlias2)

            If JoinOption = TableJoinOption.LeftJoin Then
                sql_template = sql_template.Replace("<JoinOption>", "LEFT JOIN")
            Else
                sql_template = sql_template.Replace("<JoinOption>", "INNER JOIN")
            End If

            Dim str_set As String = BuildUpdateSQLForFilterSet(data, values, filter_copy)
            sql_template = sql_template.Replace("<SET>", str_set)

            Dim str_select As String = BuildSelectQuerySQL(data, data.DataSourceDefinition, filter_copy, False, 0)
            sql_template = sql_template.Replace("<SELECT>", str_select)

            Dim str_join As String = BuildUpdateSQLForFilterJoin(data, filter_copy)
            sql_template = sql_template.Replace("<JOIN>", str_join)

            Dim dbName = data.DataSourceDefinition.GetDBInfoDataWillComeFrom().LogicalDatabaseName
            Dim DatabaseNameWithServerName As String = GetObjectNameWithDatabaseNameAndServerName(DBObjectName, dbName, Nothing, True, Nothing)
            sql_template = sql_template.Replace("<DatabaseName>", DatabaseNameWithServerName)

            Return sql_template
        End Function

        Protected Overridable Function BuildUpdateSQLForFilterJoin(data As FENSALIXDataTable, v As FENSALIXDataViewDataSet) As String
            Dim DataSource As FENSALIXDataSourceDataSet = data.DataSourceDefinition
            Dim DBObjectName As String = GetDBObjectAlias(DataSource)

            Dim UnformattedDBObjectAlias2 As String = m_SQLFormatter.UnformatDBObjectName(DBObjectName) & "2"
            Dim DBObjectAlias2 As String = m_SQLFormatter.FormatDBObjectName(UnformattedDBObjectAlias2)

            Dim sbWhere As New StringBuilder

            For Each tableRow In DataSource.Columns.GetPrimaryKeyColumns
                v.Columns.EnsureColumnsAreSelected(False, False, tableRow)
                If sbWhere.Length > 0 Then
                    sbWhere.Append(" AND ")
                End If

                sbWhere.AppendFormat("({0}.{1} = {2}.{3})", DBObjectName, m_SQLFormatter.FormatDBObjectName(tableRow.DataSourceColumnName), DBObjectAlias2, m_SQLFormatter.FormatDBObjectName(tableRow.DataSourceColumnName))
            Next

            If UseMultiTenantID Then
                If UserProps.TenantID > 0 Then
                    sbWhere.AppendFormat(" AND ({0}.{1} = {2}.{3})", DBObjectName, "TenantID", DBObjectAlias2, "TenantID")
                End If
            End If

            Return sbWhere.ToString()
        End Function

        Protected Overridable Function BuildUpdateSQLForFilterSet(data As FENSALIXDataTable, values As FENSALIXActionDataUpdateDataSet, filter As FENSALIXDataViewDataSet) As String
            Dim sb As New StringBuilder

            For Each tableRow As FENSALIX_ActionDataUpdateColumnRow In values.FENSALIX_ActionDataUpdateColumn.Rows
                FENSALIXCheck.CheckNotBlank(tableRow.DBColumnName, "DBColumnName")
                FENSALIXCheck.CheckNotNothing(tableRow.ValueExpressionType, "ValueExpressionType")
                If tableRow.ValueIsNull <> True Then FENSALIXCheck.CheckNotBlank(tableRow.ValueExpression, "ValueExpression")

                Dim col As ICCCAvailableColumn = filter.GetAvailableColumnList.FindByColumnName(tableRow.DBColumnName)
                If col Is Nothing Then
                    Throw New FENSALIXBusinessException("Invalid DBColumnName ('" & tableRow.DBColumnName & "') for Data Update")
                End If
                If col.ColumnType.GetValueOrDefault() <> ColumnType.DBColumn Then
                    Throw New FENSALIXBusinessException("'" & tableRow.DBColumnName & "' is not available for Data Update (It's not a DBColumn)")
                End If

                filter.Columns.EnsureColumnIsSelected(False, False, col.ColumnName)

                Dim dt = FENSALIXFieldLibrary.GetFieldType(col)
                Dim DBObjectName As String = GetDBObjectAlias(data.DataSourceDefinition)
                Dim ColumnExpression As String = DBObjectName & "." & m_SQLFormatter.FormatDBObjectName(col.ColumnName)

                If tableRow.ValueIsNull = True Then
                    If sb.Length Then sb.Append(", ")
                    sb.AppendFormat(String.Format("{0}=NULL", ColumnExpression))
                ElseIf tableRow.ValueExpressionType = ValueExpressionType.Constant Then
                    Dim ColumnType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(dt.ToString)

                    If ColumnType = GetType(DateTime) Then
                        If FENSALIXDataTypeConverter.TryConvert(Of DateTime?)(tableRow.ValueExpression) Is Nothing Then
                            Throw New FENSALIXBusinessException("Value '" & tableRow.ValueExpression & "' is not a Valid DateTime ValueExpression")
                        End If
                    ElseIf ColumnType = GetType(TimeSpan) Then
                        If FENSALIXDataTypeConverter.TryConvert(Of TimeSpan?)(tableRow.ValueExpression) Is Nothing Then
                            Throw New FENSALIXBusinessException("Value '" & tableRow.ValueExpression & "' is not a Valid TimeSpan ValueExpression")
                        End If
                    End If

                    If sb.Length Then sb.Append(", ")
                    Dim LiteralValueInSQL As String = SQLLanguageFormatter.GetLiteralValue(tableRow.ValueExpression, True, col, True)
                    sb.Append(String.Format("{0}={1}", ColumnExpression, LiteralValueInSQL))
                ElseIf tableRow.ValueExpressionType = ValueExpressionType.DBColumn Then
                    Dim refcol As ICCCAvailableColumn = filter.GetAvailableColumnList.FindByColumnName(tableRow.ValueExpression)
                    FENSALIXCheck.CheckCondition(refcol IsNot Nothing, "'" & tableRow.ValueExpression & "' ExpressionColumnName is missing")
                    Dim type1 = FENSALIXFieldLibrary.GetFieldType(refcol)

                    filter.Columns.EnsureColumnIsSelected(False, False, refcol)

                    If sb.Length Then sb.Append(", ")
                    sb.AppendFormat(String.Format("{0}={1}", ColumnExpression, DBObjectName & "." & m_SQLFormatter.FormatDBObjectName(refcol.ColumnName)))
                ElseIf tableRow.ValueExpressionType = ValueExpressionType.Expression OrElse tableRow.ValueExpressionType = ValueExpressionType.UserEnteredValue Then
                    Dim str1 As String = ReplaceSystemValueTags(tableRow.ValueExpression, FilterOperator.OperatorEquals, False, Nothing)

                    str1 = EnsureStringIsEnclosed(str1, "(", ")")

                    For Each colname In FENSALIXFieldLibrary.GetDefiniteColumnNamesFromExpression(tableRow.ValueExpression, data.DataSourceDefinition)
                        filter.Columns.EnsureColumnIsSelected(False, False, colname)
                    Next

                    If sb.Length Then sb.Append(", ")
                    Dim FixedUpExpression As String = m_SQLFormatter.FixColumnExpression(str1)
                    sb.Append(String.Format("{0}={1}", ColumnExpression, FixedUpExpression))
                Else
                    Throw New FENSALIXBusinessException("Invalid ColumnType (" & tableRow.ValueExpressionType.GetValueOrDefault().ToString & ") for Data Update")
                End If
            Next

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Build the SQL to build just the Start portion of an INSERT statement. Used by a NonQuery
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Overridable Function BuildInsertSQL_InsertInto(data As FENSALIXDataTable,
        AllowIdentityInsert As Boolean,
        Optional v As FENSALIXDataViewDataSet = Nothing) As String
            Dim sb As New StringBuilder

            Dim cols3() As FENSALIXDataColumn = GetListOfColumnsToInsert(data, AllowIdentityInsert)
            For Each Column In cols3
                If v Is Nothing OrElse (v IsNot Nothing AndAlso v.Columns.FindByDataViewColumnName(Column.ColumnName) IsNot Nothing) Then
                    Dim col = Column.DataSourceColumnInfo
                    If sb.Length Then sb.Append(", ")
                    sb.Append(m_SQLFormatter.FormatDBObjectName(col.ColumnName))
                End If
            Next

            If UseMultiTenantID Then
                If sb.Length Then sb.Append(", ")
                sb.Append(m_SQLFormatter.FormatDBObjectName("TenantID"))
            End If

            Return String.Format("INSERT INTO {0} ({1})", m_SQLFormatter.FormatDBObjectName(data.DataSourceDefinition.DataSourceRow.DataSourceName), sb.ToString)
        End Function

        ''' <summary>
        ''' Build the SQL to build just the Values portion of an INSERT statement. Used by a NonQuery
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Overridable Function BuildInsertSQL_Values(data As FENSALIXDataTable,
                                                          AllowIdentityInsert As Boolean) As String
            Dim sbValues As New StringBuilder

            Dim cols4() As FENSALIXDataColumn = GetListOfColumnsToInsert(data, AllowIdentityInsert)
            For Each Column In cols4
                Dim col = Column.DataSourceColumnInfo
                If sbValues.Length Then sbValues.Append(", ")
                sbValues.Append(m_SQLFormatter.FormatColumnNameForParameter(col.ColumnName))
            Next

            If UseMultiTenantID Then
                If sbValues.Length Then sbValues.Append(", ")
                sbValues.Append(m_SQLFormatter.FormatColumnNameForParameterPK("TenantID"))
            End If

            Return String.Format("VALUES ({0}){1}", sbValues.ToString, m_SQLFormatter.EndOfStatement)
        End Function

        ''' <summary>
        ''' Build the SQL to insert this record. Used by a NonQuery
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="AllowIdentityInsert">WARNING: Psst... If data.AllowSQLParameters=False (no parameters), then DO NOT use AllowIdentityInsert=True after calling this function, or you'll get an exception when setting the data values. Instead, copy the data row to a true FENSALIX11System.FENSALIX_ApplicationObject or FENSALIX11Logic.FENSALIX_ApplicationObject row, or whatever.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function BuildInsertSQL(data As FENSALIXDataTable,
                                                   AllowIdentityInsert As Boolean) As String
            FENSALIXCheck.CheckNotNothing(data, "data")
            RunChecksOnTable(data)

            Dim ret As String

            Dim SQL_InsertInto As String = BuildInsertSQL_InsertInto(data, AllowIdentityInsert, Nothing)
            Dim SQL_Values As String = BuildInsertSQL_Values(data, AllowIdentityInsert)
            ret = String.Format("{0} {1}", SQL_InsertInto, SQL_Values)

            Dim pkcol As FENSALIXDataColumn = data.FindIdentityPKColumn
            If pkcol IsNot Nothing Then
                If AllowIdentityInsert Then
                    ret = m_SQLFormatter.SurroundWithIdentityInsert(ret, data.DataSourceDefinition.DataSourceRow.DataSourceName)
                Else
                    ret = ret & vbCrLf & String.Format("SELECT {0} AS {1}{2}", m_SQLFormatter.GetLastIDInsert, pkcol.ColumnName, m_SQLFormatter.EndOfStatement)
                End If
            End If

            Return ret
        End Function

        ''' <summary>
        ''' Build the SQL to delete this record. Used by a NonQuery
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Public Overridable Function BuildDeleteSQL(data As FENSALIXDataTable) As String
            FENSALIXCheck.CheckNotNothing(data, "data")
            RunChecksOnTable(data)

            Dim sb As New StringBuilder
            sb.AppendFormat("DELETE FROM {0} ", m_SQLFormatter.FormatDBObjectName(data.DataSourceDefinition.DataSourceRow.DataSourceName))
            sb.Append(BuildWhereClauseForPrimaryKey(data, True, False, False))

            Return sb.ToString
        End Function

        Public Overridable Function GetListOfColumnsToInsert(DataTable As FENSALIXDataTable,
                                                             AllowIdentityInsert As Boolean) As FENSALIXDataColumn()
            FENSALIXCheck.CheckNotNothing(DataTable, "DataTable")
            Dim lst As New List(Of FENSALIXDataColumn)

            For Each Column In DataTable.Columns
                Dim fensalixColumn = TryCast(Column, FENSALIXDataColumn)
                If fensalixColumn IsNot Nothing Then
                    If m_SQLFormatter.ShouldColumnBeInserted(fensalixColumn, AllowIdentityInsert) Then
                        lst.Add(fensalixColumn)
                    End If
                End If
            Next
            FENSALIXCheck.CheckCondition(lst.Count > 0, "Should be at least 1 column to insert")
            Return lst.ToArray
        End Function

        Public Overridable Function GetListOfColumnsToUpdate(DataTable As FENSALIXDataTable, OnlyColumnsThatAreMarkedAsLoaded As Boolean) As FENSALIXDataColumn()
            FENSALIXCheck.CheckNotNothing(DataTable, "DataTable")
            Dim lst As New List(Of FENSALIXDataColumn)

            For Each Column In DataTable.Columns
                Dim fensalixColumn = TryCast(Column, FENSALIXDataColumn)
                If fensalixColumn IsNot Nothing Then
                    If m_SQLFormatter.ShouldColumnBeUpdated(fensalixColumn, OnlyColumnsThatAreMarkedAsLoaded) Then
                        lst.Add(fensalixColumn)
                    End If
                End If
            Next

            If lst.Count = 0 Then
                If OnlyColumnsThatAreMarkedAsLoaded = True Then
                    lst.AddRange(GetListOfColumnsToUpdate(DataTable, False))
                End If
            End If
            FENSALIXCheck.CheckCondition(lst.Count > 0, "Should be at least 1 column to update")
            Return lst.ToArray
        End Function

        Public Overridable Function GetListOfPKColumns(DataTable As FENSALIXDataTable) As FENSALIXDataColumn()
            FENSALIXCheck.CheckNotNothing(DataTable, "DataTable")
            Dim lst As New List(Of FENSALIXDataColumn)

            For Each Column In DataTable.Columns
                Dim fensalixColumn = TryCast(Column, FENSALIXDataColumn)
                If fensalixColumn IsNot Nothing Then
                    If fensalixColumn.DataSourceColumnInfo IsNot Nothing Then
                        If fensalixColumn.DataSourceColumnInfo.IsPrimaryKey.GetValueOrDefault() = True Then
                            lst.Add(fensalixColumn)
                        End If
                    End If
                End If
            Next

            Return lst.ToArray
        End Function

        Public Overridable Function BuildDeleteSQLForFilter(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet) As String
            FENSALIXCheck.CheckNotNothing(data, "data")
            RunChecksOnTable(data)

            Dim sb As New StringBuilder

            'The SQL generated should match that from BuildDeleteSQL(), but using the search filter for the WHERE
            Dim DBObjectName As String = GetDBObjectName(data.DataSourceDefinition, False, data.GetDBInfoDataWillComeFrom)
            sb.AppendFormat("DELETE FROM {0} ", DBObjectName)

            Dim sbWhere As New StringBuilder
            If filter IsNot Nothing Then
                If filter.Criteria.Count <> 0 OrElse filter.Filters.Count <> 0 OrElse filter.CriteriaLinks.Count <> 0 Then
                    Dim DataSource As FENSALIXDataSourceDataSet = data.DataSourceDefinition
                    Dim PrimaryKeyColumns = DataSource.Columns.GetPrimaryKeyColumns
                    If PrimaryKeyColumns.Count > 0 Then
                        sb.Clear()

                        Dim filter_copy = filter.Copy
                        filter_copy.PreventFilterForTenantID0 = filter.PreventFilterForTenantID0
                        filter_copy.SortOrders.Clear()

                        Dim DBObjectName_Main As String = GetDBObjectAlias(DataSource)
                        Dim UnformattedDBObjectAlias2 As String = m_SQLFormatter.UnformatDBObjectName(DBObjectName_Main) & "2"
                        Dim DBObjectAlias2 As String = m_SQLFormatter.FormatDBObjectName(UnformattedDBObjectAlias2)

                        For Each pkcol In PrimaryKeyColumns
                            filter_copy.Columns.EnsureColumnsAreSelected(False, False, pkcol)
                            If sbWhere.Length > 0 Then
                                sbWhere.Append(" AND ")
                            End If

                            sbWhere.AppendFormat("({0}.{1} = {2}.{3})", DBObjectName_Main, m_SQLFormatter.FormatDBObjectName(pkcol.DataSourceColumnName),
                                                 DBObjectAlias2, m_SQLFormatter.FormatDBObjectName(pkcol.DataSourceColumnName))
                        Next

                        Dim str As String = BuildSelectQuerySQL(data, data.DataSourceDefinition, filter_copy, False, 0)

                        sb.AppendLine("DELETE FROM " & DBObjectName & " WHERE EXISTS ( ")
                        sb.AppendLine("SELECT * FROM (")
                        sb.AppendLine(str)
                        sb.AppendLine(") AS " & DBObjectAlias2)

                        sbWhere.Insert(0, "WHERE ")
                        AppendTenantID_WhereClause(data, sbWhere)
                        If sbWhere.Length > 0 Then
                            sb.AppendLine(sbWhere.ToString)
                            sb.Append(")")
                        End If

                    Else
                        sb.Append(BuildWhereClause(filter, True, True, Nothing, False, False, data.AllowSQLParameters, False))
                    End If
                End If
            End If
            Return sb.ToString
        End Function

        Public Sub AppendTenantID_WhereClause(data As FENSALIXDataTable, ByRef sbWhereClause As StringBuilder)
            If UseMultiTenantID Then
                If UserProps.TenantID > 0 Then
                    If sbWhereClause.Length Then
                        sbWhereClause.Append(" AND ")
                    Else
                        sbWhereClause.Append(" WHERE ")
                    End If
                    Dim ColumnName As String = SQLLanguageFormatter.FormatDBObjectName("TenantID")
                    sbWhereClause.Append("(")
                    If data.AllowSQLParameters Then
                        sbWhereClause.Append(ColumnName & " = " & m_SQLFormatter.FormatColumnNameForParameterPK("TenantID"))
                    Else
                        sbWhereClause.Append(ColumnName & " = " & UserProps.TenantID.ToString)
                    End If
                    sbWhereClause.Append(")")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Get the system values - cached every second or so
        ''' </summary>
        ''' <returns></returns>
        Protected Overridable Function GetSystemValues() As FENSALIX_Reference_SystemValueDataTable
            If m_SystemValuesAccessTime.HasValue = False OrElse FENSALIXDateTimeLibrary.Now.Subtract(m_SystemValuesAccessTime.Value).TotalSeconds > 1 Then
                m_tblSystemValues = Nothing
            End If
            If m_tblSystemValues Is Nothing Then
                m_tblSystemValues = FENSALIXMetaData.GetSystemValues(UserProps)
                m_SystemValuesAccessTime = FENSALIXDateTimeLibrary.Now
            End If

            Return m_tblSystemValues
        End Function

        Protected Overridable Function IfInListAndNoExpressionThenMatchAllRecords(Expression As String) As Boolean
            Return False
        End Function

        Protected Overridable Function IfNotInListAndNoExpressionThenMatchNoRecords(Expression As String) As Boolean
            Return False
        End Function

#End Region

    End Class

End Namespace
