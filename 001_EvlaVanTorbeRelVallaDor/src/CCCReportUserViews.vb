Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
''' <summary>
''' Holds a report's user data view and its data source's user data view, plus the report definition
''' they came from. It resolves each criterion row against whichever view owns it, works out picker
''' types and lookups for criteria, and turns expression-based criteria into literal values before a
''' report is opened.
''' </summary>
Public Class CCCReportUserViews

#Region "Constructors"
    ''' <summary>
    ''' Fills all three sources, so Report prefers the report view's own definition and falls back
    ''' to OriginalReport only while the report view is Nothing.
    ''' </summary>
    Public Sub New(ByVal Report As CCCReportDataSet, ByVal UserDataViewReport As CCCDataViewDataSet, ByVal UserDataViewDataSource As CCCDataViewDataSet)
        Me.UserDataViewReport = UserDataViewReport
        Me.UserDataViewDataSource = UserDataViewDataSource
        Me.OriginalReport = Report
    End Sub

    ''' <summary>
    ''' With only a data source view, both the report view and OriginalReport stay Nothing, so
    ''' Report, ReportID and HasDefaultCriteria all resolve to Nothing or False.
    ''' </summary>
    Public Sub New(ByVal UserDataViewDataSource As CCCDataViewDataSet)
        Me.UserDataViewDataSource = UserDataViewDataSource
    End Sub
#End Region

