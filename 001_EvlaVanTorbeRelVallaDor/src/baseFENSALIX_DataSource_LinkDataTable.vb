' Builds a typed DataTable named FENSALIX_DataSource_Link with 21 columns, each a
' FENSALIXDataColumn carrying a fixed GUID, a ColumnType and a DBIsRequired flag. The constructor
' names the table and runs InitClass. InitClass reuses each column found by name or creates and
' adds it, then makes DataSourceLinkID the primary key and calls InitVars. InitVars re-reads all
' 21 fields from Columns by name whenever the first field belongs to another table. Eleven column
' getters re-resolve their own field through FindColumn on demand. FindByDataSourceLinkID searches
' on the key, and shared properties return fixed link GUIDs.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

''' <summary>
''' Typed table for FENSALIX_DataSource_Link rows, with DataSourceLinkID as primary key. Each
''' column has a fixed DataSourceColumnID, which both InitClass and InitVars assign.
''' DebuggerStepThrough makes the debugger step over its members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_DataSource_LinkDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_LinkRow, FENSALIX_DataSource_LinkDataTableAdapter)

''' <summary>
''' Cached column references, one per column. InitClass sets them and InitVars re-binds all of them.
''' Eleven are also re-bound by their own getters, while the other ten getters return the field
''' exactly as last set.
''' </summary>
Private columnAllowJoinsBothWays As FENSALIXDataColumn
Private columnChildDataSource As FENSALIXDataColumn
Private columnChildDataSourceID As FENSALIXDataColumn
Private columnChildDataSourceIsFixed As FENSALIXDataColumn
Private columnChildDataSourceLinkCaption As FENSALIXDataColumn
Private columnChildDataSourceLinkName As FENSALIXDataColumn
Private columnChildKeyFields As FENSALIXDataColumn
Private columnChildLinkUsesDBColumns As FENSALIXDataColumn
Private columnChildMicroService As FENSALIXDataColumn
''' <summary>
''' Backs the primary-key UniqueConstraint that InitClass adds, and through it the Rows.Find lookup
''' in FindByDataSourceLinkID.
''' </summary>
Private columnDataSourceLinkID As FENSALIXDataColumn
Private columnDescription As FENSALIXDataColumn
Private columnLastModifiedDate As FENSALIXDataColumn
Private columnParentDataSource As FENSALIXDataColumn
Private columnParentDataSourceID As FENSALIXDataColumn
Private columnParentDataSourceIsFixed As FENSALIXDataColumn
Private columnParentDataSourceLinkCaption As FENSALIXDataColumn
Private columnParentDataSourceLinkName As FENSALIXDataColumn
Private columnParentKeyFields As FENSALIXDataColumn
Private columnParentLinkUsesDBColumns As FENSALIXDataColumn
Private columnParentMicroService As FENSALIXDataColumn
Private columnTableJoinOption As FENSALIXDataColumn

''' <summary>
''' Adds nothing to the base handler, so every column change is handled exactly as in
''' FENSALIXTypedDataTableBase.
''' </summary>
Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
MyBase.OnColumnChanged(e)
End Sub

''' <summary>
''' Friend, so only code in the same assembly can create the table. The base call names the table
''' before InitClass runs, and the fields are set only once InitClass returns, so no column getter
''' should be used before the constructor finishes.
''' </summary>
Friend Sub New()
MyBase.New("FENSALIX_DataSource_Link")
InitClass()
End Sub

''' <summary>
''' Parses a new Guid from the same fixed string on each call, so the value is constant and compares
''' equal across calls and instances, though no Guid object is cached.
''' </summary>
Public Overrides ReadOnly Property DataSourceID As Guid
Get
Return New Guid("1077d415-5a10-4582-a70a-9b0f73ac33a4")
End Get
End Property

''' <summary>
''' Returns the field as InitClass or InitVars last set it, with no lookup; unlike the lazy getters,
''' it does not check that the column still belongs to this table.
''' </summary>
Public ReadOnly Property AllowJoinsBothWaysColumn As FENSALIXDataColumn
Get
Return columnAllowJoinsBothWays
End Get
End Property

''' <summary>
''' ChildDataSource is a String column of at most 128 characters, separate from ChildDataSourceID,
''' the Guid column; this getter also returns its cached field unchecked.
''' </summary>
Public ReadOnly Property ChildDataSourceColumn As FENSALIXDataColumn
Get
Return columnChildDataSource
End Get
End Property

Public ReadOnly Property ChildDataSourceIDColumn As FENSALIXDataColumn
Get
Return columnChildDataSourceID
End Get
End Property

