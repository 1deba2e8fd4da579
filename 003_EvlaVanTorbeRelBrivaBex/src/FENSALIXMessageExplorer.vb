Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX


Partial Public Class FENSALIXMessageExplorer

#Region "Private variables"

    Private m_ViewDocument As FENSALIXDataViewDataSet
    Private m_ViewEmail As FENSALIXDataViewDataSet
    Private m_ViewSMS As FENSALIXDataViewDataSet
    Private m_ViewNotification As FENSALIXDataViewDataSet
    Private m_ViewEnvelope As FENSALIXDataViewDataSet
    Private m_ViewTeamsMessage As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Email is the tab selected when no Initialise overload sets another.
    ''' </summary>
    Private m_TabToSelect As ReportFormat = ReportFormat.Email
    Private m_UseQueueSubTab As Boolean
    Private m_row As FENSALIXDataRow
    ''' <summary>
    ''' All tabs default to shown. The single-filter Initialise overload and the row path are
    ''' what turn flags off.
    ''' </summary>
    Private m_blnShowEmailTab As Boolean = True
    Private m_blnShowDocumentTab As Boolean = True
    Private m_blnShowSMSTab As Boolean = True
    Private m_blnShowReceivedSMSTab As Boolean = True
    Private m_blnShowNotificationTab As Boolean = True
    Private m_blnShowEnvelopeTab As Boolean = True
    Private m_blnShowTeamsMessageTab As Boolean = True
    ''' <summary>
    ''' Nothing for a Guid is Guid.Empty. It is compared against the combo value.
    ''' </summary>
    Private BlankGUID As Guid = Nothing

