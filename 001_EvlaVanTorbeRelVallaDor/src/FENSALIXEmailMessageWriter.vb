' Builds and queues email rows for a message definition on top of the base message writer.
' InitialiseForProcessing reads the definition's first report row and prepares the To, Cc, Bcc and
' subject templates, the From address and the signature flags. CreateMessageRow then expands those
' templates against the current data row and creates one email row per call, stamping any
' sub-attachments found in the body with that row's EmailID. After the base ProcessMessages runs,
' attachment rows are saved for each email stored under the writer's PendingID, including
' embedded-resource files gathered recursively from sub-messages. Shared helpers send ad-hoc mail
' and report how available the email worker service appears to be.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXMessageLibrary.MessageConst

''' <summary>
''' Overrides the base writer's hooks for clearing, re-dating and creating pending rows so that they
''' act on the email table and its adapter.
''' </summary>
Public Class FENSALIXEmailMessageWriter
    Inherits CCCbaseMessageWriter


#Region " Member Variables "
    ''' <summary>
    ''' Signature flags handed to GetMainMessageBodyText; the three-argument InitialiseForProcessing
    ''' sets them from the definition's defaults, and the five-argument overload then replaces them
    ''' with the caller's values.
    ''' </summary>
    Private m_blnUseUserSignature As Boolean
    Private m_blnUseGlobalSignature As Boolean
    ''' <summary>
    ''' The To, Cc, Bcc and subject fields hold prepared templates rather than final text;
    ''' CreateMessageRow expands them separately for each data row.
    ''' </summary>
    Private m_strToAddress As String
    Private m_strCCAddress As String
    Private m_strBCCAddress As String
    Private m_strSubjectTextTemplate As String
    ''' <summary>
    ''' Holds the resolved sender; Nothing means no sender was chosen here, as GetFromEmailAddress
    ''' returns for "&lt;SystemEmail&gt;" or a blank setting.
    ''' </summary>
    Private m_strFromAddress As String
#End Region


#Region " Public Methods and Properties "

#Region " GetMessageBodyText "
    ''' <summary>
    ''' The result depends on the current signature flags, so they must be set, through
    ''' InitialiseForProcessing or the properties, before the body is requested.
    ''' </summary>
    Public Overrides Function GetMessageBodyText() As String
        Return FENSALIXMessageLibrary.GetMainMessageBodyText(MessageDefinition,
                                      MainMessageParser,
                                      ViewForReport,
                                      UserViewForReport,
                                      UserViewForReportDataSource,
                                      UseUserSignature,
                                      UseGlobalSignature
                                     )
    End Function
#End Region

#Region " InitialiseForProcessing"
    ''' <summary>
    ''' Calls the three-argument overload first, which sets the flags from the definition's
    ''' defaults, and only then assigns the caller's flags; swapping these steps would let the
    ''' defaults overwrite the caller's choice.
    ''' </summary>
    Public Overloads Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet,
                                       UserViewReport As FENSALIXDataViewDataSet,
                                       UserViewDataSource As FENSALIXDataViewDataSet,
                                       UseUserSignature As Boolean,
                                       UseGlobalSignature As Boolean
                                      )
        InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
        Me.UseUserSignature = UseUserSignature
        Me.UseGlobalSignature = UseGlobalSignature
    End Sub

    Public Overrides Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet,
                                                 UserViewReport As FENSALIXDataViewDataSet,
                                                 UserViewDataSource As FENSALIXDataViewDataSet)
        MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)

        ' Only the first Report row of the definition is read for addresses, subject and signature
        ' settings.
        With MessageDefinition.Report(0)
            ' Addresses and FromAddress are set only when IsEnvelope has a value and it is False;
            ' when it is Nothing or True they keep their earlier values, while the subject and
            ' signature flags below are set in every case.
            If .IsEnvelope.HasValue Then
                If Not .IsEnvelope.Value Then
                    'not envelope - set addresses from definition 
                    ToAddressTemplate = PrepareTextTemplate(.EmailToAddressText, m_PlainTextParser).Trim

                    'check Cc address
                    If Len(.EmailCCAddressText) > 0 Then
                        ' Address templates are prepared with the plain-text parser, so they are
                        ' later expanded as plain text rather than as formatted body text.
                        CCAddressTemplate = PrepareTextTemplate(.EmailCCAddressText, m_PlainTextParser).Trim
                    Else
                        CCAddressTemplate = ""
                    End If
                    'cc message to user
                    If .CcMessageToUser.HasValue Then
                        If .CcMessageToUser.Value Then
                            ' Example: a Cc template "a@x" and a user address "u@x" give
                            ' "a@x;u@x"; a blank or all-space user address leaves the template as
                            ' it was.
                            If Len(CCAddressTemplate) > 0 Then
                                Dim strAddress As String = GetCcMessageToUserAddress(MessageDefinition)
                                If Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(strAddress) Then
                                    CCAddressTemplate &= ";" & strAddress.Trim
                                End If
                            Else
                                ' With no Cc template, the user's address becomes the whole Cc
                                ' template, and that address may be Nothing.
                                CCAddressTemplate = GetCcMessageToUserAddress(MessageDefinition)
                            End If
                        End If
                    End If

                    'check BCC address
                    If Len(.EmailBCCAddressText) > 0 Then
                        BCCAddressTemplate = PrepareTextTemplate(.EmailBCCAddressText, m_PlainTextParser)
                    Else
                        BCCAddressTemplate = ""
                    End If
                    ' May leave FromAddress as Nothing; see the three cases in
                    ' GetFromEmailAddress.
                    FromAddress = GetFromEmailAddress(MessageDefinition)
                End If
            End If

            ' The subject is prepared whatever IsEnvelope holds, so envelope messages still get a
            ' subject template.
            SubjectTextTemplate = PrepareTextTemplate(.EmailSubject, m_PlainTextParser)
            ' GetValueOrDefault turns a missing flag into False.
            UseUserSignature = .UseUserSignatureByDefault.GetValueOrDefault
            UseGlobalSignature = .UseGlobalSignature.GetValueOrDefault

        End With
    End Sub
