'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataView_ConditionalFormattingExpressionDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataView_ConditionalFormattingExpressionRow, FENSALIX_DataView_ConditionalFormattingExpressionDataTableAdapter)

	''' <summary>
	''' The fields hold the FENSALIXDataColumn objects created in InitClass. InitVars can re-point
	''' all fourteen by name, and nine of the column properties below also re-resolve their own
	''' field through FindColumn when it is Nothing or belongs to another table.
	''' </summary>
	Private columnColumnList As FENSALIXDataColumn

	''' <summary>
	''' Key column: the only one given AllowDBNull False, and the sole member of the primary-key
	''' constraint added at the end of InitClass.
	''' </summary>
	Private columnConditionalFormattingExpressionID As FENSALIXDataColumn

	Private columnDataViewID As FENSALIXDataColumn

	''' <summary>
	''' Typed as Byte in InitClass, so stored values lie between 0 and 255.
	''' </summary>
	Private columnExpressionOrder As FENSALIXDataColumn

	Private columnFilterDataViewID As FENSALIXDataColumn

	Private columnFilterDisplayText As FENSALIXDataColumn

	Private columnFormatID As FENSALIXDataColumn

	''' <summary>
	''' This column is marked DBIsRequired, but unlike the ID column it gets no AllowDBNull
	''' assignment in InitClass; the three TextIs* columns are set up the same way.
	''' </summary>
	Private columnIsUserEditable As FENSALIXDataColumn

	Private columnLastModifiedDate As FENSALIXDataColumn

	''' <summary>
	''' TextBackColour and TextFontColour are Integer columns, and each row exposes them as
	''' Nullable(Of Integer).
	''' </summary>
	Private columnTextBackColour As FENSALIXDataColumn

	Private columnTextFontColour As FENSALIXDataColumn

	Private columnTextIsBold As FENSALIXDataColumn

	Private columnTextIsItalic As FENSALIXDataColumn

	Private columnTextIsUnderline As FENSALIXDataColumn
	
	''' <summary>
	''' Forwards every column-change event unchanged, so behaviour on a change is whatever the base
	''' table does.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub
	
	''' <summary>
	''' Friend, so only code in the same assembly can create the table. The base constructor
	''' receives the table name first, then InitClass adds the columns, primary key and metadata.
	''' </summary>
	Friend Sub New()
		MyBase.New("CCC_DataView_ConditionalFormattingExpression")
		InitClass
	End Sub
	
	''' <summary>
	''' Returns the same GUID each time, parsed anew from a constant string on every call.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New Guid("10ac89e9-91db-415e-b06f-7f9b07d9553c")
		End Get
	End Property
	
	''' <summary>
	''' If the cached column is Nothing, or belongs to a different table, it is looked up again by
	''' name through FindColumn and re-cached. Callers then get this table's column, as far as
	''' FindColumn finds one. DataViewID, ExpressionOrder, FilterDataViewID, FilterDisplayText,
	''' FormatID, LastModifiedDate, TextBackColour and TextFontColour work the same way.
	''' </summary>
	Public ReadOnly Property ColumnListColumn() As FENSALIXDataColumn
		Get
			' Table IsNot Me compares references, so a same-named column in a different table
			' instance still triggers the lookup.
			If ((Me.columnColumnList Is Nothing) _
						OrElse (Me.columnColumnList.Table IsNot Me)) Then
				Me.columnColumnList = MyBase.FindColumn("ColumnList", True)
				
			End If
			Return Me.columnColumnList
		End Get
	End Property
	
	''' <summary>
	''' Returns the field as it stands, with no FindColumn fallback, so its value depends on
	''' InitClass or InitVars having set it. IsUserEditable, TextIsBold, TextIsItalic and
	''' TextIsUnderline work the same way.
	''' </summary>
	Public ReadOnly Property ConditionalFormattingExpressionIDColumn() As FENSALIXDataColumn
		Get
			Return Me.columnConditionalFormattingExpressionID
		End Get
	End Property
	
	Public ReadOnly Property DataViewIDColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnDataViewID Is Nothing) _
						OrElse (Me.columnDataViewID.Table IsNot Me)) Then
				Me.columnDataViewID = MyBase.FindColumn("DataViewID", True)
				
			End If
			Return Me.columnDataViewID
		End Get
	End Property
	
	Public ReadOnly Property ExpressionOrderColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnExpressionOrder Is Nothing) _
						OrElse (Me.columnExpressionOrder.Table IsNot Me)) Then
				Me.columnExpressionOrder = MyBase.FindColumn("ExpressionOrder", True)
				
			End If
			Return Me.columnExpressionOrder
		End Get
	End Property
	
	Public ReadOnly Property FilterDataViewIDColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnFilterDataViewID Is Nothing) _
						OrElse (Me.columnFilterDataViewID.Table IsNot Me)) Then
				Me.columnFilterDataViewID = MyBase.FindColumn("FilterDataViewID", True)
				
			End If
			Return Me.columnFilterDataViewID
		End Get
	End Property
	
	Public ReadOnly Property FilterDisplayTextColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnFilterDisplayText Is Nothing) _
						OrElse (Me.columnFilterDisplayText.Table IsNot Me)) Then
				Me.columnFilterDisplayText = MyBase.FindColumn("FilterDisplayText", True)
				
			End If
			Return Me.columnFilterDisplayText
		End Get
	End Property
	
	Public ReadOnly Property FormatIDColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnFormatID Is Nothing) _
						OrElse (Me.columnFormatID.Table IsNot Me)) Then
				Me.columnFormatID = MyBase.FindColumn("FormatID", True)
				
			End If
			Return Me.columnFormatID
		End Get
	End Property
	
	Public ReadOnly Property IsUserEditableColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsUserEditable
		End Get
	End Property
	
	''' <summary>
	''' Row.LastModifiedDate reads through this accessor, so a cached column from another table is
	''' replaced before the value is fetched.
	''' </summary>
	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnLastModifiedDate Is Nothing) _
						OrElse (Me.columnLastModifiedDate.Table IsNot Me)) Then
				Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
				
			End If
			Return Me.columnLastModifiedDate
		End Get
	End Property
	
	Public ReadOnly Property TextBackColourColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnTextBackColour Is Nothing) _
						OrElse (Me.columnTextBackColour.Table IsNot Me)) Then
				Me.columnTextBackColour = MyBase.FindColumn("TextBackColour", True)
				
			End If
			Return Me.columnTextBackColour
		End Get
	End Property
	
	Public ReadOnly Property TextFontColourColumn() As FENSALIXDataColumn
		Get
			If ((Me.columnTextFontColour Is Nothing) _
						OrElse (Me.columnTextFontColour.Table IsNot Me)) Then
				Me.columnTextFontColour = MyBase.FindColumn("TextFontColour", True)
				
			End If
			Return Me.columnTextFontColour
		End Get
	End Property
	
	Public ReadOnly Property TextIsBoldColumn() As FENSALIXDataColumn
		Get
			Return Me.columnTextIsBold
		End Get
	End Property
	
	Public ReadOnly Property TextIsItalicColumn() As FENSALIXDataColumn
		Get
			Return Me.columnTextIsItalic
		End Get
	End Property
	
	Public ReadOnly Property TextIsUnderlineColumn() As FENSALIXDataColumn
		Get
			Return Me.columnTextIsUnderline
		End Get
	End Property
	
	''' <summary>
	''' Re-binds each cached field to the column of the same name in this table's Columns collection
	''' and reapplies its data-source GUID, ColumnType and DBIsRequired. These values must match
	''' InitClass column by column, or a column would carry different metadata depending on which
	''' path last set it.
	''' </summary>
	Public Overrides Sub InitVars()
		' Only the ColumnList column is checked. When it still belongs to this table, the whole
		' method does nothing, as happens on the call from InitClass, and the other thirteen
		' fields are left as they are with it.
		If (Me.columnColumnList.Table IsNot Me) Then
			' Columns(name) returns Nothing when no column has that name, and the IsNot
			' Nothing check then skips the metadata. DirectCast throws InvalidCastException if
			' the column exists but is not a FENSALIXDataColumn.
			Me.columnColumnList = DirectCast(MyBase.Columns("ColumnList"),FENSALIXDataColumn)
			If (Me.columnColumnList IsNot Nothing) Then
				' Same GUID as the one passed to the constructor in InitClass.
				Me.columnColumnList.DataSourceColumnID = New Guid("ed3f7a89-0955-4de1-a44f-4044697c03e5")
				Me.columnColumnList.ColumnType = ColumnType.DBColumn
				Me.columnColumnList.DBIsRequired = False
			End If
			
			' DBIsRequired True here matches InitClass, where this key column also gets
			' AllowDBNull False.
			Me.columnConditionalFormattingExpressionID = DirectCast(MyBase.Columns("ConditionalFormattingExpressionID"),FENSALIXDataColumn)
			If (Me.columnConditionalFormattingExpressionID IsNot Nothing) Then
				Me.columnConditionalFormattingExpressionID.DataSourceColumnID = New Guid("9ac3aa8c-9a4f-4377-8719-8dd37dd60d2f")
				Me.columnConditionalFormattingExpressionID.ColumnType = ColumnType.DBColumn
				Me.columnConditionalFormattingExpressionID.DBIsRequired = True
			End If
			
			Me.columnDataViewID = DirectCast(MyBase.Columns("DataViewID"),FENSALIXDataColumn)
			If (Me.columnDataViewID IsNot Nothing) Then
				Me.columnDataViewID.DataSourceColumnID = New Guid("cde8b365-c423-44d3-8b95-40ee1f757bd7")
				Me.columnDataViewID.ColumnType = ColumnType.DBColumn
				Me.columnDataViewID.DBIsRequired = False
			End If
			
			' A lookup that finds no ExpressionOrder column leaves the field Nothing, and
			' ExpressionOrderColumn then retries through FindColumn on its next read.
			Me.columnExpressionOrder = DirectCast(MyBase.Columns("ExpressionOrder"),FENSALIXDataColumn)
			If (Me.columnExpressionOrder IsNot Nothing) Then
				Me.columnExpressionOrder.DataSourceColumnID = New Guid("6925be41-7a8f-4bc0-a642-0a232e644c2b")
				Me.columnExpressionOrder.ColumnType = ColumnType.DBColumn
				Me.columnExpressionOrder.DBIsRequired = False
			End If
			
			Me.columnFilterDataViewID = DirectCast(MyBase.Columns("FilterDataViewID"),FENSALIXDataColumn)
			If (Me.columnFilterDataViewID IsNot Nothing) Then
				Me.columnFilterDataViewID.DataSourceColumnID = New Guid("41a7cf02-8b32-44f3-b9e5-1e17f5b56f26")
				Me.columnFilterDataViewID.ColumnType = ColumnType.DBColumn
				Me.columnFilterDataViewID.DBIsRequired = False
			End If
			
			Me.columnFilterDisplayText = DirectCast(MyBase.Columns("FilterDisplayText"),FENSALIXDataColumn)
			If (Me.columnFilterDisplayText IsNot Nothing) Then
				Me.columnFilterDisplayText.DataSourceColumnID = New Guid("8d0862d8-aca8-4b63-9a96-892d0e3cb50e")
				Me.columnFilterDisplayText.ColumnType = ColumnType.DBColumn
				Me.columnFilterDisplayText.DBIsRequired = False
			End If
			
			Me.columnFormatID = DirectCast(MyBase.Columns("FormatID"),FENSALIXDataColumn)
			If (Me.columnFormatID IsNot Nothing) Then
				Me.columnFormatID.DataSourceColumnID = New Guid("9f5ab32d-11db-4d92-b148-cb14bd122726")
				Me.columnFormatID.ColumnType = ColumnType.DBColumn
				Me.columnFormatID.DBIsRequired = False
			End If
			
			' IsUserEditableColumn has no FindColumn fallback. If this lookup yields Nothing, the
			' field stays Nothing and the row's IsUserEditable property passes Nothing on as its
			' column.
			Me.columnIsUserEditable = DirectCast(MyBase.Columns("IsUserEditable"),FENSALIXDataColumn)
			If (Me.columnIsUserEditable IsNot Nothing) Then
				Me.columnIsUserEditable.DataSourceColumnID = New Guid("22cbc62e-e8ca-4d5d-8b62-45e983d2affb")
				Me.columnIsUserEditable.ColumnType = ColumnType.DBColumn
				Me.columnIsUserEditable.DBIsRequired = True
			End If
			
			Me.columnLastModifiedDate = DirectCast(MyBase.Columns("LastModifiedDate"),FENSALIXDataColumn)
			If (Me.columnLastModifiedDate IsNot Nothing) Then
				Me.columnLastModifiedDate.DataSourceColumnID = New Guid("f054c4b1-8b0c-4ee1-80b4-52b7423a2a57")
				Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedDate.DBIsRequired = False
			End If
			
			Me.columnTextBackColour = DirectCast(MyBase.Columns("TextBackColour"),FENSALIXDataColumn)
			If (Me.columnTextBackColour IsNot Nothing) Then
				Me.columnTextBackColour.DataSourceColumnID = New Guid("ea0e994b-2620-44c5-8315-41d58cd86c2a")
				Me.columnTextBackColour.ColumnType = ColumnType.DBColumn
				Me.columnTextBackColour.DBIsRequired = False
			End If
			
			Me.columnTextFontColour = DirectCast(MyBase.Columns("TextFontColour"),FENSALIXDataColumn)
			If (Me.columnTextFontColour IsNot Nothing) Then
				Me.columnTextFontColour.DataSourceColumnID = New Guid("525e6103-1767-47f5-94b7-397d2563d593")
				Me.columnTextFontColour.ColumnType = ColumnType.DBColumn
				Me.columnTextFontColour.DBIsRequired = False
			End If
			
			' The three text-style flags and IsUserEditable are the table's four Boolean columns,
			' and all four are marked DBIsRequired.
			Me.columnTextIsBold = DirectCast(MyBase.Columns("TextIsBold"),FENSALIXDataColumn)
			If (Me.columnTextIsBold IsNot Nothing) Then
				Me.columnTextIsBold.DataSourceColumnID = New Guid("ae7ed716-fb44-4d46-ade1-e99c2292b9c6")
				Me.columnTextIsBold.ColumnType = ColumnType.DBColumn
				Me.columnTextIsBold.DBIsRequired = True
			End If
			
			Me.columnTextIsItalic = DirectCast(MyBase.Columns("TextIsItalic"),FENSALIXDataColumn)
			If (Me.columnTextIsItalic IsNot Nothing) Then
				Me.columnTextIsItalic.DataSourceColumnID = New Guid("92fb25a4-e672-4048-a0f8-9fe8cc1cee4f")
				Me.columnTextIsItalic.ColumnType = ColumnType.DBColumn
				Me.columnTextIsItalic.DBIsRequired = True
			End If
			
			Me.columnTextIsUnderline = DirectCast(MyBase.Columns("TextIsUnderline"),FENSALIXDataColumn)
			If (Me.columnTextIsUnderline IsNot Nothing) Then
				Me.columnTextIsUnderline.DataSourceColumnID = New Guid("c7815d3c-13cf-49e7-ab98-e049221817ca")
				Me.columnTextIsUnderline.ColumnType = ColumnType.DBColumn
				Me.columnTextIsUnderline.DBIsRequired = True
			End If
			
		End If
	End Sub
	
	''' <summary>
	''' Builds the schema once, from the constructor. Each column is created with its name, .NET
	''' type, data-source GUID and Element mapping, added to Columns, then tagged with ColumnType
	''' and DBIsRequired. The order of adding is the order in the Columns collection, so ordinal
	''' access depends on it.
	''' </summary>
	Private Sub InitClass()
		' Set before any column is added.
		Me.CanRemoveColumnsNotNeeded = True
		Me.columnColumnList = New FENSALIXDataColumn("ColumnList", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("ed3f7a89-0955-4de1-a44f-4044697c03e5"))
		' The column is added before ColumnType and DBIsRequired are set, so it already belongs to
		' this table when those values are assigned.
		MyBase.Columns.Add(Me.columnColumnList)
		Me.columnColumnList.ColumnType = ColumnType.DBColumn
		Me.columnColumnList.DBIsRequired = False
		Me.columnConditionalFormattingExpressionID = New FENSALIXDataColumn("ConditionalFormattingExpressionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("9ac3aa8c-9a4f-4377-8719-8dd37dd60d2f"))
		MyBase.Columns.Add(Me.columnConditionalFormattingExpressionID)
		Me.columnConditionalFormattingExpressionID.ColumnType = ColumnType.DBColumn
		Me.columnConditionalFormattingExpressionID.DBIsRequired = True
		' Only this column forbids DBNull at the DataTable level. Storing DBNull in it, or adding
		' a row that has no ID value, raises NoNullAllowedException.
		Me.columnConditionalFormattingExpressionID.AllowDBNull = false
		Me.columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("cde8b365-c423-44d3-8b95-40ee1f757bd7"))
		MyBase.Columns.Add(Me.columnDataViewID)
		Me.columnDataViewID.ColumnType = ColumnType.DBColumn
		Me.columnDataViewID.DBIsRequired = False
		' Byte column: for example 3 is stored as 3, while 256 lies outside the type's 0 to 255
		' range.
		Me.columnExpressionOrder = New FENSALIXDataColumn("ExpressionOrder", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("6925be41-7a8f-4bc0-a642-0a232e644c2b"))
		MyBase.Columns.Add(Me.columnExpressionOrder)
		Me.columnExpressionOrder.ColumnType = ColumnType.DBColumn
		Me.columnExpressionOrder.DBIsRequired = False
		Me.columnFilterDataViewID = New FENSALIXDataColumn("FilterDataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("41a7cf02-8b32-44f3-b9e5-1e17f5b56f26"))
		MyBase.Columns.Add(Me.columnFilterDataViewID)
		Me.columnFilterDataViewID.ColumnType = ColumnType.DBColumn
		Me.columnFilterDataViewID.DBIsRequired = False
		Me.columnFilterDisplayText = New FENSALIXDataColumn("FilterDisplayText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8d0862d8-aca8-4b63-9a96-892d0e3cb50e"))
		MyBase.Columns.Add(Me.columnFilterDisplayText)
		Me.columnFilterDisplayText.ColumnType = ColumnType.DBColumn
		Me.columnFilterDisplayText.DBIsRequired = False
		Me.columnFormatID = New FENSALIXDataColumn("FormatID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("9f5ab32d-11db-4d92-b148-cb14bd122726"))
		MyBase.Columns.Add(Me.columnFormatID)
		Me.columnFormatID.ColumnType = ColumnType.DBColumn
		Me.columnFormatID.DBIsRequired = False
		Me.columnIsUserEditable = New FENSALIXDataColumn("IsUserEditable", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("22cbc62e-e8ca-4d5d-8b62-45e983d2affb"))
		MyBase.Columns.Add(Me.columnIsUserEditable)
		Me.columnIsUserEditable.ColumnType = ColumnType.DBColumn
		Me.columnIsUserEditable.DBIsRequired = True
		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("f054c4b1-8b0c-4ee1-80b4-52b7423a2a57"))
		MyBase.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedDate.DBIsRequired = False
		' Both colour columns are created as Integer.
		Me.columnTextBackColour = New FENSALIXDataColumn("TextBackColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("ea0e994b-2620-44c5-8315-41d58cd86c2a"))
		MyBase.Columns.Add(Me.columnTextBackColour)
		Me.columnTextBackColour.ColumnType = ColumnType.DBColumn
		Me.columnTextBackColour.DBIsRequired = False
		Me.columnTextFontColour = New FENSALIXDataColumn("TextFontColour", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("525e6103-1767-47f5-94b7-397d2563d593"))
		MyBase.Columns.Add(Me.columnTextFontColour)
		Me.columnTextFontColour.ColumnType = ColumnType.DBColumn
		Me.columnTextFontColour.DBIsRequired = False
		Me.columnTextIsBold = New FENSALIXDataColumn("TextIsBold", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("ae7ed716-fb44-4d46-ade1-e99c2292b9c6"))
		MyBase.Columns.Add(Me.columnTextIsBold)
		Me.columnTextIsBold.ColumnType = ColumnType.DBColumn
		Me.columnTextIsBold.DBIsRequired = True
		Me.columnTextIsItalic = New FENSALIXDataColumn("TextIsItalic", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("92fb25a4-e672-4048-a0f8-9fe8cc1cee4f"))
		MyBase.Columns.Add(Me.columnTextIsItalic)
		Me.columnTextIsItalic.ColumnType = ColumnType.DBColumn
		Me.columnTextIsItalic.DBIsRequired = True
		Me.columnTextIsUnderline = New FENSALIXDataColumn("TextIsUnderline", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("c7815d3c-13cf-49e7-ab98-e049221817ca"))
		MyBase.Columns.Add(Me.columnTextIsUnderline)
		Me.columnTextIsUnderline.ColumnType = ColumnType.DBColumn
		Me.columnTextIsUnderline.DBIsRequired = True
		' The True argument makes this unique constraint the table's primary key, which Rows.Find
		' in FindByConditionalFormattingExpressionID relies on. Adding a second row with an ID
		' already present raises ConstraintException.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataView_ConditionalFormattingExpression", New System.Data.DataColumn() {Me.columnConditionalFormattingExpressionID}, true))
		' Must come last, because InitVars dereferences columnColumnList.Table and so needs the
		' field set first. Every column now belongs to this table, so the guarded block in
		' InitVars is skipped on this call.
		Me.InitVars
	End Sub
	
	''' <summary>
	''' DataTable calls this for each new row, so NewRow and loaded rows come back as
	''' FENSALIX_DataView_ConditionalFormattingExpressionRow instances.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New FENSALIX_DataView_ConditionalFormattingExpressionRow(builder)
	End Function
	
	''' <summary>
	''' Looks the row up through the primary key set in InitClass and returns Nothing when no row
	''' has the given ID. DirectCast of Nothing yields Nothing rather than throwing.
	''' </summary>
	Public Function FindByConditionalFormattingExpressionID(ConditionalFormattingExpressionID As System.Guid) As FENSALIX_DataView_ConditionalFormattingExpressionRow
		' The cast holds because DataTable creates its rows through NewRowFromBuilder, which
		' returns the typed row class.
		Return DirectCast(Me.Rows.Find(New Object() {ConditionalFormattingExpressionID}),FENSALIX_DataView_ConditionalFormattingExpressionRow)
	End Function
	
	''' <summary>
	''' Shared, so no table instance is needed, and each call parses the same constant GUID.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_DataView_ConditionalFormattingExpressionToFENSALIX_DataView() As System.Guid
		Get
			Return New Guid("7da3e18c-d4cd-408a-97cf-94007113ab1b")
		End Get
	End Property
	
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataView_ConditionalFormattingExpressionRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_ConditionalFormattingExpressionDataTable)
	
	''' <summary>
	''' Called by the table's NewRowFromBuilder with the DataRowBuilder that DataTable supplies.
	''' DataTable supplies that builder, since code outside System.Data cannot construct one.
	''' </summary>
	Protected Friend Sub New(rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub
	
	''' <summary>
	''' String columns are exposed as plain String, unlike the value-type columns, which all come
	''' back as Nullable.
	''' </summary>
	Public Property ColumnList() As String
		Get
			' MyBase.Table is the typed table, so ColumnListColumn runs its FindColumn fallback
			' before the item is read.
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.ColumnListColumn))
		End Get
		Set
			' The value goes to the library helper together with the row and the resolved column,
			' and the same three arguments are used by every setter here.
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.ColumnListColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' Exposed as Nullable even though the column rejects DBNull. Every typed getter passes the
	''' raw item through FENSALIXDataTypeConverter, and every setter writes through
	''' FENSALIXDataSetLibrary.SetRowItemData, not through the DataRow indexer.
	''' </summary>
	Public Property ConditionalFormattingExpressionID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(MyBase.Table.ConditionalFormattingExpressionIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.ConditionalFormattingExpressionIDColumn,value)
		End Set
	End Property
	
	Public Property DataViewID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(MyBase.Table.DataViewIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.DataViewIDColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' Nullable(Of Byte) lets callers pass Nothing. The Nullable value itself is handed to
	''' SetRowItemData, so how Nothing is stored is decided by that library.
	''' </summary>
	Public Property ExpressionOrder() As System.Nullable(Of Byte)
		Get
			' The type argument given to the converter is the property's own type, as in every
			' getter here, so changing a column's type in InitClass means changing it here as
			' well.
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Byte))(Me.GetItemData(MyBase.Table.ExpressionOrderColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.ExpressionOrderColumn,value)
		End Set
	End Property
	
	Public Property FilterDataViewID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(MyBase.Table.FilterDataViewIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.FilterDataViewIDColumn,value)
		End Set
	End Property
	
	Public Property FilterDisplayText() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.FilterDisplayTextColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.FilterDisplayTextColumn,value)
		End Set
	End Property
	
	Public Property FormatID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(MyBase.Table.FormatIDColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.FormatIDColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' Reads through IsUserEditableColumn, which returns its cached field without a lookup, so this
	''' depends on InitClass or InitVars having set that field.
	''' </summary>
	Public Property IsUserEditable() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(MyBase.Table.IsUserEditableColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.IsUserEditableColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' Read and written like any other column, and nothing in this row class updates it
	''' automatically.
	''' </summary>
	Public Property LastModifiedDate() As System.Nullable(Of Date)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(MyBase.Table.LastModifiedDateColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.LastModifiedDateColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' The converter's type argument here is Nullable(Of Integer), matching the Integer type the
	''' column is created with in InitClass.
	''' </summary>
	Public Property TextBackColour() As System.Nullable(Of Integer)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(MyBase.Table.TextBackColourColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.TextBackColourColumn,value)
		End Set
	End Property
	
	Public Property TextFontColour() As System.Nullable(Of Integer)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(MyBase.Table.TextFontColourColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.TextFontColourColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' TextIsBold, TextIsItalic and TextIsUnderline read through column properties that have no
	''' FindColumn fallback.
	''' </summary>
	Public Property TextIsBold() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(MyBase.Table.TextIsBoldColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.TextIsBoldColumn,value)
		End Set
	End Property
	
	Public Property TextIsItalic() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(MyBase.Table.TextIsItalicColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.TextIsItalicColumn,value)
		End Set
	End Property
	
	''' <summary>
	''' Last of the fourteen properties. Each maps one-to-one to a column created in InitClass, in
	''' the same order.
	''' </summary>
	Public Property TextIsUnderline() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(MyBase.Table.TextIsUnderlineColumn))
		End Get
		Set
			FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.TextIsUnderlineColumn,value)
		End Set
	End Property
	
End Class