#End Region

    ''' <summary>
    ''' Row must not be Nothing. It is checked before being stored and used to build every
    ''' filter.
    ''' </summary>
    Public Overridable Sub InitialiseFormForDataRow(ByVal Row As FENSALIXDataRow)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        m_row = Row
        InitialiseGridsForDataRow(Row)
    End Sub

    ''' <summary>
    ''' Builds one filter per message type matching this row, then hands them all to Initialise.
    ''' Received SMS is hidden.
    ''' </summary>
    Private Sub InitialiseGridsForDataRow(ByVal Row As FENSALIXDataRow)
        ' IDs of this data source and its equivalents as a comma list. Every InList test below
        ' uses it, so messages raised from any equivalent source count for this row.
        Dim strAllDSIDsCSV As String = Row.Table.DataSourceDefinition. _
                GetAllEquivalentDataSourcesIDsCSV
        'Now create the dataview filter to pass in
        ' These messages can either have row PK values 
        ' set to the actual row value 
        ' OR to FENSALIXMessageData.Message ID in which case rowprimarykeyvalue would be null 
        ' OR to AutoIncrementMessageID where the row primary key value <> message ID 
        Dim MessageDataTable As FENSALIX_MessageDataDataTable = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)
        ' Message data rows for this row's key within the equivalent sources. Each message
        ' filter joins to this view through the "_FENSALIX_MessageData_MessageID" link and ORs
        ' it in, so messages whose own row PK holds a message ID rather than the row's key are
        ' still found.
        Dim messageDataFilter As FENSALIXDataViewDataSet = _
                FENSALIXDataViewDataSet.CreateDataView(MessageDataTable)
        'Where row primary key is in the table list
        messageDataFilter.Filters.SetColumnFilter(MessageDataTable.DataSourceIDColumn, strAllDSIDsCSV, FilterOperator.OperatorInList)
        ' Narrows the message data to this row's primary key value.
        messageDataFilter.Filters.SetColumnFilter(MessageDataTable.RowPrimaryKeyValueColumn, Row.RowPrimaryKey)
        'Also want all the SMS that sent to other datasources
        '(so that for persons we can see every SMS regardless of DS.
        Dim strLinks As New System.Text.StringBuilder
        Dim strLinksCSV As String
        'Load link       IDs
        Dim pkName As String = ""
        ' pkName stays empty when the table has no primary key. Only the first key column is
        ' used to find links, so a composite key is matched on its first column alone.
        If Not Row.Table.PrimaryKey Is Nothing AndAlso Row.Table.PrimaryKey.Length > 0 Then pkName = Row.Table.PrimaryKey(0).ColumnName
        'Now need to join all links to this data row together.
        Dim Links() As FENSALIX_DataSource_LinkRow = FENSALIXMetaData.GetDataSourceLinks( _
            Row.Table.DataSourceID, pkName).Select
        ' Builds a comma list of link IDs, skipping empty Guids. For example, two links give
        ' "id1,id2". With none, strLinksCSV is empty and the link branch of each filter is
        ' left out.
        For Each LinkRow As FENSALIX_DataSource_LinkRow In Links
            If LinkRow.DataSourceLinkID <> Guid.Empty Then
                If strLinks.Length > 0 Then strLinks.Append(",")
                strLinks.Append(LinkRow.DataSourceLinkID.ToString)
            End If
        Next
        strLinksCSV = strLinks.ToString
        'Documents
        Dim DocumentTable As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
        Dim DocumentFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(DocumentTable)

        'Get the datasource_link that links the tables in the message data
        Dim LinkToTableRow As FENSALIX_DataSource_LinkRow = DocumentTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_MessageData_MessageID")
        ' Resulting shape: [row PK equals this row's key, then ((no link and source in the
        ' equivalent list) or link in strLinksCSV)] or the message-data link. Only the rows
        ' given LogicAndOr.Or are explicitly OR'd; rows given LogicAndOr.None take the
        ' filter's default joining. GetValueOrDefault passes Guid.Empty when a link or view ID
        ' has no value.
        With DocumentFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this document table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], DocumentTable.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2. 
            .StartBracketBlock()
            'Open bracket 3, nested inside bracket 2, to OR in messages sent by that DS or also by other external DS for that person
            .StartBracketBlock()
            'And the messages directly sent from that datasource
            .AddRow(LogicAndOr.[And], DocumentTable.DataSourceLinkIDColumn, FilterOperator.OperatorEquals, Guid.Empty, False)
            ' Inside bracket 3 a message qualifies only if it has no link and came from one of
            ' the equivalent sources.
            .AddRow(LogicAndOr.[And], DocumentTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            'Close bracket 3
            .EndBracketBlock()
            'Now add up the documents that have been sent to other datasources
            If Len(strLinksCSV) > 0 Then
                ' Added only when the row's table has links, so bracket 2 otherwise holds just
                ' bracket 3.
                .AddRow(LogicAndOr.Or, DocumentTable. _
                        DataSourceLinkIDColumn, FilterOperator.OperatorInList, strLinksCSV, False)
            End If
            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()
            'Now add the document link to the messagedata - its a full link
            .AddRow(LinkToTableRow.DataSourceLinkID.GetValueOrDefault, messageDataFilter.GetMainDataViewRow.DataViewID.GetValueOrDefault, messageDataFilter). _
             ExpressionAndOr = LogicAndOr.Or
        End With
        'Emails
        Dim EmailTable As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
        Dim EmailFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(EmailTable)

        'Get the datasource_link that links the tables in the message data
        LinkToTableRow = EmailTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_MessageData_MessageID")
        With EmailFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this Email table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], EmailTable.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2. 
            .StartBracketBlock()
            'Open bracket 3, nested inside bracket 2, to OR in messages sent by that DS or also by other external DS for that person
            .StartBracketBlock()
            'And the messages directly sent from that datasource
            .AddRow(LogicAndOr.[And], EmailTable.DataSourceLinkIDColumn, FilterOperator.OperatorEquals, Guid.Empty, False)
            .AddRow(LogicAndOr.[And], EmailTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            'Close bracket 3
            .EndBracketBlock()
            'Now add up the Emails that have been sent to other datasources
            If Len(strLinksCSV) > 0 Then
                .AddRow(LogicAndOr.Or, EmailTable. _
                        DataSourceLinkIDColumn, FilterOperator.OperatorInList, strLinksCSV, False)
            End If
            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()
            'Now add the Email link to the messagedata - its a full link
            .AddRow(LinkToTableRow.DataSourceLinkID.GetValueOrDefault, messageDataFilter.GetMainDataViewRow.DataViewID.GetValueOrDefault, messageDataFilter). _
             ExpressionAndOr = LogicAndOr.Or
        End With

        'Envelopes
        Dim EnvelopeTable As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Dim EnvelopeFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(EnvelopeTable)

        'Get the datasource_link that links the tables in the message data
        LinkToTableRow = EnvelopeTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_MessageData_MessageID")
        ' Unlike documents, emails and SMS, envelopes have no link branch. Only messages from
        ' the equivalent sources, plus the message-data link, are matched.
        With EnvelopeFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this Envelope table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], EnvelopeTable.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2
            .StartBracketBlock()
            'And the messages directly sent from that datasource
            .AddRow(LogicAndOr.[And], EnvelopeTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()
            'Now add the Envelope link to the messagedata - its a full link
            .AddRow(LinkToTableRow.DataSourceLinkID.GetValueOrDefault, messageDataFilter.GetMainDataViewRow.DataViewID.GetValueOrDefault, messageDataFilter). _
             ExpressionAndOr = LogicAndOr.Or
        End With

        'TeamsMessage
        Dim TeamsMessageTable As FENSALIX_TeamsMessageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)
        Dim TeamsMessageFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(TeamsMessageTable)

        'Get the datasource_link that links the tables in the message data
        LinkToTableRow = TeamsMessageTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_MessageData_MessageID")
        ' Same shape as envelopes: no link branch, only the equivalent sources plus the
        ' message-data link.
        With TeamsMessageFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this Teams message table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], TeamsMessageTable.RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2
            .StartBracketBlock()
            'And the messages directly sent from that datasource
            .AddRow(LogicAndOr.[And], TeamsMessageTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()
            'Now add the Teams message link to the messagedata - its a full link
            .AddRow(LinkToTableRow.DataSourceLinkID.GetValueOrDefault, messageDataFilter.GetMainDataViewRow.DataViewID.GetValueOrDefault, messageDataFilter). _
             ExpressionAndOr = LogicAndOr.Or
        End With

        'SMS messages
        Dim SMSTable As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Dim SMSFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(SMSTable)
        'Get the datasource_link that links the tables in the message data
        LinkToTableRow = SMSTable.DataSourceDefinition. _
                Links.FindByLinkName("_FENSALIX_MessageData_MessageID")
        With SMSFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this SMS table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], SMSTable. _
                    RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2. 
            .StartBracketBlock()

            .StartBracketBlock()
            .AddRow(LogicAndOr.[And], SMSTable.DataSourceLinkIDColumn, FilterOperator.OperatorEquals, Guid.Empty, False)
            .AddRow(LogicAndOr.[And], SMSTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            .EndBracketBlock()

            'Now add up the SMS that have been sent to other datasources
            If Len(strLinksCSV) > 0 Then
                ' Added only when links exist, as for documents and emails.
                .AddRow(LogicAndOr.Or, SMSTable.DataSourceLinkIDColumn, FilterOperator.OperatorInList, strLinksCSV, False)
            End If

            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()
            'Now add the SMS link to the messagedata - its a full link
            .AddRow(LinkToTableRow.DataSourceLinkID.GetValueOrDefault, messageDataFilter.GetMainDataViewRow.DataViewID.GetValueOrDefault, messageDataFilter). _
             ExpressionAndOr = LogicAndOr.Or

        End With

        'Notifications messages
        Dim NotificationTable As FENSALIX_NotificationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NotificationDataTable)(Me)
        Dim NotificationFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(NotificationTable)

        ' Notifications get no message-data link and no link branch. They match only by this
        ' row's key and the equivalent sources.
        With NotificationFilter.Filters
            'Open bracket 1
            .StartBracketBlock()
            'Where row PK on this Notification table matches the Row primary key specified. 
            'Note that row PK can be the same as MessageID or AutoIncrementMessageID, depending on DS.
            .AddRow(LogicAndOr.[And], NotificationTable. _
                    RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, Row.RowPrimaryKey, False)
            'Open bracket 2.
            .StartBracketBlock()
            'Open bracket 3
            .StartBracketBlock()
            'And the messages directly sent from that datasource
            .AddRow(LogicAndOr.[And], NotificationTable.DataSourceIDColumn, FilterOperator.OperatorInList, strAllDSIDsCSV, False)
            'Close bracket 3
            .EndBracketBlock()
            'Close bracket 2
            .EndBracketBlock()
            'Close bracket 1
            .EndBracketBlock()

        End With


        'Initialise with filters based on the row PK value
        m_blnShowReceivedSMSTab = False

        ' An empty description leaves the caption empty, and Initialise then shows the plain
        ' title. A description "Order 42" gives "Message Explorer (History for data row: Order
        ' 42)".
        Dim FormCaption As String = Row.GetRowDescription()
        If Len(FormCaption) > 0 Then FormCaption = "History for data row: " & FormCaption
        ' Email is the default tab and the History sub-tabs stay selected. The other show
        ' flags keep their True defaults, so every feature-enabled tab except received SMS is
        ' shown.
        Initialise(ReportFormat.Email, False, FormCaption, EmailFilter, DocumentFilter, SMSFilter, NotificationFilter, EnvelopeFilter, TeamsMessageFilter)
    End Sub

    ''' <summary>
    ''' Shows only the tab for DefaultTab. Every other filter stays Nothing, so its show flag
    ''' becomes False and the tab is hidden. If FilterForDefaultTab is Nothing, or DefaultTab is
    ''' not one of the six cases handled here, every tab ends up hidden. Opens on the Queue
    ''' sub-tab.
    ''' </summary>
    Public Sub Initialise(ByVal DefaultTab As ReportFormat, ByVal FormCaption As String, ByVal FilterForDefaultTab As FENSALIXDataViewDataSet)

        Dim DocumentFilter As FENSALIXDataViewDataSet = Nothing
        Dim EmailFilter As FENSALIXDataViewDataSet = Nothing
        Dim SMSFilter As FENSALIXDataViewDataSet = Nothing
        Dim NotificationFilter As FENSALIXDataViewDataSet = Nothing
        Dim EnvelopeFilter As FENSALIXDataViewDataSet = Nothing
        Dim TeamsMessageFilter As FENSALIXDataViewDataSet = Nothing

        Select Case DefaultTab
            Case ReportFormat.Email
                EmailFilter = FilterForDefaultTab
            Case ReportFormat.Document
                DocumentFilter = FilterForDefaultTab
            Case ReportFormat.SMS
                SMSFilter = FilterForDefaultTab
            Case ReportFormat.Notification
                NotificationFilter = FilterForDefaultTab
            Case ReportFormat.Envelope
                EnvelopeFilter = FilterForDefaultTab
            Case ReportFormat.Teams
                TeamsMessageFilter = FilterForDefaultTab

        End Select

        m_blnShowEmailTab = EmailFilter IsNot Nothing
        m_blnShowDocumentTab = DocumentFilter IsNot Nothing
        m_blnShowSMSTab = SMSFilter IsNot Nothing
        ' Received SMS is never shown on this path.
        m_blnShowReceivedSMSTab = False
        m_blnShowNotificationTab = NotificationFilter IsNot Nothing
        m_blnShowEnvelopeTab = EnvelopeFilter IsNot Nothing
        m_blnShowTeamsMessageTab = TeamsMessageFilter IsNot Nothing

        Initialise(DefaultTab, True, FormCaption, EmailFilter, DocumentFilter, SMSFilter, NotificationFilter, EnvelopeFilter, TeamsMessageFilter)

    End Sub

    ''' <summary>
    ''' Passes no filters and leaves the show flags as they are, which is all True unless set
    ''' earlier. Opens on the History sub-tab with the plain title.
    ''' </summary>
    Public Sub Initialise(ByVal DefaultTab As ReportFormat)
        Initialise(DefaultTab, False, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Only stores settings. Grids are loaded from these fields in OnLoad, so a call made after
    ''' the form has loaded changes the caption but not the grids.
    ''' </summary>
    Public Overridable Sub Initialise(ByVal DefaultTab As ReportFormat, _
                ByVal UseQueueSubTab As Boolean, ByVal FormCaption As String, ByVal EmailFilter As FENSALIXDataViewDataSet, _
                ByVal DocumentFilter As FENSALIXDataViewDataSet, ByVal SMSFilter As FENSALIXDataViewDataSet, _
                ByVal NotificationFilter As FENSALIXDataViewDataSet, ByVal EnvelopeFilter As FENSALIXDataViewDataSet, _
                ByVal TeamsMessageFilter As FENSALIXDataViewDataSet)
        m_ViewEmail = EmailFilter
        m_ViewDocument = DocumentFilter
        m_ViewSMS = SMSFilter
        m_ViewNotification = NotificationFilter
        m_ViewEnvelope = EnvelopeFilter
        m_ViewTeamsMessage = TeamsMessageFilter
        m_TabToSelect = DefaultTab
        m_UseQueueSubTab = UseQueueSubTab

        ' Len of Nothing is 0, so a Nothing caption also gives the plain title.
        If Len(FormCaption) > 0 Then
            Me.Text = "Message Explorer (" + FormCaption + ")"
        Else
            Me.Text = "Message Explorer"
        End If
    End Sub

    ''' <summary>
    ''' Order matters. Tab visibility is set first because SetSelectedTab and every loader test
    ''' TabVisible. The tab is selected before any grid loads. One Try covers all loaders, so if
    ''' one throws, the loaders after it are skipped and only that error is shown.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        'Only show the tabs if the feature is enabled
        pagDocuments.TabVisible = FENSALIXFeatures.IsMessageDocumentEnabled AndAlso m_blnShowDocumentTab
        pagEmail.TabVisible = FENSALIXFeatures.IsMessageEmailEnabled AndAlso m_blnShowEmailTab
        pagSMS.TabVisible = FENSALIXFeatures.IsMessageSMSEnabled AndAlso m_blnShowSMSTab
        pagReceivedSMS.TabVisible = FENSALIXFeatures.IsMessageSMSEnabled AndAlso m_blnShowReceivedSMSTab
        pagNotifications.TabVisible = FENSALIXFeatures.IsMessageNotificationEnabled AndAlso m_blnShowNotificationTab
        pagEnvelopes.TabVisible = FENSALIXFeatures.IsMessageEnvelopeEnabled AndAlso m_blnShowEnvelopeTab
        pagTeamsMessage.TabVisible = FENSALIXFeatures.IsTeamsMessageEnabled AndAlso m_blnShowTeamsMessageTab
        ' Added even when the received SMS tab is hidden.
        grdReceivedSMS.AddCustomButtons(New System.Windows.Forms.Control() {Me.btnSMSStatusReceivedCommand})
        SetSelectedTab(m_TabToSelect, m_UseQueueSubTab)
        ' Runs outside the Try below, so an error here is not reported by that handler.
        SetSendingPausedAndMaxRateExceeded()
        Try
            If pagEmail.TabVisible Then LoadEmails()
            If pagSMS.TabVisible Then LoadSMS()
            If pagReceivedSMS.TabVisible Then LoadReceivedSMS()
            If pagDocuments.TabVisible Then LoadDocuments()
            If pagNotifications.TabVisible Then
                ' Loads notifications for all users before the user lookup is attached.
                LoadNotifications(Guid.Empty)
                SetupLookups()
            End If
            If pagEnvelopes.TabVisible Then LoadEnvelopes()
            If pagTeamsMessage.TabVisible Then LoadTeamsMessage()
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped in the designer. Teams messages have no backlog label, so only three rate checks
    ''' run.
    ''' </summary>
    Private Sub SetSendingPausedAndMaxRateExceeded()
        If Not FENSALIXEnvironmentLibrary.IsDesignTime Then
            UpdateSendingPaused()
            UpdateMaxEmailRateExceeded()
            UpdateMaxSMSRateExceeded()
            UpdateMaxEnvelopeRateExceeded()
        End If
    End Sub

    ''' <summary>
    ''' The label and info icon appear together, only when GetMaxRateExceededServicesText
    ''' returns text. That text becomes the tooltip.
    ''' </summary>
    ''' <summary>The paused label shows which message services are paused, and hides when none is.</summary>
    Private Sub UpdateSendingPaused()
        Dim PausedText As String = FENSALIX_ServicePausedDataTable.GetPausedServicesText(ServiceType.Email, ServiceType.SMS, ServiceType.Envelope, ServiceType.TeamsMessage)
        lblSendingPaused.Text = PausedText
        lblSendingPaused.Visible = Len(PausedText) > 0
    End Sub

    Private Sub UpdateMaxEmailRateExceeded()
        Dim ServicesText As String = FENSALIX_ServicePausedDataTable. _
                    GetMaxRateExceededServicesText(New ServiceType() {ServiceType.Email})
        If Len(ServicesText) > 0 Then
            lblMaxEmailRateExceeded.Visible = True
            infoMaxEmailRateExceeded.Visible = True
            infoMaxEmailRateExceeded.Tooltip = ServicesText
        Else
            lblMaxEmailRateExceeded.Visible = False
            infoMaxEmailRateExceeded.Visible = False
        End If
    End Sub

    Private Sub UpdateMaxSMSRateExceeded()
        Dim ServicesText As String = FENSALIX_ServicePausedDataTable. _
                    GetMaxRateExceededServicesText(New ServiceType() {ServiceType.SMS})
        If Len(ServicesText) > 0 Then
            lblMaxSMSRateExceeded.Visible = True
            infoMaxSMSRateExceeded.Visible = True
            infoMaxSMSRateExceeded.Tooltip = ServicesText
        Else
            lblMaxSMSRateExceeded.Visible = False
            infoMaxSMSRateExceeded.Visible = False
        End If
    End Sub
    Private Sub UpdateMaxEnvelopeRateExceeded()
        Dim ServicesText As String = FENSALIX_ServicePausedDataTable.GetMaxRateExceededServicesText(New ServiceType() {ServiceType.Envelope})
        If Len(ServicesText) > 0 Then
            lblMaxEnvelopeRateExceeded.Visible = True
            infoMaxEnvelopeRateExceeded.Visible = True
            infoMaxEnvelopeRateExceeded.Tooltip = ServicesText
        Else
            lblMaxEnvelopeRateExceeded.Visible = False
            infoMaxEnvelopeRateExceeded.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Attached with AddHandler in SetupQueuedSMSGridCommands, so refreshing the queue also
    ''' re-checks the backlog warning.
    ''' </summary>
    Private Sub cmdRefreshSMSQueue_Executed(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs)
        UpdateMaxSMSRateExceeded()
    End Sub

    ''' <summary>
    ''' Attached in SetupQueuedEmailsGridCommands.
    ''' </summary>
    Private Sub cmdRefreshEmailQueue_Executed(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs)
        UpdateMaxEmailRateExceeded()
    End Sub

    ''' <summary>
    ''' Attached in SetupQueuedEnvelopeGridCommands.
    ''' </summary>
    Private Sub cmdRefreshEnvelopeQueue_Executed(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs)
        UpdateMaxEnvelopeRateExceeded()
    End Sub

    ''' <summary>
    ''' A target tab that is hidden leaves the current selection unchanged. Notification targets
    ''' are not handled here, so they also leave the selection as it is. The Queue sub-tab is
    ''' chosen only when UseQueueSubTab is True.
    ''' </summary>
    Protected Overridable Sub SetSelectedTab(ByVal TabToSelect As ReportFormat, ByVal UseQueueSubTab As Boolean)
        Dim blnTabSelected As Boolean = False
        'Emails
        If TabToSelect = ReportFormat.Email Then
            If pagEmail.TabVisible Then
                tabMessageType.SelectedTab = Me.pagEmail
                blnTabSelected = True
                If UseQueueSubTab Then tabEmail.SelectedTab = Me.pgEmailQueue
            Else
                blnTabSelected = False
            End If
        End If
        'Documents
        If TabToSelect = ReportFormat.Document AndAlso blnTabSelected = False Then
            If pagDocuments.TabVisible Then
                tabMessageType.SelectedTab = Me.pagDocuments
                blnTabSelected = True
                If UseQueueSubTab Then tabDocument.SelectedTab = Me.pgDocQueue
            Else
                blnTabSelected = False
            End If
        End If
        'SMS
        If TabToSelect = ReportFormat.SMS AndAlso blnTabSelected = False Then
            If pagSMS.TabVisible Then
                tabMessageType.SelectedTab = Me.pagSMS
                blnTabSelected = True
                If UseQueueSubTab Then tabSMS.SelectedTab = Me.pgSMSQueue
            Else
                blnTabSelected = False
            End If
        End If

        'Envelopes
        If TabToSelect = ReportFormat.Envelope AndAlso blnTabSelected = False Then
            If pagEnvelopes.TabVisible Then
                tabMessageType.SelectedTab = Me.pagEnvelopes
                blnTabSelected = True
                If UseQueueSubTab Then tabEnvelope.SelectedTab = Me.pgEnvelopeQueue
            Else
                blnTabSelected = False
            End If
        End If

        'TeamsMessage
        If TabToSelect = ReportFormat.Teams AndAlso blnTabSelected = False Then
            If pagTeamsMessage.TabVisible Then
                tabMessageType.SelectedTab = Me.pagTeamsMessage
                blnTabSelected = True
                If UseQueueSubTab Then tabTeamsMessage.SelectedTab = Me.pgTeamsMessageQueue
            Else
                blnTabSelected = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refuses to open when messaging is off, before the base checks run.
    ''' </summary>
    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        'Can Message explorer be opened?
        If Not FENSALIXFeatures.IsMessagingEnabled Then
            Throw New FENSALIXBusinessException(Me.Text & " form cannot be opened, the messaging feature is not enabled")
        End If
        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub

    ''' <summary>
    ''' Standard appearance is applied again each time the top-level tab changes.
    ''' </summary>
    Private Sub tabMessageType_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabMessageType.SelectedTabChanged
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub

    Public ReadOnly Property GridSMS() As FENSALIXWinDataGrid
        Get
            Return grdSMS
        End Get
    End Property

    Public ReadOnly Property GridSMSQueue() As FENSALIXWinDataGrid
        Get
            Return grdSMSQueue
        End Get
    End Property

    Public ReadOnly Property GridReceivedSMS() As FENSALIXWinDataGrid
        Get
            Return grdReceivedSMS
        End Get
    End Property

    Public ReadOnly Property GridEmails() As FENSALIXWinDataGrid
        Get
            Return grdEmail
        End Get
    End Property

    Public ReadOnly Property GridEmailsQueue() As FENSALIXWinDataGrid
        Get
            Return grdEmailQueue
        End Get
    End Property

    Public ReadOnly Property GridDocuments() As FENSALIXWinDataGrid
        Get
            Return grdDocuments
        End Get
    End Property

    Public ReadOnly Property GridDocumentsQueue() As FENSALIXWinDataGrid
        Get
            Return grdDocumentsQueue
        End Get
    End Property

    Public ReadOnly Property GridEnvelopeQueue() As FENSALIXWinDataGrid
        Get
            Return grdEnvelopeQueue
        End Get
    End Property

    Public ReadOnly Property GridEnvelopeHistory() As FENSALIXWinDataGrid
        Get
            Return grdEnvelopeHistory
        End Get
    End Property

#Region " Emails "
    ''' <summary>
    ''' Shared by the history and queue grids. A request for a new record gets no details form.
    ''' </summary>
    Private Sub grdEmail_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdEmail.CreateDetailsForm, grdEmailQueue.CreateDetailsForm
        If Not e.IsNewRecord Then
            Dim frmDetails As FENSALIXMessageDetails = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageDetails)(Me)
            frmDetails.Initialise(False, True)
            e.DetailsForm = frmDetails
        End If
    End Sub

    ''' <summary>
    ''' Commands are set up before each grid is bound. The history and queue grids each get
    ''' their own table instance and their own view built from the same m_ViewEmail.
    ''' </summary>
    Protected Overridable Sub LoadEmails()
        'Setup which commands should be on the history & queue grids, then load gridview from database
        SetupEmailHistoryGridCommands()
        Dim msgData As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = msgData.GetMessageExplorerHistoryDataView(m_ViewEmail)
        'To display error

        With view.Columns.EnsureColumnIsSelected(True, False, msgData.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        grdEmail.DataCaption = "Email History"
        grdEmail.SetDataSource(msgData, view)

        'Setup which commands should be on the Queue grid, then load gridview from database
        SetupQueuedEmailsGridCommands()
        Dim msgData2 As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
        Dim view2 As FENSALIXDataViewDataSet = msgData2.GetMessageExplorerQueueDataView(m_ViewEmail)
        'To display error

        With view2.Columns.EnsureColumnIsSelected(True, False, msgData2.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        grdEmailQueue.DataCaption = "Email Queue"
        grdEmailQueue.SetDataSource(msgData2, view2)

    End Sub

    Protected Overridable Sub SetupQueuedEmailsGridCommands()
        'Add commands for dealing with emails in the Email queue tab
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        ' Refreshing the email queue also re-checks the email backlog label.
        AddHandler btnRefresh.Executed, AddressOf cmdRefreshEmailQueue_Executed
        btnRefreshEmailQueue.Command = btnRefresh
        'Pause/ resume sending
        Dim btnPauseResume As FENSALIXPauseResumeServiceCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPauseResumeServiceCommand)(Me)
        btnPauseResumeSendingEmails.Command = btnPauseResume
        'And add
        With grdEmailQueue.GetCommands(False)
            .EnsureCommandIsAdded(btnRefresh)
            .EnsureCommandIsAdded(btnPauseResume)

        End With
        grdEmailQueue.AddCustomButtons(New System.Windows.Forms.Control _
            () {btnPauseResumeSendingEmails, btnRefreshEmailQueue})
    End Sub

    ''' <summary>
    ''' The variable named printCommand holds the resend command.
    ''' </summary>
    Protected Overridable Sub SetupEmailHistoryGridCommands()
        'Add commands for dealing Emails in the Email History tab
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshEmailHistory.Command = btnRefresh
        'Resend
        Dim printCommand As FENSALIXResendEmailCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendEmailCommand)(Me)
        btnResendEmailCmd.Command = printCommand
        'And add
        With grdEmail.GetCommands(False)
            .EnsureCommandIsAdded(printCommand)
            .EnsureCommandIsAdded(btnRefresh)
        End With
        grdEmail.AddCustomButtons(New System.Windows.Forms.Control() {btnResendEmailCmd, btnRefreshEmailHistory})
    End Sub
