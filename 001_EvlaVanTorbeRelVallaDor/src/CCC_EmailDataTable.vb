' Adds email-queue rules to a generated base table of outgoing messages. New rows get an expiry
' date from a feature setting, and a DueDate change recomputes it, while validation checks
' recipient, subject, body and misplaced insert tags only when no earlier rule failed. Several
' NewRow overloads build Pending messages by cloning a row, from a report row, or from a report
' definition with its recipients and body. Shared and instance methods build data views (columns,
' filters, sort orders) that the table adapter runs to delete old mail, find the latest overdue
' due date and count sent mail. Others feed the email service queue and the message explorer
' screens, and both queue views share AddQueueFilterAndSort.
Imports System.ComponentModel


''' <summary>
''' Represents the strongly named data class CCC_EmailDataTable.
''' </summary>
Public Class CCC_EmailDataTable
    Inherits baseCCC_EmailDataTable

    ''' <summary>
    ''' Public construction is marked obsolete so callers go through CCCObjectFactory; the Boolean
    ''' overload lets derived types chain to the base constructor without the warning, and its
    ''' argument value is not read.
    ''' </summary>
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub


    ''' <summary>
    ''' When "Select" stored procedure command is being built.
    ''' At this point, we can add new generated columns to the command to get more data or compute values.
    ''' 
    ''' NOTE:
    ''' Any customization here is lost when DataSource is changed in program and file is regenerated,
    ''' so it should be backed up or checked in after these customizations are made.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)

        ' No extra columns are added; the command text is left as the base built it.
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Overrides Sub CustomDefaultValues(Row As CCC_EmailRow)
        ' Base defaults run first, so the expiry set below wins over any base value for Expires.
        MyBase.CustomDefaultValues(Row)

        If CCCFeatures.MessageExpiryDays IsNot Nothing Then
            ' Expiry counts from creation time, e.g. MessageExpiryDays of 30 makes a message
            ' created now expire 30 days later; with the feature unset the message never gets an
            ' expiry.
            Row.Expires = CCCDateTimeLibrary.Now.AddDays(CCCFeatures.MessageExpiryDays.Value)
        Else
            Row.Expires = Nothing
        End If


    End Sub

    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

        ' Only DueDate edits matter here: Expires follows DueDate plus the expiry days, e.g. a
        ' DueDate on day 10 with 14 expiry days gives day 24, and clearing DueDate or turning the
        ' feature off clears Expires.
        If e.Column Is DueDateColumn Then
            Dim EmailRow As CCC_EmailRow = TryCast(e.Row, CCC_EmailRow)

            If CCCFeatures.MessageExpiryDays IsNot Nothing AndAlso EmailRow IsNot Nothing AndAlso EmailRow.DueDate IsNot Nothing Then
                EmailRow.Expires = EmailRow.DueDate.Value.AddDays(CCCFeatures.MessageExpiryDays.Value)
            Else
                EmailRow.Expires = Nothing
            End If
        End If


    End Sub


    ''' <summary>
    ''' Extra checks run only while the row has no broken rules yet, and not at all while the stat
    ''' column wizard screen is in context or when the row already records an ErrorMessage.
    ''' </summary>
    Public Overrides Sub CustomValidateRow(Row As CCC_EmailRow)
        ' "ValidateMessage" stuff is for the CES MVVM screens - mostly used for standard messages

        If Row.BrokenRules.IsAllValid = True Then

            If CCCExecutionContext.ContainsScreen("CCCStatColumnWizard") = False AndAlso CCCBlankLibrary.IsBlank(Row.ErrorMessage) = True Then
                ' With ValidateMessage in context, recipient and subject checks are skipped, but
                ' the body and tag checks below still run.
                If CCCExecutionContext.Contains("ValidateMessage") = False Then
                    CCCValidationLibrary.ValidateEmail(Row.RecipientAddress,
                                    "To Address",
                                    EnforcementLevel.StrictEnforcement,
                                    Row.BrokenRules,
                                    False)

                    CCCValidationLibrary.ValidateNotBlank(
                                        Row.Subject,
                                        "Message Subject",
                                        EnforcementLevel.StrictEnforcement,
                                        Row.BrokenRules)

                End If

                ' The body must be non-blank in every case that reaches this point.
                CCCValidationLibrary.ValidateNotBlank(Row.Body,
                        "Message Body",
                        EnforcementLevel.StrictEnforcement,
                        Row.BrokenRules)

                ' An invalid RecipientAddress could contain insert message tags, because someone copied a template into the To field.
                If Row.RecipientAddress IsNot Nothing Then
                    Row.BrokenRules.AppendRules(CCCMessageLibrary.ValidateTextForInvalidTags(Row.RecipientAddress, EnforcementLevel.StrictEnforcement, "To Address"))
                End If

                ' Broken rules will show now if tags found in subject or body
                Row.BrokenRules.AppendRules(CCCMessageLibrary.ValidateTextForInvalidTags(Row.Subject, EnforcementLevel.StrictEnforcement, "Subject"))
                ' Tag results are appended, not replacing earlier rules; the body format goes
                ' along, falling back to the Integer default 0 when BodyFormatID is Nothing.
                Row.BrokenRules.AppendRules(CCCMessageLibrary.ValidateTextForInvalidTags(Row.Body, EnforcementLevel.StrictEnforcement, "Report/Message", Row.BodyFormatID.GetValueOrDefault))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Clones a message for resending. The loop indexes the new row with the source table's
    ''' DataColumn objects, which ADO.NET accepts only for columns of this table, so SourceRow is
    ''' expected to come from this same table; primary key columns are skipped so the clone keeps
    ''' its own key from NewRow.
    ''' </summary>
    Public Overloads Function NewRow(SourceRow As CCC_EmailRow) As CCC_EmailRow
        Dim NewEmailRow As CCC_EmailRow

        NewEmailRow = NewRow()

        ' Copy columns from source row to the new row by looping through the source's columns
        For Each Column As DataColumn In SourceRow.Table.Columns

            ' Do not copy values for database key
            If Array.IndexOf(SourceRow.Table.PrimaryKey, Column) < 0 Then
                NewEmailRow(Column) = SourceRow(Column)
            End If
        Next Column

        ' The copy is treated as a new unsent message, so audit, send, error and pending fields
        ' are cleared and status returns to Pending.
        NewEmailRow(Me.ErrorMessageColumn) = DBNull.Value
        ' Clearing PendingID lets the clone pass the blank-PendingID filter in
        ' AddQueueFilterAndSort, so the service and queue views can see it.
        NewEmailRow(Me.PendingIDColumn) = DBNull.Value
        NewEmailRow.CreatedDate = Nothing
        NewEmailRow.CreatedBy = Nothing
        NewEmailRow.SentDate = Nothing
        NewEmailRow.EmailMessageStatusID = EmailMessageStatus.Pending
        ' A DueDate of now makes the clone due at once for GetPendingEmailsForServiceDataView; the
        ' change also reaches OnColumnChanged, which recomputes Expires from this date instead of
        ' the copied value.
        NewEmailRow.DueDate = CCCDateTimeLibrary.Now

        Return NewEmailRow
    End Function

    ''' <summary>
    ''' Builds a Pending message for a report sent through workflow; ReportRow.EmailFormatID must
    ''' have a value, because Nullable.Value throws InvalidOperationException when it is empty.
    ''' </summary>
    Public Overloads Function NewRow(ReportRow As CCC_ReportRow) As CCC_EmailRow
        Dim EmailRow As CCC_EmailRow

        ' MyClass calls the parameterless NewRow as seen from this class, so defaults from
        ' CustomDefaultValues are applied before the report fields.
        EmailRow = MyClass.NewRow()
        EmailRow.ReportID = ReportRow.ReportID
        EmailRow.ReportName = ReportRow.ReportName
        EmailRow.DataSourceID = ReportRow.DataSourceID

        ' When email is sending through workflow then we don't send template file and default it to EmailFormatID.
        EmailRow.BodyFormatID = ReportRow.EmailFormatID.Value

        EmailRow.EmailMessageStatusID = EmailMessageStatus.Pending

        Return EmailRow
    End Function

    ''' <summary>
    ''' Creates an Email for reporting.
    ''' This ensures the Format and PlainTextPreview columns are set correctly.
    ''' </summary>
    Public Overloads Function NewRow(ReportDefinition As CCCReportDataSet, RecipientAddress As String, FromAddress As String, Body As String, Subject As String, Data As DataRow,
        PendingID As Guid, RowPrimaryKeyValue As String, RowDescription As String, UserViewDataSource As CCCDataViewDataSet) As CCC_EmailRow

        ' Delegates to the full overload with empty CC and BCC addresses.
        Return NewRow(ReportDefinition, RecipientAddress, "", "", FromAddress, Body, Subject, Data, PendingID, RowPrimaryKeyValue, RowDescription, UserViewDataSource)

    End Function


    ''' <summary>
    ''' Creates an Email for reporting.
    ''' This ensures the Format and PlainTextPreview columns are set correctly.
    ''' </summary>
    Public Overloads Function NewRow(ReportDefinition As CCCReportDataSet, RecipientAddress As String, CCRecipientAddress As String, BCCRecipientAddress As String, FromAddress As String, Body As String, Subject As String, Data As DataRow,
        PendingID As Guid, RowPrimaryKeyValue As String, RowDescription As String, UserViewDataSource As CCCDataViewDataSet) As CCC_EmailRow
        ' Used for report output: recipients, text and format come from the caller and report
        ' definition, and the row is tied back to the source data row by its primary key value and
        ' description.
        Dim NewEmailRow As CCC_EmailRow

        ' Create new email row (will automatically set some defaults in CustomDefaultValues()
        NewEmailRow = MyClass.NewRow()

        ' Set report, recipient, text, and format
        NewEmailRow.ReportID = ReportDefinition.ReportRow.ReportID
        NewEmailRow.ReportName = ReportDefinition.ReportRow.ReportName
        NewEmailRow.RecipientAddress = RecipientAddress
        NewEmailRow.CCRecipientAddress = CCRecipientAddress
        NewEmailRow.BCCRecipientAddress = BCCRecipientAddress
        NewEmailRow.FromAddress = FromAddress
        NewEmailRow.Subject = Subject
        NewEmailRow.Body = Body
        NewEmailRow.EmailMessageStatusID = EmailMessageStatus.Pending

        NewEmailRow.BodyFormatID = ReportDefinition.ReportRow.EmailFormatID.Value
        ' The preview is the first 1000 characters of the body's plain text, e.g. a 2500-character
        ' HTML body is converted and cut to 1000; Left returns shorter text whole, and any other
        ' format leaves the preview unset.
        Select Case NewEmailRow.BodyFormatID.Value
            Case TextFormat.PlainTextFile
                NewEmailRow.BodyPlainTextPreview = Left(NewEmailRow.Body, 1000)
            Case TextFormat.HTML
                NewEmailRow.BodyPlainTextPreview = Left(CCCDocumentLibrary.ConvertHTMLToPlainText(NewEmailRow.Body), 1000)
            Case TextFormat.RichTextFile
                NewEmailRow.BodyPlainTextPreview = Left(CCCDocumentLibrary.ConvertRichtextToPlainText(NewEmailRow.Body), 1000)
        End Select

        'set TableName
        Dim personDataSource As CCCDataSourceDataSet = ReportDefinition.FindPersonDataSourceDefinition()
        ' TableName and DataSourceID come from the report's person data source, not from the
        ' report row, so a definition without one cannot produce an email here.
        NewEmailRow.TableName = personDataSource.DataSourceRow.DataSourceName
        NewEmailRow.DataSourceID = personDataSource.DataSourceRow.DataSourceID

        ' Row linking
        NewEmailRow.RowPrimaryKeyValue = RowPrimaryKeyValue
        ' Linking relies on RowPrimaryKeyValue text; the data source link is left as Guid.Empty.
        NewEmailRow.DataSourceLinkID = Guid.Empty
        NewEmailRow.RowDescription = RowDescription

        ' While PendingID is set, the queue and history views skip this row, because both require
        ' PendingID to be blank.
        NewEmailRow.PendingID = PendingID
        ' Unlike the cloning overload, which clears CreatedDate, report emails record their
        ' creation time here.
        NewEmailRow.CreatedDate = CCCDateTimeLibrary.Now


        ' Return new Email
        Return NewEmailRow
    End Function


    ''' <summary>
    ''' Email rows are never written to the audit trail.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Deletes emails that are no longer pending and were sent before the given number of months ago.
    ''' </summary>
    Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional UserProps As CCCUserProps = Nothing)
        ' UserProps is set on the table before the view is built from it. The cutoff counts back
        ' from now, e.g. 6 months deletes non-Pending rows sent more than six months ago, and 0
        ' uses the current moment as the cutoff.
        Dim Email As CCC_EmailDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailDataTable)()
        Email.UserProps = UserProps
        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Email)

        With filter
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(Email.EmailMessageStatusIDColumn, EmailMessageStatus.Pending, FilterOperator.OperatorNotEquals)
            .Filters.SetColumnFilter(Email.SentDateColumn, CCCDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
        End With

        Email.TableAdapter.Delete(Email, filter)
    End Sub


    ''' <summary>
    ''' Returns the due date to use when filtering for overdue emails.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetOverdueDate() As Date?
        ' Finds the latest DueDate among Pending emails already due, using a Max aggregate loaded
        ' as grand totals rather than loading rows.
        Dim Email As CCC_EmailDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailDataTable)()
        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Email)
        Dim result As DataTable


        filter.Columns.AddAllColumns(False, False)
        filter.Columns.EnsureColumnIsSelected(False, False, Email.DueDateColumn, AggregateFunction.Max)
        filter.Filters.SetColumnFilter(Email.DueDateColumn, CCCDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        filter.Filters.SetColumnFilter(Email.EmailStatusColumn, EmailMessageStatus.Pending)

        result = Email.TableAdapter.LoadGrandTotals(Email, filter, Nothing, Nothing)

        ' An empty or missing result gives Nothing, meaning no overdue email was found.
        If result IsNot Nothing AndAlso result.Rows.Count > 0 Then
            Return CCCDataTypeConverter.Convert(Of Date?)(result.Rows(0)(Email.DueDateColumn.ColumnName))
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the data view used by the email service to load pending emails that are due.
    ''' </summary>
    Public Function GetPendingEmailsForServiceDataView() As CCCDataViewDataSet
        ' Only a positive EmailBatchSize caps the load, e.g. 50 loads at most 50 due emails; 0 or
        ' a negative value leaves RowLoadLimit unchanged, and the limit stays set on this table
        ' instance for later loads.
        Dim BatchSize As Integer = CCCConfigLibrary.GetValue(Of Integer)("EmailBatchSize")

        If BatchSize > 0 Then
            RowLoadLimit = BatchSize
        End If

        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
        filter.Columns.AddAllColumns(False, False)
        ' Emails are due when DueDate is now or earlier; the shared queue filter then limits to
        ' Pending rows without a PendingID.
        filter.Filters.SetColumnFilter(DueDateColumn, CCCDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        AddQueueFilterAndSort(filter)

        Return filter
    End Function


    ''' <summary>
    ''' History view for the message explorer: the full Body column is dropped and the plain-text
    ''' preview shown in its place.
    ''' </summary>
    Public Function GetMessageExplorerHistoryDataView(EmailFilter As CCCDataViewDataSet) As CCCDataViewDataSet
        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)

        filter.Columns.AddAllColumns(False, False)
        filter.Columns.RemoveRow(BodyColumn)
        filter.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {ReportNameColumn, RowDescriptionColumn, EmailStatusColumn, CreatedByColumn, CreatedDateColumn, FromAddressColumn, RecipientAddressColumn, SentDateColumn, SubjectColumn, BodyPlainTextPreviewColumn})

        If EmailFilter IsNot Nothing Then
            ' A caller-supplied filter replaces the default five-day history window.
            filter.Filters.ImportFilterRows(EmailFilter.Filters.SelectOrdered(EmailFilter.GetMainDataViewRow()), True, True)
        Else
            ' The default combines a sent-date condition with a nested group of Failed or Expired
            ' status plus a created-date condition, both with a window of five days back from
            ' today's date.
            filter.Filters.StartBracketBlock()
            filter.Filters.AddRow(LogicAndOr.[And], SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
            filter.Filters.StartBracketBlock()
            filter.Filters.StartBracketBlock()
            filter.Filters.AddRow(LogicAndOr.[Or], EmailStatusColumn, FilterOperator.OperatorEquals, EmailMessageStatus.Failed, True)
            filter.Filters.AddRow(LogicAndOr.[Or], EmailStatusColumn, FilterOperator.OperatorEquals, EmailMessageStatus.Expired, True)
            filter.Filters.EndBracketBlock()
            filter.Filters.AddRow(LogicAndOr.[And], CreatedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, CCCDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
            filter.Filters.EndBracketBlock()
            filter.Filters.EndBracketBlock()
        End If

        ' Applied in every case, so history never shows rows held by a PendingID or still Pending,
        ' newest sends first.
        filter.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        filter.Filters.SetColumnFilter(EmailMessageStatusIDColumn, EmailMessageStatus.Pending, FilterOperator.OperatorNotEquals)
        filter.SortOrders.SetColumnSortOrder(SortDirection.Descending, SentDateColumn)

        Return filter
    End Function


    ''' <summary>
    ''' Queue view for the message explorer; it shares AddQueueFilterAndSort with the service view
    ''' so both list the same Pending rows in the same order.
    ''' </summary>
    Public Function GetMessageExplorerQueueDataView(EmailFilter As CCCDataViewDataSet) As CCCDataViewDataSet
        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)

        filter.Columns.AddAllColumns(False, False)
        filter.Columns.RemoveRow(BodyColumn)
        filter.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {ReportNameColumn, RowDescriptionColumn, DueDateColumn, CreatedByColumn, CreatedDateColumn, FromAddressColumn, RecipientAddressColumn, SubjectColumn, BodyPlainTextPreviewColumn})

        If EmailFilter IsNot Nothing Then
            filter.Filters.ImportFilterRows(EmailFilter.Filters.SelectOrdered(EmailFilter.GetMainDataViewRow()), True, True)
        End If

        AddQueueFilterAndSort(filter)

        Return filter
    End Function


    ''' <summary>
    ''' Limits to Pending rows with a blank PendingID and orders by due date, then creation date,
    ''' report name and recipient, so the earliest due mail comes first.
    ''' </summary>
    Protected Overridable Sub AddQueueFilterAndSort(view As CCCDataViewDataSet)
        view.Filters.SetColumnFilter(PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        view.Filters.SetColumnFilter(EmailMessageStatusIDColumn, EmailMessageStatus.Pending)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DueDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CreatedDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ReportNameColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, RecipientAddressColumn)
    End Sub


    Public Shared Function GetCountOfSentEmails(StartDateTime As Date) As Integer
        Dim Email As CCC_EmailDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailDataTable)()
        Dim filter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Email)

        ' Only primary key columns are loaded, since just the row count is needed.
        filter.Columns.AddPKColumns()
        filter.Filters.AddRow(LogicAndOr.[And], Email.SentDateColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        filter.Filters.AddRow(LogicAndOr.[And], Email.SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, StartDateTime, False)
        ' Rows with status ID 0 are left out of the count, as are rows still held by a PendingID.
        filter.Filters.AddRow(LogicAndOr.[And], Email.EmailMessageStatusIDColumn, FilterOperator.OperatorNotEquals, 0, False)
        filter.Filters.AddRow(LogicAndOr.[And], Email.PendingIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)

        Email.TableAdapter.Load(Email, filter)

        Return Email.Count
    End Function


    ''' <summary>
    ''' Works on the table passed in, not on this instance. Rows with the given PendingID that carry
    ''' an ErrorMessage are deleted in the database and then removed from memory with the same
    ''' filter, and the returned count is the rows left in EMailTable.
    ''' </summary>
    Public Overridable Function RemoveErrorMessageRow(EMailTable As CCC_EmailDataTable, PendingID As Guid) As Integer
        Dim Filter As CCCDataViewDataSet
        Filter = CCCDataViewDataSet.CreateDataView(EMailTable)
        Filter.Filters.AddRow(0, EMailTable.PendingIDColumn, FilterOperator.OperatorEquals, PendingID, False)
        Filter.Filters.AddRow(0, EMailTable.ErrorMessageColumn, FilterOperator.OperatorNotIsBlank, "", False)
        EMailTable.TableAdapter.Delete(EMailTable, Filter, True)
        EMailTable.RemoveRows(Filter)

        Return EMailTable.Rows.Count
    End Function


    ''' <summary>
    ''' Empty override, so nothing is defaulted from metadata for this table; defaults come from
    ''' CustomDefaultValues.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
    End Sub


    ''' <summary>
    ''' Empty override, so no linked columns are filled in for email rows.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded As CCCDataColumn(), LinkedColumnsNeeded As CCCDataColumn())
    End Sub

End Class
