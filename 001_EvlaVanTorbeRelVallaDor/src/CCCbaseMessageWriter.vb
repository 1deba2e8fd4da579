Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDocumentParsing
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataLogic
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.ComponentModel


''' <summary>
''' Subclasses provide the message table, the rows, the pending status update and the pending
''' delete for their message type. The expected order of calls is InitialiseForProcessing, then
''' LoadDataForProcessing, then ProcessMessages, then either ExecuteMessageSendingTask or
''' ClearAllPendingMessages.
''' </summary>
Public MustInherit Class CCCbaseMessageWriter

    '****
    '* EmailAddressForTaskOwner
    '*
    '* Why: The Email or User ID of the user giving the instructions to send this report. 
    '* At the moment this should be populated with the EmailAddress, but UserID was popluated in
    '* a previous version.  So Care was noted for Backwards compatibility & ease of future work
    '*
    '*  WHERE USED: ReportDataSchedule
    '*      Key Functions where set: UpdatePendingMessageStatusAndDueDates()
    '*
    '*      Key Functions where used: ReturnEmailOrUserIDListForMergedTasks() SendValuesForMergedEmail()
    '*
    '* Reported On: 24 March 2010
    '* Changed Method: changed from UserID to EmailAddress
    '* Changes Applied: 22 Junes 2011
    '****
    Public Property EmailAddressForTaskOwner As String = Nothing


    '****
    '* m_IsEnvelopeFromSendingWizard
    '*
    '* Why: set to true if we are trying to create an Envelope from the Sending Wizard
    '*
    '*  Key Functions where used: ValidateMessageTemplateCallFromEnvelope()
    '*
    '* Reported On: 08 Decemeber 2010
    '*
    '****
    Private Shared Property m_IsEnvelopeFromSendingWizard As Boolean = False


#Region "CONSTRUCTOR & VARIABLES"
    '****
    '* CONSTRUCTOR
    '****
    Protected Sub New()
    End Sub


    '****
    '* m_MessageDefinition
    '*
    '* Why: Stores the message definition used for generating the messages, so that it doesn't have
    '* to be looked up from the database on every save or every report generation
    '****
    Private m_MessageDefinition As FENSALIXReportDataSet

    '****
    '* m_UseOfflineData
    '*
    '* Why: Stores whether the Message being sent requests data from an Offline Data source.
    '* This boolean denotes whether data should come from the database.
    '****
    Private m_UseOfflineData As Boolean

    '****
    '* m_ViewForReport
    '*
    '* Why: The View holds the filter and sort for the report.
    '* Needed to reload the data on save - so that we sort the data from the user and not the data source
    '* This is the data view holding the Report data & filtering. It is needed on reload to create any sub reports
    '* with the correct filtering
    '****
    Private m_ViewForReport As FENSALIXDataViewDataSet

    '****
    '* m_MessageBodyText
    '*
    '* Why: Used to store the text template used to generate the message 
    '****
    Private m_strMainMessageText As String


    '****
    '* m_MainMessageParser
    '*
    '* Why: Allows the message to contain fields to be replaced with values
    '****
    Private m_MainMessageParser As FENSALIXDocumentParser

    '****
    '* m_UserViewForReport
    '*
    '* Why: The user view contains the filter and sorting information entered by the user
    '* on the UI.
    '* This Data view holds the sorting & filtering provided by the user on the Control's UI
    '* We need this to know how to sort the data into groupings to match the user's UI.
    '****
    Private m_UserViewForReport As FENSALIXDataViewDataSet

    Private m_UserViewForReportDataSource As FENSALIXDataViewDataSet


    '****
    '* ReportDataLoader
    '*
    '* Allows component to pass in a report data loader to use for the report instead of the 
    '* standard report data loader. Used for AND data caching in lower layers
    '*
    '* Created: 29/03/2013 
    '****
    Public Property ReportDataLoader() As CCCbaseReportDataLoader


    '****
    '* m_ReportData
    '*
    '* Why: The data for the report, can be declared here at the class level so that it is not a local
    '* variable in each function (thus minimising data loading)

    '****
    Private m_data As FENSALIXDataTableNavigator

    '****
    '* m_intCountOfMessagesToSavePerBatch
    '*
    '* Why: The number of messages to save at once - the larger the size of the messages, the smaller the 
    '* number of messages to save (Determined by the system depending on the size of the data source)
    '****
    Private m_intCountOfMessagesToSavePerBatch As Integer


    ''' <summary>
    ''' This is written only through the CountOfMessagesSent setter. It is separate from
    ''' CountOfMessagesProcessed, which counts created rows.
    ''' </summary>
    Private m_intCountOfMessagesSent As Integer
    Public ReadOnly Property CountOfMessagesToSavePerBatch As Integer
        Get
            Return m_intCountOfMessagesToSavePerBatch
        End Get
    End Property

    '****
    '* CountOfMessagesProcessed
    '*
    '* Why: Retrieve the total number of messages currently processed by this message writer.
    '*  
    '****
    Public ReadOnly Property CountOfMessagesProcessed As Integer
        Get
            ' This counts every message row created in the current run, including rows saved
            ' with broken rules. It does not count only messages that passed validation.
            Return m_lstSentMessagesIDValues.Count
        End Get
    End Property

    Public Property CountOfMessagesSent() As Integer
        Set
            m_intCountOfMessagesSent = Value
        End Set
        Get
            Return m_intCountOfMessagesSent
        End Get
    End Property

    '****
    '* m_lstSentMessagesIDValues
    '*
    '* Why: Stores the list of message IDs that were processed by this message writer.
    '* This is to be read afterwards, and used by other processes. e.g. link to a queued task.
    '****
    Private m_lstSentMessagesIDValues As New List(Of Guid)
    ''' <summary>
    ''' Assigning a new list replaces the one that CountOfMessagesProcessed and
    ''' ResetMessageProcessingData work on.
    ''' </summary>
    Public Property SentMessageIDValues() As List(Of Guid)
        Set
            m_lstSentMessagesIDValues = Value
        End Set
        Get
            Return m_lstSentMessagesIDValues
        End Get
    End Property

    '****
    '* m_lstKeyValuesProcessed
    '*
    '* Why: Stores the list of message Key Values that were processed successfully by this message writer.
    '* This is to be read afterwards
    '****
    Private m_lstKeyValuesProcessed As New List(Of String)
    ''' <summary>
    ''' The live list is returned, not a copy, so it changes as processing continues and is
    ''' cleared at the start of each run.
    ''' </summary>
    Public ReadOnly Property KeyValuesProcessed() As List(Of String)
        Get
            Return m_lstKeyValuesProcessed
        End Get
    End Property

    '****
    '* m_lstKeyValuesNotProcessed 
    '*
    '* Why: Stores the list of users that didn't get a message as they couldn't be processed by validation rules 
    '* This is to be read afterwards
    '****
    Private m_lstKeyValuesNotProcessed As New List(Of String)
    Public ReadOnly Property KeyValuesNotProcessed() As List(Of String)
        Get
            Return m_lstKeyValuesNotProcessed
        End Get
    End Property


    '****
    '* m_PendingIDs
    '*
    '* Why: Stores the ID of the pending messages currently being created, 
    '* so that the pending data can be used to create the report data and the pending data can then be
    '* removed
    '****
    Private m_PendingID As Guid
    Public ReadOnly Property PendingID() As Guid
        Get
            Return m_PendingID
        End Get
    End Property


    '****
    '* m_lstReasonsMessagesNotSent 
    '*
    '* Why: Stores the list of reasons why messages where not sent 
    '* This is to be read afterwards
    '****
    Private m_lstReasonsMessagesNotSent As New FENSALIXBrokenRulesList
    Public ReadOnly Property ReasonsMessagesNotSent() As FENSALIXBrokenRulesList
        Get
            Return m_lstReasonsMessagesNotSent

        End Get
    End Property

    '****
    '* EstimatedTotalSizeOfMessages
    '*
    '* Why: Count of the number of characters in all the messages combined, 
    '* an allocation of one character = one byte is made.
    '* Used for the purpose of cancelling a sending task vs allowing it to continue.
    '* Read Only value.
    '****
    Public ReadOnly Property EstimatedTotalSizeOfMessages() As Long
        Get
            ' Math.BigMul multiplies two Integers into a Long, so large products do not
            ' overflow. For example, 50,000 rows × 60,000 characters = 3,000,000,000, which is
            ' above Integer.MaxValue. A Nothing template has Len 0 and gives 0. m_data must
            ' already be loaded by LoadDataForProcessing.
            Return Math.BigMul(m_data.Count, Len(m_strMainMessageText))
        End Get
    End Property

    '****
    '* SendMeAnEmailOnError
    '*
    '* Why: Provide a back door to enable admins to receive a verbose report if flag is enabled for specific client.
    '*
    '* Reported: 11 April 2013
    '****
    Public Property SendMeAnEmailOnError As Boolean = False


    '****
    '* QueuedTaskID
    '*
    '* Why: Save the QueuedTaskID to the MessageDataTable data.
    '*
    '* Reported: 11 April 2013
    '****
    Public Property QueuedTaskID As Guid?

    ''' <summary>
    ''' SentFromDataSourceID property stores the data source ID containing the [Sent From] Person information
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SentFromDataSourceID() As Guid = Guid.Empty