#End Region

#Region " Documents "
    ''' <summary>
    ''' Same pattern as emails: commands first, then history and queue grids bound separately.
    ''' </summary>
    Protected Overridable Sub LoadDocuments()
        'Setup which commands should be on the history & queue grids, 
        'then load gridview from database
        SetupDocumentHistoryGridCommands()
        Dim documentData As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = documentData.GetMessageExplorerHistoryDataView(m_ViewDocument)

        With view.Columns.EnsureColumnIsSelected(True, False, documentData.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With


        grdDocuments.DataCaption = "Document History"
        grdDocuments.SetDataSource(documentData, view)

        'Setup which commands should be on the Queue grid, 
        'then load gridview from database
        SetupQueuedDocumentsGridCommands()
        Dim documentData2 As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
        Dim view2 As FENSALIXDataViewDataSet = documentData2.GetMessageExplorerQueueDataView(m_ViewDocument)

        With view2.Columns.EnsureColumnIsSelected(True, False, documentData2.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With


        grdDocumentsQueue.DataCaption = "Document Queue"
        grdDocumentsQueue.SetDataSource(documentData2, view2)
    End Sub

    Protected Overridable Sub SetupQueuedDocumentsGridCommands()
        'Add commands for dealing with docs in the Doc queue tab
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshDocumentQueue.Command = btnRefresh

        ' Print and preview use the same command type. Only the first InitialiseCommand
        ' argument differs between them.
        Dim printCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        printCommand.InitialiseCommand(True, False)
        btnPrint.Command = printCommand

        Dim previewCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        previewCommand.InitialiseCommand(False, False)
        btnPreview.Command = previewCommand

        With grdDocumentsQueue.GetCommands(False)
            .EnsureCommandIsAdded(printCommand)
            .EnsureCommandIsAdded(previewCommand)
            .EnsureCommandIsAdded(btnRefresh)
        End With
        grdDocumentsQueue.AddCustomButtons(New System.Windows.Forms.Control() {btnPrint, btnPreview, btnRefreshDocumentQueue})

    End Sub

    Protected Overridable Sub SetupDocumentHistoryGridCommands()
        'Add commands for dealing with docs in the history datagrid
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshDocumentHistory.Command = btnRefresh
        'Print
        Dim printCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        printCommand.InitialiseCommand(True, False)
        btnPrintDocHistory.Command = printCommand
        'Preview
        Dim previewCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        previewCommand.InitialiseCommand(False, False)
        btnPreviewDocHistory.Command = previewCommand
        'And add
        With grdDocuments.GetCommands(False)
            .EnsureCommandIsAdded(printCommand)
            .EnsureCommandIsAdded(previewCommand)
            .EnsureCommandIsAdded(btnRefresh)
        End With
        grdDocuments.AddCustomButtons(New System.Windows.Forms.Control() {btnPrintDocHistory, btnPreviewDocHistory, btnRefreshDocumentHistory})
    End Sub

#End Region

#Region " SMS "


    ''' <summary>
    ''' Same pattern as emails: commands first, then history and queue grids bound separately.
    ''' </summary>
    Protected Overridable Sub LoadSMS()
        'Setup which commands should be on the history & queue grids, then load gridview from database
        SetupSMSHistoryGridCommands()
        Dim msgData As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = msgData.GetMessageExplorerHistoryDataView(m_ViewSMS)

        'To display error
        With view.Columns.EnsureColumnIsSelected(True, False, msgData.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        grdSMS.DataCaption = "SMS History"
        grdSMS.SetDataSource(msgData, view)

        'Setup which commands should be on the Queue grid, then load gridview from database
        SetupQueuedSMSGridCommands()
        Dim msgData2 As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Dim view2 As FENSALIXDataViewDataSet = msgData2.GetMessageExplorerQueueDataView(m_ViewSMS)

        'To display error
        With view2.Columns.EnsureColumnIsSelected(True, False, msgData2.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        grdSMSQueue.DataCaption = "SMS Queue"
        grdSMSQueue.SetDataSource(msgData2, view2)

    End Sub

    Protected Overridable Sub SetupQueuedSMSGridCommands()
        'Add commands for dealing with SMS in the SMS queue tab
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        ' Refreshing the SMS queue also re-checks the SMS backlog label.
        AddHandler btnRefresh.Executed, AddressOf cmdRefreshSMSQueue_Executed
        btnRefreshSMSQueue.Command = btnRefresh
        'Status
        Dim statusCommand As FENSALIXViewSMSStatusCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSMSStatusCommand)(Me)
        btnSMSStatusCommand.Command = statusCommand
        'Pause/resume 
        Dim pauseResumeCommand As FENSALIXPauseResumeServiceCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPauseResumeServiceCommand)(Me)
        btnPauseResumeSendingSMS.Command = pauseResumeCommand
        'And add
        With grdSMSQueue.GetCommands(False)
            .EnsureCommandIsAdded(btnRefresh)
            .EnsureCommandIsAdded(statusCommand)
            .EnsureCommandIsAdded(pauseResumeCommand)
        End With
        grdSMSQueue.AddCustomButtons(New System.Windows.Forms.Control() {btnPauseResumeSendingSMS, _
                    btnRefreshSMSQueue, btnSMSStatusCommand})
    End Sub

    Protected Overridable Sub SetupSMSHistoryGridCommands()
        'Add commands for dealing with sms in the SMS history tab
        'Refresh
        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshSMSHistory.Command = btnRefresh
        'Resend
        Dim resendCommand As FENSALIXResendSMSCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendSMSCommand)(Me)
        btnResendSMSCmd.Command = resendCommand
        'And add
        With grdSMS.GetCommands(False)
            .EnsureCommandIsAdded(resendCommand)
            .EnsureCommandIsAdded(btnRefresh)
        End With
        grdSMS.AddCustomButtons(New System.Windows.Forms.Control() {btnResendSMSCmd, btnRefreshSMSHistory})
    End Sub

    ''' <summary>
    ''' Received SMS are not filtered by row or caller. All are listed, newest first.
    ''' SuspendEvents is set only while the status command is added.
    ''' </summary>
    Protected Overridable Sub LoadReceivedSMS()
        'Add commands for handling received SMS
        Dim commands As FENSALIXCommandList = grdReceivedSMS.GetCommands(True)
        commands.SuspendEvents = True
        btnSMSStatusReceivedCommand.Command = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSMSStatusCommand)(Me)
        commands.EnsureCommandIsAdded(btnSMSStatusReceivedCommand.Command)
        commands.SuspendEvents = False
        'Now load the sms
        Dim ReceivedSMSData As FENSALIX_SMSReceivedDataTable = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSReceivedDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ReceivedSMSData)
        'Add pks
        view.Columns.AddPKColumns()
        view.Columns.EnsureColumnsAreSelected(True, False, ReceivedSMSData.ReceivedDateColumn, _
            ReceivedSMSData.MobileNoColumn, ReceivedSMSData.MessageColumn)

        view.SortOrders.SetColumnsSortOrder(SortDirection.Descending, ReceivedSMSData.ReceivedDateColumn)
        grdReceivedSMS.SetDataSource(ReceivedSMSData, view)
    End Sub
