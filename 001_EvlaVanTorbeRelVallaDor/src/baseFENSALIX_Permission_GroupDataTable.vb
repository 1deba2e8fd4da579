Option Strict On
Option Explicit On

Imports System
Imports System.Data

''' <summary>
''' Typed table of the permission groups (_FENSALIX_Permission_Group): a group's name, description and whether it is one of the fixed groups.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Permission_GroupDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Permission_GroupRow, DataAccess.FENSALIXDataTableAdapter)

  Private columnPermissionGroupID As FENSALIXDataColumn
  Private columnGroupName As FENSALIXDataColumn
  Private columnDescription As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn

  Friend Sub New()
    MyBase.New("FENSALIX_Permission_Group")
    Me.InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("e9bb9ac4-79a7-57d5-8ef7-296518e3f758")
    End Get
  End Property

  Public ReadOnly Property PermissionGroupIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnPermissionGroupID
    End Get
  End Property

  Public ReadOnly Property GroupNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnGroupName
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDescription
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsFixed
    End Get
  End Property

  Public Overrides Sub InitVars()
    If (Me.columnPermissionGroupID.Table Is Me) = False Then
      Me.columnPermissionGroupID = CType(MyBase.Columns("PermissionGroupID"), FENSALIXDataColumn)
      If (Me.columnPermissionGroupID IsNot Nothing) Then
        Me.columnPermissionGroupID.DataSourceColumnID = New Guid("dcab22ad-9fed-5aea-b57f-013d35762864")
        Me.columnPermissionGroupID.ColumnType = ColumnType.DBColumn
        Me.columnPermissionGroupID.DBIsRequired = True
      End If
      Me.columnGroupName = CType(MyBase.Columns("GroupName"), FENSALIXDataColumn)
      If (Me.columnGroupName IsNot Nothing) Then
        Me.columnGroupName.DataSourceColumnID = New Guid("d911e603-28dc-5d2a-83bd-5381c803fbcb")
        Me.columnGroupName.ColumnType = ColumnType.DBColumn
        Me.columnGroupName.DBIsRequired = True
      End If
      Me.columnDescription = CType(MyBase.Columns("Description"), FENSALIXDataColumn)
      If (Me.columnDescription IsNot Nothing) Then
        Me.columnDescription.DataSourceColumnID = New Guid("9fecc4fd-d6a2-5863-9df2-4b59b01b854b")
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = False
      End If
      Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
      If (Me.columnIsFixed IsNot Nothing) Then
        Me.columnIsFixed.DataSourceColumnID = New Guid("b6b84aae-d291-5c5e-b5cc-c226bb8f8d05")
        Me.columnIsFixed.ColumnType = ColumnType.DBColumn
        Me.columnIsFixed.DBIsRequired = True
      End If
    End If
  End Sub

  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnPermissionGroupID = MyBase.FindColumn("PermissionGroupID", False)
    If (Me.columnPermissionGroupID Is Nothing) Then
      Me.columnPermissionGroupID = New FENSALIXDataColumn("PermissionGroupID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("dcab22ad-9fed-5aea-b57f-013d35762864"))
      MyBase.Columns.Add(Me.columnPermissionGroupID)
      Me.columnPermissionGroupID.ColumnType = ColumnType.DBColumn
      Me.columnPermissionGroupID.DBIsRequired = True
      Me.columnPermissionGroupID.AllowDBNull = False
    End If

    Me.columnGroupName = MyBase.FindColumn("GroupName", False)
    If (Me.columnGroupName Is Nothing) Then
      Me.columnGroupName = New FENSALIXDataColumn("GroupName", GetType(String), Nothing, MappingType.Element, New Guid("d911e603-28dc-5d2a-83bd-5381c803fbcb"))
      MyBase.Columns.Add(Me.columnGroupName)
      Me.columnGroupName.ColumnType = ColumnType.DBColumn
      Me.columnGroupName.DBIsRequired = True
      Me.columnGroupName.MaxLength = 50
    End If

    Me.columnDescription = MyBase.FindColumn("Description", False)
    If (Me.columnDescription Is Nothing) Then
      Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("9fecc4fd-d6a2-5863-9df2-4b59b01b854b"))
      MyBase.Columns.Add(Me.columnDescription)
      Me.columnDescription.ColumnType = ColumnType.DBColumn
      Me.columnDescription.DBIsRequired = False
      Me.columnDescription.MaxLength = 255
    End If

    Me.columnIsFixed = MyBase.FindColumn("IsFixed", False)
    If (Me.columnIsFixed Is Nothing) Then
      Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, MappingType.Element, New Guid("b6b84aae-d291-5c5e-b5cc-c226bb8f8d05"))
      MyBase.Columns.Add(Me.columnIsFixed)
      Me.columnIsFixed.ColumnType = ColumnType.DBColumn
      Me.columnIsFixed.DBIsRequired = True
    End If

    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Permission_Group", New DataColumn() {Me.columnPermissionGroupID}, True))
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_Permission_GroupRow(builder)
  End Function

  Public Function FindByPermissionGroupID(ByVal PermissionGroupID As System.Guid) As FENSALIX_Permission_GroupRow
    Return CType(Me.Rows.Find(New Object() {PermissionGroupID}), FENSALIX_Permission_GroupRow)
  End Function

End Class

''' <summary>
''' One row of FENSALIX_Permission_Group.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_Permission_GroupRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Permission_GroupDataTable)

  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property PermissionGroupID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.PermissionGroupIDColumn))
    End Get
    Set(ByVal Value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupIDColumn, Value)
    End Set
  End Property

  Public Property GroupName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.GroupNameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GroupNameColumn, Value)
    End Set
  End Property

  Public Property Description() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, Value)
    End Set
  End Property

  Public Property IsFixed() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.IsFixedColumn))
    End Get
    Set(ByVal Value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, Value)
    End Set
  End Property

End Class
