''' <summary>
''' Typed row over the SMS message type table. Each property reads and writes its column through
''' the shared converter and setter, so a DB null comes back as Nothing.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class FENSALIX_MessageSMSTypeRow
     Inherits FENSALIXTypedDataRowBase(Of FENSALIX_MessageSMSTypeDataTable)

	''' <summary>
	''' Rows are made by the table from a DataRowBuilder, not by callers directly.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		' The builder carries the table that owns this row, and every property below reaches its
		' column through that Table, so a row only works once the table has built it.
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Each String property follows one pattern: the getter fetches the raw item for its column and
	''' hands it to the converter with the property's own type as the type argument, and the setter
	''' passes the row, the column and the value to the shared setter.
	''' </summary>
	Public Property Code() As String
		Get
			' The type argument must match the property type. If a new column is added with a
			' different type, change both in the getter.
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CodeColumn))
		End Get
		Set(ByVal value As String)
			' Writes go through the shared setter and not through Me(column) = value, so any
			' mapping it applies to Nothing is the same for every column of this row.
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CodeColumn, value)
		End Set
	End Property

	''' <summary>
	''' No parsing or format check happens here. The text is stored and returned as given.
	''' </summary>
	Public Property ContentType() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ContentTypeColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ContentTypeColumn, value)
		End Set
	End Property

	Public Property Description() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
		End Set
	End Property

	Public Property Headers() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.HeadersColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HeadersColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable, so a row with no value stored can be told apart from False.
	''' </summary>
	Public Property IsFixed() As Boolean?
		Get
			' Convert(Of Boolean?) keeps the nullable type argument. This lets an empty column
			' come back with HasValue False and not as a plain Boolean.
			Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
		End Get
		Set(ByVal value As Boolean?)
			' When value has no value, VB boxes it to Nothing, so the shared setter receives
			' Nothing and not False.
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable, so a missing timestamp reads as Nothing instead of a default date.
	''' </summary>
	Public Property LastModifiedDate() As Date?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As Date?)
			' The same boxing applies here: a Date? with no value reaches the setter as Nothing,
			' and a set value reaches it as a boxed Date.
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable Guid, so a new row has no identifier until one is assigned.
	''' </summary>
	Public Property MessageSMSTypeID() As System.Guid?
		Get
			' The converter is asked for Guid? so an unassigned identifier reads back with
			' HasValue False.
			Return FENSALIXDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.MessageSMSTypeIDColumn))
		End Get
		Set(ByVal value As System.Guid?)
			' Assigning Nothing hands Nothing to the shared setter, in the same way as the other
			' nullable properties.
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MessageSMSTypeIDColumn, value)
		End Set
	End Property

	Public Property ReceivedContentType() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReceivedContentTypeColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceivedContentTypeColumn, value)
		End Set
	End Property

	''' <summary>
	''' The three ReceivedMessage element-name properties each map to their own column and share no
	''' state, so setting one leaves the others unchanged.
	''' </summary>
	Public Property ReceivedMessageMessageElementName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReceivedMessageMessageElementNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceivedMessageMessageElementNameColumn, value)
		End Set
	End Property

	Public Property ReceivedMessagePhoneElementName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReceivedMessagePhoneElementNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceivedMessagePhoneElementNameColumn, value)
		End Set
	End Property

	Public Property ReceivedMessageTimestampElementName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReceivedMessageTimestampElementNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceivedMessageTimestampElementNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' The value is kept as a plain String, and the property does not check that it is well formed.
	''' </summary>
	Public Property ReceiveMessageURL() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReceiveMessageURLColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceiveMessageURLColumn, value)
		End Set
	End Property

	Public Property RequestString() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RequestStringColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RequestStringColumn, value)
		End Set
	End Property

	''' <summary>
	''' Each of the two Responses properties is read and written as a whole string, and the row does
	''' no splitting or parsing of its contents.
	''' </summary>
	Public Property ResponsesForMessageWarning() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ResponsesForMessageWarningColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ResponsesForMessageWarningColumn, value)
		End Set
	End Property

	Public Property ResponsesForServerError() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ResponsesForServerErrorColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ResponsesForServerErrorColumn, value)
		End Set
	End Property

	''' <summary>
	''' This is stored as text like the other String columns, and nothing in the row interprets it.
	''' </summary>
	Public Property SystemSettingsNeeded() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SystemSettingsNeededColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingsNeededColumn, value)
		End Set
	End Property

	''' <summary>
	''' URL and ReceiveMessageURL are separate columns, and writing one has no effect on the other.
	''' </summary>
	Public Property URL() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.URLColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.URLColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable like IsFixed. Check HasValue before reading Value on rows that may not have
	''' this set.
	''' </summary>
	Public Property UsesMSISDN() As Boolean?
		Get
			' As with IsFixed, an empty column reads back here with HasValue False and not as
			' False.
			Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.UsesMSISDNColumn))
		End Get
		Set(ByVal value As Boolean?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UsesMSISDNColumn, value)
		End Set
	End Property

End Class
