''' <summary>
''' Typed row for the channel object table. Each getter reads the column's stored value through
''' GetItemData and passes it to FENSALIXDataTypeConverter.Convert for the declared type. Each
''' setter hands the row, the same column and the value to FENSALIXDataSetLibrary.SetRowItemData.
''' The column objects come from the strongly typed Table given by the generic base, so every
''' property needs the row to belong to a FENSALIX_AzureADChannel_ObjectDataTable. No property reads
''' or changes another, and the class keeps no state beyond the row's own data.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_AzureADChannel_ObjectRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADChannel_ObjectDataTable)

    ''' <summary>
    ''' Takes the DataRowBuilder that ADO.NET supplies when a table makes a row, so callers get rows
    ''' through the table rather than with New; the base stores the builder before any property is
    ''' read.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub


    ''' <summary>
    ''' The return type is a Nullable Guid, so the getter can yield Nothing and callers must test
    ''' HasValue before reading Value.
    ''' </summary>
    Public Property AzureADChannelObjectID() As Nullable(Of System.Guid)
        Get
            ' Every getter in this class reads this way: GetItemData returns the raw object for
            ' the column, and Convert(Of T) shapes it into the property type, so what an empty or
            ' DBNull cell comes back as is decided by the converter for that T.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.AzureADChannelObjectIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            ' Every setter writes this way, so any mapping of Nothing or type change on write
            ' happens inside SetRowItemData, not in this class.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADChannelObjectIDColumn, value)
        End Set
    End Property

    Public Property AzureADChannelObjectWebLink() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADChannelObjectWebLinkColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADChannelObjectWebLinkColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Nullable(Of AzureADObjectType), so the converter turns the stored column value into
    ''' the enum on read, and the setter passes the enum value itself on write.
    ''' </summary>
    Public Property AzureADObjectTypeID() As Nullable(Of AzureADObjectType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADObjectType))(Me.GetItemData(Me.Table.AzureADObjectTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of AzureADObjectType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADObjectTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This text status and AzureADProcessingStatusID below sit in separate columns, and nothing in
    ''' this row keeps them in step, so code that changes one must set the other itself if both are
    ''' read later.
    ''' </summary>
    Public Property AzureADProcessingStatus() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADProcessingStatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADProcessingStatusColumn, value)
        End Set
    End Property

    Public Property AzureADProcessingStatusID() As Nullable(Of AzureADProcessingStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADProcessingStatus))(Me.GetItemData(Me.Table.AzureADProcessingStatusIDColumn))
        End Get
        Set(ByVal value As Nullable(Of AzureADProcessingStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADProcessingStatusIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Same pairing as the processing status: this string and AzureADSendingStatusID are stored and
    ''' set independently of each other.
    ''' </summary>
    Public Property AzureADSendingStatus() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AzureADSendingStatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADSendingStatusColumn, value)
        End Set
    End Property

    Public Property AzureADSendingStatusID() As Nullable(Of AzureADSendingStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADSendingStatus))(Me.GetItemData(Me.Table.AzureADSendingStatusIDColumn))
        End Get
        Set(ByVal value As Nullable(Of AzureADSendingStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADSendingStatusIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Guid form of the Teams identifier; ExternalAzureADTeamsID holds a String in its own column,
    ''' and neither value is derived from the other here.
    ''' </summary>
    Public Property AzureADTeamsID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.AzureADTeamsIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADTeamsIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Likewise unlinked to ExternalAzureADTeamsObjectID: setting the Guid leaves the external
    ''' String unchanged.
    ''' </summary>
    Public Property AzureADTeamsObjectID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.AzureADTeamsObjectIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADTeamsObjectIDColumn, value)
        End Set
    End Property

    Public Property ChannelObjectName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChannelObjectNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChannelObjectNameColumn, value)
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' CreatedDate, LastModifiedDate, DeletedOn and SentDate are plain Nullable dates; no property
    ''' here fills them in, so each stays as the table default until a caller assigns it.
    ''' </summary>
    Public Property CreatedDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property


    ''' <summary>
    ''' Assigning a date here only stores it in the column; the row stays in the table and its
    ''' RowState is whatever SetRowItemData leaves it as.
    ''' </summary>
    Public Property DeletedOn() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.DeletedOnColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DeletedOnColumn, value)
        End Set
    End Property


    Public Property ErrorMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ErrorMessageColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ErrorMessageColumn, value)
        End Set
    End Property


    ''' <summary>
    ''' Text identifiers, so unlike the Guid properties they can hold any string the column accepts,
    ''' with no format check in this class.
    ''' </summary>
    Public Property ExternalAzureADChannelObjectID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExternalAzureADChannelObjectIDColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExternalAzureADChannelObjectIDColumn, value)
        End Set
    End Property

    Public Property ExternalAzureADTeamsID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExternalAzureADTeamsIDColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExternalAzureADTeamsIDColumn, value)
        End Set
    End Property

    Public Property ExternalAzureADTeamsObjectID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExternalAzureADTeamsObjectIDColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExternalAzureADTeamsObjectIDColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property


    ''' <summary>
    ''' A Guid here, matching the Guid type the objects table gives its own ObjectRowPrimaryKeyValue
    ''' column.
    ''' </summary>
    Public Property ObjectRowPrimaryKeyValue() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ObjectRowPrimaryKeyValueColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectRowPrimaryKeyValueColumn, value)
        End Set
    End Property


    Public Property SentDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.SentDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SentDateColumn, value)
        End Set
    End Property

    Public Property TeamsObjectName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TeamsObjectNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsObjectNameColumn, value)
        End Set
    End Property

End Class
