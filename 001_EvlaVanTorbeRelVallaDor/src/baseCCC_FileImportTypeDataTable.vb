' Defines the schema of the import type table: twelve typed columns, each tagged with a fixed
' data-source column Guid, plus a primary key on FileImportTypeID and typed row creation. The
' constructor calls InitClass, which creates and adds the columns, sets lengths and flags, adds
' the key and ends with InitVars. InitVars rebinds the column fields by name and reapplies their
' Guid, type and required flag, but returns at once when the Categories field already belongs to
' this table. Five column getters re-find their column by name whenever the cached field is
' Nothing or belongs to another table; the other seven return the field as it is.
Option Explicit On
Option Strict On

''' <summary>
''' Makes the debugger step over this class's members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_FileImportTypeDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_FileImportTypeRow, CCC_FileImportTypeDataTableAdapter)

  ''' <summary>
  ''' Cached references to this table's columns. InitClass fills them, and InitVars or the
  ''' re-resolving getters can replace them with columns found by name.
  ''' </summary>
  Private columnCategories As CCCDataColumn
  Private columnCountOfDefinition As CCCDataColumn
  Private columnCountOfNonFixedDefinition As CCCDataColumn
  Private columnDescription As CCCDataColumn
  Private columnFileImportTypeID As CCCDataColumn
  Private columnFullSortOrder As CCCDataColumn
  Private columnImportSourceType As CCCDataColumn
  Private columnIsFixed As CCCDataColumn
  Private columnLastModifiedDate As CCCDataColumn
  Private columnName As CCCDataColumn
  Private columnSortOrder As CCCDataColumn
  Private columnSystemTypeForImportDefinitionID As CCCDataColumn

  ''' <summary>
  ''' Only forwards to the base, so all column-change handling lives in the base class.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)

    MyBase.OnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' Friend, so only code in the same assembly creates the table directly. InitClass must run here,
  ''' because every column getter and FindByFileImportTypeID depend on the columns and the key it
  ''' adds.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_FileImportType")

    ' call the InitClass function
    InitClass()
  End Sub

  ''' <summary>
  ''' Returns the same fixed Guid on every call, building a new value from the literal each time.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New System.Guid("e3ee953e-ae1e-41ba-b487-9edcb8d0c8b9")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field as it is, with no lookup by name, unlike the five re-resolving
  ''' getters.
  ''' </summary>
  Public ReadOnly Property CategoriesColumn() As CCCDataColumn
    Get
      Return columnCategories
    End Get
  End Property

  Public ReadOnly Property CountOfDefinitionColumn() As CCCDataColumn
    Get
      ' Re-finds the column by name when the cached field is Nothing or belongs to a different
      ' table, and caches the result for later calls.
      If columnCountOfDefinition Is Nothing OrElse columnCountOfDefinition.Table IsNot Me Then
        columnCountOfDefinition = Me.FindColumn("CountOfDefinition", True)
      End If
      Return columnCountOfDefinition
    End Get
  End Property

  Public ReadOnly Property CountOfNonFixedDefinitionColumn() As CCCDataColumn
    Get
      ' Same lazy re-resolution by name as CountOfDefinitionColumn.
      If columnCountOfNonFixedDefinition Is Nothing OrElse columnCountOfNonFixedDefinition.Table IsNot Me Then
        columnCountOfNonFixedDefinition = Me.FindColumn("CountOfNonFixedDefinition", True)
      End If
      Return columnCountOfNonFixedDefinition
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn() As CCCDataColumn
    Get
      Return columnDescription
    End Get
  End Property

  Public ReadOnly Property FileImportTypeIDColumn() As CCCDataColumn
    Get
      Return columnFileImportTypeID
    End Get
  End Property

  Public ReadOnly Property FullSortOrderColumn() As CCCDataColumn
    Get
      ' Same lazy re-resolution by name as CountOfDefinitionColumn.
      If columnFullSortOrder Is Nothing OrElse columnFullSortOrder.Table IsNot Me Then
        columnFullSortOrder = Me.FindColumn("FullSortOrder", True)
      End If
      Return columnFullSortOrder
    End Get
  End Property

  Public ReadOnly Property ImportSourceTypeColumn() As CCCDataColumn
    Get
      ' Same lazy re-resolution by name; CreateImportTypeLookup filters on this column.
      If columnImportSourceType Is Nothing OrElse columnImportSourceType.Table IsNot Me Then
        columnImportSourceType = Me.FindColumn("ImportSourceType", True)
      End If
      Return columnImportSourceType
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As CCCDataColumn
    Get
      Return columnIsFixed
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
    Get
      ' Same lazy re-resolution by name as CountOfDefinitionColumn.
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property NameColumn() As CCCDataColumn
    Get
      Return columnName
    End Get
  End Property

  Public ReadOnly Property SortOrderColumn() As CCCDataColumn
    Get
      Return columnSortOrder
    End Get
  End Property

  Public ReadOnly Property SystemTypeForImportDefinitionIDColumn() As CCCDataColumn
    Get
      Return columnSystemTypeForImportDefinitionID
    End Get
  End Property

  ''' <summary>
  ''' Rebinds each column field to the column of the same name and reapplies its data-source Guid,
  ''' ColumnType and DBIsRequired. The first test reads columnCategories.Table, so that field must
  ''' already be set; InitClass sets it before calling here.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' Categories is the first column InitClass adds, so its owner shows whether all the fields are
    ' already bound to this table.
    If columnCategories.Table Is Me Then
      ' don't run the Add methods otherwise the newly assigined variable will reattach itself to the underlying table
      Exit Sub
    End If

    ' A missing column leaves its field Nothing and skips its settings. Each Guid here must match
    ' the one given to the same column in InitClass.
    columnCategories = CType(Me.Columns("Categories"), CCCDataColumn)
    If columnCategories IsNot Nothing Then
      columnCategories.DataSourceColumnID = New System.Guid("4671e08a-027f-4448-8e64-4ed40e7e1ea4")
      columnCategories.ColumnType = ColumnType.DBColumn
      columnCategories.DBIsRequired = False
    End If

    columnCountOfDefinition = CType(Me.Columns("CountOfDefinition"), CCCDataColumn)
    If columnCountOfDefinition IsNot Nothing Then
      columnCountOfDefinition.DataSourceColumnID = New System.Guid("488a359c-94e7-4f6c-87e3-8676c058dbe1")
      columnCountOfDefinition.ColumnType = ColumnType.DBColumn
      columnCountOfDefinition.DBIsRequired = False
    End If

    columnCountOfNonFixedDefinition = CType(Me.Columns("CountOfNonFixedDefinition"), CCCDataColumn)
    If columnCountOfNonFixedDefinition IsNot Nothing Then
      columnCountOfNonFixedDefinition.DataSourceColumnID = New System.Guid("c3240c44-392b-42c0-9edd-b77f20a35ac5")
      columnCountOfNonFixedDefinition.ColumnType = ColumnType.DBColumn
      columnCountOfNonFixedDefinition.DBIsRequired = False
    End If

    columnDescription = CType(Me.Columns("Description"), CCCDataColumn)
    If columnDescription IsNot Nothing Then
      columnDescription.DataSourceColumnID = New System.Guid("b5ab0666-b679-46b5-a7e3-8f002fb9c96e")
      columnDescription.ColumnType = ColumnType.DBColumn
      columnDescription.DBIsRequired = False
    End If

    ' FileImportTypeID, IsFixed, Name and SystemTypeForImportDefinitionID are the only columns
    ' marked DBIsRequired, both here and in InitClass.
    columnFileImportTypeID = CType(Me.Columns("FileImportTypeID"), CCCDataColumn)
    If columnFileImportTypeID IsNot Nothing Then
      columnFileImportTypeID.DataSourceColumnID = New System.Guid("b8341528-4162-4a14-9752-bbf73aeb36b9")
      columnFileImportTypeID.ColumnType = ColumnType.DBColumn
      columnFileImportTypeID.DBIsRequired = True
    End If

    columnFullSortOrder = CType(Me.Columns("FullSortOrder"), CCCDataColumn)
    If columnFullSortOrder IsNot Nothing Then
      columnFullSortOrder.DataSourceColumnID = New System.Guid("2e32f9e8-62d8-454f-817b-c05bb646eced")
      columnFullSortOrder.ColumnType = ColumnType.DBColumn
      columnFullSortOrder.DBIsRequired = False
    End If

    columnImportSourceType = CType(Me.Columns("ImportSourceType"), CCCDataColumn)
    If columnImportSourceType IsNot Nothing Then
      columnImportSourceType.DataSourceColumnID = New System.Guid("05aee28a-1af8-4904-be1c-050af4273ee9")
      columnImportSourceType.ColumnType = ColumnType.DBColumn
      columnImportSourceType.DBIsRequired = False
    End If

    columnIsFixed = CType(Me.Columns("IsFixed"), CCCDataColumn)
    If columnIsFixed IsNot Nothing Then
      columnIsFixed.DataSourceColumnID = New System.Guid("9bf51d0e-786c-41b2-b489-77cfc8280ecc")
      columnIsFixed.ColumnType = ColumnType.DBColumn
      columnIsFixed.DBIsRequired = True
    End If

    columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
    If columnLastModifiedDate IsNot Nothing Then
      columnLastModifiedDate.DataSourceColumnID = New System.Guid("bfb204a8-e60e-4da1-8d3d-2165dfa1320a")
      columnLastModifiedDate.ColumnType = ColumnType.DBColumn
      columnLastModifiedDate.DBIsRequired = False
    End If

    columnName = CType(Me.Columns("Name"), CCCDataColumn)
    If columnName IsNot Nothing Then
      columnName.DataSourceColumnID = New System.Guid("d85d9e39-cfdd-4d30-93e9-d9e6489e4e35")
      columnName.ColumnType = ColumnType.DBColumn
      columnName.DBIsRequired = True
    End If

    columnSortOrder = CType(Me.Columns("SortOrder"), CCCDataColumn)
    If columnSortOrder IsNot Nothing Then
      columnSortOrder.DataSourceColumnID = New System.Guid("7f5de437-04a1-4428-b6bb-1f8255edf8d0")
      columnSortOrder.ColumnType = ColumnType.DBColumn
      columnSortOrder.DBIsRequired = False
    End If

    columnSystemTypeForImportDefinitionID = CType(Me.Columns("SystemTypeForImportDefinitionID"), CCCDataColumn)
    If columnSystemTypeForImportDefinitionID IsNot Nothing Then
      columnSystemTypeForImportDefinitionID.DataSourceColumnID = New System.Guid("805ffb49-2212-4da7-a9d6-61e06e9d54dc")
      columnSystemTypeForImportDefinitionID.ColumnType = ColumnType.DBColumn
      columnSystemTypeForImportDefinitionID.DBIsRequired = True
    End If

  End Sub

  ''' <summary>
  ''' Builds the schema once, from the constructor. The order of the adds is the order of Columns,
  ''' and InitVars runs only after every field and the key exist.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    ' Each column gets its name, CLR type and data-source Guid at creation and takes its flags
    ' after being added. Only the string columns get MaxLength: 255 for Categories and
    ' Description, 128 for Name.
    columnCategories = New CCCDataColumn("Categories", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4671e08a-027f-4448-8e64-4ed40e7e1ea4"))
    Me.Columns.Add(columnCategories)
    columnCategories.ColumnType = ColumnType.DBColumn
    columnCategories.DBIsRequired = False
    columnCategories.MaxLength = 255

    columnCountOfDefinition = New CCCDataColumn("CountOfDefinition", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("488a359c-94e7-4f6c-87e3-8676c058dbe1"))
    Me.Columns.Add(columnCountOfDefinition)
    columnCountOfDefinition.ColumnType = ColumnType.DBColumn
    columnCountOfDefinition.DBIsRequired = False

    columnCountOfNonFixedDefinition = New CCCDataColumn("CountOfNonFixedDefinition", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("c3240c44-392b-42c0-9edd-b77f20a35ac5"))
    Me.Columns.Add(columnCountOfNonFixedDefinition)
    columnCountOfNonFixedDefinition.ColumnType = ColumnType.DBColumn
    columnCountOfNonFixedDefinition.DBIsRequired = False

    columnDescription = New CCCDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b5ab0666-b679-46b5-a7e3-8f002fb9c96e"))
    Me.Columns.Add(columnDescription)
    columnDescription.ColumnType = ColumnType.DBColumn
    columnDescription.DBIsRequired = False
    columnDescription.MaxLength = 255

    ' The key column is the only one set AllowDBNull False. SystemTypeForImportDefinitionID is
    ' DBIsRequired yet still allows DBNull in memory, which is why the derived class reads it with
    ' GetValueOrDefault.
    columnFileImportTypeID = New CCCDataColumn("FileImportTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("b8341528-4162-4a14-9752-bbf73aeb36b9"))
    Me.Columns.Add(columnFileImportTypeID)
    columnFileImportTypeID.ColumnType = ColumnType.DBColumn
    columnFileImportTypeID.DBIsRequired = True
    columnFileImportTypeID.AllowDBNull = False

    columnFullSortOrder = New CCCDataColumn("FullSortOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("2e32f9e8-62d8-454f-817b-c05bb646eced"))
    Me.Columns.Add(columnFullSortOrder)
    columnFullSortOrder.ColumnType = ColumnType.DBColumn
    columnFullSortOrder.DBIsRequired = False

    columnImportSourceType = New CCCDataColumn("ImportSourceType", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("05aee28a-1af8-4904-be1c-050af4273ee9"))
    Me.Columns.Add(columnImportSourceType)
    columnImportSourceType.ColumnType = ColumnType.DBColumn
    columnImportSourceType.DBIsRequired = False

    columnIsFixed = New CCCDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9bf51d0e-786c-41b2-b489-77cfc8280ecc"))
    Me.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = ColumnType.DBColumn
    columnIsFixed.DBIsRequired = True

    columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("bfb204a8-e60e-4da1-8d3d-2165dfa1320a"))
    Me.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False

    columnName = New CCCDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d85d9e39-cfdd-4d30-93e9-d9e6489e4e35"))
    Me.Columns.Add(columnName)
    columnName.ColumnType = ColumnType.DBColumn
    columnName.DBIsRequired = True
    columnName.MaxLength = 128

    columnSortOrder = New CCCDataColumn("SortOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("7f5de437-04a1-4428-b6bb-1f8255edf8d0"))
    Me.Columns.Add(columnSortOrder)
    columnSortOrder.ColumnType = ColumnType.DBColumn
    columnSortOrder.DBIsRequired = False

    columnSystemTypeForImportDefinitionID = New CCCDataColumn("SystemTypeForImportDefinitionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("805ffb49-2212-4da7-a9d6-61e06e9d54dc"))
    Me.Columns.Add(columnSystemTypeForImportDefinitionID)
    columnSystemTypeForImportDefinitionID.ColumnType = ColumnType.DBColumn
    columnSystemTypeForImportDefinitionID.DBIsRequired = True

    ' The True argument makes this constraint the table's PrimaryKey, which Rows.Find needs. While
    ' constraints are enforced, adding a second row with an existing ID raises a
    ' ConstraintException.
    Me.Constraints.Add(New UniqueConstraint("PK_CCC_FileImportType", New DataColumn() {columnFileImportTypeID}, True))

    ' Every field is already attached to this table at this point, so InitVars returns at its
    ' first test without changing anything.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' Lets DataTable create CCC_FileImportTypeRow instances, so rows from NewRow, loads and
  ''' Rows.Find can be cast to the typed row.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New CCC_FileImportTypeRow(builder)
  End Function

  ''' <summary>
  ''' Searches only the rows already in memory, by primary key, without loading from the database.
  ''' When nothing matches, it returns Nothing.
  ''' </summary>
  Public Function FindByFileImportTypeID(ByVal FileImportTypeID As Guid) As CCC_FileImportTypeRow
    Return CType(Me.Rows.Find(New Object() {FileImportTypeID}), CCC_FileImportTypeRow)
  End Function

#Region "Constants"
  ''' <summary>
  ''' Returns the same fixed Guid on every call, built from the literal each time.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_FileImportDefinitionToCCC_FileImportType As Guid
    Get
      Return New Guid("276eca18-d591-4447-adef-a57c88a5ae42")
    End Get
  End Property
#End Region

End Class
