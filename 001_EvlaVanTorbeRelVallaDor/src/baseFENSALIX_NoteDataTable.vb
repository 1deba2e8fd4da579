''' <summary>
''' Defines a typed data table for note records with twenty columns: strings, GUIDs, dates, one
''' integer and three Booleans, keyed on NoteID. The constructor passes the table name to the base
''' and then calls InitClass. InitClass creates and adds every column with its GUID, DBColumn type,
''' DBIsRequired flag and any string length limit, adds the primary-key constraint, and ends by
''' calling InitVars. InitVars, and about half of the column properties, re-read the cached column
''' fields from Columns by name when those fields belong to another table. Rows are always built as
''' FENSALIX_NoteRow and are looked up by key with FindByNoteID, and the debugger steps over this
''' class's code.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_NoteDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_NoteRow, FENSALIX_NoteDataTableAdapter)
  
  ''' <summary>
  ''' Each field caches one column of this table. InitClass creates and stores them, InitVars
  ''' re-points them by name when the first one belongs to another table, and the lazy getters
  ''' refresh their own field when it is Nothing or owned by another instance.
  ''' </summary>
  Private columnAssignedSystemUserName As FENSALIXDataColumn
  Private columnAssignedToSystemUserID As FENSALIXDataColumn
  Private columnCategories As FENSALIXDataColumn
  Private columnColour As FENSALIXDataColumn
  Private columnCompleteDate As FENSALIXDataColumn
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnDataSource As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnDueDate As FENSALIXDataColumn
  Private columnIsAlert As FENSALIXDataColumn
  Private columnIsComplete As FENSALIXDataColumn
  Private columnIsConfidential As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnNote As FENSALIXDataColumn
  Private columnNoteID As FENSALIXDataColumn
  Private columnNoteInfo As FENSALIXDataColumn
  Private columnRowDescription As FENSALIXDataColumn
  Private columnRowPrimaryKeyValue As FENSALIXDataColumn
  
  ''' <summary>
  ''' This override only forwards to the base class, so column-change handling is left entirely to
  ''' FENSALIXTypedDataTableBase.
  ''' </summary>
  Protected Overloads Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
  
  ''' <summary>
  ''' Only code in this assembly can create the table. The name passed to the base must stay
  ''' "FENSALIX_Note", the table name used throughout this type.
  ''' </summary>
  Friend Sub New()
    ' The base table must exist before InitClass runs, because InitClass adds to MyBase.Columns
    ' and to Constraints.
    MyBase.New("FENSALIX_Note")
    ' InitClass builds the whole schema here, so a table from this constructor has all twenty
    ' columns and the NoteID key before any caller can add rows.
    InitClass
  End Sub
  
  ''' <summary>
  ''' This is the table's own fixed GUID, not a row value; the DataSourceID column holds per-row
  ''' GUIDs. The literal is rebuilt on each call, but Guid is a structure, so every call returns an
  ''' equal value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As Global.System.Guid
    Get
      Return New Global.System.Guid("3c720795-5a6c-4189-8deb-aa8095571d50")
    End Get
  End Property
  
  Public ReadOnly Property AssignedSystemUserNameColumn() As FENSALIXDataColumn
    Get
      ' The field is looked up again only when it is empty or its Table is not this instance. A
      ' field that still holds another table's column fails the Table IsNot Me test and is
      ' replaced by the column of the same name found through the base FindColumn.
      If (Me.columnAssignedSystemUserName Is Nothing OrElse Me.columnAssignedSystemUserName.Table IsNot Me) Then
        Me.columnAssignedSystemUserName = Me.FindColumn("AssignedSystemUserName", True)
      End If
      Return Me.columnAssignedSystemUserName
    End Get
  End Property
  
  Public ReadOnly Property AssignedToSystemUserIDColumn() As FENSALIXDataColumn
    Get
      If (Me.columnAssignedToSystemUserID Is Nothing OrElse Me.columnAssignedToSystemUserID.Table IsNot Me) Then
        Me.columnAssignedToSystemUserID = Me.FindColumn("AssignedToSystemUserID", True)
      End If
      Return Me.columnAssignedToSystemUserID
    End Get
  End Property
  
  Public ReadOnly Property CategoriesColumn() As FENSALIXDataColumn
    Get
      If (Me.columnCategories Is Nothing OrElse Me.columnCategories.Table IsNot Me) Then
        Me.columnCategories = Me.FindColumn("Categories", True)
      End If
      Return Me.columnCategories
    End Get
  End Property
  
  Public ReadOnly Property ColourColumn() As FENSALIXDataColumn
    Get
      If (Me.columnColour Is Nothing OrElse Me.columnColour.Table IsNot Me) Then
        Me.columnColour = Me.FindColumn("Colour", True)
      End If
      Return Me.columnColour
    End Get
  End Property
  
  Public ReadOnly Property CompleteDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnCompleteDate Is Nothing OrElse Me.columnCompleteDate.Table IsNot Me) Then
        Me.columnCompleteDate = Me.FindColumn("CompleteDate", True)
      End If
      Return Me.columnCompleteDate
    End Get
  End Property
  
  ''' <summary>
  ''' Unlike the lazy getters, this property returns the field as it stands, with no lookup. The
  ''' same holds for CreatedDate, DataSource, IsAlert, IsComplete, IsConfidential, Note, NoteID and
  ''' RowDescription, so their value is whatever InitClass or InitVars last stored.
  ''' </summary>
  Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
    Get
      Return Me.columnCreatedBy
    End Get
  End Property
  
  Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
    Get
      Return Me.columnCreatedDate
    End Get
  End Property
  
  Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDataSource
    End Get
  End Property
  
  ''' <summary>
  ''' Same refresh pattern as the other lazy getters. The column it returns holds a GUID per row,
  ''' which is separate from the table-wide DataSourceID property.
  ''' </summary>
  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      If (Me.columnDataSourceID Is Nothing OrElse Me.columnDataSourceID.Table IsNot Me) Then
        Me.columnDataSourceID = Me.FindColumn("DataSourceID", True)
      End If
      Return Me.columnDataSourceID
    End Get
  End Property
  
  Public ReadOnly Property DueDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnDueDate Is Nothing OrElse Me.columnDueDate.Table IsNot Me) Then
        Me.columnDueDate = Me.FindColumn("DueDate", True)
      End If
      Return Me.columnDueDate
    End Get
  End Property
  
  Public ReadOnly Property IsAlertColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsAlert
    End Get
  End Property
  
  Public ReadOnly Property IsCompleteColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsComplete
    End Get
  End Property
  
  Public ReadOnly Property IsConfidentialColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsConfidential
    End Get
  End Property
  
  Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
    Get
      If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
        Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
      End If
      Return Me.columnLastModifiedBy
    End Get
  End Property
  
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
        Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property
  
  Public ReadOnly Property NoteColumn() As FENSALIXDataColumn
    Get
      Return Me.columnNote
    End Get
  End Property
  
  Public ReadOnly Property NoteIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnNoteID
    End Get
  End Property
  
  Public ReadOnly Property NoteInfoColumn() As FENSALIXDataColumn
    Get
      If (Me.columnNoteInfo Is Nothing OrElse Me.columnNoteInfo.Table IsNot Me) Then
        Me.columnNoteInfo = Me.FindColumn("NoteInfo", True)
      End If
      Return Me.columnNoteInfo
    End Get
  End Property
  
  Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
    Get
      Return Me.columnRowDescription
    End Get
  End Property
  
  Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
    Get
      If (Me.columnRowPrimaryKeyValue Is Nothing OrElse Me.columnRowPrimaryKeyValue.Table IsNot Me) Then
        Me.columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", True)
      End If
      Return Me.columnRowPrimaryKeyValue
    End Get
  End Property
  
  ''' <summary>
  ''' Rebinds every column field to this table's own Columns collection and reapplies each column's
  ''' GUID, column type and DBIsRequired flag. MaxLength and AllowDBNull are set only in InitClass,
  ''' not on this path.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The whole body is gated on one field, which stands for all twenty. When called at the end of
    ' InitClass, that field holds a column that was just added to this table, so Table is Me and
    ' nothing runs. When the test passes, each field is read from Columns by name, and a missing
    ' name gives Nothing, which the If guards skip.
    If (Me.columnAssignedSystemUserName.Table IsNot Me) Then
      Me.columnAssignedSystemUserName = CType(Me.Columns("AssignedSystemUserName"),FENSALIXDataColumn)
      If (Not(Me.columnAssignedSystemUserName) Is Nothing) Then
        ' These GUIDs must match the ones passed to the constructors in InitClass. If one of them
        ' is changed without the other, the column ends up with a different DataSourceColumnID
        ' depending on which path set it last.
        Me.columnAssignedSystemUserName.DataSourceColumnID = New Global.System.Guid("135f9d12-58d8-40c2-ab56-a511adfa37e1")
        Me.columnAssignedSystemUserName.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnAssignedSystemUserName.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnAssignedToSystemUserID = CType(Me.Columns("AssignedToSystemUserID"),FENSALIXDataColumn)
      If (Not(Me.columnAssignedToSystemUserID) Is Nothing) Then
        Me.columnAssignedToSystemUserID.DataSourceColumnID = New Global.System.Guid("a8bf5789-0a0a-49a9-8135-443caf745f51")
        Me.columnAssignedToSystemUserID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnAssignedToSystemUserID.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnCategories = CType(Me.Columns("Categories"),FENSALIXDataColumn)
      If (Not(Me.columnCategories) Is Nothing) Then
        Me.columnCategories.DataSourceColumnID = New Global.System.Guid("1dd50fcc-d1a4-460c-ad2b-9086792578b4")
        Me.columnCategories.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnCategories.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnColour = CType(Me.Columns("Colour"),FENSALIXDataColumn)
      If (Not(Me.columnColour) Is Nothing) Then
        Me.columnColour.DataSourceColumnID = New Global.System.Guid("cf59bb70-18d7-45b3-bb5a-617a899b157e")
        Me.columnColour.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnColour.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnCompleteDate = CType(Me.Columns("CompleteDate"),FENSALIXDataColumn)
      If (Not(Me.columnCompleteDate) Is Nothing) Then
        Me.columnCompleteDate.DataSourceColumnID = New Global.System.Guid("6fb2ecdb-9afc-450a-9cb0-bfdedaba0eb7")
        Me.columnCompleteDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnCompleteDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnCreatedBy = CType(Me.Columns("CreatedBy"),FENSALIXDataColumn)
      If (Not(Me.columnCreatedBy) Is Nothing) Then
        Me.columnCreatedBy.DataSourceColumnID = New Global.System.Guid("5ad7c277-0435-40ee-9904-d542ec70f836")
        Me.columnCreatedBy.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnCreatedBy.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnCreatedDate = CType(Me.Columns("CreatedDate"),FENSALIXDataColumn)
      If (Not(Me.columnCreatedDate) Is Nothing) Then
        Me.columnCreatedDate.DataSourceColumnID = New Global.System.Guid("7d9e3ca5-1e05-4ae5-a1d8-c3cb3bacc910")
        Me.columnCreatedDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnCreatedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnDataSource = CType(Me.Columns("DataSource"),FENSALIXDataColumn)
      If (Not(Me.columnDataSource) Is Nothing) Then
        Me.columnDataSource.DataSourceColumnID = New Global.System.Guid("1db5d645-58b5-422a-9251-950879430c7f")
        Me.columnDataSource.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnDataSource.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnDataSourceID = CType(Me.Columns("DataSourceID"),FENSALIXDataColumn)
      If (Not(Me.columnDataSourceID) Is Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Global.System.Guid("396fc65f-f3ab-401f-8cc8-4cf874cde76b")
        Me.columnDataSourceID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnDataSourceID.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnDueDate = CType(Me.Columns("DueDate"),FENSALIXDataColumn)
      If (Not(Me.columnDueDate) Is Nothing) Then
        Me.columnDueDate.DataSourceColumnID = New Global.System.Guid("cfc12318-0bf7-4ba4-bf10-bf42fed53efa")
        Me.columnDueDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnDueDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnIsAlert = CType(Me.Columns("IsAlert"),FENSALIXDataColumn)
      If (Not(Me.columnIsAlert) Is Nothing) Then
        Me.columnIsAlert.DataSourceColumnID = New Global.System.Guid("99b818af-4e45-4e1b-90a0-7193a85615a9")
        Me.columnIsAlert.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        ' IsAlert, IsComplete, IsConfidential and NoteID are the only columns flagged DBIsRequired
        ' true, here and in InitClass alike.
        Me.columnIsAlert.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnIsComplete = CType(Me.Columns("IsComplete"),FENSALIXDataColumn)
      If (Not(Me.columnIsComplete) Is Nothing) Then
        Me.columnIsComplete.DataSourceColumnID = New Global.System.Guid("726c8c72-e559-4ed3-b2e9-c5f2ea385e7c")
        Me.columnIsComplete.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnIsComplete.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnIsConfidential = CType(Me.Columns("IsConfidential"),FENSALIXDataColumn)
      If (Not(Me.columnIsConfidential) Is Nothing) Then
        Me.columnIsConfidential.DataSourceColumnID = New Global.System.Guid("50a5f562-15cf-467f-a390-681c768c0013")
        Me.columnIsConfidential.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnIsConfidential.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"),FENSALIXDataColumn)
      If (Not(Me.columnLastModifiedBy) Is Nothing) Then
        Me.columnLastModifiedBy.DataSourceColumnID = New Global.System.Guid("cd036bd3-4053-460f-9c64-6ec9f2cfa15f")
        Me.columnLastModifiedBy.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnLastModifiedBy.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"),FENSALIXDataColumn)
      If (Not(Me.columnLastModifiedDate) Is Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Global.System.Guid("5c66de0b-64fd-488f-8b3b-75e18add3641")
        Me.columnLastModifiedDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnNote = CType(Me.Columns("Note"),FENSALIXDataColumn)
      If (Not(Me.columnNote) Is Nothing) Then
        Me.columnNote.DataSourceColumnID = New Global.System.Guid("404f14ff-39ce-4ac6-bdbb-5851f99217c1")
        Me.columnNote.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnNote.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnNoteID = CType(Me.Columns("NoteID"),FENSALIXDataColumn)
      If (Not(Me.columnNoteID) Is Nothing) Then
        Me.columnNoteID.DataSourceColumnID = New Global.System.Guid("34118b38-85cd-4352-971b-6fce417cad19")
        Me.columnNoteID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnNoteID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnNoteInfo = CType(Me.Columns("NoteInfo"),FENSALIXDataColumn)
      If (Not(Me.columnNoteInfo) Is Nothing) Then
        Me.columnNoteInfo.DataSourceColumnID = New Global.System.Guid("9a0131b2-37a9-42b0-b3dd-4203631be1f2")
        Me.columnNoteInfo.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnNoteInfo.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnRowDescription = CType(Me.Columns("RowDescription"),FENSALIXDataColumn)
      If (Not(Me.columnRowDescription) Is Nothing) Then
        Me.columnRowDescription.DataSourceColumnID = New Global.System.Guid("af02c457-8963-470e-8962-0ea20b9b146b")
        Me.columnRowDescription.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnRowDescription.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"),FENSALIXDataColumn)
      If (Not(Me.columnRowPrimaryKeyValue) Is Nothing) Then
        Me.columnRowPrimaryKeyValue.DataSourceColumnID = New Global.System.Guid("28688417-05bf-4373-bb96-b17158eb1c8d")
        Me.columnRowPrimaryKeyValue.ColumnType = CType(ColumnType.DBColumn,ColumnType)
        Me.columnRowPrimaryKeyValue.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
    End If
  End Sub
  
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = true
    ' Each column is built with its name, .NET type, MappingType.Element and its GUID, and is
    ' added to Columns before its other properties are set. The order of the adds fixes the
    ' ordinals, from AssignedSystemUserName at 0 to RowPrimaryKeyValue at 19, so reordering these
    ' blocks changes every later column's index.
    Me.columnAssignedSystemUserName = New FENSALIXDataColumn("AssignedSystemUserName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("135f9d12-58d8-40c2-ab56-a511adfa37e1"))
    MyBase.Columns.Add(Me.columnAssignedSystemUserName)
    Me.columnAssignedSystemUserName.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnAssignedSystemUserName.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' MaxLength makes the DataTable itself check string length: a 50-character value is stored,
    ' while a 51-character one raises an exception when it is assigned to the row.
    Me.columnAssignedSystemUserName.MaxLength = 50
    Me.columnAssignedToSystemUserID = New FENSALIXDataColumn("AssignedToSystemUserID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a8bf5789-0a0a-49a9-8135-443caf745f51"))
    MyBase.Columns.Add(Me.columnAssignedToSystemUserID)
    Me.columnAssignedToSystemUserID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnAssignedToSystemUserID.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnCategories = New FENSALIXDataColumn("Categories", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("1dd50fcc-d1a4-460c-ad2b-9086792578b4"))
    MyBase.Columns.Add(Me.columnCategories)
    Me.columnCategories.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnCategories.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' Categories allows up to 255 characters. String columns given no MaxLength here, such as
    ' Note, keep the DataTable default and have no length check.
    Me.columnCategories.MaxLength = 255
    ' Colour is typed as Integer, so it gets no MaxLength, and a value that cannot convert to
    ' Integer is refused on assignment.
    Me.columnColour = New FENSALIXDataColumn("Colour", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("cf59bb70-18d7-45b3-bb5a-617a899b157e"))
    MyBase.Columns.Add(Me.columnColour)
    Me.columnColour.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnColour.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' CompleteDate, CreatedDate, DueDate and LastModifiedDate are typed as Date, with no range set
    ' beyond what the type allows.
    Me.columnCompleteDate = New FENSALIXDataColumn("CompleteDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("6fb2ecdb-9afc-450a-9cb0-bfdedaba0eb7"))
    MyBase.Columns.Add(Me.columnCompleteDate)
    Me.columnCompleteDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnCompleteDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5ad7c277-0435-40ee-9904-d542ec70f836"))
    MyBase.Columns.Add(Me.columnCreatedBy)
    Me.columnCreatedBy.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnCreatedBy.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnCreatedBy.MaxLength = 50
    Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("7d9e3ca5-1e05-4ae5-a1d8-c3cb3bacc910"))
    MyBase.Columns.Add(Me.columnCreatedDate)
    Me.columnCreatedDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnCreatedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("1db5d645-58b5-422a-9251-950879430c7f"))
    MyBase.Columns.Add(Me.columnDataSource)
    Me.columnDataSource.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnDataSource.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' DataSource allows up to 128 characters.
    Me.columnDataSource.MaxLength = 128
    Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("396fc65f-f3ab-401f-8cc8-4cf874cde76b"))
    MyBase.Columns.Add(Me.columnDataSourceID)
    Me.columnDataSourceID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnDataSourceID.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnDueDate = New FENSALIXDataColumn("DueDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("cfc12318-0bf7-4ba4-bf10-bf42fed53efa"))
    MyBase.Columns.Add(Me.columnDueDate)
    Me.columnDueDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnDueDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnIsAlert = New FENSALIXDataColumn("IsAlert", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("99b818af-4e45-4e1b-90a0-7193a85615a9"))
    MyBase.Columns.Add(Me.columnIsAlert)
    Me.columnIsAlert.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnIsAlert.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnIsComplete = New FENSALIXDataColumn("IsComplete", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("726c8c72-e559-4ed3-b2e9-c5f2ea385e7c"))
    MyBase.Columns.Add(Me.columnIsComplete)
    Me.columnIsComplete.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnIsComplete.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnIsConfidential = New FENSALIXDataColumn("IsConfidential", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("50a5f562-15cf-467f-a390-681c768c0013"))
    MyBase.Columns.Add(Me.columnIsConfidential)
    Me.columnIsConfidential.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnIsConfidential.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("cd036bd3-4053-460f-9c64-6ec9f2cfa15f"))
    MyBase.Columns.Add(Me.columnLastModifiedBy)
    Me.columnLastModifiedBy.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnLastModifiedBy.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnLastModifiedBy.MaxLength = 50
    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5c66de0b-64fd-488f-8b3b-75e18add3641"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnLastModifiedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnNote = New FENSALIXDataColumn("Note", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("404f14ff-39ce-4ac6-bdbb-5851f99217c1"))
    MyBase.Columns.Add(Me.columnNote)
    Me.columnNote.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnNote.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnNoteID = New FENSALIXDataColumn("NoteID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("34118b38-85cd-4352-971b-6fce417cad19"))
    MyBase.Columns.Add(Me.columnNoteID)
    Me.columnNoteID.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnNoteID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    ' Only NoteID sets AllowDBNull to false. The three Boolean columns flagged DBIsRequired true
    ' still accept DBNull at the DataTable level.
    Me.columnNoteID.AllowDBNull = false
    Me.columnNoteInfo = New FENSALIXDataColumn("NoteInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("9a0131b2-37a9-42b0-b3dd-4203631be1f2"))
    MyBase.Columns.Add(Me.columnNoteInfo)
    Me.columnNoteInfo.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnNoteInfo.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' NoteInfo allows up to 500 characters, the largest limit in this table.
    Me.columnNoteInfo.MaxLength = 500
    Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("af02c457-8963-470e-8962-0ea20b9b146b"))
    MyBase.Columns.Add(Me.columnRowDescription)
    Me.columnRowDescription.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnRowDescription.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnRowDescription.MaxLength = 255
    Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("28688417-05bf-4373-bb96-b17158eb1c8d"))
    MyBase.Columns.Add(Me.columnRowPrimaryKeyValue)
    Me.columnRowPrimaryKeyValue.ColumnType = CType(ColumnType.DBColumn,ColumnType)
    Me.columnRowPrimaryKeyValue.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    ' RowPrimaryKeyValue is stored as text of up to 100 characters, even though NoteID, the actual
    ' key, is a GUID.
    Me.columnRowPrimaryKeyValue.MaxLength = 100
    ' The final true makes this constraint the primary key, so the table's PrimaryKey becomes
    ' NoteID. Rows.Find in FindByNoteID depends on that key, and adding a second row with an
    ' existing NoteID raises a ConstraintException while constraints are enforced.
    Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_Note", New Global.System.Data.DataColumn() {Me.columnNoteID}, true))
    ' InitVars must come after every column is added. Because the fields already point at this
    ' table's columns, the gate in InitVars fails and the call changes nothing.
    Me.InitVars
  End Sub
  
  ''' <summary>
  ''' Every row created through this table is built here, so all rows are FENSALIX_NoteRow and the
  ''' casts in this class can rely on it.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
    Return New FENSALIX_NoteRow(builder)
  End Function
  
  Public Function FindByNoteID(ByVal NoteID As Global.System.Guid) As FENSALIX_NoteRow
    ' Rows.Find searches on the one-column primary key set up in InitClass, so the key array holds
    ' exactly one value. When no row has that NoteID, Find returns Nothing and so does this
    ' function; on an empty table, every GUID gives Nothing.
    Return CType(Me.Rows.Find(New Object() {NoteID}),FENSALIX_NoteRow)
  End Function
  
  ''' <summary>
  ''' Each of these Shared link properties builds its GUID from a literal, so it needs no table
  ''' instance and returns an equal value on every call.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_Report() As Global.System.Guid
    Get
      Return New Global.System.Guid("182c91b3-c6e9-442a-a888-ea6616542acc")
    End Get
  End Property
  
  Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_DataSource_Column() As Global.System.Guid
    Get
      Return New Global.System.Guid("1a55c808-d652-4832-8d12-2ebf70afdb2e")
    End Get
  End Property
  
  Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_DataSource() As Global.System.Guid
    Get
      Return New Global.System.Guid("7413bad1-2ea1-4b79-a441-af3a925579db")
    End Get
  End Property
  
  Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_SystemUser_AssignedToSystemUserID() As Global.System.Guid
    Get
      Return New Global.System.Guid("dbf5adc2-45e4-493c-b077-048bdaed2f6c")
    End Get
  End Property
End Class
