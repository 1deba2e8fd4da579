Option Explicit On
Option Strict On

''' <summary>
''' Marked DebuggerStepThrough, so the debugger steps over this class's accessors instead of into
''' them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class CCC_DataSource_ColumnRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_DataSource_ColumnDataTable)
     Implements ICCCAvailableColumn

    ''' <summary>
    ''' Following the ADO.NET pattern, rows are built by their table from a DataRowBuilder. This
    ''' constructor is not meant to be called to create a free-standing row.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        ' Hands the builder to FENSALIXTypedDataRowBase. Its type argument makes Me.Table a
        ' CCC_DataSource_ColumnDataTable, and every typed accessor below depends on that to reach
        ' its Column object. The class declares no fields, so all of a row's state lives in the
        ' cells the base class holds.
        MyBase.New(rb)
    End Sub

#Region "Class Properties"

    ''' <summary>
    ''' Value-type settings are exposed as Nullable so a property can report that no value is
    ''' stored. The interface getters further down decide what no value means, for example False for
    ''' IsVisible.
    ''' </summary>
    Public Property AllowPermissions As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AllowPermissions)
        Get
            ' Every getter reads the cell through the table's typed Column object, so renaming a
            ' column is checked at compile time. This differs from the interface getters that look
            ' cells up by name.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AllowPermissions))(Me.GetItemData(Me.Table.AllowPermissionsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AllowPermissions))
            ' Every setter writes through SetRowItemData rather than the row indexer. Keep new
            ' properties consistent with this so writes all follow the same path.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AllowPermissionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returned unchanged by the interface AlternativeCaption. Unlike Caption, it plays no part in
    ''' the keyword guess inside GetByteArrayFieldType, so editing it never changes how a binary
    ''' column is classified.
    ''' </summary>
    Public Property AlternativeCaption As String
        Get
            ' The raw cell from GetItemData becomes a String through CCCDataTypeConverter.
            ' Whatever that converter yields for an empty cell is also what interface callers of
            ' AlternativeCaption receive, because the interface getter returns this property.
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AlternativeCaptionColumn))
        End Get
        Set(ByVal value As String)
            ' Nothing is handed to SetRowItemData as it is. How an absent caption is stored is
            ' decided by that routine, not by this property.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.AlternativeCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the stored setting, which may be empty. Code that needs a definite answer should read
    ''' GetByteArrayFieldType, which falls back to a guess from Caption when IsBlank reports this
    ''' value as blank.
    ''' </summary>
    Public Property ByteArrayFieldType As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType))(Me.GetItemData(Me.Table.ByteArrayFieldTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType))
            ' A stored value other than Image or File still comes out of GetByteArrayFieldType as
            ' Other. That getter passes through only those two stored values, so setting any other
            ' enum member has the same visible effect as setting Other.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ByteArrayFieldTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ICCCAvailableColumn.CanAdjustFieldWidth returns this value unchanged, Nothing included.
    ''' Changing this property's type or meaning therefore changes that interface member as well.
    ''' </summary>
    Public Property CanExpandFieldWidth As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.CanExpandFieldWidthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CanExpandFieldWidthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Besides being returned by the interface Caption, this text drives the keyword guess in
    ''' GetByteArrayFieldType when no byte-array type is stored. Renaming a caption can therefore
    ''' turn a binary column from Other into Image. For example, changing "Scan" to "Scan Image"
    ''' makes GetByteArrayFieldType report Image.
    ''' </summary>
    Public Property Caption As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as text, not as a Type, so nothing here checks that it names a real type.
    ''' IsValidationRegApplicable compares this text ignoring case: "system.string" passes that
    ''' test, while "String" fails it, even if FENSALIXConvertDataTypeFromString maps both to the
    ''' same type for AutoAdjustFieldWidth.
    ''' </summary>
    Public Property CodeDataType As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDataTypeColumn))
        End Get
        Set(ByVal value As String)
            ' Changing this can flip AutoAdjustFieldWidth and IsValidationRegApplicable at once,
            ' since both derive their answer from this one column.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CodeDataTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable here, but IsEditable never works with its Nothing. It tests the cell with GetIsNull
    ''' first and falls back to Automatic, so clearing this setting makes the column follow the
    ''' automatic DBColumn and primary-key rule rather than blocking edits.
    ''' </summary>
    Public Property ColumnBulkUpdateAvailability As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability))(Me.GetItemData(Me.Table.ColumnBulkUpdateAvailabilityColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnBulkUpdateAvailabilityColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The raw category. The interface ColumnCategoryText returns it only when IsPrimaryKey,
    ''' IsDescriptionColumn and ShouldShowByDefault are all not True. It replaces an empty or
    ''' Nothing value with "Other".
    ''' </summary>
    Public Property ColumnCategoryText As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnCategoryTextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnCategoryTextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored text only. IsReportColumnExpressionTextSet returns False without reading it, so
    ''' filling this column does not change that interface answer.
    ''' </summary>
    Public Property ColumnExpressionText As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnExpressionTextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnExpressionTextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A second expression kept in its own column. Nothing in this class chooses between it and
    ''' ColumnExpressionText or copies one into the other, so keeping the two in step is up to the
    ''' code that sets them.
    ''' </summary>
    Public Property ColumnExpressionTextMySQL As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnExpressionTextMySQLColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnExpressionTextMySQLColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Read two ways below. IsEditable takes .Value directly under the Automatic level, while
    ''' IsValidationRegApplicable uses GetValueOrDefault, so only the second gives an answer for a
    ''' row whose ColumnType is unset.
    ''' </summary>
    Public Property ColumnType As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))(Me.GetItemData(Me.Table.ColumnTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ColumnTypeColumn, value)
        End Set
    End Property

    Public Property CreatedBy As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' CreatedDate and LastModifiedDate are both Nullable(Of Date), so a row can exist without
    ''' either. No member of this class fills them in or reads them.
    ''' </summary>
    Public Property CreatedDate As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DataSource, DataSourceName and DataSourceID are independent columns. None is derived from
    ''' another here, so the caller that sets them has to keep them consistent.
    ''' </summary>
    Public Property DataSource As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A Guid kept apart from DataSourceSharedColumnID and UnderlyingDataSourceColumnID. The class
    ''' never relates the three, and none of them is exposed through an interface member implemented
    ''' here.
    ''' </summary>
    Public Property DataSourceColumnID As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.DataSourceColumnIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Becomes the interface ColumnName, so this is the name that interface callers see for the
    ''' column. A Nothing here reaches them unchanged.
    ''' </summary>
    Public Property DataSourceColumnName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property DataSourceID As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A stored flag only. The interface IsFixed returns Nothing without reading it, so setting
    ''' this to True does not stop ShouldIncludeInSQLByDefault from excluding an invisible column
    ''' that has a width.
    ''' </summary>
    Public Property DataSourceIsFixed As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.DataSourceIsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIsFixedColumn, value)
        End Set
    End Property

    Public Property DataSourceName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceNameColumn, value)
        End Set
    End Property

    Public Property DataSourceSharedColumnID As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.DataSourceSharedColumnIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceSharedColumnIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Passed on through the interface DateTimeOptions as it is. Any interpretation of the option
    ''' value happens in the caller.
    ''' </summary>
    Public Property DateTimeOptions As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DateTimeOptions)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DateTimeOptions))(Me.GetItemData(Me.Table.DateTimeOptionsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DateTimeOptions))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DateTimeOptionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DBColumnType and DBColumnTypeToUse are separate text columns. The class never copies one
    ''' into the other or prefers one over the other.
    ''' </summary>
    Public Property DBColumnType As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DBColumnTypeColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DBColumnTypeColumn, value)
        End Set
    End Property

    Public Property DBColumnTypeToUse As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DBColumnTypeToUseColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DBColumnTypeToUseColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable, and the interface DBIsRequired passes a Nothing on unchanged. IsVisible and
    ''' PermissionsRequired are different: their interface members turn Nothing into False.
    ''' </summary>
    Public Property DBIsRequired As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.DBIsRequiredColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DBIsRequiredColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Surfaces to interface callers as ColumnOrder. Sorting by it, and settling ties between equal
    ''' orders, is left to those callers.
    ''' </summary>
    Public Property DefaultFieldOrder As System.Nullable(Of Short)
        Get
            ' Stored as a Short, so a field order outside -32768 through 32767 cannot be held.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.DefaultFieldOrderColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            ' Under Option Strict On, a caller that holds an Integer must convert it with CShort
            ' before assigning. CShort(40000) throws OverflowException at that conversion, before
            ' this setter runs.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultFieldOrderColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Kept as text whatever the column's CodeDataType is, so turning a default such as "0" or
    ''' "False" into a typed value is left to the consumer.
    ''' </summary>
    Public Property DefaultValue As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DefaultValueColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored with any HTML it contains. Two derived forms are read from it on demand:
    ''' DescriptiveTextWithoutAnyHTMLTags, which only has its tags stripped, and the interface
    ''' DescriptiveText, which has its tags stripped and its lines wrapped.
    ''' </summary>
    Public Property DescriptiveText As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptiveTextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptiveTextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Passed through unchanged by the interface EnumName. Nothing here checks that the name refers
    ''' to an existing enum.
    ''' </summary>
    Public Property EnumName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.EnumNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.EnumNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A stored flag. No member of this class acts on it, so excluding the column from MySQL is up
    ''' to the code that reads it.
    ''' </summary>
    Public Property ExcludeInMySQL As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ExcludeInMySQLColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ExcludeInMySQLColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Takes no part in ShouldIncludeInSQLByDefault, which goes through the interface ColumnWidth
    ''' and so through FieldWidth only. Changing this value never alters whether a column is
    ''' included in SQL.
    ''' </summary>
    Public Property ExpandedFieldWidth As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ExpandedFieldWidthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ExpandedFieldWidthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Kept as plain text. Nothing in this class checks the flag before exposing the column through
    ''' the interface.
    ''' </summary>
    Public Property FeatureFlag As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureFlagColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureFlagColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Feeds ShouldIncludeInSQLByDefault through the interface ColumnWidth. For a column that is
    ''' not visible, any non-zero width excludes it, including a negative one. For example, -5
    ''' excludes the column, while 0 or Nothing keeps it in.
    ''' </summary>
    Public Property FieldWidth As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.FieldWidthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldWidthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A stored setting. IsEditable consults CCC_DataSource_ColumnDataTable.ShouldGenerateCode(Me)
    ''' rather than reading this property itself, so that shared routine decides how this value
    ''' affects editing.
    ''' </summary>
    Public Property GenerateCode As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.GenerateCode)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.GenerateCode))(Me.GetItemData(Me.Table.GenerateCodeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.GenerateCode))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GenerateCodeColumn, value)
        End Set
    End Property

    Public Property HasLocalCopyOfValue As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.HasLocalCopyOfValueColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HasLocalCopyOfValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Spelt with a lower-case n, while the interface member it feeds is IsAutoNumber. The
    ''' interface getter returns this value without change.
    ''' </summary>
    Public Property IsAutonumber As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAutonumberColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsAutonumberColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returned through the interface IsCompressed as it is, Nothing included.
    ''' </summary>
    Public Property IsCompressed As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsCompressedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsCompressedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' When this is True and IsPrimaryKey is not True, the interface category becomes " Description
    ''' Columns", whatever ColumnCategoryText holds.
    ''' </summary>
    Public Property IsDescriptionColumn As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsDescriptionColumnColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsDescriptionColumnColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored only. No ICCCAvailableColumn member implemented in this class reads it.
    ''' </summary>
    Public Property IsEncrypted As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEncryptedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsEncryptedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Separate from IsVisible. Nothing here combines the two flags, and
    ''' ShouldIncludeInSQLByDefault reads only IsVisible, so a hidden field that is also visible is
    ''' still included.
    ''' </summary>
    Public Property IsHiddenField As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsHiddenFieldColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsHiddenFieldColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The hidden, read-only and required screen contexts are free text. The interface returns them
    ''' as they are stored, without parsing.
    ''' </summary>
    Public Property IsHiddenScreenContext As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsHiddenScreenContextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsHiddenScreenContextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' One of the Link settings, which are stored side by side. The class never checks that the
    ''' linked table, database and key names refer to each other.
    ''' </summary>
    Public Property IsLinkLinkedTableInnerJoin As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsLinkLinkedTableInnerJoinColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsLinkLinkedTableInnerJoinColumn, value)
        End Set
    End Property

    Public Property IsListOfVals As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsListOfValsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsListOfValsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Read by IsEditable, where Nothing counts as not the key, and by the interface category,
    ''' where True comes before every other category.
    ''' </summary>
    Public Property IsPrimaryKey As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsPrimaryKeyColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsPrimaryKeyColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A stored flag that IsEditable does not read. A row can therefore have IsReadOnly True and
    ''' still report IsEditable True, for example when the bulk update level is Always.
    ''' </summary>
    Public Property IsReadOnly As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsReadOnlyColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsReadOnlyColumn, value)
        End Set
    End Property

    Public Property IsReadOnlyScreenContext As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsReadOnlyScreenContextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsReadOnlyScreenContextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The user-facing requirement. The interface IsRequiredField passes it on with Nothing intact,
    ''' while DBIsRequired records the database-side requirement separately.
    ''' </summary>
    Public Property IsRequiredField As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsRequiredFieldColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsRequiredFieldColumn, value)
        End Set
    End Property

    Public Property IsRequiredScreenContext As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsRequiredScreenContextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsRequiredScreenContextColumn, value)
        End Set
    End Property

    Public Property IsUnicodeString As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsUnicodeStringColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsUnicodeStringColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Read by the interface IsVisible and by ShouldIncludeInSQLByDefault, and both turn Nothing
    ''' into False. Only this typed property can tell an unset value from an explicit False.
    ''' </summary>
    Public Property IsVisible As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsVisibleColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsVisibleColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The interface LabelAlignID reads this cell by the literal name "LabelAlignID" rather than
    ''' through this property. Both paths have to point at the same table column.
    ''' </summary>
    Public Property LabelAlignID As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign))(Me.GetItemData(Me.Table.LabelAlignIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelAlignIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Colours are plain Integers. This class neither validates them nor converts them into a
    ''' colour type, so the encoding is whatever the caller stores.
    ''' </summary>
    Public Property LabelBackColour As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.LabelBackColourColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelBackColourColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Decimal here, while TextFieldHeight is Integer. Under Option Strict On, one height cannot be
    ''' assigned to the other without an explicit conversion, and converting Decimal to Integer
    ''' rounds.
    ''' </summary>
    Public Property LabelFieldHeight As System.Nullable(Of Decimal)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.LabelFieldHeightColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFieldHeightColumn, value)
        End Set
    End Property

    Public Property LabelFontColour As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.LabelFontColourColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontColourColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The label font settings below are returned through the interface by reading each cell by
    ''' name, not through these typed properties.
    ''' </summary>
    Public Property LabelFontName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LabelFontNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A Short, like TextFontSize. A font size above 32767 cannot be stored.
    ''' </summary>
    Public Property LabelFontSize As System.Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.LabelFontSizeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelFontSizeColumn, value)
        End Set
    End Property

    Public Property LabelIsBold As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsBoldColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsBoldColumn, value)
        End Set
    End Property

    Public Property LabelIsItalic As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsItalicColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsItalicColumn, value)
        End Set
    End Property

    Public Property LabelIsUnderline As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.LabelIsUnderlineColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelIsUnderlineColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as the TextOrientation enum. The interface member converts the same cell to that enum
    ''' again by column name.
    ''' </summary>
    Public Property LabelOrientationID As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextOrientation)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextOrientation))(Me.GetItemData(Me.Table.LabelOrientationIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextOrientation))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LabelOrientationIDColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' LinkColumnToUseFromLinkedTable, LinkDatabaseName, LinkKeyColumnFromThisDataSource,
    ''' LinkKeyColumnInLinkedTable and LinkLinkedTable are independent text columns. None of them is
    ''' exposed through an interface member implemented here.
    ''' </summary>
    Public Property LinkColumnToUseFromLinkedTable As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkColumnToUseFromLinkedTableColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkColumnToUseFromLinkedTableColumn, value)
        End Set
    End Property

    Public Property LinkDatabaseName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkDatabaseNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkDatabaseNameColumn, value)
        End Set
    End Property

    Public Property LinkKeyColumnFromThisDataSource As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkKeyColumnFromThisDataSourceColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkKeyColumnFromThisDataSourceColumn, value)
        End Set
    End Property

    Public Property LinkKeyColumnInLinkedTable As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkKeyColumnInLinkedTableColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkKeyColumnInLinkedTableColumn, value)
        End Set
    End Property

    Public Property LinkLinkedTable As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LinkLinkedTableColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LinkLinkedTableColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as the AutoBoolean enum rather than Boolean, and wrapped in Nullable, so an empty cell
    ''' is distinct from every AutoBoolean value.
    ''' </summary>
    Public Property LoadColumnWhenEditingData As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AutoBoolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AutoBoolean))(Me.GetItemData(Me.Table.LoadColumnWhenEditingDataColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AutoBoolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LoadColumnWhenEditingDataColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Passed through by the interface LookupDatabaseLogicalName. Unlike the data source name and
    ''' column name, it plays no part in inferring the interface LookupType.
    ''' </summary>
    Public Property LookupDatabaseLogicalName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LookupDatabaseLogicalNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupDatabaseLogicalNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Together with LookupDataSourceName, this decides the inferred interface LookupType. When no
    ''' LookupType is stored, both must have a length above zero for UseLookupDataSource to be
    ''' reported.
    ''' </summary>
    Public Property LookupDataSourceColumnName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LookupDataSourceColumnNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupDataSourceColumnNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' An empty string and Nothing both have Len 0, so either one stops the interface LookupType
    ''' from being inferred.
    ''' </summary>
    Public Property LookupDataSourceName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LookupDataSourceNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupDataSourceNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returned through the interface LookupDataViewID. It is not consulted when the lookup type is
    ''' inferred.
    ''' </summary>
    Public Property LookupDataViewID As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.LookupDataViewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored only. No interface member implemented in this class exposes it.
    ''' </summary>
    Public Property LookupMicroService As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LookupMicroServiceColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupMicroServiceColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The stored lookup type. When it has a value, the interface LookupType returns it without
    ''' checking the lookup names.
    ''' </summary>
    Public Property LookupType As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.LookupType)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.LookupType))(Me.GetItemData(Me.Table.LookupTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.LookupType))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LookupTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Read by the interface MaxTextLength unchanged. OriginalMaxTextLength sits in its own column,
    ''' so this value can be changed freely.
    ''' </summary>
    Public Property MaxTextLength As System.Nullable(Of Short)
        Get
            ' Stored as a Short, so text lengths are limited to 32767.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.MaxTextLengthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.MaxTextLengthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A stored flag. Nothing in this class uses it when computing widths or deciding SQL
    ''' inclusion.
    ''' </summary>
    Public Property OptimiseFieldWidth As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.OptimiseFieldWidthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OptimiseFieldWidthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Kept next to MaxTextLength as its own column, so changing MaxTextLength does not alter this
    ''' value.
    ''' </summary>
    Public Property OriginalMaxTextLength As System.Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.OriginalMaxTextLengthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OriginalMaxTextLengthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The three PermissionLookupField values are passed through individually. The class does not
    ''' check that they form a complete database, table and column reference.
    ''' </summary>
    Public Property PermissionLookupField_Column As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.PermissionLookupField_ColumnColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionLookupField_ColumnColumn, value)
        End Set
    End Property

    Public Property PermissionLookupField_Database As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.PermissionLookupField_DatabaseColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionLookupField_DatabaseColumn, value)
        End Set
    End Property

    Public Property PermissionLookupField_Table As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.PermissionLookupField_TableColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionLookupField_TableColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable here, but the interface PermissionsRequired is a plain Boolean and reports Nothing
    ''' as False.
    ''' </summary>
    Public Property PermissionsRequired As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.PermissionsRequiredColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionsRequiredColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Both range bounds are text, so comparing a value against them needs the caller to convert
    ''' the bounds with the column's type. Nothing here checks that the minimum is below the
    ''' maximum.
    ''' </summary>
    Public Property RangeMaxValue As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RangeMaxValueColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RangeMaxValueColumn, value)
        End Set
    End Property

    Public Property RangeMinValue As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RangeMinValueColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RangeMinValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' When this is True and neither IsPrimaryKey nor IsDescriptionColumn is True, the interface
    ''' category becomes " Show By Default Columns".
    ''' </summary>
    Public Property ShouldShowByDefault As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ShouldShowByDefaultColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldShowByDefaultColumn, value)
        End Set
    End Property

    Public Property ShouldTruncateText As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ShouldTruncateTextColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldTruncateTextColumn, value)
        End Set
    End Property

    Public Property SupportsSpellChecking As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.SupportsSpellCheckingColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SupportsSpellCheckingColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The typed alignment. The interface TextAlignID reads the same column by the name
    ''' "TextAlignID", so both must stay in step if the column is renamed.
    ''' </summary>
    Public Property TextAlignID As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign))(Me.GetItemData(Me.Table.TextAlignIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextAlign))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextAlignIDColumn, value)
        End Set
    End Property

    Public Property TextBackColour As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.TextBackColourColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextBackColourColumn, value)
        End Set
    End Property

    Public Property TextCaseID As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextCase)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextCase))(Me.GetItemData(Me.Table.TextCaseIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.TextCase))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextCaseIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Format text stored as it is. This class does not apply or validate it.
    ''' </summary>
    Public Property TextFieldFormat As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFieldFormatColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFieldFormatColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the Decimal LabelFieldHeight, so a fractional text field height cannot be
    ''' held.
    ''' </summary>
    Public Property TextFieldHeight As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.TextFieldHeightColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFieldHeightColumn, value)
        End Set
    End Property

    Public Property TextFontColour As System.Nullable(Of Integer)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.TextFontColourColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontColourColumn, value)
        End Set
    End Property

    Public Property TextFontName As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFontNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A Short, matching the Int16 conversion the interface TextFontSize performs by column name.
    ''' </summary>
    Public Property TextFontSize As System.Nullable(Of Short)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.TextFontSizeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextFontSizeColumn, value)
        End Set
    End Property

    Public Property TextIsBold As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsBoldColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsBoldColumn, value)
        End Set
    End Property

    Public Property TextIsItalic As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsItalicColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsItalicColumn, value)
        End Set
    End Property

    Public Property TextIsUnderline As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.TextIsUnderlineColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TextIsUnderlineColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Passed through independently of CodeDataType. Neither AutoAdjustFieldWidth nor
    ''' IsValidationRegApplicable reads it.
    ''' </summary>
    Public Property UICodeDataType As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UICodeDataTypeColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UICodeDataTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A Guid column that nothing in this class reads. It is unrelated to DataSourceColumnID here.
    ''' </summary>
    Public Property UnderlyingDataSourceColumnID As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.UnderlyingDataSourceColumnIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UnderlyingDataSourceColumnIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable(Of DataToUse). The interface passes it on unchanged, so an unset value reaches
    ''' callers as Nothing.
    ''' </summary>
    Public Property UseOfflineOrOnlineData As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DataToUse)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DataToUse))(Me.GetItemData(Me.Table.UseOfflineOrOnlineDataColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DataToUse))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UseOfflineOrOnlineDataColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Separate from ValidationRegex. The interface exposes only the regex fields, and
    ''' IsValidationRegApplicable reads neither of them.
    ''' </summary>
    Public Property ValidationExpression As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValidationExpressionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValidationExpressionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored pattern text. Nothing here compiles or checks it, so an invalid pattern only surfaces
    ''' wherever a caller uses it.
    ''' </summary>
    Public Property ValidationRegex As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValidationRegexColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValidationRegexColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The enforcement level, rule type and message are passed to interface callers as they are.
    ''' This class does not relate them to each other.
    ''' </summary>
    Public Property ValidationRegexEnforcementLevel As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel))(Me.GetItemData(Me.Table.ValidationRegexEnforcementLevelColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValidationRegexEnforcementLevelColumn, value)
        End Set
    End Property

    Public Property ValidationRegexMessage As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValidationRegexMessageColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValidationRegexMessageColumn, value)
        End Set
    End Property

    Public Property ValidationRegexRuleType As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType))(Me.GetItemData(Me.Table.ValidationRegexRuleTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValidationRegexRuleTypeColumn, value)
        End Set
    End Property

#End Region

#Region "Addititional Class Properties"

    ''' <summary>
    ''' Strips HTML tags but does not wrap lines, unlike the DescriptiveText exposed through
    ''' ICCCAvailableColumn.
    ''' </summary>
    Public ReadOnly Property DescriptiveTextWithoutAnyHTMLTags As String
        Get
            ' Stripping happens on each read and nothing is written back, so DescriptiveText keeps
            ' its tags.
            Return CCCStringLibrary.ReplaceAnyHTMLTags(Me.DescriptiveText)
        End Get
    End Property
#End Region

#Region "Interface Class Properties"

    ''' <summary>
    ''' The interface members are Private, so they can only be reached through an
    ''' ICCCAvailableColumn reference. Most of them pass a typed property straight through.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_AlternativeCaption As String Implements ICCCAvailableColumn.AlternativeCaption
        Get
            ' A direct pass-through. Any empty-value handling comes from the typed
            ' AlternativeCaption getter.
            Return Me.AlternativeCaption
        End Get
    End Property

    ''' <summary>
    ''' Unlike IsValidationRegApplicable, which compares the text, this asks
    ''' FENSALIXConvertDataTypeFromString for a Type and compares it by reference with Is. The
    ''' converter therefore decides which spellings count as String.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_AutoAdjustFieldWidth As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.AutoAdjustFieldWidth
        Get
            ' Only a CodeDataType that resolves to String gives True; every other type gives
            ' False. This getter never returns Nothing, even though its type is Nullable.
            If CCCFieldLibrary.FENSALIXConvertDataTypeFromString(Me.CodeDataType) Is GetType(String) Then
                ' Example: if CodeDataType maps to GetType(String), the result is True. If it maps
                ' to any other Type, or the converter returns Nothing, the Is test is not met and
                ' the result is False.
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_CanAdjustFieldWidth As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.CanAdjustFieldWidth
        Get
            ' The interface name differs from the stored one: CanAdjustFieldWidth comes from
            ' CanExpandFieldWidth.
            Return Me.CanExpandFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Caption passes straight through. The same text is also the source of the image keyword guess
    ''' in GetByteArrayFieldType.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_Caption As String Implements ICCCAvailableColumn.Caption
        Get
            Return Me.Caption
        End Get
    End Property

    ''' <summary>
    ''' A fixed literal, so no cell and no setter can change it.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_ChartColumnType As String Implements ICCCAvailableColumn.ChartColumnType
        Get
            ' Every column of this type reports the chart column type "X", whatever its data.
            Return "X"
        End Get
    End Property

    ''' <summary>
    ''' Passes CodeDataType through unchanged. AutoAdjustFieldWidth and IsValidationRegApplicable
    ''' read the same column but interpret it differently.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_CodeDataType As String Implements ICCCAvailableColumn.CodeDataType
        Get
            Return Me.CodeDataType
        End Get
    End Property

    ''' <summary>
    ''' UICodeDataType is passed through separately from CodeDataType. The two are independent
    ''' columns and either can be set without the other.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_UICodeDataType As String Implements ICCCAvailableColumn.UICodeDataType
        Get
            Return Me.UICodeDataType
        End Get
    End Property


    ''' <summary>
    ''' Builds the category from four settings, in priority order. The leading spaces in two of the
    ''' returned texts are intended, as noted below.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_ColumnCategoryText As String Implements ICCCAvailableColumn.ColumnCategoryText
        Get
            ' The checks run in priority order, so a column that is both the key and a description
            ' column is listed under "Unique Key". A Nothing flag fails its test and moves on to
            ' the next one.
            If Me.IsPrimaryKey = True Then
                ' Example: with IsPrimaryKey True and IsDescriptionColumn True, the first test
                ' matches and "Unique Key" is returned, so the description category is never
                ' reached.
                Return "Unique Key"
            ElseIf Me.IsDescriptionColumn = True Then
                ' The leading space is part of the returned category text. Under an ordinal sort
                ' it places this category before names that start with a letter, so keep it if the
                ' text is changed.
                Return " Description Columns"
            ElseIf Me.ShouldShowByDefault = True Then
                ' Same leading space as above. Any code that compares category names must include
                ' it.
                Return " Show By Default Columns"
            ElseIf Len(Me.ColumnCategoryText) > 0 Then
                ' Me.ColumnCategoryText here is the typed public property, not this interface
                ' member, so this does not recurse. Example: "Address" with all three flags unset
                ' returns "Address". An unset category has Len 0 and falls through to "Other".
                Return Me.ColumnCategoryText
            Else
                Return "Other"
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnTotalAggregationTypeID As System.Nullable(Of AggregateFunction) Implements ICCCAvailableColumn.ColumnTotalAggregationTypeID
        Get
            ' No total aggregation is ever set for this type of column, so this getter always
            ' returns Nothing.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnAggregationTypeID As System.Nullable(Of AggregateFunction) Implements ICCCAvailableColumn.ColumnAggregationTypeID
        Get
            ' No aggregation is ever set for this type of column, so this getter always returns
            ' Nothing.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnWidth As System.Nullable(Of Integer) Implements ICCCAvailableColumn.ColumnWidth
        Get
            ' The interface ColumnWidth comes from FieldWidth, not ExpandedFieldWidth.
            ' ShouldIncludeInSQLByDefault reads this getter.
            Return Me.FieldWidth
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnName As String Implements ICCCAvailableColumn.ColumnName
        Get
            ' The interface ColumnName comes from DataSourceColumnName.
            Return Me.DataSourceColumnName
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ColumnOrder As System.Nullable(Of Short) Implements ICCCAvailableColumn.ColumnOrder
        Get
            ' The interface ColumnOrder comes from DefaultFieldOrder, a Short, so orders are
            ' limited to -32768 through 32767.
            Return Me.DefaultFieldOrder
        End Get
    End Property

    ''' <summary>
    ''' Unlike IsEditable, this passes an empty ColumnType on as Nothing instead of reading .Value,
    ''' so it does not throw for an unset type.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_ColumnType As System.Nullable(Of ColumnType) Implements ICCCAvailableColumn.ColumnType
        Get
            Return Me.ColumnType
        End Get
    End Property

    ''' <summary>
    ''' A direct pass-through of DataSourceID.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_DataSourceID As System.Nullable(Of Guid) Implements ICCCAvailableColumn.DataSourceID
        Get
            Return Me.DataSourceID
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_DateTimeOptions As System.Nullable(Of DateTimeOptions) Implements ICCCAvailableColumn.DateTimeOptions
        Get
            Return Me.DateTimeOptions
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_DBIsRequired As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.DBIsRequired
        Get
            ' Passes the stored database requirement through. It is separate from IsRequiredField,
            ' which has its own column and getter.
            Return Me.DBIsRequired
        End Get
    End Property

    ''' <summary>
    ''' Returns the default as stored text, whatever the column's CodeDataType.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_DefaultValue As String Implements ICCCAvailableColumn.DefaultValue
        Get
            Return Me.DefaultValue
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_DescriptiveText As String Implements ICCCAvailableColumn.DescriptiveText
        Get
            ' HTML tags are removed before the text is wrapped, so WrapLines only sees the text
            ' that will be shown.
            Return CCCStringLibrary.WrapLines(CCCStringLibrary.ReplaceAnyHTMLTags(Me.DescriptiveText))
        End Get
    End Property

    ''' <summary>
    ''' Passes EnumName on unchanged. Any lookup of the enum it names is done by the caller.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_EnumName As String Implements ICCCAvailableColumn.EnumName
        Get
            Return Me.EnumName
        End Get
    End Property

    ''' <summary>
    ''' The interface spelling IsAutoNumber maps to the typed property IsAutonumber.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_IsAutoNumber As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsAutoNumber
        Get
            Return Me.IsAutonumber
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsCompressed As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsCompressed
        Get
            Return Me.IsCompressed
        End Get
    End Property

    ''' <summary>
    ''' Returns the flag as stored. The category getter above is where this flag affects grouping.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_IsDescriptionColumn() As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsDescriptionColumn
        Get
            Return Me.IsDescriptionColumn
        End Get
    End Property

    ''' <summary>
    ''' Public as well as an interface member, so it can also be read on the row directly. It
    ''' combines the bulk update setting, code generation and the column's type and key flag.
    ''' </summary>
    Public ReadOnly Property IsEditable As Boolean Implements ICCCAvailableColumn.IsEditable
        Get

            ' Automatic is the level used when the stored cell is null, so a row without a setting
            ' still follows the DBColumn/primary-key rule below.
            Dim ColumnBulkUpdateAvailabilityLevel As ColumnBulkUpdateAvailability = Global.EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability.Automatic
            ' The cell is checked for null first so that the Automatic default above is not
            ' replaced by GetValueOrDefault's zero value.
            If Me.GetIsNull(Me.Table.ColumnBulkUpdateAvailabilityColumn) = False Then
                ' GetValueOrDefault cannot fall back here, because the null case was excluded by
                ' the test above. It only unwraps the Nullable into the plain enum variable.
                ColumnBulkUpdateAvailabilityLevel = Me.ColumnBulkUpdateAvailability.GetValueOrDefault
            End If

            ' Code generation gates everything, so when ShouldGenerateCode is False the column is
            ' never editable, even with the level set to Always.
            If CCC_DataSource_ColumnDataTable.ShouldGenerateCode(Me) = True Then
                ' Only the three listed levels return a value. Any other level falls out of the
                ' Select, and the getter then returns False, the Boolean default.
                Select Case ColumnBulkUpdateAvailabilityLevel
                    ' A stored Never overrides every other fact about the column.
                    Case Global.EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability.Never
                        ' Example: a non-key DBColumn with the level set to Never still gives
                        ' False.
                        Return False
                    ' The Automatic branch is also what an unset level reaches, through the
                    ' default chosen above.
                    Case Global.EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability.Automatic
                        ' ColumnType must have a value when the level is Automatic, because .Value
                        ' on an empty Nullable throws InvalidOperationException.
                        If Me.ColumnType.Value = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn Then
                            ' A Nothing IsPrimaryKey counts as not the key. A
                            ' DBColumn is editable unless it is the key. For example, a non-key
                            ' DBColumn gives True and the key column gives False.
                            Return Not Me.IsPrimaryKey.GetValueOrDefault
                        Else
                            ' Example: under Automatic, a column whose type is anything other than
                            ' DBColumn gives False, whatever its primary-key flag.
                            Return False
                        End If
                    ' Always ignores both the column type and the key flag.
                    Case Global.EvlaVan.TorbeRel.VallaDor.ColumnBulkUpdateAvailability.Always
                        ' Example: the primary-key column with the level set to Always is
                        ' editable, provided ShouldGenerateCode passed.
                        Return True
                End Select
            Else
                ' Reached whenever ShouldGenerateCode(Me) is not True. The bulk update level
                ' worked out above is then ignored.
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsFixed As Boolean Implements ICCCAvailableColumn.IsFixed
        Get
            ' Returning Nothing from a Boolean property gives False, so this getter always returns
            ' False. ShouldIncludeInSQLByDefault depends on that value.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsPrimaryKey As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsPrimaryKey
        Get
            Return Me.IsPrimaryKey
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsRequiredField As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.IsRequiredField
        Get
            ' The user-facing requirement flag. It is separate from DBIsRequired, which comes from
            ' its own column.
            Return Me.IsRequiredField
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsVisible As Boolean Implements ICCCAvailableColumn.IsVisible
        Get
            ' A Nothing IsVisible is reported as False, so callers of the interface always get a
            ' plain Boolean.
            Return Me.IsVisible.GetValueOrDefault
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelAlignID As System.Nullable(Of TextAlign) Implements ICCCAvailableColumn.LabelAlignID
        Get
            ' This getter and the other label and text getters below read the cell by a literal
            ' column name, not through the typed Column property. Renaming the column in the table
            ' definition breaks them at run time, not at compile time.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.TextAlign))(MyBase.Item("LabelAlignID"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelBackColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.LabelBackColour
        Get
            ' Colours are stored as Int32 values, both here and in the other colour getters.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int32))(MyBase.Item("LabelBackColour"))
        End Get
    End Property

    ''' <summary>
    ''' Reads the same column as the typed LabelFontColour property, but by the name
    ''' "LabelFontColour". Renaming that column breaks this at run time only.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LabelFontColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.LabelFontColour
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int32))(MyBase.Item("LabelFontColour"))
        End Get
    End Property

    ''' <summary>
    ''' Reads the font name by literal column name. The converter decides what an empty cell
    ''' becomes.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LabelFontName As String Implements ICCCAvailableColumn.LabelFontName
        Get
            Return CCCDataTypeConverter.Convert(Of String)(MyBase.Item("LabelFontName"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelFontSize As System.Nullable(Of Short) Implements ICCCAvailableColumn.LabelFontSize
        Get
            ' Font sizes are converted to Int16, matching the Short type of the typed
            ' LabelFontSize property.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int16))(MyBase.Item("LabelFontSize"))
        End Get
    End Property

    ''' <summary>
    ''' The bold, italic and underline label flags are read by name and converted to Nullable(Of
    ''' Boolean), so unset styles reach callers as Nothing rather than False, unless the converter
    ''' decides otherwise.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LabelIsBold As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsBold
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("LabelIsBold"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelIsItalic As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsItalic
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("LabelIsItalic"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LabelIsUnderline As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.LabelIsUnderline
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("LabelIsUnderline"))
        End Get
    End Property

    ''' <summary>
    ''' Converts the cell into the TextOrientation enum. The stored number must fit that enum's
    ''' underlying type.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LabelOrientationID As System.Nullable(Of TextOrientation) Implements ICCCAvailableColumn.LabelOrientationID
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.TextOrientation))(MyBase.Item("LabelOrientationID"))
        End Get
    End Property

    ''' <summary>
    ''' This and the following lookup members pass the typed values through. Only LookupType adds
    ''' logic of its own.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LookupDataSourceColumnName As String Implements ICCCAvailableColumn.LookupDataSourceColumnName
        Get
            Return Me.LookupDataSourceColumnName
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LookupDataViewID As System.Nullable(Of Guid) Implements ICCCAvailableColumn.LookupDataViewID
        Get
            Return Me.LookupDataViewID
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LookupDataSourceName As String Implements ICCCAvailableColumn.LookupDataSourceName
        Get
            Return Me.LookupDataSourceName
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_LookupDatabaseLogicalName As String Implements ICCCAvailableColumn.LookupDatabaseLogicalName
        Get
            Return Me.LookupDatabaseLogicalName
        End Get
    End Property

    ''' <summary>
    ''' Prefers the stored LookupType over inference. Inference produces only UseLookupDataSource.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_LookupType As System.Nullable(Of LookupType) Implements ICCCAvailableColumn.LookupType
        Get
            ' A stored LookupType always wins. If none is stored, the type is inferred as
            ' SingleColumn when both lookup names are filled in.
            If Me.LookupType.HasValue = True Then
                ' A stored value wins even when the two lookup names are empty.
                Return Me.LookupType
            ElseIf Len(Me.LookupDataSourceName) > 0 AndAlso Len(Me.LookupDataSourceColumnName) > 0 Then
                ' Example: LookupType unset, LookupDataSourceName "Customers" and
                ' LookupDataSourceColumnName "Name" give UseLookupDataSource. If either name is
                ' empty, the next branch runs.
                Return Global.EvlaVan.TorbeRel.VallaDor.LookupType.UseLookupDataSource
            Else
                ' This branch only runs when LookupType has no value, so it returns Nothing.
                Return Me.LookupType
            End If
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_MatrixColumnType As String Implements ICCCAvailableColumn.MatrixColumnType
        Get
            ' Every column of this type reports the matrix column type "GroupBy", whatever its
            ' data.
            Return "GroupBy"
        End Get
    End Property

    ''' <summary>
    ''' A direct pass-through of MaxTextLength. OriginalMaxTextLength is not exposed by this member.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_MaxTextLength As System.Nullable(Of Short) Implements ICCCAvailableColumn.MaxTextLength
        Get
            Return Me.MaxTextLength
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean on the interface, so callers cannot tell an unset PermissionsRequired from
    ''' False.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_PermissionsRequired As Boolean Implements ICCCAvailableColumn.PermissionsRequired
        Get
            ' A Nothing PermissionsRequired is reported as False.
            Return Me.PermissionsRequired.GetValueOrDefault
        End Get
    End Property

    ''' <summary>
    ''' The three permission lookup members pass their typed values through separately, with no
    ''' check that they are complete.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_PermissionLookupField_Column As String Implements ICCCAvailableColumn.PermissionLookupField_Column
        Get
            Return Me.PermissionLookupField_Column
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_PermissionLookupField_Database As String Implements ICCCAvailableColumn.PermissionLookupField_Database
        Get
            Return Me.PermissionLookupField_Database
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_PermissionLookupField_Table As String Implements ICCCAvailableColumn.PermissionLookupField_Table
        Get
            Return Me.PermissionLookupField_Table
        End Get
    End Property

    ''' <summary>
    ''' Range bounds stay text on the interface as well. Converting and comparing them is the
    ''' caller's job.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_RangeMaxValue As String Implements ICCCAvailableColumn.RangeMaxValue
        Get
            Return Me.RangeMaxValue
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_RangeMinValue As String Implements ICCCAvailableColumn.RangeMinValue
        Get
            Return Me.RangeMinValue
        End Get
    End Property

    ''' <summary>
    ''' Passes Nothing on unchanged, while the category getter treats Nothing as not shown by
    ''' default.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_ShouldShowByDefault As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.ShouldShowByDefault
        Get
            Return Me.ShouldShowByDefault
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextAlignID As System.Nullable(Of TextAlign) Implements ICCCAvailableColumn.TextAlignID
        Get
            ' Reads by literal column name, like the label getters. The name must match the
            ' table's column exactly.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.TextAlign))(MyBase.Item("TextAlignID"))
        End Get
    End Property

    ''' <summary>
    ''' Reads the text back colour by column name. The value is a raw Integer, as it is for the
    ''' label colours.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_TextBackColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.TextBackColour
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int32))(MyBase.Item("TextBackColour"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextCaseID As System.Nullable(Of TextCase) Implements ICCCAvailableColumn.TextCaseID
        Get
            ' TextCaseID is converted into the TextCase enum, so the stored value must fit that
            ' enum's underlying type.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.TextCase))(MyBase.Item("TextCaseID"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFieldFormat As String Implements ICCCAvailableColumn.TextFieldFormat
        Get
            ' Returns the raw format text. Any interpretation of it is left to the caller.
            Return CCCDataTypeConverter.Convert(Of String)(MyBase.Item("TextFieldFormat"))
        End Get
    End Property

    ''' <summary>
    ''' Reads by literal name, so the column must be called exactly "TextFontColour".
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_TextFontColour As System.Nullable(Of Integer) Implements ICCCAvailableColumn.TextFontColour
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int32))(MyBase.Item("TextFontColour"))
        End Get
    End Property

    ''' <summary>
    ''' The font name is returned as text. No font lookup happens here.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_TextFontName As String Implements ICCCAvailableColumn.TextFontName
        Get
            Return CCCDataTypeConverter.Convert(Of String)(MyBase.Item("TextFontName"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextFontSize As System.Nullable(Of Short) Implements ICCCAvailableColumn.TextFontSize
        Get
            ' Converted to Int16, matching the Short type of TextFontSize.
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Int16))(MyBase.Item("TextFontSize"))
        End Get
    End Property

    ''' <summary>
    ''' The text style flags mirror the label ones. Each is read by column name into Nullable(Of
    ''' Boolean).
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_TextIsBold As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsBold
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("TextIsBold"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextIsItalic As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsItalic
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("TextIsItalic"))
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_TextIsUnderline As System.Nullable(Of Boolean) Implements ICCCAvailableColumn.TextIsUnderline
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Boolean))(MyBase.Item("TextIsUnderline"))
        End Get
    End Property

    ''' <summary>
    ''' The screen-context strings for required, hidden and read-only are passed through unparsed.
    ''' Their meaning is left to the caller.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_IsRequiredScreenContext As String Implements ICCCAvailableColumn.IsRequiredScreenContext
        Get
            ' Required, hidden and read-only contexts are returned as stored, with no parsing.
            Return Me.IsRequiredScreenContext
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsHiddenScreenContext As String Implements ICCCAvailableColumn.IsHiddenScreenContext
        Get
            Return Me.IsHiddenScreenContext
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_IsReadOnlyScreenContext As String Implements ICCCAvailableColumn.IsReadOnlyScreenContext
        Get
            Return Me.IsReadOnlyScreenContext
        End Get
    End Property

    ''' <summary>
    ''' Passes the regex through as stored. Whether it applies at all is decided by
    ''' IsValidationRegApplicable, which is not part of the interface.
    ''' </summary>
    Private ReadOnly Property ICCCAvailableColumn_ValidationRegex As String Implements ICCCAvailableColumn.ValidationRegex
        Get
            ' The pattern is returned even when IsValidationRegApplicable is False, so a caller
            ' that wants to respect that rule has to check the row directly.
            Return Me.ValidationRegex
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ValidationRegexMessage As String Implements ICCCAvailableColumn.ValidationRegexMessage
        Get
            ' Returned as stored. Nothing here checks that a message accompanies the regex.
            Return Me.ValidationRegexMessage
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ValidationRegexEnforcementLevel As System.Nullable(Of EnforcementLevel) Implements ICCCAvailableColumn.ValidationRegexEnforcementLevel
        Get
            ' A Nothing enforcement level is passed on as Nothing, not replaced with a default.
            Return Me.ValidationRegexEnforcementLevel
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_ValidationRegexRuleType As System.Nullable(Of ValidationRuleType) Implements ICCCAvailableColumn.ValidationRegexRuleType
        Get
            ' Passes the rule type through, Nothing included.
            Return Me.ValidationRegexRuleType
        End Get
    End Property

    Public ReadOnly Property IncludeInChartByDefault As Boolean Implements ICCCAvailableColumn.IncludeInChartByDefault
        Get
            ' Columns of this type are never included in a chart by default.
            Return False
        End Get
    End Property

    Public ReadOnly Property IsReportColumnExpressionTextSet As Boolean Implements ICCCAvailableColumn.IsReportColumnExpressionTextSet
        Get
            ' Always False for this row type, whatever ColumnExpressionText holds.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Public as well as an interface member. It decides whether the column goes into generated SQL
    ''' by default.
    ''' </summary>
    Public ReadOnly Property ShouldIncludeInSQLByDefault As Boolean Implements ICCCAvailableColumn.ShouldIncludeInSQLByDefault
        Get
            ' Returns False only when the column is not visible and has a non-zero width. A
            ' Nothing IsVisible counts as not visible, and a Nothing FieldWidth counts as 0.
            ' ICCCAvailableColumn_IsFixed is always False, so it never stops the exclusion. For
            ' example, IsVisible Nothing with FieldWidth 120 gives False, IsVisible Nothing with
            ' FieldWidth Nothing gives True, and IsVisible True always gives True.
            If Not Me.IsVisible.GetValueOrDefault Then
                ' ICCCAvailableColumn_ColumnWidth is called here as a Private member of this same
                ' class, and it returns FieldWidth. A width of 0 or Nothing therefore keeps an
                ' invisible column in.
                If Not Me.ICCCAvailableColumn_ColumnWidth.GetValueOrDefault = 0 Then
                    ' IsVisible is tested again here with the same result as the outer test, so
                    ' this check never changes the outcome.
                    If Not Me.IsVisible.GetValueOrDefault Then
                        ' Because IsFixed is always False, this test always passes once reached.
                        If Not Me.ICCCAvailableColumn_IsFixed Then
                            ' Example: IsVisible False and FieldWidth 80 reach this line, so the
                            ' column is left out of the default SQL.
                            Return False
                        End If
                    End If
                End If
            End If

            ' Reached for every visible column, and for invisible ones whose width is 0 or unset.
            Return True
        End Get
    End Property

    Private ReadOnly Property ICCCAvailableColumn_UseOfflineOrOnlineData As System.Nullable(Of DataToUse) Implements ICCCAvailableColumn.UseOfflineOrOnlineData
        Get
            ' A Nothing value is passed on unchanged, so callers decide which data to use when
            ' none is set.
            Return Me.UseOfflineOrOnlineData
        End Get
    End Property

#End Region

#Region "Addititional Interface Class Properties"

    Public ReadOnly Property IsReportColumn As Boolean Implements ICCCAvailableColumn.IsReportColumn
        Get
            ' This row type is never a report column.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Public only and not an interface member, so code holding just an ICCCAvailableColumn
    ''' reference cannot reach it. Example: DBColumn with "SYSTEM.STRING" gives True, while a
    ''' DBColumn with "System.Int32" gives False.
    ''' </summary>
    Public ReadOnly Property IsValidationRegApplicable As Boolean
        Get
            ' True only for a DBColumn whose CodeDataType is "System.String", compared ignoring
            ' case. A Nothing CodeDataType never compares equal, so it gives False. A Nothing
            ' ColumnType is compared as the enum's zero value.
            Return Me.ColumnType.GetValueOrDefault = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn AndAlso String.Compare(Me.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) = 0
        End Get
    End Property

    Public ReadOnly Property UseIndicatorIcon() As Boolean Implements ICCCAvailableColumn.UseIndicatorIcon
        Get
            ' This row type never uses an indicator icon.
            Return False
        End Get
    End Property

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Always returns a value, unlike the Nullable ByteArrayFieldType property it reads. A stored
    ''' type wins over the caption guess.
    ''' </summary>
    Public ReadOnly Property GetByteArrayFieldType As EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType
        Get

            ' When no type is stored, the type is guessed from the caption. A Nothing Caption is
            ' treated as empty text on this path.
            If CCCBlankLibrary.IsBlank(ByteArrayFieldType) = True Then

                ' The caption is lower-cased so the keyword checks match any casing. For example,
                ' "Company LOGO" becomes "company logo" and is treated as an image.
                Dim CaptionText As String = If(Me.Caption, String.Empty).ToLower

                ' These are substring tests, so words that contain a keyword also match. For
                ' example, "Iconography" contains "icon" and is treated as an image.
                If CaptionText.Contains("photo") OrElse
                   CaptionText.Contains("image") OrElse
                   CaptionText.Contains("picture") OrElse
                   CaptionText.Contains("icon") OrElse
                   CaptionText.Contains("logo") OrElse
                   CaptionText.Contains("signature") OrElse
                   CaptionText.Contains("thumbnail") Then

                    ' Example: the caption "Staff Photo" becomes "staff photo", which contains
                    ' "photo", so Image is returned.
                    Return Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.Image
                Else
                    ' Example: a caption of "Attachment", or no caption at all, matches none of
                    ' the keywords and gives Other. File is never guessed; it only comes back when
                    ' it is stored.
                    Return Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.Other
                End If

            Else
                ' A stored Image or File is passed through. Any other stored value is reported as
                ' Other.
                If Me.ByteArrayFieldType = Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.Image Then
                    Return Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.Image
                ElseIf Me.ByteArrayFieldType = Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.File Then
                    ' A stored File is kept as File. The caption is not consulted on this path, so
                    ' a File column named "Logo" stays File.
                    Return Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.File
                Else
                    ' Any stored value other than Image or File gives Other. A Nothing that
                    ' reaches this branch also lands here, because a comparison with an empty
                    ' Nullable is not True.
                    Return Global.EvlaVan.TorbeRel.VallaDor.ByteArrayFieldType.Other
                End If
            End If

        End Get
    End Property

#End Region

#Region "Class Functions and Sub"

#End Region

End Class
