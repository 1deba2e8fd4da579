' Expands a document template into blocks of text, each bound to a navigator over report rows, and
' writes each block through a document text writer once per row. Tags in the text are replaced
' with field values, aggregates, envelope fields, system values or rendered sub reports. The
' shared factory functions split the source text at cmd.repeatstart/cmd.repeatend pairs into head,
' repeat and tail blocks, and give each block a child navigator taken from its parent's current
' grouping. ProcessBlock then walks that navigator and either rebuilds nested blocks from its own
' text for each row or fills the text directly through AddFieldData. ProcessSubReportAttachments
' renders sub reports allocated as attachments to files and registers them, while GetSubReportText
' renders inline sub reports to a string. Callers dispose each block after ProcessBlock, and both
' walking methods put the navigator's position back when they finish.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text

''' <summary>
''' One block of template text together with the data it repeats over and the report and view
''' definitions that the tag-replacement libraries need. Nested blocks are created as new instances
''' of this class while the outer block is processed.
''' </summary>
Public Class FENSALIXDocumentRepeatBlock
Implements IDisposable
    ''' <summary>
    ''' Template text for this block. ProcessBlock scans it for repeat tags and nextrecord tags, and
    ''' GetMyRepeatBlocks re-parses it into nested blocks.
    ''' </summary>
    Private m_strText As String
''' <summary>
''' Navigator that ProcessBlock and ProcessSubReportAttachments move row by row. Both save its
''' CurrentPosition first and write it back afterwards, so the caller sees the position unchanged.
''' </summary>
Private m_ChildData As FENSALIXDataTableNavigator
Private m_ParentData As FENSALIXDataTableNavigator
    Private m_DocumentParser As FENSALIXDocumentParser
''' <summary>
''' Report definition. It can be Nothing, so every cancellation check tests for Nothing before
''' calling CheckCancelCurrentReportOrMessage.
''' </summary>
Private m_dstReportDefinition As FENSALIXReportDataSet
''' <summary>
''' Written between consecutive iterations of the repeat and never before the first one. The
''' factories set it through a With initializer.
''' </summary>
Private m_strSeparatorText As String = ""
''' <summary>
''' This field and the two user-view fields that follow are handed unchanged to the library calls
''' that resolve system-value and blank tags, and to every nested block this one creates.
''' </summary>
Private m_dstReportViewDefinition As FENSALIXDataViewDataSet
Private m_dstUserViewForReport As FENSALIXDataViewDataSet
Private m_dstUserViewForReportDataSource As FENSALIXDataViewDataSet
''' <summary>
''' Set by ProcessBlockCallFromEnvelope. The first envelope field that GetFieldData_NormalEnvelope
''' resolves reads it and then clears it.
''' </summary>
Private Property m_IsEnvelopeFromSendingWizard As Boolean = False

Private disposedValue As Boolean = False        ' To detect redundant calls

''' <summary>
''' Only stores references. ChildData and ParentData are declared ByRef but are never assigned here,
''' so the caller's variables are left unchanged.
''' </summary>
Public Sub New(ByVal DocumentParser As FENSALIXDocumentParser, ByVal Text As String, ByRef ChildData As FENSALIXDataTableNavigator, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal ReportView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByRef ParentData As FENSALIXDataTableNavigator)
        m_DocumentParser = DocumentParser
m_strText = Text
m_ChildData = ChildData
m_ParentData = ParentData
m_dstReportDefinition = ReportDefinition
m_dstReportViewDefinition = ReportView
m_dstUserViewForReport = UserViewForReport
m_dstUserViewForReportDataSource	= UserViewForReportDataSource
End Sub

Public Property SeparatorText() As String
Get
Return m_strSeparatorText
End Get
Set(ByVal value As String)
m_strSeparatorText = value
End Set
End Property

Public ReadOnly Property Text() As String
Get
Return m_strText
End Get
End Property

    ''' <summary>
    ''' Writes an export-format file for one sub report. It narrows the sub report's navigator to
    ''' the parent's current groupings, copies those rows into a new table and exports through the
    ''' sub report's own data loader. Returns True only when the loader recorded a non-null row
    ''' count above zero, so an export with no rows counts as not generated.
    ''' </summary>
    Private Function ProcessExportSubAttachment(ParentData As FENSALIXDataTableNavigator, Item As FENSALIXReportDataItem, OutputPath As String) As Boolean

        ' The main report's name is the key under which the sub report's data is held in the
        ' parent navigator.
        Dim columnName As String = m_dstReportDefinition.ReportRow.ReportName
        Dim SubData As FENSALIXDataTableNavigator = ParentData.GetDataNavigatorForSubReport(columnName, Item.SubReportName).GetChildDataNavigatorForCurrentGroupings()
        Dim dstFiltered As FENSALIXReportDataTable
        dstFiltered = FENSALIXDataTableFactory.CreateDataTable(Item.SubReportDefinition, True, False)

        ' Copies every row the navigator can still reach from its current position, leaving the
        ' navigator past its last row.
        While SubData.MoveNext
            dstFiltered.ImportRow(SubData.CurrentRow)
        End While

        ' The loader returns the filtered table during the export. The Finally block puts the
        ' original table back even if the export throws, so later users of the loader see the full
        ' data again.
        Dim dtOrig As FENSALIXDataTable = SubData.ReportDataLoader.DataTableToReturnMainOrPaper
        SubData.ReportDataLoader.DataTableToReturnMainOrPaper = dstFiltered
        Try
            FENSALIXExportLibrary.GenerateExportToFile(Item.SubReportDefinition, Item.UserViewForReport, Item.UserViewForReportDataSource, OutputPath, True, SubData.ReportDataLoader, True)
        Finally
            SubData.ReportDataLoader.DataTableToReturnMainOrPaper = dtOrig
        End Try
        ' A Nothing row count means the loader recorded no count for the export and is treated as
        ' no data. With OnlyAttachIfThereIsData set, the caller then drops the file.
        If (SubData.ReportDataLoader.RowCountForLastCallToGetReportData Is Nothing) Then
            Return False
        Else
            Return SubData.ReportDataLoader.RowCountForLastCallToGetReportData > 0
        End If
    End Function

    ''' <summary>
    ''' Renders a paper or chart sub report as a PDF file at OutputPath. The sub report's rows are
    ''' filtered to those linked to the parent's current rows, once for the paper data and once for
    ''' the chart data. The resulting tables are placed on the parent's loader, and a report loader
    ''' built with default criteria and the item's user views loads and renders them. The return
    ''' value follows the same row-count rule as the export path.
    ''' </summary>
    Private Function ProcessPaperSubAttachment(ParentData As FENSALIXDataTableNavigator, Item As FENSALIXReportDataItem, OutputPath As String) As Boolean

        Dim rptSub As FENSALIXReportDataSet = Item.SubReportDefinition

'Just use the default criteria (passing null will use the default values)
Dim UserViews As FENSALIXReportUserViews = rptSub.InitialiseAndSetupCriteria(Nothing, Nothing, True)
UserViews.UserDataViewReport = Item.UserViewForReport
UserViews.UserDataViewDataSource = Item.UserViewForReportDataSource

Dim columnName As String = m_dstReportDefinition.ReportRow.ReportName
Dim SubData As FENSALIXDataTableNavigator = ParentData.GetDataNavigatorForSubReport(columnName, Item.SubReportName).GetChildDataNavigatorForCurrentGroupings
Dim ReportData As FENSALIXReportDataForChartAndPaper = Item.Data


        ' Works through the parent navigator's loader rather than a loader belonging to the sub
        ' report, so the filtered tables below are set on that shared loader.
        Dim AttachmentDataLoader As CCCbaseReportDataLoader = ParentData.ReportDataLoader

        ' The parent's current rows are the link keys for the sub report rows.
        Dim arrRelatedParentDataRows() As DataRow = ParentData.GetCurrentRows()

        Dim sbrwFilteredData As DataView
        Dim sbrwFilteredChartData As DataView
        ' The last argument chooses the paper (False) or chart (True) view. Either view may be
        ' Nothing, and the matching table below then stays Nothing and is handed to the loader as
        ' Nothing.
        sbrwFilteredData = AttachmentDataLoader.GetFilteredSubReportDataForLinkedParentRow(Item, arrRelatedParentDataRows, False)
        sbrwFilteredChartData = AttachmentDataLoader.GetFilteredSubReportDataForLinkedParentRow(Item, arrRelatedParentDataRows, True)

        Dim htblGroupingData As Dictionary(Of FENSALIXDataColumn, String)
        htblGroupingData = New Dictionary(Of FENSALIXDataColumn, String)

        Dim dstPaperFiltered As FENSALIXReportDataTable = Nothing

        If Not (sbrwFilteredData Is Nothing) Then
            dstPaperFiltered = FENSALIXDataTableFactory.CreateDataTable(Item.SubReportDefinition, True, False)

            For Each rowView As DataRowView In sbrwFilteredData
                ' DirectCast throws when a row in the view is not a FENSALIXDataRow.
                Dim rowPaper As FENSALIXDataRow = DirectCast(rowView.Row, FENSALIXDataRow)
                dstPaperFiltered.ImportRow(rowPaper)
            Next
        End If

        Dim dstChartFiltered As FENSALIXReportDataTable = Nothing
        If Not (sbrwFilteredChartData Is Nothing) Then
            ' The third argument is True here, unlike for the paper table, so the table is created
            ' in its chart form.
            dstChartFiltered = FENSALIXDataTableFactory.CreateDataTable(Item.SubReportDefinition, True, True)

            For Each rowView As DataRowView In sbrwFilteredChartData
                Dim rowPaper As FENSALIXDataRow = DirectCast(rowView.Row, FENSALIXDataRow)
                dstChartFiltered.ImportRow(rowPaper)
            Next
        End If

        ' These two assignments decide which tables the report loader reads in LoadReport and
        ' RenderReport below.
        AttachmentDataLoader.DataTableToReturnMainOrPaper = dstPaperFiltered
        AttachmentDataLoader.DataTableToReturnChart = dstChartFiltered
