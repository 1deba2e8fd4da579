''' <summary>
''' Typed row for a queued script that exposes each column of its parent table as a property. Every
''' getter reads the raw cell with GetItemData and converts it through FENSALIXDataTypeConverter to
''' the property type, and every setter writes through FENSALIXDataSetLibrary.SetRowItemData, so all
''' access goes through those two helpers. Identifiers and dates are nullable, and StatusID and
''' ScriptTypeID map onto TaskStatus and TaskScriptType, separate from the string Status column. The
''' Protected Friend constructor takes a DataRowBuilder, so only this assembly or derived types can
''' construct rows. DebuggerStepThrough makes the debugger step over these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Task_QueuedScriptRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_QueuedScriptDataTable)

	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	Public Property ConfiguredTaskID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.ConfiguredTaskIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ConfiguredTaskIDColumn, value)
		End Set
	End Property

	Public Property CreatedBy As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
		End Set
	End Property

	Public Property CreatedDate As System.DateTime?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.DateTime?)(Me.GetItemData(Me.Table.CreatedDateColumn))
		End Get
		Set(value As System.DateTime?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
		End Set
	End Property

	Public Property DataSourceLinkID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.DataSourceLinkIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceLinkIDColumn, value)
		End Set
	End Property

	Public Property QueuedScriptID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.QueuedScriptIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.QueuedScriptIDColumn, value)
		End Set
	End Property

	Public Property QueuedTaskHistoryID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.QueuedTaskHistoryIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.QueuedTaskHistoryIDColumn, value)
		End Set
	End Property

	Public Property QueuedTaskID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.QueuedTaskIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.QueuedTaskIDColumn, value)
		End Set
	End Property

	Public Property RowDescription As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowDescriptionColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowDescriptionColumn, value)
		End Set
	End Property

	Public Property RowPrimaryKeyValue As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, value)
		End Set
	End Property

	Public Property Script As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScriptColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScriptColumn, value)
		End Set
	End Property

	Public Property ScriptDefinitionID As System.Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(Me.GetItemData(Me.Table.ScriptDefinitionIDColumn))
		End Get
		Set(value As System.Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScriptDefinitionIDColumn, value)
		End Set
	End Property

	Public Property ScriptName As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScriptNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScriptNameColumn, value)
		End Set
	End Property

	Public Property ScriptTemplate As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScriptTemplateColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScriptTemplateColumn, value)
		End Set
	End Property

	Public Property ScriptTypeID As TaskScriptType?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of TaskScriptType?)(Me.GetItemData(Me.Table.ScriptTypeIDColumn))
		End Get
		Set(value As TaskScriptType?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScriptTypeIDColumn, value)
		End Set
	End Property

	Public Property Status As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.StatusColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusColumn, value)
		End Set
	End Property

	Public Property StatusID As TaskStatus?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of TaskStatus?)(Me.GetItemData(Me.Table.StatusIDColumn))
		End Get
		Set(value As TaskStatus?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusIDColumn, value)
		End Set
	End Property

End Class
