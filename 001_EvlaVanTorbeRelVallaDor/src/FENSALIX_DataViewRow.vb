' Gives typed access to one row of a data-view table: each property pairs a getter and a setter
' bound to one column of FENSALIX_DataViewDataTable. Reads call GetItemData for the column and
' pass the result to FENSALIXDataTypeConverter.Convert, which shapes it into the property's
' declared type. Writes hand the row, the column and the new value to
' FENSALIXDataSetLibrary.SetRowItemData. The class declares no fields, so every get reads the
' column again and every set goes straight to the shared helper. DebuggerStepThrough makes the
' debugger step over these accessors instead of into them.
<System.Diagnostics.DebuggerStepThrough()> _
Partial Public Class FENSALIX_DataViewRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataViewDataTable)

    ''' <summary>
    ''' A DataRow is built from a DataRowBuilder that the framework supplies when the owning table
    ''' creates a row. Protected Friend limits construction to this assembly and to subclasses, so
    ''' outside code gets rows from the table rather than calling New.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        ' The builder is passed on unchanged. The base constructor ties the row to its table, and
        ' every property below depends on that through Me.Table.
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each property uses the same column object from Me.Table in its getter and its setter.
    ''' Selecting the cell by column object rather than by string name rules out a mistyped name. If
    ''' a getter and its setter ever named different columns, reads and writes would silently drift
    ''' apart.
    ''' </summary>
    Public Property AppliesTo() As String
        Get
            ' Reading takes two steps: GetItemData fetches the stored item for the column, then
            ' Convert(Of String) turns it into the declared type. Nothing is cached on the row.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.AppliesToColumn))
        End Get
        Set(ByVal value As String)
            ' Writes go through SetRowItemData instead of indexing the row directly. Whatever that
            ' helper does is therefore shared by every setter in the class.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AppliesToColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The declared String type allows Nothing as well as text, so callers should not assume a
    ''' non-null result.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            ' Setting CreatedBy does not touch CreatedDate. The two audit columns are written
            ' separately, so code that records a creation must set both.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Date is the Visual Basic alias for System.DateTime. The Nullable wrapper lets a caller tell
    ''' "no value" (HasValue False) apart from any real date.
    ''' </summary>
    Public Property CreatedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' The value is passed on as given, with no time-zone shift or rounding done in this
            ' row.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property CustomFilterDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CustomFilterDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CustomFilterDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DataSourceCaption and DataSourceID are separate columns with no link kept between them here,
    ''' so changing one leaves the other as it was.
    ''' </summary>
    Public Property DataSourceCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DataSourceCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Identifier properties use Nullable(Of Guid). HasValue tells a caller whether an identifier
    ''' is present at all.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' These accessors do not check whether the Guid matches a row anywhere else. Any
            ' value, or Nothing, is handed to SetRowItemData as is.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataViewID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.DataViewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' To this row, DataViewInfo is opaque text: nothing is parsed or checked on get or set.
    ''' </summary>
    Public Property DataViewInfo() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DataViewInfoColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataViewInfoColumn, value)
        End Set
    End Property

    Public Property DataViewName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DataViewNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataViewNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' When adding another identifier column, change the Convert type argument and the setter
    ''' parameter together. The two must match for a value to round-trip.
    ''' </summary>
    Public Property FieldLayoutID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.FieldLayoutIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FieldLayoutIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' FrozenColumns is the only Integer column. The row sets no range, so 0, negative numbers, or
    ''' a count wider than the grid all pass through the setter unchanged.
    ''' </summary>
    Public Property FrozenColumns() As System.Nullable(Of Integer)
        Get
            ' If Convert yields 3, the result has HasValue True and Value 3. If it yields no
            ' value, reading Value throws InvalidOperationException, so callers check HasValue
            ' first.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.FrozenColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FrozenColumnsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean flags have three states: True, False or Nothing. A caller that wants a default must
    ''' pick one, for example GetValueOrDefault(), which gives False for Nothing.
    ''' </summary>
    Public Property IncludesColumns() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IncludesColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesColumnsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Each Includes… flag (columns, conditional formatting, criteria, filter, sort order) has its
    ''' own column. Setting one never changes another.
    ''' </summary>
    Public Property IncludesConditionalFormatting() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IncludesConditionalFormattingColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesConditionalFormattingColumn, value)
        End Set
    End Property

    Public Property IncludesCriteria() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IncludesCriteriaColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesCriteriaColumn, value)
        End Set
    End Property

    Public Property IncludesFilter() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IncludesFilterColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesFilterColumn, value)
        End Set
    End Property

    Public Property IncludesSortOrder() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IncludesSortOrderColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludesSortOrderColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsAvailableInViewPicker is stored like the other flags. The row applies no rule tying it to
    ''' IsVisible or IsSystemView.
    ''' </summary>
    Public Property IsAvailableInViewPicker() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsAvailableInViewPickerColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAvailableInViewPickerColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The four default-view flags (IsDefaultView, IsFixedDefaultView, IsMyDefaultView,
    ''' IsSharedDefaultView) are separate columns, and this row does not keep them consistent.
    ''' Setting one to True leaves the others as they were.
    ''' </summary>
    Public Property IsDefaultView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsDefaultViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsDefaultViewColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsFilterFixed and IsFixed are distinct columns. Within this row, one being True implies
    ''' nothing about the other.
    ''' </summary>
    Public Property IsFilterFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsFilterFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFilterFixedColumn, value)
        End Set
    End Property

    Public Property IsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property IsFixedDefaultView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsFixedDefaultViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedDefaultViewColumn, value)
        End Set
    End Property

    Public Property IsMyDefaultView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsMyDefaultViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsMyDefaultViewColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsSavedView, IsSharedView, IsSystemView and IsUserSpecificView are likewise independent, so
    ''' any combination, even all True, can be written.
    ''' </summary>
    Public Property IsSavedView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsSavedViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSavedViewColumn, value)
        End Set
    End Property

    Public Property IsSharedDefaultView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsSharedDefaultViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSharedDefaultViewColumn, value)
        End Set
    End Property

    Public Property IsSharedView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsSharedViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSharedViewColumn, value)
        End Set
    End Property

    Public Property IsSystemView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsSystemViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSystemViewColumn, value)
        End Set
    End Property

    Public Property IsUserSpecificView() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsUserSpecificViewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsUserSpecificViewColumn, value)
        End Set
    End Property

    Public Property IsVisible() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsVisibleColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsVisibleColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' These setters do not stamp LastModifiedBy or LastModifiedDate. An edit made through any
    ''' other property leaves both unchanged.
    ''' </summary>
    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' LinkedDataSourceDataViewID is just another Nullable(Of Guid) column here. The row neither
    ''' follows the link nor loads the linked view.
    ''' </summary>
    Public Property LinkedDataSourceDataViewID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.LinkedDataSourceDataViewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LinkedDataSourceDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ReplaceOption is stored as free text, and this class enforces no list of allowed values.
    ''' </summary>
    Public Property ReplaceOption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ReplaceOptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReplaceOptionColumn, value)
        End Set
    End Property

    Public Property ReportID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ReportIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The Should… flags have the same three-state Nullable(Of Boolean) shape as the Is… flags.
    ''' This row gives them no default of its own.
    ''' </summary>
    Public Property ShouldHideGroupedColumns() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ShouldHideGroupedColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldHideGroupedColumnsColumn, value)
        End Set
    End Property

    Public Property ShouldSizeColumnstoFitGrid() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ShouldSizeColumnstoFitGridColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldSizeColumnstoFitGridColumn, value)
        End Set
    End Property

    Public Property ShouldTurnOffSystemFormatting() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ShouldTurnOffSystemFormattingColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldTurnOffSystemFormattingColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SystemUserID and UserName are independent columns, so changing the ID does not refresh the
    ''' name.
    ''' </summary>
    Public Property SystemUserID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
        End Set
    End Property

    Public Property ViewContext() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ViewContextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ViewContextColumn, value)
        End Set
    End Property

    Public Property ViewPermissionName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ViewPermissionNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ViewPermissionNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The property and its value type share the name ViewSearchType. Unlike ViewType below, the
    ''' value is carried as a nullable typed value, so Convert must produce that type from the
    ''' stored item.
    ''' </summary>
    Public Property ViewSearchType() As System.Nullable(Of ViewSearchType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of ViewSearchType))(GetItemData(Me.Table.ViewSearchTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of ViewSearchType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ViewSearchTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ViewType, by contrast, is a plain String, so any text round-trips through the setter and
    ''' getter with no check here.
    ''' </summary>
    Public Property ViewType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ViewTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ViewTypeColumn, value)
        End Set
    End Property

End Class
