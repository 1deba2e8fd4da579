Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Builds server-side SELECT expressions for data source columns, one per column, each ending with
''' the column's own name as its result name unless noted otherwise.
''' </summary>
Public Class CCCSQLLanguageFormatterDB
    Inherits CCCSQLLanguageFormatter

    ''' <summary>
    ''' Build the SQL expression that selects the given data source column
    ''' </summary>
    ''' <param name="rowDataSourceColumn"></param>
    ''' <param name="UseOfflineData"></param>
    ''' <param name="DataSourceDefinition"></param>
    ''' <param name="Links"></param>
    ''' <param name="UseLocalCopiesOfValues"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Overrides Function GetColumnSQL(ByVal rowDataSourceColumn As FENSALIX_DataSource_ColumnRow,
     ByVal UseOfflineData As Boolean, ByVal DataSourceDefinition As FENSALIXDataSourceDataSet,
     ByVal Links As CCCSQLLanguageWriter_UniqueLinkList,
     ByVal UseLocalCopiesOfValues As Boolean) As String
        Dim ret As String
        Dim GetDBObjectAlias_MainTableInDataSource As String
        Dim LinkedTableAlias As String
        Dim ColumnName As String
        Dim ColumnType As ColumnType?

        ret = ""

        ' DataType is used only by the HardCoded branch.
        Dim DataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowDataSourceColumn.CodeDataType)

        ColumnName = rowDataSourceColumn.DataSourceColumnName
        ColumnType = rowDataSourceColumn.ColumnType

        ' This is set before the offline check and the type branches, so a column with a local
        ' copy is read as Regular, whatever its configured type.
        If UseLocalCopiesOfValues AndAlso rowDataSourceColumn.HasLocalCopyOfValue Then
            ' This particular data source column acts like a Regular column if we
            ' are creating a list of events
            ColumnType = FENSALIXDataLibrary.ColumnType.Regular
        End If

        ' Offline data takes precedence over every column type and over the local-copy handling.
        ' The offline table alias is used with the plain column name, with no data-type conversion
        ' and no alias.
        If UseOfflineData AndAlso ShouldColumnBeAvailableOffline(rowDataSourceColumn, DataSourceDefinition) Then
            Dim OfflineDBObjectAlias As String =
             GetDBObjectAlias(DataSourceDefinition, True)
            ' Build the expression that returns data from the table.  
            ' Create the table/alias part of the expression
            Dim OfflineTableName As String = OfflineDBObjectAlias
            ' Add the column name to the SELECT portion of the SQL Statement
            ret = FormatDBObjectName(OfflineTableName) & "." & FormatDBObjectName(ColumnName)
            Return ret
        End If

        GetDBObjectAlias_MainTableInDataSource =
         GetDBObjectAlias(DataSourceDefinition, False)

        If ColumnType = FENSALIXDataLibrary.ColumnType.Regular OrElse
         ColumnType = FENSALIXDataLibrary.ColumnType.HasDefault Then

            ' No joining needs to be done.  We will select the field from "this" 
            ' table.
            If UseLocalCopiesOfValues AndAlso
             rowDataSourceColumn.HasLocalCopyOfValue Then
                ' The value for this column is stored in a hidden column by the same
                ' name as the current column but with a prefix of "__" added
                Dim ActualColumnName As String = "__" & ColumnName
                ' Add the column name to the SELECT portion of the SQL Statement
                ret = FormatDBObjectName(GetDBObjectAlias_MainTableInDataSource) &
                 "." & FormatDBObjectName(ActualColumnName)
                ' The third argument is False here, while the plain Regular path passes True, and
                ' the alias is appended directly afterwards.
                ret = ChangeServerColumnSQLForDataType(ret, rowDataSourceColumn, False)
                ret = ret & " AS " & FormatDBObjectName(ColumnName)
            Else
                ' Use the actual value from the table itself
                ' Add the column name to the SELECT portion of the SQL Statement
                ret = FormatDBObjectName(GetDBObjectAlias_MainTableInDataSource) &
                 "." & FormatDBObjectName(ColumnName)
                ret = ChangeServerColumnSQLForDataType(ret, rowDataSourceColumn, True)
            End If

        ElseIf ColumnType = FENSALIXDataLibrary.ColumnType.Linked Then
            FENSALIXCheck.CheckCondition(Len(rowDataSourceColumn.LinkLinkedTable) > 0,
             "LinkLinkedTable should not be NULL for a linked " &
             "column type data source column ({0})", rowDataSourceColumn.Caption)
            FENSALIXCheck.CheckCondition(Len(rowDataSourceColumn.LinkKeyColumnFromThisDataSource) > 0,
             "LinkKeyColumnFromThisDataSource should not be NULL for a linked " &
             "column type data source column ({0})", rowDataSourceColumn.Caption)

            FENSALIXCheck.CheckCondition(Len(rowDataSourceColumn.LinkKeyColumnInLinkedTable) > 0,
             "LinkKeyColumnInLinkedTable should not be NULL for a linked " &
             "column type data source column ({0})", rowDataSourceColumn.Caption)

            FENSALIXCheck.CheckCondition(Len(rowDataSourceColumn.LinkColumnToUseFromLinkedTable) > 0,
             "LinkColumnToUseFromLinkedTable should not be NULL for a linked " &
             "column type data source column ({0})", rowDataSourceColumn.Caption)

            Dim TheLink As CCCSQLLanguageWriter_UniqueLink

            ' We will find the link alias to use for the table that we are 
            ' getting the value from
            TheLink = Links.FindLinkedTable(rowDataSourceColumn.LinkKeyColumnFromThisDataSource,
             rowDataSourceColumn.LinkLinkedTable)

            ' Split always returns at least one element, so the link check below runs even when
            ' the key holds no comma. Every pass builds the same expression from the same link.
            For Each KeyColumnFromThisDataSource As String In
             rowDataSourceColumn.LinkKeyColumnFromThisDataSource.Split(",".ToCharArray)

                FENSALIXCheck.CheckCondition(TheLink IsNot Nothing, "Couldn't find link for data source column {0}",
                 rowDataSourceColumn.Caption)

                ' Add the column name to the SELECT portion of the SQL Statement
                LinkedTableAlias = TheLink.LinkedTableAlias

                ret = String.Format("{0}.{1}",
                 FormatDBObjectName(LinkedTableAlias),
                 FormatDBObjectName(rowDataSourceColumn.LinkColumnToUseFromLinkedTable))
                ret = ChangeServerColumnSQLForDataType(ret, rowDataSourceColumn, True)

                Dim AliasPart As String = String.Format(" AS {0}", FormatDBObjectName(ColumnName))
                ' ChangeServerColumnSQLForDataType may already end the expression with this AS
                ' clause, so the alias is appended only when it is missing.
                If Not ret.EndsWith(AliasPart) Then
                    ret = ret & AliasPart
                End If
            Next
        ElseIf ColumnType = FENSALIXDataLibrary.ColumnType.Expression OrElse ColumnType = VallaDor.ColumnType.SQLOnlyExpressionColumn Then
            Dim Expression As String = GetColumnSQL_ColumnExpressionText(rowDataSourceColumn)

            ' The field is based on an expression.
            ' Add it to the SELECT statement with an alias of the field name.
            If Len(Expression) = 0 Then
                ' Empty expression text, including a null ColumnExpressionText, which
                ' ProcessTenantLink turns into an empty string, selects NULL under the column
                ' name.
                ret = String.Format("NULL AS {0}", FormatDBObjectName(ColumnName))
            Else
                ' When the data is not offline, the snapshot ID virtual column always selects
                ' NULL. Its expression text is used only with offline data.
                If Not UseOfflineData AndAlso ColumnName.Equals(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
                    ret = String.Format("{0} AS {1}", FormatExpression("NULL"), FormatDBObjectName(ColumnName))
                Else
                    ret = String.Format("{0} AS {1}", FormatExpression(Expression), FormatDBObjectName(ColumnName))
                End If
            End If
        ElseIf ColumnType = FENSALIXDataLibrary.ColumnType.Hidden Then
            ' Add it to the SELECT statement as NULL.  We add it to the DB query
            ' because it is a placeholder for a column that is not
            ' defined in the DataSourceColumn table (but exists in the actual
            ' Microsoft SQL database).
            ret = String.Format("NULL AS {0}", FormatDBObjectName(ColumnName))
        ElseIf ColumnType = FENSALIXDataLibrary.ColumnType.HardCoded Then
            Dim Expression As String = GetColumnSQL_ColumnExpressionText(rowDataSourceColumn)

            ' The field is based on an expression.
            ' Add it to the SELECT statement with an alias of the field name.
            If Len(Expression) = 0 Then
                ret = String.Format("NULL AS {0}", FormatDBObjectName(ColumnName))
            Else
                ' A hard-coded expression is a literal value, formatted for the column's data type
                ' the way a filter value is, and is not SQL text.
                ret = String.Format("{0} AS {1}", FormatFilterValue(DataType, Expression, FilterOperator.OperatorEquals, True), FormatDBObjectName(ColumnName))
            End If
        End If

        ' A column type that matches none of the branches returns an empty string.
        Return ret
    End Function

    Public Overridable Function GetColumnSQL_ColumnExpressionText(ByVal rowDataSourceColumn As FENSALIX_DataSource_ColumnRow) As String
        Dim ExpressionText As String = ProcessTenantLink(rowDataSourceColumn.ColumnExpressionText)

        Return GetColumnSQL_ColumnExpressionTextReplaceTags(ExpressionText, rowDataSourceColumn)
    End Function

    ''' <summary>
    ''' Override function to allow the derived class to replace tag values that must be
    ''' evaluated in a particular context
    ''' </summary>
    ''' <param name="ExpressionText"></param>
    ''' <param name="rowDataSourceColumn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetColumnSQL_ColumnExpressionTextReplaceTags(ByVal ExpressionText As String,
     ByVal rowDataSourceColumn As FENSALIX_DataSource_ColumnRow) As String
        Dim ConnectInfo As FENSALIXDatabaseConnectInfo

        ' A tag is removed only when its database has no connection info. When the database is
        ' configured, the main and message store databases' tags are given their names here: the
        ' columns the metadata adds name them, and are read while the system values themselves load.
        If ExpressionText IsNot Nothing Then
            ' Check for system values.  If there is no Message Store database then 
            ' we cannot process the lines with the message store value (we take out those lines instead)
            If ExpressionText.IndexOf("<systemvalue:MessageStoreDatabase>",
             StringComparison.OrdinalIgnoreCase) >= 0 Then
                ConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()
                If ConnectInfo Is Nothing Then
                    ExpressionText = RemoveLinesWithThisTag(ExpressionText, "<systemvalue:MessageStoreDatabase>")
                Else
                    ExpressionText = FENSALIXStringLibrary.Replace(ExpressionText, "<systemvalue:MessageStoreDatabase>", ConnectInfo.PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase)
                End If
            End If
            If FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo IsNot Nothing Then
                ExpressionText = FENSALIXStringLibrary.Replace(ExpressionText, "<systemvalue:MainDatabase>", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase)
            End If

            If ExpressionText.IndexOf("<systemvalue:OfflineDatabase>",
             StringComparison.OrdinalIgnoreCase) >= 0 Then
                ' The offline database is looked up for the main system database's logical name.
                ConnectInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName)
                If ConnectInfo Is Nothing Then
                    ExpressionText = RemoveLinesWithThisTag(ExpressionText, "<systemvalue:OfflineDatabase>")
                End If
            End If
        End If
        Return ExpressionText
    End Function

    Private Function RemoveLinesWithThisTag(ByVal Expression As String,
     ByVal Tag As String) As String
        Dim ret As New Text.StringBuilder
        ' Blank lines are dropped and every kept line, including the last, ends with CRLF. For
        ' example, "A\nB <tag>\nC" becomes "A\r\nC\r\n". The tag match ignores case.
        Dim Lines() As String = Expression.Split(New String() {vbCrLf, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        For Each Line As String In Lines
            If Line.IndexOf(Tag, StringComparison.OrdinalIgnoreCase) < 0 Then
                ret.Append(Line & vbCrLf)
            End If
        Next

        Return ret.ToString
    End Function

    Public Function ProcessTenantLink(ByVal columnExpressionText As String) As String
        If columnExpressionText IsNot Nothing Then
            ' This is a quick case-insensitive test before the document parser is used.
            If columnExpressionText.ToLower.Contains("addtenantlink") Then
                Dim document As FENSALIXDocumentParser = New FENSALIXDocumentRichTextParser()
                Dim tag As FENSALIXTagLocation = document.GetLocationOfTagByStartText(columnExpressionText, "addtenantlink:", True)

                While tag IsNot Nothing
                    Dim tagText As String = tag.GetTextAtLocation()
                    Dim colon As Integer = tagText.IndexOf(":")
                    Dim comma As Integer = tagText.IndexOf(",")
                    ' The tag text must contain a colon, then a comma, then a ">" after that
                    ' comma. Otherwise Substring gets a negative length and throws. For tag text
                    ' like "<addtenantlink: [Orders], Customers>", the table names are Orders and
                    ' Customers.
                    Dim tableName1 As String = tagText.Substring(colon + 1, tagText.IndexOf(",", colon) - colon - 1)
                    tableName1 = tableName1.Trim
                    tableName1 = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tableName1, "[", "]")
                    tableName1 = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tableName1, "`", "`")
                    Dim tableName2 As String = tagText.Substring(comma + 1, tagText.IndexOf(">", comma) - comma - 1)
                    tableName2 = tableName2.Trim
                    tableName2 = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tableName2, "[", "]")
                    tableName2 = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(tableName2, "`", "`")

                    Dim TenantIDColumnName As String = "TenantID"

                    If FENSALIXFeatures.UseMultiTenantID Then
                        ' Each tag becomes "AND Orders.TenantID = Customers.TenantID", with every
                        ' name passed through FormatDBObjectName. Without multi-tenancy the tag is
                        ' removed.
                        columnExpressionText = columnExpressionText.Replace(tagText,
                                                                            "AND " &
                                                                            FormatDBObjectName(tableName1) &
                                                                            "." &
                                                                            FormatDBObjectName(TenantIDColumnName) &
                                                                            " = " &
                                                                            FormatDBObjectName(tableName2) &
                                                                            "." &
                                                                            FormatDBObjectName(TenantIDColumnName))
                    Else
                        columnExpressionText = columnExpressionText.Replace(tagText, "")
                    End If

                    ' Search again in the rewritten text, because the replacement moves positions.
                    ' Replace removes every copy of the same tag text at once.
                    tag = document.GetLocationOfTagByStartText(columnExpressionText, "addtenantlink:", True)
                End While

                Return columnExpressionText
            Else
                Return columnExpressionText
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' If DataViewColumnName stands for a column that is from a linked 
    ''' table and this column name needs to use the link's alias then 
    ''' return the name of the column with its link's alias (as opposed
    ''' to the main table's alias.
    ''' </summary>
    ''' <param name="DataViewColumnName"></param>
    ''' <param name="MainDBObjectAlias"></param>
    ''' <param name="ChangeLinkedDataSourceColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetColumnNameWithAlias(ByVal DataViewColumnName As String,
     ByVal MainDBObjectAlias As String,
     ByVal ChangeLinkedDataSourceColumns As Boolean) As String
        Dim ColumnLinkAlias As String
        Dim ColumnName As String

        If ChangeLinkedDataSourceColumns AndAlso
         CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(DataViewColumnName) Then
            ' The filter column is really in a different table than
            ' the main table (it is really associated with a joined table).
            ColumnLinkAlias = CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(DataViewColumnName)
            ColumnName = CCCbaseAvailableColumnsDataSet.GetColumnLinkColumnName(DataViewColumnName)
            ' A linked column is qualified by its link's alias and linked column name, not by the
            ' main table alias.
            Return FormatDBObjectName(ColumnLinkAlias) & "." & FormatDBObjectName(ColumnName)
        Else
            ' The filter column is part of the main table
            If Len(MainDBObjectAlias) = 0 Then
                Return FormatDBObjectName(DataViewColumnName)
            Else
                ' MainDBObjectAlias is used as given, without FormatDBObjectName, so it must
                ' already be formatted. An empty alias gives the bare column name.
                Return MainDBObjectAlias & "." & FormatDBObjectName(DataViewColumnName)
            End If
        End If
    End Function

    Friend Overrides Function FilterOperatorGetExpression(ByVal Value As FilterOperator, ByVal Column As ICCCAvailableColumn) As String
        If Column Is Nothing Then
            Return MyBase.FilterOperatorGetExpression(Value, Column)
        End If
        Select Case Value
            Case FilterOperator.OperatorEquals, FilterOperator.OperatorNotEquals
                ' For a string type with no MaxTextLength, for example "System.String", both
                ' Equals and NotEquals produce the LIKE expression.
                If Not Column.MaxTextLength.HasValue AndAlso Len(Column.CodeDataType) > 0 AndAlso Column.CodeDataType.EndsWith("string", StringComparison.OrdinalIgnoreCase) Then
                    'there's a good chance actual data is truncated from the database as it sits, so don't test for equality.
                    Return MyBase.FilterOperatorGetExpression(FilterOperator.OperatorLike, Column)
                Else
                    Return MyBase.FilterOperatorGetExpression(Value, Column)
                End If

            Case Else
                Return MyBase.FilterOperatorGetExpression(Value, Column)
        End Select
    End Function

End Class
