' Holds the links between a parent and a child permission group as a typed data table and its row
' class. The constructor names the table, then InitClass builds seven typed columns, each with a
' fixed GUID, a column kind and a required flag. InitClass also makes PermissionGroupGroupID the
' primary key and ends by calling InitVars, which rebinds the column fields by name when they no
' longer point at this table. Row properties read through the table's column properties and
' CCCDataTypeConverter, and write through CCCDataSetLibrary.SetRowItemData. The two shared GUID
' properties are fixed values named for the links from the child and parent ID columns to the
' permission group table.
Option Strict Off
Option Explicit On

Imports EvlaVan.TorbeRel



#Region " Collection Class "

''' <summary>
''' The debugger steps over this class's code, so breakpoints inside it are the way to stop here.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Permission_GroupGroupDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Permission_GroupGroupRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Column Members "

    ''' <summary>
    ''' Each field caches a column this table owns; the property getters and the row accessors read
    ''' these fields rather than searching Columns by name each time.
    ''' </summary>
    Private columnChildGroupName As CCCDataColumn
    Private columnChildPermissionGroupID As CCCDataColumn
    Private columnIsFixed As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnParentGroupName As CCCDataColumn
    Private columnParentPermissionGroupID As CCCDataColumn
    Private columnPermissionGroupGroupID As CCCDataColumn

#End Region

    ''' <summary>
    ''' Only forwards to the base handler, so any column-change behaviour comes from the base class.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)

        MyBase.OnColumnChanged(e)

    End Sub

    ''' <summary>
    ''' Only code in the same assembly can call this; the base gets the table name first, and
    ''' InitClass then adds the columns to that named table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_Permission_GroupGroup")
        InitClass()
    End Sub

#Region " DataSource Relation Properties "

    ''' <summary>
    ''' A new Guid is built on each read, but always from the same text, so callers may compare it
    ''' by value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("b0ad5060-8c51-43af-97c4-e1536cc098da")
        End Get
    End Property

#End Region