#End Region

    ''' <summary>
    ''' One parser instance is Shared by all writers and used for every plain-text subject and
    ''' body.
    ''' </summary>
    Protected Shared m_PlainTextParser As New FENSALIXDocumentPlainTextParser


#Region "HELPER INTERFACE METHODS - DATA SOURCE SPECIFIC"

#Region "Data Access"

#Region "OVERRIDEABLE ABSTRACT METHODS - for specific Message writing overrides"

    '****
    '* CreateMessageTable()
    '*
    '* Why: Abstract method for retrieving the message table - this is the table used to store and create the combined messages.
    '* As each data source has its own Message table, this is an abstract method.
    '****
    Protected MustOverride Function CreateMessageTable() As FENSALIXDataTable

    '****
    '* CreateMessageRow(data, MessageTable, KeyValue, RowDescription, PendingID)
    '*
    '* Why: Abstract method for retrieving the message row 
    '**** 
    Protected MustOverride Function CreateMessageRow(ByVal data As FENSALIXDataTableNavigator, ByVal MessageTable As DataTable, ByVal KeyValue As String, ByVal RowDescription As String, _
                ByVal PendingID As Guid, ByVal PendingOrderID As Integer, ByVal UserName As String, ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow

    ''' <summary>
    ''' UpdatePendingMessageStatusAndDueDates - updates new messages to the required pending status & due date - after saving the messages.
    ''' </summary>
    Protected MustOverride Sub UpdatePendingMessageStatusAndDueDatesCore(ByVal DueDate As Date)

    '****
    '* ClearAllPendingMessages()
    '*
    '* Why: Abstract method for clearing all the pending messages
    '****
    Protected MustOverride Sub ClearAllPendingMessagesCore(ByVal PendingID As Guid)

#End Region


#End Region

#End Region


#Region "INITIALISATION"


    Public Overridable Sub InitialiseForProcessing(ByVal MessageDefinition As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet)

        m_MessageDefinition = MessageDefinition
        ' blank needs to be set before reset of initialisation
        ' as we don't want any previously cached SystemValues appearing in the Message
        m_MessageDefinition.SystemValues = Nothing

        m_ViewForReport = m_MessageDefinition.ExportViewForReport(True, False, True, False, False)

        ' If we are immediately executing the report we can set the user view too
        m_UserViewForReport = UserViewForReport
        m_UserViewForReportDataSource = UserViewForReportDataSource

        'create parser from message definition
        m_MainMessageParser = FENSALIXMessageLibrary.CreateParser(MessageDefinition)

        'initialise main message template from message definition merge field. 
        MainMessageTextTemplate = GetMessageBodyText()

        ' initialise the number messages serialised together according to size of message
        m_intCountOfMessagesToSavePerBatch = FENSALIXReportDataLibrary.NumberReportsToSaveAtOneTime(Len(MainMessageTextTemplate))

        ' workout whether message is using offline mode or not
        m_UseOfflineData = DataAccess.FENSALIXOfflineDataLibrary.ShouldUseOfflineData(Me.m_MessageDefinition)

        ' create the data loader for the report
        Me.ReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(MessageDefinition, False)

    End Sub

    Public ReadOnly Property UseOfflineData As Boolean
        Get
            Return m_UseOfflineData
        End Get
    End Property


#Region "Load Data For Processing"

    '****
    '* Data.Data()
    '*
    '* Why: Loads the report data into a private variable, 'm_data', ready to be processed.
    '**** 
    '

    'changed this to Public as we wish to be able to load the data before saving the message written to the client
    'in order to create documents for each of the messages


    Public Overridable Sub LoadDataForProcessing()
        ' Precondition: InitialiseForProcessing must be called first, because the message
        ' definition it stores is needed for every step below.
        FENSALIXCheck.CheckCondition(m_MessageDefinition IsNot Nothing, "InitialiseForProcessing() has not been called to initialise the Message Writer with a message definition")

        ' calculate a user view with empty filters in case one is not already provided by subclasses
        If m_UserViewForReport Is Nothing Then
            ' A default view is created only when none was passed to InitialiseForProcessing,
            ' so a caller-supplied view is kept as it is.
            m_UserViewForReport = MessageDefinition.CreateDefaultUserViewForReport(False)
        End If

        ' Add extra columns to Report Definition, for any columns that will be needed when saving
        ' data to the database in the message after it is generated
        Dim lstMessageKeyColumns As List(Of String) = AddExtraColumnsToMessage(MessageDefinition, m_UserViewForReportDataSource, m_UserViewForReport)

        ' Cannot associate Messages with people if no IDs are defined.
        FENSALIXCheck.CheckCondition(lstMessageKeyColumns.Count >= 1, "Unable to send Messages, no key columns and/or data source links are defined for this Message Definition and data source")


        ' Load report data
        Dim m_reportDataTable = ReportDataLoader.GetReportData(MessageDefinition, m_UserViewForReport, m_UserViewForReportDataSource, RDLDataRegion.AllDataRegion, False)

        ' Only the first key column drives the grouping, one group per message. The Count >= 1
        ' check above guarantees that index 0 exists.
        Dim strKeyColumn = lstMessageKeyColumns(0)
        Dim KeyColumn As DataColumn = m_reportDataTable.Columns(strKeyColumn)
        m_data = FENSALIXDataTableNavigator.CreateNavigatorForGroupings(m_reportDataTable.DefaultView, ReportDataLoader, {KeyColumn})

        ' Sub-report data is generated after the main data has been loaded into m_data.
        LoadSubReportDataForProcessing()

    End Sub

    Public Overridable Sub LoadSubReportDataForProcessing()
        'check if any sub reports
        'Call generate subreports if there are subreports
        If Me.MessageDefinition.AllocatedSubReports.Count > 0 Then
            ReportDataLoader.GenerateSubreportDataCollectionForReport(Me.MessageDefinition, Me.UserViewForReport, Me.UserViewForReportDataSource, Nothing, Nothing)
        End If
    End Sub


#End Region


#End Region

#Region "STATUS UPDATES"

    Protected Overridable Sub ResetMessageProcessingData()
        m_lstKeyValuesNotProcessed.Clear()

        ' Clear the success and error lists for reporting, as a new run is needed for every save.
        ' Messages not sent should be shown after every save
        m_lstReasonsMessagesNotSent.Clear()

        ' Lists compiled for User Reporting
        m_lstKeyValuesProcessed.Clear()
        ' These lists are cleared in place. Any reference a caller obtained earlier from
        ' KeyValuesProcessed, KeyValuesNotProcessed, SentMessageIDValues or
        ' ReasonsMessagesNotSent sees them emptied.
        m_lstSentMessagesIDValues.Clear()

        ' This will be set by the write function as it determines which PendingID is being used for each messages
        m_PendingID = Guid.Empty
    End Sub


#End Region


#Region "PROPERTIES"

    Protected ReadOnly Property MessageDefinition() As FENSALIXReportDataSet
        Get
            Return m_MessageDefinition
        End Get
    End Property

    Public ReadOnly Property ViewForReport() As FENSALIXDataViewDataSet
        Get
            Return m_ViewForReport
        End Get
    End Property

    Public Property MainMessageTextTemplate As String
        Get
            Return m_strMainMessageText
        End Get
        Set(ByVal Value As String)
            m_strMainMessageText = Value
        End Set
    End Property

    Public ReadOnly Property MainMessageParser As FENSALIXDocumentParser
        Get
            Return m_MainMessageParser
        End Get
    End Property

    Public ReadOnly Property UserViewForReport() As FENSALIXDataViewDataSet
        Get
            Return m_UserViewForReport
        End Get
    End Property


    Public ReadOnly Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            Return m_UserViewForReportDataSource
        End Get
    End Property


    Public ReadOnly Property Data() As FENSALIXDataTableNavigator
        Get
            Return m_data
        End Get
    End Property

#End Region


#Region "Main Message Text & Parser"
    '****
    '* GetMessageBodyText()
    '*
    '* Why: Method for returning the main message text which is held in a single field within Message Definitions.
    '* Note: This is a virtual method so that components implementing different editing interfaces from the
    '* standard Message Definitions can override the position from which the message text can be extracted.
    '****
    Public Overridable Function GetMessageBodyText() As String
        Return FENSALIXMessageLibrary.GetMainMessageBodyText(MessageDefinition, MainMessageParser, ViewForReport, UserViewForReport, UserViewForReportDataSource, False, False)
    End Function

#End Region

#Region "WRITE THE MESSAGES"

    '****
    '* GetPlainTextForMessageData()
    '*
    '* Why: generate plain text report for a message - used to generate subject & plain text bodies of emails
    '* For a set of key data filters
    '* This function accepts a collection of key filters (Name/Value pairs)
    '*
    '* Which will then use the SET FILTER PROCEDURE / FUNCTION on the data table to filter the current data table based on the
    '* key filter Name/Value pairs.
    '*
    '* This value will be compared Case Insensitively to the string returned from the keys, 
    '* compiling from the keys is currently set to obly store key values as strings
    '****
    Protected Shared Function GetPlainTextForMessageData( _
    ByVal CurrentData As FENSALIXDataTableNavigator, _
    ByVal MessageDefinition As FENSALIXReportDataSet, ByVal TextTemplate As String, _
    ByVal ReportView As FENSALIXDataViewDataSet, _
    ByVal UserViewForReport As FENSALIXDataViewDataSet, _
    ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet) _
     As String
        Dim strOutput As String
        'Added to avoid error with Nothing text to be modified

        If Len(TextTemplate) > 0 Then

            Dim output As New StringWriter
            Dim writer As New FENSALIXDocumentTextWriter(output, m_PlainTextParser)

            'update the plaintext body & subject from the main message text template
            Dim TextDataBlock As FENSALIXDocumentRepeatBlock = FENSALIXDocumentRepeatBlock.CreateChildRepeatBlockForCurrentRow(CurrentData, TextTemplate, MessageDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, m_PlainTextParser)
            'end generate text body
            If MessageDefinition.ReportRow IsNot Nothing Then
                If MessageDefinition.ReportRow.IsEnvelope.HasValue Then
                    If MessageDefinition.ReportRow.IsEnvelope.Value = True _
                        AndAlso m_IsEnvelopeFromSendingWizard = True Then
                        ' The validation of message templates for envelopes in FENSALIXMessageSender is only expected to check one letter for faster processing
                        If (New System.Diagnostics.StackTrace()).GetFrame(3).GetMethod.Name = "ValidateMessageTemplateCallFromEnvelope" Then
                            TextDataBlock.ProcessBlockCallFromEnvelope(writer, True)
                        Else
                            TextDataBlock.ProcessBlock(writer, True)
                        End If

                        ' skip process block below
                        GoTo SkipMainBody
                    End If
                End If
            End If

            TextDataBlock.ProcessBlock(writer, True)

SkipMainBody:

            If MessageDefinition IsNot Nothing Then
                ' Cancellation is checked once per generated text, after the block has been
                ' written.
                MessageDefinition.CheckCancelCurrentReportOrMessage()
            End If

            ' return the complete output
            strOutput = writer.ToString
        Else
            ' The template, whether Nothing or empty, is returned unchanged.
            strOutput = TextTemplate
        End If

        Return strOutput
    End Function

    Protected Overridable Function GetPlainTextForMessageData( _
        ByVal CurrentData As FENSALIXDataTableNavigator, _
        ByVal TextTemplate As String) _
         As String
        Return GetPlainTextForMessageData( _
         CurrentData, MessageDefinition, TextTemplate, ViewForReport, UserViewForReport, UserViewForReportDataSource)
    End Function

#Region "Document Generation"

    '****
    '* GetFormattedTextForMessageData()
    '*
    '* Why: Handles how the cccbasemessage object will request the cccdocument to process - new system
    '* Uses a repeatblock to store the document in, the repeat block will create chiold repeat blocks
    '* to store each row of formatted text (quploaded as an eml file) & then create a document
    '* to encasulate all the information.
    '* This function accepts a collection of key filters (Name/Value pairs)
    '*
    '* Which will then use the SET FILTER PROCEDURE / FUNCTION on the data table to filter the current data table based on the
    '* key filter Name/Value pairs.
    '*
    '* This value will be compared Case Insensitively to the string returned from the keys, 
    '* compiling from the keys is currently set to obly store key values as strings
    '****
    Protected Shared Function GetFormattedTextForMessageData( _
    ByVal CurrentData As FENSALIXDataTableNavigator, ByVal MessageParser As FENSALIXDocumentParser, _
    ByVal MessageDefinition As FENSALIXReportDataSet, ByVal ViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, _
    ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal TextTemplate As String, _
    ByVal ProcessDocumentPrintedValues As Boolean) As String
        ' This overload passes no attachment list to the block processing.
        Return GetFormattedTextForMessageData(CurrentData, MessageParser, MessageDefinition, ViewForReport, UserViewForReport, UserViewForReportDataSource, TextTemplate, ProcessDocumentPrintedValues, Nothing)
    End Function

    '****
    '* GetFormattedTextForMessageData()
    '*
    '* Why: Handles how the cccbasemessage object will request the cccdocument to process - new system
    '* Uses a repeatblock to store the document in, the repeat block will create chiold repeat blocks
    '* to store each row of formatted text (quploaded as an eml file) & then create a document
    '* to encasulate all the information.
    '* This function accepts a collection of key filters (Name/Value pairs)
    '*
    '* Which will then use the SET FILTER PROCEDURE / FUNCTION on the data table to filter the current data table based on the
    '* key filter Name/Value pairs.
    '*
    '* This value will be compared Case Insensitively to the string returned from the keys, 
    '* compiling from the keys is currently set to obly store key values as strings
    '****
    Protected Shared Function GetFormattedTextForMessageData( _
    ByVal CurrentData As FENSALIXDataTableNavigator, ByVal MessageParser As FENSALIXDocumentParser, _
    ByVal MessageDefinition As FENSALIXReportDataSet, ByVal ViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, _
    ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal TextTemplate As String, _
    ByVal ProcessDocumentPrintedValues As Boolean, _
    ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As String

        ' Added to avoid error with Nothing text to be modified
        Dim strOutput As String
        ' Len of Nothing is 0, so a Nothing or empty template is returned unchanged, without
        ' creating a writer or any blocks.
        If Len(TextTemplate) > 0 Then

            ' Prepare a buffer (StringBuilder) that is roughly the size needed for the message.
            ' If memory is an issue we can switch to stream writer but the output file will need to be saved to disk
            Dim buffer As New StringBuilder(Len(TextTemplate))
            Dim output As New StringWriter(buffer)
            Dim usedClassifiedDocumentNames() As String = {}

            ' The writer is disposed at the end of this block, so the result is read from the
            ' StringBuilder after it rather than from the writer.
            Using writer As New FENSALIXDocumentTextWriter(output, MessageParser)

                Dim TextDataBlocks As FENSALIXDocumentRepeatBlock() = FENSALIXDocumentRepeatBlock.GetRepeatBlocksFromTextAsWholeDocument(TextTemplate, MessageDefinition, ViewForReport, UserViewForReport, UserViewForReportDataSource, MessageParser, CurrentData)
                Dim ProcessLetterHeadFooterText As Boolean = True
                For Each TextDataBlock As FENSALIXDocumentRepeatBlock In TextDataBlocks
                    Using TextDataBlock
                        ' If the Message Definition report is Envelope then - we only want to run validation on the envelope
                        ' we don't want to run the main message body
                        If MessageDefinition.ReportRow IsNot Nothing Then
                            If MessageDefinition.ReportRow.IsEnvelope.HasValue Then
                                If MessageDefinition.ReportRow.IsEnvelope.Value = True _
                                    AndAlso m_IsEnvelopeFromSendingWizard = True Then
                                    ' The validation of message templates for envelopes in FENSALIXMessageSender is only expected to check one letter for faster processing
                                    If (New System.Diagnostics.StackTrace()).GetFrame(4).GetMethod.Name = "ValidateMessageTemplateCallFromEnvelope" Then
                                        TextDataBlock.ProcessBlockCallFromEnvelope(writer, False)
                                    Else
                                        TextDataBlock.ProcessBlock(writer, False)
                                    End If
                                    ' skip next process block
                                    GoTo SkipMainBody
                                End If
                            End If
                        End If

                        ' this is where the block is being processed to output
                        TextDataBlock.ProcessBlock(writer, False)

SkipMainBody:
                        ' Sub reports and attachments should only be process once before being moved to the intrmediary
                        ' files for flattening case 10906
                        If ProcessLetterHeadFooterText = True Then
                            ' Sub-report attachments are processed only for the first block.
                            ' The flag is turned off straight after, so later blocks do not
                            ' add them again.
                            TextDataBlock.ProcessSubReportAttachments(SubAttachmentsToAttach, CurrentData)
                            ProcessLetterHeadFooterText = False
                        End If

                        ' 2nd last routine - useful when repeat block on 1st document
                        If MessageDefinition IsNot Nothing Then
                            MessageDefinition.CheckCancelCurrentReportOrMessage()
                        End If
                    End Using
                Next
            End Using
            ' return the complete output
            strOutput = buffer.ToString
        Else
            ' The template, whether Nothing or empty, is returned unchanged.
            strOutput = TextTemplate
        End If
        Return strOutput
    End Function
#End Region

#End Region

#Region "PROGRESS EVENTS & FUNCTIONS"
    '*****
    '* ProgressChanged Event (and the supporting routines)
    '*
    '* Why:  Allows for progressBar to show graphically last few confirm batches running.
    '*
    '* Reported: 02 May 2006
    '****
    Public Event ProgressChanged As System.ComponentModel.ProgressChangedEventHandler

    Protected Overridable Sub OnProgressChanged(ByVal Progress As Integer)
        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(Progress, Nothing))
    End Sub

    Private m_intProgress As Integer
    Public ReadOnly Property Progress() As Integer
        Get
            Return m_intProgress
        End Get
    End Property

    ''' <summary>
    ''' The event is raised only when the value changes and is at most 100. Values above 100 are
    ''' dropped, and repeated values raise nothing.
    ''' </summary>
    Protected Sub UpdateProgress(ByVal Progress As Integer)
        If Progress <> m_intProgress Then
            If Progress <= 100 Then
                m_intProgress = Progress
                OnProgressChanged(Progress)
            End If
        End If
    End Sub

#End Region

#Region "ADD EXTRA COLUMNS TO MESSAGE"

    '****
    '* AddExtraColumnsToMessage(ByVal MessageDefinition, ByVal UserViewDataSource, ByVal UserViewReport) as List(Of String)
    '*
    '* why: Return list of place to match the records in the correct place.
    '* Allow user to display a preview of what the first message will look like
    '*
    '* Reported: 29 March 2007
    '****
    Public Overridable Function AddExtraColumnsToMessage(ByVal MessageDefinition As FENSALIXReportDataSet, _
            ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet) As List(Of String)
        Return MessageDefinition.AddExtraColumnsToMessage(MessageDefinition, UserViewDataSource, UserViewForReport, Me.SentFromDataSourceID)
    End Function

#End Region


#Region "CREATE & SAVE MESSAGES"


#Region "Main message creation method - writes the message & messagedata to the broker"
    Public Class FENSALIXMessageWriterMessages
        Public Property Messages As FENSALIXDataTable
        Public Property MessageData As FENSALIX_MessageDataDataTable
    End Class

    Private _MessageWriterMessages As FENSALIXMessageWriterMessages
    Public Property MessageWriterMessages As FENSALIXMessageWriterMessages
        Set(value As FENSALIXMessageWriterMessages)
            _MessageWriterMessages = value
        End Set
        Get
            Return _MessageWriterMessages
        End Get
    End Property

    ''' <summary>
    ''' Data must already be loaded by LoadDataForProcessing, because the loop reads Me.Data
    ''' directly. One message row is created per key grouping and saved in batches of
    ''' CountOfMessagesToSavePerBatch. All rows share one new PendingID until they are scheduled
    ''' or cleared.
    ''' </summary>
    Public Overridable Sub ProcessMessages(ByVal UserName As String)
        FENSALIXCheck.CheckNotNothing(MessageDefinition, "ReportDefinition")

        ' Make sure that the user view is ready to be used
        If UserViewForReport IsNot Nothing Then
            UserViewForReport.RunChecks()
        End If

        Dim UserProps As FENSALIXUserProps = MessageDefinition.UserProps

        '****
        '* If any pending messages are left from a previous calculation of messages, DELETE then now.
        ' First "EMPTY" & Delete all pending messages
        '****
        ClearAllPendingMessages()
        Dim FileData As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
        Dim SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach = FENSALIXObjectFactory.CreateObject(Of FENSALIXSubAttachmentsToAttach)()
        m_PendingID = Guid.NewGuid()

        Dim ReportJob As New FENSALIXMessageWriterMessages()

        ' Step 1:  First create the messages and fields into each message 

        ' Go through each group and CREATE MESSAGES for whole report - we can't do this on the fly (each time we create a message) 
        ' by using groupings, because we group on the key fields - not the message changing fields.

        ' done at the start of the first iteration

        While Me.Data.MoveNext()

            If MessageDefinition IsNot Nothing Then
                MessageDefinition.CheckCancelCurrentReportOrMessage()
            End If

            ' create the message table if the table has been saved and cleared, e.g. X number of messages to be saved at once are saved, reaches the threshold
            If ReportJob.Messages Is Nothing Then
                ReportJob.Messages = CreateMessageTable()
                ReportJob.Messages.UserProps = UserProps
            End If

            ' create the message data table if the table has been saved and cleared, e.g. X number of messages to be saved at once are saved, reaches the threshold
            If ReportJob.MessageData Is Nothing Then
                ReportJob.MessageData = FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)
                ReportJob.MessageData.UserProps = UserProps
            End If

            Dim KeyValue As String = FENSALIXMessageLibrary.GetPersonKeyValue(Data)
            Dim RowDescription As String = FENSALIXMessageLibrary.GetDataRowDescription(Data)

            ' Remove existing screen errors otherwise there is a duplication of screen errors for 
            ' every UI upon save
            Dim MessageRow As FENSALIXDataRow = Nothing
            Dim MessageRules As New FENSALIXBrokenRulesList
            ' if the key value is missing - then cannot create a message
            ' we cannot continue with processing message
            If Len(KeyValue) = 0 Then
                ' this message is dependent on the persons info
                ' no persons info means cannot send message
                Dim strMissingKeyInErr As String = "No person record was found to send message to for at least 1 row of data"

                ' With no message row the block below that records failures is not reached,
                ' so the rule is recorded in the reasons list here.
                MessageRules.Add(strMissingKeyInErr)
                ReasonsMessagesNotSent.AppendRules(MessageRules)

            Else
                ' Create new messages row
                MessageRow = CreateMessageRow(Data, ReportJob.Messages, KeyValue, RowDescription, m_PendingID, KeyValuesProcessed.Count, UserName, SubAttachmentsToAttach)
                ' now replace our fields into the Messages with chnaging contents for a different client
                If MessageDefinition IsNot Nothing Then
                    MessageDefinition.CheckCancelCurrentReportOrMessage()
                End If

                If MessageRow IsNot Nothing Then
                    ' check the messagerow validation rules
                    MessageRules.AppendRules(MessageRow.BrokenRules)

                    ' Now add message specific errors like validating of if the Message can be sent
                    ' Does not validate the message fields themselves, (as this will have fields in them)
                    MessageRules.AppendRules(ValidateCanSendMessage(MessageRow))
                End If
            End If

            ' Rows with broken rules are still added to the batch and saved, with their first
            ' rule written to RowError. Their key is recorded in both KeyValuesNotProcessed
            ' and KeyValuesProcessed, and their ID in SentMessageIDValues.
            If MessageRow IsNot Nothing Then
                'check for an invalid messageRow
                If FENSALIXBrokenRulesList.GetRulesAreAllValid(MessageRules) = False Then
                    'there are some broken rules for the New messageRow
                    'add the key value (population member id) to keysnotprocessed list

                    ' only add key values that are not empty
                    If Len(KeyValue) > 0 Then
                        KeyValuesNotProcessed.Add(KeyValue)
                    End If

                    'add this list of broken rules to the reasonMessagesNotSent list
                    ReasonsMessagesNotSent.AppendRules(MessageRules)

                    'insert the FIRST broken rule into the row errors for the  messageRow
                    'so that it's plainly visible to the user on the email builder grid
                    MessageRow.RowError = MessageRules.Item(0).Description
                    'modiofy the row error string specific to the data source being used
                    SetErrorMessageToRow(MessageRow, MessageRules.Item(0).Description)

                End If


                ReportJob.Messages.Rows.Add(MessageRow)
                ' The subclass row's RowPrimaryKey must hold a Guid. DirectCast does not
                ' convert, so any other boxed type throws InvalidCastException here.
                SentMessageIDValues.Add(DirectCast(MessageRow.RowPrimaryKey, Guid))
                KeyValuesProcessed.Add(KeyValue)

                ' ADD DATA FROM the message data into the Message Data Table (this will determine the MessageDefinition and pending order)
                AddDataFromMessages(ReportJob.MessageData, Data, MessageRow, MessageDefinition, m_PendingID, Me.SentFromDataSourceID)

                ' SAVE MESSAGES - when reached X number of rows of Messages      
                If ReportJob.Messages.Rows.Count >= CountOfMessagesToSavePerBatch Then
                    If MessageDefinition IsNot Nothing Then
                        MessageDefinition.CheckCancelCurrentReportOrMessage()
                    End If
                    ' The order inside a batch matters. The messages are saved first.
                    ' RemoveAnyAttachmentsForNonSentEmails then reads the same in-memory
                    ' table, so it has to run before Dispose sets the table to Nothing.
                    ' Message data and attachment rows, which carry the message IDs, are
                    ' written after that.
                    SaveMessages(ReportJob.Messages)
                    RemoveAnyAttachmentsForNonSentEmails(SubAttachmentsToAttach, ReportJob.Messages)
                    If MessageDefinition IsNot Nothing Then
                        MessageDefinition.CheckCancelCurrentReportOrMessage()
                    End If
                    ReportJob.Messages.Dispose()
                    ReportJob.Messages = Nothing

                    SaveDataFromMessages(ReportJob.MessageData)
                    ReportJob.MessageData.Dispose()
                    ReportJob.MessageData = Nothing
                    'Attach sub report attachcments to messages
                    AttachSubAttachments(SubAttachmentsToAttach)
                End If

                ' set primary object to update the proress
                ' moving to routine report preview & send & print (FENSALIXMessageSender)
                Dim progress As Integer = 100 * Me.Data.CurrentPosition \ Me.Data.Count
                UpdateProgress(progress)
            End If
        End While

        If MessageDefinition IsNot Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        ' SAVE LAST BATCH OF MESSAGES
        If ReportJob.Messages IsNot Nothing Then

            SaveMessages(ReportJob.Messages)
            RemoveAnyAttachmentsForNonSentEmails(SubAttachmentsToAttach, ReportJob.Messages)
            ReportJob.Messages.Dispose()

            SaveDataFromMessages(ReportJob.MessageData)
            ReportJob.MessageData.Dispose()
        End If
        If MessageDefinition IsNot Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        ' This attaches whatever the last batch left in the list, after the last messages have
        ' been saved.
        AttachSubAttachments(SubAttachmentsToAttach)
        If MessageDefinition IsNot Nothing Then
            MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        ' set primary object to update the proress
        ' moving to routine report preview & send & print (FENSALIXMessageSender)
        UpdateProgress(100)

        ' The processor cache is cleared only when the whole run completes. An exception or
        ' cancellation above leaves it as it is.
        CCCCAFTagProcessorFactory.ClearProcessorCache()
    End Sub

    Protected Friend Sub RemoveAnyAttachmentsForNonSentEmails(SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach, ByVal MessageBatch As System.Data.DataTable)
        Dim fensalixEmailDataTable = TryCast(MessageBatch, FENSALIX_EmailDataTable)
        ' This applies only to email tables. For any other message table type, or when there
        ' is no attachment list, the method returns without removing anything.
        If SubAttachmentsToAttach Is Nothing OrElse fensalixEmailDataTable Is Nothing Then
            Return
        End If
        Dim fileIDsToDelete As StringBuilder = Nothing
        ' Make sure that for any sub attachments not having an email row attachments are not 
        ' attached to the message
        Dim i As Integer = 0
        ' The index is advanced only when an item is kept, because RemoveAt shifts the later
        ' items down one place.
        While i < SubAttachmentsToAttach.Count
            Dim attachmentToFind As FENSALIXSubAttachmentsToAttachItem = SubAttachmentsToAttach(i)
            Dim existingRow = (From r As FENSALIX_EmailRow In fensalixEmailDataTable.Select()
              Where r.EmailID.HasValue AndAlso r.EmailID.Value = attachmentToFind.EmailID).FirstOrDefault()
            If existingRow Is Nothing Then
                If fileIDsToDelete Is Nothing Then
                    fileIDsToDelete = New StringBuilder()
                End If
                If fileIDsToDelete.Length > 0 Then
                    fileIDsToDelete.Append(",")
                End If

                ' This builds a quoted, comma-separated list for the InList filter, for
                ' example 'a','b'. One entry is added per attachment whose email is not in
                ' this batch.
                fileIDsToDelete.Append("'").Append(attachmentToFind.FileID.ToString()).Append("'")
                SubAttachmentsToAttach.RemoveAt(i)
                'attachment removed so don't increment i
            Else
                'attachment not removed so increment i
                i += 1
            End If
        End While

        ' Remove any files from the FENSALIX_file table that don't have attachments
        If Not fileIDsToDelete Is Nothing AndAlso fileIDsToDelete.Length > 0 Then
            Dim fileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
            Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(fileDataTable)
            dataView.Filters.SetColumnFilter(fileDataTable.FileIDColumn, fileIDsToDelete.ToString(), FilterOperator.OperatorInList)
            ' The delete is limited to rows flagged as system files, in addition to the
            ' collected file IDs.
            dataView.Filters.SetColumnFilter(fileDataTable.IsSystemFileColumn, True)
            fileDataTable.TableAdapter.Delete(fileDataTable, dataView)
        End If
    End Sub

    Private Sub AttachSubAttachments(SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach)
        If SubAttachmentsToAttach IsNot Nothing Then
            Dim emailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()
            For i As Integer = 0 To SubAttachmentsToAttach.Count - 1
                Dim attachmentToSave As FENSALIXSubAttachmentsToAttachItem = SubAttachmentsToAttach(i)
                Dim newRow As FENSALIX_EmailAttachmentRow = CType(emailAttachmentDataTable.NewRow(), FENSALIX_EmailAttachmentRow)
                newRow.EmailID = New Nullable(Of Guid)(attachmentToSave.EmailID)
                newRow.FileID = New Nullable(Of Guid)(attachmentToSave.FileID)
                newRow.IsEmbeddedResource = New Nullable(Of Boolean)(False)
                emailAttachmentDataTable.Rows.Add(newRow)
                If MessageDefinition IsNot Nothing Then
                    MessageDefinition.CheckCancelCurrentReportOrMessage()
                End If
            Next
            ' All attachment rows for the list are saved in one call, after every row has been
            ' added.
            emailAttachmentDataTable.TableAdapter.Save(emailAttachmentDataTable)
        End If

        SubAttachmentsToAttach.Clear()
    End Sub

    Protected Friend Shared Sub AddDataFromMessages( _
       ByVal MessageData As FENSALIX_MessageDataDataTable, ByVal CurrentData As FENSALIXDataTableNavigator, _
       ByVal MessageRow As FENSALIXDataRow, _
       ByVal MessageDefinition As FENSALIXReportDataSet, ByVal PendingID As Guid, _
        ByVal SentFromDataSourceID As Guid)

        ' The row key is converted to a Guid before the cast, so every MessageData row stores
        ' the same message ID as the saved message.
        Dim MessageID As Guid = DirectCast(FENSALIXDataTypeConverter.Convert(Of Guid)(MessageRow.RowPrimaryKey), Guid)

        ' if we have a person data source - then don't create MessageData Records from those graoupings as thsi would result in duplicate data
        ' we are only create MessageData records for the Repeated Data Regions (outside of the person regions)
        Dim HasPersonDataSource As Boolean = MessageDefinition.ReportRow.PersonDataSourceID.HasValue
        ' HasPersonTable is True when the report's data source is the person data source with
        ' no link between them. GetValueOrDefault makes two missing IDs compare equal as
        ' Guid.Empty.
        Dim HasPersonTable As Boolean = (MessageDefinition.ReportRow.DataSourceID.GetValueOrDefault = MessageDefinition.ReportRow.PersonDataSourceID.GetValueOrDefault _
                            AndAlso MessageDefinition.ReportRow.PersonDataSourceLinkID.GetValueOrDefault = Guid.Empty)

        ' Child rows are written as message data unless both flags are True. For example, if
        ' the report and person data source IDs are both missing, HasPersonTable is True but
        ' HasPersonDataSource is False, so the rows are still written.
        If HasPersonDataSource = False OrElse HasPersonTable = False Then
            Dim ChildGroupData As FENSALIXDataTableNavigator = CurrentData.GetChildDataNavigatorForCurrentGroupings
            Do While ChildGroupData.MoveNext

                ' Save the rows of data for the current message...

                ' First each of the datas used when saving?
                Dim ChildGroupDataRow As FENSALIXDataRow = DirectCast(ChildGroupData.CurrentRow, FENSALIXDataRow)

                ' Only save MESSAGEDATA rows for data rows with key values - should never be the case
                ' that we have empty data keys
                Dim DataKeyValue As String = FENSALIXMessageLibrary.GetDataKeyValue(ChildGroupData)
                ' Child rows whose data key is empty are skipped, so they get no MessageData
                ' row.
                If Len(DataKeyValue) > 0 Then

                    Dim ChildGroupDataTable As FENSALIXDataTable = ChildGroupDataRow.Table
                    ' Add a data row for data to the Message Data backing table for later save
                    Dim DataMessageDataRow As FENSALIX_MessageDataRow = MessageData.NewRow
                    DataMessageDataRow.MessageID = New Nullable(Of Guid)(MessageID)
                    DataMessageDataRow.DataSourceID = New Nullable(Of Guid)(ChildGroupDataTable.DataSourceID)
                    DataMessageDataRow.RowPrimaryKeyValue = DataKeyValue
                    DataMessageDataRow.ReportID = MessageDefinition.ReportRow.ReportID
                    DataMessageDataRow.ReportName = MessageDefinition.ReportRow.ReportName
                    DataMessageDataRow.PendingID = New Nullable(Of Guid)(PendingID)
                    MessageData.AddRow(DataMessageDataRow)

                End If

            Loop
        End If

        '****
        '* Any time we send a message now - we record who sent the message and the report that we sent when we send the message
        ' so we can produce statistics on which users are using the system to send messages to other users
        '****
        If SentFromDataSourceID <> Guid.Empty Then
            ' If there is no SentFrom data found in the data row, continue onto the next message..
            Dim SentFromKey As String = FENSALIXMessageLibrary.GetSentFromKeyValue(CurrentData)
            If Len(SentFromKey) > 0 Then
                ' Make a message sent from data row and add it to the message data table
                Dim SentFromDataRow As FENSALIX_MessageDataRow = MessageData.NewRow
                SentFromDataRow.MessageID = New Nullable(Of Guid)(MessageID)
                SentFromDataRow.DataSourceID = New Nullable(Of Guid)(SentFromDataSourceID)
                SentFromDataRow.RowPrimaryKeyValue = SentFromKey
                SentFromDataRow.ReportID = MessageDefinition.ReportRow.ReportID
                SentFromDataRow.ReportName = MessageDefinition.ReportRow.ReportName
                SentFromDataRow.PendingID = New Nullable(Of Guid)(PendingID)
                MessageData.AddRow(SentFromDataRow)
            End If
        End If
    End Sub

#End Region

#Region "Helper functions for message Creation"

    Public Function GetFormattedTextForMessageData( _
      ByVal CurrentData As FENSALIXDataTableNavigator, ByVal TextTemplate As String, _
      ByVal ProcessDocumentPrintedValues As Boolean) As String
        ' Calls made through this overload pass no attachment list.
        Return GetFormattedTextForMessageData(CurrentData, TextTemplate, ProcessDocumentPrintedValues, Nothing)
    End Function

    Public Overridable Function GetFormattedTextForMessageData( _
      ByVal CurrentData As FENSALIXDataTableNavigator, ByVal TextTemplate As String, _
      ByVal ProcessDocumentPrintedValues As Boolean, _
      ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As String
        Return GetFormattedTextForMessageData(CurrentData, MainMessageParser, MessageDefinition, ViewForReport, UserViewForReport, UserViewForReportDataSource, TextTemplate, ProcessDocumentPrintedValues, SubAttachmentsToAttach)
    End Function

#End Region

#Region "Saving the created messages and message data to the broker"

    Protected Function PrepareTextTemplate(ByVal TextTemplate As String) As String
        ' This overload always uses the Shared plain-text parser.
        Return PrepareTextTemplate(TextTemplate, m_PlainTextParser)
    End Function

    Protected Overridable Function PrepareTextTemplate(ByVal TextTemplate As String, ByVal TextParser As FENSALIXDocumentParser) As String
        ' Check if default string should be used - if the value is Nothing or blank or just contains spaces.
        If TextTemplate Is Nothing Then
            TextTemplate = ""
        End If

        ' Start with the Message Subject/body in its raw form, 
        'here we need to pass our created namevalue collection
        ' Reset default 'SUBSTITUTION' values to the Manager/Sender names in the Document Body.
        Dim strOriginalLetterBody As String = FENSALIXDocumentLibrary.ReplaceSingleValueTags( _
            TextTemplate, TextParser, MessageDefinition, ViewForReport, UserViewForReport, UserViewForReportDataSource, False, MessageDefinition.UserProps)
        Return strOriginalLetterBody
    End Function

    '****
    '* SaveMessages
    '*
    '* why: saves this batch of new messages to the database
    ' This function allows for a high performance save of messages data (if you have1000's of messages to save
    ' then saving creatng each message one at a time will lead to slow save performance, the database table
    ' adapter can handle saves of large amounts more quickly
    '*
    '* Reported: 21 July 2006
    '****
    Protected Overridable Sub SaveMessages(ByVal table As FENSALIXDataTable)
        ' Check we have message's to save before continuing..
        If table.Rows.Count > 0 Then
            ' DON'T USE THE AUDIT FIELDS FROM THE MESSAGE DEFINITION
            ' only the system user should be defining what the Audit fields are
            ' Need to make sure that the Audit fields are not supplied by the user
            table.TableAdapter.ShouldSetAuditFields = False
            table.TableAdapter.Save(table)
        End If
    End Sub

    Protected Friend Overridable Sub SaveDataFromMessages(ByVal table As FENSALIX_MessageDataDataTable)

        ' Check we have message's to save before continuing..
        If table.Rows.Count > 0 Then
            table.TableAdapter.Save(table)
        End If

    End Sub
#End Region


#End Region

#Region "ERROR MANAGEMENT & REPORTING"

    ' Contrary to Primary data sets, we really on the Broken rules and the descriptions in the Broken Rules of the 
    ' Rows of the Addable DataTables - not as many checks here as primary layer, mainly checking the database (via SPs)
    Protected Overridable Function ValidateCanSendMessage( _
        ByVal MessageRow As FENSALIXDataRow) As FENSALIXBrokenRulesList

        ' check the messagerow validation rules
        Return MessageRow.Table.ValidateRow(MessageRow)
    End Function

    ''' <summary>
    ''' The Shared envelope flag must be set before ValidateMessageTemplate runs, because the
    ''' text generators test it.
    ''' </summary>
    Public Function ValidateMessageTemplateCallFromEnvelope() As FENSALIXBrokenRulesList

        ' Make a note that this function was called from FensaLixBaseMessageWriter -> GetPlainTextForMessageData
        m_IsEnvelopeFromSendingWizard = True
        Return ValidateMessageTemplate()

    End Function

    '****
    '* ValidateMessageTemplate()
    '*
    '* why: generate broken rules list for validated message template - used to check that a message Template
    '* replacement values are valid for the data given
    '* For a set of key data filters
    '*
    '* Reported: 14 Feb 2007
    '****
    Public Overridable Function ValidateMessageTemplate() As FENSALIXBrokenRulesList
        Dim ValidationErrorsList As New FENSALIXBrokenRulesList()
        Using Context As New FENSALIXExecutionContext({"ValidateMessage"})

            ' Helper function to capture key validation errors at the start of the process
            ' So that we don't lot loads of error after error for each document.
            ' These errors are then passed back to the Controls that call this function
            ' so they know what to catch.
            '****
            ' This code is similar to the ValidateMessageRow code, but instead of validating
            ' a row of messages, it is validating a list of filters but compiling a quick check
            ' sample of the header filed, so it can valide data or tags tags etc before starting
            ' sending thousands of documents that may error
            '****

            ' CREATE FULLY FILLED SAMPLE REPORT (only load 1 row of data for the report)

            Dim ReportDataLoader As New FENSALIXSampleReportDataLoader

            ' Call generate subreports if there are subreports
            If Me.MessageDefinition.AllocatedSubReports.Count > 0 Then
                ReportDataLoader.GenerateSubreportDataCollectionForReport(Me.MessageDefinition, Me.UserViewForReport, Me.UserViewForReportDataSource, Nothing, Nothing)
            End If

            ' return data in the primary view only
            Dim SampleDataNavigator As FENSALIXDataTableNavigator = FENSALIXDataTableNavigator.CreateNavigatorForSingleRow((ReportDataLoader.GetReportData(MessageDefinition, UserViewForReport, UserViewForReportDataSource, RDLDataRegion.AllDataRegion, False).Rows(0)), ReportDataLoader)

            Dim SampleMessageTable As FENSALIXDataTable = CreateMessageTable()

            Dim UserProps As FENSALIXUserProps = MessageDefinition.UserProps
            SampleMessageTable.UserProps = UserProps

            Dim PendingID As Guid = Guid.NewGuid

            Dim KeyValue As String = FENSALIXMessageLibrary.GetPersonKeyValue(SampleDataNavigator)
            Try
                'create a single messageRow based on the data row, messageDefinition rowView and KeyValue
                Dim MessageRow As FENSALIXDataRow = CreateMessageRow(SampleDataNavigator, SampleMessageTable, KeyValue, "", PendingID, 0, "test", Nothing)
                ' - the ValidateCanSendMessage function is overridden in each dsaddablebase, so calls
                ' the correct rules for the currect dsaddablebase table (eg email, letters)
                ValidationErrorsList.AppendRules(ValidateCanSendMessage(MessageRow))
            Catch ex As FENSALIXDataValidationException
                ' Validation exceptions contribute their own rules. Any other exception
                ' becomes one rule holding its message, except a cancellation exception, which
                ' is rethrown after the rule is added.
                ValidationErrorsList.AppendRules(ex.Rules)
            Catch ex As System.Exception
                ValidationErrorsList.Add("Error processing message: " & ex.Message)
                FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)

            End Try

            ' Which extra checks run depends on the screen named in the execution context.
            ' Under any other context the collected errors are returned unchanged.
            If FENSALIXExecutionContext.ContainsScreen("FENSALIXMessageBuilder") Then

                ' Note if we have a person data source and that datasource is different to the current
                ' then we need to warn the user that they may not have enough repeat tags in the
                ' message template 
                If MessageDefinition.ReportRow.DataSourceID.HasValue AndAlso MessageDefinition.ReportRow.PersonDataSourceID.HasValue _
                        AndAlso MessageDefinition.ReportRow.DataSourceID.Value <> MessageDefinition.ReportRow.PersonDataSourceID.Value Then
                    Dim t As String = GetMessageBodyText()
                    ' If there are no repeats in the main body, then warn the user of a potential problem
                    If MainMessageParser.GetLocationOfTagByStartText(t, "cmd.repeatstart", True) Is Nothing Then
                        ValidationErrorsList.Add("There could be multiple rows of data for each person, but there are no repeat sections in the message body. This could result in the whole message being repeated. Please consider adding a repeat section to the appropriate part of the message body.", EnforcementLevel.WarningEnforcement)
                    End If
                End If
                If ReportDataLoader IsNot Nothing Then
                    ReportDataLoader.EnsureColumnsAreRemovedFromReport(MessageDefinition)
                End If

            ElseIf FENSALIXExecutionContext.ContainsScreen("FENSALIXMessageSender") Then
                ' For envelope letters - it is possible that we should have no validation errors 
                ' because data may not be in the one table in this example - as is generated by one of the subreports ie (financial summary)
                ValidationErrorsList.Clear()

            End If

        End Using
        Return ValidationErrorsList
    End Function

    '****
    '* Validate if the Repeat section is placed before the Data tag - Updated Case 7210 - Task 43 - 27/07/10
    '* Done - Message definations screen - After the Body Master tag data entry.
    '**** 
    Public Function ValidateRepeatSection() As FENSALIXBrokenRulesList
        Dim ValidationErrorsList As New FENSALIXBrokenRulesList()

        Dim CollectionOfDataTags As List(Of FENSALIXTagLocation) = m_MainMessageParser.GetLocationsOfTags(GetMessageBodyText(), "Data")
        Dim CollectionOfNextRecordTags As List(Of FENSALIXTagLocation) = m_MainMessageParser.GetLocationsOfTags(GetMessageBodyText(), "cmd.nextrecord")
        If CollectionOfDataTags.Count = 0 AndAlso CollectionOfNextRecordTags.Count > 0 Then
            ValidationErrorsList.Add("No Data tag is placed after Nextrecord command tag." + vbNewLine + "NOTE:This is a warning to help ensure the next record command isn't hiding data rows in your message/report layout", EnforcementLevel.WarningEnforcement)
        ElseIf CollectionOfDataTags.Count > 0 AndAlso CollectionOfNextRecordTags.Count > 0 AndAlso _
         CollectionOfDataTags(CollectionOfDataTags.Count - 1).EndPosition < CollectionOfNextRecordTags(CollectionOfNextRecordTags.Count - 1).EndPosition Then
            ValidationErrorsList.Add("No Data tag is placed after Nextrecord command tag." + vbNewLine + "NOTE: This is a warning to help ensure the next record command isn't hiding data rows in your message/report layout", EnforcementLevel.WarningEnforcement)
        End If

        Return ValidationErrorsList
    End Function

    ''' <summary>
    ''' SetErrorMessageToRow
    ''' </summary>
    ''' <param name="dRow"></param>
    ''' <param name="ErrMessage"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub SetErrorMessageToRow(ByVal dRow As FENSALIXDataRow, ByVal ErrMessage As String)

    End Sub

    '****
    '* TriggerCreateMessagesPendingTask()
    '*
    '* why: After a batch has been committed, perform the user selection for the 
    '* selection of message due date from the prompt.  Through the use of due date
    '* and having a report saved & loaded to save against we need what should have been 
    '* a user control to follow the user through a number of FENSALIXPrompts.
    '*
    '* Reported: 08 August 2005
    '****
    Public Overridable Sub ExecuteMessageSendingTask(ByVal MessageSendDueDate As Date)
        ' Pending orders are not created for Envelopes and so only the main body is processed
        Try

            '*** Send all pending rests.
            ' Update Status and Due Date of Pending Task.
            UpdatePendingMessageStatusAndDueDates(MessageSendDueDate)

        Catch ex As Exception
            ' Clear Pending Reports
            ClearAllPendingMessages()
            ' Throw without an argument rethrows the original exception with its stack trace.
            ' The pending messages have already been deleted and the result lists reset by
            ' then.
            Throw
        End Try
    End Sub
#End Region

#Region "Especially in the ECM space, we need to be able to update the due date for pending messages"

    ''' <summary>
    ''' UpdatePendingMessageStatusAndDueDates - updates new messages to the required pending status & due date - after saving the messages.
    ''' </summary>
    Public Overridable Sub UpdatePendingMessageStatusAndDueDates(ByVal DueDate As Date)
        ' always try to delete the Message entries - even after successful processing of the messages
        ' - as we will delete these entries to stop the widening of the message reporting and email sending clauses
        If PendingID <> Guid.Empty Then

            ' Update the pending order to the to-be-queried status and include the due date
            UpdatePendingMessageStatusAndDueDatesCore(DueDate)

            ' This runs only after the core status update has succeeded.
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me).TableAdapter.ClearPendingID(PendingID)
        End If


    End Sub

#End Region

#Region "Especially in the ECM space, we need to be able to discard pending messages"

    '****
    '* ClearAllPendingMessages
    '*
    '* Why: Check the Pending ID is populated before the delete clause is called
    '* Current test to ensure it is populated and no delete occurs while ID is empty
    '*
    '* Reported: 21 July 2006
    '****
    ' Remove all pending reports
    Public Overridable Sub ClearAllPendingMessages()
        '****
        '* ONLY continue if a pendingID is actually set.
        '* Ie. Some reports need the pending case to be manually generated.
        ' This will be set from ScheduleTaskSenderTemplate - but we can also hook it
        ' up to database trigger at a later date
        '****
        If m_PendingID <> Guid.Empty Then

            ' Delete Messages
            ClearAllPendingMessagesCore(PendingID)

            ' Delete Pending Data
            ' Don't try to delete message data on lower version DB Messages don't exist.
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me).TableAdapter.DeletePendingMessagesData(PendingID)
        End If

        ' This runs even when there was no pending ID. A second call therefore clears the
        ' lists again but touches no database rows.
        ResetMessageProcessingData()

    End Sub

#End Region

#Region "Especially in the ECM space, we need to be able to give details to the user about error messages found"

    Public Overridable Function GetWarningsForMessagesNotSent() _
            As String

        Dim strOutput As String = ""

        ' report the number of messages that couldn't be processed
        If KeyValuesNotProcessed.Count > 0 Then
            ' For example, two failed keys give "WARNING: 2 messages could not be processed."
            ' When there are no failures and no broken rules, the result is an empty string.
            strOutput = "WARNING: " & KeyValuesNotProcessed.Count.ToString & " messages could not be processed."
        End If

        ' Summarise the broken tules at this layer
        Dim strBrokenRulesText As String = ReasonsMessagesNotSent.SummariseBrokenRules.GetBrokenRulesText()

        ' merge the broken rules error text with any other error text
        If Len(strBrokenRulesText) > 0 Then
            If Len(strOutput) > 0 Then
                strOutput &= vbNewLine
            End If
            strOutput &= "WARNING GENERATING MESSAGES: " & Environment.NewLine & strBrokenRulesText
        End If

        Return strOutput

    End Function

#End Region


End Class
