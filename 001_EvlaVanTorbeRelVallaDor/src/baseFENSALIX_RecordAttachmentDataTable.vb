' Defines the in-memory schema for an attachment record table with seventeen typed columns and
' gives typed access to its columns and rows. The constructor passes the table name to the base
' class and then calls InitClass. InitClass reuses each column already in the table by name, or
' creates it with its type, fixed identifier GUID, required flag and length limit. It then makes
' AttachmentID the primary key and calls InitVars, which rebinds the column fields and restamps
' their metadata when the AttachmentID field no longer belongs to this table. Rows are built as
' typed rows, so FindByAttachmentID can look one up by key and cast it.
Imports EvlaVan.TorbeRel.FENSALIXData

<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_RecordAttachmentDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_RecordAttachmentRow, FENSALIX_RecordAttachmentDataTableAdapter)

#Region " Private Column Vars "
	''' <summary>
	''' Each field caches one column of this table; InitClass sets every field, InitVars may
	''' reassign them, and the column properties below return them.
	''' </summary>
	Private columnAttachmentID As FENSALIXDataColumn
	Private columnCaption As FENSALIXDataColumn
	Private columnCategories As FENSALIXDataColumn
	Private columnCreatedBy As FENSALIXDataColumn
	Private columnCreatedDate As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnFileID As FENSALIXDataColumn
	Private columnFileSize As FENSALIXDataColumn
	Private columnFileStorageType As FENSALIXDataColumn
	Private columnImageThumb As FENSALIXDataColumn
	Private columnIsConfidential As FENSALIXDataColumn
	Private columnLastModifiedBy As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnNotes As FENSALIXDataColumn
	Private columnOriginalFileName As FENSALIXDataColumn
	Private columnRowDescription As FENSALIXDataColumn
	Private columnRowPrimaryKeyValue As FENSALIXDataColumn
#End Region

	''' <summary>
	''' Handles the OnColumnChanged event.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		' Forwarding keeps the base class's column-change handling in effect for this table;
		' dropping the call would silence it.
		MyBase.OnColumnChanged(e)
	End Sub 'OnColumnChanged

