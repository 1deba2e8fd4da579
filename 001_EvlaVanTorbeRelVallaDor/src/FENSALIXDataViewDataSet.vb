''' <summary>
''' A data view: one main View row for a data source, with the columns it selects, its filters,
''' sort orders, criteria, conditional formats and criteria links. The data access code reads it
''' to write the SQL that loads a table.
''' </summary>
<Serializable>
Public Class FENSALIXDataViewDataSet
    Inherits FENSALIXDataSet
    Implements ICCCDataViewDataSet

    ''' <summary>Marks the system's own default (for example the default data source link).</summary>
    Public Shared ReadOnly uidDEFAULTSYSTEM As New Guid("00000000-0000-0000-0000-000000000001")
    ''' <summary>Marks a custom choice made by the user.</summary>
    Public Shared ReadOnly uidCUSTOM As New Guid("00000000-0000-0000-0000-000000000002")

    <NonSerialized> Private m_DataSourceDefinition As FENSALIXDataSourceDataSet
    <NonSerialized> Private m_ReportDefinition As FENSALIXReportDataSet

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitClass()
        ' The View table comes first: every other table is its child through DataViewID.
        Dim ViewTable = EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        Dim ChildTables() As DataTable = {
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_ColumnDataTable)(Me)),
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me)),
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_SortOrderExpressionDataTable)(Me)),
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_CriteriaExpressionDataTable)(Me)),
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_ConditionalFormattingExpressionDataTable)(Me)),
            EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_CriteriaLinkDataTable)(Me))}
        For Each Child As DataTable In ChildTables
            EnsureRelationIsAdded(ViewTable.Columns("DataViewID"), Child.Columns("DataViewID"), "")
        Next
    End Sub

#Region " Tables "

    Private Function GetTable(Of T As DataTable)() As T
        For Each Table As DataTable In Me.Tables
            If TypeOf Table Is T Then Return DirectCast(Table, T)
        Next
        Return Nothing
    End Function

    Public ReadOnly Property View() As FENSALIX_DataViewDataTable
        Get
            Return GetTable(Of FENSALIX_DataViewDataTable)()
        End Get
    End Property

    Public ReadOnly Property Columns() As FENSALIX_DataView_ColumnDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_ColumnDataTable)()
        End Get
    End Property

    Public ReadOnly Property Filters() As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_FilterExpressionDataTable)()
        End Get
    End Property

    Public ReadOnly Property SortOrders() As FENSALIX_DataView_SortOrderExpressionDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_SortOrderExpressionDataTable)()
        End Get
    End Property

    Public ReadOnly Property Criteria() As FENSALIX_DataView_CriteriaExpressionDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_CriteriaExpressionDataTable)()
        End Get
    End Property

    Public ReadOnly Property Formats() As FENSALIX_DataView_ConditionalFormattingExpressionDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_ConditionalFormattingExpressionDataTable)()
        End Get
    End Property

    Public ReadOnly Property CriteriaLinks() As FENSALIX_DataView_CriteriaLinkDataTable
        Get
            Return GetTable(Of FENSALIX_DataView_CriteriaLinkDataTable)()
        End Get
    End Property

#End Region

#Region " Creating "

    ''' <summary>A new view of the table's data source with one main View row and nothing selected yet.</summary>
    Public Shared Function CreateDataView(ByVal Table As FENSALIXDataTable) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(Table, "Table")
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(Table.DataSourceDefinition, Table.UserProps)
        Return Result
    End Function

    ''' <summary>A new view of the data source with one main View row and nothing selected yet.</summary>
    Public Shared Function CreateDataView(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")
        Dim Result As FENSALIXDataViewDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewDataSet)()
        If UserProps IsNot Nothing Then Result.UserProps = UserProps
        Result.m_DataSourceDefinition = DataSourceDefinition

        Dim ViewRow As FENSALIX_DataViewRow = Result.View.NewRow
        ViewRow.DataViewID = Guid.NewGuid
        ViewRow.DataSourceID = DataSourceDefinition.DataSourceRow.DataSourceID
        ViewRow.IsFixed = False
        ViewRow.IsSavedView = False
        ViewRow.IncludesColumns = True
        ViewRow.IncludesFilter = True
        ViewRow.IncludesSortOrder = True
        ViewRow.IncludesCriteria = True
        ViewRow.IncludesConditionalFormatting = True
        FENSALIX_DataViewDataTable.SetSystemDataViewName(ViewRow, True)
        Result.View.AddRow(ViewRow)
        Return Result
    End Function

    ''' <summary>A new view of the report's data source, tied to the report, with one main View row and nothing selected yet.</summary>
    Public Shared Function CreateDataView(ByVal Report As FENSALIXReportDataSet) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(Report.GetDataSourceDefinition(), Report.UserProps)
        Result.UpdateDataViewForReport(Report)
        Return Result
    End Function

    ''' <summary>A view of the table that selects every column of its data source.</summary>
    Public Shared Function CreateDataViewDefault(ByVal Table As FENSALIXDataTable, Optional ByVal IncludeHiddenColumns As Boolean = False) As FENSALIXDataViewDataSet
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(Table)
        Result.Columns.AddAllColumns(IncludeHiddenColumns, False)
        Return Result
    End Function

    ''' <summary>A view of the table's single-column primary key set to KeyValue.</summary>
    Public Shared Function CreateDataViewForSinglePrimaryKey(ByVal Table As FENSALIXDataTable, ByVal KeyValue As Object, Optional ByVal IncludeHiddenColumns As Boolean = False) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckCondition(Table.PrimaryKey.Length = 1, "The table must have a single primary key column")
        Dim Result As FENSALIXDataViewDataSet = CreateDataViewDefault(Table, IncludeHiddenColumns)
        Result.Filters.SetColumnFilter(Table.PrimaryKey(0), KeyValue)
        Return Result
    End Function

    ''' <summary>A view of the table that selects its key and description columns only.</summary>
    Public Shared Function CreateDataViewForDescriptionColumns(ByVal Table As FENSALIXDataTable) As FENSALIXDataViewDataSet
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(Table)
        Result.Columns.AddPKColumns()
        Result.Columns.AddDescriptionColumns(False)
        Return Result
    End Function

    ''' <summary>Loads the stored view with all its parts; Nothing when there is no such view.</summary>
    Public Shared Function LoadDataView(ByVal DataViewID As Guid, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIXDataViewDataSet
        Dim Result As FENSALIXDataViewDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewDataSet)()
        If UserProps IsNot Nothing Then Result.UserProps = UserProps
        Dim ViewTable As FENSALIX_DataViewDataTable = Result.View
        Dim Selection As FENSALIXDataViewDataSet = CreateDataView(ViewTable)
        Selection.Columns.AddAllColumns(False, False)
        Selection.Filters.SetColumnFilter(ViewTable.DataViewIDColumn, DataViewID)
        ViewTable.TableAdapter.Load(ViewTable, Selection)
        If ViewTable.Rows.Count = 0 Then Return Nothing
        Result.LoadRelatedChildData(ViewTable)
        Result.AcceptChanges()
        Return Result
    End Function

    Public Shadows Function Copy() As FENSALIXDataViewDataSet
        Dim Result As FENSALIXDataViewDataSet = DirectCast(MyBase.Copy(), FENSALIXDataViewDataSet)
        Result.m_DataSourceDefinition = m_DataSourceDefinition
        Result.m_ReportDefinition = m_ReportDefinition
        Result.FilterIsADONET = FilterIsADONET
        Result.IsUserEditableDefaultValue = IsUserEditableDefaultValue
        Return Result
    End Function

