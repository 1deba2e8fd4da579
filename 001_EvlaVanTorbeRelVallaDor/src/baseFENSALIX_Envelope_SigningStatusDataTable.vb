''' <summary>
''' Generated base for the signing-status table with five columns: Guid key EnvelopeSigningStatusID,
''' Booleans IsCompleted and IsProcessed, Integer ProviderID and String Status. The constructor
''' names the table and calls InitClass, which reuses or creates each column and makes the key the
''' primary key. InitClass ends with InitVars to bind fields and apply metadata. Two accessors
''' re-resolve their column by name when the cached field is stale, while the other three return the
''' field as is. NewRowFromBuilder builds the rows, and Rows.Find locates them by key.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Envelope_SigningStatusDataTable
   Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Envelope_SigningStatusRow, FENSALIX_Envelope_SigningStatusDataTableAdapter)

#Region "Class Member Declarations"
   ''' <summary>
   ''' Column fields set in InitClass and rebound in InitVars; the accessors hand them out.
   ''' </summary>
   Private columnEnvelopeSigningStatusID As FENSALIXDataColumn
   Private columnIsCompleted As FENSALIXDataColumn
   Private columnIsProcessed As FENSALIXDataColumn
   Private columnProviderID As FENSALIXDataColumn
   Private columnStatus As FENSALIXDataColumn
#End Region

   Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
      MyBase.OnColumnChanged(e)
   End Sub

   ''' <summary>
   ''' Friend, so code outside the assembly goes through the derived table's constructors.
   ''' </summary>
   Friend Sub New()
      MyBase.New("FENSALIX_Envelope_SigningStatus")
      InitClass()
   End Sub

   ''' <summary>
   ''' Fixed data-source identifier, rebuilt from the same text on every read.
   ''' </summary>
   Public Overrides ReadOnly Property DataSourceID As Guid
      Get
         Return New Guid("93a5deba-8a10-4fc1-96f6-ef534eddc246")
      End Get
   End Property

#Region "Property accessors for columns"
#Region "EnvelopeSigningStatusID Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property EnvelopeSigningStatusIDColumn As FENSALIXDataColumn
      Get
         Return columnEnvelopeSigningStatusID
      End Get
   End Property
#End Region

#Region "IsCompleted Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property IsCompletedColumn As FENSALIXDataColumn
      Get
         Return columnIsCompleted
      End Get
   End Property
#End Region

#Region "IsProcessed Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property IsProcessedColumn As FENSALIXDataColumn
      Get
         ' Re-resolves by name when the field is empty or points at a column of another table, so
         ' callers get this table's own column. FindColumn is called here with True rather than
         ' the False used in InitClass.
         If columnIsProcessed Is Nothing OrElse columnIsProcessed.Table IsNot Me Then
            columnIsProcessed = CType(MyBase.FindColumn("IsProcessed", True), FENSALIXDataColumn)
         End If
         Return columnIsProcessed
      End Get
   End Property
#End Region

#Region "ProviderID Column Accessors"
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property ProviderIDColumn As FENSALIXDataColumn
      Get
         ' Same stale-field check as IsProcessedColumn; the signing-status lookup passes this
         ' accessor as a filter column.
         If columnProviderID Is Nothing OrElse columnProviderID.Table IsNot Me Then
            columnProviderID = CType(MyBase.FindColumn("ProviderID", True), FENSALIXDataColumn)
         End If
         Return columnProviderID
      End Get
   End Property
#End Region

#Region "Status Column Accessors"
   ''' <summary>
   ''' Unlike the two accessors above, this returns the cached field without checking which table
   ''' owns it.
   ''' </summary>
   <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811")>
   Public ReadOnly Property StatusColumn As FENSALIXDataColumn
      Get
         Return columnStatus
      End Get
   End Property
#End Region

