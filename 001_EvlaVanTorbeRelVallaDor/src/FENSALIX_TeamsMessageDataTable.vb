' Stores Teams messages produced by reports and builds the queries that move them through sending.
' NewRow builds a Pending message, due at once, from a report definition and that report's person
' data source. The service view and the message explorer queue view select Pending rows, and the
' history view selects every other status. CustomValidateRow checks the body and recipient only
' for rows that have no earlier problems. GetCountOfSentTeams and RemoveErrorMessageRow work on
' separately loaded tables through the table adapter rather than on this instance's rows.
Option Strict Off
Imports System.Data.SqlClient

''' <summary>
''' This sub-class allows you to add functions, events, and other code that will be part of the Teams Message
''' Table (one of the core Library tables)
''' </summary>
Public Class FENSALIX_TeamsMessageDataTable
    Inherits baseFENSALIX_TeamsMessageDataTable

#Region " Framework-owned Methods "
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

#End Region

    ''' <summary>
    ''' Fills a row from the parameterless NewRow but does not add it to the table, so the caller
    ''' must do that. The report must have a person data source, because its definition is
    ''' dereferenced without a check.
    ''' </summary>
    Public Overloads Function NewRow(ReportDefinition As FENSALIXReportDataSet, RecipientAddress As String, Body As String, Data As DataRow, PendingID As Guid, RowPrimaryKeyValue As String, RowDescription As String, UserViewDataSource As FENSALIXDataViewDataSet) As FENSALIX_TeamsMessageRow
        Dim row = Me.NewRow()

        row.ReportID = ReportDefinition.ReportRow.ReportID
        row.ReportName = ReportDefinition.ReportRow.ReportName
        row.RecipientAddress = RecipientAddress

        row.Body = Body
        ' Starting as Pending puts the message in the queue and service views and keeps it out of
        ' the history view until its status changes.
        row.TeamsMessageStatusID = AzureADSendingStatus.Pending

        Dim PersonDataSource = ReportDefinition.FindPersonDataSourceDefinition()

        ' The table and data source are taken from the report's person data source, not from the
        ' Data row, and the record is identified only by RowPrimaryKeyValue.
        row.TableName = PersonDataSource.DataSourceRow.DataSourceName
        row.DataSourceID = PersonDataSource.DataSourceRow.DataSourceID
        row.RowPrimaryKeyValue = RowPrimaryKeyValue

        row.DataSourceLinkID = Guid.Empty
        row.RowDescription = RowDescription

        row.PendingID = PendingID

        row.SentDate = Nothing
        ' Setting DueDate to the creation time means the service view picks the message up on its
        ' next call, since that view keeps rows whose DueDate is at or before the current time.
        row.DueDate = FENSALIXDateTimeLibrary.Now()

        row.CreatedDate = FENSALIXDateTimeLibrary.Now()

        Return row
    End Function

    ''' <summary>
    ''' Validation is skipped when the row already has broken rules, when the
    ''' FENSALIXStatColumnWizard screen is in the execution context, or when ErrorMessage is set.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(Row As FENSALIX_TeamsMessageRow)
        ' Only validate if this message has not been rejected by its source report
        If Row.BrokenRules.IsAllValid AndAlso Not FENSALIXExecutionContext.ContainsScreen("FENSALIXStatColumnWizard") AndAlso FENSALIXBlankLibrary.IsBlank(Row.ErrorMessage) Then
            ' Blankness is judged on the first 1000 characters of the plain-text form of the body,
            ' so HTML markup alone does not count as content.
            FENSALIXValidationLibrary.ValidateNotBlank(Left(FENSALIXDocumentLibrary.ConvertHTMLToPlainText(Row.Body), 1000), "Message Body", EnforcementLevel.NoEnforcement, Row.BrokenRules)
            ' A recipient address of Nothing skips the tag check, while the body is always
            ' checked, and checked as HTML.
            If Row.RecipientAddress IsNot Nothing Then
                Row.BrokenRules.AppendRules(FENSALIXMessageLibrary.ValidateTextForInvalidTags(Row.RecipientAddress, EnforcementLevel.NoEnforcement, "To Address"))
            End If
            Row.BrokenRules.AppendRules(FENSALIXMessageLibrary.ValidateTextForInvalidTags(Row.Body, EnforcementLevel.NoEnforcement, "Report/Message", TextFormat.HTML))
        End If
    End Sub

    Public Function GetMessageExplorerHistoryDataView(TeamsMessageFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet

        Dim MessageDataView = FENSALIXDataViewDataSet.CreateDataView(Me)

        MessageDataView.Columns.AddAllColumns(False, False)
        ' All columns except the body are loaded, and the listed display columns are then forced
        ' into the selection.
        MessageDataView.Columns.RemoveRow(BodyColumn)
        MessageDataView.Columns.EnsureColumnsAreSelected(True, False, {ReportNameColumn, RowDescriptionColumn, TeamsMessageStatusColumn, RecipientAddressColumn, CreatedByColumn, CreatedDateColumn})

        If TeamsMessageFilter IsNot Nothing Then
            ' The caller's ordered filter rows for its main view row are copied in first, and the
            ' status filter below is added after them.
            MessageDataView.Filters.ImportFilterRows(TeamsMessageFilter.Filters.SelectOrdered(TeamsMessageFilter.GetMainDataViewRow()), True, True)
        End If

        ' History shows every non-Pending message, newest first.
        MessageDataView.Filters.SetColumnFilter(TeamsMessageStatusIDColumn, AzureADSendingStatus.Pending, FilterOperator.OperatorNotEquals)

        MessageDataView.SortOrders.SetColumnSortOrder(SortDirection.Descending, CreatedDateColumn)

        Return MessageDataView

    End Function
    Public Function GetMessageExplorerQueueDataView(TeamsMessageFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet

        Dim MessageDataView = FENSALIXDataViewDataSet.CreateDataView(Me)

        MessageDataView.Columns.AddAllColumns(False, False)
        MessageDataView.Columns.RemoveRow(BodyColumn)
        MessageDataView.Columns.EnsureColumnsAreSelected(True, False, {ReportNameColumn, RowDescriptionColumn, TeamsMessageStatusColumn, RecipientAddressColumn, CreatedByColumn, CreatedDateColumn})

        If TeamsMessageFilter IsNot Nothing Then
            MessageDataView.Filters.ImportFilterRows(TeamsMessageFilter.Filters.SelectOrdered(TeamsMessageFilter.GetMainDataViewRow()), True, True)
        End If

        ' The queue shows only Pending messages, oldest first and then by report name.
        MessageDataView.Filters.SetColumnFilter(TeamsMessageStatusIDColumn, AzureADSendingStatus.Pending, FilterOperator.OperatorEquals)

        MessageDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
        MessageDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)

        Return MessageDataView

    End Function

    Public Function GetPendingTeamsForServiceDataView() As FENSALIXDataViewDataSet
        Dim TeamsMessageDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)

        TeamsMessageDataView.Columns.AddAllColumns(False, False)

        'Only send teams that are due
        TeamsMessageDataView.Filters.SetColumnFilter(DueDateColumn, FENSALIXDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        AddQueueFilterAndSort(TeamsMessageDataView)

        Return TeamsMessageDataView
    End Function

    ''' <summary>
    ''' Shared by the service view and open to override. It requires a non-blank PendingID and
    ''' Pending status, and it sorts by created date, report and recipient so that related messages
    ''' sit next to each other.
    ''' </summary>
    Protected Overridable Sub AddQueueFilterAndSort(view As FENSALIXDataViewDataSet)
        view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorNotIsBlank)
        view.Filters.SetColumnFilter(TeamsMessageStatusIDColumn, AzureADSendingStatus.Pending)

        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, RecipientAddressColumn)
    End Sub

    ''' <summary>
    ''' Loads only primary-key columns into a new factory-built table and returns the number of rows
    ''' loaded, meaning messages that are no longer Pending and have a PendingID.
    ''' </summary>
    Public Shared Function GetCountOfSentTeams() As Integer

        Dim TeamsMessageTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)

        Dim TeamsMessageView = FENSALIXDataViewDataSet.CreateDataView(TeamsMessageTable)

        TeamsMessageView.Columns.AddPKColumns()

        TeamsMessageView.Filters.AddRow(LogicAndOr.And, TeamsMessageTable.TeamsMessageStatusIDColumn, FilterOperator.OperatorNotEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.Pending), False)
        TeamsMessageView.Filters.AddRow(LogicAndOr.And, TeamsMessageTable.PendingIDColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        TeamsMessageTable.TableAdapter.Load(TeamsMessageTable, TeamsMessageView)

        Return TeamsMessageTable.Count

    End Function

    ''' <summary>
    ''' Works on the passed table, not on Me. It deletes the errored rows for one PendingID through
    ''' the adapter, then removes the same rows from memory. It returns the rows left, not the rows
    ''' removed, so with 5 rows loaded and 2 errored for that PendingID it returns 3.
    ''' </summary>
    Public Overridable Function RemoveErrorMessageRow(TeamsMessageTable As FENSALIX_TeamsMessageDataTable, PendingID As Guid) As Integer

        Dim TeamsMessageView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TeamsMessageTable)

        TeamsMessageView.Filters.SetColumnFilter(TeamsMessageTable.ErrorMessageColumn, "", FilterOperator.OperatorNotIsBlank)
        TeamsMessageView.Filters.SetColumnFilter(TeamsMessageTable.PendingIDColumn, PendingID)
        TeamsMessageTable.TableAdapter.Delete(TeamsMessageTable, TeamsMessageView, True)
        TeamsMessageTable.RemoveRows(TeamsMessageView)

        Return TeamsMessageTable.Rows.Count
    End Function
End Class
