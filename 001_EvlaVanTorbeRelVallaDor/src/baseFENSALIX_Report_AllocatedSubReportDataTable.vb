' Defines the schema of a typed data table for FENSALIX_Report_AllocatedSubReport rows: 25
' columns, each with a name, a .NET type, a fixed column Guid, a ColumnType and a DBIsRequired
' flag. The Friend constructor names the table and runs InitClass. InitClass creates and adds
' every column, sets string length limits, declares ReportAllocatedSubReportID as the primary key,
' and finally calls InitVars. InitVars rebinds the private column fields to the Columns collection
' by name and reapplies the same metadata, but only when the cached AlternativeCaption column no
' longer belongs to this table. Accessor properties hand out the cached fields, rows are built as
' FENSALIX_Report_AllocatedSubReportRow, and lookup by key goes through the primary-key
' constraint.
Option Strict On
Option Explicit On
Option Infer Off
Imports System

''' <summary>
''' The debugger steps over every member of this class rather than into it, so breakpoints set
''' inside it still stop but stepping passes through.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Report_AllocatedSubReportDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_AllocatedSubReportRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached references to this table's columns, one per column. InitClass creates them, InitVars
	''' may rebind them by name, and the accessor properties below return them. Each field must keep
	''' pointing at a column owned by this table for the accessors to return a live column.
	''' </summary>
	Private columnAlternativeCaption As FENSALIXDataColumn
	Private columnAttachmentReportFormat As FENSALIXDataColumn
	Private columnChildDataSourceID As FENSALIXDataColumn
	Private columnChildKeyFields As FENSALIXDataColumn
	Private columnDataSourceLinkID As FENSALIXDataColumn
	Private columnDisplayBeforeLinkedParentRow As FENSALIXDataColumn
	Private columnDrillthroughColumnName As FENSALIXDataColumn
	Private columnIncludeLastPageNotes As FENSALIXDataColumn
	Private columnIncludeReportCaption As FENSALIXDataColumn
	Private columnIndent As FENSALIXDataColumn
	Private columnIsAttachment As FENSALIXDataColumn
	Private columnIsDrillthroughReport As FENSALIXDataColumn
	Private columnIsLinkedSeparateSubReport As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnLinkDescription As FENSALIXDataColumn
	Private columnOnlyAttachIfThereIsData As FENSALIXDataColumn
	Private columnParentDataSourceID As FENSALIXDataColumn
	Private columnParentKeyFields As FENSALIXDataColumn
	Private columnParentReportName As FENSALIXDataColumn
	Private columnReportAllocatedSubReportID As FENSALIXDataColumn
	Private columnReportID As FENSALIXDataColumn
	Private columnReportName As FENSALIXDataColumn
	Private columnSubReportID As FENSALIXDataColumn
	Private columnSubReportOrder As FENSALIXDataColumn
	Private columnSubReportType As FENSALIXDataColumn

	''' <summary>
	''' Passes every column-change event straight to the base table with nothing added, so
	''' column-change behaviour is exactly that of FENSALIXTypedDataTableBase.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so only code in the same assembly can build this table directly. The order matters:
	''' the base constructor must set the table name first, and InitClass then adds the columns to
	''' that named table.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_Report_AllocatedSubReport")
		' Builds all columns, the primary key and the field bindings. Nothing in this class adds
		' columns anywhere else, so skipping this call would leave the table without columns and
		' with every accessor field Nothing.
		InitClass()
	End Sub

	''' <summary>
	''' Fixed identifier of this table's data source, returned from a literal. A new Guid is parsed
	''' on every call, but the value is the same each time, so callers may compare it for equality.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			Return New Guid("dba25eb0-b919-448c-a74f-2f9c5e9599cf")
		End Get
	End Property

	''' <summary>
	''' Lazily re-resolving accessor. The cached field is returned only while it is set and still
	''' owned by this table; otherwise the column is found again by name through FindColumn and
	''' cached.
	''' </summary>
	Public ReadOnly Property AlternativeCaptionColumn() As FENSALIXDataColumn
		Get
			' DataColumn.Table becomes Nothing once a column is removed from its table, so this
			' test also catches a removed column, not just a field that was never set.
			If (columnAlternativeCaption Is Nothing OrElse columnAlternativeCaption.Table IsNot Me) Then
				' The name passed here must match the name given to the column in InitClass
				' exactly, or the lookup fails for this column.
				columnAlternativeCaption = FindColumn("AlternativeCaption", True)
			End If
			Return columnAlternativeCaption
		End Get
	End Property

	Public ReadOnly Property AttachmentReportFormatColumn() As FENSALIXDataColumn
		Get
			If (columnAttachmentReportFormat Is Nothing OrElse columnAttachmentReportFormat.Table IsNot Me) Then
				columnAttachmentReportFormat = FindColumn("AttachmentReportFormat", True)
			End If
			Return columnAttachmentReportFormat
		End Get
	End Property

	Public ReadOnly Property ChildDataSourceIDColumn() As FENSALIXDataColumn
		Get
			If (columnChildDataSourceID Is Nothing OrElse columnChildDataSourceID.Table IsNot Me) Then
				columnChildDataSourceID = FindColumn("ChildDataSourceID", True)
			End If
			Return columnChildDataSourceID
		End Get
	End Property

	Public ReadOnly Property ChildKeyFieldsColumn() As FENSALIXDataColumn
		Get
			If (columnChildKeyFields Is Nothing OrElse columnChildKeyFields.Table IsNot Me) Then
				columnChildKeyFields = FindColumn("ChildKeyFields", True)
			End If
			Return columnChildKeyFields
		End Get
	End Property

	Public ReadOnly Property DataSourceLinkIDColumn() As FENSALIXDataColumn
		Get
			If (columnDataSourceLinkID Is Nothing OrElse columnDataSourceLinkID.Table IsNot Me) Then
				columnDataSourceLinkID = FindColumn("DataSourceLinkID", True)
			End If
			Return columnDataSourceLinkID
		End Get
	End Property

	''' <summary>
	''' Unlike the lazily re-resolving accessors, this one returns the cached field with no
	''' ownership check. It reflects whatever InitClass or InitVars last stored.
	''' </summary>
	Public ReadOnly Property DisplayBeforeLinkedParentRowColumn() As FENSALIXDataColumn
		Get
			Return columnDisplayBeforeLinkedParentRow
		End Get
	End Property

	Public ReadOnly Property DrillthroughColumnNameColumn() As FENSALIXDataColumn
		Get
			If (columnDrillthroughColumnName Is Nothing OrElse columnDrillthroughColumnName.Table IsNot Me) Then
				columnDrillthroughColumnName = FindColumn("DrillthroughColumnName", True)
			End If
			Return columnDrillthroughColumnName
		End Get
	End Property

	''' <summary>
	''' Returns the cached field directly, with no FindColumn lookup, so its value is whatever
	''' InitClass or InitVars last assigned.
	''' </summary>
	Public ReadOnly Property IncludeLastPageNotesColumn() As FENSALIXDataColumn
		Get
			Return columnIncludeLastPageNotes
		End Get
	End Property

	Public ReadOnly Property IncludeReportCaptionColumn() As FENSALIXDataColumn
		Get
			Return columnIncludeReportCaption
		End Get
	End Property

	Public ReadOnly Property IndentColumn() As FENSALIXDataColumn
		Get
			If (columnIndent Is Nothing OrElse columnIndent.Table IsNot Me) Then
				columnIndent = FindColumn("Indent", True)
			End If
			Return columnIndent
		End Get
	End Property

	''' <summary>
	''' Direct return of the cached field; no re-resolution by name happens here.
	''' </summary>
	Public ReadOnly Property IsAttachmentColumn() As FENSALIXDataColumn
		Get
			Return columnIsAttachment
		End Get
	End Property

	Public ReadOnly Property IsDrillthroughReportColumn() As FENSALIXDataColumn
		Get
			Return columnIsDrillthroughReport
		End Get
	End Property

	Public ReadOnly Property IsLinkedSeparateSubReportColumn() As FENSALIXDataColumn
		Get
			Return columnIsLinkedSeparateSubReport
		End Get
	End Property

	''' <summary>
	''' Re-resolves through FindColumn when the cached column is missing or owned by another table,
	''' the same pattern as AlternativeCaptionColumn.
	''' </summary>
	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then
				columnLastModifiedDate = FindColumn("LastModifiedDate", True)
			End If
			Return columnLastModifiedDate
		End Get
	End Property

	Public ReadOnly Property LinkDescriptionColumn() As FENSALIXDataColumn
		Get
			If (columnLinkDescription Is Nothing OrElse columnLinkDescription.Table IsNot Me) Then
				columnLinkDescription = FindColumn("LinkDescription", True)
			End If
			Return columnLinkDescription
		End Get
	End Property

	Public ReadOnly Property OnlyAttachIfThereIsDataColumn() As FENSALIXDataColumn
		Get
			Return columnOnlyAttachIfThereIsData
		End Get
	End Property

	Public ReadOnly Property ParentDataSourceIDColumn() As FENSALIXDataColumn
		Get
			If (columnParentDataSourceID Is Nothing OrElse columnParentDataSourceID.Table IsNot Me) Then
				columnParentDataSourceID = FindColumn("ParentDataSourceID", True)
			End If
			Return columnParentDataSourceID
		End Get
	End Property

	Public ReadOnly Property ParentKeyFieldsColumn() As FENSALIXDataColumn
		Get
			If (columnParentKeyFields Is Nothing OrElse columnParentKeyFields.Table IsNot Me) Then
				columnParentKeyFields = FindColumn("ParentKeyFields", True)
			End If
			Return columnParentKeyFields
		End Get
	End Property

	Public ReadOnly Property ParentReportNameColumn() As FENSALIXDataColumn
		Get
			If (columnParentReportName Is Nothing OrElse columnParentReportName.Table IsNot Me) Then
				columnParentReportName = FindColumn("ParentReportName", True)
			End If
			Return columnParentReportName
		End Get
	End Property

	''' <summary>
	''' Returns the primary-key column as cached, without checking ownership;
	''' FindByReportAllocatedSubReportID does not use this accessor but the constraint built on the
	''' same column.
	''' </summary>
	Public ReadOnly Property ReportAllocatedSubReportIDColumn() As FENSALIXDataColumn
		Get
			Return columnReportAllocatedSubReportID
		End Get
	End Property

	Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
		Get
			Return columnReportID
		End Get
	End Property

	Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
		Get
			Return columnReportName
		End Get
	End Property

	''' <summary>
	''' Direct return of the cached field, as for the other required Guid columns ReportID and
	''' ReportAllocatedSubReportID.
	''' </summary>
	Public ReadOnly Property SubReportIDColumn() As FENSALIXDataColumn
		Get
			Return columnSubReportID
		End Get
	End Property

	Public ReadOnly Property SubReportOrderColumn() As FENSALIXDataColumn
		Get
			Return columnSubReportOrder
		End Get
	End Property

	''' <summary>
	''' Re-resolving accessor for the 26-character SubReportType string column.
	''' </summary>
	Public ReadOnly Property SubReportTypeColumn() As FENSALIXDataColumn
		Get
			If (columnSubReportType Is Nothing OrElse columnSubReportType.Table IsNot Me) Then
				columnSubReportType = FindColumn("SubReportType", True)
			End If
			Return columnSubReportType
		End Get
	End Property

	''' <summary>
	''' Rebinds each column field to the column of the same name in Columns and restates its
	''' DataSourceColumnID, ColumnType and DBIsRequired. The Guid and flag values here mirror those
	''' in InitClass, so a change to one column's metadata has to be made in both places to keep the
	''' two paths consistent.
	''' </summary>
	Public Overrides Sub InitVars()
		' The whole rebinding hinges on this one field. Traced at the end of InitClass:
		' columnAlternativeCaption was just added to Columns, so its Table is Me, the condition is
		' False and InitVars does nothing. The block runs only when that cached column belongs
		' elsewhere or to no table.
		If (columnAlternativeCaption.Table IsNot Me) Then
			' DataColumnCollection returns Nothing for a name it does not hold, and CType of
			' Nothing stays Nothing. The IsNot Nothing check that follows then skips the metadata
			' for a column that is absent.
			columnAlternativeCaption = CType(Columns("AlternativeCaption"), FENSALIXDataColumn)
			If (columnAlternativeCaption IsNot Nothing) Then
				' Same column Guid as given to this column's constructor in InitClass.
				columnAlternativeCaption.DataSourceColumnID = New Guid("1df92070-f642-4bee-8ab0-5d49853f3fe3")
				columnAlternativeCaption.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnAlternativeCaption.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			' From here on each column is rebound and checked in turn. A missing column leaves its
			' field Nothing without stopping the others.
			columnAttachmentReportFormat = CType(Columns("AttachmentReportFormat"), FENSALIXDataColumn)
			If (columnAttachmentReportFormat IsNot Nothing) Then
				columnAttachmentReportFormat.DataSourceColumnID = New Guid("b6ff3687-b34b-46bd-b3e0-878e873902ff")
				columnAttachmentReportFormat.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnAttachmentReportFormat.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnChildDataSourceID = CType(Columns("ChildDataSourceID"), FENSALIXDataColumn)
			If (columnChildDataSourceID IsNot Nothing) Then
				columnChildDataSourceID.DataSourceColumnID = New Guid("1533ad57-7ef0-42c7-b53d-1658f73a54ea")
				columnChildDataSourceID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnChildDataSourceID.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnChildKeyFields = CType(Columns("ChildKeyFields"), FENSALIXDataColumn)
			If (columnChildKeyFields IsNot Nothing) Then
				columnChildKeyFields.DataSourceColumnID = New Guid("f8f92927-9c27-4bf9-b480-73ba4e757c32")
				columnChildKeyFields.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnChildKeyFields.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnDataSourceLinkID = CType(Columns("DataSourceLinkID"), FENSALIXDataColumn)
			If (columnDataSourceLinkID IsNot Nothing) Then
				columnDataSourceLinkID.DataSourceColumnID = New Guid("fc76b629-52c3-4145-b65f-631ab7fd8afe")
				columnDataSourceLinkID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnDataSourceLinkID.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			' First of the Boolean columns marked DBIsRequired True. The DataTable itself does not
			' enforce that flag; only AllowDBNull would.
			columnDisplayBeforeLinkedParentRow = CType(Columns("DisplayBeforeLinkedParentRow"), FENSALIXDataColumn)
			If (columnDisplayBeforeLinkedParentRow IsNot Nothing) Then
				columnDisplayBeforeLinkedParentRow.DataSourceColumnID = New Guid("187b451b-8aaa-4db9-95d7-3fd8f2794abc")
				columnDisplayBeforeLinkedParentRow.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnDisplayBeforeLinkedParentRow.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnDrillthroughColumnName = CType(Columns("DrillthroughColumnName"), FENSALIXDataColumn)
			If (columnDrillthroughColumnName IsNot Nothing) Then
				columnDrillthroughColumnName.DataSourceColumnID = New Guid("7cabf5bf-3881-4f5b-a0fe-a1820a99483c")
				columnDrillthroughColumnName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnDrillthroughColumnName.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnIncludeLastPageNotes = CType(Columns("IncludeLastPageNotes"), FENSALIXDataColumn)
			If (columnIncludeLastPageNotes IsNot Nothing) Then
				columnIncludeLastPageNotes.DataSourceColumnID = New Guid("a53c215e-64fa-48d5-968d-a26be0955dd8")
				columnIncludeLastPageNotes.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIncludeLastPageNotes.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnIncludeReportCaption = CType(Columns("IncludeReportCaption"), FENSALIXDataColumn)
			If (columnIncludeReportCaption IsNot Nothing) Then
				columnIncludeReportCaption.DataSourceColumnID = New Guid("8604e091-2fdc-4c74-882a-595b544fa2fd")
				columnIncludeReportCaption.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIncludeReportCaption.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnIndent = CType(Columns("Indent"), FENSALIXDataColumn)
			If (columnIndent IsNot Nothing) Then
				columnIndent.DataSourceColumnID = New Guid("d9c34e4e-4cac-4257-baca-4373eac28946")
				columnIndent.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIndent.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnIsAttachment = CType(Columns("IsAttachment"), FENSALIXDataColumn)
			If (columnIsAttachment IsNot Nothing) Then
				columnIsAttachment.DataSourceColumnID = New Guid("b52a416e-30bb-4199-aef9-da64c7b34cb4")
				columnIsAttachment.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIsAttachment.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnIsDrillthroughReport = CType(Columns("IsDrillthroughReport"), FENSALIXDataColumn)
			If (columnIsDrillthroughReport IsNot Nothing) Then
				columnIsDrillthroughReport.DataSourceColumnID = New Guid("a41f8b51-ca5e-4dbd-88a3-4dafd37aaeb5")
				columnIsDrillthroughReport.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIsDrillthroughReport.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnIsLinkedSeparateSubReport = CType(Columns("IsLinkedSeparateSubReport"), FENSALIXDataColumn)
			If (columnIsLinkedSeparateSubReport IsNot Nothing) Then
				columnIsLinkedSeparateSubReport.DataSourceColumnID = New Guid("6729678e-24a9-4093-bbca-6e01dad3f9dc")
				columnIsLinkedSeparateSubReport.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnIsLinkedSeparateSubReport.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
			If (columnLastModifiedDate IsNot Nothing) Then
				columnLastModifiedDate.DataSourceColumnID = New Guid("60c7890c-e7f6-4e93-be04-b89ba7db1dcf")
				columnLastModifiedDate.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnLinkDescription = CType(Columns("LinkDescription"), FENSALIXDataColumn)
			If (columnLinkDescription IsNot Nothing) Then
				columnLinkDescription.DataSourceColumnID = New Guid("8413fcc5-747d-4cd2-9520-b62b096bf687")
				columnLinkDescription.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnLinkDescription.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnOnlyAttachIfThereIsData = CType(Columns("OnlyAttachIfThereIsData"), FENSALIXDataColumn)
			If (columnOnlyAttachIfThereIsData IsNot Nothing) Then
				columnOnlyAttachIfThereIsData.DataSourceColumnID = New Guid("d8ede543-b819-4412-b3a5-80e311940455")
				columnOnlyAttachIfThereIsData.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnOnlyAttachIfThereIsData.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnParentDataSourceID = CType(Columns("ParentDataSourceID"), FENSALIXDataColumn)
			If (columnParentDataSourceID IsNot Nothing) Then
				columnParentDataSourceID.DataSourceColumnID = New Guid("36d39ca0-e6a3-44df-acad-3f2d033a03a8")
				columnParentDataSourceID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnParentDataSourceID.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnParentKeyFields = CType(Columns("ParentKeyFields"), FENSALIXDataColumn)
			If (columnParentKeyFields IsNot Nothing) Then
				columnParentKeyFields.DataSourceColumnID = New Guid("1fcf2f42-c029-4e45-a2a6-01efcd37c0f5")
				columnParentKeyFields.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnParentKeyFields.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			' ParentReportName and ReportName are the only two columns typed LinkedColumn; all
			' others here are DBColumn.
			columnParentReportName = CType(Columns("ParentReportName"), FENSALIXDataColumn)
			If (columnParentReportName IsNot Nothing) Then
				columnParentReportName.DataSourceColumnID = New Guid("80f2396f-ea9f-4fc9-ae5d-06e90744d864")
				columnParentReportName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn)
				columnParentReportName.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			' The primary-key column. A rebound column keeps its own AllowDBNull and Unique
			' settings, so only the three properties below are restated.
			columnReportAllocatedSubReportID = CType(Columns("ReportAllocatedSubReportID"), FENSALIXDataColumn)
			If (columnReportAllocatedSubReportID IsNot Nothing) Then
				columnReportAllocatedSubReportID.DataSourceColumnID = New Guid("7f49ff31-82d2-42d8-81f9-4c9bb9a10dc6")
				columnReportAllocatedSubReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnReportAllocatedSubReportID.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnReportID = CType(Columns("ReportID"), FENSALIXDataColumn)
			If (columnReportID IsNot Nothing) Then
				columnReportID.DataSourceColumnID = New Guid("2142b782-a0a4-43bb-9987-d8be52d2124f")
				columnReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnReportID.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnReportName = CType(Columns("ReportName"), FENSALIXDataColumn)
			If (columnReportName IsNot Nothing) Then
				columnReportName.DataSourceColumnID = New Guid("0cb567a0-3fb3-4656-b42d-90054a45d648")
				columnReportName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn)
				columnReportName.DBIsRequired = New Nullable(Of Boolean)(False)
			End If
			columnSubReportID = CType(Columns("SubReportID"), FENSALIXDataColumn)
			If (columnSubReportID IsNot Nothing) Then
				columnSubReportID.DataSourceColumnID = New Guid("175076d1-6ce2-4b95-acf9-ca8165b39774")
				columnSubReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnSubReportID.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			columnSubReportOrder = CType(Columns("SubReportOrder"), FENSALIXDataColumn)
			If (columnSubReportOrder IsNot Nothing) Then
				columnSubReportOrder.DataSourceColumnID = New Guid("5745c42a-9024-4413-9782-ea6e0745faab")
				columnSubReportOrder.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnSubReportOrder.DBIsRequired = New Nullable(Of Boolean)(True)
			End If
			' Last column rebound; the field order here matches the order of columns in InitClass.
			columnSubReportType = CType(Columns("SubReportType"), FENSALIXDataColumn)
			If (columnSubReportType IsNot Nothing) Then
				columnSubReportType.DataSourceColumnID = New Guid("5d4babd4-5161-435f-993e-8be0c88007b6")
				columnSubReportType.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
				columnSubReportType.DBIsRequired = New Nullable(Of Boolean)(False)
			End If

		End If
	End Sub

	''' <summary>
	''' Builds the schema in a fixed pattern per column: construct it with name, type, default
	''' Nothing, element mapping and column Guid; add it to Columns; then set ColumnType,
	''' DBIsRequired and, for some strings, MaxLength. The primary key and InitVars come last
	''' because both need the columns already present.
	''' </summary>
	Private Sub InitClass()
		' Set before any column is added, on this table's base.
		Me.CanRemoveColumnsNotNeeded = True
		' First column created. InitVars later uses the Table of this field as its signal, so this
		' column must exist and be owned by this table by the time InitVars runs.
		columnAlternativeCaption = New FENSALIXDataColumn("AlternativeCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1df92070-f642-4bee-8ab0-5d49853f3fe3"))
		' After this Add, DataColumn.Table is Me for this column, which is what makes InitVars
		' skip its rebinding when called at the end of this method.
		Columns.Add(columnAlternativeCaption)
		columnAlternativeCaption.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnAlternativeCaption.DBIsRequired = New Nullable(Of Boolean)(False)
		' MaxLength on a String DataColumn is enforced by the DataTable: assigning a 101-character
		' caption raises an exception instead of truncating.
		columnAlternativeCaption.MaxLength = 100
		' A Byte column, so AttachmentReportFormat values must fall in 0 to 255.
		columnAttachmentReportFormat = New FENSALIXDataColumn("AttachmentReportFormat", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("b6ff3687-b34b-46bd-b3e0-878e873902ff"))
		Columns.Add(columnAttachmentReportFormat)
		columnAttachmentReportFormat.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnAttachmentReportFormat.DBIsRequired = New Nullable(Of Boolean)(False)
		' Guid-typed keys: ChildDataSourceID, DataSourceLinkID, ParentDataSourceID,
		' ReportAllocatedSubReportID, ReportID and SubReportID all use Guid.
		columnChildDataSourceID = New FENSALIXDataColumn("ChildDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("1533ad57-7ef0-42c7-b53d-1658f73a54ea"))
		Columns.Add(columnChildDataSourceID)
		columnChildDataSourceID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnChildDataSourceID.DBIsRequired = New Nullable(Of Boolean)(False)
		columnChildKeyFields = New FENSALIXDataColumn("ChildKeyFields", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f8f92927-9c27-4bf9-b480-73ba4e757c32"))
		Columns.Add(columnChildKeyFields)
		columnChildKeyFields.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnChildKeyFields.DBIsRequired = New Nullable(Of Boolean)(False)
		' 500 characters, the same limit as ParentKeyFields and LinkDescription.
		columnChildKeyFields.MaxLength = 500
		columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("fc76b629-52c3-4145-b65f-631ab7fd8afe"))
		Columns.Add(columnDataSourceLinkID)
		columnDataSourceLinkID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnDataSourceLinkID.DBIsRequired = New Nullable(Of Boolean)(False)
		' Boolean column flagged DBIsRequired True but left with AllowDBNull at its default, so
		' DBNull is still accepted in memory.
		columnDisplayBeforeLinkedParentRow = New FENSALIXDataColumn("DisplayBeforeLinkedParentRow", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("187b451b-8aaa-4db9-95d7-3fd8f2794abc"))
		Columns.Add(columnDisplayBeforeLinkedParentRow)
		columnDisplayBeforeLinkedParentRow.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnDisplayBeforeLinkedParentRow.DBIsRequired = New Nullable(Of Boolean)(True)
		columnDrillthroughColumnName = New FENSALIXDataColumn("DrillthroughColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7cabf5bf-3881-4f5b-a0fe-a1820a99483c"))
		Columns.Add(columnDrillthroughColumnName)
		columnDrillthroughColumnName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnDrillthroughColumnName.DBIsRequired = New Nullable(Of Boolean)(False)
		columnDrillthroughColumnName.MaxLength = 128
		columnIncludeLastPageNotes = New FENSALIXDataColumn("IncludeLastPageNotes", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("a53c215e-64fa-48d5-968d-a26be0955dd8"))
		Columns.Add(columnIncludeLastPageNotes)
		columnIncludeLastPageNotes.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIncludeLastPageNotes.DBIsRequired = New Nullable(Of Boolean)(True)
		columnIncludeReportCaption = New FENSALIXDataColumn("IncludeReportCaption", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("8604e091-2fdc-4c74-882a-595b544fa2fd"))
		Columns.Add(columnIncludeReportCaption)
		columnIncludeReportCaption.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIncludeReportCaption.DBIsRequired = New Nullable(Of Boolean)(True)
		' Indent is stored as Decimal, not as an integer type.
		columnIndent = New FENSALIXDataColumn("Indent", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("d9c34e4e-4cac-4257-baca-4373eac28946"))
		Columns.Add(columnIndent)
		columnIndent.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIndent.DBIsRequired = New Nullable(Of Boolean)(False)
		columnIsAttachment = New FENSALIXDataColumn("IsAttachment", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("b52a416e-30bb-4199-aef9-da64c7b34cb4"))
		Columns.Add(columnIsAttachment)
		columnIsAttachment.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIsAttachment.DBIsRequired = New Nullable(Of Boolean)(True)
		columnIsDrillthroughReport = New FENSALIXDataColumn("IsDrillthroughReport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("a41f8b51-ca5e-4dbd-88a3-4dafd37aaeb5"))
		Columns.Add(columnIsDrillthroughReport)
		columnIsDrillthroughReport.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIsDrillthroughReport.DBIsRequired = New Nullable(Of Boolean)(True)
		columnIsLinkedSeparateSubReport = New FENSALIXDataColumn("IsLinkedSeparateSubReport", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("6729678e-24a9-4093-bbca-6e01dad3f9dc"))
		Columns.Add(columnIsLinkedSeparateSubReport)
		columnIsLinkedSeparateSubReport.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnIsLinkedSeparateSubReport.DBIsRequired = New Nullable(Of Boolean)(True)
		' LastModifiedDate is optional here: DBIsRequired False and nullable in the DataTable.
		columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("60c7890c-e7f6-4e93-be04-b89ba7db1dcf"))
		Columns.Add(columnLastModifiedDate)
		columnLastModifiedDate.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
		columnLinkDescription = New FENSALIXDataColumn("LinkDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8413fcc5-747d-4cd2-9520-b62b096bf687"))
		Columns.Add(columnLinkDescription)
		columnLinkDescription.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnLinkDescription.DBIsRequired = New Nullable(Of Boolean)(False)
		columnLinkDescription.MaxLength = 500
		columnOnlyAttachIfThereIsData = New FENSALIXDataColumn("OnlyAttachIfThereIsData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("d8ede543-b819-4412-b3a5-80e311940455"))
		Columns.Add(columnOnlyAttachIfThereIsData)
		columnOnlyAttachIfThereIsData.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnOnlyAttachIfThereIsData.DBIsRequired = New Nullable(Of Boolean)(True)
		columnParentDataSourceID = New FENSALIXDataColumn("ParentDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("36d39ca0-e6a3-44df-acad-3f2d033a03a8"))
		Columns.Add(columnParentDataSourceID)
		columnParentDataSourceID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnParentDataSourceID.DBIsRequired = New Nullable(Of Boolean)(False)
		columnParentKeyFields = New FENSALIXDataColumn("ParentKeyFields", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1fcf2f42-c029-4e45-a2a6-01efcd37c0f5"))
		Columns.Add(columnParentKeyFields)
		columnParentKeyFields.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnParentKeyFields.DBIsRequired = New Nullable(Of Boolean)(False)
		columnParentKeyFields.MaxLength = 500
		' Linked column with a 100-character limit, the same as ReportName and AlternativeCaption.
		columnParentReportName = New FENSALIXDataColumn("ParentReportName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("80f2396f-ea9f-4fc9-ae5d-06e90744d864"))
		Columns.Add(columnParentReportName)
		columnParentReportName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn)
		columnParentReportName.DBIsRequired = New Nullable(Of Boolean)(False)
		columnParentReportName.MaxLength = 100
		' ReportAllocatedSubReportID is the only column also marked AllowDBNull False, on top of
		' being the primary key below, so the DataTable rejects DBNull in it.
		columnReportAllocatedSubReportID = New FENSALIXDataColumn("ReportAllocatedSubReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("7f49ff31-82d2-42d8-81f9-4c9bb9a10dc6"))
		Columns.Add(columnReportAllocatedSubReportID)
		columnReportAllocatedSubReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnReportAllocatedSubReportID.DBIsRequired = New Nullable(Of Boolean)(True)
		columnReportAllocatedSubReportID.AllowDBNull = False
		columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("2142b782-a0a4-43bb-9987-d8be52d2124f"))
		Columns.Add(columnReportID)
		columnReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnReportID.DBIsRequired = New Nullable(Of Boolean)(True)
		columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0cb567a0-3fb3-4656-b42d-90054a45d648"))
		Columns.Add(columnReportName)
		columnReportName.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn)
		columnReportName.DBIsRequired = New Nullable(Of Boolean)(False)
		columnReportName.MaxLength = 100
		columnSubReportID = New FENSALIXDataColumn("SubReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("175076d1-6ce2-4b95-acf9-ca8165b39774"))
		Columns.Add(columnSubReportID)
		columnSubReportID.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnSubReportID.DBIsRequired = New Nullable(Of Boolean)(True)
		' Short, so SubReportOrder is limited to -32768 through 32767; a value such as 40000
		' cannot be stored.
		columnSubReportOrder = New FENSALIXDataColumn("SubReportOrder", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("5745c42a-9024-4413-9782-ea6e0745faab"))
		Columns.Add(columnSubReportOrder)
		columnSubReportOrder.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnSubReportOrder.DBIsRequired = New Nullable(Of Boolean)(True)
		columnSubReportType = New FENSALIXDataColumn("SubReportType", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5d4babd4-5161-435f-993e-8be0c88007b6"))
		Columns.Add(columnSubReportType)
		columnSubReportType.ColumnType = New Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn)
		columnSubReportType.DBIsRequired = New Nullable(Of Boolean)(False)
		' 26 characters, the smallest string limit in this table.
		columnSubReportType.MaxLength = 26
		' The True argument makes this UniqueConstraint the table's primary key, which sets
		' PrimaryKey to ReportAllocatedSubReportID. Rows.Find in FindByReportAllocatedSubReportID
		' depends on that key existing, and adding a second row with an equal ID raises a
		' constraint exception.
		Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_AllocatedSubReport", New System.Data.DataColumn() {columnReportAllocatedSubReportID}, True))
		' Called last so that every field is set and owned by this table; as traced in InitVars,
		' this call therefore changes nothing on a freshly built table.
		InitVars()
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		' Makes every row of this table a FENSALIX_Report_AllocatedSubReportRow. The cast in
		' FindByReportAllocatedSubReportID relies on this.
		Return New FENSALIX_Report_AllocatedSubReportRow(builder)
	End Function

	''' <summary>
	''' Looks a row up by its primary-key value. Returns Nothing when no row has that ID, since
	''' Rows.Find returns Nothing and CType passes Nothing through.
	''' </summary>
	Public Function FindByReportAllocatedSubReportID(ByVal ReportAllocatedSubReportID As Guid) As FENSALIX_Report_AllocatedSubReportRow
		' The key array holds one element because the primary key built in InitClass has exactly
		' one column.
		Return CType(Rows.Find(New Object() {ReportAllocatedSubReportID}), FENSALIX_Report_AllocatedSubReportRow)
	End Function

	''' <summary>
	''' Fixed identifier of the link from this table to FENSALIX_Report.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedSubReportToFENSALIX_Report() As Guid
		Get
			' Literal Guid, parsed anew on each call; the value never changes between calls.
			Return New Guid("0151f42b-5f5c-44c0-9369-9da085c6baac")
		End Get
	End Property

	''' <summary>
	''' Fixed identifier of the link from FENSALIX_ListItem to this table, the reverse direction
	''' of the other two links.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Report_AllocatedSubReport() As Guid
		Get
			' Literal Guid; like the other link properties it is Shared and needs no table
			' instance.
			Return New Guid("3d2d59a0-28bc-44c8-bfb8-0fbc34733010")
		End Get
	End Property

	''' <summary>
	''' A second link to FENSALIX_Report, told apart from the first by its SubReportID suffix.
	''' The two identifiers must stay distinct.
	''' </summary>
	Public Shared ReadOnly Property LinkFENSALIX_Report_AllocatedSubReportToFENSALIX_Report_SubReportID() As Guid
		Get
			' Literal Guid, distinct from the value returned for
			' LinkFENSALIX_Report_AllocatedSubReportToFENSALIX_Report.
			Return New Guid("4b1dbe56-015b-4c4b-bb8a-ad28045793a2")
		End Get
	End Property

End Class