#End Region

#Region " Main row and data source "

    Public Function GetMainDataViewRow() As FENSALIX_DataViewRow
        FENSALIXCheck.CheckCondition(View.Rows.Count > 0, "A data view must have a main FENSALIX_DataView row")
        For Each Row As FENSALIX_DataViewRow In View.Rows
            If Row.RowState <> DataRowState.Deleted Then Return Row
        Next
        Return Nothing
    End Function

    Public ReadOnly Property DataSourceID() As Guid?
        Get
            Return GetMainDataViewRow().DataSourceID
        End Get
    End Property

    ''' <summary>The definition of the main row's data source, looked up once.</summary>
    Public Function GetDataSourceDefinition() As FENSALIXDataSourceDataSet
        Dim MainDataSourceID As Guid? = DataSourceID
        If m_DataSourceDefinition Is Nothing OrElse
           (MainDataSourceID.HasValue AndAlso m_DataSourceDefinition.DataSourceRow.DataSourceID <> MainDataSourceID.Value) Then
            FENSALIXCheck.CheckCondition(MainDataSourceID.HasValue, "The data view has no DataSourceID")
            m_DataSourceDefinition = FENSALIXMetaData.GetDataSource(MainDataSourceID.Value, UserProps, Nothing)
        End If
        Return m_DataSourceDefinition
    End Function

    Public Sub UpdateDataViewForDataSource(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet)
        m_DataSourceDefinition = DataSourceDefinition
        GetMainDataViewRow().DataSourceID = DataSourceDefinition.DataSourceRow.DataSourceID
    End Sub

    ''' <summary>Ties the view to a report: its columns are then looked up in the report.</summary>
    Public Sub UpdateDataViewForReport(ByVal ReportDefinition As FENSALIXReportDataSet)
        m_ReportDefinition = ReportDefinition
        If ReportDefinition IsNot Nothing Then GetMainDataViewRow().ReportID = ReportDefinition.ReportRow.ReportID
    End Sub

    Public Function GetReportDefinition() As FENSALIXReportDataSet
        Return m_ReportDefinition
    End Function

    ''' <summary>The report's columns for a report view, otherwise the data source's.</summary>
    Public Function GetAvailableColumnList() As ICCCAvailableColumnList
        If m_ReportDefinition IsNot Nothing Then Return m_ReportDefinition
        Return GetDataSourceDefinition()
    End Function

    Public Function FindAvailableColumnInfo(ByVal ColumnName As String) As ICCCAvailableColumn
        If FENSALIXBlankLibrary.IsBlank(ColumnName) Then Return Nothing
        Return GetAvailableColumnList().FindByColumnName(ColumnName)
    End Function

    ''' <summary>The caption of an available column, or the name itself when it is not one.</summary>
    Public Function GetColumnCaption(ByVal ColumnName As String) As String
        Dim Info As ICCCAvailableColumn = FindAvailableColumnInfo(ColumnName)
        If Info Is Nothing Then Return ColumnName
        Return FENSALIXBlankLibrary.NoBlank(Info.Caption, ColumnName)
    End Function

#End Region

