' Holds field layout records in memory as a typed table and row pair built on the FENSALIX typed
' table and row bases. The Friend constructor names the table and runs InitClass, which creates
' fifteen typed columns with their length limits, required flags and data-source column
' identifiers, makes FieldLayoutID the primary key, and ends by calling InitVars. InitVars and
' most column properties re-point the cached column fields whenever those fields no longer belong
' to this table. The row class reads and writes its values through those column properties, and
' FindByFieldLayoutID relies on the primary key that InitClass declares.
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed table for field layout records; its rows are FENSALIX_FieldLayoutRow. The debugger steps
''' over the members of this class rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_FieldLayoutDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FieldLayoutRow, FENSALIXDataTableAdapter)
#Region " Event Member Declarations "
#End Region
#Region " Member Variables "
  ''' <summary>
  ''' Cached references to this table's columns. InitClass fills each one as it adds the column;
  ''' InitVars and some of the column properties below replace a reference when it points at a
  ''' column whose Table is not this instance.
  ''' </summary>
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnFieldLayoutArea As FENSALIXDataColumn
  Private columnFieldLayoutAreaDataSources As FENSALIXDataColumn
  Private columnFieldLayoutAreaDetailedDescription As FENSALIXDataColumn
  Private columnFieldLayoutAreaID As FENSALIXDataColumn
  Private columnFieldLayoutID As FENSALIXDataColumn
  Private columnFieldLayoutName As FENSALIXDataColumn
  Private columnFieldLayoutOrder As FENSALIXDataColumn
  Private columnIsEnabled As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnScreenExtraInfo As FENSALIXDataColumn
#End Region
#Region " Event Methods "
  ''' <summary>
  ''' Adds no handling of its own; every column change goes straight to the base implementation.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
#End Region
#Region " Constructors "
  ''' <summary>
  ''' The base constructor receives the table name before InitClass runs, so the columns are added
  ''' to an already named table. Being Friend, this constructor can only be called from inside the
  ''' assembly.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_FieldLayout")
    Me.InitClass()
  End Sub
