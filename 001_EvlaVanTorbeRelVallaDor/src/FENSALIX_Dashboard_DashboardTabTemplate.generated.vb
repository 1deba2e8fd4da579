' Defines the typed table and row for dashboard tab templates. Each row pairs a dashboard template
' with a tab template and holds a position (TabOrder), a lock flag and a name. The generated base
' creates the six columns with their data source GUIDs and a primary key on
' DashboardTabTemplateID, and InitVars rebinds the cached column fields by name. The typed row
' reads and writes every value through the table's column properties. The derived table sets
' IsLocked to False on new rows, and CorrectTabOrder closes gaps in the tab positions.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_Dashboard_DashboardTabTemplateDataTable
  Inherits baseFENSALIX_Dashboard_DashboardTabTemplateDataTable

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
  ''' The Boolean is never read. The different signature lets derived or factory code build the
  ''' table without the Obsolete warning that the parameterless constructor raises.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

#Region "  JustBuiltSelectCommand & JustBuiltSelectCommandText  "

  ''' <summary>
  ''' Hands the generated select text to the base unchanged; this is the place for table-specific
  ''' handling of that text.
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
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Dashboard_DashboardTabTemplateRow)
    ' Base defaults are applied first, so the IsLocked value set next wins over anything the base
    ' put in that column.
    MyBase.CustomDefaultValues(Row)
    Row.IsLocked = False
  End Sub

#End Region

  '*********************************************************************************************************
  ' Name:                 CorrectTabOrder
  ' Purpose:              Renumbers the TabOrder values of all rows that are not deleted,
  '                       keeping their current order
  '*********************************************************************************************************
  Public Sub CorrectTabOrder()
    '--------------------------------------------
    ' Set a view which sorts in TabOrder
    '--------------------------------------------
    Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForDescriptionColumns(Me)
    ' Every column is added so the selected rows carry all their values. Any sort orders the view
    ' came with are cleared, which leaves TabOrder ascending as the only sort key.
    View.Columns.AddAllColumns()
    View.SortOrders.Clear()
    View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.TabOrderColumn)

    '--------------------------------------------
    ' Loop through everything and fix the ordering
    '--------------------------------------------
    Dim CurOrder As Integer = 1
    ' Renumbering follows the view's TabOrder sort, so relative positions are kept. Example:
    ' orders 2, 5, 5, 9 become 1, 2, 3, 4, and the two rows at 5 take 2 and 3 in whatever order
    ' the view returns them.
    Dim Rows() As FENSALIX_Dashboard_DashboardTabTemplateRow = Me.Select(View)
    For Each CurFENSALIX_TabTemplateRow As FENSALIX_Dashboard_DashboardTabTemplateRow In Rows
      ' Deleted rows are neither numbered nor counted, so the live rows stay consecutive from 1.
      If Not (CurFENSALIX_TabTemplateRow.RowState = DataRowState.Deleted) Then
        CurFENSALIX_TabTemplateRow.TabOrder = CurOrder
        CurOrder += 1
      End If
    Next
  End Sub

End Class

''' <summary>
''' Generated base that creates the columns, primary key and data source identifiers that the
''' derived table and the typed row rely on.
''' </summary>
<DebuggerStepThrough>
Public Class baseFENSALIX_Dashboard_DashboardTabTemplateDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_DashboardTabTemplateRow, FENSALIXDataTableAdapter)

  ''' <summary>
  ''' Cached column references. InitClass creates them, and InitVars binds them again when the key
  ''' column's field no longer belongs to this table.
  ''' </summary>
  Private columnDashboardTabTemplateID As FENSALIXDataColumn
  Private columnDashboardTemplateID As FENSALIXDataColumn
  Private columnIsLocked As FENSALIXDataColumn
  Private columnTabOrder As FENSALIXDataColumn
  Private columnTabTemplateID As FENSALIXDataColumn
  Private columnTemplateName As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' InitClass runs inside the constructor, so every column and the primary key exist before any
  ''' caller sees the table. Because the constructor is Friend, code outside the assembly builds the
  ''' table through the derived class.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Dashboard_DashboardTabTemplate")
    InitClass()
  End Sub

  ''' <summary>
  ''' A new Guid is built from the same fixed string on every call, so every call returns an equal
  ''' value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("917caeb7-9575-4d35-ad5c-30345e907ed9")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field as it is, without looking the column up again. It depends on
  ''' InitClass or InitVars having bound the field to this table.
  ''' </summary>
  Public ReadOnly Property DashboardTabTemplateIDColumn As FENSALIXDataColumn
    Get
      Return columnDashboardTabTemplateID
    End Get
  End Property

  Public ReadOnly Property DashboardTemplateIDColumn As FENSALIXDataColumn
    Get
      Return columnDashboardTemplateID
    End Get
  End Property

  Public ReadOnly Property IsLockedColumn As FENSALIXDataColumn
    Get
      Return columnIsLocked
    End Get
  End Property

  Public ReadOnly Property TabOrderColumn As FENSALIXDataColumn
    Get
      Return columnTabOrder
    End Get
  End Property

  Public ReadOnly Property TabTemplateIDColumn As FENSALIXDataColumn
    Get
      Return columnTabTemplateID
    End Get
  End Property

  ''' <summary>
  ''' TemplateName is the only column in this table that is resolved lazily, and also the only one
  ''' not marked DBIsRequired. If the cached field is Nothing or belongs to another table (for
  ''' example, a removed column has Table Nothing), it is looked up again by name.
  ''' </summary>
  Public ReadOnly Property TemplateNameColumn As FENSALIXDataColumn
    Get
      If columnTemplateName Is Nothing OrElse columnTemplateName.Table IsNot Me Then
        columnTemplateName = FindColumn("TemplateName", True)
      End If
      Return columnTemplateName
    End Get
  End Property

  ''' <summary>
  ''' Every field is rebound by name, but only when the key column's field no longer points at this
  ''' table; that single test stands in for all six. Columns(name) yields Nothing for a column the
  ''' table lacks, hence each guard. The metadata set here matches InitClass, so a column obtained
  ''' any other way carries the same GUID and required flag.
  ''' </summary>
  Public Overrides Sub InitVars()
    If columnDashboardTabTemplateID.Table IsNot Me Then
      columnDashboardTabTemplateID = DirectCast(Columns("DashboardTabTemplateID"), FENSALIXDataColumn)
      If columnDashboardTabTemplateID IsNot Nothing Then
        columnDashboardTabTemplateID.DataSourceColumnID = New Guid("dffc9f78-87e3-4721-8d23-5a7409c4dfff")
        columnDashboardTabTemplateID.ColumnType = ColumnType.DBColumn
        columnDashboardTabTemplateID.DBIsRequired = True
      End If
      columnDashboardTemplateID = DirectCast(Columns("DashboardTemplateID"), FENSALIXDataColumn)
      If columnDashboardTemplateID IsNot Nothing Then
        columnDashboardTemplateID.DataSourceColumnID = New Guid("30d1356a-e731-428a-995e-74ac8efda279")
        columnDashboardTemplateID.ColumnType = ColumnType.DBColumn
        columnDashboardTemplateID.DBIsRequired = True
      End If
      columnIsLocked = DirectCast(Columns("IsLocked"), FENSALIXDataColumn)
      If columnIsLocked IsNot Nothing Then
        columnIsLocked.DataSourceColumnID = New Guid("3df1b2d5-e350-44f1-a428-6ab931bbfffc")
        columnIsLocked.ColumnType = ColumnType.DBColumn
        columnIsLocked.DBIsRequired = True
      End If
      columnTabOrder = DirectCast(Columns("TabOrder"), FENSALIXDataColumn)
      If columnTabOrder IsNot Nothing Then
        columnTabOrder.DataSourceColumnID = New Guid("09dce6d3-de71-49b7-85cf-927bc3b871ef")
        columnTabOrder.ColumnType = ColumnType.DBColumn
        columnTabOrder.DBIsRequired = True
      End If
      columnTabTemplateID = DirectCast(Columns("TabTemplateID"), FENSALIXDataColumn)
      If columnTabTemplateID IsNot Nothing Then
        columnTabTemplateID.DataSourceColumnID = New Guid("25e5cb44-0429-4b2a-9a8c-093d41bcadb8")
        columnTabTemplateID.ColumnType = ColumnType.DBColumn
        columnTabTemplateID.DBIsRequired = True
      End If
      columnTemplateName = DirectCast(Columns("TemplateName"), FENSALIXDataColumn)
      If columnTemplateName IsNot Nothing Then
        columnTemplateName.DataSourceColumnID = New Guid("54b991cc-513b-440e-a3b4-d351cce9a510")
        columnTemplateName.ColumnType = ColumnType.DBColumn
        columnTemplateName.DBIsRequired = False
      End If
    End If
  End Sub

  ''' <summary>
  ''' Order matters here. Each column joins Columns before its flags are set, and the primary key
  ''' needs its column already in the table. When InitVars runs at the end, the key field already
  ''' belongs to this table, so it rebinds nothing.
  ''' </summary>
  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    columnDashboardTabTemplateID = New FENSALIXDataColumn("DashboardTabTemplateID", GetType(Guid), Nothing, MappingType.Element, New Guid("dffc9f78-87e3-4721-8d23-5a7409c4dfff"))
    Columns.Add(columnDashboardTabTemplateID)
    columnDashboardTabTemplateID.ColumnType = ColumnType.DBColumn
    columnDashboardTabTemplateID.DBIsRequired = True
    ' Only the key column forbids DBNull at the DataTable level. The other DBIsRequired columns
    ' still accept DBNull here.
    columnDashboardTabTemplateID.AllowDBNull = False
    columnDashboardTemplateID = New FENSALIXDataColumn("DashboardTemplateID", GetType(Guid), Nothing, MappingType.Element, New Guid("30d1356a-e731-428a-995e-74ac8efda279"))
    Columns.Add(columnDashboardTemplateID)
    columnDashboardTemplateID.ColumnType = ColumnType.DBColumn
    columnDashboardTemplateID.DBIsRequired = True
    columnIsLocked = New FENSALIXDataColumn("IsLocked", GetType(Boolean), Nothing, MappingType.Element, New Guid("3df1b2d5-e350-44f1-a428-6ab931bbfffc"))
    Columns.Add(columnIsLocked)
    columnIsLocked.ColumnType = ColumnType.DBColumn
    columnIsLocked.DBIsRequired = True
    columnTabOrder = New FENSALIXDataColumn("TabOrder", GetType(Integer), Nothing, MappingType.Element, New Guid("09dce6d3-de71-49b7-85cf-927bc3b871ef"))
    Columns.Add(columnTabOrder)
    columnTabOrder.ColumnType = ColumnType.DBColumn
    columnTabOrder.DBIsRequired = True
    columnTabTemplateID = New FENSALIXDataColumn("TabTemplateID", GetType(Guid), Nothing, MappingType.Element, New Guid("25e5cb44-0429-4b2a-9a8c-093d41bcadb8"))
    Columns.Add(columnTabTemplateID)
    columnTabTemplateID.ColumnType = ColumnType.DBColumn
    columnTabTemplateID.DBIsRequired = True
    columnTemplateName = New FENSALIXDataColumn("TemplateName", GetType(String), Nothing, MappingType.Element, New Guid("54b991cc-513b-440e-a3b4-d351cce9a510"))
    Columns.Add(columnTemplateName)
    columnTemplateName.ColumnType = ColumnType.DBColumn
    columnTemplateName.DBIsRequired = False
    ' This is the only length limit in the table; the DataTable refuses a longer TemplateName when
    ' it is assigned.
    columnTemplateName.MaxLength = 25
    ' The final True makes this the table's primary key, which Rows.Find in
    ' FindByDashboardTabTemplateID needs in order to work.
    Constraints.Add(New UniqueConstraint("PK_FENSALIX_Dashboard_DashboardTabTemplate", New DataColumn() {columnDashboardTabTemplateID}, True))
    InitVars()
  End Sub

  ''' <summary>
  ''' Makes NewRow and row loading produce the typed row class instead of a plain DataRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_Dashboard_DashboardTabTemplateRow(builder)
  End Function

  ''' <summary>
  ''' Searches by primary key and returns Nothing when no row has that ID.
  ''' </summary>
  Public Function FindByDashboardTabTemplateID(ByVal DashboardTabTemplateID As Guid) As FENSALIX_Dashboard_DashboardTabTemplateRow
    Return DirectCast(Rows.Find(New Object() {DashboardTabTemplateID}), FENSALIX_Dashboard_DashboardTabTemplateRow)
  End Function

  ''' <summary>
  ''' The dashboard template table exposes this same GUID under the same name, so both tables refer
  ''' to one relationship.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Dashboard_DashboardTabTemplateToFENSALIX_Dashboard_DashboardTemplate As Guid
    Get
      Return New Guid("35d3e7be-847c-4c7e-8d2b-31b0adbd8767")
    End Get
  End Property

  ''' <summary>
  ''' Like the other link GUID, a new value is built on each call from a fixed string.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Dashboard_DashboardTabTemplateToFENSALIX_Dashboard_TabTemplate As Guid
    Get
      Return New Guid("852c32e4-cc97-4eaa-bda6-1a92fd53c5df")
    End Get
  End Property

End Class

''' <summary>
''' Typed row. Each property reads through FENSALIXDataTypeConverter and writes through
''' FENSALIXDataSetLibrary.SetRowItemData.
''' </summary>
<DebuggerStepThrough>
Public Class FENSALIX_Dashboard_DashboardTabTemplateRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_DashboardTabTemplateDataTable)

  ''' <summary>
  ''' Rows come from NewRowFromBuilder and are not created directly.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property DashboardTabTemplateID As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DashboardTabTemplateIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DashboardTabTemplateIDColumn, value)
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
  Public Property IsLocked As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsLockedColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLockedColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' CorrectTabOrder writes 1-based, consecutive values through this setter.
  ''' </summary>
  Public Property TabOrder As Nullable(Of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.TabOrderColumn))
    End Get
    Set(ByVal value As Nullable(Of Integer))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TabOrderColumn, value)
    End Set
  End Property

  Public Property TabTemplateID As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.TabTemplateIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TabTemplateIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Every read and write goes through TemplateNameColumn, so the column is looked up again by name
  ''' whenever the cached one is missing or belongs to another table.
  ''' </summary>
  Public Property TemplateName As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TemplateNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TemplateNameColumn, value)
    End Set
  End Property

End Class
