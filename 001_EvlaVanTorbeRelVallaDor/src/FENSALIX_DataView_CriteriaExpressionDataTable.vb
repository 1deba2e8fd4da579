' Keeps the criteria rows of a data view, where each row pairs a column name (Expression1) with an
' operator and a value (Expression2), and builds, validates, imports, orders and describes them.
' SetColumnCriteria creates or updates the row for one column, picks a default operator and data
' view, and calls WorkOutCriteriaDisplayText to fill in readable text when the caller gives none.
' CustomValidateRow checks single rows, and Validate then checks that names are unique across the
' table; the shared helpers split, join and format stored values for display. Several members
' reach sibling tables through the owning dataset (the data view table, the criteria link table,
' the report definition) and do less when the table is not in one. UpdateEffectiveCriteriaOrder
' and GetCriteriaRowsAsFilters turn the rows into an ordering and into AND-joined filter rows.
Option Explicit On
Option Strict On

Public Class FENSALIX_DataView_CriteriaExpressionDataTable
    Inherits baseFENSALIX_DataView_CriteriaExpressionDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Builds the table the same way as the parameterless constructor but has no Obsolete
    ''' attribute, so derived classes or a factory can call it without the warning; the Boolean is
    ''' never read.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New
    End Sub

    ''' <summary>
    ''' Adds nothing beyond the base call; the generated SELECT text passes straight through.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Shadows the base DataSet with the typed dataset. It yields Nothing both when the table has
    ''' no dataset and when the dataset is of another type, so the members below check for Nothing
    ''' before use.
    ''' </summary>
    Public ReadOnly Property DataSet() As FENSALIXDataViewDataSet
        Get
            Return TryCast(MyBase.DataSet, FENSALIXDataViewDataSet)
        End Get
    End Property

    ''' <summary>
    ''' Reads MyBase.DataSet rather than the typed DataSet property, so the data view table is still
    ''' found when the owning dataset is not a FENSALIXDataViewDataSet.
    ''' </summary>
    Public ReadOnly Property DataViewTable() As FENSALIX_DataViewDataTable
        Get
            Dim tbl As FENSALIX_DataViewDataTable = Nothing
            ' Returns Nothing when there is no dataset, when the table is absent, or when it is
            ' not a FENSALIX_DataViewDataTable.
            If MyBase.DataSet IsNot Nothing AndAlso MyBase.DataSet.Tables.Contains("FENSALIX_DataView") Then
                tbl = TryCast(MyBase.DataSet.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
            End If
            Return tbl
        End Get
    End Property
    ''' <summary>
    ''' Column metadata that CustomValidateRow uses to resolve Expression1. Nothing here means
    ''' validation treats the column as text and skips the column-kind rules.
    ''' </summary>
    Private ReadOnly Property GetAvailableColumnList() As ICCCAvailableColumnList
        Get
            If Me.DataSet IsNot Nothing Then
                Return Me.DataSet.GetAvailableColumnList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the first row whose name matches after trimming both sides and ignoring case; for
    ''' example ' Region ' finds a row named 'region'. Strings.Trim turns Nothing into an empty
    ''' string, so a Nothing argument matches a row whose name is empty or missing.
    ''' UpdateCriteriaValues uses this lookup to pair rows.
    ''' </summary>
    Public Overloads Function FindByCriteriaName(ByVal CriteriaName As String) As FENSALIX_DataView_CriteriaExpressionRow
        For Each row As FENSALIX_DataView_CriteriaExpressionRow In Me
            If String.Equals(Strings.Trim(row.CriteriaName), Strings.Trim(CriteriaName), StringComparison.OrdinalIgnoreCase) Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same trimmed, case-insensitive, first-match search as FindByCriteriaName, but on
    ''' the column expression. SetColumnCriteria does its own untrimmed comparison instead of
    ''' calling this.
    ''' </summary>
    Public Overloads Function FindByCriteriaExpression1(ByVal CriteriaExpression1 As String) As FENSALIX_DataView_CriteriaExpressionRow
        For Each row As FENSALIX_DataView_CriteriaExpressionRow In Me
            If String.Equals(Strings.Trim(row.Expression1), Strings.Trim(CriteriaExpression1), StringComparison.OrdinalIgnoreCase) Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a detached copy of a row that may come from another table. Each column in the source
    ''' table's column set is copied into the same-named column here, and source columns with no
    ''' counterpart are dropped. The copy is not added to the table; ImportCriteriaRows adds or
    ''' merges it. A Nothing source fails in CheckNotNothing before any work is done.
    ''' </summary>
    Public Overloads Function NewRow(ByVal rowToCopyFrom As FENSALIX_DataView_CriteriaExpressionRow, ByVal GenerateNewPKValues As Boolean) As FENSALIX_DataView_CriteriaExpressionRow

        Call FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")

        Dim CopiedRow As FENSALIX_DataView_CriteriaExpressionRow
        CopiedRow = Me.NewRowWithoutDefaults()

        For Each col As FENSALIXDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
            Dim DestinationColumn As FENSALIXDataColumn = Me.FindColumn(col.ColumnName, True)
            If DestinationColumn IsNot Nothing Then
                CopiedRow(DestinationColumn) = rowToCopyFrom(col)
            End If
        Next

        With CopiedRow
            ' With GenerateNewPKValues the copy gets a fresh Guid, so it can sit beside its source
            ' in the same table. Otherwise it keeps the source ID, so the copy must not go into a
            ' table that still holds the source row.
            If GenerateNewPKValues Then
                .DataViewCriteriaExpressionID = Guid.NewGuid
            Else
                .DataViewCriteriaExpressionID = rowToCopyFrom.DataViewCriteriaExpressionID
            End If
        End With

        'We can't know what the new ID of the parent will be, just go with the main dataview and it will be fixed up later by importing the parent datatables
        If Me.DataViewTable IsNot Nothing Then
            ' The source's DataViewID is passed in and remapped by the data view table; when this
            ' table has no data view table, the copied ID stays as it was.
            CopiedRow.DataViewID = Me.DataViewTable.GetDataViewIDForChildRow(CopiedRow.DataViewID)
        End If

        Return CopiedRow
    End Function

    <Obsolete("Use newer overloads for SetColumnCriteria (Or possibly use View.Filters.SetColumnFilter instead)")>
    Public Overloads Function SetColumnCriteria(ByVal Column As FENSALIXDataColumn, ByVal Value As Object) As FENSALIX_DataView_CriteriaExpressionRow
        ' Forwards with no display text, user-editable set to True and no name, so the criteria
        ' name falls back to the column caption.
        Return Me.SetColumnCriteria(Column, Value, Nothing, True)
    End Function

    Public Overloads Function SetColumnCriteria(ByVal Column As FENSALIXDataColumn,
                                                ByVal Value As Object,
                                                ByVal DisplayValueText As String,
                                                ByVal IsUserEditable As Boolean) As FENSALIX_DataView_CriteriaExpressionRow

        Call FENSALIXCheck.CheckNotNothing(Column, "Column")

        'sometimes the column might be from a data table but this doesn't (yet) have relate data source information attached to it
        Dim DestinationTable As FENSALIXDataTable = Column.Table
        ' The column's own DataSourceColumnInfo serves as the metadata entry, and its table's
        ' DataSourceDefinition is the list in which the default criteria type is looked up; the
        ' name is left to default to the caption.
        Return Me.SetColumnCriteria(Column.DataSourceColumnInfo, DestinationTable.DataSourceDefinition, Value, DisplayValueText, IsUserEditable, Nothing)

    End Function

    Public Overloads Function SetColumnCriteria(ByVal Column As FENSALIXDataColumn,
                                                ByVal Value As Object,
                                                ByVal DisplayValueText As String,
                                                ByVal IsUserEditable As Boolean,
                                                ByVal CriteriaName As String) As FENSALIX_DataView_CriteriaExpressionRow

        Call FENSALIXCheck.CheckNotNothing(Column, "Column")

        'sometimes the column might be from a data table but this doesn't (yet) have relate data source information attached to it
        Dim DestinationTable As FENSALIXDataTable = Column.Table
        ' Same as the overload above, but passes the caller's criteria name, which still falls
        ' back to the caption when empty.
        Return Me.SetColumnCriteria(Column.DataSourceColumnInfo, DestinationTable.DataSourceDefinition, Value, DisplayValueText, IsUserEditable, CriteriaName)

    End Function

    ''' <summary>
    ''' Creates or updates the criteria row for one column, matching Expression1 to the column name
    ''' case-insensitively but without trimming. A new row gets a fresh ID, the hard-coded value
    ''' type, the default criteria type, a default operator and a data view, and is then added to
    ''' the table. An existing row only has its value and display text replaced and keeps its name,
    ''' operator and editability. The row is returned in either case.
    ''' </summary>
    Public Overloads Function SetColumnCriteria(ByVal ColumnInfo As ICCCAvailableColumn,
                                                ByVal ColumnInfoList As ICCCAvailableColumnList,
                                                ByVal Value As Object,
                                                ByVal DisplayValueText As String,
                                                ByVal IsUserEditable As Boolean,
                                                ByVal CriteriaName As String) As FENSALIX_DataView_CriteriaExpressionRow

        ' The value is stored as text in Expression2, whatever its original type.
        Dim stringValue As String = FENSALIXDataTypeConverter.Convert(Of String)(Value)

        Dim DefaultOperator As FilterOperator

        ' Strings.Len is 0 for Nothing as well, so both a Nothing name and an empty name take the
        ' caption.
        If Strings.Len(CriteriaName) = 0 Then
            CriteriaName = ColumnInfo.Caption
        End If

        ' SingleOrDefault throws InvalidOperationException when two rows already share this column
        ' name, so the table must hold at most one criteria per column.
        Dim Row As FENSALIX_DataView_CriteriaExpressionRow = (From row1 As FENSALIX_DataView_CriteriaExpressionRow In Me
                                                         Where String.Equals(row1.Expression1, ColumnInfo.ColumnName, StringComparison.OrdinalIgnoreCase)) _
                                    .SingleOrDefault

        If Row Is Nothing Then
            Row = Me.NewRow
            With Row
                .DataViewCriteriaExpressionID = Guid.NewGuid
                .Expression1 = ColumnInfo.ColumnName
                .Expression2Type = ColumnType.HardCodedValue
                .CriteriaName = CriteriaName
                .CriteriaTypeID = CriteriaTypeOverride.UseDefault
                .IsUserEditable = IsUserEditable

                .Expression2 = stringValue
                .Expression2DisplayValues = DisplayValueText

                'This is a bug, we should store the actual operator being used,. not just the default, but also display text
                Dim CriteriaType As CriteriaType = FENSALIXReportUserViews.GetCriteriaDefaultType(ColumnInfo, ColumnInfoList)
                ' Boolean pickers compare with equality; every other criteria type, including
                ' dates and lookups, starts with Like.
                If CriteriaType = CriteriaType.BooleanPicker Then
                    DefaultOperator = FilterOperator.OperatorEquals
                Else
                    DefaultOperator = FilterOperator.OperatorLike
                End If
                ._Operator = DefaultOperator

                ' When no display text was supplied, it is derived from operator, value and
                ' criteria type; for example Like with the value 'abc*' takes the 'Starting with'
                ' branch.
                If Strings.Len(DisplayValueText) = 0 Then
                    WorkOutCriteriaDisplayText(Row, CriteriaType, ColumnInfo)
                End If

                'This could get a bit complicated because this setter is only "appropriate" when there is a single main datasource
                'but in simple structures we will have one row always and we can simple map the top level DataView.
                'If we have multiple DataSources (i.e. Compound Dataviews)
                'then we will want to look at the View on the Reports navigator and map the Report's Main DataViewID
                'Otherwise we would generally be mapping dataview row 1 - this could work if it was responsible for maping the DataSystemType column
                'but that would change the criteria, so probably we would want to return nearly always the main datasource Dataview.
                Dim DataViews As FENSALIX_DataViewDataTable = Me.DataViewTable
                ' A report column is tied to the first data view that has a ReportID, and any
                ' other column to the first data view without one. With no data view rows, or no
                ' match, DataViewID is not assigned here.
                If DataViews IsNot Nothing AndAlso DataViews.Count > 0 Then
                    Dim DV As FENSALIX_DataViewRow
                    If ColumnInfo.IsReportColumn Then
                        DV = (From r As FENSALIX_DataViewRow In DataViews.Select Where r.ReportID.HasValue).FirstOrDefault
                    Else
                        DV = (From r As FENSALIX_DataViewRow In DataViews.Select Where Not r.ReportID.HasValue).FirstOrDefault
                    End If

                    If DV IsNot Nothing Then
                        .DataViewID = DV.DataViewID
                    End If
                End If

            End With
            ' Only new rows are added; the update branch edits a row that is already in the table.
            Me.AddRow(Row)
        Else
            Row.Expression2 = stringValue
            Row.Expression2DisplayValues = DisplayValueText
            ' Unlike the new-row branch, the operator is not reset here, so the derived text
            ' follows whatever operator the existing row already has.
            If Strings.Len(DisplayValueText) = 0 Then
                Dim CriteriaType As CriteriaType = FENSALIXReportUserViews.GetCriteriaDefaultType(ColumnInfo, ColumnInfoList)
                WorkOutCriteriaDisplayText(Row, CriteriaType, ColumnInfo)
            End If
        End If

        Return Row
    End Function

    ''' <summary>
    ''' Orders by the column name, Expression1; Validate walks this order when it reports duplicate
    ''' names.
    ''' </summary>
    Public Overloads Function SelectOrdered() As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow)
        Return Me.OrderBy(Function(Expression) Expression.Expression1)
    End Function

    Public Overloads Function SelectOrdered(ByVal DataViewID As System.Guid) As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow)
        ' DataViewID is nullable, so the comparison yields Nothing for rows without one, and
        ' GetValueOrDefault turns that into False, which leaves those rows out.
        Return Me.Where(Function(r) (r.DataViewID = DataViewID).GetValueOrDefault).OrderBy(Function(Expression) Expression.Expression1)
    End Function

    Public Overloads Function SelectOrderedByDisplayName() As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow)
        ' Ordered by the user-facing name rather than by the column.
        Return Me.OrderBy(Function(Expression) Expression.CriteriaName)
    End Function

    Public Overloads Function SelectOrderedUserEditable() As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow)
        ' A Nothing IsUserEditable counts as not editable, so those rows are filtered out.
        Return (From Expression As FENSALIX_DataView_CriteriaExpressionRow In Me
                Where Expression.IsUserEditable.GetValueOrDefault
                Order By Expression.Expression1)
    End Function

    Public Overloads Function SelectOrdered(ByVal DataViewRow As FENSALIX_DataViewRow) As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow)
        Call FENSALIXCheck.CheckNotNothing(DataViewRow, "DataViewRow")
        ' A data view row with no DataViewID is treated as Guid.Empty, which matches only criteria
        ' rows whose DataViewID holds that empty Guid.
        Return Me.SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault)
    End Function

    <Obsolete("Please don't use the filter overload it's very slow")> _
    Public Overloads Function SelectOrdered(ByVal filter As String) As FENSALIX_DataView_CriteriaExpressionRow()
        ' DataTable.Select parses the filter expression text on each call and sorts by the
        ' Expression1 column.
        Return Me.Select(filter, Me.Expression1Column.ColumnName)
    End Function

    <Obsolete("Please don't use the filter overload it's very slow")> _
    Public Overloads Function SelectOrdered(ByVal DataViewRow As FENSALIX_DataViewRow, ByVal filter As String) As FENSALIX_DataView_CriteriaExpressionRow()
        Call FENSALIXCheck.CheckNotNothing(DataViewRow, "DataViewRow")
        Dim SQLFormatter As New DataAccess.CCCSQLLanguageFormatterADONET
        ' The restriction is the DataViewID column name, '=', and the ID formatted as an ADO.NET
        ' filter literal. Any caller filter is ANDed after it, giving the data view restriction
        ' AND the caller's expression.
        Dim FilterRestrictiont As String = Me.DataViewIDColumn.ColumnName & "=" & SQLFormatter.FormatFilterValue(GetType(Guid), DataViewRow.DataViewID, FilterOperator.OperatorEquals, True)

        If Strings.Len(filter) > 0 Then
            FilterRestrictiont = FilterRestrictiont & " AND " & filter
        End If

        Return Me.SelectOrdered(FilterRestrictiont)
    End Function

    ''' <summary>
    ''' Defaults for rows created through the table: a new ID, user-editable, not required, a
    ''' hard-coded value, the default criteria type, the data source as filter target, and all three
    ''' flags off.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DataView_CriteriaExpressionRow)
        Call FENSALIXCheck.CheckNotNothing(Row, "Row")
        With Row
            .DataViewCriteriaExpressionID = Guid.NewGuid
            .IsUserEditable = True
            .IsRequired = False
            .Expression2Type = ColumnType.HardCodedValue
            .CriteriaTypeID = CriteriaTypeOverride.UseDefault
            .CriteriaFilterTarget = CriteriaFilterTarget.DataSource

            .NeedToSelectJustASingleValue = False
            .CopyCriteriaFromTopLevelParentReport = False
            .IsCriteriaAlsoAvailableForContextReports = False

            ' The row is tied to the main data view only when the data view table exists, has rows
            ' and yields a main row; otherwise DataViewID stays unset.
            If Me.DataViewTable IsNot Nothing AndAlso Me.DataViewTable.Count > 0 AndAlso Me.DataViewTable.GetMainDataViewRow IsNot Nothing Then
                .DataViewID = Me.DataViewTable.GetMainDataViewRow.DataViewID
            End If

        End With
    End Sub

    ''' <summary>
    ''' Per-row checks, each of which adds to Row.BrokenRules. Report columns must be shown by
    ''' default, expression columns are refused when the dataset filter is not ADO.NET, Min and Max
    ''' value counts must agree, lookup types need a source, and hard-coded values must suit the
    ''' column's data type.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DataView_CriteriaExpressionRow)
        Call FENSALIXCheck.CheckNotNothing(Row, "Row")

        'Don't run the checks if there are basic data problems
        If Not Row.BrokenRules.IsAllValid Then
            Exit Sub
        End If

        Dim availableColumns As ICCCAvailableColumnList = Me.GetAvailableColumnList
        Dim CriteriaColumn As ICCCAvailableColumn = Nothing
        If availableColumns IsNot Nothing Then
            ' A name that is not found leaves CriteriaColumn as Nothing; the checks below then use
            ' String as the type and skip the column-kind rules.
            CriteriaColumn = availableColumns.FindByColumnName(Row.Expression1)
        End If

        Dim ColumnDataType As Type
        If CriteriaColumn IsNot Nothing AndAlso Strings.Len(CriteriaColumn.CodeDataType) <> 0 Then
            ' The type name string becomes a Type, which decides which value check runs at the end
            ' of this method.
            ColumnDataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(CriteriaColumn.CodeDataType)
        Else
            ColumnDataType = GetType(String)    'Probably indicates that we are directly pointing to a view column
        End If

        ' The available column may be a report column row or a data source column row. Each
        ' TryCast gives Nothing for the other kind, so at most one of the two expression-column
        ' checks can fire.
        Dim ReportColumn As FENSALIX_Report_ColumnRow = TryCast(CriteriaColumn, FENSALIX_Report_ColumnRow)
        If ReportColumn IsNot Nothing Then
            ' A Nothing ShowByDefault counts as not shown, so it also raises the rule.
            If Not ReportColumn.ShowByDefault.GetValueOrDefault Then
                Dim BrokenRuleText As String = String.Format("Criteria '{0}' must not be based on a Report Column that is not ticked as 'Show by Default'" & vbCrLf & _
                                                             "(You might be better basing the criteria on the underlying data source column instead)", Row.CriteriaName)
                Row.BrokenRules.Add(BrokenRuleText)
            End If
        End If

        ' These expression-column rules apply only when the dataset's filter is not run by
        ' ADO.NET, and they are skipped entirely when there is no typed dataset.
        If Me.DataSet IsNot Nothing Then
            If Not Me.DataSet.FilterIsADONET Then
                If ReportColumn IsNot Nothing Then
                    If ReportColumn.ColumnExpressionType.GetValueOrDefault() = ColumnType.ExpressionColumn Then
                        Row.BrokenRules.Add("Filtering (using Criteria) on this ADO.NET Expression column is not allowed (Criteria:" & Row.CriteriaName & ", Report Column:" & ReportColumn.Caption & ")")
                    End If
                End If
            End If
        End If

        'It is possible to filter on an underlying ado.net column in createTableSQL (possibly for hideCheckbox columns?) we will post process this when indexing the report
        Dim DataSourceColumn As FENSALIX_DataSource_ColumnRow = TryCast(CriteriaColumn, FENSALIX_DataSource_ColumnRow)
        If Me.DataSet IsNot Nothing Then
            If Not Me.DataSet.FilterIsADONET Then
                ' Checked only when the column is not a report column, so a single column reports
                ' at most one of the two messages.
                If ReportColumn Is Nothing AndAlso DataSourceColumn IsNot Nothing Then
                    If DataSourceColumn.ColumnType.GetValueOrDefault() = ColumnType.ExpressionColumn Then
                        Row.BrokenRules.Add("Filtering (using Criteria) on this ADO.NET Expression column is not allowed (Criteria:" & Row.CriteriaName & ", Data Source Column:" & DataSourceColumn.Caption & ") ")
                    End If
                End If
            End If
        End If

        ' For example, MinValues 3 with MaxValues 2 breaks this rule; when either value is
        ' missing, the check is skipped.
        If Row.MinValues.HasValue AndAlso Row.MaxValues.HasValue AndAlso Row.MinValues.Value > Row.MaxValues.Value Then
            Row.BrokenRules.Add("Min number of criteria values cannot be specified as being greater than the Max number")
        End If

        ' A Nothing MaxValues passes; only an explicit 0 is refused.
        If Row.MaxValues.HasValue AndAlso Row.MaxValues = 0 Then
            Row.BrokenRules.Add("Max number of criteria values cannot be zero")
        End If

        ' Applies only while the criteria-details builder screen is in the execution context, and
        ' only as a warning: a criteria that is required but cannot be edited by the user.
        If FENSALIXExecutionContext.ContainsScreen("FENSALIXReportBuilder_CriteriaDetails") Then
            If Not Row.IsUserEditable.GetValueOrDefault Then
                If Row.IsRequired.GetValueOrDefault Then
                    Row.BrokenRules.Add("It is not advisable to specify the criteria as being required if the criteria cannot be edited by the end-user", EnforcementLevel.WarningEnforcement)
                End If
            End If
        End If

        'We need our criteria look ups to have a look up datasource defined
        If Row.CriteriaTypeID.HasValue Then
            ' Lookup-based types must name their source. A data source lookup needs both the
            ' source ID and the column name, and a value-list lookup needs the list ID. Each
            ' missing value adds a strict rule captioned with the column's alternative caption.
            Select Case Row.CriteriaTypeID.Value
                Case CriteriaTypeOverride.DataSourceLookup
                    FENSALIXValidationLibrary.ValidateNotBlank(Row.LookupDataSourceID, FENSALIXDataSetLibrary.GetAlternativeCaptionForColumn(Row.Table.LookupDataSourceIDColumn), EnforcementLevel.StrictEnforcement, Row.BrokenRules)
                    FENSALIXValidationLibrary.ValidateNotBlank(Row.LookupDataSourceColumnName, FENSALIXDataSetLibrary.GetAlternativeCaptionForColumn(Row.Table.LookupDataSourceColumnNameColumn), EnforcementLevel.StrictEnforcement, Row.BrokenRules)
                Case CriteriaTypeOverride.ValueListLookup
                    FENSALIXValidationLibrary.ValidateNotBlank(Row.ValueListID, FENSALIXDataSetLibrary.GetAlternativeCaptionForColumn(Row.Table.ValueListIDColumn), EnforcementLevel.StrictEnforcement, Row.BrokenRules)
            End Select
        End If

        ' The value checks apply only to hard-coded values; other Expression2 types skip them.
        If Row.Expression2Type = ColumnType.HardCodedValue Then
            If ColumnDataType Is GetType(DateTime) AndAlso Strings.Len(Row.Expression2) > 0 Then
                ' Date values are range-checked only for operators that make direct comparisons;
                ' whatever the range check returns is added to the broken rules.
                If FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorMakeDirectComparisons(Row._Operator) Then
                    Row.BrokenRules.Add(FENSALIXDataTableValidation.ValidateDateWithinRange(Row.Expression2, Row.CriteriaName))
                End If
            ElseIf ColumnDataType Is GetType(Byte()) Then
                'Binary stuff
                'We don't do this currently (although we will get an image column eventually "easily")
                'But for charBlob columns we need some way of creating byte array versions of the string values
                Row.BrokenRules.Add(String.Format("The Data Type of the column '{0}' is not a valid Data Type for use in Criteria ({1})", Row.Expression1, Row.CriteriaName))
            Else
                ' For other types, the value is formatted once for the column type and operator,
                ' only to see whether that throws. The exception message becomes a broken rule
                ' prefixed with the criteria name, e.g. 'Region: ' followed by the message.
                If Row._Operator.HasValue AndAlso Row.Expression2Type.HasValue Then
                    If FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorMakeDirectComparisons(Row._Operator) Then
                        'we're going to cast as a stand alone statement, therefore must have a value
                        Try
                            Dim SqlLanguageWriter As DataAccess.CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)()
                            SqlLanguageWriter.FormatColumnExpression(Row.Expression2, Row.Expression2Type.GetValueOrDefault, ColumnDataType, Row._Operator.GetValueOrDefault)
                        Catch ex As Exception
                            Row.BrokenRules.Add(String.Format("{0}: {1}", Row.CriteriaName, ex.Message))
                        End Try
                    End If
                End If
            End If
        End If
    End Sub