#End Region

   Public Overrides Sub InitVars()
      ' The early exit is keyed on the ID column only. When its field already belongs to this
      ' table, as after InitClass, none of the five fields are re-read.
      If columnEnvelopeSigningStatusID.Table Is Me Then Exit Sub
      columnEnvelopeSigningStatusID = CType(MyBase.Columns("EnvelopeSigningStatusID"), FENSALIXDataColumn)
      If columnEnvelopeSigningStatusID IsNot Nothing Then
         columnEnvelopeSigningStatusID.DataSourceColumnID = New Guid("38c95016-fb58-4735-91a5-523a0e2faca7")
         columnEnvelopeSigningStatusID.ColumnType = ColumnType.DBColumn
         ' CType(1, Boolean?) yields True; the other four columns get CType(0, Boolean?), which is
         ' False.
         columnEnvelopeSigningStatusID.DBIsRequired = CType(1,Boolean?)
      End If
      columnIsCompleted = CType(MyBase.Columns("IsCompleted"), FENSALIXDataColumn)
      If columnIsCompleted IsNot Nothing Then
         columnIsCompleted.DataSourceColumnID = New Guid("a9b86399-3765-4f07-ad37-a6fed9febf1c")
         columnIsCompleted.ColumnType = ColumnType.DBColumn
         columnIsCompleted.DBIsRequired = CType(0,Boolean?)
      End If
      columnIsProcessed = CType(MyBase.Columns("IsProcessed"), FENSALIXDataColumn)
      If columnIsProcessed IsNot Nothing Then
         columnIsProcessed.DataSourceColumnID = New Guid("dd7171c3-60c8-4361-b297-bf77290cc34f")
         columnIsProcessed.ColumnType = ColumnType.DBColumn
         columnIsProcessed.DBIsRequired = CType(0,Boolean?)
      End If
      columnProviderID = CType(MyBase.Columns("ProviderID"), FENSALIXDataColumn)
      If columnProviderID IsNot Nothing Then
         columnProviderID.DataSourceColumnID = New Guid("e9fecd8c-5918-4724-a45e-cd7d0a7292db")
         columnProviderID.ColumnType = ColumnType.DBColumn
         columnProviderID.DBIsRequired = CType(0,Boolean?)
      End If
      columnStatus = CType(MyBase.Columns("Status"), FENSALIXDataColumn)
      If columnStatus IsNot Nothing Then
         columnStatus.DataSourceColumnID = New Guid("febf07ec-4973-4908-a058-6083dca2357e")
         columnStatus.ColumnType = ColumnType.DBColumn
         columnStatus.DBIsRequired = CType(0,Boolean?)
      End If
   End Sub

   Private Sub InitClass()
      CanRemoveColumnsNotNeeded = True
      ' Each column is looked up first so an existing one is kept and Columns.Add never sees a
      ' duplicate name.
      columnEnvelopeSigningStatusID = CType(MyBase.FindColumn("EnvelopeSigningStatusID", False), FENSALIXDataColumn)
      If (columnEnvelopeSigningStatusID Is Nothing) Then
         ' Key column typed Guid; the GUID argument is the same data-source column identifier that
         ' InitVars assigns.
         columnEnvelopeSigningStatusID = New FENSALIXDataColumn("EnvelopeSigningStatusID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("38c95016-fb58-4735-91a5-523a0e2faca7"))
         Columns.Add(columnEnvelopeSigningStatusID)
         columnEnvelopeSigningStatusID.ColumnType = ColumnType.DBColumn
         columnEnvelopeSigningStatusID.DBIsRequired = CType(1,Boolean?)
         ' Null is disallowed only when the key column is created here.
         columnEnvelopeSigningStatusID.AllowDBNull = False
      End If
      columnIsCompleted = CType(MyBase.FindColumn("IsCompleted", False), FENSALIXDataColumn)
      If (columnIsCompleted Is Nothing) Then
         columnIsCompleted = New FENSALIXDataColumn("IsCompleted", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("a9b86399-3765-4f07-ad37-a6fed9febf1c"))
         Columns.Add(columnIsCompleted)
         columnIsCompleted.ColumnType = ColumnType.DBColumn
         columnIsCompleted.DBIsRequired = CType(0,Boolean?)
      End If
      columnIsProcessed = CType(MyBase.FindColumn("IsProcessed", False), FENSALIXDataColumn)
      If (columnIsProcessed Is Nothing) Then
         columnIsProcessed = New FENSALIXDataColumn("IsProcessed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("dd7171c3-60c8-4361-b297-bf77290cc34f"))
         Columns.Add(columnIsProcessed)
         columnIsProcessed.ColumnType = ColumnType.DBColumn
         columnIsProcessed.DBIsRequired = CType(0,Boolean?)
      End If
      columnProviderID = CType(MyBase.FindColumn("ProviderID", False), FENSALIXDataColumn)
      If (columnProviderID Is Nothing) Then
         ' Stored as Integer; the row class converts it to the Providers enumeration.
         columnProviderID = New FENSALIXDataColumn("ProviderID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("e9fecd8c-5918-4724-a45e-cd7d0a7292db"))
         Columns.Add(columnProviderID)
         columnProviderID.ColumnType = ColumnType.DBColumn
         columnProviderID.DBIsRequired = CType(0,Boolean?)
      End If
      columnStatus = CType(MyBase.FindColumn("Status", False), FENSALIXDataColumn)
      If (columnStatus Is Nothing) Then
         columnStatus = New FENSALIXDataColumn("Status", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("febf07ec-4973-4908-a058-6083dca2357e"))
         Columns.Add(columnStatus)
         columnStatus.ColumnType = ColumnType.DBColumn
         columnStatus.DBIsRequired = CType(0,Boolean?)
         ' Caps Status at 50 characters, again only for a newly created column.
         columnStatus.MaxLength = 50
      End If
      ' Passing True makes the Guid column the PrimaryKey, without which Rows.Find in
      ' FindByEnvelopeSigningStatusID would throw.
      Constraints.Add(New UniqueConstraint("PK_FENSALIX_Envelope_SigningStatus", New DataColumn() {columnEnvelopeSigningStatusID}, True))
      ' Runs last so it sees the fully built column set.
      InitVars()
   End Sub

   ''' <summary>
   ''' Lets the table create FENSALIX_Envelope_SigningStatusRow objects so the typed accessors work
   ''' on every row.
   ''' </summary>
   Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New FENSALIX_Envelope_SigningStatusRow(builder)
   End Function

   ''' <summary>
   ''' Returns Nothing when no row has this key; the Guid is boxed into the single-element key array
   ''' that Rows.Find expects.
   ''' </summary>
   Public Function FindByEnvelopeSigningStatusID(ByVal EnvelopeSigningStatusID As [Guid]) As FENSALIX_Envelope_SigningStatusRow
      Return CType(Rows.Find(New Object() {EnvelopeSigningStatusID}), FENSALIX_Envelope_SigningStatusRow)
   End Function

   ''' <summary>
   ''' Shared fixed identifier, read without an instance; each read returns an equal Guid.
   ''' </summary>
   Public Shared ReadOnly Property LinkFENSALIX_EnvelopeToFENSALIX_Envelope_SigningStatus As Guid
      Get
         Return New Guid("59acba66-a607-4a21-8009-67672efb2ca0")
      End Get
   End Property

End Class