#Region " Options read by the data access code "

    ''' <summary>The query is written without ORDER BY (e.g. when wrapped as a derived table).</summary>
    Public Property IgnoreSortOrder As Boolean

    ''' <summary>Filter values are taken from this view's local copies.</summary>
    Public Property UseLocalCopiesOfValues As Boolean

    ''' <summary>The filter is applied in memory (ADO.NET) rather than in the database.</summary>
    Public Property FilterIsADONET As Boolean

    ''' <summary>Whether new filter rows are editable by the user; not by default, so a filter set by code is one RemoveColumnFilter finds.</summary>
    Public Property IsUserEditableDefaultValue As Boolean

    Public Property AllowCachingSelectedRows As Boolean

    ''' <summary>No TenantID = 0 rows are added to the filter.</summary>
    Public Property PreventFilterForTenantID0 As Boolean

#End Region

#Region " Loading and saving "

    ''' <summary>Loads the stored view with all its parts into this data set.</summary>
    Public Overridable Sub Load(ByVal DataViewID As Guid)
        Dim ViewTable As FENSALIX_DataViewDataTable = Me.View
        Dim Selection As FENSALIXDataViewDataSet = CreateDataView(ViewTable)
        Selection.Columns.AddAllColumns(False, False)
        Selection.Filters.SetColumnFilter(ViewTable.DataViewIDColumn, DataViewID)
        ViewTable.TableAdapter.Load(ViewTable, Selection)
        FENSALIXCheck.CheckCondition(ViewTable.Rows.Count > 0, "Data view {0} was not found", DataViewID)
        LoadRelatedChildData(ViewTable)
        AcceptChanges()
    End Sub

    ''' <summary>Called before saving; a derived view may mark its tables validated or clear earlier errors.</summary>
    Protected Overridable Sub SetIgnoreValidationIfNecessary()
    End Sub

    Public Overrides Sub Save()
        SetIgnoreValidationIfNecessary()
        MyBase.Save()
    End Sub

#End Region

#Region " Checks "

    ''' <summary>Checks the view has its main View row.</summary>
    Public Sub RunChecks()
        GetMainDataViewRow()
    End Sub

    ''' <summary>Checks the view has its main View row and is a view of the given data source.</summary>
    Public Sub RunChecks(ByVal DataSourceID As Guid)
        Dim MainRow As FENSALIX_DataViewRow = GetMainDataViewRow()
        FENSALIXCheck.CheckCondition(Not MainRow.DataSourceID.HasValue OrElse MainRow.DataSourceID.Value = DataSourceID,
                                     "The data view is not a view of data source {0}", DataSourceID)
    End Sub

    ''' <summary>A column the user may use: one the original view already selects, else one not hidden.</summary>
    Public Shared Function IsValidAvailableColumn(ByVal Column As ICCCAvailableColumn, ByVal OriginalView As FENSALIXDataViewDataSet) As Boolean
        If Column Is Nothing Then Return False
        If OriginalView IsNot Nothing AndAlso OriginalView.Columns.FindByDataViewColumnName(Column.ColumnName) IsNot Nothing Then Return True
        If Column.IsVisible = False Then Return False
        Return True
    End Function

    ''' <summary>Adds a broken rule when ColumnName is not an available column of the view DataViewID belongs to (a linked filter's view: its own data source).</summary>
    Public Shared Sub ValidateColumnIsAvailable(ByVal ColumnName As String, ByVal DataViewID As Guid, ByVal Description As String, ByVal DataSet As DataSet, ByVal BrokenRules As FENSALIXBrokenRulesList, ByVal Level As EnforcementLevel)
        If FENSALIXBlankLibrary.IsBlank(ColumnName) Then Exit Sub
        Dim View = TryCast(DataSet, FENSALIXDataViewDataSet)
        If View Is Nothing OrElse View.View.Rows.Count = 0 Then Exit Sub
        Dim Owner As FENSALIX_DataViewRow = View.View.Select().FirstOrDefault(Function(r) r.DataViewID.GetValueOrDefault() = DataViewID)
        If Owner IsNot Nothing AndAlso Owner IsNot View.GetMainDataViewRow() AndAlso Owner.DataSourceID.HasValue Then
            If FENSALIXMetaData.GetDataSource(Owner.DataSourceID.Value, View.UserProps, Nothing).FindByColumnName(ColumnName) Is Nothing Then BrokenRules.Add(String.Format("{0} '{1}' is not an available column", Description, ColumnName), Level)
        ElseIf View.FindAvailableColumnInfo(ColumnName) Is Nothing Then
            BrokenRules.Add(String.Format("{0} '{1}' is not an available column", Description, ColumnName), Level)
        End If
    End Sub

#End Region

#Region " Columns the SQL needs "

    ''' <summary>The column the SQL writer treats as the identity column; none unless set.</summary>
    Public Property IdentityColumnName As String

    ''' <summary>
    ''' Every available column a filter or sort order names is added to the view's columns (not
    ''' shown), so the select provides it.
    ''' </summary>
    Public Sub EnsureAllReferencedColumnsAreAdded(Optional ByVal SQLLanguageWriter As Object = Nothing)
        Dim Names As New List(Of String)
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.Rows
            If Filter.RowState <> DataRowState.Deleted Then Names.Add(Filter.Expression1)
        Next
        For Each Sort As FENSALIX_DataView_SortOrderExpressionRow In SortOrders.Rows
            If Sort.RowState <> DataRowState.Deleted Then Names.Add(Sort.DataSourceColumnName)
        Next
        Dim ToAdd As New List(Of ICCCAvailableColumn)
        For Each Name As String In Names
            If FENSALIXBlankLibrary.IsBlank(Name) OrElse Columns.FindByDataViewColumnName(Name) IsNot Nothing Then Continue For
            Dim Info As ICCCAvailableColumn = FindAvailableColumnInfo(Name)
            If Info IsNot Nothing AndAlso Not ToAdd.Contains(Info) Then ToAdd.Add(Info)
        Next
        If ToAdd.Count > 0 Then Columns.EnsureColumnsAreSelected(False, False, ToAdd.ToArray())
    End Sub

    ''' <summary>True when a filter searches for text (with a value, unless IncludeBlankFilters).</summary>
    Public Function DoesFilterContainSearch(Optional ByVal IncludeBlankFilters As Boolean = False) As Boolean
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.Rows
            If Filter.RowState = DataRowState.Deleted Then Continue For
            If Filter._Operator.HasValue AndAlso Filter._Operator.Value = FilterOperator.OperatorSearchFor AndAlso
               (IncludeBlankFilters OrElse FENSALIXBlankLibrary.IsNotBlank(Filter.Expression2)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Values the SQL's local value tags are replaced with, by name.</summary>
    Public ReadOnly Property LocalValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Public ReadOnly Property HasLocalValues As Boolean
        Get
            Return LocalValues.Count > 0
        End Get
    End Property

    ''' <summary>Takes the other view's local values (a value of the same name is replaced).</summary>
    Public Sub CopyLocalValues(ByVal FromView As FENSALIXDataViewDataSet)
        If FromView Is Nothing Then Exit Sub
        For Each Item In FromView.LocalValues
            LocalValues(Item.Key) = Item.Value
        Next
    End Sub

    ''' <summary>SQL statements run before the select (e.g. filling a temporary table), in order, each once.</summary>
    Public ReadOnly Property SQLNeededBeforeSelect As New List(Of String)
    ''' <summary>SQL statements run after the select (e.g. dropping a temporary table), in order, each once.</summary>
    Public ReadOnly Property SQLNeededAfterSelect As New List(Of String)

    Private Shared Sub EnsureStatementsArePresent(ByVal Target As List(Of String), ByVal Statements As IEnumerable(Of String))
        If Statements Is Nothing Then Exit Sub
        For Each Statement As String In Statements
            If FENSALIXBlankLibrary.IsNotBlank(Statement) AndAlso Not Target.Contains(Statement) Then Target.Add(Statement)
        Next
    End Sub

    Public Sub EnsureSQLNeededBeforeSelectIsPresent(ByVal Statements As IEnumerable(Of String))
        EnsureStatementsArePresent(SQLNeededBeforeSelect, Statements)
    End Sub

    Public Sub EnsureSQLNeededAfterSelectIsPresent(ByVal Statements As IEnumerable(Of String))
        EnsureStatementsArePresent(SQLNeededAfterSelect, Statements)
    End Sub

    Public Function GetSQLNeededBeforeSelect() As String
        Return String.Join(vbNewLine, SQLNeededBeforeSelect)
    End Function

    Public Function GetSQLNeededAfterSelect() As String
        Return String.Join(vbNewLine, SQLNeededAfterSelect)
    End Function

    ''' <summary>A view of the row's table filtered to the row's primary key (its original key when changed).</summary>
    Public Shared Function CreateDataViewForPrimaryKey(ByVal Row As FENSALIXDataRow, ByVal IncludeColumns As Boolean) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        Dim Table As FENSALIXDataTable = DirectCast(Row.Table, FENSALIXDataTable)
        FENSALIXCheck.CheckCondition(Table.PrimaryKey.Length > 0, "The table has no primary key")
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(Table)
        If IncludeColumns Then
            Result.Columns.AddAllColumns(False, False)
        Else
            Result.Columns.AddPKColumns()
        End If
        Dim Version As DataRowVersion = If(Row.HasVersion(DataRowVersion.Original), DataRowVersion.Original, DataRowVersion.Default)
        For Each KeyColumn As DataColumn In Table.PrimaryKey
            Result.Filters.SetColumnFilter(KeyColumn, Row(KeyColumn, Version))
        Next
        Return Result
    End Function

#End Region

#Region " Descriptions "

    ''' <summary>
    ''' The view's filters as text, e.g. "Surname = Smith And (Age > 18)"; the display text a
    ''' filter row holds is used when set. Fixed filters only with IncludeFixedFilters.
    ''' </summary>
    Public Function GetFilterDescription(ByVal IncludeFixedFilters As Boolean, Optional ByVal Separator As String = " ") As String
        Return BuildFilterDescriptionForRows(Filters.SelectOrdered(GetMainDataViewRow()), IncludeFixedFilters, Separator)
    End Function

    Public Function GetFilterDescription(ByVal Rows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow), ByVal IncludeFixedFilters As Boolean, ByVal Separator As String) As String
        Return BuildFilterDescriptionForRows(Rows, IncludeFixedFilters, Separator)
    End Function

    ''' <summary>The given filter rows as text in their order, with Separator before each And/Or.</summary>
    Public Function BuildFilterDescriptionForRows(ByVal Rows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow), ByVal IncludeFixedFilters As Boolean, ByVal Separator As String) As String
        If Rows Is Nothing Then Return ""
        Dim Text As New System.Text.StringBuilder
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Rows
            If Filter.RowState = DataRowState.Deleted OrElse Filter.RowState = DataRowState.Detached Then Continue For
            If Filter.IsPartOfFixedFilter.GetValueOrDefault() AndAlso Not IncludeFixedFilters Then Continue For
            If Text.Length > 0 Then Text.Append(Separator).Append(If(Filter.ExpressionAndOr.HasValue, Filter.ExpressionAndOr.Value.ToString(), "And")).Append(" ")
            Text.Append(Filter.StartBrackets)
            If FENSALIXBlankLibrary.IsNotBlank(Filter.ExpressionDisplayText) Then
                Text.Append(Filter.ExpressionDisplayText)
            ElseIf Filter.LinkedFilterDataViewID.HasValue Then
                Text.Append(If(Filter._Operator.GetValueOrDefault() = FilterOperator.OperatorNotExists, "Not Exists", "Exists")).Append(" (")
                Text.Append(BuildFilterDescriptionForRows(Filters.SelectOrdered(Filter.LinkedFilterDataViewID.Value), True, " ")).Append(")")
            Else
                Text.Append(GetColumnCaption(Filter.Expression1))
                If Filter._Operator.HasValue Then
                    Dim OperatorText As String = FENSALIX_DataView_FilterExpressionDataTable.FilterOperatorGetDisplayExpression(Filter._Operator.Value)
                    Text.Append(" ").Append(If(OperatorText.Length > 0, OperatorText, Filter._Operator.Value.ToString().Replace("Operator", "")))
                End If
                If FENSALIXBlankLibrary.IsNotBlank(Filter.Expression2) Then Text.Append(" ").Append(Filter.Expression2)
            End If
            Text.Append(Filter.EndBrackets)
        Next
        Return Text.ToString()
    End Function

    ''' <summary>Criteria rows with values as "Name: values", joined by Separator; "" when none has a value.</summary>
    Public Shared Function BuildCriteriaDescription(ByVal Rows As IEnumerable(Of FENSALIX_DataView_CriteriaExpressionRow), ByVal Separator As String) As String
        If Rows Is Nothing Then Return ""
        Dim Parts As New List(Of String)
        For Each Row As FENSALIX_DataView_CriteriaExpressionRow In Rows
            If Row.RowState = DataRowState.Deleted OrElse Row.RowState = DataRowState.Detached Then Continue For
            If Not FENSALIX_DataView_CriteriaExpressionDataTable.GetHasCriteriaValues(Row) Then Continue For
            Dim Values() As String = FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaDisplayValues(Row, FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaValues(Row))
            Dim Name As String = FENSALIXBlankLibrary.NoBlank(Row.CriteriaName, Row.Expression1)
            If Row._Operator.GetValueOrDefault() = FilterOperator.OperatorNotInList Then Name &= " (Not in list)"
            Parts.Add(Name & ": " & String.Join(", ", Values))
        Next
        Return String.Join(Separator, Parts)
    End Function

    Public Function GetCriteriaDescription(Optional ByVal Separator As String = vbNewLine) As String
        Return BuildCriteriaDescription(Criteria.SelectOrdered(GetMainDataViewRow()), Separator)
    End Function

    ''' <summary>The sort order as "Caption Ascending, Caption Descending".</summary>
    Public Function GetSortOrderDescription() As String
        Dim Parts As New List(Of String)
        For Each Sort As FENSALIX_DataView_SortOrderExpressionRow In SortOrders.SelectOrdered(GetMainDataViewRow())
            Parts.Add(FENSALIXBlankLibrary.NoBlank(Sort.Caption, GetColumnCaption(Sort.DataSourceColumnName)) & If(Sort.SortDirection.HasValue, " " & Sort.SortDirection.Value.ToString(), ""))
        Next
        Return String.Join(", ", Parts)
    End Function

    ''' <summary>The captions of the selected columns in order; hidden ones only with IncludeHiddenColumns.</summary>
    Public Function GetColumnsDescription(ByVal IncludeHiddenColumns As Boolean) As String
        Dim Parts As New List(Of String)
        For Each Column As FENSALIX_DataView_ColumnRow In Columns.SelectOrdered()
            If Not IncludeHiddenColumns AndAlso Not Column.IsVisible.GetValueOrDefault() Then Continue For
            Parts.Add(FENSALIXBlankLibrary.NoBlank(Column.Caption, Column.DataViewColumnName))
        Next
        Return String.Join(", ", Parts)
    End Function

    ''' <summary>One entry per conditional format: its filter text and the columns it formats.</summary>
    Public Function GetConditionalFormattingDescription(ByVal Separator As String) As String
        Dim Parts As New List(Of String)
        For Each Format As FENSALIX_DataView_ConditionalFormattingExpressionRow In Formats.SelectOrdered(GetMainDataViewRow())
            Dim Text As String = FENSALIXBlankLibrary.NoBlank(Format.FilterDisplayText, "(All rows)")
            If FENSALIXBlankLibrary.IsNotBlank(Format.ColumnList) Then Text &= " [" & Format.ColumnList & "]"
            Parts.Add(Text)
        Next
        Return String.Join(Separator, Parts)
    End Function

    ''' <summary>Appends "Heading:" and the text on the next line; nothing when Text and TextWhenEmpty are both blank.</summary>
    Public Shared Sub AppendViewDescriptionSection(ByVal Builder As System.Text.StringBuilder, ByVal Heading As String, ByVal Text As String, ByVal TextWhenEmpty As String)
        If FENSALIXBlankLibrary.IsBlank(Text) Then Text = TextWhenEmpty
        If FENSALIXBlankLibrary.IsBlank(Text) Then Exit Sub
        Builder.AppendLine(Heading & ":")
        Builder.AppendLine("  " & Text)
    End Sub

    ''' <summary>The filters of the linked data sources, one line each as "Data source: filter".</summary>
    Public Function GetLinkedFilterText() As String
        Dim Parts As New List(Of String)
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.SelectOrdered(GetMainDataViewRow())
            Dim Text As String = GetLinkedFilterText(Filter)
            If Text.Length > 0 Then Parts.Add(Text)
        Next
        Return String.Join(vbNewLine, Parts)
    End Function

    ''' <summary>The linked data source filter of one filter row as "Data source: filter"; "" when the row links none.</summary>
    Public Function GetLinkedFilterText(ByVal Filter As FENSALIX_DataView_FilterExpressionRow) As String
        If Not Filter.LinkedFilterDataViewID.HasValue Then Return ""
        Dim LinkedView As FENSALIX_DataViewRow = View.FindByDataViewID(Filter.LinkedFilterDataViewID.Value)
        If LinkedView Is Nothing Then Return ""
        Dim Caption As String = LinkedView.DataSourceCaption
        If FENSALIXBlankLibrary.IsBlank(Caption) AndAlso LinkedView.DataSourceID.HasValue Then
            Caption = FENSALIXMetaData.GetDataSource(LinkedView.DataSourceID.Value, UserProps, Nothing).DataSourceRow.Caption
        End If
        Return Caption & ": " & BuildFilterDescriptionForRows(Filters.SelectOrdered(LinkedView), True, " ")
    End Function

    ''' <summary>
    ''' A text that changes whenever what the view loads changes (data source, columns, filters,
    ''' sort order, criteria); views that load the same rows give the same text.
    ''' </summary>
    Public Function GetViewDescriptionForCache() As String
        Dim Text As New System.Text.StringBuilder
        Dim MainRow As FENSALIX_DataViewRow = GetMainDataViewRow()
        Text.Append("DS:").Append(MainRow.DataSourceID).Append(";R:").Append(MainRow.ReportID).Append(";C:")
        For Each Column As FENSALIX_DataView_ColumnRow In Columns.SelectOrdered()
            Text.Append(Column.DataViewColumnName).Append(",")
        Next
        Text.Append(";F:")
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.Rows
            If Filter.RowState = DataRowState.Deleted Then Continue For
            Text.Append(Filter.DataViewID).Append("|").Append(Filter.ExpressionOrder).Append("|").Append(Filter.ExpressionAndOr).Append("|").Append(Filter.StartBrackets).Append("|").Append(Filter.Expression1).Append("|").Append(Filter._Operator).Append("|").Append(Filter.Expression2).Append("|").Append(Filter.EndBrackets).Append("|").Append(Filter.LinkID).Append("|").Append(Filter.LinkedFilterDataViewID).Append(",")
        Next
        Text.Append(";S:")
        For Each Sort As FENSALIX_DataView_SortOrderExpressionRow In SortOrders.SelectOrdered(MainRow)
            Text.Append(Sort.DataSourceColumnName).Append("|").Append(Sort.SortDirection).Append(",")
        Next
        Text.Append(";Q:")
        For Each Row As FENSALIX_DataView_CriteriaExpressionRow In Criteria.SelectOrdered()
            Text.Append(Row.Expression1).Append("|").Append(Row._Operator).Append("|").Append(Row.Expression2).Append(",")
        Next
        Return Text.ToString()
    End Function

#End Region

#Region " Importing, copying and saving "

    ''' <summary>
    ''' Adds the chosen parts of the source's main view to this view's main view (filters after
    ''' the existing ones, in brackets of their own; criteria, sort orders, columns and formats
    ''' after the existing ones). ImportAsFixedFilter makes the imported filters fixed system
    ''' filters the user cannot edit.
    ''' </summary>
    Public Sub ImportDataViewDefinition(ByVal Source As FENSALIXDataViewDataSet, ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal IncludeSortOrder As Boolean, ByVal IncludeColumns As Boolean, ByVal IncludeConditionalFormatting As Boolean, ByVal ImportAsFixedFilter As Boolean)
        FENSALIXCheck.CheckNotNothing(Source, "Source")
        Dim SourceRow As FENSALIX_DataViewRow = Source.GetMainDataViewRow()
        Dim TargetID As Guid? = GetMainDataViewRow().DataViewID
        If IncludeFilter Then
            Filters.ImportFilterRows(Source.Filters.SelectOrdered(SourceRow).ToList(), True, True, ImportAsFixedFilter, TargetID)
        End If
        If IncludeCriteria Then
            Criteria.ImportCriteriaRows(Source.Criteria.SelectOrdered(SourceRow).ToList(), True, False, TargetID)
        End If
        If IncludeSortOrder Then
            SortOrders.ImportSortOrderRows(Source.SortOrders.SelectOrdered(SourceRow).ToList(), True, TargetID)
        End If
        If IncludeColumns Then
            Columns.ImportColumnRows(Source.Columns.SelectOrdered().Where(Function(r) Not r.DataViewID.HasValue OrElse r.DataViewID = SourceRow.DataViewID).ToList(), True)
        End If
        If IncludeConditionalFormatting Then
            Formats.ImportConditionalFormatRows(Source.Formats.SelectOrdered(SourceRow).ToList(), Source, True, TargetID)
        End If
        If IncludeFilter OrElse IncludeCriteria Then CopyLocalValues(Source)
    End Sub

    ''' <summary>
    ''' Replaces the chosen parts of this view with those of the user's view: the user's own
    ''' filters, criteria, sort orders, columns or formats are removed first, fixed filters stay.
    ''' </summary>
    Public Sub ImportUserView(ByVal UserView As FENSALIXDataViewDataSet, ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal IncludeSortOrder As Boolean, ByVal IncludeColumns As Boolean, ByVal IncludeConditionalFormatting As Boolean, ByVal ImportAsFixedFilter As Boolean)
        FENSALIXCheck.CheckNotNothing(UserView, "UserView")
        Dim MainRow As FENSALIX_DataViewRow = GetMainDataViewRow()
        If IncludeFilter Then Filters.RemoveAllUserExpressions(False)
        If IncludeCriteria Then Criteria.RemoveRows(Criteria.SelectOrdered(MainRow).ToList())
        If IncludeSortOrder Then SortOrders.RemoveAllUserExpressions()
        If IncludeColumns Then
            For Each Column As FENSALIX_DataView_ColumnRow In Columns.SelectOrdered().ToList()
                Columns.RemoveRow(Column)
            Next
        End If
        If IncludeConditionalFormatting Then Formats.RemoveAllUserExpressions()
        ImportDataViewDefinition(UserView, IncludeFilter, IncludeCriteria, IncludeSortOrder, IncludeColumns, IncludeConditionalFormatting, ImportAsFixedFilter)
    End Sub

    ''' <summary>A new view of the same data source (and report) named DataViewName, with the chosen parts of this view.</summary>
    Public Shadows Function Copy(ByVal DataViewName As String, ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal IncludeSortOrder As Boolean, ByVal IncludeColumns As Boolean, ByVal IncludeConditionalFormatting As Boolean) As FENSALIXDataViewDataSet
        Dim Result As FENSALIXDataViewDataSet = CreateDataView(GetDataSourceDefinition(), UserProps)
        Result.m_ReportDefinition = m_ReportDefinition
        Result.UseLocalCopiesOfValues = UseLocalCopiesOfValues
        Result.FilterIsADONET = FilterIsADONET
        With Result.GetMainDataViewRow()
            .DataViewName = DataViewName
            .ReportID = GetMainDataViewRow().ReportID
            .IncludesFilter = IncludeFilter
            .IncludesCriteria = IncludeCriteria
            .IncludesSortOrder = IncludeSortOrder
            .IncludesColumns = IncludeColumns
            .IncludesConditionalFormatting = IncludeConditionalFormatting
        End With
        Result.ImportDataViewDefinition(Me, IncludeFilter, IncludeCriteria, IncludeSortOrder, IncludeColumns, IncludeConditionalFormatting, False)
        Result.CopyLocalValues(Me)
        Return Result
    End Function

    ''' <summary>
    ''' The name the shared-view permissions of this view are stored under: the stored one, else
    ''' "_" and the view's key; "" for a view without a key.
    ''' </summary>
    Public ReadOnly Property DataViewPermissionName As String
        Get
            Dim MainRow As FENSALIX_DataViewRow = GetMainDataViewRow()
            If FENSALIXBlankLibrary.IsNotBlank(MainRow.ViewPermissionName) Then Return MainRow.ViewPermissionName
            If Not MainRow.DataViewID.HasValue Then Return ""
            Return "_" & MainRow.DataViewID.Value.ToString()
        End Get
    End Property

    ''' <summary>Puts the selected columns in a plain 1, 2, 3 order and gives each a caption.</summary>
    Public Sub CorrectColumnData()
        Dim Order As Short = 1
        For Each Column As FENSALIX_DataView_ColumnRow In Columns.SelectOrdered().ToList()
            If Column.DataViewColumnOrder.GetValueOrDefault() <> Order Then Column.DataViewColumnOrder = Order
            If FENSALIXBlankLibrary.IsBlank(Column.Caption) Then Column.Caption = GetColumnCaption(Column.DataViewColumnName)
            Order = CShort(Order + 1)
        Next
    End Sub

    ''' <summary>
    ''' Marks the view MainRow as a saved view with a permission name (the view pickers list only
    ''' views that have one). SaveAsNew gives every part of it new keys and marks all its rows as
    ''' added, so saving inserts a second view.
    ''' </summary>
    Public Sub MakeReadyToSave(ByVal MainRow As FENSALIX_DataViewRow, ByVal SaveAsNew As Boolean)
        FENSALIXCheck.CheckNotNothing(MainRow, "MainRow")
        MainRow.IsSavedView = True
        If FENSALIXBlankLibrary.IsBlank(MainRow.ViewPermissionName) AndAlso MainRow.DataViewID.HasValue Then
            MainRow.ViewPermissionName = "_" & MainRow.DataViewID.Value.ToString()
        End If
        If SaveAsNew Then
            For Each Table As DataTable In Me.Tables
                If Table IsNot View Then FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(Table)
            Next
            For Each Table As DataTable In Me.Tables
                FENSALIXDataSetLibrary.MarkRowsAsAdded(Table)
            Next
        End If
    End Sub

    ''' <summary>The stored view of that key with all its parts, or Nothing.</summary>
    Public Shared Function FindDataView(ByVal DataViewID As Guid, ByVal UserProps As FENSALIXUserProps) As FENSALIXDataViewDataSet
        Return LoadDataView(DataViewID, UserProps)
    End Function

    ''' <summary>The one stored view of that data source, report, name and owner, or Nothing.</summary>
    Public Shared Function FindDataView(ByVal DataSourceID As Guid, ByVal ReportID As Guid?, ByVal DataViewName As String, ByVal SystemUserID As Guid?, ByVal UserProps As FENSALIXUserProps) As FENSALIXDataViewDataSet
        Dim DataViewID As Guid? = FENSALIX_DataViewDataTable.FindDataViewID(DataSourceID, ReportID, DataViewName, SystemUserID)
        If Not DataViewID.HasValue Then Return Nothing
        Return LoadDataView(DataViewID.Value, UserProps)
    End Function

    ''' <summary>
    ''' The view row of the default view for the data source (and report) that the user may use
    ''' in one of the given contexts: the user's own default first, else the shared default;
    ''' Nothing when there is none. UserName blank means the current user.
    ''' </summary>
    Public Shared Function GetDefaultDataView(ByVal DataSourceID As Guid, ByVal ReportID As Guid?, ByVal ViewContextNamesCSV As String, ByVal UserName As String, ByVal UserProps As FENSALIXUserProps) As FENSALIX_DataViewRow
        If FENSALIXBlankLibrary.IsBlank(UserName) Then UserName = FENSALIXAuthenticationLibrary.GetCurrentUserName(UserProps)
        Dim UserID As Guid? = FENSALIX_SystemUserDataTable.FindUserIDByUsername(UserName, True, UserProps)

        Dim Defaults As FENSALIX_DataView_DefaultViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_DefaultViewDataTable)()
        If UserProps IsNot Nothing Then Defaults.UserProps = UserProps
        Dim DefaultsView As FENSALIXDataViewDataSet = CreateDataView(Defaults)
        DefaultsView.Columns.AddAllColumns()
        DefaultsView.Filters.SetColumnFilter(Defaults.DataSourceIDColumn, DataSourceID)
        Defaults.TableAdapter.Load(Defaults, DefaultsView)

        Dim Views As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)()
        If UserProps IsNot Nothing Then Views.UserProps = UserProps
        Dim ViewList As FENSALIXDataViewDataSet = CreateDataView(Views)
        ViewList.Columns.AddAllColumns()
        Views.AddFiltersForUser(ViewList, DataSourceID, ReportID, ViewContextNamesCSV, True, True, UserName, False, False, UserID)
        Views.TableAdapter.Load(Views, ViewList)

        For Each OwnerID As Guid? In {UserID, New Guid?(FENSALIX_SystemUserDataTable.SystemUserID)}
            If Not OwnerID.HasValue Then Continue For
            For Each DefaultRow As FENSALIX_DataView_DefaultViewRow In Defaults.Rows
                If Not Nullable.Equals(DefaultRow.SystemUserID, OwnerID) OrElse Not DefaultRow.DataViewID.HasValue Then Continue For
                If Not Nullable.Equals(DefaultRow.ReportID, ReportID) Then Continue For
                Dim ViewRow As FENSALIX_DataViewRow = Views.FindByDataViewID(DefaultRow.DataViewID.Value)
                If ViewRow Is Nothing Then Continue For
                ViewRow.IsFixedDefaultView = DefaultRow.IsFixed.GetValueOrDefault()
                Return ViewRow
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The view to use for the report: the given view when default views are not to be loaded or
    ''' it is a saved view the user chose; otherwise the report's default view (when there is one)
    ''' laid over the given view, or over a new view of the report.
    ''' </summary>
    Public Shared Function PickupDefaultView(ByVal ReportID As Guid?, ByVal Report As FENSALIXReportDataSet, ByVal UserView As FENSALIXDataViewDataSet, ByVal PreventDefaultViewsLoading As Boolean) As FENSALIXDataViewDataSet
        If PreventDefaultViewsLoading OrElse Report Is Nothing Then Return UserView
        If UserView IsNot Nothing AndAlso UserView.GetMainDataViewRow().IsSavedView.GetValueOrDefault() Then Return UserView
        If Not Report.ReportRow.DataSourceID.HasValue Then Return UserView

        Dim DefaultRow As FENSALIX_DataViewRow = GetDefaultDataView(Report.ReportRow.DataSourceID.Value, ReportID, Nothing, "", Report.UserProps)
        If DefaultRow Is Nothing Then Return UserView
        Dim DefaultView As FENSALIXDataViewDataSet = LoadDataView(DefaultRow.DataViewID.Value, Report.UserProps)
        If DefaultView Is Nothing Then Return UserView

        If UserView Is Nothing Then UserView = Report.CreateDefaultUserViewForReport(False)
        Dim dr As FENSALIX_DataViewRow = DefaultView.GetMainDataViewRow()
        DefaultView.UpdateDataViewForReport(Report)
        UserView.ImportUserView(DefaultView, dr.IncludesFilter.GetValueOrDefault(), dr.IncludesCriteria.GetValueOrDefault(), dr.IncludesSortOrder.GetValueOrDefault(), dr.IncludesColumns.GetValueOrDefault(), dr.IncludesConditionalFormatting.GetValueOrDefault(), DefaultRow.IsFixedDefaultView.GetValueOrDefault())
        Return UserView
    End Function