#End Region

#Region " ClearAllPendingMessages "
    ''' <summary>
    ''' Deletes every stored email row carrying the given PendingID; the new table exists only to
    ''' reach its adapter.
    ''' </summary>
    Protected Overrides Sub ClearAllPendingMessagesCore(PendingID As Guid)
        Dim data As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()
        data.TableAdapter.DeletePendingEmails(PendingID)
    End Sub
#End Region

#Region " UpdatePendingMessageStatusAndDueDates "
    Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(DueDate As Date)
        Dim data As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()
        ' Uses the writer's own PendingID property, not a parameter, so every email under the
        ' current batch is set to pending with the given due date.
        data.TableAdapter.SetEmailStatusPending(PendingID, DueDate)
    End Sub
#End Region

#Region " CreateMessageTable "
    ''' <summary>
    ''' Builds one email row from the current data row. Addresses and subject are expanded as plain
    ''' text and the body as formatted text; the row is then stamped with creator, creation time,
    ''' error recipient and queued task, and any sub-attachments collected while formatting the body
    ''' are tied to its EmailID.
    ''' </summary>
    Protected Overrides Function CreateMessageRow(
                            data As FENSALIXDataTableNavigator,
                            MessageTable As DataTable,
                            KeyValue As String,
                            RowDescription As String,
                            PendingID As Guid,
                            PendingOrderID As Integer,
                            UserName As String,
                            SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach
                           ) As FENSALIXDataRow
        ' MessageTable has to be the email table that CreateMessageTable returns, since it is
        ' converted straight to that type here.
        Dim tbl As FENSALIX_EmailDataTable = MessageTable
        Dim strToAddress As String = GetPlainTextForMessageData(data, ToAddressTemplate)
        Dim strCCAddress As String = GetPlainTextForMessageData(data, CCAddressTemplate)
        Dim strBCCAddress As String = GetPlainTextForMessageData(data, BCCAddressTemplate)
        ' Unlike the address calls, the subject overload also receives the definition and the
        ' report views.
        Dim strSubject = GetPlainTextForMessageData(data, MessageDefinition, SubjectTextTemplate, ViewForReport, UserViewForReport, UserViewForReportDataSource)

        ' A per-message collection is created only when the caller supplied one, so body
        ' formatting records the sub-attachments of this email alone before they receive its
        ' EmailID and are merged into the caller's list.
        Dim SubAttachmentsToAttachForMessage As FENSALIXSubAttachmentsToAttach = Nothing
        If SubAttachmentsToAttach IsNot Nothing Then
            SubAttachmentsToAttachForMessage = FENSALIXObjectFactory.CreateObject(Of FENSALIXSubAttachmentsToAttach)()
        End If

        Dim strMainMessageText = GetFormattedTextForMessageData(
                                    data,
                                    MainMessageTextTemplate,
                                    False,
                                    SubAttachmentsToAttachForMessage
                                    )
        ' Cancellation is checked between the costly steps so that a cancelled report stops before
        ' more work is done; the null-conditional skips the check when there is no definition.
        MessageDefinition?.CheckCancelCurrentReportOrMessage()

        ' The new row takes the expanded text, the From address, the current data row, the
        ' PendingID, the key and the description in a single call.
        Dim drw As FENSALIX_EmailRow =
            tbl.NewRow(MessageDefinition,
                       strToAddress,
                       strCCAddress,
                       strBCCAddress,
                       FromAddress,
                       strMainMessageText,
                       strSubject,
                       data.CurrentRow(True),
                       PendingID,
                       KeyValue,
                       RowDescription,
                       UserViewForReportDataSource
        )
        MessageDefinition?.CheckCancelCurrentReportOrMessage()
        drw.CreatedBy = UserName
        drw.CreatedDate = FENSALIXDateTimeLibrary.Now

        ' The error recipient is the task owner's address when one is set, otherwise the logged-in
        ' user's address, otherwise Nothing; when SendMeAnEmailOnError is False it is always
        ' Nothing.
        If SendMeAnEmailOnError Then
            'get user's email address to redirect error email to
            Dim strSendErrorToEmailOnError As String = Nothing
            If Len(EmailAddressForTaskOwner) > 0 Then
                'use task owner's email address
                strSendErrorToEmailOnError = EmailAddressForTaskOwner
            Else
                'use logged in user's email
                Try
                    ' A missing user record, a blank address or a failed lookup all leave the
                    ' error recipient as Nothing rather than stopping the row.
                    Dim CurrentUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord
                    If CurrentUser IsNot Nothing AndAlso Len(CurrentUser.EmailAddress) > 0 Then
                        strSendErrorToEmailOnError = CurrentUser.EmailAddress
                    Else
                        strSendErrorToEmailOnError = Nothing
                    End If
                Catch ex As Exception
                    strSendErrorToEmailOnError = Nothing
                    ' Cancellation is the one exception passed on, so cancelling still stops
                    ' processing while other lookup errors are absorbed.
                    FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try
            End If

            drw.SendErrorToEmailOnError = strSendErrorToEmailOnError
        Else
            drw.SendErrorToEmailOnError = Nothing
        End If
        drw.QueuedTaskID = Me.QueuedTaskID

        MessageDefinition?.CheckCancelCurrentReportOrMessage()

        ' Reads drw.EmailID.Value, so the row returned by NewRow must already carry an EmailID
        ' whenever sub-attachments were found.
        If SubAttachmentsToAttachForMessage IsNot Nothing Then
            For i = 0 To SubAttachmentsToAttachForMessage.Count - 1
                SubAttachmentsToAttachForMessage(i).EmailID = drw.EmailID.Value
            Next
            If SubAttachmentsToAttach IsNot Nothing Then
                SubAttachmentsToAttach.AddRange(SubAttachmentsToAttachForMessage)
            End If
        End If

        Return drw
    End Function

    ''' <summary>
    ''' Passes Me to the factory so the email table is created with this writer.
    ''' </summary>
    Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
    End Function
#End Region

#Region " ProcessMessages "

    ''' <summary>
    ''' The order is required: the base call creates the email rows first, and attachments are then
    ''' added to every email under PendingID; attaching first would find no emails to attach to.
    ''' </summary>
    Public Overrides Sub ProcessMessages(UserName As String)
        MyBase.ProcessMessages(UserName)

        'Attach any files to the emails we have just added if required
        AttachAnyFilesToEmails(PendingID, MessageDefinition)
    End Sub
#End Region

#Region " UseUserSignature "
    Public Property UseUserSignature() As Boolean
        Get
            Return Me.m_blnUseUserSignature
        End Get

        Set(ByVal Value As Boolean)
            Me.m_blnUseUserSignature = Value
        End Set
    End Property
#End Region

#Region " UseGlobalSignature "
    Public Property UseGlobalSignature() As Boolean
        Get
            Return Me.m_blnUseGlobalSignature
        End Get

        Set(ByVal Value As Boolean)
            Me.m_blnUseGlobalSignature = Value
        End Set
    End Property

#End Region

#Region "ToAddressTemplate"
    Public Property ToAddressTemplate() As String
        Get
            Return Me.m_strToAddress
        End Get
        Set(value As String)
            Me.m_strToAddress = value
        End Set
    End Property

#End Region

#Region "CCAddressTemplate"
    Public Property CCAddressTemplate() As String

        Get
            Return Me.m_strCCAddress
        End Get

        Set(value As String)
            Me.m_strCCAddress = value
        End Set
    End Property
#End Region

#Region " BCCAddressTemplate"
    Public Property BCCAddressTemplate() As String
        Get
            Return Me.m_strBCCAddress
        End Get
        Set(value As String)
            Me.m_strBCCAddress = value
        End Set
    End Property

#End Region

#Region " SubjectTextTemplate"
    Public Property SubjectTextTemplate() As String
        Get
            Return Me.m_strSubjectTextTemplate
        End Get
        Set(value As String)
            Me.m_strSubjectTextTemplate = value
        End Set
    End Property

#End Region

#Region " FromAddress"
    Public Property FromAddress() As String
        Get
            Return Me.m_strFromAddress
        End Get
        Set(value As String)
            Me.m_strFromAddress = value
        End Set
    End Property
#End Region

#End Region

#Region " Private Methods "

#Region " AttachFiles "
    ''' <summary>
    ''' Loads the embedded-resource attachment rows belonging to any of the given message IDs. Each
    ''' Guid is formatted as an equality filter value by the ADO.NET SQL formatter and the results
    ''' are joined with commas, so two IDs give "v1,v2", which is used as an in-list filter on
    ''' ReportID.
    ''' </summary>
    Private Shared Function AttachFilesFromSubMessages_GetMessageAttachments(
                                MessageIDs As Guid(),
                                ParentMessageDefinition As FENSALIXReportDataSet) As FENSALIX_Report_MessageAttachmentRow()
        Dim tbl As FENSALIX_Report_MessageAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_MessageAttachmentDataTable)()
        ' Copies the parent definition's UserProps to the table before the view is built and
        ' loaded.
        tbl.UserProps = ParentMessageDefinition.UserProps
        Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
        Dim formatter As New DataAccess.CCCSQLLanguageFormatterADONET()
        Dim sb As New Text.StringBuilder
        For Each ID As Guid In MessageIDs
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.Append(formatter.FormatFilterValue(GetType(Guid), ID, FilterOperator.OperatorEquals, False))
        Next
        ds.Filters.SetColumnFilter(tbl.ReportIDColumn, sb.ToString, FilterOperator.OperatorInList)

        'only select attachments that are embedded image (they have been set to "inline")
        ds.Filters.SetColumnFilter(tbl.IsEmbeddedResourceColumn, True)

        ds.Columns.AddAllColumns(False, False)
        tbl.TableAdapter.Load(tbl, ds)
        ' Select with no arguments returns every loaded row as an array.
        Return tbl.Select
    End Function

    ''' <summary>
    ''' Collects, depth first, the IDs of non-attachment sub-messages, placing each child's own
    ''' descendants before the child. Example: parent P with child A, where A has child B, returns
    ''' [B, A]. Sub-reports that FindReportOrReplacement cannot resolve are skipped along with their
    ''' descendants.
    ''' </summary>
    Private Shared Function GetAllMessagesToAttachFilesTo(ParentMessageDefinition As FENSALIXReportDataSet) As Guid()
        Dim IDs As New List(Of Guid)
        FENSALIXCheck.CheckNotNothing(ParentMessageDefinition, NameOf(ParentMessageDefinition))
        For Each AllocatedSubReportRow As FENSALIX_Report_AllocatedSubReportRow In ParentMessageDefinition.AllocatedSubReports
            If Not AllocatedSubReportRow.IsAttachment.GetValueOrDefault Then 'we seem to get these twice (also false ones) so we have to check!
                Dim ChildMessage As FENSALIXReportDataSet = FENSALIXMetaData.FindReportOrReplacement(AllocatedSubReportRow.SubReportID, Nothing, ParentMessageDefinition.UserProps)
                If ChildMessage IsNot Nothing Then

                    'if This child message has Sub-Messages, Add The Sub-Messages **FIRST**
                    '-----------------------------------------------------------------------
                    IDs.AddRange(GetAllMessagesToAttachFilesTo(ChildMessage))

                    'Add child message to the collection
                    '-----------------------------------
                    IDs.Add(ChildMessage.ReportRow.ReportID)

                End If
            End If
        Next
        Return IDs.ToArray
    End Function

    ''' <summary>
    ''' Nothing happens unless the definition has at least one direct attachment, so sub-message
    ''' embedded resources are added only in that case. Otherwise every email under PendingID gets
    ''' its own set of attachment rows.
    ''' </summary>
    Private Shared Sub AttachAnyFilesToEmails(PendingID As Guid, MessageDefinition As FENSALIXReportDataSet)
        If MessageDefinition.MessageAttachments.Count > 0 Then
            Dim IDs = GetAllPendingEmailIDs(PendingID)

            For Each ID In IDs
                AttachFiles(ID, MessageDefinition)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds rows to tblAttachments without saving them; AttachFiles saves the whole table
    ''' afterwards.
    ''' </summary>
    Private Shared Sub AttachFilesFromSubMessages(
        EmailID As Guid,
        tblAttachments As FENSALIX_EmailAttachmentDataTable,
        ParentMessageDefinition As FENSALIXReportDataSet)
        FENSALIXCheck.CheckNotNothing(ParentMessageDefinition, NameOf(ParentMessageDefinition))
        Dim MessageIDs As Guid() = GetAllMessagesToAttachFilesTo(ParentMessageDefinition)
        ' When there are no sub-messages, no attachment query is made.
        If MessageIDs.Count > 0 Then
            Dim MessageAttachmentToAdd As FENSALIX_Report_MessageAttachmentRow() = AttachFilesFromSubMessages_GetMessageAttachments(MessageIDs, ParentMessageDefinition)
            For Each drw As FENSALIX_Report_MessageAttachmentRow In MessageAttachmentToAdd
                Dim drwDest As FENSALIX_EmailAttachmentRow = tblAttachments.NewRow()
                drwDest.EmailID = EmailID
                drwDest.FileID = drw.FileID
                'copy the 'is attachment embedded resource' flag from the report/message attachment to the message attachment even though we currently only 
                'add embedded resources being added to child messages) this allows the user to over-ride this behaviour in a future release 
                drwDest.IsEmbeddedResource = drw.IsEmbeddedResource
                tblAttachments.AddRow(drwDest)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one row per direct attachment of the definition, then the sub-message embedded
    ''' resources, to the same table, and saves the table once for this email.
    ''' </summary>
    Private Shared Sub AttachFiles(EmailID As Guid, MessageDefinition As FENSALIXReportDataSet)
        Dim tbl As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()
        If MessageDefinition.MessageAttachments.Count > 0 Then
            For Each drw As FENSALIX_Report_MessageAttachmentRow In MessageDefinition.MessageAttachments
                Dim drwDest As FENSALIX_EmailAttachmentRow = tbl.NewRow()
                drwDest.EmailID = EmailID
                drwDest.FileID = drw.FileID
                'copy the 'is attachment embedded resource' flag from the report/message attachment to the message attachment even though we currently do not
                'use it (embedded resources only get added to child messages for now) this allows the user to over-ride this behaviour in a future release
                drwDest.IsEmbeddedResource = drw.IsEmbeddedResource
                tbl.AddRow(drwDest)
            Next
        End If
        'add any files required to be added from sub messages in case they are required in this e-mail (embedded resources only at present)
        AttachFilesFromSubMessages(EmailID, tbl, MessageDefinition)
        tbl.TableAdapter.Save(tbl)
    End Sub
