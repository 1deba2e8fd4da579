''' <summary>
''' The members of a column that a data source column, a linked column and a report column all
''' implement and that callers read through ICCCAvailableColumn.
''' </summary>
Partial Public Interface ICCCAvailableColumn
    ReadOnly Property AlternativeCaption As String
    ReadOnly Property AutoAdjustFieldWidth As Boolean?
    ReadOnly Property CanAdjustFieldWidth As Boolean?
    ReadOnly Property Caption As String
    ReadOnly Property CodeDataType As String
    ReadOnly Property ColumnAggregationTypeID As AggregateFunction?
    ReadOnly Property ColumnCategoryText As String
    ReadOnly Property ColumnTotalAggregationTypeID As AggregateFunction?
    ReadOnly Property ColumnType As ColumnType?
    ReadOnly Property DBIsRequired As Boolean?
    ReadOnly Property DataSourceID As Guid?
    ReadOnly Property DateTimeOptions As DateTimeOptions?
    ReadOnly Property DefaultValue As String
    ReadOnly Property DescriptiveText As String
    ReadOnly Property EnumName As String
    ReadOnly Property IncludeInChartByDefault As Boolean
    ReadOnly Property IsAutoNumber As Boolean?
    ReadOnly Property IsCompressed As Boolean?
    ReadOnly Property IsDescriptionColumn As Boolean?
    ReadOnly Property IsFixed As Boolean
    ReadOnly Property IsHiddenScreenContext As String
    ReadOnly Property IsPrimaryKey As Boolean?
    ReadOnly Property IsReadOnlyScreenContext As String
    ReadOnly Property IsReportColumnExpressionTextSet As Boolean
    ReadOnly Property IsRequiredField As Boolean?
    ReadOnly Property IsRequiredScreenContext As String
    ReadOnly Property IsVisible As Boolean
    ReadOnly Property LabelAlignID As TextAlign?
    ReadOnly Property LabelBackColour As Integer?
    ReadOnly Property LabelFontColour As Integer?
    ReadOnly Property LabelFontName As String
    ReadOnly Property LabelFontSize As Short?
    ReadOnly Property LabelIsBold As Boolean?
    ReadOnly Property LabelIsItalic As Boolean?
    ReadOnly Property LabelIsUnderline As Boolean?
    ReadOnly Property LabelOrientationID As TextOrientation?
    ReadOnly Property LookupDataSourceColumnName As String
    ReadOnly Property LookupDataSourceName As String
    ReadOnly Property LookupDataViewID As Guid?
    ReadOnly Property LookupDatabaseLogicalName As String
    ReadOnly Property LookupType As LookupType?
    ReadOnly Property MaxTextLength As Short?
    ReadOnly Property PermissionLookupField_Column As String
    ReadOnly Property PermissionLookupField_Database As String
    ReadOnly Property PermissionLookupField_Table As String
    ReadOnly Property PermissionsRequired As Boolean
    ReadOnly Property RangeMaxValue As String
    ReadOnly Property RangeMinValue As String
    ReadOnly Property ShouldShowByDefault As Boolean?
    ReadOnly Property TextAlignID As TextAlign?
    ReadOnly Property TextBackColour As Integer?
    ReadOnly Property TextCaseID As TextCase?
    ReadOnly Property TextFieldFormat As String
    ReadOnly Property TextFontColour As Integer?
    ReadOnly Property TextFontName As String
    ReadOnly Property TextFontSize As Short?
    ReadOnly Property TextIsBold As Boolean?
    ReadOnly Property TextIsItalic As Boolean?
    ReadOnly Property TextIsUnderline As Boolean?
    ReadOnly Property UICodeDataType As String
    ReadOnly Property UseOfflineOrOnlineData As DataToUse?
    ReadOnly Property ValidationRegex As String
    ReadOnly Property ValidationRegexEnforcementLevel As EnforcementLevel?
    ReadOnly Property ValidationRegexMessage As String
    ReadOnly Property ValidationRegexRuleType As ValidationRuleType?
End Interface

Partial Public Interface ICCCAvailableColumnList
    ReadOnly Property IncludeSortOrderWhenColumnIsNotVisible As Boolean
End Interface
