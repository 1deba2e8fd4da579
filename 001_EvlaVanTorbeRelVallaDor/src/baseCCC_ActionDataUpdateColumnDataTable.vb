' Declares the schema of the FENSALIX_ActionDataUpdateColumn table and its strongly typed row. The
' constructor passes the table name to the base type and runs InitClass. InitClass creates nine
' columns with metadata GUIDs, ColumnType, DBIsRequired and length limits, adds a primary key on
' ActionDataUpdateColumnID, and finishes with InitVars. The three LinkedColumn accessors look
' their column up again by name whenever the cached field is empty or belongs to another table;
' the other accessors return the field unchecked. Row properties read cells through GetItemData
' and CCCDataTypeConverter and write them through CCCDataSetLibrary.SetRowItemData.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
'''Represents the strongly named DataTable class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_ActionDataUpdateColumnDataTable
	Inherits FENSALIXTypedDataTableBase(Of CCC_ActionDataUpdateColumnRow, FENSALIXDataTableAdapter)

	''' <summary>
	''' Each column field is set in InitClass and may be rebound in InitVars. The
	''' ActionDataUpdateDataSourceID, ActionDataUpdateName and IsSavedAction fields can also be
	''' reassigned by their property getters.
	''' </summary>
	Private columnActionDataUpdateColumnID As CCCDataColumn

	Private columnActionDataUpdateDataSourceID As CCCDataColumn

	Private columnActionDataUpdateID As CCCDataColumn

	Private columnActionDataUpdateName As CCCDataColumn

	Private columnDBColumnName As CCCDataColumn

	Private columnIsSavedAction As CCCDataColumn

	Private columnValueExpression As CCCDataColumn

	Private columnValueExpressionType As CCCDataColumn

	Private columnValueIsNull As CCCDataColumn

	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)

	End Sub

	''' <summary>
	''' Reached through the constructors of CCC_ActionDataUpdateColumnDataTable. InitClass must run
	''' here so that every column field exists before any accessor or row property reads it.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_ActionDataUpdateColumn")
		InitClass()

	End Sub

	''' <summary>
	''' Built from the same literal on each call, so every call returns an equal Guid.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("800588e9-0c3d-4b01-b72d-7586cf6af402")
		End Get
	End Property

	''' <summary>
	''' Non-linked accessors return the field without any check, so they rely on InitClass and
	''' InitVars having bound it to this table.
	''' </summary>
	Public ReadOnly Property ActionDataUpdateColumnIDColumn() As CCCDataColumn
		Get
			Return Me.columnActionDataUpdateColumnID
		End Get
	End Property

	''' <summary>
	''' If the field is Nothing or its column now belongs to another table, FindColumn looks the
	''' column up by name and caches it again before it is returned.
	''' </summary>
	Public ReadOnly Property ActionDataUpdateDataSourceIDColumn() As CCCDataColumn
		Get
			If (Not (Me.columnActionDataUpdateDataSourceID) Is Nothing AndAlso Me.columnActionDataUpdateDataSourceID.Table Is Me) = False Then
				Me.columnActionDataUpdateDataSourceID = MyBase.FindColumn("ActionDataUpdateDataSourceID", True)

			End If

			Return Me.columnActionDataUpdateDataSourceID
		End Get
	End Property

	Public ReadOnly Property ActionDataUpdateIDColumn() As CCCDataColumn
		Get
			Return Me.columnActionDataUpdateID
		End Get
	End Property

	''' <summary>
	''' Uses the same refresh rule as ActionDataUpdateDataSourceIDColumn.
	''' </summary>
	Public ReadOnly Property ActionDataUpdateNameColumn() As CCCDataColumn
		Get
			If (Not (Me.columnActionDataUpdateName) Is Nothing AndAlso Me.columnActionDataUpdateName.Table Is Me) = False Then
				Me.columnActionDataUpdateName = MyBase.FindColumn("ActionDataUpdateName", True)

			End If

			Return Me.columnActionDataUpdateName
		End Get
	End Property

	Public ReadOnly Property DBColumnNameColumn() As CCCDataColumn
		Get
			Return Me.columnDBColumnName
		End Get
	End Property

	''' <summary>
	''' Uses the same refresh rule as ActionDataUpdateDataSourceIDColumn.
	''' </summary>
	Public ReadOnly Property IsSavedActionColumn() As CCCDataColumn
		Get
			If (Not (Me.columnIsSavedAction) Is Nothing AndAlso Me.columnIsSavedAction.Table Is Me) = False Then
				Me.columnIsSavedAction = MyBase.FindColumn("IsSavedAction", True)

			End If

			Return Me.columnIsSavedAction
		End Get
	End Property

	Public ReadOnly Property ValueExpressionColumn() As CCCDataColumn
		Get
			Return Me.columnValueExpression
		End Get
	End Property

	Public ReadOnly Property ValueExpressionTypeColumn() As CCCDataColumn
		Get
			Return Me.columnValueExpressionType
		End Get
	End Property

	Public ReadOnly Property ValueIsNullColumn() As CCCDataColumn
		Get
			Return Me.columnValueIsNull
		End Get
	End Property

	''' <summary>
	''' The body runs only when the ActionDataUpdateColumnID column no longer belongs to this table.
	''' It then rebinds all nine fields by name and reapplies DataSourceColumnID, ColumnType and
	''' DBIsRequired, leaving MaxLength and AllowDBNull untouched. That field must not be Nothing on
	''' entry, which InitClass ensures by creating it first. A name the lookup doesn't find leaves
	''' its field Nothing and skips that column's metadata.
	''' </summary>
	Public Overrides Sub InitVars()
		If Me.columnActionDataUpdateColumnID.Table IsNot Me Then
			Me.columnActionDataUpdateColumnID = CType(Me.Columns("ActionDataUpdateColumnID"), CCCDataColumn)

			If (Not (Me.columnActionDataUpdateColumnID) Is Nothing) Then
				Me.columnActionDataUpdateColumnID.DataSourceColumnID = New System.Guid("5e2b82d9-9224-4d0d-b77e-3297c90b749d")
				Me.columnActionDataUpdateColumnID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnActionDataUpdateColumnID.DBIsRequired = True
			End If

			Me.columnActionDataUpdateDataSourceID = CType(Me.Columns("ActionDataUpdateDataSourceID"), CCCDataColumn)

			If (Not (Me.columnActionDataUpdateDataSourceID) Is Nothing) Then
				Me.columnActionDataUpdateDataSourceID.DataSourceColumnID = New System.Guid("ce8059cd-9ac8-4f5f-862a-6f37b9ba39ed")
				Me.columnActionDataUpdateDataSourceID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
				Me.columnActionDataUpdateDataSourceID.DBIsRequired = False
			End If

			Me.columnActionDataUpdateID = CType(Me.Columns("ActionDataUpdateID"), CCCDataColumn)

			If (Not (Me.columnActionDataUpdateID) Is Nothing) Then
				Me.columnActionDataUpdateID.DataSourceColumnID = New System.Guid("47650a69-5e48-4296-85d0-61179ba8a682")
				Me.columnActionDataUpdateID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnActionDataUpdateID.DBIsRequired = True
			End If

			Me.columnActionDataUpdateName = CType(Me.Columns("ActionDataUpdateName"), CCCDataColumn)

			If (Not (Me.columnActionDataUpdateName) Is Nothing) Then
				Me.columnActionDataUpdateName.DataSourceColumnID = New System.Guid("d3d1ef7a-1208-4047-aed9-2f8fa5bf1131")
				Me.columnActionDataUpdateName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
				Me.columnActionDataUpdateName.DBIsRequired = False
			End If

			Me.columnDBColumnName = CType(Me.Columns("DBColumnName"), CCCDataColumn)

			If (Not (Me.columnDBColumnName) Is Nothing) Then
				Me.columnDBColumnName.DataSourceColumnID = New System.Guid("93ba049e-d1e1-42c9-b8f9-efb6d94d381a")
				Me.columnDBColumnName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnDBColumnName.DBIsRequired = True
			End If

			Me.columnIsSavedAction = CType(Me.Columns("IsSavedAction"), CCCDataColumn)

			If (Not (Me.columnIsSavedAction) Is Nothing) Then
				Me.columnIsSavedAction.DataSourceColumnID = New System.Guid("c9517058-718b-449b-9e1b-a426d2f8ad12")
				Me.columnIsSavedAction.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
				Me.columnIsSavedAction.DBIsRequired = False
			End If

			Me.columnValueExpression = CType(Me.Columns("ValueExpression"), CCCDataColumn)

			If (Not (Me.columnValueExpression) Is Nothing) Then
				Me.columnValueExpression.DataSourceColumnID = New System.Guid("a10f50f6-43cf-4a38-95ac-01a752ac19a0")
				Me.columnValueExpression.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnValueExpression.DBIsRequired = False
			End If

			Me.columnValueExpressionType = CType(Me.Columns("ValueExpressionType"), CCCDataColumn)

			If (Not (Me.columnValueExpressionType) Is Nothing) Then
				Me.columnValueExpressionType.DataSourceColumnID = New System.Guid("8979764e-0b97-4ad1-9b9a-3a8fdbe884b3")
				Me.columnValueExpressionType.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnValueExpressionType.DBIsRequired = True
			End If

			Me.columnValueIsNull = CType(Me.Columns("ValueIsNull"), CCCDataColumn)

			If (Not (Me.columnValueIsNull) Is Nothing) Then
				Me.columnValueIsNull.DataSourceColumnID = New System.Guid("d6cf0330-c22f-49cb-b5a6-1fd01dc18451")
				Me.columnValueIsNull.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
				Me.columnValueIsNull.DBIsRequired = True
			End If
		End If

	End Sub

	''' <summary>
	''' Columns are added in a fixed order, each with its name, CLR type and metadata GUID.
	''' ValueExpressionType is stored as Byte and converted to ColumnType only in the row property.
	''' Only ActionDataUpdateColumnID is set to AllowDBNull False here. The length limits are 50 for
	''' ActionDataUpdateName and 128 for DBColumnName.
	''' </summary>
	Private Sub InitClass()
		' With columns removable, the LinkedColumn accessors guard against a cached field whose
		' column no longer belongs to this table.
		Me.CanRemoveColumnsNotNeeded = True
		Me.columnActionDataUpdateColumnID = New CCCDataColumn("ActionDataUpdateColumnID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("5e2b82d9-9224-4d0d-b77e-3297c90b749d"))

		MyBase.Columns.Add(Me.columnActionDataUpdateColumnID)
		Me.columnActionDataUpdateColumnID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnActionDataUpdateColumnID.DBIsRequired = True
		Me.columnActionDataUpdateColumnID.AllowDBNull = False
		Me.columnActionDataUpdateDataSourceID = New CCCDataColumn("ActionDataUpdateDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("ce8059cd-9ac8-4f5f-862a-6f37b9ba39ed"))

		MyBase.Columns.Add(Me.columnActionDataUpdateDataSourceID)
		Me.columnActionDataUpdateDataSourceID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
		Me.columnActionDataUpdateDataSourceID.DBIsRequired = False
		Me.columnActionDataUpdateID = New CCCDataColumn("ActionDataUpdateID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("47650a69-5e48-4296-85d0-61179ba8a682"))

		MyBase.Columns.Add(Me.columnActionDataUpdateID)
		Me.columnActionDataUpdateID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnActionDataUpdateID.DBIsRequired = True
		Me.columnActionDataUpdateName = New CCCDataColumn("ActionDataUpdateName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d3d1ef7a-1208-4047-aed9-2f8fa5bf1131"))

		MyBase.Columns.Add(Me.columnActionDataUpdateName)
		Me.columnActionDataUpdateName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
		Me.columnActionDataUpdateName.DBIsRequired = False
		Me.columnActionDataUpdateName.MaxLength = 50
		Me.columnDBColumnName = New CCCDataColumn("DBColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("93ba049e-d1e1-42c9-b8f9-efb6d94d381a"))

		MyBase.Columns.Add(Me.columnDBColumnName)
		Me.columnDBColumnName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnDBColumnName.DBIsRequired = True
		Me.columnDBColumnName.MaxLength = 128
		Me.columnIsSavedAction = New CCCDataColumn("IsSavedAction", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c9517058-718b-449b-9e1b-a426d2f8ad12"))

		MyBase.Columns.Add(Me.columnIsSavedAction)
		Me.columnIsSavedAction.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn
		Me.columnIsSavedAction.DBIsRequired = False
		Me.columnValueExpression = New CCCDataColumn("ValueExpression", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a10f50f6-43cf-4a38-95ac-01a752ac19a0"))

		MyBase.Columns.Add(Me.columnValueExpression)
		Me.columnValueExpression.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnValueExpression.DBIsRequired = False
		Me.columnValueExpressionType = New CCCDataColumn("ValueExpressionType", GetType(Byte), Nothing, System.Data.MappingType.Element, New System.Guid("8979764e-0b97-4ad1-9b9a-3a8fdbe884b3"))

		MyBase.Columns.Add(Me.columnValueExpressionType)
		Me.columnValueExpressionType.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnValueExpressionType.DBIsRequired = True
		Me.columnValueIsNull = New CCCDataColumn("ValueIsNull", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d6cf0330-c22f-49cb-b5a6-1fd01dc18451"))

		MyBase.Columns.Add(Me.columnValueIsNull)
		Me.columnValueIsNull.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
		Me.columnValueIsNull.DBIsRequired = True

		' The third argument makes this unique constraint the primary key, which
		' FindByActionDataUpdateColumnID depends on.
		MyBase.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_ActionDataUpdateColumn", New System.Data.DataColumn() {Me.columnActionDataUpdateColumnID}, True))

		' InitVars runs last. Every field already belongs to this table at that point, so its
		' rebinding branch is skipped during construction.
		Me.InitVars()

	End Sub

	''' <summary>
	''' Makes NewRow and table loads create CCC_ActionDataUpdateColumnRow objects. This is why the
	''' typed NewRow assignments and the CType casts in CCC_ActionDataUpdateColumnDataTable succeed.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New CCC_ActionDataUpdateColumnRow(builder)

	End Function

	''' <summary>
	''' Looks the row up by primary key through Rows.Find and returns Nothing when no row matches
	''' the Guid.
	''' </summary>
	Public Function FindByActionDataUpdateColumnID(ByVal ActionDataUpdateColumnID As System.Guid) As CCC_ActionDataUpdateColumnRow
		Return CType(Me.Rows.Find(New Object() {ActionDataUpdateColumnID}), CCC_ActionDataUpdateColumnRow)

	End Function

	''' <summary>
	''' A shared constant that doesn't depend on any table instance; each call builds an equal Guid
	''' from the same literal.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_ActionDataUpdateColumnToCCC_ActionDataUpdate() As System.Guid
		Get
			Return New System.Guid("b3b02672-4e15-4e99-acfb-067f038508ab")
		End Get
	End Property

	''' <summary>
	''' A shared constant built the same way as the link above, so repeated calls compare equal.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_ActionWithFilterToCCC_ActionDataUpdateColumn() As System.Guid
		Get
			Return New System.Guid("cd3c8363-b94a-4366-ae37-554b358322f9")
		End Get
	End Property

End Class

''' <summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_ActionDataUpdateColumnRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_ActionDataUpdateColumnDataTable)

	''' <summary>
	''' NewRowFromBuilder passes its DataRowBuilder here, so rows come from the table's NewRow or
	''' from loads.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)

	End Sub

	''' <summary>
	''' Each getter reads its cell with GetItemData through the table's column accessor and converts
	''' it with CCCDataTypeConverter to the declared nullable or String type. Each setter goes
	''' through CCCDataSetLibrary.SetRowItemData, so every column is written the same way.
	''' </summary>
	Public Property ActionDataUpdateColumnID() As System.Nullable(Of System.Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionDataUpdateColumnIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateColumnIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Reads through the LinkedColumn accessor, which may look the column up again by name before
	''' the cell is read.
	''' </summary>
	Public Property ActionDataUpdateDataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionDataUpdateDataSourceIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateDataSourceIDColumn, value)
		End Set
	End Property

	Public Property ActionDataUpdateID() As System.Nullable(Of System.Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionDataUpdateIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateIDColumn, value)
		End Set
	End Property

	Public Property ActionDataUpdateName() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionDataUpdateNameColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.ActionDataUpdateNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Holds the target column name, up to 128 characters as limited in InitClass. Validation
	''' checks it against the data source's columns and the view helper selects it.
	''' </summary>
	Public Property DBColumnName() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DBColumnNameColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.DBColumnNameColumn, value)
		End Set
	End Property

	Public Property IsSavedAction() As System.Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsSavedActionColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Table.IsSavedActionColumn, value)
		End Set
	End Property

	''' <summary>
	''' CustomAutoUpdateColumn blanks this when the target column or expression type changes, or
	''' while the row is marked null.
	''' </summary>
	Public Property ValueExpression() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValueExpressionColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.ValueExpressionColumn, value)
		End Set
	End Property

	''' <summary>
	''' The cell holds a Byte, and the getter converts it to Nullable ColumnType. CustomValidateRow
	''' and EnsureReferencedColumnsAreAddedToView compare the result with enum members.
	''' </summary>
	Public Property ValueExpressionType() As System.Nullable(Of TorbeRel.VallaDor.ColumnType)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of TorbeRel.VallaDor.ColumnType))(Me.GetItemData(Me.Table.ValueExpressionTypeColumn))
		End Get
		Set(ByVal value As System.Nullable(Of TorbeRel.VallaDor.ColumnType))
			CCCDataSetLibrary.SetRowItemData(Me, Table.ValueExpressionTypeColumn, value)
		End Set
	End Property

	''' <summary>
	''' CustomValidateRow reads .Value directly, so every validated row needs this set.
	''' CustomDefaultValues sets it to False on new rows.
	''' </summary>
	Public Property ValueIsNull() As System.Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.ValueIsNullColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Table.ValueIsNullColumn, value)
		End Set
	End Property

End Class
