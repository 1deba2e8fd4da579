' Defines the Category table schema and its typed row. The constructor names the table and calls
' InitClass, which adds six columns with database metadata, makes CategoryID the primary key and
' then calls InitVars. Most column accessors return cached fields, but DataSourceIDColumn and
' LastModifiedDateColumn look their column up by name whenever the cached field is empty or owned
' by another table. Row properties go through these accessors, so both lookups also serve every
' read and write of those two cells.
Option Compare Binary
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions

''' <summary>
''' Base typed table for FENSALIX_Category, keyed on the Guid CategoryID.
''' FENSALIX_CategoryDataTable adds the comma rule, the name lookups and the defaults.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class baseFENSALIX_CategoryDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_CategoryRow, FENSALIX_CategoryDataTableAdapter)

	''' <summary>
	''' Cached column references; InitClass sets them, and InitVars or the two lazy accessors
	''' re-bind them.
	''' </summary>
	Private columnCategory As FENSALIXDataColumn
	Private columnCategoryID As FENSALIXDataColumn
	Private columnDataSource As FENSALIXDataColumn
	Private columnDataSourceID As FENSALIXDataColumn
	Private columnIsTemporary As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn

	''' <summary>
	''' Fixed identifier of this table type. FindTopCategories filters categories on the
	''' DataSourceID of whatever table it is given.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("1720a21c-8b5c-4eeb-ad76-baa47ba52182")
		End Get
	End Property

#Region "Table creation and initialization"
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' The name passed to the base must stay "FENSALIX_Category". InitClass then builds the six
	''' columns and the key.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_Category")
		InitClass()
	End Sub

	Public ReadOnly Property CategoryColumn() As FENSALIXDataColumn
		Get
			Return columnCategory
		End Get
	End Property

	Public ReadOnly Property CategoryIDColumn() As FENSALIXDataColumn
		Get
			Return columnCategoryID
		End Get
	End Property

	Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
		Get
			Return columnDataSource
		End Get
	End Property

	Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
		Get
			' Looks the column up by name when the field is Nothing or belongs to another table,
			' then caches the result back into the field.
			If Me.columnDataSourceID Is Nothing OrElse Not Me.columnDataSourceID.Table Is Me Then
				Me.columnDataSourceID = FindColumn("DataSourceID", True)
			End If
			Return Me.columnDataSourceID
		End Get
	End Property

	Public ReadOnly Property IsTemporaryColumn() As FENSALIXDataColumn
		Get
			Return columnIsTemporary
		End Get
	End Property

	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			' Same lazy re-resolution as DataSourceIDColumn.
			If Me.columnLastModifiedDate Is Nothing OrElse Not Me.columnLastModifiedDate.Table Is Me Then
				Me.columnLastModifiedDate = FindColumn("LastModifiedDate", True)
			End If
			Return Me.columnLastModifiedDate
		End Get
	End Property

	Public Overrides Sub InitVars()
		' Only the Category column's owner is tested; when it is another table, all six fields are
		' looked up again by name and their metadata reapplied. Right after InitClass the test is
		' false, so nothing happens.
		If Not (columnCategory.Table Is Me) Then
			columnCategory = DirectCast(Columns("Category"), FENSALIXDataColumn)
			If Not (columnCategory Is Nothing) Then
				columnCategory.DataSourceColumnID = New System.Guid("d6e93eee-8bef-445b-b847-939f57776540")
				columnCategory.ColumnType = ColumnType.DBColumn
				columnCategory.DBIsRequired = True
			End If
			columnCategoryID = DirectCast(Columns("CategoryID"), FENSALIXDataColumn)
			If Not (columnCategoryID Is Nothing) Then
				columnCategoryID.DataSourceColumnID = New System.Guid("3915840b-a9ec-4a76-9680-9e5896b0412c")
				columnCategoryID.ColumnType = ColumnType.DBColumn
				columnCategoryID.DBIsRequired = True
			End If
			columnDataSource = DirectCast(Columns("DataSource"), FENSALIXDataColumn)
			If Not (columnDataSource Is Nothing) Then
				columnDataSource.DataSourceColumnID = New System.Guid("bfc4d3ce-aa5d-4995-b332-17a03c7647d6")
				columnDataSource.ColumnType = ColumnType.DBColumn
				' DataSource, DataSourceID and LastModifiedDate are marked not required, while
				' Category, CategoryID and IsTemporary are required.
				columnDataSource.DBIsRequired = False
			End If
			columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
			If Not (columnDataSourceID Is Nothing) Then
				columnDataSourceID.DataSourceColumnID = New System.Guid("d1938f4c-9770-4385-b8aa-f5d3668f6318")
				columnDataSourceID.ColumnType = ColumnType.DBColumn
				columnDataSourceID.DBIsRequired = False
			End If
			columnIsTemporary = DirectCast(Columns("IsTemporary"), FENSALIXDataColumn)
			If Not (columnIsTemporary Is Nothing) Then
				columnIsTemporary.DataSourceColumnID = New System.Guid("a2b67a01-9684-42f3-ab9b-9213116857c6")
				columnIsTemporary.ColumnType = ColumnType.DBColumn
				columnIsTemporary.DBIsRequired = True
			End If
			columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
			If Not (columnLastModifiedDate Is Nothing) Then
				columnLastModifiedDate.DataSourceColumnID = New System.Guid("39f43950-827a-44e3-82c2-739d4ba0a881")
				columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				columnLastModifiedDate.DBIsRequired = False
			End If
		End If
	End Sub

	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True
		columnCategory = New FENSALIXDataColumn("Category", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d6e93eee-8bef-445b-b847-939f57776540"))
		Columns.Add(columnCategory)
		columnCategory.ColumnType = ColumnType.DBColumn
		columnCategory.DBIsRequired = True
		' Category is limited to 50 characters and DataSource to 128. The ban on commas in
		' Category is enforced by the derived table's validation, not here.
		columnCategory.MaxLength = 50
		columnCategoryID = New FENSALIXDataColumn("CategoryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("3915840b-a9ec-4a76-9680-9e5896b0412c"))
		Columns.Add(columnCategoryID)
		columnCategoryID.ColumnType = ColumnType.DBColumn
		columnCategoryID.DBIsRequired = True
		' CategoryID is the only column that rejects DBNull.
		columnCategoryID.AllowDBNull = False
		columnDataSource = New FENSALIXDataColumn("DataSource", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("bfc4d3ce-aa5d-4995-b332-17a03c7647d6"))
		Columns.Add(columnDataSource)
		columnDataSource.ColumnType = ColumnType.DBColumn
		columnDataSource.DBIsRequired = False
		columnDataSource.MaxLength = 128
		columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d1938f4c-9770-4385-b8aa-f5d3668f6318"))
		Columns.Add(columnDataSourceID)
		columnDataSourceID.ColumnType = ColumnType.DBColumn
		columnDataSourceID.DBIsRequired = False
		columnIsTemporary = New FENSALIXDataColumn("IsTemporary", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a2b67a01-9684-42f3-ab9b-9213116857c6"))
		Columns.Add(columnIsTemporary)
		columnIsTemporary.ColumnType = ColumnType.DBColumn
		' IsTemporary is required here, and the derived table's CustomDefaultValues gives new rows
		' False.
		columnIsTemporary.DBIsRequired = True
		columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("39f43950-827a-44e3-82c2-739d4ba0a881"))
		Columns.Add(columnLastModifiedDate)
		columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		columnLastModifiedDate.DBIsRequired = False
		' The True argument makes CategoryID the primary key, which FindByCategoryID's Rows.Find
		' needs.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Category", New System.Data.DataColumn() {columnCategoryID}, True))
		InitVars()
	End Sub

	''' <summary>
	''' Makes the table create FENSALIX_CategoryRow instances, which lets the typed casts in the
	''' find methods and LINQ queries succeed.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_CategoryRow(builder)
	End Function

	Public Function FindByCategoryID(ByVal CategoryID As Guid) As FENSALIX_CategoryRow
		' Guid key lookup; returns Nothing when no row has that ID.
		Return DirectCast(Rows.Find(New Object() {CategoryID}), FENSALIX_CategoryRow)
	End Function
