''' <summary>   DataTable class representing the FENSALIX_Permission_GroupObjectAction database table/view. </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Permission_GroupObjectActionDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Permission_GroupObjectActionRow, FENSALIX_Permission_GroupObjectActionDataTableAdapter)

	''' <summary>
	''' Column fields cache the FENSALIXDataColumn objects that InitClass creates and adds. InitVars
	''' rebinds them later by column name. The property getters below either return a field directly
	''' or look its column up again first.
	''' </summary>
	Private columnActionName As FENSALIXDataColumn
	Private columnDataSource As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnGroupName As FENSALIXDataColumn
	Private columnIsFixed As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnLocation As FENSALIXDataColumn
	Private columnObjectCaption As FENSALIXDataColumn
	Private columnObjectName As FENSALIXDataColumn
	Private columnObjectType As FENSALIXDataColumn
	Private columnPermissionGroupID As FENSALIXDataColumn
	Private columnPermissionGroupObjectActionID As FENSALIXDataColumn
	Private columnPermissionObjectActionID As FENSALIXDataColumn
	Private columnScreen As FENSALIXDataColumn
	Private columnScreenID As FENSALIXDataColumn

	''' <summary>
	''' Overridden only to forward to the base handler, so column-change handling for this table is
	''' whatever the base class does; any per-column logic for this table would go here, before or
	''' after the base call.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Hands the table name to the base constructor, then InitClass builds the columns, the primary
	''' key and the field bindings. Callers outside the assembly cannot construct this type directly
	''' because the constructor is Friend.
	''' </summary>
	Friend Sub New()
		MyBase.New("CCC_Permission_GroupObjectAction")
		InitClass()
	End Sub

	''' <summary>Gets the DataSourceID associated with this database table.</summary>
	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			' A new Guid is parsed from the same literal on every call, so callers get equal
			' values, not one shared instance; compare with = rather than reference checks.
			Return New Guid("9ad5b305-5cf8-4ac8-b725-c229d4ae1061")
		End Get
	End Property

	''' <summary>Column mapped to the database column "ActionName".</summary>
	Public ReadOnly Property ActionNameColumn() As FENSALIXDataColumn
		Get
			' Returns the cached field as is. If the column has been removed or the table rebuilt,
			' this can be Nothing or a column of another table, unlike the lazily resolved getters
			' such as DataSourceColumn.
			Return columnActionName
		End Get
	End Property

	''' <summary>Column mapped to the database column "DataSource".</summary>
	Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
		Get
			' Looks the column up again by name when the field is empty, or when the cached column
			' no longer belongs to this table. That can happen after columns are dropped or
			' re-added, since InitClass sets CanRemoveColumnsNotNeeded. The row properties that go
			' through this getter then keep finding the right column.
			If (Me.columnDataSource Is Nothing) OrElse (Not (Me.columnDataSource.Table Is Me)) Then
				Me.columnDataSource = MyBase.FindColumn("DataSource", True)
			End If
			Return Me.columnDataSource
		End Get
	End Property

	''' <summary>Column mapped to the database column "DataSourceID".</summary>
	Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
		Get
			' Same lazy rebind as DataSourceColumn. The field is reassigned from FindColumn so
			' later calls take the fast path while the column stays attached to this table.
			If (Me.columnDataSourceID Is Nothing) OrElse (Not (Me.columnDataSourceID.Table Is Me)) Then
				Me.columnDataSourceID = MyBase.FindColumn("DataSourceID", True)
			End If
			Return Me.columnDataSourceID
		End Get
	End Property

	''' <summary>Column mapped to the database column "GroupName".</summary>
	Public ReadOnly Property GroupNameColumn() As FENSALIXDataColumn
		Get
			Return columnGroupName
		End Get
	End Property

	''' <summary>Column mapped to the database column "IsFixed".</summary>
	Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
		Get
			Return columnIsFixed
		End Get
	End Property

	''' <summary>Column mapped to the database column "LastModifiedDate".</summary>
	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			' LastModifiedDate is resolved lazily as well. Row reads of LastModifiedDate therefore
			' see the column currently in this table rather than a stale cached one.
			If (Me.columnLastModifiedDate Is Nothing) OrElse (Not (Me.columnLastModifiedDate.Table Is Me)) Then
				Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
			End If
			Return Me.columnLastModifiedDate
		End Get
	End Property

	''' <summary>Column mapped to the database column "Location".</summary>
	Public ReadOnly Property LocationColumn() As FENSALIXDataColumn
		Get
			Return columnLocation
		End Get
	End Property

	''' <summary>Column mapped to the database column "ObjectCaption".</summary>
	Public ReadOnly Property ObjectCaptionColumn() As FENSALIXDataColumn
		Get
			Return columnObjectCaption
		End Get
	End Property

	''' <summary>Column mapped to the database column "ObjectName".</summary>
	Public ReadOnly Property ObjectNameColumn() As FENSALIXDataColumn
		Get
			' ObjectName is looked up again by name when missing or detached, just like
			' DataSource, DataSourceID, Screen and ScreenID.
			If (Me.columnObjectName Is Nothing) OrElse (Not (Me.columnObjectName.Table Is Me)) Then
				Me.columnObjectName = MyBase.FindColumn("ObjectName", True)
			End If
			Return Me.columnObjectName
		End Get
	End Property

	''' <summary>Column mapped to the database column "ObjectType".</summary>
	Public ReadOnly Property ObjectTypeColumn() As FENSALIXDataColumn
		Get
			Return columnObjectType
		End Get
	End Property

	''' <summary>Column mapped to the database column "PermissionGroupID".</summary>
	Public ReadOnly Property PermissionGroupIDColumn() As FENSALIXDataColumn
		Get
			Return columnPermissionGroupID
		End Get
	End Property

	''' <summary>Column mapped to the database column "PermissionGroupObjectActionID".</summary>
	Public ReadOnly Property PermissionGroupObjectActionIDColumn() As FENSALIXDataColumn
		Get
			Return columnPermissionGroupObjectActionID
		End Get
	End Property

	''' <summary>Column mapped to the database column "PermissionObjectActionID".</summary>
	Public ReadOnly Property PermissionObjectActionIDColumn() As FENSALIXDataColumn
		Get
			Return columnPermissionObjectActionID
		End Get
	End Property

	''' <summary>Column mapped to the database column "Screen".</summary>
	Public ReadOnly Property ScreenColumn() As FENSALIXDataColumn
		Get
			' Screen uses the same lazy lookup. Its row property depends on this getter returning
			' a column that belongs to this table.
			If (Me.columnScreen Is Nothing) OrElse (Not (Me.columnScreen.Table Is Me)) Then
				Me.columnScreen = MyBase.FindColumn("Screen", True)
			End If
			Return Me.columnScreen
		End Get
	End Property

	''' <summary>Column mapped to the database column "ScreenID".</summary>
	Public ReadOnly Property ScreenIDColumn() As FENSALIXDataColumn
		Get
			' ScreenID resolves lazily like the other Screen column. Its field is refreshed only
			' when it is empty or points at a different table.
			If (Me.columnScreenID Is Nothing) OrElse (Not (Me.columnScreenID.Table Is Me)) Then
				Me.columnScreenID = MyBase.FindColumn("ScreenID", True)
			End If
			Return Me.columnScreenID
		End Get
	End Property

	''' <summary>
	''' Rebinds every column field to the column of that name now in this table and reapplies the
	''' per-column metadata. A missing column leaves its field Nothing and skips that metadata
	''' block. The ColumnType and DBIsRequired values match those InitClass sets, so calling this
	''' after InitClass does not change a column's settings.
	''' </summary>
	Public Overrides Sub InitVars()
		' ActionName acts as a marker for all fields. If it is already bound to this table, every
		' field is taken as current and nothing is re-read. Reordering or removing the ActionName
		' block would change when the rebind runs.
		If (columnActionName Is Nothing = False) AndAlso (columnActionName.Table Is Me) Then Return
		' The name indexer of the column collection returns Nothing when no column has that name,
		' which is why each block below checks for Nothing before setting properties.
		columnActionName = MyBase.Columns("ActionName")
		If columnActionName Is Nothing = False Then
			columnActionName.DataSourceColumnID = New Guid("52eee052-1697-4e45-aab9-5169e5197cdf")
			columnActionName.ColumnType = CType(2, ColumnType)
			columnActionName.DBIsRequired = False
		End If
		' Each following block repeats the pattern: fetch by name, then, if present, restore the
		' same DataSourceColumnID that InitClass gave the column, so the column keeps its link to
		' its metadata.
		columnDataSource = MyBase.Columns("DataSource")
		If columnDataSource Is Nothing = False Then
			columnDataSource.DataSourceColumnID = New Guid("21284431-c4e5-4600-bd02-819c0ad5544d")
			columnDataSource.ColumnType = CType(2, ColumnType)
			columnDataSource.DBIsRequired = False
		End If
		columnDataSourceID = MyBase.Columns("DataSourceID")
		If columnDataSourceID Is Nothing = False Then
			columnDataSourceID.DataSourceColumnID = New Guid("2f4313d6-ffbc-44fd-806b-2378b1679d85")
			columnDataSourceID.ColumnType = CType(2, ColumnType)
			columnDataSourceID.DBIsRequired = False
		End If
		columnGroupName = MyBase.Columns("GroupName")
		If columnGroupName Is Nothing = False Then
			columnGroupName.DataSourceColumnID = New Guid("1311ab0e-9d57-4688-a092-aee634e95873")
			columnGroupName.ColumnType = CType(2, ColumnType)
			columnGroupName.DBIsRequired = False
		End If
		' IsFixed is flagged DBIsRequired True, one of the required columns along with
		' PermissionGroupID, PermissionGroupObjectActionID and PermissionObjectActionID. The rest
		' are False.
		columnIsFixed = MyBase.Columns("IsFixed")
		If columnIsFixed Is Nothing = False Then
			columnIsFixed.DataSourceColumnID = New Guid("5302d57d-1f44-495a-b2ed-d3d7908cd50f")
			columnIsFixed.ColumnType = CType(1, ColumnType)
			columnIsFixed.DBIsRequired = True
		End If
		columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
		If columnLastModifiedDate Is Nothing = False Then
			columnLastModifiedDate.DataSourceColumnID = New Guid("0de5c9d3-ac6e-4c1c-bfb7-004dcab45798")
			columnLastModifiedDate.ColumnType = CType(1, ColumnType)
			columnLastModifiedDate.DBIsRequired = False
		End If
		columnLocation = MyBase.Columns("Location")
		If columnLocation Is Nothing = False Then
			columnLocation.DataSourceColumnID = New Guid("ebbb94d0-c4e7-4f67-988d-3b59c03b71c7")
			columnLocation.ColumnType = CType(5, ColumnType)
			columnLocation.DBIsRequired = False
		End If
		columnObjectCaption = MyBase.Columns("ObjectCaption")
		If columnObjectCaption Is Nothing = False Then
			columnObjectCaption.DataSourceColumnID = New Guid("080fb352-b49b-4b24-9449-891612d17deb")
			columnObjectCaption.ColumnType = CType(5, ColumnType)
			columnObjectCaption.DBIsRequired = False
		End If
		columnObjectName = MyBase.Columns("ObjectName")
		If columnObjectName Is Nothing = False Then
			columnObjectName.DataSourceColumnID = New Guid("8613d41f-74f0-404e-8f52-e6b2764832ce")
			columnObjectName.ColumnType = CType(2, ColumnType)
			columnObjectName.DBIsRequired = False
		End If
		columnObjectType = MyBase.Columns("ObjectType")
		If columnObjectType Is Nothing = False Then
			columnObjectType.DataSourceColumnID = New Guid("2f56c9d6-0ea9-41b0-abdc-0ddd05627d30")
			columnObjectType.ColumnType = CType(2, ColumnType)
			columnObjectType.DBIsRequired = False
		End If
		' PermissionGroupID is required at the database level. The relationship to the permission
		' group table is exposed through a link Guid further down.
		columnPermissionGroupID = MyBase.Columns("PermissionGroupID")
		If columnPermissionGroupID Is Nothing = False Then
			columnPermissionGroupID.DataSourceColumnID = New Guid("c5be9cf5-8d56-4708-89f6-a07b490edd4a")
			columnPermissionGroupID.ColumnType = CType(1, ColumnType)
			columnPermissionGroupID.DBIsRequired = True
		End If
		' The key column is rebound like the others. AllowDBNull is not reapplied here, so that
		' setting comes only from InitClass on a column it created.
		columnPermissionGroupObjectActionID = MyBase.Columns("PermissionGroupObjectActionID")
		If columnPermissionGroupObjectActionID Is Nothing = False Then
			columnPermissionGroupObjectActionID.DataSourceColumnID = New Guid("5c6ca450-5cd2-40f6-b385-c4ebdb1cacb3")
			columnPermissionGroupObjectActionID.ColumnType = CType(1, ColumnType)
			columnPermissionGroupObjectActionID.DBIsRequired = True
		End If
		columnPermissionObjectActionID = MyBase.Columns("PermissionObjectActionID")
		If columnPermissionObjectActionID Is Nothing = False Then
			columnPermissionObjectActionID.DataSourceColumnID = New Guid("2ed5cc5b-8dbb-4af2-83f6-77f57de1d937")
			columnPermissionObjectActionID.ColumnType = CType(1, ColumnType)
			columnPermissionObjectActionID.DBIsRequired = True
		End If
		columnScreen = MyBase.Columns("Screen")
		If columnScreen Is Nothing = False Then
			columnScreen.DataSourceColumnID = New Guid("27bde3be-ee15-4c3e-901c-550d3c0db1bd")
			columnScreen.ColumnType = CType(2, ColumnType)
			columnScreen.DBIsRequired = False
		End If
		columnScreenID = MyBase.Columns("ScreenID")
		If columnScreenID Is Nothing = False Then
			columnScreenID.DataSourceColumnID = New Guid("22e87210-b2b1-4590-80ab-89994d2d72cc")
			columnScreenID.ColumnType = CType(2, ColumnType)
			columnScreenID.DBIsRequired = False
		End If
	End Sub

	''' <summary>
	''' Builds the full column set in a fixed order, then adds the primary key constraint, then
	''' binds the fields. The constraint must come after its column has been added to this table.
	''' </summary>
	Private Sub InitClass()
		' Set before any column exists. This flag is what lets columns be dropped later, and that
		' in turn is why several getters re-resolve their column by name.
		Me.CanRemoveColumnsNotNeeded = True

		' Each column is created with its name, CLR type, MappingType.Element and its
		' DataSourceColumnID, and is added to the collection before its other properties are set.
		Me.columnActionName = New FENSALIXDataColumn("ActionName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("52eee052-1697-4e45-aab9-5169e5197cdf"))
		MyBase.Columns.Add(Me.columnActionName)
		Me.columnActionName.ColumnType = CType(2, ColumnType)
		Me.columnActionName.DBIsRequired = False
		' For a string column, DataColumn.MaxLength makes ADO.NET reject longer values. Assigning
		' a 51-character ActionName to a row therefore fails instead of being truncated.
		Me.columnActionName.MaxLength = 50

		Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("21284431-c4e5-4600-bd02-819c0ad5544d"))
		MyBase.Columns.Add(Me.columnDataSource)
		Me.columnDataSource.ColumnType = CType(2, ColumnType)
		Me.columnDataSource.DBIsRequired = False
		Me.columnDataSource.MaxLength = 128

		' Guid, Boolean and DateTime columns get no MaxLength, since that setting only applies to
		' string columns.
		Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("2f4313d6-ffbc-44fd-806b-2378b1679d85"))
		MyBase.Columns.Add(Me.columnDataSourceID)
		Me.columnDataSourceID.ColumnType = CType(2, ColumnType)
		Me.columnDataSourceID.DBIsRequired = False

		Me.columnGroupName = New FENSALIXDataColumn("GroupName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("1311ab0e-9d57-4688-a092-aee634e95873"))
		MyBase.Columns.Add(Me.columnGroupName)
		Me.columnGroupName.ColumnType = CType(2, ColumnType)
		Me.columnGroupName.DBIsRequired = False
		Me.columnGroupName.MaxLength = 50

		' IsFixed is stored as Boolean. The row exposes it as Nullable(Of Boolean) so that an
		' unset value can still be represented in memory.
		Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("5302d57d-1f44-495a-b2ed-d3d7908cd50f"))
		MyBase.Columns.Add(Me.columnIsFixed)
		Me.columnIsFixed.ColumnType = CType(1, ColumnType)
		Me.columnIsFixed.DBIsRequired = True

		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("0de5c9d3-ac6e-4c1c-bfb7-004dcab45798"))
		MyBase.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
		Me.columnLastModifiedDate.DBIsRequired = False

		' Location has the largest limit, 4000 characters, and like ObjectCaption it uses a
		' different ColumnType value from the other strings.
		Me.columnLocation = New FENSALIXDataColumn("Location", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("ebbb94d0-c4e7-4f67-988d-3b59c03b71c7"))
		MyBase.Columns.Add(Me.columnLocation)
		Me.columnLocation.ColumnType = CType(5, ColumnType)
		Me.columnLocation.DBIsRequired = False
		Me.columnLocation.MaxLength = 4000

		' ObjectCaption allows up to 500 characters, ten times the limit on ActionName and
		' GroupName.
		Me.columnObjectCaption = New FENSALIXDataColumn("ObjectCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("080fb352-b49b-4b24-9449-891612d17deb"))
		MyBase.Columns.Add(Me.columnObjectCaption)
		Me.columnObjectCaption.ColumnType = CType(5, ColumnType)
		Me.columnObjectCaption.DBIsRequired = False
		Me.columnObjectCaption.MaxLength = 500

		Me.columnObjectName = New FENSALIXDataColumn("ObjectName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("8613d41f-74f0-404e-8f52-e6b2764832ce"))
		MyBase.Columns.Add(Me.columnObjectName)
		Me.columnObjectName.ColumnType = CType(2, ColumnType)
		Me.columnObjectName.DBIsRequired = False
		Me.columnObjectName.MaxLength = 128

		' ObjectType holds short strings; its 20-character MaxLength is the smallest limit in the
		' table.
		Me.columnObjectType = New FENSALIXDataColumn("ObjectType", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2f56c9d6-0ea9-41b0-abdc-0ddd05627d30"))
		MyBase.Columns.Add(Me.columnObjectType)
		Me.columnObjectType.ColumnType = CType(2, ColumnType)
		Me.columnObjectType.DBIsRequired = False
		Me.columnObjectType.MaxLength = 20

		' Required, but AllowDBNull is left at its default here. A new row without a
		' PermissionGroupID is therefore accepted in memory, and DBIsRequired is the only marker
		' of the requirement.
		Me.columnPermissionGroupID = New FENSALIXDataColumn("PermissionGroupID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("c5be9cf5-8d56-4708-89f6-a07b490edd4a"))
		MyBase.Columns.Add(Me.columnPermissionGroupID)
		Me.columnPermissionGroupID.ColumnType = CType(1, ColumnType)
		Me.columnPermissionGroupID.DBIsRequired = True

		Me.columnPermissionGroupObjectActionID = New FENSALIXDataColumn("PermissionGroupObjectActionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5c6ca450-5cd2-40f6-b385-c4ebdb1cacb3"))
		MyBase.Columns.Add(Me.columnPermissionGroupObjectActionID)
		Me.columnPermissionGroupObjectActionID.ColumnType = CType(1, ColumnType)
		Me.columnPermissionGroupObjectActionID.DBIsRequired = True
		' Only the key column refuses DBNull in the DataTable itself. A row whose
		' PermissionGroupObjectActionID is unset is rejected when added to the table, before any
		' database call.
		Me.columnPermissionGroupObjectActionID.AllowDBNull = False

		Me.columnPermissionObjectActionID = New FENSALIXDataColumn("PermissionObjectActionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("2ed5cc5b-8dbb-4af2-83f6-77f57de1d937"))
		MyBase.Columns.Add(Me.columnPermissionObjectActionID)
		Me.columnPermissionObjectActionID.ColumnType = CType(1, ColumnType)
		Me.columnPermissionObjectActionID.DBIsRequired = True

		Me.columnScreen = New FENSALIXDataColumn("Screen", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("27bde3be-ee15-4c3e-901c-550d3c0db1bd"))
		MyBase.Columns.Add(Me.columnScreen)
		Me.columnScreen.ColumnType = CType(2, ColumnType)
		Me.columnScreen.DBIsRequired = False
		Me.columnScreen.MaxLength = 100

		Me.columnScreenID = New FENSALIXDataColumn("ScreenID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("22e87210-b2b1-4590-80ab-89994d2d72cc"))
		MyBase.Columns.Add(Me.columnScreenID)
		Me.columnScreenID.ColumnType = CType(2, ColumnType)
		Me.columnScreenID.DBIsRequired = False

		' The True argument makes this UniqueConstraint set the table's PrimaryKey to
		' PermissionGroupObjectActionID. Rows.Find in FindByPermissionGroupObjectActionID depends
		' on that, and adding two rows with the same ID violates the constraint.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Permission_GroupObjectAction", New System.Data.DataColumn() {Me.columnPermissionGroupObjectActionID}, True))

		' By now columnActionName is a column of this table, so the guard at the top of InitVars
		' returns at once. The field bindings made in InitClass are the ones that stay in effect.
		InitVars()
	End Sub

	''' <summary>
	''' The DataTable calls this for every new or loaded row, so rows in this table are always
	''' FENSALIX_Permission_GroupObjectActionRow instances.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		' Every row this table creates, loaded or new, is built through this method, which lets
		' the typed properties of FENSALIX_Permission_GroupObjectActionRow work on any row in
		' Rows.
		Return New FENSALIX_Permission_GroupObjectActionRow(builder)
	End Function

	''' <summary>
	''' Looks a row up by its key in the rows already held in memory. Nothing is loaded from the
	''' database, and an ID not present yields Nothing.
	''' </summary>
	Public Function FindByPermissionGroupObjectActionID(ByVal PermissionGroupObjectActionID As Guid) As FENSALIX_Permission_GroupObjectActionRow
		' Rows.Find uses the PrimaryKey set by the constraint in InitClass, with one key value in
		' the array because the key has one column. CType of a Nothing result stays Nothing.
		Return CType(Me.Rows.Find(New Object() {PermissionGroupObjectActionID}), FENSALIX_Permission_GroupObjectActionRow)
	End Function

	''' <summary>
	''' Link from FENSALIX_Permission_GroupObjectAction to FENSALIX_Permission_ObjectAction using the database foreign key constraint 
	'''       "FENSALIX_Permission_GroupObjectAction to FENSALIX_Permission_ObjectAction"
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupObjectActionToFENSALIX_Permission_ObjectAction() As Guid
		Get
			' Link identifiers are returned as fresh Guid values on each call. They name foreign
			' key relationships for code that follows links between tables.
			Return New Guid("7b1ac9cc-f6f4-4b6b-9725-26d06eeb8bc5")
		End Get
	End Property


	''' <summary>
	''' Link from FENSALIX_Permission_GroupObjectAction to FENSALIX_Permission_Group using the database foreign key constraint 
	'''       "FENSALIX_Permission_GroupObjectAction to FENSALIX_Permission_Group"
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupObjectActionToFENSALIX_Permission_Group() As Guid
		Get
			' Names the relationship from this table to the permission group table, matching the
			' PermissionGroupID column.
			Return New Guid("7c4b1a28-f5e5-4988-a023-2df0abaf067a")
		End Get
	End Property


	''' <summary>
	''' Link from FENSALIX_ListItem to FENSALIX_Permission_GroupObjectAction using the database foreign key constraint 
	'''       "FENSALIX_ListItem to FENSALIX_Permission_GroupObjectAction"
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Permission_GroupObjectAction() As Guid
		Get
			' This link runs in the other direction, from the list item table into this table.
			' Shared access means no table instance is needed to read it.
			Return New Guid("9e3615bc-bb40-4a2f-ad5d-e2c399ce65d7")
		End Get
	End Property

End Class

''' <summary>   Represents strongly named DataRow class for the [FENSALIX_Permission_GroupObjectAction] table. </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_Permission_GroupObjectActionRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Permission_GroupObjectActionDataTable)

	''' <summary>
	''' Only reachable from within the assembly or subclasses. NewRowFromBuilder is the normal path,
	''' so rows come from the table rather than being constructed directly.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Every get reads the column through Table.ActionNameColumn and converts the stored item.
	''' Every set goes through SetRowItemData instead of the indexer, so the library's row handling
	''' applies to all writes.
	''' </summary>
	Public Property ActionName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ActionNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ActionNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Unlike ActionName, this property goes through the lazily resolved DataSourceColumn getter.
	''' It keeps working when the cached column field is out of date.
	''' </summary>
	Public Property DataSource() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DataSourceColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumn, value)
		End Set
	End Property

	''' <summary>
	''' Exposed as Nullable(Of Guid) so a row can report that no DataSourceID is set. The column is
	''' not required.
	''' </summary>
	Public Property DataSourceID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.DataSourceIDColumn))
		End Get
		Set(value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' GroupName is a plain string column of up to 50 characters; a longer value passed to the
	''' setter hits the MaxLength limit set in InitClass.
	''' </summary>
	Public Property GroupName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.GroupNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.GroupNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable although the column is DBIsRequired. Code reading IsFixed should check HasValue
	''' before using Value.
	''' </summary>
	Public Property IsFixed() As Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Table.IsFixedColumn))
		End Get
		Set(value As Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
		End Set
	End Property

	''' <summary>
	''' LastModifiedDate is read through its lazily resolved column getter. Like the others, the
	''' value is converted on every read, not cached in the row.
	''' </summary>
	Public Property LastModifiedDate() As Nullable(Of DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(value As Nullable(Of DateTime))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	''' <summary>
	''' Location is a string of up to 4000 characters. Reads and writes use the cached
	''' LocationColumn field directly.
	''' </summary>
	Public Property Location() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.LocationColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LocationColumn, value)
		End Set
	End Property

	Public Property ObjectCaption() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ObjectCaptionColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectCaptionColumn, value)
		End Set
	End Property

	''' <summary>
	''' ObjectName goes through the lazy ObjectNameColumn getter, one of the columns that can be
	''' re-resolved by name.
	''' </summary>
	Public Property ObjectName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ObjectNameColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectNameColumn, value)
		End Set
	End Property

	Public Property ObjectType() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ObjectTypeColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectTypeColumn, value)
		End Set
	End Property

	''' <summary>
	''' The group ID is nullable here even though DBIsRequired is True, because the in-memory column
	''' still allows DBNull.
	''' </summary>
	Public Property PermissionGroupID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.PermissionGroupIDColumn))
		End Get
		Set(value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PermissionGroupIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' The key is typed Nullable(Of Guid) like the other IDs, though the column refuses DBNull. A
	''' row that is in the table always has a value here.
	''' </summary>
	Public Property PermissionGroupObjectActionID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.PermissionGroupObjectActionIDColumn))
		End Get
		Set(value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PermissionGroupObjectActionIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' PermissionObjectActionID is required at the database level, and its relationship to the
	''' object action table is named by the first link Guid above.
	''' </summary>
	Public Property PermissionObjectActionID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.PermissionObjectActionIDColumn))
		End Get
		Set(value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PermissionObjectActionIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Screen uses the lazy ScreenColumn getter and holds strings of up to 100 characters.
	''' </summary>
	Public Property Screen() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.ScreenColumn))
		End Get
		Set(value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenColumn, value)
		End Set
	End Property

	''' <summary>
	''' ScreenID is an optional Guid resolved through the lazy ScreenIDColumn getter; setting it to
	''' Nothing is allowed because the column is not required.
	''' </summary>
	Public Property ScreenID() As Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Table.ScreenIDColumn))
		End Get
		Set(value As Nullable(Of Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenIDColumn, value)
		End Set
	End Property

End Class
