Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

'''<summary>
'''Represents the strongly typed DataTable class
'''</summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Permission_ObjectDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Permission_ObjectRow, FENSALIXDataTableAdapter)

  ''' <summary>
  ''' Each column field is created and added to the table in InitClass, then re-bound by name in
  ''' InitVars whenever the table's column collection no longer owns it. Every accessor below
  ''' returns its field directly except LastModifiedDateColumn, which re-resolves itself.
  ''' </summary>
  Private columnCaption As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnObjectID As FENSALIXDataColumn
  Private columnObjectName As FENSALIXDataColumn
  Private columnObjectType As FENSALIXDataColumn

  ''' <summary>
  ''' Only forwards to the base handler, so no column-specific reaction to changed values happens at
  ''' this level.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' The base receives the table name, and InitClass then builds all six columns and the primary
  ''' key, so a new instance has its full schema before any caller can touch it.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Permission_Object")
    ' * Initialize.
    InitClass()
  End Sub


  ''' <summary>
  ''' A new Guid is built on each read, but it always has the same value, so comparisons of this
  ''' identifier by value stay stable.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New System.Guid("40bd8d50-c174-4e00-b74a-9122ba99b669")
    End Get
  End Property

  Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
    Get
      Return Me.columnCaption
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDataSourceID
    End Get
  End Property

  ''' <summary>
  ''' This accessor re-fetches the column through FindColumn when the field is empty or belongs to
  ''' another table. Callers therefore get this instance's column even if the field was never bound
  ''' or still points at a column from a copied schema.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnLastModifiedDate Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me)) Then Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property ObjectIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnObjectID
    End Get
  End Property

  Public ReadOnly Property ObjectNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnObjectName
    End Get
  End Property

  Public ReadOnly Property ObjectTypeColumn() As FENSALIXDataColumn
    Get
      Return Me.columnObjectType
    End Get
  End Property

  ''' <summary>
  ''' Re-binding runs only when the Caption field belongs to another table, and the other five
  ''' fields are assumed to move with it. The test reads columnCaption.Table, so columnCaption must
  ''' already be set, which InitClass does before it calls this method.
  ''' </summary>
  Public Overrides Sub InitVars()
    If (Not Object.ReferenceEquals(Me.columnCaption.Table, Me)) Then

      ' A name missing from the collection yields Nothing, and the guarded block that follows then
      ' leaves that field as Nothing.
      Me.columnCaption = CType(MyBase.Columns("Caption"), FENSALIXDataColumn)

      If Not (Me.columnCaption Is Nothing) Then
        ' These Guids and required flags must match the ones InitClass assigns to the same
        ' columns. MaxLength and AllowDBNull are not restated during re-binding.
        Me.columnCaption.DataSourceColumnID = New Guid("66d57bfc-6df7-4c54-a45b-2199219986ea")
        Me.columnCaption.ColumnType = ColumnType.DBColumn
        Me.columnCaption.DBIsRequired = True
      End If

      Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)

      If Not (Me.columnDataSourceID Is Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Guid("410965bf-c030-4db0-834e-2753ccc4bd27")
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = True
      End If

      Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)

      If Not (Me.columnLastModifiedDate Is Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Guid("a1c8741c-8de0-4037-8fab-045df276c9ad")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If

      Me.columnObjectID = CType(MyBase.Columns("ObjectID"), FENSALIXDataColumn)

      If Not (Me.columnObjectID Is Nothing) Then
        Me.columnObjectID.DataSourceColumnID = New Guid("014114c0-8465-4233-b7d5-f50e44900f4a")
        Me.columnObjectID.ColumnType = ColumnType.DBColumn
        Me.columnObjectID.DBIsRequired = True
      End If

      Me.columnObjectName = CType(MyBase.Columns("ObjectName"), FENSALIXDataColumn)

      If Not (Me.columnObjectName Is Nothing) Then
        Me.columnObjectName.DataSourceColumnID = New Guid("414679b7-bdd8-41ae-ba41-501fc6751861")
        Me.columnObjectName.ColumnType = ColumnType.DBColumn
        Me.columnObjectName.DBIsRequired = True
      End If

      Me.columnObjectType = CType(MyBase.Columns("ObjectType"), FENSALIXDataColumn)

      If Not (Me.columnObjectType Is Nothing) Then
        Me.columnObjectType.DataSourceColumnID = New Guid("0ed3b55a-9598-471d-98c6-b3c4ac993aef")
        Me.columnObjectType.ColumnType = ColumnType.DBColumn
        Me.columnObjectType.DBIsRequired = True
      End If

    End If
  End Sub

  ''' <summary>
  ''' Columns are built in a fixed order, each with a name, a CLR type, element mapping and a column
  ''' Guid. They are added to the collection before their flags are set.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(System.String), Nothing, MappingType.Element, New Guid("66d57bfc-6df7-4c54-a45b-2199219986ea"))
    MyBase.Columns.Add(Me.columnCaption)
    Me.columnCaption.ColumnType = ColumnType.DBColumn
    Me.columnCaption.DBIsRequired = True
    ' String lengths are capped at 100 for Caption, 128 for ObjectName and 20 for ObjectType, and
    ' the DataTable rejects longer values when they are assigned.
    Me.columnCaption.MaxLength = 100

    Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("410965bf-c030-4db0-834e-2753ccc4bd27"))
    MyBase.Columns.Add(Me.columnDataSourceID)
    Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
    Me.columnDataSourceID.DBIsRequired = True

    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("a1c8741c-8de0-4037-8fab-045df276c9ad"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False

    Me.columnObjectID = New FENSALIXDataColumn("ObjectID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("014114c0-8465-4233-b7d5-f50e44900f4a"))
    MyBase.Columns.Add(Me.columnObjectID)
    Me.columnObjectID.ColumnType = ColumnType.DBColumn
    Me.columnObjectID.DBIsRequired = True
    ' Only ObjectID forbids null at the DataTable level, which the primary key below depends on.
    Me.columnObjectID.AllowDBNull = False

    Me.columnObjectName = New FENSALIXDataColumn("ObjectName", GetType(System.String), Nothing, MappingType.Element, New Guid("414679b7-bdd8-41ae-ba41-501fc6751861"))
    MyBase.Columns.Add(Me.columnObjectName)
    Me.columnObjectName.ColumnType = ColumnType.DBColumn
    Me.columnObjectName.DBIsRequired = True
    Me.columnObjectName.MaxLength = 128

    Me.columnObjectType = New FENSALIXDataColumn("ObjectType", GetType(System.String), Nothing, MappingType.Element, New Guid("0ed3b55a-9598-471d-98c6-b3c4ac993aef"))
    MyBase.Columns.Add(Me.columnObjectType)
    Me.columnObjectType.ColumnType = ColumnType.DBColumn
    Me.columnObjectType.DBIsRequired = True
    Me.columnObjectType.MaxLength = 20

    ' The True argument makes this the primary key, which gives Rows.Find its index and rejects a
    ' second row with the same ObjectID.
    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Permission_Object", New DataColumn() {Me.columnObjectID}, True))

    ' Every field already belongs to this table at this point, so the ReferenceEquals test in
    ' InitVars is false and nothing is re-bound on first construction.
    Me.InitVars()

  End Sub

  ''' <summary>
  ''' DataTable.NewRow calls this, so every row the table creates is the typed row class.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_Permission_ObjectRow(builder)
  End Function
  ''' <summary>
  ''' The lookup goes through the primary-key index and returns Nothing when no row has this
  ''' ObjectID.
  ''' </summary>
  Public Function FindByObjectID(ObjectID As Guid) As FENSALIX_Permission_ObjectRow
    Return CType(Me.Rows.Find(New Object() {ObjectID}), FENSALIX_Permission_ObjectRow)
  End Function

End Class


''' <summary>
'''Represents strongly named DataRow class.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_Permission_ObjectRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Permission_ObjectDataTable)

  ''' <summary>
  ''' Rows are built only through the table's NewRowFromBuilder, never directly by callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Each property reads the raw cell through GetItemData and converts it to the property's type
  ''' with FENSALIXDataTypeConverter. Writes go through FENSALIXDataSetLibrary.SetRowItemData, never
  ''' straight to the cell.
  ''' </summary>
  Public Property Caption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.CaptionColumn))
    End Get
    Set(ByVal value As String)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
    End Set
  End Property

  Public Property DataSourceID() As System.Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(MyBase.GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal value As System.Guid?)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As System.DateTime?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.DateTime?)(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As System.DateTime?)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' The property is typed Guid? even though the column sets AllowDBNull to False, so the table,
  ''' not this property, refuses a null key.
  ''' </summary>
  Public Property ObjectID() As System.Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(MyBase.GetItemData(Me.Table.ObjectIDColumn))
    End Get
    Set(ByVal value As System.Guid?)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectIDColumn, value)
    End Set
  End Property

  Public Property ObjectName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ObjectNameColumn))
    End Get
    Set(ByVal value As String)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectNameColumn, value)
    End Set
  End Property

  Public Property ObjectType() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ObjectTypeColumn))
    End Get
    Set(ByVal value As String)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectTypeColumn, value)
    End Set
  End Property

End Class
