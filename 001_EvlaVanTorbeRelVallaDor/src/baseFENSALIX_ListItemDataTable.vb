' Defines the schema of an in-memory table of list items and gives typed access to its columns and
' rows. The constructor names the table and calls InitClass, which creates every column with its
' .NET type, data-source GUID, required flag and string length, adds the primary key on ListItemID
' and then calls InitVars. InitVars and most column properties re-bind the cached column fields by
' name when those fields refer to columns whose Table is not this instance, so the fields keep
' pointing at this table's own columns. FindByListItemID relies on the key built in InitClass.
' DataSourceID and the shared Link properties return fixed GUIDs and keep no state.
Imports System.ComponentModel
Imports System.Data.SqlClient

''' <summary>
''' Typed table for "FENSALIX_ListItem" rows. InitClass builds the 21 columns, the ListItemID
''' key and their metadata. The column properties hand out those columns, FindByListItemID looks
''' rows up by key, and the shared Link properties return fixed identifiers. DebuggerStepThrough
''' makes the debugger step over this class's code rather than into it.
''' </summary>
<DebuggerStepThrough()> _
Public Class baseFENSALIX_ListItemDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ListItemRow, FENSALIX_ListItemDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's columns, one field per column. InitClass fills them as it
    ''' creates the columns. InitVars and the lazy column properties replace them by name when a
    ''' field refers to a column of another table. The GUID given to each column must be the same in
    ''' InitClass and in InitVars.
    ''' </summary>
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnKeyColumn10Value As FENSALIXDataColumn
    Private columnKeyColumn1Value As FENSALIXDataColumn
    Private columnKeyColumn2Value As FENSALIXDataColumn
    Private columnKeyColumn3Value As FENSALIXDataColumn
    Private columnKeyColumn4Value As FENSALIXDataColumn
    Private columnKeyColumn5Value As FENSALIXDataColumn
    Private columnKeyColumn6Value As FENSALIXDataColumn
    Private columnKeyColumn7Value As FENSALIXDataColumn
    Private columnKeyColumn8Value As FENSALIXDataColumn
    Private columnKeyColumn9Value As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnListDataSourceCaption As FENSALIXDataColumn
    Private columnListDataSourceID As FENSALIXDataColumn
    Private columnListDataSourceName As FENSALIXDataColumn
    Private columnListID As FENSALIXDataColumn
    ''' <summary>
    ''' Holds the key column. The PK_FENSALIX_ListItem constraint and FindByListItemID both work
    ''' through this column object, and ListItemIDColumn returns it without re-binding.
    ''' </summary>
    Private columnListItemID As FENSALIXDataColumn
    Private columnListName As FENSALIXDataColumn
    Private columnRowDescription As FENSALIXDataColumn

    ''' <summary>
    ''' Adds no behaviour of its own. It forwards to the base handler, so the ColumnChanged event
    ''' and the base class's handling run as they would without the override.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can create the table. The name goes to the base
    ''' constructor before InitClass runs, so the table is already named when its columns and
    ''' constraint are added.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_ListItem")
        InitClass()
    End Sub

    ''' <summary>
    ''' Overrides the base member with a fixed value. Each read parses the same literal into a new
    ''' Guid, so every read returns an equal value and nothing is stored per instance.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("3619d3b8-aa7e-4839-a7b5-d85b5c411b70")
        End Get
    End Property

    ''' <summary>
    ''' Lazy re-binding pattern shared by most column properties. The cached field is returned while
    ''' it is set and belongs to this table. Otherwise FindColumn looks the column up by name and
    ''' the result replaces the field. For example, a field left pointing at a column of another
    ''' DataTable fails the Table IsNot Me test and is read again from this table.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            ' The Nothing test comes first so that OrElse never reads Table from an empty field.
            ' The CType to DataColumn is there to reach Table on the cached field.
            If Me.columnCreatedBy Is Nothing OrElse CType(Me.columnCreatedBy, DataColumn).Table IsNot Me Then
                columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If

            Return columnCreatedBy
        End Get
    End Property


    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse CType(Me.columnCreatedDate, DataColumn).Table IsNot Me Then
                columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If

            Return columnCreatedDate
        End Get
    End Property


    ''' <summary>
    ''' Same re-binding as CreatedByColumn, keyed on the name KeyColumn10Value. The string must
    ''' match the name used in InitClass and InitVars for the property to return the column they set
    ''' up.
    ''' </summary>
    Public ReadOnly Property KeyColumn10ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn10Value Is Nothing OrElse CType(Me.columnKeyColumn10Value, DataColumn).Table IsNot Me Then
                columnKeyColumn10Value = Me.FindColumn("KeyColumn10Value", True)
            End If

            Return columnKeyColumn10Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn1ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn1Value Is Nothing OrElse CType(Me.columnKeyColumn1Value, DataColumn).Table IsNot Me Then
                columnKeyColumn1Value = Me.FindColumn("KeyColumn1Value", True)
            End If

            Return columnKeyColumn1Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn2ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn2Value Is Nothing OrElse CType(Me.columnKeyColumn2Value, DataColumn).Table IsNot Me Then
                columnKeyColumn2Value = Me.FindColumn("KeyColumn2Value", True)
            End If

            Return columnKeyColumn2Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn3ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn3Value Is Nothing OrElse CType(Me.columnKeyColumn3Value, DataColumn).Table IsNot Me Then
                columnKeyColumn3Value = Me.FindColumn("KeyColumn3Value", True)
            End If

            Return columnKeyColumn3Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn4ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn4Value Is Nothing OrElse CType(Me.columnKeyColumn4Value, DataColumn).Table IsNot Me Then
                columnKeyColumn4Value = Me.FindColumn("KeyColumn4Value", True)
            End If

            Return columnKeyColumn4Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn5ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn5Value Is Nothing OrElse CType(Me.columnKeyColumn5Value, DataColumn).Table IsNot Me Then
                columnKeyColumn5Value = Me.FindColumn("KeyColumn5Value", True)
            End If

            Return columnKeyColumn5Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn6ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn6Value Is Nothing OrElse CType(Me.columnKeyColumn6Value, DataColumn).Table IsNot Me Then
                columnKeyColumn6Value = Me.FindColumn("KeyColumn6Value", True)
            End If

            Return columnKeyColumn6Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn7ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn7Value Is Nothing OrElse CType(Me.columnKeyColumn7Value, DataColumn).Table IsNot Me Then
                columnKeyColumn7Value = Me.FindColumn("KeyColumn7Value", True)
            End If

            Return columnKeyColumn7Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn8ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn8Value Is Nothing OrElse CType(Me.columnKeyColumn8Value, DataColumn).Table IsNot Me Then
                columnKeyColumn8Value = Me.FindColumn("KeyColumn8Value", True)
            End If

            Return columnKeyColumn8Value
        End Get
    End Property


    Public ReadOnly Property KeyColumn9ValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnKeyColumn9Value Is Nothing OrElse CType(Me.columnKeyColumn9Value, DataColumn).Table IsNot Me Then
                columnKeyColumn9Value = Me.FindColumn("KeyColumn9Value", True)
            End If

            Return columnKeyColumn9Value
        End Get
    End Property


    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedBy Is Nothing OrElse CType(Me.columnLastModifiedBy, DataColumn).Table IsNot Me Then
                columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            End If

            Return columnLastModifiedBy
        End Get
    End Property


    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse CType(Me.columnLastModifiedDate, DataColumn).Table IsNot Me Then
                columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If

            Return columnLastModifiedDate
        End Get
    End Property


    ''' <summary>
    ''' The three ListDataSource properties re-bind lazily in the same way. Caption and Name are
    ''' string columns, while ListDataSourceID holds a Guid.
    ''' </summary>
    Public ReadOnly Property ListDataSourceCaptionColumn() As FENSALIXDataColumn
        Get
            If Me.columnListDataSourceCaption Is Nothing OrElse CType(Me.columnListDataSourceCaption, DataColumn).Table IsNot Me Then
                columnListDataSourceCaption = Me.FindColumn("ListDataSourceCaption", True)
            End If

            Return columnListDataSourceCaption
        End Get
    End Property


    Public ReadOnly Property ListDataSourceIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnListDataSourceID Is Nothing OrElse CType(Me.columnListDataSourceID, DataColumn).Table IsNot Me Then
                columnListDataSourceID = Me.FindColumn("ListDataSourceID", True)
            End If

            Return columnListDataSourceID
        End Get
    End Property


    Public ReadOnly Property ListDataSourceNameColumn() As FENSALIXDataColumn
        Get
            If Me.columnListDataSourceName Is Nothing OrElse CType(Me.columnListDataSourceName, DataColumn).Table IsNot Me Then
                columnListDataSourceName = Me.FindColumn("ListDataSourceName", True)
            End If

            Return columnListDataSourceName
        End Get
    End Property


    ''' <summary>
    ''' Unlike most column properties, this returns the cached field without checking its Table or
    ''' looking the column up by name. Its value is whatever InitClass or InitVars last stored, and
    ''' the same holds for ListItemIDColumn and RowDescriptionColumn.
    ''' </summary>
    Public ReadOnly Property ListIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnListID
        End Get
    End Property


    ''' <summary>
    ''' Returns the key column directly. FindByListItemID's lookup runs against the primary key that
    ''' InitClass built on this same column object.
    ''' </summary>
    Public ReadOnly Property ListItemIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnListItemID
        End Get
    End Property


    ''' <summary>
    ''' ListName re-binds lazily like CreatedBy, even though the ListID and ListItemID properties
    ''' next to it do not.
    ''' </summary>
    Public ReadOnly Property ListNameColumn() As FENSALIXDataColumn
        Get
            If Me.columnListName Is Nothing OrElse CType(Me.columnListName, DataColumn).Table IsNot Me Then
                columnListName = Me.FindColumn("ListName", True)
            End If

            Return columnListName
        End Get
    End Property


    ''' <summary>
    ''' Like ListIDColumn, this returns the field directly. RowDescription is one of the three
    ''' columns that InitClass and InitVars mark DBIsRequired = True, alongside ListID and
    ''' ListItemID.
    ''' </summary>
    Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowDescription
        End Get
    End Property

    ''' <summary>
    ''' Re-binds every cached field to the column of the same name in Me.Columns and reapplies its
    ''' data-source GUID, ColumnType and DBIsRequired. MaxLength and AllowDBNull are not set here.
    ''' The single CreatedBy test gates the whole block: when columnCreatedBy already belongs to
    ''' this table, no field is re-read.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The test reads columnCreatedBy.Table, so columnCreatedBy must already hold a column when
        ' InitVars is called. The other twenty fields are re-bound only when this one belongs to
        ' another table.
        If CType(Me.columnCreatedBy, DataColumn).Table IsNot Me Then
            ' Me.Columns(name) yields Nothing when no column has that name, so each re-bind is
            ' followed by a null check. A missing column leaves its field Nothing and gets no
            ' metadata. A column with the name that is not a FENSALIXDataColumn makes the CType
            ' throw.
            columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
            If columnCreatedBy IsNot Nothing Then
                ' This GUID must equal the one InitClass passes for CreatedBy. Each column keeps
                ' the same identifier in both methods, so a change to one must be made in the
                ' other.
                columnCreatedBy.DataSourceColumnID = New Guid("f5f70e79-39dd-4e31-9588-4a20af1b6d92")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = False
            End If

            columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
            If columnCreatedDate IsNot Nothing Then
                columnCreatedDate.DataSourceColumnID = New Guid("852ab436-ba22-4c07-9cd7-0a42038ddfd4")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = False
            End If

            ' The key-value columns are re-bound in the same order InitClass creates them,
            ' KeyColumn10Value first and then 1 through 9.
            columnKeyColumn10Value = CType(Me.Columns("KeyColumn10Value"), FENSALIXDataColumn)
            If columnKeyColumn10Value IsNot Nothing Then
                columnKeyColumn10Value.DataSourceColumnID = New Guid("7f96d895-adfe-4117-ae79-d9ad7f0c8890")
                columnKeyColumn10Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn10Value.DBIsRequired = False
            End If

            columnKeyColumn1Value = CType(Me.Columns("KeyColumn1Value"), FENSALIXDataColumn)
            If columnKeyColumn1Value IsNot Nothing Then
                columnKeyColumn1Value.DataSourceColumnID = New Guid("6630fbad-2f10-4f01-814f-8f19a2eefbd1")
                columnKeyColumn1Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn1Value.DBIsRequired = False
            End If

            columnKeyColumn2Value = CType(Me.Columns("KeyColumn2Value"), FENSALIXDataColumn)
            If columnKeyColumn2Value IsNot Nothing Then
                columnKeyColumn2Value.DataSourceColumnID = New Guid("6c27c298-b77b-413a-a1df-c698b2063901")
                columnKeyColumn2Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn2Value.DBIsRequired = False
            End If

            columnKeyColumn3Value = CType(Me.Columns("KeyColumn3Value"), FENSALIXDataColumn)
            If columnKeyColumn3Value IsNot Nothing Then
                columnKeyColumn3Value.DataSourceColumnID = New Guid("0fa46c07-eb02-4844-9a26-5dfdd48711a9")
                columnKeyColumn3Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn3Value.DBIsRequired = False
            End If

            columnKeyColumn4Value = CType(Me.Columns("KeyColumn4Value"), FENSALIXDataColumn)
            If columnKeyColumn4Value IsNot Nothing Then
                columnKeyColumn4Value.DataSourceColumnID = New Guid("05a279f1-2135-4916-bdf5-7b5bd27ee5cb")
                columnKeyColumn4Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn4Value.DBIsRequired = False
            End If

            columnKeyColumn5Value = CType(Me.Columns("KeyColumn5Value"), FENSALIXDataColumn)
            If columnKeyColumn5Value IsNot Nothing Then
                columnKeyColumn5Value.DataSourceColumnID = New Guid("3ac3fdd7-43a9-4fa5-9ccf-bae715536d07")
                columnKeyColumn5Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn5Value.DBIsRequired = False
            End If

            columnKeyColumn6Value = CType(Me.Columns("KeyColumn6Value"), FENSALIXDataColumn)
            If columnKeyColumn6Value IsNot Nothing Then
                columnKeyColumn6Value.DataSourceColumnID = New Guid("89c67b48-8993-4c8c-b695-f76509616a72")
                columnKeyColumn6Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn6Value.DBIsRequired = False
            End If

            columnKeyColumn7Value = CType(Me.Columns("KeyColumn7Value"), FENSALIXDataColumn)
            If columnKeyColumn7Value IsNot Nothing Then
                columnKeyColumn7Value.DataSourceColumnID = New Guid("27d69708-31d8-4ddd-99f1-4dbe6c93c9aa")
                columnKeyColumn7Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn7Value.DBIsRequired = False
            End If

            columnKeyColumn8Value = CType(Me.Columns("KeyColumn8Value"), FENSALIXDataColumn)
            If columnKeyColumn8Value IsNot Nothing Then
                columnKeyColumn8Value.DataSourceColumnID = New Guid("469e2b37-faf1-4ea7-af8a-94a87847765c")
                columnKeyColumn8Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn8Value.DBIsRequired = False
            End If

            columnKeyColumn9Value = CType(Me.Columns("KeyColumn9Value"), FENSALIXDataColumn)
            If columnKeyColumn9Value IsNot Nothing Then
                columnKeyColumn9Value.DataSourceColumnID = New Guid("b914eb25-1556-42a1-b7c6-fd0196fe2184")
                columnKeyColumn9Value.ColumnType = ColumnType.DBColumn
                columnKeyColumn9Value.DBIsRequired = False
            End If

            columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
            If columnLastModifiedBy IsNot Nothing Then
                columnLastModifiedBy.DataSourceColumnID = New Guid("e383ff7b-bd24-43bd-b10a-bacd185f430b")
                columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                columnLastModifiedBy.DBIsRequired = False
            End If

            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("04b75d6c-1220-491b-b9d5-f8edaadc2a58")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnListDataSourceCaption = CType(Me.Columns("ListDataSourceCaption"), FENSALIXDataColumn)
            If columnListDataSourceCaption IsNot Nothing Then
                columnListDataSourceCaption.DataSourceColumnID = New Guid("a4e77005-d9de-40e9-a155-29baae6cf47d")
                columnListDataSourceCaption.ColumnType = ColumnType.DBColumn
                columnListDataSourceCaption.DBIsRequired = False
            End If

            columnListDataSourceID = CType(Me.Columns("ListDataSourceID"), FENSALIXDataColumn)
            If columnListDataSourceID IsNot Nothing Then
                columnListDataSourceID.DataSourceColumnID = New Guid("d0908416-6170-42e6-8ac3-15955024efe8")
                columnListDataSourceID.ColumnType = ColumnType.DBColumn
                columnListDataSourceID.DBIsRequired = False
            End If

            columnListDataSourceName = CType(Me.Columns("ListDataSourceName"), FENSALIXDataColumn)
            If columnListDataSourceName IsNot Nothing Then
                columnListDataSourceName.DataSourceColumnID = New Guid("a9ce8250-215e-46cf-ac92-19d8d0ea5ba7")
                columnListDataSourceName.ColumnType = ColumnType.DBColumn
                columnListDataSourceName.DBIsRequired = False
            End If

            columnListID = CType(Me.Columns("ListID"), FENSALIXDataColumn)
            If columnListID IsNot Nothing Then
                columnListID.DataSourceColumnID = New Guid("338cc4a2-8586-4f5c-bdf8-cfd7aa64af12")
                columnListID.ColumnType = ColumnType.DBColumn
                ' ListID, ListItemID and RowDescription are the only columns set to DBIsRequired =
                ' True, both here and in InitClass. Keep the two lists in step.
                columnListID.DBIsRequired = True
            End If

            columnListItemID = CType(Me.Columns("ListItemID"), FENSALIXDataColumn)
            If columnListItemID IsNot Nothing Then
                columnListItemID.DataSourceColumnID = New Guid("b396bd9b-d186-44b2-b3c6-e7455a01a265")
                columnListItemID.ColumnType = ColumnType.DBColumn
                columnListItemID.DBIsRequired = True
            End If

            columnListName = CType(Me.Columns("ListName"), FENSALIXDataColumn)
            If columnListName IsNot Nothing Then
                columnListName.DataSourceColumnID = New Guid("9fa74abf-e00f-40f1-97c5-1651ddc3a451")
                columnListName.ColumnType = ColumnType.DBColumn
                columnListName.DBIsRequired = False
            End If

            ' RowDescription is re-read last. When the block has run, every field either refers to
            ' a column of this table or is Nothing.
            columnRowDescription = CType(Me.Columns("RowDescription"), FENSALIXDataColumn)
            If columnRowDescription IsNot Nothing Then
                columnRowDescription.DataSourceColumnID = New Guid("e129f4d1-5626-419b-a300-09eed312e7fd")
                columnRowDescription.ColumnType = ColumnType.DBColumn
                columnRowDescription.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order: columns first, then the primary-key constraint that
    ''' refers to columnListItemID, then InitVars. Each column gets its name, type,
    ''' MappingType.Element and data-source GUID at construction, then ColumnType and DBIsRequired,
    ''' and string columns also get a MaxLength. The constraint has to come after its column is in
    ''' Columns, because a constraint on a column the table does not contain cannot be added.
    ''' </summary>
    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True


        ' MappingType.Element writes the column as an XML element when the table is written or
        ' read as XML. MaxLength 50 is enforced on assignment: setting a 51-character CreatedBy
        ' raises an ArgumentException rather than truncating the value.
        columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("f5f70e79-39dd-4e31-9588-4a20af1b6d92"))
        Me.Columns.Add(columnCreatedBy)
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
        columnCreatedBy.MaxLength = 50

        ' MaxLength can be set only on string columns, so CreatedDate, LastModifiedDate and the
        ' three Guid columns have none.
        columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("852ab436-ba22-4c07-9cd7-0a42038ddfd4"))
        Me.Columns.Add(columnCreatedDate)
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False

        ' The ten key-value columns are optional strings capped at 255 characters. They are
        ' created in the order 10, then 1 through 9, which fixes their ordinals: CreatedBy is 0,
        ' CreatedDate 1, KeyColumn10Value 2, KeyColumn1Value 3 and KeyColumn9Value 11. Code that
        ' reads columns by position sees KeyColumn10Value first.
        columnKeyColumn10Value = New FENSALIXDataColumn("KeyColumn10Value", GetType(System.String), Nothing, MappingType.Element, New Guid("7f96d895-adfe-4117-ae79-d9ad7f0c8890"))
        Me.Columns.Add(columnKeyColumn10Value)
        columnKeyColumn10Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn10Value.DBIsRequired = False
        columnKeyColumn10Value.MaxLength = 255

        columnKeyColumn1Value = New FENSALIXDataColumn("KeyColumn1Value", GetType(System.String), Nothing, MappingType.Element, New Guid("6630fbad-2f10-4f01-814f-8f19a2eefbd1"))
        Me.Columns.Add(columnKeyColumn1Value)
        columnKeyColumn1Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn1Value.DBIsRequired = False
        columnKeyColumn1Value.MaxLength = 255

        columnKeyColumn2Value = New FENSALIXDataColumn("KeyColumn2Value", GetType(System.String), Nothing, MappingType.Element, New Guid("6c27c298-b77b-413a-a1df-c698b2063901"))
        Me.Columns.Add(columnKeyColumn2Value)
        columnKeyColumn2Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn2Value.DBIsRequired = False
        columnKeyColumn2Value.MaxLength = 255

        columnKeyColumn3Value = New FENSALIXDataColumn("KeyColumn3Value", GetType(System.String), Nothing, MappingType.Element, New Guid("0fa46c07-eb02-4844-9a26-5dfdd48711a9"))
        Me.Columns.Add(columnKeyColumn3Value)
        columnKeyColumn3Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn3Value.DBIsRequired = False
        columnKeyColumn3Value.MaxLength = 255

        columnKeyColumn4Value = New FENSALIXDataColumn("KeyColumn4Value", GetType(System.String), Nothing, MappingType.Element, New Guid("05a279f1-2135-4916-bdf5-7b5bd27ee5cb"))
        Me.Columns.Add(columnKeyColumn4Value)
        columnKeyColumn4Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn4Value.DBIsRequired = False
        columnKeyColumn4Value.MaxLength = 255

        columnKeyColumn5Value = New FENSALIXDataColumn("KeyColumn5Value", GetType(System.String), Nothing, MappingType.Element, New Guid("3ac3fdd7-43a9-4fa5-9ccf-bae715536d07"))
        Me.Columns.Add(columnKeyColumn5Value)
        columnKeyColumn5Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn5Value.DBIsRequired = False
        columnKeyColumn5Value.MaxLength = 255

        columnKeyColumn6Value = New FENSALIXDataColumn("KeyColumn6Value", GetType(System.String), Nothing, MappingType.Element, New Guid("89c67b48-8993-4c8c-b695-f76509616a72"))
        Me.Columns.Add(columnKeyColumn6Value)
        columnKeyColumn6Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn6Value.DBIsRequired = False
        columnKeyColumn6Value.MaxLength = 255

        columnKeyColumn7Value = New FENSALIXDataColumn("KeyColumn7Value", GetType(System.String), Nothing, MappingType.Element, New Guid("27d69708-31d8-4ddd-99f1-4dbe6c93c9aa"))
        Me.Columns.Add(columnKeyColumn7Value)
        columnKeyColumn7Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn7Value.DBIsRequired = False
        columnKeyColumn7Value.MaxLength = 255

        columnKeyColumn8Value = New FENSALIXDataColumn("KeyColumn8Value", GetType(System.String), Nothing, MappingType.Element, New Guid("469e2b37-faf1-4ea7-af8a-94a87847765c"))
        Me.Columns.Add(columnKeyColumn8Value)
        columnKeyColumn8Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn8Value.DBIsRequired = False
        columnKeyColumn8Value.MaxLength = 255

        columnKeyColumn9Value = New FENSALIXDataColumn("KeyColumn9Value", GetType(System.String), Nothing, MappingType.Element, New Guid("b914eb25-1556-42a1-b7c6-fd0196fe2184"))
        Me.Columns.Add(columnKeyColumn9Value)
        columnKeyColumn9Value.ColumnType = ColumnType.DBColumn
        columnKeyColumn9Value.DBIsRequired = False
        columnKeyColumn9Value.MaxLength = 255

        ' LastModifiedBy matches CreatedBy: an optional string capped at 50 characters, at ordinal
        ' 12.
        columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("e383ff7b-bd24-43bd-b10a-bacd185f430b"))
        Me.Columns.Add(columnLastModifiedBy)
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
        columnLastModifiedBy.MaxLength = 50

        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("04b75d6c-1220-491b-b9d5-f8edaadc2a58"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        ' The data source's caption and name are capped at 128 characters, narrower than the 255
        ' used by the key values, ListName and RowDescription.
        columnListDataSourceCaption = New FENSALIXDataColumn("ListDataSourceCaption", GetType(System.String), Nothing, MappingType.Element, New Guid("a4e77005-d9de-40e9-a155-29baae6cf47d"))
        Me.Columns.Add(columnListDataSourceCaption)
        columnListDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnListDataSourceCaption.DBIsRequired = False
        columnListDataSourceCaption.MaxLength = 128

        ' ListDataSourceID is an optional Guid column, unlike ListID, which is marked
        ' DBIsRequired.
        columnListDataSourceID = New FENSALIXDataColumn("ListDataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("d0908416-6170-42e6-8ac3-15955024efe8"))
        Me.Columns.Add(columnListDataSourceID)
        columnListDataSourceID.ColumnType = ColumnType.DBColumn
        columnListDataSourceID.DBIsRequired = False

        columnListDataSourceName = New FENSALIXDataColumn("ListDataSourceName", GetType(System.String), Nothing, MappingType.Element, New Guid("a9ce8250-215e-46cf-ac92-19d8d0ea5ba7"))
        Me.Columns.Add(columnListDataSourceName)
        columnListDataSourceName.ColumnType = ColumnType.DBColumn
        columnListDataSourceName.DBIsRequired = False
        columnListDataSourceName.MaxLength = 128

        ' ListID is DBIsRequired but keeps the default AllowDBNull of True, so the DataTable
        ' itself still accepts DBNull here. Only ListItemID is made non-nullable at this level.
        columnListID = New FENSALIXDataColumn("ListID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("338cc4a2-8586-4f5c-bdf8-cfd7aa64af12"))
        Me.Columns.Add(columnListID)
        columnListID.ColumnType = ColumnType.DBColumn
        columnListID.DBIsRequired = True

        ' ListItemID sits at ordinal 18. AllowDBNull False makes the DataTable reject a row whose
        ' ListItemID is DBNull, which the primary key added below also requires.
        columnListItemID = New FENSALIXDataColumn("ListItemID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("b396bd9b-d186-44b2-b3c6-e7455a01a265"))
        Me.Columns.Add(columnListItemID)
        columnListItemID.ColumnType = ColumnType.DBColumn
        columnListItemID.DBIsRequired = True
        columnListItemID.AllowDBNull = False

        columnListName = New FENSALIXDataColumn("ListName", GetType(System.String), Nothing, MappingType.Element, New Guid("9fa74abf-e00f-40f1-97c5-1651ddc3a451"))
        Me.Columns.Add(columnListName)
        columnListName.ColumnType = ColumnType.DBColumn
        columnListName.DBIsRequired = False
        columnListName.MaxLength = 255

        ' RowDescription is the last column, at ordinal 20, for 21 columns in all. It is required
        ' at the database level and capped at 255 characters, yet like ListID it stays nullable in
        ' the DataTable.
        columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, MappingType.Element, New Guid("e129f4d1-5626-419b-a300-09eed312e7fd"))
        Me.Columns.Add(columnRowDescription)
        columnRowDescription.ColumnType = ColumnType.DBColumn
        columnRowDescription.DBIsRequired = True
        columnRowDescription.MaxLength = 255

        ' The third argument, True, makes this unique constraint the table's primary key, which
        ' Rows.Find in FindByListItemID needs. Adding a second row with an equal ListItemID raises
        ' a ConstraintException.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_ListItem", New DataColumn() {columnListItemID}, True))

        ' Called last so that it sees the finished columns. Because columnCreatedBy was just set
        ' to a column of this table, its gate test is false and InitVars changes no field on this
        ' call.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes every row created by this table a FENSALIX_ListItemRow. FindByListItemID depends
    ''' on this to cast its result.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_ListItemRow(builder)
    End Function

    ''' <summary>
    ''' Passes the Guid as a one-element key array to Rows.Find, matching the single-column primary
    ''' key from InitClass. Returns Nothing when no row has that key, since CType of Nothing to the
    ''' row type is Nothing. Rows.Find throws when the table has no primary key, so removing the
    ''' constraint would break this method.
    ''' </summary>
    Public Function FindByListItemID(ByVal ListItemID As Guid) As FENSALIX_ListItemRow
        Return CType(Me.Rows.Find(New Object() {ListItemID}), FENSALIX_ListItemRow)
    End Function

    ''' <summary>
    ''' The Link properties are Shared and keep no state. Each read parses its literal into a new
    ''' Guid, so repeated reads return equal values. They are declared in ascending order of their
    ''' GUID literals.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_File() As Guid
        Get
            Return New Guid("0be1dd47-f5ed-4bc6-bcad-8e504fc40ee5")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_HelpTopic() As Guid
        Get
            Return New Guid("0db18969-f413-42b5-acf4-cf87b7fab4ef")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataView_DefaultView() As Guid
        Get
            Return New Guid("1242e66f-cf22-44c7-a6a1-63616b2f0054")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataView_Column() As Guid
        Get
            Return New Guid("1282c76f-63cb-4de3-8e28-e590f138b1af")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_EmailAttachment() As Guid
        Get
            Return New Guid("1c15ba64-14aa-4cd0-b38d-a2a47984cfda")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DocumentStatus() As Guid
        Get
            Return New Guid("2d1fb550-fa7a-43d6-9da1-494794d2ee24")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Permission_ObjectAction() As Guid
        Get
            Return New Guid("2fb5ae83-b8d9-4db6-9a22-7b722acc0c14")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Report_AllocatedSubReport() As Guid
        Get
            Return New Guid("3d2d59a0-28bc-44c8-bfb8-0fbc34733010")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_UserDefinedFieldLookupValues() As Guid
        Get
            Return New Guid("41c29f2a-d2ec-4112-8b67-b1d3a41fd089")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_LoginAudit() As Guid
        Get
            Return New Guid("6ea2f70b-7a3d-4196-b99c-f1c220e8a2ed")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_RecordAttachment() As Guid
        Get
            Return New Guid("864a2e20-9b68-40e9-9b20-9e4f25319028")
        End Get
    End Property

    ''' <summary>
    ''' This DataSource link and the two DataSource_Column links below are separate identifiers.
    ''' None of them equals the data-source GUID of the ListDataSourceID column.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("8e89fae1-d8a6-4eb2-96aa-016e3f28fdfe")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource_Column() As Guid
        Get
            Return New Guid("9abe8191-823b-4979-9dda-2276969b767a")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Permission_GroupObjectAction() As Guid
        Get
            Return New Guid("9e3615bc-bb40-4a2f-ad5d-e2c399ce65d7")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_ServicePaused() As Guid
        Get
            Return New Guid("a15dc606-2743-4321-a592-a1e0e166a0e0")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Reference_SystemValue() As Guid
        Get
            Return New Guid("c29d8de8-931a-47f4-9493-2534f188d3f8")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_SMS() As Guid
        Get
            Return New Guid("c52e8204-b950-4219-9849-253867dac0b8")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_SystemUser() As Guid
        Get
            Return New Guid("c88cf99d-0502-4485-9d78-b5e11486aba8")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataView() As Guid
        Get
            Return New Guid("c988d6f4-9f3e-4c00-b89d-25c9290a94e4")
        End Get
    End Property

    ''' <summary>
    ''' This List link differs from both the ListID column's data-source GUID and DataSourceID, so
    ''' these values cannot stand in for one another.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_List() As Guid
        Get
            Return New Guid("cc8a17b4-2f36-47db-97b4-97fa24a204b1")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Document() As Guid
        Get
            Return New Guid("ce3f0c64-a88a-49fb-ad0d-33d5583572ed")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Email() As Guid
        Get
            Return New Guid("cef19334-aed6-4482-b306-8da169dc7604")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Report() As Guid
        Get
            Return New Guid("d8bb7b26-6164-4322-9b4c-7a0f5b21ad46")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_OperationalStatistic() As Guid
        Get
            Return New Guid("df0db893-8a05-4449-8cfb-66ec375bb1ad")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataValidationRule() As Guid
        Get
            Return New Guid("f63a4d63-8c16-4c8f-9c91-71a11731e22f")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource_Column_Options() As Guid
        Get
            Return New Guid("fdac60cb-095e-4c15-80bd-3d336b10b2eb")
        End Get
    End Property

    ''' <summary>
    ''' Last of the shared identifiers. A link property added after it keeps the ascending order
    ''' only if its literal sorts after this one.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Licence() As Guid
        Get
            Return New Guid("fe31e9c6-2bb4-4fdf-98a3-ae71bdf468ea")
        End Get
    End Property

End Class