' Declared outside the Try so that the Catch block can close the stream when anything after its
' creation fails.
Dim fs As FileStream = Nothing


Try

' OpenOrCreate with Write access keeps an existing file and writes from offset zero. The stream is
' closed explicitly only in the Catch block.
fs = New FileStream(OutputPath, FileMode.OpenOrCreate, FileAccess.Write)
            Using rl As CCCRDLReportLoader = FENSALIXObjectFactory.CreateObject(Of CCCRDLReportLoader)()
	'I think this was preventing some reports from loading on the agent when one of the sub reports has limit data = false. So we sometimes
	'could get multiple reports. One successful report and one with a 'file data table' error

	Dim bIncludeCalculationsAndSorting As Boolean = False
                ' Set on the shared loader before Initialise and LoadReport so that the load sees
                ' it.
                AttachmentDataLoader.SubReportDataCollectionShouldLeave = True
                rl.Initialise(UserViews, bIncludeCalculationsAndSorting, Nothing)
                ' The report must be loaded from the filtered tables before it is rendered as PDF
                ' into the open stream.
                rl.LoadReport(AttachmentDataLoader, False, True)
                rl.RenderReport(RenderFormat.PDF, fs, True, AttachmentDataLoader)
                ' The loader's row count from the load decides the result: Nothing or zero gives
                ' False, anything above zero gives True.
                If Not (AttachmentDataLoader.RowCountForLastCallToGetReportData Is Nothing) Then
                    If AttachmentDataLoader.RowCountForLastCallToGetReportData > 0 Then
                        ProcessPaperSubAttachment = True
                    Else
                        ProcessPaperSubAttachment = False
                    End If
                Else
                    ProcessPaperSubAttachment = False
                End If
            End Using
        Catch ex As Exception
            ' Errors while closing the stream are swallowed so that the bare Throw below rethrows
            ' the original exception with its stack trace intact.
            Try
	If fs IsNot Nothing Then
		fs.Close()
	End If
Catch ex2 As Exception

            End Try

            Throw
End Try

