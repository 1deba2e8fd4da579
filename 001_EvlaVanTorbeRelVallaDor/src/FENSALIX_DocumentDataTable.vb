' Extends the generated document table with row validation, a builder for new pending documents,
' on-demand loading of the body text, bulk deletion of old documents and the data views behind the
' message explorer. Queries are described by FENSALIXDataViewDataSet objects: columns, filters and
' sort orders are added, then the view is passed to the TableAdapter to load or delete rows, or
' returned to the caller. New documents start with Pending status. The queue view shows pending
' rows; history and deletion act on non-pending ones. Both explorer views restrict PendingID to
' Nothing.
Option Infer Off
Option Strict On
Imports System
Imports System.Collections.Generic
Imports System.Data

Public Class FENSALIX_DocumentDataTable
	Inherits baseFENSALIX_DocumentDataTable
	''' <summary>
	''' Callers should go through FENSALIXObjectFactory. The Boolean overload below lets derived
	''' code construct without the obsolete warning.
	''' </summary>
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The Boolean value is never read. The parameter exists only to give derived classes a
	''' constructor signature that is not marked obsolete.
	''' </summary>
	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DocumentRow)
		' Checks run only when no earlier rule is broken and the stat column wizard screen is not
		' in the execution context. The body is required only when ErrorMessage is blank, so a
		' document carrying an error may have no text. The tag check runs only while the row is
		' still valid, so a missing body is not also reported as bad tags. A row with no
		' BodyFormatID passes the format type's default value to the tag check.
		If ((Row.BrokenRules.IsAllValid) AndAlso (Not (FENSALIXExecutionContext.ContainsScreen("FENSALIXStatColumnWizard")))) Then
			If (FENSALIXBlankLibrary.IsBlank(Row.ErrorMessage)) Then
				FENSALIXValidationLibrary.ValidateNotBlank(Row.Body, "Document Text", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
			End If
			If (Row.BrokenRules.IsAllValid) Then
				Row.BrokenRules.AppendRules(FENSALIXMessageLibrary.ValidateTextForInvalidTags(Row.Body, EnforcementLevel.StrictEnforcement, "Report/Message", Row.BodyFormatID.GetValueOrDefault))
			End If
		End If
	End Sub

	Public Function NewFENSALIX_DocumentRow(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal Body As String, ByVal UserName As String, ByVal Data As DataRow, ByVal PendingID As Guid, ByVal RowPrimaryKeyValue As String, ByVal RowDescription As String, ByVal UserViewDataSource As FENSALIXDataViewDataSet) As FENSALIX_DocumentRow
		Dim NewDocument As FENSALIX_DocumentRow = NewRow()

		NewDocument.Body = Body
		' Nullable.Value throws InvalidOperationException when the report definition has no
		' DocumentTypeID; the same applies to ReportID below.
		NewDocument.BodyFormatID = ReportDefinition.ReportRow.DocumentTypeID.Value
		' The preview is at most 1000 characters. A 2500-character plain-text body keeps its first
		' 1000, while rich text is converted to plain text before being cut. Left returns shorter
		' strings unchanged.
		Select Case NewDocument.BodyFormatID.Value

			Case TextFormat.RichTextFile

				NewDocument.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(NewDocument.Body), 1000)

			Case Else

				NewDocument.BodyPlainTextPreview = Left(NewDocument.Body, 1000)
		End Select
		NewDocument.CreatedBy = UserName
		NewDocument.CreatedDate = FENSALIXDateTimeLibrary.Now
		NewDocument.DocumentStatusID = DocumentStatus.Pending
		' Setting the due date to the creation time makes the document due at once; the queue view
		' sorts by DueDate first.
		NewDocument.DueDate = FENSALIXDateTimeLibrary.Now
		' A blank error message means CustomValidateRow will insist on a non-blank body for this
		' row.
		NewDocument.ErrorMessage = ""
		NewDocument.ReportID = ReportDefinition.ReportRow.ReportID.Value
		NewDocument.ReportName = ReportDefinition.ReportRow.ReportName
		NewDocument.PrintedDate = Nothing

		Dim PeopleDataSource As FENSALIXDataSourceDataSet = ReportDefinition.FindPersonDataSourceDefinition
		' Without a person data source, TableName and DataSourceID keep whatever values the new
		' row already had.
		If (PeopleDataSource Is Nothing = False) Then
			NewDocument.TableName = PeopleDataSource.DataSourceRow.DataSourceName
			NewDocument.DataSourceID = PeopleDataSource.DataSourceRow.DataSourceID
		End If
		NewDocument.RowPrimaryKeyValue = RowPrimaryKeyValue
		NewDocument.RowDescription = RowDescription
		NewDocument.DataSourceLinkID = Guid.Empty
		' Both explorer views keep only rows whose PendingID matches Nothing, and
		' RemoveErrorMessageRow selects by a given PendingID, so this value decides which of them
		' reach the row.
		NewDocument.PendingID = PendingID

		Return NewDocument
	End Function

	Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
		Get
			Return False
		End Get
	End Property

	Public Overridable Sub EnsureBodyTextIsLoaded(ByVal row As FENSALIX_DocumentRow)
		' A reload happens only when the body is empty and its column was left out of the original
		' select. An empty body from a loaded column is kept as it is. The fresh table is loaded
		' by the row's primary key, and any count other than exactly one is treated as a missing
		' document.
		If (Len(row.Body) = 0) AndAlso (row.Table.BodyColumn.IsColumnLoaded = False) Then
			Dim documents As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
			documents.TableAdapter.Load(documents, FENSALIXDataViewDataSet.CreateDataViewForPrimaryKey(row, True))
			If (documents.Count = 1) Then
				row.Body = documents(0).Body
			Else
				Throw New FENSALIXTechnicalException("Document could not be located, another user may have deleted the document")
			End If
		End If
	End Sub

	Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
		Dim DocumentTable As FENSALIX_DocumentDataTable = (FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)())
		DocumentTable.UserProps = UserProps

		Dim documentView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DocumentTable)
		With documentView

			.Columns.AddAllColumns(False, False)
			' The cutoff is counted back from now. With 6, non-pending documents printed on or
			' before the moment six months ago are deleted.
			.Filters.SetColumnFilter(DocumentTable.DocumentStatusIDColumn, DocumentStatus.Pending, FilterOperator.OperatorNotEquals)
			.Filters.SetColumnFilter(DocumentTable.PrintedDateColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThanOrEquals)

		End With
		DocumentTable.TableAdapter.Delete(DocumentTable, documentView)
	End Sub

	Public Shared Sub DeleteOlderData_BodyOnly(ByVal LengthOfTimeInMonth As Integer, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
		Dim DocumentTable As FENSALIX_DocumentDataTable = (FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)())
		DocumentTable.UserProps = UserProps

		DocumentTable.TableAdapter.DeleteOlderData_BodyOnly(LengthOfTimeInMonth)
	End Sub

	Public Function GetMessageExplorerHistoryDataView(ByVal DocumentFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
		Dim MessageExplorerHistoryDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
		With MessageExplorerHistoryDataView
			.Columns.AddAllColumns(False, False)
			.Columns.RemoveRow(BodyColumn)
			.Columns.EnsureColumnsAreSelected(True, False, ReportNameColumn, RowDescriptionColumn, DocumentStatusColumn, _
											  CreatedByColumn, CreatedDateColumn, PrintedDateColumn, BodyPlainTextPreviewColumn)
			If DocumentFilter IsNot Nothing Then
				' When a filter is given, its rows are imported in place of the default five-day
				' window. When it is absent, the window starts at Today minus five days, so on the
				' 10th it covers rows printed from midnight on the 5th. In both cases, the
				' PendingID and status filters below are applied afterwards.
				.Filters.ImportFilterRows(DocumentFilter.Filters.SelectOrdered(DocumentFilter.GetMainDataViewRow), True, True)
			Else
				.Filters.AddRow(LogicAndOr.[And], PrintedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, FENSALIXDateTimeLibrary.Today.Subtract(New System.TimeSpan(5, 0, 0, 0)), True)
			End If
			.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorEquals)
			.Filters.SetColumnFilter(DocumentStatusIDColumn, DocumentStatus.Pending, FilterOperator.OperatorNotEquals)
			.SortOrders.SetColumnSortOrder(SortDirection.Descending, PrintedDateColumn)
		End With
		Return MessageExplorerHistoryDataView
	End Function

	Public Function GetMessageExplorerQueueDataView(ByVal DocumentFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
		Dim MessageExplorerHistoryDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
		With MessageExplorerHistoryDataView
			.Columns.AddAllColumns(False, False)
			.Columns.RemoveRow(BodyColumn)
			.Columns.EnsureColumnsAreSelected(True, False, ReportNameColumn, RowDescriptionColumn, DueDateColumn, _
											  CreatedByColumn, CreatedDateColumn, BodyPlainTextPreviewColumn)
			' Unlike the history view, no date window is added when the filter is absent.
			If DocumentFilter IsNot Nothing Then
				.Filters.ImportFilterRows(DocumentFilter.Filters.SelectOrdered(DocumentFilter.GetMainDataViewRow), True, True)
			End If
			AddQueueFilterAndSort(MessageExplorerHistoryDataView)
		End With
		Return MessageExplorerHistoryDataView
	End Function

	''' <summary>
	''' Sort columns are added in the order DueDate, CreatedDate, ReportName, RowDescription.
	''' Derived tables can override this method to change the queue's filter and order.
	''' </summary>
	Protected Overridable Sub AddQueueFilterAndSort(ByVal view As FENSALIXDataViewDataSet)
		view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorEquals)
		view.Filters.SetColumnFilter(DocumentStatusIDColumn, DocumentStatus.Pending)
		view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DueDateColumn)
		view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
		view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
		view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, RowDescriptionColumn)
	End Sub

	''' <summary>
	''' The method works on the table passed in, not on Me. Matching rows (this PendingID with a
	''' non-blank error message) are deleted through the adapter and then removed from the in-memory
	''' table. The result is the number of rows left in that table.
	''' </summary>
	Public Overridable Function RemoveErrorMessageRow(ByVal DocumentTable As FENSALIX_DocumentDataTable, ByVal PendingID As Guid) As Integer
		Dim documents As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DocumentTable)
		documents.Filters.AddRow(LogicAndOr.[And], DocumentTable.PendingIDColumn, FilterOperator.OperatorEquals, PendingID, False)
		documents.Filters.AddRow(LogicAndOr.[And], DocumentTable.ErrorMessageColumn, FilterOperator.OperatorNotIsBlank, "", False)
		DocumentTable.TableAdapter.Delete(DocumentTable, documents, True)
		DocumentTable.RemoveRows(documents)

		Return DocumentTable.Rows.Count
	End Function

	''' <summary>
	''' This empty override applies no metadata defaults to document rows.
	''' </summary>
	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
	End Sub

	Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

	End Sub

End Class
