' Defines the typed table and row for database upgrade history, with ten columns such as FileName,
' ParentFolder, Version, ScriptExecutedDate, ErrorText and the parent-script links. The table's
' constructor runs InitClass, which adds the columns with fixed column IDs, length limits and a
' primary key. InitClass then calls InitVars, which rebinds the cached column fields by name when
' they point at another table. The row's properties reach their columns through the table's column
' properties, reading through the type converter and writing through SetRowItemData, so both
' depend on those fields being bound to this table.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Base table class; DebuggerStepThrough makes the debugger step over its members instead of into
''' them.
''' </summary>
<DebuggerStepThrough>
Public Class baseFENSALIX_DatabaseUpgrade_HistoryDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DatabaseUpgrade_HistoryRow, FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached column references. Five of them are found again by name in their properties when the
	''' cached column is Nothing or belongs to another table.
	''' </summary>
	Private columnCountOfChildScripts As FENSALIXDataColumn
	Private columnDatabaseAreaLogicalName As FENSALIXDataColumn
	Private columnDatabaseUpgradeHistoryID As FENSALIXDataColumn
	Private columnErrorText As FENSALIXDataColumn
	Private columnFileName As FENSALIXDataColumn
	Private columnIsParentScript As FENSALIXDataColumn
	Private columnParentFolder As FENSALIXDataColumn
	Private columnParentScriptDatabaseUpgradeHistoryIDs As FENSALIXDataColumn
	Private columnScriptExecutedDate As FENSALIXDataColumn
	Private columnVersion As FENSALIXDataColumn

	''' <summary>
	''' Adds nothing to the base handling of column changes.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so only code in this assembly can construct it; the table name goes to the base
	''' before InitClass fills in the columns.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_DatabaseUpgrade_History")
		InitClass()
	End Sub

	''' <summary>
	''' Fixed identifier of this table's data source; every call returns a Guid of the same value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As Guid
		Get
			Return New Guid("51b57b17-3465-4862-8556-c82cdac703f1")
		End Get
	End Property

	''' <summary>
	''' Finds the column by name again when the field is unset or points at another table's column,
	''' then caches what FindColumn returns.
	''' </summary>
	Public ReadOnly Property CountOfChildScriptsColumn As FENSALIXDataColumn
		Get
			If columnCountOfChildScripts Is Nothing OrElse columnCountOfChildScripts.Table IsNot Me Then
				columnCountOfChildScripts = FindColumn("CountOfChildScripts", True)
			End If
			Return columnCountOfChildScripts
		End Get
	End Property

	Public ReadOnly Property DatabaseAreaLogicalNameColumn As FENSALIXDataColumn
		Get
			If columnDatabaseAreaLogicalName Is Nothing OrElse columnDatabaseAreaLogicalName.Table IsNot Me Then
				columnDatabaseAreaLogicalName = FindColumn("DatabaseAreaLogicalName", True)
			End If
			Return columnDatabaseAreaLogicalName
		End Get
	End Property

	''' <summary>
	''' Returns the field as cached, with no lookup by name, as do ErrorText, FileName,
	''' ScriptExecutedDate and Version; it is whatever InitClass or InitVars last bound.
	''' </summary>
	Public ReadOnly Property DatabaseUpgradeHistoryIDColumn As FENSALIXDataColumn
		Get
			Return columnDatabaseUpgradeHistoryID
		End Get
	End Property

	Public ReadOnly Property ErrorTextColumn As FENSALIXDataColumn
		Get
			Return columnErrorText
		End Get
	End Property

	Public ReadOnly Property FileNameColumn As FENSALIXDataColumn
		Get
			Return columnFileName
		End Get
	End Property

	Public ReadOnly Property IsParentScriptColumn As FENSALIXDataColumn
		Get
			If columnIsParentScript Is Nothing OrElse columnIsParentScript.Table IsNot Me Then
				columnIsParentScript = FindColumn("IsParentScript", True)
			End If
			Return columnIsParentScript
		End Get
	End Property

	Public ReadOnly Property ParentFolderColumn As FENSALIXDataColumn
		Get
			If columnParentFolder Is Nothing OrElse columnParentFolder.Table IsNot Me Then
				columnParentFolder = FindColumn("ParentFolder", True)
			End If
			Return columnParentFolder
		End Get
	End Property

	Public ReadOnly Property ParentScriptDatabaseUpgradeHistoryIDsColumn As FENSALIXDataColumn
		Get
			If columnParentScriptDatabaseUpgradeHistoryIDs Is Nothing OrElse columnParentScriptDatabaseUpgradeHistoryIDs.Table IsNot Me Then
				columnParentScriptDatabaseUpgradeHistoryIDs = FindColumn("ParentScriptDatabaseUpgradeHistoryIDs", True)
			End If
			Return columnParentScriptDatabaseUpgradeHistoryIDs
		End Get
	End Property

	Public ReadOnly Property ScriptExecutedDateColumn As FENSALIXDataColumn
		Get
			Return columnScriptExecutedDate
		End Get
	End Property

	Public ReadOnly Property VersionColumn As FENSALIXDataColumn
		Get
			Return columnVersion
		End Get
	End Property

	''' <summary>
	''' Rebinds every cached field by column name only when columnCountOfChildScripts is not in this
	''' table, so that one field is the test for all ten. Columns(name) yields Nothing for a missing
	''' column, which leaves that field Nothing and skips its settings. At the end of InitClass the
	''' test fails, because every field was just added to this table, so the block does nothing
	''' there.
	''' </summary>
	Public Overrides Sub InitVars()
		If columnCountOfChildScripts.Table IsNot Me Then
			columnCountOfChildScripts = CType(Columns("CountOfChildScripts"), FENSALIXDataColumn)
			If columnCountOfChildScripts IsNot Nothing Then
				' The column ID, type and required flag repeat those in InitClass, so a column
				' found by name carries the same metadata as one created there.
				columnCountOfChildScripts.DataSourceColumnID = New Guid("8f2840d7-aa6d-4ecd-a2fa-b8e8519d57dd")
				columnCountOfChildScripts.ColumnType = ColumnType.DBColumn
				columnCountOfChildScripts.DBIsRequired = False
			End If
			columnDatabaseAreaLogicalName = CType(Columns("DatabaseAreaLogicalName"), FENSALIXDataColumn)
			If columnDatabaseAreaLogicalName IsNot Nothing Then
				columnDatabaseAreaLogicalName.DataSourceColumnID = New Guid("63494f53-49aa-4db7-befa-c4f2dba4c5d8")
				columnDatabaseAreaLogicalName.ColumnType = ColumnType.DBColumn
				columnDatabaseAreaLogicalName.DBIsRequired = False
			End If
			columnDatabaseUpgradeHistoryID = CType(Columns("DatabaseUpgradeHistoryID"), FENSALIXDataColumn)
			If columnDatabaseUpgradeHistoryID IsNot Nothing Then
				columnDatabaseUpgradeHistoryID.DataSourceColumnID = New Guid("e49441f9-0375-45a5-845c-5d3ab519d21d")
				columnDatabaseUpgradeHistoryID.ColumnType = ColumnType.DBColumn
				' The key column is the only one marked required, here and in InitClass.
				columnDatabaseUpgradeHistoryID.DBIsRequired = True
			End If
			columnErrorText = CType(Columns("ErrorText"), FENSALIXDataColumn)
			If columnErrorText IsNot Nothing Then
				columnErrorText.DataSourceColumnID = New Guid("cc192003-c63e-4ffe-a003-1d867a2f2c58")
				columnErrorText.ColumnType = ColumnType.DBColumn
				columnErrorText.DBIsRequired = False
			End If
			columnFileName = CType(Columns("FileName"), FENSALIXDataColumn)
			If columnFileName IsNot Nothing Then
				columnFileName.DataSourceColumnID = New Guid("fd13de05-65cd-42db-8556-504d60d43048")
				columnFileName.ColumnType = ColumnType.DBColumn
				columnFileName.DBIsRequired = False
			End If
			columnIsParentScript = CType(Columns("IsParentScript"), FENSALIXDataColumn)
			If columnIsParentScript IsNot Nothing Then
				columnIsParentScript.DataSourceColumnID = New Guid("bf276b12-a45a-47b7-854a-3b04857c48d2")
				columnIsParentScript.ColumnType = ColumnType.DBColumn
				columnIsParentScript.DBIsRequired = False
			End If
			columnParentFolder = CType(Columns("ParentFolder"), FENSALIXDataColumn)
			If columnParentFolder IsNot Nothing Then
				columnParentFolder.DataSourceColumnID = New Guid("2d6a407e-ef1b-4f00-bcc3-77855c80cc2b")
				columnParentFolder.ColumnType = ColumnType.DBColumn
				columnParentFolder.DBIsRequired = False
			End If
			columnParentScriptDatabaseUpgradeHistoryIDs = CType(Columns("ParentScriptDatabaseUpgradeHistoryIDs"), FENSALIXDataColumn)
			If columnParentScriptDatabaseUpgradeHistoryIDs IsNot Nothing Then
				columnParentScriptDatabaseUpgradeHistoryIDs.DataSourceColumnID = New Guid("d74f8249-bf6f-4b0d-8957-85f905096e03")
				columnParentScriptDatabaseUpgradeHistoryIDs.ColumnType = ColumnType.DBColumn
				columnParentScriptDatabaseUpgradeHistoryIDs.DBIsRequired = False
			End If
			columnScriptExecutedDate = CType(Columns("ScriptExecutedDate"), FENSALIXDataColumn)
			If columnScriptExecutedDate IsNot Nothing Then
				columnScriptExecutedDate.DataSourceColumnID = New Guid("99b189af-feeb-40db-9024-3a1bea309332")
				columnScriptExecutedDate.ColumnType = ColumnType.DBColumn
				columnScriptExecutedDate.DBIsRequired = False
			End If
			columnVersion = CType(Columns("Version"), FENSALIXDataColumn)
			If columnVersion IsNot Nothing Then
				columnVersion.DataSourceColumnID = New Guid("99fabcb3-0aa1-49a1-8557-a6ff676d4f6e")
				columnVersion.ColumnType = ColumnType.DBColumn
				columnVersion.DBIsRequired = False
			End If
		End If
	End Sub

	''' <summary>
	''' Creates each column with its type and fixed ID, adds it, then sets its flags. The key
	''' constraint comes after every column because it needs columnDatabaseUpgradeHistoryID already
	''' in Columns.
	''' </summary>
	Private Sub InitClass()
		CanRemoveColumnsNotNeeded = True
		columnCountOfChildScripts = New FENSALIXDataColumn("CountOfChildScripts", GetType(Integer), Nothing, MappingType.Element, New Guid("8f2840d7-aa6d-4ecd-a2fa-b8e8519d57dd"))
		Columns.Add(columnCountOfChildScripts)
		columnCountOfChildScripts.ColumnType = ColumnType.DBColumn
		columnCountOfChildScripts.DBIsRequired = False
		columnDatabaseAreaLogicalName = New FENSALIXDataColumn("DatabaseAreaLogicalName", GetType(String), Nothing, MappingType.Element, New Guid("63494f53-49aa-4db7-befa-c4f2dba4c5d8"))
		Columns.Add(columnDatabaseAreaLogicalName)
		columnDatabaseAreaLogicalName.ColumnType = ColumnType.DBColumn
		columnDatabaseAreaLogicalName.DBIsRequired = False
		' MaxLength limits string length, so setting a DatabaseAreaLogicalName of 101 characters
		' is rejected.
		columnDatabaseAreaLogicalName.MaxLength = 100
		columnDatabaseUpgradeHistoryID = New FENSALIXDataColumn("DatabaseUpgradeHistoryID", GetType(Guid), Nothing, MappingType.Element, New Guid("e49441f9-0375-45a5-845c-5d3ab519d21d"))
		Columns.Add(columnDatabaseUpgradeHistoryID)
		columnDatabaseUpgradeHistoryID.ColumnType = ColumnType.DBColumn
		columnDatabaseUpgradeHistoryID.DBIsRequired = True
		' Nulls are refused for the key, so a row needs a DatabaseUpgradeHistoryID before it is
		' added to the table.
		columnDatabaseUpgradeHistoryID.AllowDBNull = False
		columnErrorText = New FENSALIXDataColumn("ErrorText", GetType(String), Nothing, MappingType.Element, New Guid("cc192003-c63e-4ffe-a003-1d867a2f2c58"))
		Columns.Add(columnErrorText)
		columnErrorText.ColumnType = ColumnType.DBColumn
		columnErrorText.DBIsRequired = False
		columnFileName = New FENSALIXDataColumn("FileName", GetType(String), Nothing, MappingType.Element, New Guid("fd13de05-65cd-42db-8556-504d60d43048"))
		Columns.Add(columnFileName)
		columnFileName.ColumnType = ColumnType.DBColumn
		columnFileName.DBIsRequired = False
		' FileName values over 255 characters are rejected, as are ParentFolder values over 255.
		columnFileName.MaxLength = 255
		columnIsParentScript = New FENSALIXDataColumn("IsParentScript", GetType(Boolean), Nothing, MappingType.Element, New Guid("bf276b12-a45a-47b7-854a-3b04857c48d2"))
		Columns.Add(columnIsParentScript)
		columnIsParentScript.ColumnType = ColumnType.DBColumn
		columnIsParentScript.DBIsRequired = False
		columnParentFolder = New FENSALIXDataColumn("ParentFolder", GetType(String), Nothing, MappingType.Element, New Guid("2d6a407e-ef1b-4f00-bcc3-77855c80cc2b"))
		Columns.Add(columnParentFolder)
		columnParentFolder.ColumnType = ColumnType.DBColumn
		columnParentFolder.DBIsRequired = False
		columnParentFolder.MaxLength = 255
		' No MaxLength is set, so this string column has no length limit in the table.
		columnParentScriptDatabaseUpgradeHistoryIDs = New FENSALIXDataColumn("ParentScriptDatabaseUpgradeHistoryIDs", GetType(String), Nothing, MappingType.Element, New Guid("d74f8249-bf6f-4b0d-8957-85f905096e03"))
		Columns.Add(columnParentScriptDatabaseUpgradeHistoryIDs)
		columnParentScriptDatabaseUpgradeHistoryIDs.ColumnType = ColumnType.DBColumn
		columnParentScriptDatabaseUpgradeHistoryIDs.DBIsRequired = False
		columnScriptExecutedDate = New FENSALIXDataColumn("ScriptExecutedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("99b189af-feeb-40db-9024-3a1bea309332"))
		Columns.Add(columnScriptExecutedDate)
		columnScriptExecutedDate.ColumnType = ColumnType.DBColumn
		columnScriptExecutedDate.DBIsRequired = False
		columnVersion = New FENSALIXDataColumn("Version", GetType(String), Nothing, MappingType.Element, New Guid("99fabcb3-0aa1-49a1-8557-a6ff676d4f6e"))
		Columns.Add(columnVersion)
		columnVersion.ColumnType = ColumnType.DBColumn
		columnVersion.DBIsRequired = False
		' A Version longer than 20 characters is rejected.
		columnVersion.MaxLength = 20
		' The True argument makes this constraint the table's PrimaryKey, which Rows.Find relies
		' on; adding a second row with an existing ID raises a ConstraintException.
		Constraints.Add(New UniqueConstraint("PK_FENSALIX_DatabaseUpgrade_History", New DataColumn() {columnDatabaseUpgradeHistoryID}, True))
		' Runs last, once every column exists.
		InitVars()
	End Sub

	''' <summary>
	''' Makes NewRow and loaded rows come back as the typed row class.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
		Return New FENSALIX_DatabaseUpgrade_HistoryRow(builder)
	End Function

	''' <summary>
	''' Looks up by the primary key set in InitClass; an ID with no row gives Nothing.
	''' </summary>
	Public Function FindByDatabaseUpgradeHistoryID(DatabaseUpgradeHistoryID As Guid) As FENSALIX_DatabaseUpgrade_HistoryRow
		Return CType(Rows.Find(New Object() {DatabaseUpgradeHistoryID}), FENSALIX_DatabaseUpgrade_HistoryRow)
	End Function

