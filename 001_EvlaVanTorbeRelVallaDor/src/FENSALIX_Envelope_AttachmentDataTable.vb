''' <summary>
''' Typed row for envelope attachments. Every property reads its cell through GetItemData with the
''' owning table's column accessor. It converts that value with FENSALIXDataTypeConverter to a
''' nullable Guid or a String. Every setter passes the value to
''' FENSALIXDataSetLibrary.SetRowItemData instead of writing the cell directly. The adapter class
''' adds nothing to DataAccess.FENSALIXDataTableAdapter.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_Envelope_AttachmentRow
   Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Envelope_AttachmentDataTable)

   ''' <summary>
   ''' ADO.NET supplies the DataRowBuilder when the owning table creates a row, so this constructor
   ''' is reached only through that table's row factory.
   ''' </summary>
   Protected Friend Sub New(ByVal rb As DataRowBuilder)  ' Row cannot be created outside of table
      MyBase.New(rb)
   End Sub

#Region "Property accessors for columns"
#Region "'EnvelopeAttachmentID' Column Accessors"
   ''' <summary>
   ''' Guid? rather than Guid lets the accessor return no value when the converter yields none for
   ''' the cell. The same read-convert and write-through pattern repeats for each column below.
   ''' </summary>
   Public Property EnvelopeAttachmentID As System.Nullable(Of System.Guid)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.EnvelopeAttachmentIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeAttachmentIDColumn, Value)
      End Set
   End Property
#End Region

#Region "'EnvelopeID' Column Accessors"
   Public Property EnvelopeID As System.Nullable(Of System.Guid)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.EnvelopeIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeIDColumn, Value)
      End Set
   End Property
#End Region

#Region "'FileID' Column Accessors"
   Public Property FileID As System.Nullable(Of System.Guid)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.FileIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileIDColumn, Value)
      End Set
   End Property
#End Region

#Region "'OriginalFileName' Column Accessors"
   Public Property OriginalFileName As String
      Get
         Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.OriginalFileNameColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OriginalFileNameColumn, Value)
      End Set
   End Property
#End Region

#Region "'ReportName' Column Accessors"
   Public Property ReportName As String
      Get
         Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, Value)
      End Set
   End Property
#End Region

#Region "'RowDescription' Column Accessors"
   Public Property RowDescription As String
      Get
         Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, Value)
      End Set
   End Property
#End Region

#End Region

End Class

''' <summary>
''' Declares no members, so loading and saving behaviour comes entirely from the inherited adapter.
''' </summary>
Public Class FENSALIX_Envelope_AttachmentDataTableAdapter
   Inherits DataAccess.FENSALIXDataTableAdapter
End Class