#Region " Column Properties "

    ''' <summary>
    ''' Returns the cached field without checking which table owns it, unlike LastModifiedDateColumn
    ''' and ParentGroupNameColumn.
    ''' </summary>
    Public ReadOnly Property ChildGroupNameColumn() As CCCDataColumn
        Get
            Return columnChildGroupName
        End Get
    End Property

    Public ReadOnly Property ChildPermissionGroupIDColumn() As CCCDataColumn
        Get
            Return columnChildPermissionGroupID
        End Get
    End Property

    Public ReadOnly Property IsFixedColumn() As CCCDataColumn
        Get
            Return columnIsFixed
        End Get
    End Property

    ''' <summary>
    ''' The column is looked up again by name when the field is Nothing or belongs to another table,
    ''' and the result is cached for later calls.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then
                columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lazy lookup as LastModifiedDateColumn, so it also recovers when the field
    ''' points at another table's column.
    ''' </summary>
    Public ReadOnly Property ParentGroupNameColumn() As CCCDataColumn
        Get
            If (columnParentGroupName Is Nothing OrElse columnParentGroupName.Table IsNot Me) Then
                columnParentGroupName = MyBase.FindColumn("ParentGroupName", True)
            End If
            Return columnParentGroupName
        End Get
    End Property

    Public ReadOnly Property ParentPermissionGroupIDColumn() As CCCDataColumn
        Get
            Return columnParentPermissionGroupID
        End Get
    End Property

    Public ReadOnly Property PermissionGroupGroupIDColumn() As CCCDataColumn
        Get
            Return columnPermissionGroupGroupID
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Rebinds the column fields to the columns this table actually holds, matched by name.
    ''' Only columnChildGroupName's ownership is tested, and it stands in for all seven fields.
    ''' When that field is Nothing, all fields are rebound again; InitClass sets it first.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' After InitClass the fields own columns of this table, so this guard is false and the
        ' call changes nothing; it is true only when the fields are unset or point elsewhere.
        If (Me.columnChildGroupName Is Nothing OrElse Me.columnChildGroupName.Table IsNot Me) Then
            ' A name not found in Columns gives Nothing, and the IsNot Nothing check below then
            ' skips the metadata for that column.
            Me.columnChildGroupName = CType(Columns("ChildGroupName"), CCCDataColumn)
            If (Me.columnChildGroupName IsNot Nothing) Then
                ' Sets the same GUID, kind and required flag that InitClass sets, so a column
                ' reached by name carries the same metadata as one built here.
                Me.columnChildGroupName.DataSourceColumnID = New System.Guid("e9230ca2-6d7b-47a9-a887-364e21c29228")
                Me.columnChildGroupName.ColumnType = CType(ColumnType.LinkedColumn, ColumnType)
                Me.columnChildGroupName.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnChildPermissionGroupID = CType(Columns("ChildPermissionGroupID"), CCCDataColumn)
            If (Me.columnChildPermissionGroupID IsNot Nothing) Then
                Me.columnChildPermissionGroupID.DataSourceColumnID = New System.Guid("b3125b01-f98b-40d6-b05a-d472bdda904f")
                Me.columnChildPermissionGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnChildPermissionGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnIsFixed = CType(Columns("IsFixed"), CCCDataColumn)
            If (Me.columnIsFixed IsNot Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("615a18a6-fd9e-4cdd-94f9-90b700596826")
                Me.columnIsFixed.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnIsFixed.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            ' LastModifiedDate is rebound here as well as lazily in its property, so either path
            ' leaves the field on this table's column.
            Me.columnLastModifiedDate = CType(Columns("LastModifiedDate"), CCCDataColumn)
            If (Me.columnLastModifiedDate IsNot Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("2f621478-e804-41b7-ae5c-6b849440bff0")
                Me.columnLastModifiedDate.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnParentGroupName = CType(Columns("ParentGroupName"), CCCDataColumn)
            If (Me.columnParentGroupName IsNot Nothing) Then
                Me.columnParentGroupName.DataSourceColumnID = New System.Guid("118c5be2-5afd-49f1-b596-7000e247b1b8")
                Me.columnParentGroupName.ColumnType = CType(ColumnType.LinkedColumn, ColumnType)
                Me.columnParentGroupName.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnParentPermissionGroupID = CType(Columns("ParentPermissionGroupID"), CCCDataColumn)
            If (Me.columnParentPermissionGroupID IsNot Nothing) Then
                Me.columnParentPermissionGroupID.DataSourceColumnID = New System.Guid("46017545-fe9e-47e4-b04c-479b98eb85ee")
                Me.columnParentPermissionGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnParentPermissionGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnPermissionGroupGroupID = CType(Columns("PermissionGroupGroupID"), CCCDataColumn)
            If (Me.columnPermissionGroupGroupID IsNot Nothing) Then
                Me.columnPermissionGroupGroupID.DataSourceColumnID = New System.Guid("d03124b9-ccc1-4c68-a2b8-919d2c5483ff")
                Me.columnPermissionGroupGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnPermissionGroupGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order: create each column, add it, then set its kind and
    ''' required flag; the primary key and InitVars come last because both need the columns in
    ''' place.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        ' The two group-name columns are LinkedColumn kind and not required, while the ID and
        ' IsFixed columns are DBColumn kind.
        Me.columnChildGroupName = New CCCDataColumn("ChildGroupName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e9230ca2-6d7b-47a9-a887-364e21c29228"))
        MyBase.Columns.Add(Me.columnChildGroupName)
        Me.columnChildGroupName.ColumnType = CType(ColumnType.LinkedColumn, ColumnType)
        Me.columnChildGroupName.DBIsRequired = New Nullable(Of Boolean)(False)
        ' With MaxLength 50, DataTable rejects a longer string, so a 51-character name fails when
        ' it is set.
        Me.columnChildGroupName.MaxLength = 50
        ' The child and parent IDs are Guid columns marked as required.
        Me.columnChildPermissionGroupID = New CCCDataColumn("ChildPermissionGroupID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("b3125b01-f98b-40d6-b05a-d472bdda904f"))
        MyBase.Columns.Add(Me.columnChildPermissionGroupID)
        Me.columnChildPermissionGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnChildPermissionGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' IsFixed is stored as Boolean and marked required.
        Me.columnIsFixed = New CCCDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("615a18a6-fd9e-4cdd-94f9-90b700596826"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnIsFixed.DBIsRequired = New Nullable(Of Boolean)(True)
        ' LastModifiedDate is a DBColumn but not required, so rows without a value are allowed.
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("2f621478-e804-41b7-ae5c-6b849440bff0"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnParentGroupName = New CCCDataColumn("ParentGroupName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("118c5be2-5afd-49f1-b596-7000e247b1b8"))
        MyBase.Columns.Add(Me.columnParentGroupName)
        Me.columnParentGroupName.ColumnType = CType(ColumnType.LinkedColumn, ColumnType)
        Me.columnParentGroupName.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnParentGroupName.MaxLength = 50
        Me.columnParentPermissionGroupID = New CCCDataColumn("ParentPermissionGroupID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("46017545-fe9e-47e4-b04c-479b98eb85ee"))
        MyBase.Columns.Add(Me.columnParentPermissionGroupID)
        Me.columnParentPermissionGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnParentPermissionGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' This key column is the only one where AllowDBNull is set to False as well as
        ' DBIsRequired.
        Me.columnPermissionGroupGroupID = New CCCDataColumn("PermissionGroupGroupID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d03124b9-ccc1-4c68-a2b8-919d2c5483ff"))
        MyBase.Columns.Add(Me.columnPermissionGroupGroupID)
        Me.columnPermissionGroupGroupID.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnPermissionGroupGroupID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' The DataTable itself rejects a row with no key value, which DBIsRequired alone does not
        ' do here.
        Me.columnPermissionGroupGroupID.AllowDBNull = False
        ' The True argument makes this constraint the primary key; Rows.Find in
        ' FindByPermissionGroupGroupID depends on it, and a second row with the same ID breaks the
        ' constraint.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Permission_GroupGroup", New System.Data.DataColumn() {Me.columnPermissionGroupGroupID}, True))
        ' Called last, so the rebinding guard in InitVars sees columns already owned by this
        ' table.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it makes a row, so every row in this table is a
    ''' CCC_Permission_GroupGroupRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Permission_GroupGroupRow(builder)
    End Function

    ''' <summary>
    ''' Searches the primary key set in InitClass and returns Nothing when no row has that ID.
    ''' </summary>
    Public Function FindByPermissionGroupGroupID(ByVal PermissionGroupGroupID As System.Guid) As CCC_Permission_GroupGroupRow
        Return CType(Me.Rows.Find(New Object() {PermissionGroupGroupID}), CCC_Permission_GroupGroupRow)
    End Function


    ''' <summary>
    ''' A fixed GUID for the link through ChildPermissionGroupID; a new Guid with the same value on
    ''' each read.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Permission_GroupGroupToCCC_Permission_Group_ChildPermissionGroupID() As Guid
        Get
            Return New Guid("42cf1f85-8234-4adf-b794-a39587cbcb69")
        End Get
    End Property


    ''' <summary>
    ''' A fixed GUID for the link through ParentPermissionGroupID, built the same way as the child
    ''' link.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Permission_GroupGroupToCCC_Permission_Group_ParentPermissionGroupID() As Guid
        Get
            Return New Guid("a1257291-769c-4727-9692-35be51261ae8")
        End Get
    End Property


End Class

#End Region

#Region " Row Class "

''' <summary>
''' A typed row whose properties read and write through the owning table's column properties.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_Permission_GroupGroupRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Permission_GroupGroupDataTable)

    ''' <summary>
    ''' Only reached through NewRowFromBuilder and other code in the assembly, so rows are created
    ''' by the table, not directly.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region " Column Property Accessors "

    ''' <summary>
    ''' Each getter goes through the table's column property, so the lazy lookups for
    ''' ParentGroupName and LastModifiedDate take effect on every read.
    ''' </summary>
    Public Property ChildGroupName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChildGroupNameColumn))
        End Get
        Set(ByVal Value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChildGroupNameColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The property type allows Nothing even though the column is marked required, so a new row can
    ''' have no value before it is saved.
    ''' </summary>
    Public Property ChildPermissionGroupID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ChildPermissionGroupIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChildPermissionGroupIDColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable Boolean, so an unset IsFixed reads as Nothing rather than False.
    ''' </summary>
    Public Property IsFixed() As System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property ParentGroupName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ParentGroupNameColumn))
        End Get
        Set(ByVal Value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ParentGroupNameColumn, Value)
        End Set
    End Property

    Public Property ParentPermissionGroupID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ParentPermissionGroupIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ParentPermissionGroupIDColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The key is exposed as nullable, although the table's AllowDBNull rule still refuses a row
    ''' without it.
    ''' </summary>
    Public Property PermissionGroupGroupID() As System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.PermissionGroupGroupIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupGroupIDColumn, Value)
        End Set
    End Property

#End Region

End Class

#End Region
