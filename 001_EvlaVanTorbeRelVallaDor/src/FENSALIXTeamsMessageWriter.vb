''' <summary>
''' Builds Teams message rows whose recipient comes from a plain-text template and whose body comes
''' from a formatted template. Row generation runs through the base ProcessMessages, which calls
''' CreateMessageRow here for each data row. InitialiseForProcessing has to run first so that
''' ToAddressTemplate is set. Pending rows are kept through the Teams table's adapter:
''' UpdatePendingMessageStatusAndDueDatesCore marks them as pending with a due date, and
''' ClearAllPendingMessagesCore deletes them by pending ID.
''' </summary>
Public Class FENSALIXTeamsMessageWriter
    Inherits CCCbaseMessageWriter

    ''' <summary>
    ''' Backing store for ToAddressTemplate.
    ''' </summary>
    Private m_strToAddress As String

    Public Sub New()
    End Sub

    Public Property ToAddressTemplate As String
        Get
            Return m_strToAddress
        End Get
        Set(value As String)
            m_strToAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards only the first three arguments to the override below.
    ''' </summary>
    Public Overloads Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet,
                                                 UserViewReport As FENSALIXDataViewDataSet,
                                                 UserViewDataSource As FENSALIXDataViewDataSet,
                                                 DeliveryReportRequired As Boolean)
        InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)

    End Sub
    ''' <summary>
    ''' After base initialisation, the address template is prepared from the first Report row's
    ''' SMSRecipientText with the plain-text parser and trimmed of surrounding whitespace.
    ''' </summary>
    Public Overloads Overrides Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet,
                                                           UserViewReport As FENSALIXDataViewDataSet,
                                                           UserViewDataSource As FENSALIXDataViewDataSet)
        MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
        Me.ToAddressTemplate = Me.PrepareTextTemplate(MessageDefinition.Report(0).SMSRecipientText, CCCbaseMessageWriter.m_PlainTextParser).Trim()
    End Sub

    ''' <summary>
    ''' A new table instance is created only to reach its adapter. The adapter sets the rows for
    ''' this writer's PendingID to pending with the given due date.
    ''' </summary>
    Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(DueDate As Date)
        Dim m_TeamsTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)()
        m_TeamsTable.TableAdapter.SetTeamsMesageStatusPending(Me.PendingID, DueDate)
    End Sub

    ''' <summary>
    ''' Deletes by the PendingID argument, not by Me.PendingID.
    ''' </summary>
    Protected Overrides Sub ClearAllPendingMessagesCore(PendingID As Guid)
        Dim m_TeamsTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)()
        m_TeamsTable.TableAdapter.DeletePendingMessages(PendingID)
    End Sub

    Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)

    End Function

    ''' <summary>
    ''' Renders the address as plain text and the body as formatted text from the current row. It
    ''' then stamps the creator and the creation time and decides the error-notification email.
    ''' </summary>
    Protected Overrides Function CreateMessageRow(data As FENSALIXDataTableNavigator, _
                                                  MessageTable As DataTable, _
                                                      KeyValue As String, _
                                            RowDescription As String, _
                                                  PendingID As Guid, _
                                             PendingOrderID As Integer, _
                                                  UserName As String,
                                  SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow
        Dim m_DataTable = CType(MessageTable, FENSALIX_TeamsMessageDataTable)
        Dim strToAddress As String = Me.GetPlainTextForMessageData(data, ToAddressTemplate)

        Dim str1 As String = Me.GetFormattedTextForMessageData(data, Me.MainMessageTextTemplate, False, Nothing)

        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        Dim m_TeamsMessageRow = m_DataTable.NewRow(MessageDefinition, strToAddress, str1, data.CurrentRow(True), PendingID, KeyValue, RowDescription, Me.UserViewForReportDataSource)
        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        m_TeamsMessageRow.CreatedBy = UserName
        m_TeamsMessageRow.CreatedDate = FENSALIXDateTimeLibrary.Now

        ' The email is the task owner's address if one is given, otherwise the current user's
        ' address, otherwise Nothing.
        If Me.SendMeAnEmailOnError Then
            Dim strEmail As String = Nothing
            If Len(Me.EmailAddressForTaskOwner) > 0 Then
                strEmail = Me.EmailAddressForTaskOwner
            Else
                'EmailAddressForTaskOwner CAN be Nothing if the EmailAddressForTaskOwner is not provided
                'so that the SendErrorToEmailOnError field CAN be cleared
                Try
                    Dim m_User As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord
                    If Not m_User Is Nothing AndAlso Len(m_User.EmailAddress) > 0 Then
                        strEmail = m_User.EmailAddress
                    Else
                        strEmail = Nothing
                    End If
                Catch ex As Exception
                    strEmail = Nothing
                    FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try
            End If
            m_TeamsMessageRow.SendErrorToEmailOnError = strEmail
        Else
            ' Cleared explicitly when error emails are not requested.
            m_TeamsMessageRow.SendErrorToEmailOnError = Nothing
        End If
        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        Return m_TeamsMessageRow
    End Function

    ''' <summary>
    ''' Only delegates, so the base loop drives the calls to CreateMessageRow above.
    ''' </summary>
    Public Overloads Overrides Sub ProcessMessages(UserName As String)
        MyBase.ProcessMessages(UserName)
    End Sub

End Class
