' Builds the SQL text for a data view query: the select-list of column names, the FROM clause with
' its joins, and the column expressions used in filters and aggregates. Most quoting and dialect
' details are passed to m_SQLFormatter, and these methods mainly decide which pieces go where.
' BuildFromClause sorts the view's columns into offline and live sets. It then calls
' BuildFromClauseMain for the main object and BuildFromClauseLinks for the joins to linked tables.
' A non-empty AlternativeForBuildFromClauseMain replaces the main object text in every FROM clause
' built by the instance.
Imports System.Text

Namespace DataAccess

    Partial Public Class CCCSQLLanguageWriter

        ''' <summary>
        ''' Passes Nothing as the identity column name, so no column ever gets the " + 0" suffix.
        ''' </summary>
        Public Function BuildColumnListNamesOnly(DataViewColumns As IEnumerable(Of FENSALIX_DataView_ColumnRow), MainDBObjectAlias As String, IncludeAs As Boolean) As String
            Return BuildColumnListNamesOnly(DataViewColumns, MainDBObjectAlias, IncludeAs, Nothing)
        End Function

        ''' <summary>
        ''' Emits one entry per view column, in input order, joined by the formatter's separator. A
        ''' column counts as the identity column only if all three hold: IdentityColumnName is
        ''' non-empty, its source column is a plain DB column (a missing type counts as the default
        ''' value), and its name matches case-insensitively. That column gets " + 0", which turns
        ''' the bare column reference into an arithmetic expression.
        ''' </summary>
        Public Overridable Function BuildColumnListNamesOnly(DataViewColumns As IEnumerable(Of FENSALIX_DataView_ColumnRow), MainDBObjectAlias As String, IncludeAs As Boolean, IdentityColumnName As String) As String
            Dim sb As New StringBuilder
            Dim rowColumn As FENSALIX_DataView_ColumnRow
            Dim strSeparator As String = m_SQLFormatter.ColumnSeparator

            ' The alias is formatted once here rather than per column. An empty or Nothing alias
            ' is passed on unchanged, so no prefix gets formatted.
            If Len(MainDBObjectAlias) > 0 Then
                MainDBObjectAlias = m_SQLFormatter.FormatDBObjectName(MainDBObjectAlias)
            End If

            For Each rowColumn In DataViewColumns
                ' The lookup result is only dereferenced when an identity name was given, because
                ' AndAlso stops at the first false test.
                Dim rowDataSourceColumn As FENSALIX_DataSource_ColumnRow = FENSALIXDataSourceDataSet.FindDataSourceColumn(rowColumn.AvailableColumn)
                Dim bIsIdentityColumn As Boolean = Len(IdentityColumnName) > 0 AndAlso rowDataSourceColumn.ColumnType.GetValueOrDefault() = ColumnType.DBColumn AndAlso String.Equals(rowColumn.DataViewColumnName, IdentityColumnName, StringComparison.OrdinalIgnoreCase)

                ' The separator goes before every entry except the first, so the list never has a
                ' leading or trailing separator.
                If sb.Length > 0 Then
                    sb.Append(strSeparator)
                End If

                ' With IncludeAs the suffix sits before AS, so the output alias stays the plain
                ' formatted column name. For example, the identity column gives "<aliased column>
                ' + 0 AS <formatted name>", and any other column gives "<aliased column> AS
                ' <formatted name>".
                If IncludeAs Then
                    sb.AppendFormat("{0}{1} AS {2}", GetColumnNameWithAlias(rowColumn.DataViewColumnName, MainDBObjectAlias, True), IIf(bIsIdentityColumn, " + 0", ""), m_SQLFormatter.FormatDBObjectName(rowColumn.DataViewColumnName))
                Else
                    ' Without AS, the suffixed identity column has no name of its own in the
                    ' result set.
                    sb.Append(GetColumnNameWithAlias(rowColumn.DataViewColumnName, MainDBObjectAlias, True))
                    If bIsIdentityColumn Then
                        sb.Append(" + 0")
                    End If
                End If
            Next

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Overridable hook so a subclass can change column qualification without replacing the
        ''' formatter. BuildColumnListNamesOnly always passes True for
        ''' ChangeLinkedDataSourceColumns.
        ''' </summary>
        Public Overridable Function GetColumnNameWithAlias(DataViewColumnName As String, MainDBObjectAlias As String, ChangeLinkedDataSourceColumns As Boolean) As String
            Return m_SQLFormatter.GetColumnNameWithAlias(DataViewColumnName, MainDBObjectAlias, ChangeLinkedDataSourceColumns)
        End Function

        Public Overridable Function GetColumnSQL(rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, UseOfflineData As Boolean, DataSourceDefinition As FENSALIXDataSourceDataSet, Links As CCCSQLLanguageWriter_UniqueLinkList, UseLocalCopiesOfValues As Boolean) As String
            Return m_SQLFormatter.GetColumnSQL(rowDataSourceColumn, UseOfflineData, DataSourceDefinition, Links, UseLocalCopiesOfValues)
        End Function

        Public Overridable Function GetColumnExpression(ColumnName As String, CodeDataType As Type, MaxTextLength As Short?) As String
            Return m_SQLFormatter.GetColumnExpression(ColumnName, CodeDataType, MaxTextLength)
        End Function

        ''' <summary>
        ''' Each view column is offline only when UseOfflineData is set and the formatter says that
        ''' source column can come from offline data; every other column is live. An all-offline
        ''' view reads only the offline object and gets no link joins. An all-live view reads the
        ''' live object plus its links. A mix reads both copies and joins them on the primary key.
        ''' </summary>
        Public Overridable Function BuildFromClause(DataSourceDefinition As FENSALIXDataSourceDataSet, DataViewDefinition As FENSALIXDataViewDataSet, IncludeKeyWordFROM As Boolean, UseOfflineData As Boolean, DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, uniqueLinkedTables As CCCSQLLanguageWriter_UniqueLinkList, Optional AllowSQLParameters As Boolean = False) As String
            Dim lstOfflineColumns As New List(Of String)
            Dim lstLiveColumns As New List(Of String)
            Dim strFromMain As String, strFromLinks As String
            Dim rowColumn As FENSALIX_DataView_ColumnRow

            For Each rowColumn In DataViewDefinition.Columns
                If UseOfflineData AndAlso SQLLanguageFormatter.ShouldColumnBeAvailableOffline(rowColumn.AvailableColumn, DataSourceDefinition) Then
                    lstOfflineColumns.Add(rowColumn.DataViewColumnName)
                Else
                    lstLiveColumns.Add(rowColumn.DataViewColumnName)
                End If
            Next

            ' A view with no columns fails both count tests and so takes the mixed branch below,
            ' which then needs primary key columns.
            If lstOfflineColumns.Count >= 1 AndAlso lstLiveColumns.Count = 0 Then
                strFromMain = BuildFromClauseMain(DataSourceDefinition, DataViewDefinition, IncludeKeyWordFROM, True, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AllowSQLParameters)
                strFromLinks = ""
            ElseIf lstLiveColumns.Count >= 1 AndAlso lstOfflineColumns.Count = 0 Then
                strFromMain = BuildFromClauseMain(DataSourceDefinition, DataViewDefinition, IncludeKeyWordFROM, False, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AllowSQLParameters)
                strFromLinks = BuildFromClauseLinks(DataSourceDefinition, DataViewDefinition, UseOfflineData, uniqueLinkedTables, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)
            Else
                Dim sb As New StringBuilder
                ' The two aliases tell apart the offline and live copies of the same data source
                ' inside one FROM clause.
                Dim strLiveAlias As String = m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition, False)
                Dim strOfflineAlias As String = m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition, True)

                ' Only the offline copy may carry the FROM keyword. The live copy follows LEFT
                ' JOIN, so its keyword flag is always False.
                sb.AppendLine(BuildFromClauseMain(DataSourceDefinition, DataViewDefinition, IncludeKeyWordFROM, True, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AllowSQLParameters))
                sb.AppendLine(" LEFT JOIN ")
                sb.AppendLine(BuildFromClauseMain(DataSourceDefinition, DataViewDefinition, False, False, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing, AllowSQLParameters))
                sb.AppendLine(" ON ")

                Dim bFirst As Boolean = True
                Dim bHasStringKey As Boolean = False
                Dim pkColumns As IEnumerable(Of FENSALIX_DataSource_ColumnRow) = DataSourceDefinition.Columns.GetPrimaryKeyColumns()

                ' With no key there is no way to match an offline row to its live row, so this
                ' case stops with an exception instead of producing a cross join.
                If pkColumns.Count() > 0 Then
                    For Each rowKey As FENSALIX_DataSource_ColumnRow In pkColumns
                        If bFirst Then
                            bFirst = False
                        Else
                            sb.Append(" AND ")
                        End If
                        Dim strKeyColumn As String = SQLLanguageFormatter.FormatDBObjectName(rowKey.DataSourceColumnName)
                        ' Each key column adds an equality between the two copies. For keys Id and
                        ' Code this gives "off.[Id]=live.[Id] AND off.[Code]=live.[Code]", with
                        ' the exact quoting set by FormatDBObjectName.
                        sb.Append(strOfflineAlias).Append(".").Append(strKeyColumn).Append("=").Append(strLiveAlias).Append(".").Append(strKeyColumn)
                        ' Becomes true if any key column's type string converts to String, and it
                        ' stays true after that.
                        bHasStringKey = bHasStringKey OrElse FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowKey.CodeDataType) Is GetType(String)
                    Next

                    ' The tenant match is added only when the multi-tenant feature is on and the
                    ' current user has a positive TenantID.
                    If UseMultiTenantID Then
                        If UserProps.TenantID > 0 Then
                            sb.AppendFormat(" AND ({0}.{1} = {2}.{3})", strOfflineAlias, "TenantID", strLiveAlias, "TenantID")
                        End If
                    End If
                Else
                    Throw New FENSALIXTechnicalException("There is a Data Source without any Primary Key columns but that is configured to load some data columns from live data and some from offline data, this is not supported.")
                End If

                ' The collation clause is added once, after all key and tenant conditions, not
                ' after each string key.
                If bHasStringKey Then
                    sb.Append(" " & m_SQLFormatter.StringJoinCollateStatement)
                End If

                ' The link joins are built with UseOfflineData False, because the linked tables
                ' join onto the combined main clause built above.
                strFromMain = sb.ToString()
                strFromLinks = BuildFromClauseLinks(DataSourceDefinition, DataViewDefinition, False, uniqueLinkedTables, DBInfoDataWillComeFrom, DBInfoQueryWillBeExecutedUsing)
            End If

            ' The two parts are always joined by a single space, so an all-offline view ends with
            ' a trailing space.
            Return strFromMain & " " & strFromLinks
        End Function

        ''' <summary>
        ''' This string allows a different string to be set up to be used as the main section in  the FROM section, suppressing the use of that property.
        ''' </summary>
        Public Property AlternativeForBuildFromClauseMain As String

        ''' <summary>
        ''' The database names come from the two connection infos, and a missing info leaves its
        ''' name as Nothing. Unless an alternative text is set, the result has four parts in order:
        ''' the optional FROM line, the object text, " As ", and the alias, followed by either a
        ''' space or the formatter's NOLOCK hint.
        ''' </summary>
        Public Overridable Function BuildFromClauseMain(DataSourceDefinition As FENSALIXDataSourceDataSet, DataViewDefinition As FENSALIXDataViewDataSet, IncludeKeyWordFROM As Boolean, UseOfflineData As Boolean, DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo, Optional AllowSQLParameters As Boolean = False) As String
            Dim sb As New StringBuilder

            Dim strDataDatabaseName As String = Nothing
            If DBInfoDataWillComeFrom IsNot Nothing Then
                strDataDatabaseName = DBInfoDataWillComeFrom.LogicalDatabaseName
            End If

            Dim strQueryDatabaseName As String = Nothing
            If DBInfoQueryWillBeExecutedUsing IsNot Nothing Then
                strQueryDatabaseName = DBInfoQueryWillBeExecutedUsing.LogicalDatabaseName
            End If

            If IncludeKeyWordFROM Then
                sb.AppendLine("FROM ")
            End If

            ' When the alternative text is set, it replaces the object, the alias and the hint. No
            ' alias is appended, so the alternative text must carry its own alias.
            If Len(AlternativeForBuildFromClauseMain) > 0 Then
                sb.Append(AlternativeForBuildFromClauseMain)
            Else
                Dim strObjectName As String = ""
                Dim bIsSubQuery As Boolean = False

                ' The checks run in this order: offline first, then SQL text, stored procedure,
                ' OLE DB, and finally a plain named object. The first one that matches wins, so an
                ' offline request never looks at the object type.
                If UseOfflineData Then
                    strObjectName = GetDBObjectName(DataSourceDefinition, True, Nothing)
                ElseIf DataSourceDefinition.DataSourceObjectType = DataSourceObjectType.SQLText Then
                    bIsSubQuery = True
                    Dim strSQLText As String = DataSourceDefinition.DataSourceRow.SQLText
                    ' For MySQL, dedicated MySQL text is used when it is present. Otherwise the
                    ' general text is passed through FixColumnExpression to adapt its syntax.
                    If IsMySQL Then
                        If Not FENSALIXBlankLibrary.IsBlank(DataSourceDefinition.DataSourceRow.SQLTextMySQL) Then
                            strSQLText = DataSourceDefinition.DataSourceRow.SQLTextMySQL
                        Else
                            strSQLText = m_SQLFormatter.FixColumnExpression(strSQLText)
                        End If
                    End If
                    ' Blank or whitespace-only text skips tenant tag processing.
                    If Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(strSQLText) Then
                        strSQLText = ProcessSQLTextForTenantIDTag(strSQLText)
                    End If
                    ' Makes sure the text ends with a line break, so the closing parenthesis lands
                    ' on its own line, outside any trailing line comment in the SQL text.
                    strSQLText = FENSALIXStringLibrary.EnsureStringIsEnclosed(strSQLText, "", vbCrLf)
                    strObjectName = String.Format("({0})", strSQLText)
                ElseIf DataSourceDefinition.DataSourceObjectType = DataSourceObjectType.StoredProcedure Then
                    bIsSubQuery = True
                    ' A stored procedure source is read from a temporary table named "#" followed
                    ' by the data source name. It is treated like a subquery, so it gets no NOLOCK
                    ' hint.
                    strObjectName = m_SQLFormatter.FormatDBObjectName("#" & DataSourceDefinition.DataSourceRow.DataSourceName)
                ElseIf DataSourceDefinition.IsOLEDB Then
                    strObjectName = GetObjectNameWithDatabaseNameAndServerName(DataSourceDefinition.OLEDBPhysicalTableName, strDataDatabaseName, strQueryDatabaseName, False, DBInfoDataWillComeFrom)
                Else
                    strObjectName = GetObjectNameWithDatabaseNameAndServerName(DataSourceDefinition.DataSourceRow.DataSourceName, strDataDatabaseName, strQueryDatabaseName, False, DBInfoDataWillComeFrom)
                End If

                sb.Append(strObjectName)
                sb.Append(" As ")
                sb.Append(m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition, UseOfflineData))

                ' The hint is skipped for subqueries, temporary tables and any name containing
                ' ".dbo." in any case. For example, "OtherDb.dbo.Orders" gets only a space, while
                ' "Orders" gets the formatter's NOLOCK hint.
                If strObjectName.ToLower().Contains(".dbo.") OrElse bIsSubQuery Then
                    sb.Append(" ")
                Else
                    sb.Append(m_SQLFormatter.SQLServerNOLOCKHint)
                End If
            End If

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Nothing returns an empty string, and text without "addtenantid" in any case is returned
        ''' unchanged. Otherwise the loop finds the first tag, replaces every identical copy of that
        ''' tag text, and searches the updated text again until no tag remains. That way, tags with
        ''' different spellings or aliases are each handled in turn.
        ''' </summary>
        Public Function ProcessSQLTextForTenantIDTag(strSQLText As String) As String
            Dim strResult As String

            If strSQLText IsNot Nothing Then
                If strSQLText.ToLower().Contains("addtenantid") Then
                    Dim parser As FENSALIXDocumentParser = New FENSALIXDocumentRichTextParser()
                    Dim tagLocation As FENSALIXTagLocation = parser.GetLocationOfTagByStartText(strSQLText, "addtenantid", True)
                    Dim strTenantIDColumn As String = "TenantID"

                    While tagLocation IsNot Nothing
                        Dim strTag As String = tagLocation.GetTextAtLocation

                        ' With multi-tenancy off, every tag is removed, so the SQL reads the same
                        ' as if the tags were never written.
                        If Not FENSALIXFeatures.UseMultiTenantID Then
                            strSQLText = strSQLText.Replace(strTag, "")
                        Else
                            Dim iColonPos As Integer = strTag.IndexOf(":")
                            ' A bare tag becomes ", <TenantID>", which adds the tenant column to a
                            ' select-list.
                            If iColonPos = -1 AndAlso strTag.ToLower() = "<addtenantid>" Then
                                strSQLText = strSQLText.Replace(strTag, ", " & m_SQLFormatter.FormatDBObjectName(strTenantIDColumn))
                            Else
                                Dim iCommaPos As Integer = strTag.IndexOf(",")
                                If iCommaPos = -1 Then
                                    ' The single alias is the text between the colon and the first
                                    ' ">" after it. For example, "<addtenantid: [o]>" gives "o",
                                    ' and the replacement is ", <o>.<TenantID>".
                                    Dim strAlias As String = strTag.Substring(iColonPos + 1, strTag.IndexOf(">", iColonPos) - iColonPos - 1)
                                    strAlias = strAlias.Trim()
                                    ' Bracket and backtick quoting are both removed, so
                                    ' FormatDBObjectName can re-quote the alias in the current
                                    ' dialect.
                                    strAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strAlias, "[", "]")
                                    strAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strAlias, "`", "`")
                                    strSQLText = strSQLText.Replace(strTag, ", " & m_SQLFormatter.FormatDBObjectName(strAlias) & "." & m_SQLFormatter.FormatDBObjectName(strTenantIDColumn))
                                Else
                                    ' With two aliases, the first is the text between the colon
                                    ' and the comma, and the second is the text between the comma
                                    ' and ">". For example, "<addtenantid:o, c>" becomes "AND
                                    ' <o>.<TenantID> = <c>.<TenantID>", a join condition rather
                                    ' than a select-list entry.
                                    Dim strFirstAlias As String = strTag.Substring(iColonPos + 1, strTag.IndexOf(",", iColonPos) - iColonPos - 1)
                                    strFirstAlias = strFirstAlias.Trim()
                                    strFirstAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strFirstAlias, "[", "]")
                                    strFirstAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strFirstAlias, "`", "`")
                                    Dim strSecondAlias As String = strTag.Substring(iCommaPos + 1, strTag.IndexOf(">", iCommaPos) - iCommaPos - 1)
                                    strSecondAlias = strSecondAlias.Trim()
                                    strSecondAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strSecondAlias, "[", "]")
                                    strSecondAlias = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strSecondAlias, "`", "`")
                                    strSQLText = strSQLText.Replace(strTag, "AND " & m_SQLFormatter.FormatDBObjectName(strFirstAlias) & "." & m_SQLFormatter.FormatDBObjectName(strTenantIDColumn) & " = " & m_SQLFormatter.FormatDBObjectName(strSecondAlias) & "." & m_SQLFormatter.FormatDBObjectName(strTenantIDColumn))
                                End If
                            End If
                        End If

                        ' The search restarts from the start of the rewritten text, because the
                        ' replacements changed the positions.
                        tagLocation = parser.GetLocationOfTagByStartText(strSQLText, "addtenantid", True)
                    End While

                    strResult = strSQLText
                Else
                    strResult = strSQLText
                End If
            Else
                strResult = String.Empty
            End If

            Return strResult
        End Function

        ''' <summary>
        ''' Each link yields one join, on its own line, in the order given by GetLinksInOrder.
        ''' Nothing for Links gives an empty string. The link's comma-separated source key columns
        ''' are paired by position with the linked table's key columns.
        ''' </summary>
        Public Overridable Function BuildFromClauseLinks(DataSourceDefinition As FENSALIXDataSourceDataSet, DataViewDefinition As FENSALIXDataViewDataSet, UseOfflineData As Boolean, Links As CCCSQLLanguageWriter_UniqueLinkList, DBInfoDataWillComeFrom As FENSALIXDatabaseConnectInfo, DBInfoQueryWillBeExecutedUsing As FENSALIXDatabaseConnectInfo) As String
            Dim strMainAlias As String = GetDBObjectAlias(DataSourceDefinition)
            Dim sb As New StringBuilder

            If Links IsNot Nothing Then
                For Each link As CCCSQLLanguageWriter_UniqueLink In Links.GetLinksInOrder()
                    sb.AppendLine()
                    Dim iColumnIndex As Integer = 0
                    Dim strSourceAlias As String = ""

                    ' For example, source keys "CustId,Region" and linked keys "Id,Region" with
                    ' link alias c and main alias m give "LEFT JOIN <obj> AS [c]<hint> ON [c].[Id]
                    ' = [m].[CustId] AND [c].[Region] = [m].[Region] ".
                    For Each strColumnName As String In link.LinkKeyColumnFromThisDataSource.Split(","c)
                        Dim rowDataSourceColumn As FENSALIX_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(strColumnName)
                        FENSALIXCheck.CheckCondition(rowDataSourceColumn IsNot Nothing, "DataSourceColumn specified by LinkKeyColumnFromThisDataSource ('{0}') cannot be located in the data source {1}", New Object() {strColumnName, strMainAlias})

                        Dim strSourceColumn As String
                        ' A key column that is itself a linked column chains off an earlier join.
                        ' It uses that join's alias and its chosen column, so the earlier link
                        ' must already be in Links, or the check fails.
                        If rowDataSourceColumn.ColumnType = ColumnType.LinkedColumn Then
                            Dim previousLink As CCCSQLLanguageWriter_UniqueLink = Links.FindLinkedTable(rowDataSourceColumn.LinkKeyColumnFromThisDataSource, rowDataSourceColumn.LinkLinkedTable)
                            FENSALIXCheck.CheckCondition(previousLink IsNot Nothing, "Cannot link to table '{0}' without first linking to table '{1}'", New Object() {link.LinkedTableName, rowDataSourceColumn.LinkLinkedTable})
                            strSourceAlias = previousLink.LinkedTableAlias
                            strSourceColumn = rowDataSourceColumn.LinkColumnToUseFromLinkedTable
                        Else
                            strSourceAlias = strMainAlias
                            strSourceColumn = strColumnName
                        End If

                        Dim strQueryDatabaseName As String = Nothing
                        If DBInfoQueryWillBeExecutedUsing IsNot Nothing Then
                            strQueryDatabaseName = DBInfoQueryWillBeExecutedUsing.LogicalDatabaseName
                        End If

                        ' The database name is taken in this order: the link's own name, then the
                        ' data source's database, then the database the query runs on.
                        Dim strLinkDatabaseName As String = link.LinkDatabaseName
                        If Len(strLinkDatabaseName) = 0 Then
                            If Len(DataSourceDefinition.DataSourceRow.DatabaseName) > 0 Then
                                strLinkDatabaseName = DataSourceDefinition.DataSourceRow.DatabaseName
                            End If
                            If Len(strLinkDatabaseName) = 0 Then
                                strLinkDatabaseName = strQueryDatabaseName
                            End If
                        End If

                        Dim strLinkedObjectName As String = GetObjectNameWithDatabaseNameAndServerName(link.LinkedTableName, strLinkDatabaseName, strQueryDatabaseName, False, Nothing)

                        Dim strJoinFormat As String = ""
                        Dim strJoinType As String = "LEFT"
                        ' A link marked for inner join drops rows with no match, while the default
                        ' LEFT join keeps them.
                        If link.LinkedDataSourceColumn.IsLinkLinkedTableInnerJoin Then
                            strJoinType = "INNER"
                        End If

                        ' As in the main clause, names containing ".dbo." and subqueries starting
                        ' with "(" get no NOLOCK hint.
                        If strLinkedObjectName.ToLower().Contains(".dbo.") OrElse strLinkedObjectName.StartsWith("(") Then
                            strJoinFormat = strJoinType & " JOIN {0} AS {1} ON {1}.{2} = {3}.{4}{5}"
                        Else
                            strJoinFormat = strJoinType & " JOIN {0} AS {1}" & m_SQLFormatter.SQLServerNOLOCKHint & " ON {1}.{2} = {3}.{4}{5}"
                        End If

                        ' The collation is decided for each key column but only placed in the
                        ' first pair's format, through {5}. So only a string-typed first key gets
                        ' it.
                        Dim strCollate As String = ""
                        If FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowDataSourceColumn.CodeDataType) Is GetType(String) Then
                            strCollate = " " & m_SQLFormatter.StringJoinCollateStatement & " "
                        End If

                        ' The linked key column is taken by the same index as the source key. The
                        ' two lists are expected to line up one to one.
                        Dim strLinkedColumn As String = link.LinkedDataSourceColumn.LinkKeyColumnInLinkedTable.Split(","c)(iColumnIndex)
                        Dim strLinkedTableAlias As String = link.LinkedTableAlias

                        If iColumnIndex = 0 Then
                            sb.AppendFormat(strJoinFormat, strLinkedObjectName, m_SQLFormatter.FormatDBObjectName(strLinkedTableAlias), m_SQLFormatter.FormatDBObjectName(strLinkedColumn), m_SQLFormatter.FormatDBObjectName(strSourceAlias), m_SQLFormatter.FormatDBObjectName(strSourceColumn), strCollate)
                        Else
                            sb.AppendFormat(" AND {0}.{1} = {2}.{3} ", m_SQLFormatter.FormatDBObjectName(strLinkedTableAlias), m_SQLFormatter.FormatDBObjectName(strLinkedColumn), m_SQLFormatter.FormatDBObjectName(strSourceAlias), m_SQLFormatter.FormatDBObjectName(strSourceColumn))
                        End If

                        iColumnIndex += 1
                    Next

                    ' The tenant condition uses the source alias of the last key column processed.
                    ' It also accepts linked rows whose TenantID is 0, so those rows match every
                    ' tenant.
                    If UseMultiTenantID Then
                        sb.AppendFormat(" AND ({0}.{2} = {1}.{2} OR {0}.{2} = 0)", m_SQLFormatter.FormatDBObjectName(link.LinkedTableAlias), m_SQLFormatter.FormatDBObjectName(strSourceAlias), m_SQLFormatter.FormatDBObjectName("TenantID"))
                    End If
                Next
            End If

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Passes Nothing for both the column and the sanitise flag, so the shared default decides
        ''' sanitising.
        ''' </summary>
        Public Function FormatColumnExpression(ColumnExpressionText As String, ColumnType As ColumnType, DataType As Type, [Operator] As FilterOperator) As String
            Return FormatColumnExpression(ColumnExpressionText, ColumnType, DataType, [Operator], Nothing, Nothing)
        End Function

        ''' <summary>
        ''' Shared across all instances. It applies whenever a caller leaves SanitiseSQLValues
        ''' unset.
        ''' </summary>
        Public Shared Property SanitiseSQLValuesByDefault As Boolean

        ''' <summary>
        ''' The column type decides the formatting. Plain and read-only columns go to
        ''' GetColumnExpression, which gets a length limit when the column has one. Expression
        ''' columns get tag replacement, optional sanitising and FormatExpression. SQL-only
        ''' expressions also go through FixColumnExpression. Hard-coded values are formatted as
        ''' filter values. Linked, percentage and any other types are returned as given.
        ''' </summary>
        Public Overridable Function FormatColumnExpression(ColumnExpressionText As String, ColumnType As ColumnType, DataType As Type, [Operator] As FilterOperator, col As ICCCAvailableColumn, SanitiseSQLValues As Boolean?) As String
            If Not SanitiseSQLValues.HasValue Then
                SanitiseSQLValues = SanitiseSQLValuesByDefault
            End If

            ' For a date "in list" filter whose text has "[" as its second character and ends with
            ' "]", the first character is dropped. Because Mid counts from 1, IndexOf + 1 equals
            ' 2. For example, "'[a]" becomes "[a]".
            If ColumnExpressionText IsNot Nothing AndAlso DataType = GetType(Date) AndAlso [Operator] = FilterOperator.OperatorInList AndAlso ColumnExpressionText.IndexOf("["c) = 1 AndAlso ColumnExpressionText.EndsWith("]") Then
                ColumnExpressionText = Mid(ColumnExpressionText, ColumnExpressionText.IndexOf("["c) + 1, ColumnExpressionText.Length)
            End If

            Dim strResult As String

            Select Case ColumnType
                Case ColumnType.DBColumn, ColumnType.ReadOnlyColumn
                    If col IsNot Nothing AndAlso col.MaxTextLength.HasValue Then
                        strResult = m_SQLFormatter.GetColumnExpression(ColumnExpressionText, DataType, col.MaxTextLength.Value)
                    Else
                        strResult = m_SQLFormatter.GetColumnExpression(ColumnExpressionText, DataType, Nothing)
                    End If

                Case ColumnType.ExpressionColumn
                    ColumnExpressionText = ReplaceSystemValueTags(ColumnExpressionText, [Operator], False, DataType)
                    ' List operators need a parenthesised expression, so one is added if it is
                    ' missing.
                    If [Operator] = FilterOperator.OperatorInList OrElse [Operator] = FilterOperator.OperatorNotInList Then
                        ColumnExpressionText = FENSALIXStringLibrary.EnsureStringIsEnclosed(ColumnExpressionText, "(", ")")
                    End If
                    If SanitiseSQLValues.GetValueOrDefault() Then
                        ColumnExpressionText = m_SQLFormatter.SanitiseSQLExpressionString(ColumnExpressionText)
                    End If
                    strResult = m_SQLFormatter.FormatExpression(ColumnExpressionText)

                Case ColumnType.SQLOnlyExpressionColumn
                    ColumnExpressionText = ReplaceSystemValueTags(ColumnExpressionText, [Operator], False, DataType)
                    If [Operator] = FilterOperator.OperatorInList OrElse [Operator] = FilterOperator.OperatorNotInList Then
                        ' Unlike the expression case, empty SQL-only text is left empty rather
                        ' than turned into "()".
                        If Len(ColumnExpressionText) > 0 Then
                            ColumnExpressionText = FENSALIXStringLibrary.EnsureStringIsEnclosed(ColumnExpressionText, "(", ")")
                        End If
                    End If
                    If SanitiseSQLValues.GetValueOrDefault() Then
                        ColumnExpressionText = m_SQLFormatter.SanitiseSQLExpressionString(ColumnExpressionText)
                    End If
                    ColumnExpressionText = m_SQLFormatter.FixColumnExpression(ColumnExpressionText)
                    strResult = ColumnExpressionText

                Case ColumnType.HardCodedValue
                    ColumnExpressionText = ReplaceSystemValueTags(ColumnExpressionText, [Operator], False, DataType)
                    strResult = m_SQLFormatter.FormatFilterValue(DataType, ColumnExpressionText, [Operator], True, col, True)

                Case ColumnType.LinkedColumn
                    strResult = ColumnExpressionText

                Case ColumnType.Percentage
                    strResult = ColumnExpressionText

                Case Else
                    strResult = ColumnExpressionText
            End Select

            Return strResult
        End Function

        ''' <summary>
        ''' Instance wrapper that supplies this writer's own formatter to the shared version.
        ''' </summary>
        Public Overridable Function FormatColumnValueForAggregateFunctionInner(AggFunc As AggregateFunction?, ColumnExpression As String, ColumnExpressionIsActualColumn As Boolean, ColumnDataType As Type, Optional ReportColumn As FENSALIX_Report_ColumnRow = Nothing, Optional IncludeSuffix As Boolean = False) As String
            Return FormatColumnValueForAggregateFunction(m_SQLFormatter, AggFunc, ColumnExpression, ColumnExpressionIsActualColumn, ColumnDataType, ReportColumn, IncludeSuffix)
        End Function

        ''' <summary>
        ''' The branches are tested in order, and the first match wins. A Nothing AggFunc makes the
        ''' VB comparisons false, so it skips the boolean and count branches. The column type
        ''' defaults to HardCodedValue unless the report column sets one.
        ''' </summary>
        Public Shared Function FormatColumnValueForAggregateFunction(SQLFormatter As CCCSQLLanguageFormatter, AggFunc As AggregateFunction?, ColumnExpression As String, ColumnExpressionIsActualColumn As Boolean, ColumnDataType As Type, Optional ReportColumn As FENSALIX_Report_ColumnRow = Nothing, Optional IncludeSuffix As Boolean = False) As String
            Dim strResult As String
            Dim colType As ColumnType = ColumnType.HardCodedValue

            If ReportColumn IsNot Nothing AndAlso ReportColumn.ColumnExpressionType.HasValue Then
                colType = ReportColumn.ColumnExpressionType.Value
            End If

            ' For every formatter except the ADO.NET one, a boolean used in Sum, Average, Min or
            ' Max becomes a 1/0 CASE expression so numeric aggregates can work on it. The CASE
            ' rewrite is skipped when a suffix is requested.
            If Not TypeOf SQLFormatter Is CCCSQLLanguageFormatterADONET AndAlso ColumnDataType Is GetType(Boolean) AndAlso Not IncludeSuffix AndAlso (AggFunc = AggregateFunction.Sum OrElse AggFunc = AggregateFunction.Average OrElse AggFunc = AggregateFunction.Min OrElse AggFunc = AggregateFunction.Max) Then
                strResult = "CASE WHEN " & FENSALIXStringLibrary.EnsureStringIsEnclosed(ColumnExpression, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd) & " = 1 THEN 1 ELSE 0 END"
            ElseIf AggFunc = AggregateFunction.Count Then
                strResult = "*"
            ElseIf colType = ColumnType.DBColumn Then
                ' Text that starts with CAST, or that contains the opening enclose character after
                ' its first position, is taken as already formatted. For example, "t.[Amount]" is
                ' kept, while "Amount" is enclosed. A leading "[" at index 0 does not count as
                ' already formatted.
                If ColumnExpression.StartsWith("CAST", StringComparison.OrdinalIgnoreCase) OrElse ColumnExpression.IndexOf(SQLFormatter.DBObjectEncloseCharBegin) > 0 Then
                    strResult = ColumnExpression
                Else
                    strResult = FENSALIXStringLibrary.EnsureStringIsEnclosed(ColumnExpression, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
                End If
            ElseIf ColumnExpressionIsActualColumn Then
                strResult = FENSALIXStringLibrary.EnsureStringIsEnclosed(ColumnExpression, SQLFormatter.DBObjectEncloseCharBegin, SQLFormatter.DBObjectEncloseCharEnd)
            Else
                strResult = ColumnExpression
            End If

            Return strResult
        End Function

    End Class

End Namespace
