' Defines a typed DataTable and row class for action-with-filter records. InitClass builds
' thirteen columns, each tagged with a fixed column GUID, a ColumnType and a DBIsRequired flag. It
' then makes ActionWithFilterID the primary key and calls InitVars. The column properties hand
' those columns to callers, and some of them re-find their column by name when the cached field is
' empty or belongs to another table. Row properties read values through these column properties
' and convert them to typed, mostly nullable, values. FindByActionWithFilterID relies on the
' primary key built in InitClass.
Option Strict On 'No Implicit typing

Imports System.Data.SqlClient


''' <summary>
''' The DebuggerStepThrough attribute makes the debugger step over this class's members instead of
''' into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_ActionWithFilterDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ActionWithFilterRow, FENSALIX_ActionWithFilterDataTableAdapter)

  ''' <summary>
  ''' These fields cache this table's columns. InitClass fills them, InitVars may rebind them, and
  ''' the column properties return them.
  ''' </summary>
  Private columnActionDataUpdateID As FENSALIXDataColumn
Private columnActionDataUpdateName As FENSALIXDataColumn
Private columnActionWithFilterID As FENSALIXDataColumn
Private columnActionWithFilterName As FENSALIXDataColumn
Private columnContainsFilters As FENSALIXDataColumn
Private columnContainsUpdates As FENSALIXDataColumn
Private columnCreatedBy As FENSALIXDataColumn
Private columnCreatedDate As FENSALIXDataColumn
Private columnDataSourceCaption As FENSALIXDataColumn
Private columnDataSourceID As FENSALIXDataColumn
Private columnDataSourceName As FENSALIXDataColumn
Private columnDataViewID As FENSALIXDataColumn
Private columnDataViewName As FENSALIXDataColumn

  ''' <summary>
  ''' This override only forwards to the base class, so any column-change handling comes from there.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly can create the table. InitClass runs after the base
  ''' constructor, so columns are added to a table already named FENSALIX_ActionWithFilter.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_ActionWithFilter")
    Call InitClass()
  End Sub
  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      ' Each read parses a new Guid, but the value is constant, so comparing by value gives the
      ' same result every time.
      Return New Guid("ab5d4520-b6ef-4a3e-81e7-0e36525b3010")
    End Get
  End Property
  
Public ReadOnly Property ActionDataUpdateIDColumn() As FENSALIXDataColumn
  Get
    ' This is a lazy rebind. If the cached column is missing or belongs to another table, it is
    ' replaced with this table's column of the same name. The getters for CreatedBy, CreatedDate,
    ' DataViewID and DataViewName follow the same pattern.
    If columnActionDataUpdateID Is Nothing OrElse columnActionDataUpdateID.Table IsNot Me Then
      columnActionDataUpdateID = Me.FindColumn("ActionDataUpdateID", True)
    End If
    Return columnActionDataUpdateID
  End Get
End Property

Public ReadOnly Property ActionDataUpdateNameColumn() As FENSALIXDataColumn
  Get
    If columnActionDataUpdateName Is Nothing OrElse columnActionDataUpdateName.Table IsNot Me Then
      columnActionDataUpdateName = Me.FindColumn("ActionDataUpdateName", True)
    End If
    Return columnActionDataUpdateName
  End Get
End Property

Public ReadOnly Property ActionWithFilterIDColumn() As FENSALIXDataColumn
  Get
    ' This getter and the other getters without the rebind check return the field as it stands.
    ' Their value therefore depends on InitClass or InitVars having set it for this table.
    Return columnActionWithFilterID
  End Get
End Property

Public ReadOnly Property ActionWithFilterNameColumn() As FENSALIXDataColumn
  Get
    Return columnActionWithFilterName
  End Get
End Property

Public ReadOnly Property ContainsFiltersColumn() As FENSALIXDataColumn
  Get
    Return columnContainsFilters
  End Get
End Property

Public ReadOnly Property ContainsUpdatesColumn() As FENSALIXDataColumn
  Get
    Return columnContainsUpdates
  End Get
End Property

Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
  Get
    ' Same rebind-on-demand pattern as ActionDataUpdateIDColumn.
    If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
      columnCreatedBy = Me.FindColumn("CreatedBy", True)
    End If
    Return columnCreatedBy
  End Get
End Property

Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
  Get
    If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
      columnCreatedDate = Me.FindColumn("CreatedDate", True)
    End If
    Return columnCreatedDate
  End Get
