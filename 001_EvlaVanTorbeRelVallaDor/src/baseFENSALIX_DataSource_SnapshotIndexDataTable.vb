''' <summary>
''' Describes a typed data table whose rows are snapshot index records, plus the row class that
''' reads and writes them. The constructor passes the table name to the base and calls InitClass.
''' InitClass builds five columns, each with a fixed Guid, the DBColumn type and a required flag,
''' and makes DataSourceSnapshotIndexID the primary key. It then calls InitVars, which re-binds the
''' cached column fields by name only when the table's columns have been replaced. Row properties
''' resolve their column through the table's accessors on every get and set, so they always use
''' whatever column those accessors currently return.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataSource_SnapshotIndexDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_SnapshotIndexRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' These fields are Nothing until InitClass runs, and every accessor and row property depends
    ''' on them. After InitVars runs they point at whatever columns carry these names in Columns.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceSnapshotIndexID As FENSALIXDataColumn
    Private columnIndexColumnNames As FENSALIXDataColumn
    Private columnIndexName As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base class, so any reaction to a changed value happens there and not in
    ''' this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    ''' <summary>
    ''' Friend, so code outside this assembly cannot create the table. InitClass must run here
    ''' because the column fields stay Nothing until it does.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_DataSource_SnapshotIndex")
        Me.InitClass()
    End Sub
    ''' <summary>
    ''' Parses the same literal on every call, so callers always get an equal Guid. This value
    ''' belongs to the table as a whole, unlike the per-row DataSourceID column.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("5244e8c9-2fd7-4bf4-8591-57528d349608")
        End Get
    End Property
    ''' <summary>
    ''' Returns the cached field with no ownership check; only LastModifiedDateColumn re-resolves
    ''' itself.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataSourceID
        End Get
    End Property
    Public ReadOnly Property DataSourceSnapshotIndexIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataSourceSnapshotIndexID
        End Get
    End Property
    Public ReadOnly Property IndexColumnNamesColumn() As FENSALIXDataColumn
        Get
            Return columnIndexColumnNames
        End Get
    End Property
    Public ReadOnly Property IndexNameColumn() As FENSALIXDataColumn
        Get
            Return columnIndexName
        End Get
    End Property
    ''' <summary>
    ''' If the field is Nothing or now belongs to another table, it is looked up again by name and
    ''' cached. Later calls then skip the lookup until the column changes owner again.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If

            Return Me.columnLastModifiedDate
        End Get
    End Property
    ''' <summary>
    ''' The whole re-bind is keyed on the DataSourceID column alone: if that column still belongs to
    ''' this table, no field is refreshed. When called from InitClass every field already belongs to
    ''' this table, so the body is skipped. Inside the block each column gets back the same Guid,
    ''' type and required flag that InitClass gave it.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnDataSourceID.Table IsNot Me Then
            columnDataSourceID = DirectCast(Me.Columns("DataSourceID"), FENSALIXDataColumn)
            ' A lookup by name gives Nothing when the column is absent, which can happen since
            ' CanRemoveColumnsNotNeeded is True. DirectCast throws if the column exists but is not
            ' a FENSALIXDataColumn.
            If (Not (columnDataSourceID) Is Nothing) Then
                columnDataSourceID.DataSourceColumnID = New Guid("7deaa85a-eadc-4469-a2fd-9efec7c68a47")
                columnDataSourceID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataSourceID.DBIsRequired = True
            End If
            columnDataSourceSnapshotIndexID = DirectCast(Me.Columns("DataSourceSnapshotIndexID"), FENSALIXDataColumn)
            If (Not (columnDataSourceSnapshotIndexID) Is Nothing) Then
                columnDataSourceSnapshotIndexID.DataSourceColumnID = New Guid("03742807-48de-40d3-846d-945dd732e444")
                columnDataSourceSnapshotIndexID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataSourceSnapshotIndexID.DBIsRequired = True
            End If
            columnIndexColumnNames = DirectCast(Me.Columns("IndexColumnNames"), FENSALIXDataColumn)
            If (Not (columnIndexColumnNames) Is Nothing) Then
                columnIndexColumnNames.DataSourceColumnID = New Guid("d24a0c72-2e78-499d-b2b4-d04cd00c4a5c")
                columnIndexColumnNames.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnIndexColumnNames.DBIsRequired = True
            End If
            columnIndexName = DirectCast(Me.Columns("IndexName"), FENSALIXDataColumn)
            If (Not (columnIndexName) Is Nothing) Then
                columnIndexName.DataSourceColumnID = New Guid("540860b4-cf40-4d7d-9003-07a8dfdb75c0")
                columnIndexName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnIndexName.DBIsRequired = True
            End If
            columnLastModifiedDate = DirectCast(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Not (columnLastModifiedDate) Is Nothing) Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("48d469c1-35f3-4aac-afed-ac6c5f8da065")
                columnLastModifiedDate.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                ' LastModifiedDate is the only column of the five left not required, the same as
                ' in InitClass.
                columnLastModifiedDate.DBIsRequired = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each column is created with its name, .NET type and Guid, added to Columns, and then given
    ''' its ColumnType and DBIsRequired. All columns must exist before the constraint below is built
    ''' and before InitVars reads them.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("7deaa85a-eadc-4469-a2fd-9efec7c68a47"))
        MyBase.Columns.Add(columnDataSourceID)
        columnDataSourceID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True
        columnDataSourceSnapshotIndexID = New FENSALIXDataColumn("DataSourceSnapshotIndexID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("03742807-48de-40d3-846d-945dd732e444"))
        MyBase.Columns.Add(columnDataSourceSnapshotIndexID)
        columnDataSourceSnapshotIndexID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnDataSourceSnapshotIndexID.DBIsRequired = True
        ' Only the key column is made non-nullable at the DataTable level; the other required
        ' columns rely on DBIsRequired alone.
        columnDataSourceSnapshotIndexID.AllowDBNull = False
        columnIndexColumnNames = New FENSALIXDataColumn("IndexColumnNames", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("d24a0c72-2e78-499d-b2b4-d04cd00c4a5c"))
        MyBase.Columns.Add(columnIndexColumnNames)
        columnIndexColumnNames.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnIndexColumnNames.DBIsRequired = True
        ' DataColumn rejects a string longer than MaxLength, so IndexColumnNames holds at most 500
        ' characters and IndexName at most 255.
        columnIndexColumnNames.MaxLength = 500
        columnIndexName = New FENSALIXDataColumn("IndexName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("540860b4-cf40-4d7d-9003-07a8dfdb75c0"))
        MyBase.Columns.Add(columnIndexName)
        columnIndexName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnIndexName.DBIsRequired = True
        columnIndexName.MaxLength = 255
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("48d469c1-35f3-4aac-afed-ac6c5f8da065"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        ' Passing True makes this the primary key, which Rows.Find in
        ' FindByDataSourceSnapshotIndexID searches. A second row with an ID already present raises
        ' a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource_SnapshotIndex", New System.Data.DataColumn() {columnDataSourceSnapshotIndexID}, True))
        ' Runs last because it reads the columns added above.
        InitVars()
    End Sub
    ''' <summary>
    ''' Needed so every row the table creates is a FENSALIX_DataSource_SnapshotIndexRow; the typed
    ''' casts in Find and the row properties depend on it.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_DataSource_SnapshotIndexRow(builder)
    End Function
    ''' <summary>
    ''' Searches on the primary key set in InitClass and returns Nothing when no row has that ID.
    ''' </summary>
    Public Function FindByDataSourceSnapshotIndexID(ByVal DataSourceSnapshotIndexID As Guid) As FENSALIX_DataSource_SnapshotIndexRow
        Return DirectCast(Me.Rows.Find(New Object() {DataSourceSnapshotIndexID}), FENSALIX_DataSource_SnapshotIndexRow)
    End Function
    ''' <summary>
    ''' Defines the relationship between FENSALIX_DataSource_SnapshotIndex and FENSALIX_DataSource
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataSource_SnapshotIndexToFENSALIX_DataSource() As Guid
        Get
            ' Only an identifier for the link is returned; no DataRelation is built in this table.
            Return New Guid("d008b4f2-bec1-4a69-9607-b2a8b4c813bf")
        End Get
    End Property
End Class
''' <summary>
''' Each property reads through GetItemData and FENSALIXDataTypeConverter, and writes through
''' FENSALIXDataSetLibrary.SetRowItemData, using the column its table accessor returns at that
''' moment.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataSource_SnapshotIndexRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_SnapshotIndexDataTable)

    ''' <summary>
    ''' Reached through the table's NewRowFromBuilder, which hands over the DataRowBuilder it
    ''' receives.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    ''' <summary>
    ''' Links to parent row in <see cref="FENSALIX_DataSource"/>
    ''' </summary>
    Public Property DataSourceID() As Nullable(Of Guid)
        Get
            ' Typed Nullable even though InitClass marks the column required, so callers must
            ' allow for Nothing.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property
    Public Property DataSourceSnapshotIndexID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceSnapshotIndexIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Writing here changes the primary key value that FindByDataSourceSnapshotIndexID
            ' matches on.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceSnapshotIndexIDColumn, value)
        End Set
    End Property
    Public Property IndexColumnNames() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IndexColumnNamesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IndexColumnNamesColumn, value)
        End Set
    End Property
    Public Property IndexName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IndexNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IndexNameColumn, value)
        End Set
    End Property
    Public Property LastModifiedDate() As Nullable(Of DateTime)
        Get
            ' Goes through LastModifiedDateColumn, so a column that has been replaced is found
            ' again by name before the read.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property
End Class