#End Region


End Class

''' <summary>
''' Typed row for FENSALIX_Category. Each property reads its column through
''' FENSALIXDataTypeConverter and writes through SetRowItemData.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class FENSALIX_CategoryRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_CategoryDataTable)

	''' <summary>
	''' DataRowBuilder has no public constructor, so these rows come from the table's row-creation
	''' path.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub

	Public Property Category() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoryColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.CategoryColumn, value)
		End Set
	End Property

	Public Property CategoryID() As System.Nullable(Of Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(GetItemData(Table.CategoryIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Guid))
			SetRowItemData(Me, Table.CategoryIDColumn, value)
		End Set
	End Property

	Public Property DataSource() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceColumn))
		End Get
		Set(ByVal value As String)
			SetRowItemData(Me, Table.DataSourceColumn, value)
		End Set
	End Property

	Public Property DataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			SetRowItemData(Me, Table.DataSourceIDColumn, value)
		End Set
	End Property

	''' <summary>
	''' Nullable(Of Boolean), so reads return Nothing when the cell is unset, although new rows get
	''' False from the derived table's defaults.
	''' </summary>
	Public Property IsTemporary() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsTemporaryColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			SetRowItemData(Me, Table.IsTemporaryColumn, value)
		End Set
	End Property

	''' <summary>
	''' Reads and writes through the lazily resolved LastModifiedDateColumn accessor, so it keeps
	''' working after that column's cached field has been re-bound.
	''' </summary>
	Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.DateTime))
			SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

End Class
