' Checks a saved data view definition and collects problems into a broken-rules list rather than
' throwing. ValidateDataView is the main entry: it runs the optional SQL-expression check, asks
' each included part of the view (details, columns, filters, sort orders, formats) to validate
' itself, and then adds cross-column and criteria-tag checks. These later checks run only while
' the list so far holds nothing beyond warnings. ValidateDataView_FilterRow builds the view's real
' select command and has ValidateDataView_FilterRowRunSQL execute it against the database, turning
' any failure into a warning. ValidateMainRow and IsDataViewTextCustomised check the view's name
' and include flags, and the ExtendEnum module reads enum Description attributes.
Option Explicit On
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text

''' <summary>
''' Shared validation methods for data views; the instance constructors only forward the
''' local-instance flag to the base library.
''' </summary>
Public Class FENSALIXDataViewValidationLibrary
    Inherits CCCbaseDataLibrary(Of FENSALIXDataViewValidationLibrary)

    Public Sub New()
        ' The parameterless form is the same as passing UseAsLocalInstance = False.
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' Wraps the database error text, as returned by CCCSQLCodeLibrary.GetErrorMessage for the
    ''' exception message, in a fixed prefix and suffix, so every SQL failure reported by this class
    ''' reads the same way.
    ''' </summary>
    Private Shared Function BuildMessageFromException(ByVal ex As Exception) As String
        Dim sb As New StringBuilder
        sb.Append("An error occurred when validating the data view; '")
        sb.Append(CCCSQLCodeLibrary.GetErrorMessage(ex.Message))
        sb.Append("' - Please check that the data view definition is correct")
        Return sb.ToString
    End Function

    Public Shared Function ValidateDataView(ByVal blnValidateSQLStatement As Boolean, ByVal View As FENSALIXDataViewDataSet, ByVal OnlyValidateUserSpecified As Boolean, ByVal ValidateViewDetails As Boolean, ByVal ValidateColumns As Boolean) As FENSALIXBrokenRulesList
        ' Shorter overload that skips the expression-safety check and has no owning report, so
        ' criteria tags are never resolved or reported.
        Return ValidateDataView(blnValidateSQLStatement, View, OnlyValidateUserSpecified, ValidateViewDetails, ValidateColumns, False, Nothing)
    End Function

    Public Shared Function ValidateDataView(ByVal blnValidateSQLStatement As Boolean, ByVal View As FENSALIXDataViewDataSet, ByVal OnlyValidateUserSpecified As Boolean, ByVal ValidateViewDetails As Boolean, ByVal ValidateColumns As Boolean, ByVal ValidateSQLIsSafe As Boolean, ByVal ReportViewBelongsTo As FENSALIXReportDataSet) As FENSALIXBrokenRulesList
        Dim MainViewRow As FENSALIX_DataViewRow = Nothing
        Dim rules As FENSALIXBrokenRulesList
        Dim ThisFilterRow As FENSALIX_DataView_FilterExpressionRow
        Dim FilterTypeID As Byte?

        ' A missing view fails here, before GetMainDataViewRow is called on it.
        FENSALIXCheck.CheckNotNothing(View, "View")

        MainViewRow = View.GetMainDataViewRow
        rules = New FENSALIXBrokenRulesList

        If ValidateSQLIsSafe Then
            ' Only filters whose second expression is non-empty and typed as a SQL-only expression
            ' column are checked. Each one is wrapped in a full SELECT, so an expression "a + b"
            ' becomes "SELECT a + b AS [Expression Column] ", and any rules returned for it are
            ' added.
            For Each ThisFilterRow In View.Filters
                If Len(ThisFilterRow.Expression2) > 0 Then
                    FilterTypeID = ThisFilterRow.Expression2Type
                    If FilterTypeID = ColumnType.SQLOnlyExpressionColumn Then
                        Dim sql As String = "SELECT " & ThisFilterRow.Expression2 & " AS [Expression Column] "
                        rules.AddRange(CCCSQLSecurityChecker.ValidateSQLIsSafe(sql, View.UserProps))
                    End If
                End If
            Next
        End If

        If ValidateViewDetails Then
            rules.AppendRules(View.View.Validate(True))
        End If

        ' An unset IncludesColumns is treated like True here, but the inner test also needs
        ' HasValue. So columns are validated only when the flag is explicitly True, and an unset
        ' flag skips column checks entirely.
        If Not MainViewRow.IncludesColumns.HasValue OrElse MainViewRow.IncludesColumns.Value Then

            If ValidateColumns AndAlso MainViewRow.IncludesColumns.HasValue Then

                ' A view that includes columns but has none visible gets an error rule on top of
                ' whatever the column table's own Validate reports.
                If View.Columns.SelectVisibleColumns.Count = 0 Then
                    rules.Add("You must select at least one column in the Selected Columns list for the view")
                End If

                rules.AppendRules(View.Columns.Validate(True))

            End If

        End If

        If MainViewRow.IncludesFilter Then
            rules.AppendRules(View.Filters.Validate(True))
        End If

        If MainViewRow.IncludesSortOrder Then
            rules.AppendRules(View.SortOrders.Validate(True))
        End If

        If MainViewRow.IncludesConditionalFormatting Then
            rules.AppendRules(View.Formats.Validate(True))
        End If

        ' Skipped when running in the web server, and skipped once any non-warning rule exists.
        ' This check can therefore only add warnings to a list that is otherwise valid.
        If Not FENSALIXEnvironmentLibrary.IsRunningInWebServer AndAlso rules.IsAllValidAllowWarnings Then
            'Check that if any fields have Column Totals, that they aren't one directly after the Header.
            ' Because else they won't see the value for the Header after the total(because they can hid the
            ' column they don't want to see) Rather they should have it on a column before the Header,
            ' so that they'll see the Header value, then the Column Total value next to it.

            Dim blnPrevColumnHasColumnTotals As Boolean = False
            Dim PrevColumnsCaption As String = ""

            ' Walks visible columns in order, carrying the previous column's caption and flag. A
            ' warning is added for a column only when the carried flag is set and this column has
            ' a total type other than None. The enum name is turned into a friendly name for the
            ' message.
            For Each ThisColumnRow As FENSALIX_DataView_ColumnRow In View.Columns.SelectVisibleColumns
                If blnPrevColumnHasColumnTotals Then
                    If ThisColumnRow.ColumnTotalAggregationTypeID.HasValue Then
                        If ThisColumnRow.ColumnTotalAggregationTypeID.Value <> ColumnTotalAggregationTypes.None Then
                            Dim TotalText As String = FENSALIXStringLibrary.ChangeNameToFriendlyName(ThisColumnRow.ColumnTotalAggregationTypeID.Value.ToString)
                            rules.Add("The Column ('" & PrevColumnsCaption & "') will not be able to be displayed on the Header because the first visible column after the Header in the View ('" & ThisColumnRow.Caption & "') has a Column Total specified ('" & TotalText & "').", EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                End If

                ' Store information for this current column, to see if we need to show a warning once we get to the next column.
                PrevColumnsCaption = ThisColumnRow.Caption
                If ThisColumnRow.ColumnTotalAggregationTypeID.HasValue AndAlso ThisColumnRow.ColumnTotalAggregationTypeID.Value = ColumnTotalAggregationTypes.None Then
                    blnPrevColumnHasColumnTotals = True
                Else
                    blnPrevColumnHasColumnTotals = False
                End If
            Next
        End If

        ' Runs only when SQL validation is requested and the list holds only warnings. Without an
        ' owning report FilterSQLTags stays Nothing, so nothing is added.
        If blnValidateSQLStatement AndAlso rules.IsAllValidAllowWarnings Then
            ' We want to ensure that they are not running a view that has not valid criteria values.
            ' They will need to run it from the Report, so Criteria Values can be checked.

            For Each ThisFilter As FENSALIX_DataView_FilterExpressionRow In View.Filters
                Dim FilterSQL As String = ThisFilter.Expression2
                Dim FilterSQLTags As List(Of FENSALIXTagLocation) = Nothing
                If ReportViewBelongsTo IsNot Nothing Then
                    ' Tags are replaced with single test values first. Any tag still found
                    ' afterwards had no matching criteria value, and each one becomes its own rule
                    ' quoting the tag text.
                    FilterSQL = ReportViewBelongsTo.ReplaceCriteriaValueTags(FilterSQL, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.SingleTestValue)
                    FilterSQLTags = ReportViewBelongsTo.GetCriteriaValueTags(FilterSQL, Nothing, Nothing)
                End If
                If FilterSQLTags IsNot Nothing AndAlso FilterSQLTags.Count > 0 Then
                    For Each ThisTagLoc As FENSALIXTagLocation In FilterSQLTags
                        rules.Add("Invalid Criteria Value tag: " & ThisTagLoc.GetTextAtLocation & "." & vbNewLine & "NOTE: There is not a Criteria Value with that name in the Report.")
                    Next
                End If
            Next
        End If

        Return rules
    End Function

    ''' <summary>
    ''' Builds the view's actual select command and executes it with a one-row limit to prove that
    ''' the filter SQL runs. Any failure is added to the caller's Rules as one warning, prefixed by
    ''' DataViewDescription when that is non-empty.
    ''' </summary>
    Public Shared Sub ValidateDataView_FilterRow(ByVal View As FENSALIXDataViewDataSet, ByVal ReportViewBelongsTo As FENSALIXReportDataSet, ByVal Rules As FENSALIXBrokenRulesList, ByVal DataViewDescription As String)
        Dim ReportDefinitionDS As FENSALIXReportDataSet = View.GetReportDefinition
        Dim cmd As FENSALIXDataCommandParameters
        Dim WhereClause As String
        Dim dt As FENSALIXDataTable
        Dim rpdt As FENSALIXReportDataTable
        Dim blnNeedsCriteriaValues As Boolean = False
        Dim SQL_WithSingleTestCriteriaVals As String
        Dim SQL_BlankSearchValues As String
        Dim SQL_WithTestCriteriaValues As String
        Dim ex As String
        Dim CriteriaValueTagsInSQL As List(Of FENSALIXTagLocation)

        ' There are two ways to build the command. When the view has a report definition, a report
        ' data table and the report select command are used. Otherwise a plain table is built from
        ' the data source definition. Both paths add the extra select text and build the WHERE
        ' clause, which is used only for the error message.
        If ReportDefinitionDS IsNot Nothing Then
            ' The removals and editability change below are made on the object returned by Copy,
            ' not on the one returned by View.GetReportDefinition.
            ReportDefinitionDS = ReportDefinitionDS.Copy()
            FENSALIXDataSetLibrary.MakeDataSetEditable(ReportDefinitionDS)

            ' Remove the ReportViewForDataSource, so the ViewType shows up correctly for
            ' the different Joins, which allows any Joins that would have been excluded to be used correctly.
            ReportDefinitionDS.RemoveViewForReport(True, True, True, True)
            ReportDefinitionDS.RemoveViewForReportDataSource(True, True)

            dt = FENSALIXDataTableFactory.CreateDataTable(ReportDefinitionDS, False, View)
            rpdt = DirectCast(dt, FENSALIXReportDataTable)

            rpdt.UserViewForReportDataSource = ReportDefinitionDS.CreateDefaultUserViewForReportDataSource()

            ' A one-row limit is enough to confirm the SQL executes, without loading the view's
            ' data.
            dt.RowLoadLimit = 1

            cmd = rpdt.TableAdapter.CallBuildReportSelectCommand(View, rpdt, False)
            dt.TableAdapter.AddExtraCommandTextNeededForSelect(View, cmd)

            WhereClause = dt.TableAdapter.SQLLanguageWriter.BuildWhereClause(View, True)
        Else
            dt = FENSALIXDataTableFactory.CreateDataTable(View.GetDataSourceDefinition)
            dt.RowLoadLimit = 1

            cmd = dt.TableAdapter.BuildSelectCommand(dt, dt.DataSourceDefinition, View, False, Nothing)
            dt.TableAdapter.AddExtraCommandTextNeededForSelect(View, cmd)

            WhereClause = dt.TableAdapter.SQLLanguageWriter.BuildWhereClause(View, True)
        End If

        ' All three variants start as the same command text. Only when an owning report is given
        ' are criteria tags replaced, giving single test values, blank values where possible, and
        ' a display copy of the WHERE clause.
        SQL_WithTestCriteriaValues = cmd.CommandText
        SQL_WithSingleTestCriteriaVals = cmd.CommandText
        SQL_BlankSearchValues = cmd.CommandText
        Dim SQLCriteriaValues As String = Nothing
        Dim DocTagParser As New FENSALIXDocumentPlainTextParser
        CriteriaValueTagsInSQL = Nothing
        If ReportViewBelongsTo IsNot Nothing Then
            CriteriaValueTagsInSQL = ReportViewBelongsTo.GetCriteriaValueTags(SQL_WithTestCriteriaValues, Nothing, Nothing)
            SQL_WithSingleTestCriteriaVals = ReportViewBelongsTo.ReplaceCriteriaValueTags(SQL_WithTestCriteriaValues, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.SingleTestValue)
            SQL_BlankSearchValues = ReportViewBelongsTo.ReplaceCriteriaValueTags(SQL_WithTestCriteriaValues, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.BlankValueIfPossible)
            SQLCriteriaValues = ReportViewBelongsTo.ReplaceCriteriaValueTags(WhereClause, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.SingleTestValue)
        End If
        If CriteriaValueTagsInSQL IsNot Nothing AndAlso CriteriaValueTagsInSQL.Count > 0 Then
            blnNeedsCriteriaValues = True
        End If

        ' Try in two different ways to make the criteria valid.
        cmd.CommandText = SQL_WithSingleTestCriteriaVals
        ex = ValidateDataView_FilterRowRunSQL(dt, View, cmd, ReportViewBelongsTo, Rules)
        If Len(ex) > 0 AndAlso Not String.Equals(SQL_WithSingleTestCriteriaVals, SQL_BlankSearchValues, StringComparison.OrdinalIgnoreCase) Then
            cmd.CommandText = SQL_BlankSearchValues
            ex = ValidateDataView_FilterRowRunSQL(dt, View, cmd, ReportViewBelongsTo, Rules)
            SQLCriteriaValues = ReportViewBelongsTo.ReplaceCriteriaValueTags(WhereClause, Nothing, Nothing, FENSALIXReportDataSet.ValuesToUse.BlankValueIfPossible)
        End If

        If ReportViewBelongsTo IsNot Nothing AndAlso Len(ex) > 0 Then
            ' On failure, each tag whose criteria exists in the report but is not marked required
            ' gets a note appended. Tags with no matching criteria add nothing here.
            If blnNeedsCriteriaValues Then
                For Each ThisTagLoc As FENSALIXTagLocation In CriteriaValueTagsInSQL
                    Dim ThisCriteria As FENSALIX_DataView_CriteriaExpressionRow = ReportViewBelongsTo.Criteria.FindByCriteriaName(ThisTagLoc.GetDataFieldName)
                    If ThisCriteria IsNot Nothing Then
                        If Not ThisCriteria.IsRequired.GetValueOrDefault Then
                            ex &= vbNewLine & "NOTE: The '<" & ThisTagLoc.GetTextAtLocationCleaned & ">' criteria used in the Expression but is not a required criteria. Is also doesn't have a criteria fall-back value."
                        End If
                    End If
                Next
            End If
        End If

        If Len(ex) > 0 Then
            Dim sErrMessage As String = ""
            If Len(DataViewDescription) > 0 Then
                sErrMessage &= DataViewDescription & vbNewLine
            End If
            sErrMessage &= ex
            ' The filter expression is appended only when a criteria-substituted WHERE clause
            ' exists, which needs an owning report.
            If Len(SQLCriteriaValues) > 0 Then
                sErrMessage &= vbNewLine & "SQL Filter Expression: "
                sErrMessage &= SQLCriteriaValues & vbNewLine
            End If
            Rules.Add(sErrMessage, EnforcementLevel.WarningEnforcement)
        End If
    End Sub

    ''' <summary>
    ''' Executes cmd inside a suppressed transaction scope and returns an empty string on success or
    ''' a formatted error message on any exception. Callers test the result with Len to tell success
    ''' from failure.
    ''' </summary>
    Public Shared Function ValidateDataView_FilterRowRunSQL(ByVal tbl As FENSALIXDataTable,
                                                            ByVal View As FENSALIXDataViewDataSet,
                                                            ByVal cmd As FENSALIXDataCommandParameters,
                                                            ByVal ReportViewBelongsTo As FENSALIXReportDataSet,
                                                            ByVal Rules As FENSALIXBrokenRulesList) As String
        Dim strErr As String = ""
        Try
            Dim ReportDefinitionDS As FENSALIXReportDataSet = View.GetReportDefinition
            Dim _DBInfoToUse As FENSALIXDatabaseConnectInfo
            Dim ReportDT As FENSALIXReportDataTable = TryCast(tbl, FENSALIXReportDataTable)
            ' A report data table with a report definition looks up its connection through the
            ' connect-info list. Any other table uses the connection its own query would run on.
            If ReportDefinitionDS IsNot Nothing AndAlso ReportDT IsNot Nothing Then
                _DBInfoToUse = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(ReportDT, ReportDefinitionDS)
            Else
                _DBInfoToUse = tbl.GetDBInfoQueryWillBeExecutedUsing
            End If
            Using TS As New FENSALIXTransactionScope(_DBInfoToUse, TransactionScopeOption.Suppress)
                GetInstance.DataCommandLibrary.CommandExecute(cmd)
                ' Complete is reached only when CommandExecute does not throw. Any exception
                ' leaves the scope uncompleted and is turned into a message below.
                TS.Complete()
            End Using
        Catch ex As FENSALIXDataAccessException
            ' For the data-access wrapper the inner exception's message is preferred, since it
            ' carries the database's own error, and the wrapper's message is used when there is no
            ' inner exception.
            If ex.InnerException IsNot Nothing Then
                strErr = BuildMessageFromException(ex.InnerException)
            Else
                strErr = BuildMessageFromException(ex)
            End If
        Catch x As Exception
            strErr = BuildMessageFromException(x)
        End Try
        Return strErr
    End Function

    ''' <summary>
    ''' Adds name and include-flag rules directly to the row's own BrokenRules and returns that same
    ''' list, so repeated calls add to whatever the row already holds.
    ''' </summary>
    Public Shared Function ValidateMainRow(ByVal Row As FENSALIX_DataViewRow) As FENSALIXBrokenRulesList
        If IsDataViewTextCustomised(Row.DataViewName) Then
            Row.BrokenRules.Add("The Data View name is invalid. (The View Name makes the view look like it has been customised by the user)")
        End If
        If Row.IsFixed.GetValueOrDefault Then
            ' A fixed view must start with "[" and end with either "]" or "]_". So "[Sales]" and
            ' "[Sales]_" pass, while "Sales]" or "[Sales" get the warning.
            If (Not Row.DataViewName.StartsWith("[")) OrElse (Not Row.DataViewName.EndsWith("]") _
                                                             AndAlso Not Row.DataViewName.EndsWith("]_")) _
            Then
                Row.BrokenRules.Add("Brackets should be added around your view name. Fixed System Views should have their name enclosed with square brackets to they look like and are next to [System View]", EnforcementLevel.WarningEnforcement)
            End If
        End If
        ' The reverse check for non-fixed views only looks at a trailing "]". So "[Sales]" is
        ' warned but "[Sales]_" is not.
        If Not Row.IsFixed.GetValueOrDefault AndAlso Row.DataViewName.StartsWith("[") AndAlso Row.DataViewName.EndsWith("]") Then
            Row.BrokenRules.Add("Brackets should not be added around your view name. Fixed System Views should have their name enclosed with square brackets to they look like and are next to [System View]", EnforcementLevel.WarningEnforcement)
        End If
        ' Make sure at least one of the options are incldued.
        If Not Row.IncludesColumns AndAlso Not Row.IncludesFilter AndAlso Not Row.IncludesSortOrder AndAlso Not Row.IncludesConditionalFormatting Then
            ' This is the only rule here with strict enforcement. The bracket rules above are
            ' warnings.
            Row.BrokenRules.Add("The Saved View must include at least one of the Columns, Filters, Sort Order and Conditional Formatting options.", EnforcementLevel.StrictEnforcement)
        End If
        Return Row.BrokenRules
    End Function

    Public Shared Function IsDataViewTextCustomised(ByVal DataViewCaption As String) As Boolean
        ' Nothing and "" both have length zero and return False, so StartsWith is never called on
        ' Nothing. "*Sales" returns True and "Sales*" returns False.
        If Len(DataViewCaption) = 0 Then Return False
        Return DataViewCaption.StartsWith("*", StringComparison.OrdinalIgnoreCase)
    End Function

End Class

    Public Module ExtendEnum

    ''' <summary>
    ''' Check if the Enum has a Description attribute defined
    ''' If it does, return the value of the Description attribute
    ''' Otherwise, return the default ToString
    ''' </summary>
    ''' <param name="currentEnum">the enum to read</param>
    ''' <returns>the description of the enum field requested</returns>
    Public Function GetDescription(ByVal currentEnum As [Enum]) As String

        Dim description As String = String.Empty
        Dim Attribute As ComponentModel.DescriptionAttribute

        ' The attribute is looked up on the enum field whose name equals the value's ToString.
        ' When there is no Description attribute, that same ToString text is returned.
        Attribute = CType(System.Attribute.GetCustomAttribute(currentEnum.GetType().GetField(currentEnum.ToString()), GetType(System.ComponentModel.DescriptionAttribute)), System.ComponentModel.DescriptionAttribute)

        If (Not (Attribute) Is Nothing) Then
            description = Attribute.Description
        Else
            description = currentEnum.ToString()
        End If

        Return description
    End Function

End Module
