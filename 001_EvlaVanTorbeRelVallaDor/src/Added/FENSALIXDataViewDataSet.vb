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
