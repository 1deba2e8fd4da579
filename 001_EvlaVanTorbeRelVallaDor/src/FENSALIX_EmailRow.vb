''' <summary>
''' Typed row over FENSALIX_EmailDataTable. Every getter converts the stored item through
''' FENSALIXDataTypeConverter, and every setter writes through
''' FENSALIXDataSetLibrary.SetRowItemData. The attribute makes the debugger step over these
''' accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class FENSALIX_EmailRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_EmailDataTable)

  ''' <summary>
  ''' Only the table can supply a DataRowBuilder, so rows come from the table's NewRow and never
  ''' from callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    ' The builder carries the owning table, so passing it to the base is what binds this row to
    ' FENSALIX_EmailDataTable and makes Table and its typed column properties available to every
    ' accessor below.
    MyBase.New(rb)
  End Sub

#Region "Properties"
  ''' <summary>
  ''' Address fields are plain String with no parsing or checking here, so whatever text is
  ''' assigned, Nothing included, goes to SetRowItemData unchanged.
  ''' </summary>
  Public Property BCCRecipientAddress() As String
    Get
      ' Each getter fetches the raw item for one column of the typed table and asks the converter
      ' for the declared type, so the converter, not this row, decides what an unset item reads
      ' back as.
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BCCRecipientAddressColumn))
    End Get
    Set(value As String)
      ' Setters never use the row's Item indexer directly; sending every write through the shared
      ' helper keeps a single place that decides how values, Nothing included, are stored for all
      ' typed rows.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BCCRecipientAddressColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' For HTML bodies, the adapter's Save replaces this value with the sanitised HTML before
  ''' writing.
  ''' </summary>
  Public Property Body() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' The adapter's Save reads .Value here, so every row passed to Save must have a format set, or
  ''' Save throws.
  ''' </summary>
  Public Property BodyFormatID() As Nullable(Of TextFormat)
    Get
      ' The result is a Nullable enum: when HasValue is False, reading .Value throws
      ' InvalidOperationException, so callers that need a format should check HasValue first.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of TextFormat))(GetItemData(Table.BodyFormatIDColumn))
    End Get
    Set(value As Nullable(Of TextFormat))
      ' Assigning Nothing passes an empty Nullable to the helper, not a TextFormat member.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyFormatIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' On save this is overwritten with at most the first 1000 characters of the body as plain text
  ''' for HTML, plain text and rich text formats. Other formats keep whatever was set.
  ''' </summary>
  Public Property BodyPlainTextPreview() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyPlainTextPreviewColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyPlainTextPreviewColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Like BCCRecipientAddress and RecipientAddress, this is a single string, and this row does not
  ''' split or join several addresses.
  ''' </summary>
  Public Property CCRecipientAddress() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CCRecipientAddressColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CCRecipientAddressColumn, value)
    End Set
  End Property

  Public Property CreatedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Dates use Nullable(Of DateTime), so an unset date is told apart by HasValue being False rather
  ''' than by a sentinel such as DateTime.MinValue.
  ''' </summary>
  Public Property CreatedDate() As Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
    End Get
    Set(value As Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' DataSourceID and DataSourceLinkID below are separate Guid columns, and setting one leaves the
  ''' other as it was.
  ''' </summary>
  Public Property DataSourceID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
    End Set
  End Property

  Public Property DataSourceLinkID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.DataSourceLinkIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceLinkIDColumn, value)
    End Set
  End Property

  Public Property DueDate() As Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.DueDateColumn))
    End Get
    Set(value As Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DueDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Attachments refer to their email by this key, and GetAttachmentByEmailId filters on it.
  ''' </summary>
  Public Property EmailID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.EmailIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      ' This setter only calls SetRowItemData, so changing the key of a row that attachments
      ' already point to does not update those attachment rows here.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' SetEmailStatusPending writes 0 to this column directly in SQL, bypassing this setter.
  ''' </summary>
  Public Property EmailMessageStatusID() As Nullable(Of EmailMessageStatus)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of EmailMessageStatus))(GetItemData(Table.EmailMessageStatusIDColumn))
    End Get
    Set(value As Nullable(Of EmailMessageStatus))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailMessageStatusIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' EmailStatus is a free string column separate from EmailMessageStatusID above, and writing
  ''' either one does not change the other.
  ''' </summary>
  Public Property EmailStatus() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailStatusColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailStatusColumn, value)
    End Set
  End Property

  Public Property ErrorMessage() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorMessageColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' SetEmailStatusPending sets this to DueDate plus MessageExpiryDays, and only when that feature
  ''' value exists. Otherwise the column keeps its old value.
  ''' </summary>
  Public Property Expires() As Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.ExpiresColumn))
    End Get
    Set(value As Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpiresColumn, value)
    End Set
  End Property

  Public Property FromAddress() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FromAddressColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FromAddressColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' This holds three states: True, False or no value. In VB an If test on a Nullable(Of Boolean)
  ''' with no value takes the False branch, so "If row.HasAttachment Then" treats an unset flag the
  ''' same as False.
  ''' </summary>
  Public Property HasAttachment() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.HasAttachmentColumn))
    End Get
    Set(value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HasAttachmentColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' SetEmailStatusPending selects rows by this value and then sets it to Null. DeletePendingEmails
  ''' removes every row that has it.
  ''' </summary>
  Public Property PendingID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.PendingIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PendingIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' QueuedTaskID is a Nullable Guid like the other ID columns, so a row with no task reads back
  ''' with HasValue False.
  ''' </summary>
  Public Property QueuedTaskID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.QueuedTaskIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.QueuedTaskIDColumn, value)
    End Set
  End Property

  Public Property RecipientAddress() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RecipientAddressColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RecipientAddressColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' The Byte type limits values to 0 through 255. A wider number must be narrowed before it is
  ''' assigned, and CByte(300), for example, throws OverflowException before this setter ever runs.
  ''' </summary>
  Public Property RecordingOptionID() As Nullable(Of Byte)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Byte))(GetItemData(Table.RecordingOptionIDColumn))
    End Get
    Set(value As Nullable(Of Byte))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RecordingOptionIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' ReportID and ReportName below are independent columns, and the row does not keep the name in
  ''' step with the ID.
  ''' </summary>
  Public Property ReportID() As Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.ReportIDColumn))
    End Get
    Set(value As Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
    End Set
  End Property

  Public Property ReportName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
    End Set
  End Property

  Public Property RowDescription() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' The key is stored as String whatever the referenced table's key type is, so a Guid or numeric
  ''' key has to be formatted as text before it is assigned and parsed again after it is read.
  ''' </summary>
  Public Property RowPrimaryKeyValue() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
    End Set
  End Property

  Public Property SendErrorToEmailOnError() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SendErrorToEmailOnErrorColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SendErrorToEmailOnErrorColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' SentDate has no value until something assigns one. Together with the status columns, it is
  ''' read through the converter like every other date here.
  ''' </summary>
  Public Property SentDate() As Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.SentDateColumn))
    End Get
    Set(value As Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SentDateColumn, value)
    End Set
  End Property

  Public Property Subject() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SubjectColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SubjectColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' This is a column of the email row naming some table, unrelated to the DataTable.TableName of
  ''' the owning table, which is reached as Table.TableName instead.
  ''' </summary>
  Public Property TableName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TableNameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TableNameColumn, value)
    End Set
  End Property

#End Region

End Class
