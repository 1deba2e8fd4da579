' Defines the sixteen-column schema of the FENSALIX_DataView_DefaultView table and keeps a cached
' reference to each column. The constructor passes the table name to the base and runs InitClass.
' InitClass creates every column with its identifier, type and required flag, gives each text
' column a length limit, adds a primary key on DefaultViewID, then calls InitVars. InitVars
' re-binds the cached fields by name when they point at another table's columns, and most column
' getters do the same lazily through FindColumn. Fixed Guids identify the data source and three
' links.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXEnums
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Column definitions, metadata and primary key for the FENSALIX_DataView_DefaultView table;
''' behavior lives in the derived class. The debugger steps over its members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataView_DefaultViewDataTable
        Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataView_DefaultViewRow, FENSALIX_DataView_DefaultViewDataTableAdapter)

	''' <summary>
	''' Each field caches one column object. InitClass fills them, InitVars may re-bind them, and
	''' the lazy getters replace any field that is empty or owned by a different table.
	''' </summary>
	Private columnAppliesTo As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnDataSourceName As FENSALIXDataColumn
	Private columnDataViewID As FENSALIXDataColumn
	Private columnDataViewName As FENSALIXDataColumn
	Private columnDataViewSystemUserID As FENSALIXDataColumn
	Private columnDataViewUserName As FENSALIXDataColumn
	Private columnDefaultViewID As FENSALIXDataColumn
	Private columnIsFixed As FENSALIXDataColumn
	Private columnIsSharedDefaultView As FENSALIXDataColumn
	Private columnIsSharedView As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnReportID As FENSALIXDataColumn
	Private columnSystemUserID As FENSALIXDataColumn
	Private columnUserName As FENSALIXDataColumn
	Private columnViewContext As FENSALIXDataColumn

	''' <summary>
	''' Adds no behavior of its own; the base handler still runs for every column change.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)

	End Sub

	''' <summary>
	''' Friend scope means code outside the assembly reaches this table only through derived
	''' classes. InitClass runs inside the constructor, so no caller sees an instance without its
	''' columns and key.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_DataView_DefaultView")
		Me.InitClass()
	End Sub

	''' <summary>
	''' This is the fixed identifier of this table's data source, supplied to the base through the
	''' override. Each read parses the literal into a new Guid, so callers compare by value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			Return New Guid("72be574c-bb43-4323-87df-89c252469015")
		End Get
	End Property
	''' <summary>
	''' This is the lazy pattern used by twelve of the sixteen getters. When the cached field is
	''' Nothing or its Table is not this instance, the column is looked up by name through
	''' FindColumn and cached again. The result is therefore resolved against the table the caller
	''' actually holds.
	''' </summary>
	Public ReadOnly Property AppliesToColumn() As FENSALIXDataColumn
		Get
			If columnAppliesTo Is Nothing OrElse columnAppliesTo.Table IsNot Me Then
				columnAppliesTo = FindColumn("AppliesTo", True)
			End If
			Return columnAppliesTo
		End Get
	End Property

	''' <summary>
	''' Returns the field as InitClass or InitVars left it, with no re-lookup. DataViewNameColumn,
	''' DefaultViewIDColumn and IsFixedColumn behave the same way.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
		Get
			Return columnDataSourceID
		End Get
	End Property

	Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
		Get
			If columnDataSourceName Is Nothing OrElse columnDataSourceName.Table IsNot Me Then
				columnDataSourceName = FindColumn("DataSourceName", True)
			End If
			Return columnDataSourceName
		End Get
	End Property

	''' <summary>
	''' UpdateDefaultViewFromViewRow_Sub filters on this column together with SystemUserIDColumn, so
	''' both must resolve on a table that was just created by the object factory.
	''' </summary>
	Public ReadOnly Property DataViewIDColumn() As FENSALIXDataColumn
		Get
			If columnDataViewID Is Nothing OrElse columnDataViewID.Table IsNot Me Then
				columnDataViewID = FindColumn("DataViewID", True)
			End If
			Return columnDataViewID
		End Get
	End Property

	Public ReadOnly Property DataViewNameColumn() As FENSALIXDataColumn
		Get
			Return columnDataViewName
		End Get
	End Property

	Public ReadOnly Property DataViewSystemUserIDColumn() As FENSALIXDataColumn
		Get
			If columnDataViewSystemUserID Is Nothing OrElse columnDataViewSystemUserID.Table IsNot Me Then
				columnDataViewSystemUserID = FindColumn("DataViewSystemUserID", True)
			End If
			Return columnDataViewSystemUserID
		End Get
	End Property

	Public ReadOnly Property DataViewUserNameColumn() As FENSALIXDataColumn
		Get
			If columnDataViewUserName Is Nothing OrElse columnDataViewUserName.Table IsNot Me Then
				columnDataViewUserName = FindColumn("DataViewUserName", True)
			End If
			Return columnDataViewUserName
		End Get
	End Property

	''' <summary>
	''' This is the single column of the primary key added in InitClass, and the column
	''' FindByDefaultViewID searches on.
	''' </summary>
	Public ReadOnly Property DefaultViewIDColumn() As FENSALIXDataColumn
		Get
			Return columnDefaultViewID
		End Get
	End Property

	''' <summary>
	''' This Boolean column is required, and the derived class sets it to False on new rows from two
	''' places: CustomDefaultValues and UpdateDefaultViewFromViewRow_Sub.
	''' </summary>
	Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
		Get
			Return columnIsFixed
		End Get
	End Property

	Public ReadOnly Property IsSharedDefaultViewColumn() As FENSALIXDataColumn
		Get
			If columnIsSharedDefaultView Is Nothing OrElse columnIsSharedDefaultView.Table IsNot Me Then
				columnIsSharedDefaultView = FindColumn("IsSharedDefaultView", True)
			End If
			Return columnIsSharedDefaultView
		End Get
	End Property

	Public ReadOnly Property IsSharedViewColumn() As FENSALIXDataColumn
		Get
			If columnIsSharedView Is Nothing OrElse columnIsSharedView.Table IsNot Me Then
				columnIsSharedView = FindColumn("IsSharedView", True)
			End If
			Return columnIsSharedView
		End Get
	End Property

	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
				columnLastModifiedDate = FindColumn("LastModifiedDate", True)
			End If
			Return columnLastModifiedDate
		End Get
	End Property

	Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
		Get
			If columnReportID Is Nothing OrElse columnReportID.Table IsNot Me Then
				columnReportID = FindColumn("ReportID", True)
			End If
			Return columnReportID
		End Get
	End Property

	''' <summary>
	''' The derived class matches this column against either the current user's id or the
	''' shared-view user id, one per pass of UpdateDefaultViewFromViewRow.
	''' </summary>
	Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
		Get
			If columnSystemUserID Is Nothing OrElse columnSystemUserID.Table IsNot Me Then
				columnSystemUserID = FindColumn("SystemUserID", True)
			End If
			Return columnSystemUserID
		End Get
	End Property

	Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
		Get
			If columnUserName Is Nothing OrElse columnUserName.Table IsNot Me Then
				columnUserName = FindColumn("UserName", True)
			End If
			Return columnUserName
		End Get
	End Property

	Public ReadOnly Property ViewContextColumn() As FENSALIXDataColumn
		Get
			If columnViewContext Is Nothing OrElse columnViewContext.Table IsNot Me Then
				columnViewContext = FindColumn("ViewContext", True)
			End If
			Return columnViewContext
		End Get
	End Property


	''' <summary>
	''' Re-binds each cached field to this table's column of the same name and reapplies its
	''' identifier, column type and required flag. MaxLength and AllowDBNull are not set here, so a
	''' re-bound column keeps whatever values it already has.
	''' </summary>
	Public Overrides Sub InitVars()
		' The AppliesTo field alone gates the whole block, so the other fields are re-bound only
		' together with it. When InitClass makes the call, AppliesTo was just added to this table,
		' so the block is skipped.
		If columnAppliesTo.Table IsNot Me Then
			' Columns.Item returns Nothing for a name the collection lacks, hence the null check
			' before each group of assignments. A missing column leaves its field as Nothing, and
			' the lazy getters then fall back to FindColumn.
			columnAppliesTo = CType(Me.Columns.Item("AppliesTo"), FENSALIXDataColumn)
			If columnAppliesTo IsNot Nothing Then
				' Every identifier and required flag here matches what InitClass gives the same
				' column, so a re-bound column carries the same identity as a freshly built one.
				columnAppliesTo.DataSourceColumnID = New Guid("145d0326-eb03-4afb-aa71-ff650ff55410")
				columnAppliesTo.ColumnType = ColumnType.DBColumn
				columnAppliesTo.DBIsRequired = False
			End If

			columnDataSourceID = CType(Me.Columns.Item("DataSourceID"), FENSALIXDataColumn)
			If columnDataSourceID IsNot Nothing Then
				columnDataSourceID.DataSourceColumnID = New Guid("1c78b9b2-7e71-41a7-b409-f0e9faf50818")
				columnDataSourceID.ColumnType = ColumnType.DBColumn
				columnDataSourceID.DBIsRequired = True
			End If

			columnDataSourceName = CType(Me.Columns.Item("DataSourceName"), FENSALIXDataColumn)
			If columnDataSourceName IsNot Nothing Then
				columnDataSourceName.DataSourceColumnID = New Guid("d82bee85-490b-42ee-84d3-bab19422c3f2")
				columnDataSourceName.ColumnType = ColumnType.DBColumn
				columnDataSourceName.DBIsRequired = False
			End If

			columnDataViewID = CType(Me.Columns.Item("DataViewID"), FENSALIXDataColumn)
			If columnDataViewID IsNot Nothing Then
				columnDataViewID.DataSourceColumnID = New Guid("6fb23812-6be2-44a9-ace0-85db6605ffff")
				columnDataViewID.ColumnType = ColumnType.DBColumn
				columnDataViewID.DBIsRequired = False
			End If

			columnDataViewName = CType(Me.Columns.Item("DataViewName"), FENSALIXDataColumn)
			If columnDataViewName IsNot Nothing Then
				columnDataViewName.DataSourceColumnID = New Guid("2b19665b-4749-428c-8933-38a968743c28")
				columnDataViewName.ColumnType = ColumnType.DBColumn
				columnDataViewName.DBIsRequired = False
			End If

			columnDataViewSystemUserID = CType(Me.Columns.Item("DataViewSystemUserID"), FENSALIXDataColumn)
			If columnDataViewSystemUserID IsNot Nothing Then
				columnDataViewSystemUserID.DataSourceColumnID = New Guid("78e13147-cac0-4ea1-b7cd-416b3290b7ba")
				columnDataViewSystemUserID.ColumnType = ColumnType.DBColumn
				columnDataViewSystemUserID.DBIsRequired = False
			End If

			columnDataViewUserName = CType(Me.Columns.Item("DataViewUserName"), FENSALIXDataColumn)
			If columnDataViewUserName IsNot Nothing Then
				columnDataViewUserName.DataSourceColumnID = New Guid("6a8ab5aa-c4b9-40ec-b903-34ec6b32633b")
				columnDataViewUserName.ColumnType = ColumnType.DBColumn
				columnDataViewUserName.DBIsRequired = False
			End If

			columnDefaultViewID = CType(Me.Columns.Item("DefaultViewID"), FENSALIXDataColumn)
			If columnDefaultViewID IsNot Nothing Then
				columnDefaultViewID.DataSourceColumnID = New Guid("1deb15ea-519e-447c-8cf9-32d20894869e")
				columnDefaultViewID.ColumnType = ColumnType.DBColumn
				columnDefaultViewID.DBIsRequired = True
			End If

			columnIsFixed = CType(Me.Columns.Item("IsFixed"), FENSALIXDataColumn)
			If columnIsFixed IsNot Nothing Then
				columnIsFixed.DataSourceColumnID = New Guid("599bd4ee-31d7-42de-9003-36a60f0e8620")
				columnIsFixed.ColumnType = ColumnType.DBColumn
				columnIsFixed.DBIsRequired = True
			End If

			columnIsSharedDefaultView = CType(Me.Columns.Item("IsSharedDefaultView"), FENSALIXDataColumn)
			If columnIsSharedDefaultView IsNot Nothing Then
				columnIsSharedDefaultView.DataSourceColumnID = New Guid("f2a4e67e-b487-498c-812f-12de2c173feb")
				columnIsSharedDefaultView.ColumnType = ColumnType.DBColumn
				columnIsSharedDefaultView.DBIsRequired = False
			End If

			columnIsSharedView = CType(Me.Columns.Item("IsSharedView"), FENSALIXDataColumn)
			If columnIsSharedView IsNot Nothing Then
				columnIsSharedView.DataSourceColumnID = New Guid("32af52dc-8525-4eb3-ae48-0094cc2ced5f")
				columnIsSharedView.ColumnType = ColumnType.DBColumn
				columnIsSharedView.DBIsRequired = False
			End If

			columnLastModifiedDate = CType(Me.Columns.Item("LastModifiedDate"), FENSALIXDataColumn)
			If columnLastModifiedDate IsNot Nothing Then
				columnLastModifiedDate.DataSourceColumnID = New Guid("89967737-055c-4256-8580-e86c9d471829")
				columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				columnLastModifiedDate.DBIsRequired = False
			End If

			columnReportID = CType(Me.Columns.Item("ReportID"), FENSALIXDataColumn)
			If columnReportID IsNot Nothing Then
				columnReportID.DataSourceColumnID = New Guid("a71139a7-cc35-4334-b16e-597d62c0c8cc")
				columnReportID.ColumnType = ColumnType.DBColumn
				columnReportID.DBIsRequired = False
			End If

			columnSystemUserID = CType(Me.Columns.Item("SystemUserID"), FENSALIXDataColumn)
			If columnSystemUserID IsNot Nothing Then
				columnSystemUserID.DataSourceColumnID = New Guid("b0c0784d-21cc-40f6-9ddb-54f9835d1fcb")
				columnSystemUserID.ColumnType = ColumnType.DBColumn
				columnSystemUserID.DBIsRequired = False
			End If

			columnUserName = CType(Me.Columns.Item("UserName"), FENSALIXDataColumn)
			If columnUserName IsNot Nothing Then
				columnUserName.DataSourceColumnID = New Guid("42291e45-6ad2-47e1-9dfb-716460127190")
				columnUserName.ColumnType = ColumnType.DBColumn
				columnUserName.DBIsRequired = False
			End If

			columnViewContext = CType(Me.Columns.Item("ViewContext"), FENSALIXDataColumn)
			If columnViewContext IsNot Nothing Then
				columnViewContext.DataSourceColumnID = New Guid("102f83dc-b090-49fd-b0e0-5862ba24af8f")
				columnViewContext.ColumnType = ColumnType.DBColumn
				columnViewContext.DBIsRequired = False
			End If

		End If
	End Sub

	''' <summary>
	''' Each column is created with its name, .NET type, mapping and identifier, then added to
	''' Columns, and only then configured. It is therefore already owned by this table when its
	''' type, required flag and length are set.
	''' </summary>
	Private Sub InitClass()
		CanRemoveColumnsNotNeeded = True
		columnAppliesTo = New FENSALIXDataColumn("AppliesTo", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("145d0326-eb03-4afb-aa71-ff650ff55410"))
		Columns.Add(columnAppliesTo)
		columnAppliesTo.ColumnType = ColumnType.DBColumn
		columnAppliesTo.DBIsRequired = False
        ' The length limits are 50 here and for DataViewUserName and UserName, 128 for
        ' DataSourceName and ViewContext, and 150 for DataViewName. System.Data rejects a longer
        ' string assigned to such a cell.
        columnAppliesTo.MaxLength = 50

		columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("1c78b9b2-7e71-41a7-b409-f0e9faf50818"))
		Columns.Add(columnDataSourceID)
		columnDataSourceID.ColumnType = ColumnType.DBColumn
		' DBIsRequired is True only for DataSourceID, DefaultViewID and IsFixed.
		' UpdateDefaultViewFromViewRow_Sub sets DataSourceID and IsFixed on every record it
		' creates.
		columnDataSourceID.DBIsRequired = True


		columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("d82bee85-490b-42ee-84d3-bab19422c3f2"))
		Columns.Add(columnDataSourceName)
		columnDataSourceName.ColumnType = ColumnType.DBColumn
		columnDataSourceName.DBIsRequired = False
        columnDataSourceName.MaxLength = 128

		columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6fb23812-6be2-44a9-ace0-85db6605ffff"))
		Columns.Add(columnDataViewID)
		columnDataViewID.ColumnType = ColumnType.DBColumn
		columnDataViewID.DBIsRequired = False


		columnDataViewName = New FENSALIXDataColumn("DataViewName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2b19665b-4749-428c-8933-38a968743c28"))
		Columns.Add(columnDataViewName)
		columnDataViewName.ColumnType = ColumnType.DBColumn
		columnDataViewName.DBIsRequired = False
		columnDataViewName.MaxLength = 150

		columnDataViewSystemUserID = New FENSALIXDataColumn("DataViewSystemUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("78e13147-cac0-4ea1-b7cd-416b3290b7ba"))
		Columns.Add(columnDataViewSystemUserID)
		columnDataViewSystemUserID.ColumnType = ColumnType.DBColumn
		columnDataViewSystemUserID.DBIsRequired = False

		columnDataViewUserName = New FENSALIXDataColumn("DataViewUserName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6a8ab5aa-c4b9-40ec-b903-34ec6b32633b"))
		Columns.Add(columnDataViewUserName)
		columnDataViewUserName.ColumnType = ColumnType.DBColumn
		columnDataViewUserName.DBIsRequired = False
		columnDataViewUserName.MaxLength = 50

		columnDefaultViewID = New FENSALIXDataColumn("DefaultViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("1deb15ea-519e-447c-8cf9-32d20894869e"))
		Columns.Add(columnDefaultViewID)
		columnDefaultViewID.ColumnType = ColumnType.DBColumn
		columnDefaultViewID.DBIsRequired = True
		' DefaultViewID is the only column made non-nullable inside the DataTable itself, in line
		' with its role as the primary key below.
		columnDefaultViewID.AllowDBNull = False

		columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("599bd4ee-31d7-42de-9003-36a60f0e8620"))
		Columns.Add(columnIsFixed)
		columnIsFixed.ColumnType = ColumnType.DBColumn
		columnIsFixed.DBIsRequired = True


		columnIsSharedDefaultView = New FENSALIXDataColumn("IsSharedDefaultView", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("f2a4e67e-b487-498c-812f-12de2c173feb"))
		Columns.Add(columnIsSharedDefaultView)
		columnIsSharedDefaultView.ColumnType = ColumnType.DBColumn
		columnIsSharedDefaultView.DBIsRequired = False


		columnIsSharedView = New FENSALIXDataColumn("IsSharedView", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("32af52dc-8525-4eb3-ae48-0094cc2ced5f"))
		Columns.Add(columnIsSharedView)
		columnIsSharedView.ColumnType = ColumnType.DBColumn
		columnIsSharedView.DBIsRequired = False


		' This is the only date-typed column. Nothing in this table's shown code writes it, so its
		' value comes from loaded data or from other callers.
		columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("89967737-055c-4256-8580-e86c9d471829"))
		Columns.Add(columnLastModifiedDate)
		columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		columnLastModifiedDate.DBIsRequired = False


		columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("a71139a7-cc35-4334-b16e-597d62c0c8cc"))
		Columns.Add(columnReportID)
		columnReportID.ColumnType = ColumnType.DBColumn
		columnReportID.DBIsRequired = False


		columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("b0c0784d-21cc-40f6-9ddb-54f9835d1fcb"))
		Columns.Add(columnSystemUserID)
		columnSystemUserID.ColumnType = ColumnType.DBColumn
		columnSystemUserID.DBIsRequired = False


		columnUserName = New FENSALIXDataColumn("UserName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("42291e45-6ad2-47e1-9dfb-716460127190"))
		Columns.Add(columnUserName)
		columnUserName.ColumnType = ColumnType.DBColumn
		columnUserName.DBIsRequired = False
		columnUserName.MaxLength = 50

		columnViewContext = New FENSALIXDataColumn("ViewContext", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("102f83dc-b090-49fd-b0e0-5862ba24af8f"))
		Columns.Add(columnViewContext)
		columnViewContext.ColumnType = ColumnType.DBColumn
		columnViewContext.DBIsRequired = False
		columnViewContext.MaxLength = 128

		' The final True makes this unique constraint the table's primary key, which Rows.Find in
		' FindByDefaultViewID needs. Adding a second row with an existing DefaultViewID raises a
		' ConstraintException.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataView_DefaultView", New System.Data.DataColumn() {columnDefaultViewID}, True))

		' Runs last, after every field and column exists, so the re-binding check in InitVars
		' finds AppliesTo already owned by this table.
		Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes every row of this table a FENSALIX_DataView_DefaultViewRow, which the typed row
    ''' variables in UpdateDefaultViewFromViewRow_Sub rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Data.DataRowBuilder) As Data.DataRow
        Return New FENSALIX_DataView_DefaultViewRow(builder)
    End Function

    Public Function FindByDefaultViewID(ByVal DefaultViewID As Guid) As FENSALIX_DataView_DefaultViewRow
        ' Rows.Find returns Nothing when no row has that key. The key array holds one value
        ' because the primary key has one column.
        Return CType(Me.Rows.Find(New Object() {DefaultViewID}), FENSALIX_DataView_DefaultViewRow)
    End Function

    ''' <summary>
    ''' These are shared link identifiers, one per relation named by the property. Each read parses
    ''' its literal into a new Guid and needs no table instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataView_DefaultView() As Guid
        Get
            Return New Guid("1242e66f-cf22-44c7-a6a1-63616b2f0054")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_DataView_DefaultViewToFENSALIX_DataView() As Guid
        Get
            Return New Guid("58e6fbbf-dd52-41d7-8fbc-db8c63d0c18c")
        End Get
    End Property

	Public Shared ReadOnly Property LinkFENSALIX_DataView_DefaultViewToFENSALIX_DataSource() As Guid
		Get
			Return New Guid("648a59c5-6c74-4b0f-b33c-cc99ee127246")
		End Get
	End Property

End Class
