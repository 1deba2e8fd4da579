''' <summary>
''' Typed row for the sending-status table, exposing Description as String and
''' EnvelopeSendingStatusID as Int32?. Getters convert the cell on read and setters write through
''' SetRowItemData; the adapter class is an empty subclass.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_Envelope_SendingStatusRow
   Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Envelope_SendingStatusDataTable)

   Protected Friend Sub New(ByVal rb As DataRowBuilder)  ' Row cannot be created outside of table
      MyBase.New(rb)
   End Sub

#Region "Property accessors for columns"
#Region "'Description' Column Accessors"
   Public Property Description As String
      Get
         Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, Value)
      End Set
   End Property
#End Region

#Region "'EnvelopeSendingStatusID' Column Accessors"
   ''' <summary>
   ''' This is the table's primary-key column, created with AllowDBNull False, yet it is exposed as
   ''' Int32? so reads go through the shared nullable conversion.
   ''' </summary>
   Public Property EnvelopeSendingStatusID As System.Nullable(Of System.Int32)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(GetItemData(Table.EnvelopeSendingStatusIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSendingStatusIDColumn, Value)
      End Set
   End Property
#End Region

#End Region

End Class

Public Class FENSALIX_Envelope_SendingStatusDataTableAdapter
   Inherits DataAccess.FENSALIXDataTableAdapter
End Class
