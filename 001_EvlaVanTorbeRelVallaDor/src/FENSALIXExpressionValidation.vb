Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Shared helpers that check a user-written expression in one of two ways: ADO.NET parses it as a
''' computed column on an empty in-memory DataTable, or generated SQL is sent to the database. Any
''' exception raised along the way becomes an entry in a FENSALIXBrokenRulesList, so callers test
''' the returned list instead of catching exceptions.
''' </summary>
Public Class FENSALIXExpressionValidation

    ''' <summary>
    ''' Same as the five-argument overload, with every failure reported at StrictEnforcement.
    ''' </summary>
    Public Shared Function ValidateExpressionADO(ByVal Expression As String, _
                                            ByVal ColumnCaption As String, _
                                            ByVal AvailableColumns As ICCCAvailableColumnList, _
                                            ByVal ExpressionDataType As Type) As FENSALIXBrokenRulesList

        Return FENSALIXExpressionValidation.ValidateExpressionADO(Expression, ColumnCaption, AvailableColumns, ExpressionDataType, EnforcementLevel.StrictEnforcement)

    End Function

    ''' <summary>
    ''' A Nothing data type defaults to String. The available columns become typed columns of a new
    ''' empty DataTable, and the formatted expression is then added as a computed column. ADO.NET
    ''' parses a column expression when the column is added, so bad syntax or an unknown column name
    ''' throws there and becomes one rule at the caller's level. No rows exist, so nothing is
    ''' evaluated against data. An empty list means the expression was accepted.
    ''' </summary>
    Public Shared Function ValidateExpressionADO(ByVal Expression As String, _
                                            ByVal ColumnCaption As String, _
                                            ByVal AvailableColumns As ICCCAvailableColumnList, _
                                            ByVal ExpressionDataType As Type, _
                                            ByVal RuleEnforcementLevel As EnforcementLevel) As FENSALIXBrokenRulesList

        If ExpressionDataType Is Nothing Then
            ExpressionDataType = GetType(String)
        End If

        Dim rules As New FENSALIXBrokenRulesList

        Dim dt As DataTable = New DataTable
        ' The referenced columns must exist before the expression column is added, or the names in
        ' the expression cannot resolve. This call sits outside the Try, so anything it raises
        ' reaches the caller rather than becoming a rule.
        FENSALIXExpressionValidation.AddColumnsToTable(dt, AvailableColumns)

        Try
            ' Expression is overwritten here, so the error message shows the formatted text when
            ' formatting succeeded, and the caller's raw text when formatting itself threw.
            Expression = CCCSQLLanguageWriter.CreateSQLWriterForADONET.FormatColumnExpression(Expression, ColumnType.ExpressionColumn, ExpressionDataType, FilterOperator.OperatorNone)

            dt.Columns.Add(ColumnCaption, ExpressionDataType, Expression)

        Catch ex As Exception
            Dim exMsg As String = "The following error was encountered when trying to evaluate the expression: " & ex.Message & vbCrLf & "Expression: " & Expression
            ' Len returns 0 for Nothing as well as for an empty string, so either one leaves the
            ' caption out of the message.
            If Len(ColumnCaption) > 0 Then
                exMsg &= ", Column Caption: " & ColumnCaption
            End If
            rules.Add(exMsg, RuleEnforcementLevel)
        End Try

        Return rules

    End Function


    ''' <summary>
    ''' Performs the same parse as ValidateExpressionADO, with the same Nothing-type default and
    ''' message. The difference is that the rule is added without an explicit enforcement level, so
    ''' it gets whatever the single-argument Add uses.
    ''' </summary>
    Public Shared Function ExecuteExpressionADO(ByVal Expression As String, _
                                            ByVal ColumnCaption As String, _
                                            ByVal AvailableColumns As ICCCAvailableColumnList, _
                                            ByVal ExpressionDataType As Type) As FENSALIXBrokenRulesList

        If ExpressionDataType Is Nothing Then
            ExpressionDataType = GetType(String)
        End If

        Dim rules As New FENSALIXBrokenRulesList

        Dim dt As DataTable = New DataTable
        FENSALIXExpressionValidation.AddColumnsToTable(dt, AvailableColumns)

        Try
            Expression = CCCSQLLanguageWriter.CreateSQLWriterForADONET.FormatColumnExpression(Expression, ColumnType.ExpressionColumn, ExpressionDataType, FilterOperator.OperatorNone)

            dt.Columns.Add(ColumnCaption, ExpressionDataType, Expression)

        Catch ex As Exception
            Dim exMsg As String = "The following error was encountered when trying to evaluate the expression: " & ex.Message & vbCrLf & "Expression: " & Expression
            If Len(ColumnCaption) > 0 Then
                exMsg &= ", Column Caption: " & ColumnCaption
            End If
            rules.Add(exMsg)
        End Try

        Return rules

    End Function

    ''' <summary>
    ''' Turns each available column into a typed DataColumn, using the column's CodeDataType string
    ''' converted to a System type. A Nothing entry contributes an empty type string to the
    ''' conversion. Columns are added in the order GetAllColumns yields them.
    ''' </summary>
    Private Shared Sub AddColumnsToTable(ByVal Table As DataTable, ByVal AvailableColumns As ICCCAvailableColumnList)
        FENSALIXCheck.CheckNotNothing(Table, "Table")

        For Each avCol As ICCCAvailableColumn In AvailableColumns.GetAllColumns
            Dim strDataType As String = ""
            If (Not avCol Is Nothing) Then
                strDataType = avCol.CodeDataType
            End If
            Dim ColDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(strDataType)
            ' Each type string must map to a System type. This check runs before the callers' Try
            ' blocks, so whatever it does on failure is not turned into a rule.
            FENSALIXCheck.CheckCondition(Not ColDataType Is Nothing, "Failed to find system type '{0}' for column '{1}'", strDataType, avCol.ColumnName)
            Dim col As New DataColumn(avCol.ColumnName, ColDataType)
            Table.Columns.Add(col)
        Next
    End Sub

    ''' <summary>
    ''' Validates against the default database connection, with no column context.
    ''' </summary>
    Public Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal UserProps As FENSALIXUserProps) As FENSALIXBrokenRulesList

        Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        Return ValidateExpressionSQL(Expression, DBInfo, UserProps)

    End Function
    ''' <summary>
    ''' Data tags are replaced with NULL, and the text is sent as one command inside a
    ''' FENSALIXTransactionScope created with Suppress and ReadUncommitted. On SQL Server it is
    ''' preceded by SET PARSEONLY ON, which makes the server check syntax without compiling or
    ''' running the statement. Other providers receive the expression on its own. A command failure
    ''' becomes a rule at the default level. Any exception from ReplaceDataTags reaches the caller.
    ''' </summary>
    Private Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal DBInfo As FENSALIXDatabaseConnectInfo, _
                                                 ByVal UserProps As FENSALIXUserProps) As FENSALIXBrokenRulesList

        Dim rules As New FENSALIXBrokenRulesList
        Expression = ReplaceDataTags(Expression, UserProps)

        Using SQLTS As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.Suppress, IsolationLevel.ReadUncommitted)

            Dim sb As New System.Text.StringBuilder
            If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.SQLServer Then
                ' The trailing space keeps the SET statement separate from the first word of the
                ' expression.
                sb.Append("SET PARSEONLY ON ")
            End If
            sb.Append(Expression)

            Dim cmdParams As New FENSALIXDataCommandParameters(sb.ToString, CommandType.Text, String.Empty, UserProps)
            Dim cmdLib As New FENSALIXDataCommandLibrary

            Try
                cmdLib.CommandExecute(cmdParams)
            Catch ex As Exception
                ' The message shows the expression after tag replacement, which is the text
                ' actually sent, without the PARSEONLY prefix.
                Dim exMessage As String = "The following error was encountered when trying to evaluate the expression: " & ex.Message & vbCrLf & vbCrLf & "Expression: " & Expression
                rules.Add(exMessage)
            End Try

            SQLTS.Complete()

        End Using
        Return rules

    End Function

    ''' <summary>
    ''' Defaults: StrictEnforcement, no SQL checker pass, no report (so no criteria-value
    ''' substitution).
    ''' </summary>
    Public Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal ColumnCaption As String, _
                                                 ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                 ByVal ExpressionDataType As Type, _
                                                 ByVal DataSourceName As String, _
                                                 ByVal GroupByExpressions As String, _
                                                 ByVal FltOperator As FilterOperator) As FENSALIXBrokenRulesList

        Return ValidateExpressionSQL(Expression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, GroupByExpressions, FltOperator, EnforcementLevel.StrictEnforcement, False, Nothing)

    End Function
    ''' <summary>
    ''' Defaults: StrictEnforcement and no report; the caller chooses whether the SQL checker runs.
    ''' </summary>
    Public Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal ColumnCaption As String, _
                                                 ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                 ByVal ExpressionDataType As Type, _
                                                 ByVal DataSourceName As String, _
                                                 ByVal GroupByExpressions As String, _
                                                 ByVal FltOperator As FilterOperator, _
                                                 ByVal ValidateSQLIsSafe As Boolean) As FENSALIXBrokenRulesList

        Return ValidateExpressionSQL(Expression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, GroupByExpressions, FltOperator, EnforcementLevel.StrictEnforcement, ValidateSQLIsSafe, Nothing)

    End Function
    ''' <summary>
    ''' Defaults: no SQL checker pass and no report; the caller chooses the enforcement level.
    ''' </summary>
    Public Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal ColumnCaption As String, _
                                                 ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                 ByVal ExpressionDataType As Type, _
                                                 ByVal DataSourceName As String, _
                                                 ByVal GroupByExpressions As String, _
                                                 ByVal FltOperator As FilterOperator, _
                                                 ByVal RuleEnforcementLevel As EnforcementLevel) As FENSALIXBrokenRulesList

        Return ValidateExpressionSQL(Expression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, GroupByExpressions, FltOperator, RuleEnforcementLevel, False, Nothing)

    End Function
    ''' <summary>
    ''' With a report, criteria-value tags are substituted twice: once with a single test value, and
    ''' once with a blank value where possible. A substitution failure is always added at
    ''' StrictEnforcement, and the blank substitution is only tried if the first one succeeded. The
    ''' non-blank text is validated first. The blank text is validated only if that passed and the
    ''' two texts differ ignoring case. The second result replaces the list rather than being
    ''' appended to it. Without a report, both texts equal the input and one pass runs.
    ''' </summary>
    Public Shared Function ValidateExpressionSQL(ByVal Expression As String, _
                                                 ByVal ColumnCaption As String, _
                                                 ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                 ByVal ExpressionDataType As Type, _
                                                 ByVal DataSourceName As String, _
                                                 ByVal GroupByExpressions As String, _
                                                 ByVal FltOperator As FilterOperator, _
                                                 ByVal RuleEnforcementLevel As EnforcementLevel, _
                                                 ByVal ValidateSQLIsSafe As Boolean, _
                                                 ByVal Report As FENSALIXReportDataSet) As FENSALIXBrokenRulesList

        ' Kept so that error messages from the inner pass can quote what the user wrote rather
        ' than the substituted test text.
        Dim origExpression As String = Expression
        Dim Expression_WithTestNonBlankValue As String = Nothing
        Dim Expression_WithTestBlankValue As String = Nothing
        Dim rules As New FENSALIXBrokenRulesList
        If Report Is Nothing Then
            Expression_WithTestNonBlankValue = Expression
            Expression_WithTestBlankValue = Expression
        Else
            Try
                Expression_WithTestNonBlankValue = Report.ReplaceCriteriaValueTags(Expression, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.SingleTestValue)
            Catch ex As Exception
                rules.Add("Error validating this expression for a pretend user-entered value for Column '" & ColumnCaption & "'. " & vbCrLf & "Expression: " & Expression & vbCrLf & ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
            If rules.IsAllValid Then
                Try
                    Expression_WithTestBlankValue = Report.ReplaceCriteriaValueTags(Expression, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.BlankValueIfPossible)
                Catch ex As Exception
                    rules.Add("Error validating this expression for a pretend blank value for Column '" & ColumnCaption & "'. " & vbCrLf & "Expression: " & Expression & vbCrLf & ex.Message, EnforcementLevel.StrictEnforcement)
                End Try
            End If
        End If

        If rules.IsAllValid Then
            rules = ValidateExpressionSQL_Inner(Expression_WithTestNonBlankValue, origExpression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, GroupByExpressions, FltOperator, RuleEnforcementLevel, ValidateSQLIsSafe, Report)
        End If
        If rules.IsAllValid Then
            ' Texts that differ only by letter case count as the same here, so no second pass runs
            ' for them.
            If Not String.Equals(Expression_WithTestNonBlankValue, Expression_WithTestBlankValue, StringComparison.OrdinalIgnoreCase) Then
                'After validating the criteria value with a test value, we'll now do it again with 'blank' to make sure nothing breaks
                rules = ValidateExpressionSQL_Inner(Expression_WithTestBlankValue, origExpression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, GroupByExpressions, FltOperator, RuleEnforcementLevel, ValidateSQLIsSafe, Report)
            End If
        End If
        Return rules
    End Function
    ''' <summary>
    ''' Builds one or more test strings from the operator. Each one then has its system-value tags
    ''' replaced and is formatted for the data type. If a tag is still left over, it is reported.
    ''' Otherwise a SQL batch is built and run on the default database, and any error becomes a
    ''' rule. Rules accumulate across the loop, so once a blocking rule exists, later values still
    ''' go through tag replacement but skip the SQL stage.
    ''' </summary>
    Public Shared Function ValidateExpressionSQL_Inner(ByVal Expression As String, _
                                                       ByVal ExpressionOriginal As String, _
                                                       ByVal ColumnCaption As String, _
                                                       ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                       ByVal ExpressionDataType As Type, _
                                                       ByVal DataSourceName As String, _
                                                       ByVal GroupByExpressions As String, _
                                                       ByVal FltOperator As FilterOperator, _
                                                       ByVal RuleEnforcementLevel As EnforcementLevel, _
                                                       ByVal ValidateSQLIsSafe As Boolean, _
                                                       ByVal Report As FENSALIXReportDataSet) As FENSALIXBrokenRulesList

        ' User properties are only available when the column list is a FENSALIXDataSet. Otherwise
        ' Nothing reaches the SQL checker.
        Dim ds As FENSALIXDataSet = TryCast(AvailableColumns, FENSALIXDataSet)
        Dim UserProps As FENSALIXUserProps = Nothing
        If Not ds Is Nothing Then
            UserProps = ds.UserProps
        End If

        Dim strCompareValues() As String
        If FltOperator = FilterOperator.OperatorBetween Then
            ' For Between, the expression is split into its parts by SplitString, and each part is
            ' validated separately.
            strCompareValues = FENSALIXStringEscapingLibrary.SplitString(Expression)
        ElseIf FltOperator = FilterOperator.OperatorNone Then
            ' With no operator the expression is a condition, so it is wrapped to become a
            ' selectable scalar. For example, "[Amount] > 10" becomes "CASE WHEN [Amount] > 10
            ' THEN 1 END".
            Dim strExpression As String = "CASE WHEN " & Expression & " THEN 1 END"
            strCompareValues = New String() {strExpression}
        ElseIf FltOperator = FilterOperator.OperatorInList OrElse _
               FltOperator = FilterOperator.OperatorNotInList Then
            ' An In or Not In list stays as one string. The list is broken up later, by
            ' ValidateExpressionSQLForLists.
            strCompareValues = New String() {Expression}
        Else
            strCompareValues = New String() {Expression}
        End If

        Dim rules As New FENSALIXBrokenRulesList
        For Each str As String In strCompareValues
            ' Only the first pass can see Nothing here; the default then sticks for every later
            ' value.
            If ExpressionDataType Is Nothing Then
                ExpressionDataType = GetType(String)
            End If
            ' A fresh writer is created for each test value.
            Dim sqlLang As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
            Try
                ' str is reassigned step by step. If formatting throws after the tag replacement
                ' succeeded, the message quotes the partly processed text.
                str = sqlLang.ReplaceSystemValueTags(str, FltOperator, False, ExpressionDataType)

                ' need to ensure the expression is formatted correctly for datatype
                str = sqlLang.FormatColumnExpression(str, ColumnType.ExpressionColumn, ExpressionDataType, FltOperator)

            Catch ex As Exception
                Dim exMsg As String = "Error validating expression: " & ex.Message & vbCrLf & _
                    "Please check the Operator and the Values in the Expression. " & vbCrLf & _
                    "Expression: " & str
                rules.Add(exMsg, RuleEnforcementLevel)
            End Try

            ' Uses the warning-tolerant check, so only rules this check treats as blocking,
            ' including those from earlier loop values, stop the SQL stage.
            If rules.IsAllValidAllowWarnings Then
                If Not FENSALIXBlankLibrary.IsBlank(GroupByExpressions) Then
                    ' GroupByExpressions is overwritten, so later loop values see text whose tags
                    ' were already replaced. The Equals operator is always used for it.
                    GroupByExpressions = sqlLang.ReplaceSystemValueTags(GroupByExpressions, FilterOperator.OperatorEquals, False, ExpressionDataType)
                End If

                ' A tag that survives replacement was not recognised, so the rule is added instead
                ' of running SQL. ToLower makes the match case-insensitive.
                If str.ToLower.Contains("<systemvalue") Then
                    rules.Add("Invalid system value name contained in Expression: '" & str & "'", RuleEnforcementLevel)

                ElseIf str.ToLower.Contains("<criteriavalue") Then
                    rules.Add("Invalid criteria value name contained in Expression: '" & str & "'", RuleEnforcementLevel)

                Else
                    Dim SQL As New Text.StringBuilder
                    If AvailableColumns Is Nothing Then
                        ' With no columns, text containing SELECT anywhere (for example, a
                        ' subquery) is run exactly as written.
                        If str.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            If ValidateSQLIsSafe Then
                                rules.AddRange(CCCSQLSecurityChecker.ValidateSQLIsSafe(str, UserProps))
                            End If
                            SQL.Append(str)
                        Else
                            Dim nextRules As New FENSALIXBrokenRulesList
                            ' For example, "(100, 200)" with Integer and In List yields no rules
                            ' here, so SQL stays empty and nothing is run. Otherwise the value is
                            ' run as "SELECT " followed by the text.
                            FENSALIXExpressionValidation.ValidateExpressionSQLForLists(str, ExpressionDataType, FltOperator, nextRules, RuleEnforcementLevel)
                            If Not nextRules.IsAllValid Then
                                'NOT a list of Numbers or Integers that has already been validated
                                Dim selectExpr As String = "SELECT " & str
                                If ValidateSQLIsSafe Then
                                    rules.AddRange(CCCSQLSecurityChecker.ValidateSQLIsSafe(selectExpr, UserProps))
                                End If
                                SQL.AppendLine(selectExpr)
                            End If
                        End If
                    Else
                        ' The batch starts by creating an empty temporary table with one NOT NULL
                        ' column per available column, so the column names in the expression
                        ' resolve when the server binds the query.
                        SQL.AppendLine(BuildSQLForTable(AvailableColumns, str, GroupByExpressions) & ";")

                        If Len(DataSourceName) = 0 Then
                            ' This name becomes the bracketed alias of the temporary table.
                            ' References qualified by the data source name therefore resolve, and
                            ' an empty name still yields a usable alias.
                            DataSourceName = "DataSourceName"
                        End If
                        If FltOperator = FilterOperator.OperatorInList OrElse _
                           FltOperator = FilterOperator.OperatorNotInList Then
                            Dim nextRules As New FENSALIXBrokenRulesList
                            FENSALIXExpressionValidation.ValidateExpressionSQLForLists(str, ExpressionDataType, FltOperator, nextRules, RuleEnforcementLevel)
                            If nextRules.IsAllValid Then
                                'It's a list of Numbers or Integers that has already been validated
                                SQL.Clear()
                            Else
                                'NOT a list of Numbers or Integers that has already been validated
                                Dim listExpr As String = "SELECT " & str
                                If ValidateSQLIsSafe Then
                                    rules.AddRange(CCCSQLSecurityChecker.ValidateSQLIsSafe(listExpr, UserProps))
                                End If
                                SQL.AppendLine(listExpr)

                                SQL.Append(";").AppendLine()


                                ' Local temporary tables last for the session, so the batch drops
                                ' the table. A later validation on the same connection can then
                                ' create it again.
                                SQL.AppendLine("DROP TABLE #tempexpressionvalidationtable;")
                            End If
                        Else
                            ' For any other operator, the value is selected from the empty
                            ' temporary table under the data source alias, grouped when group-by
                            ' expressions exist, and the table is then dropped.
                            Dim validationExpr As String = "SELECT " & str & " AS [Expression Column] "
                            If ValidateSQLIsSafe Then
                                rules.AddRange(CCCSQLSecurityChecker.ValidateSQLIsSafe(validationExpr, UserProps))
                            End If
                            SQL.AppendLine(validationExpr)
                            SQL.Append("FROM #tempexpressionvalidationtable AS ").AppendLine(FENSALIXStringLibrary.EnsureStringIsEnclosed(DataSourceName, "[", "]"))
                            If Len(GroupByExpressions) > 0 Then
                                SQL.AppendLine("GROUP BY " & GroupByExpressions)
                            End If

                            SQL.Append(";").AppendLine()

                            SQL.AppendLine("DROP TABLE #tempexpressionvalidationtable;")
                        End If
                    End If
                    ' SQL runs only when a batch was built and no blocking rule exists, including
                    ' any added by the SQL checker for this value. It always runs on the default
                    ' database with no user properties.
                    If SQL.Length > 0 AndAlso rules.IsAllValidAllowWarnings Then
                        Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                        Using SQLTS As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.Suppress, IsolationLevel.ReadUncommitted)

                            Dim cmdParams As New FENSALIXDataCommandParameters(SQL.ToString, CommandType.Text, String.Empty, Nothing)
                            Dim cmdLib As New FENSALIXDataCommandLibrary

                            Try
                                Dim ResultTable As DataTable = cmdLib.CommandExecuteDataTable(cmdParams)
                                If Not AvailableColumns Is Nothing Then
                                    ' Against an empty table, a plain expression returns no rows,
                                    ' but an aggregate without GROUP BY returns exactly one row.
                                    ' For example, SUM([Amount]) yields one row holding NULL. Only
                                    ' a Nothing GroupByExpressions enables this check; an empty
                                    ' string does not.
                                    If ResultTable.Rows.Count = 1 AndAlso GroupByExpressions Is Nothing Then
                                        'When no group by is defined the expression was an aggregate function (which should be defined as a Statistical Column defined under the Aggregate Data option)
                                        rules.Add("Expression '" & str & "' for column: '" & ColumnCaption & "' is an aggregate function (which should be defined as a Statistical Column defined under the Aggregate Data option)", RuleEnforcementLevel)
                                    End If
                                End If
                            Catch ex As Exception
                                ' The message is built from the caption, a reminder that a
                                ' condition must return True or False, and the original
                                ' expression.
                                Dim exMessage As String = "The following error was encountered when trying to evaluate the expression: " & ex.Message & vbCrLf
                                If Len(ColumnCaption) > 0 Then
                                    exMessage &= "Column Caption: " & ColumnCaption & vbCrLf
                                End If

                                If FltOperator = FilterOperator.OperatorNone Then
                                    exMessage &= "NOTE: This SQL Expression needs to return True or False"
                                End If

                                exMessage &= "Expression: " & ExpressionOriginal

                                ' The executed test text is added only when there was a single
                                ' test value and it differs from the original, ignoring case.
                                If strCompareValues.Length = 1 AndAlso Not String.Equals(ExpressionOriginal, str, StringComparison.OrdinalIgnoreCase) Then
                                    exMessage &= vbCrLf & "Test Expression Executed: " & str
                                End If
                                rules.Add(exMessage, RuleEnforcementLevel)

                                ' The full batch goes only to the application log, at Information
                                ' level; the rule text never includes it.
                                FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Whilst Validating SQL this exception was recorded: " & ex.Message & ". " & vbCrLf & "This was the SQL used to validate the expression:" & vbCrLf & SQL.ToString, LogMessageType.Information)
                            End Try

                            SQLTS.Complete()
                        End Using
                    End If

                End If
            End If
        Next

        Return rules

    End Function

    ''' <summary>
    ''' Same as the five-argument overload, at StrictEnforcement.
    ''' </summary>
    Public Shared Sub ValidateExpressionSQLForLists(ByVal Expression As String, _
                                                    ByVal ExpressionDataType As Type, _
                                                    ByVal FltOperator As FilterOperator, _
                                                    ByVal rules As FENSALIXBrokenRulesList)
        ValidateExpressionSQLForLists(Expression, ExpressionDataType, FltOperator, rules, EnforcementLevel.StrictEnforcement)
    End Sub
    ''' <summary>
    ''' Appends rules to the caller's list; nothing is returned. The outer parentheses are removed
    ''' first, so "(100, 200)" becomes "100, 200". For a non-String type with a comma and an In or
    ''' Not In operator, each comma-separated item is trimmed and test-converted, and each failing
    ''' item adds one rule. For example, Integer with "100, abc" adds a rule for "abc" only. Any
    ''' other input is tested as one trimmed value.
    ''' </summary>
    Public Shared Sub ValidateExpressionSQLForLists(ByVal Expression As String, _
                                                    ByVal ExpressionDataType As Type, _
                                                    ByVal FltOperator As FilterOperator, _
                                                    ByVal rules As FENSALIXBrokenRulesList, _
                                                    ByVal RuleEnforcementLevel As EnforcementLevel)
        'Works on Lists like: (100, 200)
        Dim Value As String

        Expression = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Expression, "(", ")")

        Dim strDataType As String = FENSALIXDataTypeConverter.GetTypeDescription(ExpressionDataType, False)
        ' Is and = share precedence and evaluate left to right, so this reads as "the type is not
        ' String". A String expression containing commas is therefore tested as one whole value.
        If ExpressionDataType Is GetType(String) = False AndAlso Expression.Contains(",") Then
            If FltOperator = FilterOperator.OperatorInList OrElse _
               FltOperator = FilterOperator.OperatorNotInList Then
                'Expression contains a list
                Dim Values() As String = Expression.Split(","c)
                For Each Value In Values
                    Value = Value.Trim
                    If Not IsValueValidForDataType(Value, ExpressionDataType) Then
                        rules.Add("The value (" & Value & ") is not valid for the specified data type (" & strDataType & ")", RuleEnforcementLevel)
                    End If
                Next
                ' Leaves here so the list is not also tested as a single value below.
                Exit Sub
            End If
        End If

        Value = Expression.Trim
        If Not IsValueValidForDataType(Value, ExpressionDataType) Then
            rules.Add("The value (" & Value & ") is not valid for the specified data type (" & strDataType & ")", RuleEnforcementLevel)
        End If

    End Sub

    ''' <summary>
    ''' A value counts as valid when converting it from String to the target type does not throw.
    ''' The converted result is discarded, and any exception means False.
    ''' </summary>
    Private Shared Function IsValueValidForDataType(ByVal Value As String, _
                                                    ByVal ValueDataType As Type) As Boolean

        Try
            FENSALIXDataTypeConverter.Convert(Value, GetType(String), ValueDataType)
            Return True
        Catch ex As Exception
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Single-value tags are replaced first. Every remaining tag whose text starts with "data" is
    ''' then replaced with the literal NULL, so the statement can still be parsed. Each search
    ''' resumes at the start position of the tag just replaced, because the text has shifted. The
    ''' loop ends when no such tag is found.
    ''' </summary>
    Private Shared Function ReplaceDataTags(ByVal Expression As String, _
                                            ByVal UserProps As FENSALIXUserProps) As String

        Dim parser As New FENSALIXDocumentPlainTextParser
        Expression = FENSALIXDocumentLibrary.ReplaceSingleValueTags(Expression, parser, Nothing, Nothing, Nothing, Nothing, False, UserProps)

        Dim tagLocation As FENSALIXTagLocation = parser.GetLocationOfTagByStartText(Expression, "data", 0, True)
        While Not tagLocation Is Nothing

            Expression = tagLocation.ReplaceValueOfTag("NULL")
            tagLocation = parser.GetLocationOfTagByStartText(Expression, "data", tagLocation.StartPosition, True)
        End While

        Return Expression

    End Function

    ''' <summary>
    ''' Columns are added in three passes: every available column, then linked-data-source columns
    ''' the expression names, then linked-data-source columns named in the group-by list. Checking
    ''' the length before each entry puts a comma and newline between entries but none before the
    ''' first.
    ''' </summary>
    Private Shared Function BuildSQLForTable(ByVal AvailableColumns As ICCCAvailableColumnList, _
                                             ByVal Expression As String, _
                                             ByVal GroupByExpressions As String) As String

        Dim strSQL As New System.Text.StringBuilder
        For Each avCol As ICCCAvailableColumn In AvailableColumns.GetAllColumns
            If strSQL.Length > 0 Then
                strSQL.AppendLine(",")
            End If
            Dim aColSQL As String = BuildSQLForTable_GetColumn(avCol.ColumnName, avCol)
            strSQL.Append(aColSQL)
        Next

        'Add in any other columns from linked datasources if the expression uses them
        Dim listOfColumnNamesInExpression As List(Of String) = FENSALIXFieldLibrary.GetColumnNamesFromExpression(Expression, AvailableColumns)
        For Each colName As String In listOfColumnNamesInExpression
            If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(colName) Then
                Dim avCol As ICCCAvailableColumn = AvailableColumns.FindByColumnName(colName)
                If Not avCol Is Nothing Then
                    If strSQL.Length > 0 Then
                        strSQL.AppendLine(",")
                    End If
                    Dim aColSQL As String = BuildSQLForTable_GetColumn(colName, avCol)
                    strSQL.Append(aColSQL)
                End If
            End If
        Next

        'Add in any Columns in the GroupByExpressions (otherwise you may encounter a SQLException Error, very likely on a local connection:
        '"is invalid in the select list because it is not contained in either an aggregate function or the GROUP BY clause")
        If Len(GroupByExpressions) > 0 Then
            ' Each group-by item is trimmed and has its brackets removed, so "[Region]" is looked
            ' up as "Region". Only items found in the list that are also linked-data-source
            ' columns become table columns.
            Dim aGroupByExpressionList() As String = GroupByExpressions.Split(","c)
            For Each aGroupByExpression As String In aGroupByExpressionList
                aGroupByExpression = aGroupByExpression.Trim
                aGroupByExpression = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(aGroupByExpression, "[", "]")
                Dim avCol As ICCCAvailableColumn = AvailableColumns.FindByColumnName(aGroupByExpression)
                If Not avCol Is Nothing Then
                    If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(aGroupByExpression) Then
                        If strSQL.Length > 0 Then
                            strSQL.AppendLine(",")
                        End If
                        ' An unmapped type string falls back to String, giving a VARCHAR column.
                        Dim ColDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(avCol.CodeDataType)
                        If ColDataType Is Nothing Then
                            ColDataType = GetType(String)
                        End If
                        strSQL.AppendFormat("[{0}] {1} NOT NULL", aGroupByExpression, GetSQLDataType(ColDataType))
                    End If
                End If
            Next
        End If

        Return "CREATE TABLE #tempexpressionvalidationtable(" & strSQL.ToString & ")"
    End Function

    ''' <summary>
    ''' Produces one column definition such as "[Amount] FLOAT NOT NULL". A type string that cannot
    ''' be mapped falls back to String.
    ''' </summary>
    Private Shared Function BuildSQLForTable_GetColumn(ByVal ColumnName As String, _
                                                       ByVal col As ICCCAvailableColumn) As String

        Dim ColDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
        If ColDataType Is Nothing Then
            ColDataType = GetType(String)
        End If
        Return String.Format("[{0}] {1} NOT NULL", ColumnName, GetSQLDataType(ColDataType))

    End Function

    ''' <summary>
    ''' Maps a .NET type to the SQL type used in the temporary table. String, and every type not
    ''' listed, becomes VARCHAR(50) with COLLATE Database_Default. A temporary table lives in
    ''' tempdb, so this collation gives it the current database's collation when compared with that
    ''' database's strings. Array types such as Byte() become IMAGE.
    ''' </summary>
    Private Shared Function GetSQLDataType(ByVal ColumnDataType As Type) As String

        Dim SQLDataType As String
        If ColumnDataType Is GetType(String) Then
            SQLDataType = "VARCHAR(50) COLLATE Database_Default"
        ElseIf ColumnDataType Is GetType(Int16) OrElse ColumnDataType Is GetType(Integer) OrElse ColumnDataType Is GetType(Int64) Then
            SQLDataType = "INT"
        ElseIf ColumnDataType Is GetType(Byte) Then
            SQLDataType = "TINYINT"
        ElseIf ColumnDataType Is GetType(Guid) Then
            SQLDataType = "UNIQUEIDENTIFIER"
        ElseIf ColumnDataType Is GetType(DateTime) Then
            SQLDataType = "DATETIME"
        ElseIf ColumnDataType Is GetType(Single) OrElse ColumnDataType Is GetType(Double) Then
            SQLDataType = "FLOAT"
        ElseIf ColumnDataType Is GetType(Decimal) Then
            SQLDataType = "DECIMAL"
        ElseIf ColumnDataType Is GetType(Boolean) Then
            SQLDataType = "BIT"
        ElseIf ColumnDataType.IsArray Then
            SQLDataType = "IMAGE"
        Else
            SQLDataType = "VARCHAR(50) COLLATE Database_Default"
        End If

        Return SQLDataType

    End Function

    ''' <summary>
    ''' First runs the full SQL validation, with the SQL checker on, at StrictEnforcement, using the
    ''' report's group-by expressions. This happens inside a scope on the connection found for the
    ''' report's data table. If that passes, the formatted expression is placed on copies of the
    ''' report and data view. The report's own select command is built and wrapped to fetch at most
    ''' one row, then run against the data source. Only errors are returned; the fetched row is not.
    ''' </summary>
    Public Shared Function ExecuteExpressionSQL(ByVal Expression As String, _
                                                ByVal ColumnCaption As String, _
                                                ByVal AvailableColumns As ICCCAvailableColumnList, _
                                                ByVal ExpressionDataType As Type, _
                                                ByVal DataSourceName As String, _
                                                ByVal Report As FENSALIXReportDataSet, _
                                                ByVal DataView As FENSALIXDataViewDataSet, _
                                                ByVal FieldOperator As FilterOperator) As FENSALIXBrokenRulesList  'ADDED FOR AGGREGATE COLUMNS

        If ExpressionDataType Is Nothing Then
            ExpressionDataType = GetType(String)
        End If

        Dim rules As New FENSALIXBrokenRulesList
        Dim rt As FENSALIXReportDataTable = FENSALIXDataTableFactory.CreateDataTable(Report, False, False)
        Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(rt, Report)
        Using SQLTS As New FENSALIXTransactionScope(DBInfo)
            rules.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(Expression, ColumnCaption, AvailableColumns, ExpressionDataType, DataSourceName, Report.GetGroupByExpressions(), FieldOperator, EnforcementLevel.StrictEnforcement, True, Report))

            SQLTS.Complete()
        End Using

        If rules.IsAllValid Then
            Dim sqlLibrary As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)
            'Validate the Expression Using a SQL Command with a Report Builder's Select Statement:
            Expression = sqlLibrary.FormatColumnExpression(Expression, ColumnType.ExpressionColumn, ExpressionDataType, FieldOperator)

            ' A system-value tag left after formatting was not recognised, so the method returns
            ' before anything is run.
            If Expression.ToLower.Contains("<systemvalue") Then
                rules.Add("Invalid system value name contained in Expression: '" & Expression & "'")
                Return rules
            End If

            ' All changes below are made on the objects returned by Copy. The sort orders are
            ' cleared and blocked so the generated select carries no ordering.
            Dim dvCopy As FENSALIXDataViewDataSet = DataView.Copy
            Dim rsCopy As FENSALIXReportDataSet = Report.Copy
            dvCopy.UpdateDataViewForReport(rsCopy)
            dvCopy.SortOrders.Clear()
            dvCopy.SortOrders.DoNotAddSortOrder = True

            ' An existing column with this caption gets the new expression. Otherwise a new
            ' expression column is added to the report copy and selected in the view copy so the
            ' select includes it.
            Dim colRow As FENSALIX_Report_ColumnRow = rsCopy.Columns.FindByCaption(ColumnCaption)
            If Not colRow Is Nothing Then
                colRow.ColumnExpressionText = Expression
            Else
                colRow = rsCopy.Columns.NewRowExpressionColumn(ColumnCaption, False)
                colRow.ColumnExpressionText = Expression
                rsCopy.Columns.AddRow(colRow)
                dvCopy.Columns.EnsureColumnIsSelected(True, False, ColumnCaption)
            End If

            rsCopy.RemoveViewForReport(True, False, True, True)

            'We need to remove any columns marked to insert group headings (because they're not visible in the report meaning they're invalid)
            For Each aColumn As FENSALIX_Report_ColumnRow In rsCopy.Columns.Select
                aColumn.ReportHeadingLevel = Nothing
            Next

            ' The data table is rebuilt from the modified report copy, so the command built below
            ' reflects the test column.
            rt = FENSALIXDataTableFactory.CreateDataTable(rsCopy, False, False)
            rt.AllowReloadData = True
            rt.UseOfflineData = FENSALIXOfflineDataLibrary.ShouldUseOfflineData(rsCopy)
            Using SQLTS As New FENSALIXTransactionScope(rsCopy.FindDataSourceDatabaseConnectInfo(rt), TransactionScopeOption.Suppress, IsolationLevel.ReadUncommitted)
                Dim cmdParams As FENSALIXDataCommandParameters = rt.TableAdapter.CallBuildReportSelectCommand(dvCopy, rt, False)
                ' For example, "SELECT a FROM t" becomes "SELECT TOP 1 * FROM (SELECT a FROM t) AS
                ' [SQL Expression]". SQL Server needs the alias on a derived table, and TOP 1
                ' limits the cost of the trial run.
                cmdParams.CommandText = String.Format("SELECT TOP 1 * FROM ({0}) AS [SQL Expression]", cmdParams.CommandText)
                Try
                    Dim cmdLib As New FENSALIXDataCommandLibrary
                    cmdLib.CommandExecuteFillDataTable(cmdParams, rt)
                Catch ex As Exception
                    Dim exMessage As String = "The following error was encountered when trying to run the expression against the datasource: " & ex.Message & vbCrLf & vbCrLf & "Expression: " & Expression
                    If Len(ColumnCaption) > 0 Then
                        exMessage &= ", Column Caption: " & ColumnCaption
                    End If
                    rules.Add(exMessage)
                End Try

                SQLTS.Complete()
            End Using
        End If

        Return rules

    End Function

    ''' <summary>
    ''' Formats the text as a String expression with no operator and sanitises it. It is then
    ''' parse-checked through the private overload, on the same connection and user properties. If
    ''' that passes, it is run wrapped in a query that returns no rows, so the server still has to
    ''' resolve every table and column it names.
    ''' </summary>
    Public Shared Function ExecuteExpressionSQL(ByVal Expression As String, _
                                                ByVal DBInfo As FENSALIXDatabaseConnectInfo, _
                                                Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIXBrokenRulesList

        Dim rules As New FENSALIXBrokenRulesList
        Dim sqlLibrary As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)
        Expression = sqlLibrary.FormatColumnExpression(Expression, ColumnType.ExpressionColumn, GetType(String), FilterOperator.OperatorNone, Nothing, False)

        'This is to get rid of any of the quotes that may have been added in order to  have strings in clauses such as select Blah from Blah where Blah= 'aString' 
        Expression = sqlLibrary.SQLLanguageFormatter.SanitiseSQLString(Expression)

        ' The private overload replaces data tags with NULL and, on SQL Server, only parses the
        ' text. Execution is attempted only if this parse raised no rule.
        rules.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(Expression, DBInfo, UserProps))

        If rules.IsAllValid Then
            'Execute the SQL to return nothing - this is to check that the data source has the relevant db objects, etc.
            Using SQLTS As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.Suppress, IsolationLevel.ReadUncommitted)

                ' For example, "SELECT Name FROM Customers" becomes "SELECT * FROM (SELECT Name
                ' FROM Customers) AS [SQL Text Query] WHERE 1=0". Objects must exist and columns
                ' must bind, yet no data comes back.
                Expression = String.Format("SELECT * FROM ({0}) AS [SQL Text Query] WHERE 1=0", Expression)

                Dim cmdParams As New FENSALIXDataCommandParameters(Expression, CommandType.Text, String.Empty, UserProps)
                Try
                    Dim cmdLib As New FENSALIXDataCommandLibrary
                    cmdLib.CommandExecuteDataTable(cmdParams)
                Catch ex As Exception
                    Dim exMessage As String = "The following error was encountered when trying to run the SQL Text: " & ex.Message
                    ' The physical database name is appended only when it is non-empty, which
                    ' helps tell which connection failed.
                    If Len(DBInfo.PhysicalDatabaseName) > 0 Then
                        exMessage &= ", Database Name: " & DBInfo.PhysicalDatabaseName
                    End If
                    rules.Add(exMessage)
                End Try

                SQLTS.Complete()
            End Using
        End If
        Return rules
    End Function

End Class
