''' <summary>
''' Typed row for the signing-status table with five columns: a Guid key, two optional Boolean
''' flags, a provider value and a status text. Each getter converts the raw cell with
''' FENSALIXDataTypeConverter, and each setter writes through FENSALIXDataSetLibrary.SetRowItemData.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_Envelope_SigningStatusRow
   Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Envelope_SigningStatusDataTable)

   Protected Friend Sub New(ByVal rb As DataRowBuilder)  ' Row cannot be created outside of table
      MyBase.New(rb)
   End Sub

#Region "Property accessors for columns"
#Region "'EnvelopeSigningStatusID' Column Accessors"
   ''' <summary>
   ''' Key column of the table, with AllowDBNull False in the base class; GetSigningStatusIDByStatus
   ''' returns this value.
   ''' </summary>
   Public Property EnvelopeSigningStatusID As System.Nullable(Of System.Guid)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.EnvelopeSigningStatusIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EnvelopeSigningStatusIDColumn, Value)
      End Set
   End Property
#End Region

#Region "'IsCompleted' Column Accessors"
   ''' <summary>
   ''' IsCompleted and IsProcessed are not required in the database, so Boolean? lets the row hold
   ''' no value for them.
   ''' </summary>
   Public Property IsCompleted As System.Nullable(Of System.Boolean)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(GetItemData(Table.IsCompletedColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCompletedColumn, Value)
      End Set
   End Property
#End Region

#Region "'IsProcessed' Column Accessors"
   Public Property IsProcessed As System.Nullable(Of System.Boolean)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(GetItemData(Table.IsProcessedColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsProcessedColumn, Value)
      End Set
   End Property
#End Region

#Region "'ProviderID' Column Accessors"
   ''' <summary>
   ''' The column is stored as Integer, but the converter hands it back as the Providers
   ''' enumeration. The lookup in the table class filters this column with a plain Integer.
   ''' </summary>
   Public Property ProviderID As System.Nullable(Of Providers)
      Get
         Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Providers))(GetItemData(Table.ProviderIDColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ProviderIDColumn, Value)
      End Set
   End Property
#End Region

#Region "'Status' Column Accessors"
   ''' <summary>
   ''' When the base table creates this column it sets MaxLength 50, which ADO.NET enforces on
   ''' assignment.
   ''' </summary>
   Public Property [Status] As String
      Get
         Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.StatusColumn))
      End Get
      Set
         FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StatusColumn, Value)
      End Set
   End Property
#End Region

#End Region

End Class

Public Class FENSALIX_Envelope_SigningStatusDataTableAdapter
   Inherits DataAccess.FENSALIXDataTableAdapter
End Class
