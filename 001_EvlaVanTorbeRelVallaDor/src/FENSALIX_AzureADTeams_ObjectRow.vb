' Gives typed access to the columns of an Azure AD Teams object row. Each getter reads the raw
' cell with GetItemData, passing the matching column object from Me.Table, and converts it to the
' declared property type. Each setter passes the row, that same column and the value to the shared
' setter. The row keeps no fields of its own. Every value lives in the storage of the owning
' table, which the generic base types as FENSALIX_AzureADTeams_ObjectDataTable, so a row can only
' be used while it belongs to such a table.
Option Infer Off
Option Strict On
Imports System.Data

''' <summary>
''' Typed row over FENSALIX_AzureADTeams_ObjectDataTable. DebuggerStepThrough makes the debugger
''' step over these accessors, so put breakpoints inside them to stop there.
''' </summary>
<DebuggerStepThrough()> _
Public Class FENSALIX_AzureADTeams_ObjectRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADTeams_ObjectDataTable)

	''' <summary>
	''' System.Data supplies the DataRowBuilder when the owning table creates a row. Protected
	''' Friend access keeps code outside the assembly, other than derived classes, from building
	''' rows directly.
	''' </summary>
	Protected Friend Sub New(ByVal rb As DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Every property reads through FENSALIXDataTypeConverter and writes through
	''' FENSALIXDataSetLibrary.SetRowItemData instead of the DataRow indexer. That keeps
	''' conversion of nullable, enum and Guid values in one place for the whole row.
	''' </summary>
	Public Property AzureADObjectTypeID() As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADObjectType)
		Get
			' Enum-typed properties such as this one return Nullable values, so a cell with no
			' value comes back as Nothing rather than as the enum's zero member.
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADObjectType))(Me.GetItemData(Me.Table.AzureADObjectTypeIDColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADObjectType))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADObjectTypeIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' The textual status and the enum status in AzureADProcessingStatusID are separate columns.
	''' Each setter writes only its own column, so the caller must keep the two consistent.
	''' </summary>
	Public Property AzureADProcessingStatus() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADProcessingStatusColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADProcessingStatusColumn, value)
		End Set
	End Property

	Public Property AzureADProcessingStatusID() As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADProcessingStatus)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADProcessingStatus))(Me.GetItemData(Me.Table.AzureADProcessingStatusIDColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADProcessingStatus))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADProcessingStatusIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' This is the same pairing as the processing status: the text here and the enum in
	''' AzureADSendingStatusID are stored independently, and writing one leaves the other unchanged.
	''' </summary>
	Public Property AzureADSendingStatus() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADSendingStatusColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADSendingStatusColumn, value)
		End Set
	End Property

	Public Property AzureADSendingStatusID() As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus))(Me.GetItemData(Me.Table.AzureADSendingStatusIDColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.AzureADSendingStatus))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADSendingStatusIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' This Guid identifier and the string ExternalAzureADTeamsID are distinct columns. Nothing in
	''' this row derives one from the other.
	''' </summary>
	Public Property AzureADTeamsID() As Global.System.Nullable(Of Global.System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.AzureADTeamsIDColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADTeamsIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' This property follows the same pattern as AzureADTeamsID: a nullable Guid with a separate
	''' string counterpart in ExternalAzureADTeamsObjectID.
	''' </summary>
	Public Property AzureADTeamsObjectID() As Global.System.Nullable(Of Global.System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.AzureADTeamsObjectIDColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADTeamsObjectIDColumn, value)
		End Set
	End Property

	Public Property AzureADTeamsObjectWebLink() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADTeamsObjectWebLinkColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.AzureADTeamsObjectWebLinkColumn, value)
		End Set
	End Property

	''' <summary>
	''' The count is a nullable Integer, so Nothing (no count recorded) stays distinguishable from
	''' an actual count of 0.
	''' </summary>
	Public Property CountOfMember() As Global.System.Nullable(Of Integer)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Integer))(Me.GetItemData(Me.Table.CountOfMemberColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Integer))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.CountOfMemberColumn, value)
		End Set
	End Property

	Public Property CountOfOwner() As Global.System.Nullable(Of Integer)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Integer))(Me.GetItemData(Me.Table.CountOfOwnerColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Integer))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.CountOfOwnerColumn, value)
		End Set
	End Property

	Public Property CreatedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.CreatedByColumn, value)
		End Set
	End Property

	''' <summary>
	''' Date columns are nullable throughout. Reading an unset date yields Nothing instead of
	''' Date.MinValue.
	''' </summary>
	Public Property CreatedDate() As Global.System.Nullable(Of Date)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Date))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.CreatedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' While no deletion has been recorded, DeletedOn reads as Nothing. Only an explicit assignment
	''' through the setter fills it.
	''' </summary>
	Public Property DeletedOn() As Global.System.Nullable(Of Date)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.DeletedOnColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Date))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.DeletedOnColumn, value)
		End Set
	End Property

	''' <summary>
	''' The error text is plain string data. This row applies no rule tying it to either status
	''' column.
	''' </summary>
	Public Property ErrorMessage() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ErrorMessageColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.ErrorMessageColumn, value)
		End Set
	End Property

	Public Property ExternalAzureADTeamsID() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExternalAzureADTeamsIDColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.ExternalAzureADTeamsIDColumn, value)
		End Set
	End Property

	Public Property ExternalAzureADTeamsObjectID() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExternalAzureADTeamsObjectIDColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.ExternalAzureADTeamsObjectIDColumn, value)
		End Set
	End Property

	Public Property LastModifiedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.LastModifiedByColumn, value)
		End Set
	End Property

	Public Property LastModifiedDate() As Global.System.Nullable(Of Date)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Date))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.LastModifiedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' This property holds a nullable Guid, so a row whose key cell is empty returns Nothing here
	''' rather than Guid.Empty.
	''' </summary>
	Public Property ObjectRowPrimaryKeyValue() As Global.System.Nullable(Of Global.System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.ObjectRowPrimaryKeyValueColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.ObjectRowPrimaryKeyValueColumn, value)
		End Set
	End Property

	Public Property SentDate() As Global.System.Nullable(Of Date)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.SentDateColumn))
		End Get
		Set(ByVal value As Global.System.Nullable(Of Date))
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.SentDateColumn, value)
		End Set
	End Property

	Public Property TeamsObjectName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TeamsObjectNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.[SetRowItemData](Me, Me.Table.TeamsObjectNameColumn, value)
		End Set
	End Property

End Class