#End Region

    ''' <summary>
    ''' Loads only the primary-key columns of emails with the given PendingID and returns their
    ''' EmailIDs through the function-name return variable; an empty list means no emails were
    ''' stored.
    ''' </summary>
    Private Shared Function GetAllPendingEmailIDs(PendingID As Guid) As List(Of Guid)
        GetAllPendingEmailIDs = New List(Of Guid)
        GetAllPendingEmailIDs.Clear()
        Dim tbl As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()
        Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
        ds.Columns.AddPKColumns()
        ds.Filters.SetColumnFilter(tbl.PendingIDColumn, PendingID, FilterOperator.OperatorEquals)
        tbl.TableAdapter.Load(tbl, ds)
        For Each drw As FENSALIX_EmailRow In tbl
            GetAllPendingEmailIDs.Add(drw.EmailID)
        Next
    End Function

    ''' <summary>
    ''' Returns the task owner's address when set, otherwise the logged-in user's, trimmed in both
    ''' cases. It gives Nothing when the flag is False, when no address is found or when any lookup
    ''' fails; a flag with no value makes .Value throw, which is caught and also yields Nothing.
    ''' Cancellation exceptions are still rethrown.
    ''' </summary>
    Private Function GetCcMessageToUserAddress(MessageDefinition As FENSALIXReportDataSet) As String

        Dim CcMessageToUserAddress As String = Nothing
        Try
            If MessageDefinition.ReportRow.CcMessageToUser.Value Then
                If Len(EmailAddressForTaskOwner) > 0 Then
                    CcMessageToUserAddress = EmailAddressForTaskOwner.Trim
                Else
                    Dim drwCurrentUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord()
                    If drwCurrentUser IsNot Nothing AndAlso Len(drwCurrentUser.EmailAddress) > 0 Then
                        CcMessageToUserAddress = drwCurrentUser.EmailAddress.Trim
                    End If
                End If
            End If
        Catch ex As Exception
            CcMessageToUserAddress = Nothing
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        End Try
        Return CcMessageToUserAddress

    End Function

    ''' <summary>
    ''' A blank setting yields Nothing. "&lt;CurrentUserEmail&gt;", compared without regard to case,
    ''' resolves to the task owner's address, then to the current user's; "&lt;SystemEmail&gt;"
    ''' yields Nothing; any other text is used as the sender unchanged. Lookup failures yield
    ''' Nothing, except cancellation, which is rethrown.
    ''' </summary>
    Private Function GetFromEmailAddress(MessageDefinition As FENSALIXReportDataSet) As String
        Dim fromEmailAddress As String = Nothing
        Try
            If Len(MessageDefinition.ReportRow.EmailFromAddress) > 0 Then
                If MessageDefinition.ReportRow.EmailFromAddress.Equals("<CurrentUserEmail>", StringComparison.OrdinalIgnoreCase) Then
                    'we need to look up the current users email address
                    If Len(EmailAddressForTaskOwner) > 0 Then
                        fromEmailAddress = EmailAddressForTaskOwner
                    Else
                        Dim drwCurrentUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord()
                        If drwCurrentUser IsNot Nothing AndAlso Len(drwCurrentUser.EmailAddress) > 0 Then
                            fromEmailAddress = drwCurrentUser.EmailAddress
                        End If
                    End If

                ElseIf MessageDefinition.ReportRow.EmailFromAddress.Equals("<SystemEmail>", StringComparison.OrdinalIgnoreCase) Then
                    'we use do not override the fromEmail address, this will then get set to the system email address as default
                Else
                    fromEmailAddress = MessageDefinition.ReportRow.EmailFromAddress
                End If
            End If
        Catch ex As Exception
            fromEmailAddress = Nothing
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        End Try
        Return fromEmailAddress
    End Function


#End Region

#Region " Shared Methods "

#Region " SendAdHocEmail "
    ''' <summary>
    ''' Each overload passes its arguments on, adding defaults: empty From, Cc and Bcc, then no
    ''' message name, HTML body and no attachment, then no queued task, and finally an attachment
    ''' that is not system-generated.
    ''' </summary>
    Public Shared Sub SendAdHocEmail(ToAddress As String, Subject As String, Message As String)
        SendAdHocEmail(ToAddress, "", "", "", Subject, Message)
    End Sub

    Public Shared Sub SendAdHocEmail(ToAddress As String, FromAddress As String, CCAddress As String, BCCAddress As String, Subject As String, Message As String)
        SendAdHocEmail(ToAddress, FromAddress, CCAddress, BCCAddress, Subject, Message, Nothing, TextFormat.HTML, Nothing)
    End Sub

    Public Shared Sub SendAdHocEmail(ToAddress As String, FromAddress As String, CCAddress As String, BCCAddress As String, Subject As String, Message As String, MessageName As String, EmailBodyFormat As TextFormat, strAttachmentToAdd As String)
        SendAdHocEmail(ToAddress, FromAddress, CCAddress, BCCAddress, Subject, Message, MessageName, EmailBodyFormat, strAttachmentToAdd, Nothing)
    End Sub

    Public Shared Sub SendAdHocEmail(ToAddress As String, FromAddress As String, CCAddress As String, BCCAddress As String, Subject As String, Message As String, MessageName As String, EmailBodyFormat As TextFormat, strAttachmentToAdd As String, QueuedTaskID As Guid?)
        SendAdHocEmail(ToAddress, FromAddress, CCAddress, BCCAddress, Subject, Message, MessageName, EmailBodyFormat, strAttachmentToAdd, QueuedTaskID, False)
    End Sub

    Public Shared Sub SendAdHocEmail(ToAddress As String, FromAddress As String, CCAddress As String, BCCAddress As String, Subject As String, Message As String, MessageName As String, EmailBodyFormat As TextFormat, strAttachmentToAdd As String, QueuedTaskID As Guid?, AttachmentIsSystemGenerated As Boolean)
        FENSALIXBaseEmailClass.SendAdHocMail(ToAddress, FromAddress, CCAddress, BCCAddress, Subject,
                                        Message, MessageName, EmailBodyFormat, strAttachmentToAdd,
                                        QueuedTaskID, AttachmentIsSystemGenerated)
    End Sub