Public ReadOnly Property ChildDataSourceIsFixedColumn As FENSALIXDataColumn
Get
Return columnChildDataSourceIsFixed
End Get
End Property

Public ReadOnly Property ChildDataSourceLinkCaptionColumn As FENSALIXDataColumn
Get
' Lazy re-resolution: when the field is Nothing or points into another table, it is looked up
' again by name with FindColumn, passing True where InitClass passes False. The result is stored,
' so later calls return the cached column directly.
If (columnChildDataSourceLinkCaption Is Nothing OrElse columnChildDataSourceLinkCaption.Table IsNot Me) Then columnChildDataSourceLinkCaption = FindColumn("ChildDataSourceLinkCaption", True)
Return columnChildDataSourceLinkCaption
End Get
End Property

Public ReadOnly Property ChildDataSourceLinkNameColumn As FENSALIXDataColumn
Get
' Same lazy pattern; the name string must match the one InitClass and InitVars use for this
' column, or the lookup targets a different column.
If (columnChildDataSourceLinkName Is Nothing OrElse columnChildDataSourceLinkName.Table IsNot Me) Then columnChildDataSourceLinkName = FindColumn("ChildDataSourceLinkName", True)
Return columnChildDataSourceLinkName
End Get
End Property

Public ReadOnly Property ChildKeyFieldsColumn As FENSALIXDataColumn
Get
Return columnChildKeyFields
End Get
End Property

Public ReadOnly Property ChildLinkUsesDBColumnsColumn As FENSALIXDataColumn
Get
If (columnChildLinkUsesDBColumns Is Nothing OrElse columnChildLinkUsesDBColumns.Table IsNot Me) Then columnChildLinkUsesDBColumns = FindColumn("ChildLinkUsesDBColumns", True)
Return columnChildLinkUsesDBColumns
End Get
End Property

Public ReadOnly Property ChildMicroServiceColumn As FENSALIXDataColumn
Get
If (columnChildMicroService Is Nothing OrElse columnChildMicroService.Table IsNot Me) Then columnChildMicroService = FindColumn("ChildMicroService", True)
Return columnChildMicroService
End Get
End Property