End Function

    ''' <summary>
    ''' Produces a document-format attachment. The sub report is rendered to text through
    ''' GetSubReportText and saved into the file table under the sub report's name plus the
    ''' extension of OutputPath. For example, a sub report named "Sales" with an OutputPath ending
    ''' in ".rtf" is saved as "Sales.rtf". Nothing is written at OutputPath itself. Returns the new
    ''' file id, or Nothing when the attachment is skipped.
    ''' </summary>
    Private Function ProcessDocumentSubAttachment(Data As FENSALIXDataTableNavigator, Item As FENSALIXReportDataItem, OutputPath As String, AllocatedSubReportRow As FENSALIX_Report_AllocatedSubReportRow) As Guid?

        Dim bdataWasThere = False
        Dim strSubReportText As String = GetSubReportText(Data, Item, bdataWasThere)

        ' GetValueOrDefault turns a Nothing flag into False, so the text is attached unless the
        ' flag is True and the sub report navigator had no rows.
        If AllocatedSubReportRow.OnlyAttachIfThereIsData.GetValueOrDefault = False OrElse bdataWasThere = True Then
            'Add the sub-report as a text file
            Dim strAttachmentFileName As String = Item.SubReportDefinition.ReportRow.ReportName + Path.GetExtension(OutputPath)
            Return FENSALIX_FileDataTable.SaveStringToFile(strSubReportText, True, strAttachmentFileName)

        Else
            'We do not want to add an attachment since there was no data
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Creates attachment files for every allocated sub report flagged as an attachment and adds
    ''' their file ids to SubAttachmentsToAttach. The outer loop runs over every row of this block's
    ''' child navigator, so one set of attachments is produced per child row. The sub report data
    ''' itself is looked up through CurrentData. A Nothing collection makes the call do nothing.
    ''' </summary>
    Public Sub ProcessSubReportAttachments(SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach, CurrentData As FENSALIXDataTableNavigator)

        If SubAttachmentsToAttach IsNot Nothing Then
            ' The position is saved and then set to -1 so that the first MoveNext lands on the
            ' first row. The saved value is written back after the loop.
            Dim iCurrentPos = Me.m_ChildData.CurrentPosition
            Me.m_ChildData.CurrentPosition = -1
                While Me.m_ChildData.MoveNext
                If Not (Me.m_dstReportDefinition Is Nothing) Then
                    For Each allocatedSubReportRow In Me.m_dstReportDefinition.AllocatedSubReports
                        'This is basic code to stop sub reports being included in a report if they are allocated as an attachment
                        If CBool(allocatedSubReportRow.IsAttachment) Then
                            ' Sub reports that are not found in the loader's sub report collection
                            ' are skipped without any error.
                            Dim targetSubReport As FENSALIXReportDataItem = FindSubReportFromSubReportDataItemDataCollection(CurrentData, allocatedSubReportRow.ReportName)
                            If targetSubReport IsNot Nothing Then
                                ' Converts the allocated attachment format setting into the format
                                ' actually rendered. This value alone decides which branch of the
                                ' Select runs below.
                                Dim format As ReportFormat = targetSubReport.SubReportDefinition.GetActualReportFormat(allocatedSubReportRow.AttachmentReportFormat)


                                Dim generatedSuccessfully As Boolean = False
                                ' A temporary path is worked out for every format. The Document
                                ' branch uses only its extension, while the paper and export
                                ' branches write the file there.
                                Dim outputFilePath As String = targetSubReport.SubReportDefinition.GetTempPathForSubAttachmentReport(targetSubReport.SubAttachmentRequestedFormat)
                                Dim newFileId? As Guid = Nothing

                                ' Email, SMS and any unrecognised format throw, which stops the
                                ' whole call at that row.
                                Select Case format
                                    Case ReportFormat.Chart, ReportFormat.Paper
                                        generatedSuccessfully = ProcessPaperSubAttachment(CurrentData, targetSubReport, outputFilePath)
                                    Case ReportFormat.Export
                                        'CASREQ0006639 - PROTECTING DATA integration 
                                        generatedSuccessfully = ProcessExportSubAttachment(CurrentData, targetSubReport, outputFilePath)
                                    Case ReportFormat.Document
                                        newFileId = ProcessDocumentSubAttachment(CurrentData, targetSubReport, outputFilePath, allocatedSubReportRow)
                                    Case ReportFormat.Email
                                        Throw New Exception("Email messages cannot be used as sub atatchments")
                                    Case ReportFormat.SMS
                                        Throw New Exception("SMS messages cannot be used as sub atatchments")
                                    Case Else
                                        Throw New Exception("Unknown format for sub atatchments")
                                End Select


                                ' The Document branch has already stored its text and returned an
                                ' id. The paper and export branches only wrote a file at
                                ' outputFilePath, which is registered here.
                                If Not newFileId.HasValue Then
                                    ' With OnlyAttachIfThereIsData False or unset, a file is
                                    ' registered even when generation reported no rows.
                                    If allocatedSubReportRow.OnlyAttachIfThereIsData.GetValueOrDefault = False OrElse generatedSuccessfully = True Then
                                        ' For example, a sub report named "Sales" with a temporary
                                        ' path ending in ".pdf" is registered as "Sales.pdf".
                                        Dim strAttachmentFileName As String = targetSubReport.SubReportDefinition.ReportRow.ReportName + Path.GetExtension(outputFilePath)
                                        newFileId = FENSALIX_FileDataTable.AddFileToFileTable(outputFilePath, True, strAttachmentFileName)
                                    End If
                                End If

                                'ROMS-145 - Temp report was still being created when the MultipartBody was attempting to create read the file even though the file hadnt been closed
                                Try
                                    ' Runs after the file has been added to the file table, so the
                                    ' temporary copy is no longer needed. A failed delete is
                                    ' ignored.
                                    If IO.File.Exists(outputFilePath) Then
                                        IO.File.Delete(outputFilePath)
                                    End If
                                Catch ex As Exception
                                    'Ignore Exception -  will stay in temp files and drive
                                End Try

                                ' Only the paths that produced an id add an entry. Skipped
                                ' attachments and Document attachments returning Nothing add
                                ' nothing.
                                If newFileId.HasValue Then

                                    SubAttachmentsToAttach.AddSubAttachment(Guid.Empty, newFileId)
                                End If


                            End If
                        End If
                    Next
                End If
            End While
            Me.m_ChildData.CurrentPosition = iCurrentPos
        End If

    End Sub

    ''' <summary>
    ''' Marks the block as called from the envelope sender, so that the first envelope field counts
    ''' recipients from EnvelopeRecipients rather than Report_EnvelopeRecipients. It then processes
    ''' the block normally.
    ''' </summary>
    Public Sub ProcessBlockCallFromEnvelope(ByVal DocumentWriter As FENSALIXDocumentTextWriter, ByVal ProcessDocumentPrintedValues As Boolean)
        m_IsEnvelopeFromSendingWizard = True
        ProcessBlock(DocumentWriter, ProcessDocumentPrintedValues)

    End Sub

    ''' <summary>
    ''' Writes this block once per child row in one of three ways, chosen by the tags in the block
    ''' text. If the text has a cmd.repeatstart tag, nested blocks are rebuilt and processed for
    ''' each row. If it has a cmd.nextrecord tag, the text is split into segments that each take the
    ''' next record. Otherwise, the whole text is filled from each row in turn. The navigator
    ''' position is restored and a cancellation check runs at the end.
    ''' </summary>
    Public Sub ProcessBlock(ByVal DocumentWriter As FENSALIXDocumentTextWriter, ByVal ProcessDocumentPrintedValues As Boolean)

        Dim intCurrentRow As Integer
        Dim bIsFirstTime As Boolean = True

        FENSALIXCheck.CheckNotNothing(DocumentWriter, "DocumentWriter")

        'Blank lines can only be removed when the block contains a removelineifnodata tag
        If m_DocumentParser.GetLocationOfTagByStartText(m_strText, "cmd.removelineifnodata", False) Is Nothing Then
            DocumentWriter.IgnoreRemovalOfBlankLines = True
        End If

        intCurrentRow = m_ChildData.CurrentPosition

        ' The repeatstart branch has no separate leaf output. All the text comes from the nested
        ' blocks that GetMyRepeatBlocks rebuilds from m_strText for the current child row.
        If Not m_DocumentParser.GetLocationOfTagByStartText(m_strText, "cmd.repeatstart", True) Is Nothing Then
            While m_ChildData.MoveNext()
                ' The separator goes only between iterations. For example, three rows with
                ' separator ", " give "A, B, C" with no leading or trailing separator.
                If Not bIsFirstTime AndAlso m_strSeparatorText <> "" Then
                    DocumentWriter.Write(m_strSeparatorText)
                End If
                bIsFirstTime = False

                ' The nested blocks are built again on every row because each one takes its child
                ' navigator from this navigator's current row. Each is disposed as soon as it has
                ' been processed.
                For Each objDRB As FENSALIXDocumentRepeatBlock In Me.GetMyRepeatBlocks
                    Using objDRB
                        objDRB.ProcessBlock(DocumentWriter, ProcessDocumentPrintedValues)
                    End Using
                Next

                'check if we need to cancel
                If Not Me.m_dstReportDefinition Is Nothing Then
                    Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
                End If
            End While

        ElseIf Not m_DocumentParser.GetLocationOfTagByStartText(m_strText, "cmd.nextrecord", True) Is Nothing Then
            Dim strArray() As String
            ' Produces one segment per cmd.nextrecord occurrence plus one.
            strArray = SplitText(m_strText, "cmd.nextrecord")

            ' Each pass moves the navigator once for every segment that reads data. For example,
            ' two data segments over five rows fill rows 1 and 2, then rows 3 and 4, then row 5
            ' and a blanked second segment.
            While m_ChildData.HasReachedFinalRecord = False
                If bIsFirstTime = False AndAlso Len(m_strSeparatorText) <> 0 Then
                    DocumentWriter.Write(m_strSeparatorText)
                End If
                bIsFirstTime = False
                For Each strText As String In strArray
                    ' A segment containing any tag takes the next record through
                    ' ReplaceFieldWithData.
                    If m_DocumentParser.GetLocationOfTagByStartText(strText, "", 0, True) IsNot Nothing Then
                        Me.ReplaceFieldWithData(strText, DocumentWriter, m_ChildData, ProcessDocumentPrintedValues)
                    ElseIf m_DocumentParser.GetLocationOfTagByStartText(String.Join(",", strArray), "", 0, True) Is Nothing Then
                        Me.ReplaceFieldWithData(strText, DocumentWriter, m_ChildData, ProcessDocumentPrintedValues)
                    Else
                        ' A literal segment in a text where other segments do contain tags is
                        ' written as it stands and takes no record.
                        DocumentWriter.Write(strText.Substring(0))
                    End If

                Next

                'check if we need to cancel
                If Not Me.m_dstReportDefinition Is Nothing Then
                    Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
                End If
            End While

        Else

            ' Plain branch: the same text is filled once for each row that MoveNext reaches.
            While m_ChildData.MoveNext()
                'Add a separator if there is one
                If (bIsFirstTime = False) AndAlso Len(m_strSeparatorText) <> 0 Then
                    DocumentWriter.Write(m_strSeparatorText)
                End If
                bIsFirstTime = False

                Me.AddFieldData(m_strText, DocumentWriter, m_ChildData, ProcessDocumentPrintedValues)

                'check if we need to cancel
                If Not m_dstReportDefinition Is Nothing Then
                    Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
                End If

            End While
        End If

        ' Restores the position saved at the start so that the caller's navigator is unchanged by
        ' this block.
        m_ChildData.CurrentPosition = intCurrentRow
        DocumentWriter.IgnoreRemovalOfBlankLines = False
        'check if we need to cancel
        If Not m_dstReportDefinition Is Nothing Then
            Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
        End If

    End Sub

    ''' <summary>
    ''' Moves the given navigator by one row and fills the text from that row. If no row is left,
    ''' every data tag in the text is written as blank instead. The parameter named m_ChildData
    ''' hides the field of the same name, so the caller's navigator is the one that moves.
    ''' </summary>
    Protected Overridable Sub ReplaceFieldWithData(ByVal strText As String, ByVal DocumentWriter As FENSALIXDocumentTextWriter, ByVal m_ChildData As FENSALIXDataTableNavigator, ByVal ProcessDocumentPrintedValues As Boolean)
        If m_ChildData.MoveNext Then
            Me.AddFieldData(strText, DocumentWriter, m_ChildData, ProcessDocumentPrintedValues)
        Else
            DocumentWriter.Write(FillFieldsWithBlanks(strText, ProcessDocumentPrintedValues))
        End If

    End Sub
    ''' <summary>
    ''' Builds the blocks for a whole document. The parser separates the repeatable middle from the
    ''' text before and after it. The middle is expanded by GetRepeatBlocksFromText, and the text
    ''' before and after becomes head and tail blocks bound to the current row, returned in the
    ''' order head, middle blocks, tail. For rich text the head's font and colour tables are
    ''' replaced by the global ones and its style sheet is removed.
    ''' </summary>
    Public Shared Function GetRepeatBlocksFromTextAsWholeDocument(ByVal SourceText As String, ByVal ReportDefinition As FENSALIXReportDataSet,
                                                                  ByVal ReportView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet,
                                                                  ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DocumentParser As FENSALIXDocumentParser,
                                                                  CurrentData As FENSALIXDataTableNavigator) As FENSALIXDocumentRepeatBlock()

        Dim strBefore As String
        Dim strAfter As String

        ' The result is dereferenced straight away, so this path relies on the parser always
        ' returning a location.
        Dim repeatTags As FENSALIXStringLocation = DocumentParser.GetRepeatableTextFromDoc(SourceText)
        SourceText = repeatTags.GetTextAtLocation
        strBefore = repeatTags.GetTextBeforeLocation
        strAfter = repeatTags.GetTextAfterLocation


        'When we have rich text the global font tabel is outside the main repeat blocks and once the document is parsed these font details may get removed from the head
        'As such we need to pass it to the document block so it can be included in the lower blocks (if other blocks are present)

        If FENSALIXMessageLibrary.GetMessageFormat(ReportDefinition, True).Value = TextFormat.RichTextFile Then

            Dim strExistingFontTable As String = String.Empty
            Dim strExistingColourTable As String = String.Empty
            ' Envelopes skip the global tables, so both strings stay empty and the head keeps its
            ' own font and colour tables. Its style sheet is still removed below.
            If Not ReportDefinition.ReportRow.IsEnvelope Then

                strExistingFontTable = CurrentData.ReportDataLoader.SubReportDataCollection.GlobalFontTable.GetFinalFontTableAsString(True)
                strExistingColourTable = CurrentData.ReportDataLoader.SubReportDataCollection.GlobalColourTable.GetGlobalColourTableAsString(True)
            End If

            ' The head's own table is removed only when there is a global table to replace it, so
            ' a rich-text head never ends up with no table.
            If Len(strExistingFontTable) > 0 Then
                strBefore = CurrentData.ReportDataLoader.SubReportDataCollection.GlobalFontTable.RemoveFontTable(strBefore)

            End If

            If Len(strExistingColourTable) > 0 Then
                strBefore = CurrentData.ReportDataLoader.SubReportDataCollection.GlobalColourTable.RemoveColourTable(strBefore)

            End If

            ' The style sheet is removed from every rich-text head, whether or not a global table
            ' was found.
            strBefore = CCCRTFStyleSheet.RemoveStyleSheet(strBefore)


            If Len(strExistingFontTable) > 0 Then
                ' The global tables are appended to the end of the head text, after anything that
                ' was left once the old tables were removed.
                strBefore = strBefore + strExistingFontTable
            End If


            If Len(strExistingColourTable) > 0 Then
                strBefore = strBefore + strExistingColourTable
            End If
        End If
        'Get the repeat blocks on only those sections
        GetRepeatBlocksFromTextAsWholeDocument = GetRepeatBlocksFromText(SourceText, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser, CurrentData, DocumentParser.GetSectionSeparator)

        'If we have text before or after the repeat section
        If Len(strBefore) > 0 OrElse Len(strAfter) > 0 Then

            ' The list fixes the output order: the head block first, then the middle blocks, then
            ' the tail block.
            Dim lstRepeatBlocks As New List(Of FENSALIXDocumentRepeatBlock)

            If Len(strBefore) > 0 Then
                Dim drbhead As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlockForCurrentRow(CurrentData, strBefore, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
                lstRepeatBlocks.Add(drbhead)
            End If

            lstRepeatBlocks.AddRange(GetRepeatBlocksFromTextAsWholeDocument)
            If Len(strAfter) > 0 Then
                'for scorecards we want to remove half of the <cmd.repeatseparator> tag . It will only be present using rich text.
                'As we are at the document level, the <cmd.repeatseparator> does not have an opening tag cmd.repeatstart and this code will fail
                'so we are fixing any part of the tag that has not be formatted correctly
                strAfter = DocumentParser.FixDocumentFooter(strAfter)
                ' The tail uses the current-row navigator just as the head does, so its tags are
                ' filled from the same grouping as the head.
                Dim drbtail As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlockForCurrentRow(CurrentData, strAfter, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
                lstRepeatBlocks.Add(drbtail)
            End If
            GetRepeatBlocksFromTextAsWholeDocument = lstRepeatBlocks.ToArray
        End If


    End Function

    ''' <summary>
    ''' Walks SourceText from one cmd.repeatstart tag to the next. Literal text before each start
    ''' tag becomes a current-row block, and the text inside each start/end pair becomes a child
    ''' repeat block grouped by the columns named in its start tag. Text after the last end tag
    ''' becomes a tail block. Text with no repeat tags at all becomes a single repeat block using
    ''' RepeatSeparatorTextIfNoRepeatSections.
    ''' </summary>
    Public Shared Function GetRepeatBlocksFromText(ByVal SourceText As String, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal ReportView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DocumentParser As FENSALIXDocumentParser, CurrentData As FENSALIXDataTableNavigator, ByVal RepeatSeparatorTextIfNoRepeatSections As String) As FENSALIXDocumentRepeatBlock()

        Dim strBlockText As String
        Dim locStart As FENSALIXTagLocation
        Dim locEnd As FENSALIXTagLocation = Nothing

        Dim strSectionSeparatorText As String
        Dim strPostRepeatBlockText As String
        Dim intEnd As Integer
        Dim intStart As Integer
