Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Namespace DataAccess

    Partial Public Class CCCSQLLanguageWriter


        Public Overridable Function BuildSQLForSearchScore([View] As FENSALIXDataViewDataSet, DataSourceDefinition As FENSALIXDataSourceDataSet, FilterRows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow), AvailableColumns As ICCCAvailableColumnList, ByVal InnerSelectQuerySQL_ExpressionColumns As String) As String
            'Returns the full DB query
            Dim ObjectAlias = GetDBObjectAlias(DataSourceDefinition)

            Dim stbSearchScoreExpression As New StringBuilder
            Dim TotalTextFind As Integer, TotalTextScoreSoFar As Integer

            'Get Text Based Filters
            TotalTextFind = 0 : TotalTextScoreSoFar = 0

            For Each dr In FilterRows
                ' Only filter rows using the Search For operator with non-blank search text
                ' take part in scoring.
                If dr._Operator = FilterOperator.OperatorSearchFor AndAlso Len(Trim(dr.Expression2)) > 0 Then


                    Dim ColumnsToSearchOn = GetColumnsToSearchOn([View], DataSourceDefinition, dr, AvailableColumns)
                    For Each Column In ColumnsToSearchOn
                        'We will only get text columns in the list at this stage

                        Dim dataType As Type
                        ' A column without a CodeDataType is scored as text.
                        If Column IsNot Nothing AndAlso Len(Column.CodeDataType) <> 0 Then
                            dataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Column.CodeDataType)
                        Else
                            dataType = GetType(String)
                        End If

                        Dim ScoreSQL As String = ""
                        If dataType Is GetType(String) Then
                            ScoreSQL = GetScoreSQLForTextField(dr, Column, Column?.MaxTextLength)
                        ElseIf dataType Is GetType(Date) Then
                            ScoreSQL = GetScoreSQLForDateField(dr, Column, dataType)

                        ElseIf dataType Is GetType(TimeSpan) Then
                            ScoreSQL = GetScoreSQLForField(dr, Column, dataType)
                        Else
                            ScoreSQL = GetScoreSQLForField(dr, Column, dataType)
                        End If

                        ' A column whose score is empty or the literal "0" adds no term and does
                        ' not raise the divisor, so columns that cannot match do not lower the
                        ' result.
                        If Len(ScoreSQL) > 0 AndAlso ScoreSQL <> "0" Then
                            TotalTextFind += dr.SearchForFactor
                            If stbSearchScoreExpression.Length > 0 Then
                                stbSearchScoreExpression.Append(" + ")
                            End If
                            stbSearchScoreExpression.AppendLine(ScoreSQL)
                        End If
                    Next Column
                End If
            Next dr

            ' With no scoring terms the expression still needs an operand, giving CAST(((0) / 1)
            ' AS ...), so every row scores 0.
            If stbSearchScoreExpression.Length = 0 Then
                stbSearchScoreExpression.Append("0")
            End If

            stbSearchScoreExpression.Insert(0, "CAST(((")
            stbSearchScoreExpression.Append(") / ")
            ' The divisor is the row's SearchForFactor added once for every column that produced a
            ' score. With two columns searched at factor 2, the summed score is divided by 4. A
            ' divisor of 0 is written as 1 so the SQL never divides by zero.
            If (TotalTextFind + TotalTextScoreSoFar) = 0 Then
                stbSearchScoreExpression.Append("1")
            Else
                stbSearchScoreExpression.Append(TotalTextFind + TotalTextScoreSoFar)
            End If
            ' The cast makes the score a whole number in the formatter's integer type.
            stbSearchScoreExpression.Append(") AS " & m_SQLFormatter.TypeNameForCastAsInteger & ") ")

            ' The caller's SQL becomes the FROM source of a new subquery that keeps every column
            ' and adds the score column, aliased with the data source alias. The text passed in
            ' must therefore be valid directly after FROM. The parameter is ByVal, so only the
            ' returned text carries the change.
            InnerSelectQuerySQL_ExpressionColumns = $"(SELECT *, {stbSearchScoreExpression.ToString} AS {FENSALIXDataTable.SearchScoreColumnName}" & vbCrLf &
                                                    $"FROM {InnerSelectQuerySQL_ExpressionColumns}" & vbCrLf &
                                                    $") AS {ObjectAlias}"

            Return InnerSelectQuerySQL_ExpressionColumns

        End Function

        ''' <summary>
        ''' Blank Expression1 means every description column of the data source. Otherwise it names
        ''' one column or a comma-separated list. An unknown name throws a FENSALIXBusinessException
        ''' rather than being skipped. A name listed twice is added twice, so its score counts
        ''' twice.
        ''' </summary>
        Protected Overridable Function GetColumnsToSearchOn(View As FENSALIXDataViewDataSet, DataSourceDefinition As FENSALIXDataSourceDataSet, FilterRow As FENSALIX_DataView_FilterExpressionRow, AvailableColumns As ICCCAvailableColumnList) As IEnumerable(Of ICCCAvailableColumn)
            'Returns the list of columns to search on
            Dim ColumnsToSearchOn As New List(Of ICCCAvailableColumn)

            If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(FilterRow.Expression1) Then
                'Add all the description columns of the data source
                Dim MainDataViewRow = View.GetMainDataViewRow()

                Dim screenColumns As IEnumerable(Of FENSALIX_DataSource_ColumnRow)
                screenColumns = DataSourceDefinition.Columns.GetDescriptionColumns

                For Each descriptionColumn In screenColumns
                    ColumnsToSearchOn.Add(descriptionColumn)
                Next descriptionColumn
            ElseIf FilterRow.Expression1.Contains(",") Then
                Dim ColumnsToSearch = FilterRow.Expression1.Split(","c)
                For Each columnName In ColumnsToSearch
                    Dim column = AvailableColumns.FindByColumnName(columnName.Trim)
                    If column Is Nothing Then
                        Throw New FENSALIXBusinessException("Invalid Filter Search Column:" & columnName)
                    End If
                    ColumnsToSearchOn.Add(column)
                Next
            Else
                ' A single name is looked up without trimming, unlike names in a list.
                Dim column = AvailableColumns.FindByColumnName(FilterRow.Expression1)
                If column Is Nothing Then
                    Throw New FENSALIXBusinessException("Invalid Filter Search Column:" & FilterRow.Expression1)
                End If
                ColumnsToSearchOn.Add(column)
            End If

            Return ColumnsToSearchOn
        End Function

        Protected Overridable Function GetScoreSQLForTextField(rowExpr As FENSALIX_DataView_FilterExpressionRow, Column As ICCCAvailableColumn, MaxTextLength As Integer?) As String
            Dim ColumnName = Column.ColumnName
            Dim FieldName = m_SQLFormatter.FormatDBObjectName(ColumnName)
            ' Casting to text lets any column be compared as a string, and RTRIM stops trailing
            ' blanks from defeating the equality and prefix tests.
            FieldName = String.Format("RTRIM(CAST({0} AS {1}))", FieldName, m_SQLFormatter.TypeNameForCastAsString)

            Dim TextToSearch As String = rowExpr.Expression2

            'Remove any enclosed single quotes if present
            TextToSearch = Trim(TextToSearch)
            TextToSearch = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TextToSearch, "'", "")
            TextToSearch = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TextToSearch, "", "'")

            'Get full match score and check for a match on the full string
            Dim FullMatchText As String = SQLLanguageFormatter.SanitiseSQLValueString(TextToSearch, False)
            Dim MatchScoreExpression As New StringBuilder
            Dim TotalNumberOfWords As Integer = 0
            'Look for exact matches on each word in the text entered
            If Len(TextToSearch) > 0 Then

                'Replace , with space as we won't have commas.  Attempt to support '4,23,44 etc.
                Dim TextValues() As String = TextToSearch.Replace(",", " ").Split(" "c)
                For Each TextValue In TextValues
                    'Remove spaces as {x} should have been passed if we want to look for a phrase i.e. {fire safety}
                    'The spaces don't work
                    TextValue = TextValue.Replace(" ", "")

                    If Len(TextValue) > 0 Then
                        'Remove any enclosed single quotes if present
                        TextValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TextValue, "'", "")
                        TextValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TextValue, "", "'")
                        TextValue = SQLLanguageFormatter.SanitiseSQLValueString(TextValue, False)

                        ' The token count passed on includes empty tokens from repeated
                        ' separators, so "a,,b" gives 3.
                        Dim ScoreSQL As String = GetScoreSQLForTextField_Sub(FieldName, TextValue, MaxTextLength, TextValues.Count)
                        ' Words in TextSearchWordsToIgnore return Nothing, so they neither add a
                        ' term nor count toward the average.
                        If Len(ScoreSQL) > 0 Then
                            TotalNumberOfWords += 1

                            If MatchScoreExpression.Length > 0 Then
                                MatchScoreExpression.Append(" + ")
                            End If
                            MatchScoreExpression.Append(ScoreSQL)
                        End If

                    End If
                Next
            End If

            ' Word scores are averaged, so "fire safety" gives ((fire term) + (safety term)) / 2.
            If TotalNumberOfWords > 0 Then
                MatchScoreExpression.Insert(0, "(")
                MatchScoreExpression.Append(") / ").Append(TotalNumberOfWords)
            Else
                'We should always have some score since this class is designed to create the part of the query that returns a value
                MatchScoreExpression.Append("0")
            End If

            'Determine the full match expression
            If TotalNumberOfWords = 0 OrElse TotalNumberOfWords > 1 Then
                'Add match score for full match
                Dim RN As String = vbCrLf
                ' The phrase-level CASE is only wrapped around zero or several words, because a
                ' single word's own CASE already tests equality and prefix. Phrase tests come
                ' first. An exact match of the whole text scores 100, a prefix 95 and a contained
                ' phrase 90. Only rows failing all of them fall to the ELSE with the word average.
                Dim SQLTemplateText As String = "CASE WHEN {0} IS NULL THEN 0 " & RN &
                                                "WHEN {0} = '" & FullMatchText & "' THEN 100 " & RN &
                                                "WHEN {0} LIKE '" & FullMatchText & "%' THEN 95 " & RN &
                                                GetScoreSQLForTextField_OtherMatches(FieldName, TextToSearch, MaxTextLength, False, TotalNumberOfWords) & RN &
                                                "ELSE "

                ' Formatting with FieldName fills every {0}, including those in the clauses from
                ' GetScoreSQLForTextField_OtherMatches.
                MatchScoreExpression.Insert(0, RN & String.Format(SQLTemplateText, FieldName) & RN)
                MatchScoreExpression.Append(RN & "END")
            End If
            'Apply search for factor for expression
            MatchScoreExpression.Append(" * " & rowExpr.SearchForFactor.ToString & " ")

            ' SearchForFactor multiplies the whole expression, and BuildSQLForSearchScore divides
            ' it back out through its divisor.
            Return MatchScoreExpression.ToString
        End Function

        ''' <summary>
        ''' This list is shared by every instance; it starts empty, so no word is ignored until one is added.
        ''' Entries only match when lower case, because lookups use the lower-cased value with the
        ''' list's case-sensitive Contains.
        ''' </summary>
        Public Shared Property TextSearchWordsToIgnore As New List(Of String)

        ''' <summary>
        ''' Returns Nothing for ignored words. Otherwise it returns a CASE giving 100 for an exact
        ''' match, 90 for a prefix, then the lower partial scores, else 0.
        ''' </summary>
        Protected Overridable Function GetScoreSQLForTextField_Sub(ColumnName As String, TextValue As String, MaxTextLength As Integer?, TotalNumberOfWords As Integer) As String
            Dim RN As String = vbCrLf

            'Sanitise the values in the SQL
            Dim NewTextValue As String = SQLLanguageFormatter.SanitiseSQLValueString(TextValue, True)
            Dim ReturnValue As String = Nothing
            If Not TextSearchWordsToIgnore.Contains(NewTextValue.ToLower) Then
                'Do not include any values that need to be ignored
                'Values like to so it does not have a score of 0 within a string like "the dog barked to all"

                ReturnValue = "(CASE " & RN

                'When doing a full match the column only contains this value
                ReturnValue &= "WHEN {0} = '" & NewTextValue & "' THEN 100 " & RN

                '-- When doing a left match the column begins with this value
                ReturnValue &= "WHEN {0} LIKE '" & NewTextValue & "%' THEN 90 " & RN

                ' Give 'any' text match score of 30  (direct match any words or part words)
                ReturnValue &= GetScoreSQLForTextField_OtherMatches(ColumnName, TextValue, MaxTextLength, True, TotalNumberOfWords) & RN

                ReturnValue &= "ELSE 0 END)" & RN

                'To use in IF statements we prepare both the columnName and the value
                Dim FormattedValue = FormatColumnExpression(NewTextValue, ColumnType.HardCodedValue, GetType(String), FilterOperator.OperatorEquals)

                'Apply any values
                ReturnValue = String.Format(ReturnValue, ColumnName, FormattedValue)
            End If
            Return ReturnValue
        End Function

        ''' <summary>
        ''' Returns WHEN clauses with {0} left in place for the column, so the caller must format
        ''' them. Clause order matters: a SQL CASE takes the first WHEN that matches, so higher
        ''' scores are emitted first.
        ''' </summary>
        Protected Overridable Function GetScoreSQLForTextField_OtherMatches(ColumnName As String, TextValue As String, MaxTextLength As Integer?, AllowNoneDirectMatches As Boolean, TotalNumberOfWords As Integer) As String
            '(For single words this will be 30)
            'When search for all words from something like Drive Team (able to use fuzzy search starting with part of word)
            '(For full phrase such as {Drive Team} this will be 90)
            Dim OtherMatchPercentage As Integer = 90
            '-- Give any text match a richter, this is not really correct and should be a comparison to the
            '           length of the text column value Else the longer the text column Or value in the queryValue
            '           the higher the score.
            '  However, if you are doing a like on say a 2000 description field then this question is legitimate
            '            does the character really need to be matched?
            'Answer, use full-text for proper searching as REPLACE() + LEN() are very slow for a 2000 description field
            '       on large data sets.
            If AllowNoneDirectMatches Then
                OtherMatchPercentage = 30
            End If

            'Sanitise the values in the SQL
            Dim NewTextValue As String = SQLLanguageFormatter.SanitiseSQLValueString(TextValue, True)

            ' A contained match scores OtherMatchPercentage. When the condition below holds, a
            ' repetition bonus is added, giving THEN 30 + (...). The bonus counts occurrences as
            ' (LEN(col) - LEN(REPLACE(col, value, ''))) / value length, capped at 10. For
            ' "dogcatdog" and "dog" that is (9 - 3) / 3 = 2, so the row scores 32. The bonus is
            ' only added when MaxTextLength is unknown, or above 500 with a value of at least 5
            ' characters.
            Dim ReturnValue As String = "WHEN {0} LIKE '%" & NewTextValue & "%' THEN " & OtherMatchPercentage.ToString & " "

            'Gives repeated characters a higher score by dividing the replaced amount
            '   by the starting value meaning repeated characters score higher
            '   This is limited to 10.

            ' If MaxTextLength has no value, then it might be a max length column, 
            ' If larger than 500 characters and target text is 5 or more characters we check to see if the target text string appears multiple times and give a relevance increase if it does
            ' This is so SQL server LEN() will not timeout when searching for one character in a 5000 length string
            ' We do not need to do this for smaller target text as LEN() is pretty fast on length 500 columns, but slow on height hundred length SQL columns.
            If Not MaxTextLength.HasValue OrElse (MaxTextLength.Value > 500 AndAlso Len(TextValue) >= 5) Then
                ' Keep an eye on timeouts from following line of code, I think there are performance issues with having LEN() within LEN()
                ReturnValue &= "+ (CASE WHEN (LEN({0})-LEN(REPLACE({0},'" & NewTextValue & "','')))/" & NewTextValue.Length.ToString &
                               " <= 10 THEN ((LEN({0})-LEN(REPLACE({0},'" & NewTextValue & "','')))/" & NewTextValue.Length.ToString &
                               " * 1) ELSE 10 END) "
            End If

            ReturnValue &= "" & vbCrLf

            ' Partial-match clauses are only built for single words. For "barking" (7 characters)
            ' they add "barki%" 18, "bar%" 16, "%ba%" 14 and "%b%" 12. The 20 point 7-character
            ' prefix needs 9 or more characters.
            If AllowNoneDirectMatches Then
                'Give scores for partial matches on the start of the text
                If Len(TextValue) >= 9 Then
                    ReturnValue &= "WHEN {0} LIKE '" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 7), True) & "%' THEN 20 " & vbCrLf  ''''first 7 characters matching from start
                End If
                If Len(TextValue) >= 7 Then
                    ReturnValue &= "WHEN {0} LIKE '" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 5), True) & "%' THEN 18 " & vbCrLf  ''''first 5 characters matching from start
                End If
                If Len(TextValue) >= 5 Then
                    ReturnValue &= "WHEN {0} LIKE '" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 3), True) & "%' THEN 16 " & vbCrLf  ''''first 3 characters matching from start
                End If
                'Other chances
                If Len(TextValue) >= 3 AndAlso Len(TextValue) <= 9 Then
                    ReturnValue &= "WHEN {0} LIKE '%" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 2), True) & "%' THEN 14 " & vbCrLf   ''''first 2 characters matching anywhere
                End If
                If Len(TextValue) >= 2 AndAlso Len(TextValue) <= 7 Then
                    ReturnValue &= "WHEN {0} LIKE '%" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 1), True) & "%' THEN 12 " & vbCrLf   ''''Fuzzy match
                End If


                '-- Some very small text values, need long starts
                If TotalNumberOfWords > 1 AndAlso Len(TextValue) >= 3 Then
                    ' These are only added when the search had several tokens. They sit after the
                    ' contains tests above, so they only decide rows those tests missed.
                    ReturnValue &= "WHEN {0} LIKE '" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 2), True) & "%' THEN 10 " & vbCrLf  ''''first 2 characters matching from start
                    ReturnValue &= "WHEN {0} LIKE '" & SQLLanguageFormatter.SanitiseSQLValueString(TextValue.Substring(0, 1), True) & "%' THEN 08 " & vbCrLf  ''''Fuzzy match
                End If

                'Use the DIFFERENCE function for words without digits when the database supports it
                If Len(NewTextValue) >= 4 Then
                    Dim ContainsDigit As Boolean = False
                    For Each TextChar In NewTextValue.ToCharArray
                        If Char.IsDigit(TextChar) Then
                            ContainsDigit = True
                            Exit For
                        End If
                    Next
                    ' DIFFERENCE is only tried for sanitised values of 4 or more characters with
                    ' no digits, and only when the formatter reports support for it. A result of 4
                    ' is the closest sound-alike match.
                    If Not ContainsDigit AndAlso SQLLanguageFormatter.DoesItSupportDIFFERENCE Then
                        ReturnValue &= "WHEN LEN({0}) > 4 AND DIFFERENCE({0},'" & NewTextValue & "')=4 THEN 10 " & vbCrLf
                    End If
                End If
            End If

            Return ReturnValue
        End Function

        ''' <summary>
        ''' Dates are scored as exact value matches through GetScoreSQLForField.
        ''' </summary>
        Protected Overridable Function GetScoreSQLForDateField(rowExpr As FENSALIX_DataView_FilterExpressionRow, Column As ICCCAvailableColumn, DataType As Type) As String
            Return GetScoreSQLForField(rowExpr, Column, DataType)
        End Function

        ''' <summary>
        ''' Each space- or comma-separated value is formatted for the column's type, and values that
        ''' fail to format are dropped. A row equal to one of the values scores 100 divided by the
        ''' number of valid values, so "5, 7" gives 50 for a row holding 5. Returns "0" when nothing
        ''' valid remains, which BuildSQLForSearchScore skips.
        ''' </summary>
        Protected Overridable Function GetScoreSQLForField(rowExpr As FENSALIX_DataView_FilterExpressionRow, Column As ICCCAvailableColumn, DataType As Type) As String
            Dim ReturnValue As String
            Dim ColumnName As String = Column.ColumnName

            Dim TextValue As String = Trim(rowExpr.Expression2)
            Dim SQLExpression As String = ""
            If Len(TextValue) > 0 Then
                'Remove multiple spaces first before splitting
                Dim Values As String() = TextValue.Replace(",", " ").Replace("  ", " ").Replace("  ", " ").Split(" "c)
                Dim FormattedValues As New List(Of String)
                For Each itm In Values
                    Try
                        Dim formatedItem = FormatColumnExpression(itm, ColumnType.HardCodedValue, DataType, FilterOperator.OperatorEquals)
                        FormattedValues.Add(formatedItem)
                    Catch ex As Exception
                        'Ignore this item
                    End Try
                Next

                If FormattedValues.Count > 0 Then
                    For Each value In FormattedValues
                        If Len(SQLExpression) > 0 Then SQLExpression &= " + "
                        SQLExpression &= String.Format("(CASE WHEN {0} IS NULL THEN 0 WHEN {0} = {1} THEN 100 ELSE 0 END)", m_SQLFormatter.FormatDBObjectName(ColumnName), value)
                    Next

                    ReturnValue = "(" & SQLExpression & ")/" & FormattedValues.Count.ToString
                Else
                    ReturnValue = "0"
                End If

            Else
                'No value has been entered, remove from the expression may return 0 rows or mess up the queries
                ReturnValue = "0"
            End If

            Return ReturnValue

        End Function

        ''' <remarks>Uses the Dataview for the Sort Order</remarks>
        Public Function BuildOrderByClause(DataFilterDefinition As FENSALIXDataViewDataSet, IncludeKeywordORDERBY As Boolean) As String
            Return BuildOrderByClause(DataFilterDefinition, IncludeKeywordORDERBY, False, Nothing)
        End Function

        ''' <summary>
        ''' The clause lists grouping columns in DataViewColumnOrder first. Next comes
        ''' _TypeOfDataRow when AggregateLevelCollapsedByDefault has any value, True or False. The
        ''' sort list follows. A name already written is not repeated, so a grouping column that is
        ''' also in the sort list keeps its early place but takes its direction from the sort row.
        ''' IgnoreSortOrder yields an empty string.
        ''' </summary>
        Public Overridable Function BuildOrderByClause(DataView As FENSALIXDataViewDataSet,
                                                       IncludeKeywordORDERBY As Boolean,
                                                       OnlyIncludeSortOrderForSelectedColumns As Boolean,
                                                       Optional ByVal ColumnsToSortBy As List(Of FENSALIX_DataView_SortOrderExpressionRow) = Nothing,
                                                       Optional ByVal AggregateLevelCollapsedByDefault As Boolean? = Nothing  ' Only used in swimlanes reports.  Build the order by clause so data will be returned in aggregate order first
                                                       ) As String
            If DataView IsNot Nothing Then
                DataView.RunChecks()
                If DataView.IgnoreSortOrder Then Return ""
            End If

            Dim stbResultSQL As New StringBuilder
            Dim lstUsedColumn As New List(Of String)
            Dim lstAvailableColumns As List(Of String) = Nothing
            ' When set, only columns listed in the data view may be sorted on.
            If OnlyIncludeSortOrderForSelectedColumns Then
                lstAvailableColumns = New List(Of String)
                For Each drColumn In DataView.Columns
                    lstAvailableColumns.Add(drColumn.DataViewColumnName)
                Next
            End If

            If DataView IsNot Nothing Then
                If ColumnsToSortBy Is Nothing Then
                    ColumnsToSortBy = DataView.SortOrders.SelectOrdered().ToList
                End If

                'Sort by the Grouping columns first - if any
                Dim DRCols() As FENSALIX_DataView_ColumnRow

                Dim QACols = From R In DataView.Columns Where R.IsGroupingColumn.GetValueOrDefault()
                QACols = QACols.OrderBy(Function(r) r.DataViewColumnOrder)
                DRCols = QACols.ToArray
                For Each drCol In DRCols
                    Dim ColumnSortDirection As SortDirection = SortDirection.Ascending

                    'Lookup the sort override for this column if the column is in the sort list
                    Dim drSortColumn = (From r In ColumnsToSortBy Where r.DataSourceColumnName = drCol.DataViewColumnName).FirstOrDefault
                    If drSortColumn IsNot Nothing Then
                        ColumnSortDirection = drSortColumn.SortDirection.GetValueOrDefault
                    End If

                    BuildOrderByClause_AddColumn(DataView, IncludeKeywordORDERBY, drCol.DataViewColumnName, ColumnSortDirection, stbResultSQL, lstUsedColumn, lstAvailableColumns)
                Next

                'Add the Aggregate level first
                If AggregateLevelCollapsedByDefault IsNot Nothing Then
                    If stbResultSQL.Length > 0 Then
                        stbResultSQL.Append(", ")
                    ElseIf IncludeKeywordORDERBY Then
                        stbResultSQL.Append("ORDER BY ")
                    End If
                    ' This marker is not recorded as used. The ORDER BY keyword is only written
                    ' before the first item.
                    stbResultSQL.Append("_TypeOfDataRow ASC")
                End If

                'Create the complete sort order
                For Each drSort In ColumnsToSortBy
                    If Len(drSort.DataSourceColumnName) > 0 Then
                        BuildOrderByClause_AddColumn(DataView, IncludeKeywordORDERBY, drSort.DataSourceColumnName, drSort.SortDirection, stbResultSQL, lstUsedColumn, lstAvailableColumns)
                    End If
                Next drSort
            End If

            Return stbResultSQL.ToString
        End Function

        ''' <summary>
        ''' Skips a name already written, or one not in lstAvailableColumns, where Nothing means no
        ''' restriction. A hidden or unknown column is only sorted when
        ''' IncludeSortOrderWhenColumnIsNotVisible is set. A direction of Nothing sorts ascending.
        ''' Only written columns are added to lstUsedColumn.
        ''' </summary>
        Overridable Sub BuildOrderByClause_AddColumn(DataView As FENSALIXDataViewDataSet, IncludeKeywordORDERBY As Boolean, DataSourceColumnName As String, ColumnSortDirection As SortDirection?, stbSortOrder As StringBuilder, lstUsedColumn As List(Of String), lstAvailableColumns As List(Of String))
            If Not lstUsedColumn.Contains(DataSourceColumnName) AndAlso
                (lstAvailableColumns Is Nothing OrElse lstAvailableColumns.Contains(DataSourceColumnName)) Then

                'Only add the column to the order by clause if if it is available
                Dim availableColumnList = DataView.GetAvailableColumnList
                Dim drColumn = DataView.Columns.FindByDataViewColumnName(DataSourceColumnName)
                Dim includeMe As Boolean
                If availableColumnList.IncludeSortOrderWhenColumnIsNotVisible Then
                    'Always include this column in the sort order
                    includeMe = True
                ElseIf drColumn Is Nothing OrElse drColumn.IsVisible = False Then
                    'Do not include
                    includeMe = False
                Else
                    'This column is visible so include it in the sort order
                    includeMe = True
                End If

                If includeMe Then
                    'Column is included in the DataView so add it to the list
                    Dim strColumnExpression As String

                    Dim strColumnName As String = m_SQLFormatter.CleanColumnCaption(DataSourceColumnName)
                    strColumnName = GetColumnNameWithAlias(strColumnName, Nothing, False)

                    'Set the FENSALIXDataType so the comparison is done in the appropriate type
                    '- If it is likely to include NULL values then convert these to empty values to avoid empty string v. null issues
                    Dim availableColumn = DataView.FindAvailableColumnInfo(DataSourceColumnName)

                    If availableColumn IsNot Nothing AndAlso Len(availableColumn.CodeDataType) <> 0 Then
                        Dim dataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(availableColumn.CodeDataType)
                        strColumnExpression = GetColumnExpression(strColumnName, dataType, availableColumn.MaxTextLength)
                    Else
                        strColumnExpression = GetColumnExpression(strColumnName, Nothing, Nothing)
                    End If

                    lstUsedColumn.Add(DataSourceColumnName)

                    If stbSortOrder.Length > 0 Then
                        stbSortOrder.Append(", ")
                    ElseIf IncludeKeywordORDERBY Then
                        stbSortOrder.Append("ORDER BY ")
                    End If
                    stbSortOrder.AppendFormat("{0} {1}", strColumnExpression, IIf(ColumnSortDirection IsNot Nothing AndAlso ColumnSortDirection = SortDirection.Descending, "DESC", "ASC"))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sorts by the SQL captions the chart-only columns produce rather than by data view names.
        ''' Only sort rows whose column yields a non-empty caption are used, and if a column
        ''' produces several captions the last one wins.
        ''' </summary>
        Public Overridable Function BuildOrderByClause_ChartOnlyOrDashboard(Report As FENSALIXReportDataSet, DataView As FENSALIXDataViewDataSet, IncludeKeywordORDERBY As Boolean, UserViewForReport As FENSALIXDataViewDataSet, GetFieldsUsedToConvertIDFieldsToText As Boolean, MainDbObjectAlias As String, ShouldApplyAggregation As Boolean, ReportSQLLanguageWriter As FENSALIXReportsSQLLanguageWriter) As String
            FENSALIXCheck.CheckNotNothing(ReportSQLLanguageWriter, "ReportSQLLanguageWriter")
            If DataView IsNot Nothing Then
                DataView.RunChecks()
            End If

            Dim stbSortOrder As New StringBuilder
            Dim lstUsedColumn As New List(Of String)
            Dim mapDataSourceColumnNameToChartSQLCaption As New Dictionary(Of String, String)
            Dim allColumns = FENSALIXReportsSQLLanguageWriter.GetAllColumnsForToIncludeInReport(Report, UserViewForReport, True)
            For Each reportColumn In allColumns
                Dim chartOnlyColumns = ReportSQLLanguageWriter.GetChartOnlyColumnForReportBase(Report, UserViewForReport, MainDbObjectAlias, reportColumn, ShouldApplyAggregation, False)
                Dim dataViewColumn = DataView.Columns.FindByDataViewColumnName(reportColumn.Caption)
                For Each chartOnlyColumn In chartOnlyColumns
                    If Len(chartOnlyColumn.SQLCaption) > 0 Then
                        mapDataSourceColumnNameToChartSQLCaption(dataViewColumn.DataViewColumnName) = chartOnlyColumn.SQLCaption
                    End If
                Next
            Next

            If DataView IsNot Nothing Then
                'Create the complete sort order
                For Each drSort In DataView.SortOrders.SelectOrdered
                    If Len(drSort.DataSourceColumnName) > 0 Then
                        'Include all sort order columns used - even if they are not present in the DataView
                        If Not lstUsedColumn.Contains(drSort.DataSourceColumnName) AndAlso
                            (mapDataSourceColumnNameToChartSQLCaption Is Nothing OrElse mapDataSourceColumnNameToChartSQLCaption.ContainsKey(drSort.DataSourceColumnName)) Then
                            'Only add the column to the order by clause if if it is available
                            Dim availableColumnList = DataView.GetAvailableColumnList
                            Dim drColumn = DataView.Columns.FindByDataViewColumnName(drSort.DataSourceColumnName)
                            Dim includeMe As Boolean
                            If availableColumnList.IncludeSortOrderWhenColumnIsNotVisible Then
                                'Always include this column in the sort order
                                includeMe = True
                            ElseIf drColumn Is Nothing OrElse drColumn.IsVisible = False Then
                                'Do not include
                                includeMe = False
                            Else
                                'This column is visible so include it in the sort order
                                includeMe = True
                            End If

                            If includeMe Then
                                'Column is included in the DataView so add it to the list
                                Dim strColumnExpression As String

                                ' The stored caption is already a formatted object name, so it is
                                ' unformatted before being cleaned and aliased like a plain column
                                ' name.
                                Dim strColumnName As String = m_SQLFormatter.CleanColumnCaption(m_SQLFormatter.UnformatDBObjectName(mapDataSourceColumnNameToChartSQLCaption(drSort.DataSourceColumnName)))
                                strColumnName = GetColumnNameWithAlias(strColumnName, Nothing, False)

                                'Set the FENSALIXDataType so the comparison is done in the appropriate type
                                '- If it is likely to include NULL values then convert these to empty values to avoid empty string v. null issues
                                Dim availableColumn = DataView.FindAvailableColumnInfo(drSort.DataSourceColumnName)
                                If availableColumn IsNot Nothing AndAlso Len(availableColumn.CodeDataType) <> 0 Then
                                    Dim dataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(availableColumn.CodeDataType)
                                    strColumnExpression = GetColumnExpression(strColumnName, dataType, availableColumn.MaxTextLength)
                                Else
                                    strColumnExpression = GetColumnExpression(strColumnName, Nothing, Nothing)
                                End If

                                lstUsedColumn.Add(drSort.DataSourceColumnName)

                                If stbSortOrder.Length > 0 Then
                                    stbSortOrder.Append(", ")
                                ElseIf IncludeKeywordORDERBY Then
                                    stbSortOrder.Append("ORDER BY ")
                                End If
                                stbSortOrder.AppendFormat("{0} {1}", strColumnExpression, IIf(drSort.SortDirection.GetValueOrDefault(SortDirection.Ascending) = SortDirection.Ascending, "ASC", "DESC"))
                            End If
                        End If
                    End If
                Next drSort
            End If

            Return stbSortOrder.ToString
        End Function

        ''' <summary>
        ''' Columns whose AvailableColumn does not resolve to a data source column are skipped. The
        ''' TenantID column, qualified with the data source alias, is appended last, and only when
        ''' requested and UseMultiTenantID is set.
        ''' </summary>
        Public Overridable Function BuildColumnList(DataSourceDefinition As FENSALIXDataSourceDataSet, DataViewColumns As IEnumerable(Of FENSALIX_DataView_ColumnRow), UseOfflineData As Boolean, Links As CCCSQLLanguageWriter_UniqueLinkList, DataViewDefinition As FENSALIXDataViewDataSet, Optional ByVal AddMultiTenantIDIfNeeded As Boolean = False) As String
            'The links MUST be created within this method!!!!!!!!
            Dim stbColumns As New StringBuilder
            Dim ColumnSeparator = m_SQLFormatter.ColumnSeparator
            For Each c In DataViewColumns
                Dim col = FENSALIXDataSourceDataSet.FindDataSourceColumn(c.AvailableColumn)
                If col IsNot Nothing Then
                    If stbColumns.Length > 0 Then
                        stbColumns.Append(ColumnSeparator)
                    End If
                    stbColumns.Append(GetColumnSQL(col, UseOfflineData, DataSourceDefinition, Links, DataViewDefinition.UseLocalCopiesOfValues))
                End If
            Next c
            If AddMultiTenantIDIfNeeded AndAlso Me.UseMultiTenantID Then
                ' This is only needed for the is campus available feature of multi-tenant databases
                If stbColumns.Length > 0 Then
                    stbColumns.Append(ColumnSeparator)
                End If
                Dim ObjectAlias = m_SQLFormatter.GetDBObjectAlias(DataSourceDefinition, UseOfflineData)
                stbColumns.Append(m_SQLFormatter.FormatDBObjectName(ObjectAlias) & "." & m_SQLFormatter.FormatDBObjectName("TenantID"))
            End If
            Return stbColumns.ToString
        End Function

        Public Function BuildColumnList(DataSourceDefinition As FENSALIXDataSourceDataSet, DataViewColumns As IEnumerable(Of FENSALIX_DataView_ColumnRow), UseOfflineData As Boolean, DataViewDefinition As FENSALIXDataViewDataSet) As String
            ' This overload passes no links and always asks for the tenant column.
            Return BuildColumnList(DataSourceDefinition, DataViewColumns, UseOfflineData, Nothing, DataViewDefinition, True)
        End Function

        Public Function BuildColumnListNamesOnly(DataViewColumns As IEnumerable(Of FENSALIX_DataView_ColumnRow)) As String
            Return BuildColumnListNamesOnly(DataViewColumns, Nothing, False)
        End Function

    End Class
End Namespace
