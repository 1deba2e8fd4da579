''' <summary>
''' Typed table for the metadata of each column of a data source. InitClass builds every column once
''' with a fixed GUID and sets the key. InitVars puts the same GUIDs back whenever the cached column
''' objects stop belonging to this table. The attribute makes the debugger step over the members of
''' this class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_DataSource_ColumnDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_ColumnRow, FENSALIX_DataSource_ColumnDataTableAdapter)

    ''' <summary>
    ''' One field per column of this table. InitClass creates each column and stores it here.
    ''' InitVars and, for most columns, the lazy accessors store it again later.
    ''' columnAllowPermissions has an extra role: InitVars tests only this field to decide whether
    ''' to rebind anything, and reads its Table without a Nothing check. It must therefore hold a
    ''' column object from InitClass onward.
    ''' </summary>
    Private columnAllowPermissions As FENSALIXDataColumn
    Private columnAlternativeCaption As FENSALIXDataColumn
    ''' <summary>
    ''' Holds an Integer-typed column. Code that reads this field's rows should expect Integer or
    ''' DBNull, whatever the name suggests.
    ''' </summary>
    Private columnByteArrayFieldType As FENSALIXDataColumn
    Private columnCanExpandFieldWidth As FENSALIXDataColumn
    ''' <summary>
    ''' Caption, DataSource, DataSourceIsFixed and DataSourceName are exposed through plain
    ''' accessors, as are the 15 columns whose DBIsRequired is True. A plain accessor never looks
    ''' its column up again by name. These fields stay current only through InitVars.
    ''' </summary>
    Private columnCaption As FENSALIXDataColumn
    Private columnCodeDataType As FENSALIXDataColumn
    Private columnColumnBulkUpdateAvailability As FENSALIXDataColumn
    Private columnColumnCategoryText As FENSALIXDataColumn
    Private columnColumnExpressionText As FENSALIXDataColumn
    Private columnColumnExpressionTextMySQL As FENSALIXDataColumn
    ''' <summary>
    ''' Holds the row-data column whose name is ColumnType. Its Byte values are data and are
    ''' separate from the ColumnType property that every column object here carries as
    ''' ColumnType.DBColumn.
    ''' </summary>
    Private columnColumnType As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSource As FENSALIXDataColumn
    ''' <summary>
    ''' The primary key column. The UniqueConstraint added at the end of InitClass is built over the
    ''' object stored here, and FindByDataSourceColumnID searches through that constraint.
    ''' </summary>
    Private columnDataSourceColumnID As FENSALIXDataColumn
    Private columnDataSourceColumnName As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceIsFixed As FENSALIXDataColumn
    Private columnDataSourceName As FENSALIXDataColumn
    Private columnDataSourceSharedColumnID As FENSALIXDataColumn
    Private columnDateTimeOptions As FENSALIXDataColumn
    Private columnDBColumnType As FENSALIXDataColumn
    Private columnDBColumnTypeToUse As FENSALIXDataColumn
    ''' <summary>
    ''' Holds the Boolean row column named DBIsRequired. Its values are per-row data. They are not
    ''' the DBIsRequired flag set on each column object in InitClass and InitVars.
    ''' </summary>
    Private columnDBIsRequired As FENSALIXDataColumn
    Private columnDefaultFieldOrder As FENSALIXDataColumn
    Private columnDefaultValue As FENSALIXDataColumn
    Private columnDescriptiveText As FENSALIXDataColumn
    Private columnEnumName As FENSALIXDataColumn
    Private columnExcludeInMySQL As FENSALIXDataColumn
    Private columnExpandedFieldWidth As FENSALIXDataColumn
    Private columnFeatureFlag As FENSALIXDataColumn
    Private columnFieldWidth As FENSALIXDataColumn
    Private columnGenerateCode As FENSALIXDataColumn
    Private columnHasLocalCopyOfValue As FENSALIXDataColumn
    Private columnIsAutonumber As FENSALIXDataColumn
    Private columnIsCompressed As FENSALIXDataColumn
    Private columnIsDescriptionColumn As FENSALIXDataColumn
    Private columnIsEncrypted As FENSALIXDataColumn
    Private columnIsHiddenField As FENSALIXDataColumn
    Private columnIsHiddenScreenContext As FENSALIXDataColumn
    Private columnIsLinkLinkedTableInnerJoin As FENSALIXDataColumn
    Private columnIsListOfVals As FENSALIXDataColumn
    ''' <summary>
    ''' Holds a per-row Boolean. This table's own key is columnDataSourceColumnID, and nothing here
    ''' ties the two together.
    ''' </summary>
    Private columnIsPrimaryKey As FENSALIXDataColumn
    Private columnIsReadOnly As FENSALIXDataColumn
    Private columnIsReadOnlyScreenContext As FENSALIXDataColumn
    Private columnIsRequiredField As FENSALIXDataColumn
    Private columnIsRequiredScreenContext As FENSALIXDataColumn
    Private columnIsUnicodeString As FENSALIXDataColumn
    Private columnIsVisible As FENSALIXDataColumn
    Private columnLabelAlignID As FENSALIXDataColumn
    Private columnLabelBackColour As FENSALIXDataColumn
    Private columnLabelFieldHeight As FENSALIXDataColumn
    Private columnLabelFontColour As FENSALIXDataColumn
    Private columnLabelFontName As FENSALIXDataColumn
    Private columnLabelFontSize As FENSALIXDataColumn
    Private columnLabelIsBold As FENSALIXDataColumn
    Private columnLabelIsItalic As FENSALIXDataColumn
    Private columnLabelIsUnderline As FENSALIXDataColumn
    Private columnLabelOrientationID As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnLinkColumnToUseFromLinkedTable As FENSALIXDataColumn
    Private columnLinkDatabaseName As FENSALIXDataColumn
    Private columnLinkKeyColumnFromThisDataSource As FENSALIXDataColumn
    Private columnLinkKeyColumnInLinkedTable As FENSALIXDataColumn
    Private columnLinkLinkedTable As FENSALIXDataColumn
    Private columnLoadColumnWhenEditingData As FENSALIXDataColumn
    Private columnLookupDatabaseLogicalName As FENSALIXDataColumn
    Private columnLookupDataSourceColumnName As FENSALIXDataColumn
    Private columnLookupDataSourceName As FENSALIXDataColumn
    Private columnLookupDataViewID As FENSALIXDataColumn
    Private columnLookupMicroService As FENSALIXDataColumn
    Private columnLookupType As FENSALIXDataColumn
    ''' <summary>
    ''' Short column, so the largest value a row can hold here is 32767.
    ''' </summary>
    Private columnMaxTextLength As FENSALIXDataColumn
    Private columnOptimiseFieldWidth As FENSALIXDataColumn
    Private columnOriginalMaxTextLength As FENSALIXDataColumn
    Private columnPermissionLookupField_Column As FENSALIXDataColumn
    Private columnPermissionLookupField_Database As FENSALIXDataColumn
    Private columnPermissionLookupField_Table As FENSALIXDataColumn
    Private columnPermissionsRequired As FENSALIXDataColumn
    ''' <summary>
    ''' Text column. Together with columnRangeMinValue it stores range limits as strings, up to 255
    ''' characters each.
    ''' </summary>
    Private columnRangeMaxValue As FENSALIXDataColumn
    Private columnRangeMinValue As FENSALIXDataColumn
    Private columnShouldShowByDefault As FENSALIXDataColumn
    Private columnShouldTruncateText As FENSALIXDataColumn
    Private columnSupportsSpellChecking As FENSALIXDataColumn
    Private columnTextAlignID As FENSALIXDataColumn
    Private columnTextBackColour As FENSALIXDataColumn
    Private columnTextCaseID As FENSALIXDataColumn
    Private columnTextFieldFormat As FENSALIXDataColumn
    Private columnTextFieldHeight As FENSALIXDataColumn
    Private columnTextFontColour As FENSALIXDataColumn
    Private columnTextFontName As FENSALIXDataColumn
    Private columnTextFontSize As FENSALIXDataColumn
    Private columnTextIsBold As FENSALIXDataColumn
    Private columnTextIsItalic As FENSALIXDataColumn
    Private columnTextIsUnderline As FENSALIXDataColumn
    Private columnUICodeDataType As FENSALIXDataColumn
    Private columnUnderlyingDataSourceColumnID As FENSALIXDataColumn
    Private columnUseOfflineOrOnlineData As FENSALIXDataColumn
    Private columnValidationExpression As FENSALIXDataColumn
    ''' <summary>
    ''' Holds the text column with the largest MaxLength in this table, 8000 characters.
    ''' </summary>
    Private columnValidationRegex As FENSALIXDataColumn
    Private columnValidationRegexEnforcementLevel As FENSALIXDataColumn
    Private columnValidationRegexMessage As FENSALIXDataColumn
    Private columnValidationRegexRuleType As FENSALIXDataColumn

    ''' <summary>
    ''' Adds no behaviour of its own. It is the hook for reacting to a single value change, and e
    ''' carries the Row, the Column and the ProposedValue. Logic placed here runs for every column
    ''' of every row in this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Keep this call in place when adding logic here. Without it the base class's handling of
        ' the change is skipped for every column of this table.
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly builds the table. The base constructor runs first, and
    ''' InitClass then adds all columns, the key and the first rebind, so the table is complete when
    ''' this returns.
    ''' </summary>
    Friend Sub New()
        ' The base constructor runs before any column exists, so every column field is still
        ' Nothing at this point. Nothing between this call and InitClass may read them.
        MyBase.New("FENSALIX_DataSource_Column")
        ' Must come after the base call and stay in the constructor. InitVars, reached from the
        ' end of InitClass, reads columnAllowPermissions.Table without a Nothing check. If
        ' InitClass had never run, any later InitVars call would throw NullReferenceException.
        InitClass()
    End Sub

    ''' <summary>
    ''' Every call builds a new Guid from the same literal, so callers compare by value and always
    ''' get the same result. Changing the literal changes the identity this table reports for its
    ''' data source.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' Guid is a value type, so each call returns an independent value. Two calls still
            ' compare equal with =, because equality is by the 128-bit value, not by instance.
            Return New Guid("8036df65-0e3f-412e-a0fc-ac5df3d734e6")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field with no check of its table. Unlike the lazy accessors, it is not
    ''' looked up again, so it is Nothing after a rebind that found no AllowPermissions column.
    ''' </summary>
    Public ReadOnly Property AllowPermissionsColumn As FENSALIXDataColumn
        Get
            ' Returns the field directly. If AllowPermissions is removed from Columns, this still
            ' returns the removed column, whose Table is now Nothing. The next InitVars call then
            ' sees that Table is not Me, finds no column of that name, and stores Nothing here.
            Return Me.columnAllowPermissions
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when the cached column is Nothing or belongs to another table. A
    ''' column removed from Columns has Table set to Nothing, so it falls under the second case.
    ''' </summary>
    Public ReadOnly Property AlternativeCaptionColumn As FENSALIXDataColumn
        Get
            ' OrElse stops at the first True test. When the field is Nothing, the Table read on
            ' the next line never happens, so no NullReferenceException can arise here.
            If Object.ReferenceEquals(Me.columnAlternativeCaption, Nothing) OrElse
                    Not Object.ReferenceEquals(Me.columnAlternativeCaption.Table, Me) Then
                ' The result goes back into the field, so the search runs once after each time the
                ' column goes stale, not on every read.
                Me.columnAlternativeCaption = Me.FindColumn("AlternativeCaption", True)
            End If
            ' A caller that keeps the returned reference does not see later rebinds. It should
            ' read this property again after columns have been removed or added.
            Return Me.columnAlternativeCaption
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern. The result is cached in the field, so the name lookup runs only after the
    ''' cached column has gone stale.
    ''' </summary>
    Public ReadOnly Property ByteArrayFieldTypeColumn As FENSALIXDataColumn
        Get
            ' Stale case, step by step: a column removed from Columns has Table = Nothing, which
            ' is not Me. The second test is then True and the lookup below runs.
            If Object.ReferenceEquals(Me.columnByteArrayFieldType, Nothing) OrElse
                 Not Object.ReferenceEquals(Me.columnByteArrayFieldType.Table, Me) Then
                ' ByteArrayFieldType is an Integer column in InitClass. Whatever column FindColumn
                ' returns under this name is stored without any type check here.
                Me.columnByteArrayFieldType = Me.FindColumn("ByteArrayFieldType", True)
            End If
            ' Row values read through this column are Integer or DBNull, because AllowDBNull keeps
            ' its default of True.
            Return Me.columnByteArrayFieldType
        End Get
    End Property

    ''' <summary>
    ''' Looked up by name when the field is Nothing or its column now belongs to a different table.
    ''' Otherwise the cached column is returned as it is.
    ''' </summary>
    Public ReadOnly Property CanExpandFieldWidthColumn As FENSALIXDataColumn
        Get
            ' Both tests use ReferenceEquals, so no overloaded equality operator on the column or
            ' table types can change which branch is taken.
            If Object.ReferenceEquals(Me.columnCanExpandFieldWidth, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnCanExpandFieldWidth.Table, Me) Then
                Me.columnCanExpandFieldWidth = Me.FindColumn("CanExpandFieldWidth", True)
            End If
            ' CanExpandFieldWidth is Boolean with AllowDBNull at its default. Readers should test
            ' for DBNull before converting a row value to Boolean.
            Return Me.columnCanExpandFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Returns the field as it stands. After InitVars this is Nothing if no Caption column was
    ''' found, and no lookup by name is tried here.
    ''' </summary>
    Public ReadOnly Property CaptionColumn As FENSALIXDataColumn
        Get
            ' Caption's 128-character limit belongs to the column object created in InitClass. A
            ' Caption column that InitVars rebinds keeps whatever MaxLength it already had.
            Return Me.columnCaption
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. The check compares references, so a column with the same name in a copy of
    ''' this table counts as stale and is looked up again.
    ''' </summary>
    Public ReadOnly Property CodeDataTypeColumn As FENSALIXDataColumn
        Get
            ' The Nothing test must stay first. If the two operands were swapped, Table would be
            ' read on a Nothing field before any lookup could fill it.
            If Object.ReferenceEquals(Me.columnCodeDataType, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnCodeDataType.Table, Me) Then
                ' CodeDataType is text capped at 50 characters in InitClass. A 50-character value
                ' is accepted, and a 51-character one is refused when assigned to a row.
                Me.columnCodeDataType = Me.FindColumn("CodeDataType", True)
            End If
            Return Me.columnCodeDataType
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when stale. The name literal must equal the one used in InitClass
    ''' and InitVars, or the lookup finds a different column or none.
    ''' </summary>
    Public ReadOnly Property ColumnBulkUpdateAvailabilityColumn As FENSALIXDataColumn
        Get
            ' Reading this property can overwrite columnColumnBulkUpdateAvailability, which
            ' InitVars also writes. The two writers agree only while both find the same column
            ' under the same name.
            If Object.ReferenceEquals(Me.columnColumnBulkUpdateAvailability, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnColumnBulkUpdateAvailability.Table, Me) Then
                Me.columnColumnBulkUpdateAvailability = Me.FindColumn("ColumnBulkUpdateAvailability",
                                                                      True)
            End If
            ' Byte values run from 0 to 255. A row value of 300 is refused when it is assigned,
            ' not when it is read here.
            Return Me.columnColumnBulkUpdateAvailability
        End Get
    End Property

    ''' <summary>
    ''' Same lookup rule as the other lazy accessors. The name string is the only link to the column
    ''' once the field is stale.
    ''' </summary>
    Public ReadOnly Property ColumnCategoryTextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnColumnCategoryText, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnColumnCategoryText.Table, Me) Then
                ' ColumnCategoryText is text capped at 50 characters. The cap belongs to the
                ' column object, not to this lookup.
                Me.columnColumnCategoryText = Me.FindColumn("ColumnCategoryText", True)
            End If
            Return Me.columnColumnCategoryText
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name whenever the cached column no longer has this table as its owner.
    ''' </summary>
    Public ReadOnly Property ColumnExpressionTextColumn As FENSALIXDataColumn
        Get
            ' When the field is current, this getter makes two reference comparisons and no
            ' search, so it is cheap to call inside a loop over rows.
            If Object.ReferenceEquals(Me.columnColumnExpressionText, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnColumnExpressionText.Table, Me) Then
                Me.columnColumnExpressionText = Me.FindColumn("ColumnExpressionText", True)
            End If
            ' InitClass sets no MaxLength on this text column, so an expression of any length is
            ' accepted in memory.
            Return Me.columnColumnExpressionText
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for the MySQL expression column. It uses the same stale check by table
    ''' reference as the others.
    ''' </summary>
    Public ReadOnly Property ColumnExpressionTextMySQLColumn As FENSALIXDataColumn
        Get
            ' Same two-part test. The field may also be Nothing because InitVars found no column
            ' named ColumnExpressionTextMySQL.
            If Object.ReferenceEquals(Me.columnColumnExpressionTextMySQL, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnColumnExpressionTextMySQL.Table, Me) Then
                Me.columnColumnExpressionTextMySQL = Me.FindColumn("ColumnExpressionTextMySQL",
                                                                   True)
            End If
            ' Like ColumnExpressionText, this column has no MaxLength. Nothing in this class
            ' copies values between the two columns.
            Return Me.columnColumnExpressionTextMySQL
        End Get
    End Property

    ''' <summary>
    ''' The field is reset from FindColumn when it is Nothing or owned by another table. Otherwise
    ''' there is no lookup.
    ''' </summary>
    Public ReadOnly Property ColumnTypeColumn As FENSALIXDataColumn
        Get
            ' A Nothing field and a column owned elsewhere both lead to the same search. The
            ' accessor does not tell these cases apart.
            If Object.ReferenceEquals(Me.columnColumnType, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnColumnType.Table, Me) Then
                Me.columnColumnType = Me.FindColumn("ColumnType", True)
            End If
            ' Returns the Byte row column named ColumnType. Writing its row values never changes
            ' the ColumnType property of any column object.
            Return Me.columnColumnType
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. The returned column is also written back to the field, so later calls skip
    ''' the lookup while it stays in this table.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            ' The Nothing test also covers a field that InitVars set to Nothing when no CreatedBy
            ' column was present at that time.
            If Object.ReferenceEquals(Me.columnCreatedBy, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnCreatedBy.Table, Me) Then
                ' CreatedBy is text capped at 50 characters. A 51-character value is refused with
                ' ArgumentException when assigned to a row.
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    ''' <summary>
    ''' Same stale check. A column removed from Columns and added again keeps working, because its
    ''' Table becomes this table once more.
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
        Get
            ' A column removed and then added back to this table passes the check again without a
            ' search, because its Table is Me once more.
            If Object.ReferenceEquals(Me.columnCreatedDate, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnCreatedDate.Table, Me) Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If
            ' DateTime column with DBNull allowed. Callers should test for DBNull before
            ' converting a row value to a date.
            Return Me.columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. It returns whatever InitClass or InitVars last stored, including Nothing.
    ''' </summary>
    Public ReadOnly Property DataSourceColumn As FENSALIXDataColumn
        Get
            ' No search here, so after DataSource is removed this keeps returning the detached
            ' object. InitVars rebinds it only once AllowPermissions has also left this table,
            ' since that is the single test InitVars makes.
            Return Me.columnDataSource
        End Get
    End Property

    ''' <summary>
    ''' Returns the key column field with no lookup. The primary key constraint and
    ''' FindByDataSourceColumnID use the column object created in InitClass.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnIDColumn As FENSALIXDataColumn
        Get
            ' While the primary key constraint covers this column, DataColumnCollection refuses to
            ' remove it and throws ArgumentException. The field therefore stays attached to this
            ' table in normal use.
            Return Me.columnDataSourceColumnID
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no check of the owning table.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameColumn As FENSALIXDataColumn
        Get
            ' Plain field read. It is cheaper than the lazy accessors, but it gives nothing back
            ' if DataSourceColumnName is removed while AllowPermissions stays.
            Return Me.columnDataSourceColumnName
        End Get
    End Property

    ''' <summary>
    ''' Returns the field unchecked. Note that this is the DataSourceID column, not the DataSourceID
    ''' property, which returns a fixed GUID.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
        Get
            ' Each row holds its own Guid in this column. The DataSourceID property above returns
            ' one fixed Guid for the whole table, and nothing here checks that rows match it.
            Return Me.columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. The field is Nothing after a rebind that finds no DataSourceIsFixed column.
    ''' </summary>
    Public ReadOnly Property DataSourceIsFixedColumn As FENSALIXDataColumn
        Get
            ' DataSourceIsFixed is Boolean. A column rebound by InitVars gets its GUID and flags
            ' back, but keeps whatever DataType it already had, because InitVars never sets
            ' DataType.
            Return Me.columnDataSourceIsFixed
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no lookup by name.
    ''' </summary>
    Public ReadOnly Property DataSourceNameColumn As FENSALIXDataColumn
        Get
            ' DataSourceName is text capped at 128 characters in InitClass. InitVars does not put
            ' that limit back on a column it rebinds under this name.
            Return Me.columnDataSourceName
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when the cached column is Nothing or belongs to
    ''' another table.
    ''' </summary>
    Public ReadOnly Property DataSourceSharedColumnIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDataSourceSharedColumnID, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnDataSourceSharedColumnID.Table, Me) Then
                ' Guid column with DBNull allowed. Callers must test for DBNull before unboxing a
                ' row value to Guid, or the cast throws InvalidCastException.
                Me.columnDataSourceSharedColumnID = Me.FindColumn("DataSourceSharedColumnID", True)
            End If
            Return Me.columnDataSourceSharedColumnID
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule. The name must match the literal used in InitClass.
    ''' </summary>
    Public ReadOnly Property DateTimeOptionsColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDateTimeOptions, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnDateTimeOptions.Table, Me) Then
                Me.columnDateTimeOptions = Me.FindColumn("DateTimeOptions", True)
            End If
            ' Byte values from 0 to 255. Any value outside that range is refused when assigned to
            ' a row.
            Return Me.columnDateTimeOptions
        End Get
    End Property

    ''' <summary>
    ''' Looked up again when stale. The check is on object identity of the owning table, not on its
    ''' name.
    ''' </summary>
    Public ReadOnly Property DBColumnTypeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDBColumnType, Nothing) OrElse
            Not Object.ReferenceEquals(Me.columnDBColumnType.Table, Me) Then
                ' DBColumnType allows 50 characters, while DBColumnTypeToUse allows 140. Copying a
                ' 120-character value from that column into this one is refused on assignment.
                Me.columnDBColumnType = Me.FindColumn("DBColumnType", True)
            End If
            Return Me.columnDBColumnType
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for the DisplayText column DBColumnTypeToUse.
    ''' </summary>
    Public ReadOnly Property DBColumnTypeToUseColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDBColumnTypeToUse, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnDBColumnTypeToUse.Table, Me) Then
                ' The literal must be the full name. A search for "DBColumnType" alone would
                ' return the other column, and this field would then point at the wrong one.
                Me.columnDBColumnTypeToUse = Me.FindColumn("DBColumnTypeToUse", True)
            End If
            Return Me.columnDBColumnTypeToUse
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It resolves the column that holds each row's DBIsRequired value, which is
    ''' separate from the DBIsRequired flag set on the column objects themselves.
    ''' </summary>
    Public ReadOnly Property DBIsRequiredColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDBIsRequired, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnDBIsRequired.Table, Me) Then
                ' Boolean with DBNull allowed. Its values are data about described columns and do
                ' not change any in-memory column's nullability.
                Me.columnDBIsRequired = Me.FindColumn("DBIsRequired", True)
            End If
            Return Me.columnDBIsRequired
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when the field is Nothing or stale.
    ''' </summary>
    Public ReadOnly Property DefaultFieldOrderColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDefaultFieldOrder, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnDefaultFieldOrder.Table, Me) Then
                Me.columnDefaultFieldOrder = Me.FindColumn("DefaultFieldOrder", True)
            End If
            ' Short column, so 32767 is the highest order value. Assigning 32768 is refused with
            ' ArgumentException.
            Return Me.columnDefaultFieldOrder
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule as the accessors above.
    ''' </summary>
    Public ReadOnly Property DefaultValueColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDefaultValue, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnDefaultValue.Table, Me) Then
                Me.columnDefaultValue = Me.FindColumn("DefaultValue", True)
            End If
            ' DefaultValue is stored as text of at most 100 characters. A caller that needs a
            ' number or a date must convert the string itself.
            Return Me.columnDefaultValue
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again only when the cached column has no owner or another
    ''' owner.
    ''' </summary>
    Public ReadOnly Property DescriptiveTextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnDescriptiveText, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnDescriptiveText.Table, Me) Then
                Me.columnDescriptiveText = Me.FindColumn("DescriptiveText", True)
            End If
            ' No MaxLength is set on this text column, so descriptive text of any length is
            ' accepted in memory.
            Return Me.columnDescriptiveText
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when stale, then cached.
    ''' </summary>
    Public ReadOnly Property EnumNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnEnumName, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnEnumName.Table, Me) Then
                Me.columnEnumName = Me.FindColumn("EnumName", True)
            End If
            ' EnumName is text capped at 100 characters. A 101-character name is refused when
            ' assigned.
            Return Me.columnEnumName
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. There is no lookup, so the result can be Nothing after InitVars.
    ''' </summary>
    Public ReadOnly Property ExcludeInMySQLColumn As FENSALIXDataColumn
        Get
            ' ExcludeInMySQL is Boolean with DBIsRequired True. Like every column here whose
            ' DBIsRequired is True, it is exposed through a plain accessor and relies on InitVars
            ' alone.
            Return Me.columnExcludeInMySQL
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor with the same stale check by table reference.
    ''' </summary>
    Public ReadOnly Property ExpandedFieldWidthColumn As FENSALIXDataColumn
        Get
            ' Same check as the other lazy accessors. A column re-added under this name with a new
            ' object is found by the search below.
            If Object.ReferenceEquals(Me.columnExpandedFieldWidth, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnExpandedFieldWidth.Table, Me) Then
                Me.columnExpandedFieldWidth = Me.FindColumn("ExpandedFieldWidth", True)
            End If
            ' Integer column with DBNull allowed. Values span the full Int32 range.
            Return Me.columnExpandedFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when the cached column is Nothing or owned elsewhere.
    ''' </summary>
    Public ReadOnly Property FeatureFlagColumn As FENSALIXDataColumn
        Get
            ' Owner test by reference. A FeatureFlag column belonging to any other DataTable
            ' instance counts as stale, even if that table has the same name.
            If Object.ReferenceEquals(Me.columnFeatureFlag, Nothing) OrElse
            Not Object.ReferenceEquals(Me.columnFeatureFlag.Table, Me) Then
                Me.columnFeatureFlag = Me.FindColumn("FeatureFlag", True)
            End If
            ' FeatureFlag is text capped at 100 characters in InitClass.
            Return Me.columnFeatureFlag
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. The result is stored back into the field.
    ''' </summary>
    Public ReadOnly Property FieldWidthColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnFieldWidth, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnFieldWidth.Table, Me) Then
                ' The search result replaces the field even when it differs from the object
                ' InitVars last stored, so the lazy accessor and InitVars can leave different
                ' objects here over time.
                Me.columnFieldWidth = Me.FindColumn("FieldWidth", True)
            End If
            ' Integer column. No range check is applied beyond Int32 itself.
            Return Me.columnFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule as the other lookup accessors.
    ''' </summary>
    Public ReadOnly Property GenerateCodeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnGenerateCode, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnGenerateCode.Table, Me) Then
                ' Byte column. Row values from 0 to 255 are accepted, and 256 is refused.
                Me.columnGenerateCode = Me.FindColumn("GenerateCode", True)
            End If
            Return Me.columnGenerateCode
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no check of the owning table.
    ''' </summary>
    Public ReadOnly Property HasLocalCopyOfValueColumn As FENSALIXDataColumn
        Get
            ' HasLocalCopyOfValue is Boolean with DBIsRequired True, read with no owner check.
            ' That flag does not make the in-memory column reject DBNull.
            Return Me.columnHasLocalCopyOfValue
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when stale.
    ''' </summary>
    Public ReadOnly Property IsAutonumberColumn As FENSALIXDataColumn
        Get
            ' Boolean column. The two-part test here matches every other lazy accessor, so
            ' changing the rule means changing each of them.
            If Object.ReferenceEquals(Me.columnIsAutonumber, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnIsAutonumber.Table, Me) Then
                Me.columnIsAutonumber = Me.FindColumn("IsAutonumber", True)
            End If
            Return Me.columnIsAutonumber
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. It returns the field as it stands.
    ''' </summary>
    Public ReadOnly Property IsCompressedColumn As FENSALIXDataColumn
        Get
            ' IsCompressed is Boolean with DBIsRequired True. The field is returned unchecked, so
            ' after a removal it stays detached until InitVars rebinds it.
            Return Me.columnIsCompressed
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor for the IsDescriptionColumn column. The doubled word in the name is the
    ''' member name plus the accessor suffix.
    ''' </summary>
    Public ReadOnly Property IsDescriptionColumnColumn As FENSALIXDataColumn
        Get
            ' IsDescriptionColumn is Boolean with DBIsRequired True. Like the other plain
            ' accessors, it can return Nothing after a rebind that found no such name.
            Return Me.columnIsDescriptionColumn
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when the field is Nothing or stale.
    ''' </summary>
    Public ReadOnly Property IsEncryptedColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsEncrypted, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnIsEncrypted.Table, Me) Then
                ' IsEncrypted is Boolean with DBIsRequired False and DBNull allowed.
                Me.columnIsEncrypted = Me.FindColumn("IsEncrypted", True)
            End If
            Return Me.columnIsEncrypted
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no lookup.
    ''' </summary>
    Public ReadOnly Property IsHiddenFieldColumn As FENSALIXDataColumn
        Get
            ' IsHiddenField is Boolean with DBIsRequired True, returned without any lookup.
            Return Me.columnIsHiddenField
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when the cached column belongs to no table or to
    ''' another one.
    ''' </summary>
    Public ReadOnly Property IsHiddenScreenContextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsHiddenScreenContext, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnIsHiddenScreenContext.Table, Me) Then
                ' IsHiddenScreenContext is text capped at 1000 characters in InitClass. A column
                ' rebound by InitVars keeps its own MaxLength instead.
                Me.columnIsHiddenScreenContext = Me.FindColumn("IsHiddenScreenContext",
                                                               True)
            End If
            Return Me.columnIsHiddenScreenContext
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. It is Nothing after a rebind that found no such column.
    ''' </summary>
    Public ReadOnly Property IsLinkLinkedTableInnerJoinColumn As FENSALIXDataColumn
        Get
            ' IsLinkLinkedTableInnerJoin is Boolean with DBIsRequired True. No search is made here
            ' if the field is Nothing.
            Return Me.columnIsLinkLinkedTableInnerJoin
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor with the same stale check.
    ''' </summary>
    Public ReadOnly Property IsListOfValsColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsListOfVals, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnIsListOfVals.Table, Me) Then
                ' IsListOfVals holds Boolean values. A row value of DBNull is allowed, because
                ' AllowDBNull keeps its default.
                Me.columnIsListOfVals = Me.FindColumn("IsListOfVals", True)
            End If
            Return Me.columnIsListOfVals
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. This is the column holding each row's IsPrimaryKey value, not this table's
    ''' own key, which is DataSourceColumnID.
    ''' </summary>
    Public ReadOnly Property IsPrimaryKeyColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsPrimaryKey, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnIsPrimaryKey.Table, Me) Then
                ' Searches by the name IsPrimaryKey. The constraint that makes DataSourceColumnID
                ' the key is not affected by anything this accessor returns.
                Me.columnIsPrimaryKey = Me.FindColumn("IsPrimaryKey", True)
            End If
            Return Me.columnIsPrimaryKey
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no owner check.
    ''' </summary>
    Public ReadOnly Property IsReadOnlyColumn As FENSALIXDataColumn
        Get
            ' IsReadOnly is Boolean with DBIsRequired True, returned as the field stands.
            Return Me.columnIsReadOnly
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property IsReadOnlyScreenContextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsReadOnlyScreenContext, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnIsReadOnlyScreenContext.Table, Me) Then
                ' IsReadOnlyScreenContext is text capped at 1000 characters. A 1001-character
                ' value is refused on assignment.
                Me.columnIsReadOnlyScreenContext = Me.FindColumn("IsReadOnlyScreenContext",
                                                                 True)
            End If
            Return Me.columnIsReadOnlyScreenContext
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule as the other lookup accessors.
    ''' </summary>
    Public ReadOnly Property IsRequiredFieldColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsRequiredField, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnIsRequiredField.Table, Me) Then
                ' IsRequiredField is a Boolean row column. Its values are data and never change
                ' the DBIsRequired flag of any column object here.
                Me.columnIsRequiredField = Me.FindColumn("IsRequiredField", True)
            End If
            Return Me.columnIsRequiredField
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. The result is cached in the field after lookup.
    ''' </summary>
    Public ReadOnly Property IsRequiredScreenContextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnIsRequiredScreenContext, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnIsRequiredScreenContext.Table, Me) Then
                ' IsRequiredScreenContext is text capped at 1000 characters, the same limit as the
                ' other two screen-context columns.
                Me.columnIsRequiredScreenContext = Me.FindColumn("IsRequiredScreenContext",
                                                                 True)
            End If
            Return Me.columnIsRequiredScreenContext
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. It returns the field unchecked.
    ''' </summary>
    Public ReadOnly Property IsUnicodeStringColumn As FENSALIXDataColumn
        Get
            ' IsUnicodeString is Boolean with DBIsRequired True, returned with no lookup.
            Return Me.columnIsUnicodeString
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no lookup by name.
    ''' </summary>
    Public ReadOnly Property IsVisibleColumn As FENSALIXDataColumn
        Get
            ' IsVisible is Boolean with DBIsRequired True. After its removal this returns the
            ' detached column until InitVars runs with AllowPermissions also stale.
            Return Me.columnIsVisible
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when the field is Nothing or owned by another table.
    ''' </summary>
    Public ReadOnly Property LabelAlignIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelAlignID, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelAlignID.Table, Me) Then
                ' LabelAlignID is a Byte column, so values range from 0 to 255.
                Me.columnLabelAlignID = Me.FindColumn("LabelAlignID", True)
            End If
            Return Me.columnLabelAlignID
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LabelBackColourColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelBackColour, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelBackColour.Table, Me) Then
                ' LabelBackColour is an Integer column. A colour value is stored as one Int32.
                Me.columnLabelBackColour = Me.FindColumn("LabelBackColour", True)
            End If
            Return Me.columnLabelBackColour
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. This column holds Decimal values, unlike TextFieldHeight, which holds Integer
    ''' values.
    ''' </summary>
    Public ReadOnly Property LabelFieldHeightColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelFieldHeight, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelFieldHeight.Table, Me) Then
                ' The search and the cache work as in the other lazy accessors. Only the Decimal
                ' type sets this column apart from TextFieldHeight.
                Me.columnLabelFieldHeight = Me.FindColumn("LabelFieldHeight", True)
            End If
            Return Me.columnLabelFieldHeight
        End Get
    End Property
    ''' <summary>
    ''' Looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property LabelFontColourColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelFontColour, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelFontColour.Table, Me) Then
                ' LabelFontColour is an Integer column, like LabelBackColour.
                Me.columnLabelFontColour = Me.FindColumn("LabelFontColour", True)
            End If
            Return Me.columnLabelFontColour
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor with the stale check by table reference.
    ''' </summary>
    Public ReadOnly Property LabelFontNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelFontName, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelFontName.Table, Me) Then
                ' LabelFontName is text capped at 32 characters. A 33-character font name is
                ' refused when assigned.
                Me.columnLabelFontName = Me.FindColumn("LabelFontName", True)
            End If
            Return Me.columnLabelFontName
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule. This column holds Short values.
    ''' </summary>
    Public ReadOnly Property LabelFontSizeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelFontSize, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelFontSize.Table, Me) Then
                ' Short column, so font sizes above 32767 are refused.
                Me.columnLabelFontSize = Me.FindColumn("LabelFontSize", True)
            End If
            Return Me.columnLabelFontSize
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. It is looked up again when stale.
    ''' </summary>
    Public ReadOnly Property LabelIsBoldColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelIsBold, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelIsBold.Table, Me) Then
                ' LabelIsBold is a Boolean column with DBNull allowed.
                Me.columnLabelIsBold = Me.FindColumn("LabelIsBold", True)
            End If
            Return Me.columnLabelIsBold
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LabelIsItalicColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelIsItalic, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelIsItalic.Table, Me) Then
                ' LabelIsItalic is a Boolean column with DBNull allowed.
                Me.columnLabelIsItalic = Me.FindColumn("LabelIsItalic", True)
            End If
            Return Me.columnLabelIsItalic
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when needed.
    ''' </summary>
    Public ReadOnly Property LabelIsUnderlineColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelIsUnderline, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelIsUnderline.Table, Me) Then
                ' LabelIsUnderline is a Boolean column with DBNull allowed.
                Me.columnLabelIsUnderline = Me.FindColumn("LabelIsUnderline", True)
            End If
            Return Me.columnLabelIsUnderline
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LabelOrientationIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLabelOrientationID, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLabelOrientationID.Table, Me) Then
                ' LabelOrientationID is a Byte column with values from 0 to 255.
                Me.columnLabelOrientationID = Me.FindColumn("LabelOrientationID", True)
            End If
            Return Me.columnLabelOrientationID
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. It is looked up again when the cached column is Nothing or belongs elsewhere.
    ''' </summary>
    Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLastModifiedBy, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLastModifiedBy.Table, Me) Then
                ' LastModifiedBy is text capped at 50 characters, the same limit as CreatedBy.
                Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLastModifiedDate, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me) Then
                ' LastModifiedDate is a DateTime column with DBNull allowed. Nothing in this class
                ' sets it automatically when a row changes.
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. The name literal must equal the one used in InitClass.
    ''' </summary>
    Public ReadOnly Property LinkColumnToUseFromLinkedTableColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLinkColumnToUseFromLinkedTable, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLinkColumnToUseFromLinkedTable.Table, Me) Then
                ' The literal runs the full length of the member name, and a shorter name would
                ' find nothing. The column is text capped at 128 characters.
                Me.columnLinkColumnToUseFromLinkedTable = Me.FindColumn("LinkColumnToUseFromLinkedTable",
                                                                        True)
            End If
            Return Me.columnLinkColumnToUseFromLinkedTable
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property LinkDatabaseNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLinkDatabaseName, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLinkDatabaseName.Table, Me) Then
                ' LinkDatabaseName is text capped at 128 characters.
                Me.columnLinkDatabaseName = Me.FindColumn("LinkDatabaseName", True)
            End If
            Return Me.columnLinkDatabaseName
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LinkKeyColumnFromThisDataSourceColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLinkKeyColumnFromThisDataSource, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLinkKeyColumnFromThisDataSource.Table, Me) Then
                ' LinkKeyColumnFromThisDataSource is text capped at 128 characters. The value is
                ' stored as a name string, with no link to an actual DataColumn object.
                Me.columnLinkKeyColumnFromThisDataSource = Me.FindColumn("LinkKeyColumnFromThisDataSource",
                                                                         True)
            End If
            Return Me.columnLinkKeyColumnFromThisDataSource
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor with the same stale check.
    ''' </summary>
    Public ReadOnly Property LinkKeyColumnInLinkedTableColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLinkKeyColumnInLinkedTable, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLinkKeyColumnInLinkedTable.Table, Me) Then
                ' LinkKeyColumnInLinkedTable is text capped at 128 characters, matching
                ' LinkKeyColumnFromThisDataSource.
                Me.columnLinkKeyColumnInLinkedTable = Me.FindColumn("LinkKeyColumnInLinkedTable",
                                                                    True)
            End If
            Return Me.columnLinkKeyColumnInLinkedTable
        End Get
    End Property

    ''' <summary>
    ''' Looked up again when stale. This column has no MaxLength set.
    ''' </summary>
    Public ReadOnly Property LinkLinkedTableColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLinkLinkedTable, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLinkLinkedTable.Table, Me) Then
                ' The cached object is the one from InitClass until it goes stale. A replacement
                ' found by name may carry a MaxLength of its own.
                Me.columnLinkLinkedTable = Me.FindColumn("LinkLinkedTable", True)
            End If
            Return Me.columnLinkLinkedTable
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for a Byte column.
    ''' </summary>
    Public ReadOnly Property LoadColumnWhenEditingDataColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLoadColumnWhenEditingData, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLoadColumnWhenEditingData.Table, Me) Then
                ' LoadColumnWhenEditingData is a Byte column with values from 0 to 255.
                Me.columnLoadColumnWhenEditingData = Me.FindColumn("LoadColumnWhenEditingData",
                                                                   True)
            End If
            Return Me.columnLoadColumnWhenEditingData
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LookupDatabaseLogicalNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupDatabaseLogicalName, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLookupDatabaseLogicalName.Table, Me) Then
                ' LookupDatabaseLogicalName is text capped at 128 characters.
                Me.columnLookupDatabaseLogicalName = Me.FindColumn("LookupDatabaseLogicalName",
                                                                   True)
            End If
            Return Me.columnLookupDatabaseLogicalName
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceColumnNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupDataSourceColumnName, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnLookupDataSourceColumnName.Table, Me) Then
                ' LookupDataSourceColumnName is text capped at 128 characters.
                Me.columnLookupDataSourceColumnName = Me.FindColumn("LookupDataSourceColumnName",
                                                                    True)
            End If
            Return Me.columnLookupDataSourceColumnName
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupDataSourceName, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLookupDataSourceName.Table, Me) Then
                ' LookupDataSourceName is text capped at 128 characters.
                Me.columnLookupDataSourceName = Me.FindColumn("LookupDataSourceName", True)
            End If
            Return Me.columnLookupDataSourceName
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for a Guid column.
    ''' </summary>
    Public ReadOnly Property LookupDataViewIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupDataViewID, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLookupDataViewID.Table, Me) Then
                ' Guid values with DBNull allowed. Callers must check for DBNull before unboxing.
                Me.columnLookupDataViewID = Me.FindColumn("LookupDataViewID", True)
            End If
            Return Me.columnLookupDataViewID
        End Get
    End Property

    ''' <summary>
    ''' Looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property LookupMicroServiceColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupMicroService, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnLookupMicroService.Table, Me) Then
                ' LookupMicroService is text capped at 50 characters.
                Me.columnLookupMicroService = Me.FindColumn("LookupMicroService", True)
            End If
            Return Me.columnLookupMicroService
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule. This column holds Byte values.
    ''' </summary>
    Public ReadOnly Property LookupTypeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnLookupType, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnLookupType.Table, Me) Then
                ' Byte column, so a lookup type above 255 cannot be stored.
                Me.columnLookupType = Me.FindColumn("LookupType", True)
            End If
            Return Me.columnLookupType
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for a Short column.
    ''' </summary>
    Public ReadOnly Property MaxTextLengthColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnMaxTextLength, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnMaxTextLength.Table, Me) Then
                ' Short column. For example, 32767 is accepted and 40000 is refused on assignment.
                Me.columnMaxTextLength = Me.FindColumn("MaxTextLength", True)
            End If
            Return Me.columnMaxTextLength
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property OptimiseFieldWidthColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnOptimiseFieldWidth, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnOptimiseFieldWidth.Table, Me) Then
                ' OptimiseFieldWidth is a Boolean column with DBNull allowed.
                Me.columnOptimiseFieldWidth = Me.FindColumn("OptimiseFieldWidth", True)
            End If
            Return Me.columnOptimiseFieldWidth
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when stale.
    ''' </summary>
    Public ReadOnly Property OriginalMaxTextLengthColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnOriginalMaxTextLength, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnOriginalMaxTextLength.Table, Me) Then
                ' OriginalMaxTextLength is a Short column with the same range as MaxTextLength, so
                ' values can be copied between the two without overflow.
                Me.columnOriginalMaxTextLength = Me.FindColumn("OriginalMaxTextLength",
                                                               True)
            End If
            Return Me.columnOriginalMaxTextLength
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property PermissionLookupField_ColumnColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnPermissionLookupField_Column, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnPermissionLookupField_Column.Table, Me) Then
                ' PermissionLookupField_Column is text capped at 128 characters.
                Me.columnPermissionLookupField_Column = Me.FindColumn("PermissionLookupField_Column",
                                                                      True)
            End If
            Return Me.columnPermissionLookupField_Column
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property PermissionLookupField_DatabaseColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnPermissionLookupField_Database, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnPermissionLookupField_Database.Table, Me) Then
                ' PermissionLookupField_Database is text capped at 128 characters.
                Me.columnPermissionLookupField_Database = Me.FindColumn("PermissionLookupField_Database",
                                                                        True)
            End If
            Return Me.columnPermissionLookupField_Database
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property PermissionLookupField_TableColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnPermissionLookupField_Table, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnPermissionLookupField_Table.Table, Me) Then
                ' PermissionLookupField_Table is text capped at 128 characters.
                Me.columnPermissionLookupField_Table = Me.FindColumn("PermissionLookupField_Table",
                                                                     True)
            End If
            Return Me.columnPermissionLookupField_Table
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. This column holds Boolean values.
    ''' </summary>
    Public ReadOnly Property PermissionsRequiredColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnPermissionsRequired, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnPermissionsRequired.Table, Me) Then
                ' Boolean row column. Its values do not control any of the permission columns in
                ' this table.
                Me.columnPermissionsRequired = Me.FindColumn("PermissionsRequired", True)
            End If
            Return Me.columnPermissionsRequired
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for a text column. Its values are strings, so any numeric meaning has to be
    ''' parsed by the caller.
    ''' </summary>
    Public ReadOnly Property RangeMaxValueColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnRangeMaxValue, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnRangeMaxValue.Table, Me) Then
                ' RangeMaxValue is text capped at 255 characters.
                Me.columnRangeMaxValue = Me.FindColumn("RangeMaxValue", True)
            End If
            Return Me.columnRangeMaxValue
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule as RangeMaxValueColumn.
    ''' </summary>
    Public ReadOnly Property RangeMinValueColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnRangeMinValue, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnRangeMinValue.Table, Me) Then
                ' RangeMinValue is text capped at 255 characters. Nothing here checks that it is
                ' below RangeMaxValue.
                Me.columnRangeMinValue = Me.FindColumn("RangeMinValue", True)
            End If
            Return Me.columnRangeMinValue
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor with no lookup.
    ''' </summary>
    Public ReadOnly Property ShouldShowByDefaultColumn As FENSALIXDataColumn
        Get
            ' ShouldShowByDefault is Boolean with DBIsRequired True, returned with no lookup.
            Return Me.columnShouldShowByDefault
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when stale.
    ''' </summary>
    Public ReadOnly Property ShouldTruncateTextColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnShouldTruncateText, Nothing) OrElse
             Not Object.ReferenceEquals(Me.columnShouldTruncateText.Table, Me) Then
                ' ShouldTruncateText is a Boolean column with DBNull allowed.
                Me.columnShouldTruncateText = Me.FindColumn("ShouldTruncateText", True)
            End If
            Return Me.columnShouldTruncateText
        End Get
    End Property

    ''' <summary>
    ''' Plain accessor. It returns the field as it stands.
    ''' </summary>
    Public ReadOnly Property SupportsSpellCheckingColumn As FENSALIXDataColumn
        Get
            ' SupportsSpellChecking is Boolean with DBIsRequired True, returned with no owner
            ' check.
            Return Me.columnSupportsSpellChecking
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor.
    ''' </summary>
    Public ReadOnly Property TextAlignIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextAlignID, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnTextAlignID.Table, Me) Then
                ' TextAlignID is a Byte column, like LabelAlignID.
                Me.columnTextAlignID = Me.FindColumn("TextAlignID", True)
            End If
            Return Me.columnTextAlignID
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property TextBackColourColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextBackColour, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextBackColour.Table, Me) Then
                ' TextBackColour is an Integer column, like LabelBackColour.
                Me.columnTextBackColour = Me.FindColumn("TextBackColour", True)
            End If
            Return Me.columnTextBackColour
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property TextCaseIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextCaseID, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextCaseID.Table, Me) Then
                ' TextCaseID is a Byte column with values from 0 to 255.
                Me.columnTextCaseID = Me.FindColumn("TextCaseID", True)
            End If
            Return Me.columnTextCaseID
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property TextFieldFormatColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextFieldFormat, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextFieldFormat.Table, Me) Then
                ' TextFieldFormat is text capped at 128 characters.
                Me.columnTextFieldFormat = Me.FindColumn("TextFieldFormat", True)
            End If
            Return Me.columnTextFieldFormat
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. This column holds Integer values, unlike LabelFieldHeight, which holds
    ''' Decimal values.
    ''' </summary>
    Public ReadOnly Property TextFieldHeightColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextFieldHeight, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextFieldHeight.Table, Me) Then
                ' Integer column. A height copied from LabelFieldHeight must be converted. VB's
                ' CInt rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
                Me.columnTextFieldHeight = Me.FindColumn("TextFieldHeight", True)
            End If
            Return Me.columnTextFieldHeight
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property TextFontColourColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextFontColour, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextFontColour.Table, Me) Then
                ' TextFontColour is an Integer column.
                Me.columnTextFontColour = Me.FindColumn("TextFontColour", True)
            End If
            Return Me.columnTextFontColour
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor.
    ''' </summary>
    Public ReadOnly Property TextFontNameColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextFontName, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextFontName.Table, Me) Then
                ' TextFontName is text capped at 32 characters, like LabelFontName.
                Me.columnTextFontName = Me.FindColumn("TextFontName", True)
            End If
            Return Me.columnTextFontName
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule. This column holds Short values.
    ''' </summary>
    Public ReadOnly Property TextFontSizeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextFontSize, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextFontSize.Table, Me) Then
                ' Short column, the same type as LabelFontSize.
                Me.columnTextFontSize = Me.FindColumn("TextFontSize", True)
            End If
            Return Me.columnTextFontSize
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor.
    ''' </summary>
    Public ReadOnly Property TextIsBoldColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextIsBold, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextIsBold.Table, Me) Then
                ' TextIsBold is a Boolean column with DBNull allowed.
                Me.columnTextIsBold = Me.FindColumn("TextIsBold", True)
            End If
            Return Me.columnTextIsBold
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property TextIsItalicColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextIsItalic, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextIsItalic.Table, Me) Then
                ' TextIsItalic is a Boolean column with DBNull allowed.
                Me.columnTextIsItalic = Me.FindColumn("TextIsItalic", True)
            End If
            Return Me.columnTextIsItalic
        End Get
    End Property
    ''' <summary>
    ''' Lazy accessor. It is looked up again when stale.
    ''' </summary>
    Public ReadOnly Property TextIsUnderlineColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnTextIsUnderline, Nothing) OrElse
                Not Object.ReferenceEquals(Me.columnTextIsUnderline.Table, Me) Then
                ' TextIsUnderline is a Boolean column with DBNull allowed.
                Me.columnTextIsUnderline = Me.FindColumn("TextIsUnderline", True)
            End If
            Return Me.columnTextIsUnderline
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property UICodeDataTypeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnUICodeDataType, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnUICodeDataType.Table, Me) Then
                ' UICodeDataType is text capped at 50 characters, the same limit as CodeDataType.
                Me.columnUICodeDataType = Me.FindColumn("UICodeDataType", True)
            End If
            Return Me.columnUICodeDataType
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor for a Guid column.
    ''' </summary>
    Public ReadOnly Property UnderlyingDataSourceColumnIDColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnUnderlyingDataSourceColumnID, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnUnderlyingDataSourceColumnID.Table, Me) Then
                ' UnderlyingDataSourceColumnID holds a Guid per row with DBNull allowed. No
                ' relation or constraint here ties it to the DataSourceColumnID key.
                Me.columnUnderlyingDataSourceColumnID = Me.FindColumn("UnderlyingDataSourceColumnID",
                                                                      True)
            End If
            Return Me.columnUnderlyingDataSourceColumnID
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule. This column holds Integer values.
    ''' </summary>
    Public ReadOnly Property UseOfflineOrOnlineDataColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnUseOfflineOrOnlineData, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnUseOfflineOrOnlineData.Table, Me) Then
                ' UseOfflineOrOnlineData is an Integer column.
                Me.columnUseOfflineOrOnlineData = Me.FindColumn("UseOfflineOrOnlineData",
                                                                True)
            End If
            Return Me.columnUseOfflineOrOnlineData
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again by name when stale.
    ''' </summary>
    Public ReadOnly Property ValidationExpressionColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnValidationExpression, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnValidationExpression.Table, Me) Then
                ' ValidationExpression is text capped at 500 characters.
                Me.columnValidationExpression = Me.FindColumn("ValidationExpression",
                                                              True)
            End If
            Return Me.columnValidationExpression
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property ValidationRegexColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnValidationRegex, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnValidationRegex.Table, Me) Then
                ' ValidationRegex is text capped at 8000 characters. The pattern is stored only as
                ' text, and nothing in this class compiles or checks it.
                Me.columnValidationRegex = Me.FindColumn("ValidationRegex", True)
            End If
            Return Me.columnValidationRegex
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor.
    ''' </summary>
    Public ReadOnly Property ValidationRegexEnforcementLevelColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnValidationRegexEnforcementLevel, Nothing) OrElse
               Not Object.ReferenceEquals(Me.columnValidationRegexEnforcementLevel.Table, Me) Then
                ' ValidationRegexEnforcementLevel is text capped at 50 characters. It holds a
                ' string, not a number.
                Me.columnValidationRegexEnforcementLevel = Me.FindColumn("ValidationRegexEnforcementLevel",
                                                                         True)
            End If
            Return Me.columnValidationRegexEnforcementLevel
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rule.
    ''' </summary>
    Public ReadOnly Property ValidationRegexMessageColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnValidationRegexMessage, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnValidationRegexMessage.Table, Me) Then
                ' ValidationRegexMessage is text capped at 255 characters.
                Me.columnValidationRegexMessage = Me.FindColumn("ValidationRegexMessage",
                                                                True)
            End If
            Return Me.columnValidationRegexMessage
        End Get
    End Property

    ''' <summary>
    ''' Lazy accessor. It is looked up again when the cached column is Nothing or owned elsewhere.
    ''' </summary>
    Public ReadOnly Property ValidationRegexRuleTypeColumn As FENSALIXDataColumn
        Get
            If Object.ReferenceEquals(Me.columnValidationRegexRuleType, Nothing) OrElse
              Not Object.ReferenceEquals(Me.columnValidationRegexRuleType.Table, Me) Then
                ' ValidationRegexRuleType is text capped at 50 characters.
                Me.columnValidationRegexRuleType = Me.FindColumn("ValidationRegexRuleType",
                                                                 True)
            End If
            Return Me.columnValidationRegexRuleType
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every cached column field to the column of the same name now in Columns. It then
    ''' puts back the GUID, ColumnType and DBIsRequired that InitClass gives each column. MaxLength
    ''' and AllowDBNull are not set again here.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' This single check stands for every column. If AllowPermissions still belongs to this
        ' table, none of the other fields is rebound, even if some of them point elsewhere. The
        ' field's Table is read before any Nothing check, so columnAllowPermissions must be set
        ' whenever InitVars is called. InitClass assigns it before calling here.
        If Not Object.ReferenceEquals(Me.columnAllowPermissions.Table, Me) Then
            ' DataColumnCollection returns Nothing for a name it does not hold, and CType passes
            ' that Nothing on to the check below. A column under this name that is not a
            ' FENSALIXDataColumn makes CType throw InvalidCastException.
            Me.columnAllowPermissions = CType(MyBase.Columns("AllowPermissions"), FENSALIXDataColumn)
            ' Every block from here on follows one rule. The GUID, ColumnType and DBIsRequired
            ' must equal the values in InitClass for the same column name. When one of them
            ' changes, change it in both places.
            If Not IsNothing(Me.columnAllowPermissions) Then
                ' Reached only after AllowPermissions has left this table and a column of that
                ' name is found in Columns again. The GUID is written onto whatever column object
                ' was found, so a column brought in from elsewhere takes this table's identity for
                ' AllowPermissions.
                Me.columnAllowPermissions.DataSourceColumnID = New Guid("4e74d09e-d22e-48a7-9d06-88d27de869fc")
                ' Every column in this table gets ColumnType.DBColumn, both here and in InitClass.
                Me.columnAllowPermissions.ColumnType = ColumnType.DBColumn
                ' Besides the GUID and ColumnType, DBIsRequired is the only setting InitVars puts
                ' back. DataType, MaxLength and AllowDBNull stay as the found column has them.
                Me.columnAllowPermissions.DBIsRequired = True
            End If
            ' If Columns has no AlternativeCaption, the field becomes Nothing here. The lazy
            ' accessor will search again on its next read, so that field does not stay Nothing
            ' while a matching column exists.
            Me.columnAlternativeCaption = CType(MyBase.Columns("AlternativeCaption"), FENSALIXDataColumn)
            ' Each block is guarded on its own, so a missing column skips only its own three
            ' assignments and the rest of InitVars still runs.
            If Not IsNothing(Me.columnAlternativeCaption) Then
                ' The 128-character MaxLength that InitClass sets is not applied here, so a
                ' rebound AlternativeCaption can accept longer text.
                Me.columnAlternativeCaption.DataSourceColumnID = New Guid("8d294b87-6ee5-4e68-aa5e-6964dc42767e")
                Me.columnAlternativeCaption.ColumnType = ColumnType.DBColumn
                Me.columnAlternativeCaption.DBIsRequired = False
            End If
            Me.columnByteArrayFieldType = CType(MyBase.Columns("ByteArrayFieldType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnByteArrayFieldType) Then
                ' ByteArrayFieldType gets its GUID and flags back, but its DataType is whatever
                ' the found column has. InitClass uses Integer.
                Me.columnByteArrayFieldType.DataSourceColumnID = New Guid("95a52316-a37e-4690-992c-244e9a6183df")
                Me.columnByteArrayFieldType.ColumnType = ColumnType.DBColumn
                Me.columnByteArrayFieldType.DBIsRequired = False
            End If
            Me.columnCanExpandFieldWidth = CType(MyBase.Columns("CanExpandFieldWidth"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnCanExpandFieldWidth) Then
                ' CanExpandFieldWidth keeps DBIsRequired False, as in InitClass.
                Me.columnCanExpandFieldWidth.DataSourceColumnID = New Guid("8eb9dfc8-fb62-4c22-9015-d78a34507ca2")
                Me.columnCanExpandFieldWidth.ColumnType = ColumnType.DBColumn
                Me.columnCanExpandFieldWidth.DBIsRequired = False
            End If
            Me.columnCaption = CType(MyBase.Columns("Caption"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnCaption) Then
                ' Caption is exposed through a plain accessor, so this assignment is the only
                ' point where its field is refreshed after construction.
                Me.columnCaption.DataSourceColumnID = New Guid("d8c5271a-61d7-4ee4-8067-6147e606c49f")
                Me.columnCaption.ColumnType = ColumnType.DBColumn
                Me.columnCaption.DBIsRequired = False
            End If
            Me.columnCodeDataType = CType(MyBase.Columns("CodeDataType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnCodeDataType) Then
                ' CodeDataType's 50-character limit from InitClass is not set again here.
                Me.columnCodeDataType.DataSourceColumnID = New Guid("fc2783fd-8a03-4e60-aa84-702c1218cf1d")
                Me.columnCodeDataType.ColumnType = ColumnType.DBColumn
                Me.columnCodeDataType.DBIsRequired = False
            End If
            Me.columnColumnBulkUpdateAvailability = CType(MyBase.Columns("ColumnBulkUpdateAvailability"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnColumnBulkUpdateAvailability) Then
                ' The GUID is assigned anew on each rebind. Assigning it to a column that already
                ' holds it leaves the value unchanged.
                Me.columnColumnBulkUpdateAvailability.DataSourceColumnID = New Guid("5c3a6fea-4d2d-4724-9878-f3d70cca76e5")
                Me.columnColumnBulkUpdateAvailability.ColumnType = ColumnType.DBColumn
                Me.columnColumnBulkUpdateAvailability.DBIsRequired = False
            End If
            Me.columnColumnCategoryText = CType(MyBase.Columns("ColumnCategoryText"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnColumnCategoryText) Then
                ' ColumnCategoryText's 50-character limit is not set again.
                Me.columnColumnCategoryText.DataSourceColumnID = New Guid("75cfddc2-3ac4-40d8-8c36-86cdadb60c94")
                Me.columnColumnCategoryText.ColumnType = ColumnType.DBColumn
                Me.columnColumnCategoryText.DBIsRequired = False
            End If
            Me.columnColumnExpressionText = CType(MyBase.Columns("ColumnExpressionText"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnColumnExpressionText) Then
                ' ColumnExpressionText has no MaxLength in InitClass either, so a rebound column
                ' behaves the same here unless it brings a limit of its own.
                Me.columnColumnExpressionText.DataSourceColumnID = New Guid("55287f08-f535-4fc9-ab4c-cc3cda86e82b")
                Me.columnColumnExpressionText.ColumnType = ColumnType.DBColumn
                Me.columnColumnExpressionText.DBIsRequired = False
            End If
            Me.columnColumnExpressionTextMySQL = CType(MyBase.Columns("ColumnExpressionTextMySQL"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnColumnExpressionTextMySQL) Then
                ' Same handling as ColumnExpressionText. The two columns have separate GUIDs and
                ' are never merged.
                Me.columnColumnExpressionTextMySQL.DataSourceColumnID = New Guid("5b44ce60-c2e9-43fd-902f-a566554db540")
                Me.columnColumnExpressionTextMySQL.ColumnType = ColumnType.DBColumn
                Me.columnColumnExpressionTextMySQL.DBIsRequired = False
            End If
            Me.columnColumnType = CType(MyBase.Columns("ColumnType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnColumnType) Then
                ' The property assigned on the next line is the column object's ColumnType. The
                ' row values of the ColumnType column itself are left alone.
                Me.columnColumnType.DataSourceColumnID = New Guid("58bdeaf9-0e02-4415-8852-3ffde19f813e")
                Me.columnColumnType.ColumnType = ColumnType.DBColumn
                Me.columnColumnType.DBIsRequired = False
            End If
            Me.columnCreatedBy = CType(MyBase.Columns("CreatedBy"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnCreatedBy) Then
                ' CreatedBy's 50-character limit is not restored on rebind.
                Me.columnCreatedBy.DataSourceColumnID = New Guid("e6041704-5965-45f4-b34f-e670e6164bf8")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = False
            End If
            Me.columnCreatedDate = CType(MyBase.Columns("CreatedDate"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnCreatedDate) Then
                ' CreatedDate gets only its GUID and flags back. Its DateTime type comes from the
                ' found column.
                Me.columnCreatedDate.DataSourceColumnID = New Guid("7a05fd91-2f68-46a9-9829-f3dfdcb33990")
                Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
                Me.columnCreatedDate.DBIsRequired = False
            End If
            ' DisplayText, matching InitClass.
            Me.columnDataSource = CType(MyBase.Columns("DataSource"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSource) Then
                ' DataSource's field is read by a plain accessor, so this block is what refreshes
                ' it. Its 128-character limit is not applied again.
                Me.columnDataSource.DataSourceColumnID = New Guid("0c5a3df3-11b3-48c4-9254-3c4cb17831a7")
                Me.columnDataSource.ColumnType = ColumnType.DBColumn
                Me.columnDataSource.DBIsRequired = False
            End If
            ' DBIsRequired stays True here, as in InitClass. AllowDBNull is not set again on the
            ' column found by name.
            Me.columnDataSourceColumnID = CType(MyBase.Columns("DataSourceColumnID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceColumnID) Then
                ' The GUID for the key column is restored, but the primary key constraint keeps
                ' referring to the column object it was built over. Removing that object from
                ' Columns is refused while the constraint holds.
                Me.columnDataSourceColumnID.DataSourceColumnID = New Guid("3c25693e-3654-459b-95af-86ddebad67c4")
                Me.columnDataSourceColumnID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceColumnID.DBIsRequired = True
            End If
            Me.columnDataSourceColumnName = CType(MyBase.Columns("DataSourceColumnName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceColumnName) Then
                ' DataSourceColumnName's DBIsRequired stays True. Its 128-character limit is not
                ' restored.
                Me.columnDataSourceColumnName.DataSourceColumnID = New Guid("c0174b3e-aa2d-441e-9681-5dd985d6e4d7")
                Me.columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceColumnName.DBIsRequired = True
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceID) Then
                ' DBIsRequired True for DataSourceID, as in InitClass. AllowDBNull is left as the
                ' found column has it.
                Me.columnDataSourceID.DataSourceColumnID = New Guid("18a9ca54-dff7-428c-9251-9316c548036c")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = True
            End If
            ' DisplayText, matching InitClass.
            Me.columnDataSourceIsFixed = CType(MyBase.Columns("DataSourceIsFixed"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceIsFixed) Then
                ' DataSourceIsFixed has a plain accessor, so its field changes only here after
                ' construction.
                Me.columnDataSourceIsFixed.DataSourceColumnID = New Guid("0e6b5044-5cb7-4ba9-bd69-7a59a88ceb25")
                Me.columnDataSourceIsFixed.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceIsFixed.DBIsRequired = False
            End If
            ' DisplayText, matching InitClass.
            Me.columnDataSourceName = CType(MyBase.Columns("DataSourceName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceName) Then
                ' DataSourceName's 128-character limit is not set again.
                Me.columnDataSourceName.DataSourceColumnID = New Guid("5eac13c7-63ad-4305-a96c-62485c9ae6cd")
                Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceName.DBIsRequired = False
            End If
            Me.columnDataSourceSharedColumnID = CType(MyBase.Columns("DataSourceSharedColumnID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDataSourceSharedColumnID) Then
                ' Guid column with DBIsRequired False. Only the GUID and flags are written.
                Me.columnDataSourceSharedColumnID.DataSourceColumnID = New Guid("b6dec964-b692-48e0-a488-df8f02b0ed01")
                Me.columnDataSourceSharedColumnID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceSharedColumnID.DBIsRequired = False
            End If
            Me.columnDateTimeOptions = CType(MyBase.Columns("DateTimeOptions"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDateTimeOptions) Then
                ' The Byte type of DateTimeOptions is not checked or restored.
                Me.columnDateTimeOptions.DataSourceColumnID = New Guid("a026495d-4b58-415a-9a9a-7490ca12d5ce")
                Me.columnDateTimeOptions.ColumnType = ColumnType.DBColumn
                Me.columnDateTimeOptions.DBIsRequired = False
            End If
            Me.columnDBColumnType = CType(MyBase.Columns("DBColumnType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDBColumnType) Then
                ' DBColumnType's 50-character limit is not restored.
                Me.columnDBColumnType.DataSourceColumnID = New Guid("5185426f-9c40-4535-a0f1-c72f7400325a")
                Me.columnDBColumnType.ColumnType = ColumnType.DBColumn
                Me.columnDBColumnType.DBIsRequired = False
            End If
            ' DisplayText, matching InitClass.
            Me.columnDBColumnTypeToUse = CType(MyBase.Columns("DBColumnTypeToUse"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDBColumnTypeToUse) Then
                ' DBColumnTypeToUse's 140-character limit is not restored.
                Me.columnDBColumnTypeToUse.DataSourceColumnID = New Guid("7feac8c2-3754-4ccd-99dc-cbbb358de287")
                Me.columnDBColumnTypeToUse.ColumnType = ColumnType.DBColumn
                Me.columnDBColumnTypeToUse.DBIsRequired = False
            End If
            Me.columnDBIsRequired = CType(MyBase.Columns("DBIsRequired"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDBIsRequired) Then
                ' Sets the flag on the column object named DBIsRequired to False. Its Boolean row
                ' values are untouched.
                Me.columnDBIsRequired.DataSourceColumnID = New Guid("efc0fc33-e55d-4ca9-81da-bf57b9ca22d5")
                Me.columnDBIsRequired.ColumnType = ColumnType.DBColumn
                Me.columnDBIsRequired.DBIsRequired = False
            End If
            Me.columnDefaultFieldOrder = CType(MyBase.Columns("DefaultFieldOrder"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDefaultFieldOrder) Then
                ' The Short type of DefaultFieldOrder is whatever the found column has.
                Me.columnDefaultFieldOrder.DataSourceColumnID = New Guid("57fca1d2-bf4b-4647-a244-f099b81ff372")
                Me.columnDefaultFieldOrder.ColumnType = ColumnType.DBColumn
                Me.columnDefaultFieldOrder.DBIsRequired = False
            End If
            Me.columnDefaultValue = CType(MyBase.Columns("DefaultValue"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDefaultValue) Then
                ' DefaultValue's 100-character limit is not restored.
                Me.columnDefaultValue.DataSourceColumnID = New Guid("9125fc82-f524-4a08-bf29-da96e5b88905")
                Me.columnDefaultValue.ColumnType = ColumnType.DBColumn
                Me.columnDefaultValue.DBIsRequired = False
            End If
            Me.columnDescriptiveText = CType(MyBase.Columns("DescriptiveText"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnDescriptiveText) Then
                ' DescriptiveText has no limit in InitClass, so nothing is lost on rebind.
                Me.columnDescriptiveText.DataSourceColumnID = New Guid("1a46de7b-816d-4e93-8055-c15a2b66b7a2")
                Me.columnDescriptiveText.ColumnType = ColumnType.DBColumn
                Me.columnDescriptiveText.DBIsRequired = False
            End If
            Me.columnEnumName = CType(MyBase.Columns("EnumName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnEnumName) Then
                ' EnumName's 100-character limit is not restored.
                Me.columnEnumName.DataSourceColumnID = New Guid("7711572a-ede1-4d0e-b772-2e5188a90d0a")
                Me.columnEnumName.ColumnType = ColumnType.DBColumn
                Me.columnEnumName.DBIsRequired = False
            End If
            Me.columnExcludeInMySQL = CType(MyBase.Columns("ExcludeInMySQL"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnExcludeInMySQL) Then
                Me.columnExcludeInMySQL.DataSourceColumnID = New Guid("1cd30cea-882c-4446-a6f7-cb5a01d0df47")
                Me.columnExcludeInMySQL.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for ExcludeInMySQL, as in InitClass.
                Me.columnExcludeInMySQL.DBIsRequired = True
            End If
            Me.columnExpandedFieldWidth = CType(MyBase.Columns("ExpandedFieldWidth"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnExpandedFieldWidth) Then
                ' Integer column. Only the GUID and flags are written.
                Me.columnExpandedFieldWidth.DataSourceColumnID = New Guid("d50f09c7-34c4-4df7-b749-8522b1147c6f")
                Me.columnExpandedFieldWidth.ColumnType = ColumnType.DBColumn
                Me.columnExpandedFieldWidth.DBIsRequired = False
            End If
            Me.columnFeatureFlag = CType(MyBase.Columns("FeatureFlag"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnFeatureFlag) Then
                ' FeatureFlag's 100-character limit is not restored.
                Me.columnFeatureFlag.DataSourceColumnID = New Guid("4356cbcb-99ff-4222-a01d-131a1ee24c1b")
                Me.columnFeatureFlag.ColumnType = ColumnType.DBColumn
                Me.columnFeatureFlag.DBIsRequired = False
            End If
            Me.columnFieldWidth = CType(MyBase.Columns("FieldWidth"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnFieldWidth) Then
                ' FieldWidth gets its GUID and flags back. Its Integer type is not checked.
                Me.columnFieldWidth.DataSourceColumnID = New Guid("15aed344-18fa-4e7e-ada5-2fb85086d204")
                Me.columnFieldWidth.ColumnType = ColumnType.DBColumn
                Me.columnFieldWidth.DBIsRequired = False
            End If
            Me.columnGenerateCode = CType(MyBase.Columns("GenerateCode"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnGenerateCode) Then
                ' GenerateCode gets its GUID and flags back. Its Byte type is not checked.
                Me.columnGenerateCode.DataSourceColumnID = New Guid("31cd6d9e-007e-44ef-ad8b-3f8680128ebb")
                Me.columnGenerateCode.ColumnType = ColumnType.DBColumn
                Me.columnGenerateCode.DBIsRequired = False
            End If
            Me.columnHasLocalCopyOfValue = CType(MyBase.Columns("HasLocalCopyOfValue"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnHasLocalCopyOfValue) Then
                Me.columnHasLocalCopyOfValue.DataSourceColumnID = New Guid("c89c93b2-55e6-42fc-8410-5b77b18e8d80")
                Me.columnHasLocalCopyOfValue.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for HasLocalCopyOfValue, matching InitClass.
                Me.columnHasLocalCopyOfValue.DBIsRequired = True
            End If
            Me.columnIsAutonumber = CType(MyBase.Columns("IsAutonumber"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsAutonumber) Then
                ' IsAutonumber keeps DBIsRequired False.
                Me.columnIsAutonumber.DataSourceColumnID = New Guid("32440513-eff7-451b-a02c-ed0a96f5573d")
                Me.columnIsAutonumber.ColumnType = ColumnType.DBColumn
                Me.columnIsAutonumber.DBIsRequired = False
            End If
            Me.columnIsCompressed = CType(MyBase.Columns("IsCompressed"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsCompressed) Then
                Me.columnIsCompressed.DataSourceColumnID = New Guid("1bb2dbb1-5874-4845-a3ac-329afbc8f22a")
                Me.columnIsCompressed.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsCompressed, matching InitClass.
                Me.columnIsCompressed.DBIsRequired = True
            End If
            Me.columnIsDescriptionColumn = CType(MyBase.Columns("IsDescriptionColumn"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsDescriptionColumn) Then
                Me.columnIsDescriptionColumn.DataSourceColumnID = New Guid("ee1a2867-47e7-4dfc-8bf6-ba721a9278ba")
                Me.columnIsDescriptionColumn.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsDescriptionColumn, matching InitClass.
                Me.columnIsDescriptionColumn.DBIsRequired = True
            End If
            Me.columnIsEncrypted = CType(MyBase.Columns("IsEncrypted"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsEncrypted) Then
                ' IsEncrypted keeps DBIsRequired False.
                Me.columnIsEncrypted.DataSourceColumnID = New Guid("9fb5f4f7-a4c1-4d6a-b0f1-b2e043e6858d")
                Me.columnIsEncrypted.ColumnType = ColumnType.DBColumn
                Me.columnIsEncrypted.DBIsRequired = False
            End If
            Me.columnIsHiddenField = CType(MyBase.Columns("IsHiddenField"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsHiddenField) Then
                Me.columnIsHiddenField.DataSourceColumnID = New Guid("73466c33-c57d-47a9-a8b5-2ae6ed993db6")
                Me.columnIsHiddenField.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsHiddenField, matching InitClass.
                Me.columnIsHiddenField.DBIsRequired = True
            End If
            ' CCCID_List, matching InitClass.
            Me.columnIsHiddenScreenContext = CType(MyBase.Columns("IsHiddenScreenContext"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsHiddenScreenContext) Then
                ' The code assigns ColumnType.DBColumn on the next line, the same value every
                ' other block uses. The 1000-character limit is not restored.
                Me.columnIsHiddenScreenContext.DataSourceColumnID = New Guid("997072d1-7b1e-432a-b7c2-0354677351e3")
                Me.columnIsHiddenScreenContext.ColumnType = ColumnType.DBColumn
                Me.columnIsHiddenScreenContext.DBIsRequired = False
            End If
            Me.columnIsLinkLinkedTableInnerJoin = CType(MyBase.Columns("IsLinkLinkedTableInnerJoin"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsLinkLinkedTableInnerJoin) Then
                Me.columnIsLinkLinkedTableInnerJoin.DataSourceColumnID = New Guid("b082206f-36f2-45e8-94ae-da60be5be7b9")
                Me.columnIsLinkLinkedTableInnerJoin.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsLinkLinkedTableInnerJoin, matching InitClass.
                Me.columnIsLinkLinkedTableInnerJoin.DBIsRequired = True
            End If
            ' CCCID_List, matching InitClass, even though the column holds Boolean values.
            Me.columnIsListOfVals = CType(MyBase.Columns("IsListOfVals"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsListOfVals) Then
                Me.columnIsListOfVals.DataSourceColumnID = New Guid("e686ee96-6313-4f78-9ecd-ad9893558ee2")
                ' The next line assigns ColumnType.DBColumn, like every block. The column's
                ' Boolean type comes from the found column.
                Me.columnIsListOfVals.ColumnType = ColumnType.DBColumn
                Me.columnIsListOfVals.DBIsRequired = False
            End If
            Me.columnIsPrimaryKey = CType(MyBase.Columns("IsPrimaryKey"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsPrimaryKey) Then
                ' Restores the GUID for the IsPrimaryKey row column. The table's real key,
                ' DataSourceColumnID, is not affected.
                Me.columnIsPrimaryKey.DataSourceColumnID = New Guid("01014392-59fd-412d-8d4b-4b8b9d66a658")
                Me.columnIsPrimaryKey.ColumnType = ColumnType.DBColumn
                Me.columnIsPrimaryKey.DBIsRequired = False
            End If
            Me.columnIsReadOnly = CType(MyBase.Columns("IsReadOnly"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsReadOnly) Then
                Me.columnIsReadOnly.DataSourceColumnID = New Guid("535fd570-02a3-4e2e-9394-5d0ec1928c0e")
                Me.columnIsReadOnly.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsReadOnly, matching InitClass.
                Me.columnIsReadOnly.DBIsRequired = True
            End If
            ' CCCID_List, matching InitClass.
            Me.columnIsReadOnlyScreenContext = CType(MyBase.Columns("IsReadOnlyScreenContext"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsReadOnlyScreenContext) Then
                ' ColumnType.DBColumn is assigned below, as for all columns. The 1000-character
                ' limit is not restored.
                Me.columnIsReadOnlyScreenContext.DataSourceColumnID = New Guid("61647994-d2d7-4bc4-b427-71e209bf27a4")
                Me.columnIsReadOnlyScreenContext.ColumnType = ColumnType.DBColumn
                Me.columnIsReadOnlyScreenContext.DBIsRequired = False
            End If
            ' CCCID_List, matching InitClass.
            Me.columnIsRequiredField = CType(MyBase.Columns("IsRequiredField"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsRequiredField) Then
                ' The ColumnType assigned below is DBColumn, the same as for every other column.
                Me.columnIsRequiredField.DataSourceColumnID = New Guid("3d565ede-9833-4179-b1e8-22369249ee9b")
                Me.columnIsRequiredField.ColumnType = ColumnType.DBColumn
                Me.columnIsRequiredField.DBIsRequired = False
            End If
            ' CCCID_List, matching InitClass.
            Me.columnIsRequiredScreenContext = CType(MyBase.Columns("IsRequiredScreenContext"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsRequiredScreenContext) Then
                ' The 1000-character limit from InitClass is not restored here.
                Me.columnIsRequiredScreenContext.DataSourceColumnID = New Guid("6d247871-ee50-4913-abcb-8f6f6ec4e2b4")
                Me.columnIsRequiredScreenContext.ColumnType = ColumnType.DBColumn
                Me.columnIsRequiredScreenContext.DBIsRequired = False
            End If
            Me.columnIsUnicodeString = CType(MyBase.Columns("IsUnicodeString"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsUnicodeString) Then
                Me.columnIsUnicodeString.DataSourceColumnID = New Guid("f14c0840-c073-4f76-a7bf-1e44ded5ac7f")
                Me.columnIsUnicodeString.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsUnicodeString, matching InitClass.
                Me.columnIsUnicodeString.DBIsRequired = True
            End If
            Me.columnIsVisible = CType(MyBase.Columns("IsVisible"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnIsVisible) Then
                Me.columnIsVisible.DataSourceColumnID = New Guid("e7e1007c-28f1-4b74-ad9e-76816428831f")
                Me.columnIsVisible.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for IsVisible, matching InitClass.
                Me.columnIsVisible.DBIsRequired = True
            End If
            Me.columnLabelAlignID = CType(MyBase.Columns("LabelAlignID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelAlignID) Then
                ' LabelAlignID gets its GUID and flags back. Its Byte type is not checked.
                Me.columnLabelAlignID.DataSourceColumnID = New Guid("9929ede8-3d8e-452f-96d4-ab7edba9f524")
                Me.columnLabelAlignID.ColumnType = ColumnType.DBColumn
                Me.columnLabelAlignID.DBIsRequired = False
            End If
            Me.columnLabelBackColour = CType(MyBase.Columns("LabelBackColour"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelBackColour) Then
                ' LabelBackColour gets only its GUID and flags back.
                Me.columnLabelBackColour.DataSourceColumnID = New Guid("5b71bbb1-dda0-4935-bcae-1f1d49cabb7b")
                Me.columnLabelBackColour.ColumnType = ColumnType.DBColumn
                Me.columnLabelBackColour.DBIsRequired = False
            End If
            Me.columnLabelFieldHeight = CType(MyBase.Columns("LabelFieldHeight"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelFieldHeight) Then
                ' LabelFieldHeight's Decimal type is not checked or restored.
                Me.columnLabelFieldHeight.DataSourceColumnID = New Guid("b8378a7d-f521-4145-804a-d96d08f99710")
                Me.columnLabelFieldHeight.ColumnType = ColumnType.DBColumn
                Me.columnLabelFieldHeight.DBIsRequired = False
            End If
            Me.columnLabelFontColour = CType(MyBase.Columns("LabelFontColour"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelFontColour) Then
                ' LabelFontColour gets only its GUID and flags back.
                Me.columnLabelFontColour.DataSourceColumnID = New Guid("fbbe16d6-7694-46d1-b032-9714f108cdf3")
                Me.columnLabelFontColour.ColumnType = ColumnType.DBColumn
                Me.columnLabelFontColour.DBIsRequired = False
            End If
            Me.columnLabelFontName = CType(MyBase.Columns("LabelFontName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelFontName) Then
                ' LabelFontName's 32-character limit is not restored.
                Me.columnLabelFontName.DataSourceColumnID = New Guid("30b8f2fb-b840-406a-a842-d8bc5de6877c")
                Me.columnLabelFontName.ColumnType = ColumnType.DBColumn
                Me.columnLabelFontName.DBIsRequired = False
            End If
            Me.columnLabelFontSize = CType(MyBase.Columns("LabelFontSize"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelFontSize) Then
                ' LabelFontSize's Short type comes from the found column.
                Me.columnLabelFontSize.DataSourceColumnID = New Guid("b364f919-d45f-47f9-b291-1edf747a1d69")
                Me.columnLabelFontSize.ColumnType = ColumnType.DBColumn
                Me.columnLabelFontSize.DBIsRequired = False
            End If
            Me.columnLabelIsBold = CType(MyBase.Columns("LabelIsBold"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelIsBold) Then
                ' LabelIsBold gets its GUID and flags back.
                Me.columnLabelIsBold.DataSourceColumnID = New Guid("9a380f51-363e-4cd8-916f-7802e5268386")
                Me.columnLabelIsBold.ColumnType = ColumnType.DBColumn
                Me.columnLabelIsBold.DBIsRequired = False
            End If
            Me.columnLabelIsItalic = CType(MyBase.Columns("LabelIsItalic"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelIsItalic) Then
                ' LabelIsItalic gets its GUID and flags back.
                Me.columnLabelIsItalic.DataSourceColumnID = New Guid("4a6b6237-99f5-4bdc-ab14-fb26ec9ee45a")
                Me.columnLabelIsItalic.ColumnType = ColumnType.DBColumn
                Me.columnLabelIsItalic.DBIsRequired = False
            End If
            Me.columnLabelIsUnderline = CType(MyBase.Columns("LabelIsUnderline"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelIsUnderline) Then
                ' LabelIsUnderline gets its GUID and flags back.
                Me.columnLabelIsUnderline.DataSourceColumnID = New Guid("493ec634-d2c5-4b87-aa10-d94ee3d2b97d")
                Me.columnLabelIsUnderline.ColumnType = ColumnType.DBColumn
                Me.columnLabelIsUnderline.DBIsRequired = False
            End If
            Me.columnLabelOrientationID = CType(MyBase.Columns("LabelOrientationID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLabelOrientationID) Then
                ' LabelOrientationID gets its GUID and flags back.
                Me.columnLabelOrientationID.DataSourceColumnID = New Guid("985f7c81-a3d8-41d0-8e9f-ec2b6dd1eb7f")
                Me.columnLabelOrientationID.ColumnType = ColumnType.DBColumn
                Me.columnLabelOrientationID.DBIsRequired = False
            End If
            Me.columnLastModifiedBy = CType(MyBase.Columns("LastModifiedBy"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLastModifiedBy) Then
                ' LastModifiedBy's 50-character limit is not restored.
                Me.columnLastModifiedBy.DataSourceColumnID = New Guid("762bfc96-11f1-45b3-9244-598557dcd3fb")
                Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLastModifiedDate) Then
                ' LastModifiedDate's DateTime type comes from the found column.
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("950ac609-13d7-413e-92e5-2a9831c0f518")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnLinkColumnToUseFromLinkedTable = CType(MyBase.Columns("LinkColumnToUseFromLinkedTable"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLinkColumnToUseFromLinkedTable) Then
                ' The 128-character limit on LinkColumnToUseFromLinkedTable is not restored.
                Me.columnLinkColumnToUseFromLinkedTable.DataSourceColumnID = New Guid("d78b8a8f-73a0-4f24-ae11-7d3f6ce2e28c")
                Me.columnLinkColumnToUseFromLinkedTable.ColumnType = ColumnType.DBColumn
                Me.columnLinkColumnToUseFromLinkedTable.DBIsRequired = False
            End If
            Me.columnLinkDatabaseName = CType(MyBase.Columns("LinkDatabaseName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLinkDatabaseName) Then
                ' The 128-character limit on LinkDatabaseName is not restored.
                Me.columnLinkDatabaseName.DataSourceColumnID = New Guid("9c1310f7-66a5-4fa4-a765-3ddee7f3eede")
                Me.columnLinkDatabaseName.ColumnType = ColumnType.DBColumn
                Me.columnLinkDatabaseName.DBIsRequired = False
            End If
            Me.columnLinkKeyColumnFromThisDataSource = CType(MyBase.Columns("LinkKeyColumnFromThisDataSource"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLinkKeyColumnFromThisDataSource) Then
                ' The 128-character limit on LinkKeyColumnFromThisDataSource is not restored.
                Me.columnLinkKeyColumnFromThisDataSource.DataSourceColumnID = New Guid("74ead06b-5419-436d-a55a-1475534c11b1")
                Me.columnLinkKeyColumnFromThisDataSource.ColumnType = ColumnType.DBColumn
                Me.columnLinkKeyColumnFromThisDataSource.DBIsRequired = False
            End If
            Me.columnLinkKeyColumnInLinkedTable = CType(MyBase.Columns("LinkKeyColumnInLinkedTable"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLinkKeyColumnInLinkedTable) Then
                ' The 128-character limit on LinkKeyColumnInLinkedTable is not restored.
                Me.columnLinkKeyColumnInLinkedTable.DataSourceColumnID = New Guid("5943c673-a282-4494-92ac-3cd654e191a4")
                Me.columnLinkKeyColumnInLinkedTable.ColumnType = ColumnType.DBColumn
                Me.columnLinkKeyColumnInLinkedTable.DBIsRequired = False
            End If
            Me.columnLinkLinkedTable = CType(MyBase.Columns("LinkLinkedTable"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLinkLinkedTable) Then
                ' LinkLinkedTable has no limit in InitClass, so rebinding changes nothing there.
                Me.columnLinkLinkedTable.DataSourceColumnID = New Guid("ff8b7274-c38c-46e8-aa0a-b935a71fd4f6")
                Me.columnLinkLinkedTable.ColumnType = ColumnType.DBColumn
                Me.columnLinkLinkedTable.DBIsRequired = False
            End If
            Me.columnLoadColumnWhenEditingData = CType(MyBase.Columns("LoadColumnWhenEditingData"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLoadColumnWhenEditingData) Then
                ' LoadColumnWhenEditingData gets its GUID and flags back.
                Me.columnLoadColumnWhenEditingData.DataSourceColumnID = New Guid("bf65f00f-b82f-4890-944a-997f341f2010")
                Me.columnLoadColumnWhenEditingData.ColumnType = ColumnType.DBColumn
                Me.columnLoadColumnWhenEditingData.DBIsRequired = False
            End If
            Me.columnLookupDatabaseLogicalName = CType(MyBase.Columns("LookupDatabaseLogicalName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupDatabaseLogicalName) Then
                ' LookupDatabaseLogicalName's 128-character limit is not restored.
                Me.columnLookupDatabaseLogicalName.DataSourceColumnID = New Guid("296a9f2a-0041-450d-a7bb-7c07eb8a13d4")
                Me.columnLookupDatabaseLogicalName.ColumnType = ColumnType.DBColumn
                Me.columnLookupDatabaseLogicalName.DBIsRequired = False
            End If
            Me.columnLookupDataSourceColumnName = CType(MyBase.Columns("LookupDataSourceColumnName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupDataSourceColumnName) Then
                ' LookupDataSourceColumnName's 128-character limit is not restored.
                Me.columnLookupDataSourceColumnName.DataSourceColumnID = New Guid("8d214801-5f32-4ecd-a583-699ddecbbbaf")
                Me.columnLookupDataSourceColumnName.ColumnType = ColumnType.DBColumn
                Me.columnLookupDataSourceColumnName.DBIsRequired = False
            End If
            Me.columnLookupDataSourceName = CType(MyBase.Columns("LookupDataSourceName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupDataSourceName) Then
                ' LookupDataSourceName's 128-character limit is not restored.
                Me.columnLookupDataSourceName.DataSourceColumnID = New Guid("455a04b5-1463-4af4-bedb-916fde47b65d")
                Me.columnLookupDataSourceName.ColumnType = ColumnType.DBColumn
                Me.columnLookupDataSourceName.DBIsRequired = False
            End If
            ' CCCID_List, matching InitClass.
            Me.columnLookupDataViewID = CType(MyBase.Columns("LookupDataViewID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupDataViewID) Then
                ' ColumnType.DBColumn is assigned below, as everywhere in this method.
                Me.columnLookupDataViewID.DataSourceColumnID = New Guid("1dcd08af-63f0-48a3-a321-4c0b868729eb")
                Me.columnLookupDataViewID.ColumnType = ColumnType.DBColumn
                Me.columnLookupDataViewID.DBIsRequired = False
            End If
            Me.columnLookupMicroService = CType(MyBase.Columns("LookupMicroService"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupMicroService) Then
                ' LookupMicroService's 50-character limit is not restored.
                Me.columnLookupMicroService.DataSourceColumnID = New Guid("a47eb726-efc8-4745-90ca-05c8ecf8cd25")
                Me.columnLookupMicroService.ColumnType = ColumnType.DBColumn
                Me.columnLookupMicroService.DBIsRequired = False
            End If
            Me.columnLookupType = CType(MyBase.Columns("LookupType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnLookupType) Then
                ' LookupType's Byte type comes from the found column.
                Me.columnLookupType.DataSourceColumnID = New Guid("b38f9100-2156-44eb-8244-aba48ba038ca")
                Me.columnLookupType.ColumnType = ColumnType.DBColumn
                Me.columnLookupType.DBIsRequired = False
            End If
            Me.columnMaxTextLength = CType(MyBase.Columns("MaxTextLength"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnMaxTextLength) Then
                ' MaxTextLength's Short type comes from the found column. If the found column is
                ' an Integer column instead, values above 32767 would be accepted.
                Me.columnMaxTextLength.DataSourceColumnID = New Guid("c7afce8c-3f7d-443b-aadc-21c0219a37e7")
                Me.columnMaxTextLength.ColumnType = ColumnType.DBColumn
                Me.columnMaxTextLength.DBIsRequired = False
            End If
            Me.columnOptimiseFieldWidth = CType(MyBase.Columns("OptimiseFieldWidth"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnOptimiseFieldWidth) Then
                ' OptimiseFieldWidth gets its GUID and flags back.
                Me.columnOptimiseFieldWidth.DataSourceColumnID = New Guid("dc104577-885c-40a3-b6a2-9087ef6e3bf9")
                Me.columnOptimiseFieldWidth.ColumnType = ColumnType.DBColumn
                Me.columnOptimiseFieldWidth.DBIsRequired = False
            End If
            ' CCCID_List, matching InitClass.
            Me.columnOriginalMaxTextLength = CType(MyBase.Columns("OriginalMaxTextLength"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnOriginalMaxTextLength) Then
                ' ColumnType.DBColumn is assigned below. The Short type is not checked.
                Me.columnOriginalMaxTextLength.DataSourceColumnID = New Guid("4f66ce92-8f2e-4f4d-a194-d492327b1f85")
                Me.columnOriginalMaxTextLength.ColumnType = ColumnType.DBColumn
                Me.columnOriginalMaxTextLength.DBIsRequired = False
            End If
            Me.columnPermissionLookupField_Column = CType(MyBase.Columns("PermissionLookupField_Column"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnPermissionLookupField_Column) Then
                ' PermissionLookupField_Column's 128-character limit is not restored.
                Me.columnPermissionLookupField_Column.DataSourceColumnID = New Guid("8045a44e-81c0-4379-b2ff-4290afba561a")
                Me.columnPermissionLookupField_Column.ColumnType = ColumnType.DBColumn
                Me.columnPermissionLookupField_Column.DBIsRequired = False
            End If
            Me.columnPermissionLookupField_Database = CType(MyBase.Columns("PermissionLookupField_Database"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnPermissionLookupField_Database) Then
                ' PermissionLookupField_Database's 128-character limit is not restored.
                Me.columnPermissionLookupField_Database.DataSourceColumnID = New Guid("3a4b99a0-3796-4498-b23d-eb819aeccae0")
                Me.columnPermissionLookupField_Database.ColumnType = ColumnType.DBColumn
                Me.columnPermissionLookupField_Database.DBIsRequired = False
            End If
            Me.columnPermissionLookupField_Table = CType(MyBase.Columns("PermissionLookupField_Table"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnPermissionLookupField_Table) Then
                ' PermissionLookupField_Table's 128-character limit is not restored.
                Me.columnPermissionLookupField_Table.DataSourceColumnID = New Guid("e434a77a-6557-4495-9ac9-57abce15c5d5")
                Me.columnPermissionLookupField_Table.ColumnType = ColumnType.DBColumn
                Me.columnPermissionLookupField_Table.DBIsRequired = False
            End If
            ' CCCID_List, matching InitClass.
            Me.columnPermissionsRequired = CType(MyBase.Columns("PermissionsRequired"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnPermissionsRequired) Then
                ' ColumnType.DBColumn is assigned below, matching InitClass.
                Me.columnPermissionsRequired.DataSourceColumnID = New Guid("ed063804-5fde-488a-9adf-ba443f86206a")
                Me.columnPermissionsRequired.ColumnType = ColumnType.DBColumn
                Me.columnPermissionsRequired.DBIsRequired = False
            End If
            Me.columnRangeMaxValue = CType(MyBase.Columns("RangeMaxValue"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnRangeMaxValue) Then
                ' RangeMaxValue's 255-character limit is not restored.
                Me.columnRangeMaxValue.DataSourceColumnID = New Guid("29909d2d-5026-4910-bc41-ff918390ef63")
                Me.columnRangeMaxValue.ColumnType = ColumnType.DBColumn
                Me.columnRangeMaxValue.DBIsRequired = False
            End If
            Me.columnRangeMinValue = CType(MyBase.Columns("RangeMinValue"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnRangeMinValue) Then
                ' RangeMinValue's 255-character limit is not restored.
                Me.columnRangeMinValue.DataSourceColumnID = New Guid("33fe9bb3-cf6a-4e8a-b65e-d17f538cc45a")
                Me.columnRangeMinValue.ColumnType = ColumnType.DBColumn
                Me.columnRangeMinValue.DBIsRequired = False
            End If
            Me.columnShouldShowByDefault = CType(MyBase.Columns("ShouldShowByDefault"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnShouldShowByDefault) Then
                Me.columnShouldShowByDefault.DataSourceColumnID = New Guid("122f4b0d-6953-41bd-bf5c-c5e73e6b6398")
                Me.columnShouldShowByDefault.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for ShouldShowByDefault, matching InitClass.
                Me.columnShouldShowByDefault.DBIsRequired = True
            End If
            Me.columnShouldTruncateText = CType(MyBase.Columns("ShouldTruncateText"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnShouldTruncateText) Then
                ' ShouldTruncateText keeps DBIsRequired False.
                Me.columnShouldTruncateText.DataSourceColumnID = New Guid("77a31a39-802d-4030-b94b-7d93b7147f6d")
                Me.columnShouldTruncateText.ColumnType = ColumnType.DBColumn
                Me.columnShouldTruncateText.DBIsRequired = False
            End If
            Me.columnSupportsSpellChecking = CType(MyBase.Columns("SupportsSpellChecking"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnSupportsSpellChecking) Then
                Me.columnSupportsSpellChecking.DataSourceColumnID = New Guid("44355237-0eda-4b25-a549-b26db4d621a2")
                Me.columnSupportsSpellChecking.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True for SupportsSpellChecking, the last of the True columns in
                ' this method.
                Me.columnSupportsSpellChecking.DBIsRequired = True
            End If
            Me.columnTextAlignID = CType(MyBase.Columns("TextAlignID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextAlignID) Then
                ' TextAlignID gets its GUID and flags back.
                Me.columnTextAlignID.DataSourceColumnID = New Guid("31f385a3-8095-4cd6-b48d-863538ecb41b")
                Me.columnTextAlignID.ColumnType = ColumnType.DBColumn
                Me.columnTextAlignID.DBIsRequired = False
            End If
            Me.columnTextBackColour = CType(MyBase.Columns("TextBackColour"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextBackColour) Then
                ' TextBackColour gets its GUID and flags back.
                Me.columnTextBackColour.DataSourceColumnID = New Guid("64fc1cb2-b3fb-4d2e-9dbd-ae3776f636b8")
                Me.columnTextBackColour.ColumnType = ColumnType.DBColumn
                Me.columnTextBackColour.DBIsRequired = False
            End If
            Me.columnTextCaseID = CType(MyBase.Columns("TextCaseID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextCaseID) Then
                ' TextCaseID gets its GUID and flags back.
                Me.columnTextCaseID.DataSourceColumnID = New Guid("ae60c00b-bf34-48d3-ba80-1e5f521043d7")
                Me.columnTextCaseID.ColumnType = ColumnType.DBColumn
                Me.columnTextCaseID.DBIsRequired = False
            End If
            Me.columnTextFieldFormat = CType(MyBase.Columns("TextFieldFormat"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextFieldFormat) Then
                ' TextFieldFormat's 128-character limit is not restored.
                Me.columnTextFieldFormat.DataSourceColumnID = New Guid("a729bf27-e1be-4d7b-a2d0-f8f967c0c2b0")
                Me.columnTextFieldFormat.ColumnType = ColumnType.DBColumn
                Me.columnTextFieldFormat.DBIsRequired = False
            End If
            Me.columnTextFieldHeight = CType(MyBase.Columns("TextFieldHeight"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextFieldHeight) Then
                ' TextFieldHeight's Integer type comes from the found column.
                Me.columnTextFieldHeight.DataSourceColumnID = New Guid("e284571e-a96d-476c-bfb1-397696623a38")
                Me.columnTextFieldHeight.ColumnType = ColumnType.DBColumn
                Me.columnTextFieldHeight.DBIsRequired = False
            End If
            Me.columnTextFontColour = CType(MyBase.Columns("TextFontColour"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextFontColour) Then
                ' TextFontColour gets its GUID and flags back.
                Me.columnTextFontColour.DataSourceColumnID = New Guid("0abdce64-7968-4c1d-805a-255b0be5e41e")
                Me.columnTextFontColour.ColumnType = ColumnType.DBColumn
                Me.columnTextFontColour.DBIsRequired = False
            End If
            Me.columnTextFontName = CType(MyBase.Columns("TextFontName"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextFontName) Then
                ' TextFontName's 32-character limit is not restored.
                Me.columnTextFontName.DataSourceColumnID = New Guid("2440be5f-5c5e-44f0-bfc0-e8bb4f714461")
                Me.columnTextFontName.ColumnType = ColumnType.DBColumn
                Me.columnTextFontName.DBIsRequired = False
            End If
            Me.columnTextFontSize = CType(MyBase.Columns("TextFontSize"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextFontSize) Then
                ' TextFontSize's Short type comes from the found column.
                Me.columnTextFontSize.DataSourceColumnID = New Guid("af2269fc-dcc2-45e0-983d-f796479c129e")
                Me.columnTextFontSize.ColumnType = ColumnType.DBColumn
                Me.columnTextFontSize.DBIsRequired = False
            End If
            Me.columnTextIsBold = CType(MyBase.Columns("TextIsBold"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextIsBold) Then
                ' TextIsBold gets its GUID and flags back.
                Me.columnTextIsBold.DataSourceColumnID = New Guid("557ca97e-6b84-4f9a-9bda-d4e9656e7f62")
                Me.columnTextIsBold.ColumnType = ColumnType.DBColumn
                Me.columnTextIsBold.DBIsRequired = False
            End If
            Me.columnTextIsItalic = CType(MyBase.Columns("TextIsItalic"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextIsItalic) Then
                ' TextIsItalic gets its GUID and flags back.
                Me.columnTextIsItalic.DataSourceColumnID = New Guid("9aed64fc-9ed0-4814-a78c-5382855ae194")
                Me.columnTextIsItalic.ColumnType = ColumnType.DBColumn
                Me.columnTextIsItalic.DBIsRequired = False
            End If
            Me.columnTextIsUnderline = CType(MyBase.Columns("TextIsUnderline"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnTextIsUnderline) Then
                ' TextIsUnderline gets its GUID and flags back.
                Me.columnTextIsUnderline.DataSourceColumnID = New Guid("e32eb006-830e-4326-87ec-e51ed51736f3")
                Me.columnTextIsUnderline.ColumnType = ColumnType.DBColumn
                Me.columnTextIsUnderline.DBIsRequired = False
            End If
            Me.columnUICodeDataType = CType(MyBase.Columns("UICodeDataType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnUICodeDataType) Then
                ' UICodeDataType's 50-character limit is not restored.
                Me.columnUICodeDataType.DataSourceColumnID = New Guid("8cd1de98-a2f1-4952-b26a-745e52dbc26f")
                Me.columnUICodeDataType.ColumnType = ColumnType.DBColumn
                Me.columnUICodeDataType.DBIsRequired = False
            End If
            Me.columnUnderlyingDataSourceColumnID = CType(MyBase.Columns("UnderlyingDataSourceColumnID"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnUnderlyingDataSourceColumnID) Then
                ' The Guid type and DBNull rule of UnderlyingDataSourceColumnID come from the
                ' found column.
                Me.columnUnderlyingDataSourceColumnID.DataSourceColumnID = New Guid("8e2a1c64-de4d-4fee-a108-5ab05d383249")
                Me.columnUnderlyingDataSourceColumnID.ColumnType = ColumnType.DBColumn
                Me.columnUnderlyingDataSourceColumnID.DBIsRequired = False
            End If
            Me.columnUseOfflineOrOnlineData = CType(MyBase.Columns("UseOfflineOrOnlineData"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnUseOfflineOrOnlineData) Then
                ' UseOfflineOrOnlineData gets its GUID and flags back.
                Me.columnUseOfflineOrOnlineData.DataSourceColumnID = New Guid("d8d023e3-5508-44f2-a77f-e6296fbdf007")
                Me.columnUseOfflineOrOnlineData.ColumnType = ColumnType.DBColumn
                Me.columnUseOfflineOrOnlineData.DBIsRequired = False
            End If
            Me.columnValidationExpression = CType(MyBase.Columns("ValidationExpression"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnValidationExpression) Then
                ' ValidationExpression's 500-character limit is not restored.
                Me.columnValidationExpression.DataSourceColumnID = New Guid("0d0f2ca7-7234-4661-9853-c94c508ffbf4")
                Me.columnValidationExpression.ColumnType = ColumnType.DBColumn
                Me.columnValidationExpression.DBIsRequired = False
            End If
            Me.columnValidationRegex = CType(MyBase.Columns("ValidationRegex"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnValidationRegex) Then
                ' ValidationRegex's 8000-character limit is not restored.
                Me.columnValidationRegex.DataSourceColumnID = New Guid("8d3c9f51-7e5d-4ba7-84d6-c0821544d085")
                Me.columnValidationRegex.ColumnType = ColumnType.DBColumn
                Me.columnValidationRegex.DBIsRequired = False
            End If
            Me.columnValidationRegexEnforcementLevel = CType(MyBase.Columns("ValidationRegexEnforcementLevel"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnValidationRegexEnforcementLevel) Then
                ' ValidationRegexEnforcementLevel's 50-character limit is not restored.
                Me.columnValidationRegexEnforcementLevel.DataSourceColumnID = New Guid("d7cadc24-3d90-46b4-9601-d2e46c0c666f")
                Me.columnValidationRegexEnforcementLevel.ColumnType = ColumnType.DBColumn
                Me.columnValidationRegexEnforcementLevel.DBIsRequired = False
            End If
            Me.columnValidationRegexMessage = CType(MyBase.Columns("ValidationRegexMessage"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnValidationRegexMessage) Then
                ' ValidationRegexMessage's 255-character limit is not restored.
                Me.columnValidationRegexMessage.DataSourceColumnID = New Guid("854ac321-acad-4520-911e-5f7289c04ea9")
                Me.columnValidationRegexMessage.ColumnType = ColumnType.DBColumn
                Me.columnValidationRegexMessage.DBIsRequired = False
            End If
            Me.columnValidationRegexRuleType = CType(MyBase.Columns("ValidationRegexRuleType"), FENSALIXDataColumn)
            If Not IsNothing(Me.columnValidationRegexRuleType) Then
                ' Last block. After it, every field holds the column now named in Columns or
                ' Nothing, with matching GUIDs and flags, but without the MaxLength and
                ' AllowDBNull settings made in InitClass.
                Me.columnValidationRegexRuleType.DataSourceColumnID = New Guid("c180098e-2661-4165-929d-ed3c7188bc96")
                Me.columnValidationRegexRuleType.ColumnType = ColumnType.DBColumn
                Me.columnValidationRegexRuleType.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called once, from the constructor. For each column it creates the object with its fixed
    ''' GUID, adds it to Columns, then sets ColumnType, DBIsRequired and sometimes MaxLength. The
    ''' key constraint and a first InitVars call come last. Columns are added in the order written,
    ''' which sets each column's ordinal at construction: AllowPermissions is 0 and
    ''' AlternativeCaption is 1.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is added. Every column added below is still read through the
        ' Nothing checks in InitVars and the lookups by name in the accessors, so code that uses
        ' these columns should expect that one can be absent.
        Me.CanRemoveColumnsNotNeeded = True

        ' Byte column, so it holds values from 0 to 255. Assigning 256 is rejected when the value
        ' is set. Like every column here, its GUID must match the one InitVars assigns under the
        ' same name.
        Me.columnAllowPermissions = New FENSALIXDataColumn("AllowPermissions",
                                              GetType(Byte), Nothing, MappingType.Element, New Guid("4e74d09e-d22e-48a7-9d06-88d27de869fc"))
        ' Adding the column sets its Table to Me. From here on the test at the top of InitVars is
        ' False, which is why the final InitVars call skips its rebinding branch.
        MyBase.Columns.Add(Me.columnAllowPermissions)
        ' ColumnType and DBIsRequired are set only after Add in every block, so the column is
        ' already part of the table when they are set.
        Me.columnAllowPermissions.ColumnType = ColumnType.DBColumn
        ' One of 15 columns whose DBIsRequired is True. Each of them is read through a plain
        ' accessor.
        Me.columnAllowPermissions.DBIsRequired = True
        ' Text of at most 128 characters. Setting a 129-character string is rejected.
        Me.columnAlternativeCaption = New FENSALIXDataColumn("AlternativeCaption", GetType(String),
                                                     Nothing, MappingType.Element, New Guid("8d294b87-6ee5-4e68-aa5e-6964dc42767e"))
        ' Columns.Add throws DuplicateNameException if a column of the same name is already
        ' present, so each name may appear only once in this method.
        MyBase.Columns.Add(Me.columnAlternativeCaption)
        Me.columnAlternativeCaption.ColumnType = ColumnType.DBColumn
        Me.columnAlternativeCaption.DBIsRequired = False
        ' MaxLength applies to the String type of this column. Setting it here, after Add, still
        ' binds it to every row value written later.
        Me.columnAlternativeCaption.MaxLength = 128
        ' Despite its name, this column holds an Integer, not a byte array.
        Me.columnByteArrayFieldType = New FENSALIXDataColumn("ByteArrayFieldType", GetType(Integer),
                                                     Nothing, MappingType.Element, New Guid("95a52316-a37e-4690-992c-244e9a6183df"))
        ' ByteArrayFieldType is added as Integer. A row value of 3000000000 is outside Int32 and
        ' is refused on assignment.
        MyBase.Columns.Add(Me.columnByteArrayFieldType)
        Me.columnByteArrayFieldType.ColumnType = ColumnType.DBColumn
        Me.columnByteArrayFieldType.DBIsRequired = False
        ' Boolean column. DBIsRequired is False, and AllowDBNull keeps its default, so DBNull is
        ' accepted.
        Me.columnCanExpandFieldWidth = New FENSALIXDataColumn("CanExpandFieldWidth",
                                                      GetType(Boolean), Nothing, MappingType.Element, New Guid("8eb9dfc8-fb62-4c22-9015-d78a34507ca2"))
        ' Boolean column. A value given as the string "True" is converted by DataColumn on
        ' assignment, and "yes" is refused.
        MyBase.Columns.Add(Me.columnCanExpandFieldWidth)
        Me.columnCanExpandFieldWidth.ColumnType = ColumnType.DBColumn
        Me.columnCanExpandFieldWidth.DBIsRequired = False
        ' Text of at most 128 characters.
        Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing,
                                          MappingType.Element, New Guid("d8c5271a-61d7-4ee4-8067-6147e606c49f"))
        MyBase.Columns.Add(Me.columnCaption)
        Me.columnCaption.ColumnType = ColumnType.DBColumn
        Me.columnCaption.DBIsRequired = False
        ' Caption, AlternativeCaption and DataSource all share the 128-character limit.
        Me.columnCaption.MaxLength = 128
        ' Text of at most 50 characters.
        Me.columnCodeDataType = New FENSALIXDataColumn("CodeDataType",
                                               GetType(String), Nothing, MappingType.Element, New Guid("fc2783fd-8a03-4e60-aa84-702c1218cf1d"))
        MyBase.Columns.Add(Me.columnCodeDataType)
        Me.columnCodeDataType.ColumnType = ColumnType.DBColumn
        Me.columnCodeDataType.DBIsRequired = False
        ' A 50-character value passes this limit, and 51 characters fail on assignment.
        Me.columnCodeDataType.MaxLength = 50
        ' Byte column with values from 0 to 255.
        Me.columnColumnBulkUpdateAvailability = New FENSALIXDataColumn("ColumnBulkUpdateAvailability",
                                                               GetType(Byte), Nothing, MappingType.Element, New Guid("5c3a6fea-4d2d-4724-9878-f3d70cca76e5"))
        ' Byte column. Negative values are refused, for example -1.
        MyBase.Columns.Add(Me.columnColumnBulkUpdateAvailability)
        Me.columnColumnBulkUpdateAvailability.ColumnType = ColumnType.DBColumn
        Me.columnColumnBulkUpdateAvailability.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnColumnCategoryText = New FENSALIXDataColumn("ColumnCategoryText",
                                                     GetType(String), Nothing, MappingType.Element, New Guid("75cfddc2-3ac4-40d8-8c36-86cdadb60c94"))
        MyBase.Columns.Add(Me.columnColumnCategoryText)
        Me.columnColumnCategoryText.ColumnType = ColumnType.DBColumn
        Me.columnColumnCategoryText.DBIsRequired = False
        ' The same 50-character limit as CodeDataType. A 51-character category text is refused.
        Me.columnColumnCategoryText.MaxLength = 50
        ' No MaxLength is set, so the in-memory column accepts text of any length.
        Me.columnColumnExpressionText = New FENSALIXDataColumn("ColumnExpressionText",
                                                       GetType(String), Nothing, MappingType.Element, New Guid("55287f08-f535-4fc9-ab4c-cc3cda86e82b"))
        ' No MaxLength follows, so this is one of the unbounded text columns.
        MyBase.Columns.Add(Me.columnColumnExpressionText)
        Me.columnColumnExpressionText.ColumnType = ColumnType.DBColumn
        Me.columnColumnExpressionText.DBIsRequired = False
        ' No MaxLength is set, like ColumnExpressionText.
        Me.columnColumnExpressionTextMySQL = New FENSALIXDataColumn("ColumnExpressionTextMySQL",
                                                            GetType(String), Nothing, MappingType.Element, New Guid("5b44ce60-c2e9-43fd-902f-a566554db540"))
        ' Unbounded text, like ColumnExpressionText above.
        MyBase.Columns.Add(Me.columnColumnExpressionTextMySQL)
        Me.columnColumnExpressionTextMySQL.ColumnType = ColumnType.DBColumn
        Me.columnColumnExpressionTextMySQL.DBIsRequired = False
        ' Byte column named ColumnType. It is a different thing from the ColumnType property each
        ' column object carries, which is set on the line below to Data.
        Me.columnColumnType = New FENSALIXDataColumn("ColumnType", GetType(Byte), Nothing,
                                             MappingType.Element, New Guid("58bdeaf9-0e02-4415-8852-3ffde19f813e"))
        ' The column added here is named ColumnType. FindColumn("ColumnType") and
        ' Columns("ColumnType") both refer to it by that name.
        MyBase.Columns.Add(Me.columnColumnType)
        ' Assigns the column object's ColumnType property. The code uses DBColumn for every column
        ' in this method.
        Me.columnColumnType.ColumnType = ColumnType.DBColumn
        Me.columnColumnType.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing,
                                            MappingType.Element, New Guid("e6041704-5965-45f4-b34f-e670e6164bf8"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = False
        ' CreatedBy is text limited to 50 characters. A 51-character user name is refused on
        ' assignment.
        Me.columnCreatedBy.MaxLength = 50
        ' DateTime column.
        Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(DateTime),
                                              Nothing, MappingType.Element, New Guid("7a05fd91-2f68-46a9-9829-f3dfdcb33990"))
        ' DateTime column with DBNull allowed. No default value is set, so a new row holds DBNull
        ' here.
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
        ' The first DisplayText column. DataSourceIsFixed, DataSourceName and DBColumnTypeToUse
        ' are the others, and InitVars must keep the same type for each of them.
        Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing,
                                             MappingType.Element, New Guid("0c5a3df3-11b3-48c4-9254-3c4cb17831a7"))
        MyBase.Columns.Add(Me.columnDataSource)
        Me.columnDataSource.ColumnType = ColumnType.DBColumn
        Me.columnDataSource.DBIsRequired = False
        ' DataSource's limit is 128 characters, so a 129-character value is refused on assignment.
        Me.columnDataSource.MaxLength = 128
        ' The key column. It is the only one here whose AllowDBNull is set, and the primary key
        ' constraint at the end of InitClass is built over this column object.
        Me.columnDataSourceColumnID = New FENSALIXDataColumn("DataSourceColumnID",
                                                     GetType(Guid), Nothing, MappingType.Element, New Guid("3c25693e-3654-459b-95af-86ddebad67c4"))
        ' The key column is added before the constraint at the end of this method, which needs it
        ' to belong to this table.
        MyBase.Columns.Add(Me.columnDataSourceColumnID)
        Me.columnDataSourceColumnID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceColumnID.DBIsRequired = True
        ' DBIsRequired True on the other columns does not change AllowDBNull. Only this column
        ' rejects DBNull in memory.
        Me.columnDataSourceColumnID.AllowDBNull = False
        ' Text of at most 128 characters. DBIsRequired is True, but DBNull is still accepted in
        ' memory.
        Me.columnDataSourceColumnName = New FENSALIXDataColumn("DataSourceColumnName",
                                                       GetType(String), Nothing, MappingType.Element, New Guid("c0174b3e-aa2d-441e-9681-5dd985d6e4d7"))
        ' DataSourceColumnName is text. Its DBIsRequired True has no effect on in-memory DBNull
        ' here.
        MyBase.Columns.Add(Me.columnDataSourceColumnName)
        Me.columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceColumnName.DBIsRequired = True
        ' A 128-character column name passes, and a 129-character one is refused.
        Me.columnDataSourceColumnName.MaxLength = 128
        ' Guid column. DBIsRequired is True, but AllowDBNull keeps its default.
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing,
                                               MappingType.Element, New Guid("18a9ca54-dff7-428c-9251-9316c548036c"))
        ' DataSourceID is a Guid column. It is separate from the fixed DataSourceID property of
        ' this class.
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = True
        ' Boolean column marked DisplayText.
        Me.columnDataSourceIsFixed = New FENSALIXDataColumn("DataSourceIsFixed",
                                                    GetType(Boolean), Nothing, MappingType.Element, New Guid("0e6b5044-5cb7-4ba9-bd69-7a59a88ceb25"))
        ' Boolean column with DBNull allowed.
        MyBase.Columns.Add(Me.columnDataSourceIsFixed)
        Me.columnDataSourceIsFixed.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceIsFixed.DBIsRequired = False
        ' DisplayText column of at most 128 characters.
        Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String),
                                                 Nothing, MappingType.Element, New Guid("5eac13c7-63ad-4305-a96c-62485c9ae6cd"))
        MyBase.Columns.Add(Me.columnDataSourceName)
        Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceName.DBIsRequired = False
        ' The same 128-character limit as DataSource.
        Me.columnDataSourceName.MaxLength = 128
        ' Guid column. DBNull is allowed.
        Me.columnDataSourceSharedColumnID = New FENSALIXDataColumn("DataSourceSharedColumnID",
                                                           GetType(Guid), Nothing, MappingType.Element, New Guid("b6dec964-b692-48e0-a488-df8f02b0ed01"))
        ' Guid column. A new row holds DBNull here until a value is set.
        MyBase.Columns.Add(Me.columnDataSourceSharedColumnID)
        Me.columnDataSourceSharedColumnID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceSharedColumnID.DBIsRequired = False
        ' Byte column with values from 0 to 255.
        Me.columnDateTimeOptions = New FENSALIXDataColumn("DateTimeOptions", GetType(Byte),
                                                  Nothing, MappingType.Element, New Guid("a026495d-4b58-415a-9a9a-7490ca12d5ce"))
        ' Byte column. Values 0 to 255 are accepted.
        MyBase.Columns.Add(Me.columnDateTimeOptions)
        Me.columnDateTimeOptions.ColumnType = ColumnType.DBColumn
        Me.columnDateTimeOptions.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnDBColumnType = New FENSALIXDataColumn("DBColumnType", GetType(String),
                                               Nothing, MappingType.Element, New Guid("5185426f-9c40-4535-a0f1-c72f7400325a"))
        MyBase.Columns.Add(Me.columnDBColumnType)
        Me.columnDBColumnType.ColumnType = ColumnType.DBColumn
        Me.columnDBColumnType.DBIsRequired = False
        ' A 50-character type name passes, and 51 characters are refused.
        Me.columnDBColumnType.MaxLength = 50
        ' DisplayText column of at most 140 characters. That is a larger limit than DBColumnType's
        ' 50.
        Me.columnDBColumnTypeToUse = New FENSALIXDataColumn("DBColumnTypeToUse", GetType(String),
                                                    Nothing, MappingType.Element, New Guid("7feac8c2-3754-4ccd-99dc-cbbb358de287"))
        MyBase.Columns.Add(Me.columnDBColumnTypeToUse)
        Me.columnDBColumnTypeToUse.ColumnType = ColumnType.DBColumn
        Me.columnDBColumnTypeToUse.DBIsRequired = False
        ' 140 characters, so a value longer than 50 but no longer than 140 fits here but not in
        ' DBColumnType.
        Me.columnDBColumnTypeToUse.MaxLength = 140
        ' Boolean column holding each row's DBIsRequired value. The column object itself has
        ' DBIsRequired False.
        Me.columnDBIsRequired = New FENSALIXDataColumn("DBIsRequired", GetType(Boolean),
                                               Nothing, MappingType.Element, New Guid("efc0fc33-e55d-4ca9-81da-bf57b9ca22d5"))
        ' Boolean row column named DBIsRequired. Its values are per-row data.
        MyBase.Columns.Add(Me.columnDBIsRequired)
        Me.columnDBIsRequired.ColumnType = ColumnType.DBColumn
        Me.columnDBIsRequired.DBIsRequired = False
        ' Short column with values from -32768 to 32767.
        Me.columnDefaultFieldOrder = New FENSALIXDataColumn("DefaultFieldOrder", GetType(Short),
                                                    Nothing, MappingType.Element, New Guid("57fca1d2-bf4b-4647-a244-f099b81ff372"))
        ' Short column. For example, 32767 is accepted and 32768 is refused.
        MyBase.Columns.Add(Me.columnDefaultFieldOrder)
        Me.columnDefaultFieldOrder.ColumnType = ColumnType.DBColumn
        Me.columnDefaultFieldOrder.DBIsRequired = False
        ' Text of at most 100 characters.
        Me.columnDefaultValue = New FENSALIXDataColumn("DefaultValue", GetType(String), Nothing,
                                               MappingType.Element, New Guid("9125fc82-f524-4a08-bf29-da96e5b88905"))
        MyBase.Columns.Add(Me.columnDefaultValue)
        Me.columnDefaultValue.ColumnType = ColumnType.DBColumn
        Me.columnDefaultValue.DBIsRequired = False
        ' A 100-character default passes, and 101 characters are refused.
        Me.columnDefaultValue.MaxLength = 100
        ' No MaxLength is set, so text of any length is accepted in memory.
        Me.columnDescriptiveText = New FENSALIXDataColumn("DescriptiveText", GetType(String),
                                                  Nothing, MappingType.Element, New Guid("1a46de7b-816d-4e93-8055-c15a2b66b7a2"))
        ' Unbounded text column.
        MyBase.Columns.Add(Me.columnDescriptiveText)
        Me.columnDescriptiveText.ColumnType = ColumnType.DBColumn
        Me.columnDescriptiveText.DBIsRequired = False
        ' Text of at most 100 characters.
        Me.columnEnumName = New FENSALIXDataColumn("EnumName", GetType(String), Nothing,
                                           MappingType.Element, New Guid("7711572a-ede1-4d0e-b772-2e5188a90d0a"))
        MyBase.Columns.Add(Me.columnEnumName)
        Me.columnEnumName.ColumnType = ColumnType.DBColumn
        Me.columnEnumName.DBIsRequired = False
        ' A 100-character enum name passes, and 101 characters are refused.
        Me.columnEnumName.MaxLength = 100
        ' Boolean column with DBIsRequired True.
        Me.columnExcludeInMySQL = New FENSALIXDataColumn("ExcludeInMySQL", GetType(Boolean),
                                                 Nothing, MappingType.Element, New Guid("1cd30cea-882c-4446-a6f7-cb5a01d0df47"))
        MyBase.Columns.Add(Me.columnExcludeInMySQL)
        Me.columnExcludeInMySQL.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True, yet AllowDBNull keeps its default of True.
        Me.columnExcludeInMySQL.DBIsRequired = True
        ' Integer column.
        Me.columnExpandedFieldWidth = New FENSALIXDataColumn("ExpandedFieldWidth",
                                                     GetType(Integer), Nothing, MappingType.Element, New Guid("d50f09c7-34c4-4df7-b749-8522b1147c6f"))
        ' Integer column with DBNull allowed.
        MyBase.Columns.Add(Me.columnExpandedFieldWidth)
        Me.columnExpandedFieldWidth.ColumnType = ColumnType.DBColumn
        Me.columnExpandedFieldWidth.DBIsRequired = False
        ' Text of at most 100 characters.
        Me.columnFeatureFlag = New FENSALIXDataColumn("FeatureFlag", GetType(String),
                                              Nothing, MappingType.Element, New Guid("4356cbcb-99ff-4222-a01d-131a1ee24c1b"))
        MyBase.Columns.Add(Me.columnFeatureFlag)
        Me.columnFeatureFlag.ColumnType = ColumnType.DBColumn
        Me.columnFeatureFlag.DBIsRequired = False
        ' FeatureFlag shares the 100-character limit with DefaultValue and EnumName.
        Me.columnFeatureFlag.MaxLength = 100
        ' Integer column.
        Me.columnFieldWidth = New FENSALIXDataColumn("FieldWidth", GetType(Integer),
                                             Nothing, MappingType.Element, New Guid("15aed344-18fa-4e7e-ada5-2fb85086d204"))
        ' Integer column with DBNull allowed.
        MyBase.Columns.Add(Me.columnFieldWidth)
        Me.columnFieldWidth.ColumnType = ColumnType.DBColumn
        Me.columnFieldWidth.DBIsRequired = False
        ' Byte column with values from 0 to 255.
        Me.columnGenerateCode = New FENSALIXDataColumn("GenerateCode", GetType(Byte), Nothing,
                                               MappingType.Element, New Guid("31cd6d9e-007e-44ef-ad8b-3f8680128ebb"))
        ' Byte column with values from 0 to 255.
        MyBase.Columns.Add(Me.columnGenerateCode)
        Me.columnGenerateCode.ColumnType = ColumnType.DBColumn
        Me.columnGenerateCode.DBIsRequired = False
        ' Boolean column with DBIsRequired True.
        Me.columnHasLocalCopyOfValue = New FENSALIXDataColumn("HasLocalCopyOfValue",
                                                      GetType(Boolean), Nothing, MappingType.Element, New Guid("c89c93b2-55e6-42fc-8410-5b77b18e8d80"))
        MyBase.Columns.Add(Me.columnHasLocalCopyOfValue)
        Me.columnHasLocalCopyOfValue.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. A new row still starts with DBNull here, because no DefaultValue is
        ' set.
        Me.columnHasLocalCopyOfValue.DBIsRequired = True
        ' Boolean column.
        Me.columnIsAutonumber = New FENSALIXDataColumn("IsAutonumber", GetType(Boolean),
                                               Nothing, MappingType.Element, New Guid("32440513-eff7-451b-a02c-ed0a96f5573d"))
        MyBase.Columns.Add(Me.columnIsAutonumber)
        Me.columnIsAutonumber.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnIsAutonumber.DBIsRequired = False
        ' Boolean column with DBIsRequired True.
        Me.columnIsCompressed = New FENSALIXDataColumn("IsCompressed", GetType(Boolean), Nothing,
                                               MappingType.Element, New Guid("1bb2dbb1-5874-4845-a3ac-329afbc8f22a"))
        MyBase.Columns.Add(Me.columnIsCompressed)
        Me.columnIsCompressed.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsCompressed.DBIsRequired = True
        ' Boolean column with DBIsRequired True.
        Me.columnIsDescriptionColumn = New FENSALIXDataColumn("IsDescriptionColumn",
                                                      GetType(Boolean), Nothing, MappingType.Element, New Guid("ee1a2867-47e7-4dfc-8bf6-ba721a9278ba"))
        MyBase.Columns.Add(Me.columnIsDescriptionColumn)
        Me.columnIsDescriptionColumn.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsDescriptionColumn.DBIsRequired = True
        ' Boolean column with DBIsRequired False.
        Me.columnIsEncrypted = New FENSALIXDataColumn("IsEncrypted", GetType(Boolean),
                                              Nothing, MappingType.Element, New Guid("9fb5f4f7-a4c1-4d6a-b0f1-b2e043e6858d"))
        MyBase.Columns.Add(Me.columnIsEncrypted)
        Me.columnIsEncrypted.ColumnType = ColumnType.DBColumn
        ' DBIsRequired False.
        Me.columnIsEncrypted.DBIsRequired = False
        ' Boolean column with DBIsRequired True.
        Me.columnIsHiddenField = New FENSALIXDataColumn("IsHiddenField", GetType(Boolean),
                                                Nothing, MappingType.Element, New Guid("73466c33-c57d-47a9-a8b5-2ae6ed993db6"))
        MyBase.Columns.Add(Me.columnIsHiddenField)
        Me.columnIsHiddenField.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsHiddenField.DBIsRequired = True
        ' Text of at most 1000 characters, marked CCCID_List. InitVars must set the same
        ' ColumnType.
        Me.columnIsHiddenScreenContext = New FENSALIXDataColumn("IsHiddenScreenContext",
                                                        GetType(String), Nothing, MappingType.Element, New Guid("997072d1-7b1e-432a-b7c2-0354677351e3"))
        MyBase.Columns.Add(Me.columnIsHiddenScreenContext)
        Me.columnIsHiddenScreenContext.ColumnType = ColumnType.DBColumn
        Me.columnIsHiddenScreenContext.DBIsRequired = False
        ' 1000 characters, shared by the three screen-context text columns.
        Me.columnIsHiddenScreenContext.MaxLength = 1000
        ' Boolean column with DBIsRequired True.
        Me.columnIsLinkLinkedTableInnerJoin = New FENSALIXDataColumn("IsLinkLinkedTableInnerJoin",
                                                             GetType(Boolean), Nothing, MappingType.Element, New Guid("b082206f-36f2-45e8-94ae-da60be5be7b9"))
        MyBase.Columns.Add(Me.columnIsLinkLinkedTableInnerJoin)
        Me.columnIsLinkLinkedTableInnerJoin.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsLinkLinkedTableInnerJoin.DBIsRequired = True
        ' Boolean column marked CCCID_List. The ColumnType does not follow the .NET type, so both
        ' have to be kept as written here.
        Me.columnIsListOfVals = New FENSALIXDataColumn("IsListOfVals", GetType(Boolean),
                                               Nothing, MappingType.Element, New Guid("e686ee96-6313-4f78-9ecd-ad9893558ee2"))
        MyBase.Columns.Add(Me.columnIsListOfVals)
        Me.columnIsListOfVals.ColumnType = ColumnType.DBColumn
        ' DBIsRequired False.
        Me.columnIsListOfVals.DBIsRequired = False
        ' Boolean column. It holds each row's IsPrimaryKey value and has no tie to this table's
        ' own key constraint.
        Me.columnIsPrimaryKey = New FENSALIXDataColumn("IsPrimaryKey", GetType(Boolean),
                                               Nothing, MappingType.Element, New Guid("01014392-59fd-412d-8d4b-4b8b9d66a658"))
        MyBase.Columns.Add(Me.columnIsPrimaryKey)
        Me.columnIsPrimaryKey.ColumnType = ColumnType.DBColumn
        ' DBIsRequired False. The table's key constraint uses DataSourceColumnID, not this column.
        Me.columnIsPrimaryKey.DBIsRequired = False
        ' Boolean column with DBIsRequired True.
        Me.columnIsReadOnly = New FENSALIXDataColumn("IsReadOnly", GetType(Boolean), Nothing,
                                             MappingType.Element, New Guid("535fd570-02a3-4e2e-9394-5d0ec1928c0e"))
        MyBase.Columns.Add(Me.columnIsReadOnly)
        Me.columnIsReadOnly.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsReadOnly.DBIsRequired = True
        ' Text of at most 1000 characters, marked CCCID_List.
        Me.columnIsReadOnlyScreenContext = New FENSALIXDataColumn("IsReadOnlyScreenContext",
                                                          GetType(String), Nothing, MappingType.Element, New Guid("61647994-d2d7-4bc4-b427-71e209bf27a4"))
        MyBase.Columns.Add(Me.columnIsReadOnlyScreenContext)
        Me.columnIsReadOnlyScreenContext.ColumnType = ColumnType.DBColumn
        Me.columnIsReadOnlyScreenContext.DBIsRequired = False
        ' A 1000-character value passes, and a 1001-character value is refused.
        Me.columnIsReadOnlyScreenContext.MaxLength = 1000
        ' Boolean column marked CCCID_List.
        Me.columnIsRequiredField = New FENSALIXDataColumn("IsRequiredField", GetType(Boolean),
                                                  Nothing, MappingType.Element, New Guid("3d565ede-9833-4179-b1e8-22369249ee9b"))
        MyBase.Columns.Add(Me.columnIsRequiredField)
        Me.columnIsRequiredField.ColumnType = ColumnType.DBColumn
        ' DBIsRequired False.
        Me.columnIsRequiredField.DBIsRequired = False
        ' Text of at most 1000 characters, marked CCCID_List.
        Me.columnIsRequiredScreenContext = New FENSALIXDataColumn("IsRequiredScreenContext",
                                                          GetType(String), Nothing, MappingType.Element, New Guid("6d247871-ee50-4913-abcb-8f6f6ec4e2b4"))
        MyBase.Columns.Add(Me.columnIsRequiredScreenContext)
        Me.columnIsRequiredScreenContext.ColumnType = ColumnType.DBColumn
        Me.columnIsRequiredScreenContext.DBIsRequired = False
        ' The same 1000-character limit as the other screen-context columns.
        Me.columnIsRequiredScreenContext.MaxLength = 1000
        ' Boolean column with DBIsRequired True.
        Me.columnIsUnicodeString = New FENSALIXDataColumn("IsUnicodeString", GetType(Boolean),
                                                  Nothing, MappingType.Element, New Guid("f14c0840-c073-4f76-a7bf-1e44ded5ac7f"))
        MyBase.Columns.Add(Me.columnIsUnicodeString)
        Me.columnIsUnicodeString.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsUnicodeString.DBIsRequired = True
        ' Boolean column with DBIsRequired True.
        Me.columnIsVisible = New FENSALIXDataColumn("IsVisible", GetType(Boolean), Nothing,
                                            MappingType.Element, New Guid("e7e1007c-28f1-4b74-ad9e-76816428831f"))
        MyBase.Columns.Add(Me.columnIsVisible)
        Me.columnIsVisible.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnIsVisible.DBIsRequired = True
        ' Byte column with values from 0 to 255.
        Me.columnLabelAlignID = New FENSALIXDataColumn("LabelAlignID", GetType(Byte), Nothing,
                                               MappingType.Element, New Guid("9929ede8-3d8e-452f-96d4-ab7edba9f524"))
        MyBase.Columns.Add(Me.columnLabelAlignID)
        Me.columnLabelAlignID.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnLabelAlignID.DBIsRequired = False
        ' Integer column.
        Me.columnLabelBackColour = New FENSALIXDataColumn("LabelBackColour", GetType(Integer),
                                                  Nothing, MappingType.Element, New Guid("5b71bbb1-dda0-4935-bcae-1f1d49cabb7b"))
        MyBase.Columns.Add(Me.columnLabelBackColour)
        Me.columnLabelBackColour.ColumnType = ColumnType.DBColumn
        ' Integer column with DBNull allowed.
        Me.columnLabelBackColour.DBIsRequired = False
        ' Decimal column, while TextFieldHeight is Integer. Copying a value from here to there
        ' needs a conversion, and any fraction is lost.
        Me.columnLabelFieldHeight = New FENSALIXDataColumn("LabelFieldHeight",
                                                   GetType(Decimal), Nothing, MappingType.Element, New Guid("b8378a7d-f521-4145-804a-d96d08f99710"))
        MyBase.Columns.Add(Me.columnLabelFieldHeight)
        Me.columnLabelFieldHeight.ColumnType = ColumnType.DBColumn
        ' Decimal column with DBNull allowed. It is the only Decimal column in this table.
        Me.columnLabelFieldHeight.DBIsRequired = False
        ' Integer column.
        Me.columnLabelFontColour = New FENSALIXDataColumn("LabelFontColour", GetType(Integer),
                                                  Nothing, MappingType.Element, New Guid("fbbe16d6-7694-46d1-b032-9714f108cdf3"))
        MyBase.Columns.Add(Me.columnLabelFontColour)
        Me.columnLabelFontColour.ColumnType = ColumnType.DBColumn
        ' Integer column with DBNull allowed.
        Me.columnLabelFontColour.DBIsRequired = False
        ' Text of at most 32 characters.
        Me.columnLabelFontName = New FENSALIXDataColumn("LabelFontName", GetType(String),
                                                Nothing, MappingType.Element, New Guid("30b8f2fb-b840-406a-a842-d8bc5de6877c"))
        MyBase.Columns.Add(Me.columnLabelFontName)
        Me.columnLabelFontName.ColumnType = ColumnType.DBColumn
        Me.columnLabelFontName.DBIsRequired = False
        ' A 32-character font name passes, and 33 characters are refused.
        Me.columnLabelFontName.MaxLength = 32
        ' Short column with values from -32768 to 32767.
        Me.columnLabelFontSize = New FENSALIXDataColumn("LabelFontSize", GetType(Short), Nothing,
                                                MappingType.Element, New Guid("b364f919-d45f-47f9-b291-1edf747a1d69"))
        MyBase.Columns.Add(Me.columnLabelFontSize)
        Me.columnLabelFontSize.ColumnType = ColumnType.DBColumn
        ' Short column with DBNull allowed.
        Me.columnLabelFontSize.DBIsRequired = False
        ' Boolean column.
        Me.columnLabelIsBold = New FENSALIXDataColumn("LabelIsBold", GetType(Boolean),
                                              Nothing, MappingType.Element, New Guid("9a380f51-363e-4cd8-916f-7802e5268386"))
        MyBase.Columns.Add(Me.columnLabelIsBold)
        Me.columnLabelIsBold.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnLabelIsBold.DBIsRequired = False
        ' Boolean column.
        Me.columnLabelIsItalic = New FENSALIXDataColumn("LabelIsItalic", GetType(Boolean),
                                                Nothing, MappingType.Element, New Guid("4a6b6237-99f5-4bdc-ab14-fb26ec9ee45a"))
        MyBase.Columns.Add(Me.columnLabelIsItalic)
        Me.columnLabelIsItalic.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnLabelIsItalic.DBIsRequired = False
        ' Boolean column.
        Me.columnLabelIsUnderline = New FENSALIXDataColumn("LabelIsUnderline", GetType(Boolean),
                                                   Nothing, MappingType.Element, New Guid("493ec634-d2c5-4b87-aa10-d94ee3d2b97d"))
        MyBase.Columns.Add(Me.columnLabelIsUnderline)
        Me.columnLabelIsUnderline.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnLabelIsUnderline.DBIsRequired = False
        ' Byte column with values from 0 to 255.
        Me.columnLabelOrientationID = New FENSALIXDataColumn("LabelOrientationID", GetType(Byte),
                                                     Nothing, MappingType.Element, New Guid("985f7c81-a3d8-41d0-8e9f-ec2b6dd1eb7f"))
        MyBase.Columns.Add(Me.columnLabelOrientationID)
        Me.columnLabelOrientationID.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnLabelOrientationID.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String),
                                                 Nothing, MappingType.Element, New Guid("762bfc96-11f1-45b3-9244-598557dcd3fb"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedBy.DBIsRequired = False
        ' The same 50-character limit as CreatedBy.
        Me.columnLastModifiedBy.MaxLength = 50
        ' DateTime column.
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime),
                                                   Nothing, MappingType.Element, New Guid("950ac609-13d7-413e-92e5-2a9831c0f518"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        ' DateTime column. No default is set, so a new row starts with DBNull here.
        Me.columnLastModifiedDate.DBIsRequired = False
        ' Text of at most 128 characters.
        Me.columnLinkColumnToUseFromLinkedTable = New FENSALIXDataColumn("LinkColumnToUseFromLinkedTable",
                                                                 GetType(String), Nothing, MappingType.Element, New Guid("d78b8a8f-73a0-4f24-ae11-7d3f6ce2e28c"))
        MyBase.Columns.Add(Me.columnLinkColumnToUseFromLinkedTable)
        Me.columnLinkColumnToUseFromLinkedTable.ColumnType = ColumnType.DBColumn
        Me.columnLinkColumnToUseFromLinkedTable.DBIsRequired = False
        ' 128 characters, the limit shared by the Link, Lookup and PermissionLookupField name
        ' columns.
        Me.columnLinkColumnToUseFromLinkedTable.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnLinkDatabaseName = New FENSALIXDataColumn("LinkDatabaseName", GetType(String),
                                                   Nothing, MappingType.Element, New Guid("9c1310f7-66a5-4fa4-a765-3ddee7f3eede"))
        MyBase.Columns.Add(Me.columnLinkDatabaseName)
        Me.columnLinkDatabaseName.ColumnType = ColumnType.DBColumn
        Me.columnLinkDatabaseName.DBIsRequired = False
        ' 128-character limit.
        Me.columnLinkDatabaseName.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnLinkKeyColumnFromThisDataSource = New FENSALIXDataColumn("LinkKeyColumnFromThisDataSource",
                                                                  GetType(String), Nothing, MappingType.Element, New Guid("74ead06b-5419-436d-a55a-1475534c11b1"))
        MyBase.Columns.Add(Me.columnLinkKeyColumnFromThisDataSource)
        Me.columnLinkKeyColumnFromThisDataSource.ColumnType = ColumnType.DBColumn
        Me.columnLinkKeyColumnFromThisDataSource.DBIsRequired = False
        ' 128-character limit.
        Me.columnLinkKeyColumnFromThisDataSource.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnLinkKeyColumnInLinkedTable = New FENSALIXDataColumn("LinkKeyColumnInLinkedTable",
                                                             GetType(String), Nothing, MappingType.Element, New Guid("5943c673-a282-4494-92ac-3cd654e191a4"))
        MyBase.Columns.Add(Me.columnLinkKeyColumnInLinkedTable)
        Me.columnLinkKeyColumnInLinkedTable.ColumnType = ColumnType.DBColumn
        Me.columnLinkKeyColumnInLinkedTable.DBIsRequired = False
        ' 128-character limit.
        Me.columnLinkKeyColumnInLinkedTable.MaxLength = 128
        ' No MaxLength is set, unlike the other Link text columns, which stop at 128 characters.
        Me.columnLinkLinkedTable = New FENSALIXDataColumn("LinkLinkedTable", GetType(String), Nothing,
                                                  MappingType.Element, New Guid("ff8b7274-c38c-46e8-aa0a-b935a71fd4f6"))
        MyBase.Columns.Add(Me.columnLinkLinkedTable)
        Me.columnLinkLinkedTable.ColumnType = ColumnType.DBColumn
        ' No MaxLength line follows this one, so LinkLinkedTable stays unbounded.
        Me.columnLinkLinkedTable.DBIsRequired = False
        ' Byte column with values from 0 to 255.
        Me.columnLoadColumnWhenEditingData = New FENSALIXDataColumn("LoadColumnWhenEditingData",
                                                            GetType(Byte), Nothing, MappingType.Element, New Guid("bf65f00f-b82f-4890-944a-997f341f2010"))
        MyBase.Columns.Add(Me.columnLoadColumnWhenEditingData)
        Me.columnLoadColumnWhenEditingData.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnLoadColumnWhenEditingData.DBIsRequired = False
        ' Text of at most 128 characters.
        Me.columnLookupDatabaseLogicalName = New FENSALIXDataColumn("LookupDatabaseLogicalName",
                                                            GetType(String), Nothing, MappingType.Element, New Guid("296a9f2a-0041-450d-a7bb-7c07eb8a13d4"))
        MyBase.Columns.Add(Me.columnLookupDatabaseLogicalName)
        Me.columnLookupDatabaseLogicalName.ColumnType = ColumnType.DBColumn
        Me.columnLookupDatabaseLogicalName.DBIsRequired = False
        ' 128-character limit.
        Me.columnLookupDatabaseLogicalName.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnLookupDataSourceColumnName = New FENSALIXDataColumn("LookupDataSourceColumnName",
                                                             GetType(String), Nothing, MappingType.Element, New Guid("8d214801-5f32-4ecd-a583-699ddecbbbaf"))
        MyBase.Columns.Add(Me.columnLookupDataSourceColumnName)
        Me.columnLookupDataSourceColumnName.ColumnType = ColumnType.DBColumn
        Me.columnLookupDataSourceColumnName.DBIsRequired = False
        ' 128-character limit.
        Me.columnLookupDataSourceColumnName.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnLookupDataSourceName = New FENSALIXDataColumn("LookupDataSourceName",
                                                       GetType(String), Nothing, MappingType.Element, New Guid("455a04b5-1463-4af4-bedb-916fde47b65d"))
        MyBase.Columns.Add(Me.columnLookupDataSourceName)
        Me.columnLookupDataSourceName.ColumnType = ColumnType.DBColumn
        Me.columnLookupDataSourceName.DBIsRequired = False
        ' 128-character limit.
        Me.columnLookupDataSourceName.MaxLength = 128
        ' Guid column marked CCCID_List.
        Me.columnLookupDataViewID = New FENSALIXDataColumn("LookupDataViewID", GetType(Guid),
                                                   Nothing, MappingType.Element, New Guid("1dcd08af-63f0-48a3-a321-4c0b868729eb"))
        MyBase.Columns.Add(Me.columnLookupDataViewID)
        Me.columnLookupDataViewID.ColumnType = ColumnType.DBColumn
        ' Guid column with DBNull allowed.
        Me.columnLookupDataViewID.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnLookupMicroService = New FENSALIXDataColumn("LookupMicroService", GetType(String),
                                                     Nothing, MappingType.Element, New Guid("a47eb726-efc8-4745-90ca-05c8ecf8cd25"))
        MyBase.Columns.Add(Me.columnLookupMicroService)
        Me.columnLookupMicroService.ColumnType = ColumnType.DBColumn
        Me.columnLookupMicroService.DBIsRequired = False
        ' A 50-character name passes, and 51 characters are refused.
        Me.columnLookupMicroService.MaxLength = 50
        ' Byte column with values from 0 to 255.
        Me.columnLookupType = New FENSALIXDataColumn("LookupType", GetType(Byte), Nothing,
                                             MappingType.Element, New Guid("b38f9100-2156-44eb-8244-aba48ba038ca"))
        MyBase.Columns.Add(Me.columnLookupType)
        Me.columnLookupType.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnLookupType.DBIsRequired = False
        ' Short column, so the largest length it can hold is 32767. A value of 40000 is rejected
        ' when set.
        Me.columnMaxTextLength = New FENSALIXDataColumn("MaxTextLength", GetType(Short), Nothing,
                                                MappingType.Element, New Guid("c7afce8c-3f7d-443b-aadc-21c0219a37e7"))
        MyBase.Columns.Add(Me.columnMaxTextLength)
        Me.columnMaxTextLength.ColumnType = ColumnType.DBColumn
        ' Short column with DBNull allowed.
        Me.columnMaxTextLength.DBIsRequired = False
        ' Boolean column.
        Me.columnOptimiseFieldWidth = New FENSALIXDataColumn("OptimiseFieldWidth",
                                                     GetType(Boolean), Nothing, MappingType.Element, New Guid("dc104577-885c-40a3-b6a2-9087ef6e3bf9"))
        MyBase.Columns.Add(Me.columnOptimiseFieldWidth)
        Me.columnOptimiseFieldWidth.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnOptimiseFieldWidth.DBIsRequired = False
        ' Short column marked CCCID_List. It has the same range as MaxTextLength.
        Me.columnOriginalMaxTextLength = New FENSALIXDataColumn("OriginalMaxTextLength",
                                                        GetType(Short), Nothing, MappingType.Element, New Guid("4f66ce92-8f2e-4f4d-a194-d492327b1f85"))
        MyBase.Columns.Add(Me.columnOriginalMaxTextLength)
        Me.columnOriginalMaxTextLength.ColumnType = ColumnType.DBColumn
        ' Short column with DBNull allowed.
        Me.columnOriginalMaxTextLength.DBIsRequired = False
        ' Text of at most 128 characters.
        Me.columnPermissionLookupField_Column = New FENSALIXDataColumn("PermissionLookupField_Column",
                                                               GetType(String), Nothing, MappingType.Element, New Guid("8045a44e-81c0-4379-b2ff-4290afba561a"))
        MyBase.Columns.Add(Me.columnPermissionLookupField_Column)
        Me.columnPermissionLookupField_Column.ColumnType = ColumnType.DBColumn
        Me.columnPermissionLookupField_Column.DBIsRequired = False
        ' 128-character limit.
        Me.columnPermissionLookupField_Column.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnPermissionLookupField_Database = New FENSALIXDataColumn("PermissionLookupField_Database",
                                                                 GetType(String), Nothing, MappingType.Element, New Guid("3a4b99a0-3796-4498-b23d-eb819aeccae0"))
        MyBase.Columns.Add(Me.columnPermissionLookupField_Database)
        Me.columnPermissionLookupField_Database.ColumnType = ColumnType.DBColumn
        Me.columnPermissionLookupField_Database.DBIsRequired = False
        ' 128-character limit.
        Me.columnPermissionLookupField_Database.MaxLength = 128
        ' Text of at most 128 characters.
        Me.columnPermissionLookupField_Table = New FENSALIXDataColumn("PermissionLookupField_Table",
                                                              GetType(String), Nothing, MappingType.Element, New Guid("e434a77a-6557-4495-9ac9-57abce15c5d5"))
        MyBase.Columns.Add(Me.columnPermissionLookupField_Table)
        Me.columnPermissionLookupField_Table.ColumnType = ColumnType.DBColumn
        Me.columnPermissionLookupField_Table.DBIsRequired = False
        ' 128-character limit.
        Me.columnPermissionLookupField_Table.MaxLength = 128
        ' Boolean column marked CCCID_List.
        Me.columnPermissionsRequired = New FENSALIXDataColumn("PermissionsRequired",
                                                      GetType(Boolean), Nothing, MappingType.Element, New Guid("ed063804-5fde-488a-9adf-ba443f86206a"))
        MyBase.Columns.Add(Me.columnPermissionsRequired)
        Me.columnPermissionsRequired.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnPermissionsRequired.DBIsRequired = False
        ' Text of at most 255 characters. Compared as text, "10" sorts before "9", so numeric
        ' limits must be parsed before comparing.
        Me.columnRangeMaxValue = New FENSALIXDataColumn("RangeMaxValue", GetType(String),
                                                Nothing, MappingType.Element, New Guid("29909d2d-5026-4910-bc41-ff918390ef63"))
        MyBase.Columns.Add(Me.columnRangeMaxValue)
        Me.columnRangeMaxValue.ColumnType = ColumnType.DBColumn
        Me.columnRangeMaxValue.DBIsRequired = False
        ' A 255-character limit string passes, and 256 characters are refused.
        Me.columnRangeMaxValue.MaxLength = 255
        ' Text of at most 255 characters, with the same text-comparison rule as RangeMaxValue.
        Me.columnRangeMinValue = New FENSALIXDataColumn("RangeMinValue", GetType(String),
                                                Nothing, MappingType.Element, New Guid("33fe9bb3-cf6a-4e8a-b65e-d17f538cc45a"))
        MyBase.Columns.Add(Me.columnRangeMinValue)
        Me.columnRangeMinValue.ColumnType = ColumnType.DBColumn
        Me.columnRangeMinValue.DBIsRequired = False
        ' The same 255-character limit as RangeMaxValue.
        Me.columnRangeMinValue.MaxLength = 255
        ' Boolean column with DBIsRequired True.
        Me.columnShouldShowByDefault = New FENSALIXDataColumn("ShouldShowByDefault",
                                                      GetType(Boolean), Nothing, MappingType.Element, New Guid("122f4b0d-6953-41bd-bf5c-c5e73e6b6398"))
        MyBase.Columns.Add(Me.columnShouldShowByDefault)
        Me.columnShouldShowByDefault.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True. AllowDBNull is left at its default.
        Me.columnShouldShowByDefault.DBIsRequired = True
        ' Boolean column.
        Me.columnShouldTruncateText = New FENSALIXDataColumn("ShouldTruncateText",
                                                     GetType(Boolean), Nothing, MappingType.Element, New Guid("77a31a39-802d-4030-b94b-7d93b7147f6d"))
        MyBase.Columns.Add(Me.columnShouldTruncateText)
        Me.columnShouldTruncateText.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnShouldTruncateText.DBIsRequired = False
        ' Boolean column with DBIsRequired True.
        Me.columnSupportsSpellChecking = New FENSALIXDataColumn("SupportsSpellChecking",
                                                        GetType(Boolean), Nothing, MappingType.Element, New Guid("44355237-0eda-4b25-a549-b26db4d621a2"))
        MyBase.Columns.Add(Me.columnSupportsSpellChecking)
        Me.columnSupportsSpellChecking.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True, the last such column added.
        Me.columnSupportsSpellChecking.DBIsRequired = True
        ' Byte column with values from 0 to 255.
        Me.columnTextAlignID = New FENSALIXDataColumn("TextAlignID", GetType(Byte), Nothing,
                                              MappingType.Element, New Guid("31f385a3-8095-4cd6-b48d-863538ecb41b"))
        MyBase.Columns.Add(Me.columnTextAlignID)
        Me.columnTextAlignID.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnTextAlignID.DBIsRequired = False
        ' Integer column.
        Me.columnTextBackColour = New FENSALIXDataColumn("TextBackColour", GetType(Integer),
                                                 Nothing, MappingType.Element, New Guid("64fc1cb2-b3fb-4d2e-9dbd-ae3776f636b8"))
        MyBase.Columns.Add(Me.columnTextBackColour)
        Me.columnTextBackColour.ColumnType = ColumnType.DBColumn
        ' Integer column with DBNull allowed.
        Me.columnTextBackColour.DBIsRequired = False
        ' Byte column with values from 0 to 255.
        Me.columnTextCaseID = New FENSALIXDataColumn("TextCaseID", GetType(Byte), Nothing,
                                             MappingType.Element, New Guid("ae60c00b-bf34-48d3-ba80-1e5f521043d7"))
        MyBase.Columns.Add(Me.columnTextCaseID)
        Me.columnTextCaseID.ColumnType = ColumnType.DBColumn
        ' Byte column with DBNull allowed.
        Me.columnTextCaseID.DBIsRequired = False
        ' Text of at most 128 characters.
        Me.columnTextFieldFormat = New FENSALIXDataColumn("TextFieldFormat", GetType(String),
                                                  Nothing, MappingType.Element, New Guid("a729bf27-e1be-4d7b-a2d0-f8f967c0c2b0"))
        MyBase.Columns.Add(Me.columnTextFieldFormat)
        Me.columnTextFieldFormat.ColumnType = ColumnType.DBColumn
        Me.columnTextFieldFormat.DBIsRequired = False
        ' 128-character limit.
        Me.columnTextFieldFormat.MaxLength = 128
        ' Integer column. See LabelFieldHeight, which is Decimal.
        Me.columnTextFieldHeight = New FENSALIXDataColumn("TextFieldHeight", GetType(Integer),
                                                  Nothing, MappingType.Element, New Guid("e284571e-a96d-476c-bfb1-397696623a38"))
        ' Integer column. Copying LabelFieldHeight 2.5 here through CInt stores 2, because VB
        ' rounds half to even.
        MyBase.Columns.Add(Me.columnTextFieldHeight)
        Me.columnTextFieldHeight.ColumnType = ColumnType.DBColumn
        Me.columnTextFieldHeight.DBIsRequired = False
        ' Integer column.
        Me.columnTextFontColour = New FENSALIXDataColumn("TextFontColour", GetType(Integer),
                                                 Nothing, MappingType.Element, New Guid("0abdce64-7968-4c1d-805a-255b0be5e41e"))
        MyBase.Columns.Add(Me.columnTextFontColour)
        ' Integer column with DBNull allowed.
        Me.columnTextFontColour.ColumnType = ColumnType.DBColumn
        Me.columnTextFontColour.DBIsRequired = False
        ' Text of at most 32 characters.
        Me.columnTextFontName = New FENSALIXDataColumn("TextFontName", GetType(String), Nothing,
                                               MappingType.Element, New Guid("2440be5f-5c5e-44f0-bfc0-e8bb4f714461"))
        MyBase.Columns.Add(Me.columnTextFontName)
        Me.columnTextFontName.ColumnType = ColumnType.DBColumn
        Me.columnTextFontName.DBIsRequired = False
        ' A 32-character font name passes, and 33 characters are refused.
        Me.columnTextFontName.MaxLength = 32
        ' Short column with values from -32768 to 32767.
        Me.columnTextFontSize = New FENSALIXDataColumn("TextFontSize", GetType(Short), Nothing,
                                               MappingType.Element, New Guid("af2269fc-dcc2-45e0-983d-f796479c129e"))
        MyBase.Columns.Add(Me.columnTextFontSize)
        Me.columnTextFontSize.ColumnType = ColumnType.DBColumn
        ' Short column with DBNull allowed.
        Me.columnTextFontSize.DBIsRequired = False
        ' Boolean column.
        Me.columnTextIsBold = New FENSALIXDataColumn("TextIsBold", GetType(Boolean), Nothing,
                                             MappingType.Element, New Guid("557ca97e-6b84-4f9a-9bda-d4e9656e7f62"))
        MyBase.Columns.Add(Me.columnTextIsBold)
        Me.columnTextIsBold.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnTextIsBold.DBIsRequired = False
        ' Boolean column.
        Me.columnTextIsItalic = New FENSALIXDataColumn("TextIsItalic", GetType(Boolean),
                                               Nothing, MappingType.Element, New Guid("9aed64fc-9ed0-4814-a78c-5382855ae194"))
        MyBase.Columns.Add(Me.columnTextIsItalic)
        Me.columnTextIsItalic.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnTextIsItalic.DBIsRequired = False
        ' Boolean column.
        Me.columnTextIsUnderline = New FENSALIXDataColumn("TextIsUnderline", GetType(Boolean),
                                                  Nothing, MappingType.Element, New Guid("e32eb006-830e-4326-87ec-e51ed51736f3"))
        MyBase.Columns.Add(Me.columnTextIsUnderline)
        Me.columnTextIsUnderline.ColumnType = ColumnType.DBColumn
        ' Boolean column with DBNull allowed.
        Me.columnTextIsUnderline.DBIsRequired = False
        ' Text of at most 50 characters.
        Me.columnUICodeDataType = New FENSALIXDataColumn("UICodeDataType", GetType(String),
                                                 Nothing, MappingType.Element, New Guid("8cd1de98-a2f1-4952-b26a-745e52dbc26f"))
        MyBase.Columns.Add(Me.columnUICodeDataType)
        Me.columnUICodeDataType.ColumnType = ColumnType.DBColumn
        Me.columnUICodeDataType.DBIsRequired = False
        ' 50-character limit, the same as CodeDataType.
        Me.columnUICodeDataType.MaxLength = 50
        ' Guid column. DBNull is allowed.
        Me.columnUnderlyingDataSourceColumnID = New FENSALIXDataColumn("UnderlyingDataSourceColumnID",
                                                               GetType(Guid), Nothing, MappingType.Element, New Guid("8e2a1c64-de4d-4fee-a108-5ab05d383249"))
        MyBase.Columns.Add(Me.columnUnderlyingDataSourceColumnID)
        Me.columnUnderlyingDataSourceColumnID.ColumnType = ColumnType.DBColumn
        ' Guid column with DBNull allowed. No constraint links it to the key column.
        Me.columnUnderlyingDataSourceColumnID.DBIsRequired = False
        ' Integer column.
        Me.columnUseOfflineOrOnlineData = New FENSALIXDataColumn("UseOfflineOrOnlineData",
                                                         GetType(Integer), Nothing, MappingType.Element, New Guid("d8d023e3-5508-44f2-a77f-e6296fbdf007"))
        MyBase.Columns.Add(Me.columnUseOfflineOrOnlineData)
        Me.columnUseOfflineOrOnlineData.ColumnType = ColumnType.DBColumn
        ' Integer column with DBNull allowed.
        Me.columnUseOfflineOrOnlineData.DBIsRequired = False
        ' Text of at most 500 characters.
        Me.columnValidationExpression = New FENSALIXDataColumn("ValidationExpression",
                                                       GetType(String), Nothing, MappingType.Element, New Guid("0d0f2ca7-7234-4661-9853-c94c508ffbf4"))
        MyBase.Columns.Add(Me.columnValidationExpression)
        Me.columnValidationExpression.ColumnType = ColumnType.DBColumn
        Me.columnValidationExpression.DBIsRequired = False
        ' A 500-character expression passes, and 501 characters are refused.
        Me.columnValidationExpression.MaxLength = 500
        ' Text of at most 8000 characters, the largest limit set on any column in this table.
        Me.columnValidationRegex = New FENSALIXDataColumn("ValidationRegex", GetType(String),
                                                  Nothing, MappingType.Element, New Guid("8d3c9f51-7e5d-4ba7-84d6-c0821544d085"))
        MyBase.Columns.Add(Me.columnValidationRegex)
        Me.columnValidationRegex.ColumnType = ColumnType.DBColumn
        Me.columnValidationRegex.DBIsRequired = False
        ' An 8000-character pattern passes, and 8001 characters are refused.
        Me.columnValidationRegex.MaxLength = 8000
        ' Text of at most 50 characters.
        Me.columnValidationRegexEnforcementLevel = New FENSALIXDataColumn("ValidationRegexEnforcementLevel",
                                                                  GetType(String), Nothing, MappingType.Element, New Guid("d7cadc24-3d90-46b4-9601-d2e46c0c666f"))
        MyBase.Columns.Add(Me.columnValidationRegexEnforcementLevel)
        Me.columnValidationRegexEnforcementLevel.ColumnType = ColumnType.DBColumn
        Me.columnValidationRegexEnforcementLevel.DBIsRequired = False
        ' 50-character limit.
        Me.columnValidationRegexEnforcementLevel.MaxLength = 50
        ' Text of at most 255 characters.
        Me.columnValidationRegexMessage = New FENSALIXDataColumn("ValidationRegexMessage",
                                                         GetType(String), Nothing, MappingType.Element, New Guid("854ac321-acad-4520-911e-5f7289c04ea9"))
        MyBase.Columns.Add(Me.columnValidationRegexMessage)
        Me.columnValidationRegexMessage.ColumnType = ColumnType.DBColumn
        Me.columnValidationRegexMessage.DBIsRequired = False
        ' 255-character limit.
        Me.columnValidationRegexMessage.MaxLength = 255
        ' Text of at most 50 characters.
        Me.columnValidationRegexRuleType = New FENSALIXDataColumn("ValidationRegexRuleType",
                                                          GetType(String), Nothing, MappingType.Element, New Guid("c180098e-2661-4165-929d-ed3c7188bc96"))
        MyBase.Columns.Add(Me.columnValidationRegexRuleType)
        Me.columnValidationRegexRuleType.ColumnType = ColumnType.DBColumn
        Me.columnValidationRegexRuleType.DBIsRequired = False
        ' Last column added. After this line every field is set and every column has its Table set
        ' to Me.
        Me.columnValidationRegexRuleType.MaxLength = 50
        ' Added only after DataSourceColumnID is in Columns, because a UniqueConstraint over a
        ' column of no table or another table is rejected. The True argument makes it the primary
        ' key, which Rows.Find needs. A second row with the same DataSourceColumnID raises
        ' ConstraintException.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_DataSource_Column", New DataColumn() {Me.columnDataSourceColumnID}, True))
        ' Must stay the last step so that every field is already set. At this point
        ' AllowPermissions belongs to this table, so InitVars skips its rebinding block on this
        ' first call.
        Me.InitVars()
    End Sub


    ''' <summary>
    ''' NewRow and loads create their rows through this method, so every row in this table is a
    ''' FENSALIX_DataSource_ColumnRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' The builder is passed straight to the row constructor. NewRow and the load paths of
        ' DataTable create their rows through this override, so the cast in
        ' FindByDataSourceColumnID holds.
        Return New FENSALIX_DataSource_ColumnRow(builder)
    End Function

    ''' <summary>
    ''' Looks a row up by its primary key. It returns Nothing when no row has this ID, and
    ''' Guid.Empty gets no special handling. Rows.Find throws MissingPrimaryKeyException if the key
    ''' set in InitClass is removed.
    ''' </summary>
    Public Function FindByDataSourceColumnID(ByVal DataSourceColumnID As Guid) As FENSALIX_DataSource_ColumnRow
        ' The cast holds only while NewRowFromBuilder creates FENSALIX_DataSource_ColumnRow. Any
        ' other row class here would make this throw InvalidCastException.
        Return CType(Me.Rows.Find(New Object() {DataSourceColumnID}), FENSALIX_DataSource_ColumnRow)
    End Function

    'Linked Table: FENSALIX_Note
    Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_DataSource_Column As Guid
        Get
            ' A fixed GUID for the link from FENSALIX_Note to this table. Each call returns a new
            ' Guid with the same value.
            Return New Guid("1a55c808-d652-4832-8d12-2ebf70afdb2e")
        End Get
    End Property

    'Linked Table: FENSALIX_DataSource_Column_Options
    Public Shared ReadOnly Property LinkFENSALIX_DataSource_Column_OptionsToFENSALIX_DataSource_Column As Guid
        Get
            ' A fixed GUID for the link from FENSALIX_DataSource_Column_Options to this table.
            Return New Guid("2e1137ae-f884-4d78-87d2-84b028891f5f")
        End Get
    End Property

    'Linked Table: FENSALIX_DataSource
    Public Shared ReadOnly Property LinkFENSALIX_DataSource_ColumnToFENSALIX_DataSource As Guid
        Get
            ' A fixed GUID for the link from this table to FENSALIX_DataSource. It runs the other
            ' way from the links around it.
            Return New Guid("715b66c1-20d8-4deb-9f4b-17a50887eb98")
        End Get
    End Property

    'Linked Table: FENSALIX_ListItem
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource_Column As Guid
        Get
            ' A fixed GUID for the link from FENSALIX_ListItem to this table.
            Return New Guid("9abe8191-823b-4979-9dda-2276969b767a")
        End Get
    End Property

    'Linked Table: FENSALIX_FieldLayoutField
    Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_DataSource_Column As Guid
        Get
            ' A fixed GUID for the link from FENSALIX_FieldLayoutField to this table.
            Return New Guid("9fe67cb7-bb2e-4c62-abe8-4a153e7c33b8")
        End Get
    End Property

End Class
