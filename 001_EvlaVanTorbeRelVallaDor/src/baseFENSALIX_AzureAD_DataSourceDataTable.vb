''' <summary>
''' Defines a typed data table whose schema is a fixed set of named, typed columns, each tagged with
''' a constant GUID, and keyed on the Guid column AzureADDataSourceID. The constructor passes the
''' table name to the base class and runs InitClass. InitClass reuses any column that FindColumn
''' already returns by name; otherwise it creates and adds the column with its type, required flag
''' and, for some string columns, a length limit, then adds the primary-key constraint and calls
''' InitVars. InitVars rebinds the private column fields by name and restamps their metadata, but
''' returns at once when the cached AutoCreate column already belongs to this table. Most column
''' properties re-resolve their field by name whenever it is Nothing or owned by another table, and
''' rows are looked up by key through FindByAzureADDataSourceID.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_AzureAD_DataSourceDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureAD_DataSourceRow, FENSALIX_AzureAD_DataSourceDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's columns. InitClass first sets them, and InitVars rebinds
    ''' them by name. The Column properties hand them out, and some of those properties re-resolve a
    ''' field before returning it.
    ''' </summary>
    Private columnAutoCreate As FENSALIXDataColumn
    Private columnAzureADDataSourceID As FENSALIXDataColumn
    Private columnAzureADDataViewID As FENSALIXDataColumn
    Private columnAzureObjectTypeID As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceName As FENSALIXDataColumn
    Private columnDueDate As FENSALIXDataColumn
    Private columnExpiresOn As FENSALIXDataColumn
    Private columnFilterTeamsBasedOnFirstDataSource As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnTeamsTemplateCaption As FENSALIXDataColumn
    Private columnTeamsTemplateID As FENSALIXDataColumn
    Private columnTeamsTemplateName As FENSALIXDataColumn
    Private columnTemplateName As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base class, so column-change handling is exactly the base behaviour.
    ''' Per-column reactions to edits would go after the base call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can create the table. InitClass must run after the
    ''' base constructor has set the table name, because it adds columns and the key constraint to
    ''' this instance.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_AzureAD_DataSource")
        InitClass()
    End Sub

    ''' <summary>
    ''' Builds a new Guid from the same literal on every call, so callers always get equal values
    ''' and can compare them with = rather than by reference.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("457f8df9-49b6-4602-8379-5c27159f5bf4")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field as InitVars last left it, without checking which table owns it. The same
    ''' holds for the other properties that only return a field.
    ''' </summary>
    Public ReadOnly Property AutoCreateColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAutoCreate
        End Get
    End Property

    Public ReadOnly Property AzureADDataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' Self-healing accessor: if the field is Nothing or points at a column owned by another table
    ''' instance, it is looked up again by name in this table and cached. For example, a field still
    ''' holding the column of the table this one was built from fails the Table IsNot Me test and is
    ''' replaced.
    ''' </summary>
    Public ReadOnly Property AzureADDataViewIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnAzureADDataViewID Is Nothing OrElse Me.columnAzureADDataViewID.Table IsNot Me Then
                Me.columnAzureADDataViewID = CType(Me.FindColumn("AzureADDataViewID", True), FENSALIXDataColumn)
            End If
            Return Me.columnAzureADDataViewID
        End Get
    End Property

    ''' <summary>
    ''' AzureObjectTypeID is a Byte column, so values are limited to 0 through 255.
    ''' </summary>
    Public ReadOnly Property AzureObjectTypeIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureObjectTypeID
        End Get
    End Property

    ''' <summary>
    ''' Same self-healing pattern as AzureADDataViewIDColumn. The name passed to FindColumn must
    ''' match the column name InitClass uses, or the lookup cannot find it.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
                Me.columnCreatedBy = CType(Me.FindColumn("CreatedBy", True), FENSALIXDataColumn)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
                Me.columnCreatedDate = CType(Me.FindColumn("CreatedDate", True), FENSALIXDataColumn)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' DataSourceIDColumn is an instance column and differs from the overridable DataSourceID
    ''' property above, which returns a constant GUID for the whole table.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceName
        End Get
    End Property

    Public ReadOnly Property DueDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnDueDate Is Nothing OrElse Me.columnDueDate.Table IsNot Me Then
                Me.columnDueDate = CType(Me.FindColumn("DueDate", True), FENSALIXDataColumn)
            End If
            Return Me.columnDueDate
        End Get
    End Property

    ''' <summary>
    ''' Same self-healing pattern. ExpiresOn is a Date column that InitClass creates with
    ''' DBIsRequired False, so rows may leave it empty.
    ''' </summary>
    Public ReadOnly Property ExpiresOnColumn() As FENSALIXDataColumn
        Get
            If Me.columnExpiresOn Is Nothing OrElse Me.columnExpiresOn.Table IsNot Me Then
                Me.columnExpiresOn = CType(Me.FindColumn("ExpiresOn", True), FENSALIXDataColumn)
            End If
            Return Me.columnExpiresOn
        End Get
    End Property

    Public ReadOnly Property FilterTeamsBasedOnFirstDataSourceColumn() As FENSALIXDataColumn
        Get
            If Me.columnFilterTeamsBasedOnFirstDataSource Is Nothing OrElse Me.columnFilterTeamsBasedOnFirstDataSource.Table IsNot Me Then
                Me.columnFilterTeamsBasedOnFirstDataSource = CType(Me.FindColumn("FilterTeamsBasedOnFirstDataSource", True), FENSALIXDataColumn)
            End If
            Return Me.columnFilterTeamsBasedOnFirstDataSource
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me Then
                Me.columnLastModifiedBy = CType(Me.FindColumn("LastModifiedBy", True), FENSALIXDataColumn)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = CType(Me.FindColumn("LastModifiedDate", True), FENSALIXDataColumn)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property TeamsTemplateCaptionColumn() As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateCaption Is Nothing OrElse Me.columnTeamsTemplateCaption.Table IsNot Me Then
                Me.columnTeamsTemplateCaption = CType(Me.FindColumn("TeamsTemplateCaption", True), FENSALIXDataColumn)
            End If
            Return Me.columnTeamsTemplateCaption
        End Get
    End Property

    ''' <summary>
    ''' Same self-healing pattern. TeamsTemplateID is created as an Integer column, while
    ''' TeamsTemplateName and TeamsTemplateCaption are String columns limited to 155 characters.
    ''' </summary>
    Public ReadOnly Property TeamsTemplateIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateID Is Nothing OrElse Me.columnTeamsTemplateID.Table IsNot Me Then
                Me.columnTeamsTemplateID = CType(Me.FindColumn("TeamsTemplateID", True), FENSALIXDataColumn)
            End If
            Return Me.columnTeamsTemplateID
        End Get
    End Property

    Public ReadOnly Property TeamsTemplateNameColumn() As FENSALIXDataColumn
        Get
            If Me.columnTeamsTemplateName Is Nothing OrElse Me.columnTeamsTemplateName.Table IsNot Me Then
                Me.columnTeamsTemplateName = CType(Me.FindColumn("TeamsTemplateName", True), FENSALIXDataColumn)
            End If
            Return Me.columnTeamsTemplateName
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field directly. TemplateName is one of the columns InitClass marks
    ''' DBIsRequired True, and it is limited to 255 characters.
    ''' </summary>
    Public ReadOnly Property TemplateNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnTemplateName
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field to the column of the same name in Me.Columns and restamps
    ''' DataSourceColumnID, ColumnType and DBIsRequired. AllowDBNull and MaxLength are set only when
    ''' InitClass creates a column and are not reapplied here.
    ''' </summary>
    Public Overrides Sub InitVars()

        ' InitClass calls this method right after setting columnAutoCreate, which is non-Nothing
        ' at that point. A column just added through Columns.Add is owned by this table, so in
        ' that case the method returns here. The rebinding below runs when the cached fields
        ' belong to another table instance.
        If Me.columnAutoCreate.Table Is Me Then Return
        ' The DataColumnCollection name indexer returns Nothing for an unknown name. That is why
        ' each lookup is followed by a null check instead of being used directly.
        Me.columnAutoCreate = CType(Me.Columns("AutoCreate"), FENSALIXDataColumn)

        ' Each block below follows the same pattern: bind the field by name and, if the column
        ' exists, stamp the metadata InitClass gives it when it creates it. Each GUID here must
        ' stay equal to the GUID in the matching InitClass constructor call, or the metadata would
        ' disagree depending on which method set it last.
        If (Not (Me.columnAutoCreate) Is Nothing) Then
            Me.columnAutoCreate.DataSourceColumnID = New Guid("67ad5a5e-65d2-4c2a-b772-6e771ae77ead")
            Me.columnAutoCreate.ColumnType = ColumnType.DBColumn
            Me.columnAutoCreate.DBIsRequired = True
        End If

        Me.columnAzureADDataSourceID = CType(Me.Columns("AzureADDataSourceID"), FENSALIXDataColumn)

        If (Not (Me.columnAzureADDataSourceID) Is Nothing) Then
            Me.columnAzureADDataSourceID.DataSourceColumnID = New Guid("9bde8a99-6228-4b18-ab80-bd840091b022")
            Me.columnAzureADDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADDataSourceID.DBIsRequired = True
        End If

        ' AzureADDataViewID is optional (DBIsRequired False), unlike the AzureADDataSourceID key
        ' above it.
        Me.columnAzureADDataViewID = CType(Me.Columns("AzureADDataViewID"), FENSALIXDataColumn)

        If (Not (Me.columnAzureADDataViewID) Is Nothing) Then
            Me.columnAzureADDataViewID.DataSourceColumnID = New Guid("da6ee072-8010-4fba-8041-8f06c9102b5d")
            Me.columnAzureADDataViewID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADDataViewID.DBIsRequired = False
        End If

        Me.columnAzureObjectTypeID = CType(Me.Columns("AzureObjectTypeID"), FENSALIXDataColumn)

        If (Not (Me.columnAzureObjectTypeID) Is Nothing) Then
            Me.columnAzureObjectTypeID.DataSourceColumnID = New Guid("6516ea18-dab9-4031-9a0f-5d8d686e370d")
            Me.columnAzureObjectTypeID.ColumnType = ColumnType.DBColumn
            Me.columnAzureObjectTypeID.DBIsRequired = True
        End If

        Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)

        If (Not (Me.columnCreatedBy) Is Nothing) Then
            Me.columnCreatedBy.DataSourceColumnID = New Guid("1007b3a4-5e69-4f54-ae75-de21f05989ba")
            Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
            Me.columnCreatedBy.DBIsRequired = False
        End If

        Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)

        If (Not (Me.columnCreatedDate) Is Nothing) Then
            Me.columnCreatedDate.DataSourceColumnID = New Guid("a2a1ede4-db85-43cc-a2ea-cfc021ca84ff")
            Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
            Me.columnCreatedDate.DBIsRequired = False
        End If

        ' DataSourceID is required and Guid-typed. It is stamped with its own column GUID, which
        ' differs from the table-level DataSourceID property value.
        Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)

        If (Not (Me.columnDataSourceID) Is Nothing) Then
            Me.columnDataSourceID.DataSourceColumnID = New Guid("d11e6523-7ffe-4c69-8bac-21caf40dfbd0")
            Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceID.DBIsRequired = True
        End If

        Me.columnDataSourceName = CType(Me.Columns("DataSourceName"), FENSALIXDataColumn)

        If (Not (Me.columnDataSourceName) Is Nothing) Then
            Me.columnDataSourceName.DataSourceColumnID = New Guid("cfb65cd1-c7f4-4945-baab-1cb93bd6348a")
            Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceName.DBIsRequired = False
        End If

        Me.columnDueDate = CType(Me.Columns("DueDate"), FENSALIXDataColumn)

        If (Not (Me.columnDueDate) Is Nothing) Then
            Me.columnDueDate.DataSourceColumnID = New Guid("4f6ca2e0-8d4f-4fb0-9489-1e0ba239b3d8")
            Me.columnDueDate.ColumnType = ColumnType.DBColumn
            Me.columnDueDate.DBIsRequired = False
        End If

        Me.columnExpiresOn = CType(Me.Columns("ExpiresOn"), FENSALIXDataColumn)

        If (Not (Me.columnExpiresOn) Is Nothing) Then
            Me.columnExpiresOn.DataSourceColumnID = New Guid("87cfd41e-10dc-430d-8dad-cfccfbf5cb97")
            Me.columnExpiresOn.ColumnType = ColumnType.DBColumn
            Me.columnExpiresOn.DBIsRequired = False
        End If

        Me.columnFilterTeamsBasedOnFirstDataSource = CType(Me.Columns("FilterTeamsBasedOnFirstDataSource"), FENSALIXDataColumn)

        If (Not (Me.columnFilterTeamsBasedOnFirstDataSource) Is Nothing) Then
            Me.columnFilterTeamsBasedOnFirstDataSource.DataSourceColumnID = New Guid("7b7b45a9-e09d-49bc-b604-2968b757fc3d")
            Me.columnFilterTeamsBasedOnFirstDataSource.ColumnType = ColumnType.DBColumn
            Me.columnFilterTeamsBasedOnFirstDataSource.DBIsRequired = False
        End If

        Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)

        If (Not (Me.columnLastModifiedBy) Is Nothing) Then
            Me.columnLastModifiedBy.DataSourceColumnID = New Guid("97b352c3-5a61-49d5-b1d6-d2a16aa9955a")
            Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedBy.DBIsRequired = False
        End If

        Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)

        If (Not (Me.columnLastModifiedDate) Is Nothing) Then
            Me.columnLastModifiedDate.DataSourceColumnID = New Guid("ef34dea3-161a-4caf-ad41-c29eeecfc7a0")
            Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedDate.DBIsRequired = False
        End If

        Me.columnTeamsTemplateCaption = CType(Me.Columns("TeamsTemplateCaption"), FENSALIXDataColumn)

        If (Not (Me.columnTeamsTemplateCaption) Is Nothing) Then
            Me.columnTeamsTemplateCaption.DataSourceColumnID = New Guid("fcc456cc-0838-408f-a4c9-b1b3df2a2dd4")
            Me.columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateCaption.DBIsRequired = False
        End If

        Me.columnTeamsTemplateID = CType(Me.Columns("TeamsTemplateID"), FENSALIXDataColumn)

        If (Not (Me.columnTeamsTemplateID) Is Nothing) Then
            Me.columnTeamsTemplateID.DataSourceColumnID = New Guid("0a158324-234b-40e4-a0d2-afdb84009792")
            Me.columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateID.DBIsRequired = False
        End If

        Me.columnTeamsTemplateName = CType(Me.Columns("TeamsTemplateName"), FENSALIXDataColumn)

        If (Not (Me.columnTeamsTemplateName) Is Nothing) Then
            Me.columnTeamsTemplateName.DataSourceColumnID = New Guid("5bf662a7-453a-4214-b276-5e1372041534")
            Me.columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateName.DBIsRequired = False
        End If

        ' TemplateName is the last column bound. A column missing from Me.Columns leaves its field
        ' Nothing; the self-healing properties would then throw through FindColumn with True,
        ' while the plain ones return Nothing.
        Me.columnTemplateName = CType(Me.Columns("TemplateName"), FENSALIXDataColumn)

        If (Not (Me.columnTemplateName) Is Nothing) Then
            Me.columnTemplateName.DataSourceColumnID = New Guid("589c556e-bbfe-4e57-8d0b-1265cd56bb13")
            Me.columnTemplateName.ColumnType = ColumnType.DBColumn
            Me.columnTemplateName.DBIsRequired = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order: for each column, reuse an existing one found by name,
    ''' otherwise create and add it. It then adds the primary key and finally calls InitVars, so the
    ''' key constraint exists before the fields are rebound.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is looked up or added, so the flag is in effect for the whole
        ' schema build below.
        Me.CanRemoveColumnsNotNeeded = True

        ' FindColumn is called with False here, whereas the self-healing properties pass True. A
        ' result of Nothing means the column does not exist yet and must be created below.
        Me.columnAutoCreate = CType(Me.FindColumn("AutoCreate", False), FENSALIXDataColumn)

        If (columnAutoCreate Is Nothing) Then

            ' The FENSALIXDataColumn constructor takes the name, .NET type, Nothing,
            ' MappingType.Element (the value is written as an XML element) and the column's fixed
            ' GUID. That GUID must match the one InitVars assigns.
            Me.columnAutoCreate = New FENSALIXDataColumn("AutoCreate", GetType(Boolean), Nothing, MappingType.Element, New Guid("67ad5a5e-65d2-4c2a-b772-6e771ae77ead"))
            Me.Columns.Add(Me.columnAutoCreate)
            Me.columnAutoCreate.ColumnType = ColumnType.DBColumn
            Me.columnAutoCreate.DBIsRequired = True
        End If

        Me.columnAzureADDataSourceID = CType(Me.FindColumn("AzureADDataSourceID", False), FENSALIXDataColumn)

        If (columnAzureADDataSourceID Is Nothing) Then

            Me.columnAzureADDataSourceID = New FENSALIXDataColumn("AzureADDataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("9bde8a99-6228-4b18-ab80-bd840091b022"))
            Me.Columns.Add(Me.columnAzureADDataSourceID)
            Me.columnAzureADDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADDataSourceID.DBIsRequired = True
            ' AllowDBNull False makes ADO.NET reject a row whose key is DBNull. The primary-key
            ' constraint added later enforces the same rule for this column.
            Me.columnAzureADDataSourceID.AllowDBNull = False
        End If

        Me.columnAzureADDataViewID = CType(Me.FindColumn("AzureADDataViewID", False), FENSALIXDataColumn)

        If (columnAzureADDataViewID Is Nothing) Then

            Me.columnAzureADDataViewID = New FENSALIXDataColumn("AzureADDataViewID", GetType(Guid), Nothing, MappingType.Element, New Guid("da6ee072-8010-4fba-8041-8f06c9102b5d"))
            Me.Columns.Add(Me.columnAzureADDataViewID)
            Me.columnAzureADDataViewID.ColumnType = ColumnType.DBColumn
            Me.columnAzureADDataViewID.DBIsRequired = False
        End If

        Me.columnAzureObjectTypeID = CType(Me.FindColumn("AzureObjectTypeID", False), FENSALIXDataColumn)

        If (columnAzureObjectTypeID Is Nothing) Then

            ' AzureObjectTypeID is created as Byte, so assigning a value such as 256 fails
            ' conversion instead of being stored.
            Me.columnAzureObjectTypeID = New FENSALIXDataColumn("AzureObjectTypeID", GetType(Byte), Nothing, MappingType.Element, New Guid("6516ea18-dab9-4031-9a0f-5d8d686e370d"))
            Me.Columns.Add(Me.columnAzureObjectTypeID)
            Me.columnAzureObjectTypeID.ColumnType = ColumnType.DBColumn
            Me.columnAzureObjectTypeID.DBIsRequired = True
        End If

        Me.columnCreatedBy = CType(Me.FindColumn("CreatedBy", False), FENSALIXDataColumn)

        If (columnCreatedBy Is Nothing) Then

            Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, MappingType.Element, New Guid("1007b3a4-5e69-4f54-ae75-de21f05989ba"))
            Me.Columns.Add(Me.columnCreatedBy)
            Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
            Me.columnCreatedBy.DBIsRequired = False
            ' With MaxLength 50, ADO.NET rejects a 51-character CreatedBy value with an exception
            ' instead of truncating it. The limit is applied only when the column is created here,
            ' not when an existing one is reused.
            Me.columnCreatedBy.MaxLength = 50
        End If

        Me.columnCreatedDate = CType(Me.FindColumn("CreatedDate", False), FENSALIXDataColumn)

        If (columnCreatedDate Is Nothing) Then

            Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, MappingType.Element, New Guid("a2a1ede4-db85-43cc-a2ea-cfc021ca84ff"))
            Me.Columns.Add(Me.columnCreatedDate)
            Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
            Me.columnCreatedDate.DBIsRequired = False
        End If

        Me.columnDataSourceID = CType(Me.FindColumn("DataSourceID", False), FENSALIXDataColumn)

        If (columnDataSourceID Is Nothing) Then

            Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("d11e6523-7ffe-4c69-8bac-21caf40dfbd0"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceID.DBIsRequired = True
        End If

        Me.columnDataSourceName = CType(Me.FindColumn("DataSourceName", False), FENSALIXDataColumn)

        If (columnDataSourceName Is Nothing) Then

            Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, MappingType.Element, New Guid("cfb65cd1-c7f4-4945-baab-1cb93bd6348a"))
            Me.Columns.Add(Me.columnDataSourceName)
            Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceName.DBIsRequired = False
            ' DataSourceName allows up to 128 characters. LastModifiedBy below matches CreatedBy
            ' at 50.
            Me.columnDataSourceName.MaxLength = 128
        End If

        Me.columnDueDate = CType(Me.FindColumn("DueDate", False), FENSALIXDataColumn)

        If (columnDueDate Is Nothing) Then

            Me.columnDueDate = New FENSALIXDataColumn("DueDate", GetType(Date), Nothing, MappingType.Element, New Guid("4f6ca2e0-8d4f-4fb0-9489-1e0ba239b3d8"))
            Me.Columns.Add(Me.columnDueDate)
            Me.columnDueDate.ColumnType = ColumnType.DBColumn
            Me.columnDueDate.DBIsRequired = False
        End If

        Me.columnExpiresOn = CType(Me.FindColumn("ExpiresOn", False), FENSALIXDataColumn)

        If (columnExpiresOn Is Nothing) Then

            Me.columnExpiresOn = New FENSALIXDataColumn("ExpiresOn", GetType(Date), Nothing, MappingType.Element, New Guid("87cfd41e-10dc-430d-8dad-cfccfbf5cb97"))
            Me.Columns.Add(Me.columnExpiresOn)
            Me.columnExpiresOn.ColumnType = ColumnType.DBColumn
            Me.columnExpiresOn.DBIsRequired = False
        End If

        Me.columnFilterTeamsBasedOnFirstDataSource = CType(Me.FindColumn("FilterTeamsBasedOnFirstDataSource", False), FENSALIXDataColumn)

        If (columnFilterTeamsBasedOnFirstDataSource Is Nothing) Then

            Me.columnFilterTeamsBasedOnFirstDataSource = New FENSALIXDataColumn("FilterTeamsBasedOnFirstDataSource", GetType(Boolean), Nothing, MappingType.Element, New Guid("7b7b45a9-e09d-49bc-b604-2968b757fc3d"))
            Me.Columns.Add(Me.columnFilterTeamsBasedOnFirstDataSource)
            Me.columnFilterTeamsBasedOnFirstDataSource.ColumnType = ColumnType.DBColumn
            Me.columnFilterTeamsBasedOnFirstDataSource.DBIsRequired = False
        End If

        Me.columnLastModifiedBy = CType(Me.FindColumn("LastModifiedBy", False), FENSALIXDataColumn)

        If (columnLastModifiedBy Is Nothing) Then

            Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, MappingType.Element, New Guid("97b352c3-5a61-49d5-b1d6-d2a16aa9955a"))
            Me.Columns.Add(Me.columnLastModifiedBy)
            Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedBy.DBIsRequired = False
            Me.columnLastModifiedBy.MaxLength = 50
        End If

        Me.columnLastModifiedDate = CType(Me.FindColumn("LastModifiedDate", False), FENSALIXDataColumn)

        If (columnLastModifiedDate Is Nothing) Then

            Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, MappingType.Element, New Guid("ef34dea3-161a-4caf-ad41-c29eeecfc7a0"))
            Me.Columns.Add(Me.columnLastModifiedDate)
            Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            Me.columnLastModifiedDate.DBIsRequired = False
        End If

        Me.columnTeamsTemplateCaption = CType(Me.FindColumn("TeamsTemplateCaption", False), FENSALIXDataColumn)

        If (columnTeamsTemplateCaption Is Nothing) Then

            Me.columnTeamsTemplateCaption = New FENSALIXDataColumn("TeamsTemplateCaption", GetType(String), Nothing, MappingType.Element, New Guid("fcc456cc-0838-408f-a4c9-b1b3df2a2dd4"))
            Me.Columns.Add(Me.columnTeamsTemplateCaption)
            Me.columnTeamsTemplateCaption.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateCaption.DBIsRequired = False
            ' TeamsTemplateCaption and TeamsTemplateName share the 155-character limit.
            ' TemplateName further down allows 255.
            Me.columnTeamsTemplateCaption.MaxLength = 155
        End If

        Me.columnTeamsTemplateID = CType(Me.FindColumn("TeamsTemplateID", False), FENSALIXDataColumn)

        If (columnTeamsTemplateID Is Nothing) Then

            Me.columnTeamsTemplateID = New FENSALIXDataColumn("TeamsTemplateID", GetType(Integer), Nothing, MappingType.Element, New Guid("0a158324-234b-40e4-a0d2-afdb84009792"))
            Me.Columns.Add(Me.columnTeamsTemplateID)
            Me.columnTeamsTemplateID.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateID.DBIsRequired = False
        End If

        Me.columnTeamsTemplateName = CType(Me.FindColumn("TeamsTemplateName", False), FENSALIXDataColumn)

        If (columnTeamsTemplateName Is Nothing) Then

            Me.columnTeamsTemplateName = New FENSALIXDataColumn("TeamsTemplateName", GetType(String), Nothing, MappingType.Element, New Guid("5bf662a7-453a-4214-b276-5e1372041534"))
            Me.Columns.Add(Me.columnTeamsTemplateName)
            Me.columnTeamsTemplateName.ColumnType = ColumnType.DBColumn
            Me.columnTeamsTemplateName.DBIsRequired = False
            Me.columnTeamsTemplateName.MaxLength = 155
        End If

        Me.columnTemplateName = CType(Me.FindColumn("TemplateName", False), FENSALIXDataColumn)

        If (columnTemplateName Is Nothing) Then

            Me.columnTemplateName = New FENSALIXDataColumn("TemplateName", GetType(String), Nothing, MappingType.Element, New Guid("589c556e-bbfe-4e57-8d0b-1265cd56bb13"))
            Me.Columns.Add(Me.columnTemplateName)
            Me.columnTemplateName.ColumnType = ColumnType.DBColumn
            Me.columnTemplateName.DBIsRequired = True
            ' TemplateName is required and limited to 255 characters. It is the last column
            ' created before the key constraint is added.
            Me.columnTemplateName.MaxLength = 255
        End If

        ' Passing True makes this UniqueConstraint the table's primary key on AzureADDataSourceID.
        ' That also makes the column unique and non-null, and it is what Rows.Find in
        ' FindByAzureADDataSourceID searches. Adding a second row with the same Guid throws a
        ' ConstraintException.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AzureAD_DataSource", New DataColumn() {columnAzureADDataSourceID}, True))

        ' Called last so that the fields are rebound against the finished column set and
        ' constraint.
        Me.InitVars()

    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Rows created through NewRow or loaded from data come out as
        ' FENSALIX_AzureAD_DataSourceRow. The cast in FindByAzureADDataSourceID depends on
        ' this.
        Return New FENSALIX_AzureAD_DataSourceRow(builder)
    End Function

    ''' <summary>
    ''' Looks up one row by primary key. The key is wrapped in a one-element Object array because
    ''' the key has a single column, AzureADDataSourceID.
    ''' </summary>
    Public Function FindByAzureADDataSourceID(ByVal AzureADDataSourceID As System.Guid) As FENSALIX_AzureAD_DataSourceRow
        ' DataRowCollection.Find returns Nothing when no row has the Guid, and CType of Nothing
        ' gives Nothing, so callers must check for Nothing. The cast succeeds because
        ' NewRowFromBuilder makes every row a FENSALIX_AzureAD_DataSourceRow.
        Return CType(Me.Rows.Find(New Object() {AzureADDataSourceID}), FENSALIX_AzureAD_DataSourceRow)
    End Function

#Region "Relationship Property Functions"

#Region "Child Properties"

    ''' <summary>
    ''' Shared constant GUIDs that identify this table's links by name. Each property builds a new
    ''' Guid from a fixed literal, so repeated calls return equal values.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSource_ObjectToFENSALIX_AzureAD_DataSource() As Guid
        Get
            Return New Guid("1aa71e73-f2cb-4155-b340-0c4a75f7ad46")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsToFENSALIX_AzureAD_DataSource() As Guid
        Get
            Return New Guid("26ba7ca9-2945-49fc-81b5-f374438e73db")
        End Get
    End Property

    ''' <summary>
    ''' In this link and the next two, FENSALIX_AzureAD_DataSource comes first in the name, whereas
    ''' in the others it comes after To. The GUID literals must stay unchanged, because callers
    ''' compare against these values.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSourceToFENSALIX_AzureAD_TeamsTemplate() As Guid
        Get
            Return New Guid("8a3e531e-d8d3-4ef4-b93c-f0fc72c34e1a")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSourceToFENSALIX_DataView() As Guid
        Get
            Return New Guid("9f8dba77-ccb2-4d48-84a0-2b753c2f2a21")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSourceToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("b4f59d90-9314-47dc-bedb-e7daf19fc4aa")
        End Get
    End Property

    ''' <summary>
    ''' Last of the link GUIDs. Like the others it is Shared, so it can be read without a table
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_AzureAD_DataSource() As Guid
        Get
            Return New Guid("e3ad2432-8e17-42d6-a96a-a0292d5d848e")
        End Get
    End Property

#End Region

#End Region

End Class
