' Final step of the message-sending wizard: it reports the outcome of the send and offers
' follow-up actions on the messages that were sent. On first arrival it locks navigation so only
' Finish is enabled. It then shows either the broken sending rules or a summary of sent and
' processed counts for the report's channel (document, email, SMS, notification, envelope or
' Teams), followed by any warnings. The explorer, Print and Preview buttons all work from the
' hosting wizard's MessageWriter.SentMessageIDValues and the first item of
' ReportDefinition.Report. The explorer button opens a modal explorer filtered to the sent IDs,
' while Print and Preview export the sent documents to files and print or open them.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataFactory
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXModule
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXModule.FENSALIXBaseModuleRoutines



''' <summary>
''' Step control hosted by FENSALIXMessageSender; it reads SendingRules, MessageWriter and
''' ReportDefinition from that wizard and keeps no send state of its own beyond the arrival flag.
''' </summary>
Public Class FENSALIXMessageSenderStep_FinalStep
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Set at the end of the first full arrival so later arrivals skip the whole setup; otherwise
    ''' the success, error and warning lines would be appended to the panel again and the button
    ''' states reset. If an exception is thrown before the flag is set, the next arrival runs the
    ''' setup again.
    ''' </summary>
    Private m_AlreadyArrivedAtStep As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' CType throws if the hosting wizard is not a FENSALIXMessageSender, so this step only works
    ''' inside that wizard.
    ''' </summary>
    Public Overloads ReadOnly Property MyWizard() As FENSALIXMessageSender
        Get
            Return CType(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property

    ''' <summary>
    ''' Runs the one-time setup for this step: it sets button states and icons, then fills
    ''' FensalixErrorPanelErrors with either the broken sending rules or a channel-specific summary
    ''' plus warnings.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        If Not Me.m_AlreadyArrivedAtStep Then
            'userControl has just moved to this step
            'go and do what is required for this step at this point in time

            With Me.MyWizard

                ' Finish is the only enabled way out; disabling Previous matches the
                ' backward-navigation rule added in OnWizardValidateStep.
                .btnNext.Enabled = False
                .btnFinish.Enabled = True
                .btnCancel.Enabled = False
                .btnPrevious.Enabled = False

                ' Icons are assigned before the channel branch so the envelope case can replace
                ' the explorer icon afterwards.
                Me.btnPrint.Image = BrivaBexResourcesLibrary.Print
                Me.btnPreview.Image = BrivaBexResourcesLibrary.PrintPreview
                Me.btnMsgExplorer.Image = BrivaBexResourcesLibrary.MessageEmail


                ' When any sending rule is broken, the summary, the warnings and the Print/Preview
                ' visibility changes are all skipped, so those buttons keep their designer
                ' visibility.
                If Not .SendingRules.IsAllValid Then
                    'we had a problem somewhere when sending so display messages
                    Me.FensalixErrorPanelErrors.ClearAllErrors()
                    ' The header goes in after ClearAllErrors so the broken rules added next
                    ' appear beneath it.
                    Me.FensalixErrorPanelErrors.AddErrorLine("The following error(s) occurred whilst sending message", FENSALIXErrorPanel.FENSALIXErrorPanelErrorType.TypeError)
                    Me.FensalixErrorPanelErrors.AddBrokenRulesToList(.SendingRules, False)
                Else
                    'Everything seems to be ok.
                    'display wizard information
                    Dim CountOfMessagesProcessed As Integer = .MessageWriter.CountOfMessagesProcessed
                    Dim CountOfMessagesSent As Integer = .MessageWriter.CountOfMessagesSent
                    Dim CountOfMessagesAsString As String = CountOfMessagesSent.ToString

                    ' Builds the count text: with 5 processed and 5 sent it is "5"; with 10
                    ' processed and 7 sent it is "7 (of 10 processed)".
                    If CountOfMessagesProcessed = CountOfMessagesSent Then
                        CountOfMessagesAsString = CountOfMessagesSent.ToString
                    Else
                        CountOfMessagesAsString = CountOfMessagesSent.ToString & " (of " & CountOfMessagesProcessed.ToString & " processed)"
                    End If

                    Dim strMessage As New System.Text.StringBuilder()
                    Dim strMessageWarning As String
                    ' Only the first report item decides the channel and the wording.
                    With .ReportDefinition.Report.Item(0)
                        ' With nothing processed, no text is built and the Print/Preview
                        ' visibility is left unchanged.
                        If CountOfMessagesProcessed > 0 Then
                            ' The flags are tested in a fixed order and the first true one wins;
                            ' GetValueOrDefault treats a Nothing flag as False, and when no flag
                            ' is true the message stays empty.
                            If .IsDocument.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " documents are successfully stored and ready to be printed " _
                                                         & "(Status: Pending).")
                                strMessage.AppendLine("To print the documents now, use either the Print/Preview button or the message explorer button")
                                strMessage.AppendLine()
                                ' Documents are the only channel that shows Print and Preview;
                                ' every other channel branch hides them, and the notification
                                ' branch also adds no explorer hint.
                                Me.btnPrint.Visible = True
                                Me.btnPreview.Visible = True
                            ElseIf .IsEmail.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " emails are successfully stored and will now be sent " _
                                                         & "automatically by the system.")
                                strMessage.AppendLine("To view the status of each email message use the message explorer")

                                Me.btnPrint.Visible = False
                                Me.btnPreview.Visible = False
                            ElseIf .IsSMS.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " sms messages are successfully stored and will now be sent " _
                                                         & "automatically by the system.")
                                strMessage.AppendLine("To view the status of each SMS message use the message explorer")

                                Me.btnPrint.Visible = False
                                Me.btnPreview.Visible = False
                            ElseIf .IsNotification.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " Notification messages have successfully been sent " _
                                                         & "to users in the system.")

                                Me.btnPrint.Visible = False
                                Me.btnPreview.Visible = False
                            ElseIf .IsEnvelope.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " envelopes are successfully stored and will now be sent " _
                                                         & "automatically by the system.")
                                strMessage.AppendLine("To view the status of each envelope message use the message explorer")

                                Me.btnPrint.Visible = False
                                Me.btnPreview.Visible = False

                                ' Envelopes replace the explorer button icon that was set above.
                                Me.btnMsgExplorer.Image = BrivaBexResourcesLibrary.Envelope

                            ElseIf .IsTeams.GetValueOrDefault Then
                                strMessage.AppendLine("All " & CountOfMessagesAsString & " Teams messages are successfully stored and will now be sent " _
                                                         & "automatically by the system.")
                                strMessage.AppendLine("To view the status of each Teams message use the message explorer")

                                Me.btnPrint.Visible = False
                                Me.btnPreview.Visible = False
                            End If
                        End If

                    End With

                    ' The severity depends only on the sent count. For example, 3 processed and 0
                    ' sent gives "All 0 (of 3 processed) ..." shown as an error, while any sent
                    ' message makes the line a success.
                    If CountOfMessagesSent > 0 Then
                        Me.FensalixErrorPanelErrors.AddErrorLine(strMessage.ToString, FENSALIXErrorPanel.FENSALIXErrorPanelErrorType.TypeSuccess)
                    Else
                        Me.FensalixErrorPanelErrors.AddErrorLine(strMessage.ToString, FENSALIXErrorPanel.FENSALIXErrorPanelErrorType.TypeError)
                    End If

                    ' Warnings about unsent messages are added as a separate warning line; VB's
                    ' Len returns 0 for both Nothing and an empty string, so no line is added in
                    ' either case.
                    strMessageWarning = .MessageWriter.GetWarningsForMessagesNotSent()
                    If Len(strMessageWarning) > 0 Then
                        Me.FensalixErrorPanelErrors.AddErrorLine(strMessageWarning, FENSALIXErrorPanel.FENSALIXErrorPanelErrorType.TypeWarning)
                    End If
                End If

            End With

            Me.m_AlreadyArrivedAtStep = True

        End If

    End Sub

    ''' <summary>
    ''' Adds a warning-level broken rule when the user tries to move backward; any other direction
    ''' adds nothing.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        If e.Direction = NavigationDirection.Backward Then
            'disallow the back button on the last step
            e.BrokenRules.Add("Cannot go back, you are on the last step.", EnforcementLevel.WarningEnforcement)
        End If

    End Sub

    Private Sub btnMsgExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgExplorer.Click
        LaunchMsgExplorer()
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the sent message IDs, for example two GUIDs give
    ''' "guid1,guid2". It then picks the report format from the first report item's flags and, when
    ''' the list is not empty, creates a view over the matching table filtered to those IDs with
    ''' OperatorInList. With no sent IDs, a_dataView stays Nothing and the explorer is initialised
    ''' without a view.
    ''' </summary>
    Private Sub LaunchMsgExplorer()
        'Open the message explorer
        Dim ctlForm As FENSALIXMessageExplorer
        Dim ctlReportFormat As ReportFormat
        Dim a_dataView As FENSALIXDataViewDataSet = Nothing

        '#7837 Update.
        'display the list of email ids
        Dim EmailID As Guid
        Dim EmailIdList As New System.Text.StringBuilder

        ' Despite its name, EmailIdList holds the sent IDs for every channel; it is matched
        ' against the ID column of whichever table the channel selects below.
        For Each EmailID In Me.MyWizard.MessageWriter.SentMessageIDValues
            If EmailIdList.Length > 0 Then
                EmailIdList.Append(",")
            End If
            EmailIdList.Append(EmailID.ToString)
        Next


        With Me.MyWizard.ReportDefinition.Report.Item(0)
            ' Here the flags are tested with HasValue AndAlso Value, which, like
            ' GetValueOrDefault, counts Nothing as False; email is checked before document in this
            ' chain.
            If .IsEmail.HasValue AndAlso .IsEmail.Value Then
                ctlReportFormat = ReportFormat.Email
                If EmailIdList.Length > 0 Then
                    Dim a_EmailDataTable As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_EmailDataTable)
                    a_dataView.Filters.SetColumnFilter(a_EmailDataTable.EmailIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                End If

            ElseIf .IsDocument.HasValue AndAlso .IsDocument.Value Then
                ctlReportFormat = ReportFormat.Document
                If EmailIdList.Length > 0 Then
                    Dim a_DocumentDataTable As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_DocumentDataTable)
                    a_dataView.Filters.SetColumnFilter(a_DocumentDataTable.DocumentIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                    ' Only the document view gets a sort order, ascending by row description; the
                    ' other channels keep the view's default order.
                    a_dataView.SortOrders.SetColumnsSortOrder(SortDirection.ascending, a_DocumentDataTable.RowDescriptionColumn)
                End If

            ElseIf .IsSMS.HasValue AndAlso .IsSMS.Value Then
                ctlReportFormat = ReportFormat.SMS
                If EmailIdList.Length > 0 Then
                    Dim a_SMSDataTable As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_SMSDataTable)
                    a_dataView.Filters.SetColumnFilter(a_SMSDataTable.SMSIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                End If

            ElseIf .IsNotification.HasValue AndAlso .IsNotification.Value Then
                ctlReportFormat = ReportFormat.Notification
                If EmailIdList.Length > 0 Then
                    Dim a_NotificationDataTable As FENSALIX_NotificationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NotificationDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_NotificationDataTable)
                    a_dataView.Filters.SetColumnFilter(a_NotificationDataTable.NotificationIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                End If

            ElseIf .IsEnvelope.HasValue AndAlso .IsEnvelope.Value Then
                ctlReportFormat = ReportFormat.Envelope
                If EmailIdList.Length > 0 Then
                    Dim a_EnvelopeDataTable As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_EnvelopeDataTable)
                    a_dataView.Filters.SetColumnFilter(a_EnvelopeDataTable.EnvelopeIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                End If

            ElseIf .IsTeams.HasValue AndAlso .IsTeams.Value Then
                ctlReportFormat = ReportFormat.Teams
                If EmailIdList.Length > 0 Then
                    Dim a_TeamsMessageDataTable As FENSALIX_TeamsMessageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)
                    a_dataView = FENSALIXDataViewDataSet.CreateDataView(a_TeamsMessageDataTable)
                    a_dataView.Filters.SetColumnFilter(a_TeamsMessageDataTable.TeamsMessageIDColumn, EmailIdList.ToString, FilterOperator.OperatorInList)
                End If
            End If


        End With

        ' The explorer receives the chosen format, the first report's name and the filtered view,
        ' which may be Nothing.
        ctlForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageExplorer)(Me)
        ctlForm.Initialise(ctlReportFormat, Me.MyWizard.ReportDefinition.Report.Item(0).ReportName, a_dataView)

        ' ContextType is set before the form is opened.
        ctlForm.ContextType = ContextType.IgnoreMeImNotHere
        ' The explorer is opened modally with the wizard as its owner, so the step waits until the
        ' explorer is closed.
        FENSALIXFormOpener.OpenFormModal(ctlForm, Me.MyWizard)
    End Sub

    ''' <summary>
    ''' Shared handler for Print and Preview; the sender tells the two buttons apart. It does
    ''' nothing unless at least one message was sent and the first report is a document report. It
    ''' loads only the sent documents, saves them to files, and then opens each file for Preview or
    ''' prints it for Print.
    ''' </summary>
    Private Sub PrintPreview_Click( _
     ByVal sender As Object, _
     ByVal e As System.EventArgs) _