#Region "Get User Props"

    ''' <summary>
    ''' The report's user props win. The data source view's props are used only when there is no
    ''' original report or its UserProps is Nothing, and the result is Nothing when both are
    ''' missing.
    ''' </summary>
    Public Function GetUserProps() As CCCUserProps
        Dim ret As CCCUserProps = Nothing
        If Not OriginalReport Is Nothing Then
            ret = OriginalReport.UserProps
        End If
        If ret Is Nothing AndAlso Not UserDataViewDataSource Is Nothing Then
            ret = UserDataViewDataSource.UserProps
        End If
        Return ret
    End Function

#End Region

#Region "Report Preparation"
    ''' <summary>
    ''' The criteria pass must run before the report columns are prepared. It walks the merged,
    ''' ordered criteria and resolves every still-unresolved expression into a literal value with
    ''' display text. Then it makes sure the link columns are selected in the report view.
    ''' </summary>
    Public Sub PrepareForOpeningReport()
        'Convert any filters with the OperatorIsPrimaryKey to their specific values, i.e.
        'in Criteria and Filter expressions
        Dim lstCriteria As IEnumerable(Of CCC_DataView_CriteriaExpressionRow) = Me.GetCriteria()
        ' GetCriteria returns an empty array rather than Nothing when no views are set, so the
        ' loop then simply runs zero times.
        If Not lstCriteria Is Nothing Then
            ' One broken-rules list is shared by every criterion resolved in this pass.
            Dim brl As New CCCBrokenRulesList

            For Each crit As CCC_DataView_CriteriaExpressionRow In lstCriteria
                ' Unspecified marks a criterion whose Expression2 still holds an expression to
                ' evaluate. Once converted, it becomes HardCodedValue, so calling this method
                ' again skips the criterion instead of evaluating the resolved value a second
                ' time.
                If (crit.Expression2Type = ColumnType.Unspecified) Then
                    'Get the primary key value
                    Dim colAvailable As ICCCAvailableColumn = Me.GetAvailableColumn(crit)
                    ' This can be Nothing when the expression is blank or is the literal '', and
                    ' the criterion then stores Nothing as its hard-coded value.
                    Dim strValue As String = GetCriteriaValueFromExpression(crit, colAvailable, brl)

                    'Replace the primary key columns with the primary key, in Criteria Expression
                    crit.Expression2 = strValue
                    crit.Expression2Type = ColumnType.HardCodedValue

                    'Make sure the Operator is set
                    If Not crit._Operator.HasValue Then
                        ' WorkOutCriteriaDisplayText reads _Operator.Value, which throws on an
                        ' empty nullable, so an operator is always supplied before that call.
                        crit._Operator = FilterOperator.OperatorEquals
                    End If

                    'Work out the Criteria Display Value
                    Dim crt As CriteriaType = Me.GetCriteriaType(crit, False)
                    Dim ca As ICCCAvailableColumn = Me.GetAvailableColumn(crit)
                    Me.WorkOutCriteriaDisplayText(crit, crt, ca)
                End If
            Next crit
        End If

        ' Prepare the report symbols now
        PrepareForOpeningReport_ReportColumns(Me.UserDataViewReport)
    End Sub
    ''' <summary>
    ''' For each report column that Report.EnsureLinkedColumnsHaveExtraExpressionColumnsAdded
    ''' returns, it selects that column's link name in the given view. It needs a non-Nothing
    ''' Report, which the single-argument constructor alone does not give.
    ''' </summary>
    Public Sub PrepareForOpeningReport_ReportColumns(UserViewForReport As CCCDataViewDataSet)
        ' rather than modify the reports view AS the view is on the report items are built and yoiu wind up in a loop of sorts
        Dim lstLinkEE As List(Of CCC_Report_ColumnRow) = Report.EnsureLinkedColumnsHaveExtraExpressionColumnsAdded
        For Each c As CCC_Report_ColumnRow In lstLinkEE
            Dim strColumnNameForLink As String = c.GetColumnNameForLink
            UserViewForReport.Columns.EnsureColumnIsSelected(False, False, strColumnNameForLink)
        Next
    End Sub

#End Region

#Region "Primary Key Filters"

    ''' <summary>
    ''' Picks a formatting operator from the criterion's operator: InList or NotInList become
    ''' InList, Between stays Between, and anything else uses Equals. It formats Expression2 as a
    ''' hard-coded value typed from the column, then hands the text to the string overload. For
    ''' example, a NotInList criterion reaches the next stage as InList.
    ''' </summary>
    Public Shared Function GetCriteriaValueFromExpression(ByVal CriteriaRow As CCC_DataView_CriteriaExpressionRow, ByVal colAvailable As ICCCAvailableColumn, ByVal BrokenRules As CCCBrokenRulesList) As String
        Dim wrtr As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of CCCSQLLanguageWriter)
        Dim ft As FilterOperator = FilterOperator.OperatorEquals
        Dim t As Type
        Dim expr As String
        If (CriteriaRow._Operator = FilterOperator.OperatorNotInList) _
        OrElse (CriteriaRow._Operator = FilterOperator.OperatorInList) Then
            ft = FilterOperator.OperatorInList
        ElseIf (CriteriaRow._Operator = FilterOperator.OperatorBetween) Then
            ft = FilterOperator.OperatorBetween
        End If

        ' Len used as a condition counts any non-zero length as True. A missing column, or one
        ' with an empty CodeDataType, therefore formats the value as String.
        If Not colAvailable Is Nothing _
        AndAlso Len(colAvailable.CodeDataType) Then
            t = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(colAvailable.CodeDataType)
        Else
            t = GetType(String)
        End If

        'HACKHACKHACKHACK !!!
        'Need to trim the brackets from list type filters, as the
        'format adds them on again. Possibly some confusion
        'somewhere as to whether empty lists omit the brackets or not
        'when being generated from Lookup dialogs
        expr = wrtr.FormatColumnExpression(CriteriaRow.Expression2, ColumnType.HardCodedValue, t, ft)
        ' Only list filters with a non-empty formatted result, and a raw Expression2 that is
        ' Nothing or not already wrapped in round brackets, get the extra bracket handling.
        If (ft = FilterOperator.OperatorInList) _
        AndAlso (Len(expr) > 0) Then
            If (CriteriaRow.Expression2 Is Nothing) _
            OrElse (CriteriaRow.Expression2.StartsWith("(") = False) _
            OrElse (CriteriaRow.Expression2.EndsWith(")") = False) Then

                'Primary Key filters for lists are probably (but not necessarily) already enclosed in
                'Brackets. But they don't have the Enclose attribute set, so they're not
                'automatically enclosed. So make sure the string is enclosed (don't double enclose it
                'if it's already enclosed), which is OK because list separators are commas
                'so won't confuse the alg...
                expr = CCCStringLibrary.EnsureStringIsNotEnclosed(expr, "(", ")")
            End If
        End If

        Return GetCriteriaValueFromExpression(expr, ft, colAvailable, BrokenRules)
    End Function
    ''' <summary>
    ''' Turns a criterion expression into the value stored on the criterion. Blank input gives
    ''' Nothing and a system-value placeholder throws. A list without SELECT passes through as is,
    ''' while one with SELECT is run as a query. BETWEEN runs each of its two parts separately, and
    ''' every other operator runs a scalar query. Each query falls back to a "SELECT "-prefixed
    ''' retry and then to the raw text.
    ''' </summary>
    Public Shared Function GetCriteriaValueFromExpression(ByVal Expression As String, _
                                                                ByVal [Operator] As FilterOperator, _
                                                                ByVal colAvailable As ICCCAvailableColumn, _
                                                                ByVal BrokenRules As CCCBrokenRulesList) As String

        Dim strValue As String = Nothing
        ' The VB Trim function returns an empty string for Nothing, so a Nothing expression takes
        ' the first branch and yields Nothing.
        Expression = Trim(Expression)

        ' The two-quote empty SQL literal counts as an empty expression, just like blank text.
        If Len(Expression) = 0 _
        OrElse Expression = "''" Then
            'Do Nothing

            strValue = Nothing

        ElseIf Expression.ToLower.Contains("<systemvalue") Then
            ' The check lowercases the text, so any casing of the placeholder tag is rejected with
            ' an exception instead of being sent to the database.
            Throw New CCCTechnicalException("Invalid system value name contained in Criteria Expression: '" & Expression & "'")
        Else
            'If the operator is IN LIST, then just
            'Return the expression as it is
            If [Operator] = FilterOperator.OperatorInList Then
                ' SELECT is searched anywhere in the text, ignoring case. A plain list such as
                ' (1,2,3) has no SELECT and is returned unchanged further down.
                If Expression.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    'If the SQL is a straight IN LIST type expression (SELECT ColList FROM ...)
                    'then ExecuteScalar() won't work on it, so instead, execute the SQL with
                    'a normal call, and work out the column contents if a single column is returned, 
                    'while ConcatenateString() is used to concatenate several column values together.

                    Try

                        ' The suppressed scope runs the lookup query outside any surrounding
                        ' transaction, with read-uncommitted isolation. Complete is reached only
                        ' if the query and the conversion both succeed.
                        Using td As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
                            Dim Params As New CCCDataCommandParameters(Expression, CommandType.Text, "", Nothing)

                            Dim dt As DataTable = (New CCCDataCommandLibrary).CommandExecuteDataTable(Params)
                            ' A query that returns no rows gives Nothing rather than an empty
                            ' list.
                            If dt.Rows.Count = 0 Then
                                strValue = Nothing
                            ElseIf dt.Rows.Count = 1 Then
                                'The CommandExecuteScalar() method wouldn't work
                                strValue = CCCDataTypeConverter.Convert(Of String)(dt.Rows(0).ItemArray(0))

                                ' A single-row result that contains commas is split and each item
                                ' is trimmed before re-joining. For example, a cell holding "1, 2
                                ' ,3" becomes the items "1", "2" and "3" joined by
                                ' ConcatenateString.
                                If Len(strValue) > 0 _
                                AndAlso [Operator] = FilterOperator.OperatorInList Then
                                    'If the operator is InList, then we don't want to save
                                    'the open and closing brackets that surround the list sep char
                                    '(But we assume that the caller handles saving empty lists iwth
                                    'open and closing brackets)
                                    If strValue.Contains(",") Then
                                        'Leave out leading and trailing spaces if they exist after
                                        'seperator character. People tend to dod this when typing in lists...
                                        Dim arr() As String = CCCStringEscapingLibrary.SplitString(strValue)
                                        If arr.Length > 0 Then
                                            Dim lst As New List(Of String)
                                            For Each s As String In arr
                                                lst.Add(s.Trim)
                                            Next
                                            strValue = CCCStringEscapingLibrary.ConcatenateString(lst.ToArray)
                                        Else
                                            strValue = strValue.Trim
                                        End If

                                    ElseIf Len(strValue) > 0 Then
                                        strValue = strValue.Trim
                                    End If
                                End If

                            ElseIf [Operator] = FilterOperator.OperatorInList _
                            OrElse [Operator] = FilterOperator.OperatorNotInList Then
                                ' With several rows, the first column of each row becomes one list
                                ' item. For example, rows holding 5, 7 and 9 give three items
                                ' joined by ConcatenateString.
                                Dim lst As New List(Of String)
                                'Build the list from the RowSet
                                For Each r As DataRow In dt.Select
                                    lst.Add(CCCDataTypeConverter.Convert(Of String)(r.ItemArray(0)))
                                Next
                                strValue = CCCStringEscapingLibrary.ConcatenateString(lst.ToArray)
                            Else
                                'The CommandExecuteScalar() method wouldn't work
                                strValue = CCCDataTypeConverter.Convert(Of String)(dt.Rows(0).ItemArray(0))
                            End If

                            td.Complete()
                        End Using


                    Catch ex As Exception
                        ' If the query fails, the exception is logged and the untouched expression
                        ' text is kept as the value, so the criterion still holds something usable
                        ' instead of Nothing.
                        CCCApplicationLoggingLibrary.WriteException(ex, "", Nothing)
                        strValue = Expression
                    End Try
                Else
                    ' A list without a query is already literal and is stored exactly as trimmed.
                    strValue = Expression
                End If
            ElseIf [Operator] = FilterOperator.OperatorBetween Then
                ' BETWEEN needs exactly two items after splitting, for example "1,10". Any other
                ' count, or a Nothing result, throws before any database call is made.
                Dim arr() As String = CCCStringEscapingLibrary.SplitString(Expression)
                If arr Is Nothing _
                OrElse arr.Length <> 2 Then
                    Throw New CCCTechnicalException("The BETWEEN operator required an expression with two values separated by a comma")
                End If
                ' The result is built up item by item with a comma between them, so two resolved
                ' bounds produce text of the form "low,high".
                strValue = ""
                For Each str As String In arr
                    Try
                        Using td As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
                            Dim Params As New CCCDataCommandParameters(str, CommandType.Text, "", Nothing)
                            ' Each bound is first run as SQL on its own. A bare literal such as 10
                            ' usually fails there and is retried below as "SELECT 10", which
                            ' returns the value itself.
                            Dim objValue As Object = (New CCCDataCommandLibrary).CommandExecuteScalar(Params)
                            ' The comma is added only when the text so far is non-empty. If the
                            ' first bound converts to an empty string, the second bound becomes
                            ' the whole value with no leading comma.
                            If Len(strValue) > 0 Then
                                strValue = strValue & "," & CCCDataTypeConverter.Convert(Of String)(objValue)
                            Else
                                strValue = CCCDataTypeConverter.Convert(Of String)(objValue)
                            End If
                            td.Complete()
                        End Using
                    Catch ex As Exception
                        ' Allow a common value between list
                        If str.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) < 0 Then
                            ' ensure its a SQLcommand
                            Try
                                Using td As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
                                    Dim Params As New CCCDataCommandParameters("SELECT " & str, CommandType.Text, "", Nothing)
                                    Dim objValue As Object = (New CCCDataCommandLibrary).CommandExecuteScalar(Params)
                                    If Len(strValue) > 0 Then
                                        strValue = strValue & "," & CCCDataTypeConverter.Convert(Of String)(objValue)
                                    Else
                                        strValue = CCCDataTypeConverter.Convert(Of String)(objValue)
                                    End If
                                    td.Complete()
                                End Using
                                ' Skips the literal append below, since the prefixed query already
                                ' added this bound.
                                Continue For
                            Catch exA As Exception
                                CCCApplicationLoggingLibrary.WriteException(ex, "NOTE: Also tried it with 'SELECT ' in front of the SQL Expression as well.", Nothing)
                                ' Both the plain and the prefixed query failed, so the bound's own
                                ' text is appended as it stands.
                                strValue = If(Len(strValue) > 0, strValue & "," & str, str)
                                Continue For
                            End Try
                        End If
                        ' A bound that already contains SELECT and still failed is appended as
                        ' literal text without a retry.
                        strValue = If(Len(strValue) > 0, strValue & "," & str, str)
                    End Try

                Next
            Else
                ' All other operators, such as Equals, expect one scalar value, which is converted
                ' to String.
                Try
                    Using td As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
                        Dim Params As New CCCDataCommandParameters(Expression, CommandType.Text, "", Nothing)
                        Dim objValue As Object = (New CCCDataCommandLibrary).CommandExecuteScalar(Params)
                        strValue = CCCDataTypeConverter.Convert(Of String)(objValue)
                        td.Complete()
                    End Using
                Catch ex As Exception
                    ' Allow a common value
                    If Expression.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) < 0 Then
                        ' ensure its a SQLcommand
                        Try
                            Using td As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
                                Dim Params As New CCCDataCommandParameters("SELECT " & Expression, CommandType.Text, "", Nothing)
                                Dim objValue As Object = (New CCCDataCommandLibrary).CommandExecuteScalar(Params)
                                strValue = CCCDataTypeConverter.Convert(Of String)(objValue)

                                td.Complete()
                            End Using

                        Catch exA As Exception
                            CCCApplicationLoggingLibrary.WriteException(ex, "NOTE: Also tried it with 'SELECT ' in front of the SQL Expression as well.", Nothing)
                            ' If both attempts fail, the expression is kept as the value, and only
                            ' the first exception is written to the log.
                            strValue = Expression
                        End Try
                    Else
                        ' An expression that already contains SELECT and failed keeps its original
                        ' text.
                        strValue = Expression
                    End If

                End Try
            End If
        End If

        Return strValue

    End Function
