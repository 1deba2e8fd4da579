''' <summary>
''' Defines the typed in-memory schema for FENSALIX_DataSource rows on top of
''' FENSALIXTypedDataTableBase. The constructor names the table and calls InitClass, which creates
''' each column with its type, fixed Guid, DBIsRequired flag and any length cap, makes DataSourceID
''' the primary key, and then calls InitVars. InitVars re-reads the column fields by name and
''' re-applies their Guid and flags only when the fields point at columns owned by another table, so
''' it changes nothing during construction. The column getters hand out the cached fields, and some
''' of them re-resolve through FindColumn first. NewRowFromBuilder and FindByDataSourceID create
''' typed rows and fetch them by key, shared Link properties return fixed Guids for relations to
''' other tables, and DebuggerStepThrough makes the debugger step over all of this code.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_DataSourceDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSourceRow, FENSALIX_DataSourceDataTableAdapter)

	''' <summary>
	''' Each column field holds the FENSALIXDataColumn object that InitClass created and added to
	''' this table. InitVars may later replace it, and so may the re-resolving getters below, so a
	''' field can change identity after construction. Compare columns through the getters rather
	''' than keeping copies of these references.
	''' </summary>
	Private columnAdditionalContexts As FENSALIXDataColumn
	Private columnAllowColumnPermissions As FENSALIXDataColumn
	Private columnAllowedTenantDataStorageType As FENSALIXDataColumn
	Private columnApplicationScreens As FENSALIXDataColumn
	Private columnCacheLevel As FENSALIXDataColumn
	Private columnCaption As FENSALIXDataColumn
	Private columnCountOfColumns As FENSALIXDataColumn
	Private columnCountOfPrimaryKeyColumns As FENSALIXDataColumn
	Private columnCreatedBy As FENSALIXDataColumn
	Private columnCreatedDate As FENSALIXDataColumn
	Private columnDailySnapshot As FENSALIXDataColumn
	Private columnDatabaseName As FENSALIXDataColumn
	Private columnDataSourceAvailability As FENSALIXDataColumn
	''' <summary>
	''' This is the key column. It is the only column placed in the primary key constraint and the
	''' only one given AllowDBNull = False. It is a different thing from the DataSourceID property,
	''' which returns one fixed Guid for the whole table.
	''' </summary>
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnDataSourceName As FENSALIXDataColumn
	Private columnDataSourceObjectType As FENSALIXDataColumn
	Private columnDataSourceOptionsCaption As FENSALIXDataColumn
	Private columnDataSourceOptionsDataSourceAvailability As FENSALIXDataColumn
	Private columnDataSourceTotalListCount As FENSALIXDataColumn
	Private columnDataSourceTotalMessageCount As FENSALIXDataColumn
	Private columnDataSourceTotalNoteCount As FENSALIXDataColumn
	Private columnDataSourceTotalReportCount As FENSALIXDataColumn
	Private columnDataSourceTotalValidationRuleCount As FENSALIXDataColumn
	Private columnDescriptiveText As FENSALIXDataColumn
	Private columnEstimatedRowCount As FENSALIXDataColumn
	Private columnFeatureFlag As FENSALIXDataColumn
	Private columnImportStoredProcedureName_AfterSave As FENSALIXDataColumn
	Private columnImportStoredProcedureName_Save As FENSALIXDataColumn
	Private columnImportStoredProcedureName_Validate As FENSALIXDataColumn
	Private columnIncludeInHelp As FENSALIXDataColumn
	Private columnIsAvailableForImports As FENSALIXDataColumn
	Private columnIsAvailableForMessages As FENSALIXDataColumn
	Private columnIsAvailableForReports As FENSALIXDataColumn
	Private columnIsAvailableForTriggering As FENSALIXDataColumn
	Private columnIsAzureADTeam As FENSALIXDataColumn
	Private columnIsFixed As FENSALIXDataColumn
	Private columnIsPerson As FENSALIXDataColumn
	Private columnIsSimpleLookup As FENSALIXDataColumn
	Private columnIsTempTable As FENSALIXDataColumn
	Private columnLastModifiedBy As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnLastSnapshotTime As FENSALIXDataColumn
	Private columnMicroService As FENSALIXDataColumn
	Private columnMonthlySnapshot As FENSALIXDataColumn
	Private columnOLEDBFilePath As FENSALIXDataColumn
	''' <summary>
	''' This is an ordinary string column, capped at 255 characters by InitClass. The getter
	''' re-resolves it by name like the other DBIsRequired = False columns.
	''' </summary>
	Private columnOLEDBPassword As FENSALIXDataColumn
	Private columnOverriddenCaption As FENSALIXDataColumn
	Private columnOverriddenDataSourceAvailability As FENSALIXDataColumn
	Private columnOverriddenDescriptiveText As FENSALIXDataColumn
	Private columnSnapshotDBObjectName As FENSALIXDataColumn
	Private columnSnapshotDuration As FENSALIXDataColumn
	Private columnSnapshotFrequencyID As FENSALIXDataColumn
	Private columnSnapshotSize As FENSALIXDataColumn
	Private columnSnapshotStatusMessage As FENSALIXDataColumn
	Private columnSnapshotStoredProcedureName As FENSALIXDataColumn
	Private columnSQLText As FENSALIXDataColumn
	Private columnSQLTextMySQL As FENSALIXDataColumn
	Private columnSupportsLists As FENSALIXDataColumn
	Private columnSupportsNotes As FENSALIXDataColumn
	Private columnSyncType As FENSALIXDataColumn
	Private columnWarningWillBeRemoved As FENSALIXDataColumn
	Private columnWasSnapshotCompleted As FENSALIXDataColumn
	Private columnWeeklySnapshot As FENSALIXDataColumn

	''' <summary>
	''' Forwarding to MyBase keeps the DataTable's own handling, which includes raising the
	''' ColumnChanged event. Dropping the call would silence that event for every column of every
	''' row. Any per-column reaction added here runs on each single cell change, so keep it cheap
	''' and keep the base call.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend limits construction to the same assembly. The base constructor receives the table
	''' name before InitClass runs, so the columns are added to an already-named table. InitClass
	''' must come last because it fills the fields that the getters and InitVars read.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_DataSource")
		Call Me.InitClass()
	End Sub

	''' <summary>
	''' The Guid is built from the same literal on each call, so every instance of this table
	''' reports the same value. It identifies the table itself, while DataSourceIDColumn holds a
	''' separate Guid for each row. Changing the literal changes the identity this table reports
	''' through the override.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			Return New Guid("8dc91c39-0fe5-47a2-9fd9-774af3629c55")
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves lazily. If the field is Nothing, or the column it holds is owned by
	''' another table, FindColumn looks the column up by name and the result is cached in the field.
	''' Example trace: right after InitClass the column's Table is Me, so the lookup is skipped. If
	''' the column is later removed from Columns, ADO.NET sets its Table to Nothing, Table IsNot Me
	''' becomes true, and the name lookup runs and its result is stored.
	''' </summary>
	Public ReadOnly Property AdditionalContextsColumn() As FENSALIXDataColumn
		Get
			If Me.columnAdditionalContexts Is Nothing OrElse Me.columnAdditionalContexts.Table IsNot Me Then
				Me.columnAdditionalContexts = Me.FindColumn("AdditionalContexts", True)
			End If

			Return Me.columnAdditionalContexts
		End Get
	End Property

	''' <summary>
	''' The getter returns the field exactly as InitClass or InitVars last set it, with no
	''' re-lookup. In this class each column marked DBIsRequired = True gets this plain form, and
	''' each column marked False gets the re-resolving form. When adding a column, follow the same
	''' pairing.
	''' </summary>
	Public ReadOnly Property AllowColumnPermissionsColumn() As FENSALIXDataColumn
		Get
			Return Me.columnAllowColumnPermissions
		End Get
	End Property

	''' <summary>
	''' The name string passed to FindColumn must match the name used in InitClass and InitVars
	''' exactly. Otherwise the lookup searches for a different column. The column is a Byte, so
	''' values run from 0 to 255, and an assignment such as 300 is rejected when converted.
	''' </summary>
	Public ReadOnly Property AllowedTenantDataStorageTypeColumn() As FENSALIXDataColumn
		Get
			If Me.columnAllowedTenantDataStorageType Is Nothing OrElse Me.columnAllowedTenantDataStorageType.Table IsNot Me Then
				Me.columnAllowedTenantDataStorageType = Me.FindColumn("AllowedTenantDataStorageType", True)
			End If

			Return Me.columnAllowedTenantDataStorageType
		End Get
	End Property

	''' <summary>
	''' InitClass sets no MaxLength on this string column, so the DataTable enforces no length limit
	''' on it (MaxLength stays at its default of -1).
	''' </summary>
	Public ReadOnly Property ApplicationScreensColumn() As FENSALIXDataColumn
		Get
			If Me.columnApplicationScreens Is Nothing OrElse Me.columnApplicationScreens.Table IsNot Me Then
				Me.columnApplicationScreens = Me.FindColumn("ApplicationScreens", True)
			End If

			Return Me.columnApplicationScreens
		End Get
	End Property

	''' <summary>
	''' The getter is plain. The column is a Byte marked DBIsRequired = True, but AllowDBNull is
	''' left at its default, so the DataTable itself still accepts DBNull here. In the shown code,
	''' DBIsRequired never changes AllowDBNull.
	''' </summary>
	Public ReadOnly Property CacheLevelColumn() As FENSALIXDataColumn
		Get
			Return Me.columnCacheLevel
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required string column capped at 128 characters. A 129-character
	''' value is refused by the DataColumn with an ArgumentException when it is assigned.
	''' </summary>
	Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
		Get
			Return Me.columnCaption
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer column. A row can therefore hold
	''' DBNull here instead of a count, and readers must check for DBNull before treating the value
	''' as a number.
	''' </summary>
	Public ReadOnly Property CountOfColumnsColumn() As FENSALIXDataColumn
		Get
			If Me.columnCountOfColumns Is Nothing OrElse Me.columnCountOfColumns.Table IsNot Me Then
				Me.columnCountOfColumns = Me.FindColumn("CountOfColumns", True)
			End If

			Return Me.columnCountOfColumns
		End Get
	End Property

	''' <summary>
	''' The getter uses the same lazy pattern as CountOfColumnsColumn. This Integer column is also
	''' not required, so DBNull is a legal value.
	''' </summary>
	Public ReadOnly Property CountOfPrimaryKeyColumnsColumn() As FENSALIXDataColumn
		Get
			If Me.columnCountOfPrimaryKeyColumns Is Nothing OrElse Me.columnCountOfPrimaryKeyColumns.Table IsNot Me Then
				Me.columnCountOfPrimaryKeyColumns = Me.FindColumn("CountOfPrimaryKeyColumns", True)
			End If

			Return Me.columnCountOfPrimaryKeyColumns
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The column is a string capped at 50 characters, so a
	''' 51-character value fails on assignment.
	''' </summary>
	Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
		Get
			If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
				Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
			End If

			Return Me.columnCreatedBy
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a Date column that is not required. DBNull is allowed,
	''' and nothing in the shown code fills it in automatically.
	''' </summary>
	Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
		Get
			If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
				Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
			End If

			Return Me.columnCreatedDate
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean. The daily, weekly and monthly snapshot flags are
	''' three independent columns, and nothing in the shown code makes them exclusive of each other.
	''' </summary>
	Public ReadOnly Property DailySnapshotColumn() As FENSALIXDataColumn
		Get
			Return Me.columnDailySnapshot
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The column is a string capped at 128 characters and is not
	''' required.
	''' </summary>
	Public ReadOnly Property DatabaseNameColumn() As FENSALIXDataColumn
		Get
			If Me.columnDatabaseName Is Nothing OrElse Me.columnDatabaseName.Table IsNot Me Then
				Me.columnDatabaseName = Me.FindColumn("DatabaseName", True)
			End If

			Return Me.columnDatabaseName
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Integer. It is a different column from
	''' DataSourceOptionsDataSourceAvailability and OverriddenDataSourceAvailability, and each of
	''' the three is read and written on its own.
	''' </summary>
	Public ReadOnly Property DataSourceAvailabilityColumn() As FENSALIXDataColumn
		Get
			Return Me.columnDataSourceAvailability
		End Get
	End Property

	''' <summary>
	''' The getter is plain and returns the key column. The unique constraint and FindByDataSourceID
	''' both rely on it. The column refuses DBNull and refuses a Guid that another row already
	''' holds.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
		Get
			Return Me.columnDataSourceID
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required string capped at 128 characters. Unlike DataSourceID,
	''' this column carries no uniqueness constraint, so two rows may share a name.
	''' </summary>
	Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
		Get
			Return Me.columnDataSourceName
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer column.
	''' </summary>
	Public ReadOnly Property DataSourceObjectTypeColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceObjectType Is Nothing OrElse Me.columnDataSourceObjectType.Table IsNot Me Then
				Me.columnDataSourceObjectType = Me.FindColumn("DataSourceObjectType", True)
			End If

			Return Me.columnDataSourceObjectType
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 128 characters. It is stored apart
	''' from Caption and OverriddenCaption, and nothing in the shown code links their values.
	''' </summary>
	Public ReadOnly Property DataSourceOptionsCaptionColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceOptionsCaption Is Nothing OrElse Me.columnDataSourceOptionsCaption.Table IsNot Me Then
				Me.columnDataSourceOptionsCaption = Me.FindColumn("DataSourceOptionsCaption", True)
			End If

			Return Me.columnDataSourceOptionsCaption
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The column is a nullable Integer, the third of the
	''' availability-related columns alongside DataSourceAvailability and
	''' OverriddenDataSourceAvailability.
	''' </summary>
	Public ReadOnly Property DataSourceOptionsDataSourceAvailabilityColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceOptionsDataSourceAvailability Is Nothing OrElse Me.columnDataSourceOptionsDataSourceAvailability.Table IsNot Me Then
				Me.columnDataSourceOptionsDataSourceAvailability = Me.FindColumn("DataSourceOptionsDataSourceAvailability", True)
			End If

			Return Me.columnDataSourceOptionsDataSourceAvailability
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. This column and the four total-count columns that follow are
	''' nullable Integers, so their Int32 values top out at 2,147,483,647.
	''' </summary>
	Public ReadOnly Property DataSourceTotalListCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceTotalListCount Is Nothing OrElse Me.columnDataSourceTotalListCount.Table IsNot Me Then
				Me.columnDataSourceTotalListCount = Me.FindColumn("DataSourceTotalListCount", True)
			End If

			Return Me.columnDataSourceTotalListCount
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer count column.
	''' </summary>
	Public ReadOnly Property DataSourceTotalMessageCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceTotalMessageCount Is Nothing OrElse Me.columnDataSourceTotalMessageCount.Table IsNot Me Then
				Me.columnDataSourceTotalMessageCount = Me.FindColumn("DataSourceTotalMessageCount", True)
			End If

			Return Me.columnDataSourceTotalMessageCount
		End Get
	End Property

	''' <summary>
	''' The getter uses the same lazy pattern for a nullable Integer count column.
	''' </summary>
	Public ReadOnly Property DataSourceTotalNoteCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceTotalNoteCount Is Nothing OrElse Me.columnDataSourceTotalNoteCount.Table IsNot Me Then
				Me.columnDataSourceTotalNoteCount = Me.FindColumn("DataSourceTotalNoteCount", True)
			End If

			Return Me.columnDataSourceTotalNoteCount
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The column is not required, so DBNull and 0 are distinct
	''' values.
	''' </summary>
	Public ReadOnly Property DataSourceTotalReportCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceTotalReportCount Is Nothing OrElse Me.columnDataSourceTotalReportCount.Table IsNot Me Then
				Me.columnDataSourceTotalReportCount = Me.FindColumn("DataSourceTotalReportCount", True)
			End If

			Return Me.columnDataSourceTotalReportCount
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for the last of the nullable Integer total-count columns.
	''' </summary>
	Public ReadOnly Property DataSourceTotalValidationRuleCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnDataSourceTotalValidationRuleCount Is Nothing OrElse Me.columnDataSourceTotalValidationRuleCount.Table IsNot Me Then
				Me.columnDataSourceTotalValidationRuleCount = Me.FindColumn("DataSourceTotalValidationRuleCount", True)
			End If

			Return Me.columnDataSourceTotalValidationRuleCount
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The string column has no MaxLength, so the DataTable puts no
	''' limit on the length of the text.
	''' </summary>
	Public ReadOnly Property DescriptiveTextColumn() As FENSALIXDataColumn
		Get
			If Me.columnDescriptiveText Is Nothing OrElse Me.columnDescriptiveText.Table IsNot Me Then
				Me.columnDescriptiveText = Me.FindColumn("DescriptiveText", True)
			End If

			Return Me.columnDescriptiveText
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer column, whose range ends at
	''' 2,147,483,647.
	''' </summary>
	Public ReadOnly Property EstimatedRowCountColumn() As FENSALIXDataColumn
		Get
			If Me.columnEstimatedRowCount Is Nothing OrElse Me.columnEstimatedRowCount.Table IsNot Me Then
				Me.columnEstimatedRowCount = Me.FindColumn("EstimatedRowCount", True)
			End If

			Return Me.columnEstimatedRowCount
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 100 characters, a limit different from
	''' the 128-character names.
	''' </summary>
	Public ReadOnly Property FeatureFlagColumn() As FENSALIXDataColumn
		Get
			If Me.columnFeatureFlag Is Nothing OrElse Me.columnFeatureFlag.Table IsNot Me Then
				Me.columnFeatureFlag = Me.FindColumn("FeatureFlag", True)
			End If

			Return Me.columnFeatureFlag
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The three ImportStoredProcedureName columns are separate
	''' strings, each capped at 255 characters and not required.
	''' </summary>
	Public ReadOnly Property ImportStoredProcedureName_AfterSaveColumn() As FENSALIXDataColumn
		Get
			If Me.columnImportStoredProcedureName_AfterSave Is Nothing OrElse Me.columnImportStoredProcedureName_AfterSave.Table IsNot Me Then
				Me.columnImportStoredProcedureName_AfterSave = Me.FindColumn("ImportStoredProcedureName_AfterSave", True)
			End If

			Return Me.columnImportStoredProcedureName_AfterSave
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 255 characters.
	''' </summary>
	Public ReadOnly Property ImportStoredProcedureName_SaveColumn() As FENSALIXDataColumn
		Get
			If Me.columnImportStoredProcedureName_Save Is Nothing OrElse Me.columnImportStoredProcedureName_Save.Table IsNot Me Then
				Me.columnImportStoredProcedureName_Save = Me.FindColumn("ImportStoredProcedureName_Save", True)
			End If

			Return Me.columnImportStoredProcedureName_Save
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 255 characters, the last of the three
	''' import procedure name columns.
	''' </summary>
	Public ReadOnly Property ImportStoredProcedureName_ValidateColumn() As FENSALIXDataColumn
		Get
			If Me.columnImportStoredProcedureName_Validate Is Nothing OrElse Me.columnImportStoredProcedureName_Validate.Table IsNot Me Then
				Me.columnImportStoredProcedureName_Validate = Me.FindColumn("ImportStoredProcedureName_Validate", True)
			End If

			Return Me.columnImportStoredProcedureName_Validate
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean. As with the other required columns, the
	''' DataTable still allows DBNull because AllowDBNull is not changed.
	''' </summary>
	Public ReadOnly Property IncludeInHelpColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIncludeInHelp
		End Get
	End Property

	''' <summary>
	''' The getter is plain. This is the first of four required Boolean IsAvailableFor columns, each
	''' stored independently.
	''' </summary>
	Public ReadOnly Property IsAvailableForImportsColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsAvailableForImports
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsAvailableForMessagesColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsAvailableForMessages
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsAvailableForReportsColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsAvailableForReports
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean, the last of the IsAvailableFor group.
	''' </summary>
	Public ReadOnly Property IsAvailableForTriggeringColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsAvailableForTriggering
		End Get
	End Property

	''' <summary>
	''' This is the only Boolean column with a re-resolving getter. It follows the pairing rule
	''' because InitClass marks it DBIsRequired = False, so it can hold True, False or DBNull.
	''' </summary>
	Public ReadOnly Property IsAzureADTeamColumn() As FENSALIXDataColumn
		Get
			If Me.columnIsAzureADTeam Is Nothing OrElse Me.columnIsAzureADTeam.Table IsNot Me Then
				Me.columnIsAzureADTeam = Me.FindColumn("IsAzureADTeam", True)
			End If

			Return Me.columnIsAzureADTeam
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsFixed
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsPersonColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsPerson
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsSimpleLookupColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsSimpleLookup
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property IsTempTableColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsTempTable
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 50 characters, the same cap as
	''' CreatedBy.
	''' </summary>
	Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
		Get
			If Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me Then
				Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
			End If

			Return Me.columnLastModifiedBy
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Date. Nothing in the shown code sets it when a
	''' row changes.
	''' </summary>
	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
				Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
			End If

			Return Me.columnLastModifiedDate
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Date.
	''' </summary>
	Public ReadOnly Property LastSnapshotTimeColumn() As FENSALIXDataColumn
		Get
			If Me.columnLastSnapshotTime Is Nothing OrElse Me.columnLastSnapshotTime.Table IsNot Me Then
				Me.columnLastSnapshotTime = Me.FindColumn("LastSnapshotTime", True)
			End If

			Return Me.columnLastSnapshotTime
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 50 characters.
	''' </summary>
	Public ReadOnly Property MicroServiceColumn() As FENSALIXDataColumn
		Get
			If Me.columnMicroService Is Nothing OrElse Me.columnMicroService.Table IsNot Me Then
				Me.columnMicroService = Me.FindColumn("MicroService", True)
			End If

			Return Me.columnMicroService
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property MonthlySnapshotColumn() As FENSALIXDataColumn
		Get
			Return Me.columnMonthlySnapshot
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. At 8000 characters, this column has the largest MaxLength
	''' set in InitClass.
	''' </summary>
	Public ReadOnly Property OLEDBFilePathColumn() As FENSALIXDataColumn
		Get
			If Me.columnOLEDBFilePath Is Nothing OrElse Me.columnOLEDBFilePath.Table IsNot Me Then
				Me.columnOLEDBFilePath = Me.FindColumn("OLEDBFilePath", True)
			End If

			Return Me.columnOLEDBFilePath
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 255 characters.
	''' </summary>
	Public ReadOnly Property OLEDBPasswordColumn() As FENSALIXDataColumn
		Get
			If Me.columnOLEDBPassword Is Nothing OrElse Me.columnOLEDBPassword.Table IsNot Me Then
				Me.columnOLEDBPassword = Me.FindColumn("OLEDBPassword", True)
			End If

			Return Me.columnOLEDBPassword
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable string capped at 128 characters, matching the
	''' cap on Caption.
	''' </summary>
	Public ReadOnly Property OverriddenCaptionColumn() As FENSALIXDataColumn
		Get
			If Me.columnOverriddenCaption Is Nothing OrElse Me.columnOverriddenCaption.Table IsNot Me Then
				Me.columnOverriddenCaption = Me.FindColumn("OverriddenCaption", True)
			End If

			Return Me.columnOverriddenCaption
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer.
	''' </summary>
	Public ReadOnly Property OverriddenDataSourceAvailabilityColumn() As FENSALIXDataColumn
		Get
			If Me.columnOverriddenDataSourceAvailability Is Nothing OrElse Me.columnOverriddenDataSourceAvailability.Table IsNot Me Then
				Me.columnOverriddenDataSourceAvailability = Me.FindColumn("OverriddenDataSourceAvailability", True)
			End If

			Return Me.columnOverriddenDataSourceAvailability
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The string column is unbounded, like DescriptiveText.
	''' </summary>
	Public ReadOnly Property OverriddenDescriptiveTextColumn() As FENSALIXDataColumn
		Get
			If Me.columnOverriddenDescriptiveText Is Nothing OrElse Me.columnOverriddenDescriptiveText.Table IsNot Me Then
				Me.columnOverriddenDescriptiveText = Me.FindColumn("OverriddenDescriptiveText", True)
			End If

			Return Me.columnOverriddenDescriptiveText
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 128 characters.
	''' </summary>
	Public ReadOnly Property SnapshotDBObjectNameColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotDBObjectName Is Nothing OrElse Me.columnSnapshotDBObjectName.Table IsNot Me Then
				Me.columnSnapshotDBObjectName = Me.FindColumn("SnapshotDBObjectName", True)
			End If

			Return Me.columnSnapshotDBObjectName
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. This is the only Decimal column in the table, so it keeps
	''' fractional values that the Integer columns would reject.
	''' </summary>
	Public ReadOnly Property SnapshotDurationColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotDuration Is Nothing OrElse Me.columnSnapshotDuration.Table IsNot Me Then
				Me.columnSnapshotDuration = Me.FindColumn("SnapshotDuration", True)
			End If

			Return Me.columnSnapshotDuration
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer.
	''' </summary>
	Public ReadOnly Property SnapshotFrequencyIDColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotFrequencyID Is Nothing OrElse Me.columnSnapshotFrequencyID.Table IsNot Me Then
				Me.columnSnapshotFrequencyID = Me.FindColumn("SnapshotFrequencyID", True)
			End If

			Return Me.columnSnapshotFrequencyID
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Integer, bounded by the Int32 range.
	''' </summary>
	Public ReadOnly Property SnapshotSizeColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotSize Is Nothing OrElse Me.columnSnapshotSize.Table IsNot Me Then
				Me.columnSnapshotSize = Me.FindColumn("SnapshotSize", True)
			End If

			Return Me.columnSnapshotSize
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 1000 characters.
	''' </summary>
	Public ReadOnly Property SnapshotStatusMessageColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotStatusMessage Is Nothing OrElse Me.columnSnapshotStatusMessage.Table IsNot Me Then
				Me.columnSnapshotStatusMessage = Me.FindColumn("SnapshotStatusMessage", True)
			End If

			Return Me.columnSnapshotStatusMessage
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a string capped at 128 characters.
	''' </summary>
	Public ReadOnly Property SnapshotStoredProcedureNameColumn() As FENSALIXDataColumn
		Get
			If Me.columnSnapshotStoredProcedureName Is Nothing OrElse Me.columnSnapshotStoredProcedureName.Table IsNot Me Then
				Me.columnSnapshotStoredProcedureName = Me.FindColumn("SnapshotStoredProcedureName", True)
			End If

			Return Me.columnSnapshotStoredProcedureName
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. SQLText and SQLTextMySQL are separate unbounded string
	''' columns, and nothing in the shown code copies one into the other.
	''' </summary>
	Public ReadOnly Property SQLTextColumn() As FENSALIXDataColumn
		Get
			If Me.columnSQLText Is Nothing OrElse Me.columnSQLText.Table IsNot Me Then
				Me.columnSQLText = Me.FindColumn("SQLText", True)
			End If

			Return Me.columnSQLText
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for an unbounded string column.
	''' </summary>
	Public ReadOnly Property SQLTextMySQLColumn() As FENSALIXDataColumn
		Get
			If Me.columnSQLTextMySQL Is Nothing OrElse Me.columnSQLTextMySQL.Table IsNot Me Then
				Me.columnSQLTextMySQL = Me.FindColumn("SQLTextMySQL", True)
			End If

			Return Me.columnSQLTextMySQL
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property SupportsListsColumn() As FENSALIXDataColumn
		Get
			Return Me.columnSupportsLists
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property SupportsNotesColumn() As FENSALIXDataColumn
		Get
			Return Me.columnSupportsNotes
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name for a nullable Byte column, whose values run from 0 to 255.
	''' </summary>
	Public ReadOnly Property SyncTypeColumn() As FENSALIXDataColumn
		Get
			If Me.columnSyncType Is Nothing OrElse Me.columnSyncType.Table IsNot Me Then
				Me.columnSyncType = Me.FindColumn("SyncType", True)
			End If

			Return Me.columnSyncType
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean.
	''' </summary>
	Public ReadOnly Property WarningWillBeRemovedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnWarningWillBeRemoved
		End Get
	End Property

	''' <summary>
	''' The getter re-resolves by name. The Boolean column is not required, so it has three states:
	''' True, False and DBNull.
	''' </summary>
	Public ReadOnly Property WasSnapshotCompletedColumn() As FENSALIXDataColumn
		Get
			If Me.columnWasSnapshotCompleted Is Nothing OrElse Me.columnWasSnapshotCompleted.Table IsNot Me Then
				Me.columnWasSnapshotCompleted = Me.FindColumn("WasSnapshotCompleted", True)
			End If

			Return Me.columnWasSnapshotCompleted
		End Get
	End Property

	''' <summary>
	''' The getter is plain for a required Boolean, the last of the three snapshot frequency flags.
	''' </summary>
	Public ReadOnly Property WeeklySnapshotColumn() As FENSALIXDataColumn
		Get
			Return Me.columnWeeklySnapshot
		End Get
	End Property

	''' <summary>
	''' InitVars rebinds the fields to columns looked up by name in this table's Columns, then
	''' re-applies DataSourceColumnID, ColumnType and DBIsRequired. It works only when the fields
	''' point at columns owned elsewhere. When InitClass calls it, every field was just added here,
	''' so the guard fails and nothing changes.
	''' </summary>
	Public Overrides Sub InitVars()
		' The AdditionalContexts field alone serves as the sign that the fields are stale. When it
		' belongs to this table, no other field is rechecked, even if one of them points
		' elsewhere.
		If Me.columnAdditionalContexts.Table IsNot Me Then
			' The string indexer of Columns returns Nothing when no column has that name. The If
			' then leaves the field at Nothing. If a column exists under that name but is not a
			' FENSALIXDataColumn, CType throws InvalidCastException.
			Me.columnAdditionalContexts = CType(Me.Columns("AdditionalContexts"), FENSALIXDataColumn)
			If Me.columnAdditionalContexts IsNot Nothing Then
				' Each Guid re-applied here must equal the one InitClass passes for the same
				' column. Change both places together, or a rebound column will report a different
				' id than a freshly built one.
				Me.columnAdditionalContexts.DataSourceColumnID = New Guid("852d2fff-1e4b-4951-9fed-c6398b77b55c")
				Me.columnAdditionalContexts.ColumnType = ColumnType.DBColumn
				' Only the id, ColumnType and DBIsRequired are re-applied. MaxLength, AllowDBNull
				' and the primary key are never set here, so a rebound column keeps whatever
				' values it already carries.
				Me.columnAdditionalContexts.DBIsRequired = False
			End If
			Me.columnAllowColumnPermissions = CType(Me.Columns("AllowColumnPermissions"), FENSALIXDataColumn)
			If Me.columnAllowColumnPermissions IsNot Nothing Then
				Me.columnAllowColumnPermissions.DataSourceColumnID = New Guid("35c57f17-f7c7-4825-8863-2ac92b79a4ce")
				Me.columnAllowColumnPermissions.ColumnType = ColumnType.DBColumn
				' The value True matches InitClass and agrees with the plain getter this column
				' has.
				Me.columnAllowColumnPermissions.DBIsRequired = True
			End If
			Me.columnAllowedTenantDataStorageType = CType(Me.Columns("AllowedTenantDataStorageType"), FENSALIXDataColumn)
			If Me.columnAllowedTenantDataStorageType IsNot Nothing Then
				Me.columnAllowedTenantDataStorageType.DataSourceColumnID = New Guid("4f9bd48c-ca32-4a1a-82f8-e6cad25efb32")
				Me.columnAllowedTenantDataStorageType.ColumnType = ColumnType.DBColumn
				Me.columnAllowedTenantDataStorageType.DBIsRequired = False
			End If
			Me.columnApplicationScreens = CType(Me.Columns("ApplicationScreens"), FENSALIXDataColumn)
			If Me.columnApplicationScreens IsNot Nothing Then
				Me.columnApplicationScreens.DataSourceColumnID = New Guid("f1efa86f-f5d0-48f0-b830-3af890fefffd")
				Me.columnApplicationScreens.ColumnType = ColumnType.DBColumn
				Me.columnApplicationScreens.DBIsRequired = False
			End If
			Me.columnCacheLevel = CType(Me.Columns("CacheLevel"), FENSALIXDataColumn)
			If Me.columnCacheLevel IsNot Nothing Then
				Me.columnCacheLevel.DataSourceColumnID = New Guid("7b23b555-6974-45c9-bf38-3cdaea0ec916")
				Me.columnCacheLevel.ColumnType = ColumnType.DBColumn
				Me.columnCacheLevel.DBIsRequired = True
			End If
			' Caption's 128-character cap is not restored in this block. It stays whatever the
			' found column has.
			Me.columnCaption = CType(Me.Columns("Caption"), FENSALIXDataColumn)
			If Me.columnCaption IsNot Nothing Then
				Me.columnCaption.DataSourceColumnID = New Guid("a0f9713d-e190-4b5a-af22-c2e1b00d7b97")
				Me.columnCaption.ColumnType = ColumnType.DBColumn
				Me.columnCaption.DBIsRequired = True
			End If
			Me.columnCountOfColumns = CType(Me.Columns("CountOfColumns"), FENSALIXDataColumn)
			If Me.columnCountOfColumns IsNot Nothing Then
				Me.columnCountOfColumns.DataSourceColumnID = New Guid("2589fe42-7ee3-48e2-a1be-0784c3b9832e")
				Me.columnCountOfColumns.ColumnType = ColumnType.DBColumn
				Me.columnCountOfColumns.DBIsRequired = False
			End If
			Me.columnCountOfPrimaryKeyColumns = CType(Me.Columns("CountOfPrimaryKeyColumns"), FENSALIXDataColumn)
			If Me.columnCountOfPrimaryKeyColumns IsNot Nothing Then
				Me.columnCountOfPrimaryKeyColumns.DataSourceColumnID = New Guid("1f1021c5-18ad-4ac3-9e99-12aa8f3e8ba2")
				Me.columnCountOfPrimaryKeyColumns.ColumnType = ColumnType.DBColumn
				Me.columnCountOfPrimaryKeyColumns.DBIsRequired = False
			End If
			Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
			If Me.columnCreatedBy IsNot Nothing Then
				Me.columnCreatedBy.DataSourceColumnID = New Guid("f39f1734-0253-4463-a296-4fce08701ca7")
				Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
				Me.columnCreatedBy.DBIsRequired = False
			End If
			Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
			If Me.columnCreatedDate IsNot Nothing Then
				Me.columnCreatedDate.DataSourceColumnID = New Guid("c46cf9a8-3992-43d7-acdc-da81fa2abb11")
				Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
				Me.columnCreatedDate.DBIsRequired = False
			End If
			Me.columnDailySnapshot = CType(Me.Columns("DailySnapshot"), FENSALIXDataColumn)
			If Me.columnDailySnapshot IsNot Nothing Then
				Me.columnDailySnapshot.DataSourceColumnID = New Guid("3e012987-423c-4cf9-928b-8c131110668d")
				Me.columnDailySnapshot.ColumnType = ColumnType.DBColumn
				Me.columnDailySnapshot.DBIsRequired = True
			End If
			Me.columnDatabaseName = CType(Me.Columns("DatabaseName"), FENSALIXDataColumn)
			If Me.columnDatabaseName IsNot Nothing Then
				Me.columnDatabaseName.DataSourceColumnID = New Guid("6b9a7d1e-54e8-417d-9800-b8eb77d739e1")
				Me.columnDatabaseName.ColumnType = ColumnType.DBColumn
				Me.columnDatabaseName.DBIsRequired = False
			End If
			Me.columnDataSourceAvailability = CType(Me.Columns("DataSourceAvailability"), FENSALIXDataColumn)
			If Me.columnDataSourceAvailability IsNot Nothing Then
				Me.columnDataSourceAvailability.DataSourceColumnID = New Guid("dd690601-7f40-4da1-a8bd-e1352505f848")
				Me.columnDataSourceAvailability.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceAvailability.DBIsRequired = True
			End If
			' The key column is rebound like the others. The unique constraint and AllowDBNull =
			' False come only from InitClass and are not recreated here.
			Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
			If Me.columnDataSourceID IsNot Nothing Then
				Me.columnDataSourceID.DataSourceColumnID = New Guid("12aa1af6-e07c-4768-8878-02d312b9eec7")
				Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceID.DBIsRequired = True
			End If
			Me.columnDataSourceName = CType(Me.Columns("DataSourceName"), FENSALIXDataColumn)
			If Me.columnDataSourceName IsNot Nothing Then
				Me.columnDataSourceName.DataSourceColumnID = New Guid("8055665c-e188-4a21-9b56-aa566809eb4b")
				Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceName.DBIsRequired = True
			End If
			Me.columnDataSourceObjectType = CType(Me.Columns("DataSourceObjectType"), FENSALIXDataColumn)
			If Me.columnDataSourceObjectType IsNot Nothing Then
				Me.columnDataSourceObjectType.DataSourceColumnID = New Guid("5d536810-e95d-4062-9dea-e7c5f891317b")
				Me.columnDataSourceObjectType.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceObjectType.DBIsRequired = False
			End If
			Me.columnDataSourceOptionsCaption = CType(Me.Columns("DataSourceOptionsCaption"), FENSALIXDataColumn)
			If Me.columnDataSourceOptionsCaption IsNot Nothing Then
				Me.columnDataSourceOptionsCaption.DataSourceColumnID = New Guid("1b6c7191-f808-4acd-839a-ad8e6808637e")
				Me.columnDataSourceOptionsCaption.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceOptionsCaption.DBIsRequired = False
			End If
			Me.columnDataSourceOptionsDataSourceAvailability = CType(Me.Columns("DataSourceOptionsDataSourceAvailability"), FENSALIXDataColumn)
			If Me.columnDataSourceOptionsDataSourceAvailability IsNot Nothing Then
				Me.columnDataSourceOptionsDataSourceAvailability.DataSourceColumnID = New Guid("751f317d-dd59-4d42-9ba3-0ce7e92556d4")
				Me.columnDataSourceOptionsDataSourceAvailability.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceOptionsDataSourceAvailability.DBIsRequired = False
			End If
			Me.columnDataSourceTotalListCount = CType(Me.Columns("DataSourceTotalListCount"), FENSALIXDataColumn)
			If Me.columnDataSourceTotalListCount IsNot Nothing Then
				Me.columnDataSourceTotalListCount.DataSourceColumnID = New Guid("2bda82b4-32bb-4a40-8b68-634b064aebce")
				Me.columnDataSourceTotalListCount.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceTotalListCount.DBIsRequired = False
			End If
			Me.columnDataSourceTotalMessageCount = CType(Me.Columns("DataSourceTotalMessageCount"), FENSALIXDataColumn)
			If Me.columnDataSourceTotalMessageCount IsNot Nothing Then
				Me.columnDataSourceTotalMessageCount.DataSourceColumnID = New Guid("42853569-0460-4726-b761-078fad478f70")
				Me.columnDataSourceTotalMessageCount.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceTotalMessageCount.DBIsRequired = False
			End If
			Me.columnDataSourceTotalNoteCount = CType(Me.Columns("DataSourceTotalNoteCount"), FENSALIXDataColumn)
			If Me.columnDataSourceTotalNoteCount IsNot Nothing Then
				Me.columnDataSourceTotalNoteCount.DataSourceColumnID = New Guid("de227ab2-6d27-459d-b54b-636ff62cc0a7")
				Me.columnDataSourceTotalNoteCount.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceTotalNoteCount.DBIsRequired = False
			End If
			Me.columnDataSourceTotalReportCount = CType(Me.Columns("DataSourceTotalReportCount"), FENSALIXDataColumn)
			If Me.columnDataSourceTotalReportCount IsNot Nothing Then
				Me.columnDataSourceTotalReportCount.DataSourceColumnID = New Guid("4dd9d74f-2abf-4945-a680-e2006de6589c")
				Me.columnDataSourceTotalReportCount.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceTotalReportCount.DBIsRequired = False
			End If
			Me.columnDataSourceTotalValidationRuleCount = CType(Me.Columns("DataSourceTotalValidationRuleCount"), FENSALIXDataColumn)
			If Me.columnDataSourceTotalValidationRuleCount IsNot Nothing Then
				Me.columnDataSourceTotalValidationRuleCount.DataSourceColumnID = New Guid("87e8f461-2ef9-4a9c-8315-a7b27fd83515")
				Me.columnDataSourceTotalValidationRuleCount.ColumnType = ColumnType.DBColumn
				Me.columnDataSourceTotalValidationRuleCount.DBIsRequired = False
			End If
			Me.columnDescriptiveText = CType(Me.Columns("DescriptiveText"), FENSALIXDataColumn)
			If Me.columnDescriptiveText IsNot Nothing Then
				Me.columnDescriptiveText.DataSourceColumnID = New Guid("5748690b-9723-4447-86a5-316516472172")
				Me.columnDescriptiveText.ColumnType = ColumnType.DBColumn
				Me.columnDescriptiveText.DBIsRequired = False
			End If
			Me.columnEstimatedRowCount = CType(Me.Columns("EstimatedRowCount"), FENSALIXDataColumn)
			If Me.columnEstimatedRowCount IsNot Nothing Then
				Me.columnEstimatedRowCount.DataSourceColumnID = New Guid("9a710c42-3124-46c8-8477-b8e242e71945")
				Me.columnEstimatedRowCount.ColumnType = ColumnType.DBColumn
				Me.columnEstimatedRowCount.DBIsRequired = False
			End If
			Me.columnFeatureFlag = CType(Me.Columns("FeatureFlag"), FENSALIXDataColumn)
			If Me.columnFeatureFlag IsNot Nothing Then
				Me.columnFeatureFlag.DataSourceColumnID = New Guid("3210cc75-7d58-4557-9388-e8d8da89fbe7")
				Me.columnFeatureFlag.ColumnType = ColumnType.DBColumn
				Me.columnFeatureFlag.DBIsRequired = False
			End If
			Me.columnImportStoredProcedureName_AfterSave = CType(Me.Columns("ImportStoredProcedureName_AfterSave"), FENSALIXDataColumn)
			If Me.columnImportStoredProcedureName_AfterSave IsNot Nothing Then
				Me.columnImportStoredProcedureName_AfterSave.DataSourceColumnID = New Guid("ffee6f04-bf90-40e3-9f01-e4f32bdff575")
				Me.columnImportStoredProcedureName_AfterSave.ColumnType = ColumnType.DBColumn
				Me.columnImportStoredProcedureName_AfterSave.DBIsRequired = False
			End If
			Me.columnImportStoredProcedureName_Save = CType(Me.Columns("ImportStoredProcedureName_Save"), FENSALIXDataColumn)
			If Me.columnImportStoredProcedureName_Save IsNot Nothing Then
				Me.columnImportStoredProcedureName_Save.DataSourceColumnID = New Guid("eac7e93e-0487-440d-b952-9dd48f0b840a")
				Me.columnImportStoredProcedureName_Save.ColumnType = ColumnType.DBColumn
				Me.columnImportStoredProcedureName_Save.DBIsRequired = False
			End If
			Me.columnImportStoredProcedureName_Validate = CType(Me.Columns("ImportStoredProcedureName_Validate"), FENSALIXDataColumn)
			If Me.columnImportStoredProcedureName_Validate IsNot Nothing Then
				Me.columnImportStoredProcedureName_Validate.DataSourceColumnID = New Guid("87af8608-72f7-4fb0-929b-9c283825a9a2")
				Me.columnImportStoredProcedureName_Validate.ColumnType = ColumnType.DBColumn
				Me.columnImportStoredProcedureName_Validate.DBIsRequired = False
			End If
			Me.columnIncludeInHelp = CType(Me.Columns("IncludeInHelp"), FENSALIXDataColumn)
			If Me.columnIncludeInHelp IsNot Nothing Then
				Me.columnIncludeInHelp.DataSourceColumnID = New Guid("e7ddd0df-dfbd-4034-9bbd-59c6a2c97d76")
				Me.columnIncludeInHelp.ColumnType = ColumnType.DBColumn
				Me.columnIncludeInHelp.DBIsRequired = True
			End If
			Me.columnIsAvailableForImports = CType(Me.Columns("IsAvailableForImports"), FENSALIXDataColumn)
			If Me.columnIsAvailableForImports IsNot Nothing Then
				Me.columnIsAvailableForImports.DataSourceColumnID = New Guid("05cd4d01-4bf1-4534-b227-db2dce708f95")
				Me.columnIsAvailableForImports.ColumnType = ColumnType.DBColumn
				Me.columnIsAvailableForImports.DBIsRequired = True
			End If
			Me.columnIsAvailableForMessages = CType(Me.Columns("IsAvailableForMessages"), FENSALIXDataColumn)
			If Me.columnIsAvailableForMessages IsNot Nothing Then
				Me.columnIsAvailableForMessages.DataSourceColumnID = New Guid("743eea61-5a68-46ab-a5f4-5f77e402c5cb")
				Me.columnIsAvailableForMessages.ColumnType = ColumnType.DBColumn
				Me.columnIsAvailableForMessages.DBIsRequired = True
			End If
			Me.columnIsAvailableForReports = CType(Me.Columns("IsAvailableForReports"), FENSALIXDataColumn)
			If Me.columnIsAvailableForReports IsNot Nothing Then
				Me.columnIsAvailableForReports.DataSourceColumnID = New Guid("52fb6589-fa29-4b45-abba-2ac486ae0b73")
				Me.columnIsAvailableForReports.ColumnType = ColumnType.DBColumn
				Me.columnIsAvailableForReports.DBIsRequired = True
			End If
			Me.columnIsAvailableForTriggering = CType(Me.Columns("IsAvailableForTriggering"), FENSALIXDataColumn)
			If Me.columnIsAvailableForTriggering IsNot Nothing Then
				Me.columnIsAvailableForTriggering.DataSourceColumnID = New Guid("13d8cbbb-e00d-4934-85ba-23aca497b6e5")
				Me.columnIsAvailableForTriggering.ColumnType = ColumnType.DBColumn
				Me.columnIsAvailableForTriggering.DBIsRequired = True
			End If
			' IsAzureADTeam is re-stamped as not required, which matches its InitClass setting and
			' its re-resolving getter.
			Me.columnIsAzureADTeam = CType(Me.Columns("IsAzureADTeam"), FENSALIXDataColumn)
			If Me.columnIsAzureADTeam IsNot Nothing Then
				Me.columnIsAzureADTeam.DataSourceColumnID = New Guid("bdda1569-a3d3-4582-b340-f5ca384f8080")
				Me.columnIsAzureADTeam.ColumnType = ColumnType.DBColumn
				Me.columnIsAzureADTeam.DBIsRequired = False
			End If
			Me.columnIsFixed = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
			If Me.columnIsFixed IsNot Nothing Then
				Me.columnIsFixed.DataSourceColumnID = New Guid("93ac8ce9-6b7c-4025-b966-4697d964a2cf")
				Me.columnIsFixed.ColumnType = ColumnType.DBColumn
				Me.columnIsFixed.DBIsRequired = True
			End If
			Me.columnIsPerson = CType(Me.Columns("IsPerson"), FENSALIXDataColumn)
			If Me.columnIsPerson IsNot Nothing Then
				Me.columnIsPerson.DataSourceColumnID = New Guid("76525f6c-bc1d-4aef-af98-0dda6a826d02")
				Me.columnIsPerson.ColumnType = ColumnType.DBColumn
				Me.columnIsPerson.DBIsRequired = True
			End If
			Me.columnIsSimpleLookup = CType(Me.Columns("IsSimpleLookup"), FENSALIXDataColumn)
			If Me.columnIsSimpleLookup IsNot Nothing Then
				Me.columnIsSimpleLookup.DataSourceColumnID = New Guid("293d9802-5523-4f06-ad4c-c2d4efda09fd")
				Me.columnIsSimpleLookup.ColumnType = ColumnType.DBColumn
				Me.columnIsSimpleLookup.DBIsRequired = True
			End If
			Me.columnIsTempTable = CType(Me.Columns("IsTempTable"), FENSALIXDataColumn)
			If Me.columnIsTempTable IsNot Nothing Then
				Me.columnIsTempTable.DataSourceColumnID = New Guid("9f698cef-3fb3-4f29-81bb-e1536f1d35fd")
				Me.columnIsTempTable.ColumnType = ColumnType.DBColumn
				Me.columnIsTempTable.DBIsRequired = True
			End If
			Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
			If Me.columnLastModifiedBy IsNot Nothing Then
				Me.columnLastModifiedBy.DataSourceColumnID = New Guid("b48f8b0c-00e0-48e8-bc0d-18faa5cc6899")
				Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedBy.DBIsRequired = False
			End If
			Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
			If Me.columnLastModifiedDate IsNot Nothing Then
				Me.columnLastModifiedDate.DataSourceColumnID = New Guid("6fdc4631-8bd3-4e80-ad36-0908876c1699")
				Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedDate.DBIsRequired = False
			End If
			Me.columnLastSnapshotTime = CType(Me.Columns("LastSnapshotTime"), FENSALIXDataColumn)
			If Me.columnLastSnapshotTime IsNot Nothing Then
				Me.columnLastSnapshotTime.DataSourceColumnID = New Guid("d1b806ef-c4d9-4db4-90d5-df805c25ce35")
				Me.columnLastSnapshotTime.ColumnType = ColumnType.DBColumn
				Me.columnLastSnapshotTime.DBIsRequired = False
			End If
			Me.columnMicroService = CType(Me.Columns("MicroService"), FENSALIXDataColumn)
			If Me.columnMicroService IsNot Nothing Then
				Me.columnMicroService.DataSourceColumnID = New Guid("08a63bad-f03f-4faf-94dc-117868857d70")
				Me.columnMicroService.ColumnType = ColumnType.DBColumn
				Me.columnMicroService.DBIsRequired = False
			End If
			Me.columnMonthlySnapshot = CType(Me.Columns("MonthlySnapshot"), FENSALIXDataColumn)
			If Me.columnMonthlySnapshot IsNot Nothing Then
				Me.columnMonthlySnapshot.DataSourceColumnID = New Guid("0d84f8db-f588-49d2-90a2-c91f6b2a1d05")
				Me.columnMonthlySnapshot.ColumnType = ColumnType.DBColumn
				Me.columnMonthlySnapshot.DBIsRequired = True
			End If
			Me.columnOLEDBFilePath = CType(Me.Columns("OLEDBFilePath"), FENSALIXDataColumn)
			If Me.columnOLEDBFilePath IsNot Nothing Then
				Me.columnOLEDBFilePath.DataSourceColumnID = New Guid("7d10f0ac-9da6-41ce-8822-590e5ab80225")
				Me.columnOLEDBFilePath.ColumnType = ColumnType.DBColumn
				Me.columnOLEDBFilePath.DBIsRequired = False
			End If
			' The OLEDBPassword block follows the same three-property pattern as every other
			' column. The 255-character cap is not reapplied.
			Me.columnOLEDBPassword = CType(Me.Columns("OLEDBPassword"), FENSALIXDataColumn)
			If Me.columnOLEDBPassword IsNot Nothing Then
				Me.columnOLEDBPassword.DataSourceColumnID = New Guid("01850140-4f6d-41b7-8a44-5c6b6d475781")
				Me.columnOLEDBPassword.ColumnType = ColumnType.DBColumn
				Me.columnOLEDBPassword.DBIsRequired = False
			End If
			Me.columnOverriddenCaption = CType(Me.Columns("OverriddenCaption"), FENSALIXDataColumn)
			If Me.columnOverriddenCaption IsNot Nothing Then
				Me.columnOverriddenCaption.DataSourceColumnID = New Guid("563b3955-13ad-4124-a56f-b774b6b4c316")
				Me.columnOverriddenCaption.ColumnType = ColumnType.DBColumn
				Me.columnOverriddenCaption.DBIsRequired = False
			End If
			Me.columnOverriddenDataSourceAvailability = CType(Me.Columns("OverriddenDataSourceAvailability"), FENSALIXDataColumn)
			If Me.columnOverriddenDataSourceAvailability IsNot Nothing Then
				Me.columnOverriddenDataSourceAvailability.DataSourceColumnID = New Guid("e7e16330-04d5-47a9-95dd-3ee07092fef0")
				Me.columnOverriddenDataSourceAvailability.ColumnType = ColumnType.DBColumn
				Me.columnOverriddenDataSourceAvailability.DBIsRequired = False
			End If
			Me.columnOverriddenDescriptiveText = CType(Me.Columns("OverriddenDescriptiveText"), FENSALIXDataColumn)
			If Me.columnOverriddenDescriptiveText IsNot Nothing Then
				Me.columnOverriddenDescriptiveText.DataSourceColumnID = New Guid("6d664b16-dc44-4ea7-b965-04b7b1569444")
				Me.columnOverriddenDescriptiveText.ColumnType = ColumnType.DBColumn
				Me.columnOverriddenDescriptiveText.DBIsRequired = False
			End If
			Me.columnSnapshotDBObjectName = CType(Me.Columns("SnapshotDBObjectName"), FENSALIXDataColumn)
			If Me.columnSnapshotDBObjectName IsNot Nothing Then
				Me.columnSnapshotDBObjectName.DataSourceColumnID = New Guid("766d0bb3-e2a9-4df7-8afc-a9166e056d2a")
				Me.columnSnapshotDBObjectName.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotDBObjectName.DBIsRequired = False
			End If
			Me.columnSnapshotDuration = CType(Me.Columns("SnapshotDuration"), FENSALIXDataColumn)
			If Me.columnSnapshotDuration IsNot Nothing Then
				Me.columnSnapshotDuration.DataSourceColumnID = New Guid("ac322f7a-cb28-45e2-85e3-21f07bed8131")
				Me.columnSnapshotDuration.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotDuration.DBIsRequired = False
			End If
			Me.columnSnapshotFrequencyID = CType(Me.Columns("SnapshotFrequencyID"), FENSALIXDataColumn)
			If Me.columnSnapshotFrequencyID IsNot Nothing Then
				Me.columnSnapshotFrequencyID.DataSourceColumnID = New Guid("00f23553-b1b6-4aa0-896d-ab908689d6a3")
				Me.columnSnapshotFrequencyID.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotFrequencyID.DBIsRequired = False
			End If
			Me.columnSnapshotSize = CType(Me.Columns("SnapshotSize"), FENSALIXDataColumn)
			If Me.columnSnapshotSize IsNot Nothing Then
				Me.columnSnapshotSize.DataSourceColumnID = New Guid("3571d569-f6b7-4d12-b1e7-0037d61032f4")
				Me.columnSnapshotSize.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotSize.DBIsRequired = False
			End If
			Me.columnSnapshotStatusMessage = CType(Me.Columns("SnapshotStatusMessage"), FENSALIXDataColumn)
			If Me.columnSnapshotStatusMessage IsNot Nothing Then
				Me.columnSnapshotStatusMessage.DataSourceColumnID = New Guid("fcc399fb-12d8-4ffb-8869-6257f44ec16b")
				Me.columnSnapshotStatusMessage.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotStatusMessage.DBIsRequired = False
			End If
			Me.columnSnapshotStoredProcedureName = CType(Me.Columns("SnapshotStoredProcedureName"), FENSALIXDataColumn)
			If Me.columnSnapshotStoredProcedureName IsNot Nothing Then
				Me.columnSnapshotStoredProcedureName.DataSourceColumnID = New Guid("e065be30-2140-40a3-b14f-07cae6427068")
				Me.columnSnapshotStoredProcedureName.ColumnType = ColumnType.DBColumn
				Me.columnSnapshotStoredProcedureName.DBIsRequired = False
			End If
			Me.columnSQLText = CType(Me.Columns("SQLText"), FENSALIXDataColumn)
			If Me.columnSQLText IsNot Nothing Then
				Me.columnSQLText.DataSourceColumnID = New Guid("657395bb-722e-4cdd-ab63-055f1481366b")
				Me.columnSQLText.ColumnType = ColumnType.DBColumn
				Me.columnSQLText.DBIsRequired = False
			End If
			Me.columnSQLTextMySQL = CType(Me.Columns("SQLTextMySQL"), FENSALIXDataColumn)
			If Me.columnSQLTextMySQL IsNot Nothing Then
				Me.columnSQLTextMySQL.DataSourceColumnID = New Guid("5103653e-7b4c-453c-a2e3-828254b107ce")
				Me.columnSQLTextMySQL.ColumnType = ColumnType.DBColumn
				Me.columnSQLTextMySQL.DBIsRequired = False
			End If
			Me.columnSupportsLists = CType(Me.Columns("SupportsLists"), FENSALIXDataColumn)
			If Me.columnSupportsLists IsNot Nothing Then
				Me.columnSupportsLists.DataSourceColumnID = New Guid("aae5bf91-624b-49e2-a378-0cfcedf8f05f")
				Me.columnSupportsLists.ColumnType = ColumnType.DBColumn
				Me.columnSupportsLists.DBIsRequired = True
			End If
			Me.columnSupportsNotes = CType(Me.Columns("SupportsNotes"), FENSALIXDataColumn)
			If Me.columnSupportsNotes IsNot Nothing Then
				Me.columnSupportsNotes.DataSourceColumnID = New Guid("5a0f093b-546d-4c91-bea5-ee37c29e57cd")
				Me.columnSupportsNotes.ColumnType = ColumnType.DBColumn
				Me.columnSupportsNotes.DBIsRequired = True
			End If
			Me.columnSyncType = CType(Me.Columns("SyncType"), FENSALIXDataColumn)
			If Me.columnSyncType IsNot Nothing Then
				Me.columnSyncType.DataSourceColumnID = New Guid("cc632b31-5ce6-41ff-baac-7a419e220994")
				Me.columnSyncType.ColumnType = ColumnType.DBColumn
				Me.columnSyncType.DBIsRequired = False
			End If
			Me.columnWarningWillBeRemoved = CType(Me.Columns("WarningWillBeRemoved"), FENSALIXDataColumn)
			If Me.columnWarningWillBeRemoved IsNot Nothing Then
				Me.columnWarningWillBeRemoved.DataSourceColumnID = New Guid("c4d9c03f-e1a8-4305-9e47-d8f20ecd38b2")
				Me.columnWarningWillBeRemoved.ColumnType = ColumnType.DBColumn
				Me.columnWarningWillBeRemoved.DBIsRequired = True
			End If
			Me.columnWasSnapshotCompleted = CType(Me.Columns("WasSnapshotCompleted"), FENSALIXDataColumn)
			If Me.columnWasSnapshotCompleted IsNot Nothing Then
				Me.columnWasSnapshotCompleted.DataSourceColumnID = New Guid("fbdb5aa5-9eeb-40e1-9e88-529588d7e82b")
				Me.columnWasSnapshotCompleted.ColumnType = ColumnType.DBColumn
				Me.columnWasSnapshotCompleted.DBIsRequired = False
			End If
			' This is the last column rebound. Its Guid must match the WeeklySnapshot Guid in
			' InitClass.
			Me.columnWeeklySnapshot = CType(Me.Columns("WeeklySnapshot"), FENSALIXDataColumn)
			If Me.columnWeeklySnapshot IsNot Nothing Then
				Me.columnWeeklySnapshot.DataSourceColumnID = New Guid("ce850535-a71d-4f20-a51a-c53f4c31ebf6")
				Me.columnWeeklySnapshot.ColumnType = ColumnType.DBColumn
				Me.columnWeeklySnapshot.DBIsRequired = True
			End If
		End If
	End Sub

	''' <summary>
	''' InitClass builds the whole schema in one fixed order. For each column it constructs a
	''' FENSALIXDataColumn (name, .NET type, Nothing, MappingType.Element, Guid), adds it to
	''' Columns, then sets ColumnType, DBIsRequired and any MaxLength. After all the columns it adds
	''' the primary key, and InitVars runs last.
	''' </summary>
	Private Sub InitClass()
		' This flag is set before any column exists. What it does is defined by the base class.
		Me.CanRemoveColumnsNotNeeded = True
		' MappingType.Element makes the column serialize as an XML element. Columns take ordinals
		' in the order they are added here, so AdditionalContexts comes first and DataSourceID is
		' fourteenth. Inserting a column earlier in this sequence shifts the ordinals of every
		' later column.
		Me.columnAdditionalContexts = New FENSALIXDataColumn("AdditionalContexts", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("852d2fff-1e4b-4951-9fed-c6398b77b55c"))
		' After Add, the column's Table is Me. Both the getters' re-resolve test and the InitVars
		' guard look for exactly that condition.
		MyBase.Columns.Add(Me.columnAdditionalContexts)
		Me.columnAdditionalContexts.ColumnType = ColumnType.DBColumn
		Me.columnAdditionalContexts.DBIsRequired = False
		Me.columnAllowColumnPermissions = New FENSALIXDataColumn("AllowColumnPermissions", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("35c57f17-f7c7-4825-8863-2ac92b79a4ce"))
		MyBase.Columns.Add(Me.columnAllowColumnPermissions)
		Me.columnAllowColumnPermissions.ColumnType = ColumnType.DBColumn
		Me.columnAllowColumnPermissions.DBIsRequired = True
		Me.columnAllowedTenantDataStorageType = New FENSALIXDataColumn("AllowedTenantDataStorageType", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("4f9bd48c-ca32-4a1a-82f8-e6cad25efb32"))
		MyBase.Columns.Add(Me.columnAllowedTenantDataStorageType)
		Me.columnAllowedTenantDataStorageType.ColumnType = ColumnType.DBColumn
		Me.columnAllowedTenantDataStorageType.DBIsRequired = False
		Me.columnApplicationScreens = New FENSALIXDataColumn("ApplicationScreens", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f1efa86f-f5d0-48f0-b830-3af890fefffd"))
		MyBase.Columns.Add(Me.columnApplicationScreens)
		Me.columnApplicationScreens.ColumnType = ColumnType.DBColumn
		Me.columnApplicationScreens.DBIsRequired = False
		Me.columnCacheLevel = New FENSALIXDataColumn("CacheLevel", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("7b23b555-6974-45c9-bf38-3cdaea0ec916"))
		MyBase.Columns.Add(Me.columnCacheLevel)
		Me.columnCacheLevel.ColumnType = ColumnType.DBColumn
		Me.columnCacheLevel.DBIsRequired = True
		Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a0f9713d-e190-4b5a-af22-c2e1b00d7b97"))
		MyBase.Columns.Add(Me.columnCaption)
		Me.columnCaption.ColumnType = ColumnType.DBColumn
		Me.columnCaption.DBIsRequired = True
		' MaxLength applies only to String columns. A Caption of 129 characters is refused when
		' assigned, while 128 characters is accepted.
		Me.columnCaption.MaxLength = 128
		Me.columnCountOfColumns = New FENSALIXDataColumn("CountOfColumns", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("2589fe42-7ee3-48e2-a1be-0784c3b9832e"))
		MyBase.Columns.Add(Me.columnCountOfColumns)
		Me.columnCountOfColumns.ColumnType = ColumnType.DBColumn
		Me.columnCountOfColumns.DBIsRequired = False
		Me.columnCountOfPrimaryKeyColumns = New FENSALIXDataColumn("CountOfPrimaryKeyColumns", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("1f1021c5-18ad-4ac3-9e99-12aa8f3e8ba2"))
		MyBase.Columns.Add(Me.columnCountOfPrimaryKeyColumns)
		Me.columnCountOfPrimaryKeyColumns.ColumnType = ColumnType.DBColumn
		Me.columnCountOfPrimaryKeyColumns.DBIsRequired = False
		Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f39f1734-0253-4463-a296-4fce08701ca7"))
		MyBase.Columns.Add(Me.columnCreatedBy)
		Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
		Me.columnCreatedBy.DBIsRequired = False
		' The 50-character cap is shared by CreatedBy, LastModifiedBy and MicroService.
		Me.columnCreatedBy.MaxLength = 50
		Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("c46cf9a8-3992-43d7-acdc-da81fa2abb11"))
		MyBase.Columns.Add(Me.columnCreatedDate)
		Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
		Me.columnCreatedDate.DBIsRequired = False
		Me.columnDailySnapshot = New FENSALIXDataColumn("DailySnapshot", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("3e012987-423c-4cf9-928b-8c131110668d"))
		MyBase.Columns.Add(Me.columnDailySnapshot)
		Me.columnDailySnapshot.ColumnType = ColumnType.DBColumn
		Me.columnDailySnapshot.DBIsRequired = True
		Me.columnDatabaseName = New FENSALIXDataColumn("DatabaseName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6b9a7d1e-54e8-417d-9800-b8eb77d739e1"))
		MyBase.Columns.Add(Me.columnDatabaseName)
		Me.columnDatabaseName.ColumnType = ColumnType.DBColumn
		Me.columnDatabaseName.DBIsRequired = False
		' This column gets the same 128-character cap as Caption, DataSourceName,
		' DataSourceOptionsCaption, OverriddenCaption, SnapshotDBObjectName and
		' SnapshotStoredProcedureName.
		Me.columnDatabaseName.MaxLength = 128
		Me.columnDataSourceAvailability = New FENSALIXDataColumn("DataSourceAvailability", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("dd690601-7f40-4da1-a8bd-e1352505f848"))
		MyBase.Columns.Add(Me.columnDataSourceAvailability)
		Me.columnDataSourceAvailability.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceAvailability.DBIsRequired = True
		' The key column is created with GetType(Guid), and FindByDataSourceID passes a Guid of
		' the same type.
		Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("12aa1af6-e07c-4768-8878-02d312b9eec7"))
		MyBase.Columns.Add(Me.columnDataSourceID)
		Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceID.DBIsRequired = True
		' This is the only explicit AllowDBNull = False in the table. The primary key added below
		' would force it anyway. A row left with DBNull here cannot be added to the table.
		Me.columnDataSourceID.AllowDBNull = False
		Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8055665c-e188-4a21-9b56-aa566809eb4b"))
		MyBase.Columns.Add(Me.columnDataSourceName)
		Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceName.DBIsRequired = True
		' The name column is required and capped at 128 characters, but it carries no unique
		' constraint, so duplicate names are accepted.
		Me.columnDataSourceName.MaxLength = 128
		Me.columnDataSourceObjectType = New FENSALIXDataColumn("DataSourceObjectType", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("5d536810-e95d-4062-9dea-e7c5f891317b"))
		MyBase.Columns.Add(Me.columnDataSourceObjectType)
		Me.columnDataSourceObjectType.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceObjectType.DBIsRequired = False
		Me.columnDataSourceOptionsCaption = New FENSALIXDataColumn("DataSourceOptionsCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1b6c7191-f808-4acd-839a-ad8e6808637e"))
		MyBase.Columns.Add(Me.columnDataSourceOptionsCaption)
		Me.columnDataSourceOptionsCaption.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceOptionsCaption.DBIsRequired = False
		Me.columnDataSourceOptionsCaption.MaxLength = 128
		Me.columnDataSourceOptionsDataSourceAvailability = New FENSALIXDataColumn("DataSourceOptionsDataSourceAvailability", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("751f317d-dd59-4d42-9ba3-0ce7e92556d4"))
		MyBase.Columns.Add(Me.columnDataSourceOptionsDataSourceAvailability)
		Me.columnDataSourceOptionsDataSourceAvailability.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceOptionsDataSourceAvailability.DBIsRequired = False
		Me.columnDataSourceTotalListCount = New FENSALIXDataColumn("DataSourceTotalListCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("2bda82b4-32bb-4a40-8b68-634b064aebce"))
		MyBase.Columns.Add(Me.columnDataSourceTotalListCount)
		Me.columnDataSourceTotalListCount.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceTotalListCount.DBIsRequired = False
		Me.columnDataSourceTotalMessageCount = New FENSALIXDataColumn("DataSourceTotalMessageCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("42853569-0460-4726-b761-078fad478f70"))
		MyBase.Columns.Add(Me.columnDataSourceTotalMessageCount)
		Me.columnDataSourceTotalMessageCount.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceTotalMessageCount.DBIsRequired = False
		Me.columnDataSourceTotalNoteCount = New FENSALIXDataColumn("DataSourceTotalNoteCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("de227ab2-6d27-459d-b54b-636ff62cc0a7"))
		MyBase.Columns.Add(Me.columnDataSourceTotalNoteCount)
		Me.columnDataSourceTotalNoteCount.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceTotalNoteCount.DBIsRequired = False
		Me.columnDataSourceTotalReportCount = New FENSALIXDataColumn("DataSourceTotalReportCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("4dd9d74f-2abf-4945-a680-e2006de6589c"))
		MyBase.Columns.Add(Me.columnDataSourceTotalReportCount)
		Me.columnDataSourceTotalReportCount.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceTotalReportCount.DBIsRequired = False
		Me.columnDataSourceTotalValidationRuleCount = New FENSALIXDataColumn("DataSourceTotalValidationRuleCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("87e8f461-2ef9-4a9c-8315-a7b27fd83515"))
		MyBase.Columns.Add(Me.columnDataSourceTotalValidationRuleCount)
		Me.columnDataSourceTotalValidationRuleCount.ColumnType = ColumnType.DBColumn
		Me.columnDataSourceTotalValidationRuleCount.DBIsRequired = False
		Me.columnDescriptiveText = New FENSALIXDataColumn("DescriptiveText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5748690b-9723-4447-86a5-316516472172"))
		MyBase.Columns.Add(Me.columnDescriptiveText)
		Me.columnDescriptiveText.ColumnType = ColumnType.DBColumn
		Me.columnDescriptiveText.DBIsRequired = False
		Me.columnEstimatedRowCount = New FENSALIXDataColumn("EstimatedRowCount", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("9a710c42-3124-46c8-8477-b8e242e71945"))
		MyBase.Columns.Add(Me.columnEstimatedRowCount)
		Me.columnEstimatedRowCount.ColumnType = ColumnType.DBColumn
		Me.columnEstimatedRowCount.DBIsRequired = False
		Me.columnFeatureFlag = New FENSALIXDataColumn("FeatureFlag", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("3210cc75-7d58-4557-9388-e8d8da89fbe7"))
		MyBase.Columns.Add(Me.columnFeatureFlag)
		Me.columnFeatureFlag.ColumnType = ColumnType.DBColumn
		Me.columnFeatureFlag.DBIsRequired = False
		' FeatureFlag's 100-character cap is the only 100 in the table.
		Me.columnFeatureFlag.MaxLength = 100
		Me.columnImportStoredProcedureName_AfterSave = New FENSALIXDataColumn("ImportStoredProcedureName_AfterSave", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("ffee6f04-bf90-40e3-9f01-e4f32bdff575"))
		MyBase.Columns.Add(Me.columnImportStoredProcedureName_AfterSave)
		Me.columnImportStoredProcedureName_AfterSave.ColumnType = ColumnType.DBColumn
		Me.columnImportStoredProcedureName_AfterSave.DBIsRequired = False
		' Each of the three import procedure name columns gets a 255-character cap, the same as
		' OLEDBPassword.
		Me.columnImportStoredProcedureName_AfterSave.MaxLength = 255
		Me.columnImportStoredProcedureName_Save = New FENSALIXDataColumn("ImportStoredProcedureName_Save", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("eac7e93e-0487-440d-b952-9dd48f0b840a"))
		MyBase.Columns.Add(Me.columnImportStoredProcedureName_Save)
		Me.columnImportStoredProcedureName_Save.ColumnType = ColumnType.DBColumn
		Me.columnImportStoredProcedureName_Save.DBIsRequired = False
		Me.columnImportStoredProcedureName_Save.MaxLength = 255
		Me.columnImportStoredProcedureName_Validate = New FENSALIXDataColumn("ImportStoredProcedureName_Validate", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("87af8608-72f7-4fb0-929b-9c283825a9a2"))
		MyBase.Columns.Add(Me.columnImportStoredProcedureName_Validate)
		Me.columnImportStoredProcedureName_Validate.ColumnType = ColumnType.DBColumn
		Me.columnImportStoredProcedureName_Validate.DBIsRequired = False
		Me.columnImportStoredProcedureName_Validate.MaxLength = 255
		Me.columnIncludeInHelp = New FENSALIXDataColumn("IncludeInHelp", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("e7ddd0df-dfbd-4034-9bbd-59c6a2c97d76"))
		MyBase.Columns.Add(Me.columnIncludeInHelp)
		Me.columnIncludeInHelp.ColumnType = ColumnType.DBColumn
		Me.columnIncludeInHelp.DBIsRequired = True
		Me.columnIsAvailableForImports = New FENSALIXDataColumn("IsAvailableForImports", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("05cd4d01-4bf1-4534-b227-db2dce708f95"))
		MyBase.Columns.Add(Me.columnIsAvailableForImports)
		Me.columnIsAvailableForImports.ColumnType = ColumnType.DBColumn
		Me.columnIsAvailableForImports.DBIsRequired = True
		Me.columnIsAvailableForMessages = New FENSALIXDataColumn("IsAvailableForMessages", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("743eea61-5a68-46ab-a5f4-5f77e402c5cb"))
		MyBase.Columns.Add(Me.columnIsAvailableForMessages)
		Me.columnIsAvailableForMessages.ColumnType = ColumnType.DBColumn
		Me.columnIsAvailableForMessages.DBIsRequired = True
		Me.columnIsAvailableForReports = New FENSALIXDataColumn("IsAvailableForReports", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("52fb6589-fa29-4b45-abba-2ac486ae0b73"))
		MyBase.Columns.Add(Me.columnIsAvailableForReports)
		Me.columnIsAvailableForReports.ColumnType = ColumnType.DBColumn
		Me.columnIsAvailableForReports.DBIsRequired = True
		Me.columnIsAvailableForTriggering = New FENSALIXDataColumn("IsAvailableForTriggering", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("13d8cbbb-e00d-4934-85ba-23aca497b6e5"))
		MyBase.Columns.Add(Me.columnIsAvailableForTriggering)
		Me.columnIsAvailableForTriggering.ColumnType = ColumnType.DBColumn
		Me.columnIsAvailableForTriggering.DBIsRequired = True
		' This Boolean is marked not required, unlike the other Is columns created around it.
		Me.columnIsAzureADTeam = New FENSALIXDataColumn("IsAzureADTeam", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("bdda1569-a3d3-4582-b340-f5ca384f8080"))
		MyBase.Columns.Add(Me.columnIsAzureADTeam)
		Me.columnIsAzureADTeam.ColumnType = ColumnType.DBColumn
		Me.columnIsAzureADTeam.DBIsRequired = False
		Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("93ac8ce9-6b7c-4025-b966-4697d964a2cf"))
		MyBase.Columns.Add(Me.columnIsFixed)
		Me.columnIsFixed.ColumnType = ColumnType.DBColumn
		Me.columnIsFixed.DBIsRequired = True
		Me.columnIsPerson = New FENSALIXDataColumn("IsPerson", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("76525f6c-bc1d-4aef-af98-0dda6a826d02"))
		MyBase.Columns.Add(Me.columnIsPerson)
		Me.columnIsPerson.ColumnType = ColumnType.DBColumn
		Me.columnIsPerson.DBIsRequired = True
		Me.columnIsSimpleLookup = New FENSALIXDataColumn("IsSimpleLookup", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("293d9802-5523-4f06-ad4c-c2d4efda09fd"))
		MyBase.Columns.Add(Me.columnIsSimpleLookup)
		Me.columnIsSimpleLookup.ColumnType = ColumnType.DBColumn
		Me.columnIsSimpleLookup.DBIsRequired = True
		Me.columnIsTempTable = New FENSALIXDataColumn("IsTempTable", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("9f698cef-3fb3-4f29-81bb-e1536f1d35fd"))
		MyBase.Columns.Add(Me.columnIsTempTable)
		Me.columnIsTempTable.ColumnType = ColumnType.DBColumn
		Me.columnIsTempTable.DBIsRequired = True
		Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b48f8b0c-00e0-48e8-bc0d-18faa5cc6899"))
		MyBase.Columns.Add(Me.columnLastModifiedBy)
		Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedBy.DBIsRequired = False
		Me.columnLastModifiedBy.MaxLength = 50
		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("6fdc4631-8bd3-4e80-ad36-0908876c1699"))
		MyBase.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedDate.DBIsRequired = False
		Me.columnLastSnapshotTime = New FENSALIXDataColumn("LastSnapshotTime", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("d1b806ef-c4d9-4db4-90d5-df805c25ce35"))
		MyBase.Columns.Add(Me.columnLastSnapshotTime)
		Me.columnLastSnapshotTime.ColumnType = ColumnType.DBColumn
		Me.columnLastSnapshotTime.DBIsRequired = False
		Me.columnMicroService = New FENSALIXDataColumn("MicroService", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("08a63bad-f03f-4faf-94dc-117868857d70"))
		MyBase.Columns.Add(Me.columnMicroService)
		Me.columnMicroService.ColumnType = ColumnType.DBColumn
		Me.columnMicroService.DBIsRequired = False
		Me.columnMicroService.MaxLength = 50
		Me.columnMonthlySnapshot = New FENSALIXDataColumn("MonthlySnapshot", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("0d84f8db-f588-49d2-90a2-c91f6b2a1d05"))
		MyBase.Columns.Add(Me.columnMonthlySnapshot)
		Me.columnMonthlySnapshot.ColumnType = ColumnType.DBColumn
		Me.columnMonthlySnapshot.DBIsRequired = True
		Me.columnOLEDBFilePath = New FENSALIXDataColumn("OLEDBFilePath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7d10f0ac-9da6-41ce-8822-590e5ab80225"))
		MyBase.Columns.Add(Me.columnOLEDBFilePath)
		Me.columnOLEDBFilePath.ColumnType = ColumnType.DBColumn
		Me.columnOLEDBFilePath.DBIsRequired = False
		' This 8000-character cap is the largest in the table. A longer path is refused when it is
		' assigned.
		Me.columnOLEDBFilePath.MaxLength = 8000
		Me.columnOLEDBPassword = New FENSALIXDataColumn("OLEDBPassword", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("01850140-4f6d-41b7-8a44-5c6b6d475781"))
		MyBase.Columns.Add(Me.columnOLEDBPassword)
		Me.columnOLEDBPassword.ColumnType = ColumnType.DBColumn
		Me.columnOLEDBPassword.DBIsRequired = False
		' The cap is 255 characters, and nothing else is applied to this column beyond the usual
		' ColumnType and DBIsRequired.
		Me.columnOLEDBPassword.MaxLength = 255
		Me.columnOverriddenCaption = New FENSALIXDataColumn("OverriddenCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("563b3955-13ad-4124-a56f-b774b6b4c316"))
		MyBase.Columns.Add(Me.columnOverriddenCaption)
		Me.columnOverriddenCaption.ColumnType = ColumnType.DBColumn
		Me.columnOverriddenCaption.DBIsRequired = False
		Me.columnOverriddenCaption.MaxLength = 128
		Me.columnOverriddenDataSourceAvailability = New FENSALIXDataColumn("OverriddenDataSourceAvailability", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("e7e16330-04d5-47a9-95dd-3ee07092fef0"))
		MyBase.Columns.Add(Me.columnOverriddenDataSourceAvailability)
		Me.columnOverriddenDataSourceAvailability.ColumnType = ColumnType.DBColumn
		Me.columnOverriddenDataSourceAvailability.DBIsRequired = False
		Me.columnOverriddenDescriptiveText = New FENSALIXDataColumn("OverriddenDescriptiveText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6d664b16-dc44-4ea7-b965-04b7b1569444"))
		MyBase.Columns.Add(Me.columnOverriddenDescriptiveText)
		Me.columnOverriddenDescriptiveText.ColumnType = ColumnType.DBColumn
		Me.columnOverriddenDescriptiveText.DBIsRequired = False
		Me.columnSnapshotDBObjectName = New FENSALIXDataColumn("SnapshotDBObjectName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("766d0bb3-e2a9-4df7-8afc-a9166e056d2a"))
		MyBase.Columns.Add(Me.columnSnapshotDBObjectName)
		Me.columnSnapshotDBObjectName.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotDBObjectName.DBIsRequired = False
		Me.columnSnapshotDBObjectName.MaxLength = 128
		' This is the only Decimal column, so fractional durations such as 1.5 are kept exactly
		' instead of being rounded as an Integer would be.
		Me.columnSnapshotDuration = New FENSALIXDataColumn("SnapshotDuration", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("ac322f7a-cb28-45e2-85e3-21f07bed8131"))
		MyBase.Columns.Add(Me.columnSnapshotDuration)
		Me.columnSnapshotDuration.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotDuration.DBIsRequired = False
		Me.columnSnapshotFrequencyID = New FENSALIXDataColumn("SnapshotFrequencyID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("00f23553-b1b6-4aa0-896d-ab908689d6a3"))
		MyBase.Columns.Add(Me.columnSnapshotFrequencyID)
		Me.columnSnapshotFrequencyID.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotFrequencyID.DBIsRequired = False
		Me.columnSnapshotSize = New FENSALIXDataColumn("SnapshotSize", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("3571d569-f6b7-4d12-b1e7-0037d61032f4"))
		MyBase.Columns.Add(Me.columnSnapshotSize)
		Me.columnSnapshotSize.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotSize.DBIsRequired = False
		Me.columnSnapshotStatusMessage = New FENSALIXDataColumn("SnapshotStatusMessage", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fcc399fb-12d8-4ffb-8869-6257f44ec16b"))
		MyBase.Columns.Add(Me.columnSnapshotStatusMessage)
		Me.columnSnapshotStatusMessage.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotStatusMessage.DBIsRequired = False
		' SnapshotStatusMessage is capped at 1000 characters, and a longer message is refused when
		' assigned.
		Me.columnSnapshotStatusMessage.MaxLength = 1000
		Me.columnSnapshotStoredProcedureName = New FENSALIXDataColumn("SnapshotStoredProcedureName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("e065be30-2140-40a3-b14f-07cae6427068"))
		MyBase.Columns.Add(Me.columnSnapshotStoredProcedureName)
		Me.columnSnapshotStoredProcedureName.ColumnType = ColumnType.DBColumn
		Me.columnSnapshotStoredProcedureName.DBIsRequired = False
		Me.columnSnapshotStoredProcedureName.MaxLength = 128
		Me.columnSQLText = New FENSALIXDataColumn("SQLText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("657395bb-722e-4cdd-ab63-055f1481366b"))
		MyBase.Columns.Add(Me.columnSQLText)
		Me.columnSQLText.ColumnType = ColumnType.DBColumn
		Me.columnSQLText.DBIsRequired = False
		Me.columnSQLTextMySQL = New FENSALIXDataColumn("SQLTextMySQL", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5103653e-7b4c-453c-a2e3-828254b107ce"))
		MyBase.Columns.Add(Me.columnSQLTextMySQL)
		Me.columnSQLTextMySQL.ColumnType = ColumnType.DBColumn
		Me.columnSQLTextMySQL.DBIsRequired = False
		Me.columnSupportsLists = New FENSALIXDataColumn("SupportsLists", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("aae5bf91-624b-49e2-a378-0cfcedf8f05f"))
		MyBase.Columns.Add(Me.columnSupportsLists)
		Me.columnSupportsLists.ColumnType = ColumnType.DBColumn
		Me.columnSupportsLists.DBIsRequired = True
		Me.columnSupportsNotes = New FENSALIXDataColumn("SupportsNotes", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("5a0f093b-546d-4c91-bea5-ee37c29e57cd"))
		MyBase.Columns.Add(Me.columnSupportsNotes)
		Me.columnSupportsNotes.ColumnType = ColumnType.DBColumn
		Me.columnSupportsNotes.DBIsRequired = True
		Me.columnSyncType = New FENSALIXDataColumn("SyncType", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("cc632b31-5ce6-41ff-baac-7a419e220994"))
		MyBase.Columns.Add(Me.columnSyncType)
		Me.columnSyncType.ColumnType = ColumnType.DBColumn
		Me.columnSyncType.DBIsRequired = False
		Me.columnWarningWillBeRemoved = New FENSALIXDataColumn("WarningWillBeRemoved", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("c4d9c03f-e1a8-4305-9e47-d8f20ecd38b2"))
		MyBase.Columns.Add(Me.columnWarningWillBeRemoved)
		Me.columnWarningWillBeRemoved.ColumnType = ColumnType.DBColumn
		Me.columnWarningWillBeRemoved.DBIsRequired = True
		Me.columnWasSnapshotCompleted = New FENSALIXDataColumn("WasSnapshotCompleted", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("fbdb5aa5-9eeb-40e1-9e88-529588d7e82b"))
		MyBase.Columns.Add(Me.columnWasSnapshotCompleted)
		Me.columnWasSnapshotCompleted.ColumnType = ColumnType.DBColumn
		Me.columnWasSnapshotCompleted.DBIsRequired = False
		Me.columnWeeklySnapshot = New FENSALIXDataColumn("WeeklySnapshot", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("ce850535-a71d-4f20-a51a-c53f4c31ebf6"))
		MyBase.Columns.Add(Me.columnWeeklySnapshot)
		Me.columnWeeklySnapshot.ColumnType = ColumnType.DBColumn
		Me.columnWeeklySnapshot.DBIsRequired = True
		' Passing True makes this unique constraint the table's PrimaryKey. Two rows with the same
		' DataSourceID raise a ConstraintException, and Rows.Find in FindByDataSourceID depends on
		' the key existing. The constraint must be added after the column object it refers to.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource", New System.Data.DataColumn() {Me.columnDataSourceID}, True))
		' InitVars is called last, when every field is owned by this table. Its guard therefore
		' skips the body, and construction finishes with the values set above.
		Me.InitVars()
	End Sub

	''' <summary>
	''' Every row that DataTable creates goes through this, so all rows are
	''' FENSALIX_DataSourceRow. The cast in FindByDataSourceID relies on that.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_DataSourceRow(builder)
	End Function

	''' <summary>
	''' Rows.Find takes a one-element key array because the primary key has exactly one column. It
	''' returns Nothing when no row holds the Guid, and the CType passes that Nothing through.
	''' Example: for a Guid stored in one row, the call returns that row, and for any other Guid it
	''' returns Nothing.
	''' </summary>
	Public Overloads Function FindByDataSourceID(ByVal DataSourceID As Guid) As FENSALIX_DataSourceRow
		Return CType(Me.Rows.Find(New Object() {DataSourceID}), FENSALIX_DataSourceRow)
	End Function

	''' <summary>
	''' The Link properties are Shared and read-only, each returning a fixed Guid built from its
	''' literal on every call. They need no table instance. Changing a literal changes the value
	''' that any comparison against it will see.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AuditTrailToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("12f17697-ba89-4a2b-9885-2964869315f5")
		End Get
	End Property

	''' <summary>
	''' This Guid is fixed and distinct from the one for ListItem below.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ListToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("340c1f5f-403a-465b-ad36-16e792769b3f")
		End Get
	End Property

	''' <summary>
	''' The DataView link and the DataView_DefaultView link further down are separate properties
	''' with different Guids.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataViewToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("349dc966-ba79-4024-885c-621a33f2c45b")
		End Get
	End Property

	''' <summary>
	''' This Guid is fixed and differs from the AzureADTeamsEvent link below.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsEventAttendeeToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("3669d42a-7162-4dc0-94d1-cdd1d63272ff")
		End Get
	End Property

	Public Shared ReadOnly Property LinkFENSALIX_DataValidationRuleToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("44ce2aa9-3228-4699-bb74-44dd63b35fb7")
		End Get
	End Property

	''' <summary>
	''' This property and the one with Link_ChildDataSourceID in its name return different Guids.
	''' Pick the property whose name matches the column in question.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_Link_ParentDataSourceIDToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("4cb26bcb-51e7-4848-b8ed-3b4c3654d621")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinition_LineFormatToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("4e75f9f2-8b4c-4ef5-9d41-1bad6cc7d0ad")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_vReportsWithDataSourceLinksToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("545034a3-5acd-43d3-94ee-07069f9a2c85")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_RecordAttachmentToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("57ee885c-b909-40e5-bc7b-f583d0c2b8e5")
		End Get
	End Property

	''' <summary>
	''' This Guid is fixed and distinct from the AzureAD_DataSource and AzureAD_DataSource_Object
	''' links.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("6018d8fc-7762-4555-9b2f-a1a70ba0e832")
		End Get
	End Property

	''' <summary>
	''' This Guid is distinct from the plain DataView link above, even though both names mention
	''' DataView.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataView_DefaultViewToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("648a59c5-6c74-4b0f-b33c-cc99ee127246")
		End Get
	End Property

	''' <summary>
	''' This Guid is distinct from the DataSource_Column_Options link near the end.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_ColumnToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("715b66c1-20d8-4deb-9f4b-17a50887eb98")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_NoteToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("7413bad1-2ea1-4b79-a441-af3a925579db")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextDataSourceToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("827246ff-2285-4cf0-8d96-904fd0bcb2f5")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsEventToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("873eea51-fa15-4eda-ba16-ad606bf12316")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_OLEDBUpdateToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("87a40b85-4e51-4bd8-8e4b-9caadeb98d6c")
		End Get
	End Property

	''' <summary>
	''' This Guid is distinct from the DataSource_Column_Options link.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_OptionsToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("8a1eeae2-f3a2-4588-b044-b783200fb567")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ActionWithFilterToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("8b8099ef-aa76-498a-a781-84357d4c8ebf")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("8e89fae1-d8a6-4eb2-96aa-016e3f28fdfe")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSource_ObjectToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("a1eb016e-d615-4042-b47d-437d65a0722c")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_EmailToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("a53e01ad-d638-495e-a5c5-04d3f788d488")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("a7f1b295-a89e-46fd-8bcb-eb018c078ebf")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DocumentToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("a97c0ebd-1af4-436d-83da-27291666f178")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_RecentRecordToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("b0bf069a-254c-43ca-bb7b-3b22798de142")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_Screen_MainDataSourceIDToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("b313aee8-438f-4679-ae58-45abdfe50d86")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSourceToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("b4f59d90-9314-47dc-bedb-e7daf19fc4aa")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_SMSToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("b78ef70a-751b-45ce-93c5-ec923dac5984")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_SnapshotIndexToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("d008b4f2-bec1-4a69-9607-b2a8b4c813bf")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_OfflineInfoToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("d0585673-a775-4d2b-ae2c-970ea0183423")
		End Get
	End Property

	''' <summary>
	''' This is the counterpart of the Link_ParentDataSourceID property, with its own distinct Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_Link_ChildDataSourceIDToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("da0b6911-e680-476c-9e47-03cd70c9dbb3")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_UserDefinedFieldLookupValuesToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("e27a221c-4c27-41fd-8228-90d4fd432fbe")
		End Get
	End Property

	''' <summary>
	''' The returned value is a constant Guid.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSourceSyncToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("e881acc4-d156-4579-91ef-3232d71bc6dc")
		End Get
	End Property

	''' <summary>
	''' This Guid is distinct from both the DataSource_Column and DataSource_Options links.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_Column_OptionsToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("f8d7ab54-a0d1-412d-9fa5-6c758d76ba42")
		End Get
	End Property

	''' <summary>
	''' This is the last Link property. Like the others, it returns the same fixed Guid on every
	''' call.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("fdadc3a2-b8b3-475d-b63a-eb152cf43312")
		End Get
	End Property

End Class
