''' <summary>
''' Generated base for the sending-status table with two columns, Description and integer
''' EnvelopeSendingStatusID. The constructor names the table and runs InitClass, which reuses or
''' creates each column and marks the ID as primary key through a unique constraint. InitClass then
''' calls InitVars to bind the fields and apply data-source metadata. Rows come from
''' NewRowFromBuilder, and keyed lookup relies on that primary key.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Envelope_SendingStatusDataTable
   Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Envelope_SendingStatusRow, FENSALIX_Envelope_SendingStatusDataTableAdapter)

#Region "Class Member Declarations"
   ''' <summary>
   ''' Cached column references returned by the accessors; InitClass sets them and InitVars rebinds
   ''' them.
   ''' </summary>
   Private columnDescription As FENSALIXDataColumn
   Private columnEnvelopeSendingStatusID As FENSALIXDataColumn
#End Region

   Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
      MyBase.OnColumnChanged(e)
   End Sub

   Friend Sub New()
      MyBase.New("FENSALIX_Envelope_SendingStatus")
      InitClass()
   End Sub

   ''' <summary>
   ''' Fixed identifier for the data source; every read builds an equal Guid from the same text.
   ''' </summary>
   Public Overrides ReadOnly Property DataSourceID As Guid
      Get
         Return New Guid("a34249a4-f356-47f5-8c2b-3bba2612ef59")
      End Get
   End Property

#Region "Property accessors for columns"
#Region "Description Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
      Get
         Return columnDescription
      End Get
   End Property
#End Region

#Region "EnvelopeSendingStatusID Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property EnvelopeSendingStatusIDColumn As FENSALIXDataColumn
      Get
         Return columnEnvelopeSendingStatusID
      End Get
   End Property
#End Region

#End Region

   Public Overrides Sub InitVars()
      ' Returns at once when the cached field already belongs to this table, which is the case
      ' right after InitClass. The lookups below therefore run only when the fields point at
      ' another table's columns.
      If columnDescription.Table Is Me Then Exit Sub
      columnDescription = CType(MyBase.Columns("Description"), FENSALIXDataColumn)
      If columnDescription IsNot Nothing Then
         columnDescription.DataSourceColumnID = New Guid("286b5466-fbac-4ea7-ac69-0ef55c159df6")
         columnDescription.ColumnType = ColumnType.DBColumn
         ' CType(0, Boolean?) gives False and CType(1, Boolean?) gives True, so Description is
         ' optional and the ID is required.
         columnDescription.DBIsRequired = CType(0,Boolean?)
      End If
      columnEnvelopeSendingStatusID = CType(MyBase.Columns("EnvelopeSendingStatusID"), FENSALIXDataColumn)
      If columnEnvelopeSendingStatusID IsNot Nothing Then
         columnEnvelopeSendingStatusID.DataSourceColumnID = New Guid("36f201f8-6b21-46cc-82c8-8151c2aff8ab")
         columnEnvelopeSendingStatusID.ColumnType = ColumnType.DBColumn
         columnEnvelopeSendingStatusID.DBIsRequired = CType(1,Boolean?)
      End If
   End Sub

   Private Sub InitClass()
      CanRemoveColumnsNotNeeded = True
      ' Reuses an existing column of that name, since Columns.Add would throw on a duplicate name.
      columnDescription = CType(MyBase.FindColumn("Description", False), FENSALIXDataColumn)
      If (columnDescription Is Nothing) Then
         columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("286b5466-fbac-4ea7-ac69-0ef55c159df6"))
         Columns.Add(columnDescription)
         columnDescription.ColumnType = ColumnType.DBColumn
         columnDescription.DBIsRequired = CType(0,Boolean?)
      End If
      columnEnvelopeSendingStatusID = CType(MyBase.FindColumn("EnvelopeSendingStatusID", False), FENSALIXDataColumn)
      If (columnEnvelopeSendingStatusID Is Nothing) Then
         columnEnvelopeSendingStatusID = New FENSALIXDataColumn("EnvelopeSendingStatusID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("36f201f8-6b21-46cc-82c8-8151c2aff8ab"))
         Columns.Add(columnEnvelopeSendingStatusID)
         columnEnvelopeSendingStatusID.ColumnType = ColumnType.DBColumn
         columnEnvelopeSendingStatusID.DBIsRequired = CType(1,Boolean?)
         ' Null is forbidden only on a column created here; a column already in place keeps its
         ' own setting.
         columnEnvelopeSendingStatusID.AllowDBNull = False
      End If
      ' Passing True makes this the table's PrimaryKey, which Rows.Find needs.
      Constraints.Add(New UniqueConstraint("PK_FENSALIX_Envelope_SendingStatus", New DataColumn() {columnEnvelopeSendingStatusID}, True))
      InitVars()
   End Sub

   Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New FENSALIX_Envelope_SendingStatusRow(builder)
   End Function

   ''' <summary>
   ''' Returns Nothing when no row has that key.
   ''' </summary>
   Public Function FindByEnvelopeSendingStatusID(ByVal EnvelopeSendingStatusID As Integer) As FENSALIX_Envelope_SendingStatusRow
      Return CType(Rows.Find(New Object() {EnvelopeSendingStatusID}), FENSALIX_Envelope_SendingStatusRow)
   End Function

   Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Envelope_SendingStatus As Guid
      Get
         Return New Guid("fccae62f-dd96-45a3-9e55-046e030976d4")
      End Get
   End Property

End Class
