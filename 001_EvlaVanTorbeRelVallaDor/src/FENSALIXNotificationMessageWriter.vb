''' <summary>
''' Turns rows of report data into push notification rows and sends them through a web API call.
''' InitialiseForProcessing must run first, because it prepares the title template that
''' CreateMessageRow renders for each row. ProcessMessages walks the data navigator once and
''' validates each row through CreateMessageRow. It puts the accepted rows into a new notification
''' table and stores that table in MessageWriterMessages. ExecuteMessageSendingTask then posts every
''' row of that table. The pending-message hooks are empty, so no pending state is stored or cleared
''' for this writer.
''' </summary>
Public Class FENSALIXNotificationMessageWriter
    Inherits CCCbaseMessageWriter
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
    ''' Base initialisation runs before the title template is prepared from the report row's
    ''' SMSRecipientText.
    ''' </summary>
    Public Overrides Sub InitialiseForProcessing(MessageDefinition As FENSALIXReportDataSet,
                                                 UserViewReport As FENSALIXDataViewDataSet,
                                                 UserViewDataSource As FENSALIXDataViewDataSet)
        MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
        Me.TitleTemplate = Me.PrepareTextTemplate(MessageDefinition.ReportRow.SMSRecipientText)
    End Sub
    ''' <summary>
    ''' Renders the title and the body from the navigator's current row and works out the system
    ''' user ID. It builds the row through the table's factory method, then sets Title, Message and
    ''' SystemUserID explicitly.
    ''' </summary>
    Protected Overrides Function CreateMessageRow(data As FENSALIXDataTableNavigator, _
                                                  MessageTable As DataTable, _
                                                      KeyValue As String, _
                                            RowDescription As String, _
                                                  PendingID As Guid, _
                                             PendingOrderID As Integer, _
                                                  UserName As String,
                                  SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow
        ' CType throws if a table of another type is passed in; CreateMessageTable supplies the
        ' matching type.
        Dim m_DataTable = CType(MessageTable, FENSALIX_NotificationDataTable)

        Dim strTitle As String = GetPlainTextForMessageData(data, MessageDefinition, Me.TitleTemplate, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource)

        Dim strMessage As String = GetPlainTextForMessageData(data, MessageDefinition, Me.MainMessageTextTemplate, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource)

        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        ' Starts from KeyValue read as a Guid. If the current data row is itself a system user
        ' row, that row's SystemUserID replaces the converted value.
        Dim ID_SystemUser As Guid? = FENSALIXDataTypeConverter.TryConvert(Of Guid?)(KeyValue)

        Dim m_SystemUserRow As FENSALIX_SystemUserRow = TryCast(data.CurrentRow(True), FENSALIX_SystemUserRow)
        If Not m_SystemUserRow Is Nothing Then
            ID_SystemUser = m_SystemUserRow.SystemUserID
        End If
        'Set default parameters for Push Notification

        Dim m_Row = m_DataTable.NewCCC_NotificationRow(MessageDefinition, strMessage, data.CurrentRow(True), PendingID, KeyValue, RowDescription, Me.UserViewForReportDataSource)

        ' These assignments come after the factory call, so the row always ends up with the
        ' rendered title, the rendered body and the resolved user, whatever the factory set.
        m_Row.Title = strTitle
        m_Row.Message = strMessage
        m_Row.SystemUserID = ID_SystemUser
        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If
        Return m_Row
    End Function

    Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_NotificationDataTable)()
    End Function
    ''' <summary>
    ''' Has nothing to update for notifications, so the due date is ignored.
    ''' </summary>
    Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(DueDate As Date)
        'Do nothing here
    End Sub

    ''' <summary>
    ''' Select() with no filter returns every row that ProcessMessages collected. Each row is posted
    ''' with an empty second argument, and the due date is not used.
    ''' </summary>
    Public Overrides Sub ExecuteMessageSendingTask(MessageSendDueDate As Date)
        Dim m_NotificationDataTable = TryCast(MessageWriterMessages.Messages, FENSALIX_NotificationDataTable)
        Dim m_NotificationRowArray = m_NotificationDataTable.Select()
        For Each m_NotificationRow In m_NotificationRowArray
            FENSALIXWebAPICallLibrary.NotificationMessage(m_NotificationRow, "")

        Next

    End Sub

    Public Overrides Sub ClearAllPendingMessages()
        'do nothing here
    End Sub
    Protected Overrides Sub ClearAllPendingMessagesCore(PendingID As Guid)
        'do nothing here

    End Sub


    ''' <summary>
    ''' Replaces the base processing loop. Each data row either becomes an accepted notification row
    ''' or adds its reasons to ReasonsMessagesNotSent.
    ''' </summary>
    Public Overrides Sub ProcessMessages(UserName As String)
        FENSALIXCheck.CheckNotNothing(MessageDefinition, "ReportDefinition")

        If Not UserViewForReport Is Nothing Then
            UserViewForReport.RunChecks()
        End If

        Dim m_UserProps = MessageDefinition.UserProps
        ' A fresh container is filled locally and only assigned to MessageWriterMessages after the
        ' loop. A cancellation exception raised mid-loop therefore leaves the previous value in
        ' place.
        Dim m_MessageWriterMessages = New CCCbaseMessageWriter.FENSALIXMessageWriterMessages

        While Me.Data.MoveNext()
            'Check cancelled?  This check is within Using data.MoveNext()
            If Not MessageDefinition Is Nothing Then
                MessageDefinition.CheckCancelCurrentReportOrMessage()
            End If

            ' The table is created lazily on the first data row. If Data yields no rows, Messages
            ' stays Nothing.
            If m_MessageWriterMessages.Messages Is Nothing Then
                m_MessageWriterMessages.Messages = CreateMessageTable()
                m_MessageWriterMessages.Messages.UserProps = m_UserProps

                ' The new table is hosted in its own dataset with reloading turned off.
                Dim dsNewMessageDB As FENSALIXDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSet)()
                dsNewMessageDB.Tables.Add(m_MessageWriterMessages.Messages)
                dsNewMessageDB.AllowReloadData = False
                'We must disable Data Loading for a dynamic FENSALIX_MobileDynamicFormsDataTable because otherwise
                'if the Data is not yet READY for reading it would infinitely loop when the DAL is called at Load Time
                m_MessageWriterMessages.Messages.HasLoadedData = True
            End If
            If m_MessageWriterMessages.MessageData Is Nothing Then
                m_MessageWriterMessages.MessageData = FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)

                m_MessageWriterMessages.MessageData.UserProps = m_UserProps
            End If

            ' An empty key means no recipient could be found for this row.
            Dim strKeyValue As String = FENSALIXMessageLibrary.GetPersonKeyValue(Data)
            Dim strDescription = FENSALIXMessageLibrary.GetDataRowDescription(Data)

            Dim nextMessageRow As FENSALIXDataRow = Nothing
            Dim m_CanSendMessageRules As New FENSALIXBrokenRulesList
            ' Len returns 0 for both Nothing and "". In that case no row is built and the warning
            ' is recorded as a rule instead.
            If Len(strKeyValue) = 0 Then
                Dim strWarning = "No person record was found to send message to for at least 1 row of data"
                m_CanSendMessageRules.Add(strWarning)

            Else
                ' Passes Nothing as the pending ID and the count of keys processed so far as the
                ' order ID, for example 0 for the first accepted row.
                nextMessageRow = CreateMessageRow(Data, m_MessageWriterMessages.Messages, strKeyValue, strDescription, Nothing, KeyValuesProcessed.Count, UserName, Nothing)
                If Not MessageDefinition Is Nothing Then
                    MessageDefinition.CheckCancelCurrentReportOrMessage()
                End If
                m_CanSendMessageRules.AppendRules(Me.ValidateCanSendMessage(nextMessageRow))
            End If

            ' For an accepted row, the code adds the row, records its primary key and person key,
            ' and copies its data into MessageData. For a rejected row, it records the key (if
            ' there is one) and the reasons.
            If FENSALIXBrokenRulesList.GetRulesAreAllValid(m_CanSendMessageRules) Then

                m_MessageWriterMessages.Messages.Rows.Add(nextMessageRow)

                Me.SentMessageIDValues.Add(nextMessageRow.RowPrimaryKey)
                KeyValuesProcessed.Add(strKeyValue)
                Me.AddDataFromMessages(m_MessageWriterMessages.MessageData, Data, nextMessageRow, MessageDefinition, Nothing, Me.SentFromDataSourceID)
            Else
                If Len(strKeyValue) > 0 Then
                    Me.KeyValuesNotProcessed.Add(strKeyValue)
                End If
                Me.ReasonsMessagesNotSent.AppendRules(m_CanSendMessageRules)
            End If

            Dim intProgressPercent As Integer
            ' Multiplying before the integer division keeps precision, for example position 3 of 8
            ' gives 300 \ 8 = 37, whereas 3 \ 8 would give 0.
            intProgressPercent = 100 * Data.CurrentPosition \ Data.Count

            UpdateProgress(intProgressPercent)

        End While
        'Check cancelled?  This check is after "Using Data.MoveNext"
        If Not MessageDefinition Is Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        ' Forces 100 after the loop so the final report is complete whatever the last computed
        ' value was.
        UpdateProgress(100)
        Me.MessageWriterMessages = m_MessageWriterMessages

    End Sub

    Public Property TitleTemplate As String

End Class
