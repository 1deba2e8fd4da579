' A typed data table for SMS message rows that gives new rows their defaults, keeps Expires in
' step with DueDate, validates numbers and text, and builds rows from report data or from an
' existing message. Its other methods build FENSALIXDataViewDataSet filter views and hand them to
' the TableAdapter to delete old messages, count sent ones, find the earliest overdue due date, or
' load the service queue and the explorer's queue and history lists. The service view and the
' explorer queue view both take their filter and sort from AddQueueFilterAndSort. Expiry always
' follows FENSALIXFeatures.MessageExpiryDays, which is read each time it is needed.
Imports VallaDor.Utilities
Public Class FENSALIX_SMSDataTable
    Inherits baseFENSALIX_SMSDataTable

#Region "Constructors"

    ''' <summary>
    ''' Default constructor for the FENSALIX_SMSDataTable
    ''' </summary>
    ''' <remarks>Allows to add it in the Tables Collection as actual table.
    ''' If not, it will be treated as additional table.</remarks>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor used by the framework when a DataTable is cloned.
    ''' </summary>
    ''' <remarks>Must be in the code because called in the SetData procedure</remarks>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region
    ''' <summary>
    ''' Only hands the command text to the base class.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
        ' Only a DueDate change recalculates Expires. For example, with MessageExpiryDays = 3 and
        ' DueDate 10 Jan 09:00, Expires becomes 13 Jan 09:00. The base handler runs first.
        If e.Column Is Me.DueDateColumn Then
            Dim row As FENSALIX_SMSRow = TryCast(e.Row, FENSALIX_SMSRow)
            If FENSALIXFeatures.MessageExpiryDays.HasValue AndAlso row IsNot Nothing AndAlso row.DueDate.HasValue Then
                row.Expires = row.DueDate.Value.AddDays(FENSALIXFeatures.MessageExpiryDays.Value)
            Else
                ' Expires is cleared when no expiry days are configured or DueDate has been
                ' cleared.
                row.Expires = Nothing
            End If
        End If
    End Sub


#Region "Default values for the new row"

    ''' <summary>
    ''' Assigns values to various column of the newly created row
    ''' </summary>        
    ''' <remarks>Unsaved changes for rows created inside this procedure are rejected on Cancel or Delete</remarks>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_SMSRow)
        ' A new message starts undelivered, Pending and with no delivery report required.
        Row.Delivered = False
        Row.SMSStatusID = SMSMessageStatus.Pending
        Row.DeliveryReportRequired = False
        If FENSALIXFeatures.MessageExpiryDays.HasValue Then
            ' Here expiry is counted from the current time, because DueDate has no value yet.
            ' Setting DueDate later recalculates Expires from DueDate in OnColumnChanged.
            Row.Expires = FENSALIXDateTimeLibrary.Now.AddDays(FENSALIXFeatures.MessageExpiryDays.Value)
        Else
            Row.Expires = Nothing
        End If
    End Sub

#End Region

#Region "Validity Rules"

    ''' <summary>
    ''' Validates the Row against the validation rules
    ''' </summary>        
    ''' <remarks>Values valid for the whole row must be validated here</remarks>
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_SMSRow)
        ' The Message cannot be created unless Mobile No and Message Text are filled and valid
        If Row.BrokenRules.IsAllValid AndAlso Not FENSALIXExecutionContext.ContainsScreen("FENSALIXStatColumnWizard") AndAlso FENSALIXBlankLibrary.IsBlank(Row.ErrorMessage) Then
            ' The checks run only when no rule is broken yet, the FENSALIXStatColumnWizard screen
            ' is not in the execution context and ErrorMessage is blank. A row that already holds
            ' an error message is therefore not checked again.
            If Not FENSALIXExecutionContext.Contains("ValidateMessage") Then
                ' (unless we are re-sending a failed message, in which case we only validate the message text)
                FENSALIXValidationLibrary.ValidatePhone(Row.MobileNo, "Mobile No", EnforcementLevel.StrictEnforcement, Row.BrokenRules, False)
            End If
            ' Blank text and invalid merge tags are added to the row's own BrokenRules. A message
            ' can break both rules at once.
            FENSALIXValidationLibrary.ValidateNotBlank(Row.Message, "Message Text", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
            ' Check for invalid merge tags in the message text
            Row.BrokenRules.AppendRules(FENSALIXMessageLibrary.ValidateTextForInvalidTags(Row.Message, EnforcementLevel.StrictEnforcement, "Report/Message"))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Builds a resend copy of SourceRow. Every column is copied, and the fields that mark a
    ''' message as processed are then reset.
    ''' </summary>
    Public Overloads Function NewRow(ByVal SourceRow As FENSALIX_SMSRow) As FENSALIX_SMSRow
        Dim NewSMSRow As FENSALIX_SMSRow = Me.NewRow()

        For Each SMSColumn As DataColumn In SourceRow.Table.Columns
            ' Primary key columns are skipped, so the copy keeps the key it received from NewRow
            ' and does not clash with the source.
            If Array.IndexOf(SourceRow.Table.PrimaryKey, SMSColumn) < 0 Then
                NewSMSRow(SMSColumn) = SourceRow(SMSColumn)
            End If
        Next

        ' The copy must read as a fresh unsent message, so creation, send, error, delivery and
        ' pending details are cleared and the status goes back to Pending.
        NewSMSRow(Me.ErrorMessageColumn) = DBNull.Value
        NewSMSRow(Me.PendingIDColumn) = DBNull.Value
        NewSMSRow.Delivered = False
        NewSMSRow.CreatedDate = Nothing
        NewSMSRow.CreatedBy = Nothing
        NewSMSRow.SentDate = Nothing
        NewSMSRow.SMSStatusID = SMSMessageStatus.Pending
        ' DueDate is set last. The change event then recalculates Expires from now, replacing the
        ' Expires value copied from the source.
        NewSMSRow.DueDate = FENSALIXDateTimeLibrary.Now
        Return NewSMSRow
    End Function

    ''' <summary>
    ''' Builds one message row for one recipient of a report. The report ID and name come from the
    ''' first Report row, and the table name and data source ID come from the report's person data
    ''' source definition.
    ''' </summary>
    Public Function NewFENSALIX_SMSRow(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal RecipientNumber As String, ByVal Body As String, ByVal Data As DataRow, ByVal PendingID As Guid, ByVal RowPrimaryKeyValue As String, ByVal RowDescription As String, ByVal UserViewDataSource As FENSALIXDataViewDataSet) As FENSALIX_SMSRow
        ' Create a new row
        Dim NewRow As FENSALIX_SMSRow = Me.NewRow()

        ' Retrieve linked fields from the passed data
        With ReportDefinition.Report(0)
            NewRow.ReportID = .ReportID
            NewRow.ReportName = .ReportName
        End With

        ' The number is cut to the column's maximum length, and a MaxLength of zero or less means
        ' no limit. For example, with MaxLength 20, a 25-character number keeps its first 20
        ' characters. Len returns 0 for Nothing, so a missing number is left as it is.
        If Me.MobileNoColumn.MaxLength > 0 AndAlso Len(RecipientNumber) > Me.MobileNoColumn.MaxLength Then
            RecipientNumber = RecipientNumber.Substring(0, Me.MobileNoColumn.MaxLength)
        End If

        ' Assign values
        NewRow.MobileNo = RecipientNumber
        NewRow.Message = Body
        NewRow.PendingID = PendingID
        NewRow.RowPrimaryKeyValue = RowPrimaryKeyValue
        With ReportDefinition.FindPersonDataSourceDefinition().DataSourceRow
            NewRow.TableName = .DataSourceName
            NewRow.DataSourceID = .DataSourceID
        End With
        ' The link ID is always Guid.Empty for rows built here.
        NewRow.DataSourceLinkID = Guid.Empty
        NewRow.RowDescription = RowDescription

        Return NewRow
    End Function

    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            ' No audit trail is written for SMS rows.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Deletes every non-Pending message whose SentDate is more than LengthOfTimeInMonth months
    ''' before now. For example, with 6 months and now at 15 Aug, messages sent before 15 Feb are
    ''' deleted. UserProps is set on the table before the view and the delete are built.
    ''' </summary>
    Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional UserProps As FENSALIXUserProps = Nothing)
        Dim sms As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()
        sms.UserProps = UserProps
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(sms)
        With view
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(sms.SMSStatusIDColumn, SMSMessageStatus.Pending, FilterOperator.OperatorNotEquals)
            .Filters.SetColumnFilter(sms.SentDateColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
        End With
        sms.TableAdapter.Delete(sms, view)
    End Sub

    ''' <summary>
    ''' Returns the smallest DueDate among Pending messages that are due now or earlier. The Min
    ''' aggregate is taken from the grand totals the adapter loads.
    ''' </summary>
    Public Shared Function GetOverdueDate() As DateTime?
        Dim sms As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(sms)
        view.Columns.AddAllColumns(False, False)
        view.Columns.EnsureColumnIsSelected(False, False, sms.DueDateColumn, AggregateFunction.Min)
        view.Filters.SetColumnFilter(sms.DueDateColumn, FENSALIXDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        view.Filters.SetColumnFilter(sms.SMSStatusIDColumn, SMSMessageStatus.Pending)
        Dim result As DataTable = sms.TableAdapter.LoadGrandTotals(sms, view)
        If result IsNot Nothing AndAlso result.Rows.Count > 0 Then
            ' The minimum is read by column name and converted to a nullable date. Nothing comes
            ' back when no totals row is returned.
            Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(result.Rows(0).Item(sms.DueDateColumn.ColumnName))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the service the messages that are due now, filtered and sorted as in the explorer
    ''' queue.
    ''' </summary>
    Public Function GetPendingSMSForServiceDataView() As FENSALIXDataViewDataSet
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
        view.Columns.AddAllColumns(False, False)
        view.Filters.SetColumnFilter(Me.DueDateColumn, FENSALIXDateTimeLibrary.Now, FilterOperator.OperatorLessThanOrEquals)
        Me.AddQueueFilterAndSort(view)
        Return view
    End Function

    ''' <summary>
    ''' Builds the explorer's history list of non-Pending messages. Filter rows passed in from the
    ''' caller replace the default time window.
    ''' </summary>
    Public Function GetMessageExplorerHistoryDataView(ByVal SMSFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)

        With view
            .Columns.AddAllColumns(False, False)
            .Columns.EnsureColumnsAreSelected(True, False, Me.ReportNameColumn, Me.RowDescriptionColumn, Me.SMSStatusColumn, Me.CreatedByColumn, Me.CreatedDateColumn, Me.MobileNoColumn, Me.SentDateColumn, Me.MessageColumn, Me.DeliveredColumn)
            With .Columns.EnsureColumnIsSelected(True, False, Me.MobileNoColumn)
                ' The mobile number column gets a fixed width of 100, and auto-adjust is turned
                ' off so that width is kept.
                .ColumnWidth = 100 '1.75cm
                .AutoAdjustFieldWidth = False
            End With

            If SMSFilter IsNot Nothing Then
                .Filters.ImportFilterRows(SMSFilter.Filters.SelectOrdered(SMSFilter.GetMainDataViewRow()), True, True)
            Else
                ' The default filter checks that SentDate falls within five days before Today. It
                ' adds a bracketed test that the status is Failed or Expired and that CreatedDate
                ' falls in the same five-day window.
                .Filters.StartBracketBlock()
                .Filters.AddRow(LogicAndOr.[And], Me.SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, FENSALIXDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
                .Filters.StartBracketBlock()
                .Filters.StartBracketBlock()
                .Filters.AddRow(LogicAndOr.[Or], Me.SMSStatusColumn, FilterOperator.OperatorEquals, SMSMessageStatus.Failed, True)
                .Filters.AddRow(LogicAndOr.[Or], Me.SMSStatusColumn, FilterOperator.OperatorEquals, SMSMessageStatus.Expired, True)
                .Filters.EndBracketBlock()
                .Filters.AddRow(LogicAndOr.[And], Me.CreatedDateColumn, FilterOperator.OperatorGreaterThanOrEquals, FENSALIXDateTimeLibrary.Today.Subtract(New TimeSpan(5, 0, 0, 0)), True)
                .Filters.EndBracketBlock()
                .Filters.EndBracketBlock()
            End If

            ' These two filters apply after either branch, so rows with a PendingID and Pending
            ' messages never appear in the history.
            .Filters.SetColumnFilter(Me.PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)
            .Filters.SetColumnFilter(Me.SMSStatusIDColumn, SMSMessageStatus.Pending, FilterOperator.OperatorNotEquals)

            ' The most recently sent messages are listed first.
            .SortOrders.SetColumnSortOrder(SortDirection.Descending, Me.SentDateColumn)
        End With
        Return view
    End Function

    ''' <summary>
    ''' Builds the explorer's queue list. Filter rows passed in from the caller are imported first,
    ''' and the queue rule is then added on top of them.
    ''' </summary>
    Public Function GetMessageExplorerQueueDataView(ByVal SMSFilter As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)

        With view
            .Columns.AddAllColumns(False, False)
            .Columns.EnsureColumnsAreSelected(True, False, Me.ReportNameColumn, Me.RowDescriptionColumn, Me.DueDateColumn, Me.CreatedByColumn, Me.CreatedDateColumn, Me.MobileNoColumn, Me.MessageColumn)
            With .Columns.EnsureColumnIsSelected(True, False, Me.MobileNoColumn)
                .ColumnWidth = 100 '1.75cm
                .AutoAdjustFieldWidth = False
            End With
            If SMSFilter IsNot Nothing Then
                .Filters.ImportFilterRows(SMSFilter.Filters.SelectOrdered(SMSFilter.GetMainDataViewRow()), True, True)
            End If

            AddQueueFilterAndSort(view)
        End With
        Return view
    End Function

    ''' <summary>
    ''' Queue rule: PendingID is blank and the status is Pending. Rows are sorted by due date, then
    ''' creation date, report name and mobile number, so the earliest due message comes first.
    ''' Subclasses can override this rule.
    ''' </summary>
    Protected Overridable Sub AddQueueFilterAndSort(ByVal view As FENSALIXDataViewDataSet)
        view.Filters.SetColumnFilter(Me.PendingIDColumn, Nothing, FilterOperator.OperatorIsBlank)
        view.Filters.SetColumnFilter(Me.SMSStatusIDColumn, SMSMessageStatus.Pending)

        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.DueDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.CreatedDateColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.ReportNameColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.MobileNoColumn)
    End Sub

    ''' <summary>
    ''' Loads only the key columns of matching rows and returns how many were loaded. A row counts
    ''' when SentDate is filled and not before StartDateTime, the status ID is not 0 and PendingID
    ''' is blank.
    ''' </summary>
    Public Shared Function GetCountOfSentSMSMessages(StartDateTime As DateTime) As Integer
        Dim sms As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(sms)
        view.Columns.AddPKColumns()
        view.Filters.AddRow(LogicAndOr.[And], sms.SentDateColumn, FilterOperator.OperatorNotIsBlank)
        view.Filters.AddRow(LogicAndOr.[And], sms.SentDateColumn, FilterOperator.OperatorGreaterThanOrEquals, StartDateTime)
        view.Filters.AddRow(LogicAndOr.[And], sms.SMSStatusIDColumn, FilterOperator.OperatorNotEquals, 0)
        view.Filters.AddRow(LogicAndOr.[And], sms.PendingIDColumn, FilterOperator.OperatorIsBlank)
        sms.TableAdapter.Load(sms, view)
        Return sms.Count
    End Function

    ''' <summary>
    ''' Works on SMSTable rather than on this instance. It deletes that table's rows for PendingID
    ''' that carry an error message, both in the database and in memory, and returns how many rows
    ''' remain loaded.
    ''' </summary>
    Public Overridable Function RemoveErrorMessageRow(ByVal SMSTable As FENSALIX_SMSDataTable, ByVal PendingID As Guid) As Integer
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SMSTable)
        view.Filters.AddRow(LogicAndOr.[And], SMSTable.PendingIDColumn, FilterOperator.OperatorEquals, PendingID)
        view.Filters.AddRow(LogicAndOr.[And], SMSTable.ErrorMessageColumn, FilterOperator.OperatorNotIsBlank, "")
        ' The database delete runs before the in-memory removal, and both use the same view, so
        ' the same rows go from each.
        SMSTable.TableAdapter.Delete(SMSTable, view, True)
        SMSTable.RemoveRows(view)
        Return SMSTable.Rows.Count
    End Function

#Region "New Objects Wizard specific code"

    ''' <summary>
    ''' Left empty, so no metadata defaults are applied to rows of this table.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)

    End Sub

    ''' <summary>
    ''' Left empty, so no linked columns are filled for rows of this table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

#End Region

End Class