''' <summary>
''' The key column that Rows.Find searches in FindByDataSourceLinkID, returned without re-resolving.
''' </summary>
Public ReadOnly Property DataSourceLinkIDColumn As FENSALIXDataColumn
Get
Return columnDataSourceLinkID
End Get
End Property

Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
Get
If (columnDescription Is Nothing OrElse columnDescription.Table IsNot Me) Then columnDescription = FindColumn("Description", True)
Return columnDescription
End Get
End Property

Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
Get
If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then columnLastModifiedDate = FindColumn("LastModifiedDate", True)
Return columnLastModifiedDate
End Get
End Property

Public ReadOnly Property ParentDataSourceColumn As FENSALIXDataColumn
Get
Return columnParentDataSource
End Get
End Property

Public ReadOnly Property ParentDataSourceIDColumn As FENSALIXDataColumn
Get
Return columnParentDataSourceID
End Get
End Property

Public ReadOnly Property ParentDataSourceIsFixedColumn As FENSALIXDataColumn
Get
Return columnParentDataSourceIsFixed
End Get
End Property

Public ReadOnly Property ParentDataSourceLinkCaptionColumn As FENSALIXDataColumn
Get
If (columnParentDataSourceLinkCaption Is Nothing OrElse columnParentDataSourceLinkCaption.Table IsNot Me) Then columnParentDataSourceLinkCaption = FindColumn("ParentDataSourceLinkCaption", True)
Return columnParentDataSourceLinkCaption
End Get
End Property

Public ReadOnly Property ParentDataSourceLinkNameColumn As FENSALIXDataColumn
Get
If (columnParentDataSourceLinkName Is Nothing OrElse columnParentDataSourceLinkName.Table IsNot Me) Then columnParentDataSourceLinkName = FindColumn("ParentDataSourceLinkName", True)
Return columnParentDataSourceLinkName
End Get
End Property

Public ReadOnly Property ParentKeyFieldsColumn As FENSALIXDataColumn
Get
Return columnParentKeyFields
End Get
End Property

Public ReadOnly Property ParentLinkUsesDBColumnsColumn As FENSALIXDataColumn
Get
If (columnParentLinkUsesDBColumns Is Nothing OrElse columnParentLinkUsesDBColumns.Table IsNot Me) Then columnParentLinkUsesDBColumns = FindColumn("ParentLinkUsesDBColumns", True)
Return columnParentLinkUsesDBColumns
End Get
End Property

Public ReadOnly Property ParentMicroServiceColumn As FENSALIXDataColumn
Get
If (columnParentMicroService Is Nothing OrElse columnParentMicroService.Table IsNot Me) Then columnParentMicroService = FindColumn("ParentMicroService", True)
Return columnParentMicroService
End Get
End Property

Public ReadOnly Property TableJoinOptionColumn As FENSALIXDataColumn
Get
If (columnTableJoinOption Is Nothing OrElse columnTableJoinOption.Table IsNot Me) Then columnTableJoinOption = FindColumn("TableJoinOption", True)
Return columnTableJoinOption
End Get
End Property

''' <summary>
''' Re-binds the fields when they may point at another table's columns. The single check on
''' columnAllowJoinsBothWays decides for all 21: if that column belongs to this table, nothing is
''' re-read, even if other fields are stale. Each field found by name gets the same GUID, ColumnType
''' and DBIsRequired that InitClass assigns, while MaxLength, DataType and AllowDBNull stay as the
''' found column has them. When InitClass has just added columnAllowJoinsBothWays, its Table is this
''' table, so the block is skipped.
''' </summary>
Public Overrides Sub InitVars()
If (columnAllowJoinsBothWays.Table IsNot Me) Then
' The name indexer returns Nothing for a missing column, and the check below skips
' it. A column with this name that is not a FENSALIXDataColumn makes CType throw
' InvalidCastException.
columnAllowJoinsBothWays = CType(Me.Columns("AllowJoinsBothWays"), FENSALIXDataColumn)
If (Not (columnAllowJoinsBothWays) Is Nothing) Then
	' The same GUID InitClass passes when creating this column; the two places must stay in step,
	' or the column's DataSourceColumnID would depend on which method set it.
	columnAllowJoinsBothWays.DataSourceColumnID = New GUID("c2626880-0978-4772-b3e0-be59699cea15")
	columnAllowJoinsBothWays.ColumnType = ColumnType.DBColumn
	columnAllowJoinsBothWays.DBIsRequired = True
End If
' Each later column repeats the pattern on its own: a missing name leaves only that field Nothing,
' and the remaining fields are still re-bound.
columnChildDataSource = CType(Me.Columns("ChildDataSource"), FENSALIXDataColumn)
If (Not (columnChildDataSource) Is Nothing) Then
	columnChildDataSource.DataSourceColumnID = New GUID("3667c57f-184c-4504-b505-3e00fa11d640")
	columnChildDataSource.ColumnType = ColumnType.DBColumn
	columnChildDataSource.DBIsRequired = False
End If
columnChildDataSourceID = CType(Me.Columns("ChildDataSourceID"), FENSALIXDataColumn)
If (Not (columnChildDataSourceID) Is Nothing) Then
	columnChildDataSourceID.DataSourceColumnID = New GUID("e0836f94-aa8f-4069-85d5-07647ba6864d")
	columnChildDataSourceID.ColumnType = ColumnType.DBColumn
	columnChildDataSourceID.DBIsRequired = True
End If
columnChildDataSourceIsFixed = CType(Me.Columns("ChildDataSourceIsFixed"), FENSALIXDataColumn)
If (Not (columnChildDataSourceIsFixed) Is Nothing) Then
	columnChildDataSourceIsFixed.DataSourceColumnID = New GUID("eb275188-4419-434b-afbc-6541055d1856")
	columnChildDataSourceIsFixed.ColumnType = ColumnType.DBColumn
	columnChildDataSourceIsFixed.DBIsRequired = False
End If
columnChildDataSourceLinkCaption = CType(Me.Columns("ChildDataSourceLinkCaption"), FENSALIXDataColumn)
If (Not (columnChildDataSourceLinkCaption) Is Nothing) Then
	columnChildDataSourceLinkCaption.DataSourceColumnID = New GUID("224cfcde-5f03-4a1e-b62e-21cc44db2945")
	columnChildDataSourceLinkCaption.ColumnType = ColumnType.DBColumn
	columnChildDataSourceLinkCaption.DBIsRequired = False
End If
columnChildDataSourceLinkName = CType(Me.Columns("ChildDataSourceLinkName"), FENSALIXDataColumn)
If (Not (columnChildDataSourceLinkName) Is Nothing) Then
	columnChildDataSourceLinkName.DataSourceColumnID = New GUID("695ed1e1-5424-43bd-96ef-3d197b34cf78")
	columnChildDataSourceLinkName.ColumnType = ColumnType.DBColumn
	columnChildDataSourceLinkName.DBIsRequired = False
End If
columnChildKeyFields = CType(Me.Columns("ChildKeyFields"), FENSALIXDataColumn)
If (Not (columnChildKeyFields) Is Nothing) Then
	columnChildKeyFields.DataSourceColumnID = New GUID("1811e00e-080b-47d8-86b4-94d4fcbb1c82")
	columnChildKeyFields.ColumnType = ColumnType.DBColumn
	columnChildKeyFields.DBIsRequired = True
End If
columnChildLinkUsesDBColumns = CType(Me.Columns("ChildLinkUsesDBColumns"), FENSALIXDataColumn)
If (Not (columnChildLinkUsesDBColumns) Is Nothing) Then
	columnChildLinkUsesDBColumns.DataSourceColumnID = New GUID("ca1e93d7-b624-4314-beac-2436838d7809")
	columnChildLinkUsesDBColumns.ColumnType = ColumnType.DBColumn
	columnChildLinkUsesDBColumns.DBIsRequired = False
End If
columnChildMicroService = CType(Me.Columns("ChildMicroService"), FENSALIXDataColumn)
If (Not (columnChildMicroService) Is Nothing) Then
	columnChildMicroService.DataSourceColumnID = New GUID("c1a30a19-2245-4322-ac88-027aed741e82")
	columnChildMicroService.ColumnType = ColumnType.DBColumn
	columnChildMicroService.DBIsRequired = False
End If
columnDataSourceLinkID = CType(Me.Columns("DataSourceLinkID"), FENSALIXDataColumn)
If (Not (columnDataSourceLinkID) Is Nothing) Then
	columnDataSourceLinkID.DataSourceColumnID = New GUID("943f10b6-e6de-4e49-b7c4-81fad3f42655")
	columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
	columnDataSourceLinkID.DBIsRequired = True
End If
columnDescription = CType(Me.Columns("Description"), FENSALIXDataColumn)
If (Not (columnDescription) Is Nothing) Then
	columnDescription.DataSourceColumnID = New GUID("681dbb4e-f6d0-437d-954e-1c4f94aab104")
	columnDescription.ColumnType = ColumnType.DBColumn
	columnDescription.DBIsRequired = False
End If
columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
If (Not (columnLastModifiedDate) Is Nothing) Then
	columnLastModifiedDate.DataSourceColumnID = New GUID("a99856d9-0c24-4443-b78c-c9d28b13ebd0")
	columnLastModifiedDate.ColumnType = ColumnType.DBColumn
	columnLastModifiedDate.DBIsRequired = False
End If
columnParentDataSource = CType(Me.Columns("ParentDataSource"), FENSALIXDataColumn)
If (Not (columnParentDataSource) Is Nothing) Then
	columnParentDataSource.DataSourceColumnID = New GUID("bb58d16b-0e02-43e9-8bc2-5a83b2722769")
	columnParentDataSource.ColumnType = ColumnType.DBColumn
	columnParentDataSource.DBIsRequired = False
End If
columnParentDataSourceID = CType(Me.Columns("ParentDataSourceID"), FENSALIXDataColumn)
If (Not (columnParentDataSourceID) Is Nothing) Then
	columnParentDataSourceID.DataSourceColumnID = New GUID("1879ee8a-8707-4a07-af8e-1c4915a4ff94")
	columnParentDataSourceID.ColumnType = ColumnType.DBColumn
	columnParentDataSourceID.DBIsRequired = True
End If
columnParentDataSourceIsFixed = CType(Me.Columns("ParentDataSourceIsFixed"), FENSALIXDataColumn)
If (Not (columnParentDataSourceIsFixed) Is Nothing) Then
	columnParentDataSourceIsFixed.DataSourceColumnID = New GUID("c14b4201-c72e-497d-9244-d89fbfeebc28")
	columnParentDataSourceIsFixed.ColumnType = ColumnType.DBColumn
	columnParentDataSourceIsFixed.DBIsRequired = False
End If
columnParentDataSourceLinkCaption = CType(Me.Columns("ParentDataSourceLinkCaption"), FENSALIXDataColumn)
If (Not (columnParentDataSourceLinkCaption) Is Nothing) Then
	columnParentDataSourceLinkCaption.DataSourceColumnID = New GUID("78b0a082-4e4d-42a4-93dd-66831b13c402")
	columnParentDataSourceLinkCaption.ColumnType = ColumnType.DBColumn
	columnParentDataSourceLinkCaption.DBIsRequired = False
End If
columnParentDataSourceLinkName = CType(Me.Columns("ParentDataSourceLinkName"), FENSALIXDataColumn)
If (Not (columnParentDataSourceLinkName) Is Nothing) Then
	columnParentDataSourceLinkName.DataSourceColumnID = New GUID("2dfeeddd-fbf0-43df-9b63-7d94b4530116")
	columnParentDataSourceLinkName.ColumnType = ColumnType.DBColumn
	columnParentDataSourceLinkName.DBIsRequired = False
End If
columnParentKeyFields = CType(Me.Columns("ParentKeyFields"), FENSALIXDataColumn)
If (Not (columnParentKeyFields) Is Nothing) Then
	columnParentKeyFields.DataSourceColumnID = New GUID("d57fd1a9-201c-4613-8818-2779f92e6bac")
	columnParentKeyFields.ColumnType = ColumnType.DBColumn
	columnParentKeyFields.DBIsRequired = True
End If
columnParentLinkUsesDBColumns = CType(Me.Columns("ParentLinkUsesDBColumns"), FENSALIXDataColumn)
If (Not (columnParentLinkUsesDBColumns) Is Nothing) Then
	columnParentLinkUsesDBColumns.DataSourceColumnID = New GUID("b050a1e1-e652-40ca-8877-54f7143433a0")
	columnParentLinkUsesDBColumns.ColumnType = ColumnType.DBColumn
	columnParentLinkUsesDBColumns.DBIsRequired = False
End If
columnParentMicroService = CType(Me.Columns("ParentMicroService"), FENSALIXDataColumn)
If (Not (columnParentMicroService) Is Nothing) Then
	columnParentMicroService.DataSourceColumnID = New GUID("074c63fb-75f9-4434-808f-531ae8ddee4c")
	columnParentMicroService.ColumnType = ColumnType.DBColumn
	columnParentMicroService.DBIsRequired = False
End If
' TableJoinOption is the last field re-bound. All the inner blocks sit inside the one Table check,
' so either all 21 fields are re-read or none are.
columnTableJoinOption = CType(Me.Columns("TableJoinOption"), FENSALIXDataColumn)
If (Not (columnTableJoinOption) Is Nothing) Then
	columnTableJoinOption.DataSourceColumnID = New GUID("afdaf6ce-c634-4eb3-a827-eec3afff997d")
	columnTableJoinOption.ColumnType = ColumnType.DBColumn
	columnTableJoinOption.DBIsRequired = False
End If
End If
End Sub

Private Sub InitClass()
Me.CanRemoveColumnsNotNeeded = True
' Looks up an existing column by name first, passing False. A new column is created only when none
' is returned, so a column that already exists keeps its own type, MaxLength and flags, and
' nothing in this method re-sets them.
columnAllowJoinsBothWays = FindColumn("AllowJoinsBothWays", False)
If (columnAllowJoinsBothWays Is Nothing) Then
' Arguments are the name, the data type, Nothing for no expression, MappingType.Element so the
' value is written as an XML element, and the column's fixed GUID.
columnAllowJoinsBothWays = New FENSALIXDataColumn("AllowJoinsBothWays", GetType(Boolean), Nothing, MappingType.Element, New GUID("c2626880-0978-4772-b3e0-be59699cea15"))
Me.Columns.Add(columnAllowJoinsBothWays)
columnAllowJoinsBothWays.ColumnType = ColumnType.DBColumn
columnAllowJoinsBothWays.DBIsRequired = True
End If
' Every String column created here gets a MaxLength, and no Boolean, Guid, Date or Byte column
' does.
columnChildDataSource = FindColumn("ChildDataSource", False)
If (columnChildDataSource Is Nothing) Then
columnChildDataSource = New FENSALIXDataColumn("ChildDataSource", GetType(String), Nothing, MappingType.Element, New GUID("3667c57f-184c-4504-b505-3e00fa11d640"))
Me.Columns.Add(columnChildDataSource)
columnChildDataSource.ColumnType = ColumnType.DBColumn
columnChildDataSource.DBIsRequired = False
' MaxLength 128 is checked when a value is set: a 128-character ChildDataSource is accepted, while
' a 129-character one throws ArgumentException.
columnChildDataSource.MaxLength = 128
End If
columnChildDataSourceID = FindColumn("ChildDataSourceID", False)
If (columnChildDataSourceID Is Nothing) Then
columnChildDataSourceID = New FENSALIXDataColumn("ChildDataSourceID", GetType(GUID), Nothing, MappingType.Element, New GUID("e0836f94-aa8f-4069-85d5-07647ba6864d"))
Me.Columns.Add(columnChildDataSourceID)
columnChildDataSourceID.ColumnType = ColumnType.DBColumn
columnChildDataSourceID.DBIsRequired = True
End If
columnChildDataSourceIsFixed = FindColumn("ChildDataSourceIsFixed", False)
If (columnChildDataSourceIsFixed Is Nothing) Then
columnChildDataSourceIsFixed = New FENSALIXDataColumn("ChildDataSourceIsFixed", GetType(Boolean), Nothing, MappingType.Element, New GUID("eb275188-4419-434b-afbc-6541055d1856"))
Me.Columns.Add(columnChildDataSourceIsFixed)
columnChildDataSourceIsFixed.ColumnType = ColumnType.DBColumn
columnChildDataSourceIsFixed.DBIsRequired = False
End If
columnChildDataSourceLinkCaption = FindColumn("ChildDataSourceLinkCaption", False)
If (columnChildDataSourceLinkCaption Is Nothing) Then
columnChildDataSourceLinkCaption = New FENSALIXDataColumn("ChildDataSourceLinkCaption", GetType(String), Nothing, MappingType.Element, New GUID("224cfcde-5f03-4a1e-b62e-21cc44db2945"))
Me.Columns.Add(columnChildDataSourceLinkCaption)
columnChildDataSourceLinkCaption.ColumnType = ColumnType.DBColumn
columnChildDataSourceLinkCaption.DBIsRequired = False
columnChildDataSourceLinkCaption.MaxLength = 128
End If
columnChildDataSourceLinkName = FindColumn("ChildDataSourceLinkName", False)
If (columnChildDataSourceLinkName Is Nothing) Then
columnChildDataSourceLinkName = New FENSALIXDataColumn("ChildDataSourceLinkName", GetType(String), Nothing, MappingType.Element, New GUID("695ed1e1-5424-43bd-96ef-3d197b34cf78"))
Me.Columns.Add(columnChildDataSourceLinkName)
columnChildDataSourceLinkName.ColumnType = ColumnType.DBColumn
columnChildDataSourceLinkName.DBIsRequired = False
columnChildDataSourceLinkName.MaxLength = 128
End If
columnChildKeyFields = FindColumn("ChildKeyFields", False)
If (columnChildKeyFields Is Nothing) Then
columnChildKeyFields = New FENSALIXDataColumn("ChildKeyFields", GetType(String), Nothing, MappingType.Element, New GUID("1811e00e-080b-47d8-86b4-94d4fcbb1c82"))
Me.Columns.Add(columnChildKeyFields)
columnChildKeyFields.ColumnType = ColumnType.DBColumn
columnChildKeyFields.DBIsRequired = True
' ChildKeyFields allows 500 characters, against 128 for the data-source names and captions and 50
' for the MicroService columns; a 501-character value is rejected when set.
columnChildKeyFields.MaxLength = 500
End If
columnChildLinkUsesDBColumns = FindColumn("ChildLinkUsesDBColumns", False)
If (columnChildLinkUsesDBColumns Is Nothing) Then
columnChildLinkUsesDBColumns = New FENSALIXDataColumn("ChildLinkUsesDBColumns", GetType(Boolean), Nothing, MappingType.Element, New GUID("ca1e93d7-b624-4314-beac-2436838d7809"))
Me.Columns.Add(columnChildLinkUsesDBColumns)
columnChildLinkUsesDBColumns.ColumnType = ColumnType.DBColumn
columnChildLinkUsesDBColumns.DBIsRequired = False
End If
columnChildMicroService = FindColumn("ChildMicroService", False)
If (columnChildMicroService Is Nothing) Then
columnChildMicroService = New FENSALIXDataColumn("ChildMicroService", GetType(String), Nothing, MappingType.Element, New GUID("c1a30a19-2245-4322-ac88-027aed741e82"))
Me.Columns.Add(columnChildMicroService)
columnChildMicroService.ColumnType = ColumnType.DBColumn
columnChildMicroService.DBIsRequired = False
' MicroService columns have the smallest limit: 50 characters accepted, 51 rejected.
columnChildMicroService.MaxLength = 50
End If
columnDataSourceLinkID = FindColumn("DataSourceLinkID", False)
If (columnDataSourceLinkID Is Nothing) Then
columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(GUID), Nothing, MappingType.Element, New GUID("943f10b6-e6de-4e49-b7c4-81fad3f42655"))
Me.Columns.Add(columnDataSourceLinkID)
columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
columnDataSourceLinkID.DBIsRequired = True
' AllowDBNull = False is set on this column only, so the DataTable rejects a row whose
' DataSourceLinkID is DBNull. The other DBIsRequired columns are not given AllowDBNull = False in
' this method.
columnDataSourceLinkID.AllowDBNull = False
End If
columnDescription = FindColumn("Description", False)
If (columnDescription Is Nothing) Then
columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, MappingType.Element, New GUID("681dbb4e-f6d0-437d-954e-1c4f94aab104"))
Me.Columns.Add(columnDescription)
columnDescription.ColumnType = ColumnType.DBColumn
columnDescription.DBIsRequired = False
columnDescription.MaxLength = 500
End If
columnLastModifiedDate = FindColumn("LastModifiedDate", False)
If (columnLastModifiedDate Is Nothing) Then
' LastModifiedDate is the only Date-typed column, and it is not flagged DBIsRequired.
columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, MappingType.Element, New GUID("a99856d9-0c24-4443-b78c-c9d28b13ebd0"))
Me.Columns.Add(columnLastModifiedDate)
columnLastModifiedDate.ColumnType = ColumnType.DBColumn
columnLastModifiedDate.DBIsRequired = False
End If
columnParentDataSource = FindColumn("ParentDataSource", False)
If (columnParentDataSource Is Nothing) Then
columnParentDataSource = New FENSALIXDataColumn("ParentDataSource", GetType(String), Nothing, MappingType.Element, New GUID("bb58d16b-0e02-43e9-8bc2-5a83b2722769"))
Me.Columns.Add(columnParentDataSource)
columnParentDataSource.ColumnType = ColumnType.DBColumn
columnParentDataSource.DBIsRequired = False
columnParentDataSource.MaxLength = 128
End If
columnParentDataSourceID = FindColumn("ParentDataSourceID", False)
If (columnParentDataSourceID Is Nothing) Then
columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(GUID), Nothing, MappingType.Element, New GUID("1879ee8a-8707-4a07-af8e-1c4915a4ff94"))
Me.Columns.Add(columnParentDataSourceID)
columnParentDataSourceID.ColumnType = ColumnType.DBColumn
columnParentDataSourceID.DBIsRequired = True
End If
columnParentDataSourceIsFixed = FindColumn("ParentDataSourceIsFixed", False)
If (columnParentDataSourceIsFixed Is Nothing) Then
columnParentDataSourceIsFixed = New FENSALIXDataColumn("ParentDataSourceIsFixed", GetType(Boolean), Nothing, MappingType.Element, New GUID("c14b4201-c72e-497d-9244-d89fbfeebc28"))
Me.Columns.Add(columnParentDataSourceIsFixed)
columnParentDataSourceIsFixed.ColumnType = ColumnType.DBColumn
columnParentDataSourceIsFixed.DBIsRequired = False
End If
columnParentDataSourceLinkCaption = FindColumn("ParentDataSourceLinkCaption", False)
If (columnParentDataSourceLinkCaption Is Nothing) Then
columnParentDataSourceLinkCaption = New FENSALIXDataColumn("ParentDataSourceLinkCaption", GetType(String), Nothing, MappingType.Element, New GUID("78b0a082-4e4d-42a4-93dd-66831b13c402"))
Me.Columns.Add(columnParentDataSourceLinkCaption)
columnParentDataSourceLinkCaption.ColumnType = ColumnType.DBColumn
columnParentDataSourceLinkCaption.DBIsRequired = False
columnParentDataSourceLinkCaption.MaxLength = 128
End If
columnParentDataSourceLinkName = FindColumn("ParentDataSourceLinkName", False)
If (columnParentDataSourceLinkName Is Nothing) Then
columnParentDataSourceLinkName = New FENSALIXDataColumn("ParentDataSourceLinkName", GetType(String), Nothing, MappingType.Element, New GUID("2dfeeddd-fbf0-43df-9b63-7d94b4530116"))
Me.Columns.Add(columnParentDataSourceLinkName)
columnParentDataSourceLinkName.ColumnType = ColumnType.DBColumn
columnParentDataSourceLinkName.DBIsRequired = False
columnParentDataSourceLinkName.MaxLength = 128
End If
columnParentKeyFields = FindColumn("ParentKeyFields", False)
If (columnParentKeyFields Is Nothing) Then
columnParentKeyFields = New FENSALIXDataColumn("ParentKeyFields", GetType(String), Nothing, MappingType.Element, New GUID("d57fd1a9-201c-4613-8818-2779f92e6bac"))
Me.Columns.Add(columnParentKeyFields)
columnParentKeyFields.ColumnType = ColumnType.DBColumn
columnParentKeyFields.DBIsRequired = True
columnParentKeyFields.MaxLength = 500
End If
columnParentLinkUsesDBColumns = FindColumn("ParentLinkUsesDBColumns", False)
If (columnParentLinkUsesDBColumns Is Nothing) Then
columnParentLinkUsesDBColumns = New FENSALIXDataColumn("ParentLinkUsesDBColumns", GetType(Boolean), Nothing, MappingType.Element, New GUID("b050a1e1-e652-40ca-8877-54f7143433a0"))
Me.Columns.Add(columnParentLinkUsesDBColumns)
columnParentLinkUsesDBColumns.ColumnType = ColumnType.DBColumn
columnParentLinkUsesDBColumns.DBIsRequired = False
End If
columnParentMicroService = FindColumn("ParentMicroService", False)
If (columnParentMicroService Is Nothing) Then
columnParentMicroService = New FENSALIXDataColumn("ParentMicroService", GetType(String), Nothing, MappingType.Element, New GUID("074c63fb-75f9-4434-808f-531ae8ddee4c"))
Me.Columns.Add(columnParentMicroService)
columnParentMicroService.ColumnType = ColumnType.DBColumn
columnParentMicroService.DBIsRequired = False
columnParentMicroService.MaxLength = 50
End If
columnTableJoinOption = FindColumn("TableJoinOption", False)
If (columnTableJoinOption Is Nothing) Then
' TableJoinOption is a Byte column, so stored values must fit 0 to 255; assigning 256 fails
' because it cannot be converted to Byte.
columnTableJoinOption = New FENSALIXDataColumn("TableJoinOption", GetType(Byte), Nothing, MappingType.Element, New GUID("afdaf6ce-c634-4eb3-a827-eec3afff997d"))
Me.Columns.Add(columnTableJoinOption)
columnTableJoinOption.ColumnType = ColumnType.DBColumn
columnTableJoinOption.DBIsRequired = False
End If
' The third argument, True, makes this UniqueConstraint the table's primary key on
' DataSourceLinkID, which Rows.Find in FindByDataSourceLinkID needs. It is added after the
' find-or-create steps, so it uses whichever column object those steps produced. If rows already
' in the table repeat an ID, adding it throws.
Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_DataSource_Link", New DataColumn() {columnDataSourceLinkID}, True))
' InitVars runs last, once both branches above have left columnAllowJoinsBothWays set, because its
' first step reads that field's Table.
InitVars()
End Sub

''' <summary>
''' NewRow and row loading go through this builder, so every row of this table is a
''' FENSALIX_DataSource_LinkRow. The casts in this class rely on that.
''' </summary>
Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
Return New FENSALIX_DataSource_LinkRow(builder)
End Function

''' <summary>
''' Rows.Find uses the one-column primary key from InitClass, so the key array holds exactly one
''' value; without that key, Rows.Find throws MissingPrimaryKeyException.
''' </summary>
Public Function FindByDataSourceLinkID(ByVal DataSourceLinkID As Guid) As FENSALIX_DataSource_LinkRow
' Returns Nothing when no row has this ID. The cast holds because NewRowFromBuilder
' makes every row of this table a FENSALIX_DataSource_LinkRow.
Return CType(Me.Rows.Find(New Object() {DataSourceLinkID}), FENSALIX_DataSource_LinkRow)
End Function

''' <summary>
''' Each shared link property parses a fixed Guid anew on every call and needs no table instance.
''' All five values differ from each other and from DataSourceID, so comparing them tells the links
''' apart.
''' </summary>
Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_DataSource_Link As Guid
Get
Return New Guid("1492ef3c-0aa2-4a5b-ae15-c9c7e1876613")
End Get
End Property

''' <summary>
''' Same pattern as the other link properties; the Guid is constant and is only read, never
''' assigned, in this class.
''' </summary>
Public Shared ReadOnly Property LinkFENSALIX_DataSource_LinkToFENSALIX_DataSource_ParentDataSourceID As Guid
Get
Return New Guid("4cb26bcb-51e7-4848-b8ed-3b4c3654d621")
End Get
End Property

Public Shared ReadOnly Property LinkFENSALIX_DocumentToFENSALIX_DataSource_Link As Guid
Get
Return New Guid("5ac44501-c9a2-44dc-a389-027e585ef21d")
End Get
End Property

Public Shared ReadOnly Property LinkFENSALIX_DataSource_LinkToFENSALIX_DataSource_ChildDataSourceID As Guid
Get
Return New Guid("da0b6911-e680-476c-9e47-03cd70c9dbb3")
End Get
End Property

Public Shared ReadOnly Property LinkFENSALIX_SMSToFENSALIX_DataSource_Link As Guid
Get
Return New Guid("fe63cac5-39d9-4f21-bbbb-2052d16e9e65")
End Get
End Property
End Class
