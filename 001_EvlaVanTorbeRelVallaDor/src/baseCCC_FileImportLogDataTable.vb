''' <summary>
''' Schema for the file import log table. The constructor names the table and calls InitClass, which
''' creates the six columns with their types, length limits and metadata IDs, adds a primary key on
''' FileImportLogID, and then calls InitVars. Columns are cached in private fields behind read-only
''' properties, and two of those properties re-resolve their column by name when the cached one is
''' missing or belongs to another table. The primary key lets FindByFileImportLogID look rows up,
''' and NewRowFromBuilder makes each row this table creates a CCC_FileImportLogRow.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
  Public Class baseCCC_FileImportLogDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_FileImportLogRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column objects: set in InitClass, rebound in InitVars, and returned by the column
    ''' properties below.
    ''' </summary>
    Private columnFileImportDefinitionID As CCCDataColumn
    Private columnFileImportDefinitionName As CCCDataColumn
    Private columnFileImportLogID As CCCDataColumn
    Private columnImportedBy As CCCDataColumn
    Private columnImportedDate As CCCDataColumn
    Private columnOriginalSource As CCCDataColumn

    ''' <summary>
    ''' Passes straight to the base handler; no column-specific reaction is added here.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
      MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so code outside the assembly cannot construct this type directly; the name passed to
    ''' the base becomes the DataTable's TableName.
    ''' </summary>
    Friend Sub New()
      MyBase.New("CCC_FileImportLog")
      InitClass()
    End Sub

    ''' <summary>
    ''' Builds a new Guid from the same constant on every read, so every instance reports an equal
    ''' identifier.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
      Get
        Return New System.Guid("0f64bd6b-8034-41e9-aa49-6b6fc3a5886c")
      End Get
    End Property

