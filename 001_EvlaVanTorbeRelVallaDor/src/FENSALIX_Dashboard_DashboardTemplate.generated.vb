''' <summary>
''' Defines the typed table and row for dashboard templates: an ID, a name, an IsDefault flag and
''' created/modified audit columns. The generated base creates the seven columns with their data
''' source GUIDs, length limits and a primary key on DashboardTemplateID, and InitVars rebinds the
''' cached column fields by name. The typed row sends every read and write through the table's
''' column properties. The derived table adds a False default for IsDefault on new rows, plus
''' pass-through hooks. Its link GUID is the same one the dashboard tab template table publishes, so
''' both sides name one relationship.
''' </summary>
Public Class FENSALIX_Dashboard_DashboardTemplateDataTable
  Inherits baseFENSALIX_Dashboard_DashboardTemplateDataTable

#Region " Constructors "

  ''' <summary>
  ''' Calling this constructor directly raises a compiler warning that points callers to
  ''' FENSALIXObjectFactory.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Boolean is never read. The separate signature lets derived or factory code construct the
  ''' table without the Obsolete warning.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

#Region "  JustBuiltSelectCommand & JustBuiltSelectCommandText  "

  ''' <summary>
  ''' Hands the generated select text to the base unchanged; this is the hook for table-specific
  ''' handling.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

#End Region

#End Region ' Constructors

#Region " CustomerDefaultDefaultValues "

  '*********************************************************************************************************
  ' Name:	                CustomDefaultValues
  ' Purpose:              To set the default values for a new row that are not defined in the database.
  ' Return Value:	        none
  '*********************************************************************************************************
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Dashboard_DashboardTemplateRow)
    ' Base defaults run first, so the IsDefault value set next replaces anything the base put
    ' there.
    MyBase.CustomDefaultValues(Row)
    Row.IsDefault = False
  End Sub

#End Region

End Class

