' Builds the in-memory table named CCC_Document with 21 typed columns and a primary key on
' DocumentID. The constructor names the table and calls InitClass. InitClass looks up or creates
' each column, sets its metadata, adds the key constraint and then calls InitVars. InitVars
' rebinds the cached column fields by name when the Body field no longer belongs to this table.
' Most column properties re-resolve their own field on demand, and rows are produced as
' CCC_DocumentRow and found by DocumentID through that key.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes
''' <summary>
''' Typed table for document rows; DebuggerStepThrough makes the debugger step over this class's
''' code rather than into it, so breakpoints are needed to stop inside these members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_DocumentDataTable
	Inherits FENSALIXTypedDataTableBase(Of CCC_DocumentRow, CCC_DocumentDataTableAdapter)
	
	''' <summary>
	''' Cached references to each column: InitClass fills them, InitVars rebinds them, and most
	''' property getters below refresh them when they no longer point at a column of this table.
	''' </summary>
	Private columnBody As CCCDataColumn
	Private columnBodyFormatID As CCCDataColumn
	Private columnBodyPlainTextPreview As CCCDataColumn
	Private columnCreatedBy As CCCDataColumn
	Private columnCreatedDate As CCCDataColumn
	Private columnDataSourceID As CCCDataColumn
	Private columnDataSourceLinkID As CCCDataColumn
	Private columnDocumentID As CCCDataColumn
	Private columnDocumentStatus As CCCDataColumn
	Private columnDocumentStatusID As CCCDataColumn
	Private columnDueDate As CCCDataColumn
	Private columnErrorMessage As CCCDataColumn
	Private columnPendingID As CCCDataColumn
	Private columnPendingOrderID As CCCDataColumn
	Private columnPrintedDate As CCCDataColumn
	Private columnRecordingOptionID As CCCDataColumn
	Private columnReportID As CCCDataColumn
	Private columnReportName As CCCDataColumn
	Private columnRowDescription As CCCDataColumn
	Private columnRowPrimaryKeyValue As CCCDataColumn
	Private columnTableName As CCCDataColumn
	
	''' <summary>
	''' Hands every column change straight to the base handler, so change handling for this table is
	''' exactly the base table's.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)		
		MyBase.OnColumnChanged(e)		
	End Sub
	
	''' <summary>
	''' Friend limits creation to this assembly; the base constructor must run first so InitClass
	''' adds columns and the key constraint to an already named table.
	''' </summary>
	Friend Sub New()
		MyBase.New("CCC_Document")
		Me.InitClass
	End Sub
	
	''' <summary>
	''' Builds a new Guid from the same literal on each call; Guid equality compares values, so
	''' callers can compare results freely.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("a5ab26c7-9d03-4bf2-ab9a-c819096a5f8f")
		End Get
	End Property
	
	''' <summary>
	''' Lazy re-resolution pattern shared by most column getters: the field is looked up again when
	''' it is Nothing or its Table is not this table; for example, after the column is removed from
	''' Columns its Table becomes Nothing, so the next read calls FindColumn instead of returning
	''' the detached column.
	''' </summary>
	Public ReadOnly Property BodyColumn() As CCCDataColumn
		Get
			If ((Me.columnBody Is Nothing)  _
						OrElse (Not (Me.columnBody.Table) Is Me)) Then
				Me.columnBody = MyBase.FindColumn("Body", true)
			End If
			Return Me.columnBody
		End Get
	End Property
	
	Public ReadOnly Property BodyFormatIDColumn() As CCCDataColumn
		Get
			If ((Me.columnBodyFormatID Is Nothing)  _
						OrElse (Not (Me.columnBodyFormatID.Table) Is Me)) Then
				Me.columnBodyFormatID = MyBase.FindColumn("BodyFormatID", true)
			End If
			Return Me.columnBodyFormatID
		End Get
	End Property
	
	Public ReadOnly Property BodyPlainTextPreviewColumn() As CCCDataColumn
		Get
			If ((Me.columnBodyPlainTextPreview Is Nothing)  _
						OrElse (Not (Me.columnBodyPlainTextPreview.Table) Is Me)) Then
				Me.columnBodyPlainTextPreview = MyBase.FindColumn("BodyPlainTextPreview", true)
			End If
			Return Me.columnBodyPlainTextPreview
		End Get
	End Property
	
	Public ReadOnly Property CreatedByColumn() As CCCDataColumn
		Get
			If ((Me.columnCreatedBy Is Nothing)  _
						OrElse (Not (Me.columnCreatedBy.Table) Is Me)) Then
				Me.columnCreatedBy = MyBase.FindColumn("CreatedBy", true)
			End If
			Return Me.columnCreatedBy
		End Get
	End Property
	
	Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
		Get
			If ((Me.columnCreatedDate Is Nothing)  _
						OrElse (Not (Me.columnCreatedDate.Table) Is Me)) Then
				Me.columnCreatedDate = MyBase.FindColumn("CreatedDate", true)
			End If
			Return Me.columnCreatedDate
		End Get
	End Property
	
	''' <summary>
	''' Like DocumentIDColumn, PrintedDateColumn, ReportIDColumn, ReportNameColumn and
	''' RowPrimaryKeyValueColumn, this getter returns the field exactly as InitClass or InitVars
	''' last set it, with none of the Table check or FindColumn lookup the other getters perform.
	''' </summary>
	Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
		Get
			Return Me.columnDataSourceID
		End Get
	End Property
	
	Public ReadOnly Property DataSourceLinkIDColumn() As CCCDataColumn
		Get
			If ((Me.columnDataSourceLinkID Is Nothing)  _
						OrElse (Not (Me.columnDataSourceLinkID.Table) Is Me)) Then
				Me.columnDataSourceLinkID = MyBase.FindColumn("DataSourceLinkID", true)
			End If
			Return Me.columnDataSourceLinkID
		End Get
	End Property
	
	''' <summary>
	''' The column returned here is the one the PK_CCC_Document constraint was built on in
	''' InitClass, which FindByDocumentID depends on.
	''' </summary>
	Public ReadOnly Property DocumentIDColumn() As CCCDataColumn
		Get
			Return Me.columnDocumentID
		End Get
	End Property
	
	Public ReadOnly Property DocumentStatusColumn() As CCCDataColumn
		Get
			If ((Me.columnDocumentStatus Is Nothing)  _
						OrElse (Not (Me.columnDocumentStatus.Table) Is Me)) Then
				Me.columnDocumentStatus = MyBase.FindColumn("DocumentStatus", true)
			End If
			Return Me.columnDocumentStatus
		End Get
	End Property
	
	Public ReadOnly Property DocumentStatusIDColumn() As CCCDataColumn
		Get
			If ((Me.columnDocumentStatusID Is Nothing)  _
						OrElse (Not (Me.columnDocumentStatusID.Table) Is Me)) Then
				Me.columnDocumentStatusID = MyBase.FindColumn("DocumentStatusID", true)
			End If
			Return Me.columnDocumentStatusID
		End Get
	End Property
	
	Public ReadOnly Property DueDateColumn() As CCCDataColumn
		Get
			If ((Me.columnDueDate Is Nothing)  _
						OrElse (Not (Me.columnDueDate.Table) Is Me)) Then
				Me.columnDueDate = MyBase.FindColumn("DueDate", true)
			End If
			Return Me.columnDueDate
		End Get
	End Property
	
	Public ReadOnly Property ErrorMessageColumn() As CCCDataColumn
		Get
			If ((Me.columnErrorMessage Is Nothing)  _
						OrElse (Not (Me.columnErrorMessage.Table) Is Me)) Then
				Me.columnErrorMessage = MyBase.FindColumn("ErrorMessage", true)
			End If
			Return Me.columnErrorMessage
		End Get
	End Property
	
	Public ReadOnly Property PendingIDColumn() As CCCDataColumn
		Get
			If ((Me.columnPendingID Is Nothing)  _
						OrElse (Not (Me.columnPendingID.Table) Is Me)) Then
				Me.columnPendingID = MyBase.FindColumn("PendingID", true)
			End If
			Return Me.columnPendingID
		End Get
	End Property
	
	Public ReadOnly Property PendingOrderIDColumn() As CCCDataColumn
		Get
			If ((Me.columnPendingOrderID Is Nothing)  _
						OrElse (Not (Me.columnPendingOrderID.Table) Is Me)) Then
				Me.columnPendingOrderID = MyBase.FindColumn("PendingOrderID", true)
			End If
			Return Me.columnPendingOrderID
		End Get
	End Property
	
	Public ReadOnly Property PrintedDateColumn() As CCCDataColumn
		Get
			Return Me.columnPrintedDate
		End Get
	End Property
	
	Public ReadOnly Property RecordingOptionIDColumn() As CCCDataColumn
		Get
			If ((Me.columnRecordingOptionID Is Nothing)  _
						OrElse (Not (Me.columnRecordingOptionID.Table) Is Me)) Then
				Me.columnRecordingOptionID = MyBase.FindColumn("RecordingOptionID", true)
			End If
			Return Me.columnRecordingOptionID
		End Get
	End Property
	
	Public ReadOnly Property ReportIDColumn() As CCCDataColumn
		Get
			Return Me.columnReportID
		End Get
	End Property
	
	Public ReadOnly Property ReportNameColumn() As CCCDataColumn
		Get
			Return Me.columnReportName
		End Get
	End Property
	
	Public ReadOnly Property RowDescriptionColumn() As CCCDataColumn
		Get
			If ((Me.columnRowDescription Is Nothing)  _
						OrElse (Not (Me.columnRowDescription.Table) Is Me)) Then
				Me.columnRowDescription = MyBase.FindColumn("RowDescription", true)
			End If
			Return Me.columnRowDescription
		End Get
	End Property
	
	Public ReadOnly Property RowPrimaryKeyValueColumn() As CCCDataColumn
		Get
			Return Me.columnRowPrimaryKeyValue
		End Get
	End Property
	
	Public ReadOnly Property TableNameColumn() As CCCDataColumn
		Get
			If ((Me.columnTableName Is Nothing)  _
						OrElse (Not (Me.columnTableName.Table) Is Me)) Then
				Me.columnTableName = MyBase.FindColumn("TableName", true)
			End If
			Return Me.columnTableName
		End Get
	End Property
	
	''' <summary>
	''' Re-binds all 21 fields by name and re-applies DataSourceColumnID, ColumnType and
	''' DBIsRequired; MaxLength, IsCompressed and AllowDBNull set in InitClass are not touched here,
	''' so they stay as the columns already carry them.
	''' </summary>
	Public Overrides Sub InitVars()
		' The Body field alone decides whether everything is rebound: if Body still belongs to
		' this table, every other field is assumed current and nothing below runs.
		If (Not (Me.columnBody.Table) Is Me) Then
			' The Columns indexer by name returns Nothing for a missing column, hence each null
			' check; CType raises an exception if a column of that name exists but is a plain
			' DataColumn rather than a CCCDataColumn.
			Me.columnBody = CType(Columns("Body"),CCCDataColumn)
			If (Not (Me.columnBody) Is Nothing) Then
				' Each GUID and flag set in this method repeats the value InitClass passes for the
				' same column; when changing one, change both places or a rebound column will
				' carry different metadata from a freshly created one.
				Me.columnBody.DataSourceColumnID = New System.Guid("aa12fa06-0837-49af-96d2-045bf36d22eb")
				Me.columnBody.ColumnType = CType(1, ColumnType)
				Me.columnBody.DBIsRequired = false
			End If
			Me.columnBodyFormatID = CType(Columns("BodyFormatID"),CCCDataColumn)
			If (Not (Me.columnBodyFormatID) Is Nothing) Then
				Me.columnBodyFormatID.DataSourceColumnID = New System.Guid("2a2b7e86-0a4e-4d8d-ad63-073fd04966b6")
				Me.columnBodyFormatID.ColumnType = CType(1, ColumnType)
				Me.columnBodyFormatID.DBIsRequired = false
			End If
			Me.columnBodyPlainTextPreview = CType(Columns("BodyPlainTextPreview"),CCCDataColumn)
			If (Not (Me.columnBodyPlainTextPreview) Is Nothing) Then
				Me.columnBodyPlainTextPreview.DataSourceColumnID = New System.Guid("15f537d3-21c7-4abd-b613-d37c7f0cb472")
				Me.columnBodyPlainTextPreview.ColumnType = CType(1, ColumnType)
				Me.columnBodyPlainTextPreview.DBIsRequired = false
			End If
			Me.columnCreatedBy = CType(Columns("CreatedBy"),CCCDataColumn)
			If (Not (Me.columnCreatedBy) Is Nothing) Then
				Me.columnCreatedBy.DataSourceColumnID = New System.Guid("b5f5eeb0-ac72-4884-8a60-5e2a4fff6a9b")
				Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
				Me.columnCreatedBy.DBIsRequired = false
			End If
			Me.columnCreatedDate = CType(Columns("CreatedDate"),CCCDataColumn)
			If (Not (Me.columnCreatedDate) Is Nothing) Then
				Me.columnCreatedDate.DataSourceColumnID = New System.Guid("b3cd84c4-053d-4d97-a42d-a4cb84faf44e")
				Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
				Me.columnCreatedDate.DBIsRequired = false
			End If
			Me.columnDataSourceID = CType(Columns("DataSourceID"),CCCDataColumn)
			If (Not (Me.columnDataSourceID) Is Nothing) Then
				Me.columnDataSourceID.DataSourceColumnID = New System.Guid("eb0d8791-9dcd-49db-abfe-fa2f304d94b6")
				Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
				' DataSourceID, DocumentID, ReportID, ReportName and RowPrimaryKeyValue are the
				' five columns marked DBIsRequired true, matching InitClass.
				Me.columnDataSourceID.DBIsRequired = true
			End If
			Me.columnDataSourceLinkID = CType(Columns("DataSourceLinkID"),CCCDataColumn)
			If (Not (Me.columnDataSourceLinkID) Is Nothing) Then
				Me.columnDataSourceLinkID.DataSourceColumnID = New System.Guid("40f5ebed-7a9f-4fe9-8140-6c4ead3f3b00")
				Me.columnDataSourceLinkID.ColumnType = CType(1, ColumnType)
				Me.columnDataSourceLinkID.DBIsRequired = false
			End If
			Me.columnDocumentID = CType(Columns("DocumentID"),CCCDataColumn)
			If (Not (Me.columnDocumentID) Is Nothing) Then
				Me.columnDocumentID.DataSourceColumnID = New System.Guid("b70ac7a2-96aa-4395-9985-ed80f4465257")
				Me.columnDocumentID.ColumnType = CType(1, ColumnType)
				Me.columnDocumentID.DBIsRequired = true
			End If
			Me.columnDocumentStatus = CType(Columns("DocumentStatus"),CCCDataColumn)
			If (Not (Me.columnDocumentStatus) Is Nothing) Then
				Me.columnDocumentStatus.DataSourceColumnID = New System.Guid("a2dd54ed-c8c0-415c-8089-fb443ea5af83")
				' DocumentStatus is the only column given ColumnType 2, both here and in
				' InitClass; every other column gets 1.
				Me.columnDocumentStatus.ColumnType = CType(2, ColumnType)
				Me.columnDocumentStatus.DBIsRequired = false
			End If
			Me.columnDocumentStatusID = CType(Columns("DocumentStatusID"),CCCDataColumn)
			If (Not (Me.columnDocumentStatusID) Is Nothing) Then
				Me.columnDocumentStatusID.DataSourceColumnID = New System.Guid("ed22607c-b249-4f63-8bc3-5b0e3c18e46f")
				Me.columnDocumentStatusID.ColumnType = CType(1, ColumnType)
				Me.columnDocumentStatusID.DBIsRequired = false
			End If
			Me.columnDueDate = CType(Columns("DueDate"),CCCDataColumn)
			If (Not (Me.columnDueDate) Is Nothing) Then
				Me.columnDueDate.DataSourceColumnID = New System.Guid("cff75833-cbbb-442b-a279-4ab2875e8fe4")
				Me.columnDueDate.ColumnType = CType(1, ColumnType)
				Me.columnDueDate.DBIsRequired = false
			End If
			Me.columnErrorMessage = CType(Columns("ErrorMessage"),CCCDataColumn)
			If (Not (Me.columnErrorMessage) Is Nothing) Then
				Me.columnErrorMessage.DataSourceColumnID = New System.Guid("6bd5b86e-fd16-42ea-904a-67c586d706bf")
				Me.columnErrorMessage.ColumnType = CType(1, ColumnType)
				Me.columnErrorMessage.DBIsRequired = false
			End If
			Me.columnPendingID = CType(Columns("PendingID"),CCCDataColumn)
			If (Not (Me.columnPendingID) Is Nothing) Then
				Me.columnPendingID.DataSourceColumnID = New System.Guid("60336087-1b6a-499a-b059-9278939ee1c9")
				Me.columnPendingID.ColumnType = CType(1, ColumnType)
				Me.columnPendingID.DBIsRequired = false
			End If
			Me.columnPendingOrderID = CType(Columns("PendingOrderID"),CCCDataColumn)
			If (Not (Me.columnPendingOrderID) Is Nothing) Then
				Me.columnPendingOrderID.DataSourceColumnID = New System.Guid("903c654a-52ae-4c53-8372-829334b4b286")
				Me.columnPendingOrderID.ColumnType = CType(1, ColumnType)
				Me.columnPendingOrderID.DBIsRequired = false
			End If
			Me.columnPrintedDate = CType(Columns("PrintedDate"),CCCDataColumn)
			If (Not (Me.columnPrintedDate) Is Nothing) Then
				Me.columnPrintedDate.DataSourceColumnID = New System.Guid("6ba2248f-43c7-4fe4-8f4b-aa4ce9586646")
				Me.columnPrintedDate.ColumnType = CType(1, ColumnType)
				Me.columnPrintedDate.DBIsRequired = false
			End If
			Me.columnRecordingOptionID = CType(Columns("RecordingOptionID"),CCCDataColumn)
			If (Not (Me.columnRecordingOptionID) Is Nothing) Then
				Me.columnRecordingOptionID.DataSourceColumnID = New System.Guid("0752f7d0-c885-47eb-9dfa-9b2b7b470b10")
				Me.columnRecordingOptionID.ColumnType = CType(1, ColumnType)
				Me.columnRecordingOptionID.DBIsRequired = false
			End If
			Me.columnReportID = CType(Columns("ReportID"),CCCDataColumn)
			If (Not (Me.columnReportID) Is Nothing) Then
				Me.columnReportID.DataSourceColumnID = New System.Guid("85f8ca54-0e5c-472d-9cb8-609b5d7c28e5")
				Me.columnReportID.ColumnType = CType(1, ColumnType)
				Me.columnReportID.DBIsRequired = true
			End If
			Me.columnReportName = CType(Columns("ReportName"),CCCDataColumn)
			If (Not (Me.columnReportName) Is Nothing) Then
				Me.columnReportName.DataSourceColumnID = New System.Guid("0d72fcfb-ce98-4545-a109-906b889aa317")
				Me.columnReportName.ColumnType = CType(1, ColumnType)
				Me.columnReportName.DBIsRequired = true
			End If
			Me.columnRowDescription = CType(Columns("RowDescription"),CCCDataColumn)
			If (Not (Me.columnRowDescription) Is Nothing) Then
				Me.columnRowDescription.DataSourceColumnID = New System.Guid("93ebb175-9df7-43ae-9441-a04931e9e4f4")
				Me.columnRowDescription.ColumnType = CType(1, ColumnType)
				Me.columnRowDescription.DBIsRequired = false
			End If
			Me.columnRowPrimaryKeyValue = CType(Columns("RowPrimaryKeyValue"),CCCDataColumn)
			If (Not (Me.columnRowPrimaryKeyValue) Is Nothing) Then
				Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("19bc48c4-9cc9-4fdb-b582-d3c235345b7f")
				Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
				Me.columnRowPrimaryKeyValue.DBIsRequired = true
			End If
			Me.columnTableName = CType(Columns("TableName"),CCCDataColumn)
			If (Not (Me.columnTableName) Is Nothing) Then
				Me.columnTableName.DataSourceColumnID = New System.Guid("1fde97ac-426f-4fad-8e5d-5e5fee7115d3")
				Me.columnTableName.ColumnType = CType(1, ColumnType)
				Me.columnTableName.DBIsRequired = false
			End If
		End If
	End Sub
	
	''' <summary>
	''' Runs once from the constructor: for each column it reuses an existing column if FindColumn
	''' finds one, otherwise creates, adds and configures it, then adds the primary key and finally
	''' calls InitVars.
	''' </summary>
	Private Sub InitClass()		
		Me.CanRemoveColumnsNotNeeded = true
		' Reused columns keep whatever type and settings they already have; only the branch below
		' sets type, GUID, metadata and MaxLength, so edits to these settings affect newly created
		' columns only, apart from what InitVars re-applies.
		Me.columnBody = MyBase.FindColumn("Body", false)
		If (Me.columnBody Is Nothing) Then
			' The GUID passed here is the column's DataSourceColumnID and must match the one
			' InitVars assigns to Body.
			Me.columnBody = New CCCDataColumn("Body", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("aa12fa06-0837-49af-96d2-045bf36d22eb"))
			' The column is added before its metadata is set, so from this point the column's
			' Table is this table, which is the condition InitVars' guard tests.
			MyBase.Columns.Add(Me.columnBody)
			Me.columnBody.ColumnType = CType(1, ColumnType)
			Me.columnBody.DBIsRequired = false
			' Body is the only column flagged IsCompressed.
			Me.columnBody.IsCompressed = true
		End If
		Me.columnBodyFormatID = MyBase.FindColumn("BodyFormatID", false)
		If (Me.columnBodyFormatID Is Nothing) Then
			Me.columnBodyFormatID = New CCCDataColumn("BodyFormatID", GetType(Byte), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("2a2b7e86-0a4e-4d8d-ad63-073fd04966b6"))
			MyBase.Columns.Add(Me.columnBodyFormatID)
			Me.columnBodyFormatID.ColumnType = CType(1, ColumnType)
			Me.columnBodyFormatID.DBIsRequired = false
		End If
		Me.columnBodyPlainTextPreview = MyBase.FindColumn("BodyPlainTextPreview", false)
		If (Me.columnBodyPlainTextPreview Is Nothing) Then
			Me.columnBodyPlainTextPreview = New CCCDataColumn("BodyPlainTextPreview", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("15f537d3-21c7-4abd-b613-d37c7f0cb472"))
			MyBase.Columns.Add(Me.columnBodyPlainTextPreview)
			Me.columnBodyPlainTextPreview.ColumnType = CType(1, ColumnType)
			Me.columnBodyPlainTextPreview.DBIsRequired = false
			' MaxLength on a String column is enforced when a value is set: a 1,001-character
			' preview is rejected with an ArgumentException rather than truncated.
			Me.columnBodyPlainTextPreview.MaxLength = 1000
		End If
		Me.columnCreatedBy = MyBase.FindColumn("CreatedBy", false)
		If (Me.columnCreatedBy Is Nothing) Then
			Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("b5f5eeb0-ac72-4884-8a60-5e2a4fff6a9b"))
			MyBase.Columns.Add(Me.columnCreatedBy)
			Me.columnCreatedBy.ColumnType = CType(1, ColumnType)
			Me.columnCreatedBy.DBIsRequired = false
			' A CreatedBy value may hold up to 50 characters; a 51-character value is rejected on
			' assignment.
			Me.columnCreatedBy.MaxLength = 50
		End If
		Me.columnCreatedDate = MyBase.FindColumn("CreatedDate", false)
		If (Me.columnCreatedDate Is Nothing) Then
			Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(Date), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("b3cd84c4-053d-4d97-a42d-a4cb84faf44e"))
			MyBase.Columns.Add(Me.columnCreatedDate)
			Me.columnCreatedDate.ColumnType = CType(1, ColumnType)
			Me.columnCreatedDate.DBIsRequired = false
		End If
		Me.columnDataSourceID = MyBase.FindColumn("DataSourceID", false)
		If (Me.columnDataSourceID Is Nothing) Then
			Me.columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(System.Guid), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("eb0d8791-9dcd-49db-abfe-fa2f304d94b6"))
			MyBase.Columns.Add(Me.columnDataSourceID)
			Me.columnDataSourceID.ColumnType = CType(1, ColumnType)
			Me.columnDataSourceID.DBIsRequired = true
		End If
		Me.columnDataSourceLinkID = MyBase.FindColumn("DataSourceLinkID", false)
		If (Me.columnDataSourceLinkID Is Nothing) Then
			Me.columnDataSourceLinkID = New CCCDataColumn("DataSourceLinkID", GetType(System.Guid), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("40f5ebed-7a9f-4fe9-8140-6c4ead3f3b00"))
			MyBase.Columns.Add(Me.columnDataSourceLinkID)
			Me.columnDataSourceLinkID.ColumnType = CType(1, ColumnType)
			Me.columnDataSourceLinkID.DBIsRequired = false
		End If
		Me.columnDocumentID = MyBase.FindColumn("DocumentID", false)
		If (Me.columnDocumentID Is Nothing) Then
			Me.columnDocumentID = New CCCDataColumn("DocumentID", GetType(System.Guid), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("b70ac7a2-96aa-4395-9985-ed80f4465257"))
			MyBase.Columns.Add(Me.columnDocumentID)
			Me.columnDocumentID.ColumnType = CType(1, ColumnType)
			Me.columnDocumentID.DBIsRequired = true
			' Only DocumentID sets AllowDBNull false explicitly; the primary key added below also
			' forbids nulls in this column, so a new row needs a DocumentID before it can be added
			' to Rows.
			Me.columnDocumentID.AllowDBNull = false
		End If
		Me.columnDocumentStatus = MyBase.FindColumn("DocumentStatus", false)
		If (Me.columnDocumentStatus Is Nothing) Then
			Me.columnDocumentStatus = New CCCDataColumn("DocumentStatus", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("a2dd54ed-c8c0-415c-8089-fb443ea5af83"))
			MyBase.Columns.Add(Me.columnDocumentStatus)
			' String status with a 50-character limit, kept alongside the integer DocumentStatusID
			' column; nothing in this class keeps the two in step.
			Me.columnDocumentStatus.ColumnType = CType(2, ColumnType)
			Me.columnDocumentStatus.DBIsRequired = false
			Me.columnDocumentStatus.MaxLength = 50
		End If
		Me.columnDocumentStatusID = MyBase.FindColumn("DocumentStatusID", false)
		If (Me.columnDocumentStatusID Is Nothing) Then
			Me.columnDocumentStatusID = New CCCDataColumn("DocumentStatusID", GetType(Integer), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("ed22607c-b249-4f63-8bc3-5b0e3c18e46f"))
			MyBase.Columns.Add(Me.columnDocumentStatusID)
			Me.columnDocumentStatusID.ColumnType = CType(1, ColumnType)
			Me.columnDocumentStatusID.DBIsRequired = false
		End If
		Me.columnDueDate = MyBase.FindColumn("DueDate", false)
		If (Me.columnDueDate Is Nothing) Then
			Me.columnDueDate = New CCCDataColumn("DueDate", GetType(Date), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("cff75833-cbbb-442b-a279-4ab2875e8fe4"))
			MyBase.Columns.Add(Me.columnDueDate)
			Me.columnDueDate.ColumnType = CType(1, ColumnType)
			Me.columnDueDate.DBIsRequired = false
		End If
		Me.columnErrorMessage = MyBase.FindColumn("ErrorMessage", false)
		If (Me.columnErrorMessage Is Nothing) Then
			Me.columnErrorMessage = New CCCDataColumn("ErrorMessage", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("6bd5b86e-fd16-42ea-904a-67c586d706bf"))
			MyBase.Columns.Add(Me.columnErrorMessage)
			Me.columnErrorMessage.ColumnType = CType(1, ColumnType)
			Me.columnErrorMessage.DBIsRequired = false
			Me.columnErrorMessage.MaxLength = 1000
		End If
		Me.columnPendingID = MyBase.FindColumn("PendingID", false)
		If (Me.columnPendingID Is Nothing) Then
			Me.columnPendingID = New CCCDataColumn("PendingID", GetType(System.Guid), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("60336087-1b6a-499a-b059-9278939ee1c9"))
			MyBase.Columns.Add(Me.columnPendingID)
			Me.columnPendingID.ColumnType = CType(1, ColumnType)
			Me.columnPendingID.DBIsRequired = false
		End If
		Me.columnPendingOrderID = MyBase.FindColumn("PendingOrderID", false)
		If (Me.columnPendingOrderID Is Nothing) Then
			Me.columnPendingOrderID = New CCCDataColumn("PendingOrderID", GetType(Integer), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("903c654a-52ae-4c53-8372-829334b4b286"))
			MyBase.Columns.Add(Me.columnPendingOrderID)
			Me.columnPendingOrderID.ColumnType = CType(1, ColumnType)
			Me.columnPendingOrderID.DBIsRequired = false
		End If
		Me.columnPrintedDate = MyBase.FindColumn("PrintedDate", false)
		If (Me.columnPrintedDate Is Nothing) Then
			Me.columnPrintedDate = New CCCDataColumn("PrintedDate", GetType(Date), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("6ba2248f-43c7-4fe4-8f4b-aa4ce9586646"))
			MyBase.Columns.Add(Me.columnPrintedDate)
			Me.columnPrintedDate.ColumnType = CType(1, ColumnType)
			Me.columnPrintedDate.DBIsRequired = false
		End If
		Me.columnRecordingOptionID = MyBase.FindColumn("RecordingOptionID", false)
		If (Me.columnRecordingOptionID Is Nothing) Then
			Me.columnRecordingOptionID = New CCCDataColumn("RecordingOptionID", GetType(Byte), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("0752f7d0-c885-47eb-9dfa-9b2b7b470b10"))
			MyBase.Columns.Add(Me.columnRecordingOptionID)
			Me.columnRecordingOptionID.ColumnType = CType(1, ColumnType)
			Me.columnRecordingOptionID.DBIsRequired = false
		End If
		Me.columnReportID = MyBase.FindColumn("ReportID", false)
		If (Me.columnReportID Is Nothing) Then
			Me.columnReportID = New CCCDataColumn("ReportID", GetType(System.Guid), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("85f8ca54-0e5c-472d-9cb8-609b5d7c28e5"))
			MyBase.Columns.Add(Me.columnReportID)
			Me.columnReportID.ColumnType = CType(1, ColumnType)
			' Marked DBIsRequired, but unlike DocumentID its AllowDBNull is not set here, so the
			' in-memory column itself does not reject a null.
			Me.columnReportID.DBIsRequired = true
		End If
		Me.columnReportName = MyBase.FindColumn("ReportName", false)
		If (Me.columnReportName Is Nothing) Then
			Me.columnReportName = New CCCDataColumn("ReportName", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("0d72fcfb-ce98-4545-a109-906b889aa317"))
			MyBase.Columns.Add(Me.columnReportName)
			Me.columnReportName.ColumnType = CType(1, ColumnType)
			Me.columnReportName.DBIsRequired = true
			' Report names are limited to 100 characters when set.
			Me.columnReportName.MaxLength = 100
		End If
		Me.columnRowDescription = MyBase.FindColumn("RowDescription", false)
		If (Me.columnRowDescription Is Nothing) Then
			Me.columnRowDescription = New CCCDataColumn("RowDescription", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("93ebb175-9df7-43ae-9441-a04931e9e4f4"))
			MyBase.Columns.Add(Me.columnRowDescription)
			Me.columnRowDescription.ColumnType = CType(1, ColumnType)
			Me.columnRowDescription.DBIsRequired = false
			' Row descriptions are limited to 255 characters.
			Me.columnRowDescription.MaxLength = 255
		End If
		Me.columnRowPrimaryKeyValue = MyBase.FindColumn("RowPrimaryKeyValue", false)
		If (Me.columnRowPrimaryKeyValue Is Nothing) Then
			Me.columnRowPrimaryKeyValue = New CCCDataColumn("RowPrimaryKeyValue", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("19bc48c4-9cc9-4fdb-b582-d3c235345b7f"))
			MyBase.Columns.Add(Me.columnRowPrimaryKeyValue)
			Me.columnRowPrimaryKeyValue.ColumnType = CType(1, ColumnType)
			Me.columnRowPrimaryKeyValue.DBIsRequired = true
			' RowPrimaryKeyValue is stored as a String of at most 100 characters whatever the type
			' of the key it holds, and is marked DBIsRequired.
			Me.columnRowPrimaryKeyValue.MaxLength = 100
		End If
		Me.columnTableName = MyBase.FindColumn("TableName", false)
		If (Me.columnTableName Is Nothing) Then
			Me.columnTableName = New CCCDataColumn("TableName", GetType(String), CType(Nothing, String), System.Data.MappingType.Element, New System.Guid("1fde97ac-426f-4fad-8e5d-5e5fee7115d3"))
			MyBase.Columns.Add(Me.columnTableName)
			Me.columnTableName.ColumnType = CType(1, ColumnType)
			Me.columnTableName.DBIsRequired = false
			' Table names are limited to 128 characters.
			Me.columnTableName.MaxLength = 128
		End If
		' The final True makes this unique constraint the table's primary key, which lets
		' Rows.Find work by DocumentID; adding it fails if rows already in the table share a
		' DocumentID.
		Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Document", New System.Data.DataColumn() {Me.columnDocumentID}, true))
		' Called last so that every field has been assigned before InitVars reads
		' columnBody.Table; when Body was just added above its Table is this table and InitVars'
		' rebinding block is skipped.
		Me.InitVars
	End Sub
	
	''' <summary>
	''' The DataTable calls this whenever it builds a row, for NewRow or for loading, so every row
	''' in Rows is a CCC_DocumentRow, which the cast in FindByDocumentID relies on.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New CCC_DocumentRow(builder)
	End Function
	
	''' <summary>
	''' Passes a one-element key array because the primary key has exactly one column; Rows.Find
	''' returns Nothing when no row matches, so callers must handle a Nothing result.
	''' </summary>
	Public Function FindByDocumentID(ByVal DocumentID As System.Guid) As CCC_DocumentRow
		Return CType(Me.Rows.Find(New Object() {DocumentID}),CCC_DocumentRow)
	End Function
	
	''' <summary>
	''' Each Link property is Shared and returns a new Guid built from a fixed literal on every
	''' call; the names relate this table to others, but the code here only supplies the
	''' identifiers.
	''' </summary>
	Public Shared ReadOnly Property LinkCCC_DocumentToCCC_DataSource_Link() As Guid
		Get
			Return New Guid("5ac44501-c9a2-44dc-a389-027e585ef21d")
		End Get
	End Property
	
	Public Shared ReadOnly Property LinkCCC_MessageData_MessageIDToCCC_Document() As Guid
		Get
			Return New Guid("a968c77f-32d9-4207-b51a-cfdc4c02b4b7")
		End Get
	End Property
	
	Public Shared ReadOnly Property LinkCCC_DocumentToCCC_DataSource() As Guid
		Get
			Return New Guid("a97c0ebd-1af4-436d-83da-27291666f178")
		End Get
	End Property
	
	Public Shared ReadOnly Property LinkCCC_DocumentToCCC_Report() As Guid
		Get
			Return New Guid("af53ad18-674c-4a1f-825e-6cc3f2864083")
		End Get
	End Property
	
	Public Shared ReadOnly Property LinkCCC_ListItemToCCC_Document() As Guid
		Get
			Return New Guid("ce3f0c64-a88a-49fb-ad0d-33d5583572ed")
		End Get
	End Property
	
	Public Shared ReadOnly Property LinkCCC_DocumentToCCC_DocumentStatus() As Guid
		Get
			Return New Guid("d7f9608a-8d1a-4f1f-9395-69d57e266d86")
		End Get
	End Property
End Class
