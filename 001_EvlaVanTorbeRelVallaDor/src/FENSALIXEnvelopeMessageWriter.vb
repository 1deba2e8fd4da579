' Builds envelope rows from a message definition and the current data, giving each a resolved
' body, a plain-text preview and a recipients list. Recipient and attachment records are staged in
' two temporary tables that live for the whole instance. ProcessMessages saves those tables, and
' ClearAllPendingMessagesCore empties them. InitialiseForProcessing has to run first so that
' FromAddress is resolved from the definition. CreateMessageRow fills the staged recipients
' according to the current execution context, then validates them and either drops a failing
' envelope's staged rows or loads its attachments. ProcessMessages then saves the staged rows and
' links the definition's files to every email under the same PendingID.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXEnvelopeMessageWriter
    Inherits CCCbaseMessageWriter

    Private m_data As FENSALIXDataTableNavigator
    ''' <summary>
    ''' Staged envelope attachment rows, added by LoadEnvelopeAttachments across every
    ''' CreateMessageRow call; they are saved in ProcessMessages, cleared in
    ''' ClearAllPendingMessagesCore, and removed for an envelope whose recipients fail validation.
    ''' </summary>
    Private tmpEnvelopeAttachments As FENSALIX_Envelope_AttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Envelope_AttachmentDataTable)()
    ''' <summary>
    ''' Staged recipient rows, filled by AddEnvelopeRecipientsTableData and kept across calls until
    ''' ProcessMessages saves them or ClearAllPendingMessagesCore clears them.
    ''' </summary>
    Private tmpEnvelopeRecipients As FENSALIX_EnvelopeRecipientDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeRecipientDataTable)()
    Dim m_strFromAddress As String

    Public Overrides Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet, UserViewReport As FENSALIXDataViewDataSet, UserViewDataSource As FENSALIXDataViewDataSet)
        MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
        ' The sender is resolved once per initialisation, after the base class has set up its
        ' state; a later change to the definition's EmailFromAddress takes effect only after this
        ' runs again.
        FromAddress = GetFromEmailAddress(MessageDefinition)
    End Sub


    Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(ByVal DueDate As Date)
        With FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)()
            ' Marks the envelopes stored under this writer's PendingID as pending with the given
            ' due date.
            .TableAdapter.SetEnvelopeStatusPending(Me.PendingID, DueDate)
        End With
    End Sub
    Protected Overrides Sub ClearAllPendingMessagesCore(ByVal PendingID As Guid)
        With FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)()
            .TableAdapter.DeletePendingEnvelope(PendingID)
        End With
        ' The staged tables are emptied along with the stored envelope, so that a later
        ' ProcessMessages cannot save recipients or attachments that belong to deleted envelopes.
        ClearEnvelopeRecipientsTempTableData()
        ClearEnvelopeAttachmentTempTableData()
    End Sub
    Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
    End Function

    'NB Data contains the current data to process
    'tablename = base name of the table, used to get the foreign key values etc
    'row = the new row already added to the table
    Protected Overrides Function CreateMessageRow(ByVal data As FENSALIXDataTableNavigator, ByVal MessageTable As System.Data.DataTable, ByVal KeyValue As String, ByVal RowDescription As String, ByVal PendingID As Guid, ByVal PendingOrderID As Integer, ByVal UserName As String, ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow
        ' Lets a cancel request stop the run before any work is done on this row.
        If MessageDefinition IsNot Nothing Then MessageDefinition.CheckCancelCurrentReportOrMessage()
        Dim row As FENSALIX_EnvelopeRow = CType(MessageTable, FENSALIX_EnvelopeDataTable).NewRow(MessageDefinition, "", 1, "", PendingID, KeyValue, RowDescription, Me.UserViewForReportDataSource)
        row.EnvelopeSendingStatusID = EnvelopeMessageSendingStatus.Pending

        If Me.MessageDefinition.EnvelopeRecipients IsNot Nothing Then
            Dim listOfItems As String

            Dim ColumnRecipientNames As System.Data.DataColumn = MessageDefinition.EnvelopeRecipients.Columns("Name")
            If ColumnRecipientNames IsNot Nothing Then
                ' The recipients' Name values are joined into one list, and any placeholders in it
                ' are then resolved against the current data to give the Recipients text.
                listOfItems = FENSALIXDataSetLibrary.GetListFromColumn(ColumnRecipientNames, False, True)
                row.Recipients = Me.GetPlainTextForMessageData(data, listOfItems)
            End If

        End If

        'Fill in the body
        MessageDefinition.Report.EnsureDocumentTextIsLoaded(MessageDefinition.ReportRow, False)
        ' If no document text is loaded, Body and the preview stay as NewRow set them, empty.
        If MessageDefinition.ReportRow.DocumentText IsNot Nothing Then
            Dim strDocumentText As String = MessageDefinition.ReportRow.DocumentText

            Dim DocumentParser As FENSALIXDocumentParser
            ' The parser is chosen by the report's document type; with no type set,
            ' GetValueOrDefault passes the enum's default value.
            DocumentParser = FENSALIXMessageLibrary.CreateParser(MessageDefinition.ReportRow.DocumentTypeID.GetValueOrDefault)


            row.Body = Me.GetFormattedTextForMessageData(data, DocumentParser, MessageDefinition, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource, strDocumentText, True)
            row.BodyFormatID = MessageDefinition.ReportRow.DocumentTypeID

            ' The preview holds at most the first 1000 characters of plain text; for example, a
            ' 2500-character plain-text body gives a 1000-character preview. HTML and rich text
            ' are converted to plain text before they are cut, and any other format leaves the
            ' preview unset.
            If row.BodyFormatID.HasValue Then
                Select Case row.BodyFormatID.Value
                    Case TextFormat.PlainTextFile
                        row.BodyPlainTextPreview = Left(row.Body, 1000)
                    Case TextFormat.HTML
                        row.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertHTMLToPlainText(row.Body), 1000)
                    Case TextFormat.RichTextFile
                        row.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(row.Body), 1000)
                End Select
            End If
        End If

        ' Only the first current context is examined, and "ValidateMessage" is tested before
        ' "FENSALIXMessageSender". Validation only rebuilds the definition's recipient list and
        ' stages nothing. The sender stages recipients from the list already on the definition.
        ' Any other context first rebuilds that list and then stages it.
        If FENSALIXExecutionContext.GetCurrentContexts.Length > 0 AndAlso FENSALIXExecutionContext.GetCurrentContexts()(0).Contains("ValidateMessage") Then
            CopyEnvelopeRecipientsTableData(row)
        ElseIf FENSALIXExecutionContext.GetCurrentContexts.Length > 0 AndAlso FENSALIXExecutionContext.GetCurrentContexts()(0).Contains("FENSALIXMessageSender") Then
            AddEnvelopeRecipientsTableData(row, data)
        Else
            CopyEnvelopeRecipientsTableData(row)
            AddEnvelopeRecipientsTableData(row, data)
        End If

        ' The loop covers every row in the staged table, including rows staged for earlier
        ' envelopes, and visits them in SequenceNum order.
        If tmpEnvelopeRecipients IsNot Nothing Then
            Dim blnIsValid As Boolean = True
            ' Holds only the EnvelopeID of the last failing recipient, so the removal after the
            ' loop targets that one envelope.
            Dim KeyOfObjectWithBrokenRule As Guid
            For Each objRecipient As FENSALIX_EnvelopeRecipientRow In tmpEnvelopeRecipients.Select().OrderBy(Function(s) s.SequenceNum)
                Dim SaveToBrokenRulesList As New FENSALIXBrokenRulesList

                ' Validation first goes into a throwaway list to detect failure; only when it
                ' fails is the recipient's own BrokenRules reset and filled by running the same
                ' check again.
                FENSALIXValidationLibrary.ValidateEmail(objRecipient.EmailAddress, "Email Address", EnforcementLevel.WarningEnforcement, SaveToBrokenRulesList, False)
                If SaveToBrokenRulesList.Count > 0 Then
                    objRecipient.BrokenRules = Nothing
                    FENSALIXValidationLibrary.ValidateEmail(objRecipient.EmailAddress, "Email Address", EnforcementLevel.WarningEnforcement, objRecipient.BrokenRules, False)
                    KeyOfObjectWithBrokenRule = objRecipient.EnvelopeID
                    blnIsValid = False
                    ' An email failure overwrites ErrorMessage, and a subject failure on the same
                    ' recipient then appends to it.
                    row.ErrorMessage = objRecipient.EmailAddress & " - Email Address is blank or invalid"

                    ' Each envelope key is recorded once, even when several of its recipients
                    ' fail.
                    If Not KeyValuesNotProcessed.Contains(row.EnvelopeID.ToString) Then KeyValuesNotProcessed.Add(row.EnvelopeID.ToString)
                    ReasonsMessagesNotSent.AppendRules(SaveToBrokenRulesList)
                End If

                ' A Nothing or empty subject counts as a failure, so the message text starts with
                ' the empty subject, as in " - Subject is blank or invalid."
                If objRecipient.Subject Is Nothing OrElse objRecipient.Subject = "" Then
                    objRecipient.BrokenRules = Nothing
                    KeyOfObjectWithBrokenRule = objRecipient.EnvelopeID
                    blnIsValid = False

                    ' Example: after an email failure for "x", the text becomes "x - Email Address
                    ' is blank or invalid,  - Subject is blank or invalid."
                    If FENSALIXBlankLibrary.IsBlank(row.ErrorMessage) = False Then
                        row.ErrorMessage = row.ErrorMessage & ", " & objRecipient.Subject & " - Subject is blank or invalid."
                    Else
                        row.ErrorMessage = objRecipient.Subject & " - Subject is blank or invalid."
                    End If
                    SaveToBrokenRulesList = New FENSALIXBrokenRulesList
                    SaveToBrokenRulesList.Add(New FENSALIXBrokenRule(objRecipient.Subject & " - Subject is blank or invalid.", EnforcementLevel.WarningEnforcement))
                    If Not KeyValuesNotProcessed.Contains(row.EnvelopeID.ToString) Then KeyValuesNotProcessed.Add(row.EnvelopeID.ToString)
                    ReasonsMessagesNotSent.AppendRules(SaveToBrokenRulesList)
                End If
            Next

            If Not blnIsValid Then
                ' Staged recipients and attachments for the failing envelope are removed so that
                ' ProcessMessages does not save them; the envelope row itself is still returned.
                tmpEnvelopeRecipients.RemoveRows(tmpEnvelopeRecipients.Select.Where(Function(r) r.EnvelopeID = KeyOfObjectWithBrokenRule))
                tmpEnvelopeAttachments.RemoveRows(tmpEnvelopeAttachments.Select.Where(Function(r) r.EnvelopeID = KeyOfObjectWithBrokenRule))
            Else 'replace the load attachments with prepopulated attachments 
                ' Attachments are copied only when every recipient passed and the sender screen is
                ' in the current context.
                If FENSALIXExecutionContext.ContainsScreen("FENSALIXMessageSender") Then LoadEnvelopeAttachments(row.EnvelopeID)
            End If

        End If

        Return row
    End Function

    Public Overrides Sub ProcessMessages(ByVal UserName As String)
        ' The base processing runs first and the staged tables are saved next; file attachment
        ' comes last because it reads back the emails stored under PendingID.
        MyBase.ProcessMessages(UserName)

        SaveEnvelopeRecipientsTableData(tmpEnvelopeRecipients)
        SaveEnvelopeAttachmentTableData(tmpEnvelopeAttachments)

        AttachAnyFilesToEmails(Me.PendingID, Me.MessageDefinition)
    End Sub

    Private Shared Sub AttachAnyFilesToEmails(ByVal PendingID As Guid, ByVal MessageDefinition As FENSALIXReportDataSet)
        ' When the definition has no attachments of its own, nothing is attached at all, not even
        ' embedded files from sub-messages.
        If MessageDefinition.MessageAttachments.Count > 0 Then
            ' Every email stored under this PendingID receives the same set of files.
            Dim lstEmailIDs As List(Of Guid) = GetAllPendingEmailIDs(PendingID)
            For Each EmailID As Guid In lstEmailIDs
                AttachFiles(EmailID, MessageDefinition)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects, depth first, the report IDs of all sub-reports not flagged as attachments, placing
    ''' each child's descendants before the child. For example, a parent with sub-report A, where A
    ''' has sub-report B, gives [B, A].
    ''' </summary>
    Private Shared Function GetAllMessagesToAttachFilesTo(ByVal EmailID As Guid, ByVal ParentMessageDefinition As FENSALIXReportDataSet) As Guid()
        Dim lstGuids As New List(Of Guid)

        FENSALIXCheck.CheckNotNothing(ParentMessageDefinition, "ParentMessageDefinition")

        For Each row As FENSALIX_Report_AllocatedSubReportRow In ParentMessageDefinition.AllocatedSubReports
            If Not row.IsAttachment.GetValueOrDefault Then
                ' A sub-report that resolves to Nothing is skipped together with its own
                ' sub-reports.
                Dim obj As FENSALIXReportDataSet = FENSALIXMetaData.FindReportOrReplacement(row.SubReportID, Nothing, ParentMessageDefinition.UserProps)
                If obj IsNot Nothing Then
                    lstGuids.AddRange(GetAllMessagesToAttachFilesTo(EmailID, obj))
                    lstGuids.Add(obj.ReportRow.ReportID)
                End If
            End If
        Next

        Return lstGuids.ToArray
    End Function

    Private Shared Sub AttachFilesFromSubMessages(ByVal EmailID As Guid, ByVal tblAttachments As FENSALIX_EmailAttachmentDataTable, ByVal ParentMessageDefinition As FENSALIXReportDataSet)
        FENSALIXCheck.CheckNotNothing(ParentMessageDefinition, "ParentMessageDefinition")
        Dim MessagesToAttachFilesTo() As Guid = GetAllMessagesToAttachFilesTo(EmailID, ParentMessageDefinition)
        If MessagesToAttachFilesTo.Count > 0 Then
            Dim tblMessageAttachments As FENSALIX_Report_MessageAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_MessageAttachmentDataTable)()
            Dim MessageAttachmentsView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblMessageAttachments)

            Dim FormatHelper As New CCCSQLLanguageFormatterADONET
            Dim strValue As New System.Text.StringBuilder
            For Each id As Guid In MessagesToAttachFilesTo
                ' Builds a comma-separated list of formatted Guid values for an in-list filter;
                ' two IDs give "v1,v2".
                If strValue.Length > 0 Then strValue.Append(",")
                strValue.Append(FormatHelper.FormatFilterValue(GetType(Guid), id, FilterOperator.OperatorEquals, False))
            Next
            MessageAttachmentsView.Filters.SetColumnFilter(tblMessageAttachments.ReportIDColumn, strValue.ToString, FilterOperator.OperatorInList)
            ' Only the embedded-resource attachments of sub-messages are taken.
            MessageAttachmentsView.Filters.SetColumnFilter(tblMessageAttachments.IsEmbeddedResourceColumn, True)
            MessageAttachmentsView.Columns.AddAllColumns(False, False)

            tblMessageAttachments.TableAdapter.Load(tblMessageAttachments, MessageAttachmentsView)
            For Each rowMessageAttachment As FENSALIX_Report_MessageAttachmentRow In tblMessageAttachments
                Dim rowAddedFile As FENSALIX_EmailAttachmentRow = tblAttachments.NewRow

                rowAddedFile.EmailID = EmailID
                rowAddedFile.FileID = rowMessageAttachment.FileID
                rowAddedFile.IsEmbeddedResource = rowMessageAttachment.IsEmbeddedResource
                tblAttachments.AddRow(rowAddedFile)

            Next
        End If
    End Sub
    ''' <summary>
    ''' Each email gets one attachment table, filled with the definition's own attachments (embedded
    ''' or not) plus the embedded ones from its sub-messages, and saved in a single call.
    ''' </summary>
    Private Shared Sub AttachFiles(ByVal EmailID As Guid, ByVal MessageDefinition As FENSALIXReportDataSet)
        Dim tblAttachments As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()

        If MessageDefinition.MessageAttachments.Count > 0 Then
            For Each row As FENSALIX_Report_MessageAttachmentRow In MessageDefinition.MessageAttachments
                Dim rowAddedFile As FENSALIX_EmailAttachmentRow = tblAttachments.NewRow

                rowAddedFile.EmailID = EmailID
                rowAddedFile.FileID = row.FileID
                rowAddedFile.IsEmbeddedResource = row.IsEmbeddedResource
                tblAttachments.AddRow(rowAddedFile)
            Next
        End If

        AttachFilesFromSubMessages(EmailID, tblAttachments, MessageDefinition)

        tblAttachments.TableAdapter.Save(tblAttachments)
    End Sub

    ''' <summary>
    ''' "&lt;CurrentUserEmail&gt;" (any case) takes the task owner's address if there is one,
    ''' otherwise the current system user's. "&lt;SystemEmail&gt;" returns Nothing, any other
    ''' non-empty value is used as given, and an empty or missing value returns Nothing.
    ''' </summary>
    Private Function GetFromEmailAddress(ByVal MessageDefinition As FENSALIXReportDataSet) As String
        Dim strEmailAddress As String = Nothing

        Try
            If Len(MessageDefinition.ReportRow.EmailFromAddress) > 0 Then
                If MessageDefinition.ReportRow.EmailFromAddress.Equals("<CurrentUserEmail>", StringComparison.OrdinalIgnoreCase) Then
                    If Len(EmailAddressForTaskOwner) > 0 Then
                        strEmailAddress = EmailAddressForTaskOwner
                    Else 'get it from the system user table
                        Dim rowUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord
                        If rowUser IsNot Nothing AndAlso Len(rowUser.EmailAddress) > 0 Then
                            strEmailAddress = rowUser.EmailAddress
                        End If
                    End If
                ElseIf MessageDefinition.ReportRow.EmailFromAddress.Equals("<SystemEmail>", StringComparison.OrdinalIgnoreCase) Then
                    'use default system email
                Else
                    strEmailAddress = MessageDefinition.ReportRow.EmailFromAddress
                End If

            End If
        Catch ex As Exception
            strEmailAddress = Nothing 'will send as system address
            ' A cancellation exception is rethrown; any other failure is swallowed and leaves the
            ' result as Nothing.
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        End Try

        Return strEmailAddress
    End Function

    Private Shared Function GetAllPendingEmailIDs(ByVal PendingID As Guid) As List(Of Guid)
        Dim lstGuids As New List(Of Guid)
        lstGuids.Clear()

        Dim tblEmail As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()

        Dim tblView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblEmail)
        ' Only the key columns are loaded, because only EmailID is read back.
        tblView.Columns.AddPKColumns()
        tblView.Filters.SetColumnFilter(tblEmail.PendingIDColumn, PendingID, FilterOperator.OperatorEquals)

        tblEmail.TableAdapter.Load(tblEmail, tblView)
        For Each row As FENSALIX_EmailRow In tblEmail
            lstGuids.Add(row.EmailID)
        Next

        Return lstGuids
    End Function

    ''' <summary>
    ''' Public entry point to the protected template resolution, used when recipient fields are
    ''' staged.
    ''' </summary>
    Public Function GetPlainTextFormMessage(ByVal CurrentData As FENSALIXDataTableNavigator, ByVal TextTemplate As String) As String
        Return Me.GetPlainTextForMessageData(CurrentData, TextTemplate)
    End Function

    Protected Overrides Function GetPlainTextForMessageData(ByVal CurrentData As FENSALIXDataTableNavigator, ByVal TextTemplate As String) As String
        Return MyBase.GetPlainTextForMessageData(CurrentData, TextTemplate)
    End Function

    Protected Sub ClearEnvelopeRecipientsTempTableData()
        If tmpEnvelopeRecipients IsNot Nothing AndAlso tmpEnvelopeRecipients.Rows.Count > 0 Then tmpEnvelopeRecipients.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the definition's recipient list from the report's recipient setup, clearing it
    ''' first so that repeated calls do not pile up rows. Name, email, subject and body are copied
    ''' unresolved, and every row gets the given envelope's ID.
    ''' </summary>
    Protected Overridable Sub CopyEnvelopeRecipientsTableData(row As FENSALIXDataRow)
        Me.MessageDefinition.EnvelopeRecipients.Clear()

        Dim tblRecipients_ReportDef As FENSALIX_Report_EnvelopeRecipientDataTable = Me.MessageDefinition.Report_EnvelopeRecipients
        Dim tblRecipients_Data As FENSALIX_EnvelopeRecipientDataTable = Me.MessageDefinition.EnvelopeRecipients
        Dim rowReport As FENSALIX_ReportRow = Me.MessageDefinition.ReportRow

        For Each recipientRow As FENSALIX_Report_EnvelopeRecipientRow In tblRecipients_ReportDef.Select()
            Dim newRecipientsRow As FENSALIX_EnvelopeRecipientRow = tblRecipients_Data.NewRow
            newRecipientsRow.EnvelopeID = CType(row, FENSALIX_EnvelopeRow).EnvelopeID
            newRecipientsRow.EnvelopeRecipientID = Guid.NewGuid()
            newRecipientsRow.SequenceNum = recipientRow.SequenceNumber
            newRecipientsRow.Name = recipientRow.NameText
            newRecipientsRow.EmailAddress = recipientRow.EmailAddressText
            newRecipientsRow.Role = recipientRow.Role
            newRecipientsRow.RoleDescription = recipientRow.RoleDescription
            newRecipientsRow.BooleanDataSourceColumnName = recipientRow.BooleanDataSourceColumnName
            newRecipientsRow.DateDataSourceColumnName = recipientRow.DateDataSourceColumnName
            newRecipientsRow.Subject = rowReport.EmailSubject
            newRecipientsRow.Message = rowReport.EmailBodyText
            MessageDefinition.EnvelopeRecipients.AddRow(newRecipientsRow)
        Next
    End Sub

    ''' <summary>
    ''' Adds the recipients of this message to the temporary recipient table
    ''' </summary>
    ''' <param name="row">The original FENSALIX_EnvelopeRow for this message</param>
    ''' <param name="Data">The current data used to fill in the recipient fields</param>        
    Protected Overridable Sub AddEnvelopeRecipientsTableData(row As FENSALIXDataRow, ByVal Data As FENSALIXDataTableNavigator)
        ' The source is the definition's recipient list, whether it was just rebuilt by
        ' CopyEnvelopeRecipientsTableData or, in the sender context, was already present.
        Dim tblRecipients_Data As FENSALIX_EnvelopeRecipientDataTable = Me.MessageDefinition.EnvelopeRecipients
        Dim tblRecipients_Temp As FENSALIX_EnvelopeRecipientDataTable = Me.tmpEnvelopeRecipients

        For Each recipientRow As FENSALIX_EnvelopeRecipientRow In tblRecipients_Data.Select()
            Dim newRecipientsRow As FENSALIX_EnvelopeRecipientRow = tblRecipients_Temp.NewRow
            newRecipientsRow.EnvelopeID = CType(row, FENSALIX_EnvelopeRow).EnvelopeID
            newRecipientsRow.EnvelopeRecipientID = Guid.NewGuid()
            newRecipientsRow.SequenceNum = recipientRow.SequenceNum
            ' Name, email address and subject have their placeholders resolved against the current
            ' data for this envelope.
            newRecipientsRow.Name = GetPlainTextFormMessage(Data, recipientRow.Name)
            newRecipientsRow.EmailAddress = GetPlainTextFormMessage(Data, recipientRow.EmailAddress)
            newRecipientsRow.Role = recipientRow.Role
            newRecipientsRow.RoleDescription = recipientRow.RoleDescription
            newRecipientsRow.BooleanDataSourceColumnName = recipientRow.BooleanDataSourceColumnName
            newRecipientsRow.DateDataSourceColumnName = recipientRow.DateDataSourceColumnName
            newRecipientsRow.Subject = GetPlainTextFormMessage(Data, MessageDefinition.ReportRow.EmailSubject)

            Dim DocumentParser As FENSALIXDocumentParser
            DocumentParser = FENSALIXMessageLibrary.CreateParser(MessageDefinition.ReportRow.EmailFormatID.GetValueOrDefault)
            Dim strDocumentText As String = MessageDefinition.ReportRow.EmailBodyText

            ' EmailFormatID must have a value here, because .Value is read directly. Message holds
            ' up to 1000 characters of plain text: plain templates are resolved directly, while
            ' HTML and rich text are formatted and then converted. Any other format leaves Message
            ' unset.
            Select Case MessageDefinition.ReportRow.EmailFormatID.Value
                Case TextFormat.PlainTextFile
                    strDocumentText = Me.GetPlainTextForMessageData(Data, strDocumentText)
                    newRecipientsRow.Message = Left(strDocumentText, 1000)

                Case TextFormat.HTML
                    strDocumentText = Me.GetFormattedTextForMessageData(Data, DocumentParser, MessageDefinition, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource, strDocumentText, True)
                    newRecipientsRow.Message = Left(FENSALIXDocumentLibrary.ConvertHTMLToPlainText(strDocumentText), 1000)

                Case TextFormat.RichTextFile
                    strDocumentText = Me.GetFormattedTextForMessageData(Data, DocumentParser, MessageDefinition, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource, strDocumentText, True)
                    newRecipientsRow.Message = Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(strDocumentText), 1000)
            End Select

            tmpEnvelopeRecipients.AddRow(newRecipientsRow)


        Next
    End Sub

    Protected Overridable Sub SaveEnvelopeRecipientsTableData(table As FENSALIX_EnvelopeRecipientDataTable)
        ' The save is skipped when nothing was staged.
        If table.Rows.Count > 0 Then table.TableAdapter.Save(table)
    End Sub

    ''' <summary>
    ''' attach files to a new envelope created
    ''' </summary>
    Protected Overridable Sub LoadEnvelopeAttachments(EnvelopeId As Guid?)
        ' Nothing is attached at design time.
        If Not FENSALIXEnvironmentLibrary.IsDesignTime() Then
            'load the attachment files
            With MessageDefinition.MessageAttachments
                ' Only attachments that are not embedded resources are copied per envelope.
                If .Select(.IsEmbeddedResourceColumn.ColumnName & "=False").Length > 0 Then
                    'attach new files that needs to be created
                    Dim tblFiles As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
                    tblFiles.UserProps = Me.MessageDefinition.UserProps

                    ' A comma list of the FileIDs of non-embedded attachments, used as the in-list
                    ' filter below.
                    Dim strFileIDs As String = FENSALIXDataSetLibrary.GetListFromColumn(.FileIDColumn, False, .IsEmbeddedResourceColumn.ColumnName & "=False", False)

                    Dim AddedFiles As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
                    AddedFiles.UserProps = Me.MessageDefinition.UserProps

                    Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(AddedFiles)
                    view.Columns.AddPKColumns()
                    ' The view selects the key columns plus the original name and the size columns
                    ' that the copy loop reads.
                    view.Columns.EnsureColumnsAreSelected(True, False, AddedFiles.OriginalFileNameColumn, AddedFiles.OriginalSizeColumn, AddedFiles.SizeColumn)
                    view.Filters.AddRow(LogicAndOr.And, AddedFiles.FileIDColumn, FilterOperator.OperatorInList, strFileIDs, False)
                    AddedFiles.TableAdapter.Load(AddedFiles, view)

                    'basically creating the copy of the files to use as attachments to CC_Envelope_Attachment
                    For Each rowFile As FENSALIX_FileRow In AddedFiles.Rows
                        ' Each new file row copies only the name and sizes; its audit fields are
                        ' set to the current user and time, and its flags to False.
                        Dim newRow As FENSALIX_FileRow = tblFiles.NewRow
                        newRow.OriginalFileName = rowFile.OriginalFileName
                        newRow.OriginalSize = rowFile.OriginalSize
                        newRow.Size = rowFile.Size
                        newRow.CreatedBy = Me.MessageDefinition.GetCurrentUserName
                        newRow.CreatedDate = FENSALIXDateTimeLibrary.Now
                        newRow.FileCreatedBy = Me.MessageDefinition.GetCurrentUserName
                        newRow.FileCreatedDate = FENSALIXDateTimeLibrary.Now
                        newRow.IsCompressed = False
                        newRow.IsLibraryFile = False
                        newRow.IsSystemFile = False

                        tblFiles.AddRow(newRow)
                    Next
                    ' The copies are saved before the envelope attachment rows are built, each of
                    ' which refers to a saved copy's FileID.
                    tblFiles.Save()

                    Dim tempList As New List(Of FENSALIX_Envelope_AttachmentRow)

                    For Each row As FENSALIX_FileRow In tblFiles.Rows
                        Dim envelopeAttachment As FENSALIX_Envelope_AttachmentRow = Me.tmpEnvelopeAttachments.NewRow

                        'copying values for an attachment.
                        envelopeAttachment.EnvelopeAttachmentID = Guid.NewGuid()
                        envelopeAttachment.EnvelopeID = EnvelopeId
                        envelopeAttachment.FileID = row.FileID

                        Me.tmpEnvelopeAttachments.AddRow(envelopeAttachment)

                    Next
                End If
            End With
        End If
    End Sub

    Protected Overridable Sub SaveEnvelopeAttachmentTableData(table As FENSALIX_Envelope_AttachmentDataTable)
        ' The save is skipped when no attachments were staged.
        If table.Rows.Count > 0 Then table.TableAdapter.Save(table)
    End Sub
    Protected Sub ClearEnvelopeAttachmentTempTableData()
        If tmpEnvelopeAttachments IsNot Nothing AndAlso tmpEnvelopeAttachments.Rows.Count > 0 Then tmpEnvelopeAttachments.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Set by InitialiseForProcessing from GetFromEmailAddress; Nothing stands for the system
    ''' sender.
    ''' </summary>
    Public Property FromAddress() As String
        Get
            Return m_strFromAddress
        End Get
        Set(ByVal value As String)
            Me.m_strFromAddress = value
        End Set
    End Property
End Class
