' Defines typed in-memory tables and rows for three data sources: system setting areas, system
' setting options and settings. Each table is split into an outer class, which callers create
' through FENSALIXObjectFactory, and a base class that builds the schema. The base constructor
' calls InitClass, which adds the columns with their data-source Guids, required flags and length
' limits, makes the ID column the primary key, and then calls InitVars to bind the cached column
' fields. Rows come from NewRowFromBuilder, and their typed properties read and write cells
' through the table's column getters. LoadSettingsForUserAndContext builds a filtered view over a
' new settings table and hands both to the table adapter to fill.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' FENSALIX_SystemSettingAreaDataTable - Define the FENSALIX_SystemSettingArea table here
''' </summary>
Public Class FENSALIX_SystemSettingAreaDataTable
  Inherits baseFENSALIX_SystemSettingAreaDataTable

  ''' <summary>
  ''' The Obsolete attribute turns any direct use of this constructor into a compiler warning, which
  ''' pushes callers toward FENSALIXObjectFactory. The empty body still runs the base constructor
  ''' implicitly, so InitClass builds the same columns either way.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' A non-obsolete overload, so a subclass can chain to it without the obsolete warning. The
  ''' Boolean argument is never read.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Receives the select text built for this table and passes it on unchanged to the base. Code
  ''' placed around the call can inspect the text without changing what the base does.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

End Class

''' <summary>
''' baseFENSALIX_SystemSettingAreaDataTable - Do not update this class, this will be overwritten if you (re-)generate from a Data Source
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class baseFENSALIX_SystemSettingAreaDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemSettingAreaRow, FENSALIX_SystemSettingAreaDataTableAdapter)

  'Private space for column definitions as FENSALIXDataColumns
  Private columnDescription As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnSystemSettingAreaID As FENSALIXDataColumn

  ''' <summary>
  ''' Hands the change event straight to the base handler. Logic placed after the call runs once the
  ''' base has finished with the change.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly can build the table, including the outer class's
  ''' constructors. The table has no columns until InitClass returns.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_SystemSettingArea")
    Me.InitClass()
  End Sub


  ''' <summary>
  ''' Parses a new Guid from the same literal on every read, so the value is constant for this table
  ''' class.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("f271217c-97e2-47e7-a076-fd2b72e24d45")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field with no re-lookup, so it is Nothing until InitClass has run.
  ''' </summary>
  Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
    Get
      Return Me.columnDescription
    End Get
  End Property

  ''' <summary>
  ''' Unlike DescriptionColumn, this getter looks the column up again by name through FindColumn
  ''' when the cached field is Nothing or belongs to a different table, and then caches the result.
  ''' This keeps the row's LastModifiedDate property pointing at a column of this table even when
  ''' the field was not bound for it.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
        Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property SystemSettingAreaIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSystemSettingAreaID
    End Get
  End Property

  ''' <summary>
  ''' Rebinds the cached fields to this table's own columns. When InitClass calls it, the
  ''' Description column already belongs to Me, so the block is skipped. The block runs only when
  ''' that field refers to a column of another table. Columns("name") returns Nothing for a name the
  ''' table lacks, so each null check skips an absent column instead of failing. The Guids here must
  ''' match the ones given in InitClass.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' If this column is already defined, exit
    If Not Object.ReferenceEquals(Me.columnDescription.Table, Me) Then
      Me.columnDescription = DirectCast(MyBase.Columns("Description"), FENSALIXDataColumn)
      If Not Me.columnDescription Is Nothing Then
        Me.columnDescription.DataSourceColumnID = New System.Guid("ead9b155-2c1f-4c04-b46d-f6ed432fd935")
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = True
      End If
      Me.columnLastModifiedDate = DirectCast(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Not Me.columnLastModifiedDate Is Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("9d0cdbc7-1c05-4a02-ac30-978b92c6aa47")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If
      Me.columnSystemSettingAreaID = DirectCast(MyBase.Columns("SystemSettingAreaID"), FENSALIXDataColumn)
      If Not Me.columnSystemSettingAreaID Is Nothing Then
        Me.columnSystemSettingAreaID.DataSourceColumnID = New System.Guid("02ca8178-303a-412c-b0cd-4e1852c3cb60")
        Me.columnSystemSettingAreaID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingAreaID.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Order matters here. Each column is added before the primary-key constraint that names it, and
  ''' InitVars runs last so that it sees the finished column set.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ead9b155-2c1f-4c04-b46d-f6ed432fd935"))
    MyBase.Columns.Add(Me.columnDescription)
    Me.columnDescription.ColumnType = ColumnType.DBColumn
    Me.columnDescription.DBIsRequired = True
    ' DataColumn.MaxLength makes the table reject longer strings, so assigning a 51-character
    ' Description throws an ArgumentException.
    Me.columnDescription.MaxLength = 50

    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("9d0cdbc7-1c05-4a02-ac30-978b92c6aa47"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False

    Me.columnSystemSettingAreaID = New FENSALIXDataColumn("SystemSettingAreaID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("02ca8178-303a-412c-b0cd-4e1852c3cb60"))
    MyBase.Columns.Add(Me.columnSystemSettingAreaID)
    Me.columnSystemSettingAreaID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingAreaID.DBIsRequired = True
    ' DBIsRequired only records that the database needs a value. AllowDBNull = False is what makes
    ' this in-memory table refuse a row whose SystemSettingAreaID is null. Description is also
    ' DBIsRequired, but its AllowDBNull is left at the default, so the table itself accepts a null
    ' Description.
    Me.columnSystemSettingAreaID.AllowDBNull = False

    ' The True argument makes this constraint the table's PrimaryKey. That enforces unique
    ' SystemSettingAreaID values in memory and is what lets Rows.Find work in
    ' FindBySystemSettingAreaID.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SystemSettingArea", New System.Data.DataColumn() {Me.columnSystemSettingAreaID}, True))

    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Every row this table creates is a FENSALIX_SystemSettingAreaRow. The DirectCast in
    ' FindBySystemSettingAreaID relies on that.
    Return New FENSALIX_SystemSettingAreaRow(builder)
  End Function

  ''' <summary>
  ''' Looks the row up by primary key. Rows.Find returns Nothing when no row has that ID, so callers
  ''' must check for Nothing.
  ''' </summary>
  Public Function FindBySystemSettingAreaID(SystemSettingAreaID As Guid) As FENSALIX_SystemSettingAreaRow
    Return DirectCast(Me.Rows.Find(New Object() {SystemSettingAreaID}), FENSALIX_SystemSettingAreaRow)
  End Function

  ''' <summary>
  ''' Shared, so it can be read without a table instance. Like DataSourceID, it parses a fixed Guid
  ''' anew on each read.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_SystemSettingsToFENSALIX_SystemSettingArea As Guid
    Get
      Return New Guid("0f5e7435-4efa-4e52-8923-a87faa44f3cb")
    End Get
  End Property

End Class

''' <summary>
''' FENSALIX_SystemSettingAreaRow - This class is used to hold the data and define the Data Access Layer (DAL) for the FENSALIX_SystemSettingAreaRow table
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class FENSALIX_SystemSettingAreaRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemSettingAreaDataTable)

  ''' <summary>
  ''' Receives the builder that the table passes to NewRowFromBuilder. Rows are made by the table,
  ''' not constructed directly by callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub


  ''' <summary>
  ''' The getter reads the raw cell through GetItemData and converts it to String with
  ''' FENSALIXDataTypeConverter. The setter goes through FENSALIXDataSetLibrary.SetRowItemData
  ''' rather than writing the cell directly, and every property in these row classes follows this
  ''' same pair.
  ''' </summary>
  Public Property Description() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.DescriptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As Nullable(Of Date)
    Get
      ' The getter fetches the column through LastModifiedDateColumn, so it uses the re-resolving
      ' getter rather than the raw field.
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' This is exposed as Nullable(Of Guid) even though InitClass sets AllowDBNull False on the
  ''' column. A row cannot be added to the table while this value is null.
  ''' </summary>
  Public Property SystemSettingAreaID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(MyBase.GetItemData(Me.Table.SystemSettingAreaIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemSettingAreaIDColumn, value)
    End Set
  End Property

End Class

''' <summary>
''' FENSALIX_SystemSettingOptionDataTable - Define the FENSALIX_SystemSettingOption table here
''' </summary>
Public Class FENSALIX_SystemSettingOptionDataTable
  Inherits baseFENSALIX_SystemSettingOptionDataTable

  ''' <summary>
  ''' This follows the same factory-only pattern as the area table. The implicit base call runs
  ''' InitClass for the five option columns.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Chaining to this overload avoids the obsolete warning. Its Boolean argument is ignored.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the select text through to the base unchanged.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

End Class

''' <summary>
''' baseFENSALIX_SystemSettingOptionDataTable - Do not update this class, this will be overwritten if you (re-)generate from a Data Source
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class baseFENSALIX_SystemSettingOptionDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemSettingOptionRow, FENSALIX_SystemSettingOptionDataTableAdapter)

  'Private space for column definitions as FENSALIXDataColumns
  Private columnDescription As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnSettingOption As FENSALIXDataColumn
  Private columnSystemSettingID As FENSALIXDataColumn
  Private columnSystemSettingOptionID As FENSALIXDataColumn

  ''' <summary>
  ''' Forwards the change event to the base handler with nothing added.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' Passes the table name to the base and then builds the schema. Column getters that return raw
  ''' fields give Nothing until InitClass has run.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_SystemSettingOption")
    Me.InitClass()
  End Sub


  ''' <summary>
  ''' Returns a constant Guid for this table class, parsed from the literal on each read.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("dc473a48-fc9b-4f6a-9028-f6c48f05f852")
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
    Get
      Return Me.columnDescription
    End Get
  End Property

  ''' <summary>
  ''' Looks LastModifiedDate up again by name when the cached field is empty or belongs to another
  ''' table, then caches it.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
        Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property SettingOptionColumn As FENSALIXDataColumn
    Get
      Return Me.columnSettingOption
    End Get
  End Property

  ''' <summary>
  ''' Uses the same re-resolving lookup as LastModifiedDateColumn. SystemSettingID is optional in
  ''' both places: DBIsRequired is False and nulls are allowed, so an option row may have no
  ''' SystemSettingID.
  ''' </summary>
  Public ReadOnly Property SystemSettingIDColumn As FENSALIXDataColumn
    Get
      If Me.columnSystemSettingID Is Nothing OrElse Me.columnSystemSettingID.Table IsNot Me Then
        Me.columnSystemSettingID = MyBase.FindColumn("SystemSettingID", True)
      End If
      Return Me.columnSystemSettingID
    End Get
  End Property

  Public ReadOnly Property SystemSettingOptionIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSystemSettingOptionID
    End Get
  End Property

  ''' <summary>
  ''' Rebinds all five cached fields by name, but only when the Description field does not already
  ''' belong to this table. The InitVars call at the end of InitClass therefore changes nothing. A
  ''' column missing from the table leaves its field Nothing. The DataSourceColumnID Guids must stay
  ''' equal to those in InitClass.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' If this column is already defined, exit
    If Not Object.ReferenceEquals(Me.columnDescription.Table, Me) Then
      Me.columnDescription = DirectCast(MyBase.Columns("Description"), FENSALIXDataColumn)
      If Not Me.columnDescription Is Nothing Then
        Me.columnDescription.DataSourceColumnID = New System.Guid("a0d18c66-dd06-41a6-a2cc-4c2d5c010a56")
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = True
      End If
      Me.columnLastModifiedDate = DirectCast(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Not Me.columnLastModifiedDate Is Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("7420a5ef-30ac-4983-a724-9559abae92f9")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If
      Me.columnSettingOption = DirectCast(MyBase.Columns("SettingOption"), FENSALIXDataColumn)
      If Not Me.columnSettingOption Is Nothing Then
        Me.columnSettingOption.DataSourceColumnID = New System.Guid("f7f4b864-b9cf-4a9d-ae6b-b873a9d474cc")
        Me.columnSettingOption.ColumnType = ColumnType.DBColumn
        Me.columnSettingOption.DBIsRequired = True
      End If
      Me.columnSystemSettingID = DirectCast(MyBase.Columns("SystemSettingID"), FENSALIXDataColumn)
      If Not Me.columnSystemSettingID Is Nothing Then
        Me.columnSystemSettingID.DataSourceColumnID = New System.Guid("00859b48-3931-460f-9458-9ef6238ab76f")
        Me.columnSystemSettingID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingID.DBIsRequired = False
      End If
      Me.columnSystemSettingOptionID = DirectCast(MyBase.Columns("SystemSettingOptionID"), FENSALIXDataColumn)
      If Not Me.columnSystemSettingOptionID Is Nothing Then
        Me.columnSystemSettingOptionID.DataSourceColumnID = New System.Guid("a2688eb5-c59b-4a4b-bf8d-a1dd20698c13")
        Me.columnSystemSettingOptionID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingOptionID.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Columns are added before the primary-key constraint that refers to SystemSettingOptionID, and
  ''' InitVars is called last.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a0d18c66-dd06-41a6-a2cc-4c2d5c010a56"))
    MyBase.Columns.Add(Me.columnDescription)
    Me.columnDescription.ColumnType = ColumnType.DBColumn
    Me.columnDescription.DBIsRequired = True
    ' A 100-character limit, so assigning a 101-character Description throws when the row is
    ' edited.
    Me.columnDescription.MaxLength = 100

    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("7420a5ef-30ac-4983-a724-9559abae92f9"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False

    Me.columnSettingOption = New FENSALIXDataColumn("SettingOption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f7f4b864-b9cf-4a9d-ae6b-b873a9d474cc"))
    MyBase.Columns.Add(Me.columnSettingOption)
    Me.columnSettingOption.ColumnType = ColumnType.DBColumn
    Me.columnSettingOption.DBIsRequired = True
    ' SettingOption has the same 100-character limit as Description.
    Me.columnSettingOption.MaxLength = 100

    Me.columnSystemSettingID = New FENSALIXDataColumn("SystemSettingID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("00859b48-3931-460f-9458-9ef6238ab76f"))
    MyBase.Columns.Add(Me.columnSystemSettingID)
    Me.columnSystemSettingID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingID.DBIsRequired = False

    Me.columnSystemSettingOptionID = New FENSALIXDataColumn("SystemSettingOptionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a2688eb5-c59b-4a4b-bf8d-a1dd20698c13"))
    MyBase.Columns.Add(Me.columnSystemSettingOptionID)
    Me.columnSystemSettingOptionID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingOptionID.DBIsRequired = True
    ' SystemSettingOptionID is the only column here that the in-memory table refuses to hold null.
    ' The other DBIsRequired columns keep the default AllowDBNull.
    Me.columnSystemSettingOptionID.AllowDBNull = False

    ' The True argument sets SystemSettingOptionID as PrimaryKey, which rejects duplicate IDs and
    ' backs FindBySystemSettingOptionID.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SystemSettingOption", New System.Data.DataColumn() {Me.columnSystemSettingOptionID}, True))

    Me.InitVars()
  End Sub

  ''' <summary>
  ''' Every row this table creates is a FENSALIX_SystemSettingOptionRow, which the cast in
  ''' FindBySystemSettingOptionID depends on.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_SystemSettingOptionRow(builder)
  End Function

  ''' <summary>
  ''' Returns Nothing when no row has the given ID.
  ''' </summary>
  Public Function FindBySystemSettingOptionID(SystemSettingOptionID As Guid) As FENSALIX_SystemSettingOptionRow
    Return DirectCast(Me.Rows.Find(New Object() {SystemSettingOptionID}), FENSALIX_SystemSettingOptionRow)
  End Function