#Region "Columns"

    ''' <summary>
    ''' Re-resolves by name when the cached field is Nothing or points at a column owned by another
    ''' table instance, then keeps the result for later reads.
    ''' </summary>
    Public ReadOnly Property FileImportDefinitionIDColumn() As CCCDataColumn
      Get
        If columnFileImportDefinitionID Is Nothing OrElse columnFileImportDefinitionID.Table IsNot Me Then
          columnFileImportDefinitionID = FindColumn("FileImportDefinitionID", True)
        End If
        Return columnFileImportDefinitionID
      End Get
    End Property

    ''' <summary>
    ''' Unlike the FileImportDefinitionID and OriginalSource getters, this one returns the cached
    ''' field with no check, so it relies on InitClass or InitVars having bound it to this table.
    ''' </summary>
    Public ReadOnly Property FileImportDefinitionNameColumn() As CCCDataColumn
      Get
        Return columnFileImportDefinitionName
      End Get
    End Property

    Public ReadOnly Property FileImportLogIDColumn() As CCCDataColumn
      Get
        Return columnFileImportLogID
      End Get
    End Property

    Public ReadOnly Property ImportedByColumn() As CCCDataColumn
      Get
        Return columnImportedBy
      End Get
    End Property

    Public ReadOnly Property ImportedDateColumn() As CCCDataColumn
      Get
        Return columnImportedDate
      End Get
    End Property

    Public ReadOnly Property OriginalSourceColumn() As CCCDataColumn
      Get
        If columnOriginalSource Is Nothing OrElse columnOriginalSource.Table IsNot Me Then
          columnOriginalSource = FindColumn("OriginalSource", True)
        End If
        Return columnOriginalSource
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Rebinds the fields only when columnFileImportDefinitionID no longer belongs to this table;
    ''' that one field stands for all six. It must not be Nothing, because its Table is read before
    ''' any check. During construction, InitClass has just added the columns to this table, so the
    ''' test is False and nothing changes. When the test is True, each field is taken from Columns
    ''' by name. If the column is present, it gets the same metadata ID, column type and
    ''' DBIsRequired value that InitClass gives it.
    ''' </summary>
    Public Overrides Sub InitVars()
      If columnFileImportDefinitionID.Table IsNot Me Then
        columnFileImportDefinitionID = CType(Columns("FileImportDefinitionID"),CCCDataColumn)
        If columnFileImportDefinitionID IsNot Nothing Then
          columnFileImportDefinitionID.DataSourceColumnID = New Guid("4bab5300-3efd-4822-8089-98851db7aea2")
          columnFileImportDefinitionID.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnFileImportDefinitionID.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        columnFileImportDefinitionName = CType(Columns("FileImportDefinitionName"),CCCDataColumn)
        If columnFileImportDefinitionName IsNot Nothing Then
          columnFileImportDefinitionName.DataSourceColumnID = New Guid("fc0a8f65-6624-4a32-aa97-34e1f91788ed")
          columnFileImportDefinitionName.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnFileImportDefinitionName.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        columnFileImportLogID = CType(Columns("FileImportLogID"),CCCDataColumn)
        If columnFileImportLogID IsNot Nothing Then
          columnFileImportLogID.DataSourceColumnID = New Guid("b757d32d-99a7-46ca-80f1-772a520c02c4")
          columnFileImportLogID.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnFileImportLogID.DBIsRequired = New System.Nullable(Of Boolean)(True)
        End If
        columnImportedBy = CType(Columns("ImportedBy"),CCCDataColumn)
        If columnImportedBy IsNot Nothing Then
          columnImportedBy.DataSourceColumnID = New Guid("6c543dba-579c-4162-bb76-16f6b97dd8b8")
          columnImportedBy.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnImportedBy.DBIsRequired = New System.Nullable(Of Boolean)(True)
        End If
        columnImportedDate = CType(Columns("ImportedDate"),CCCDataColumn)
        If columnImportedDate IsNot Nothing Then
          columnImportedDate.DataSourceColumnID = New Guid("8e625824-dcc8-47c2-b460-6ca303b3127d")
          columnImportedDate.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnImportedDate.DBIsRequired = New System.Nullable(Of Boolean)(True)
        End If
        columnOriginalSource = CType(Columns("OriginalSource"),CCCDataColumn)
        If columnOriginalSource IsNot Nothing Then
          columnOriginalSource.DataSourceColumnID = New Guid("296a8fcf-6516-4ac5-b516-3e46d5fa122d")
          columnOriginalSource.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
          columnOriginalSource.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
      End If
    End Sub

    ''' <summary>
    ''' Columns are created in a fixed order with metadata GUIDs that InitVars repeats, so changing
    ''' one ID means changing it in both places.
    ''' </summary>
    Private Sub InitClass()
      CanRemoveColumnsNotNeeded = True
      columnFileImportDefinitionID = New CCCDataColumn("FileImportDefinitionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("4bab5300-3efd-4822-8089-98851db7aea2"))
      Columns.Add(columnFileImportDefinitionID)
      columnFileImportDefinitionID.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnFileImportDefinitionID.DBIsRequired = New System.Nullable(Of Boolean)(False)
      columnFileImportDefinitionName = New CCCDataColumn("FileImportDefinitionName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("fc0a8f65-6624-4a32-aa97-34e1f91788ed"))
      Columns.Add(columnFileImportDefinitionName)
      columnFileImportDefinitionName.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnFileImportDefinitionName.DBIsRequired = New System.Nullable(Of Boolean)(False)
      columnFileImportDefinitionName.MaxLength = 50
      columnFileImportLogID = New CCCDataColumn("FileImportLogID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("b757d32d-99a7-46ca-80f1-772a520c02c4"))
      Columns.Add(columnFileImportLogID)
      columnFileImportLogID.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnFileImportLogID.DBIsRequired = New System.Nullable(Of Boolean)(True)
      ' Only the log ID forbids nulls in memory; ImportedBy and ImportedDate carry DBIsRequired
      ' True but still accept nulls in the DataTable itself.
      columnFileImportLogID.AllowDBNull = False
      columnImportedBy = New CCCDataColumn("ImportedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("6c543dba-579c-4162-bb76-16f6b97dd8b8"))
      Columns.Add(columnImportedBy)
      columnImportedBy.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnImportedBy.DBIsRequired = New System.Nullable(Of Boolean)(True)
      columnImportedBy.MaxLength = 50
      columnImportedDate = New CCCDataColumn("ImportedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("8e625824-dcc8-47c2-b460-6ca303b3127d"))
      Columns.Add(columnImportedDate)
      columnImportedDate.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnImportedDate.DBIsRequired = New System.Nullable(Of Boolean)(True)
      columnOriginalSource = New CCCDataColumn("OriginalSource", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("296a8fcf-6516-4ac5-b516-3e46d5fa122d"))
      Columns.Add(columnOriginalSource)
      columnOriginalSource.ColumnType = New System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
      columnOriginalSource.DBIsRequired = New System.Nullable(Of Boolean)(False)
      columnOriginalSource.MaxLength = 8000
      ' The final True makes this constraint the table's primary key, which Rows.Find in
      ' FindByFileImportLogID needs; without a primary key, Find throws
      ' MissingPrimaryKeyException.
      Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_FileImportLog", New DataColumn() {columnFileImportLogID}, True))
      InitVars()
    End Sub

#Region "Parents and Children"

    ''' <summary>
    ''' Looks up by primary key and returns Nothing when no row has that ID; the cast holds because
    ''' NewRowFromBuilder creates only CCC_FileImportLogRow rows.
    ''' </summary>
    Public Overloads Function FindByFileImportLogID(ByVal FileImportLogID As System.Guid) As CCC_FileImportLogRow
      Return CType(Me.Rows.Find(New Object() {FileImportLogID}), CCC_FileImportLogRow)
    End Function

  ''' <summary>
  ''' Shared constant identifier for the link from log rows to import definitions; each read returns
  ''' a new Guid with the same value.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_FileImportLogToCCC_FileImportDefinition As System.Guid
    Get
      Return New System.Guid("db8efbf0-556a-4655-bd12-e1150835111f")
    End Get
  End Property

#End Region

    ''' <summary>
    ''' This override is what makes NewRow, loaded rows and FindByFileImportLogID yield the typed
    ''' row class instead of a plain DataRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
      Return New CCC_FileImportLogRow(builder)
    End Function

  End Class
