Imports EvlaVan.TorbeRel.FENSALIXUiGenerator

''' <summary>
''' Typed table for saved file import definitions, one row per definition, keyed by
''' FileImportDefinitionID. The debugger steps over every member of this class, so breakpoints
''' must be set inside the members rather than by stepping in.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_FileImportDefinitionDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FileImportDefinitionRow, FENSALIX_FileImportDefinitionDataTableAdapter)

  ''' <summary>
  ''' Cached column references. InitClass fills them, and InitVars or the accessors refresh them
  ''' when the columns move or are removed.
  ''' </summary>
  Private columnAllowedImportBehaviours As FENSALIXDataColumn
  ''' <summary>
  ''' Each field for a column with DBIsRequired = True is returned unchanged by its accessor. After
  ''' InitClass has set it, the InitVars block is the only code that points it at another column.
  ''' </summary>
  Private columnAllowMultipleFilesPerSession As FENSALIXDataColumn
  Private columnAllowUserToChangeImportBehaviour As FENSALIXDataColumn
  Private columnAllowUserToPreviewData As FENSALIXDataColumn
  ''' <summary>
  ''' CodeImportControllerName and every other optional column are read through accessors that call
  ''' FindColumn again whenever this cached reference is Nothing or belongs to another table. The
  ''' field can therefore hold a stale value for a while without callers ever seeing it.
  ''' </summary>
  Private columnCodeImportControllerName As FENSALIXDataColumn
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnFieldDelimiter As FENSALIXDataColumn
  ''' <summary>
  ''' The primary key constraint in InitClass is built from the instance held here at that moment.
  ''' If this field is reassigned later, the constraint keeps using the column it was built with.
  ''' </summary>
  Private columnFileImportDefinitionID As FENSALIXDataColumn
  Private columnFileImportDefinitionName As FENSALIXDataColumn
  ''' <summary>
  ''' FileImportType, a string, and FileImportTypeID, a Guid, are two separate optional columns. No
  ''' constraint in this table ties one to the other, so a row may fill either, both or neither.
  ''' </summary>
  Private columnFileImportType As FENSALIXDataColumn
  Private columnFileImportTypeID As FENSALIXDataColumn
  Private columnFileNameFormat As FENSALIXDataColumn
  Private columnFileNameOrConnectionMode As FENSALIXDataColumn
  Private columnFirstLineFormat As FENSALIXDataColumn
  Private columnImportBehaviour As FENSALIXDataColumn
  Private columnImportDataInBatches As FENSALIXDataColumn
  Private columnImportOptionPanelName As FENSALIXDataColumn
  Private columnImportSourceType As FENSALIXDataColumn
  Private columnIncludesRowHeader As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn
  Private columnIsMultiLineFile As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  ''' <summary>
  ''' The OLEDB fields hold a custom connection string, data source, database name, password, a
  ''' Boolean flag and user. All six have DBIsRequired = False and are read through the re-checking
  ''' accessors.
  ''' </summary>
  Private columnOLEDBCustomConnectionString As FENSALIXDataColumn
  Private columnOLEDBDatabaseName As FENSALIXDataColumn
  Private columnOLEDBDataSource As FENSALIXDataColumn
  Private columnOLEDBPassword As FENSALIXDataColumn
  Private columnOLEDBTrustedAuth As FENSALIXDataColumn
  Private columnOLEDBUser As FENSALIXDataColumn
  Private columnRowDelimiter As FENSALIXDataColumn
  Private columnSourceFormat As FENSALIXDataColumn
  Private columnTextImportFileName As FENSALIXDataColumn
  Private columnTextQualifier As FENSALIXDataColumn
  Private columnTooltip As FENSALIXDataColumn
  Private columnUseRowHeaderFindColumns As FENSALIXDataColumn

  ''' <summary>
  ''' Passes each change straight to the base handler. No column gets special treatment here.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    ' This override is where every column change in this table arrives first. Removing the call
    ' would stop the base class from ever seeing those changes.
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' The base constructor receives the table name, and InitClass then builds the columns.
  ''' InitClass must run before any column accessor is read, because the fields start as Nothing.
  ''' </summary>
  Friend Sub New()
    ' Only the table name is given here, before any column exists. InitClass, not the base
    ' constructor, gives the table its columns and its key.
    MyBase.New("FENSALIX_FileImportDefinition")
    ' InitClass is Private and called only from here, so it runs once per instance. A second run
    ' would throw DuplicateNameException at the first Columns.Add, because that name would already
    ' be taken.
    InitClass()
  End Sub

  ''' <summary>
  ''' Built from the same literal on each call. Guid is a value type, so callers compare results
  ''' by value and every call yields an equal identifier.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      ' The literal is fixed, so two instances of this table report equal DataSourceID values. The
      ' identifier marks the kind of table, not one particular instance, and code that holds the
      ' table as its base type reads the same value through this override.
      Return New Guid("b9855838-197f-499d-a015-74d371d665e4")
    End Get
  End Property

  ''' <summary>
  ''' This is the first of the accessors that check ownership. Every accessor below that calls
  ''' FindColumn repeats this pattern on its own, so a change to the caching rule has to be made in
  ''' each of them.
  ''' </summary>
  Public ReadOnly Property AllowedImportBehavioursColumn() As FENSALIXDataColumn
    Get
      ' The cached field is looked up again by name when it is Nothing or the column now sits in
      ' another table, or in none after removal. Every column read this way is one with
      ' DBIsRequired = False.
      If Me.columnAllowedImportBehaviours Is Nothing OrElse Me.columnAllowedImportBehaviours.Table IsNot Me Then
        ' FindColumn comes from the base class. Its result is written back to the field, so later
        ' reads skip the search for as long as the column stays in this table.
        Me.columnAllowedImportBehaviours = Me.FindColumn("AllowedImportBehaviours", True)
      End If
      ' The value returned is whatever the field holds after the check, which may be the fresh
      ' result from FindColumn rather than the reference cached earlier.
      Return Me.columnAllowedImportBehaviours
    End Get
  End Property

  ''' <summary>
  ''' Returns the field with no fresh lookup. It is Nothing if InitVars found no column of this
  ''' name. Every column read this way has DBIsRequired = True.
  ''' </summary>
  Public ReadOnly Property AllowMultipleFilesPerSessionColumn() As FENSALIXDataColumn
    Get
      ' This accessor makes no check of its own. If the column is removed after construction, the
      ' field still holds the detached column, whose Table is Nothing, until the InitVars block
      ' runs again.
      Return Me.columnAllowMultipleFilesPerSession
    End Get
  End Property

  Public ReadOnly Property AllowUserToChangeImportBehaviourColumn() As FENSALIXDataColumn
    Get
      ' This is the same direct read as the other required accessors. Compare
      ' CodeImportControllerNameColumn below, which checks ownership on every call.
      Return Me.columnAllowUserToChangeImportBehaviour
    End Get
  End Property

  Public ReadOnly Property AllowUserToPreviewDataColumn() As FENSALIXDataColumn
    Get
      ' AllowUserToPreviewData is one of the eight required Boolean columns. Its field is set by
      ' InitClass and is not checked again when read.
      Return Me.columnAllowUserToPreviewData
    End Get
  End Property

  Public ReadOnly Property CodeImportControllerNameColumn() As FENSALIXDataColumn
    Get
      ' When the cache is valid, the check costs two reference comparisons. FindColumn runs only
      ' on the first read after the field is found to be Nothing or owned by a different table.
      If Me.columnCodeImportControllerName Is Nothing OrElse Me.columnCodeImportControllerName.Table IsNot Me Then
        Me.columnCodeImportControllerName = Me.FindColumn("CodeImportControllerName", True)
      End If
      Return Me.columnCodeImportControllerName
    End Get
  End Property

  Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
    Get
      ' CreatedBy is optional. If its column is removed, this accessor searches by name again
      ' instead of handing back the detached instance.
      If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
        Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
      End If
      Return Me.columnCreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
    Get
      If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
      End If
      Return Me.columnCreatedDate
    End Get
  End Property

  ''' <summary>
  ''' InitClass caps values in this column at 5 characters, the same cap as RowDelimiter and
  ''' TextQualifier. The column this accessor returns after a fresh lookup carries whatever cap it
  ''' was given.
  ''' </summary>
  Public ReadOnly Property FieldDelimiterColumn() As FENSALIXDataColumn
    Get
      If Me.columnFieldDelimiter Is Nothing OrElse Me.columnFieldDelimiter.Table IsNot Me Then
        Me.columnFieldDelimiter = Me.FindColumn("FieldDelimiter", True)
      End If
      Return Me.columnFieldDelimiter
    End Get
  End Property

  ''' <summary>
  ''' Returns the key column's field as is. Rows.Find and the primary key constraint both work on
  ''' this column.
  ''' </summary>
  Public ReadOnly Property FileImportDefinitionIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnFileImportDefinitionID
    End Get
  End Property

  Public ReadOnly Property FileImportDefinitionNameColumn() As FENSALIXDataColumn
    Get
      ' FileImportDefinitionName is required and read directly. The 50-character cap from
      ' InitClass is enforced only while this field still refers to the instance InitClass built.
      Return Me.columnFileImportDefinitionName
    End Get
  End Property

  ''' <summary>
  ''' In both InitClass and InitVars this column gets ColumnType 2 instead of 1. Reading ColumnType
  ''' through this accessor therefore gives a different value than for FileImportTypeID just below.
  ''' </summary>
  Public ReadOnly Property FileImportTypeColumn() As FENSALIXDataColumn
    Get
      If Me.columnFileImportType Is Nothing OrElse Me.columnFileImportType.Table IsNot Me Then
        Me.columnFileImportType = Me.FindColumn("FileImportType", True)
      End If
      Return Me.columnFileImportType
    End Get
  End Property

  ''' <summary>
  ''' This returns the Guid-typed column. Unlike the key column it allows DBNull, because InitClass
  ''' leaves AllowDBNull at the DataColumn default of True.
  ''' </summary>
  Public ReadOnly Property FileImportTypeIDColumn() As FENSALIXDataColumn
    Get
      If Me.columnFileImportTypeID Is Nothing OrElse Me.columnFileImportTypeID.Table IsNot Me Then
        Me.columnFileImportTypeID = Me.FindColumn("FileImportTypeID", True)
      End If
      Return Me.columnFileImportTypeID
    End Get
  End Property

  Public ReadOnly Property FileNameFormatColumn() As FENSALIXDataColumn
    Get
      If Me.columnFileNameFormat Is Nothing OrElse Me.columnFileNameFormat.Table IsNot Me Then
        ' FileNameFormat allows up to 500 characters. The lookup here keeps the field pointing at
        ' the live column whenever the table's columns have been replaced.
        Me.columnFileNameFormat = Me.FindColumn("FileNameFormat", True)
      End If
      Return Me.columnFileNameFormat
    End Get
  End Property

  Public ReadOnly Property FileNameOrConnectionModeColumn() As FENSALIXDataColumn
    Get
      If Me.columnFileNameOrConnectionMode Is Nothing OrElse Me.columnFileNameOrConnectionMode.Table IsNot Me Then
        Me.columnFileNameOrConnectionMode = Me.FindColumn("FileNameOrConnectionMode", True)
      End If
      Return Me.columnFileNameOrConnectionMode
    End Get
  End Property

  Public ReadOnly Property FirstLineFormatColumn() As FENSALIXDataColumn
    Get
      If Me.columnFirstLineFormat Is Nothing OrElse Me.columnFirstLineFormat.Table IsNot Me Then
        Me.columnFirstLineFormat = Me.FindColumn("FirstLineFormat", True)
      End If
      Return Me.columnFirstLineFormat
    End Get
  End Property

  ''' <summary>
  ''' ImportBehaviour is required while AllowedImportBehaviours is optional. That is why this
  ''' accessor reads its field directly, while AllowedImportBehavioursColumn looks its column up
  ''' again.
  ''' </summary>
  Public ReadOnly Property ImportBehaviourColumn() As FENSALIXDataColumn
    Get
      Return Me.columnImportBehaviour
    End Get
  End Property

  Public ReadOnly Property ImportDataInBatchesColumn() As FENSALIXDataColumn
    Get
      Return Me.columnImportDataInBatches
    End Get
  End Property

  Public ReadOnly Property ImportOptionPanelNameColumn() As FENSALIXDataColumn
    Get
      If Me.columnImportOptionPanelName Is Nothing OrElse Me.columnImportOptionPanelName.Table IsNot Me Then
        Me.columnImportOptionPanelName = Me.FindColumn("ImportOptionPanelName", True)
      End If
      Return Me.columnImportOptionPanelName
    End Get
  End Property

  ''' <summary>
  ''' The column returned holds an Integer. A value assigned to it on a row must convert to Integer,
  ''' or DataRow throws ArgumentException.
  ''' </summary>
  Public ReadOnly Property ImportSourceTypeColumn() As FENSALIXDataColumn
    Get
      Return Me.columnImportSourceType
    End Get
  End Property

  Public ReadOnly Property IncludesRowHeaderColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIncludesRowHeader
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsFixed
    End Get
  End Property

  Public ReadOnly Property IsMultiLineFileColumn() As FENSALIXDataColumn
    Get
      Return Me.columnIsMultiLineFile
    End Get
  End Property

  Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me Then
        Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
      End If
      Return Me.columnLastModifiedBy
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
        Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property OLEDBCustomConnectionStringColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBCustomConnectionString Is Nothing OrElse Me.columnOLEDBCustomConnectionString.Table IsNot Me Then
        Me.columnOLEDBCustomConnectionString = Me.FindColumn("OLEDBCustomConnectionString", True)
      End If
      Return Me.columnOLEDBCustomConnectionString
    End Get
  End Property

  Public ReadOnly Property OLEDBDatabaseNameColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBDatabaseName Is Nothing OrElse Me.columnOLEDBDatabaseName.Table IsNot Me Then
        Me.columnOLEDBDatabaseName = Me.FindColumn("OLEDBDatabaseName", True)
      End If
      Return Me.columnOLEDBDatabaseName
    End Get
  End Property

  Public ReadOnly Property OLEDBDataSourceColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBDataSource Is Nothing OrElse Me.columnOLEDBDataSource.Table IsNot Me Then
        Me.columnOLEDBDataSource = Me.FindColumn("OLEDBDataSource", True)
      End If
      Return Me.columnOLEDBDataSource
    End Get
  End Property

  Public ReadOnly Property OLEDBPasswordColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBPassword Is Nothing OrElse Me.columnOLEDBPassword.Table IsNot Me Then
        Me.columnOLEDBPassword = Me.FindColumn("OLEDBPassword", True)
      End If
      Return Me.columnOLEDBPassword
    End Get
  End Property

  ''' <summary>
  ''' OLEDBTrustedAuth is the only optional Boolean column. Its accessor checks ownership, unlike
  ''' the accessors of the eight required Boolean columns.
  ''' </summary>
  Public ReadOnly Property OLEDBTrustedAuthColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBTrustedAuth Is Nothing OrElse Me.columnOLEDBTrustedAuth.Table IsNot Me Then
        Me.columnOLEDBTrustedAuth = Me.FindColumn("OLEDBTrustedAuth", True)
      End If
      Return Me.columnOLEDBTrustedAuth
    End Get
  End Property

  Public ReadOnly Property OLEDBUserColumn() As FENSALIXDataColumn
    Get
      If Me.columnOLEDBUser Is Nothing OrElse Me.columnOLEDBUser.Table IsNot Me Then
        Me.columnOLEDBUser = Me.FindColumn("OLEDBUser", True)
      End If
      Return Me.columnOLEDBUser
    End Get
  End Property

  Public ReadOnly Property RowDelimiterColumn() As FENSALIXDataColumn
    Get
      If Me.columnRowDelimiter Is Nothing OrElse Me.columnRowDelimiter.Table IsNot Me Then
        Me.columnRowDelimiter = Me.FindColumn("RowDelimiter", True)
      End If
      Return Me.columnRowDelimiter
    End Get
  End Property

  ''' <summary>
  ''' SourceFormat has ColumnType 5 in both InitClass and InitVars, and this accessor returns the
  ''' column that carries it.
  ''' </summary>
  Public ReadOnly Property SourceFormatColumn() As FENSALIXDataColumn
    Get
      If Me.columnSourceFormat Is Nothing OrElse Me.columnSourceFormat.Table IsNot Me Then
        Me.columnSourceFormat = Me.FindColumn("SourceFormat", True)
      End If
      Return Me.columnSourceFormat
    End Get
  End Property

  Public ReadOnly Property TextImportFileNameColumn() As FENSALIXDataColumn
    Get
      If Me.columnTextImportFileName Is Nothing OrElse Me.columnTextImportFileName.Table IsNot Me Then
        Me.columnTextImportFileName = Me.FindColumn("TextImportFileName", True)
      End If
      Return Me.columnTextImportFileName
    End Get
  End Property

  Public ReadOnly Property TextQualifierColumn() As FENSALIXDataColumn
    Get
      If Me.columnTextQualifier Is Nothing OrElse Me.columnTextQualifier.Table IsNot Me Then
        Me.columnTextQualifier = Me.FindColumn("TextQualifier", True)
      End If
      Return Me.columnTextQualifier
    End Get
  End Property

  ''' <summary>
  ''' Tooltip is the one string column in this table with no MaxLength set. DataColumn applies no
  ''' length check when a value is assigned to it.
  ''' </summary>
  Public ReadOnly Property TooltipColumn() As FENSALIXDataColumn
    Get
      If Me.columnTooltip Is Nothing OrElse Me.columnTooltip.Table IsNot Me Then
        Me.columnTooltip = Me.FindColumn("Tooltip", True)
      End If
      Return Me.columnTooltip
    End Get
  End Property

  Public ReadOnly Property UseRowHeaderFindColumnsColumn() As FENSALIXDataColumn
    Get
      Return Me.columnUseRowHeaderFindColumns
    End Get
  End Property

  ''' <summary>
  ''' InitVars is Public, so code outside this class can call it as well as InitClass. When the
  ''' block runs, the DataSourceColumnID, ColumnType and DBIsRequired of each column found are
  ''' overwritten with this class's values, whatever they held before.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The whole block only runs when the first column no longer belongs to this table. This
    ' happens when it was removed, since a removed column reports Table as Nothing, or when the
    ' columns came from elsewhere. The other fields are refreshed only as a side effect of this
    ' one check.
    If Me.columnAllowedImportBehaviours.Table IsNot Me Then
      ' CType here is a downcast. Nothing passes through as Nothing. A column of this name that is
      ' a plain DataColumn rather than a FENSALIXDataColumn makes it throw InvalidCastException,
      ' which ends InitVars before any later field is set.
      Me.columnAllowedImportBehaviours = CType(Me.Columns("AllowedImportBehaviours"), FENSALIXDataColumn)
      ' Columns(name) returns Nothing for a name that is not in the collection, so each column
      ' is guarded separately. One absent column leaves its field as Nothing without stopping
      ' the rest.
      If Me.columnAllowedImportBehaviours IsNot Nothing Then
        ' The DataSourceColumnID, ColumnType and DBIsRequired set in this method must match the
        ' values InitClass gives the same column. Otherwise a column picked up here differs from
        ' one built there.
        Me.columnAllowedImportBehaviours.DataSourceColumnID = New Guid("345de652-f147-49ca-854b-2ff72b59043d")
        ' ColumnType is an Integer converted to the ColumnType enumeration. This block uses 1 for
        ' every column except FileImportType and SourceFormat.
        Me.columnAllowedImportBehaviours.ColumnType = CType(1, ColumnType)
        ' The accessors split on this flag. DBIsRequired = False pairs with an accessor that
        ' checks ownership, such as AllowedImportBehavioursColumn.
        Me.columnAllowedImportBehaviours.DBIsRequired = False
      End If
      Me.columnAllowMultipleFilesPerSession = CType(Me.Columns("AllowMultipleFilesPerSession"), FENSALIXDataColumn)
      If Me.columnAllowMultipleFilesPerSession IsNot Nothing Then
        ' This Guid repeats the one InitClass passes to the same column's constructor. If the two
        ' literals ever differ, the column's identifier depends on which method last set it.
        Me.columnAllowMultipleFilesPerSession.DataSourceColumnID = New Guid("44189345-0a4d-4c65-84e0-98c3cddebfc0")
        Me.columnAllowMultipleFilesPerSession.ColumnType = CType(1, ColumnType)
        ' True here means the matching accessor reads the field directly. This assignment is then
        ' the only refresh that field gets after construction.
        Me.columnAllowMultipleFilesPerSession.DBIsRequired = True
      End If
      Me.columnAllowUserToChangeImportBehaviour = CType(Me.Columns("AllowUserToChangeImportBehaviour"), FENSALIXDataColumn)
      If Me.columnAllowUserToChangeImportBehaviour IsNot Nothing Then
        Me.columnAllowUserToChangeImportBehaviour.DataSourceColumnID = New Guid("36503048-30db-4d2a-b109-88fb9d5a6f36")
        Me.columnAllowUserToChangeImportBehaviour.ColumnType = CType(1, ColumnType)
        Me.columnAllowUserToChangeImportBehaviour.DBIsRequired = True
      End If
      Me.columnAllowUserToPreviewData = CType(Me.Columns("AllowUserToPreviewData"), FENSALIXDataColumn)
      If Me.columnAllowUserToPreviewData IsNot Nothing Then
        Me.columnAllowUserToPreviewData.DataSourceColumnID = New Guid("6ac4519f-af1a-4b47-9a4f-288596e87aec")
        Me.columnAllowUserToPreviewData.ColumnType = CType(1, ColumnType)
        Me.columnAllowUserToPreviewData.DBIsRequired = True
      End If
      Me.columnCodeImportControllerName = CType(Me.Columns("CodeImportControllerName"), FENSALIXDataColumn)
      If Me.columnCodeImportControllerName IsNot Nothing Then
        Me.columnCodeImportControllerName.DataSourceColumnID = New Guid("4036bd37-2619-4b89-a6d9-f6223c171193")
        Me.columnCodeImportControllerName.ColumnType = CType(1, ColumnType)
        Me.columnCodeImportControllerName.DBIsRequired = False
      End If
      Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
      If Me.columnCreatedBy IsNot Nothing Then
        Me.columnCreatedBy.DataSourceColumnID = New Guid("2397f16e-09d8-42ca-a2e6-7cfd108994d0")
        Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
        Me.columnCreatedBy.DBIsRequired = False
      End If
      Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
      If Me.columnCreatedDate IsNot Nothing Then
        Me.columnCreatedDate.DataSourceColumnID = New Guid("08e2c5ea-2964-4b05-a5f6-e900da002c1a")
        Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
        Me.columnCreatedDate.DBIsRequired = False
      End If
      Me.columnFieldDelimiter = CType(Me.Columns("FieldDelimiter"), FENSALIXDataColumn)
      If Me.columnFieldDelimiter IsNot Nothing Then
        Me.columnFieldDelimiter.DataSourceColumnID = New Guid("63d31633-3508-4441-bf95-b325c941d441")
        Me.columnFieldDelimiter.ColumnType = CType(1, ColumnType)
        Me.columnFieldDelimiter.DBIsRequired = False
      End If
      ' Pointing this field at another column leaves the primary key as it is. The constraint
      ' still refers to the column instance it was built with in InitClass.
      Me.columnFileImportDefinitionID = CType(Me.Columns("FileImportDefinitionID"), FENSALIXDataColumn)
      If Me.columnFileImportDefinitionID IsNot Nothing Then
        Me.columnFileImportDefinitionID.DataSourceColumnID = New Guid("372ebaf6-f245-43a7-aab7-e3aab8299931")
        Me.columnFileImportDefinitionID.ColumnType = CType(1, ColumnType)
        ' DBIsRequired is set here, but AllowDBNull is not touched. A key column picked up by this
        ' block keeps whatever AllowDBNull it already had.
        Me.columnFileImportDefinitionID.DBIsRequired = True
      End If
      Me.columnFileImportDefinitionName = CType(Me.Columns("FileImportDefinitionName"), FENSALIXDataColumn)
      If Me.columnFileImportDefinitionName IsNot Nothing Then
        ' This block sets no data type and no MaxLength. A column found by name keeps its own
        ' settings, so the 50-character cap InitClass gives the definition name applies only to
        ' the column built there.
        Me.columnFileImportDefinitionName.DataSourceColumnID = New Guid("6242ccbc-7760-44b3-bca6-7879bf097528")
        Me.columnFileImportDefinitionName.ColumnType = CType(1, ColumnType)
        ' FileImportDefinitionName is one of only two required string columns. ImportBehaviour is
        ' the other.
        Me.columnFileImportDefinitionName.DBIsRequired = True
      End If
      Me.columnFileImportType = CType(Me.Columns("FileImportType"), FENSALIXDataColumn)
      If Me.columnFileImportType IsNot Nothing Then
        Me.columnFileImportType.DataSourceColumnID = New Guid("4169f3a0-dc0b-45c5-877c-7aa5644b1c0c")
        ' FileImportType is the only column here with ColumnType 2. InitClass gives it the same
        ' value and the two must stay equal.
        Me.columnFileImportType.ColumnType = CType(2, ColumnType)
        ' Despite its different ColumnType, FileImportType stays optional here. Its accessor is
        ' one of those that call FindColumn.
        Me.columnFileImportType.DBIsRequired = False
      End If
      Me.columnFileImportTypeID = CType(Me.Columns("FileImportTypeID"), FENSALIXDataColumn)
      If Me.columnFileImportTypeID IsNot Nothing Then
        Me.columnFileImportTypeID.DataSourceColumnID = New Guid("625916cd-1939-4664-9912-bb0d567f3ec0")
        Me.columnFileImportTypeID.ColumnType = CType(1, ColumnType)
        Me.columnFileImportTypeID.DBIsRequired = False
      End If
      Me.columnFileNameFormat = CType(Me.Columns("FileNameFormat"), FENSALIXDataColumn)
      If Me.columnFileNameFormat IsNot Nothing Then
        Me.columnFileNameFormat.DataSourceColumnID = New Guid("0750c413-d144-44ed-bf0c-a1d7e39d3620")
        Me.columnFileNameFormat.ColumnType = CType(1, ColumnType)
        Me.columnFileNameFormat.DBIsRequired = False
      End If
      Me.columnFileNameOrConnectionMode = CType(Me.Columns("FileNameOrConnectionMode"), FENSALIXDataColumn)
      If Me.columnFileNameOrConnectionMode IsNot Nothing Then
        Me.columnFileNameOrConnectionMode.DataSourceColumnID = New Guid("ac6e4466-8fcc-401e-9abe-1bc5a9ad6029")
        Me.columnFileNameOrConnectionMode.ColumnType = CType(1, ColumnType)
        Me.columnFileNameOrConnectionMode.DBIsRequired = False
      End If
      Me.columnFirstLineFormat = CType(Me.Columns("FirstLineFormat"), FENSALIXDataColumn)
      If Me.columnFirstLineFormat IsNot Nothing Then
        Me.columnFirstLineFormat.DataSourceColumnID = New Guid("bae03357-a826-421f-9c64-1b83e030a9e5")
        Me.columnFirstLineFormat.ColumnType = CType(1, ColumnType)
        Me.columnFirstLineFormat.DBIsRequired = False
      End If
      Me.columnImportBehaviour = CType(Me.Columns("ImportBehaviour"), FENSALIXDataColumn)
      If Me.columnImportBehaviour IsNot Nothing Then
        Me.columnImportBehaviour.DataSourceColumnID = New Guid("b031ad9b-cb60-401d-8f44-24fd8c4ce4e9")
        Me.columnImportBehaviour.ColumnType = CType(1, ColumnType)
        ' ImportBehaviour is required. AllowedImportBehaviours, at the top of this block, is not.
        Me.columnImportBehaviour.DBIsRequired = True
      End If
      Me.columnImportDataInBatches = CType(Me.Columns("ImportDataInBatches"), FENSALIXDataColumn)
      If Me.columnImportDataInBatches IsNot Nothing Then
        Me.columnImportDataInBatches.DataSourceColumnID = New Guid("0e9a5b2d-b08a-4769-bfcf-e79b412c6cdd")
        Me.columnImportDataInBatches.ColumnType = CType(1, ColumnType)
        Me.columnImportDataInBatches.DBIsRequired = True
      End If
      Me.columnImportOptionPanelName = CType(Me.Columns("ImportOptionPanelName"), FENSALIXDataColumn)
      If Me.columnImportOptionPanelName IsNot Nothing Then
        Me.columnImportOptionPanelName.DataSourceColumnID = New Guid("54eb1c69-d5e9-42b4-9343-1e5bbc6c26e7")
        Me.columnImportOptionPanelName.ColumnType = CType(1, ColumnType)
        Me.columnImportOptionPanelName.DBIsRequired = False
      End If
      Me.columnImportSourceType = CType(Me.Columns("ImportSourceType"), FENSALIXDataColumn)
      If Me.columnImportSourceType IsNot Nothing Then
        Me.columnImportSourceType.DataSourceColumnID = New Guid("b2fbcc76-92c7-412a-b97d-98d36fe87907")
        Me.columnImportSourceType.ColumnType = CType(1, ColumnType)
        ' ImportSourceType is the one Integer column. This block sets only its metadata and does
        ' not check the data type of a column found under this name.
        Me.columnImportSourceType.DBIsRequired = True
      End If
      Me.columnIncludesRowHeader = CType(Me.Columns("IncludesRowHeader"), FENSALIXDataColumn)
      If Me.columnIncludesRowHeader IsNot Nothing Then
        Me.columnIncludesRowHeader.DataSourceColumnID = New Guid("554e1096-cb00-48a3-a4c7-b4e339a11545")
        Me.columnIncludesRowHeader.ColumnType = CType(1, ColumnType)
        Me.columnIncludesRowHeader.DBIsRequired = True
      End If
      Me.columnIsFixed = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
      If Me.columnIsFixed IsNot Nothing Then
        Me.columnIsFixed.DataSourceColumnID = New Guid("b89b23a9-3497-42c1-9b89-987e828e38d1")
        Me.columnIsFixed.ColumnType = CType(1, ColumnType)
        Me.columnIsFixed.DBIsRequired = True
      End If
      Me.columnIsMultiLineFile = CType(Me.Columns("IsMultiLineFile"), FENSALIXDataColumn)
      If Me.columnIsMultiLineFile IsNot Nothing Then
        Me.columnIsMultiLineFile.DataSourceColumnID = New Guid("25089eea-65f0-42cd-a5e9-b7dd0a31b280")
        Me.columnIsMultiLineFile.ColumnType = CType(1, ColumnType)
        Me.columnIsMultiLineFile.DBIsRequired = True
      End If
      Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
      If Me.columnLastModifiedBy IsNot Nothing Then
        Me.columnLastModifiedBy.DataSourceColumnID = New Guid("93b26a82-c1ab-42c1-a162-51be4f69d764")
        Me.columnLastModifiedBy.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedBy.DBIsRequired = False
      End If
      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Me.columnLastModifiedDate IsNot Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Guid("7c3fac35-0161-42da-b1e5-a33fbf99c319")
        Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = False
      End If
      Me.columnOLEDBCustomConnectionString = CType(Me.Columns("OLEDBCustomConnectionString"), FENSALIXDataColumn)
      If Me.columnOLEDBCustomConnectionString IsNot Nothing Then
        Me.columnOLEDBCustomConnectionString.DataSourceColumnID = New Guid("af59afe6-947f-46d5-8ef7-5901a4fe0f39")
        Me.columnOLEDBCustomConnectionString.ColumnType = CType(1, ColumnType)
        Me.columnOLEDBCustomConnectionString.DBIsRequired = False
      End If
      Me.columnOLEDBDatabaseName = CType(Me.Columns("OLEDBDatabaseName"), FENSALIXDataColumn)
      If Me.columnOLEDBDatabaseName IsNot Nothing Then
        Me.columnOLEDBDatabaseName.DataSourceColumnID = New Guid("fe2040aa-36af-493c-8967-1caa6f305ee7")
        Me.columnOLEDBDatabaseName.ColumnType = CType(1, ColumnType)
        Me.columnOLEDBDatabaseName.DBIsRequired = False
      End If
      Me.columnOLEDBDataSource = CType(Me.Columns("OLEDBDataSource"), FENSALIXDataColumn)
      If Me.columnOLEDBDataSource IsNot Nothing Then
        Me.columnOLEDBDataSource.DataSourceColumnID = New Guid("af46b27c-4308-4546-b853-30a4e10cc66e")
        Me.columnOLEDBDataSource.ColumnType = CType(1, ColumnType)
        Me.columnOLEDBDataSource.DBIsRequired = False
      End If
      Me.columnOLEDBPassword = CType(Me.Columns("OLEDBPassword"), FENSALIXDataColumn)
      If Me.columnOLEDBPassword IsNot Nothing Then
        Me.columnOLEDBPassword.DataSourceColumnID = New Guid("c5ecdc64-0d85-442f-a114-6ee97e1c054a")
        Me.columnOLEDBPassword.ColumnType = CType(1, ColumnType)
        Me.columnOLEDBPassword.DBIsRequired = False
      End If
      Me.columnOLEDBTrustedAuth = CType(Me.Columns("OLEDBTrustedAuth"), FENSALIXDataColumn)
      If Me.columnOLEDBTrustedAuth IsNot Nothing Then
        Me.columnOLEDBTrustedAuth.DataSourceColumnID = New Guid("03f07af8-5342-4b5d-8544-1131950d79fe")
        Me.columnOLEDBTrustedAuth.ColumnType = CType(1, ColumnType)
        ' OLEDBTrustedAuth is a Boolean column, but unlike the other Boolean columns it has
        ' DBIsRequired = False, both here and in InitClass.
        Me.columnOLEDBTrustedAuth.DBIsRequired = False
      End If
      Me.columnOLEDBUser = CType(Me.Columns("OLEDBUser"), FENSALIXDataColumn)
      If Me.columnOLEDBUser IsNot Nothing Then
        Me.columnOLEDBUser.DataSourceColumnID = New Guid("4dfa85fe-075c-47cf-b981-96b7a6c40a79")
        Me.columnOLEDBUser.ColumnType = CType(1, ColumnType)
        Me.columnOLEDBUser.DBIsRequired = False
      End If
      Me.columnRowDelimiter = CType(Me.Columns("RowDelimiter"), FENSALIXDataColumn)
      If Me.columnRowDelimiter IsNot Nothing Then
        Me.columnRowDelimiter.DataSourceColumnID = New Guid("199b9e71-418f-42b8-9e45-8d88e5161ec7")
        Me.columnRowDelimiter.ColumnType = CType(1, ColumnType)
        Me.columnRowDelimiter.DBIsRequired = False
      End If
      Me.columnSourceFormat = CType(Me.Columns("SourceFormat"), FENSALIXDataColumn)
      If Me.columnSourceFormat IsNot Nothing Then
        Me.columnSourceFormat.DataSourceColumnID = New Guid("3ec3ea1c-17bb-4020-bb1b-bdfc45211732")
        ' SourceFormat is the only column with ColumnType 5. It must match the value set in
        ' InitClass.
        Me.columnSourceFormat.ColumnType = CType(5, ColumnType)
        Me.columnSourceFormat.DBIsRequired = False
      End If
      Me.columnTextImportFileName = CType(Me.Columns("TextImportFileName"), FENSALIXDataColumn)
      If Me.columnTextImportFileName IsNot Nothing Then
        Me.columnTextImportFileName.DataSourceColumnID = New Guid("3d7fb285-5d9b-4304-b30e-b5922dad74bd")
        Me.columnTextImportFileName.ColumnType = CType(1, ColumnType)
        Me.columnTextImportFileName.DBIsRequired = False
      End If
      Me.columnTextQualifier = CType(Me.Columns("TextQualifier"), FENSALIXDataColumn)
      If Me.columnTextQualifier IsNot Nothing Then
        Me.columnTextQualifier.DataSourceColumnID = New Guid("1349bbe7-bc85-4223-a1e5-aa8dd9173277")
        Me.columnTextQualifier.ColumnType = CType(1, ColumnType)
        Me.columnTextQualifier.DBIsRequired = False
      End If
      Me.columnTooltip = CType(Me.Columns("Tooltip"), FENSALIXDataColumn)
      If Me.columnTooltip IsNot Nothing Then
        Me.columnTooltip.DataSourceColumnID = New Guid("1023981b-4338-4d99-95bc-e58cad8676f3")
        Me.columnTooltip.ColumnType = CType(1, ColumnType)
        Me.columnTooltip.DBIsRequired = False
      End If
      Me.columnUseRowHeaderFindColumns = CType(Me.Columns("UseRowHeaderFindColumns"), FENSALIXDataColumn)
      If Me.columnUseRowHeaderFindColumns IsNot Nothing Then
        Me.columnUseRowHeaderFindColumns.DataSourceColumnID = New Guid("fd9ee6a8-a386-4f5c-a9f9-5903f32082ab")
        Me.columnUseRowHeaderFindColumns.ColumnType = CType(1, ColumnType)
        ' Each block touches only its own field. Reordering them changes nothing except which
        ' fields are already set when a failing CType stops the method.
        Me.columnUseRowHeaderFindColumns.DBIsRequired = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' The steps run in a fixed order. Each column is created, added and given its metadata, the key
  ''' constraint comes after all columns exist, and InitVars runs last.
  ''' </summary>
  Private Sub InitClass()
    ' Optional columns may be absent from Columns. The lookups in InitVars and in the
    ' DBIsRequired = False accessors allow for that.
    Me.CanRemoveColumnsNotNeeded = True
    ' Arguments are name, data type, no expression, element mapping and the column's fixed
    ' identifier. The identifier is repeated in InitVars and both copies must be equal.
    Me.columnAllowedImportBehaviours = New FENSALIXDataColumn("AllowedImportBehaviours", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("345de652-f147-49ca-854b-2ff72b59043d"))
    ' Columns.Add throws DuplicateNameException when a column with that name is already present.
    ' Each name below must therefore appear only once.
    Me.Columns.Add(Me.columnAllowedImportBehaviours)
    Me.columnAllowedImportBehaviours.ColumnType = CType(1, ColumnType)
    Me.columnAllowedImportBehaviours.DBIsRequired = False
    ' AllowedImportBehaviours is held as a string of up to 255 characters and is not required.
    Me.columnAllowedImportBehaviours.MaxLength = 255
    ' The Boolean columns get no default value here. A new row holds DBNull in them until a value
    ' is set, including those with DBIsRequired = True.
    Me.columnAllowMultipleFilesPerSession = New FENSALIXDataColumn("AllowMultipleFilesPerSession", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("44189345-0a4d-4c65-84e0-98c3cddebfc0"))
    Me.Columns.Add(Me.columnAllowMultipleFilesPerSession)
    Me.columnAllowMultipleFilesPerSession.ColumnType = CType(1, ColumnType)
    Me.columnAllowMultipleFilesPerSession.DBIsRequired = True
    Me.columnAllowUserToChangeImportBehaviour = New FENSALIXDataColumn("AllowUserToChangeImportBehaviour", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("36503048-30db-4d2a-b109-88fb9d5a6f36"))
    Me.Columns.Add(Me.columnAllowUserToChangeImportBehaviour)
    Me.columnAllowUserToChangeImportBehaviour.ColumnType = CType(1, ColumnType)
    Me.columnAllowUserToChangeImportBehaviour.DBIsRequired = True
    Me.columnAllowUserToPreviewData = New FENSALIXDataColumn("AllowUserToPreviewData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("6ac4519f-af1a-4b47-9a4f-288596e87aec"))
    Me.Columns.Add(Me.columnAllowUserToPreviewData)
    Me.columnAllowUserToPreviewData.ColumnType = CType(1, ColumnType)
    Me.columnAllowUserToPreviewData.DBIsRequired = True
    Me.columnCodeImportControllerName = New FENSALIXDataColumn("CodeImportControllerName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4036bd37-2619-4b89-a6d9-f6223c171193"))
    Me.Columns.Add(Me.columnCodeImportControllerName)
    Me.columnCodeImportControllerName.ColumnType = CType(1, ColumnType)
    Me.columnCodeImportControllerName.DBIsRequired = False
    ' The controller name is limited to 100 characters. A longer name throws when set on a row.
    Me.columnCodeImportControllerName.MaxLength = 100
    Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2397f16e-09d8-42ca-a2e6-7cfd108994d0"))
    Me.Columns.Add(Me.columnCreatedBy)
    Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
    Me.columnCreatedBy.DBIsRequired = False
    ' CreatedBy and LastModifiedBy share the same 50-character cap.
    Me.columnCreatedBy.MaxLength = 50
    ' CreatedDate is typed Date and has no MaxLength set, unlike the string columns around it.
    Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("08e2c5ea-2964-4b05-a5f6-e900da002c1a"))
    Me.Columns.Add(Me.columnCreatedDate)
    Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
    Me.columnCreatedDate.DBIsRequired = False
    Me.columnFieldDelimiter = New FENSALIXDataColumn("FieldDelimiter", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("63d31633-3508-4441-bf95-b325c941d441"))
    Me.Columns.Add(Me.columnFieldDelimiter)
    Me.columnFieldDelimiter.ColumnType = CType(1, ColumnType)
    Me.columnFieldDelimiter.DBIsRequired = False
    ' DataColumn enforces MaxLength when a value is set. Delimiters, qualifiers and the row
    ' delimiter hold at most 5 characters, so assigning a 6-character string throws an
    ' ArgumentException.
    Me.columnFieldDelimiter.MaxLength = 5
    ' The identifier column holds a Guid and is the only column in the primary key declared at
    ' the end of this method.
    Me.columnFileImportDefinitionID = New FENSALIXDataColumn("FileImportDefinitionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("372ebaf6-f245-43a7-aab7-e3aab8299931"))
    ' This column must be added before the constraint that uses it. Adding a UniqueConstraint over
    ' a column that is not in this table's Columns throws.
    Me.Columns.Add(Me.columnFileImportDefinitionID)
    Me.columnFileImportDefinitionID.ColumnType = CType(1, ColumnType)
    Me.columnFileImportDefinitionID.DBIsRequired = True
    ' This key column is the only one where this code sets AllowDBNull = False. DBIsRequired on
    ' the other columns is a separate flag and is not an AllowDBNull setting.
    Me.columnFileImportDefinitionID.AllowDBNull = False
    Me.columnFileImportDefinitionName = New FENSALIXDataColumn("FileImportDefinitionName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6242ccbc-7760-44b3-bca6-7879bf097528"))
    Me.Columns.Add(Me.columnFileImportDefinitionName)
    Me.columnFileImportDefinitionName.ColumnType = CType(1, ColumnType)
    Me.columnFileImportDefinitionName.DBIsRequired = True
    ' Definition names are required and capped at 50 characters. A 51-character name throws on
    ' assignment.
    Me.columnFileImportDefinitionName.MaxLength = 50
    ' FileImportType is built as a String, and its ColumnType of 2 is set separately. The type
    ' code and the data type are independent settings.
    Me.columnFileImportType = New FENSALIXDataColumn("FileImportType", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4169f3a0-dc0b-45c5-877c-7aa5644b1c0c"))
    Me.Columns.Add(Me.columnFileImportType)
    Me.columnFileImportType.ColumnType = CType(2, ColumnType)
    Me.columnFileImportType.DBIsRequired = False
    ' FileImportType is a string of up to 128 characters, alongside the Guid in
    ' FileImportTypeID.
    Me.columnFileImportType.MaxLength = 128
    ' FileImportTypeID keeps the AllowDBNull default, so a row may hold DBNull here. The key
    ' column may not.
    Me.columnFileImportTypeID = New FENSALIXDataColumn("FileImportTypeID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("625916cd-1939-4664-9912-bb0d567f3ec0"))
    Me.Columns.Add(Me.columnFileImportTypeID)
    Me.columnFileImportTypeID.ColumnType = CType(1, ColumnType)
    Me.columnFileImportTypeID.DBIsRequired = False
    Me.columnFileNameFormat = New FENSALIXDataColumn("FileNameFormat", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0750c413-d144-44ed-bf0c-a1d7e39d3620"))
    Me.Columns.Add(Me.columnFileNameFormat)
    Me.columnFileNameFormat.ColumnType = CType(1, ColumnType)
    Me.columnFileNameFormat.DBIsRequired = False
    ' File name and first-line formats each allow up to 500 characters.
    Me.columnFileNameFormat.MaxLength = 500
    Me.columnFileNameOrConnectionMode = New FENSALIXDataColumn("FileNameOrConnectionMode", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("ac6e4466-8fcc-401e-9abe-1bc5a9ad6029"))
    Me.Columns.Add(Me.columnFileNameOrConnectionMode)
    Me.columnFileNameOrConnectionMode.ColumnType = CType(1, ColumnType)
    Me.columnFileNameOrConnectionMode.DBIsRequired = False
    ' FileNameOrConnectionMode is capped at 50 characters, a tenth of the 500 allowed for
    ' FileNameFormat and FirstLineFormat.
    Me.columnFileNameOrConnectionMode.MaxLength = 50
    Me.columnFirstLineFormat = New FENSALIXDataColumn("FirstLineFormat", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("bae03357-a826-421f-9c64-1b83e030a9e5"))
    Me.Columns.Add(Me.columnFirstLineFormat)
    Me.columnFirstLineFormat.ColumnType = CType(1, ColumnType)
    Me.columnFirstLineFormat.DBIsRequired = False
    Me.columnFirstLineFormat.MaxLength = 500
    ' ImportBehaviour and AllowedImportBehaviours are separate columns with different caps, 50 and
    ' 255 characters.
    Me.columnImportBehaviour = New FENSALIXDataColumn("ImportBehaviour", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b031ad9b-cb60-401d-8f44-24fd8c4ce4e9"))
    Me.Columns.Add(Me.columnImportBehaviour)
    Me.columnImportBehaviour.ColumnType = CType(1, ColumnType)
    Me.columnImportBehaviour.DBIsRequired = True
    ' ImportBehaviour is required and limited to 50 characters.
    Me.columnImportBehaviour.MaxLength = 50
    Me.columnImportDataInBatches = New FENSALIXDataColumn("ImportDataInBatches", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("0e9a5b2d-b08a-4769-bfcf-e79b412c6cdd"))
    Me.Columns.Add(Me.columnImportDataInBatches)
    Me.columnImportDataInBatches.ColumnType = CType(1, ColumnType)
    Me.columnImportDataInBatches.DBIsRequired = True
    Me.columnImportOptionPanelName = New FENSALIXDataColumn("ImportOptionPanelName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("54eb1c69-d5e9-42b4-9343-1e5bbc6c26e7"))
    Me.Columns.Add(Me.columnImportOptionPanelName)
    Me.columnImportOptionPanelName.ColumnType = CType(1, ColumnType)
    Me.columnImportOptionPanelName.DBIsRequired = False
    ' ImportOptionPanelName shares the 255-character cap with AllowedImportBehaviours,
    ' TextImportFileName and the OLEDB data source, database name, user and password columns.
    Me.columnImportOptionPanelName.MaxLength = 255
    ' ImportSourceType is an Integer. It is required, and no default value is given here.
    Me.columnImportSourceType = New FENSALIXDataColumn("ImportSourceType", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("b2fbcc76-92c7-412a-b97d-98d36fe87907"))
    Me.Columns.Add(Me.columnImportSourceType)
    Me.columnImportSourceType.ColumnType = CType(1, ColumnType)
    Me.columnImportSourceType.DBIsRequired = True
    Me.columnIncludesRowHeader = New FENSALIXDataColumn("IncludesRowHeader", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("554e1096-cb00-48a3-a4c7-b4e339a11545"))
    Me.Columns.Add(Me.columnIncludesRowHeader)
    Me.columnIncludesRowHeader.ColumnType = CType(1, ColumnType)
    Me.columnIncludesRowHeader.DBIsRequired = True
    Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("b89b23a9-3497-42c1-9b89-987e828e38d1"))
    Me.Columns.Add(Me.columnIsFixed)
    Me.columnIsFixed.ColumnType = CType(1, ColumnType)
    Me.columnIsFixed.DBIsRequired = True
    Me.columnIsMultiLineFile = New FENSALIXDataColumn("IsMultiLineFile", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("25089eea-65f0-42cd-a5e9-b7dd0a31b280"))
    Me.Columns.Add(Me.columnIsMultiLineFile)
    Me.columnIsMultiLineFile.ColumnType = CType(1, ColumnType)
    Me.columnIsMultiLineFile.DBIsRequired = True
    Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("93b26a82-c1ab-42c1-a162-51be4f69d764"))
    Me.Columns.Add(Me.columnLastModifiedBy)
    Me.columnLastModifiedBy.ColumnType = CType(1, ColumnType)
    Me.columnLastModifiedBy.DBIsRequired = False
    Me.columnLastModifiedBy.MaxLength = 50
    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7c3fac35-0161-42da-b1e5-a33fbf99c319"))
    Me.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
    Me.columnLastModifiedDate.DBIsRequired = False
    ' LastModifiedDate is a String column capped at 50 characters, so any value stored in it must
    ' fit as text within that length.
    Me.columnLastModifiedDate.MaxLength = 50
    Me.columnOLEDBCustomConnectionString = New FENSALIXDataColumn("OLEDBCustomConnectionString", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("af59afe6-947f-46d5-8ef7-5901a4fe0f39"))
    Me.Columns.Add(Me.columnOLEDBCustomConnectionString)
    Me.columnOLEDBCustomConnectionString.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBCustomConnectionString.DBIsRequired = False
    ' A custom connection string may run to 8000 characters, far more than the 255 allowed for
    ' data source, database, user and password.
    Me.columnOLEDBCustomConnectionString.MaxLength = 8000
    Me.columnOLEDBDatabaseName = New FENSALIXDataColumn("OLEDBDatabaseName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fe2040aa-36af-493c-8967-1caa6f305ee7"))
    Me.Columns.Add(Me.columnOLEDBDatabaseName)
    Me.columnOLEDBDatabaseName.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBDatabaseName.DBIsRequired = False
    Me.columnOLEDBDatabaseName.MaxLength = 255
    Me.columnOLEDBDataSource = New FENSALIXDataColumn("OLEDBDataSource", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("af46b27c-4308-4546-b853-30a4e10cc66e"))
    Me.Columns.Add(Me.columnOLEDBDataSource)
    Me.columnOLEDBDataSource.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBDataSource.DBIsRequired = False
    Me.columnOLEDBDataSource.MaxLength = 255
    Me.columnOLEDBPassword = New FENSALIXDataColumn("OLEDBPassword", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c5ecdc64-0d85-442f-a114-6ee97e1c054a"))
    Me.Columns.Add(Me.columnOLEDBPassword)
    Me.columnOLEDBPassword.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBPassword.DBIsRequired = False
    Me.columnOLEDBPassword.MaxLength = 255
    ' AllowDBNull keeps its default, so this Boolean column can hold three states in a row: True,
    ' False and DBNull.
    Me.columnOLEDBTrustedAuth = New FENSALIXDataColumn("OLEDBTrustedAuth", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("03f07af8-5342-4b5d-8544-1131950d79fe"))
    Me.Columns.Add(Me.columnOLEDBTrustedAuth)
    Me.columnOLEDBTrustedAuth.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBTrustedAuth.DBIsRequired = False
    Me.columnOLEDBUser = New FENSALIXDataColumn("OLEDBUser", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4dfa85fe-075c-47cf-b981-96b7a6c40a79"))
    Me.Columns.Add(Me.columnOLEDBUser)
    Me.columnOLEDBUser.ColumnType = CType(1, ColumnType)
    Me.columnOLEDBUser.DBIsRequired = False
    Me.columnOLEDBUser.MaxLength = 255
    Me.columnRowDelimiter = New FENSALIXDataColumn("RowDelimiter", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("199b9e71-418f-42b8-9e45-8d88e5161ec7"))
    Me.Columns.Add(Me.columnRowDelimiter)
    Me.columnRowDelimiter.ColumnType = CType(1, ColumnType)
    Me.columnRowDelimiter.DBIsRequired = False
    ' RowDelimiter is held to 5 characters, like FieldDelimiter. For example, a carriage-return
    ' line-feed pair takes 2 of the 5.
    Me.columnRowDelimiter.MaxLength = 5
    Me.columnSourceFormat = New FENSALIXDataColumn("SourceFormat", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("3ec3ea1c-17bb-4020-bb1b-bdfc45211732"))
    Me.Columns.Add(Me.columnSourceFormat)
    Me.columnSourceFormat.ColumnType = CType(5, ColumnType)
    Me.columnSourceFormat.DBIsRequired = False
    ' SourceFormat takes up to 50 characters and is the column InitClass gives ColumnType 5.
    Me.columnSourceFormat.MaxLength = 50
    Me.columnTextImportFileName = New FENSALIXDataColumn("TextImportFileName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("3d7fb285-5d9b-4304-b30e-b5922dad74bd"))
    Me.Columns.Add(Me.columnTextImportFileName)
    Me.columnTextImportFileName.ColumnType = CType(1, ColumnType)
    Me.columnTextImportFileName.DBIsRequired = False
    Me.columnTextImportFileName.MaxLength = 255
    Me.columnTextQualifier = New FENSALIXDataColumn("TextQualifier", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1349bbe7-bc85-4223-a1e5-aa8dd9173277"))
    Me.Columns.Add(Me.columnTextQualifier)
    Me.columnTextQualifier.ColumnType = CType(1, ColumnType)
    Me.columnTextQualifier.DBIsRequired = False
    ' TextQualifier also takes up to 5 characters, and a single quote character uses 1 of them.
    Me.columnTextQualifier.MaxLength = 5
    ' Tooltip sets no MaxLength, so it keeps the DataColumn default of -1, meaning no length
    ' limit in this table.
    Me.columnTooltip = New FENSALIXDataColumn("Tooltip", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1023981b-4338-4d99-95bc-e58cad8676f3"))
    Me.Columns.Add(Me.columnTooltip)
    Me.columnTooltip.ColumnType = CType(1, ColumnType)
    Me.columnTooltip.DBIsRequired = False
    ' UseRowHeaderFindColumns is a required Boolean and the last column added, so it comes last in
    ' the table's column order.
    Me.columnUseRowHeaderFindColumns = New FENSALIXDataColumn("UseRowHeaderFindColumns", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("fd9ee6a8-a386-4f5c-a9f9-5903f32082ab"))
    Me.Columns.Add(Me.columnUseRowHeaderFindColumns)
    Me.columnUseRowHeaderFindColumns.ColumnType = CType(1, ColumnType)
    Me.columnUseRowHeaderFindColumns.DBIsRequired = True
    ' Passing True makes this constraint the table's primary key. Rows.Find in
    ' FindByFileImportDefinitionID depends on it and throws MissingPrimaryKeyException without
    ' one. It also means adding a second row with an ID already present throws
    ' ConstraintException. The key column has to be in Columns before this line runs.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_FileImportDefinition", New System.Data.DataColumn() {Me.columnFileImportDefinitionID}, True))
    ' At this point every column was just added to this table, so the Table check in InitVars is
    ' False. This call leaves the fields pointing at the instances created above.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' The DataRowBuilder that DataTable supplies is passed on unchanged, so the typed row's
  ''' constructor must accept it just as DataRow's own constructor does.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Every row this table creates, through NewRow or loading, is built here as a
    ' FENSALIX_FileImportDefinitionRow. That is why the CType in FindByFileImportDefinitionID
    ' does not fail on a found row.
    Return New FENSALIX_FileImportDefinitionRow(builder)
  End Function

  ''' <summary>
  ''' Returns Nothing when no row has this ID. Callers must check for Nothing before using the
  ''' result.
  ''' </summary>
  Public Function FindByFileImportDefinitionID(ByVal FileImportDefinitionID As Guid) As FENSALIX_FileImportDefinitionRow
    ' The Object array has one element because the key has one column, and Rows.Find matches it
    ' against FileImportDefinitionID. A Guid that is in the table returns its row cast to the
    ' typed row. A Guid that is not gives Nothing, and CType of Nothing is Nothing with no
    ' exception.
    Return CType(Me.Rows.Find(New Object() {FileImportDefinitionID}), FENSALIX_FileImportDefinitionRow)
  End Function


  ''' <summary>
  ''' Shared and fixed: every call returns an equal Guid, and no table instance is needed to read
  ''' it.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinitionToFENSALIX_FileImportType() As Guid
    Get
      ' Like the other Link properties below, this builds a new Guid from a fixed literal on each
      ' read. Callers should compare results with Guid equality, which compares by value, not by
      ' reference.
      Return New Guid("276eca18-d591-4447-adef-a57c88a5ae42")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinition_LineFormatToFENSALIX_FileImportDefinition() As Guid
    Get
      ' This is shared and fixed in the same way: each read parses the same literal and returns an
      ' equal Guid.
      Return New Guid("4d6037aa-9850-4fae-8df7-3a7ebf954d05")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_FileImportLogToFENSALIX_FileImportDefinition() As Guid
    Get
      ' This is the last of the shared link identifiers. It is read without a table instance and
      ' is equal on every call.
      Return New Guid("db8efbf0-556a-4655-bd12-e1150835111f")
    End Get
  End Property

End Class
