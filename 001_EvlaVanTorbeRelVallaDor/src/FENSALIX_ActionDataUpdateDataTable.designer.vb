#Region "Schema"
Option Strict Off
Option Explicit On
Option Infer Off

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

#End Region


''' <summary>
''' base Data Table object for FENSALIX_ActionDataUpdate table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_ActionDataUpdateDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ActionDataUpdateRow, FENSALIX_ActionDataUpdateDataTableAdapter)

	Private columnActionDataUpdateID As FENSALIXDataColumn
	Private columnActionDataUpdateName As FENSALIXDataColumn
	Private columnCreatedBy As FENSALIXDataColumn
	Private columnCreatedDate As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnIsSavedAction As FENSALIXDataColumn
	Private columnIsShared As FENSALIXDataColumn

	''' <summary>
	''' Handles the OnColumnChanged event.
	''' </summary>
	''' <param name="e"></param>
	Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Initializes the Table.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_ActionDataUpdate")
		InitClass()
	End Sub

	''' <summary>
	''' DataSource identifier for the database table
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("a7c36d36-aadd-4697-8b4f-a2045542e119")
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the ActionDataUpdateID field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property ActionDataUpdateIDColumn() As FENSALIXDataColumn
		Get
			Return Me.columnActionDataUpdateID
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the ActionDataUpdateName field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property ActionDataUpdateNameColumn() As FENSALIXDataColumn
		Get
			Return Me.columnActionDataUpdateName
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the CreatedBy field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
		Get
			If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
				Me.columnCreatedBy = MyBase.FindColumn("CreatedBy", True)
			End If
			Return Me.columnCreatedBy
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the CreatedDate field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
		Get
			If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
				Me.columnCreatedDate = MyBase.FindColumn("CreatedDate", True)
			End If
			Return Me.columnCreatedDate
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the DataSourceID field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
		Get
			Return Me.columnDataSourceID
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the IsSavedAction field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property IsSavedActionColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsSavedAction
		End Get
	End Property

	''' <summary>
	''' Gets the Data Column object for the IsShared field in the table.
	''' </summary>
	''' <value>The Data Column object</value>
	Public ReadOnly Property IsSharedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsShared
		End Get
	End Property

	''' <summary>
	''' Initializes the member variables
	''' </summary>
	Public Overrides Sub InitVars()
		If Me.columnActionDataUpdateID.Table IsNot Me Then
  			Me.columnActionDataUpdateID = MyBase.Columns("ActionDataUpdateID")
  			If Me.columnActionDataUpdateID IsNot Nothing Then
  			  Me.columnActionDataUpdateID.DataSourceColumnID = New System.Guid("05d6140a-568d-4432-894b-d4c8c4d9120e")
  			  Me.columnActionDataUpdateID.ColumnType = CType(1,ColumnType)
  			  Me.columnActionDataUpdateID.DBIsRequired = True
  			End If
  			Me.columnActionDataUpdateName = MyBase.Columns("ActionDataUpdateName")
  			If Me.columnActionDataUpdateName IsNot Nothing Then
  			  Me.columnActionDataUpdateName.DataSourceColumnID = New System.Guid("660c5d80-ca4b-4823-bd1b-08e877aa5ccf")
  			  Me.columnActionDataUpdateName.ColumnType = CType(1,ColumnType)
  			  Me.columnActionDataUpdateName.DBIsRequired = False
  			End If
  			Me.columnCreatedBy = MyBase.Columns("CreatedBy")
  			If Me.columnCreatedBy IsNot Nothing Then
  			  Me.columnCreatedBy.DataSourceColumnID = New System.Guid("ae4bef93-9826-4429-9436-d2d3d05b5bb7")
  			  Me.columnCreatedBy.ColumnType = CType(1,ColumnType)
  			  Me.columnCreatedBy.DBIsRequired = False
  			End If
  			Me.columnCreatedDate = MyBase.Columns("CreatedDate")
  			If Me.columnCreatedDate IsNot Nothing Then
  			  Me.columnCreatedDate.DataSourceColumnID = New System.Guid("12782522-be2e-43fa-93e5-e68d036a9a0b")
  			  Me.columnCreatedDate.ColumnType = CType(1,ColumnType)
  			  Me.columnCreatedDate.DBIsRequired = False
  			End If
  			Me.columnDataSourceID = MyBase.Columns("DataSourceID")
  			If Me.columnDataSourceID IsNot Nothing Then
  			  Me.columnDataSourceID.DataSourceColumnID = New System.Guid("49591f11-441a-4182-8bff-9d61e203af13")
  			  Me.columnDataSourceID.ColumnType = CType(1,ColumnType)
  			  Me.columnDataSourceID.DBIsRequired = True
  			End If
  			Me.columnIsSavedAction = MyBase.Columns("IsSavedAction")
  			If Me.columnIsSavedAction IsNot Nothing Then
  			  Me.columnIsSavedAction.DataSourceColumnID = New System.Guid("85dd8382-8721-40a2-b29e-7967ccefa665")
  			  Me.columnIsSavedAction.ColumnType = CType(1,ColumnType)
  			  Me.columnIsSavedAction.DBIsRequired = True
  			End If
  			Me.columnIsShared = MyBase.Columns("IsShared")
  			If Me.columnIsShared IsNot Nothing Then
  			  Me.columnIsShared.DataSourceColumnID = New System.Guid("2be9d01b-e5ba-447a-9dfb-d21b3336e9c2")
  			  Me.columnIsShared.ColumnType = CType(1,ColumnType)
  			  Me.columnIsShared.DBIsRequired = True
  			End If
		End If
	End Sub

	''' <summary>
	''' Initializes the table definition.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True
		Me.columnActionDataUpdateID = New FENSALIXDataColumn("ActionDataUpdateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("05d6140a-568d-4432-894b-d4c8c4d9120e"))
		MyBase.Columns.Add(Me.columnActionDataUpdateID)
		Me.columnActionDataUpdateID.ColumnType = CType(1,ColumnType)
		Me.columnActionDataUpdateID.DBIsRequired = True
		Me.columnActionDataUpdateID.AllowDBNull = false
		Me.columnActionDataUpdateName = New FENSALIXDataColumn("ActionDataUpdateName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("660c5d80-ca4b-4823-bd1b-08e877aa5ccf"))
		MyBase.Columns.Add(Me.columnActionDataUpdateName)
		Me.columnActionDataUpdateName.ColumnType = CType(1,ColumnType)
		Me.columnActionDataUpdateName.DBIsRequired = False
		Me.columnActionDataUpdateName.MaxLength = 50
		Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ae4bef93-9826-4429-9436-d2d3d05b5bb7"))
		MyBase.Columns.Add(Me.columnCreatedBy)
		Me.columnCreatedBy.ColumnType = CType(1,ColumnType)
		Me.columnCreatedBy.DBIsRequired = False
		Me.columnCreatedBy.MaxLength = 50
		Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("12782522-be2e-43fa-93e5-e68d036a9a0b"))
		MyBase.Columns.Add(Me.columnCreatedDate)
		Me.columnCreatedDate.ColumnType = CType(1,ColumnType)
		Me.columnCreatedDate.DBIsRequired = False
		Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("49591f11-441a-4182-8bff-9d61e203af13"))
		MyBase.Columns.Add(Me.columnDataSourceID)
		Me.columnDataSourceID.ColumnType = CType(1,ColumnType)
		Me.columnDataSourceID.DBIsRequired = True
		Me.columnIsSavedAction = New FENSALIXDataColumn("IsSavedAction", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("85dd8382-8721-40a2-b29e-7967ccefa665"))
		MyBase.Columns.Add(Me.columnIsSavedAction)
		Me.columnIsSavedAction.ColumnType = CType(1,ColumnType)
		Me.columnIsSavedAction.DBIsRequired = True
		Me.columnIsShared = New FENSALIXDataColumn("IsShared", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2be9d01b-e5ba-447a-9dfb-d21b3336e9c2"))
		MyBase.Columns.Add(Me.columnIsShared)
		Me.columnIsShared.ColumnType = CType(1,ColumnType)
		Me.columnIsShared.DBIsRequired = True
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_ActionDataUpdate", New System.Data.DataColumn() {Me.columnActionDataUpdateID}, True))
		
		InitVars()
	End Sub

	''' <summary>
	''' Creates a new row from a DataRowBuilder object
	''' </summary>
	''' <param name="builder">The DataRowBuilder object</param>
	''' <returns>A new FENSALIX_ActionDataUpdateRow object</returns>
	Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_ActionDataUpdateRow(builder)
	End Function

	''' <summary>
	''' Finds  a row in the table using its Primary Key.
	''' </summary>	
	''' <returns>A FENSALIX_ActionDataUpdateRow object</returns>
	Public Function FindByActionDataUpdateID(ActionDataUpdateID As System.Guid) As FENSALIX_ActionDataUpdateRow
		Return CType(Me.Rows.Find(New Object() {ActionDataUpdateID}), FENSALIX_ActionDataUpdateRow)
	End Function
	
	#Region "Link Constants"
	' Link to FENSALIX_ActionWithFilter table
    Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_ActionDataUpdate() As Guid
		Get
		Return New Guid("4cbc710f-b306-42b9-ae66-cae02e113436")
		End Get
    End Property
	
	' Link to FENSALIX_ActionDataUpdateColumn table
    Public Shared ReadOnly Property LinkFENSALIX_ActionDataUpdateColumnToFENSALIX_ActionDataUpdate() As Guid
		Get
		Return New Guid("b3b02672-4e15-4e99-acfb-067f038508ab")
		End Get
    End Property
	#End Region
	
