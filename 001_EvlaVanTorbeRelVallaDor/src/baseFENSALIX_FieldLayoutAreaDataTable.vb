' Defines a typed table of field-layout areas and the row type that reads and writes it. The
' constructor names the table, then InitClass builds nine columns, each stamped with a fixed
' column ID, a DB-required flag and sometimes a maximum length. InitClass also adds a primary key
' on FieldLayoutAreaID and calls InitVars. The column properties hand out the cached column
' fields, and every row property goes through them to reach its cell. InitVars re-reads those
' fields by name only when the cached CreatedBy column belongs to another table, and
' FindByFieldLayoutAreaID depends on the primary key added in InitClass.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' DebuggerStepThrough makes the debugger step over the members of this class instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_FieldLayoutAreaDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FieldLayoutAreaRow, FENSALIXDataTableAdapter)
  ''' <summary>
  ''' Each field caches the column object created in InitClass, and the row properties reach their
  ''' cells through it. Most getters re-find their column when the cached one is missing or owned by
  ''' another table.
  ''' </summary>
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnDataSources As FENSALIXDataColumn
  Private columnDescription As FENSALIXDataColumn
  Private columnDetailedDescription As FENSALIXDataColumn
  Private columnFieldLayoutAreaID As FENSALIXDataColumn
  Private columnIsCAF As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  ''' <summary>
  ''' This method is called every time a data-value is changed in any of the Columns' cells. It is overridden to simply call the eventhandler.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
  Friend Sub New()
    ' The table name must stay "FENSALIX_FieldLayoutArea". The primary key constraint in
    ' InitClass is named after it.
    MyBase.New("FENSALIX_FieldLayoutArea")
    InitClass()
  End Sub
  ''' <summary>
  ''' A new Guid is parsed from the same literal on every call, so the value never changes between
  ''' calls.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New Guid("4e2976f4-8ceb-49fd-82ac-1cba58e6a672")
    End Get
  End Property
  ''' <summary>
  ''' When the cached column is Nothing or its Table is not this instance, FindColumn looks it up
  ''' again by name and the result is cached. The next call then skips the lookup while the column
  ''' still belongs here.
  ''' </summary>
  Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
    Get
      If (columnCreatedBy Is Nothing) OrElse (columnCreatedBy.Table IsNot Me) Then
        columnCreatedBy = FindColumn("CreatedBy", True)
      End If
      Return columnCreatedBy
    End Get
  End Property
  Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
    Get
      If (columnCreatedDate Is Nothing) OrElse (columnCreatedDate.Table IsNot Me) Then
        columnCreatedDate = FindColumn("CreatedDate", True)
      End If
      Return columnCreatedDate
    End Get
  End Property
  Public ReadOnly Property DataSourcesColumn As FENSALIXDataColumn
    Get
      If (columnDataSources Is Nothing) OrElse (columnDataSources.Table IsNot Me) Then
        columnDataSources = FindColumn("DataSources", True)
      End If
      Return columnDataSources
    End Get
  End Property
  ''' <summary>
  ''' Unlike the refreshing getters, this returns the field as it stands, which is whatever
  ''' InitClass or InitVars last assigned.
  ''' </summary>
  Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
    Get
      Return columnDescription
    End Get
  End Property
  Public ReadOnly Property DetailedDescriptionColumn As FENSALIXDataColumn
    Get
      If (columnDetailedDescription Is Nothing) OrElse (columnDetailedDescription.Table IsNot Me) Then
        columnDetailedDescription = FindColumn("DetailedDescription", True)
      End If
      Return columnDetailedDescription
    End Get
  End Property
  ''' <summary>
  ''' Returned without a refresh check, so after a column swap it stays stale until InitVars runs.
  ''' </summary>
  Public ReadOnly Property FieldLayoutAreaIDColumn As FENSALIXDataColumn
    Get
      Return columnFieldLayoutAreaID
    End Get
  End Property
  ''' <summary>
  ''' Also returned as-is, with no lookup.
  ''' </summary>
  Public ReadOnly Property IsCAFColumn As FENSALIXDataColumn
    Get
      Return columnIsCAF
    End Get
  End Property
  Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
    Get
      If (columnLastModifiedBy Is Nothing) OrElse (columnLastModifiedBy.Table IsNot Me) Then
        columnLastModifiedBy = FindColumn("LastModifiedBy", True)
      End If
      Return columnLastModifiedBy
    End Get
  End Property
  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If (columnLastModifiedDate Is Nothing) OrElse (columnLastModifiedDate.Table IsNot Me) Then
        columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property
  ''' <summary>
  ''' Only columnCreatedBy is checked, as a sign that all nine cached columns are stale. When
  ''' InitClass calls this, the columns were just added, so CreatedBy.Table Is Me and the whole body
  ''' is skipped. Otherwise each field is re-read by name and given the same column ID and required
  ''' flag that InitClass set. A name that is not in Columns yields Nothing, and the If guard then
  ''' skips its metadata.
  ''' </summary>
  Public Overrides Sub InitVars()
    If (columnCreatedBy.Table IsNot Me) Then
      columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
      If (columnCreatedBy IsNot Nothing) Then
        columnCreatedBy.DataSourceColumnID = New Guid("843f5923-0b59-4cee-be7d-04637434592d")
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
      End If
      columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
      If (columnCreatedDate IsNot Nothing) Then
        columnCreatedDate.DataSourceColumnID = New Guid("74b4b9cd-9678-4686-b306-8911e23a4b6f")
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False
      End If
      columnDataSources = CType(Me.Columns("DataSources"), FENSALIXDataColumn)
      If (columnDataSources IsNot Nothing) Then
        columnDataSources.DataSourceColumnID = New Guid("99a05935-16a3-47ac-9d8c-cc3134e08fff")
        columnDataSources.ColumnType = ColumnType.DBColumn
        columnDataSources.DBIsRequired = False
      End If
      columnDescription = CType(Me.Columns("Description"), FENSALIXDataColumn)
      If (columnDescription IsNot Nothing) Then
        columnDescription.DataSourceColumnID = New Guid("de3c2203-d4e2-4081-b46d-8637cb6e515e")
        columnDescription.ColumnType = ColumnType.DBColumn
        ' Description, FieldLayoutAreaID and IsCAF are the three columns flagged DBIsRequired
        ' here, matching InitClass.
        columnDescription.DBIsRequired = True
      End If
      columnDetailedDescription = CType(Me.Columns("DetailedDescription"), FENSALIXDataColumn)
      If (columnDetailedDescription IsNot Nothing) Then
        columnDetailedDescription.DataSourceColumnID = New Guid("5cee12af-ab2d-421c-829d-09c3f80ba76e")
        columnDetailedDescription.ColumnType = ColumnType.DBColumn
        columnDetailedDescription.DBIsRequired = False
      End If
      columnFieldLayoutAreaID = CType(Me.Columns("FieldLayoutAreaID"), FENSALIXDataColumn)
      If (columnFieldLayoutAreaID IsNot Nothing) Then
        columnFieldLayoutAreaID.DataSourceColumnID = New Guid("8e0918b8-b726-4d68-94f8-e200ee981d08")
        columnFieldLayoutAreaID.ColumnType = ColumnType.DBColumn
        columnFieldLayoutAreaID.DBIsRequired = True
      End If
      columnIsCAF = CType(Me.Columns("IsCAF"), FENSALIXDataColumn)
      If (columnIsCAF IsNot Nothing) Then
        columnIsCAF.DataSourceColumnID = New Guid("8a5f81fc-7168-42c5-b34d-b9d89da15480")
        columnIsCAF.ColumnType = ColumnType.DBColumn
        columnIsCAF.DBIsRequired = True
      End If
      columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
      If (columnLastModifiedBy IsNot Nothing) Then
        columnLastModifiedBy.DataSourceColumnID = New Guid("7d38acd6-6548-4fe1-a427-06ee42f38b57")
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
      End If
      columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If (columnLastModifiedDate IsNot Nothing) Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("99c9bc4d-5e6a-4254-a19f-9d670626898c")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
    End If
  End Sub
  ''' <summary>
  ''' Runs once from the constructor. Columns are added in alphabetical name order, and each
  ''' column's metadata is set just after it is added.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True
    columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("843f5923-0b59-4cee-be7d-04637434592d"))
    Me.Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = False
    ' Only CreatedBy (50), DataSources (250), Description (128) and LastModifiedBy (50) get a
    ' length limit. The other string column, DetailedDescription, keeps the DataColumn default of
    ' no limit.
    columnCreatedBy.MaxLength = 50
    columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("74b4b9cd-9678-4686-b306-8911e23a4b6f"))
    Me.Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = False
    columnDataSources = New FENSALIXDataColumn("DataSources", GetType(System.String), Nothing, MappingType.Element, New Guid("99a05935-16a3-47ac-9d8c-cc3134e08fff"))
    Me.Columns.Add(columnDataSources)
    columnDataSources.ColumnType = ColumnType.DBColumn
    columnDataSources.DBIsRequired = False
    columnDataSources.MaxLength = 250
    columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, MappingType.Element, New Guid("de3c2203-d4e2-4081-b46d-8637cb6e515e"))
    Me.Columns.Add(columnDescription)
    columnDescription.ColumnType = ColumnType.DBColumn
    ' DBIsRequired is a flag on the column, separate from AllowDBNull; Description can still hold
    ' DBNull at the DataTable level.
    columnDescription.DBIsRequired = True
    columnDescription.MaxLength = 128
    columnDetailedDescription = New FENSALIXDataColumn("DetailedDescription", GetType(System.String), Nothing, MappingType.Element, New Guid("5cee12af-ab2d-421c-829d-09c3f80ba76e"))
    Me.Columns.Add(columnDetailedDescription)
    columnDetailedDescription.ColumnType = ColumnType.DBColumn
    columnDetailedDescription.DBIsRequired = False
    columnFieldLayoutAreaID = New FENSALIXDataColumn("FieldLayoutAreaID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("8e0918b8-b726-4d68-94f8-e200ee981d08"))
    Me.Columns.Add(columnFieldLayoutAreaID)
    columnFieldLayoutAreaID.ColumnType = ColumnType.DBColumn
    columnFieldLayoutAreaID.DBIsRequired = True
    ' This is the only column that rejects DBNull within the DataTable itself. The primary key
    ' below would also enforce non-null values.
    columnFieldLayoutAreaID.AllowDBNull = False
    columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("8a5f81fc-7168-42c5-b34d-b9d89da15480"))
    Me.Columns.Add(columnIsCAF)
    columnIsCAF.ColumnType = ColumnType.DBColumn
    columnIsCAF.DBIsRequired = True
    columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("7d38acd6-6548-4fe1-a427-06ee42f38b57"))
    Me.Columns.Add(columnLastModifiedBy)
    columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    columnLastModifiedBy.DBIsRequired = False
    columnLastModifiedBy.MaxLength = 50
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("99c9bc4d-5e6a-4254-a19f-9d670626898c"))
    Me.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    ' Passing True as the last argument makes this the table's PrimaryKey, which Rows.Find needs.
    ' Adding a second row with the same FieldLayoutAreaID raises a ConstraintException while
    ' constraints are enforced.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_FieldLayoutArea", New System.Data.DataColumn() {Me.columnFieldLayoutAreaID}, True))
    ' On this first call the cached columns already belong to this table, so InitVars changes
    ' nothing.
    Me.InitVars()
  End Sub
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Makes NewRow and Load produce FENSALIX_FieldLayoutAreaRow instances, which the cast in
    ' FindByFieldLayoutAreaID expects.
    Return New FENSALIX_FieldLayoutAreaRow(builder)
  End Function
  ''' <summary>
  ''' Rows.Find matches against the single primary-key column set in InitClass. When no row has the
  ''' given ID it returns Nothing, and CType passes Nothing through, so callers must check for
  ''' Nothing.
  ''' </summary>
  Public Function FindByFieldLayoutAreaID(ByVal FieldLayoutAreaID As System.Guid) As FENSALIX_FieldLayoutAreaRow
    Return CType(Me.Rows.Find(New Object() {FieldLayoutAreaID}), FENSALIX_FieldLayoutAreaRow)
  End Function
  ''' <summary>
  ''' A shared fixed Guid, parsed anew on each call; nothing in this class reads it.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutToFENSALIX_FieldLayoutArea As System.Guid
    Get
      Return New Guid("1a6523ee-93c5-467a-bc71-51478f72cb27")
    End Get
  End Property
