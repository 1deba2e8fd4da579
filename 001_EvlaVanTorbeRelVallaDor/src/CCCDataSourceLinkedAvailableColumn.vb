''' <summary>
''' Wraps a column from another data source so it can be offered as a column of a main data source
''' reached through a link. Caption and ColumnName are built from the link and the wrapped column on
''' first read and then cached; the caption takes its prefix from the side of the link that is not
''' the main data source. Four key or requirement flags, IsReportColumn and the two commented
''' settings near the end return constants, and DefaultValue is Nothing. Every other property
''' forwards unchanged to LinkedAvailableColumn, so that column must be set before any member is
''' read.
''' </summary>
Public Class CCCDataSourceLinkedAvailableColumn
    Implements ICCCAvailableColumn

#Region "Member variables"
    ''' <summary>
    ''' Holds the built caption once Caption has been read. Nothing means it has not been built yet.
    ''' </summary>
    Private m_Caption As String
    ''' <summary>
    ''' Holds the link column-name expression once ColumnName has been read. Nothing means it has
    ''' not been built yet.
    ''' </summary>
    Private m_ColumnName As String
#End Region


#Region "Properties"
    ''' <summary>
    ''' The data source the link is viewed from. Caption compares it with the link's parent and
    ''' child IDs to choose which side's link caption to use as the prefix.
    ''' </summary>
    Public Property MainDataSourceID As System.Guid
    ''' <summary>
    ''' May be Nothing. In that case Caption skips the link captions and uses the alias derived from
    ''' ColumnName. ColumnName passes this value on as it stands.
    ''' </summary>
    Public Property Link As CCC_DataSource_LinkRow
    ''' <summary>
    ''' The column on the far side of the link. Caption and nearly every forwarded property
    ''' dereference it without a check.
    ''' </summary>
    Public Property LinkedAvailableColumn As ICCCAvailableColumn
#End Region


#Region "Constructor"
    ''' <summary>
    ''' Stores the three values as given, with no checks. Both caches start empty, so the caption
    ''' and column name are built from whatever the properties hold when they are first read.
    ''' </summary>
    Public Sub New(ByVal MainDataSourceID As System.Guid, ByVal Link As CCC_DataSource_LinkRow, ByVal LinkedAvailableColumn As ICCCAvailableColumn)
        Me.MainDataSourceID = MainDataSourceID
        Me.Link = Link
        Me.LinkedAvailableColumn = LinkedAvailableColumn
    End Sub
#End Region