#End Region

#Region " Reports, charts and links "

    ''' <summary>True when the column, or the report column of that name, has its own report expression text.</summary>
    Public Function DoesAvailableColumnHaveIsReportColumnExpressionTextSet(ByVal Column As ICCCAvailableColumn) As Boolean
        If Column Is Nothing Then Return False
        If Column.IsReportColumnExpressionTextSet Then Return True
        If m_ReportDefinition Is Nothing Then Return False
        Dim ReportColumn As FENSALIX_Report_ColumnRow = m_ReportDefinition.Columns.FindByCaption(Column.ColumnName)
        Return ReportColumn IsNot Nothing AndAlso ReportColumn.IsReportColumnExpressionTextSet
    End Function

    ''' <summary>The visible Y-axis columns the chart includes.</summary>
    Public Function GetNumberOfChartStatColumnsToInclude() As Integer
        Return Columns.SelectOrdered().Count(Function(c) String.Equals(c.ChartColumnType, "Y", StringComparison.OrdinalIgnoreCase) AndAlso c.IsVisible.GetValueOrDefault() AndAlso c.IncludeInChart.GetValueOrDefault())
    End Function

    ''' <summary>Columns whose report column is hidden are not shown.</summary>
    Public Sub MarkAnyHiddenReportColumnsAsNotVisible(ByVal Report As FENSALIXReportDataSet)
        FENSALIXCheck.CheckNotNothing(Report, "Report")
        For Each Column As FENSALIX_DataView_ColumnRow In Columns.SelectOrdered()
            Dim ReportColumn As FENSALIX_Report_ColumnRow = Report.Columns.FindByCaption(Column.DataViewColumnName)
            If ReportColumn IsNot Nothing AndAlso ReportColumn.IsHidden.GetValueOrDefault() AndAlso Column.IsVisible.GetValueOrDefault() Then Column.IsVisible = False
        Next
    End Sub

    ''' <summary>The main view's first filter on a linked data source, or Nothing.</summary>
    Public Function FindMainDataSourceLinkFilterRow() As FENSALIX_DataView_FilterExpressionRow
        Return Filters.SelectOrdered(GetMainDataViewRow()).FirstOrDefault(Function(f) f.LinkID.HasValue AndAlso f.LinkedFilterDataViewID.HasValue)
    End Function

    ''' <summary>The data source link the view is filtered through, or Guid.Empty.</summary>
    Public Function GetMainDataSourceLinkID() As Guid
        Dim Filter As FENSALIX_DataView_FilterExpressionRow = FindMainDataSourceLinkFilterRow()
        If Filter Is Nothing Then Return Guid.Empty
        Return Filter.LinkID.Value
    End Function

    ''' <summary>The view row of the linked data source the view is filtered through, or Nothing.</summary>
    Public Function FindMainDataSourceLinkFilterViewRow() As FENSALIX_DataViewRow
        Dim Filter As FENSALIX_DataView_FilterExpressionRow = FindMainDataSourceLinkFilterRow()
        If Filter Is Nothing Then Return Nothing
        Return View.FindByDataViewID(Filter.LinkedFilterDataViewID.Value)
    End Function

    ''' <summary>The columns the main view's filters name are selected (shown only with MakeVisible).</summary>
    Public Sub AddColumnsForFilterRows(ByVal MakeVisible As Boolean)
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.SelectOrdered(GetMainDataViewRow())
            If FENSALIXBlankLibrary.IsBlank(Filter.Expression1) OrElse Filter.LinkedFilterDataViewID.HasValue Then Continue For
            If Columns.FindByDataViewColumnName(Filter.Expression1) IsNot Nothing Then Continue For
            If FindAvailableColumnInfo(Filter.Expression1) Is Nothing Then Continue For
            Dim Column As FENSALIX_DataView_ColumnRow = Columns.EnsureColumnIsSelected(False, False, Filter.Expression1)
            If Not MakeVisible Then Column.SetColumnAsHiddenButIncludeInSQLByDefault(False)
        Next
    End Sub

    ''' <summary>The view's filter as an ADO.NET DataTable.Select expression.</summary>
    Public Function GetADONETWhereClause() As String
        Return DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET().BuildWhereClause(Me, False)
    End Function

    ''' <summary>Set once the grid showing this view has looked for a default view.</summary>
    Public Property HasDefaultViewBeenChecked As Boolean

    ''' <summary>True when the user has filtered, searched or sorted the view.</summary>
    Public ReadOnly Property HasUserFilter As Boolean
        Get
            Return Filters.HasUserFilter OrElse SortOrders.SelectOrderedUserEditable().Any()
        End Get
    End Property

    ''' <summary>Removes the user's own filters, sort orders and conditional formats; fixed filters stay.</summary>
    Public Sub RemoveAllUserExpressions()
        Filters.RemoveAllUserExpressions(False)
        SortOrders.RemoveAllUserExpressions()
        Formats.RemoveAllUserExpressions()
    End Sub

    ''' <summary>Removes the filters, sort orders and conditional formats the user did not make; the user's own stay.</summary>
    Public Sub RemoveAllNonUserExpressions()
        Filters.RemoveAllNonUserExpressions()
        SortOrders.RemoveAllNonUserExpressions()
        Formats.RemoveAllNonUserExpressions()
    End Sub

    ''' <summary>The logical database a lookup's view loads from (set by the lookup factory).</summary>
    Public Property DataViewLogicalDatabaseName As String

    ''' <summary>True when a shown column belongs to a named column set.</summary>
    Public ReadOnly Property UseColumnSets As Boolean
        Get
            Return Columns.SelectVisibleColumns().Any(Function(c) FENSALIXBlankLibrary.IsNotBlank(Convert.ToString(c.ColumnSets)))
        End Get
    End Property

