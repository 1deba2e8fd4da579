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

    ''' <summary>Whether new filter rows are editable by the user.</summary>
    Public Property IsUserEditableDefaultValue As Boolean = True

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

    ''' <summary>Adds a broken rule when ColumnName is not an available column of the view DataViewID belongs to.</summary>
    Public Shared Sub ValidateColumnIsAvailable(ByVal ColumnName As String, ByVal DataViewID As Guid, ByVal Description As String, ByVal DataSet As DataSet, ByVal BrokenRules As FENSALIXBrokenRulesList, ByVal Level As EnforcementLevel)
        If FENSALIXBlankLibrary.IsBlank(ColumnName) Then Exit Sub
        Dim View = TryCast(DataSet, FENSALIXDataViewDataSet)
        If View Is Nothing OrElse View.View.Rows.Count = 0 Then Exit Sub
        If View.FindAvailableColumnInfo(ColumnName) Is Nothing Then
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
    Public Sub EnsureAllReferencedColumnsAreAdded(ByVal SQLLanguageWriter As Object)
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
    ''' The view's filters as text, e.g. "Surname Equals Smith And (Age Greater Than 18)"; the
    ''' display text a filter row holds is used when set. Fixed filters only with IncludeFixedFilters.
    ''' </summary>
    Public Function GetFilterDescription(ByVal IncludeFixedFilters As Boolean) As String
        Dim Rows As New List(Of FENSALIX_DataView_FilterExpressionRow)
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Filters.Rows
            If Filter.RowState = DataRowState.Deleted Then Continue For
            If Filter.IsPartOfFixedFilter.GetValueOrDefault() AndAlso Not IncludeFixedFilters Then Continue For
            Rows.Add(Filter)
        Next
        Rows.Sort(Function(a, b) a.ExpressionOrder.GetValueOrDefault().CompareTo(b.ExpressionOrder.GetValueOrDefault()))
        Dim Text As New System.Text.StringBuilder
        For Each Filter As FENSALIX_DataView_FilterExpressionRow In Rows
            If Text.Length > 0 Then Text.Append(" ").Append(If(Filter.ExpressionAndOr.HasValue, Filter.ExpressionAndOr.Value.ToString(), "And")).Append(" ")
            Text.Append(Filter.StartBrackets)
            If FENSALIXBlankLibrary.IsNotBlank(Filter.ExpressionDisplayText) Then
                Text.Append(Filter.ExpressionDisplayText)
            Else
                Text.Append(GetColumnCaption(Filter.Expression1))
                If Filter._Operator.HasValue Then Text.Append(" ").Append(Filter._Operator.Value.ToString().Replace("Operator", ""))
                If FENSALIXBlankLibrary.IsNotBlank(Filter.Expression2) Then Text.Append(" ").Append(Filter.Expression2)
            End If
            Text.Append(Filter.EndBrackets)
        Next
        Return Text.ToString()
    End Function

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

#End Region

End Class