#Region "ICCCAvailableColumn"
    ReadOnly Property Caption As String Implements ICCCAvailableColumn.Caption
        Get
            ' Built only on the first read. Because MainDataSourceID, Link and
            ' LinkedAvailableColumn are settable, changing them after that first read does not
            ' change the caption returned.
            If Me.m_Caption Is Nothing Then

                Dim LinkCaption As String = Nothing
                If Me.Link IsNot Nothing Then
                    ' A link from a data source to itself has no other side, so the parent's link
                    ' caption is used.
                    If Me.Link.ParentDataSourceID = Me.Link.ChildDataSourceID Then
                        LinkCaption = Me.Link.ParentDataSourceLinkCaption
                    ElseIf Me.MainDataSourceID = Me.Link.ParentDataSourceID Then
                        LinkCaption = Me.Link.ChildDataSourceLinkCaption
                    Else
                        ' Reached when the main data source is the child, and also when it matches
                        ' neither ID; in both cases the parent's link caption is used.
                        LinkCaption = Me.Link.ParentDataSourceLinkCaption
                    End If
                End If

                ' Len gives 0 for both Nothing and an empty string, so a missing link, or a link
                ' with no caption on the chosen side, falls back to the alias. That alias is
                ' derived from ColumnName, which is built and cached by this call if it has not
                ' been read yet.
                If Len(LinkCaption) = 0 Then
                    LinkCaption = CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(Me.ColumnName)
                End If
                ' The prefix is not added twice. For example, with link caption "Customer", a
                ' linked caption of "Name" becomes "Customer Name", while a linked caption already
                ' reading "Customer Name" is kept as it is. The comparison is a plain StartsWith,
                ' so it is case-sensitive.
                If Me.LinkedAvailableColumn.Caption.StartsWith(LinkCaption) Then
                    Me.m_Caption = Me.LinkedAvailableColumn.Caption
                Else
                    Me.m_Caption = LinkCaption & " " & Me.LinkedAvailableColumn.Caption
                End If
            End If

            Return Me.m_Caption
        End Get
    End Property


    ''' <summary>
    ''' Unlike Caption, the alternative caption gets no link prefix; it is the linked column's own
    ''' value.
    ''' </summary>
    ReadOnly Property AlternativeCaption As String Implements ICCCAvailableColumn.AlternativeCaption
        Get
            Return Me.LinkedAvailableColumn.AlternativeCaption
        End Get
    End Property

    ReadOnly Property ColumnName As String Implements ICCCAvailableColumn.ColumnName
        Get
            ' Built once from MainDataSourceID, Link and the linked column, then reused. Later
            ' changes to those properties do not alter the name returned, nor the alias that
            ' Caption derives from it.
            If Me.m_ColumnName Is Nothing Then
                Me.m_ColumnName = CCCbaseAvailableColumnsDataSet.GetColumnNameExpressionForLink(Me.MainDataSourceID, Me.Link, Me.LinkedAvailableColumn)
            End If
            Return Me.m_ColumnName
        End Get
    End Property

    ''' <summary>
    ''' These flags are fixed rather than forwarded. A column reached through a link is never
    ''' reported as a description, required, auto-number or primary-key column, whatever the linked
    ''' column itself says.
    ''' </summary>
    ReadOnly Property IsDescriptionColumn As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsDescriptionColumn
        Get
            Return False
        End Get
    End Property

    ReadOnly Property DBIsRequired As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.DBIsRequired
        Get
            Return False
        End Get
    End Property

    ReadOnly Property DefaultValue As String Implements ICCCAvailableColumn.DefaultValue
        Get
            ' No default value is offered for a linked column, even when the linked column has
            ' one.
            Return Nothing
        End Get
    End Property

    ReadOnly Property IsAutoNumber As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsAutoNumber
        Get
            Return False
        End Get
    End Property

    ReadOnly Property IsPrimaryKey As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsPrimaryKey
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Always False, because the wrapper itself is not a report column, even if the column it wraps
    ''' is one.
    ''' </summary>
    ReadOnly Property IsReportColumn As Boolean Implements ICCCAvailableColumn.IsReportColumn
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' From here on, display and formatting settings come straight from the linked column, so a
    ''' linked column looks the same as it does in its own data source.
    ''' </summary>
    ReadOnly Property AutoAdjustFieldWidth As Boolean? Implements ICCCAvailableColumn.AutoAdjustFieldWidth
        Get
            Return Me.LinkedAvailableColumn.AutoAdjustFieldWidth
        End Get
    End Property

    ReadOnly Property CanAdjustFieldWidth As Boolean? Implements ICCCAvailableColumn.CanAdjustFieldWidth
        Get
            Return Me.LinkedAvailableColumn.CanAdjustFieldWidth
        End Get
    End Property

    ReadOnly Property ChartColumnType As String Implements ICCCAvailableColumn.ChartColumnType
        Get
            Return Me.LinkedAvailableColumn.ChartColumnType
        End Get
    End Property

    ReadOnly Property CodeDataType As String Implements ICCCAvailableColumn.CodeDataType
        Get
            Return Me.LinkedAvailableColumn.CodeDataType
        End Get
    End Property

    ReadOnly Property ColumnCategoryText As String Implements ICCCAvailableColumn.ColumnCategoryText
        Get
            Return Me.LinkedAvailableColumn.ColumnCategoryText
        End Get
    End Property

    ReadOnly Property ColumnOrder As System.Nullable(Of Short) Implements ICCCAvailableColumn.ColumnOrder
        Get
            Return Me.LinkedAvailableColumn.ColumnOrder
        End Get
    End Property

    ReadOnly Property ColumnTotalAggregationTypeID As System.Nullable(Of AggregateFunction) Implements ICCCAvailableColumn.ColumnTotalAggregationTypeID
        Get
            Return Me.LinkedAvailableColumn.ColumnTotalAggregationTypeID
        End Get
    End Property

    ReadOnly Property ColumnAggregationTypeID As System.Nullable(Of AggregateFunction) Implements ICCCAvailableColumn.ColumnAggregationTypeID
        Get
            Return Me.LinkedAvailableColumn.ColumnAggregationTypeID
        End Get
    End Property

    ReadOnly Property ColumnType As System.Nullable(Of ColumnType) Implements ICCCAvailableColumn.ColumnType
        Get
            Return Me.LinkedAvailableColumn.ColumnType
        End Get
    End Property

    ReadOnly Property ColumnWidth As System.Nullable(Of Integer) Implements ICCCAvailableColumn.ColumnWidth
        Get
            Return Me.LinkedAvailableColumn.ColumnWidth
        End Get
    End Property

    ''' <summary>
    ''' Gives the linked column's own data source, not MainDataSourceID, so callers can tell which
    ''' source the value actually comes from.
    ''' </summary>
    ReadOnly Property DataSourceID As System.Nullable(Of System.Guid) Implements ICCCAvailableColumn.DataSourceID
        Get
            Return Me.LinkedAvailableColumn.DataSourceID
        End Get
    End Property

    ReadOnly Property DateTimeOptions As System.Nullable(Of DateTimeOptions) Implements ICCCAvailableColumn.DateTimeOptions
        Get
            Return Me.LinkedAvailableColumn.DateTimeOptions
        End Get
    End Property

    ReadOnly Property DescriptiveText As String Implements ICCCAvailableColumn.DescriptiveText
        Get
            Return Me.LinkedAvailableColumn.DescriptiveText
        End Get
    End Property

    ReadOnly Property EnumName As String Implements ICCCAvailableColumn.EnumName
        Get
            Return Me.LinkedAvailableColumn.EnumName
        End Get
    End Property

    ReadOnly Property IsCompressed As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsCompressed
        Get
            Return Me.LinkedAvailableColumn.IsCompressed
        End Get
    End Property

    ReadOnly Property IsEditable As Boolean Implements ICCCAvailableColumn.IsEditable
        Get
            Return Me.LinkedAvailableColumn.IsEditable
        End Get
    End Property

    ReadOnly Property IsFixed As Boolean Implements ICCCAvailableColumn.IsFixed
        Get
            Return Me.LinkedAvailableColumn.IsFixed
        End Get
    End Property

    ReadOnly Property IsVisible As Boolean Implements ICCCAvailableColumn.IsVisible
        Get
            Return Me.LinkedAvailableColumn.IsVisible
        End Get
    End Property

    ReadOnly Property LabelAlignID As System.Nullable(Of TextAlign) Implements ICCCAvailableColumn.LabelAlignID
        Get
            Return Me.LinkedAvailableColumn.LabelAlignID
        End Get
    End Property

    ReadOnly Property LabelBackColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.LabelBackColour
        Get
            Return Me.LinkedAvailableColumn.LabelBackColour
        End Get
    End Property

    ReadOnly Property LabelFontColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.LabelFontColour
        Get
            Return Me.LinkedAvailableColumn.LabelFontColour
        End Get
    End Property

    ReadOnly Property LabelFontName As String Implements ICCCAvailableColumn.LabelFontName
        Get
            Return Me.LinkedAvailableColumn.LabelFontName
        End Get
    End Property

    ReadOnly Property LabelFontSize As System.Nullable(Of Short) Implements ICCCAvailableColumn.LabelFontSize
        Get
            Return Me.LinkedAvailableColumn.LabelFontSize
        End Get
    End Property

    ReadOnly Property LabelIsBold As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsBold
        Get
            Return Me.LinkedAvailableColumn.LabelIsBold
        End Get
    End Property

    ReadOnly Property LabelIsItalic As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsItalic
        Get
            Return Me.LinkedAvailableColumn.LabelIsItalic
        End Get
    End Property

    ReadOnly Property LabelIsUnderline As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsUnderline
        Get
            Return Me.LinkedAvailableColumn.LabelIsUnderline
        End Get
    End Property

    ReadOnly Property LabelOrientationID As System.Nullable(Of TextOrientation) Implements ICCCAvailableColumn.LabelOrientationID
        Get
            Return Me.LinkedAvailableColumn.LabelOrientationID
        End Get
    End Property

    ''' <summary>
    ''' Lookup settings are forwarded, so a lookup on a linked column points at the same data view,
    ''' data source and database as the original column.
    ''' </summary>
    ReadOnly Property LookupDataSourceColumnName As String Implements ICCCAvailableColumn.LookupDataSourceColumnName
        Get
            Return Me.LinkedAvailableColumn.LookupDataSourceColumnName
        End Get
    End Property

    ReadOnly Property LookupDataViewID As System.Nullable(Of Guid) Implements ICCCAvailableColumn.LookupDataViewID
        Get
            Return Me.LinkedAvailableColumn.LookupDataViewID
        End Get
    End Property

    ReadOnly Property LookupDataSourceName As String Implements ICCCAvailableColumn.LookupDataSourceName
        Get
            Return Me.LinkedAvailableColumn.LookupDataSourceName
        End Get
    End Property

    ReadOnly Property LookupDatabaseLogicalName As String Implements ICCCAvailableColumn.LookupDatabaseLogicalName
        Get
            Return Me.LinkedAvailableColumn.LookupDatabaseLogicalName
        End Get
    End Property

    ReadOnly Property LookupType As System.Nullable(Of LookupType) Implements ICCCAvailableColumn.LookupType
        Get
            Return Me.LinkedAvailableColumn.LookupType
        End Get
    End Property

    ReadOnly Property MatrixColumnType As String Implements ICCCAvailableColumn.MatrixColumnType
        Get
            Return Me.LinkedAvailableColumn.MatrixColumnType
        End Get
    End Property

    ReadOnly Property MaxTextLength As System.Nullable(Of Short) Implements ICCCAvailableColumn.MaxTextLength
        Get
            Return Me.LinkedAvailableColumn.MaxTextLength
        End Get
    End Property

    ''' <summary>
    ''' Permission lookup settings are forwarded unchanged, so permission checks on a linked column
    ''' use the original column's database, table and column.
    ''' </summary>
    ReadOnly Property PermissionLookupField_Column As String Implements ICCCAvailableColumn.PermissionLookupField_Column
        Get
            Return Me.LinkedAvailableColumn.PermissionLookupField_Column
        End Get
    End Property

    ReadOnly Property PermissionLookupField_Database As String Implements ICCCAvailableColumn.PermissionLookupField_Database
        Get
            Return Me.LinkedAvailableColumn.PermissionLookupField_Database
        End Get
    End Property

    ReadOnly Property PermissionLookupField_Table As String Implements ICCCAvailableColumn.PermissionLookupField_Table
        Get
            Return Me.LinkedAvailableColumn.PermissionLookupField_Table
        End Get
    End Property

    ReadOnly Property PermissionsRequired As Boolean Implements ICCCAvailableColumn.PermissionsRequired
        Get
            Return Me.LinkedAvailableColumn.PermissionsRequired
        End Get
    End Property

    ReadOnly Property ShouldShowByDefault As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.ShouldShowByDefault
        Get
            Return Me.LinkedAvailableColumn.ShouldShowByDefault
        End Get
    End Property

    ReadOnly Property TextAlignID As System.Nullable(Of TextAlign) Implements ICCCAvailableColumn.TextAlignID
        Get
            Return Me.LinkedAvailableColumn.TextAlignID
        End Get
    End Property

    ReadOnly Property TextBackColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.TextBackColour
        Get
            Return Me.LinkedAvailableColumn.TextBackColour
        End Get
    End Property

    ReadOnly Property TextCaseID As System.Nullable(Of TextCase) Implements ICCCAvailableColumn.TextCaseID
        Get
            Return Me.LinkedAvailableColumn.TextCaseID
        End Get
    End Property

    ReadOnly Property TextFieldFormat As String Implements ICCCAvailableColumn.TextFieldFormat
        Get
            Return Me.LinkedAvailableColumn.TextFieldFormat
        End Get
    End Property

    ReadOnly Property TextFontColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.TextFontColour
        Get
            Return Me.LinkedAvailableColumn.TextFontColour
        End Get
    End Property

    ReadOnly Property TextFontName As String Implements ICCCAvailableColumn.TextFontName
        Get
            Return Me.LinkedAvailableColumn.TextFontName
        End Get
    End Property

    ReadOnly Property TextFontSize As System.Nullable(Of Short) Implements ICCCAvailableColumn.TextFontSize
        Get
            Return Me.LinkedAvailableColumn.TextFontSize
        End Get
    End Property

    ReadOnly Property TextIsBold As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsBold
        Get
            Return Me.LinkedAvailableColumn.TextIsBold
        End Get
    End Property

    ReadOnly Property TextIsItalic As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsItalic
        Get
            Return Me.LinkedAvailableColumn.TextIsItalic
        End Get
    End Property

    ReadOnly Property TextIsUnderline As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsUnderline
        Get
            Return Me.LinkedAvailableColumn.TextIsUnderline
        End Get
    End Property

    ReadOnly Property UICodeDataType As String Implements ICCCAvailableColumn.UICodeDataType
        Get
            Return Me.LinkedAvailableColumn.UICodeDataType
        End Get
    End Property

    ''' <summary>
    ''' Range limits are passed through as strings, exactly as the linked column holds them.
    ''' </summary>
    ReadOnly Property RangeMaxValue As String Implements ICCCAvailableColumn.RangeMaxValue
        Get
            Return Me.LinkedAvailableColumn.RangeMaxValue
        End Get
    End Property

    ReadOnly Property RangeMinValue As String Implements ICCCAvailableColumn.RangeMinValue
        Get
            Return Me.LinkedAvailableColumn.RangeMinValue
        End Get
    End Property

    ''' <summary>
    ''' The screen-context strings for required, hidden and read-only are taken from the linked
    ''' column without change.
    ''' </summary>
    ReadOnly Property IsRequiredScreenContext As String Implements ICCCAvailableColumn.IsRequiredScreenContext
        Get
            Return Me.LinkedAvailableColumn.IsRequiredScreenContext
        End Get
    End Property

    ReadOnly Property IsHiddenScreenContext As String Implements ICCCAvailableColumn.IsHiddenScreenContext
        Get
            Return Me.LinkedAvailableColumn.IsHiddenScreenContext
        End Get
    End Property

    ReadOnly Property IsReadOnlyScreenContext As String Implements ICCCAvailableColumn.IsReadOnlyScreenContext
        Get
            Return Me.LinkedAvailableColumn.IsReadOnlyScreenContext
        End Get
    End Property

    ''' <summary>
    ''' Validation rules are forwarded, so values entered through the link are checked the same way
    ''' as in the linked column's own data source.
    ''' </summary>
    ReadOnly Property ValidationRegex As String Implements ICCCAvailableColumn.ValidationRegex
        Get
            Return Me.LinkedAvailableColumn.ValidationRegex
        End Get
    End Property

    ReadOnly Property ValidationRegexMessage As String Implements ICCCAvailableColumn.ValidationRegexMessage
        Get
            Return Me.LinkedAvailableColumn.ValidationRegexMessage
        End Get
    End Property

    ReadOnly Property ValidationRegexEnforcementLevel As System.Nullable(Of EnforcementLevel) Implements ICCCAvailableColumn.ValidationRegexEnforcementLevel
        Get
            Return Me.LinkedAvailableColumn.ValidationRegexEnforcementLevel
        End Get
    End Property

    ReadOnly Property ValidationRegexRuleType As System.Nullable(Of ValidationRuleType) Implements ICCCAvailableColumn.ValidationRegexRuleType
        Get
            Return Me.LinkedAvailableColumn.ValidationRegexRuleType
        End Get
    End Property

    'Default setting for when columns from this interface are in Available columns
    '(eg when adding a column or editing a compound column)
    '(There's just no easy way to only return real chart default in certain circumstnaces)
    ReadOnly Property IncludeInChartByDefault As Boolean Implements ICCCAvailableColumn.IncludeInChartByDefault
        Get
            Return False
        End Get
    End Property

    'This setting applies only when screens or charts or auditrail are being rendered
    ReadOnly Property IsReportColumnExpressionTextSet As Boolean Implements ICCCAvailableColumn.IsReportColumnExpressionTextSet
        Get
            Return False
        End Get
    End Property

    ReadOnly Property ShouldIncludeInSQLByDefault As Boolean Implements ICCCAvailableColumn.ShouldIncludeInSQLByDefault
        Get
            ' Unlike the chart default above, whether the column goes into SQL by default follows
            ' the linked column.
            Return Me.LinkedAvailableColumn.ShouldIncludeInSQLByDefault
        End Get
    End Property

    ''' <summary>
    ''' The choice of offline or online data follows the linked column.
    ''' </summary>
    Public ReadOnly Property UseOfflineOrOnlineData As Nullable(Of DataToUse) Implements ICCCAvailableColumn.UseOfflineOrOnlineData
        Get
            Return Me.LinkedAvailableColumn.UseOfflineOrOnlineData
        End Get
    End Property

    ''' <summary>
    ''' The indicator-icon setting is taken from the linked column.
    ''' </summary>
    Public ReadOnly Property UseIndicatorIcon As Boolean Implements ICCCAvailableColumn.UseIndicatorIcon
        Get
            Return Me.LinkedAvailableColumn.UseIndicatorIcon
        End Get
    End Property
#End Region


End Class