End Property

Public ReadOnly Property DataSourceCaptionColumn() As FENSALIXDataColumn
  Get
    Return columnDataSourceCaption
  End Get
End Property

Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
  Get
    Return columnDataSourceID
  End Get
End Property

Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
  Get
    Return columnDataSourceName
  End Get
End Property

Public ReadOnly Property DataViewIDColumn() As FENSALIXDataColumn
  Get
    ' Same rebind-on-demand pattern as ActionDataUpdateIDColumn.
    If columnDataViewID Is Nothing OrElse columnDataViewID.Table IsNot Me Then
      columnDataViewID = Me.FindColumn("DataViewID", True)
    End If
    Return columnDataViewID
  End Get
End Property

Public ReadOnly Property DataViewNameColumn() As FENSALIXDataColumn
  Get
    If columnDataViewName Is Nothing OrElse columnDataViewName.Table IsNot Me Then
      columnDataViewName = Me.FindColumn("DataViewName", True)
    End If
    Return columnDataViewName
  End Get
End Property

''' <summary>
''' InitVars rebinds every column field by name and reapplies DataSourceColumnID, ColumnType and
''' DBIsRequired with the same values InitClass used. MaxLength and AllowDBNull are not reapplied
''' here.
''' </summary>
Public Overrides Sub InitVars()
' This one check on the ActionDataUpdateID field decides whether all thirteen fields are rebound.
' When InitClass calls InitVars, that column has just been added to Me, so the block is skipped
' there.
If columnActionDataUpdateID.Table IsNot Me Then
	' Looking up a missing name in Me.Columns yields Nothing. Each IsNot Nothing check therefore
	' leaves the field as Nothing instead of failing when that column is absent.
	columnActionDataUpdateID = CType(Me.Columns("ActionDataUpdateID"), FENSALIXDataColumn)
	If columnActionDataUpdateID IsNot Nothing Then
		columnActionDataUpdateID.DataSourceColumnID = New System.Guid("d6e647fc-819d-4751-94d0-2c98a08b45d7")
		' ActionDataUpdateName, DataSourceCaption, DataSourceName and DataViewName are
		' LinkedColumn. Every other column is DBColumn.
		columnActionDataUpdateID.ColumnType = ColumnType.DBColumn
		columnActionDataUpdateID.DBIsRequired = False
	End If
	columnActionDataUpdateName = CType(Me.Columns("ActionDataUpdateName"), FENSALIXDataColumn)
	If columnActionDataUpdateName IsNot Nothing Then
		columnActionDataUpdateName.DataSourceColumnID = New System.Guid("67d2518a-cafc-4bd4-a82d-d7ae65a49803")
		columnActionDataUpdateName.ColumnType = ColumnType.LinkedColumn
		columnActionDataUpdateName.DBIsRequired = False
	End If
	columnActionWithFilterID = CType(Me.Columns("ActionWithFilterID"), FENSALIXDataColumn)
	If columnActionWithFilterID IsNot Nothing Then
		columnActionWithFilterID.DataSourceColumnID = New System.Guid("611579c9-d116-4ee3-bc7e-0387154a8bf0")
		columnActionWithFilterID.ColumnType = ColumnType.DBColumn
		' DBIsRequired is True only for ActionWithFilterID, ActionWithFilterName, ContainsFilters,
		' ContainsUpdates and DataSourceID. This matches InitClass.
		columnActionWithFilterID.DBIsRequired = True
	End If
	columnActionWithFilterName = CType(Me.Columns("ActionWithFilterName"), FENSALIXDataColumn)
	If columnActionWithFilterName IsNot Nothing Then
		columnActionWithFilterName.DataSourceColumnID = New System.Guid("397e10a0-ae7b-42f7-a89a-c8436979584b")
		columnActionWithFilterName.ColumnType = ColumnType.DBColumn
		columnActionWithFilterName.DBIsRequired = True
	End If
	columnContainsFilters = CType(Me.Columns("ContainsFilters"), FENSALIXDataColumn)
	If columnContainsFilters IsNot Nothing Then
		columnContainsFilters.DataSourceColumnID = New System.Guid("6f211a6e-cec2-4541-83bd-4a529233eaf6")
		columnContainsFilters.ColumnType = ColumnType.DBColumn
		columnContainsFilters.DBIsRequired = True
	End If
	columnContainsUpdates = CType(Me.Columns("ContainsUpdates"), FENSALIXDataColumn)
	If columnContainsUpdates IsNot Nothing Then
		columnContainsUpdates.DataSourceColumnID = New System.Guid("bb863728-68c0-4bdb-9687-897146072e00")
		columnContainsUpdates.ColumnType = ColumnType.DBColumn
		columnContainsUpdates.DBIsRequired = True
	End If
	columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
	If columnCreatedBy IsNot Nothing Then
		columnCreatedBy.DataSourceColumnID = New System.Guid("3363f843-69a8-4e76-b145-ab99fd4125ba")
		columnCreatedBy.ColumnType = ColumnType.DBColumn
		columnCreatedBy.DBIsRequired = False
	End If
	columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
	If columnCreatedDate IsNot Nothing Then
		columnCreatedDate.DataSourceColumnID = New System.Guid("f20e37e8-05c7-4f6e-9279-da0686fbd340")
		columnCreatedDate.ColumnType = ColumnType.DBColumn
		columnCreatedDate.DBIsRequired = False
	End If
	columnDataSourceCaption = CType(Me.Columns("DataSourceCaption"), FENSALIXDataColumn)
	If columnDataSourceCaption IsNot Nothing Then
		columnDataSourceCaption.DataSourceColumnID = New System.Guid("8789d7eb-0b5a-4382-90e3-75900ac6cbb5")
		columnDataSourceCaption.ColumnType = ColumnType.LinkedColumn
		columnDataSourceCaption.DBIsRequired = False
	End If
	columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
	If columnDataSourceID IsNot Nothing Then
		columnDataSourceID.DataSourceColumnID = New System.Guid("5ed83534-5a1a-408f-b1e1-4d9ed03983df")
		columnDataSourceID.ColumnType = ColumnType.DBColumn
		columnDataSourceID.DBIsRequired = True
	End If
	columnDataSourceName = CType(Me.Columns("DataSourceName"), FENSALIXDataColumn)
	If columnDataSourceName IsNot Nothing Then
		columnDataSourceName.DataSourceColumnID = New System.Guid("88e29e19-195b-410e-874a-aa5a1c17d872")
		columnDataSourceName.ColumnType = ColumnType.LinkedColumn
		columnDataSourceName.DBIsRequired = False
	End If
	columnDataViewID = CType(Me.Columns("DataViewID"), FENSALIXDataColumn)
	If columnDataViewID IsNot Nothing Then
		columnDataViewID.DataSourceColumnID = New System.Guid("65734742-2f93-4412-9157-7ff5e403617b")
		columnDataViewID.ColumnType = ColumnType.DBColumn
		columnDataViewID.DBIsRequired = False
	End If
	columnDataViewName = CType(Me.Columns("DataViewName"), FENSALIXDataColumn)
	If columnDataViewName IsNot Nothing Then
		columnDataViewName.DataSourceColumnID = New System.Guid("10f2a4d1-ff8f-442e-a278-1eaa60fe1e71")
		columnDataViewName.ColumnType = ColumnType.LinkedColumn
		columnDataViewName.DBIsRequired = False
	End If
End If
End Sub
  
  Private Sub InitClass()
    ' This base-class flag is set before any column is added. InitVars checks each name lookup for
    ' Nothing, so it tolerates a column that is absent.
    CanRemoveColumnsNotNeeded = True

' The GUID passed here is the same one InitVars reassigns to DataSourceColumnID. A change to one
' list must be mirrored in the other, or the two passes will tag the column differently.
columnActionDataUpdateID = New FENSALIXDataColumn("ActionDataUpdateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d6e647fc-819d-4751-94d0-2c98a08b45d7"))
Me.Columns.Add(columnActionDataUpdateID)
columnActionDataUpdateID.ColumnType = ColumnType.DBColumn
columnActionDataUpdateID.DBIsRequired = False
columnActionDataUpdateName = New FENSALIXDataColumn("ActionDataUpdateName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("67d2518a-cafc-4bd4-a82d-d7ae65a49803"))
Me.Columns.Add(columnActionDataUpdateName)
columnActionDataUpdateName.ColumnType = ColumnType.LinkedColumn
columnActionDataUpdateName.DBIsRequired = False
' MaxLength is 50 for ActionDataUpdateName, ActionWithFilterName and CreatedBy, 128 for
' DataSourceCaption and DataSourceName, and 150 for DataViewName. ADO.NET enforces this when a
' longer string is stored, so a 51-character name is rejected here.
columnActionDataUpdateName.MaxLength = 50
columnActionWithFilterID = New FENSALIXDataColumn("ActionWithFilterID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("611579c9-d116-4ee3-bc7e-0387154a8bf0"))
Me.Columns.Add(columnActionWithFilterID)
columnActionWithFilterID.ColumnType = ColumnType.DBColumn
columnActionWithFilterID.DBIsRequired = True
' Only the key column sets AllowDBNull False. DBIsRequired on the other required columns does not
' by itself stop null values at the DataTable level.
columnActionWithFilterID.AllowDBNull = False
columnActionWithFilterName = New FENSALIXDataColumn("ActionWithFilterName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("397e10a0-ae7b-42f7-a89a-c8436979584b"))
Me.Columns.Add(columnActionWithFilterName)
columnActionWithFilterName.ColumnType = ColumnType.DBColumn
columnActionWithFilterName.DBIsRequired = True
columnActionWithFilterName.MaxLength = 50
columnContainsFilters = New FENSALIXDataColumn("ContainsFilters", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6f211a6e-cec2-4541-83bd-4a529233eaf6"))
Me.Columns.Add(columnContainsFilters)
columnContainsFilters.ColumnType = ColumnType.DBColumn
columnContainsFilters.DBIsRequired = True
columnContainsUpdates = New FENSALIXDataColumn("ContainsUpdates", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("bb863728-68c0-4bdb-9687-897146072e00"))
Me.Columns.Add(columnContainsUpdates)
columnContainsUpdates.ColumnType = ColumnType.DBColumn
columnContainsUpdates.DBIsRequired = True
columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("3363f843-69a8-4e76-b145-ab99fd4125ba"))
Me.Columns.Add(columnCreatedBy)
columnCreatedBy.ColumnType = ColumnType.DBColumn
columnCreatedBy.DBIsRequired = False
columnCreatedBy.MaxLength = 50
columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("f20e37e8-05c7-4f6e-9279-da0686fbd340"))
Me.Columns.Add(columnCreatedDate)
columnCreatedDate.ColumnType = ColumnType.DBColumn
columnCreatedDate.DBIsRequired = False
columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8789d7eb-0b5a-4382-90e3-75900ac6cbb5"))
Me.Columns.Add(columnDataSourceCaption)
columnDataSourceCaption.ColumnType = ColumnType.LinkedColumn
columnDataSourceCaption.DBIsRequired = False
columnDataSourceCaption.MaxLength = 128
columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("5ed83534-5a1a-408f-b1e1-4d9ed03983df"))
Me.Columns.Add(columnDataSourceID)
columnDataSourceID.ColumnType = ColumnType.DBColumn
columnDataSourceID.DBIsRequired = True
columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("88e29e19-195b-410e-874a-aa5a1c17d872"))
Me.Columns.Add(columnDataSourceName)
columnDataSourceName.ColumnType = ColumnType.LinkedColumn
columnDataSourceName.DBIsRequired = False
columnDataSourceName.MaxLength = 128
columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("65734742-2f93-4412-9157-7ff5e403617b"))
Me.Columns.Add(columnDataViewID)
columnDataViewID.ColumnType = ColumnType.DBColumn
columnDataViewID.DBIsRequired = False
columnDataViewName = New FENSALIXDataColumn("DataViewName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("10f2a4d1-ff8f-442e-a278-1eaa60fe1e71"))
Me.Columns.Add(columnDataViewName)
columnDataViewName.ColumnType = ColumnType.LinkedColumn
columnDataViewName.DBIsRequired = False
columnDataViewName.MaxLength = 150

' The final True makes ActionWithFilterID the primary key. Rows.Find in FindByActionWithFilterID
' needs this, and without a primary key ADO.NET throws MissingPrimaryKeyException.
Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_ActionWithFilter", New System.Data.DataColumn() {columnActionWithFilterID}, True))
' InitVars runs last, once all thirteen columns exist in Me.Columns, so any name lookup it
' performs can find them.
Call InitVars()
  End Sub
  
  ''' <summary>
  ''' Every row this table creates is a FENSALIX_ActionWithFilterRow, which the cast in
  ''' FindByActionWithFilterID depends on.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_ActionWithFilterRow(builder)
  End Function
  
  Public Function FindByActionWithFilterID(ByVal ActionWithFilterID As System.Guid) As FENSALIX_ActionWithFilterRow
    ' The one-element key array matches the single primary-key column. Rows.Find returns Nothing
    ' when no row has that ID, so the caller gets Nothing rather than an exception.
    Return CType(Me.Rows.Find(New Object() {ActionWithFilterID}), FENSALIX_ActionWithFilterRow)
  End Function
  
  ''' <summary>
  ''' These shared properties give fixed identifiers for this table's links to other tables. Each
  ''' read parses a new Guid with the same value.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_ActionDataUpdate() As System.Guid
    Get
      Return New System.Guid("4cbc710f-b306-42b9-ae66-cae02e113436")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_DataView() As System.Guid
    Get
      Return New System.Guid("885959d8-7147-474f-af99-96864f81561e")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_DataSource() As System.Guid
    Get
      Return New System.Guid("8b8099ef-aa76-498a-a781-84357d4c8ebf")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_DataView_FilterExpression() As System.Guid
    Get
      Return New System.Guid("962493d9-b800-452a-9f3b-03c577e453d1")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_ActionDataUpdateColumn() As System.Guid
    Get
      Return New System.Guid("cd3c8363-b94a-4366-ae37-554b358322f9")
    End Get
  End Property

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ActionWithFilterRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ActionWithFilterDataTable)
  
  ''' <summary>
  ''' The constructor is Protected Friend, so rows come from NewRowFromBuilder or other code in this
  ''' assembly, not from outside callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub
  
  ''' <summary>
  ''' Each row property follows one pattern. The getter reads the raw item through GetItemData and
  ''' converts it with FENSALIXDataTypeConverter. The setter routes the value through
  ''' FENSALIXDataSetLibrary.SetRowItemData instead of writing the item directly.
  ''' </summary>
  Public Property ActionDataUpdateID() As System.Nullable(Of System.Guid)
    Get
      ' Table.ActionDataUpdateIDColumn goes through the lazy getter, so each read re-checks that
      ' the column belongs to the row's table.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ActionDataUpdateIDColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateIDColumn, value)
    End Set
  End Property

  Public Property ActionDataUpdateName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ActionDataUpdateNameColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateNameColumn, value)
    End Set
  End Property

  Public Property ActionWithFilterID() As System.Nullable(Of System.Guid)
    Get
      ' The ActionWithFilterID column disallows null, but this property is Nullable(Of Guid). The
      ' getter still reports through the converter, and the setter passes whatever it is given to
      ' SetRowItemData.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ActionWithFilterIDColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionWithFilterIDColumn, value)
    End Set
  End Property

  Public Property ActionWithFilterName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ActionWithFilterNameColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionWithFilterNameColumn, value)
    End Set
  End Property

  Public Property ContainsFilters() As System.Nullable(Of Boolean)
    Get
      ' Boolean flags come back as Nullable(Of Boolean), so callers must handle a missing value as
      ' well as True and False.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ContainsFiltersColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ContainsFiltersColumn, value)
    End Set
  End Property

  Public Property ContainsUpdates() As System.Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ContainsUpdatesColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ContainsUpdatesColumn, value)
    End Set
  End Property

  Public Property CreatedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
    End Set
  End Property

  Public Property CreatedDate() As System.Nullable(Of Date)
    Get
      ' CreatedDate is read as Nullable(Of Date), matching the optional DateTime column built in
      ' InitClass.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.CreatedDateColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
    End Set
  End Property

  Public Property DataSourceCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
    End Set
  End Property

  Public Property DataSourceID() As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
    End Set
  End Property

  Public Property DataSourceName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceNameColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceNameColumn, value)
    End Set
  End Property

  Public Property DataViewID() As System.Nullable(Of System.Guid)
    Get
      ' DataViewIDColumn uses the lazy getter, like ActionDataUpdateIDColumn, unlike the
      ' DataSourceID column read just above.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataViewIDColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
    End Set
  End Property

  Public Property DataViewName() As String
    Get
      ' DataViewName is a LinkedColumn with MaxLength 150, the longest string limit in this table.
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataViewNameColumn))
    End Get
    Set
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewNameColumn, value)
    End Set
  End Property

End Class