#Region " Constructors "
	''' <summary>
	''' Friend, so only code in the same assembly can create this table; the base constructor runs
	''' first, so the Columns collection exists before InitClass fills it.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_RecordAttachment")
		InitClass()
	End Sub
#End Region

#Region " Public Properties - Columns "
	''' <summary>
	''' Required - Cannot be changed. This references to the DataSource table for this table.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As Guid
		Get
			' A new Guid is parsed on each call, but the value is always the same, so callers must
			' compare it by value, not by reference.
			Return New Guid("5cb8229f-911c-4379-9018-3eec5df61544")
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the AttachmentID column.
	''' </summary>
	Public ReadOnly Property AttachmentIDColumn As FENSALIXDataColumn
		Get
			' Returns the field exactly as InitClass or InitVars last left it, with no lookup; if
			' InitVars found no AttachmentID column, this returns Nothing.
			Return columnAttachmentID
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the Caption column.
	''' </summary>
	Public ReadOnly Property CaptionColumn As FENSALIXDataColumn
		Get
			Return columnCaption
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the Categories column.
	''' </summary>
	Public ReadOnly Property CategoriesColumn As FENSALIXDataColumn
		Get
			' The cached column is looked up again by name when the field is empty or the column
			' now belongs to another table, so this property follows the table's current schema
			' rather than a stale field.
			If (columnCategories Is Nothing OrElse columnCategories.Table IsNot Me) Then
				columnCategories = Me.FindColumn("Categories", True)
			End If
			Return columnCategories
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the CreatedBy column.
	''' </summary>
	Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
		Get
			' No re-lookup here: the value is whatever InitClass or InitVars last assigned.
			Return columnCreatedBy
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the CreatedDate column.
	''' </summary>
	Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
		Get
			' Same re-lookup rule as CategoriesColumn: a missing or foreign column is replaced by
			' the current one named "CreatedDate".
			If (columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me) Then
				columnCreatedDate = Me.FindColumn("CreatedDate", True)
			End If
			Return columnCreatedDate
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the DataSourceID column.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
		Get
			' Returns the cached DataSourceID column without checking which table it belongs to.
			Return columnDataSourceID
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the FileID column.
	''' </summary>
	Public ReadOnly Property FileIDColumn As FENSALIXDataColumn
		Get
			Return columnFileID
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the FileSize column.
	''' </summary>
	Public ReadOnly Property FileSizeColumn As FENSALIXDataColumn
		Get
			' Looked up again by name whenever the cached column is missing or attached to another
			' table.
			If (columnFileSize Is Nothing OrElse columnFileSize.Table IsNot Me) Then
				columnFileSize = Me.FindColumn("FileSize", True)
			End If
			Return columnFileSize
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the FileStorageType column.
	''' </summary>
	Public ReadOnly Property FileStorageTypeColumn As FENSALIXDataColumn
		Get
			If (columnFileStorageType Is Nothing OrElse columnFileStorageType.Table IsNot Me) Then
				columnFileStorageType = Me.FindColumn("FileStorageType", True)
			End If
			Return columnFileStorageType
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the ImageThumb column.
	''' </summary>
	Public ReadOnly Property ImageThumbColumn As FENSALIXDataColumn
		Get
			' Same re-lookup rule; this column holds the thumbnail as a byte array.
			If (columnImageThumb Is Nothing OrElse columnImageThumb.Table IsNot Me) Then
				columnImageThumb = Me.FindColumn("ImageThumb", True)
			End If
			Return columnImageThumb
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the IsConfidential column.
	''' </summary>
	Public ReadOnly Property IsConfidentialColumn As FENSALIXDataColumn
		Get
			' Returns the cached field directly, so it reflects only the last InitClass or
			' InitVars assignment.
			Return columnIsConfidential
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the LastModifiedBy column.
	''' </summary>
	Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
		Get
			If (columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me) Then
				columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
			End If
			Return columnLastModifiedBy
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the LastModifiedDate column.
	''' </summary>
	Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
		Get
			' Re-resolved by name on demand, like the other audit columns CreatedDate and
			' LastModifiedBy.
			If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then
				columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
			End If
			Return columnLastModifiedDate
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the Notes column.
	''' </summary>
	Public ReadOnly Property NotesColumn As FENSALIXDataColumn
		Get
			If (columnNotes Is Nothing OrElse columnNotes.Table IsNot Me) Then
				columnNotes = Me.FindColumn("Notes", True)
			End If
			Return columnNotes
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the OriginalFileName column.
	''' </summary>
	Public ReadOnly Property OriginalFileNameColumn As FENSALIXDataColumn
		Get
			' Re-resolved by name when the cached column is missing or was moved to a different
			' table.
			If (columnOriginalFileName Is Nothing OrElse columnOriginalFileName.Table IsNot Me) Then
				columnOriginalFileName = Me.FindColumn("OriginalFileName", True)
			End If
			Return columnOriginalFileName
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the RowDescription column.
	''' </summary>
	Public ReadOnly Property RowDescriptionColumn As FENSALIXDataColumn
		Get
			' No re-lookup; the cached RowDescription column is returned as is.
			Return columnRowDescription
		End Get
	End Property

	''' <summary>
	'''  Referencing column for the RowPrimaryKeyValue column.
	''' </summary>
	Public ReadOnly Property RowPrimaryKeyValueColumn As FENSALIXDataColumn
		Get
			' Returns the cached field set by InitClass or InitVars, with no check of its table.
			Return columnRowPrimaryKeyValue
		End Get
	End Property
#End Region

	''' <summary>
	''' Called after a schema refresh to refresh the local references to the Columns.
	''' </summary>
	Public Overrides Sub InitVars()
		' Only the AttachmentID column is checked: while it still belongs to this table nothing
		' below runs, and every other field keeps its current binding.
		If columnAttachmentID.Table IsNot Me Then
			' The string indexer of Columns returns Nothing for an absent name, so each block
			' below assigns only when the column exists and otherwise leaves its field Nothing.
			columnAttachmentID = CType(Columns("AttachmentID"), FENSALIXDataColumn)
			If columnAttachmentID IsNot Nothing Then
				' Each GUID here must equal the one used for the same column in InitClass, so a
				' column read in from a dataset gets the same identity as a newly created one.
				columnAttachmentID.DataSourceColumnID = New Guid("0e59aa77-e1a8-4882-b35b-3f441c8bdc5f")
				columnAttachmentID.ColumnType = ColumnType.DBColumn
				columnAttachmentID.DBIsRequired = True
			End If
			' InitVars sets only the identifier, column type and required flag; it does not touch
			' MaxLength or AllowDBNull.
			columnCaption = DirectCast(Columns("Caption"), FENSALIXDataColumn)
			If columnCaption IsNot Nothing Then
				columnCaption.DataSourceColumnID = New Guid("eac271ca-1bea-4493-9ac1-76c842c95c87")
				columnCaption.ColumnType = ColumnType.DBColumn
				columnCaption.DBIsRequired = True
			End If
			columnCategories = DirectCast(Columns("Categories"), FENSALIXDataColumn)
			If columnCategories IsNot Nothing Then
				columnCategories.DataSourceColumnID = New Guid("c9228d3a-2548-4b16-94a0-8e7e0b2dab86")
				columnCategories.ColumnType = ColumnType.DBColumn
				columnCategories.DBIsRequired = False
			End If
			columnCreatedBy = DirectCast(Columns("CreatedBy"), FENSALIXDataColumn)
			If columnCreatedBy IsNot Nothing Then
				columnCreatedBy.DataSourceColumnID = New Guid("d25fa03d-7c9b-44ac-86ea-b7e07d205102")
				columnCreatedBy.ColumnType = ColumnType.DBColumn
				columnCreatedBy.DBIsRequired = False
			End If
			columnCreatedDate = DirectCast(Columns("CreatedDate"), FENSALIXDataColumn)
			If columnCreatedDate IsNot Nothing Then
				columnCreatedDate.DataSourceColumnID = New Guid("6306aaae-2b3e-4a30-9030-3bf3bec4ab01")
				columnCreatedDate.ColumnType = ColumnType.DBColumn
				columnCreatedDate.DBIsRequired = False
			End If
			' Seven columns are stamped as required here: AttachmentID, Caption, DataSourceID,
			' FileID, IsConfidential, RowDescription and RowPrimaryKeyValue.
			columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
			If columnDataSourceID IsNot Nothing Then
				columnDataSourceID.DataSourceColumnID = New Guid("2a964dff-7a43-4447-9429-93f819386c7b")
				columnDataSourceID.ColumnType = ColumnType.DBColumn
				columnDataSourceID.DBIsRequired = True
			End If
			columnFileID = DirectCast(Columns("FileID"), FENSALIXDataColumn)
			If columnFileID IsNot Nothing Then
				columnFileID.DataSourceColumnID = New Guid("0f0853e2-9b7e-43c7-a1a4-0041cefb9804")
				columnFileID.ColumnType = ColumnType.DBColumn
				columnFileID.DBIsRequired = True
			End If
			columnFileSize = DirectCast(Columns("FileSize"), FENSALIXDataColumn)
			If columnFileSize IsNot Nothing Then
				columnFileSize.DataSourceColumnID = New Guid("dbde35db-a7cf-4236-8318-17cc13fb4ed7")
				columnFileSize.ColumnType = ColumnType.DBColumn
				columnFileSize.DBIsRequired = False
			End If
			columnFileStorageType = DirectCast(Columns("FileStorageType"), FENSALIXDataColumn)
			If columnFileStorageType IsNot Nothing Then
				columnFileStorageType.DataSourceColumnID = New Guid("7bcb134d-8f9f-44e9-9f08-3b225863aa56")
				columnFileStorageType.ColumnType = ColumnType.DBColumn
				columnFileStorageType.DBIsRequired = False
			End If
			columnImageThumb = DirectCast(Columns("ImageThumb"), FENSALIXDataColumn)
			If columnImageThumb IsNot Nothing Then
				columnImageThumb.DataSourceColumnID = New Guid("adb111ed-242f-4490-9812-7b52b1f407c1")
				columnImageThumb.ColumnType = ColumnType.DBColumn
				columnImageThumb.DBIsRequired = False
			End If
			' IsConfidential is a required Boolean, so a row is expected to carry an explicit True
			' or False.
			columnIsConfidential = DirectCast(Columns("IsConfidential"), FENSALIXDataColumn)
			If columnIsConfidential IsNot Nothing Then
				columnIsConfidential.DataSourceColumnID = New Guid("0f70db67-59b7-4d2e-a88a-831520be33f2")
				columnIsConfidential.ColumnType = ColumnType.DBColumn
				columnIsConfidential.DBIsRequired = True
			End If
			columnLastModifiedBy = DirectCast(Columns("LastModifiedBy"), FENSALIXDataColumn)
			If columnLastModifiedBy IsNot Nothing Then
				columnLastModifiedBy.DataSourceColumnID = New Guid("2f5153b3-e974-446a-b8fc-f22fa30954bc")
				columnLastModifiedBy.ColumnType = ColumnType.DBColumn
				columnLastModifiedBy.DBIsRequired = False
			End If
			columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
			If columnLastModifiedDate IsNot Nothing Then
				columnLastModifiedDate.DataSourceColumnID = New Guid("d1fd3239-bf94-4e17-92d8-992af80b15e6")
				columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				columnLastModifiedDate.DBIsRequired = False
			End If
			columnNotes = DirectCast(Columns("Notes"), FENSALIXDataColumn)
			If columnNotes IsNot Nothing Then
				columnNotes.DataSourceColumnID = New Guid("c6aec314-9499-48e9-9fcf-8893c3e033d1")
				columnNotes.ColumnType = ColumnType.DBColumn
				columnNotes.DBIsRequired = False
			End If
			columnOriginalFileName = DirectCast(Columns("OriginalFileName"), FENSALIXDataColumn)
			If columnOriginalFileName IsNot Nothing Then
				columnOriginalFileName.DataSourceColumnID = New Guid("d7702812-845e-4c91-966a-f7b21ce1765f")
				columnOriginalFileName.ColumnType = ColumnType.DBColumn
				columnOriginalFileName.DBIsRequired = False
			End If
			columnRowDescription = DirectCast(Columns("RowDescription"), FENSALIXDataColumn)
			If columnRowDescription IsNot Nothing Then
				columnRowDescription.DataSourceColumnID = New Guid("8761cb58-a1b9-4287-990a-9e39e3361457")
				columnRowDescription.ColumnType = ColumnType.DBColumn
				columnRowDescription.DBIsRequired = True
			End If
			' Last block: after it, each of the seventeen fields holds either the matching column
			' of this table or Nothing.
			columnRowPrimaryKeyValue = DirectCast(Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
			If columnRowPrimaryKeyValue IsNot Nothing Then
				columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("25129f45-ae6c-4fc5-9730-f86d1333f0b2")
				columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
				columnRowPrimaryKeyValue.DBIsRequired = True
			End If
		End If
	End Sub 'InitVars

	''' <summary>
	''' Used to instantiate the class.  This is typically called when a Dataset is read into the system.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True 'If the schema is different than current and a column is not in the schema, then remove it.
		' A column that already exists under this name is reused as is; only when none is found is
		' a new one created and configured in the If block.
		columnAttachmentID = MyBase.FindColumn("AttachmentID", False)
		If columnAttachmentID Is Nothing Then
			columnAttachmentID = New FENSALIXDataColumn("AttachmentID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("0e59aa77-e1a8-4882-b35b-3f441c8bdc5f"))
			Me.Columns.Add(columnAttachmentID)
			columnAttachmentID.ColumnType = ColumnType.DBColumn
			columnAttachmentID.DBIsRequired = True
			' Of the created columns, only AttachmentID sets AllowDBNull to False, so only it is
			' stopped from holding nulls; for the other required columns DBIsRequired is a flag
			' not checked here.
			columnAttachmentID.AllowDBNull = False
		End If
		columnCaption = MyBase.FindColumn("Caption", False)
		If columnCaption Is Nothing Then
			columnCaption = New FENSALIXDataColumn("Caption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("eac271ca-1bea-4493-9ac1-76c842c95c87"))
			Me.Columns.Add(columnCaption)
			columnCaption.ColumnType = ColumnType.DBColumn
			columnCaption.DBIsRequired = True
			' ADO.NET enforces MaxLength on string columns, so setting a Caption of 256 characters
			' raises an ArgumentException while 255 is accepted.
			columnCaption.MaxLength = 255
		End If
		columnCategories = MyBase.FindColumn("Categories", False)
		If columnCategories Is Nothing Then
			columnCategories = New FENSALIXDataColumn("Categories", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("c9228d3a-2548-4b16-94a0-8e7e0b2dab86"))
			Me.Columns.Add(columnCategories)
			columnCategories.ColumnType = ColumnType.DBColumn
			columnCategories.DBIsRequired = False
			columnCategories.MaxLength = 255
		End If
		columnCreatedBy = MyBase.FindColumn("CreatedBy", False)
		If columnCreatedBy Is Nothing Then
			columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d25fa03d-7c9b-44ac-86ea-b7e07d205102"))
			Me.Columns.Add(columnCreatedBy)
			columnCreatedBy.ColumnType = ColumnType.DBColumn
			columnCreatedBy.DBIsRequired = False
			' User names in CreatedBy are capped at 50 characters, as is LastModifiedBy further
			' down.
			columnCreatedBy.MaxLength = 50
		End If
		columnCreatedDate = MyBase.FindColumn("CreatedDate", False)
		If columnCreatedDate Is Nothing Then
			columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("6306aaae-2b3e-4a30-9030-3bf3bec4ab01"))
			Me.Columns.Add(columnCreatedDate)
			columnCreatedDate.ColumnType = ColumnType.DBColumn
			columnCreatedDate.DBIsRequired = False
		End If
		columnDataSourceID = MyBase.FindColumn("DataSourceID", False)
		If columnDataSourceID Is Nothing Then
			columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("2a964dff-7a43-4447-9429-93f819386c7b"))
			Me.Columns.Add(columnDataSourceID)
			columnDataSourceID.ColumnType = ColumnType.DBColumn
			columnDataSourceID.DBIsRequired = True
		End If
		columnFileID = MyBase.FindColumn("FileID", False)
		If columnFileID Is Nothing Then
			columnFileID = New FENSALIXDataColumn("FileID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("0f0853e2-9b7e-43c7-a1a4-0041cefb9804"))
			Me.Columns.Add(columnFileID)
			columnFileID.ColumnType = ColumnType.DBColumn
			columnFileID.DBIsRequired = True
		End If
		columnFileSize = MyBase.FindColumn("FileSize", False)
		If columnFileSize Is Nothing Then
			' FileSize is an Int64, so sizes above the Int32 limit of 2,147,483,647 still fit.
			columnFileSize = New FENSALIXDataColumn("FileSize", GetType(System.Int64), Nothing, System.Data.MappingType.Element, New Guid("dbde35db-a7cf-4236-8318-17cc13fb4ed7"))
			Me.Columns.Add(columnFileSize)
			columnFileSize.ColumnType = ColumnType.DBColumn
			columnFileSize.DBIsRequired = False
		End If
		columnFileStorageType = MyBase.FindColumn("FileStorageType", False)
		If columnFileStorageType Is Nothing Then
			' Only the Int32 type is fixed here; this class gives no meaning to the storage type
			' values.
			columnFileStorageType = New FENSALIXDataColumn("FileStorageType", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("7bcb134d-8f9f-44e9-9f08-3b225863aa56"))
			Me.Columns.Add(columnFileStorageType)
			columnFileStorageType.ColumnType = ColumnType.DBColumn
			columnFileStorageType.DBIsRequired = False
		End If
		columnImageThumb = MyBase.FindColumn("ImageThumb", False)
		If columnImageThumb Is Nothing Then
			' The thumbnail is stored as raw bytes; nothing here checks its format or size.
			columnImageThumb = New FENSALIXDataColumn("ImageThumb", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New Guid("adb111ed-242f-4490-9812-7b52b1f407c1"))
			Me.Columns.Add(columnImageThumb)
			columnImageThumb.ColumnType = ColumnType.DBColumn
			columnImageThumb.DBIsRequired = False
		End If
		columnIsConfidential = MyBase.FindColumn("IsConfidential", False)
		If columnIsConfidential Is Nothing Then
			columnIsConfidential = New FENSALIXDataColumn("IsConfidential", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("0f70db67-59b7-4d2e-a88a-831520be33f2"))
			Me.Columns.Add(columnIsConfidential)
			columnIsConfidential.ColumnType = ColumnType.DBColumn
			columnIsConfidential.DBIsRequired = True
		End If
		columnLastModifiedBy = MyBase.FindColumn("LastModifiedBy", False)
		If columnLastModifiedBy Is Nothing Then
			columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2f5153b3-e974-446a-b8fc-f22fa30954bc"))
			Me.Columns.Add(columnLastModifiedBy)
			columnLastModifiedBy.ColumnType = ColumnType.DBColumn
			columnLastModifiedBy.DBIsRequired = False
			columnLastModifiedBy.MaxLength = 50
		End If
		columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", False)
		If columnLastModifiedDate Is Nothing Then
			columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("d1fd3239-bf94-4e17-92d8-992af80b15e6"))
			Me.Columns.Add(columnLastModifiedDate)
			columnLastModifiedDate.ColumnType = ColumnType.DBColumn
			columnLastModifiedDate.DBIsRequired = False
		End If
		columnNotes = MyBase.FindColumn("Notes", False)
		If columnNotes Is Nothing Then
			' Notes sets no MaxLength, so the ADO.NET default of -1 applies and its length is not
			' limited.
			columnNotes = New FENSALIXDataColumn("Notes", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("c6aec314-9499-48e9-9fcf-8893c3e033d1"))
			Me.Columns.Add(columnNotes)
			columnNotes.ColumnType = ColumnType.DBColumn
			columnNotes.DBIsRequired = False
		End If
		columnOriginalFileName = MyBase.FindColumn("OriginalFileName", False)
		If columnOriginalFileName Is Nothing Then
			columnOriginalFileName = New FENSALIXDataColumn("OriginalFileName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d7702812-845e-4c91-966a-f7b21ce1765f"))
			Me.Columns.Add(columnOriginalFileName)
			columnOriginalFileName.ColumnType = ColumnType.DBColumn
			columnOriginalFileName.DBIsRequired = False
			columnOriginalFileName.MaxLength = 255
		End If
		columnRowDescription = MyBase.FindColumn("RowDescription", False)
		If columnRowDescription Is Nothing Then
			columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("8761cb58-a1b9-4287-990a-9e39e3361457"))
			Me.Columns.Add(columnRowDescription)
			columnRowDescription.ColumnType = ColumnType.DBColumn
			columnRowDescription.DBIsRequired = True
			columnRowDescription.MaxLength = 255
		End If
		columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", False)
		If columnRowPrimaryKeyValue Is Nothing Then
			' RowPrimaryKeyValue is a string capped at 100 characters, not a Guid, so keys of any
			' type must be stored as text.
			columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("25129f45-ae6c-4fc5-9730-f86d1333f0b2"))
			Me.Columns.Add(columnRowPrimaryKeyValue)
			columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
			columnRowPrimaryKeyValue.DBIsRequired = True
			columnRowPrimaryKeyValue.MaxLength = 100
		End If
		' Marking this unique constraint as the primary key is what lets Rows.Find in
		' FindByAttachmentID work; without a primary key ADO.NET throws MissingPrimaryKeyException
		' there, and duplicate AttachmentID values are rejected when rows are added.
		Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_RecordAttachment", New DataColumn() {columnAttachmentID}, True))
		' Called last because its guard reads columnAttachmentID.Table, which must be assigned
		' first.
		Me.InitVars()
	End Sub 'InitClass

	''' <summary>
	'''  Used to instantiate a DataRow object.
	''' </summary>
	''' <remarks>This is not meant to be called directly.</remarks>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
		' ADO.NET calls this for every new row, so every row in this table is a
		' FENSALIX_RecordAttachmentRow. That is what makes the DirectCast in
		' FindByAttachmentID hold.
		Return New FENSALIX_RecordAttachmentRow(builder)
	End Function 'NewRowFromBuilder

	''' <summary>
	'''  Allows access to a specific row based on its primary key.
	''' </summary>
	Public Function FindByAttachmentID(ByVal AttachmentID As System.Guid) As FENSALIX_RecordAttachmentRow
		' The key array has one element to match the single-column primary key; when no row has
		' that AttachmentID, Find returns Nothing, and DirectCast passes Nothing through, so
		' callers must check for it.
		Return DirectCast(Rows.Find(New Object() {AttachmentID}), FENSALIX_RecordAttachmentRow)
	End Function 'FindByAttachmentID

#Region " Related Data "

	''' <summary>
	''' The ID of the link from FENSALIX_RecordAttachment to FENSALIX_DataSource.
	''' </summary>
	''' <remarks>This is a fixed value.</remarks>
	Public Shared ReadOnly Property LinkFENSALIX_RecordAttachmentToFENSALIX_DataSource() As Guid
		Get
			' Shared and fixed, so the relation ID is available without a table instance; a new
			' Guid is built per call with the same value.
			Return New Guid("57ee885c-b909-40e5-bc7b-f583d0c2b8e5")
		End Get
	End Property

	''' <summary>
	''' The ID of the link from FENSALIX_RecordAttachment to FENSALIX_File.
	''' </summary>
	''' <remarks>This is a fixed value.</remarks>
	Public Shared ReadOnly Property LinkFENSALIX_RecordAttachmentToFENSALIX_File() As Guid
		Get
			' Fixed relation ID for the FileID link; compare it by value, like the other link IDs.
			Return New Guid("7cf21410-2ab3-45ea-822b-35a4a79e38f7")
		End Get
	End Property

	''' <summary>
	''' The ID of the link from FENSALIX_ListItem to FENSALIX_RecordAttachment.
	''' </summary>
	''' <remarks>This is a fixed value.</remarks>
	Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_RecordAttachment() As Guid
		Get
			' Unlike the two links above, this relation is named from ListItem toward this table;
			' the value is fixed like the others.
			Return New Guid("864a2e20-9b68-40e9-9b20-9e4f25319028")
		End Get
	End Property

#End Region

End Class 'baseFENSALIX_RecordAttachmentDataTable
