''' <summary>
''' Turns the main message template into document rows by running it through repeat blocks against
''' the navigator's data and storing the text on a FENSALIX_DocumentRow. InitialiseForProcessing
''' must run before CreateMessageRow, because it empties the global font and colour tables and, for
''' rich text messages, rewrites MainMessageTextTemplate, which CreateMessageRow then reads. The
''' pending-message overrides use a fresh document table's adapter to delete rows by pending ID or
''' to set them pending with a due date. SetErrorMessageToRow stores an error message on a document
''' row and sets its broken rules to Nothing.
''' </summary>
Public Class FENSALIXDocumentMessageWriter
    Inherits CCCbaseMessageWriter

    Public Sub New()

    End Sub

    Public Overrides Sub InitialiseForProcessing(ByVal MessageDefinition As FENSALIXReportDataSet, _
                                                 ByVal UserViewReport As FENSALIXDataViewDataSet, _
                                                 ByVal UserViewDataSource As FENSALIXDataViewDataSet)
        Dim eFormat As TextFormat
        MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)

        'Clear the font and colour table to avoid mixing fonts and colours between messages
        Me.ReportDataLoader.SubReportDataCollection.GlobalFontTable.ClearFonts()
        Me.ReportDataLoader.SubReportDataCollection.GlobalColourTable.ClearColours()


        ' Only a rich text format changes the template here; for other formats the template
        ' reaches CreateMessageRow unchanged. The colour, font and style passes run in order, and
        ' each pass works on the text returned by the one before it.
        eFormat = FENSALIXMessageLibrary.GetMessageFormat(MessageDefinition, True).Value
        If eFormat = TextFormat.RichTextFile Then
            'Replace the colours
            Me.MainMessageTextTemplate = Me.ReportDataLoader.SubReportDataCollection.GlobalColourTable.ProcessDocument(Me.MainMessageTextTemplate, False)

            'Extract any fonts from the global section and remove those sections from the document if requested
            Me.MainMessageTextTemplate = Me.ReportDataLoader.SubReportDataCollection.GlobalFontTable.ExtractFontsFromRTFDocument(Me.MainMessageTextTemplate, False, Me.MainMessageParser)

            'Extract any styles from the document
            Me.MainMessageTextTemplate = CCCRTFStyleSheet.ExtractStylesFromRTFDocument(Me.MainMessageTextTemplate, False, Me.MainMessageParser)
        End If
    End Sub

    Protected Overrides Function CreateMessageRow(ByVal data As FENSALIXDataTableNavigator, _
                                                  ByVal MessageTable As DataTable,
                                                  ByVal KeyValue As String,
                                                  ByVal RowDescription As String, _
                                                  ByVal PendingID As Guid, _
                                                  ByVal PendingOrderID As Integer,
                                                  ByVal UserName As String, _
                                                  ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow
        Dim dRptTable As FENSALIX_DocumentDataTable
        Dim sb As Text.StringBuilder
        Dim dRow As FENSALIX_DocumentRow
        Dim ProcessedText As String
        Dim sw As IO.StringWriter
        Dim RepeatBlock As FENSALIXDocumentRepeatBlock

        dRptTable = MessageTable

        ' The builder starts with the template's length as its capacity. An empty template skips
        ' all block processing, so the row gets an empty body.
        sb = New Text.StringBuilder(Len(Me.MainMessageTextTemplate))
        If Len(Me.MainMessageTextTemplate) > 0 Then
            sw = New IO.StringWriter(sb)

            ' ProcessedText is read from the builder only after this Using block has closed the
            ' writer, so all of the output is in the builder by then.
            Using output As New FENSALIXDocumentTextWriter(sw, Me.MainMessageParser)
                'Process a number of repeat blocks in the message text that will be created from the data coming back from the server
                For Each RepeatBlock In FENSALIXDocumentRepeatBlock.GetRepeatBlocksFromTextAsWholeDocument(Me.MainMessageTextTemplate, Me.MessageDefinition, Me.ViewForReport, Me.UserViewForReport, Me.UserViewForReportDataSource, Me.MainMessageParser, data)
                    ' Each repeat block is disposed once it has written its output. The cancel
                    ' check runs after every block, so a long document can stop between blocks
                    ' rather than only at the end.
                    Using RepeatBlock
                        RepeatBlock.ProcessBlock(output, False)
                        If Not Me.MessageDefinition Is Nothing Then
                            Me.MessageDefinition.CheckCancelCurrentReportOrMessage()
                        End If
                    End Using
                Next
            End Using
        End If

        ProcessedText = sb.ToString()

        ' The row is built from the processed text together with the navigator's current row, the
        ' pending ID, the key and the description, and then takes the order, creator and creation
        ' time.
        dRow = dRptTable.NewFENSALIX_DocumentRow(Me.MessageDefinition, ProcessedText, UserName, data.CurrentRow(True), PendingID, KeyValue, RowDescription, Me.UserViewForReportDataSource)
        dRow.PendingOrderID = PendingOrderID
        dRow.CreatedBy = UserName
        dRow.CreatedDate = FENSALIXDateTimeLibrary.Now

        'Validate the document text if plain text
        If dRow.BodyFormatID = TextFormat.PlainTextFile Then
            FENSALIXValidationLibrary.ValidateNotBlank(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(dRow.Body), "Document Text", EnforcementLevel.NoEnforcement, dRow.BrokenRules)
            If dRow.BrokenRules.Any = True Then
                dRow.ErrorMessage = dRow.BrokenRules.Item(0).Description
            End If
        End If


        ' A last cancel check runs after the row is complete, so it also covers an empty template,
        ' where no block loop ran.
        If Not Me.MessageDefinition Is Nothing Then
            Me.MessageDefinition.CheckCancelCurrentReportOrMessage()
        End If

        Return dRow
    End Function

    Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()
    End Function

    Protected Overrides Sub ClearAllPendingMessagesCore(ByVal PendingID As System.Guid)
        Dim dtblTable As FENSALIX_DocumentDataTable
        Dim dvwTable As FENSALIXDataViewDataSet

        ' The view selects the primary key columns plus PendingID and filters on the given
        ' PendingID, so the adapter's Delete works only on document rows in that pending batch.
        dtblTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()
        dvwTable = FENSALIXDataViewDataSet.CreateDataView(dtblTable)
        dvwTable.Columns.AddPKColumns()
        dvwTable.Columns.EnsureColumnIsSelected(False, False, dtblTable.PendingIDColumn)
        dvwTable.Filters.SetColumnFilter(dtblTable.PendingIDColumn, PendingID)

        dtblTable.TableAdapter.Delete(dtblTable, dvwTable)
    End Sub

    Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(ByVal DueDate As Date)
        Dim dtblTable As FENSALIX_DocumentDataTable

        dtblTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()
        ' The pending ID comes from the writer's own PendingID property rather than from a
        ' parameter.
        dtblTable.TableAdapter.SetDocumentStatusPending(Me.PendingID, DueDate)
    End Sub

    Protected Overrides Sub SetErrorMessageToRow(dRow As FENSALIXDataRow, ErrMessage As String)
        Dim dRptRow As FENSALIX_DocumentRow
        ' The cast fails for any row that is not a FENSALIX_DocumentRow, so this override only
        ' accepts rows that this writer produced.
        dRptRow = CType(dRow, FENSALIX_DocumentRow)
        dRptRow.ErrorMessage = ErrMessage
        dRow.BrokenRules = Nothing
    End Sub

End Class