End Class

''' <summary>
''' base class for the FENSALIX_ActionDataUpdateRow object
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ActionDataUpdateRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ActionDataUpdateDataTable)

	''' <summary>
	''' Initializes the data row
	''' </summary>
	''' <param name="rb">The DataRowBuilder object</param>
	Protected Friend Sub New(rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' The value for the ActionDataUpdateID field, for the current row.
	''' </summary>
	Public Property ActionDataUpdateID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionDataUpdateIDColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionDataUpdateIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the ActionDataUpdateName field, for the current row.
	''' </summary>
	Public Property ActionDataUpdateName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionDataUpdateNameColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionDataUpdateNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the CreatedBy field, for the current row.
	''' </summary>
	Public Property CreatedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the CreatedDate field, for the current row.
	''' </summary>
	Public Property CreatedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.CreatedDateColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the DataSourceID field, for the current row.
	''' </summary>
	Public Property DataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the IsSavedAction field, for the current row.
	''' </summary>
	Public Property IsSavedAction() As System.Nullable(Of System.Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsSavedActionColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSavedActionColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value for the IsShared field, for the current row.
	''' </summary>
	Public Property IsShared() As System.Nullable(Of System.Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsSharedColumn))
		End Get
		Set
  			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSharedColumn, value)
		End Set
	End Property

End Class