#End Region


#Region "Criteria Related Methods"
    ''' <summary>
    ''' For equality and list operators, it filters the criterion's lookup down to the rows whose
    ''' value member matches Expression2 and builds the display text from those rows. If the lookup
    ''' table ends up empty, both the display text and Expression2 are cleared. Other operators, or
    ''' an empty result, fall back to the data table's generic display text. _Operator must have a
    ''' value.
    ''' </summary>
    Public Sub WorkOutCriteriaDisplayText(ByVal row As CCC_DataView_CriteriaExpressionRow, _
                                            ByVal CriteriaType As CriteriaType, _
                                            ByVal col As ICCCAvailableColumn)

        'Work out displayed criteria
        'Desired behaviour: If there's a Lookup that filters by Primary Key then use it, otherwise
        'show the raw Expression
        Select Case row._Operator.Value

            Case FilterOperator.OperatorEquals, _
                FilterOperator.OperatorInList, _
                FilterOperator.OperatorNotInList, _
                FilterOperator.OperatorEquals

                'Work out the Lookup for the Criteria
                Dim lu As CCCLookup = Me.GetCriteriaLookup(row, True)
                If Not lu Is Nothing AndAlso Not CCCBlankLibrary.IsBlankIgnoreSpaces(row.Expression2) Then
                    lu.DataView.Filters.SetColumnFilter(lu.LookupValueMember, Nothing, row.Expression2, FilterOperator.OperatorEquals)

                    'Try to work out the display text from the Lookup (there will *usually*
                    'only be 1 row satisfying the Primary Key Filter condition)
                    Dim rws As IEnumerable(Of CCCDataRow)
                    ' Reloadable tables are re-queried through their adapter with the filtered
                    ' view, and all loaded rows are used. Otherwise, the view filter is applied to
                    ' the rows already held in memory.
                    If lu.DataTable.AllowReloadData Then
                        lu.DataView.Filters.SetColumnFilter(lu.LookupValueMember, Nothing, row.Expression2, FilterOperator.OperatorEquals)
                        lu.DataTable.TableAdapter.Load(lu.DataTable, lu.DataView)
                        rws = lu.DataTable.Select
                    Else
                        rws = lu.DataTable.Select(lu.DataView)
                    End If

                    ' Emptiness is judged on the table's loaded rows, not on the selected rows. In
                    ' the in-memory path, a table with rows but no matches still goes to
                    ' GetLookupCriteriaDisplayValuesFromRows.
                    If lu.DataTable.Rows.Count > 0 Then
                        row.Expression2DisplayValues = CCC_DataView_CriteriaExpressionDataTable.GetLookupCriteriaDisplayValuesFromRows(rws, lu, row)
                    Else
                        row.Expression2DisplayValues = String.Empty
                        ' A value with no matching lookup rows is dropped, so the criterion no
                        ' longer filters on it.
                        row.Expression2 = String.Empty
                    End If
                Else
                    row.Expression2DisplayValues = String.Empty
                End If

                ' An empty display value, whether from a missing lookup, a blank Expression2 or no
                ' rows, is covered by the table-level display text routine.
                If Len(row.Expression2DisplayValues) = 0 Then
                    CCC_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(row, CriteriaType, col)
                End If

            Case Else
                CCC_DataView_CriteriaExpressionDataTable.WorkOutCriteriaDisplayText(row, CriteriaType, col)

        End Select

    End Sub

#End Region

#Region "Private Members"
    ''' <summary>
    ''' Backing field for ReportIsSetToUseCollapsibleHeadings. Changing it invalidates the cached
    ''' modified report view.
    ''' </summary>
    Private m_blnReportIsSetToUseCollapsibleHeadings As Boolean = False
#End Region

#Region "Public Properties"

    Public Property ReportIsSetToUseCollapsibleHeadings As Boolean
        Get
            Return m_blnReportIsSetToUseCollapsibleHeadings
        End Get
        Set(value As Boolean)
            m_blnReportIsSetToUseCollapsibleHeadings = value
            ' The cached copy was built under the old setting, so it is dropped and rebuilt on the
            ' next read.
            m_dstCachedFilteredUserDataViewReport = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The plain property always asks for the heading-total-adjusted view when collapsible headings
    ''' are on.
    ''' </summary>
    Public Property UserDataViewReport() As CCCDataViewDataSet
        Get
            Return UserDataViewReport(True)
        End Get
        Set(ByVal Value As CCCDataViewDataSet)
            UserDataViewReport(True) = Value
        End Set
    End Property

    Private m_dstUserDataViewReport As CCCDataViewDataSet = Nothing
    ''' <summary>
    ''' A modified copy of the report view, made so that all heading totals are visible. It is
    ''' reused while the first View row's DataViewID still matches the base view's.
    ''' </summary>
    Private m_dstCachedFilteredUserDataViewReport As CCCDataViewDataSet = Nothing
    ''' <summary>
    ''' When read with True, and a base view is set with collapsible headings on, this returns the
    ''' cached modified copy, building it when it is missing or its DataViewID differs. When read
    ''' with False, it drops the cache and returns the base view. The setter ignores the argument
    ''' and replaces only the base view.
    ''' </summary>
    Public Property UserDataViewReport(ModifyReportDataViewSoAllHeadingTotalsAreVisible As Boolean) As CCCDataViewDataSet
        Get
            If ModifyReportDataViewSoAllHeadingTotalsAreVisible Then
                If Not m_dstUserDataViewReport Is Nothing _
                AndAlso ReportIsSetToUseCollapsibleHeadings Then
                    If m_dstCachedFilteredUserDataViewReport Is Nothing _
                    OrElse m_dstCachedFilteredUserDataViewReport.View(0).DataViewID <> m_dstUserDataViewReport.View(0).DataViewID Then
                        m_dstCachedFilteredUserDataViewReport = CCCRDLLibrary.ModifyReportDataViewSoAllHeadingTotalsAreVisible(Report, m_dstUserDataViewReport)
                    End If
                    Return m_dstCachedFilteredUserDataViewReport
                End If
            Else
                m_dstCachedFilteredUserDataViewReport = Nothing
            End If
            Return m_dstUserDataViewReport
        End Get
        Set(ByVal Value As CCCDataViewDataSet)
            m_dstUserDataViewReport = Value
        End Set
    End Property

    Private _UserDataViewDataSource As CCCDataViewDataSet
    Public Property UserDataViewDataSource() As CCCDataViewDataSet
        Get
            Return _UserDataViewDataSource
        End Get
        Set(ByVal Value As CCCDataViewDataSet)
            _UserDataViewDataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing when neither a report view nor an original report is available.
    ''' </summary>
    Public ReadOnly Property ReportID() As Guid?
        Get
            Dim rpt As CCCReportDataSet = Report
            If rpt Is Nothing Then
                Return Nothing
            Else
                Return rpt.ReportRow.ReportID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the backing field, not the property, so resolving the report never triggers the
    ''' heading-total modification pass.
    ''' </summary>
    Public ReadOnly Property Report() As CCCReportDataSet
        Get
            If Not m_dstUserDataViewReport Is Nothing Then
                Return m_dstUserDataViewReport.GetReportDefinition
            Else
                Return OriginalReport
            End If
        End Get
    End Property

    Private _OriginalReport As CCCReportDataSet
    Public Property OriginalReport() As CCCReportDataSet
        Get
            Return _OriginalReport
        End Get
        Set(ByVal Value As CCCReportDataSet)
            _OriginalReport = Value
        End Set
    End Property


    ''' <summary>
    ''' Nothing when neither view supplies a data source definition.
    ''' </summary>
    Public ReadOnly Property DataSourceID() As Guid?
        Get
            Dim ds As CCCDataSourceDataSet = DataSource
            If ds Is Nothing Then
                Return Nothing
            Else
                Return ds.DataSourceRow.DataSourceID
            End If
        End Get
    End Property


    ''' <summary>
    ''' The data source view takes precedence. The report view is consulted only when it is Nothing,
    ''' and is read through the property, which may build the modified copy.
    ''' </summary>
    Public ReadOnly Property DataSource() As CCCDataSourceDataSet
        Get

            If Not UserDataViewDataSource Is Nothing Then
                Return UserDataViewDataSource.GetDataSourceDefinition
            ElseIf Not UserDataViewReport Is Nothing Then
                Return UserDataViewReport.GetDataSourceDefinition
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Merges both views' criteria when both exist, then sorts by effective order, then user order,
    ''' then name. Missing orders count as 0, so a row without an effective order sorts before one
    ''' with order 1. The union drops rows that appear in both collections.
    ''' </summary>
    Public Function GetCriteria() As IEnumerable(Of CCC_DataView_CriteriaExpressionRow)
        If Not Me.UserDataViewReport Is Nothing _
        AndAlso Not Me.UserDataViewDataSource Is Nothing Then
            Return Enumerable.Union(Me.UserDataViewReport.Criteria, Me.UserDataViewDataSource.Criteria).OrderBy(Function(r) r.CriteriaEffectiveOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaUserOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaName)
        ElseIf Not Me.UserDataViewReport Is Nothing Then
            Return Me.UserDataViewReport.Criteria.OrderBy(Function(r) r.CriteriaEffectiveOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaUserOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaName)
        ElseIf Not Me.UserDataViewDataSource Is Nothing Then
            Return Me.UserDataViewDataSource.Criteria.OrderBy(Function(r) r.CriteriaEffectiveOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaUserOrder.GetValueOrDefault()).ThenBy(Function(r) r.CriteriaName)
        Else
            ' An empty array, not Nothing, lets callers enumerate without a null check.
            Return New CCC_DataView_CriteriaExpressionRow() {}
        End If
    End Function

    ''' <summary>
    ''' Matches the name ignoring case. SingleOrDefault throws if two criteria across both views
    ''' share a name that differs only in case.
    ''' </summary>
    Public Function FindCriteria(ByVal CriteriaName As String) As CCC_DataView_CriteriaExpressionRow
        If Not GetCriteria() Is Nothing Then
            Return GetCriteria().SingleOrDefault(Function(c) String.Equals(c.CriteriaName, CriteriaName, StringComparison.OrdinalIgnoreCase))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' When a row contains an Expression1 value that refers to a column in either the
    ''' Snapshot or Attachment Data Source, this function allows the user to get hold
    ''' of the ICCCAvailableColumn object for the column in either the Snapshot or 
    ''' Attachment Data Source (it needs to know whether the expression refers to a
    ''' column in the Snapshot or Attachment Data Source's available columns or not)
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAvailableColumn(ByVal row As CCC_DataView_CriteriaExpressionRow) As ICCCAvailableColumn
        ' Nothing when the row's view is unset. Otherwise, Expression1 is looked up as a column
        ' name in that view's available columns.
        Dim cols As ICCCAvailableColumnList = Me.GetAvailableColumns(row)
        If Not cols Is Nothing Then
            Return cols.FindByColumnName(row.Expression1)
        Else
            Return Nothing
        End If
    End Function
    Public Function GetAvailableColumns(ByVal row As CCC_DataView_CriteriaExpressionRow) As ICCCAvailableColumnList
        Dim vw As CCCDataViewDataSet = Me.GetView(row)
        If Not vw Is Nothing Then
            Return vw.GetAvailableColumnList
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' A row with DataViewReportID set belongs to the report view, and every other row belongs to
    ''' the data source view.
    ''' </summary>
    Public Function GetView(ByVal row As CCC_DataView_CriteriaExpressionRow) As CCCDataViewDataSet
        'Get the actual view the rows is from
        If IsReportDataView(row) Then
            Return Me.UserDataViewReport
        Else
            Return Me.UserDataViewDataSource
        End If

    End Function
    Private Function IsReportDataView(ByVal row As CCC_DataView_CriteriaExpressionRow) As Boolean
        If row.DataViewReportID Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The stored override type decides first: a data source lookup gives SnapshotID or Lookup, and
    ''' a value list gives Lookup. Then a custom target's declared data type picks a picker, and
    ''' then a cached calculated type is used. Only after that is a lookup resolved, with the plain
    ''' data-type picker as the fallback.
    ''' </summary>
    Public Function GetCriteriaType(ByVal row As CCC_DataView_CriteriaExpressionRow, _
                            ByVal ForceCreateNewLookup As Boolean) As CriteriaType
        'First work out (& not create) the CalculatedCriteriaLookup
        If row.CriteriaTypeID = CriteriaTypeOverride.DataSourceLookup Then
            ' A data source lookup pointing at the offline-info data source's ID is shown as a
            ' snapshot picker rather than an ordinary lookup.
            Dim dtb As CCC_DataSource_OfflineInfoDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_OfflineInfoDataTable)(Me)
            If row.LookupDataSourceID.GetValueOrDefault() = dtb.DataSourceID Then
                Return CriteriaType.SnapshotID
            Else
                Return CriteriaType.Lookup
            End If
        ElseIf row.CriteriaTypeID = CriteriaTypeOverride.ValueListLookup Then
            Return CriteriaType.Lookup
        Else
            'Hack 23 nov 2006
            If row.CriteriaFilterTarget.GetValueOrDefault() = CriteriaFilterTarget.Custom Then
                ' A custom target without CustomCriteriaType falls through to the calculated path.
                ' A custom type with no specific case, for example, still maps to TextPicker.
                If row.CustomCriteriaType.HasValue Then
                    Select Case row.CustomCriteriaType.Value
                        Case CustomCriteriaDataType.Boolean
                            Return CriteriaType.BooleanPicker
                        Case CustomCriteriaDataType.Date, CustomCriteriaDataType.DateTime, CustomCriteriaDataType.DateTimeSeconds
                            Return CriteriaType.DatePicker
                        Case CustomCriteriaDataType.IntegerNumber, CustomCriteriaDataType.DecimalNumber
                            Return CriteriaType.NumberPicker
                        Case CustomCriteriaDataType.Text
                            Return CriteriaType.TextPicker
                        Case Else
                            Return CriteriaType.TextPicker
                    End Select
                End If
            End If

            If row.CalculatedCriteriaType.HasValue Then
                Return row.CalculatedCriteriaType.Value
            End If
            Dim lu As CCCLookup = Me.GetCriteriaLookup(row, ForceCreateNewLookup)
            'Work out the Criteria Type based on the new Lookup
            Dim ct As CriteriaType
            If Not lu Is Nothing Then
                ct = CriteriaType.Lookup
                ' Only an exact CCC_DataSource_OfflineInfoDataTable counts as a snapshot, because
                ' the type test does not match subclasses.
                If lu.DataTable.GetType Is GetType(CCC_DataSource_OfflineInfoDataTable) Then
                    ct = CriteriaType.SnapshotID
                End If
            Else
                ct = GetCriteriaDefaultType(row)
            End If
            'Cache the calculated criteria type
            If row.RowState <> DataRowState.Added Then
                row.CalculatedCriteriaType = ct
            End If
            Return ct
        End If
    End Function

    ''' <summary>
    ''' A default lookup, if one can be built for the row's column, makes the criterion a Lookup.
    ''' Otherwise the column's data type chooses the picker.
    ''' </summary>
    Public Function GetCriteriaDefaultType(ByVal row As CCC_DataView_CriteriaExpressionRow) As CriteriaType
        If GetCriteriaDefaultLookup(row) Is Nothing Then
            Return GetCriteriaTypeFromDataType(GetAvailableColumn(row))
        Else
            Return CriteriaType.Lookup
        End If
    End Function

    ''' <summary>
    ''' col must not be Nothing, since its ColumnName is read. Passing Nothing for the views means
    ''' the lookup database name cannot fall back to the data source view's database.
    ''' </summary>
    Public Shared Function GetCriteriaDefaultType(ByVal col As ICCCAvailableColumn, ByVal cols As ICCCAvailableColumnList) As CriteriaType
        'First determine if there's an appropriate Lookup that can be created (we don't want
        'custom Lookups here)
        If GetCriteriaDefaultLookup(col, cols, Nothing, col.ColumnName) Is Nothing Then
            Return GetCriteriaTypeFromDataType(col)
        Else
            Return CriteriaType.Lookup
        End If
    End Function

    ''' <summary>
    ''' A Count aggregation is numeric whatever the column's type. Otherwise, CodeDataType must
    ''' match one of these names exactly, so "System.UInt32", for example, gets a TextPicker, as
    ''' does a Nothing column.
    ''' </summary>
    Public Shared Function GetCriteriaTypeFromDataType(ByVal col As ICCCAvailableColumn) As CriteriaType
        If Not col Is Nothing Then

            If col.ColumnAggregationTypeID.HasValue AndAlso col.ColumnAggregationTypeID.Value = AggregateFunction.Count Then
                Return CriteriaType.NumberPicker
            End If

            Select Case col.CodeDataType
                Case "System.DateTime"
                    Return CriteriaType.DatePicker
                Case "System.Boolean"
                    Return CriteriaType.BooleanPicker

                Case "System.Int16", "System.Int32", "System.Int64", "System.Byte", "System.Decimal", "System.Single", "System.Double"
                    Return CriteriaType.NumberPicker

                Case Else
                    Return CriteriaType.TextPicker
            End Select
        Else
            Return CriteriaType.TextPicker
        End If
    End Function

    Public Function GetCriteriaLookup(ByVal row As CCC_DataView_CriteriaExpressionRow) As CCCLookup
        Return Me.GetCriteriaLookup(row, False)
    End Function

    ''' <summary>
    ''' Reuses the row's cached lookup unless a new one is forced. Otherwise it builds one from the
    ''' override type: a data source lookup, a value list, or the default column lookup for rows
    ''' without a calculated type or with Boolean or snapshot types. Any other calculated type
    ''' yields Nothing, so the caller builds a type-based picker.
    ''' </summary>
    Public Function GetCriteriaLookup(ByVal row As CCC_DataView_CriteriaExpressionRow, _
                            ByVal ForceCreateNewLookup As Boolean) As CCCLookup

        'This routine caches criteria lookups (otherwise it's too slow when loading lots of criteria, when
        'many criteria are bound to the same lookup)
        Dim lu As CCCLookup = Nothing
        If Not ForceCreateNewLookup Then lu = row.CalculatedCriteriaLookup
        If lu Is Nothing Then

            If row.CriteriaTypeID = CriteriaTypeOverride.DataSourceLookup Then
                'Return a Lookup based on the Logical Name and ID
                lu = Me.GetCriteriaDefaultLookup(row)

                Dim ldb As String = row.LookupDatabaseLogicalName
                ' An empty logical database name on the row falls back to the current data
                ' source's definition database name.
                If Len(ldb) = 0 Then ldb = Me.DataSource.DataSourceDefinitionDatabaseName
                Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(row.LookupDataSourceID.GetValueOrDefault(), ldb, Nothing, Nothing)
                If ds Is Nothing Then
                    ds = CCCMetaData.GetDataSource(row.LookupDataSourceID.GetValueOrDefault())
                End If
                ' The data source is searched by ID plus database name, then by ID alone. If both
                ' searches fail, an exception is thrown.
                If ds Is Nothing Then Throw New CCCTechnicalException("Cannot find Data Source for ID: " & row.LookupDataSourceID.ToString)

                ' The default lookup is kept only if it reads from the same data source ID and
                ' database name, compared ignoring case. Otherwise a fresh lookup is built over
                ' that data source, bound to the row's lookup column.
                If lu Is Nothing _
                OrElse lu.DataTable.DataSourceID <> ds.DataSourceRow.DataSourceID.GetValueOrDefault() OrElse _
                String.Equals(lu.DataTable.DataSourceDefinition.DataSourceRow.DatabaseName, ds.DataSourceRow.DatabaseName, StringComparison.OrdinalIgnoreCase) = False Then
                    Dim dtb As CCCDataTable = CCCDataTableFactory.CreateDataTable(ds)
                    Dim vw As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(dtb, True)
                    lu = New CCCLookup(dtb, vw, row.LookupDataSourceColumnName)
                End If

                'Apply any View custom Criteria from the Lookup's Default Data View
                If Not lu Is Nothing Then
                    'Add any criteria from the default View specified in the Lookup
                    ApplyLookupViewCriteriaFiltersToCriteriaLookup(lu, row)
                End If

            ElseIf row.CriteriaTypeID = CriteriaTypeOverride.ValueListLookup Then
                'Return a Value List i.e. a list of predefined values
                Dim dt As CCC_ValueListValueDataTable = CCCObjectFactory.CreateObject(Of CCC_ValueListValueDataTable)()
                ' The value list lookup is limited to this row's ValueListID and to enabled
                ' entries, and uses the value column as the lookup value.
                Dim dtv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(dt, True)
                dtv.Filters.SetColumnFilter(dt.ValueListIDColumn, row.ValueListID)
                dtv.Filters.SetColumnFilter(dt.IsEnabledColumn, True)
                lu = New CCCLookup(dt, dtv, dt.ValueColumn)

            ElseIf Not row.CalculatedCriteriaType.HasValue _
                OrElse row.CalculatedCriteriaType.Value = CriteriaType.BooleanPicker _
                OrElse row.CalculatedCriteriaType.Value = CriteriaType.SnapshotID Then

                lu = Me.GetCriteriaDefaultLookup(row)

            Else
                lu = Nothing
                'Return a default data type based Lookup, which will get created by the caller
            End If
            If Not ForceCreateNewLookup Then
                'Only cache it if the lookup is based on the CriteriaTypeID column, and not the calculated value
                'which can change depending on the Lookup available (so there should eventually be an Expression1IsDirty
                'column to determine when the Expression1 is changed so cachedvalues are removed if Expression1 changes)
                row.CalculatedCriteriaLookup = lu
            End If
        Else
            ' A cached lookup is reused, so the search expressions left by its previous use are
            ' cleared before it is handed out again.
            lu.DataView.Filters.RemoveAllSearchExpressions()
        End If

        Return lu

    End Function
    Public Function GetCriteriaDefaultLookup(ByVal row As CCC_DataView_CriteriaExpressionRow) As CCCLookup
        Dim col As ICCCAvailableColumn = Me.GetAvailableColumn(row)
        ' Expression1 is passed as the control name for the lookup, even when the column cannot be
        ' found in the available columns.
        Dim strOtherColumnName As String = row.Expression1 'Possibly the same as col.ColumnName. occurs when not checking if the table is allready included
        Dim cols As ICCCAvailableColumnList = GetAvailableColumns(row)

        Return GetCriteriaDefaultLookup(col, cols, Me, strOtherColumnName)
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing column. Otherwise it resolves the lookup database name and
    ''' asks the lookup factory for a lookup on the column. If the factory gives none but the column
    ''' is a primary key in a column list with exactly one key, and that list is a data source set,
    ''' it builds a lookup over that data source itself.
    ''' </summary>
    Public Shared Function GetCriteriaDefaultLookup(ByVal col As ICCCAvailableColumn, ByVal cols As ICCCAvailableColumnList, ByVal UserViews As CCCReportUserViews, ByVal OtherColumnName As String) As CCCLookup
        Dim lu As CCCLookup = Nothing

        If Not col Is Nothing Then
            If Len(OtherColumnName) = 0 Then OtherColumnName = col.ColumnName
            Dim vw As CCCDataViewDataSet = Nothing
            Dim ds As CCCDataSourceDataSet = Nothing
            If Not UserViews Is Nothing Then
                vw = UserViews.UserDataViewDataSource
                If Not vw Is Nothing Then
                    ds = vw.GetDataSourceDefinition()
                End If
            End If
            Dim dbLook As String = col.LookupDatabaseLogicalName
            ' A column with no lookup database name takes one from the data source view. Names
            ' starting with "_ccc_" in any casing use the definition database name, and any other
            ' name uses the data source row's database name.
            If Len(dbLook) = 0 _
            AndAlso Not ds Is Nothing Then
                'Try to set it to the Logical Database name of the root
                'Data Source a linked Criteria is bound to.
                If Len(col.LookupDataSourceName) > 0 _
                AndAlso col.LookupDataSourceName.ToLower.StartsWith("_ccc_") Then
                    'System Data Sources such as _ccc_Users have a Logical Database Name of  ''
                    dbLook = ds.DataSourceDefinitionDatabaseName
                Else
                    dbLook = ds.DataSourceRow.DatabaseName
                End If
            End If
            lu = CCCLookupFactory.GetLookupForControl(OtherColumnName, _
                                                        dbLook, _
                                                        col.LookupDataSourceName, _
                                                        col.LookupDataSourceColumnName,
                                                        Nothing, _
                                                        Nothing, _
                                                        cols, _
                                                        vw, _
                                                        col.LookupDataViewID)
            ' Traced: if the factory found a lookup, the binding counts as non-key and no
            ' substitute is built. If it found none and the column is a key, the non-key flag is
            ' False, so the key flag becomes True whenever cols is set.
            Dim BindingIsOnNonPK As Boolean? = If(lu Is Nothing, Not col.IsPrimaryKey, True)

            'Set this to null if the Cols isn't an available column
            Dim BindingIsOnPK As Boolean? = If(BindingIsOnNonPK = True, False, If(cols Is Nothing, False, Not BindingIsOnNonPK))

            ' The fallback needs exactly one primary-key column in the list. With a composite key,
            ' or with no key columns, lu stays as the factory returned it.
            If BindingIsOnPK IsNot Nothing AndAlso BindingIsOnPK = True AndAlso
               cols?.GetAllColumns().Where(Function(c) c.IsPrimaryKey.GetValueOrDefault()).Count = 1 Then
                ' HACK #84198
                Dim ds2 As CCCDataSourceDataSet = TryCast(cols, CCCDataSourceDataSet)
                If Not ds2 Is Nothing Then
                    Dim dt As CCCDataTable = CCCDataTableFactory.CreateDataTable(ds2)
                    Dim vw2 As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(dt, True)
                    lu = New CCCLookup(dt, vw2)  ' create dummy lookup
                End If
            End If
        End If
        Return lu

    End Function
    ''' <summary>
    ''' Loads the view named by LookupFilterDataViewID and, only when that view reads the lookup's
    ''' own data source, copies its filters, visible columns and sort orders into the lookup's view,
    ''' each according to that view's include flags.
    ''' </summary>
    Public Sub ApplyLookupViewCriteriaFiltersToCriteriaLookup(ByVal Lookup As CCCLookup, ByVal CriteriaRow As CCC_DataView_CriteriaExpressionRow)
        If Not Lookup Is Nothing Then

            If Not CriteriaRow.LookupFilterDataViewID Is Nothing Then
                Dim ViewDataSet As New CCCDataViewDataSet
                ViewDataSet.Load(CriteriaRow.LookupFilterDataViewID.Value)
                If Not ViewDataSet Is Nothing Then
                    Dim vwrow As CCC_DataViewRow = ViewDataSet.GetMainDataViewRow
                    If Not vwrow Is Nothing Then
                        If vwrow.DataSourceID() = Lookup.DataTable.DataSourceID Then

                            If vwrow.IncludesFilter Then
                                ' Only the user-editable filters of that view's main DataViewID
                                ' are imported, in their stored order.
                                Lookup.DataView.Filters.ImportFilterRows(ViewDataSet.Filters.SelectOrderedUserEditable(vwrow.DataViewID().GetValueOrDefault()), True)
                            End If

                            If vwrow.IncludesColumns Then
                                ' Existing visible columns are removed first, so the lookup shows
                                ' only the imported view's columns.
                                Lookup.DataView.Columns.RemoveVisibleColumns()
                                Lookup.DataView.Columns.ImportColumnRows(ViewDataSet.Columns.SelectOrdered, False)
                            End If

                            If vwrow.IncludesSortOrder Then
                                ' An empty sort order set leaves the lookup's current sort
                                ' unchanged, instead of clearing it.
                                If ViewDataSet.SortOrders.Count > 0 Then
                                    Lookup.DataView.SortOrders.Clear()
                                    Lookup.DataView.SortOrders.ImportSortOrderRows(ViewDataSet.SortOrders.SelectOrdered)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Caps how many linked criteria get a descriptive line before the rest are only counted.
    ''' </summary>
    Const cintMaxLinksInCriteriaLinkDescription As Integer = 10 'Maximum no of links to display the long explanatory text with
    ''' <summary>
    ''' For each link on this criterion, it finds the linked criterion by name and, if that
    ''' criterion has a value and the lookup table has the linked column, filters the lookup by that
    ''' value and operator. It returns descriptive lines for up to ten links plus a count of the
    ''' rest. For example, twelve applied links give ten lines and "2 other links".
    ''' </summary>
    Public Function ApplyLinkedCriteriaFiltersToCriteriaLookup(ByVal Lookup As CCCLookup, ByVal CriteriaRow As CCC_DataView_CriteriaExpressionRow) As String
        Dim sb As New StringBuilder
        Dim vw As CCCDataViewDataSet = Me.GetView(CriteriaRow)

        Dim intCritLinks As Integer = 0
        Dim intExcessCriteriaApplied As Integer = 0
        For Each lnk As CCC_DataView_CriteriaLinkRow In vw.CriteriaLinks.Where(Function(c) c.DataViewCriteriaExpressionID.GetValueOrDefault() = CriteriaRow.DataViewCriteriaExpressionID.GetValueOrDefault())
            Dim row As CCC_DataView_CriteriaExpressionRow = Me.FindCriteria(lnk.LinkedToDataViewCriteria)
            If Not row Is Nothing AndAlso Len(row.Expression2) > 0 Then
                ' The DataColumnCollection name indexer returns Nothing for an unknown column, so
                ' links to columns outside the lookup table are skipped.
                Dim colLook As DataColumn = Lookup.DataTable.Columns(lnk.LinkedDataSourceColumnName)
                If colLook Is Nothing Then
                    'Gotta be in the View Data Source
                    'NO, DONT DO THIS, AS THE COLUMN MUST BE IN THE LOOKUP NODE
                ElseIf intCritLinks = cintMaxLinksInCriteriaLinkDescription Then
                    Lookup.DataView.Filters.SetColumnFilter(colLook, row.Expression2, row._Operator.GetValueOrDefault())
                    intExcessCriteriaApplied = intExcessCriteriaApplied + 1
                Else
                    Lookup.DataView.Filters.SetColumnFilter(colLook, row.Expression2, row._Operator.GetValueOrDefault())
                    Dim strMultiple As String = ""
                    ' NotInList links are labelled as exclusions, and display values are cut to
                    ' 250 characters.
                    If row._Operator.GetValueOrDefault() = FilterOperator.OperatorNotInList Then
                        strMultiple = "(Excluding) "
                    End If
                    sb.AppendLine("Linked criteria: " & strMultiple & CCCStringLibrary.TruncateText(250, row.Expression2DisplayValues))
                    intCritLinks = intCritLinks + 1
                End If
            End If
        Next

        ' Uses the singular wording for exactly one extra link, and nothing is written when there
        ' are none.
        If intExcessCriteriaApplied = 1 Then
            sb.AppendLine("1 other link")
        ElseIf intExcessCriteriaApplied > 0 Then
            sb.AppendLine(intExcessCriteriaApplied & " other links")
        End If

        Return sb.ToString

    End Function


#End Region

#Region "Has Changes"

    ''' <summary>
    ''' True if either user view or the resolved report definition reports unsaved changes.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            If Not UserDataViewDataSource Is Nothing _
            AndAlso UserDataViewDataSource.HasChanges() Then

                Return True
            ElseIf Not UserDataViewReport Is Nothing _
            AndAlso UserDataViewReport.HasChanges() Then

                Return True
            ElseIf Not Report Is Nothing _
            AndAlso Report.HasChanges() Then

                Return True

            Else

                Return False
            End If
        End Get
    End Property
#End Region

#Region "Display Stats Group By Text"

    ''' <summary>
    ''' Collects the captions of visible report view columns whose report column, matched by
    ''' caption, has a column or chart aggregation other than None. They are joined with ", ", or
    ''' "N/A" when none qualify. An aggregation ID of Nothing does not by itself mark a column as a
    ''' statistic.
    ''' </summary>
    Public Function GetStatsColumnListAsString() As String
        Dim str As String = String.Empty
        Dim Report_ColumnRow As CCC_Report_ColumnRow = Nothing
        For Each r As CCC_DataView_ColumnRow In UserDataViewReport.Columns.Where(Function(c As CCC_DataView_ColumnRow, bool As Integer) c.IsVisible.GetValueOrDefault())
            Report_ColumnRow = Report.Columns.FindByCaption(r.Caption)
            If Not Report_ColumnRow Is Nothing Then
                If Report_ColumnRow.ColumnAggregationTypeID <> AggregateFunction.None _
                OrElse Report_ColumnRow.ChartAggregationTypeID <> AggregateFunction.None Then
                    If Not CCCBlankLibrary.IsBlank(str) Then
                        str = String.Format("{0}, {1}", str, r.Caption)
                    Else
                        str = r.Caption
                    End If
                End If
            End If
        Next
        If CCCBlankLibrary.IsBlank(str) Then str = "N/A"
        Return str
    End Function
    ''' <summary>
    ''' The counterpart to the statistics list: visible columns whose report column has neither a
    ''' column nor a chart aggregation become group-by entries. A caption with no matching report
    ''' column is left out of both lists.
    ''' </summary>
    Public Function GetGroupByColumnListAsString() As String
        Dim str As String = String.Empty
        Dim Report_ColumnRow As CCC_Report_ColumnRow = Nothing
        For Each r As CCC_DataView_ColumnRow In UserDataViewReport.Columns.Where(Function(c As CCC_DataView_ColumnRow, bool As Integer) c.IsVisible.GetValueOrDefault())
            Report_ColumnRow = Report.Columns.FindByCaption(r.Caption)
            If Not Report_ColumnRow Is Nothing Then
                If Report_ColumnRow.ColumnAggregationTypeID.GetValueOrDefault() = AggregateFunction.None AndAlso
                   Report_ColumnRow.ChartAggregationTypeID.GetValueOrDefault() = AggregateFunction.None Then
                    Dim strColumnName As String = r.Caption
                    ' The caption is passed through EnsureStringIsNotEnclosed with an empty
                    ' opening string and ":" as the closing string before being listed.
                    strColumnName = CCCStringLibrary.EnsureStringIsNotEnclosed(strColumnName, "", ":")
                    If Not CCCBlankLibrary.IsBlank(str) Then
                        str = String.Format("{0}, {1}", str, strColumnName)
                    Else
                        str = strColumnName
                    End If
                End If
            End If
        Next
        If CCCBlankLibrary.IsBlank(str) Then str = "N/A"
        Return str
    End Function
#End Region

#Region "HasDefaultCriteria"
    ''' <summary>
    ''' The report ID that m_blnHasDefaultCriteria was last calculated for. The result is
    ''' recalculated only when OriginalReport's ID changes.
    ''' </summary>
    Private m_HasCalculatedHasDefaultCriteriaForReportID As Guid?
    Private m_blnHasDefaultCriteria As Boolean = False
    ''' <summary>
    ''' Builds fresh default views for the original report and its data source, and is True if any
    ''' criterion is still unresolved or already has display values. The answer is cached per report
    ''' ID, and it is False when there is no original report or ID.
    ''' </summary>
    Public ReadOnly Property HasDefaultCriteria As Boolean
        Get
            If OriginalReport Is Nothing OrElse OriginalReport.ReportID Is Nothing Then Return False
            If Not m_HasCalculatedHasDefaultCriteriaForReportID Is Nothing _
            AndAlso (m_HasCalculatedHasDefaultCriteriaForReportID.Value = OriginalReport.ReportID.Value) Then
                Return m_blnHasDefaultCriteria
            End If
            m_blnHasDefaultCriteria = False
            Dim UserViewForDataSource As CCCDataViewDataSet = OriginalReport.CreateDefaultUserViewForReportDataSource()
            Dim UserViewForReport As CCCDataViewDataSet = OriginalReport.CreateDefaultUserViewForReport(False)
            If Not UserViewForReport Is Nothing Then
                Dim critCollections As IEnumerable(Of CCC_DataView_CriteriaExpressionRow) = Nothing
                If Not UserViewForDataSource Is Nothing Then
                    critCollections = Enumerable.Union(UserViewForReport.Criteria, UserViewForDataSource.Criteria)
                Else
                    critCollections = UserViewForReport.Criteria
                End If
                If Not critCollections Is Nothing Then
                    For Each c As CCC_DataView_CriteriaExpressionRow In critCollections
                        If c.Expression2Type = ColumnType.Unspecified _
                        OrElse Len(c.Expression2DisplayValues) > 0 Then
                            m_blnHasDefaultCriteria = True
                        End If
                    Next
                End If
            End If
            ' The report ID is recorded even when no default report view could be created, so the
            ' False result is cached too.
            m_HasCalculatedHasDefaultCriteriaForReportID = OriginalReport.ReportID.Value
            Return m_blnHasDefaultCriteria
        End Get
    End Property
#End Region

End Class
