Imports System
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' Typed table for the FENSALIX_vDataSourceLink view. InitClass creates all fourteen columns and
''' makes DataSourceLinkID the primary key. InitVars points the cached column fields back at this
''' table's own columns.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_vDataSourceLinkDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vDataSourceLinkRow, FENSALIX_vDataSourceLinkDataTableAdapter)

  ''' <summary>
  ''' Cached column references. Nine getters look the column up again by name when the cache is
  ''' Nothing or sits in another table. The five required columns (both data source IDs, both
  ''' key-field lists and DataSourceLinkID) are returned straight from the field. Those five rely
  ''' on InitClass or InitVars having set the field.
  ''' </summary>
  Private columnChildApplicationScreens As FENSALIXDataColumn
  Private columnChildCaption As FENSALIXDataColumn
  Private columnChildDataSourceID As FENSALIXDataColumn
  Private columnChildDataSourceLinkCaption As FENSALIXDataColumn
  Private columnChildDataSourceName As FENSALIXDataColumn
  Private columnChildKeyFields As FENSALIXDataColumn
  Private columnDataSourceLinkID As FENSALIXDataColumn
  Private columnDescription As FENSALIXDataColumn
  Private columnParentApplicationScreens As FENSALIXDataColumn
  Private columnParentCaption As FENSALIXDataColumn
  Private columnParentDataSourceID As FENSALIXDataColumn
  Private columnParentDataSourceLinkCaption As FENSALIXDataColumn
  Private columnParentDataSourceName As FENSALIXDataColumn
  Private columnParentKeyFields As FENSALIXDataColumn

  ''' <summary>
  ''' The override only forwards to the base, so column-change handling for this table is whatever
  ''' the base class and DataTable already do.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' The constructor is Friend, so only code in the same assembly can create the table; others must
  ''' get an instance through whatever that code exposes.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Friend Sub New()
    ' The base constructor receives the table name first. InitClass then adds the columns and
    ' itself ends by calling InitVars.
    MyBase.New("FENSALIX_vDataSourceLink")

    InitClass()

  End Sub

  ''' <summary>
  ''' A new Guid is parsed on every read, but Guid equality compares values, so callers comparing
  ''' results still see equal IDs.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      ' This is a constant, so every instance reports the same data source ID whatever rows it
      ' holds.
      Return New Guid("8aac8040-deeb-4594-8c56-9c0991512c97")
    End Get
  End Property

  ''' <summary>
  ''' On the first read after construction, InitClass has already stored the column and its Table is
  ''' this instance, so no lookup runs and the cached field is returned as is.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildApplicationScreensColumn As FENSALIXDataColumn
    Get
      ' The Table check catches a column cached from a different table instance. In that case
      ' the column with the same name in this table is looked up and cached instead.
      If columnChildApplicationScreens Is Nothing OrElse (columnChildApplicationScreens.Table IsNot Me) Then
        columnChildApplicationScreens = FindColumn("ChildApplicationScreens", True)
      End If
      Return columnChildApplicationScreens
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as ChildApplicationScreensColumn: the FindColumn lookup runs only when the field
  ''' is Nothing or names another table, and its result replaces the cached field.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildCaptionColumn As FENSALIXDataColumn
    Get
      If columnChildCaption Is Nothing OrElse (columnChildCaption.Table IsNot Me) Then
        columnChildCaption = FindColumn("ChildCaption", True)
      End If
      Return columnChildCaption
    End Get
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildDataSourceIDColumn As FENSALIXDataColumn
    Get
      ' No lookup here. This returns whatever InitClass or InitVars last stored, even if that
      ' column now belongs to another table.
      Return columnChildDataSourceID
    End Get
  End Property

  ''' <summary>
  ''' Lazily re-resolved like the other caption getters; the column it returns carries the
  ''' 128-character MaxLength set in InitClass.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildDataSourceLinkCaptionColumn As FENSALIXDataColumn
    Get
      If columnChildDataSourceLinkCaption Is Nothing OrElse (columnChildDataSourceLinkCaption.Table IsNot Me) Then
        columnChildDataSourceLinkCaption = FindColumn("ChildDataSourceLinkCaption", True)
      End If
      Return columnChildDataSourceLinkCaption
    End Get
  End Property

  ''' <summary>
  ''' Re-resolved by name if stale; the column has a 128-character MaxLength, like the other caption
  ''' and name columns.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildDataSourceNameColumn As FENSALIXDataColumn
    Get
      If columnChildDataSourceName Is Nothing OrElse (columnChildDataSourceName.Table IsNot Me) Then
        columnChildDataSourceName = FindColumn("ChildDataSourceName", True)
      End If
      Return columnChildDataSourceName
    End Get
  End Property

  ''' <summary>
  ''' No Table check here, so a stale ChildKeyFields field is returned unchanged until InitVars
  ''' rebinds it.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ChildKeyFieldsColumn As FENSALIXDataColumn
    Get
      Return columnChildKeyFields
    End Get
  End Property

  ''' <summary>
  ''' The primary key column is read straight from the field; if InitVars found no DataSourceLinkID
  ''' column, this returns Nothing, and the row's DataSourceLinkID property would then pass Nothing
  ''' as its column.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property DataSourceLinkIDColumn As FENSALIXDataColumn
    Get
      Return columnDataSourceLinkID
    End Get
  End Property

  ''' <summary>
  ''' Description is the only non-caption string with a 500 limit; it is re-resolved by name when
  ''' the cached field is stale.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
    Get
      If columnDescription Is Nothing OrElse (columnDescription.Table IsNot Me) Then
        columnDescription = FindColumn("Description", True)
      End If
      Return columnDescription
    End Get
  End Property

  ''' <summary>
  ''' ParentApplicationScreens mirrors ChildApplicationScreens: string type, no MaxLength, and
  ''' lazily looked up again when the field is Nothing or names another table.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentApplicationScreensColumn As FENSALIXDataColumn
    Get
      If columnParentApplicationScreens Is Nothing OrElse (columnParentApplicationScreens.Table IsNot Me) Then
        columnParentApplicationScreens = FindColumn("ParentApplicationScreens", True)
      End If
      Return columnParentApplicationScreens
    End Get
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentCaptionColumn As FENSALIXDataColumn
    Get
      If columnParentCaption Is Nothing OrElse (columnParentCaption.Table IsNot Me) Then
        columnParentCaption = FindColumn("ParentCaption", True)
      End If
      Return columnParentCaption
    End Get
  End Property

  ''' <summary>
  ''' The parent data source ID is one of the five direct getters, so it relies entirely on
  ''' InitClass or InitVars having stored a column of this table.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentDataSourceIDColumn As FENSALIXDataColumn
    Get
      Return columnParentDataSourceID
    End Get
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentDataSourceLinkCaptionColumn As FENSALIXDataColumn
    Get
      If columnParentDataSourceLinkCaption Is Nothing OrElse (columnParentDataSourceLinkCaption.Table IsNot Me) Then
        columnParentDataSourceLinkCaption = FindColumn("ParentDataSourceLinkCaption", True)
      End If
      Return columnParentDataSourceLinkCaption
    End Get
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentDataSourceNameColumn As FENSALIXDataColumn
    Get
      If columnParentDataSourceName Is Nothing OrElse (columnParentDataSourceName.Table IsNot Me) Then
        columnParentDataSourceName = FindColumn("ParentDataSourceName", True)
      End If
      Return columnParentDataSourceName
    End Get
  End Property

  ''' <summary>
  ''' ParentKeyFields is returned without lookup, matching ChildKeyFields; both lists have a
  ''' 500-character limit from InitClass.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public ReadOnly Property ParentKeyFieldsColumn As FENSALIXDataColumn
    Get
      Return columnParentKeyFields
    End Get
  End Property

  ''' <summary>
  ''' Rebinds all fourteen fields to this table's columns and reapplies their IDs, type and
  ''' required flag. Only ChildApplicationScreens is tested, so all the fields are treated as
  ''' stale or current together. MaxLength is not reapplied here.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Overrides Sub InitVars()
    ' The test reads .Table directly, so this field must already be set when InitVars runs. When
    ' InitClass calls it, the column has just been added to this table, Table Is Me, and the whole
    ' block is skipped.
    If columnChildApplicationScreens.Table IsNot Me Then
      ' The DataColumnCollection name indexer returns Nothing for an unknown name. Each block is
      ' therefore skipped, without failing, for a column this table lacks.
      columnChildApplicationScreens = CType(Columns("ChildApplicationScreens"), FENSALIXDataColumn)
      ' If the lookup finds nothing, the field stays Nothing. Any later InitVars call would then
      ' fail on the Table test above, and the five direct getters return Nothing.
      If columnChildApplicationScreens IsNot Nothing Then
        ' These column IDs must stay identical to the ones passed in InitClass, because both
        ' lists describe the same columns.
        columnChildApplicationScreens.DataSourceColumnID = New Guid("2bf79987-26a1-4724-9e22-eeed3c773545")
        ' Every column gets this same ColumnType value, both here and in InitClass.
        columnChildApplicationScreens.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        ' A Nullable built from False has a value, so DBIsRequired is set to False explicitly
        ' rather than left unset.
        columnChildApplicationScreens.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnChildCaption = CType(Columns("ChildCaption"), FENSALIXDataColumn)
      If columnChildCaption IsNot Nothing Then
        columnChildCaption.DataSourceColumnID = New Guid("4db91cfe-4d7d-4107-b0ca-9c46b1964cce")
        columnChildCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnChildCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      ' ChildDataSourceID is one of the three Guid columns; its DBIsRequired is True, as in
      ' InitClass.
      columnChildDataSourceID = CType(Columns("ChildDataSourceID"), FENSALIXDataColumn)
      If columnChildDataSourceID IsNot Nothing Then
        columnChildDataSourceID.DataSourceColumnID = New Guid("54179d10-842c-4f53-a438-8f53e3156c30")
        columnChildDataSourceID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnChildDataSourceID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
      End If
      columnChildDataSourceLinkCaption = CType(Columns("ChildDataSourceLinkCaption"), FENSALIXDataColumn)
      If columnChildDataSourceLinkCaption IsNot Nothing Then
        columnChildDataSourceLinkCaption.DataSourceColumnID = New Guid("fd996b29-5b82-4ac1-bb00-e56f648c934c")
        columnChildDataSourceLinkCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnChildDataSourceLinkCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnChildDataSourceName = CType(Columns("ChildDataSourceName"), FENSALIXDataColumn)
      If columnChildDataSourceName IsNot Nothing Then
        columnChildDataSourceName.DataSourceColumnID = New Guid("8970cf8f-4309-436a-8918-7100b6a6bd6b")
        columnChildDataSourceName.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnChildDataSourceName.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnChildKeyFields = CType(Columns("ChildKeyFields"), FENSALIXDataColumn)
      If columnChildKeyFields IsNot Nothing Then
        columnChildKeyFields.DataSourceColumnID = New Guid("cea9e6cd-6b38-4461-ba07-d8dd4789487a")
        columnChildKeyFields.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnChildKeyFields.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
      End If
      ' The key column is rebound like the rest, but neither AllowDBNull nor the primary key
      ' constraint is touched here. Those stay as InitClass left them on whichever column object
      ' the table holds.
      columnDataSourceLinkID = CType(Columns("DataSourceLinkID"), FENSALIXDataColumn)
      If columnDataSourceLinkID IsNot Nothing Then
        columnDataSourceLinkID.DataSourceColumnID = New Guid("5d59346a-3617-45f9-a8fe-62bc87a20f52")
        columnDataSourceLinkID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnDataSourceLinkID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
      End If
      columnDescription = CType(Columns("Description"), FENSALIXDataColumn)
      If columnDescription IsNot Nothing Then
        columnDescription.DataSourceColumnID = New Guid("7dea578d-b9a3-40b8-82fd-1de427a2c0f6")
        columnDescription.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnParentApplicationScreens = CType(Columns("ParentApplicationScreens"), FENSALIXDataColumn)
      If columnParentApplicationScreens IsNot Nothing Then
        columnParentApplicationScreens.DataSourceColumnID = New Guid("276ae575-a292-4646-b330-78b577ec0955")
        columnParentApplicationScreens.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentApplicationScreens.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnParentCaption = CType(Columns("ParentCaption"), FENSALIXDataColumn)
      If columnParentCaption IsNot Nothing Then
        columnParentCaption.DataSourceColumnID = New Guid("3a47f7b0-ddf9-49e4-b07b-51b28a6c59db")
        columnParentCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      ' The parent data source ID mirrors the child one: a Guid, required, and rebound by name.
      columnParentDataSourceID = CType(Columns("ParentDataSourceID"), FENSALIXDataColumn)
      If columnParentDataSourceID IsNot Nothing Then
        columnParentDataSourceID.DataSourceColumnID = New Guid("6b07a2be-44e7-4ae4-bd25-0fa33b13f72d")
        columnParentDataSourceID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentDataSourceID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
      End If
      columnParentDataSourceLinkCaption = CType(Columns("ParentDataSourceLinkCaption"), FENSALIXDataColumn)
      If columnParentDataSourceLinkCaption IsNot Nothing Then
        columnParentDataSourceLinkCaption.DataSourceColumnID = New Guid("a06a4228-1b0c-4ee2-bbc0-56cdd786d244")
        columnParentDataSourceLinkCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentDataSourceLinkCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      columnParentDataSourceName = CType(Columns("ParentDataSourceName"), FENSALIXDataColumn)
      If columnParentDataSourceName IsNot Nothing Then
        columnParentDataSourceName.DataSourceColumnID = New Guid("fc706510-10e7-4c72-9475-7180b4f6e314")
        columnParentDataSourceName.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentDataSourceName.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
      End If
      ' ParentKeyFields is the last block. All five required flags reapplied in InitVars match the
      ' five set True in InitClass.
      columnParentKeyFields = CType(Columns("ParentKeyFields"), FENSALIXDataColumn)
      If columnParentKeyFields IsNot Nothing Then
        columnParentKeyFields.DataSourceColumnID = New Guid("8838a545-8f22-4fdf-9556-38102776a2d8")
        columnParentKeyFields.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
        columnParentKeyFields.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
      End If
    End If
  End Sub

  ''' <summary>
  ''' The columns are added in alphabetical order, so their ordinals follow it:
  ''' ChildApplicationScreens is 0, DataSourceLinkID is 6 and ParentKeyFields is 13.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Private Sub InitClass()
    ' The flag is set before any column is added and is not touched again in this class.
    CanRemoveColumnsNotNeeded = True

    ' The two screens columns have no MaxLength. Load writes a caption plus " screens" into
    ' them. A 128-character caption therefore becomes 136 characters, which a 128 limit would
    ' reject.
    columnChildApplicationScreens = New FENSALIXDataColumn("ChildApplicationScreens", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2bf79987-26a1-4724-9e22-eeed3c773545"))
    ' Columns.Add sets the column's Table to this table, which is what the getters' Table check
    ' compares against. Adding a second column with the same name would throw a
    ' DuplicateNameException.
    Me.Columns.Add(columnChildApplicationScreens)
    ' The data source column ID goes through the constructor here, while InitVars assigns it
    ' through the DataSourceColumnID property; both must carry the same Guid for each column.
    columnChildApplicationScreens.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnChildApplicationScreens.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))

    ' Column and field names match exactly, so FindColumn and the Columns indexer in InitVars
    ' resolve each field by the same string used here.
    columnChildCaption = New FENSALIXDataColumn("ChildCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("4db91cfe-4d7d-4107-b0ca-9c46b1964cce"))
    Me.Columns.Add(columnChildCaption)
    columnChildCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnChildCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    ' ADO.NET throws an ArgumentException when a longer string is assigned. Captions and names
    ' are capped at 128 characters, and key-field lists and the description at 500.
    columnChildCaption.MaxLength = 128

    ' ChildDataSourceID, DataSourceLinkID and ParentDataSourceID are the only Guid columns; the
    ' other eleven are strings.
    columnChildDataSourceID = New FENSALIXDataColumn("ChildDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("54179d10-842c-4f53-a438-8f53e3156c30"))
    Me.Columns.Add(columnChildDataSourceID)
    columnChildDataSourceID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    ' DBIsRequired does not stop a DBNull inside the DataTable itself. Of all the columns, only
    ' DataSourceLinkID sets AllowDBNull to False.
    columnChildDataSourceID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))

    columnChildDataSourceLinkCaption = New FENSALIXDataColumn("ChildDataSourceLinkCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("fd996b29-5b82-4ac1-bb00-e56f648c934c"))
    Me.Columns.Add(columnChildDataSourceLinkCaption)
    columnChildDataSourceLinkCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnChildDataSourceLinkCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnChildDataSourceLinkCaption.MaxLength = 128

    columnChildDataSourceName = New FENSALIXDataColumn("ChildDataSourceName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("8970cf8f-4309-436a-8918-7100b6a6bd6b"))
    Me.Columns.Add(columnChildDataSourceName)
    columnChildDataSourceName.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnChildDataSourceName.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnChildDataSourceName.MaxLength = 128

    ' The two key-field lists allow 500 characters, against 128 for the caption and name columns.
    columnChildKeyFields = New FENSALIXDataColumn("ChildKeyFields", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("cea9e6cd-6b38-4461-ba07-d8dd4789487a"))
    Me.Columns.Add(columnChildKeyFields)
    columnChildKeyFields.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnChildKeyFields.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
    columnChildKeyFields.MaxLength = 500

    ' DataSourceLinkID sits at ordinal 6 and is the single column of the primary key constraint
    ' added after all columns exist.
    columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5d59346a-3617-45f9-a8fe-62bc87a20f52"))
    Me.Columns.Add(columnDataSourceLinkID)
    columnDataSourceLinkID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnDataSourceLinkID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
    ' The primary key added below needs a non-null value in every row. Rows.Find in
    ' FindByDataSourceLinkID depends on that key.
    columnDataSourceLinkID.AllowDBNull = False

    ' Description has the same 500 limit as the key-field lists but is not required.
    columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7dea578d-b9a3-40b8-82fd-1de427a2c0f6"))
    Me.Columns.Add(columnDescription)
    columnDescription.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnDescription.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnDescription.MaxLength = 500

    ' Like its child counterpart, ParentApplicationScreens gets no MaxLength, so ADO.NET applies
    ' no length check to it.
    columnParentApplicationScreens = New FENSALIXDataColumn("ParentApplicationScreens", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("276ae575-a292-4646-b330-78b577ec0955"))
    Me.Columns.Add(columnParentApplicationScreens)
    columnParentApplicationScreens.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentApplicationScreens.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))

    columnParentCaption = New FENSALIXDataColumn("ParentCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("3a47f7b0-ddf9-49e4-b07b-51b28a6c59db"))
    Me.Columns.Add(columnParentCaption)
    columnParentCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnParentCaption.MaxLength = 128

    ' Required at the database level but still nullable in the DataTable, since only the key
    ' column disallows DBNull.
    columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("6b07a2be-44e7-4ae4-bd25-0fa33b13f72d"))
    Me.Columns.Add(columnParentDataSourceID)
    columnParentDataSourceID.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentDataSourceID.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))

    columnParentDataSourceLinkCaption = New FENSALIXDataColumn("ParentDataSourceLinkCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("a06a4228-1b0c-4ee2-bbc0-56cdd786d244"))
    Me.Columns.Add(columnParentDataSourceLinkCaption)
    columnParentDataSourceLinkCaption.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentDataSourceLinkCaption.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnParentDataSourceLinkCaption.MaxLength = 128

    columnParentDataSourceName = New FENSALIXDataColumn("ParentDataSourceName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("fc706510-10e7-4c72-9475-7180b4f6e314"))
    Me.Columns.Add(columnParentDataSourceName)
    columnParentDataSourceName.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentDataSourceName.DBIsRequired = CType(False, Global.System.Nullable(Of Boolean))
    columnParentDataSourceName.MaxLength = 128

    ' The constraint added after this block references only columnDataSourceLinkID, so every
    ' column must already be added before it.
    columnParentKeyFields = New FENSALIXDataColumn("ParentKeyFields", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("8838a545-8f22-4fdf-9556-38102776a2d8"))
    Me.Columns.Add(columnParentKeyFields)
    columnParentKeyFields.ColumnType = CType(1, Global.System.Nullable(Of Global.EvlaVan.TorbeRel.VallaDor.ColumnType))
    columnParentKeyFields.DBIsRequired = CType(True, Global.System.Nullable(Of Boolean))
    columnParentKeyFields.MaxLength = 500

    'Set up Primary Key Constraints
    Constraints.Add(New UniqueConstraint("PK_FENSALIX_vDataSourceLink", New DataColumn() {columnDataSourceLinkID}, True))

    'InitVars
    InitVars()
  End Sub

  ''' <summary>
  ''' DataTable.NewRow and row loading go through this factory, so rows added by NewRow have this
  ''' typed row class.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    ' Every row this table builds is a FENSALIX_vDataSourceLinkRow. The casts in
    ' FindByDataSourceLinkID and in the adapter's Load loop depend on that.
    Return New FENSALIX_vDataSourceLinkRow(builder)
  End Function

  ''' <summary>
  ''' The key has one column, so exactly one value is passed. An array of another length makes
  ''' Rows.Find throw an ArgumentException.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Function FindByDataSourceLinkID(ByVal DataSourceLinkID As Global.System.Guid) As FENSALIX_vDataSourceLinkRow
    ' Searches by the primary key set in InitClass and gives Nothing when no row has that ID.
    Return CType(Me.Rows.Find(New Object() {DataSourceLinkID}), FENSALIX_vDataSourceLinkRow)
  End Function

End Class


''' <summary>
''' Typed row for the view. Every property reads and writes through the table's column getters
''' rather than holding its own column references.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_vDataSourceLinkRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vDataSourceLinkDataTable)

  ''' <summary>
  ''' Protected Friend: within this class pair, rows are made only through the table's
  ''' NewRowFromBuilder, which supplies the builder.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Protected Friend Sub New(rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildApplicationScreens() As String
    Get
      ' Table.ChildApplicationScreensColumn may trigger a lookup by name if the cached column is
      ' stale; the raw item value is then converted to String.
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ChildApplicationScreensColumn))
    End Get
    Set(value As String)
      ' The setter hands the row, the resolved column and the value to SetRowItemData rather than
      ' writing the item itself.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildApplicationScreensColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ChildCaptionColumn))
    End Get
    Set(value As String)
      ' The column passed here carries the 128-character MaxLength from InitClass.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildCaptionColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildDataSourceID() As Nullable(Of Guid)
    Get
      ' Guid columns are exposed as Nullable(Of Guid), so callers test HasValue before use, as
      ' the adapter's Load does.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.ChildDataSourceIDColumn))
    End Get
    Set(value As Nullable(Of Guid))
      ' The Nullable(Of Guid) value is passed as is to SetRowItemData, the same way the two other
      ' Guid setters pass theirs.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildDataSourceIDColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildDataSourceLinkCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ChildDataSourceLinkCaptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildDataSourceLinkCaptionColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildDataSourceName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ChildDataSourceNameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildDataSourceNameColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ChildKeyFields() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ChildKeyFieldsColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildKeyFieldsColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property DataSourceLinkID() As Nullable(Of Guid)
    Get
      ' The property type is Nullable(Of Guid) even though this column disallows DBNull, matching
      ' the other two Guid columns.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.DataSourceLinkIDColumn))
    End Get
    Set(value As Nullable(Of Guid))
      ' Because DataSourceLinkID is the primary key, a value already used by another row in the
      ' table breaks the unique constraint from InitClass.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceLinkIDColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property Description() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DescriptionColumn))
    End Get
    Set(value As String)
      ' Description's column carries the 500-character MaxLength from InitClass.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentApplicationScreens() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ParentApplicationScreensColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentApplicationScreensColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ParentCaptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentCaptionColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentDataSourceID() As Nullable(Of Guid)
    Get
      ' ParentDataSourceIDColumn is a direct getter, so this read uses whatever column InitClass
      ' or InitVars last stored.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.ParentDataSourceIDColumn))
    End Get
    Set(value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentDataSourceIDColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentDataSourceLinkCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ParentDataSourceLinkCaptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentDataSourceLinkCaptionColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentDataSourceName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ParentDataSourceNameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentDataSourceNameColumn, value)
    End Set
  End Property

  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Public Property ParentKeyFields() As String
    Get
      ' ParentKeyFields reads through a direct getter and converts the raw value to String, like
      ' the other string properties.
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ParentKeyFieldsColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentKeyFieldsColumn, value)
    End Set
  End Property

End Class
