' Typed row and adapter for the AzureAD data-source object table. The row's properties cover Guid
' keys for the channel, data source, data-source object and data view, the object's name and type,
' the data-source name and link, and created and modified audit fields, each typed to match its
' column. The Table property inherited from the generic row base supplies the typed column
' accessors that every getter and setter passes along.
Imports System.Data.SqlClient


''' <summary>
''' Typed row for the AzureAD data-source object table. Each property reads its column through
''' FENSALIXDataTypeConverter and writes through SetRowItemData, so a new column needs both a
''' property here and a matching column accessor on the table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class FENSALIX_AzureAD_DataSource_ObjectRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureAD_DataSource_ObjectDataTable)

	''' <summary>
	''' DataRowBuilder has no public constructor, so rows of this type come from the table's
	''' row-creation path rather than from callers.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Nullable so callers can read and assign Nothing when no Guid is set; the other Nullable
	''' properties below follow the same pattern.
	''' </summary>
	Public Property AzureADChannelObjectID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.AzureADChannelObjectIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.AzureADChannelObjectIDColumn, value)
		End Set
	End Property

	Public Property AzureADDataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.AzureADDataSourceIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.AzureADDataSourceIDColumn, value)
		End Set
	End Property

	Public Property AzureADDataSourceObjectID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.AzureADDataSourceObjectIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.AzureADDataSourceObjectIDColumn, value)
		End Set
	End Property

	Public Property AzureADDataViewID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.AzureADDataViewIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.AzureADDataViewIDColumn, value)
		End Set
	End Property

	Public Property AzureADObjectNameText() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AzureADObjectNameTextColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.AzureADObjectNameTextColumn, value)
		End Set
	End Property

	''' <summary>
	''' The stored value is converted to the AzureADObjectType enumeration, or to Nothing, rather
	''' than returned as a raw number.
	''' </summary>
	Public Property AzureADObjectTypeID() As System.Nullable(Of AzureADObjectType)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of AzureADObjectType))(GetItemData(Table.AzureADObjectTypeIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of AzureADObjectType))
			SetRowItemData(Me, Table.AzureADObjectTypeIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate are plain read/write properties;
	''' nothing in this class fills them in automatically.
	''' </summary>
	Public Property CreatedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.CreatedByColumn, value)
		End Set
	End Property

	Public Property CreatedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.DateTime))
			SetRowItemData(Me, Table.CreatedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' A per-row value, unlike the fixed DataSourceID property that the typed tables override to
	''' identify their table type.
	''' </summary>
	Public Property DataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.DataSourceIDColumn, value)
		End Set
	End Property

	Public Property DataSourceLinkID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceLinkIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.DataSourceLinkIDColumn, value)
		End Set
	End Property

	Public Property DataSourceName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceNameColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.DataSourceNameColumn, value)
		End Set
	End Property

	Public Property LastModifiedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.LastModifiedByColumn, value)
		End Set
	End Property

	Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.DateTime))
			SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property
End Class

''' <summary>
''' Adds no behaviour over DataAccess.FENSALIXDataTableAdapter. It only gives this table an
''' adapter type of its own.
''' </summary>
Public Class FENSALIX_AzureAD_DataSource_ObjectDataTableAdapter
	Inherits DataAccess.FENSALIXDataTableAdapter

	Public Sub New()
		MyBase.New()
	End Sub
End Class