#End Region

#Region " ICCCDataViewDataSet "

    Public Function ExportFilter(ByVal DataViewID As Guid) As FENSALIXDataViewDataSet Implements ICCCDataViewDataSet.ExportFilter
        Return FENSALIXDataValidationRuleDataSet.ExportFilter(DataViewID, m_ReportDefinition, Me.View, Me.Filters)
    End Function

    Public Function ImportFilter(ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal IsUserEditable As Boolean) As FENSALIX_DataViewRow Implements ICCCDataViewDataSet.ImportFilter
        Return FENSALIXDataValidationRuleDataSet.ImportFilter(FilterDataView, Me.View, Me.Filters, IsUserEditable)
    End Function

    Public Sub RemoveFilter(ByVal DataViewID As Guid) Implements ICCCDataViewDataSet.RemoveFilter
        FENSALIXDataValidationRuleDataSet.RemoveFilter(DataViewID, Me.View, Me.Filters)
    End Sub

    ' The shared forms, for other data sets that hold view and filter tables (e.g. a report).
    Public Shared Function ExportFilter(ByVal DataViewID As Guid, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal Views As FENSALIX_DataViewDataTable, ByVal ViewFilters As FENSALIX_DataView_FilterExpressionDataTable) As FENSALIXDataViewDataSet
        Return FENSALIXDataValidationRuleDataSet.ExportFilter(DataViewID, ReportDefinition, Views, ViewFilters)
    End Function

    Public Shared Function ImportFilter(ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal Views As FENSALIX_DataViewDataTable, ByVal ViewFilters As FENSALIX_DataView_FilterExpressionDataTable, ByVal IsUserEditable As Boolean) As FENSALIX_DataViewRow
        Return FENSALIXDataValidationRuleDataSet.ImportFilter(FilterDataView, Views, ViewFilters, IsUserEditable)
    End Function

    Public Shared Sub RemoveFilter(ByVal DataViewID As Guid, ByVal Views As FENSALIX_DataViewDataTable, ByVal ViewFilters As FENSALIX_DataView_FilterExpressionDataTable)
        FENSALIXDataValidationRuleDataSet.RemoveFilter(DataViewID, Views, ViewFilters)
    End Sub

#End Region

End Class