End Class

''' <summary>
''' Typed row whose properties map one to one onto the ten columns of the table above.
''' </summary>
<DebuggerStepThrough>
Public Class FENSALIX_DatabaseUpgrade_HistoryRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DatabaseUpgrade_HistoryDataTable)

	''' <summary>
	''' Protected Friend: rows come from the table's NewRowFromBuilder, not from outside code.
	''' </summary>
	Protected Friend Sub New(rb As DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Each getter reads its column through the table's column property and converts the stored
	''' value to the property type. Each setter hands the value to SetRowItemData with that same
	''' column.
	''' </summary>
	Public Property CountOfChildScripts As Integer?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.CountOfChildScriptsColumn))
		End Get
		Set(value As Integer?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfChildScriptsColumn, value)
		End Set
	End Property

	Public Property DatabaseAreaLogicalName As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DatabaseAreaLogicalNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DatabaseAreaLogicalNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable here although the column refuses nulls; a row being added must hold a value.
	''' </summary>
	Public Property DatabaseUpgradeHistoryID As Guid?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DatabaseUpgradeHistoryIDColumn))
		End Get
		Set(value As Guid?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DatabaseUpgradeHistoryIDColumn, value)
		End Set
	End Property

	Public Property ErrorText As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorTextColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorTextColumn, value)
		End Set
	End Property

	Public Property FileName As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FileNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileNameColumn, value)
		End Set
	End Property

	Public Property IsParentScript As Boolean?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsParentScriptColumn))
		End Get
		Set(value As Boolean?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsParentScriptColumn, value)
		End Set
	End Property

	Public Property ParentFolder As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentFolderColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentFolderColumn, value)
		End Set
	End Property

	''' <summary>
	''' Several IDs are held in one string column, not as Guid values.
	''' </summary>
	Public Property ParentScriptDatabaseUpgradeHistoryIDs As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentScriptDatabaseUpgradeHistoryIDsColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentScriptDatabaseUpgradeHistoryIDsColumn, value)
		End Set
	End Property

	''' <summary>
	''' Read and written through a DateTime column, converted to and from a nullable DateTime.
	''' </summary>
	Public Property ScriptExecutedDate As DateTime?
		Get
			Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.ScriptExecutedDateColumn))
		End Get
		Set(value As DateTime?)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScriptExecutedDateColumn, value)
		End Set
	End Property

	Public Property Version As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.VersionColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.VersionColumn, value)
		End Set
	End Property

End Class