Dim lstRepeatBlocks As New List(Of FENSALIXDocumentRepeatBlock)

' User properties are needed only to resolve tags inside separator text, and stay Nothing when
' there is no report definition.
Dim userProps As FENSALIXUserProps = Nothing
If (ReportDefinition IsNot Nothing) Then
userProps = ReportDefinition.UserProps
End If

        ' With no rows no blocks are returned, so the caller writes nothing for this text, not
        ' even its literal parts.
        If CurrentData.Count = 0 Then
            Return New FENSALIXDocumentRepeatBlock() {}
        End If

        locStart = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.repeatstart", True)
        While Not locStart Is Nothing
            If Not locEnd Is Nothing Then
                ' The scan resumes one character past the previous end tag, or from the start of
                ' the text on the first pass.
                intStart = locEnd.EndPosition + 1
            Else
                intStart = 0
            End If
            'If we have not yet found a repeat, add the text in between as a single repeat block
            If intStart < locStart.StartPosition Then
                Dim strRepeatable As String
                strRepeatable = SourceText.Substring(intStart, locStart.StartPosition - intStart)
                Dim drbhead As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlockForCurrentRow(CurrentData, strRepeatable, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
                lstRepeatBlocks.Add(drbhead)
            End If
            'Get the end tag and then the separator
            locEnd = DocumentParser.GetLocationOfTagByStartText(SourceText, locStart.GetTextAtLocationCleaned.ToLower.Replace("repeatstart", "repeatend"), intStart, False)

            If locEnd Is Nothing Then
                Throw New FENSALIXTechnicalException("Couldn't find a repeatend tag that corresponds to the tag '<" _
                                                & locStart.GetTextAtLocationCleaned & ">'. NOTE: A repeat section must have a <cmd.repeatstart> and a <cmd.repeatend> tag.")
            End If
            'If we have a separator tag then split the repeat block by that separator
            Dim locSeparator As FENSALIXTagLocation
            ' The separator tag is matched in the same way, but searched for only after the start
            ' tag ends.
            locSeparator = DocumentParser.GetLocationOfTagByStartText(SourceText, locStart.GetTextAtLocationCleaned.ToLower.Replace("repeatstart", "repeatseparator"), locStart.EndPosition + 1, False)
            If Not locSeparator Is Nothing Then
                ' A separator counts only if it comes before this block's end tag. In that case
                ' the body stops just before the separator tag, and the separator text is whatever
                ' lies between the separator tag and the end tag. For example, with the start tag
                ' ending at 9, the separator tag at 13–30 and the end tag starting at 33, the body
                ' is characters 10–12 and the separator is characters 31–32.
                If locEnd.StartPosition > locSeparator.EndPosition Then
                    intEnd = locSeparator.StartPosition - 1
                    strSectionSeparatorText = SourceText.Substring(locSeparator.EndPosition + 1, locEnd.StartPosition - (locSeparator.EndPosition + 1))
                    ' Single-value tags in the separator are resolved once here, so the separator
                    ' is the same for every row.
                    strSectionSeparatorText = FENSALIXDocumentLibrary.ReplaceSingleValueTags(strSectionSeparatorText, DocumentParser, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, False, userProps)
                Else
                    intEnd = locEnd.StartPosition - 1
                    strSectionSeparatorText = ""
                End If

            Else
                intEnd = locEnd.StartPosition - 1
                strSectionSeparatorText = ""
            End If

            'Create and store the repeat block
            Dim strColumnsToGroup As String = locStart.GetRepeatBlockGroupingColumnNames()
            ' The length intEnd − locStart.EndPosition makes the body run from just after the
            ' start tag through position intEnd inclusive.
            strBlockText = SourceText.Substring(locStart.EndPosition + 1, intEnd - locStart.EndPosition)
            'Remove the initial blank line
            strBlockText = DocumentParser.RemoveInitialNewLine(strBlockText)
            Dim drb As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlock(CurrentData, strColumnsToGroup, strBlockText, strSectionSeparatorText, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
            lstRepeatBlocks.Add(drb)
            intStart = locEnd.EndPosition + 1

            ' Searches again for a start tag beyond this end tag, which ends the loop once none is
            ' left.
            locStart = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.repeatstart", intStart, True)


        End While

        'If we have got some repeat blocks then add the text at the end
        If lstRepeatBlocks.Count > 0 Then
            ' Any block added to the list means the loop ran at least once, so locEnd was set
            ' there.
            FENSALIXCheck.CheckCondition(Not locEnd Is Nothing, "locEndTag should not be nothing, there must be a <cmd.repeatstart> tag without a corresponding <cmd.repeatend> tag")


            ' Everything after the last end tag becomes the tail. An empty tail adds no block.
            strPostRepeatBlockText = SourceText.Substring(locEnd.EndPosition + 1)
            'Removes the initial blank line
            If Len(strPostRepeatBlockText) > 0 Then
                strPostRepeatBlockText = DocumentParser.RemoveInitialNewLine(strPostRepeatBlockText)
                Dim drbtail As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlockForCurrentRow(CurrentData, strPostRepeatBlockText, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
                lstRepeatBlocks.Add(drbtail)
            End If
        Else
            'Use the whole thing as a repeat block
            Dim drbAll As FENSALIXDocumentRepeatBlock = CreateChildRepeatBlock(CurrentData, "", SourceText, RepeatSeparatorTextIfNoRepeatSections, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, DocumentParser)
            lstRepeatBlocks.Add(drbAll)
        End If

        Return lstRepeatBlocks.ToArray
    End Function

    ''' <summary>
    ''' Creates a repeat block over the child rows of the parent's current grouping. If the child
    ''' navigator has no rows, the block gets empty text, so processing it writes nothing. Otherwise
    ''' the comma-separated grouping column names are looked up on the current row's table and the
    ''' navigator is grouped by them before the block is built.
    ''' </summary>
    Public Shared Function CreateChildRepeatBlock(ByVal ParentData As FENSALIXDataTableNavigator, ByVal RepeatBlockGroupingColumnNames As String, ByVal RepeatBlockText As String, ByVal RepeatSeparatorText As String, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal ReportView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DocumentParser As FENSALIXDocumentParser) As FENSALIXDocumentRepeatBlock
        Dim childData As FENSALIXDataTableNavigator = ParentData.GetChildDataNavigatorForCurrentGroupings()

        If childData.Count = 0 Then
            'This should never happen because we have a new child called Childdata and not use the parent data! See ICR_167 !!!!
            Return New FENSALIXDocumentRepeatBlock(DocumentParser, "", childData, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, ParentData) With {.SeparatorText = RepeatSeparatorText}
        Else

            If Len(RepeatBlockGroupingColumnNames) > 0 Then
                Dim lstGroupingColumns As New List(Of DataColumn)
                ' The names are split on commas without trimming, so "a, b" looks up a column
                ' named " b".
                Dim strColumns() As String = RepeatBlockGroupingColumnNames.Split(","c)
                For Each strColName As String In strColumns
                    ' The DataColumnCollection indexer returns Nothing for an unknown name, which
                    ' leads to the validation exception below.
                    Dim col As DataColumn = childData.CurrentRow(True).Table.Columns(strColName)
                    If col Is Nothing Then
                        Dim objBrokenRule As FENSALIXBrokenRule = New FENSALIXBrokenRule("The data field '" & strColName & "' referred to in one or more repeat sections is not valid", EnforcementLevel.StrictEnforcement)
                        Dim objBRList As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList()
                        objBRList.Add(objBrokenRule)
                        Throw New FENSALIXDataValidationException("Data Field Not Found", objBRList, Nothing)
                    Else
                        lstGroupingColumns.Add(col)
                    End If
                Next
                ' Grouping must be set up before the block is built, because ProcessBlock moves
                ' through the navigator one group at a time.
                childData.GenerateGroupingData(lstGroupingColumns.ToArray)

            End If

            Return New FENSALIXDocumentRepeatBlock(DocumentParser, RepeatBlockText, childData, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, ParentData) With {.SeparatorText = RepeatSeparatorText}
        End If
    End Function

    ''' <summary>
    ''' Used for head, tail and in-between literal text. The block gets the parent's grouped
    ''' navigator for its current groupings, has no grouping columns of its own and no separator.
    ''' </summary>
    Public Shared Function CreateChildRepeatBlockForCurrentRow(ByVal ParentData As FENSALIXDataTableNavigator, ByVal RepeatBlockText As String, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal ReportView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DocumentParser As FENSALIXDocumentParser) As FENSALIXDocumentRepeatBlock
        Dim childData As FENSALIXDataTableNavigator = ParentData.GetGroupedDataNavigatorForCurrentGroupings()
        Return New FENSALIXDocumentRepeatBlock(DocumentParser, RepeatBlockText, childData, ReportDefinition, ReportView, UserViewForReport, UserViewForReportDataSource, ParentData)
    End Function

    ''' <summary>
    ''' Rewrites every occurrence of the separator tag with its cleaned text, removing any
    ''' formatting embedded in the tag, and then splits the text at the tag name. Split with −1 and
    ''' CompareMethod.Text splits at every occurrence regardless of case.
    ''' </summary>
    Private Function SplitText(ByVal Text As String, ByVal SeparatorTag As String) As String()

        Dim locTag As FENSALIXTagLocation
        Dim iIntStart As Integer = 0

        locTag = m_DocumentParser.GetLocationOfTagByStartText(Text, SeparatorTag, iIntStart, True)
        While Not locTag Is Nothing
            Text = locTag.ReplaceValueOfTag(locTag.GetTextAtLocationCleaned)
            ' Each search starts one character after the last tag found, because rewriting the tag
            ' may have changed the text's length.
            iIntStart = locTag.StartPosition + 1
            locTag = m_DocumentParser.GetLocationOfTagByStartText(Text, SeparatorTag, iIntStart, True)
        End While
        Return Split(Text, SeparatorTag, -1, CompareMethod.Text)

    End Function

    ''' <summary>
    ''' Nested blocks for the current child row. Passing Nothing as the separator means a nested
    ''' text with no repeat sections has no separator.
    ''' </summary>
    Private Function GetMyRepeatBlocks() As FENSALIXDocumentRepeatBlock()

        Return GetRepeatBlocksFromText(m_strText, m_dstReportDefinition, m_dstReportViewDefinition, m_dstUserViewForReport, m_dstUserViewForReportDataSource, m_DocumentParser, m_ChildData, Nothing)
    End Function
    ''' <summary>
    ''' Writes blanks in place of the data tags. It is used when a nextrecord segment has no record
    ''' left.
    ''' </summary>
    Private Function FillFieldsWithBlanks(ByVal Text As String, ByVal ProcessDocumentPrintedValues As Boolean) As String
        Text = FENSALIXDocumentLibrary.ReplaceDataTagValuesWithBlanks(Text, m_DocumentParser, m_dstReportDefinition, m_dstReportViewDefinition, m_dstUserViewForReport, m_dstUserViewForReportDataSource, ProcessDocumentPrintedValues)
        Return Text

    End Function
    ''' <summary>
    ''' Scans the text one tag at a time from left to right. It writes the literal text before each
    ''' tag and the tag's embedded formatting, then the tag's value chosen by its kind, and finally
    ''' the text after the last tag. A failing tag is written inline as "#Invalid tag: …#" and
    ''' logged, and the scan goes on, so one bad tag does not stop the document. The blankifnodata
    ''' start/end tags are checked only for correct pairing and write nothing themselves.
    ''' </summary>
    Friend Sub AddFieldData(ByRef Text As String, ByVal DocumentWriter As FENSALIXDocumentTextWriter, ByVal Data As FENSALIXDataTableNavigator, ByVal ProcessDocumentPrintedValues As Boolean)

        Dim locTag As FENSALIXTagLocation
        Dim iIntStart As Integer = 0
        Dim blankifnodatastartTagActive As Boolean? = False

        ' An empty start text finds the next tag of any kind.
        locTag = m_DocumentParser.GetLocationOfTagByStartText(Text, "", iIntStart, True)
        While Not (locTag Is Nothing)

            ' Checking for cancellation on every tag lets long templates stop in the middle of the
            ' text.
            If Not Me.m_dstReportDefinition Is Nothing Then
                Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
            End If

            DocumentWriter.Write(Text.Substring(iIntStart, locTag.StartPosition - iIntStart))

            'Make sure the formatting for the tag is output
            DocumentWriter.Write(locTag.FormattingThatWasPartOfTag)

            Try

                ' The writer records the tag, and that decides whether blank lines in the line can
                ' be removed.
                If locTag.GetTextAtLocationCleaned = "cmd.removelineifnodata" Then
                    DocumentWriter.FoundRemoveLineIfNoDataTag()

                ElseIf locTag.IsAggregateDataField Then

                    Dim strData As String = GetFieldData_AggregateFunction(Data, locTag)
                    DocumentWriter.WriteDataValue(strData)

                ElseIf locTag.IsNormalDataField Then

                    Dim strData As String = GetFieldData_NormalData(Data, locTag)

                    ' Data values go through the CAF sanitiser only for HTML-format email or
                    ' envelope messages. Every other case writes the value unchanged.
                    If m_dstReportDefinition.ReportRow.IsMessage Then
                        If m_dstReportDefinition.ReportRow.IsEmail OrElse m_dstReportDefinition.ReportRow.IsEnvelope Then
                            If m_dstReportDefinition.ReportRow.EmailFormatID = TextFormat.HTML Then
                                'remove tags that could be in the data output that may be confused with CAF tags
                                DocumentWriter.WriteDataValue(CCCCAFTagExtractor.SanitizeDataForCAFTag(strData))

                            Else
                                DocumentWriter.WriteDataValue(strData)
                            End If
                        Else
                            DocumentWriter.WriteDataValue(strData)
                        End If
                    Else
                        DocumentWriter.WriteDataValue(strData)
                    End If

                ElseIf locTag.IsNormalEnvelopeField Then

                    Dim strData As String = GetFieldData_NormalEnvelope(locTag, Data)

                    If m_dstReportDefinition.ReportRow.IsMessage Then
                        If m_dstReportDefinition.ReportRow.IsEmail OrElse m_dstReportDefinition.ReportRow.IsEnvelope Then
                            If m_dstReportDefinition.ReportRow.EmailFormatID = TextFormat.HTML Then
                                'remove tags that could be in the data output that may be confused with CAF tags
                                DocumentWriter.WriteDataValue(CCCCAFTagExtractor.SanitizeDataForCAFTag(strData))

                            Else
                                DocumentWriter.WriteDataValue(strData)
                            End If
                        Else
                            DocumentWriter.WriteDataValue(strData)
                        End If
                    Else
                        DocumentWriter.WriteDataValue(strData)
                    End If
                ElseIf locTag.IsSubreportField Then

                    Dim strData As String = GetSubReportText(Data, locTag)

                    ' A non-empty sub report marks the line as holding data, which prevents
                    ' blank-line removal on that line. The sub report text is written with Write,
                    ' not WriteDataValue.
                    If Len(strData) > 0 Then DocumentWriter.IsDataInCurrentLine = True
                    DocumentWriter.Write(strData)

                ElseIf locTag.GetTextAtLocationCleaned = "cmd.blankifnodatastart" Then
                    ' The flag is a nullable Boolean but is only ever False or True, so it never
                    ' evaluates as Nothing here.
                    If (blankifnodatastartTagActive) Then
                        'We have two blankifnodatastart tags in a row
                        DocumentWriter.Write("#Invalid tag: " & locTag.GetTextAtLocationCleaned & " ... blankifnodatastart must be followed by a blankifnodataend before creating another blankifnodatastart#")
                    Else
                        blankifnodatastartTagActive = True
                        DocumentWriter.Write("")
                    End If
                ElseIf locTag.GetTextAtLocationCleaned = "cmd.blankifnodataend" Then
                    If (blankifnodatastartTagActive <> True) Then
                        'We have a blankifnodataend tag without a blankifnodatastart tag
                        DocumentWriter.Write("#Invalid tag: " & locTag.GetTextAtLocationCleaned & " ... blankifnodataend must have a blankifnodatastart before it#")
                    Else
                        DocumentWriter.Write("")
                        blankifnodatastartTagActive = False
                    End If
                Else
                    ' Any tag that is not a data, envelope, sub report or command tag handled
                    ' above is resolved as a system value.
                    Dim strData As String = FENSALIXDocumentLibrary.GetSystemValueTag(locTag, m_DocumentParser, m_dstReportDefinition, m_dstReportViewDefinition, m_dstUserViewForReport, m_dstUserViewForReportDataSource, ProcessDocumentPrintedValues)

                    If m_dstReportDefinition.ReportRow.IsMessage Then
                        If m_dstReportDefinition.ReportRow.IsEmail OrElse m_dstReportDefinition.ReportRow.IsEnvelope Then
                            If m_dstReportDefinition.ReportRow.EmailFormatID = TextFormat.HTML Then
                                'remove tags that could be in the data output that may be confused with CAF tags
                                DocumentWriter.WriteDataValue(CCCCAFTagExtractor.SanitizeDataForCAFTag(strData))

                            Else
                                DocumentWriter.WriteDataValue(strData)
                            End If
                        Else
                            DocumentWriter.WriteDataValue(strData)
                        End If
                    Else
                        DocumentWriter.WriteDataValue(strData)
                    End If


                End If

            Catch ex As Exception
                ' The message is cut to 150 characters and '#' is removed so that it cannot end
                ' the "#…#" marker early.
                Dim strError As String = locTag.GetTextAtLocationCleaned & ", " & FENSALIXStringLibrary.TruncateText(150, ex.Message, True)
                DocumentWriter.Write("#Invalid tag: " & strError.Replace("#", "") & "#")
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "#Invalid tag: " & locTag.GetTextAtLocationCleaned & "#", Nothing)
                ' The marker is written and logged before cancellation is rethrown, so a cancelled
                ' run still leaves the marker in the output. Other exceptions end here.
                FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try
            ' The next search starts just past this tag, and the writes above begin again from
            ' that point.
            iIntStart = locTag.EndPosition + 1
            locTag = m_DocumentParser.GetLocationOfTagByStartText(Text, "", iIntStart, True)
        End While

        ' A start tag left open at the end of the text adds one warning after all the tags.
        If blankifnodatastartTagActive Then
            DocumentWriter.Write("#Invalid tag: All blankifnodatastart tags must be followed by a blankifnodataend tag#")
        End If

        ' Writes any text after the last tag, or the whole text when it has no tags at all.
        DocumentWriter.Write(Text.Substring(iIntStart))

        If Not Me.m_dstReportDefinition Is Nothing Then
            Me.m_dstReportDefinition.CheckCancelCurrentReportOrMessage()
        End If


    End Sub

    ''' <summary>
    ''' Sub report data items are keyed by the main report's name and the sub report's name.
    ''' </summary>
    Private Function FindSubReportFromSubReportDataItemDataCollection(Data As FENSALIXDataTableNavigator, SubReportName As String) As FENSALIXReportDataItem
        Dim colColumnName As String = Me.m_dstReportDefinition.ReportRow.ReportName
        FindSubReportFromSubReportDataItemDataCollection = Data.ReportDataLoader.SubReportDataCollection.FindReportDataItem(colColumnName, SubReportName)
    End Function


    ''' <summary>
    ''' Resolves an inline sub report tag by its lowercased field name. An unknown name becomes a
    ''' visible "(Sub report/message '…' not found)" text rather than an exception.
    ''' </summary>
    Private Function GetSubReportText(Data As FENSALIXDataTableNavigator, locTag As FENSALIXTagLocation) As String
        Dim sbrdtiSubReport As FENSALIXReportDataItem
        Dim strSubReportName As String

        strSubReportName = locTag.GetDataFieldName.ToLower()
        sbrdtiSubReport = FindSubReportFromSubReportDataItemDataCollection(Data, strSubReportName)
        If sbrdtiSubReport IsNot Nothing Then
            Return GetSubReportText(Data, sbrdtiSubReport, Nothing)
        Else
            Return "(Sub report/message '" + strSubReportName + "' not found)"
        End If
    End Function

    ''' <summary>
    ''' Renders a sub report to a string and reports through WasSubReportDataThere whether its
    ''' navigator had rows. A non-attachment sub report needs a document format that is either plain
    ''' text or the same as the main report's format. Sub attachments are expanded as whole
    ''' documents with head and tail, while inline sub reports use only their repeatable part.
    ''' Plain-text output is converted for an HTML or rich-text main report.
    ''' </summary>
    Private Function GetSubReportText(Data As FENSALIXDataTableNavigator, Item As FENSALIXReportDataItem, ByRef WasSubReportDataThere As Boolean) As String

        FENSALIXCheck.CheckNotNothing(Item, "Item")
        Dim strColumnName As String = Me.m_dstReportDefinition.ReportRow.ReportName
        Dim MainTextFormat? As TextFormat
        Dim SubTextFormat? As TextFormat
        MainTextFormat = FENSALIXMessageLibrary.GetMessageFormat(Item.MainReportDefinition, True)
        SubTextFormat = FENSALIXMessageLibrary.GetMessageFormat(Item.SubReportDefinition, False)

        'If we do not have a document then we cannot add the sub report
        If Not Item.IsSubAttachment AndAlso Not SubTextFormat.HasValue Then
            Throw New FENSALIXBusinessException("The sub " + Item.MainReportDefinition.EntityName + " (" + Item.SubReportName + ") does not have a document layout so cannot be added as a document sub report")
        End If
        If Item.IsSubAttachment Then
            SubTextFormat = FENSALIXMessageLibrary.GetMessageFormat(Item.SubReportDefinition, True)
        End If
        ' For example, a rich-text main report with a plain-text sub report passes, but an HTML
        ' main report with a rich-text sub report throws.
        If Not Item.IsSubAttachment AndAlso SubTextFormat.Value <> TextFormat.PlainTextFile AndAlso MainTextFormat.Value <> SubTextFormat.Value Then
            Throw New FENSALIXBusinessException("The main " + Item.MainReportDefinition.EntityName + " (" & Item.MainReportName & "," & MainTextFormat.Value.ToString & ") text format is not the same as the sub " + Item.MainReportDefinition.EntityName + " (" & Item.SubReportName & "," & SubTextFormat.Value.ToString & ") text format")
        End If

        'About to load the subreport. This should have been loaded with the report.
        Dim SubData As FENSALIXDataTableNavigator = Data.GetDataNavigatorForSubReport(strColumnName, Item.SubReportName)
        ' Counts rows before the blocks are processed, so the value reflects the navigator as it
        ' was handed over.
        WasSubReportDataThere = SubData.Count > 0

        'We should use the main reports parser if the formats are the same 
        Dim SubDocumentParser As FENSALIXDocumentParser = m_DocumentParser
        ' A separate parser for the sub report's format is created only when it differs from the
        ' main format. Otherwise the main report's parser is shared.
        If MainTextFormat.Value <> SubTextFormat.Value Then
            SubDocumentParser = FENSALIXMessageLibrary.CreateParser(SubTextFormat.Value)
        End If

        Dim strRepeatableText As String

        strRepeatableText = Item.ProcessedBodyText

        Dim dataSubAttachment() As FENSALIXDocumentRepeatBlock
        If Item.IsSubAttachment Then
            dataSubAttachment = GetRepeatBlocksFromTextAsWholeDocument(strRepeatableText, Item.SubReportDefinition, Nothing, Item.UserViewForReport, Item.UserViewForReportDataSource, SubDocumentParser, SubData)
        Else
            'Get the text at the location of the repeat tags
            Dim repeatTags As FENSALIXStringLocation = SubDocumentParser.GetRepeatableTextFromDoc(strRepeatableText)
            ' The Nothing check keeps the whole body text when the parser finds no repeatable
            ' part.
            If Not repeatTags Is Nothing Then
                strRepeatableText = repeatTags.GetTextAtLocation
            End If
            'Expand it into repeatblocks
            dataSubAttachment = GetRepeatBlocksFromText(strRepeatableText, Item.SubReportDefinition, Nothing, Item.UserViewForReport, Item.UserViewForReportDataSource, SubDocumentParser, SubData, Nothing)
        End If
        'create a text writer to capture the output of the block
        Dim NewTextWriter As New StringWriter()
        Using subdocumentTextWriter As FENSALIXDocumentTextWriter = New FENSALIXDocumentTextWriter(NewTextWriter, SubDocumentParser)

            ' Each block is disposed right after processing. False for
            ' ProcessDocumentPrintedValues applies to all sub report output.
            For Each repeatblock As FENSALIXDocumentRepeatBlock In dataSubAttachment
                Using repeatblock
                    repeatblock.ProcessBlock(subdocumentTextWriter, False)

                End Using
            Next
        End Using

        Dim strSubReportData As String


        ' ToString is read after the Using block so that the document writer has finished writing
        ' into the StringWriter.
        strSubReportData = NewTextWriter.ToString

        'If we are converting between plain text and rich text or other formats, we need to convert the data.
        'For now we are converting very basic data like line feeds and tabs


        If MainTextFormat.Value <> SubTextFormat.Value AndAlso SubTextFormat.Value = TextFormat.PlainTextFile Then

            If MainTextFormat.Value = TextFormat.HTML Then
                strSubReportData = ConvertPlainTextToHtml(strSubReportData)
            ElseIf MainTextFormat.Value = TextFormat.RichTextFile Then
                strSubReportData = ConvertPlainTextToRtf(strSubReportData)
            End If

        End If

        Return strSubReportData

    End Function

    Private Function ConvertPlainTextToHtml(ByVal PlainText As String) As String
        ' Each CRLF is prefixed with the first new-line separator of this block's parser, so the
        ' line breaks take the main report's form.
        PlainText = PlainText.Replace(vbCrLf, m_DocumentParser.GetNewLineSeparator()(0) & vbCrLf)
        ' Spaces are replaced in pairs, so three spaces become "&nbsp;&nbsp; ". For example,
        ' "a  b" followed by a tab and "c" becomes "a&nbsp;&nbsp;b&nbsp;&nbsp;&nbsp;c".
        PlainText = PlainText.Replace("  ", "&nbsp;&nbsp;")
        PlainText = PlainText.Replace(vbTab, "&nbsp;&nbsp;&nbsp;")
        Return PlainText
    End Function

    Private Function ConvertPlainTextToRtf(ByVal PlainText As String) As String
        ' Only line breaks are converted for rich text. Spaces and tabs are kept as they are.
        PlainText = PlainText.Replace(vbCrLf, m_DocumentParser.GetNewLineSeparator()(0) & vbCrLf)
        Return PlainText
    End Function

    ''' <summary>
    ''' Looks the name up on the current row's table, first as given and then with runs of spaces
    ''' collapsed. Returns Nothing when neither form matches.
    ''' </summary>
    Private Function FindColumnFromColumnNameAllowDuplicateSpaces(ByVal Data As FENSALIXDataTableNavigator, ByVal strColumnName As String) As DataColumn
        Dim col As DataColumn

        col = FENSALIXFieldLibrary.FindColumn(Data.CurrentRow.Table, strColumnName)
        If col Is Nothing Then
            col = FENSALIXFieldLibrary.FindColumn(Data.CurrentRow.Table, FENSALIXGeneralRegExLibrary.RemoveDuplicateSpaces(strColumnName))
            If col Is Nothing Then
                Return Nothing
            Else
                Return col
            End If
        Else
            Return col
        End If

    End Function

    ''' <summary>
    ''' Resolves a data tag from the current row. Byte-array columns are rendered as images. Other
    ''' values are formatted only for FENSALIXDataColumn columns with a current row, and the result
    ''' is passed through the parser's value fixing. An unknown field becomes a visible "(Field '…'
    ''' not found)" text.
    ''' </summary>
    Private Function GetFieldData_NormalData(ByVal Data As FENSALIXDataTableNavigator, ByVal locTag As FENSALIXTagLocation) As String

        Dim strColumnName As String
        Dim strData As String
        Dim col As DataColumn

        'Get the column name
        strColumnName = locTag.GetDataFieldName.ToLower()
        col = FindColumnFromColumnNameAllowDuplicateSpaces(Data, strColumnName)

        'Check for &amp; and replace with & if required
        If col Is Nothing Then
            ' The HTML entity "&amp;" is turned back into "&" and the lookup tried again. This
            ' covers fields whose names contain an ampersand.
            If strColumnName.Contains("&amp;") Then
                strColumnName = strColumnName.Replace("&amp;", "&")
                col = FindColumnFromColumnNameAllowDuplicateSpaces(Data, strColumnName)

            End If
        End If

        If Not col Is Nothing Then

            If col.DataType Is GetType(Byte()) Then
                strData = GetImageData(col, Data, locTag)
            Else
                Dim rowInfo As DataRow

                Dim crdcColumn As FENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
                Dim strFormatting As String
                rowInfo = Data.CurrentRow
                strFormatting = locTag.GetTextAtLocationCleaned
                Dim strFormatSpecifier As String
                strFormatSpecifier = locTag.GetValueFormatSpecifier()
                ' Only FENSALIXDataColumn columns with a current row are formatted. Anything
                ' else gives an empty string.
                If Not crdcColumn Is Nothing AndAlso Not rowInfo Is Nothing Then
                    ' The tag's format specifier is applied by FormatValue. The tag text read into
                    ' strFormatting above is not used in the formatting.
                    strData = FENSALIXFieldLibrary.FormatValue(rowInfo, col, strFormatSpecifier, m_DocumentParser)
                Else
                    strData = ""
                End If

                ' Also runs on an empty string, so the parser can adjust empty values too.
                strData = m_DocumentParser.FixValueFormatting(strData)
            End If

            Return strData
        Else

            Return "(Field '" & strColumnName & "' not found)"
        End If
    End Function

    ''' <summary>
    ''' Fills EnvelopeRecipients from the report's Report_EnvelopeRecipients rows, copying sequence,
    ''' name, email address, role and the two data source column names. It does nothing once the
    ''' table has any row, so further calls add no duplicates.
    ''' </summary>
    Public Sub CopyEnvelopeRecipient()
        If m_dstReportDefinition.EnvelopeRecipients.Select.Count = 0 Then
            Dim dst As FENSALIX_Report_EnvelopeRecipientDataTable = m_dstReportDefinition.Report_EnvelopeRecipients
            Dim dstRecipient As FENSALIX_EnvelopeRecipientDataTable = m_dstReportDefinition.EnvelopeRecipients
            Dim drwRecipient As FENSALIX_EnvelopeRecipientRow
            For Each drwSource As FENSALIX_Report_EnvelopeRecipientRow In dst.Select
                drwRecipient = dstRecipient.NewRow
                drwRecipient.SequenceNum = drwSource.SequenceNumber
                drwRecipient.Name = drwSource.NameText
                drwRecipient.EmailAddress = drwSource.EmailAddressText
                drwRecipient.Role = drwSource.Role
                drwRecipient.BooleanDataSourceColumnName = drwSource.BooleanDataSourceColumnName
                drwRecipient.DateDataSourceColumnName = drwSource.DateDataSourceColumnName
                m_dstReportDefinition.EnvelopeRecipients.AddRow(drwRecipient)
            Next
        End If

    End Sub

    ''' <summary>
    ''' A recipient name may itself hold a data or systemvalue tag. That tag is resolved against the
    ''' given data, and any other text is returned unchanged. The prefix check ignores case.
    ''' </summary>
    Private Function ReplaceEnvelopeTag(TagString As String, Data As FENSALIXDataTableNavigator) As String

        Dim locTag As FENSALIXTagLocation
        locTag = m_DocumentParser.GetLocationOfTagByStartText(TagString, "", 0, True)

        If TagString.ToLower.StartsWith("<data") Then
            Return GetFieldData_NormalData(Data, locTag)
        ElseIf TagString.ToLower.StartsWith("<systemvalue") Then
            Return FENSALIXDocumentLibrary.GetSystemValueTag(locTag, m_DocumentParser, m_dstReportDefinition, m_dstReportViewDefinition, m_dstUserViewForReport, m_dstUserViewForReportDataSource, False)
        Else
            Return TagString
        End If
    End Function


    ''' <summary>
    ''' Resolves envelope tags of the form "recipient N name", "recipient N initials", "recipient N
    ''' signature" and "recipient N date signed". N must lie between 1 and the recipient count. Name
    ''' and initials are returned from the matching EnvelopeRecipients row. A matching signature or
    ''' date-signed tag, or a valid name or initials tag whose ordinal has no row, is rebuilt as the
    ''' tag prefix plus the original field name plus "&gt;". Everything else becomes "(Field '…' not
    ''' found)".
    ''' </summary>
    Private Function GetFieldData_NormalEnvelope(ByVal locTag As FENSALIXTagLocation, ByVal Data As FENSALIXDataTableNavigator) As String
        'get envelope recipient column
        'get envelope column
        Dim strColumnName As String

        ' The prefix is the tag text up to and including its first ':'. With no ':' the prefix is
        ' empty.
        Dim delimiterPosition As Integer = locTag.ToString.IndexOf(":") + 1
        Dim Prefix As String = locTag.ToString.Substring(0, delimiterPosition)
        Dim strData As String = locTag.GetDataFieldName

        strColumnName = strData.ToLower()

        Dim envelopeRecipientCount As Integer = 0

        Dim inputString As String = String.Empty
        ' The count comes from EnvelopeRecipients when the block came through
        ' ProcessBlockCallFromEnvelope or the sender screen is open. Otherwise it comes from
        ' Report_EnvelopeRecipients. The flag is cleared here, so it affects only the first
        ' envelope field.
        If m_IsEnvelopeFromSendingWizard OrElse FENSALIXExecutionContext.ContainsScreen("FENSALIXMessageSender") Then
            m_IsEnvelopeFromSendingWizard = False
            If m_dstReportDefinition.EnvelopeRecipients IsNot Nothing AndAlso m_dstReportDefinition.EnvelopeRecipients.Select.Count > 0 Then
                envelopeRecipientCount = m_dstReportDefinition.EnvelopeRecipients.Select.Count
            End If
        Else
            If m_dstReportDefinition.Report_EnvelopeRecipients IsNot Nothing AndAlso m_dstReportDefinition.Report_EnvelopeRecipients.Select.Count > 0 Then
                envelopeRecipientCount = m_dstReportDefinition.Report_EnvelopeRecipients.Select.Count
            End If
        End If


        ' Requires at least 16 characters and "recipient" as the first word. For example,
        ' "recipient 2 name" has 16 characters, and its first 10, trimmed, give "recipient".
        If envelopeRecipientCount > 0 AndAlso Len(strColumnName) > 15 AndAlso strColumnName.Substring(0, 10).TrimEnd.ToString = "recipient" Then

            Dim ordinal As Integer = 0

            ' Requires exactly two spaces. For "recipient 2 name" the text between position 9 and
            ' "name" at 12 is " 2 ", which trims to ordinal 2.
            If strColumnName.Contains("name") AndAlso Len(strColumnName) - Len(strColumnName.Replace(" ", "").Trim) = 2 Then

                If Integer.TryParse(strColumnName.Substring(Len("recipient"), strColumnName.IndexOf("name") - Len("recipient")).Trim, ordinal) Then
                    If ordinal > 0 AndAlso ordinal <= envelopeRecipientCount Then
                        inputString = "recipient " & CStr(ordinal) & " " & "name"
                        For Each row In m_dstReportDefinition.EnvelopeRecipients.Select
                            If row.SequenceNum = ordinal Then
                                Return ReplaceEnvelopeTag(row.Name, Data)
                            End If
                        Next
                    End If
                End If
            ElseIf strColumnName.Contains("initials") AndAlso Len(strColumnName) > 19 AndAlso Len(strColumnName) - Len(strColumnName.Replace(" ", "").Trim) = 2 Then

                If Integer.TryParse(strColumnName.Substring(Len("recipient"), strColumnName.IndexOf("initials") - Len("recipient")).Trim, ordinal) Then
                    If ordinal > 0 AndAlso ordinal <= envelopeRecipientCount Then
                        inputString = "recipient " & CStr(ordinal) & " " & "initials"
                        For Each row In m_dstReportDefinition.EnvelopeRecipients.Select
                            If row.SequenceNum = ordinal Then
                                ' For example, a name of "Abc D. Efg" becomes "Abc D  Efg". Its
                                ' non-blank words give "A D E", and TrimEnd removes the trailing
                                ' space.
                                Dim initials As String = ReplaceEnvelopeTag(row.Name, Data)
                                Dim name() As String = FENSALIXStringLibrary.SplitDelimitedText(initials.Replace(".", " "), " ", "", False)
                                Dim firstLetter As String = ""
                                For Each i In name
                                    If Not String.IsNullOrWhiteSpace(i) Then
                                        firstLetter = firstLetter & i.Substring(0, 1) + " "
                                    End If
                                Next

                                Return firstLetter.TrimEnd

                            End If
                        Next
                    End If
                End If
            ElseIf strColumnName.Contains("signature") AndAlso Len(strColumnName) > 20 AndAlso Len(strColumnName) - Len(strColumnName.Replace(" ", "").Trim) = 2 Then

                If Integer.TryParse(strColumnName.Substring(Len("recipient"), strColumnName.IndexOf("signature") - Len("recipient")).Trim, ordinal) Then
                    If ordinal > 0 AndAlso ordinal <= envelopeRecipientCount Then
                        inputString = "recipient " & CStr(ordinal) & " " & "signature"
                    End If
                End If
            ElseIf strColumnName.Contains("date signed") AndAlso Len(strColumnName) > 22 AndAlso Len(strColumnName) - Len(strColumnName.Replace(" ", "").Trim) = 3 Then

                If Integer.TryParse(strColumnName.Substring(Len("recipient"), strColumnName.IndexOf("date signed") - Len("recipient")).Trim, ordinal) Then
                    If ordinal > 0 AndAlso ordinal <= envelopeRecipientCount Then
                        inputString = "recipient " & CStr(ordinal) & " " & "date signed"
                    End If
                End If
            End If

        End If

        ' Both sides share the same prefix and ">", so this is true exactly when inputString was
        ' set to the lowercased field name by a valid ordinal.
        If Prefix & inputString & ">" = Prefix & strColumnName & ">" Then
            Return Prefix & strData & ">"
        End If

        Return "(Field '" & strColumnName & "' not found)"

    End Function


    ''' <summary>
    ''' Computes an aggregate expression from the tag with DataTable.Compute. With grouping columns,
    ''' the filter matches the current row's values, using an is-blank test for blank values. Outer
    ''' data is aggregated over the whole table. Any other data is aggregated from the current row
    ''' through a single-row navigator. A format specifier is applied with String.Format. Otherwise
    ''' the result is converted to a string, with Nothing giving an empty string.
    ''' </summary>
    Private Function GetFieldData_AggregateFunction(Data As FENSALIXDataTableNavigator, locTag As FENSALIXTagLocation) As String

        Dim objDataOut As Object = Nothing
        Dim strFormatting As String = locTag.GetValueFormatSpecifier()
        Dim strData As String

        If Not Data.GroupingColumns Is Nothing Then

            Dim strWhereClause As New StringBuilder

            Dim objSqlLanguage As CCCSQLLanguageWriter

            objSqlLanguage = CCCSQLLanguageWriter.CreateSQLWriterForADONET

            For Each dc As DataColumn In Data.GroupingColumns

                ' Joins one condition per grouping column with " AND ", so every grouping value
                ' must match for a row to count.
                If strWhereClause.Length > 0 Then
                    strWhereClause.Append(" AND ")
                End If

                Dim ValueString As String = FENSALIXDataTypeConverter.Convert(Of String)(FENSALIXDataSetLibrary.GetRowItemData(Data.CurrentRow, dc))
                Dim objFilterOperator As FilterOperator
                ' Blank values use the is-blank operator instead of an equality test against an
                ' empty string.
                If FENSALIXBlankLibrary.IsBlank(ValueString) Then
                    objFilterOperator = FilterOperator.OperatorIsBlank
                Else
                    objFilterOperator = FilterOperator.OperatorEquals
                End If
                Dim crdcColumn As FENSALIXDataColumn = TryCast(dc, FENSALIXDataColumn)
                Dim objColumnAvailable As ICCCAvailableColumn = Nothing
                If Not crdcColumn Is Nothing Then
                    objColumnAvailable = crdcColumn.GetAvailableColumn()
                End If

                strWhereClause.Append(objSqlLanguage.GetWhereClause(dc.ColumnName, dc.DataType, objColumnAvailable, objFilterOperator, ValueString, ColumnType.HardCodedValue, Nothing))

            Next

            ' The expression is evaluated on the table of the current row, with the filter built
            ' from all grouping columns.
            objDataOut = Data.CurrentRow.Table.Compute(locTag.GetAggregateDataField(), strWhereClause.ToString)


        ElseIf Data.IsOuterData Then
            objDataOut = Data.CurrentRow.Table.Compute(locTag.GetAggregateDataField(), "")
        Else

            'return single row for each group
            Data = FENSALIXDataTableNavigator.CreateNavigatorForSingleRow(Data.CurrentRow, Data.ReportDataLoader)
            ' MoveNext positions the new navigator on its only row so that CurrentRow can be read
            ' on the next line.
            Data.MoveNext()

            objDataOut = Data.CurrentRow.Table.Compute(locTag.GetAggregateDataField(), "")
        End If
        If Len(strFormatting) > 0 Then

            strFormatting = m_DocumentParser.FixValueFormattingForStringFormat(strFormatting)
            ' For example, the specifier "N2" and a result of 1234.5 give "1,234.50" under a
            ' culture that groups with commas.
            strData = String.Format("{0:" + strFormatting + "}", objDataOut)
        Else
            If Not objDataOut Is Nothing Then

                strData = FENSALIXDataTypeConverter.Convert(Of String)(objDataOut)
            Else
                strData = ""
            End If
        End If

        strData = m_DocumentParser.FixValueFormatting(strData)
        Return strData

    End Function

    ''' <summary>
    ''' Turns cmd.repeatseparator tags, and then any remaining cmd. tags, into visible error
    ''' messages in SourceText. Each search for the next tag starts from the end position of the tag
    ''' just replaced.
    ''' </summary>
    Private Sub ReplaceInvalidTags(ByRef SourceText As String, ByVal DocumentParser As FENSALIXDocumentParser)

        Dim locTag As FENSALIXTagLocation
        Dim strError As String
        Dim intStart As Integer = 0

        'Test for the repeat separator tag
        locTag = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.repeatseparator", intStart, True)
        If Not locTag Is Nothing Then
            strError = "(Command 'cmd.repeatseparator' is an invalid tag. RepeatSeparator command should match its corresponding RepeatBlock)"
            While Not locTag Is Nothing
                SourceText = locTag.ReplaceValueOfTag(strError)
                locTag = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.", locTag.EndPosition, True)
            End While
        End If

        'test for any other invalid cmd tag
        locTag = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.", intStart, True)

        If Not locTag Is Nothing Then
            strError = "(Command '" + locTag.GetTextAtLocationCleaned + "' is an unknown tag)"
            While Not locTag Is Nothing
                SourceText = locTag.ReplaceValueOfTag(strError)
                locTag = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.", locTag.EndPosition, True)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Builds image output for a byte-array column. The tag text has its enclosing brackets and the
    ''' "data:&lt;column&gt;" part removed (ignoring case), and what is left gives the size. For
    ''' example, ",120,80" splits into three parts, giving width 120 and height 80, while
    ''' ",Height=50" sets only the height. A parse failure, or any other number of parts, falls back
    ''' to size 0, 0.
    ''' </summary>
    Private Function GetImageData(col As DataColumn, Data As FENSALIXDataTableNavigator, locTag As FENSALIXTagLocation) As String

        Dim strSizes As String = locTag.GetTextAtLocationCleaned

        strSizes = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strSizes, "<", ">")

        'if the text in locTag is just the field name.  Don't need to do this if just the field name is at locTag--otherwise the word 'tag' will be removed from the data tag.
        strSizes = Strings.Replace(strSizes, "data:" + col.ColumnName, "", 1, -1, CompareMethod.Text)


        Dim strImage As String = Nothing
        If Len(strSizes) > 0 Then
            Try
                Dim strValuesAfterImage() As String = strSizes.Split(","c)

                Dim intWidth As Integer = 0
                Dim intHeight As Integer = 0
                Dim strWidth As String = Nothing
                Dim strHeight As String = Nothing

                If strValuesAfterImage.Length = 2 OrElse strValuesAfterImage.Length = 3 Then

                    strWidth = Trim(strValuesAfterImage(1))
                    If strValuesAfterImage.Length = 3 Then strHeight = Trim(strValuesAfterImage(2))

                    If Len(strWidth) > 0 Then
                        If strWidth.StartsWith("Width=", StringComparison.OrdinalIgnoreCase) Then
                            ' The substring after the 6-character "Width=" prefix is the width. A
                            ' bare number in the first position is also read as width.
                            intWidth = CInt(strWidth.Substring(6))
                        ElseIf strWidth.StartsWith("Height=", StringComparison.OrdinalIgnoreCase) Then
                            intHeight = CInt(strWidth.Substring(7))
                        Else
                            intWidth = CInt(strWidth)
                        End If
                    End If

                    If Len(strHeight) > 0 Then
                        If strHeight.StartsWith("Width=", StringComparison.OrdinalIgnoreCase) Then
                            intWidth = CInt(strHeight.Substring(6))
                        ElseIf strHeight.StartsWith("Height=", StringComparison.OrdinalIgnoreCase) Then
                            intHeight = CInt(strHeight.Substring(7))
                        Else
                            ' A bare number in the second position is read as height. Either
                            ' position may use "Width=" or "Height=" in place of the order.
                            intHeight = CInt(strHeight)
                        End If
                    End If

                    strImage = GetColumnDataAsString_Image(Data.CurrentRow, col, intWidth, intHeight)
                End If

            Catch ex As Exception
                ' CInt failures end up here and leave strImage as Nothing, so the default size
                ' below is used. Only cancellation is rethrown.
                FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)

            End Try


        End If

        'if the string that defines the image sizes is blank, set the default.
        If Len(strImage) = 0 Then

            strImage = GetColumnDataAsString_Image(Data.CurrentRow, col, 0, 0)

        End If

        Return strImage

    End Function

    Private Function GetColumnDataAsString_Image(ByVal row As DataRow, ByVal col As DataColumn, ByVal Width As Integer, ByVal Height As Integer) As String
        ' A null cell gives "(No image present)" and never reaches the parser.
        If row.IsNull(col) Then
            Return "(No image present)"
        Else
            Dim bImg() As Byte
            bImg = row.Item(col)
            Return m_DocumentParser.FormatImage(bImg, Width, Height)
        End If
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Drops this block's references so that it holds no data after ProcessBlock. The
        ' navigators, parser and datasets are only released, not disposed, because the parent and
        ' other blocks share them. A second call does nothing more.
        If Not Me.disposedValue Then
            Me.m_strText = Nothing
            Me.m_ChildData = Nothing
            Me.m_ParentData = Nothing
            Me.m_DocumentParser = Nothing
            Me.m_dstReportDefinition = Nothing
            Me.m_strSeparatorText = Nothing
            Me.m_dstReportViewDefinition = Nothing
            Me.m_dstUserViewForReport = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
