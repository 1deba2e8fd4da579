' Defines the typed lookup table for document statuses and its row class, with two columns: an
' integer DocumentStatusID that is the primary key and a Description of at most 50 characters. The
' base table's constructor names the table and calls InitClass, which reuses or creates both
' columns, adds the key constraint and then calls InitVars to stamp column metadata. Rows are
' built as FENSALIX_DocumentStatusRow through NewRowFromBuilder and read back by key through
' FindByDocumentStatusID. The derived class is where custom behaviour goes, and its overrides for
' default values and linked columns are left empty.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Extension class over the generated base. Add custom behavior here rather than in
''' baseFENSALIX_DocumentStatusDataTable.
''' </summary>
Public Class FENSALIX_DocumentStatusDataTable
	Inherits baseFENSALIX_DocumentStatusDataTable

   ''' <summary>
   ''' Obsolete so that callers use FENSALIXObjectFactory instead of constructing the table
   ''' directly.
   ''' </summary>
   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
     MyBase.New()
   End Sub

   ''' <summary>
   ''' Runs the same base constructor as the public one and never reads the Boolean; the only
   ''' difference is that this overload lacks the Obsolete attribute.
   ''' </summary>
   Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
     MyBase.New()
   End Sub
   'BEGIN Public Functions
   Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
     MyBase.JustBuiltSelectCommandText(CommandText)
   End Sub

   ''' <summary>
   ''' The body is empty, so new rows of this table get no default values from metadata here.
   ''' </summary>
   Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
   End Sub
   ''' <summary>
   ''' Also empty, so no linked columns are filled in for rows of this table.
   ''' </summary>
   Public Overrides Sub SetLinkedColumns(ByVal Row As TorbeRel.VallaDor.FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As TorbeRel.VallaDor.CCCDataColumn, ByVal LinkedColumnsNeeded() As TorbeRel.VallaDor.CCCDataColumn)

   End Sub

   'END Public Functions

 End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DocumentStatusDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DocumentStatusRow, FENSALIXDataTableAdapter)

   Private columnDescription As FENSALIXDataColumn
   Private columnDocumentStatusID As FENSALIXDataColumn

   Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
     MyBase.OnColumnChanged(e)
   End Sub

   ''' <summary>
   ''' Passes the table name to the base and then builds the columns and the key, so the table is
   ''' usable as soon as it is constructed.
   ''' </summary>
   Friend Sub New()
     MyBase.New("FENSALIX_DocumentStatus")
     Me.InitClass
   End Sub

   ''' <summary>
   ''' A new Guid object is made on each call, but it always holds the same value, so callers can
   ''' compare results by value.
   ''' </summary>
   Public Overrides ReadOnly Property DataSourceID() As Guid
   Get
       Return New Guid("874e6002-b916-46fd-a074-b1795f758b17")
   End Get
   End Property


   Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
     Get
       Return Me.columnDescription
     End Get
   End Property
     
 
   Public ReadOnly Property DocumentStatusIDColumn() As FENSALIXDataColumn
     Get
       Return Me.columnDocumentStatusID
     End Get
   End Property
     
 
   ''' <summary>
   ''' Re-reads both column fields by name only when the cached Description column belongs to
   ''' another table, and reapplies their column IDs, types and required flags. It reads
   ''' columnDescription.Table before anything else, so columnDescription must already be set, which
   ''' InitClass does before calling this.
   ''' </summary>
   Public Overrides Sub InitVars()
     If (Not (Me.columnDescription.Table Is Me)) Then
       Me.columnDescription = CType(Me.Columns("Description"),FENSALIXDataColumn)
       If (Not (Me.columnDescription) Is Nothing) Then
         Me.columnDescription.DataSourceColumnID = New Guid("2ee6ec0a-cb12-42f4-9cc5-914b28632d9d")
         Me.columnDescription.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType)
         Me.columnDescription.DBIsRequired = New Boolean?(CType(0,Boolean))
       End If
       Me.columnDocumentStatusID = CType(Me.Columns("DocumentStatusID"),FENSALIXDataColumn)
       If (Not (Me.columnDocumentStatusID) Is Nothing) Then
         Me.columnDocumentStatusID.DataSourceColumnID = New Guid("58bca20c-ba41-4d18-b700-483ca9b104a1")
         Me.columnDocumentStatusID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType)
         Me.columnDocumentStatusID.DBIsRequired = New Boolean?(CType(1,Boolean))
       End If
     End If
   End Sub

   ''' <summary>
   ''' Each column is looked up first and created only if it is missing, so a column that already
   ''' exists keeps its own settings. The columns have to exist before the key constraint that
   ''' refers to DocumentStatusID can be added.
   ''' </summary>
   Private Sub InitClass()
     Me.CanRemoveColumnsNotNeeded = true
     Me.columnDescription = MyBase.FindColumn("Description",false)
     If (Me.columnDescription Is Nothing) Then
       Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2ee6ec0a-cb12-42f4-9cc5-914b28632d9d"))
       Me.Columns.Add(Me.columnDescription)
       Me.columnDescription.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType)
       Me.columnDescription.DBIsRequired = New Boolean?(CType(0,Boolean))
       ' Only applies when the column is created here.
       Me.columnDescription.MaxLength = 50
     End If
     Me.columnDocumentStatusID = MyBase.FindColumn("DocumentStatusID",false)
     If (Me.columnDocumentStatusID Is Nothing) Then
       Me.columnDocumentStatusID = New FENSALIXDataColumn("DocumentStatusID", GetType(Int32), Nothing, System.Data.MappingType.Element, New Guid("58bca20c-ba41-4d18-b700-483ca9b104a1"))
       Me.Columns.Add(Me.columnDocumentStatusID)
       Me.columnDocumentStatusID.ColumnType = CType(1, Global.EvlaVan.TorbeRel.VallaDor.ColumnType)
       Me.columnDocumentStatusID.DBIsRequired = New Boolean?(CType(1,Boolean))
       Me.columnDocumentStatusID.AllowDBNull = false
     End If
     ' Passing True makes this the primary key, which Rows.Find in FindByDocumentStatusID depends
     ' on.
     Dim UniqueConst As UniqueConstraint = New UniqueConstraint("PK_FENSALIX_DocumentStatus", New DataColumn(){Me.columnDocumentStatusID}, true)
     Me.Constraints.Add(UniqueConst)
     Me.InitVars
   End Sub

   Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
     Return New FENSALIX_DocumentStatusRow(builder)
   End Function

   Public Function FindByDocumentStatusID(ByVal DocumentStatusID As Int32) As FENSALIX_DocumentStatusRow
     ' Returns Nothing when no row has the key, so FindByDocumentStatusID(3) gives the row whose
     ' DocumentStatusID is 3 or nothing.
     Return CType(Me.Rows.Find(New Object() {DocumentStatusID}),FENSALIX_DocumentStatusRow)
   End Function
   Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DocumentStatus As Guid
   Get
     Return New Guid("2d1fb550-fa7a-43d6-9da1-494794d2ee24")
   End Get
   End Property
   ''' <summary>
   ''' The document table's DocumentStatusID property is typed as the DocumentStatus enum, while
   ''' this table stores the same key as Int32.
   ''' </summary>
   Public Shared ReadOnly Property LinkFENSALIX_DocumentToFENSALIX_DocumentStatus As Guid
   Get
     Return New Guid("d7f9608a-8d1a-4f1f-9395-69d57e266d86")
   End Get
   End Property
 End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DocumentStatusRow
  'BEGIN Public properties
  '===============================
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DocumentStatusDataTable)

   Protected Friend Sub New(ByVal rb As DataRowBuilder)
     MyBase.New(rb)
   End Sub

   Public Property Description() As String
   Get
     Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
   End Get
   Set(ByVal Value As String)
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DescriptionColumn,Value)
   End Set
   End Property
 

   ''' <summary>
   ''' Typed as nullable even though the column disallows DBNull, so a row that was never given an
   ''' ID reads back as no value.
   ''' </summary>
   Public Property DocumentStatusID() As Nullable(Of Int32)
   Get
     Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Int32))(GetItemData(Table.DocumentStatusIDColumn))
   End Get
   Set(ByVal Value As Nullable(Of Int32))
     FENSALIXDataSetLibrary.SetRowItemData(Me,Table.DocumentStatusIDColumn,Value)
   End Set
   End Property
 

   
End Class