''' <summary>
''' Unlike the tab template base, this table is typed to
''' FENSALIX_Dashboard_DashboardTemplateDataTableAdapter rather than the plain
''' FENSALIXDataTableAdapter.
''' </summary>
<DebuggerStepThrough>
Public Class baseFENSALIX_Dashboard_DashboardTemplateDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_DashboardTemplateRow, FENSALIX_Dashboard_DashboardTemplateDataTableAdapter)

  ''' <summary>
  ''' Cached column references. The four audit columns are resolved lazily by their properties, and
  ''' the other three are returned as cached.
  ''' </summary>
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnDashboardTemplateID As FENSALIXDataColumn
  Private columnIsDefault As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnName As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' InitClass runs here, so every column and the primary key exist before the table is handed out.
  ''' The Friend access sends outside code through the derived class.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Dashboard_DashboardTemplate")
    InitClass()
  End Sub

  ''' <summary>
  ''' A new Guid is built from a fixed string on each call, so all calls return equal values.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("1f5869ae-55e5-41a9-85cc-7fefd0f4ac61")
    End Get
  End Property

  ''' <summary>
  ''' CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate are the four columns not marked
  ''' DBIsRequired, and they are also the four looked up again by name. That lookup happens whenever
  ''' the cached field is Nothing or attached to another table.
  ''' </summary>
  Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
    Get
      If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
        columnCreatedBy = FindColumn("CreatedBy", True)
      End If
      Return columnCreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
    Get
      If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
        columnCreatedDate = FindColumn("CreatedDate", True)
      End If
      Return columnCreatedDate
    End Get
  End Property

  ''' <summary>
  ''' Returned straight from the field, so it depends on InitClass or InitVars having bound it to
  ''' this table.
  ''' </summary>
  Public ReadOnly Property DashboardTemplateIDColumn As FENSALIXDataColumn
    Get
      Return columnDashboardTemplateID
    End Get
  End Property

  Public ReadOnly Property IsDefaultColumn As FENSALIXDataColumn
    Get
      Return columnIsDefault
    End Get
  End Property

  Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
    Get
      If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then
        columnLastModifiedBy = FindColumn("LastModifiedBy", True)
      End If
      Return columnLastModifiedBy
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property NameColumn As FENSALIXDataColumn
    Get
      Return columnName
    End Get
  End Property

  ''' <summary>
  ''' Unlike the tab template table, this test also catches a Nothing field. CreatedBy alone decides
  ''' whether all seven fields are rebound. Columns(name) yields Nothing for a column the table
  ''' lacks, which is why each block is guarded before its GUID and required flag are set.
  ''' </summary>
  Public Overrides Sub InitVars()
    If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
      columnCreatedBy = DirectCast(Columns("CreatedBy"), FENSALIXDataColumn)
      If columnCreatedBy IsNot Nothing Then
        columnCreatedBy.DataSourceColumnID = New Guid("c42ac845-81be-4183-b6b7-5659359908f3")
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
      End If
      columnCreatedDate = DirectCast(Columns("CreatedDate"), FENSALIXDataColumn)
      If columnCreatedDate IsNot Nothing Then
        columnCreatedDate.DataSourceColumnID = New Guid("21e6befb-b003-466d-b6fa-54e2e9a983f1")
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False
      End If
      columnDashboardTemplateID = DirectCast(Columns("DashboardTemplateID"), FENSALIXDataColumn)
      If columnDashboardTemplateID IsNot Nothing Then
        columnDashboardTemplateID.DataSourceColumnID = New Guid("27651262-97f4-4532-9fea-1a818ff83106")
        columnDashboardTemplateID.ColumnType = ColumnType.DBColumn
        columnDashboardTemplateID.DBIsRequired = True
      End If
      columnIsDefault = DirectCast(Columns("IsDefault"), FENSALIXDataColumn)
      If columnIsDefault IsNot Nothing Then
        columnIsDefault.DataSourceColumnID = New Guid("ad557806-293c-4e37-84ee-bfb997734962")
        columnIsDefault.ColumnType = ColumnType.DBColumn
        columnIsDefault.DBIsRequired = True
      End If
      columnLastModifiedBy = DirectCast(Columns("LastModifiedBy"), FENSALIXDataColumn)
      If columnLastModifiedBy IsNot Nothing Then
        columnLastModifiedBy.DataSourceColumnID = New Guid("18e55c9b-9dc0-4445-933c-84c7b2a6d0aa")
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
      End If
      columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("7c487aeb-8b90-4de4-9443-199f93e45b08")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnName = DirectCast(Columns("Name"), FENSALIXDataColumn)
      If columnName IsNot Nothing Then
        columnName.DataSourceColumnID = New Guid("649dee37-9fde-4434-ae37-e6ed9bd96243")
        columnName.ColumnType = ColumnType.DBColumn
        columnName.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Each column is added before its flags are set, and the primary key needs DashboardTemplateID
  ''' already in Columns. When InitVars runs last, CreatedBy already belongs to this table, so the
  ''' rebinding is skipped.
  ''' </summary>
  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, MappingType.Element, New Guid("c42ac845-81be-4183-b6b7-5659359908f3"))
    Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = False
    ' CreatedBy and LastModifiedBy are capped at 50 characters and Name at 250. The DataTable
    ' refuses longer strings when they are assigned.
    columnCreatedBy.MaxLength = 50
    columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("21e6befb-b003-466d-b6fa-54e2e9a983f1"))
    Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = False
    columnDashboardTemplateID = New FENSALIXDataColumn("DashboardTemplateID", GetType(Guid), Nothing, MappingType.Element, New Guid("27651262-97f4-4532-9fea-1a818ff83106"))
    Columns.Add(columnDashboardTemplateID)
    columnDashboardTemplateID.ColumnType = ColumnType.DBColumn
    columnDashboardTemplateID.DBIsRequired = True
    ' Only the key column forbids DBNull at the DataTable level. IsDefault and Name are
    ' DBIsRequired but still accept DBNull here.
    columnDashboardTemplateID.AllowDBNull = False
    columnIsDefault = New FENSALIXDataColumn("IsDefault", GetType(Boolean), Nothing, MappingType.Element, New Guid("ad557806-293c-4e37-84ee-bfb997734962"))
    Columns.Add(columnIsDefault)
    columnIsDefault.ColumnType = ColumnType.DBColumn
    columnIsDefault.DBIsRequired = True
    columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, MappingType.Element, New Guid("18e55c9b-9dc0-4445-933c-84c7b2a6d0aa"))
    Columns.Add(columnLastModifiedBy)
    columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    columnLastModifiedBy.DBIsRequired = False
    columnLastModifiedBy.MaxLength = 50
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("7c487aeb-8b90-4de4-9443-199f93e45b08"))
    Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnName = New FENSALIXDataColumn("Name", GetType(String), Nothing, MappingType.Element, New Guid("649dee37-9fde-4434-ae37-e6ed9bd96243"))
    Columns.Add(columnName)
    columnName.ColumnType = ColumnType.DBColumn
    columnName.DBIsRequired = True
    columnName.MaxLength = 250
    ' The final True makes this the primary key, which Rows.Find in FindByDashboardTemplateID
    ' relies on.
    Constraints.Add(New UniqueConstraint("PK_FENSALIX_Dashboard_DashboardTemplate", New DataColumn() {columnDashboardTemplateID}, True))
    InitVars()
  End Sub

  ''' <summary>
  ''' Makes NewRow and row loading produce the typed row class instead of a plain DataRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_Dashboard_DashboardTemplateRow(builder)
  End Function

  ''' <summary>
  ''' Searches by primary key and returns Nothing when no row has that ID.
  ''' </summary>
  Public Function FindByDashboardTemplateID(ByVal DashboardTemplateID As Guid) As FENSALIX_Dashboard_DashboardTemplateRow
    Return DirectCast(Rows.Find(New Object() {DashboardTemplateID}), FENSALIX_Dashboard_DashboardTemplateRow)
  End Function

  ''' <summary>
  ''' Matches the property of the same name on the tab template table, so both tables name one
  ''' relationship.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Dashboard_DashboardTabTemplateToFENSALIX_Dashboard_DashboardTemplate As Guid
    Get
      Return New Guid("35d3e7be-847c-4c7e-8d2b-31b0adbd8767")
    End Get
  End Property

End Class

''' <summary>
''' Typed row. Each property reads through FENSALIXDataTypeConverter and writes through
''' FENSALIXDataSetLibrary.SetRowItemData, never touching the item directly.
''' </summary>
<DebuggerStepThrough>
Public Class FENSALIX_Dashboard_DashboardTemplateRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_DashboardTemplateDataTable)

  ''' <summary>
  ''' Rows come from NewRowFromBuilder and are not constructed directly.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Goes through CreatedByColumn, so the column is found again by name if the cached one has gone.
  ''' The other three audit properties behave the same way.
  ''' </summary>
  Public Property CreatedBy As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
    End Set
  End Property

  Public Property CreatedDate As Nullable(Of DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.CreatedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
    End Set
  End Property

  Public Property DashboardTemplateID As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DashboardTemplateIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DashboardTemplateIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' CustomDefaultValues in the derived table gives new rows False here.
  ''' </summary>
  Public Property IsDefault As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsDefaultColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsDefaultColumn, value)
    End Set
  End Property

  Public Property LastModifiedBy As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate As Nullable(Of DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Uses the cached Name field directly. The column's MaxLength of 250 applies to values stored in
  ''' it.
  ''' </summary>
  Public Property Name As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.NameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NameColumn, value)
    End Set
  End Property

End Class
