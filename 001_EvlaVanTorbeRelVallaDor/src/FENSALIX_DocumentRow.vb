''' <summary>
''' Typed row for the generated-document table. Every property reads through
''' FENSALIXDataTypeConverter and writes through FENSALIXDataSetLibrary.SetRowItemData, so
''' conversion and change tracking stay in those helpers.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DocumentRow

  'BEGIN Public properties
  '===============================
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DocumentDataTable)

   ''' <summary>
   ''' Rows get their DataRowBuilder from the owning table when it creates them, which is why this
   ''' constructor is not public; the typed base supplies the Table used by every property below.
   ''' </summary>
   Protected Friend Sub New(ByVal rb As DataRowBuilder)
     MyBase.New(rb)
   End Sub

   ''' <summary>
   ''' The adapter's Save derives BodyPlainTextPreview from this value for added or modified rows.
   ''' DeleteOlderData_BodyOnly sets it to NULL in the database once PrintedDate is older than the
   ''' given months, so rows loaded afterwards can have no body.
   ''' </summary>
   Public Property Body() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.BodyColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' Save reads BodyFormatID.Value for every added or modified row, so such rows need a format set
   ''' before saving. RichTextFile bodies are converted to plain text for the preview, and every
   ''' other format is cut as it stands.
   ''' </summary>
   Public Property BodyFormatID() As Nullable(Of TextFormat)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of TextFormat))(GetItemData(Table.BodyFormatIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of TextFormat))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.BodyFormatIDColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' Save overwrites this for added or modified rows with the first 1000 characters of plain text,
   ''' so a value set here does not survive saving; a 2500-character plain body keeps characters 1
   ''' to 1000.
   ''' </summary>
   Public Property BodyPlainTextPreview() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyPlainTextPreviewColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.BodyPlainTextPreviewColumn,Value)
   End Set
   End Property
 

   Public Property CreatedBy() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.CreatedByColumn,Value)
   End Set
   End Property
 

   Public Property CreatedDate() As Nullable(Of DateTime)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.CreatedDateColumn))
   End Get
   Set(ByVal Value As Nullable(Of DateTime))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.CreatedDateColumn,Value)
   End Set
   End Property
 

   Public Property DataSourceID() As Nullable(Of Guid)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataSourceIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Guid))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DataSourceIDColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' Together with ReportID and RowPrimaryKeyValue this identifies a document in Save. Before an
   ''' added row is written, stored rows with the same three values and a Pending or Failed status
   ''' are deleted, so an added row needs this and ReportID to have values.
   ''' </summary>
   Public Property DataSourceLinkID() As Nullable(Of Guid)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataSourceLinkIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Guid))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DataSourceLinkIDColumn,Value)
   End Set
   End Property
 

   Public Property DocumentID() As Nullable(Of Guid)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DocumentIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Guid))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DocumentIDColumn,Value)
   End Set
   End Property
 

   Public Property DocumentStatus() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DocumentStatusColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DocumentStatusColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' UpdateDocumentStatus writes this by DocumentID, and SetDocumentStatusPending sets it to
   ''' Pending for all rows that share a PendingID.
   ''' </summary>
   Public Property DocumentStatusID() As Nullable(Of DocumentStatus)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DocumentStatus))(GetItemData(Table.DocumentStatusIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of DocumentStatus))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DocumentStatusIDColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' SetDocumentStatusPending gives every row of one PendingID the same due date while moving them
   ''' to Pending.
   ''' </summary>
   Public Property DueDate() As Nullable(Of DateTime)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.DueDateColumn))
   End Get
   Set(ByVal Value As Nullable(Of DateTime))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DueDateColumn,Value)
   End Set
   End Property
 

   Public Property ErrorMessage() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorMessageColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.ErrorMessageColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' SetDocumentStatusPending selects rows by this value and clears it, along with PendingOrderID,
   ''' in the same statement, so a second call with the same PendingID matches no rows.
   ''' UpdateDocumentStatus clears both only when SetPendingIDNull is True.
   ''' </summary>
   Public Property PendingID() As Nullable(Of Guid)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.PendingIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Guid))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.PendingIDColumn,Value)
   End Set
   End Property
 

   Public Property PendingOrderID() As Nullable(Of Int32)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Int32))(GetItemData(Table.PendingOrderIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Int32))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.PendingOrderIDColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' UpdateDocumentStatus stores the given date only for Printed or Reprinted and stores NULL for
   ''' every other status. With 6 months, DeleteOlderData_BodyOnly clears the body of a row printed
   ''' 7 months ago, while a row with no PrintedDate never matches.
   ''' </summary>
   Public Property PrintedDate() As Nullable(Of DateTime)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.PrintedDateColumn))
   End Get
   Set(ByVal Value As Nullable(Of DateTime))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.PrintedDateColumn,Value)
   End Set
   End Property
 

   Public Property RecordingOptionID() As Nullable(Of Byte)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Byte))(GetItemData(Table.RecordingOptionIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Byte))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.RecordingOptionIDColumn,Value)
   End Set
   End Property
 

   Public Property ReportID() As Nullable(Of Guid)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Guid))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.ReportIDColumn,Value)
   End Set
   End Property
 

   Public Property ReportName() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.ReportNameColumn,Value)
   End Set
   End Property
 

   Public Property RowDescription() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.RowDescriptionColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' Save passes this with the column's MaxLength as the parameter size when it matches old
   ''' Pending or Failed rows, so it is compared as text.
   ''' </summary>
   Public Property RowPrimaryKeyValue() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.RowPrimaryKeyValueColumn,Value)
   End Set
   End Property
 

   Public Property TableName() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TableNameColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.TableNameColumn,Value)
   End Set
   End Property
 


End Class