Handles btnPreview.Click, btnPrint.Click

        ' CType throws if this handler is ever wired to a control that is not a UIButton.
        Dim Sender_button As Janus.Windows.EditControls.UIButton = CType(sender, Janus.Windows.EditControls.UIButton)

        If Me.MyWizard.MessageWriter.SentMessageIDValues.Count > 0 Then
            'only carry on if we have something to do.
            With Me.MyWizard.ReportDefinition.Report.Item(0)
                ' Only document reports can be printed, matching the arrival logic that shows
                ' these buttons only for documents.
                If .IsDocument.GetValueOrDefault Then

                    'DO the printing here
                    Dim strtemp As New System.Text.StringBuilder
                    Dim gidTemp As Guid
                    ' The same comma-separated ID list format used by the explorer filter is built
                    ' here for the document ID filter.
                    For Each gidTemp In Me.MyWizard.MessageWriter.SentMessageIDValues
                        If strtemp.Length > 0 Then
                            strtemp.Append(",")
                        End If
                        strtemp.Append(gidTemp.ToString)
                    Next

                    ' Need to run a query to get a datatable of the message details. Start in the datafactory.
                    Dim a_DocumentDataTable As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
                    ' The view defines which columns, filter and sort the following Load call
                    ' uses, so the rows fetched are limited to the sent documents.
                    Dim a_DocumentDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(a_DocumentDataTable)

                    ' Initialise a dataview. (A subset of the table)
                    a_DocumentDataView.Columns.EnsureColumnsAreSelected(True, True, _
                                                                        a_DocumentDataTable.DocumentIDColumn, _
                                                                        a_DocumentDataTable.DocumentStatusIDColumn, _
                                                                        a_DocumentDataTable.BodyFormatIDColumn)

                    a_DocumentDataView.Columns.EnsureColumnsAreSelected(False, False, _
                                                                        a_DocumentDataTable.RowDescriptionColumn, _
                                                                        a_DocumentDataTable.PrintedDateColumn, _
                                                                        a_DocumentDataTable.DueDateColumn, _
                                                                        a_DocumentDataTable.CreatedByColumn, _
                                                                        a_DocumentDataTable.ReportIDColumn)

                    ' Add in some filters. We want to filter to just the documents that have been selected for printing.
                    a_DocumentDataView.Filters.SetColumnFilter(a_DocumentDataTable.DocumentIDColumn, strtemp.ToString, FilterOperator.OperatorInList)

                    ' Make sure they are in the order of original list 
                    a_DocumentDataView.SortOrders.SetColumnSortOrder(SortDirection.ascending, a_DocumentDataTable.CreatedDateColumn)

                    ' Now attempt to load the entire table (will do it according to the dataview - save lots of server/network hits).
                    a_DocumentDataTable.TableAdapter.Load(a_DocumentDataTable, a_DocumentDataView)

                    ' BodyColumn is not in either column selection above; this flag is set on it
                    ' after the view-limited load and before the table is passed on for export.
                    a_DocumentDataTable.BodyColumn.IsColumnLoadedIgnore = True

                    ' Next, export the document(s) to their own file(s)
                    Dim Filenames() As String = FENSALIXDocumentLibrary.SaveDocumentsToFiles(a_DocumentDataTable)

                    ' One file is handled per name returned by the export. Preview opens each
                    ' file, and Print prints each one.
                    For Each FileName_loopVariable As String In Filenames
                        Dim FileName As String = FileName_loopVariable
                        If Sender_button Is btnPreview Then
                            FENSALIXShellLibrary.OpenFile(FileName)
                        Else

                            ' A print failure is caught per file, so the loop goes on to the
                            ' remaining files.
                            Try
                                FENSALIXShellLibrary.PrintFile(FileName)
                            Catch ex As Exception
                                ' The cannot-print message returns a Boolean; when it is True, the
                                ' file is opened instead of printed.
                                If FENSALIXShellLibrary.ShowCannotPrintMessage(ex, Me.FindForm(), Me.btnPrint) Then
                                    FENSALIXShellLibrary.OpenFile(FileName)
                                End If

                            End Try


                        End If
                    Next

                End If
            End With


        End If
    End Sub

End Class