End Class
''' <summary>
''' Typed row whose properties each read and write one column of the owning table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_FieldLayoutAreaRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FieldLayoutAreaDataTable)
  ''' <summary>
  ''' Protected Friend, so rows are created through the table's NewRowFromBuilder rather than
  ''' constructed directly.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub
  ''' <summary>
  ''' The getter fetches the cell through Table.CreatedByColumn, so a column refreshed by the
  ''' table's getter is used, and FENSALIXDataTypeConverter turns the stored value into a String.
  ''' The setter writes through FENSALIXDataSetLibrary.SetRowItemData instead of the row indexer.
  ''' </summary>
  Public Property CreatedBy As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.CreatedByColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' Typed as Nullable(Of DateTime), so an empty cell can come back without a value; callers check
  ''' HasValue.
  ''' </summary>
  Public Property CreatedDate As System.Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' DataSources holds at most 250 characters, the MaxLength set in InitClass.
  ''' </summary>
  Public Property DataSources As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DataSourcesColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourcesColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' Description is DBIsRequired and limited to 128 characters, but the property itself checks
  ''' neither.
  ''' </summary>
  Public Property Description As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, Value)
    End Set
  End Property
  Public Property DetailedDescription As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DetailedDescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DetailedDescriptionColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' Nullable even though the column disallows DBNull, so callers must still check HasValue. The
  ''' value set here is the key that FindByFieldLayoutAreaID looks up.
  ''' </summary>
  Public Property FieldLayoutAreaID As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.FieldLayoutAreaIDColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FieldLayoutAreaIDColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' IsCAF is flagged DBIsRequired, yet the property stays nullable and accepts Nothing; the flag
  ''' is not checked here.
  ''' </summary>
  Public Property IsCAF As System.Nullable(Of System.Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(GetItemData(Table.IsCAFColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCAFColumn, Value)
    End Set
  End Property
  Public Property LastModifiedBy As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.LastModifiedByColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' Follows the same convert-on-read, SetRowItemData-on-write pattern as the other properties.
  ''' </summary>
  Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
    End Set
  End Property
End Class