#Region "Start of! Just tweaking the caption to have a duplicate warning"

    ''' <summary>
    ''' Runs the base validation first, then adds one broken rule for each repeated criteria name.
    ''' </summary>
    Public Overrides Function Validate(ByVal ValidateUnchangedRowsAlso As Boolean) As FENSALIXBrokenRulesList
        Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.Validate(ValidateUnchangedRowsAlso)

        'We only want to check for duplicates if there is a hope of running it and the data is loaded
        Dim ReportDataSet As FENSALIXDataViewDataSet = Nothing
        Dim MainReportDataSet As FENSALIXReportDataSet = Nothing
        If Me.DataSet IsNot Nothing Then
            ReportDataSet = Me.DataSet
            If ReportDataSet IsNot Nothing Then
                MainReportDataSet = ReportDataSet.GetReportDefinition
            End If
        End If

        ' With a report definition, the duplicate check runs only when ReportSourceID has a value
        ' other than 4; a missing source, or 4, returns the base result. Without a report
        ' definition or a typed dataset, the duplicate check always runs.
        If MainReportDataSet IsNot Nothing Then
            Dim ReportType As ReportSource? = MainReportDataSet.ReportRow.ReportSourceID
            Dim ReportSourceValue As Integer? = CType(ReportType, Integer?)
            Dim AppliesToReport As Boolean? = ReportSourceValue.HasValue AndAlso ReportSourceValue.Value <> 4

            If Not AppliesToReport.GetValueOrDefault Then
                Return BrokenRules
            End If
        End If

        Dim NamesFound As New List(Of String)
        ' Names are compared lower-cased in Expression1 order, and the first occurrence passes
        ' silently; 'Region' followed by 'REGION' reports only 'REGION'. Rows with empty names are
        ' never compared.
        For Each Exp As FENSALIX_DataView_CriteriaExpressionRow In Me.SelectOrdered
            If Strings.Len(Exp.CriteriaName) > 0 Then
                If NamesFound.Contains(Exp.CriteriaName.ToLower) Then
                    BrokenRules.Add("Criteria Name '" & Exp.CriteriaName & "' has a duplicate, Criteria Names must be unique within the report")
                Else
                    NamesFound.Add(Exp.CriteriaName.ToLower)
                End If
            End If
        Next
        Return BrokenRules
    End Function

    ''' <summary>
    ''' Matches on CriteriaName using VB = and on equal Expression2Type, compared as nullable Byte.
    ''' A Nothing type on either side makes that comparison Nothing, which If treats as False, so
    ''' such rows never match. ImportCriteriaRows uses this to merge incoming rows.
    ''' </summary>
    Public Function FindDuplicateRow(ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As FENSALIX_DataView_CriteriaExpressionRow
        Call FENSALIXCheck.CheckNotNothing(row, "row")

        For Each ExistingRow As FENSALIX_DataView_CriteriaExpressionRow In Me
            If ExistingRow.CriteriaName = row.CriteriaName Then
                If CType(ExistingRow.Expression2Type, Byte?) = CType(row.Expression2Type, Byte?) Then
                    Return ExistingRow
                End If
            End If
        Next
        Return Nothing
    End Function

#End Region


    ''' <summary>
    ''' Extends a deletion to the criteria link table by removing every link row that points at the
    ''' deleted expression ID. Both sides use GetValueOrDefault, so a deleted row with no ID would
    ''' also remove links whose ID is missing.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)

        'Delete associated parent rows from FENSALIX_DataView_CriteriaLink
        Dim deletedDataViewCriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow = CType(e.Row, FENSALIX_DataView_CriteriaExpressionRow)
        Dim ds As FENSALIXDataSet = MyBase.DataSet
        If ds IsNot Nothing Then
            ' The link table is looked up by name; the cascade is skipped when there is no
            ' dataset, or when that table is absent or of another type.
            Dim criteriaLinkTable = TryCast(ds.Tables("FENSALIX_DataView_CriteriaLink"), FENSALIX_DataView_CriteriaLinkDataTable)

            If criteriaLinkTable IsNot Nothing Then
                criteriaLinkTable.RemoveRows(criteriaLinkTable.Where(Function(r) r.DataViewCriteriaExpressionID.GetValueOrDefault = deletedDataViewCriteriaExpressionRow.DataViewCriteriaExpressionID.GetValueOrDefault))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies rows in through NewRow and can force their DataViewID. When merging, a copy that
    ''' FindDuplicateRow matches is not added; instead the existing row loses its operator if the
    ''' two disagree, and becomes required if either one was. For example, existing Like and not
    ''' required merged with Equals and required gives operator Nothing and required True.
    ''' BeginLoadData suspends notifications, index upkeep and constraints until EndLoadData.
    ''' </summary>
    Public Sub ImportCriteriaRows(ByVal rows As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow), ByVal GenerateNewPKValues As Boolean, ByVal blnMergeWithExistingRows As Boolean, ByVal DataViewID As Guid?)

        Me.BeginLoadData()

        If rows IsNot Nothing Then
            For Each SourceRow As FENSALIX_DataView_CriteriaExpressionRow In rows
                Dim NewRow As FENSALIX_DataView_CriteriaExpressionRow = Me.NewRow(SourceRow, GenerateNewPKValues)

                ' The DataViewID override is applied before the duplicate search, although
                ' FindDuplicateRow itself ignores DataViewID.
                If DataViewID.HasValue Then
                    NewRow.DataViewID = DataViewID.Value
                End If

                If blnMergeWithExistingRows Then
                    Dim ExistingRow As FENSALIX_DataView_CriteriaExpressionRow = Me.FindDuplicateRow(NewRow)
                    If ExistingRow Is Nothing Then
                        Me.AddRow(NewRow)
                    Else
                        If NewRow._Operator.GetValueOrDefault <> ExistingRow._Operator.GetValueOrDefault Then
                            ExistingRow._Operator = Nothing
                        End If
                        ' Nothing counts as not required on both sides before they are ORed.
                        ExistingRow.IsRequired = ExistingRow.IsRequired.GetValueOrDefault OrElse NewRow.IsRequired.GetValueOrDefault
                    End If
                Else
                    Me.AddRow(NewRow)
                End If
            Next
        End If

        Me.EndLoadData()

    End Sub

    ''' <summary>
    ''' Copies only the value fields from rows of another table onto the rows here with the same
    ''' name, matched trimmed and case-insensitive. Names with no match are ignored, and no rows are
    ''' added.
    ''' </summary>
    Public Sub UpdateCriteriaValues(ByVal rows As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow))
        If rows IsNot Nothing Then
            For Each DataModelRow As FENSALIX_DataView_CriteriaExpressionRow In rows
                Dim OurMatchingRow As FENSALIX_DataView_CriteriaExpressionRow = Me.FindByCriteriaName(DataModelRow.CriteriaName)
                If OurMatchingRow IsNot Nothing Then
                    FENSALIX_DataView_CriteriaExpressionDataTable.CopyCriteriaValue(DataModelRow, OurMatchingRow)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the value, display text, value type, operator and both additional expressions; name,
    ''' editability and ordering stay as they are on the destination.
    ''' </summary>
    Public Shared Sub CopyCriteriaValue(ByVal SourceRow As FENSALIX_DataView_CriteriaExpressionRow, ByVal DestinationRow As FENSALIX_DataView_CriteriaExpressionRow)
        DestinationRow.Expression2 = SourceRow.Expression2
        DestinationRow.Expression2DisplayValues = SourceRow.Expression2DisplayValues
        DestinationRow.Expression2Type = SourceRow.Expression2Type
        DestinationRow._Operator = SourceRow._Operator
        DestinationRow.AdditionalExpression1 = SourceRow.AdditionalExpression1
        DestinationRow.AdditionalExpression2 = SourceRow.AdditionalExpression2
    End Sub

    ''' <summary>
    ''' Resets the row to an unset criteria: no value, operator or range bounds, and the value type
    ''' back to hard-coded.
    ''' </summary>
    Public Shared Sub ClearCriteriaValue(ByVal row As FENSALIX_DataView_CriteriaExpressionRow)
        row.Expression2 = Nothing
        row.Expression2DisplayValues = Nothing
        row.Expression2Type = ColumnType.HardCodedValue
        With row
            ._Operator = Nothing
            .AdditionalExpression1 = Nothing
            .AdditionalExpression2 = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Required criteria, or criteria with display text, belong at the top of the list.
    ''' GetHasCriteriaValues looks only at the display values, so a row with an Expression2 but
    ''' empty display text counts as having no values.
    ''' </summary>
    Public Shared Function GetShouldAppearTopOfList(ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As Boolean
        Return row.IsRequired.GetValueOrDefault OrElse GetHasCriteriaValues(row)
    End Function

    Public Shared Function GetHasCriteriaValues(ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As Boolean
        Return Strings.Len(row.Expression2DisplayValues) > 0
    End Function

    ''' <summary>
    ''' Splits the stored key list with the escaping library; an empty or Nothing value gives an
    ''' empty array (ReDim to -1) rather than one empty entry.
    ''' </summary>
    Public Shared Function GetCriteriaKeyValues(ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String()
        Dim KeyValues() As String

        If Strings.Len(row.Expression2) = 0 Then
            ReDim KeyValues(-1)
        Else
            KeyValues = FENSALIXStringEscapingLibrary.SplitString(row.Expression2)
        End If

        Return KeyValues
    End Function

    ''' <summary>
    ''' Prefers the display values, split and then sorted with the default string comparer.
    ''' Otherwise it falls back to the raw Expression2 as one unsplit entry, and then to an empty
    ''' array.
    ''' </summary>
    Public Shared Function GetCriteriaValues(ByVal Row As FENSALIX_DataView_CriteriaExpressionRow) As String()

        If Strings.Len(Row.Expression2DisplayValues) > 0 Then
            Dim CriteriaValues() As String = FENSALIXStringEscapingLibrary.SplitString(Row.Expression2DisplayValues)
            Return CriteriaValues.OrderBy(Function(str) str).ToArray
        ElseIf Strings.Len(Row.Expression2) > 0 Then
            Return New String() {Row.Expression2}
        Else
            Return New String() {}
        End If
    End Function

    ''' <summary>
    ''' A cap shared by all instances; GetCriteriaDisplayValues keeps only the first this many
    ''' values, so 45 values become the first 30.
    ''' </summary>
    Public Shared Property MaxCriteriaItemsToDisplay() As Integer = 30

    ''' <summary>
    ''' Trims the array to the cap and strips escaping characters from each kept value. When no
    ''' trimming is needed, the caller's own array is rewritten in place, because Take creates a new
    ''' array only when it trims.
    ''' </summary>
    Public Shared Function GetCriteriaDisplayValues(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, ByVal CriteriaValues() As String) As String()
        If CriteriaValues.Length > MaxCriteriaItemsToDisplay Then
            CriteriaValues = CriteriaValues.Take(MaxCriteriaItemsToDisplay).ToArray
        End If

        If CriteriaValues IsNot Nothing AndAlso CriteriaValues.Count > 0 Then
            For i As Integer = 0 To CriteriaValues.Length - 1
                CriteriaValues(i) = FENSALIXStringEscapingLibrary.RemoveEscapingCharactersFromString(CriteriaValues(i))
            Next
        End If
        Return CriteriaValues
    End Function

    ''' <summary>
    ''' Rebuilds Expression2DisplayValues from the operator, Expression2 and criteria type. Every
    ''' path ends by assigning DisplayText, so an unset operator, or an operator with no case below,
    ''' writes Nothing over any existing display text.
    ''' </summary>
    Public Shared Sub WorkOutCriteriaDisplayText(ByVal Row As FENSALIX_DataView_CriteriaExpressionRow, ByVal CriteriaType As CriteriaType, ByVal col As ICCCAvailableColumn)
        Dim DisplayText As String = Nothing

        ' With no operator, the text stays Nothing.
        If Row._Operator Is Nothing Then
        ElseIf Strings.Len(Row.Expression2) = 0 Then
            'I think it might be suitable to just leave blank because we are probably in the middle of creating a row
            Select Case Row._Operator.Value
                Case FilterOperator.OperatorIsBlank
                    DisplayText = "Blank"
                Case Else
            End Select
        Else
            Select Case Row._Operator.Value
                ' Expression2 must hold exactly two comma-separated values; any other count, such
                ' as a value that contains an extra comma, leaves the text as Nothing.
                Case FilterOperator.OperatorBetween
                    Dim Values() As String = Nothing

                    If Strings.Len(Row.Expression2) > 0 Then
                        Values = Row.Expression2.Split(","c)

                        If Values.Length = 2 Then
                            Dim Val1, Val2 As String
                            Val1 = GetSingleValueDisplayText(Values(0), CriteriaType, col, Row)
                            Val2 = GetSingleValueDisplayText(Values(1), CriteriaType, col, Row)

                            If CriteriaType = CriteriaType.DatePicker Then
                                Dim Date0 As Date = FENSALIXDataTypeConverter.Convert(Of Date)(Values(0))
                                Dim Date1 As Date = FENSALIXDataTypeConverter.Convert(Of Date)(Values(1))

                                ' A date range from midnight to at least 23:59 (1439 minutes) on
                                ' the same day reads as a single day, for example 00:00 to
                                ' 23:59:59 on one date; any other range shows both ends.
                                If Date0.Date = Date1.Date AndAlso Date0.TimeOfDay.TotalSeconds = 0 AndAlso Date1.TimeOfDay.TotalMinutes >= (24 * 60) - 1 Then
                                    DisplayText = "During the day " & Date0.ToString("dd/MM/yyyy")
                                Else
                                    DisplayText = "Between " & Val1 & " and " & Val2
                                End If
                            Else
                                DisplayText = "Between " & Val1 & " and " & Val2
                            End If
                        End If
                    End If
                ' Text pickers say 'Exactly matching', boolean and lookup pickers show only the
                ' value, and all other types say 'Equals'; NotEquals puts 'Not ' in front of each.
                Case FilterOperator.OperatorEquals, FilterOperator.OperatorNotEquals
                    Dim NotPrefix As String = ""
                    If Row._Operator.Value = FilterOperator.OperatorNotEquals Then
                        NotPrefix = "Not "
                    End If

                    If CriteriaType = CriteriaType.TextPicker Then
                        DisplayText = NotPrefix & "Exactly matching '" & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row) & "'"
                    ElseIf CriteriaType = CriteriaType.BooleanPicker Then
                        DisplayText = NotPrefix & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    ElseIf CriteriaType = VallaDor.CriteriaType.Lookup Then
                        DisplayText = NotPrefix & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    Else
                        DisplayText = NotPrefix & "Equals " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    End If
                ' For date pickers the comparison words become Before and After wording; other
                ' types use Less than and Greater than wording, and each is followed by the
                ' formatted single value.
                Case FilterOperator.OperatorLessThan
                    If CriteriaType = CriteriaType.DatePicker Then
                        DisplayText = "Before " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    Else
                        DisplayText = "Less than " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    End If
                Case FilterOperator.OperatorLessThanOrEquals
                    If CriteriaType = CriteriaType.DatePicker Then
                        DisplayText = "Before or at " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    Else
                        DisplayText = "Less than or Equal to " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    End If
                Case FilterOperator.OperatorGreaterThan
                    If CriteriaType = CriteriaType.DatePicker Then
                        DisplayText = "After " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    Else
                        DisplayText = "Greater than " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    End If
                Case FilterOperator.OperatorGreaterThanOrEquals
                    If CriteriaType = CriteriaType.DatePicker Then
                        DisplayText = "During or After " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    Else
                        DisplayText = "Greater than or Equal to " & GetSingleValueDisplayText(Row.Expression2, CriteriaType, col, Row)
                    End If
                Case FilterOperator.OperatorIsBlank
                    DisplayText = "Blank"
                Case FilterOperator.OperatorLike, FilterOperator.OperatorNotLike
                    Dim NotPrefix As String = ""
                    If Row._Operator.Value = FilterOperator.OperatorNotLike Then
                        NotPrefix = "Not "
                    End If

                    ' A value of at least 2 characters wrapped in asterisks reads as 'Containing
                    ' text', a value ending in an asterisk as 'Starting with', and anything else
                    ' is shown raw after 'Like'. For example '*abc*' takes the first branch,
                    ' 'abc*' the second and 'a*c' the third.
                    If Strings.Len(Row.Expression2) >= 2 AndAlso Row.Expression2.StartsWith("*", StringComparison.OrdinalIgnoreCase) AndAlso Row.Expression2.EndsWith("*", StringComparison.OrdinalIgnoreCase) Then
                        DisplayText = NotPrefix & "Containing text '" & FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Row.Expression2, "*") & "'"
                    ElseIf Strings.Len(Row.Expression2) >= 1 AndAlso Row.Expression2.EndsWith("*") Then
                        DisplayText = NotPrefix & "Starting with '" & FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Row.Expression2, "", "*") & "'"
                    Else
                        DisplayText = NotPrefix & "Like '" & Row.Expression2 & "'"
                    End If
                ' For in-list operators, the raw Expression2 is shown only when the display values
                ' start with 'Expression:' or are empty; otherwise the text stays Nothing and
                ' replaces the existing display values.
                Case FilterOperator.OperatorInList   'In List
                    'Check for an "Expression:" value in text
                    If Strings.Len(Row.Expression2DisplayValues) > 0 AndAlso Row.Expression2DisplayValues.StartsWith("Expression:", StringComparison.OrdinalIgnoreCase) Then
                        DisplayText = Row.Expression2
                    ElseIf Strings.Len(Row.Expression2DisplayValues) = 0 AndAlso Strings.Len(Row.Expression2) > 0 Then
                        DisplayText = Row.Expression2
                    End If
                Case FilterOperator.OperatorNotInList
                    If Strings.Len(Row.Expression2DisplayValues) > 0 AndAlso Row.Expression2DisplayValues.StartsWith("Expression:", StringComparison.OrdinalIgnoreCase) Then
                        DisplayText = Row.Expression2
                    ElseIf Strings.Len(Row.Expression2DisplayValues) = 0 AndAlso Strings.Len(Row.Expression2) > 0 Then
                        DisplayText = Row.Expression2
                    End If
                Case Else
            End Select
        End If

        Row.Expression2DisplayValues = DisplayText
    End Sub

    ''' <summary>
    ''' Formats one value. Date pickers strip surrounding single quotes, convert to Date and use the
    ''' column's format mask, or else a mask from the row's custom criteria type, or else dd/MM/yyyy
    ''' HH:mm. Other types return the value unchanged, and an empty value returns an empty string.
    ''' </summary>
    Private Shared Function GetSingleValueDisplayText(ByVal Value As String, ByVal CriteriaType As CriteriaType, ByVal col As ICCCAvailableColumn, ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String
        Dim DisplayText As String
        If Strings.Len(Value) > 0 Then
            Select Case CriteriaType
                Case CriteriaType.DatePicker

                    'No point trying to reinvent the wheel here
                    Dim Date1 As Date

                    Date1 = FENSALIXDataTypeConverter.Convert(Of Date)(FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Value, "'"))

                    Dim FormatMask As String = FENSALIXFieldLibrary.GetFormat(col)
                    If Strings.Len(FormatMask) = 0 AndAlso row IsNot Nothing AndAlso row.CustomCriteriaType IsNot Nothing Then
                        If row.CustomCriteriaType.Value = CustomCriteriaDataType.Date Then
                            FormatMask = "dd/MM/yyyy"
                        ElseIf row.CustomCriteriaType.Value = CustomCriteriaDataType.DateTime Then
                            FormatMask = "dd/MM/yyyy HH:mm"
                        ElseIf row.CustomCriteriaType.Value = CustomCriteriaDataType.DateTimeSeconds Then
                            FormatMask = "dd/MM/yyyy HH:mm:ss"
                        End If
                    End If

                    If Strings.Len(FormatMask) = 0 Then
                        FormatMask = "dd/MM/yyyy HH:mm"
                    End If

                    ' Inside a custom format string, '/' and ':' are replaced by the current
                    ' culture's date and time separators.
                    DisplayText = String.Format("{0:" & FormatMask & "}", Date1)
                Case Else
                    DisplayText = Value
            End Select
        Else
            DisplayText = ""
        End If
        Return DisplayText
    End Function

    ''' <summary>
    ''' Has two optional parts: a required notice followed by a line break, then 'Info: ' and the
    ''' tooltip. When neither applies, the result is an empty string.
    ''' </summary>
    Public Shared Function GetCriteriaTooltipText(ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String

        Dim TooltipText As String = ""
        If row.IsRequired.GetValueOrDefault Then
            TooltipText = row.CriteriaName & " is a Required Criteria" & vbCrLf
        End If

        If Strings.Len(row.Tooltip) > 0 Then
            TooltipText = TooltipText & "Info: " & row.Tooltip
        End If

        Return TooltipText
    End Function

    ''' <summary>
    ''' Operator value 8 appends the value count in brackets, and 9 appends a 'Not in list' count; a
    ''' Nothing operator makes both comparisons Nothing, so the plain name is used. IsUserEditable
    ''' defaults to True here, so only an explicit False adds ' - Readonly'. For example, name
    ''' Region with operator 8 and count 3 gives 'Region (3) '.
    ''' </summary>
    Public Shared Function GetCriteriaText(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, ByVal CriteriaValueCount As Integer) As String

        Dim CriteriaText As String
        If row._Operator = 8 Then
            CriteriaText = row.CriteriaName & " (" & CriteriaValueCount & ") "
        ElseIf row._Operator = 9 Then
            CriteriaText = row.CriteriaName & " (Not in list:" & CriteriaValueCount & ") "
        Else
            CriteriaText = row.CriteriaName
        End If

        If Not row.IsUserEditable.GetValueOrDefault(True) Then
            CriteriaText = CriteriaText & " - Readonly"
        End If

        Return CriteriaText
    End Function

    ''' <summary>
    ''' Joins each row's value in the lookup key column, converted to text, into one escaped string.
    ''' The key column is resolved once from the first row's table, so every row must share that
    ''' table's layout. No rows gives Nothing.
    ''' </summary>
    Public Shared Function GetLookupCriteriaKeyValuesFromRows(ByVal Rows As IEnumerable(Of FENSALIXDataRow), ByVal lookup As FENSALIXLookup, ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String
        If Rows IsNot Nothing AndAlso Rows.Any Then
            Dim Column As DataColumn = Rows.First.Table.Columns(lookup.LookupValueMember)
            Dim KeyValues As New List(Of String)
            For Each CurrentRow As FENSALIXDataRow In Rows
                Dim KeyValue As String = FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow.GetItemData(Column))
                KeyValues.Add(KeyValue)
            Next
            Return FENSALIXStringEscapingLibrary.ConcatenateString(KeyValues.ToArray)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds a two-level escaped string: each row's visible lookup columns are joined into one
    ''' entry, and then all entries are joined. Visible columns are mapped by DataViewColumnName to
    ''' the lookup data table's columns, in the same order.
    ''' </summary>
    Public Shared Function GetLookupCriteriaDisplayValuesFromRows(ByVal Rows As IEnumerable(Of FENSALIXDataRow), ByVal lookup As FENSALIXLookup, ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String
        Dim ConcatAllValues As New List(Of String)
        Dim DataColumns As DataColumn()
        Dim VisibleColumns As FENSALIX_DataView_ColumnRow()

        'visible is a property that works out suitable columns for display (displayname/value)
        VisibleColumns = lookup.DataView.Columns.SelectVisibleColumns.ToArray
        ' ReDim to length minus 1 gives an empty array when no columns are visible; each row then
        ' adds an empty joined entry.
        ReDim DataColumns(VisibleColumns.Length - 1)
        For i As Integer = 0 To VisibleColumns.Length - 1
            DataColumns(i) = lookup.DataTable.Columns(VisibleColumns(i).DataViewColumnName)
        Next

        For Each row1 As FENSALIXDataRow In Rows
            Dim ConcatSingleValues As New List(Of String)
            For Each column As DataColumn In DataColumns
                ConcatSingleValues.Add(FENSALIXDataTypeConverter.Convert(Of String)(row1.GetItemData(column)))
            Next
            ConcatAllValues.Add(FENSALIXStringEscapingLibrary.ConcatenateString(ConcatSingleValues.ToArray))

        Next

        Return FENSALIXStringEscapingLibrary.ConcatenateString(ConcatAllValues.ToArray)
    End Function

    ''' <summary>
    ''' Every row must be a FENSALIX_DataSource_SnapshotRow, or the loop throws
    ''' InvalidCastException. No rows gives Nothing.
    ''' </summary>
    Public Shared Function GetLookupCriteriaKeyValuesFromRows(ByVal Rows As DataRowCollection, ByVal lookup As FENSALIXLookup, ByVal row As FENSALIX_DataView_CriteriaExpressionRow) As String
        Dim SnapshotIDs As New List(Of String)
        If Rows IsNot Nothing AndAlso Rows.Count > 0 Then
            For Each r As FENSALIX_DataSource_SnapshotRow In Rows
                SnapshotIDs.Add(r.SnapshotID.ToString)
            Next
            Return FENSALIXStringEscapingLibrary.ConcatenateString(SnapshotIDs.ToArray)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Only the ModifiedCurrent count in a report dataset is replaced; added and deleted counts,
    ''' and every other kind of dataset, use the base count.
    ''' </summary>
    Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As System.Data.DataViewRowState) As Integer

        'comparing existing versus current values to see if changed
        If TypeOf (MyBase.DataSet) Is FENSALIXReportDataSet AndAlso recordStates = DataViewRowState.ModifiedCurrent Then
            Return FENSALIXDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)
        Else
            Return MyBase.GetRowCountForDataTableChanges(recordStates)
        End If

    End Function

    ''' <summary>
    ''' Report datasets get a one-line summary. For example, 2 added, 1 modified and 0 deleted gives
    ''' ' - Report Criteria: 2 Added rows, 1 Modified row' plus a line break, and 0, 0, 3 gives ' -
    ''' Report Criteria: 3 Deleted rows'; all zero gives an empty string.
    ''' </summary>
    Public Overrides Function GetSummaryForDataTableChanges(ByVal AddedRows As Integer, ByVal ModifiedRows As Integer, ByVal DeletedRows As Integer) As String

        If TypeOf (MyBase.DataSet) Is FENSALIXReportDataSet Then
            Dim sb As New System.Text.StringBuilder

            If AddedRows > 0 OrElse ModifiedRows > 0 OrElse DeletedRows > 0 Then
                sb.Append(" - ").Append("Report Criteria").Append(": ")
                If AddedRows = 1 Then
                    sb.Append(AddedRows).Append(" Added row")
                ElseIf AddedRows > 1 Then
                    sb.Append(AddedRows).Append(" Added rows")
                End If

                ' Separators go only between non-empty parts, so no leading or doubled commas
                ' appear.
                If AddedRows > 0 AndAlso ModifiedRows > 0 Then sb.Append(", ")

                If ModifiedRows = 1 Then
                    sb.Append(ModifiedRows).Append(" Modified row")
                ElseIf ModifiedRows > 1 Then
                    sb.Append(ModifiedRows).Append(" Modified rows")
                End If

                If AddedRows > 0 OrElse ModifiedRows > 0 Then

                    If DeletedRows > 0 Then
                        sb.Append(", ")
                    End If

                End If

                If DeletedRows = 1 Then
                    sb.Append(DeletedRows).Append(" Deleted row")
                ElseIf DeletedRows > 1 Then
                    sb.Append(DeletedRows).Append(" Deleted rows")
                End If

                sb.AppendLine()
            End If
            Return sb.ToString
        Else
            Return MyBase.GetSummaryForDataTableChanges(AddedRows, ModifiedRows, DeletedRows)
        End If
    End Function

    ''' <summary>
    ''' Starts from the base lookup and replaces or adjusts it for three columns; any other column
    ''' gets the base lookup unchanged.
    ''' </summary>
    Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_DataView_CriteriaExpressionRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim lookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column
            Case Me._OperatorColumn
                ' For the operator picker, the reference operator table is marked as loaded and
                ' not reloadable, so the lookup uses the rows as returned. It shows the short
                ' description and description and keys on the operator column.
                Dim tbl As FENSALIX_Reference_FilterOperatorDataTable = FENSALIXMetaData.GetFilterOperators(False)
                tbl.HasLoadedData = True
                tbl.AllowReloadData = False
                Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
                dv.Columns.AddAllColumns(False, False)
                dv.Columns.EnsureColumnsAreSelected(True, False, tbl.ShortDescriptionColumn, tbl.DescriptionColumn)
                lookup = New FENSALIXLookup(tbl, dv, tbl._OperatorColumn)
            ' The data source column picker is narrowed to the columns of the row's chosen lookup
            ' data source; with no row or no source chosen, it filters on Guid.Empty.
            Case Me.LookupDataSourceColumnNameColumn
                Dim Datasources As FENSALIX_DataSource_ColumnDataTable = TryCast(lookup.DataTable, FENSALIX_DataSource_ColumnDataTable)
                If Row IsNot Nothing AndAlso Datasources IsNot Nothing AndAlso Row.LookupDataSourceID.HasValue Then
                    lookup.DataView.Filters.SetColumnFilter(Datasources.DataSourceIDColumn, Row.LookupDataSourceID)
                Else
                    lookup.DataView.Filters.SetColumnFilter(Datasources.DataSourceIDColumn, Guid.Empty)
                End If
            ' The data view picker is limited to saved views; when the base gives no lookup, a
            ' data view table and a default view are created here.
            Case Me.LookupFilterDataViewIDColumn
                Dim DataViewTable As FENSALIX_DataViewDataTable
                Dim DataViewDataSet As FENSALIXDataViewDataSet
                If lookup Is Nothing Then
                    DataViewTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)
                    DataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(DataViewTable)
                Else
                    DataViewTable = TryCast(lookup.DataTable, FENSALIX_DataViewDataTable)
                    DataViewDataSet = lookup.DataView
                End If
                DataViewDataSet.Filters.SetColumnFilter(DataViewTable.IsSavedViewColumn, True)
                lookup = New FENSALIXLookup(DataViewTable, DataViewDataSet)

            Case Else

        End Select

        Return lookup
    End Function

    ''' <summary>
    ''' The children of a criteria are the rows named by link rows whose LinkedToDataViewCriteria
    ''' equals the parent's name, ignoring case; link IDs that no longer resolve to a row are
    ''' skipped.
    ''' </summary>
    Private Overloads Function FindChildCriteriaExpressionRows(ByVal ParentCriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow, ByVal Links As FENSALIX_DataView_CriteriaLinkDataTable) As FENSALIX_DataView_CriteriaExpressionRow()
        Dim Linked As FENSALIX_DataView_CriteriaLinkRow() = (From r As FENSALIX_DataView_CriteriaLinkRow In Links _
                                                        Where String.Equals(r.LinkedToDataViewCriteria, ParentCriteriaExpressionRow.CriteriaName, StringComparison.OrdinalIgnoreCase)).ToArray

        Dim CriteriaExpressionRows() As FENSALIX_DataView_CriteriaExpressionRow
        Dim FoundCriteriaExpressionRows As New List(Of FENSALIX_DataView_CriteriaExpressionRow)

        For Each LinkRow As FENSALIX_DataView_CriteriaLinkRow In Linked
            Dim Row As FENSALIX_DataView_CriteriaExpressionRow = Me.FindByDataViewCriteriaExpressionID(LinkRow.DataViewCriteriaExpressionID.GetValueOrDefault)
            If Row IsNot Nothing Then
                FoundCriteriaExpressionRows.Add(Row)
            End If
        Next

        CriteriaExpressionRows = FoundCriteriaExpressionRows.ToArray

        Return CriteriaExpressionRows
    End Function

    ''' <summary>
    ''' Returns the depth of the longest chain of linked children below the parent, capped at 10,
    ''' where CurrentCount is the depth so far. A parent with child B, whose own child is C, returns
    ''' 2; a row with no children returns its CurrentCount. The cap also ends recursion when links
    ''' form a cycle, so A to B to A returns 10.
    ''' </summary>
    Private Function CountMaxChildCriteriaItemsCore(ByVal ParentCriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow, ByVal Links As FENSALIX_DataView_CriteriaLinkDataTable, ByVal CurrentCount As Integer) As Integer
        Call FENSALIXCheck.CheckNotNothing(ParentCriteriaExpressionRow, "ParentCriteriaExpressionRow")
        Call FENSALIXCheck.CheckNotNothing(Links, "Links")

        If CurrentCount >= 10 Then
            Return 10
        Else
            Dim CriteriaExpressionRows As FENSALIX_DataView_CriteriaExpressionRow() = FindChildCriteriaExpressionRows(ParentCriteriaExpressionRow, Links)
            Dim MaxCount As Integer = CurrentCount
            For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In CriteriaExpressionRows
                Dim ChildCount As Integer = CountMaxChildCriteriaItemsCore(CriteriaExpressionRow, Links, CurrentCount + 1)
                If ChildCount > MaxCount Then
                    MaxCount = ChildCount
                End If
            Next
            Return MaxCount
        End If
    End Function

    Private Function CountMaxChildCriteriaItems(ByVal ParentCriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow, ByVal Links As FENSALIX_DataView_CriteriaLinkDataTable) As Integer
        Return CountMaxChildCriteriaItemsCore(ParentCriteriaExpressionRow, Links, 0)
    End Function

    ''' <summary>
    ''' Assigns CriteriaEffectiveOrder in three passes, numbering from 1. Rows with a
    ''' CriteriaUserOrder come first in that order, then rows with linked children sorted by the
    ''' child-count comparer, then all remaining rows by name. For example, Y (user order 1), X
    ''' (user order 5), Z (has children) and W (none) become 1, 2, 3 and 4.
    ''' </summary>
    Public Sub UpdateEffectiveCriteriaOrder(ByVal Links As FENSALIX_DataView_CriteriaLinkDataTable)
        Call FENSALIXCheck.CheckNotNothing(Links, "Links")

        'Clear out effective order
        For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In Me
            ' Proposed orders are cleared first because the passes below use Nothing to mean not
            ' yet numbered.
            CriteriaExpressionRow.ProposedEffectiveOrder = Nothing
        Next

        Dim OrderCount As Integer = 1

        'First numbers are given to items that have a Criteria User Order
        For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In (From r As FENSALIX_DataView_CriteriaExpressionRow In Me.Select Where r.CriteriaUserOrder.HasValue Order By r.CriteriaUserOrder.Value)
            CriteriaExpressionRow.ProposedEffectiveOrder = OrderCount
            OrderCount = OrderCount + 1
        Next

        Dim CriteriaList As New List(Of FENSALIXCriteriaExpressionRowWithChildCount)

        Dim CriteriaExpressionRows() As FENSALIX_DataView_CriteriaExpressionRow = Me.Select
        For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In CriteriaExpressionRows
            If CriteriaExpressionRow.ProposedEffectiveOrder Is Nothing Then
                ' Only rows not already numbered by user order are measured, and the child depth
                ' is computed separately for each row.
                CriteriaList.Add(New FENSALIXCriteriaExpressionRowWithChildCount(CriteriaExpressionRow, CountMaxChildCriteriaItems(CriteriaExpressionRow, Links)))
            End If
        Next

        If CriteriaList.Count > 0 Then
            Dim FENSALIXCriteriaExpressionRowWithChildCountComparer As FENSALIXCriteriaExpressionRowWithChildCountComparer = FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaExpressionRowWithChildCountComparer)(Me)
            Dim CriteriaExpressionRowsWithChildCount() As FENSALIXCriteriaExpressionRowWithChildCount = CriteriaList.ToArray
            Array.Sort(CriteriaExpressionRowsWithChildCount, FENSALIXCriteriaExpressionRowWithChildCountComparer)
            For Each CriteriaExpressionRowWithChildCount As FENSALIXCriteriaExpressionRowWithChildCount In CriteriaExpressionRowsWithChildCount
                ' Rows with no children are skipped here and numbered by name in the last pass.
                If CriteriaExpressionRowWithChildCount.MaxChildCount > 0 Then
                    CriteriaExpressionRowWithChildCount.ParentCriteriaExpressionRow.ProposedEffectiveOrder = OrderCount
                    OrderCount = OrderCount + 1
                End If
            Next
        End If

        'Finally those items without link settings
        'because no criteria links could be found to the actual criteria
        For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In Me.Select.Where(Function(r) Not r.ProposedEffectiveOrder.HasValue).OrderBy(Function(r) r.CriteriaName)
            CriteriaExpressionRow.ProposedEffectiveOrder = OrderCount
            OrderCount = OrderCount + 1
        Next

        ' Only differing values are written, so rows whose order did not change are left
        ' untouched.
        For Each CriteriaExpressionRow As FENSALIX_DataView_CriteriaExpressionRow In Me.Select
            If CriteriaExpressionRow.ProposedEffectiveOrder.GetValueOrDefault <> CriteriaExpressionRow.CriteriaEffectiveOrder.GetValueOrDefault Then
                CriteriaExpressionRow.CriteriaEffectiveOrder = CriteriaExpressionRow.ProposedEffectiveOrder
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns the criteria of the main data view into filter rows, joined with AND, in a new filter
    ''' table and in Expression1 order. With no rows, or no main data view row, an empty list is
    ''' returned.
    ''' </summary>
    Public Function GetCriteriaRowsAsFilters() As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow)
        Dim NewList As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow) = New List(Of FENSALIX_DataView_FilterExpressionRow)

        If Me.Count > 0 Then

            Dim FilterDataTable As FENSALIX_DataView_FilterExpressionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me)

            Dim MainDataViewRow As FENSALIX_DataViewRow = Nothing
            If Me.DataSet IsNot Nothing Then
                MainDataViewRow = Me.DataSet.GetMainDataViewRow
            End If
            If MainDataViewRow Is Nothing Then
                Return NewList
            End If

            'Select, Convert and Join criteria groups with AND
            For Each Row As FENSALIX_DataView_CriteriaExpressionRow In Me.SelectOrdered(MainDataViewRow)
                ' Custom-target criteria are left out. An empty value is skipped unless the
                ' operator is IsBlank or NotIsBlank, which need no value, and rows without a
                ' column name are skipped too.
                If Row.CriteriaFilterTarget.GetValueOrDefault <> CriteriaFilterTarget.Custom Then
                    If (Strings.Len(Row.Expression2) = 0 AndAlso Not (Row._Operator.GetValueOrDefault = FilterOperator.OperatorIsBlank OrElse Row._Operator.GetValueOrDefault = FilterOperator.OperatorNotIsBlank)) Then
                        Continue For
                    End If

                    If Strings.Len(Row.Expression1) <> 0 Then
                        ' Expression2Type and IsUserEditable are read with .Value, so both must be
                        ' set on every criteria that reaches this point, or
                        ' InvalidOperationException is thrown.
                        Dim FilterRow As FENSALIX_DataView_FilterExpressionRow = FilterDataTable.NewRow(LogicAndOr.[And], Row.Expression1, Row._Operator.GetValueOrDefault, Row.Expression2, Row.Expression2Type.Value, Row.IsUserEditable.Value)
                        FilterDataTable.AddRow(FilterRow)
                        Dim InBracket As Boolean = False

                        ' Additional expressions add a bracketed range on the same column. For
                        ' example, column Amount with AdditionalExpression1 10 and
                        ' AdditionalExpression2 20 adds (Amount >= 10 AND Amount <= 20) after the
                        ' main filter; a single bound gets its own bracket.
                        If Not FENSALIXBlankLibrary.IsBlank(Row.AdditionalExpression1) Then
                            FilterDataTable.StartBracketBlock()
                            Dim FilterRow1 As FENSALIX_DataView_FilterExpressionRow = FilterDataTable.NewRow(LogicAndOr.[And], Row.Expression1, FilterOperator.OperatorGreaterThanOrEquals, Row.AdditionalExpression1, Row.Expression2Type.Value, Row.IsUserEditable.Value)
                            FilterDataTable.AddRow(FilterRow1)
                            InBracket = True
                        End If
                        If Not FENSALIXBlankLibrary.IsBlank(Row.AdditionalExpression2) Then
                            If Not InBracket Then
                                FilterDataTable.StartBracketBlock()
                                InBracket = True
                            End If
                            Dim FilterRow2 As FENSALIX_DataView_FilterExpressionRow = FilterDataTable.NewRow(LogicAndOr.[And], Row.Expression1, FilterOperator.OperatorLessThanOrEquals, Row.AdditionalExpression2, Row.Expression2Type.Value, Row.IsUserEditable.Value)
                            FilterDataTable.AddRow(FilterRow2)
                        End If

                        ' Whichever bound comes first opens the bracket, and it is closed once
                        ' here, so brackets stay balanced.
                        If InBracket Then
                            FilterDataTable.EndBracketBlock()
                        End If

                    End If
                End If
            Next
            ' Returns the filter table's own ordering, not NewList.
            Return FilterDataTable.SelectOrdered
        End If
        Return NewList
    End Function

    ''' <summary>
    ''' Prefers the first data view without a ReportID, then the main data view row, and otherwise
    ''' Nothing; SetColumnCriteria uses the same first-without-ReportID rule for columns that are
    ''' not report columns.
    ''' </summary>
    Public Function GetMainDataSourceDataViewID() As Guid?
        If DataViewTable IsNot Nothing AndAlso DataViewTable.Count > 0 Then
            Dim DB As FENSALIX_DataViewRow = (From R As FENSALIX_DataViewRow In DataViewTable.Select Where Not R.ReportID.HasValue).FirstOrDefault
            If DB IsNot Nothing Then
                Return DB.DataViewID
            Else
                If DataViewTable.GetMainDataViewRow IsNot Nothing Then
                    Return DataViewTable.GetMainDataViewRow.DataViewID
                End If
            End If
        End If
        Return Nothing
    End Function

    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub

End Class