#End Region

    ''' <summary>
    ''' When set, the worker service statistics row is matched by this exact code; when empty, the
    ''' name and description patterns below are used instead.
    ''' </summary>
    Public Shared Property WorkerServiceCode As String = Nothing
    ''' <summary>
    ''' Returns a row only when exactly one matches; zero or several matches give Nothing, which
    ''' GetEmailServiceAvailability reports as EnabledPossibleIssue.
    ''' </summary>
    Public Shared Function FindWorkerServiceOperationalStatisticsRow() As FENSALIX_OperationalStatisticRow
        Dim tbl As FENSALIX_OperationalStatisticDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)()
        Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
        If Len(WorkerServiceCode) > 0 Then
            ds.Filters.SetColumnFilter(tbl.CodeColumn, WorkerServiceCode, FilterOperator.OperatorEquals)
        Else
            ' The two Like filters are combined with Or, so a row matches on either its code or
            ' its description pattern.
            ds.Filters.AddRow(LogicAndOr.Or, tbl.CodeColumn, FilterOperator.OperatorLike, "*WorkerService*", False)
            ds.Filters.AddRow(LogicAndOr.Or, tbl.DescriptionColumn, FilterOperator.OperatorLike, "Status for Service*", False)
        End If

        ds.Columns.AddAllColumns(False, False)
        tbl.TableAdapter.Load(tbl, ds)
        tbl.GetRowsShowingCauseForConcern()
        If tbl.Count = 1 Then
            Return tbl(0)
        End If
        Return Nothing
    End Function