#End Region

    ''' <summary>
    ''' Shared by the SMS history and queue grids. New records get no details form.
    ''' </summary>
    Private Sub grdSMS_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdSMS.CreateDetailsForm, grdSMSQueue.CreateDetailsForm
        If Not e.IsNewRecord Then
            Dim frmDetails As CCCSMSDetails = _
                FENSALIXObjectFactory.CreateObject(Of CCCSMSDetails)(Me)
            frmDetails.Initialise(False, True)
            e.DetailsForm = frmDetails
        End If
    End Sub

    ''' <summary>
    ''' The token is compared as a string. Renaming the pause/resume form's token stops the
    ''' paused and backlog labels refreshing when it closes.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        If e.FormOpeningToken = "FENSALIXPauseResumeSendingMessagesForm" Then
            SetSendingPausedAndMaxRateExceeded()
        End If
    End Sub

    ''' <summary>
    ''' Column layout, sort and local values are applied only on the first call. The filter is
    ''' rebuilt on every call. RemoveAllNonUserExpressions clears the previous user restriction
    ''' and imported rows, while keeping filters the user entered in the grid.
    ''' </summary>
    Public Overridable Sub LoadNotifications(ByVal SystemUserID As Guid)
        Dim UserID As Guid
        'Setup command bar
        Dim dt As FENSALIX_NotificationDataTable = grd.GetTable(Of FENSALIX_NotificationDataTable)()
        ' The grid keeps its own table and view, so repeat calls reuse them rather than
        ' rebuilding.
        Dim DataView As FENSALIXDataViewDataSet = grd.GetView(dt)

        If Not grd.GetHasBeenInitialised Then
            DataView.Columns.EnsureColumnIsSelected(True, False, dt.NotificationColumn).IsMultiLine = True
            With DataView.Columns.EnsureColumnIsSelected(True, False, dt.NotificationIsForColumn)
                .ColumnWidth = 135
                .AutoAdjustFieldWidth = False
            End With
            With DataView.Columns.EnsureColumnIsSelected(True, False, dt.CreatedDateColumn)
                .ColumnWidth = .ColumnWidth + 8
            End With
            DataView.Columns.EnsureColumnIsSelected(False, False, dt.HasBeenReadColumn)
            DataView.SortOrders.SetColumnsSortOrder(SortDirection.Descending, dt.CreatedDateColumn)
            ' Added only once, on first initialisation.
            DataView.LocalValues.Add("SystemUserID", UserID)
        End If

        'Create filter
        DataView.Filters.RemoveAllNonUserExpressions()
        ' An empty Guid means no user restriction. Otherwise the grid shows that user's
        ' notifications plus those with no SystemUserID.
        If SystemUserID <> Guid.Empty Then
            DataView.Filters.StartBracketBlock()
            DataView.Filters.AddRow(LogicAndOr.[And], dt.SystemUserIDColumn, FilterOperator.OperatorEquals, SystemUserID, False)
            DataView.Filters.AddRow(LogicAndOr.Or, dt.SystemUserIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)
            DataView.Filters.EndBracketBlock()
        End If

        ' The caller's notification filter rows are imported again on every reload, after the
        ' previous ones were removed above.
        If m_ViewNotification IsNot Nothing Then
            DataView.Filters.ImportFilterRows(m_ViewNotification.Filters.SelectOrdered, _
                        False, False)
        End If
        grd.SetDataSource(dt, DataView)

    End Sub


    ''' <summary>
    ''' Locked-out users are excluded from the user picker.
    ''' </summary>
    Private Sub SetupLookups()
        Dim UserTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
        Dim UserDefault As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(UserTable)
        UserDefault.Filters.SetColumnFilter(UserTable.IsLockedOutColumn, False)
        Dim UserLookup As New FENSALIXLookup(UserTable, UserDefault)
        cboUsers.Lookup = UserLookup
    End Sub

    ''' <summary>
    ''' A cleared combo gives Nothing, which becomes an empty Guid. That equals BlankGUID, so
    ''' all users' notifications are loaded.
    ''' </summary>
    Private Sub cboUsers_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUsers.SelectedValueChanged

        Dim value As System.Guid = If(DirectCast(cboUsers.SelectedValue, System.Guid?), New System.Guid)

        If value = BlankGUID Then
            LoadNotifications(Guid.Empty)
        Else
            LoadNotifications(value)
        End If

    End Sub

    ''' <summary>
    ''' Shared by both envelope grids. New records get no details form.
    ''' </summary>
    Private Sub grdEnvelope_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdEnvelopeHistory.CreateDetailsForm, grdEnvelopeQueue.CreateDetailsForm
        If Not e.IsNewRecord Then
            Dim frmDetails As FENSALIXEnvelopeDetails = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIXEnvelopeDetails)(Me)
            frmDetails.Initialise(False)
            e.DetailsForm = frmDetails
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as emails: commands first, then history and queue grids bound separately.
    ''' </summary>
    Protected Overridable Sub LoadEnvelopes()
        'Setup which commands should be on the history & queue grids, then load gridview from database
        SetupHistoryEnvelopeGridCommands()
        Dim EnvelopeData As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = EnvelopeData.GetMessageExplorerHistoryDataView(m_ViewEnvelope)
        'To display error
        With view.Columns.EnsureColumnIsSelected(True, False, EnvelopeData.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With
        grdEnvelopeHistory.DataCaption = "Envelope History"
        grdEnvelopeHistory.SetDataSource(EnvelopeData, view)

        'Setup which commands should be on the Queue grid, then load gridview from database
        SetupQueuedEnvelopeGridCommands()
        Dim EnvelopeData2 As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Dim view2 As FENSALIXDataViewDataSet = EnvelopeData2.GetMessageExplorerQueueDataView(m_ViewEnvelope)
        'To display error
        With view2.Columns.EnsureColumnIsSelected(True, False, EnvelopeData2.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With
        grdEnvelopeQueue.DataCaption = "Envelope Queue"
        grdEnvelopeQueue.SetDataSource(EnvelopeData2, view2)

    End Sub

    Protected Overridable Sub SetupQueuedEnvelopeGridCommands()
        'Add commands for dealing with envelopes in the Envelope queue tab
        'Refresh

        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        ' Refreshing the envelope queue also re-checks the envelope backlog label.
        AddHandler btnRefresh.Executed, AddressOf cmdRefreshEnvelopeQueue_Executed
        btnRefreshEnvelopeQueue.Command = btnRefresh
        'Pause/ resume sending
        Dim btnPauseResume As FENSALIXPauseResumeServiceCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPauseResumeServiceCommand)(Me)
        btnPauseResumeSendingEnvelope.Command = btnPauseResume

        Dim printCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        ' Envelope preview passes True as the second argument, unlike the document preview
        ' buttons.
        printCommand.InitialiseCommand(False, True)
        btnPreviewEnvelopeQueue.Command = printCommand


        'And add
        With grdEnvelopeQueue.GetCommands(False)
            .EnsureCommandIsAdded(btnRefresh)
            .EnsureCommandIsAdded(btnPauseResume)
            .EnsureCommandIsAdded(printCommand)

        End With
        grdEnvelopeQueue.AddCustomButtons(New System.Windows.Forms.Control _
            () {btnPauseResumeSendingEnvelope, btnPreviewEnvelopeQueue, btnRefreshEnvelopeQueue})
    End Sub

    Protected Overridable Sub SetupHistoryEnvelopeGridCommands()
        'Add commands for dealing Envelopes in the Envelope History tab
        'Resend

        Dim ResendCommand As FENSALIXResendEnvelopeCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendEnvelopeCommand)(Me)
        btnResendEnvelopeCmd.Command = ResendCommand

        Dim printCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
        ' Same arguments as the envelope queue preview.
        printCommand.InitialiseCommand(False, True)
        btnPreviewEnvelopeHistory.Command = printCommand

        Dim viewHistoryCommand As FENSALIXViewSignedDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSignedDocumentCommand)(Me)
        btnViewEnvelopeHistory.Command = viewHistoryCommand

        'Refresh
        Dim btnRefreshHistory As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshEnvelopeHistory.Command = btnRefreshHistory
        'And add
        With grdEnvelopeHistory.GetCommands(False)
            .EnsureCommandIsAdded(ResendCommand)
            .EnsureCommandIsAdded(printCommand)
            .EnsureCommandIsAdded(viewHistoryCommand)
            .EnsureCommandIsAdded(btnRefreshHistory)

        End With
        grdEnvelopeHistory.AddCustomButtons(New System.Windows.Forms.Control _
            () {btnResendEnvelopeCmd, btnPreviewEnvelopeHistory, btnViewEnvelopeHistory, btnRefreshEnvelopeHistory})

    End Sub

    ''' <summary>
    ''' Shared by both Teams message grids. New records get no details form.
    ''' </summary>
    Private Sub grdTeamsMessage_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdTeamsMessageHistory.CreateDetailsForm, grdTeamsMessageQueue.CreateDetailsForm
        If Not e.IsNewRecord Then
            Dim frmDetails As FENSALIXTeamsMessageDetail = _
                FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsMessageDetail)(Me)
            frmDetails.Initialise(False)
            e.DetailsForm = frmDetails
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as emails: commands first, then history and queue grids bound separately.
    ''' </summary>
    Protected Overridable Sub LoadTeamsMessage()
        'Setup which commands should be on the history & queue grids, then load gridview from database
        SetupHistoryTeamsMessageGridCommands()
        Dim TeamsMessageData As FENSALIX_TeamsMessageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)
        Dim view As FENSALIXDataViewDataSet = TeamsMessageData.GetMessageExplorerHistoryDataView(m_ViewTeamsMessage)
        'To display error
        With view.Columns.EnsureColumnIsSelected(True, False, TeamsMessageData.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With
        grdTeamsMessageHistory.DataCaption = "Teams Message History"
        grdTeamsMessageHistory.SetDataSource(TeamsMessageData, view)

        'Setup which commands should be on the Queue grid, then load gridview from database
        SetupQueuedTeamsMessageGridCommands()
        Dim TeamsMessageData2 As FENSALIX_TeamsMessageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)
        Dim view2 As FENSALIXDataViewDataSet = TeamsMessageData2.GetMessageExplorerQueueDataView(m_ViewTeamsMessage)
        'To display error
        With view2.Columns.EnsureColumnIsSelected(True, False, TeamsMessageData2.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With
        grdTeamsMessageQueue.DataCaption = "Teams Message Queue"
        grdTeamsMessageQueue.SetDataSource(TeamsMessageData2, view2)

    End Sub

    ''' <summary>
    ''' The Teams history grid gets only a resend command, with no refresh button.
    ''' </summary>
    Protected Overridable Sub SetupHistoryTeamsMessageGridCommands()
        'Add commands for dealing with Teams messages in the Teams message History tab
        'Resend

        Dim ResendCommand As FENSALIXResendTeamsMessageCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendTeamsMessageCommand)(Me)
        btnResendTeamsMessageCmd.Command = ResendCommand

        With grdTeamsMessageHistory.GetCommands(False)
            .EnsureCommandIsAdded(ResendCommand)

        End With
        grdTeamsMessageHistory.AddCustomButtons(New System.Windows.Forms.Control _
            () {btnResendTeamsMessageCmd})

    End Sub

    ''' <summary>
    ''' This refresh has no backlog handler, since Teams messages have no backlog label.
    ''' </summary>
    Protected Overridable Sub SetupQueuedTeamsMessageGridCommands()
        'Add commands for dealing with Teams messages in the Teams message queue tab
        'Refresh

        Dim btnRefresh As FENSALIXGridRefreshCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)(Me)
        btnRefreshTeamsMessageQueue.Command = btnRefresh
        'Pause/ resume sending
        Dim btnPauseResume As FENSALIXPauseResumeServiceCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPauseResumeServiceCommand)(Me)
        btnPauseResumeSendingTeamsMessage.Command = btnPauseResume

        'And add
        With grdTeamsMessageQueue.GetCommands(False)
            .EnsureCommandIsAdded(btnRefresh)
            .EnsureCommandIsAdded(btnPauseResume)
        End With
        grdTeamsMessageQueue.AddCustomButtons(New System.Windows.Forms.Control _
            () {btnPauseResumeSendingTeamsMessage, btnRefreshTeamsMessageQueue})
    End Sub

End Class
