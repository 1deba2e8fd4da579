''' <summary>
''' Defines a typed table whose eighteen columns tie a field layout to a data source, a data source
''' column and a tab, with field order, caption, read-only, required and auto-width overrides, and
''' created and modified audit values. The Friend constructor names the table and calls InitClass,
''' which builds every column with its CLR type, DataSourceColumnID, ColumnType code, DBIsRequired
''' flag and string length, adds the primary key on FieldLayoutFieldID, and ends by calling
''' InitVars. InitVars rebinds the cached column fields by name when they no longer point at this
''' table, and the column properties hand those fields out, some of them re-resolving through
''' FindColumn first. NewRowFromBuilder makes every row a FENSALIX_FieldLayoutFieldRow, which
''' FindByFieldLayoutFieldID relies on when it casts the result of a primary key lookup.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_FieldLayoutFieldDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FieldLayoutFieldRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

	''' <summary>
	''' Adds no behaviour of its own. The base handling still runs, so ColumnChanged listeners and
	''' any base-class logic see every column change.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so only code in this assembly can create the table. The base constructor runs first
	''' and receives the table name. InitClass has to follow it because it fills the Columns and
	''' Constraints collections that the base DataTable provides.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_FieldLayoutField")
		InitClass()
	End Sub

	''' <summary>
	''' Fixed identifier of the data source behind this table. Each call builds a new Guid from the
	''' same literal, so every call returns an equal value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As System.Guid
		Get
			Return New Guid("b8554948-7b47-4744-a69c-15f0f4a41227")
		End Get
	End Property

	''' <summary>
	''' Cached column references, set in InitClass and rebound in InitVars. The properties below
	''' hand these out instead of searching Columns by name on every access.
	''' </summary>
	Private columnCreatedBy As FENSALIXDataColumn
	Private columnCreatedDate As FENSALIXDataColumn
	Private columnDataSourceColumnCaption As FENSALIXDataColumn
	Private columnDataSourceColumnName As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnDataSourceName As FENSALIXDataColumn
	Private columnFieldLayoutFieldID As FENSALIXDataColumn
	Private columnFieldLayoutID As FENSALIXDataColumn
	Private columnFieldLayoutName As FENSALIXDataColumn
	Private columnFieldOrder As FENSALIXDataColumn
	Private columnKeepOnPreviousLine As FENSALIXDataColumn
	Private columnLastModifiedBy As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnOverrideAutoWidth As FENSALIXDataColumn
	Private columnOverrideCaption As FENSALIXDataColumn
	Private columnOverrideIsReadOnlyField As FENSALIXDataColumn
	Private columnOverrideIsRequiredField As FENSALIXDataColumn
	Private columnTabName As FENSALIXDataColumn

	Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
		Get
			' Re-resolves the column through FindColumn when the cache is empty or holds a column
			' owned by another table; otherwise the cached reference is returned with no lookup.
			' The other properties written this way follow the same rule.
			If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
				Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
			End If
			Return Me.columnCreatedBy
		End Get
	End Property

	Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
		Get
			If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
				Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
			End If
			Return Me.columnCreatedDate
		End Get
	End Property

	Public ReadOnly Property DataSourceColumnCaptionColumn As FENSALIXDataColumn
		Get
			If (Me.columnDataSourceColumnCaption Is Nothing OrElse Me.columnDataSourceColumnCaption.Table IsNot Me) Then
				Me.columnDataSourceColumnCaption = Me.FindColumn("DataSourceColumnCaption", True)
			End If
			Return Me.columnDataSourceColumnCaption
		End Get
	End Property

	Public ReadOnly Property DataSourceColumnNameColumn As FENSALIXDataColumn
		Get
			' Returns the field exactly as InitClass or InitVars last left it, with no FindColumn
			' fallback, so it is Nothing if InitVars found no column of this name.
			Return Me.columnDataSourceColumnName
		End Get
	End Property

	Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
		Get
			If (Me.columnDataSourceID Is Nothing OrElse Me.columnDataSourceID.Table IsNot Me) Then
				Me.columnDataSourceID = Me.FindColumn("DataSourceID", True)
			End If
			Return Me.columnDataSourceID
		End Get
	End Property

	Public ReadOnly Property DataSourceNameColumn As FENSALIXDataColumn
		Get
			Return Me.columnDataSourceName
		End Get
	End Property

	''' <summary>
	''' Key column behind the primary key constraint and FindByFieldLayoutFieldID, returned straight
	''' from its field.
	''' </summary>
	Public ReadOnly Property FieldLayoutFieldIDColumn As FENSALIXDataColumn
		Get
			Return Me.columnFieldLayoutFieldID
		End Get
	End Property

	Public ReadOnly Property FieldLayoutIDColumn As FENSALIXDataColumn
		Get
			Return Me.columnFieldLayoutID
		End Get
	End Property

	Public ReadOnly Property FieldLayoutNameColumn As FENSALIXDataColumn
		Get
			If (Me.columnFieldLayoutName Is Nothing OrElse Me.columnFieldLayoutName.Table IsNot Me) Then
				Me.columnFieldLayoutName = Me.FindColumn("FieldLayoutName", True)
			End If
			Return Me.columnFieldLayoutName
		End Get
	End Property

	Public ReadOnly Property FieldOrderColumn As FENSALIXDataColumn
		Get
			If (Me.columnFieldOrder Is Nothing OrElse Me.columnFieldOrder.Table IsNot Me) Then
				Me.columnFieldOrder = Me.FindColumn("FieldOrder", True)
			End If
			Return Me.columnFieldOrder
		End Get
	End Property

	Public ReadOnly Property KeepOnPreviousLineColumn As FENSALIXDataColumn
		Get
			Return Me.columnKeepOnPreviousLine
		End Get
	End Property

	Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
		Get
			If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
				Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
			End If
			Return Me.columnLastModifiedBy
		End Get
	End Property

	Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
		Get
			If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
				Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
			End If
			Return Me.columnLastModifiedDate
		End Get
	End Property

	Public ReadOnly Property OverrideAutoWidthColumn As FENSALIXDataColumn
		Get
			Return Me.columnOverrideAutoWidth
		End Get
	End Property

	Public ReadOnly Property OverrideCaptionColumn As FENSALIXDataColumn
		Get
			If (Me.columnOverrideCaption Is Nothing OrElse Me.columnOverrideCaption.Table IsNot Me) Then
				Me.columnOverrideCaption = Me.FindColumn("OverrideCaption", True)
			End If
			Return Me.columnOverrideCaption
		End Get
	End Property

	Public ReadOnly Property OverrideIsReadOnlyFieldColumn As FENSALIXDataColumn
		Get
			Return Me.columnOverrideIsReadOnlyField
		End Get
	End Property

	Public ReadOnly Property OverrideIsRequiredFieldColumn As FENSALIXDataColumn
		Get
			Return Me.columnOverrideIsRequiredField
		End Get
	End Property

	Public ReadOnly Property TabNameColumn As FENSALIXDataColumn
		Get
			If (Me.columnTabName Is Nothing OrElse Me.columnTabName.Table IsNot Me) Then
				Me.columnTabName = Me.FindColumn("TabName", True)
			End If
			Return Me.columnTabName
		End Get
	End Property

	''' <summary>
	''' Rebinds each cached column field to the column of the same name in Columns. It then stamps
	''' that column again with the DataSourceColumnID, ColumnType and DBIsRequired values that
	''' InitClass gives it, so a column found by name carries the same metadata as a freshly built
	''' one.
	''' </summary>
	Public Overrides Sub InitVars()
		' Only the CreatedBy field is tested. If it is set and owned by this table, every other
		' field is taken as current and nothing runs. That is the case at the call at the end of
		' InitClass, so this block only does work on later calls made when CreatedBy is missing or
		' belongs to another table.
		If Me.columnCreatedBy Is Nothing OrElse Not (Me.columnCreatedBy.Table Is Me) Then
			' The string indexer of Columns returns Nothing for a name the table lacks, so a
			' missing column leaves its field Nothing and its metadata step is skipped instead of
			' throwing. A column of that name that is not a FENSALIXDataColumn makes the cast
			' throw InvalidCastException.
			Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
			If  Not  Me.columnCreatedBy Is Nothing Then
				Me.columnCreatedBy.DataSourceColumnID = New Guid("415b5ada-10f9-4c9a-80dc-faee18bda2e0")
				' The ColumnType codes here mirror InitClass: 2 for DataSourceColumnCaption,
				' DataSourceName and FieldLayoutName, and 1 for every other column. A change in
				' one method has to be made in the other, or a rebound column would differ from a
				' freshly built one.
				Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
				Me.columnCreatedBy.DBIsRequired = False
			End If

			' Each following block repeats the same lookup, null check and stamping for one
			' column. All of them sit inside the CreatedBy test, so none of them runs on its own.
			Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
			If  Not  Me.columnCreatedDate Is Nothing Then
				Me.columnCreatedDate.DataSourceColumnID = New Guid("f390930f-5013-4c9d-a484-6527e93c80b9")
				Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
				Me.columnCreatedDate.DBIsRequired = False
			End If

			Me.columnDataSourceColumnCaption = CType(Me.Columns("DataSourceColumnCaption"), FENSALIXDataColumn)
			If  Not  Me.columnDataSourceColumnCaption Is Nothing Then
				Me.columnDataSourceColumnCaption.DataSourceColumnID = New Guid("969f83d7-ad2f-4e12-a19d-0c5abe1cf32a")
				Me.columnDataSourceColumnCaption.ColumnType = CType(2, ColumnType)
				Me.columnDataSourceColumnCaption.DBIsRequired = False
			End If

			Me.columnDataSourceColumnName = CType(Me.Columns("DataSourceColumnName"), FENSALIXDataColumn)
			If  Not  Me.columnDataSourceColumnName Is Nothing Then
				Me.columnDataSourceColumnName.DataSourceColumnID = New Guid("2cc2bd52-1f66-48f8-a00e-64a77bac73a2")
				Me.columnDataSourceColumnName.ColumnType = CType(1, ColumnType)
				Me.columnDataSourceColumnName.DBIsRequired = False
			End If

			Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
			If  Not  Me.columnDataSourceID Is Nothing Then
				Me.columnDataSourceID.DataSourceColumnID = New Guid("aa701fba-42b6-4a23-bfcd-e65066104f97")
				Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
				Me.columnDataSourceID.DBIsRequired = False
			End If

			Me.columnDataSourceName = CType(Me.Columns("DataSourceName"), FENSALIXDataColumn)
			If  Not  Me.columnDataSourceName Is Nothing Then
				Me.columnDataSourceName.DataSourceColumnID = New Guid("7b1412f3-ce2c-4e17-8908-f2345128cce1")
				Me.columnDataSourceName.ColumnType = CType(2, ColumnType)
				Me.columnDataSourceName.DBIsRequired = False
			End If

			Me.columnFieldLayoutFieldID = CType(Me.Columns("FieldLayoutFieldID"), FENSALIXDataColumn)
			If  Not  Me.columnFieldLayoutFieldID Is Nothing Then
				Me.columnFieldLayoutFieldID.DataSourceColumnID = New Guid("52c8df1e-5a7c-49b2-bd24-b7f294642ae4")
				Me.columnFieldLayoutFieldID.ColumnType = CType(1, ColumnType)
				' DBIsRequired is True only for FieldLayoutFieldID, FieldLayoutID and the four
				' Boolean columns, matching the flags InitClass sets.
				Me.columnFieldLayoutFieldID.DBIsRequired = True
			End If

			Me.columnFieldLayoutID = CType(Me.Columns("FieldLayoutID"), FENSALIXDataColumn)
			If  Not  Me.columnFieldLayoutID Is Nothing Then
				Me.columnFieldLayoutID.DataSourceColumnID = New Guid("02eb5f11-a5cc-4999-83f0-7f2da959ac13")
				Me.columnFieldLayoutID.ColumnType = CType(1, ColumnType)
				Me.columnFieldLayoutID.DBIsRequired = True
			End If

			Me.columnFieldLayoutName = CType(Me.Columns("FieldLayoutName"), FENSALIXDataColumn)
			If  Not  Me.columnFieldLayoutName Is Nothing Then
				Me.columnFieldLayoutName.DataSourceColumnID = New Guid("5fb99303-8186-486a-8d9d-5098f75a3b23")
				Me.columnFieldLayoutName.ColumnType = CType(2, ColumnType)
				Me.columnFieldLayoutName.DBIsRequired = False
			End If

			Me.columnFieldOrder = CType(Me.Columns("FieldOrder"), FENSALIXDataColumn)
			If  Not  Me.columnFieldOrder Is Nothing Then
				Me.columnFieldOrder.DataSourceColumnID = New Guid("7c77268d-3229-4f91-b3f1-74d65255ba82")
				Me.columnFieldOrder.ColumnType = CType(1, ColumnType)
				Me.columnFieldOrder.DBIsRequired = False
			End If

			Me.columnKeepOnPreviousLine = CType(Me.Columns("KeepOnPreviousLine"), FENSALIXDataColumn)
			If  Not  Me.columnKeepOnPreviousLine Is Nothing Then
				Me.columnKeepOnPreviousLine.DataSourceColumnID = New Guid("429227f7-a9e8-4456-8475-98d5dc4bc177")
				Me.columnKeepOnPreviousLine.ColumnType = CType(1, ColumnType)
				Me.columnKeepOnPreviousLine.DBIsRequired = True
			End If

			Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
			If  Not  Me.columnLastModifiedBy Is Nothing Then
				Me.columnLastModifiedBy.DataSourceColumnID = New Guid("4e7b3af8-40b5-4285-87c9-f78741e2de96")
				Me.columnLastModifiedBy.ColumnType = CType(1, ColumnType)
				Me.columnLastModifiedBy.DBIsRequired = False
			End If

			Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
			If  Not  Me.columnLastModifiedDate Is Nothing Then
				Me.columnLastModifiedDate.DataSourceColumnID = New Guid("71d893b9-6e03-4e50-ba0f-f3071290e51b")
				Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
				Me.columnLastModifiedDate.DBIsRequired = False
			End If

			Me.columnOverrideAutoWidth = CType(Me.Columns("OverrideAutoWidth"), FENSALIXDataColumn)
			If  Not  Me.columnOverrideAutoWidth Is Nothing Then
				Me.columnOverrideAutoWidth.DataSourceColumnID = New Guid("6fa5deee-e9bb-4720-99ef-46fbbd438dc9")
				Me.columnOverrideAutoWidth.ColumnType = CType(1, ColumnType)
				Me.columnOverrideAutoWidth.DBIsRequired = True
			End If

			Me.columnOverrideCaption = CType(Me.Columns("OverrideCaption"), FENSALIXDataColumn)
			If  Not  Me.columnOverrideCaption Is Nothing Then
				Me.columnOverrideCaption.DataSourceColumnID = New Guid("b758a651-ed7f-46d3-a564-6f398b48b8e5")
				Me.columnOverrideCaption.ColumnType = CType(1, ColumnType)
				Me.columnOverrideCaption.DBIsRequired = False
			End If

			Me.columnOverrideIsReadOnlyField = CType(Me.Columns("OverrideIsReadOnlyField"), FENSALIXDataColumn)
			If  Not  Me.columnOverrideIsReadOnlyField Is Nothing Then
				Me.columnOverrideIsReadOnlyField.DataSourceColumnID = New Guid("4fac9163-1c38-4dfd-9f85-0581914cf3be")
				Me.columnOverrideIsReadOnlyField.ColumnType = CType(1, ColumnType)
				Me.columnOverrideIsReadOnlyField.DBIsRequired = True
			End If

			Me.columnOverrideIsRequiredField = CType(Me.Columns("OverrideIsRequiredField"), FENSALIXDataColumn)
			If  Not  Me.columnOverrideIsRequiredField Is Nothing Then
				Me.columnOverrideIsRequiredField.DataSourceColumnID = New Guid("37f3907d-1aa5-4472-8ce2-11880c54dcfb")
				Me.columnOverrideIsRequiredField.ColumnType = CType(1, ColumnType)
				Me.columnOverrideIsRequiredField.DBIsRequired = True
			End If

			Me.columnTabName = CType(Me.Columns("TabName"), FENSALIXDataColumn)
			If  Not  Me.columnTabName Is Nothing Then
				Me.columnTabName.DataSourceColumnID = New Guid("b298727f-f14f-4c83-bb4f-79798afc52a4")
				Me.columnTabName.ColumnType = CType(1, ColumnType)
				Me.columnTabName.DBIsRequired = False
			End If

		End If
	End Sub

	''' <summary>
	''' Builds the schema in a fixed sequence for each column. It creates the column with its name,
	''' CLR type, Nothing as the third argument, Element mapping and its DataSourceColumnID, adds it
	''' to Columns, and then sets its metadata. The GUID passed here for each column is the same one
	''' InitVars reassigns, so both paths identify a column identically.
	''' </summary>
	Private Sub InitClass()
		CanRemoveColumnsNotNeeded = True

		columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("415b5ada-10f9-4c9a-80dc-faee18bda2e0"))
		' Adding the column before setting its metadata makes this table its owner at once, which
		' is the ownership test used by the column properties and InitVars. Adding a second column
		' with the same name would throw DuplicateNameException.
		Me.Columns.Add(Me.columnCreatedBy)
		columnCreatedBy.ColumnType = CType(1, ColumnType)
		columnCreatedBy.DBIsRequired = False
		' MaxLength caps string values on rows. A 50-character CreatedBy is accepted, but
		' assigning 51 characters throws ArgumentException. The string columns use limits of 50,
		' 100 or 128.
		columnCreatedBy.MaxLength = 50

		' The DateTime, Guid, Int32 and Boolean columns are left without a MaxLength.
		columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("f390930f-5013-4c9d-a484-6527e93c80b9"))
		Me.Columns.Add(Me.columnCreatedDate)
		columnCreatedDate.ColumnType = CType(1, ColumnType)
		columnCreatedDate.DBIsRequired = False

		columnDataSourceColumnCaption = New FENSALIXDataColumn("DataSourceColumnCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("969f83d7-ad2f-4e12-a19d-0c5abe1cf32a"))
		Me.Columns.Add(Me.columnDataSourceColumnCaption)
		columnDataSourceColumnCaption.ColumnType = CType(2, ColumnType)
		columnDataSourceColumnCaption.DBIsRequired = False
		columnDataSourceColumnCaption.MaxLength = 128

		columnDataSourceColumnName = New FENSALIXDataColumn("DataSourceColumnName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2cc2bd52-1f66-48f8-a00e-64a77bac73a2"))
		Me.Columns.Add(Me.columnDataSourceColumnName)
		columnDataSourceColumnName.ColumnType = CType(1, ColumnType)
		columnDataSourceColumnName.DBIsRequired = False
		columnDataSourceColumnName.MaxLength = 128

		columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("aa701fba-42b6-4a23-bfcd-e65066104f97"))
		Me.Columns.Add(Me.columnDataSourceID)
		columnDataSourceID.ColumnType = CType(1, ColumnType)
		columnDataSourceID.DBIsRequired = False

		columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7b1412f3-ce2c-4e17-8908-f2345128cce1"))
		Me.Columns.Add(Me.columnDataSourceName)
		columnDataSourceName.ColumnType = CType(2, ColumnType)
		columnDataSourceName.DBIsRequired = False
		columnDataSourceName.MaxLength = 128

		' The key column is typed Guid and has to hold a Guid before its row is added to the
		' table.
		columnFieldLayoutFieldID = New FENSALIXDataColumn("FieldLayoutFieldID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("52c8df1e-5a7c-49b2-bd24-b7f294642ae4"))
		Me.Columns.Add(Me.columnFieldLayoutFieldID)
		columnFieldLayoutFieldID.ColumnType = CType(1, ColumnType)
		columnFieldLayoutFieldID.DBIsRequired = True
		' Only the key column is given AllowDBNull False in this method. Assigning DBNull to it on
		' a row throws NoNullAllowedException.
		Me.columnFieldLayoutFieldID.AllowDBNull = False

		columnFieldLayoutID = New FENSALIXDataColumn("FieldLayoutID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("02eb5f11-a5cc-4999-83f0-7f2da959ac13"))
		Me.Columns.Add(Me.columnFieldLayoutID)
		columnFieldLayoutID.ColumnType = CType(1, ColumnType)
		columnFieldLayoutID.DBIsRequired = True

		columnFieldLayoutName = New FENSALIXDataColumn("FieldLayoutName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("5fb99303-8186-486a-8d9d-5098f75a3b23"))
		Me.Columns.Add(Me.columnFieldLayoutName)
		columnFieldLayoutName.ColumnType = CType(2, ColumnType)
		columnFieldLayoutName.DBIsRequired = False
		columnFieldLayoutName.MaxLength = 100

		columnFieldOrder = New FENSALIXDataColumn("FieldOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("7c77268d-3229-4f91-b3f1-74d65255ba82"))
		Me.Columns.Add(Me.columnFieldOrder)
		columnFieldOrder.ColumnType = CType(1, ColumnType)
		columnFieldOrder.DBIsRequired = False

		columnKeepOnPreviousLine = New FENSALIXDataColumn("KeepOnPreviousLine", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("429227f7-a9e8-4456-8475-98d5dc4bc177"))
		Me.Columns.Add(Me.columnKeepOnPreviousLine)
		columnKeepOnPreviousLine.ColumnType = CType(1, ColumnType)
		columnKeepOnPreviousLine.DBIsRequired = True

		columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("4e7b3af8-40b5-4285-87c9-f78741e2de96"))
		Me.Columns.Add(Me.columnLastModifiedBy)
		columnLastModifiedBy.ColumnType = CType(1, ColumnType)
		columnLastModifiedBy.DBIsRequired = False
		columnLastModifiedBy.MaxLength = 50

		columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("71d893b9-6e03-4e50-ba0f-f3071290e51b"))
		Me.Columns.Add(Me.columnLastModifiedDate)
		columnLastModifiedDate.ColumnType = CType(1, ColumnType)
		columnLastModifiedDate.DBIsRequired = False

		columnOverrideAutoWidth = New FENSALIXDataColumn("OverrideAutoWidth", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("6fa5deee-e9bb-4720-99ef-46fbbd438dc9"))
		Me.Columns.Add(Me.columnOverrideAutoWidth)
		columnOverrideAutoWidth.ColumnType = CType(1, ColumnType)
		columnOverrideAutoWidth.DBIsRequired = True

		columnOverrideCaption = New FENSALIXDataColumn("OverrideCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("b758a651-ed7f-46d3-a564-6f398b48b8e5"))
		Me.Columns.Add(Me.columnOverrideCaption)
		columnOverrideCaption.ColumnType = CType(1, ColumnType)
		columnOverrideCaption.DBIsRequired = False
		columnOverrideCaption.MaxLength = 128

		columnOverrideIsReadOnlyField = New FENSALIXDataColumn("OverrideIsReadOnlyField", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("4fac9163-1c38-4dfd-9f85-0581914cf3be"))
		Me.Columns.Add(Me.columnOverrideIsReadOnlyField)
		columnOverrideIsReadOnlyField.ColumnType = CType(1, ColumnType)
		columnOverrideIsReadOnlyField.DBIsRequired = True

		columnOverrideIsRequiredField = New FENSALIXDataColumn("OverrideIsRequiredField", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("37f3907d-1aa5-4472-8ce2-11880c54dcfb"))
		Me.Columns.Add(Me.columnOverrideIsRequiredField)
		columnOverrideIsRequiredField.ColumnType = CType(1, ColumnType)
		columnOverrideIsRequiredField.DBIsRequired = True

		columnTabName = New FENSALIXDataColumn("TabName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("b298727f-f14f-4c83-bb4f-79798afc52a4"))
		Me.Columns.Add(Me.columnTabName)
		columnTabName.ColumnType = CType(1, ColumnType)
		columnTabName.DBIsRequired = False
		columnTabName.MaxLength = 128

		' The True argument makes this unique constraint the primary key, so PrimaryKey becomes
		' FieldLayoutFieldID, which is the key that Rows.Find searches. Adding a row whose
		' FieldLayoutFieldID already exists throws ConstraintException.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_FieldLayoutField", New System.Data.DataColumn() {Me.columnFieldLayoutFieldID}, True))
		' Called last, after every column is in Columns. At this point CreatedBy is owned by this
		' table, so InitVars skips its rebinding block and the fields set above stay as they are.
		InitVars()
	End Sub

	''' <summary>
	''' This override makes NewRow and the fill paths create FENSALIX_FieldLayoutFieldRow
	''' instances instead of plain DataRow objects.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_FieldLayoutFieldRow(builder)
	End Function

	''' <summary>
	''' Takes the key as a Guid, so a caller holding a string ID has to parse it first. The
	''' one-element key array matches the single-column primary key from InitClass.
	''' </summary>
	Public Function FindByFieldLayoutFieldID(ByVal FieldLayoutFieldID As Guid) As FENSALIX_FieldLayoutFieldRow
		 ' Find looks up by primary key only and returns Nothing when no row matches. The cast
		 ' cannot fail for rows this table creates, because NewRowFromBuilder always builds
		 ' FENSALIX_FieldLayoutFieldRow.
		 Return CType(Me.Rows.Find(New Object() { FieldLayoutFieldID}), FENSALIX_FieldLayoutFieldRow)
	End Function

	''' <summary>
	''' Shared and fixed, like the two link identifiers after it, so they need no table instance and
	''' each call returns an equal value.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_FieldLayout As Guid
		Get
			Return New Guid("77c3684a-3802-49c2-9ab4-49a73b63aa8c")
		End Get
	End Property
	Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_DataSource_Column As Guid
		Get
			Return New Guid("9fe67cb7-bb2e-4c62-abe8-4a153e7c33b8")
		End Get
	End Property
	Public Shared ReadOnly Property LinkFENSALIX_FieldLayoutFieldToFENSALIX_DataSource As Guid
		Get
			Return New Guid("fdadc3a2-b8b3-475d-b63a-eb152cf43312")
		End Get
	End Property
End Class