#Region " SetErrorMessageToRow "
    ''' <summary>
    ''' Stores the error text on the email row and clears its BrokenRules; dRow must be an email row
    ''' for the cast to succeed.
    ''' </summary>
    Protected Overrides Sub SetErrorMessageToRow(dRow As FENSALIXDataRow, ErrMessage As String)
        CType(dRow, FENSALIX_EmailRow).ErrorMessage = ErrMessage
        dRow.BrokenRules = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' When given a value, GetEmailServiceAvailability returns it directly without checking
    ''' features, pause state or statistics.
    ''' </summary>
    Public Shared Property EmailServiceAvailabilityOverride As EmailServiceAvailability? = Nothing


    ''' <summary>
    ''' Checks in a fixed order: the override, then the messaging and email features (Disabled if
    ''' either is off), then a pause on the email service type, then the statistics row. An OK
    ''' status gives EnabledAndWorking, an expired row EnabledOpStatNotUpdated, and anything else,
    ''' including no row or an exception, EnabledPossibleIssue.
    ''' </summary>
    Public Shared Function GetEmailServiceAvailability() As EmailServiceAvailability
        If EmailServiceAvailabilityOverride.HasValue Then
            'we override email service availability for testing
            Return EmailServiceAvailabilityOverride.Value
        ElseIf FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageEmailEnabled Then
            'if anything goes wrong just report "EnabledPossibleIssue"
            Try
                If FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.Email) Then
                    Return EmailServiceAvailability.EmailSendingPaused
                End If
                Dim drwOpStat = FindWorkerServiceOperationalStatisticsRow()
                If drwOpStat IsNot Nothing Then
                    If drwOpStat.Status = OperationalStatisticStatus.OK Then
                        Return EmailServiceAvailability.EnabledAndWorking
                    ElseIf drwOpStat.HasExpired Then
                        Return EmailServiceAvailability.EnabledOpStatNotUpdated
                    Else
                        Return EmailServiceAvailability.EnabledPossibleIssue
                    End If
                Else
                    Return EmailServiceAvailability.EnabledPossibleIssue
                End If
            Catch ex As Exception
                Return EmailServiceAvailability.EnabledPossibleIssue
            End Try
        Else
            Return EmailServiceAvailability.Disabled
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing only for EnabledAndWorking. Disabled has no message of its own and gets the
    ''' general possible-issue note, as EnabledPossibleIssue does.
    ''' </summary>
    Public Shared Function GetEmailServiceAvailabilityMessage() As String
        Dim Availability = GetEmailServiceAvailability()
        If Availability <> EmailServiceAvailability.EnabledAndWorking Then
            Dim strMessage As String
            If Availability = EmailServiceAvailability.EnabledOpStatNotUpdated Then
                strMessage = "NOTE: It appears that the worker service that is used to send emails is not running (its operational statistics are not being updated)."

            ElseIf Availability = EmailServiceAvailability.EmailSendingPaused Then
                strMessage = "NOTE: The email service appears to be currently paused."
            Else
                strMessage = "NOTE: There appears to be an issue with the worker service that may prevent emails being sent."
            End If
            Return strMessage
        End If
        Return Nothing
    End Function

#End Region

End Class
