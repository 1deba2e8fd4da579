' Exposes one envelope record's columns as typed properties over a row owned by
' FENSALIX_EnvelopeDataTable, so callers work with fields by name rather than by index and Object
' casts. Each property finds its column through Table, which the generic base types as
' FENSALIX_EnvelopeDataTable. With Option Strict On, nothing may narrow implicitly from the stored
' Object, so every getter needs its explicit Convert(Of T) call. EnvelopeID, PendingID and the
' status ID columns are the ones FENSALIX_EnvelopeDataTableAdapter filters on or overwrites
' directly in the database.
Option Strict On
Option Explicit On

''' <summary>
''' Typed row for one envelope. Each getter converts the stored item through
''' FENSALIXDataTypeConverter and each setter writes through FENSALIXDataSetLibrary.SetRowItemData;
''' DebuggerStepThrough makes the debugger step over these accessors.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_EnvelopeRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_EnvelopeDataTable)

    ''' <summary>
    ''' Takes a DataRowBuilder, as ADO.NET typed rows do, so instances come from the owning table's
    ''' row creation; Protected Friend keeps outside code from building a row apart from its table.
    ''' </summary>
    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each setter passes only its own column to SetRowItemData, so changing Body leaves
    ''' BodyFormatID and BodyPlainTextPreview as they were; a caller that changes the text must
    ''' update the preview itself.
    ''' </summary>
    Public Property Body As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Byte? lets the property carry Nothing as well as a numeric format code, so callers must test
    ''' HasValue before using it as a Byte.
    ''' </summary>
    Public Property BodyFormatID As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.BodyFormatIDColumn))
        End Get
        Set(value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyFormatIDColumn, value)
        End Set
    End Property

    Public Property BodyPlainTextPreview As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BodyPlainTextPreviewColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BodyPlainTextPreviewColumn, value)
        End Set
    End Property

    Public Property CreatedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Date? lets callers tell an absent date from a real one; the value must be unwrapped with
    ''' HasValue or GetValueOrDefault before use as a Date.
    ''' </summary>
    Public Property CreatedDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' GetEnvelopeRecipientByID filters recipient rows on this value, and DeletePendingEnvelope
    ''' selects it. If the value changes on a saved envelope, lookups by the new value no longer
    ''' return recipients stored under the old one.
    ''' </summary>
    Public Property EnvelopeID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.EnvelopeIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A text column paired with EnvelopeSendingStatusID; SetEnvelopeStatusPending writes only the
    ''' ID column, setting it to 0, and leaves this one untouched.
    ''' </summary>
    Public Property EnvelopeSendingStatus As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EnvelopeSendingStatusColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSendingStatusColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' 0 is the value SetEnvelopeStatusPending writes into this column for every row that matches
    ''' its PendingID.
    ''' </summary>
    Public Property EnvelopeSendingStatusID As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.EnvelopeSendingStatusIDColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSendingStatusIDColumn, value)
        End Set
    End Property

    Public Property EnvelopeSigningStatus As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EnvelopeSigningStatusColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSigningStatusColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the sending status, this ID is a Guid; the adapter's reset overwrites it with a fixed
    ''' Guid literal in the same UPDATE that zeroes the sending status.
    ''' </summary>
    Public Property EnvelopeSigningStatusID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.EnvelopeSigningStatusIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSigningStatusIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The adapter's status reset does not include this column, so after that reset the row keeps
    ''' whatever update date it held before.
    ''' </summary>
    Public Property EnvelopeSigningStatusUpdateDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.EnvelopeSigningStatusUpdateDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSigningStatusUpdateDateColumn, value)
        End Set
    End Property

    Public Property ErrorMessage As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorMessageColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, value)
        End Set
    End Property

    Public Property ExternalDocumentID As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExternalDocumentIDColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExternalDocumentIDColumn, value)
        End Set
    End Property

    Public Property ExternalEnvelopeID As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExternalEnvelopeIDColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExternalEnvelopeIDColumn, value)
        End Set
    End Property

    Public Property HasBeenDownloaded As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.HasBeenDownloadedColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HasBeenDownloadedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nothing and False are different values here: when the column holds Nothing, row.IsCompleted
    ''' = False evaluates to Nothing rather than True, so an If built on that test skips such rows;
    ''' the same holds for HasBeenDownloaded and IsProcessed.
    ''' </summary>
    Public Property IsCompleted As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsCompletedColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCompletedColumn, value)
        End Set
    End Property

    Public Property IsProcessed As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsProcessedColumn))
        End Get
        Set(value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsProcessedColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' PendingID is shared by every envelope that the adapter acts on together.
    ''' SetEnvelopeStatusPending clears it to Null on each matching row, while DeletePendingEnvelope
    ''' removes every envelope that still holds the Guid.
    ''' </summary>
    Public Property PendingID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.PendingIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PendingIDColumn, value)
        End Set
    End Property

    Public Property ProviderDescription As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ProviderDescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ProviderDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The converter returns the stored value as the Providers enum; ProviderDescription is read
    ''' from its own column rather than computed from ProviderID in this class.
    ''' </summary>
    Public Property ProviderID As Providers?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Providers?)(GetItemData(Table.ProviderIDColumn))
        End Get
        Set(value As Providers?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ProviderIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Recipients is a single text column on the envelope; the recipient rows themselves are loaded
    ''' from FENSALIX_EnvelopeRecipientDataTable.
    ''' </summary>
    Public Property Recipients As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RecipientsColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RecipientsColumn, value)
        End Set
    End Property

    Public Property ReportID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property

    Public Property ReportName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
        End Set
    End Property

    Public Property RowDescription As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as String, so a Guid or number assigned here must be converted to text first, because
    ''' Option Strict rejects an implicit conversion to String.
    ''' </summary>
    Public Property RowPrimaryKeyValue As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No code in this class ties SentDate to EnvelopeSendingStatusID; setting one never changes
    ''' the other.
    ''' </summary>
    Public Property SentDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.SentDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SentDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' TableName is an ordinary data column on the envelope row, distinct from the ADO.NET name of
    ''' the owning table, which is reached through Table.TableName.
    ''' </summary>
    Public Property TableName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TableNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TableNameColumn, value)
        End Set
    End Property

End Class
