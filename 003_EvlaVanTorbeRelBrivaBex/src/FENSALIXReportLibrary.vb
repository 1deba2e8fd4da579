' Shared helpers send a report or message definition to preview, print, export, document
' generation or message sending, and provide toolbar, zoom, template and lookup utilities. In the
' document-message flow, GenerateDocumentMessageToFiles builds a message writer and loads its
' data. It then asks ConfirmSizeAndAmountOfMessages whether to go on, based on the two shared
' thresholds, processes the messages, reloads the document rows they produced and saves them to
' files. QuickPrintDocumentMessage and QuickPreviewDocumentMessage consume those file paths. The
' preview and print overloads that take no format choose one from flags on the first report row
' and delegate to the overload that takes a format. The thresholds and the cached cross-database
' linking flag are shared state for the whole process.
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Has only shared members and keeps no per-instance state, so every caller in the process sees the
''' same thresholds and the same cached linking flag.
''' </summary>
Public Class FENSALIXReportLibrary

    ''' <summary>
    ''' Message count above which ConfirmSizeAndAmountOfMessages asks the user before generating;
    ''' the test is strictly greater, so exactly 100 messages does not prompt on count alone.
    ''' </summary>
    Private Shared m_intMessageCountGenerateWarningThreshold As Integer = 100
    ''' <summary>
    ''' Estimated total size above which the prompt is shown and a large-size warning line is added;
    ''' it is compared as a Long against the writer's EstimatedTotalSizeOfMessages.
    ''' </summary>
    Private Shared m_intMessageSizeGenerateWarningThreshold As Integer = 50000000

    ''' <summary>
    ''' Writes to the shared field, so a new value affects every later confirmation in the process,
    ''' not only the caller that set it.
    ''' </summary>
    Public Shared Property MessageCountGenerateWarningThreshold As Integer
        Get
            Return m_intMessageCountGenerateWarningThreshold
        End Get
        Set(ByVal value As Integer)
            m_intMessageCountGenerateWarningThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Shared like the count threshold; lowering it makes both the prompt and the extra warning
    ''' line appear for smaller batches.
    ''' </summary>
    Public Shared Property MessageSizeGenerateWarningThreshold As Integer
        Get
            Return m_intMessageSizeGenerateWarningThreshold
        End Get
        Set(ByVal value As Integer)
            m_intMessageSizeGenerateWarningThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Works on copies of both views, adding default columns and hiding any columns the report
    ''' marks as hidden. It then passes the definition and the copies to a message sender form
    ''' opened modally, so the call returns only after that form closes.
    ''' </summary>
    Public Shared Sub SendMessage(ByVal MessageDefinition As FENSALIXReportDataSet, _
                                  ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                  ByVal ParentForm As CCCbaseForm)

        ' All three inputs are checked up front, so a missing definition or view fails here,
        ' before any copy is made or any form is created.
        FENSALIXCheck.CheckNotNothing(MessageDefinition, "ReportDefinition")
        FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
        FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

        Dim View As FENSALIXDataViewDataSet = Nothing
        Dim ViewLinkFromParent As FENSALIXDataViewDataSet = Nothing


        If UserViewForReport IsNot Nothing Then
            ' Copying leaves the caller's view unchanged when default columns are added and hidden
            ' columns are marked.
            View = UserViewForReport.Copy
            View.Columns.AddDefaultColumns()
            View.MarkAnyHiddenReportColumnsAsNotVisible(MessageDefinition)
        Else
            View = MessageDefinition.CreateDefaultUserViewForReport(False)
        End If

        If UserViewForReportDataSource IsNot Nothing Then
            ViewLinkFromParent = UserViewForReportDataSource.Copy
        Else
            ViewLinkFromParent = MessageDefinition.CreateDefaultUserViewForReportDataSource()
        End If

        ' Now call message sender class

        Dim MessageSender As FENSALIXMessageSender = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSender)(Nothing)

        ' The sender must be initialised before it is shown, so that the form has the definition
        ' and both views when it opens.
        MessageSender.InitialiseMessageSender(MessageDefinition, View, ViewLinkFromParent)

        ' When no caller form is given, the application's main form becomes the owner of the modal
        ' dialog.
        If ParentForm IsNot Nothing Then
            FENSALIXFormOpener.OpenFormModal(MessageSender, ParentForm)
        Else
            FENSALIXFormOpener.OpenFormModal(MessageSender, BrivaBexLibrary.MainForm)
        End If

    End Sub


    ''' <summary>
    ''' Generates the document files, then sends each one to the shell printer in the order
    ''' returned. A failure on one file does not stop the loop: the user is asked what to do, the
    ''' file is opened instead if they agree, and the next file is tried. Nothing is printed when
    ''' generation returns Nothing or an empty array.
    ''' </summary>
    Public Shared Sub QuickPrintDocumentMessage(ByVal MessageDefinition As FENSALIXReportDataSet, _
                                      ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                      ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                      ByVal ctl As Control)


        Dim SavedDocumentFilePaths() As String = GenerateDocumentMessageToFiles(MessageDefinition,
                                                                                UserViewForReport,
                                                                                UserViewForReportDataSource,
                                                                                ctl)
        If SavedDocumentFilePaths IsNot Nothing AndAlso SavedDocumentFilePaths.Length > 0 Then
            ' Print Files
            For Each DocumentFilePath As String In SavedDocumentFilePaths
                Try
                    ' Printing goes through the shell, so the application registered for the file
                    ' type does the printing.
                    FENSALIXShellLibrary.PrintFile(DocumentFilePath)
                Catch ex As Exception
                    ' Print Failed so ask the user what to do
                    If FENSALIXShellLibrary.ShowCannotPrintMessage(ex, ctl.FindForm, ctl) Then
                        ' Opening the file with the shell lets the user handle the document
                        ' themselves after the direct print failed.
                        FENSALIXShellLibrary.OpenFile(DocumentFilePath)
                    End If
                End Try

            Next

        End If

    End Sub

    ''' <summary>
    ''' Runs the same generation as QuickPrintDocumentMessage but opens each saved file with the
    ''' shell instead of printing it; if three messages were sent, three files open in the order set
    ''' by the comparer.
    ''' </summary>
    Public Shared Sub QuickPreviewDocumentMessage(ByVal MessageDefinition As FENSALIXReportDataSet, _
                                      ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                      ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                      ByVal ctl As Control)

        Dim SavedDocumentFilePaths() As String = GenerateDocumentMessageToFiles(MessageDefinition,
                                                                                UserViewForReport,
                                                                                UserViewForReportDataSource,
                                                                                ctl)
        If SavedDocumentFilePaths IsNot Nothing AndAlso SavedDocumentFilePaths.Length > 0 Then
            For Each DocumentFilePath As String In SavedDocumentFilePaths
                FENSALIXShellLibrary.OpenFile(DocumentFilePath)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole document-message pipeline: views are prepared, the writer is initialised and
    ''' loaded, the user confirms size and count, messages are processed and their statuses updated,
    ''' and the resulting document rows are reloaded and saved to files. It returns the saved paths,
    ''' or Nothing if the user declines or no message was sent.
    ''' </summary>
    Public Shared Function GenerateDocumentMessageToFiles(ByVal MessageDefinition As FENSALIXReportDataSet, _
                                      ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                      ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                      ByVal ctl As Control) As String()

        FENSALIXCheck.CheckNotNothing(MessageDefinition, "ReportDefinition")
        FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
        FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

        ' DataSet refers to the same object as MessageDefinition, not a copy, so making it
        ' editable and initialising the writer both act on the caller's definition.
        Dim DataSet As FENSALIXReportDataSet = MessageDefinition

        ' Make DataSet Editable
        FENSALIXDataSetLibrary.MakeDataSetEditable(DataSet)

        Dim DataSource As FENSALIXDataViewDataSet = Nothing
        Dim ViewLinkFromParent As FENSALIXDataViewDataSet = Nothing

        ' The form is found from ctl only to show a wait cursor; with no control, or a control not
        ' on a form, the cursor is left alone.
        Dim frm As Form = Nothing
        If ctl IsNot Nothing Then
            frm = ctl.FindForm
        End If
        If frm IsNot Nothing Then
            frm.Cursor = Cursors.WaitCursor
        End If

        ' The Finally block resets the cursor on every exit, including the early Return Nothing
        ' paths and rethrown exceptions.
        Try

            If UserViewForReport IsNot Nothing Then
                ' Copying keeps the caller's view unchanged when default columns are added to it.
                DataSource = UserViewForReport.Copy
                DataSource.Columns.AddDefaultColumns()
            Else
                DataSet.CreateDefaultUserViewForReport(False)
            End If

            If UserViewForReportDataSource IsNot Nothing Then
                ' The data-source view is copied for the same reason, so the writer never alters
                ' the caller's instance.
                ViewLinkFromParent = UserViewForReportDataSource.Copy
            Else
                ViewLinkFromParent = DataSet.CreateDefaultUserViewForReportDataSource()
            End If

            ' now create message procesing object
            ' Now do the preview
            Dim MessageWriter As CCCbaseMessageWriter = FENSALIXMessageLibrary.CreateMessageWriter(DataSet)

            ' Initialise and Load data chunks
            With MessageWriter
                ' Initialisation must come before LoadDataForProcessing, and loading must come
                ' before the confirmation, because the prompt reads the message count and
                ' estimated size from the loaded data.
                .InitialiseForProcessing(DataSet, DataSource, ViewLinkFromParent)
                .LoadDataForProcessing()

                ' See if user wants to proceed
                If ConfirmSizeAndAmountOfMessages(MessageWriter, ctl) = False Then
                    ' Declining returns before ProcessMessages, so no message is processed and no
                    ' status or due date changes.
                    Return Nothing
                End If

                ' Then do the real work

                If frm IsNot Nothing Then
                    ' The wait cursor is set again after the confirmation dialog so that it shows
                    ' during the long processing step.
                    frm.Cursor = Cursors.WaitCursor
                End If
                ' Messages are processed under the current user's name; statuses and due dates are
                ' then updated with one timestamp taken from FENSALIXDateTimeLibrary.Now.
                .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                .UpdatePendingMessageStatusAndDueDates(FENSALIXDateTimeLibrary.Now)
            End With

            ' Only IDs the writer reports as sent become files; if none were sent, the method
            ' returns Nothing rather than an empty array.
            If MessageWriter.SentMessageIDValues.Count > 0 Then
                ' Builds the comma-separated ID list for the in-list filter; for IDs A then B the
                ' text becomes "A,B", with a comma only before the second and later items and none
                ' at the end.
                Dim strbld As New StringBuilder

                For Each DocumentID As Guid In MessageWriter.SentMessageIDValues
                    If strbld.Length > 0 Then
                        strbld.Append(",")
                    End If
                    strbld.Append(DocumentID.ToString)
                Next

                ' A new document table is loaded from storage and limited to the sent IDs, so the
                ' saved files reflect the rows as ProcessMessages stored them.
                Dim NewDocumentTable As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()
                Dim NewDocumentView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(NewDocumentTable)
                NewDocumentView.Columns.EnsureColumnsAreSelected(True, True, _
                                                                 NewDocumentTable.DocumentIDColumn, _
                                                                 NewDocumentTable.DocumentStatusIDColumn, _
                                                                 NewDocumentTable.BodyFormatIDColumn)
                NewDocumentView.Columns.EnsureColumnsAreSelected(False, False, _
                                                                 NewDocumentTable.RowDescriptionColumn, _
                                                                 NewDocumentTable.PrintedDateColumn, _
                                                                 NewDocumentTable.DueDateColumn, _
                                                                 NewDocumentTable.CreatedByColumn, _
                                                                 NewDocumentTable.ReportIDColumn)
                ' The in-list operator matches every ID in the comma-separated string, so one load
                ' brings back all sent documents.
                NewDocumentView.Filters.SetColumnFilter(NewDocumentTable.DocumentIDColumn, strbld.ToString, FilterOperator.OperatorInList)
                NewDocumentTable.TableAdapter.Load(NewDocumentTable, NewDocumentView)
                NewDocumentTable.BodyColumn.IsColumnLoadedIgnore = True
                ' Rows are ordered by FENSALIXCompareDocumentRowStrings before saving, so the
                ' returned paths, and therefore the print and open order, follow that
                ' comparer.
                Return FENSALIXDocumentLibrary.SaveDocumentsToFiles(NewDocumentTable.OrderBy(Function(DocRow As FENSALIX_DocumentRow) DocRow, _
                                                                                        FENSALIXObjectFactory.CreateObject(Of FENSALIXCompareDocumentRowStrings)()))
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' A bare Throw rethrows the exception with its original stack trace, after the Finally
            ' block has reset the cursor.
            Throw
        Finally
            If frm IsNot Nothing Then
                frm.Cursor = Cursors.Default
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks if any warning thresholds surpassed in terms of number and total size of nessages about to be generated
    ''' </summary>
    ''' <param name="MessageWriter"></param>
    ''' <returns>TRUE if user wants to proceiend with generation, FALSE otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function ConfirmSizeAndAmountOfMessages(ByVal MessageWriter As CCCbaseMessageWriter, ByVal ctlForMessageBox As Control) As Boolean
        ' Reads the message count and estimated size and compares each against its threshold. For
        ' example, 150 messages at 10,000,000 prompts without the warning line, 20 messages at
        ' 60,000,000 prompts with it, and 100 messages at exactly 50,000,000 returns True with no
        ' prompt.
        With MessageWriter
            Dim intActualMessageCount As Integer = .Data.MessageCount
            Dim longActualEstimatedSize As Long = 0

            ' If the size estimate overflows, it is treated as Long.MaxValue, which is always
            ' above the size threshold, so the user is prompted with the large-size warning rather
            ' than the call failing; other exceptions propagate.
            Try
                longActualEstimatedSize = .EstimatedTotalSizeOfMessages
            Catch ex As OverflowException
                longActualEstimatedSize = Long.MaxValue
            Catch ex As Exception
                Throw
            End Try

            ' Either threshold on its own is enough to trigger the question; the warning line
            ' depends only on the size test.
            If intActualMessageCount > MessageCountGenerateWarningThreshold OrElse _
                    longActualEstimatedSize > MessageSizeGenerateWarningThreshold Then
                Dim strMessage As String

                ' The size is formatted by GetFileSizeAsText for display, while the count is shown
                ' as a plain number.
                strMessage = "You are about to generate " & CStr(intActualMessageCount) & " messages with a estimated total size of " & FENSALIXStringLibrary.GetFileSizeAsText(longActualEstimatedSize) & ", this may take some time."
                If longActualEstimatedSize > MessageSizeGenerateWarningThreshold Then
                    strMessage &= vbNewLine & "WARNING: This large size could cause problems generating and storing the document."
                End If
                strMessage &= vbNewLine & "Are you sure you want to continue?"
                ' The answer to the question is returned directly; True lets
                ' GenerateDocumentMessageToFiles go on to processing.
                Return FENSALIXMessagePresentation.ShowAskQuestion(strMessage, "Confirm generate messages", Nothing, ctlForMessageBox)
            Else
                Return True
            End If
        End With

    End Function


    ''' <summary>
    ''' Chooses a viewer by format. Standard, Nothing and SQL Report Services sources open the
    ''' grid-based report viewer on copies of the views, other sources open the external viewer, and
    ''' the document format is generated to a temporary file and opened with the shell.
    ''' </summary>
    Public Shared Sub PreviewReport(ByVal ReportDefinition As FENSALIXReportDataSet, _
                                    ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                    ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                    ByVal ParentForm As CCCbaseForm, _
                                    ByVal Format As ReportFormat, _
                                    ByVal PreventDefaultViewsLoading As Boolean)


        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        Dim View As FENSALIXDataViewDataSet = Nothing
        Dim ViewLinkFromParent As FENSALIXDataViewDataSet = Nothing

        Select Case Format

            Case ReportFormat.Paper, ReportFormat.Grid, ReportFormat.Chart, ReportFormat.Export
                ' A report with no source ID set takes the same path as a standard report.
                If ReportDefinition.ReportRow.ReportSourceID Is Nothing OrElse _
                    ReportDefinition.ReportRow.ReportSourceID = ReportSource.Standard OrElse _
                    ReportDefinition.ReportRow.ReportSourceID = ReportSource.SQLReportServices OrElse _
                    ReportDefinition.ReportRow.ReportSourceID = ReportSource.SQLReportServices Then

                    FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
                    FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

                    ' Code here to do preview using a grid data source
                    Dim mainView As FENSALIXDataViewDataSet = UserViewForReport.Copy
                    ' Both views are copied, so locking filters and adding columns in the viewer
                    ' does not alter the caller's views.
                    Dim mainReportSource As FENSALIXDataViewDataSet = UserViewForReportDataSource.Copy

                    ' Filters under the main data-source link row are made read-only, so the key
                    ' values that tie the report to its parent data cannot be edited in the
                    ' viewer.
                    Dim mainSourceFilterWithMainDataSourceLink = mainReportSource.FindMainDataSourceLinkFilterViewRow

                    ' Make filters based on Key Values from DataSourceLink NOT EDITABLE
                    If mainSourceFilterWithMainDataSourceLink IsNot Nothing Then
                        For Each filter As FENSALIX_DataView_FilterExpressionRow In mainReportSource.Filters.SelectOrdered(mainSourceFilterWithMainDataSourceLink)
                            filter.IsUserEditable = False
                        Next
                    End If

                    ' Ensure we include all the selected columns or all Columns if there are no selected ones
                    If mainView.Columns.SelectVisibleColumns.Count = 0 Then
                        ' Default columns are added only when no column is visible, so a user's
                        ' existing column selection is kept as it is.
                        mainView.Columns.AddDefaultColumns()
                    End If

                    ' This runs after the default columns are added, so newly added columns also
                    ' get the report's hidden state applied.
                    mainView.MarkAnyHiddenReportColumnsAsNotVisible(ReportDefinition)

                    Dim ReportViewer As FENSALIXReportViewer = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewer)(Nothing)

                    ' The viewer must be initialised before it is opened, because it is shown with
                    ' the definition, views and format it was given here.
                    ReportViewer.Initialise(ReportDefinition, mainView, mainReportSource, Format, True, PreventDefaultViewsLoading)

                    ' Opened as an MDI child rather than modally, so PreviewReport returns while
                    ' the viewer stays open.
                    FENSALIXFormOpener.OpenFormMDI(ReportViewer, True)

                Else
                    ' Call form here to view external report
                    Dim ExternalReportForm As FENSALIXExternalReportViewer = FENSALIXObjectFactory.CreateObject(Of FENSALIXExternalReportViewer)(Nothing)
                    ' The external viewer is initialised from the definition alone; neither view
                    ' is checked or passed on this path.
                    ExternalReportForm.InitialiseReportViewer(ReportDefinition)
                    FENSALIXFormOpener.OpenFormMDI(ExternalReportForm, True)
                End If

            Case ReportFormat.Export
                FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
                FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")
                ' Ensure that all columns are selected
                If UserViewForReport.Columns.Count = 0 Then
                    UserViewForReport.Columns.AddDefaultColumns()
                End If

                If ReportDefinition.Report(0).ExportFormatID = ExportFormat.ExportCSV Then
                    Dim strFilePath = FENSALIXExportLibrary.GetTempFilePath(ReportDefinition)
                    FENSALIXExportLibrary.GenerateExportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, strFilePath, PreventDefaultViewsLoading)
                    FENSALIXShellLibrary.OpenFile(strFilePath, True)
                Else
                    Dim strFilePath = FENSALIXExportLibrary.GetTempFilePath(ReportDefinition)
                    FENSALIXExportLibrary.GenerateExportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, strFilePath, PreventDefaultViewsLoading)
                    FENSALIXShellLibrary.OpenFile(strFilePath)
                End If


            Case ReportFormat.Document

                ' Unlike the grid path, this branch works on the caller's own view, so adding
                ' default columns to an empty view changes the caller's instance.
                FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
                FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

                'Ensure that all columns are selected
                If UserViewForReport.Columns.Count = 0 Then
                    UserViewForReport.Columns.AddDefaultColumns()
                End If

                ' The document is generated to a temporary path derived from the definition and
                ' then opened with the shell.
                Dim filePath = FENSALIXDocumentLibrary.GetTempFilePath(ReportDefinition)
                FENSALIXDocumentLibrary.GenerateDocumentReportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, filePath, PreventDefaultViewsLoading)
                FENSALIXShellLibrary.OpenFile(filePath)

        End Select


    End Sub


    ''' <summary>
    ''' Picks the default preview format from the first report row, in the order Paper, Chart, Grid,
    ''' Export, Document. For example, a report with both IsChart and IsGrid set previews as Chart.
    ''' If no flag is set, it throws a business exception that names the report.
    ''' </summary>
    Public Shared Sub PreviewReport(ByVal ReportDefinition As FENSALIXReportDataSet, _
                                    ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                    ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                    ByVal ParentForm As CCCbaseForm, _
                                    ByVal PreventDefaultViewsLoading As Boolean)


        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        ' Find the default preview mode
        Dim enumFormat As ReportFormat = ReportFormat.Paper
        ' Only the first report row of the definition is consulted when choosing the format.
        Dim report = ReportDefinition.Report(0)

        If report.IsPaper.Value = True Then
            enumFormat = ReportFormat.Paper
        ElseIf report.IsChart.Value Then
            enumFormat = ReportFormat.Chart
        ElseIf report.IsGrid.Value Then
            enumFormat = ReportFormat.Grid
        ElseIf report.IsExport.GetValueOrDefault() Then
            enumFormat = ReportFormat.Export
        ElseIf report.IsDocument.GetValueOrDefault() Then
            enumFormat = ReportFormat.Document
        Else
            Throw New FENSALIXBusinessException(String.Format("No other preview formats are available for the Report '{0}'", report.ReportName))
        End If

        PreviewReport(ReportDefinition, UserViewForReport, UserViewForReportDataSource, ParentForm, enumFormat, PreventDefaultViewsLoading)


    End Sub

    ''' <summary>
    ''' Prints the report in the given format. Locally rendered sources are printed through a report
    ''' printer, export and document formats are written to a temporary file and printed with the
    ''' shell, and the grid format is rejected.
    ''' </summary>
    Public Shared Sub PrintReport(ByVal ReportDefinition As FENSALIXReportDataSet, _
                                  ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                  ByVal Format As ReportFormat, _
                                  ByVal PreventDefaultViewsLoading As Boolean)

        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
        FENSALIXCheck.CheckNotNothing(UserViewForReport, "UserViewForReport")
        FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "UserViewForReportDataSource")

        'Ensure that all columns are selected
        UserViewForReport.Columns.AddDefaultColumns()

        ' Default columns are added to the caller's own view, unconditionally and before any
        ' branch, whereas the preview paths add them only when the view has none.
        Select Case Format

            Case ReportFormat.Paper, ReportFormat.Chart, ReportFormat.Export
                ' Standard and SQL Report Services sources are rendered locally: the helper loads
                ' the definition and the data through a report loader, and its LocalReport is
                ' printed using the first row's template name.
                If ReportDefinition.Report(0).ReportSourceID = ReportSource.Standard OrElse ReportDefinition.Report(0).ReportSourceID = ReportSource.SQLReportServices Then

                    ' call to printer
                    Dim Helper As FENSALIXReportViewerHelperWinForms = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewerHelperWinForms)()
                    Dim DataLoader As CCCbaseReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(ReportDefinition, False)
                    Helper.LoadReportDefinition(ReportDefinition, _
                                                UserViewForReport, _
                                                UserViewForReportDataSource, _
                                                DataLoader, RDLDataRegion.AllDataRegion)

                    Dim LocalReportObject As Microsoft.Reporting.WinForms.LocalReport

                    LocalReportObject = Helper.LocalReport

                    ' The printer is disposed in the Finally block, so it is released even if
                    ' Print throws; the exception still reaches the caller.
                    Dim ReportPrinter As New CCCRDLReportPrinter(LocalReportObject, ReportDefinition.Report(0).PaperReportTemplateName)
                    Try
                        ReportPrinter.Print()
                    Finally
                        ReportPrinter.Dispose()
                    End Try

                ElseIf ReportDefinition.Report(0).ReportSourceID = ReportSource.SQLReportServices Then
                    Throw New FENSALIXBusinessException("It is not possible to directly print a report a SQL Server Report, first preview the report then print from there.", Nothing)
                End If

            Case ReportFormat.Grid
                ' The grid format has no print path, so asking to print it always raises a
                ' business exception.
                Throw New FENSALIXBusinessException("It is not possible to print a report in Data Grid Format, this report format is only available in Preview mode.", Nothing)

            Case ReportFormat.Export

                ' We need to do something drastic, export this to a temp file and then open/print it externally
                Dim PrintFileName As String = FENSALIXExportLibrary.GetTempFilePath(ReportDefinition)
                ' The export is written to a temporary file first, because printing is handed to
                ' the shell and needs a file on disk.
                FENSALIXExportLibrary.GenerateExportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, PrintFileName, PreventDefaultViewsLoading)
                ' The failure prompt is shown with no owner form or control, because this overload
                ' receives neither.
                Try
                    FENSALIXShellLibrary.PrintFile(PrintFileName)
                Catch ex As Exception
                    ' Print Failed so ask the user what to do
                    If FENSALIXShellLibrary.ShowCannotPrintMessage(ex, Nothing, Nothing) Then
                        FENSALIXShellLibrary.OpenFile(PrintFileName)
                    End If
                End Try

            Case ReportFormat.Document

                ' We need to do something drastic, export this to a temp file and then open/print it externally
                Dim PrintFileName As String = FENSALIXDocumentLibrary.GetTempFilePath(ReportDefinition)
                ' The document path follows the export path: the file is generated to a temporary
                ' location, printed with the shell, and on failure the user is asked whether to
                ' open it instead.
                FENSALIXDocumentLibrary.GenerateDocumentReportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, PrintFileName, PreventDefaultViewsLoading)
                Try
                    FENSALIXShellLibrary.PrintFile(PrintFileName)
                Catch ex As Exception
                    ' Print Failed so ask the user what to do
                    If FENSALIXShellLibrary.ShowCannotPrintMessage(ex, Nothing, Nothing) Then
                        FENSALIXShellLibrary.OpenFile(PrintFileName)
                    End If
                End Try

        End Select


    End Sub


    ''' <summary>
    ''' Picks a printable format in the order Paper, Export, Document; chart and grid flags are not
    ''' considered, so a report with only those set throws a business exception that names the
    ''' report.
    ''' </summary>
    Public Shared Sub PrintReport(ByVal ReportDefinition As FENSALIXReportDataSet, _
                                  ByVal UserViewForReport As FENSALIXDataViewDataSet, _
                                  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, _
                                  ByVal PreventDefaultViewsLoading As Boolean)

        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        ' Find the default preview mode
        Dim enumFormat As ReportFormat = ReportFormat.Paper
        Dim report = ReportDefinition.Report(0)

        If report.IsPaper.Value = True Then
            enumFormat = ReportFormat.Paper
        ElseIf report.IsExport.GetValueOrDefault() Then
            enumFormat = ReportFormat.Export
        ElseIf report.IsDocument.GetValueOrDefault() Then
            enumFormat = ReportFormat.Document
        Else
            Throw New FENSALIXBusinessException(String.Format("No printable formats available for the Report '{0}'", report.ReportName))
        End If

        PrintReport(ReportDefinition, UserViewForReport, UserViewForReportDataSource, enumFormat, PreventDefaultViewsLoading)

    End Sub

    ''' <summary>
    ''' Points a server report at the SQL Report Server named in the first report row. It
    ''' authenticates with CredentialCache.DefaultCredentials, the security context of the running
    ''' process. The server address has any trailing slash removed, and the report path is given a
    ''' leading slash, so "Sales/Monthly" becomes "/Sales/Monthly".
    ''' </summary>
    Public Shared Sub LoadExternalReport(ByVal Report As Microsoft.Reporting.WinForms.ServerReport, ByVal ReportDefinition As FENSALIXReportDataSet)

        FENSALIXCheck.CheckNotNothing(Report, "Report")
        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        Dim ReportCredentials As System.Net.ICredentials = System.Net.CredentialCache.DefaultCredentials
        Report.ReportServerCredentials.NetworkCredentials = ReportCredentials

        ' New Uri throws if the stored server string is not an absolute URI, so a badly formed
        ' address fails here.
        Report.ReportServerUrl = New Uri(FENSALIXStringLibrary.EnsureStringDoesNotEndWithSlash(ReportDefinition.Report(0).SQLReportServer))
        Report.ReportPath = FENSALIXStringLibrary.EnsureStringStartsWithSlash(ReportDefinition.Report(0).SQLReportPath)

    End Sub


    ''' <summary>
    ''' Initialises the toolbar from a single selected grid row, or clears it when several rows or
    ''' none are selected. The row can be a report row or a reports-with-link view row; any other
    ''' row type raises a technical exception.
    ''' </summary>
    Public Shared Sub SetReportToolbar(ByVal Grid As FENSALIXWinDataGrid, ByVal Toolbar As FENSALIXReportToolbar, ByVal IsViewedFromReportBuilder As Boolean, ByVal UseSelectedRows As Boolean)

        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        FENSALIXCheck.CheckNotNothing(Toolbar, "Toolbar")

        ' Make sure we have selected reports
        If Grid.AreMultipleRecordsSelected = False AndAlso Grid.SelectedRow IsNot Nothing Then

            Dim Report As FENSALIX_ReportRow = Nothing
            Dim vReportsWithDataSourceLink As FENSALIX_vReportsWithDataSourceLinksRow = Nothing

            ' TryCast yields Nothing instead of throwing, which lets the next step try the view
            ' row type.
            Report = TryCast(Grid.SelectedRow, FENSALIX_ReportRow)

            ' if no report then try the other typed rows
            If Report Is Nothing Then
                vReportsWithDataSourceLink = TryCast(Grid.SelectedRow, FENSALIX_vReportsWithDataSourceLinksRow)
                If vReportsWithDataSourceLink IsNot Nothing Then
                    ' A view row is turned into a new report row through a factory-created table,
                    ' so the toolbar always receives a report row.
                    Report = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().NewFENSALIX_ReportRow(vReportsWithDataSourceLink)
                Else
                    Throw New FENSALIXTechnicalException("The type of the Grid SelectedRow cannot be used to initialise Report Toolbar, should be either ReportRow, ReportWithCategoryRow or ReportWithDataSourceLinkRow")
                End If
            End If

            ' Initialise Toolbar with selected Report row
            If Report IsNot Nothing Then
                ' The data-source link ID is passed only when the selection was a view row; a
                ' plain report row passes Nothing.
                If vReportsWithDataSourceLink IsNot Nothing Then
                    ' is a report with a datasourcelink selected
                    Toolbar.InitialiseWithoutReportViews(Report, vReportsWithDataSourceLink.DataSourceLinkID.Value, IsViewedFromReportBuilder, UseSelectedRows)
                Else
                    Toolbar.InitialiseWithoutReportViews(Report, Nothing, IsViewedFromReportBuilder, UseSelectedRows)
                End If
            End If

        Else
            'Generic - Generalised
            Toolbar.ClearToolbar()
        End If

    End Sub

    ''' <summary>
    ''' Delegates to the two-argument overload with ShowingDashboardWindowsPreview set to False, so
    ''' a plain call gets page-width zoom.
    ''' </summary>
    Public Shared Sub SetDisplayMode(ByVal ReportViewer As Microsoft.Reporting.WinForms.ReportViewer)
        ' call overload providing False
        SetDisplayMode(ReportViewer, False)
    End Sub


    ''' <summary>
    ''' Changes the zoom only for viewers shown in the UI: a dashboard preview gets Percent, and any
    ''' other gets PageWidth. Viewers used only to generate files are left untouched.
    ''' </summary>
    Public Shared Sub SetDisplayMode(ByVal ReportViewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal ShowingDashboardWindowsPreview As Boolean)
        ' ShowingDashboardWindowsPreview forces ActualSize and TopLeft in Dashboard Preview as this otherwise looks like rubbish
        If ReportViewer IsNot Nothing Then
            If IsReportViewerBeingUsedInUI(ReportViewer) Then
                ' Typically for dashboard previews we force a ActualSize and TopLeft
                If ShowingDashboardWindowsPreview Then
                    ' The current mode is compared first, so ZoomMode is assigned only when it
                    ' actually differs.
                    If ReportViewer.ZoomMode <> Microsoft.Reporting.WinForms.ZoomMode.Percent Then
                        ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.Percent
                    End If
                Else
                    If ReportViewer.ZoomMode <> Microsoft.Reporting.WinForms.ZoomMode.PageWidth Then
                        ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Report Viewer is BEING USED in UI display if ShowPrgress is TRUE, it will be false if used to just GENERATE file 
    ''' and not to actually display the file
    ''' </summary>
    ''' <param name="ReportViewer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsReportViewerBeingUsedInUI(ByVal ReportViewer As Microsoft.Reporting.WinForms.ReportViewer) As Boolean
        ' ShowProgress serves as the signal, so a viewer used only to generate files must have
        ' ShowProgress set to False to be treated as not shown.
        Return ReportViewer.ShowProgress
    End Function


    ''' <summary>
    ''' Shows a message if the underlying template rdl file is not a valid RDL 2008 template
    ''' </summary>
    ''' <returns>False</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowInvalidMessageIfTemplateNotValid(ByVal ReportDefinition As FENSALIXReportDataSet, _
                                                                ByVal CallingForm As Form, _
                                                                ByVal CallingControl As Control) As Boolean
        ' The message names the template and appears only when the check fails; a valid template
        ' shows nothing.
        If CCCRDLLibrary.CheckIfTemplateIsValid(ReportDefinition) = False Then
            FENSALIXMessagePresentation.ShowMessage(String.Format("The selected template '{0}' is not a valid RDL 2008 template. The 'Standard A4 Portrait Template' will be used instead.{1}NOTE: Microsoft Visual Studio 2010 (Professional or above) or Microsoft Report Builder can be used to edit and upgrade the template layout files from the Report Templates maintenance form.", ReportDefinition.Report(0).PaperReportTemplateName, vbNewLine), "Invalid Template", CallingForm, CallingControl)
        End If
        Return False
    End Function

    Public Shared Function ShowInvalidMessageIfTemplateNotValid(ByVal TemplateRow As FENSALIX_Report_TemplateRow, _
                                                                ByVal CallingForm As Form, _
                                                                ByVal CallingControl As Control) As Boolean
        ' Runs the same check on a template row directly; its message advises exporting, editing
        ' and re-importing the layout rather than using the maintenance form.
        If CCCRDLLibrary.CheckIfTemplateIsValid(TemplateRow) = False Then
            FENSALIXMessagePresentation.ShowMessage(String.Format("The selected template '{0}' is not a valid RDL 2008 template. The 'Standard A4 Portrait Template' will be used instead.{1}NOTE: Microsoft Visual Studio 2010 (Professional or above) or Microsoft Report Builder can be used to edit and upgrade the template layout files. Export the Template then edit it and then Import the Upgraded RDL file.", TemplateRow.TemplateName, vbNewLine), "Invalid Template", CallingForm, CallingControl)
        End If
        Return False
    End Function


    ''' <summary>
    ''' Fills the layout combo with two fixed system A4 entries first, then the stored templates
    ''' sorted by name in ascending order. A stored template is skipped when its name matches either
    ''' fixed display text, ignoring case, so "portrait a4 (system)" would not appear twice.
    ''' </summary>
    Public Shared Sub LoadReportLayoutDropdownList(ByVal cboTemplate As Janus.Windows.EditControls.UIComboBox, _
                                                   ByVal wizard As CCCbaseUserControl)

        Dim PortraitStr As String = "Portrait A4 (System)"
        Dim LandscapeStr As String = "Landscape A4 (System)"

        ' Load Layout Combobox
        cboTemplate.Items.Clear()
        cboTemplate.Items.Add(PortraitStr, "StdA4PortraitTemplate")
        cboTemplate.Items.Add(LandscapeStr, "StdA4LandscapeTemplate")
        ' The wizard control is passed to the factory when the template table is created.
        Dim tblTemplates As FENSALIX_Report_TemplateDataTable = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_TemplateDataTable)(wizard)
        Dim vwTemplates As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblTemplates)

        vwTemplates.Columns.AddAllColumns(False, False)

        ' Sorting on the view before loading makes the stored templates appear in name order
        ' beneath the two fixed entries.
        vwTemplates.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblTemplates.TemplateNameColumn, False)
        tblTemplates.TableAdapter.Load(tblTemplates, vwTemplates)

        If tblTemplates.Count > 0 Then
            For Each AddTemplate As FENSALIX_Report_TemplateRow In tblTemplates
                If String.Equals(AddTemplate.TemplateName, PortraitStr, StringComparison.OrdinalIgnoreCase) = False AndAlso _
                   AddTemplate.TemplateName.Equals(LandscapeStr, StringComparison.OrdinalIgnoreCase) = False Then
                    ' Do no add the fixed portrait A4 item as this is done above
                    cboTemplate.Items.Add(AddTemplate.TemplateName, AddTemplate.TemplateName)
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Method to return the list of main reports (not Templates) that reference this sub report
    ''' </summary>
    ''' <param name="SubReportID">Mandatory - FENSALIX_Report.ReportId primary key for sub report</param>
    ''' <returns>List of main report names where referenced</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMainReportNamesThatReferenceSubReport(ByVal SubReportID As Guid) As String()
        ' Loads the allocation rows whose sub-report ID matches, sorted by parent report name, and
        ' collects the non-empty parent names.
        Dim tblMainReports As FENSALIX_Report_AllocatedSubReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_AllocatedSubReportDataTable)(Nothing)
        Dim vwMainReports As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblMainReports)
        vwMainReports.Columns.AddAllColumns(False, False)
        vwMainReports.Filters.SetColumnFilter(tblMainReports.SubReportIDColumn, SubReportID)
        vwMainReports.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblMainReports.ParentReportNameColumn)
        tblMainReports.TableAdapter.Load(tblMainReports, vwMainReports)
        Dim listMainReportnames As New List(Of String)
        For Each MainReport As FENSALIX_Report_AllocatedSubReportRow In tblMainReports
            ' VB's Len returns 0 for Nothing as well as for an empty string, so both are skipped.
            If Len(MainReport.ParentReportName) > 0 Then
                listMainReportnames.Add(MainReport.ParentReportName)
            End If
        Next
        ' When no main report references the sub report, an empty array is returned, not Nothing.
        Return listMainReportnames.ToArray
    End Function

    ''' <summary>
    ''' Master flag to enable the use of ENABLE_REPORTS via database 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property EnableSupportsLinkingToReportsInOtherApplications As Boolean = True

    ''' <summary>
    ''' Cache for SupportsLinkingToReportsInOtherApplications; it stays without a value until the
    ''' first read that passes the master flag.
    ''' </summary>
    Private Shared m_SupportsLinkingToReportsInOtherApplications As Boolean?

    ''' <summary>
    ''' Flag to indicate if any of the Databases have the module reports enabled. In this case the formed used to allocate reports to menu options etc can show the Reports to be allocated
    ''' All controlled via the Database Connection Infos and the Is_Reports_Allocation_Supported column and code associated
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property SupportsLinkingToReportsInOtherApplications As Boolean
        Get
            ' The master flag is checked on every read, before the cache, so setting it to False
            ' hides support even after True has been cached.
            If EnableSupportsLinkingToReportsInOtherApplications = False Then
                Return False
            End If
            ' The database scan runs only once; after that the cached result is returned, and
            ' nothing shown here clears it.
            If m_SupportsLinkingToReportsInOtherApplications.HasValue = False Then
                Dim tbl = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)()
                ' The database connection infos are built from the database rows before those rows
                ' are read.
                FENSALIX_DatabaseDataTable.CreateDBInfosFromDatabaseRows()
                ' The cache is set to False before the loop, so when no database supports reports,
                ' False is cached and the scan is not repeated.
                m_SupportsLinkingToReportsInOtherApplications = False
                For Each row As FENSALIX_DatabaseRow In FENSALIX_DatabaseDataTable.GetAllDatabaseRows()
                    If row.SupportsReports Then
                        m_SupportsLinkingToReportsInOtherApplications = True
                        Exit For
                    End If
                Next
            End If
            ' The cache always has a value by this point, so GetValueOrDefault simply returns it.
            Return m_SupportsLinkingToReportsInOtherApplications.GetValueOrDefault()
        End Get
    End Property


    ''' <summary>
    ''' Not cached and not gated by the master flag: every read walks the connection infos and
    ''' returns True at the first one that supports reports, or False if none does.
    ''' </summary>
    Public Shared ReadOnly Property LinkingToReportsInOtherApplicationsEnabled As Boolean
        Get
            For Each Info As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
                If Info.SupportsReports Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property


End Class
