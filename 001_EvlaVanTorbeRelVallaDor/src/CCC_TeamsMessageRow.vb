Imports System.Data.SqlClient

''' <summary>
''' Typed row over CCC_TeamsMessageDataTable. Every getter converts the raw item through
''' CCCDataTypeConverter and every setter writes through CCCDataSetLibrary.SetRowItemData, so a
''' DB null reads back as Nothing rather than DBNull.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_TeamsMessageRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_TeamsMessageDataTable)

	''' <summary>
	''' Rows come only from the table's DataRowBuilder, so callers get them through the table
	''' and never construct one directly.
	''' </summary>
	Protected Friend Sub New(ByVal rb As DataRowBuilder)
		' The base constructor binds the row to its table, so Me.Table is typed as
		' CCC_TeamsMessageDataTable and each property below can reach its column object directly,
		' without a cast.
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Each property reads and writes exactly one column and nothing else, so changing one value,
	''' such as Body, never touches any other column of the row.
	''' </summary>
	Public Property Body As String
		Get
			' Lookup goes by the column object, not by name or ordinal, so a column moved to
			' another position still resolves here.
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.BodyColumn))
		End Get
		Set(ByVal value As String)
		    ' Null handling on write is left to SetRowItemData; this setter passes value through
		    ' unchanged, including Nothing.
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.BodyColumn, value)
		End Set
	End Property
	Public Property CreatedBy As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
		End Set
	End Property
	''' <summary>
	''' Nullable(Of Date) keeps a null column apart from a real date; a plain Date would turn
	''' Nothing into Date.MinValue and hide the null.
	''' </summary>
	Public Property CreatedDate As Nullable(Of Date)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
		End Get
		Set(ByVal value As Nullable(Of Date))
		    ' Assigning Nothing clears the date rather than writing Date.MinValue, because the
		    ' value passed on carries no date.
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
		End Set
	End Property
	''' <summary>
	''' Guid columns are nullable for the same reason: Nothing means "no value", which is not the
	''' same as Guid.Empty.
	''' </summary>
	Public Property DataSourceID As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
		End Set
	End Property
	Public Property DataSourceLinkID As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceLinkIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceLinkIDColumn, value)
		End Set
	End Property
	''' <summary>
	''' SetTeamsMesageStatusPending overwrites this value for a whole PendingID batch.
	''' </summary>
	Public Property DueDate As Nullable(Of Date)
		Get
			' A caller that reads this after SetTeamsMesageStatusPending on the same PendingID
			' sees the batch value, not the one it set earlier.
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.DueDateColumn))
		End Get
		Set(ByVal value As Nullable(Of Date))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DueDateColumn, value)
		End Set
	End Property
	Public Property ErrorMessage As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ErrorMessageColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ErrorMessageColumn, value)
		End Set
	End Property
	''' <summary>
	''' Groups messages into a batch; DeletePendingMessages and SetTeamsMesageStatusPending both
	''' select rows by this value.
	''' </summary>
	Public Property PendingID As Nullable(Of Guid)
		Get
			' Rows with no PendingID read as Nothing here and are therefore outside any batch that
			' is selected by this value.
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.PendingIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PendingIDColumn, value)
		End Set
	End Property
	Public Property RecipientAddress As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RecipientAddressColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RecipientAddressColumn, value)
		End Set
	End Property
	Public Property ReportID As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ReportIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
		End Set
	End Property
	Public Property ReportName As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportNameColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportNameColumn, value)
		End Set
	End Property
	Public Property RowDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowDescriptionColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RowDescriptionColumn, value)
		End Set
	End Property
	''' <summary>
	''' The key is held as text, so a caller that compares it with a Guid or number has to convert
	''' one side first.
	''' </summary>
	Public Property RowPrimaryKeyValue As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, value)
		End Set
	End Property
	''' <summary>
	''' The type is String, not Boolean, so callers test its text and cannot rely on a True/False
	''' value.
	''' </summary>
	Public Property SendErrorToEmailOnError As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SendErrorToEmailOnErrorColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SendErrorToEmailOnErrorColumn, value)
		End Set
	End Property
	''' <summary>
	''' SentDate stays Nothing until a value is written, which keeps an unsent row apart from one
	''' that has a date.
	''' </summary>
	Public Property SentDate As Nullable(Of Date)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.SentDateColumn))
		End Get
		Set(ByVal value As Nullable(Of Date))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SentDateColumn, value)
		End Set
	End Property
	Public Property TableName As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TableNameColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TableNameColumn, value)
		End Set
	End Property
	Public Property TeamsMessageID As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.TeamsMessageIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsMessageIDColumn, value)
		End Set
	End Property
	''' <summary>
	''' This text column and TeamsMessageStatusID are stored separately; setting one does not update
	''' the other, so a caller that changes the status must set both to keep them in step.
	''' </summary>
	Public Property TeamsMessageStatus As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TeamsMessageStatusColumn))
		End Get
		Set(ByVal value As String)
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsMessageStatusColumn, value)
		End Set
	End Property
	''' <summary>
	''' Stored as a number but exposed as the AzureADSendingStatus enum;
	''' SetTeamsMesageStatusPending writes "0" to this column.
	''' </summary>
	Public Property TeamsMessageStatusID As Nullable(Of AzureADSendingStatus)
		Get
			' Because the type is nullable, a null column reads as Nothing and stays distinct from
			' a stored 0, which the pending-status update writes.
			Return CCCDataTypeConverter.Convert(Of Nullable(Of AzureADSendingStatus))(Me.GetItemData(Me.Table.TeamsMessageStatusIDColumn))
		End Get
		Set(ByVal value As Nullable(Of AzureADSendingStatus))
		    ' Writing Nothing clears the status ID completely, whereas writing the enum member
		    ' whose value is 0 stores that number.
		    CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsMessageStatusIDColumn, value)
		End Set
	End Property

End Class