#End Region
#Region " Public Properties "
  ''' <summary>
  ''' Identifier of the data source this table maps, built from the same literal on every read, so
  ''' each call returns an equal value. It is a table-level constant, separate from the per-row
  ''' DataSourceID column.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      Return New Guid("13ac0bb3-421e-4ca9-a113-1b79b3f2f615")
    End Get
  End Property
  ''' <summary>
  ''' Checked accessor: when the cached column is missing or belongs to another table, it is looked
  ''' up again by name through FindColumn and cached, so a reference left over from another table is
  ''' not handed out. Ten of the fifteen column properties follow this pattern.
  ''' </summary>
  Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
    Get
      If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
        Me.columnCreatedBy = CType(MyBase.FindColumn("CreatedBy", True), FENSALIXDataColumn)
      End If
      Return Me.columnCreatedBy
    End Get
  End Property
  Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
        Me.columnCreatedDate = CType(MyBase.FindColumn("CreatedDate", True), FENSALIXDataColumn)
      End If
      Return Me.columnCreatedDate
    End Get
  End Property
  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      If (Me.columnDataSourceID Is Nothing OrElse Me.columnDataSourceID.Table IsNot Me) Then
        Me.columnDataSourceID = CType(MyBase.FindColumn("DataSourceID", True), FENSALIXDataColumn)
      End If
      Return Me.columnDataSourceID
    End Get
  End Property
  Public ReadOnly Property FieldLayoutAreaColumn() As FENSALIXDataColumn
    Get
      If (Me.columnFieldLayoutArea Is Nothing OrElse Me.columnFieldLayoutArea.Table IsNot Me) Then
        Me.columnFieldLayoutArea = CType(MyBase.FindColumn("FieldLayoutArea", True), FENSALIXDataColumn)
      End If
      Return Me.columnFieldLayoutArea
    End Get
  End Property
  Public ReadOnly Property FieldLayoutAreaDataSourcesColumn() As FENSALIXDataColumn
    Get
      If (Me.columnFieldLayoutAreaDataSources Is Nothing OrElse Me.columnFieldLayoutAreaDataSources.Table IsNot Me) Then
        Me.columnFieldLayoutAreaDataSources = CType(MyBase.FindColumn("FieldLayoutAreaDataSources", True), FENSALIXDataColumn)
      End If
      Return Me.columnFieldLayoutAreaDataSources
    End Get
  End Property
  Public ReadOnly Property FieldLayoutAreaDetailedDescriptionColumn() As FENSALIXDataColumn
    Get
      If (Me.columnFieldLayoutAreaDetailedDescription Is Nothing OrElse Me.columnFieldLayoutAreaDetailedDescription.Table IsNot Me) Then
        Me.columnFieldLayoutAreaDetailedDescription = CType(MyBase.FindColumn("FieldLayoutAreaDetailedDescription", True), FENSALIXDataColumn)
      End If
      Return Me.columnFieldLayoutAreaDetailedDescription
    End Get
  End Property
  ''' <summary>
  ''' Returns the cached field exactly as InitClass or InitVars last set it, with no lookup by name;
  ''' FieldLayoutID, FieldLayoutName, IsEnabled and IsFixed behave the same way.
  ''' </summary>
  Public ReadOnly Property FieldLayoutAreaIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnFieldLayoutAreaID
    End Get
  End Property
  Public ReadOnly Property FieldLayoutIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnFieldLayoutID
    End Get
  End Property
  Public ReadOnly Property FieldLayoutNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnFieldLayoutName
    End Get
  End Property
  Public ReadOnly Property FieldLayoutOrderColumn() As FENSALIXDataColumn
    Get
      If (Me.columnFieldLayoutOrder Is Nothing OrElse Me.columnFieldLayoutOrder.Table IsNot Me) Then
        Me.columnFieldLayoutOrder = CType(MyBase.FindColumn("FieldLayoutOrder", True), FENSALIXDataColumn)
      End If
      Return Me.columnFieldLayoutOrder
    End Get
  End Property
  Public ReadOnly Property IsEnabledColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsEnabled
    End Get
  End Property
  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsFixed
    End Get
  End Property
  Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
    Get
      If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
        Me.columnLastModifiedBy = CType(MyBase.FindColumn("LastModifiedBy", True), FENSALIXDataColumn)
      End If
      Return Me.columnLastModifiedBy
    End Get
  End Property
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
        Me.columnLastModifiedDate = CType(MyBase.FindColumn("LastModifiedDate", True), FENSALIXDataColumn)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property
  Public ReadOnly Property ScreenExtraInfoColumn() As FENSALIXDataColumn
    Get
      If (Me.columnScreenExtraInfo Is Nothing OrElse Me.columnScreenExtraInfo.Table IsNot Me) Then
        Me.columnScreenExtraInfo = CType(MyBase.FindColumn("ScreenExtraInfo", True), FENSALIXDataColumn)
      End If
      Return Me.columnScreenExtraInfo
    End Get
  End Property
#End Region
#Region " Public functions used to initialize properties from the data dictionary "
  ''' <summary>
  ''' Rebinds each cached column field to the column of the same name in this table's Columns
  ''' collection and reapplies its data-source column identifier, column type code and required
  ''' flag. Only those three settings are reapplied; MaxLength, AllowDBNull and the primary key stay
  ''' as the found columns already carry them.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The CreatedBy field alone decides whether any rebinding happens: if it still belongs to this
    ' table, all fifteen fields are taken as current and the block is skipped. Because it reads
    ' columnCreatedBy.Table, this method expects that field to be set already, as InitClass does
    ' before calling it.
    If (Me.columnCreatedBy.Table IsNot Me) Then
      Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
      ' Columns(name) yields Nothing when the table has no column of that name; the field is then
      ' left Nothing and its settings are skipped, and each following block does the same.
      If (Me.columnCreatedBy IsNot Nothing) Then
        ' This literal matches the one passed to the column's constructor in InitClass, so
        ' rebinding leaves the column's identifier unchanged; the two must be kept equal.
        Me.columnCreatedBy.DataSourceColumnID = New Guid("f810428e-f170-4ea3-8746-954e09ce474c")
        Me.columnCreatedBy.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnCreatedBy.DBIsRequired = False
      End If
      Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
      If (Me.columnCreatedDate IsNot Nothing) Then
        Me.columnCreatedDate.DataSourceColumnID = New Guid("f225069d-ad05-40d0-bd9c-2b03fc50dc52")
        Me.columnCreatedDate.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnCreatedDate.DBIsRequired = False
      End If
      Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
      If (Me.columnDataSourceID IsNot Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Guid("c8fcd205-1568-48a5-8acb-dc97e4f35a82")
        Me.columnDataSourceID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnDataSourceID.DBIsRequired = False
      End If
      Me.columnFieldLayoutArea = CType(Me.Columns("FieldLayoutArea"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutArea IsNot Nothing) Then
        Me.columnFieldLayoutArea.DataSourceColumnID = New Guid("9b7a06db-97a7-4b01-a912-15ec41328d09")
        ' FieldLayoutArea, FieldLayoutAreaDataSources and FieldLayoutAreaDetailedDescription get
        ' type code 2 and every other column gets 1, the same codes InitClass assigns.
        Me.columnFieldLayoutArea.ColumnType = CType(2, Nullable(Of ColumnType))
        Me.columnFieldLayoutArea.DBIsRequired = False
      End If
      Me.columnFieldLayoutAreaDataSources = CType(Me.Columns("FieldLayoutAreaDataSources"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutAreaDataSources IsNot Nothing) Then
        Me.columnFieldLayoutAreaDataSources.DataSourceColumnID = New Guid("60f8f893-91f2-47fe-aac1-6f477e662122")
        Me.columnFieldLayoutAreaDataSources.ColumnType = CType(2, Nullable(Of ColumnType))
        Me.columnFieldLayoutAreaDataSources.DBIsRequired = False
      End If
      Me.columnFieldLayoutAreaDetailedDescription = CType(Me.Columns("FieldLayoutAreaDetailedDescription"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutAreaDetailedDescription IsNot Nothing) Then
        Me.columnFieldLayoutAreaDetailedDescription.DataSourceColumnID = New Guid("b76e33e2-9835-404b-89cb-3d1f8bf77763")
        Me.columnFieldLayoutAreaDetailedDescription.ColumnType = CType(2, Nullable(Of ColumnType))
        Me.columnFieldLayoutAreaDetailedDescription.DBIsRequired = False
      End If
      Me.columnFieldLayoutAreaID = CType(Me.Columns("FieldLayoutAreaID"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutAreaID IsNot Nothing) Then
        Me.columnFieldLayoutAreaID.DataSourceColumnID = New Guid("a1c38198-5a9d-4a66-af14-562642c03d58")
        Me.columnFieldLayoutAreaID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnFieldLayoutAreaID.DBIsRequired = True
      End If
      Me.columnFieldLayoutID = CType(Me.Columns("FieldLayoutID"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutID IsNot Nothing) Then
        Me.columnFieldLayoutID.DataSourceColumnID = New Guid("a004ee23-d590-4fdd-8d7d-3f156d91e50c")
        Me.columnFieldLayoutID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnFieldLayoutID.DBIsRequired = True
      End If
      Me.columnFieldLayoutName = CType(Me.Columns("FieldLayoutName"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutName IsNot Nothing) Then
        Me.columnFieldLayoutName.DataSourceColumnID = New Guid("8f47777e-ee0c-4e7b-ad4f-25f6f9c45e94")
        Me.columnFieldLayoutName.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnFieldLayoutName.DBIsRequired = True
      End If
      Me.columnFieldLayoutOrder = CType(Me.Columns("FieldLayoutOrder"), FENSALIXDataColumn)
      If (Me.columnFieldLayoutOrder IsNot Nothing) Then
        Me.columnFieldLayoutOrder.DataSourceColumnID = New Guid("84f41269-7839-40ec-8a8e-832a4809584e")
        Me.columnFieldLayoutOrder.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnFieldLayoutOrder.DBIsRequired = False
      End If
      Me.columnIsEnabled = CType(Me.Columns("IsEnabled"), FENSALIXDataColumn)
      If (Me.columnIsEnabled IsNot Nothing) Then
        Me.columnIsEnabled.DataSourceColumnID = New Guid("a8e471b4-9db2-4c8f-b751-0048ca261eaf")
        Me.columnIsEnabled.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnIsEnabled.DBIsRequired = True
      End If
      Me.columnIsFixed = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
      If (Me.columnIsFixed IsNot Nothing) Then
        Me.columnIsFixed.DataSourceColumnID = New Guid("990364d1-85c3-4545-a4c3-b0aad7df6df7")
        Me.columnIsFixed.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnIsFixed.DBIsRequired = True
      End If
      Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
      If (Me.columnLastModifiedBy IsNot Nothing) Then
        Me.columnLastModifiedBy.DataSourceColumnID = New Guid("36ee316d-e831-41fd-b9c3-b41eec5eba7a")
        Me.columnLastModifiedBy.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnLastModifiedBy.DBIsRequired = False
      End If
      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If (Me.columnLastModifiedDate IsNot Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Guid("19f9e7f6-459b-4cbe-9258-dacde0fb5e5e")
        Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = False
      End If
      Me.columnScreenExtraInfo = CType(Me.Columns("ScreenExtraInfo"), FENSALIXDataColumn)
      If (Me.columnScreenExtraInfo IsNot Nothing) Then
        Me.columnScreenExtraInfo.DataSourceColumnID = New Guid("7f9535fd-03a9-457b-94c2-b51027cfe100")
        Me.columnScreenExtraInfo.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnScreenExtraInfo.DBIsRequired = False
      End If
    End If
  End Sub
#End Region
#Region " Private Functions used to construct and initialize members "
  ''' <summary>
  ''' Builds the schema in a fixed order: each column is created with its name, .NET type, mapping
  ''' and data-source column identifier, added to the table, then given its type code, required flag
  ''' and, for some strings, a length limit. The primary key is added only after FieldLayoutID
  ''' exists, and InitVars runs last.
  ''' </summary>
  Private Sub InitClass()

    Me.CanRemoveColumnsNotNeeded = True

    ' MappingType.Element writes the column as a child element when the table is serialized to
    ' XML; every column in this table uses it.
    Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f810428e-f170-4ea3-8746-954e09ce474c"))
    MyBase.Columns.Add(Me.columnCreatedBy)
    Me.columnCreatedBy.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnCreatedBy.DBIsRequired = False
    ' MaxLength applies to string values: assigning a 51-character CreatedBy raises an
    ' ArgumentException rather than storing a shortened value.
    Me.columnCreatedBy.MaxLength = 50
    Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("f225069d-ad05-40d0-bd9c-2b03fc50dc52"))
    MyBase.Columns.Add(Me.columnCreatedDate)
    Me.columnCreatedDate.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnCreatedDate.DBIsRequired = False
    Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("c8fcd205-1568-48a5-8acb-dc97e4f35a82"))
    MyBase.Columns.Add(Me.columnDataSourceID)
    Me.columnDataSourceID.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnDataSourceID.DBIsRequired = False
    Me.columnFieldLayoutArea = New FENSALIXDataColumn("FieldLayoutArea", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("9b7a06db-97a7-4b01-a912-15ec41328d09"))
    MyBase.Columns.Add(Me.columnFieldLayoutArea)
    Me.columnFieldLayoutArea.ColumnType = CType(2, Nullable(Of ColumnType))
    Me.columnFieldLayoutArea.DBIsRequired = False
    ' Limits in this table are 50 for the two user-name columns, 128 here, 250 for
    ' FieldLayoutAreaDataSources and 100 for FieldLayoutName; FieldLayoutAreaDetailedDescription
    ' and ScreenExtraInfo get no MaxLength, so the table does not limit their length.
    Me.columnFieldLayoutArea.MaxLength = 128
    Me.columnFieldLayoutAreaDataSources = New FENSALIXDataColumn("FieldLayoutAreaDataSources", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("60f8f893-91f2-47fe-aac1-6f477e662122"))
    MyBase.Columns.Add(Me.columnFieldLayoutAreaDataSources)
    Me.columnFieldLayoutAreaDataSources.ColumnType = CType(2, Nullable(Of ColumnType))
    Me.columnFieldLayoutAreaDataSources.DBIsRequired = False
    Me.columnFieldLayoutAreaDataSources.MaxLength = 250
    Me.columnFieldLayoutAreaDetailedDescription = New FENSALIXDataColumn("FieldLayoutAreaDetailedDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b76e33e2-9835-404b-89cb-3d1f8bf77763"))
    MyBase.Columns.Add(Me.columnFieldLayoutAreaDetailedDescription)
    Me.columnFieldLayoutAreaDetailedDescription.ColumnType = CType(2, Nullable(Of ColumnType))
    Me.columnFieldLayoutAreaDetailedDescription.DBIsRequired = False
    ' Flagged DBIsRequired, but unlike FieldLayoutID its AllowDBNull stays at the default, so the
    ' in-memory table accepts a row without a FieldLayoutAreaID.
    Me.columnFieldLayoutAreaID = New FENSALIXDataColumn("FieldLayoutAreaID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("a1c38198-5a9d-4a66-af14-562642c03d58"))
    MyBase.Columns.Add(Me.columnFieldLayoutAreaID)
    Me.columnFieldLayoutAreaID.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnFieldLayoutAreaID.DBIsRequired = True
    Me.columnFieldLayoutID = New FENSALIXDataColumn("FieldLayoutID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("a004ee23-d590-4fdd-8d7d-3f156d91e50c"))
    MyBase.Columns.Add(Me.columnFieldLayoutID)
    Me.columnFieldLayoutID.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnFieldLayoutID.DBIsRequired = True
    ' Rejects DBNull in the key column; the primary key added at the end of InitClass also demands
    ' a value, so a row without a FieldLayoutID cannot be added to this table.
    Me.columnFieldLayoutID.AllowDBNull = False
    Me.columnFieldLayoutName = New FENSALIXDataColumn("FieldLayoutName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8f47777e-ee0c-4e7b-ad4f-25f6f9c45e94"))
    MyBase.Columns.Add(Me.columnFieldLayoutName)
    Me.columnFieldLayoutName.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnFieldLayoutName.DBIsRequired = True
    Me.columnFieldLayoutName.MaxLength = 100
    ' Integer column that is not required, so FieldLayoutOrder may be null; the row exposes it as
    ' Nullable(Of Integer).
    Me.columnFieldLayoutOrder = New FENSALIXDataColumn("FieldLayoutOrder", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("84f41269-7839-40ec-8a8e-832a4809584e"))
    MyBase.Columns.Add(Me.columnFieldLayoutOrder)
    Me.columnFieldLayoutOrder.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnFieldLayoutOrder.DBIsRequired = False
    ' IsEnabled and IsFixed are Boolean columns flagged DBIsRequired that still allow DBNull in
    ' memory, and the row exposes both as Nullable(Of Boolean).
    Me.columnIsEnabled = New FENSALIXDataColumn("IsEnabled", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("a8e471b4-9db2-4c8f-b751-0048ca261eaf"))
    MyBase.Columns.Add(Me.columnIsEnabled)
    Me.columnIsEnabled.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnIsEnabled.DBIsRequired = True
    Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("990364d1-85c3-4545-a4c3-b0aad7df6df7"))
    MyBase.Columns.Add(Me.columnIsFixed)
    Me.columnIsFixed.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnIsFixed.DBIsRequired = True
    Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("36ee316d-e831-41fd-b9c3-b41eec5eba7a"))
    MyBase.Columns.Add(Me.columnLastModifiedBy)
    Me.columnLastModifiedBy.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnLastModifiedBy.DBIsRequired = False
    Me.columnLastModifiedBy.MaxLength = 50
    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("19f9e7f6-459b-4cbe-9258-dacde0fb5e5e"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnLastModifiedDate.DBIsRequired = False
    Me.columnScreenExtraInfo = New FENSALIXDataColumn("ScreenExtraInfo", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7f9535fd-03a9-457b-94c2-b51027cfe100"))
    MyBase.Columns.Add(Me.columnScreenExtraInfo)
    Me.columnScreenExtraInfo.ColumnType = CType(1, Nullable(Of ColumnType))
    Me.columnScreenExtraInfo.DBIsRequired = False
    ' The third argument True makes this constraint the primary key on FieldLayoutID. Adding a row
    ' whose FieldLayoutID equals an existing row's raises a ConstraintException, and Rows.Find in
    ' FindByFieldLayoutID depends on this key.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_FieldLayout", New System.Data.DataColumn() {Me.columnFieldLayoutID}, True))
    ' Every field was just set to a column added to this table, so InitVars finds CreatedBy
    ' already belongs here and changes nothing on this first call.
    Me.InitVars()
  End Sub
#End Region
#Region " Public functions used to construct records in a table "
  ''' <summary>
  ''' Makes every row this table creates a FENSALIX_FieldLayoutRow, which the typed casts
  ''' elsewhere rely on.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_FieldLayoutRow(builder)
  End Function
  ''' <summary>
  ''' Looks up the row whose primary key equals FieldLayoutID; the key has one column, so the value
  ''' goes in a one-element array. Returns Nothing when no row has that key.
  ''' </summary>
  Public Function FindByFieldLayoutID(ByVal FieldLayoutID As System.Guid) As FENSALIX_FieldLayoutRow
    Return CType(Me.Rows.Find(New Object() {FieldLayoutID}), FENSALIX_FieldLayoutRow)
  End Function
  ''' <summary>
  ''' Identifiers named after the links between field layouts and their area, grid and field tables.
  ''' Shared, so no table instance is needed, and each read builds a new Guid from the same literal.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutToFENSALIX_FieldLayoutArea() As Guid
    Get
      Return New Guid("1a6523ee-93c5-467a-bc71-51478f72cb27")
    End Get
  End Property
  Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutGridToFENSALIX_FieldLayout() As Guid
    Get
      Return New Guid("513ddc0f-4ca6-4c6f-8871-eb196732a587")
    End Get
  End Property
  Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_FieldLayout() As Guid
    Get
      Return New Guid("77c3684a-3802-49c2-9ab4-49a73b63aa8c")
    End Get
  End Property
#End Region
End Class

''' <summary>
''' Typed row whose base is parameterized with FENSALIX_FieldLayoutDataTable; each accessor reaches
''' its column through Table's column property, so a checked accessor may re-resolve the column on a
''' read or write.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_FieldLayoutRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FieldLayoutDataTable)
#Region " Constructors "
  ''' <summary>
  ''' Called from the table's NewRowFromBuilder with the builder the table supplies; being Protected
  ''' Friend, rows come from the table rather than from outside code.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub
#End Region
#Region " Simple Accessor Properties "
  ''' <summary>
  ''' Getters convert the raw item through FENSALIXDataTypeConverter, and setters go through
  ''' SetRowItemData rather than writing the item directly.
  ''' </summary>
  Public Property CreatedBy() As String
    Get
      ' The column is fetched through Table.CreatedByColumn on every call, so a stale cached
      ' column is looked up again by name before the value is read.
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.CreatedByColumn, Value)
    End Set
  End Property
  Public Property CreatedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
    End Get
    Set(ByVal Value As Nullable(Of Date))
      SetRowItemData(Me, Table.CreatedDateColumn, Value)
    End Set
  End Property
  Public Property DataSourceID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of System.Guid))
      SetRowItemData(Me, Table.DataSourceIDColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutArea() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FieldLayoutAreaColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.FieldLayoutAreaColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutAreaDataSources() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FieldLayoutAreaDataSourcesColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.FieldLayoutAreaDataSourcesColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutAreaDetailedDescription() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FieldLayoutAreaDetailedDescriptionColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.FieldLayoutAreaDetailedDescriptionColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutAreaID() As Nullable(Of System.Guid)
    Get
      ' FieldLayoutAreaIDColumn does no lookup, so this reads whatever column InitVars last bound.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.FieldLayoutAreaIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of System.Guid))
      SetRowItemData(Me, Table.FieldLayoutAreaIDColumn, Value)
    End Set
  End Property
  ''' <summary>
  ''' The key column rejects DBNull, yet this accessor is typed Nullable(Of Guid) like the other
  ''' Guid columns.
  ''' </summary>
  Public Property FieldLayoutID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.FieldLayoutIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of System.Guid))
      SetRowItemData(Me, Table.FieldLayoutIDColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FieldLayoutNameColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.FieldLayoutNameColumn, Value)
    End Set
  End Property
  Public Property FieldLayoutOrder() As Nullable(Of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.FieldLayoutOrderColumn))
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      SetRowItemData(Me, Table.FieldLayoutOrderColumn, Value)
    End Set
  End Property
  Public Property IsEnabled() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEnabledColumn))
    End Get
    Set(ByVal Value As Nullable(Of Boolean))
      SetRowItemData(Me, Table.IsEnabledColumn, Value)
    End Set
  End Property
  Public Property IsFixed() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
    End Get
    Set(ByVal Value As Nullable(Of Boolean))
      SetRowItemData(Me, Table.IsFixedColumn, Value)
    End Set
  End Property
  Public Property LastModifiedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.LastModifiedByColumn, Value)
    End Set
  End Property
  Public Property LastModifiedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal Value As Nullable(Of Date))
      SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
    End Set
  End Property
  Public Property ScreenExtraInfo() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScreenExtraInfoColumn))
    End Get
    Set(ByVal Value As String)
      SetRowItemData(Me, Table.ScreenExtraInfoColumn, Value)
    End Set
  End Property
  ' Special case property to allow querying if this field layout is related to the custom data source field layout.
  Public ReadOnly Property IsCustomDataSourceFieldLayout As Boolean
    Get
      ' GetValueOrDefault lets a row with no FieldLayoutAreaID be compared without throwing; the
      ' comparison is against the shared CustomDataSourceFieldLayoutAreaID on
      ' FENSALIX_FieldLayoutDataTable.
      Return Me.FieldLayoutAreaID.GetValueOrDefault = FENSALIX_FieldLayoutDataTable.CustomDataSourceFieldLayoutAreaID
    End Get
  End Property
#End Region
End Class