End Class

''' <summary>
''' FENSALIX_SystemSettingOptionRow - This class is used to hold the data and define the Data Access Layer (DAL) for the FENSALIX_SystemSettingOptionRow table
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class FENSALIX_SystemSettingOptionRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemSettingOptionDataTable)

  ''' <summary>
  ''' Called only with the builder the table supplies through NewRowFromBuilder.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub


  Public Property Description() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.DescriptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property SettingOption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.SettingOptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingOptionColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Reads and writes through SystemSettingIDColumn, whose getter re-resolves the column when the
  ''' cached field does not belong to this table.
  ''' </summary>
  Public Property SystemSettingID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(MyBase.GetItemData(Me.Table.SystemSettingIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemSettingIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Nullable in the property, but the column's AllowDBNull False means a row holding null here
  ''' cannot be added to the table.
  ''' </summary>
  Public Property SystemSettingOptionID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(MyBase.GetItemData(Me.Table.SystemSettingOptionIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemSettingOptionIDColumn, value)
    End Set
  End Property

End Class

''' <summary>
''' FENSALIX_SystemSettingAreaDataTableAdapter - Handles database interaction (CRUDs) for the rows of the FENSALIX_SystemSettingArea table
''' </summary>
Public Class FENSALIX_SystemSettingAreaDataTableAdapter
  Inherits FENSALIXDataTableAdapter

  ''' <summary>
  ''' This only calls the base constructor. All load and save behaviour comes from
  ''' FENSALIXDataTableAdapter.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

End Class

''' <summary>
''' FENSALIX_SettingDataTable - Define the FENSALIX_Setting table here
''' </summary>
Public Class FENSALIX_SettingDataTable
  Inherits baseFENSALIX_SettingDataTable

  ''' <summary>
  ''' Direct use produces an obsolete warning. LoadSettingsForUserAndContext below creates its table
  ''' through FENSALIXObjectFactory instead.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' A non-obsolete chaining point for subclasses. The argument is not used.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Forwards the built select text to the base without changes.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' Load the FENSALIX_Setting records for the current user based on the contexts passed in
  ''' </summary>
  Public Shared Function LoadSettingsForUserAndContext(Username As String, Contexts As String()) As FENSALIX_SettingDataTable

    ' Rejects a Nothing or empty Contexts array before anything is built. A single context is
    ' enough to pass.
    FENSALIXCheck.CheckCondition(Contexts IsNot Nothing AndAlso Contexts.Length > 0, "No Contexts specified")

    ' This same instance is the target the adapter fills and the value returned to the caller.
    Dim rtnDT As FENSALIX_SettingDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SettingDataTable)()
    ' The view is built over rtnDT, so its column selection and filters refer to this table's
    ' columns.
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(rtnDT)

    ' Asks for the primary-key columns, then makes sure SettingName and SettingValue are also
    ' selected. SettingValueColumn goes through its re-resolving getter.
    dv.Columns.AddPKColumns()
    dv.Columns.EnsureColumnsAreSelected(False, False, rtnDT.SettingNameColumn, rtnDT.SettingValueColumn)

    'Load only the rows for the defined contexts
    Dim theContexts As New Text.StringBuilder
    ' Joins the contexts into one quoted, comma-separated string: {"Grid","Report"} becomes
    ' 'Grid','Report'. The comma is appended before every item except the first, so a single
    ' context gives just 'Grid'.
    For Each aContext As String In Contexts
      If theContexts.Length > 0 Then theContexts.Append(",")
      theContexts.Append("'").Append(aContext).Append("'")
    Next
    ' Adds one in-list filter on ContextKey using the joined string, so the load is restricted to
    ' the given contexts.
    dv.Filters.AddRow(LogicAndOr.[And], rtnDT.ContextKeyColumn, FilterOperator.OperatorInList, theContexts.ToString, False)

    'Load all the User settings followed by the global settings
    If Len(Username) > 0 Then
      ' Len treats a Nothing Username as length 0, so Nothing and an empty name both take the Else
      ' branch. With a name, the two SettingUserName filters added next are grouped inside one
      ' bracket block.
      dv.Filters.StartBracketBlock()
      dv.Filters.AddRow(LogicAndOr.[And], rtnDT.SettingUserNameColumn, FilterOperator.OperatorEquals, "", False)
      dv.Filters.AddRow(LogicAndOr.And, rtnDT.SettingUserNameColumn, FilterOperator.OperatorEquals, Username, False)
      dv.Filters.EndBracketBlock()
    Else
      ' Only one equality filter on SettingUserName is added here, with an empty value.
      dv.Filters.AddRow(LogicAndOr.And, rtnDT.SettingUserNameColumn, FilterOperator.OperatorEquals, "", False)
    End If

    ' Runs the load into rtnDT using the view's columns and filters. Before this call the table
    ' has its columns but no rows.
    rtnDT.TableAdapter.Load(rtnDT, dv)

    ' Returns the instance created above, filled in place by Load.
    Return rtnDT

  End Function

End Class

''' <summary>
''' baseFENSALIX_SettingDataTable - Do not update this class, this will be overwritten if you (re-)generate from a Data Source
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class baseFENSALIX_SettingDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SettingRow, DataAccess.FENSALIXDataTableAdapter)

  'Private space for column definitions as FENSALIXDataColumns
  Private columnContextKey As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnSettingID As FENSALIXDataColumn
  Private columnSettingName As FENSALIXDataColumn
  Private columnSettingUserName As FENSALIXDataColumn
  Private columnSettingValue As FENSALIXDataColumn

  ''' <summary>
  ''' Passes the change event on to the base without extra handling.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)

  End Sub

  ''' <summary>
  ''' This table is typed with the general FENSALIXDataTableAdapter rather than a table-specific
  ''' adapter. Its constructor passes the table name and then builds the six setting columns.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Setting")
    Me.InitClass()
  End Sub


  ''' <summary>
  ''' A fixed Guid for the settings table, parsed anew from the literal on each read.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("8bd7ff0b-f960-417c-b71e-23491709f7b2")
    End Get
  End Property

  ''' <summary>
  ''' Returns the raw field, which is bound by InitClass and rebound by InitVars.
  ''' </summary>
  Public ReadOnly Property ContextKeyColumn As FENSALIXDataColumn
    Get
      Return Me.columnContextKey
    End Get
  End Property

  ''' <summary>
  ''' Looks LastModifiedDate up again by name when the cached field is Nothing or attached to
  ''' another table.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
        Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property SettingIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSettingID
    End Get
  End Property

  Public ReadOnly Property SettingNameColumn As FENSALIXDataColumn
    Get
      Return Me.columnSettingName
    End Get
  End Property

  Public ReadOnly Property SettingUserNameColumn As FENSALIXDataColumn
    Get
      Return Me.columnSettingUserName
    End Get
  End Property

  ''' <summary>
  ''' SettingValue is also re-resolved on demand. LoadSettingsForUserAndContext reads this getter
  ''' when choosing columns, so it receives this table's own column.
  ''' </summary>
  Public ReadOnly Property SettingValueColumn As FENSALIXDataColumn
    Get
      If Me.columnSettingValue Is Nothing OrElse Me.columnSettingValue.Table IsNot Me Then
        Me.columnSettingValue = MyBase.FindColumn("SettingValue", True)
      End If
      Return Me.columnSettingValue
    End Get
  End Property

  ''' <summary>
  ''' Rebinds all six fields by name only when ContextKey does not already belong to this table. A
  ''' missing column leaves its field Nothing, and the Guids must match InitClass.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' If this column is already defined, exit
    If Not Object.ReferenceEquals(Me.columnContextKey.Table, Me) Then
      Me.columnContextKey = DirectCast(MyBase.Columns("ContextKey"), FENSALIXDataColumn)
      If Not Me.columnContextKey Is Nothing Then
        Me.columnContextKey.DataSourceColumnID = New System.Guid("89fc6cb0-0bf3-4b08-acdf-f0f201465716")
        Me.columnContextKey.ColumnType = ColumnType.DBColumn
        Me.columnContextKey.DBIsRequired = True
      End If
      Me.columnLastModifiedDate = DirectCast(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Not Me.columnLastModifiedDate Is Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("ef452f15-6207-42b5-ad83-67403192cc95")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If
      Me.columnSettingID = DirectCast(MyBase.Columns("SettingID"), FENSALIXDataColumn)
      If Not Me.columnSettingID Is Nothing Then
        Me.columnSettingID.DataSourceColumnID = New System.Guid("f8fdf739-dcca-44f9-9ddb-21a1e7163ca7")
        Me.columnSettingID.ColumnType = ColumnType.DBColumn
        Me.columnSettingID.DBIsRequired = True
      End If
      Me.columnSettingName = DirectCast(MyBase.Columns("SettingName"), FENSALIXDataColumn)
      If Not Me.columnSettingName Is Nothing Then
        Me.columnSettingName.DataSourceColumnID = New System.Guid("c9d56cdb-1f24-47b0-9a52-051a27d68171")
        Me.columnSettingName.ColumnType = ColumnType.DBColumn
        Me.columnSettingName.DBIsRequired = True
      End If
      Me.columnSettingUserName = DirectCast(MyBase.Columns("SettingUserName"), FENSALIXDataColumn)
      If Not Me.columnSettingUserName Is Nothing Then
        Me.columnSettingUserName.DataSourceColumnID = New System.Guid("6d1f002c-7dc6-464f-9dd5-b659d810340e")
        Me.columnSettingUserName.ColumnType = ColumnType.DBColumn
        Me.columnSettingUserName.DBIsRequired = True
      End If
      Me.columnSettingValue = DirectCast(MyBase.Columns("SettingValue"), FENSALIXDataColumn)
      If Not Me.columnSettingValue Is Nothing Then
        Me.columnSettingValue.DataSourceColumnID = New System.Guid("0f51ffd8-94e8-4311-a1e9-e6b6eafec9e8")
        Me.columnSettingValue.ColumnType = ColumnType.DBColumn
        Me.columnSettingValue.DBIsRequired = False
      End If
    End If
  End Sub

  ''' <summary>
  ''' Columns come first, then the SettingID primary key, then InitVars. The constraint needs its
  ''' column already in the table.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnContextKey = New FENSALIXDataColumn("ContextKey", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("89fc6cb0-0bf3-4b08-acdf-f0f201465716"))
    MyBase.Columns.Add(Me.columnContextKey)
    Me.columnContextKey.ColumnType = ColumnType.DBColumn
    Me.columnContextKey.DBIsRequired = True
    ' ContextKey allows at most 16 characters, so each context passed to
    ' LoadSettingsForUserAndContext can only match stored keys of that length or less.
    Me.columnContextKey.MaxLength = 16

    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("ef452f15-6207-42b5-ad83-67403192cc95"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False

    Me.columnSettingID = New FENSALIXDataColumn("SettingID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f8fdf739-dcca-44f9-9ddb-21a1e7163ca7"))
    MyBase.Columns.Add(Me.columnSettingID)
    Me.columnSettingID.ColumnType = ColumnType.DBColumn
    Me.columnSettingID.DBIsRequired = True
    ' SettingID is the one column this table refuses to hold null. Columns such as SettingName are
    ' required in the database but accept null in memory.
    Me.columnSettingID.AllowDBNull = False

    Me.columnSettingName = New FENSALIXDataColumn("SettingName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c9d56cdb-1f24-47b0-9a52-051a27d68171"))
    MyBase.Columns.Add(Me.columnSettingName)
    Me.columnSettingName.ColumnType = ColumnType.DBColumn
    Me.columnSettingName.DBIsRequired = True
    ' SettingName is limited to 64 characters, and a longer assignment throws.
    Me.columnSettingName.MaxLength = 64

    Me.columnSettingUserName = New FENSALIXDataColumn("SettingUserName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("6d1f002c-7dc6-464f-9dd5-b659d810340e"))
    MyBase.Columns.Add(Me.columnSettingUserName)
    Me.columnSettingUserName.ColumnType = ColumnType.DBColumn
    Me.columnSettingUserName.DBIsRequired = True
    ' SettingUserName allows up to 255 characters.
    Me.columnSettingUserName.MaxLength = 255

    Me.columnSettingValue = New FENSALIXDataColumn("SettingValue", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0f51ffd8-94e8-4311-a1e9-e6b6eafec9e8"))
    MyBase.Columns.Add(Me.columnSettingValue)
    Me.columnSettingValue.ColumnType = ColumnType.DBColumn
    Me.columnSettingValue.DBIsRequired = False

    ' PK_FENSALIX_Setting makes SettingID the PrimaryKey that FindBySettingID relies on. A load
    ' that returns the same SettingID twice breaks this constraint.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Setting", New System.Data.DataColumn() {Me.columnSettingID}, True))

    ' Called last so that it sees the finished column set. At this point the ContextKey field
    ' already belongs to Me, so nothing is rebound.
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Every row created is a FENSALIX_SettingRow, which the casts in FindBySettingID rely on.
    Return New FENSALIX_SettingRow(builder)
  End Function

  ''' <summary>
  ''' Uses the SettingID primary key. Rows.Find returns Nothing when the ID is absent.
  ''' </summary>
  Public Function FindBySettingID(SettingID As Guid) As FENSALIX_SettingRow
    Return DirectCast(Me.Rows.Find(New Object() {SettingID}), FENSALIX_SettingRow)
  End Function

End Class

''' <summary>
''' FENSALIX_SettingRow - This class is used to hold the data and define the Data Access Layer (DAL) for the FENSALIX_SettingRow table
''' </summary>
<DebuggerStepThroughAttribute()>
Public Class FENSALIX_SettingRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SettingDataTable)

  ''' <summary>
  ''' Receives the builder from NewRowFromBuilder. Rows are created by the table, not by callers.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub


  ''' <summary>
  ''' Reads ContextKey through GetItemData plus the converter, and writes it through SetRowItemData.
  ''' The 16-character limit applies on write.
  ''' </summary>
  Public Property ContextKey() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ContextKeyColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ContextKeyColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Nullable in the property, but a row with a null SettingID cannot be added to the table because
  ''' of AllowDBNull False.
  ''' </summary>
  Public Property SettingID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(MyBase.GetItemData(Me.Table.SettingIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingIDColumn, value)
    End Set
  End Property

  Public Property SettingName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.SettingNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingNameColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' SettingUserName is the column that LoadSettingsForUserAndContext filters on.
  ''' </summary>
  Public Property SettingUserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.SettingUserNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingUserNameColumn, value)
    End Set
  End Property

  Public Property SettingValue() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.SettingValueColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingValueColumn, value)
    End Set
  End Property

End Class
