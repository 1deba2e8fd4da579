' Details form for one envelope row. It shows the envelope's recipients, its document body with a
' plain-text preview, and its attached files, each in its own grid filtered by the envelope ID.
' Editing is allowed only when both the caller (through Initialise) and the report's
' CanModifyProcessedMessages flag permit it, and that result decides which buttons and grid
' commands appear. Editing writes the body to a temporary file and watches it through
' FENSALIXFileWatcher. On the watcher's save event, the file is read back into the database row
' and the grid is refreshed. Both Initialise overloads take effect only when called before
' InitialiseFormForDataRow.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXEnvelopeDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_EnvelopeRow, FENSALIXDataSet)


    ''' <summary>
    ''' Starts True. InitialiseFormForDataRow can only turn it off, never on, by combining it with
    ''' the report's flag.
    ''' </summary>
    Private m_AllowEditEnvelope As Boolean = True

    ''' <summary>
    ''' Report definition for the envelope. When it is left Nothing, it is looked up from the row's
    ''' ReportID, and OpenDocToEdit refuses to open a document without it.
    ''' </summary>
    Private Env_ReportDefinition As FENSALIXReportDataSet = Nothing

    ''' <summary>
    ''' Temporary file path of the document last opened for editing. SaveDocumentChanges reads the
    ''' edited text back from this path.
    ''' </summary>
    Private m_CurrentDocEditFilename As String = ""
#Region " Details "

    ''' <summary>
    ''' Must run before InitialiseFormForDataRow, which reads the flag. Passing False keeps the
    ''' envelope read-only whatever the report allows.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal AllowEditEnvelope As Boolean)
        Me.m_AllowEditEnvelope = AllowEditEnvelope
    End Sub


    ''' <summary>
    ''' Supplying the report here skips the FindReport lookup by ReportID in
    ''' InitialiseFormForDataRow.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal Env_ReportDataSet As FENSALIXReportDataSet)
        Me.Env_ReportDefinition = Env_ReportDataSet
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_EnvelopeRow, ByVal MakeFieldsReadOnly As Boolean)
        If Env_ReportDefinition Is Nothing Then
            Env_ReportDefinition = FENSALIXMetaData.FindReport(Row.ReportID.Value)
        End If
        ' Narrows the flag by the first report row's CanModifyProcessedMessages. For example,
        ' caller True and report False gives False, while caller False stays False without
        ' consulting the report. This must happen before LoadDocuments, which picks grid commands
        ' from the flag.
        If m_AllowEditEnvelope Then
            m_AllowEditEnvelope = Env_ReportDefinition.Report(0).CanModifyProcessedMessages.Value
        End If
        ' The loaders below run after the base initialisation and filter each grid by
        ' DataRow.EnvelopeID.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        LoadReceipients()
        LoadDocuments()
        SetPreviewRow()
        LoadAdditionalDocuments()

        ' In edit mode the edit button and attachment delete are shown. Otherwise only the
        ' preview-only button is shown, and its command was chosen by LoadDocuments.
        grdAdditionalDocuments.DeleteCommand.IsVisible = m_AllowEditEnvelope
        Me.btnPreviewDoc.Visible = m_AllowEditEnvelope
        Me.btnOnlyPreviewDoc.Visible = Not m_AllowEditEnvelope
    End Sub

    Protected Overridable Sub LoadReceipients()
        Dim RecipientTable As FENSALIX_EnvelopeRecipientDataTable = grdRecipients.GetTable(Of FENSALIX_EnvelopeRecipientDataTable)()
        Dim RecipientView As FENSALIXDataViewDataSet = grdRecipients.GetView(RecipientTable)

        ' Recipients are limited to this envelope and listed by SequenceNum ascending.
        ' EnvelopeRecipientID is selected with different flags from the displayed columns.
        RecipientView.Filters.SetColumnFilter(RecipientTable.EnvelopeIDColumn, DataRow.EnvelopeID.Value)
        RecipientView.Columns.EnsureColumnsAreSelected(True, False, _
            RecipientTable.NameColumn, RecipientTable.RoleDescriptionColumn, RecipientTable.EmailAddressColumn, RecipientTable.EnvelopeRecipientStatusColumn)
        RecipientView.Columns.EnsureColumnIsSelected(False, False, RecipientTable.EnvelopeRecipientIDColumn)
        RecipientView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, RecipientTable.SequenceNumColumn)
        grdRecipients.SetDataSource(RecipientTable, RecipientView)

    End Sub

    Private Sub grdRecipients_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdRecipients.CreateDetailsForm
        ' Only existing recipients get a details form, and for a new record e.DetailsForm stays
        ' unset. The form inherits the edit flag, and closing it reloads the selected grid row so
        ' edits show.
        If Not e.IsNewRecord Then
            Dim DetailsForm As FENSALIXRecipientDetail = FENSALIXObjectFactory.CreateObject(Of FENSALIXRecipientDetail)(Me)
            AddHandler DetailsForm.FormClosed, AddressOf UpdateDisplayToReflectChangedRecipientData
            DetailsForm.Initialise(m_AllowEditEnvelope)
            e.DetailsForm = DetailsForm
        End If
    End Sub

    Private Sub UpdateDisplayToReflectChangedRecipientData(ByVal sender As Object, ByVal e As EventArgs)
        grdRecipients.ReloadSingleRowToShowChangedData(grdRecipients.SelectedRow)
    End Sub

    Private ReadOnly Property SelectedEnvelopeID() As Guid?
        Get
            ' Nothing when no document row is selected. OpenDocToEdit and SaveDocumentChanges both
            ' key on this current selection.
            Return If(Me.grdDocuments.SelectedRow Is Nothing, Nothing, DirectCast(grdDocuments.SelectedRow, FENSALIX_EnvelopeRow).EnvelopeID)
        End Get
    End Property

    Protected Overridable Sub LoadDocuments()

        ' The envelope table is created and loaded here rather than taken from the grid.
        ' AllowReloadData False and HasLoadedData True are set around the manual load before the
        ' grid receives it.
        Dim DocumentTable As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)()
        DocumentTable.AllowReloadData = False
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DocumentTable)
        view.Columns.AddPKColumns()
        view.Columns.AddAllColumns(False, False)
        view.Filters.SetColumnFilter(DocumentTable.EnvelopeIDColumn, DataRow.EnvelopeID.Value)
        view.Columns.EnsureColumnsAreSelected(True, False, DocumentTable.ReportNameColumn, DocumentTable.BodyColumn)
        view.Columns.EnsureColumnsAreSelected(False, False, DocumentTable.BodyPlainTextPreviewColumn, DocumentTable.EnvelopeSendingStatusColumn)
        view.Columns.EnsureColumnIsSelected(False, False, DocumentTable.EnvelopeIDColumn)
        view.Columns.RemoveRow(DocumentTable.BodyColumn)

        DocumentTable.TableAdapter.Load(DocumentTable, view)
        DocumentTable.HasLoadedData = True

        ' Only read-only mode binds a command here. It views the signed document when the first
        ' row's status is anything other than SentSuccessfully or Pending. SentSuccessfully,
        ' Pending or no row falls back to the print-preview command.
        If Not m_AllowEditEnvelope Then
            If DocumentTable(0) IsNot Nothing Then
                If DocumentTable(0).EnvelopeSendingStatus <> EnvelopeMessageSendingStatus.SentSuccessfully.ToString() Then
                    If DocumentTable(0).EnvelopeSendingStatus <> EnvelopeMessageSendingStatus.Pending.ToString() Then
                        SetupEnvelopeGridCommands(True)
                    Else
                        SetupEnvelopeGridCommands(False)
                    End If
                Else
                    SetupEnvelopeGridCommands(False)
                End If
            Else
                SetupEnvelopeGridCommands(False)
            End If
        End If

        Me.grdDocuments.SetDataSource(DocumentTable, view)
        grdDocuments.WaitForDataToLoad()

    End Sub

    ''' <summary>
    ''' Creates one command, binds it to btnOnlyPreviewDoc and adds it to the document grid's
    ''' commands, then registers the button with the grid.
    ''' </summary>
    Protected Overridable Sub SetupEnvelopeGridCommands(ByVal BindViewSignedCommand As Boolean)
        If BindViewSignedCommand Then
            Dim ViewSignedDocumentCommand As FENSALIXViewSignedDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXViewSignedDocumentCommand)(Me)
            Me.btnOnlyPreviewDoc.Command = ViewSignedDocumentCommand
            grdDocuments.GetCommands(False).EnsureCommandIsAdded(ViewSignedDocumentCommand)
        Else
            Dim PrintPreviewDocumentCommand As FENSALIXPrintPreviewDocumentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPrintPreviewDocumentCommand)(Me)
            PrintPreviewDocumentCommand.InitialiseCommand(False, True)

            Me.btnOnlyPreviewDoc.Command = PrintPreviewDocumentCommand
            grdDocuments.GetCommands(False).EnsureCommandIsAdded(PrintPreviewDocumentCommand)
        End If
        grdDocuments.AddCustomButtons(btnOnlyPreviewDoc)
    End Sub

    Private Sub SetPreviewRow()
        ' Shows up to three lines of BodyPlainTextPreview beneath each document row. Skipped when
        ' the grid has no DataGrid.
        If grdDocuments.DataGrid IsNot Nothing Then
            With grdDocuments.DataGrid.RootTable
                .PreviewRow = True
                .PreviewRowLines = 3
                .PreviewRowMember = "BodyPlainTextPreview"
            End With
        End If
    End Sub

    Private Sub PrintPreviewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewDoc.Click
        OpenDocToEdit()
    End Sub

    Private Sub OpenDocToEdit()
        If SelectedEnvelopeID.HasValue Then
            ' Loads only the primary key and Body of the selected envelope, which is all that
            ' editing needs.
            Dim EnvelopeTable As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
            Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(EnvelopeTable)
            view.Columns.AddPKColumns()
            view.Columns.EnsureColumnsAreSelected(False, False, EnvelopeTable.BodyColumn)
            view.Filters.SetColumnFilter(EnvelopeTable.EnvelopeIDColumn, SelectedEnvelopeID)
            EnvelopeTable.TableAdapter.Load(EnvelopeTable, view)

            If EnvelopeTable.Count = 0 Then
                FENSALIXMessagePresentation.ShowMessage("Could not locate the selected document in the Database to be able to edit.", _
                    "Preview Not available", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.ErrorMessage)
                Exit Sub
            End If

            If Env_ReportDefinition IsNot Nothing Then


                Dim m_DocumentFilename As String = FENSALIXDocumentLibrary.GetTempFilePath(Env_ReportDefinition)
                ' FileMode.CreateNew raises an IOException if the temp path already exists, and
                ' that exception is not caught here. The body is written with the default ASCII
                ' text encoding, the same encoding SaveDocumentChanges reads with.
                Using fs As New IO.FileStream(m_DocumentFilename, IO.FileMode.CreateNew)
                    Dim swCheck As New IO.StreamWriter(fs, FENSALIXStringLibrary.GetDefaultASCIITextEncoding())
                    swCheck.Write(EnvelopeTable(0).Body)
                    swCheck.Flush()
                    fs.Flush()
                    fs.Close()
                End Using


                ' Kept in a field because the save handler runs later from the watcher event and
                ' needs the same path.
                m_CurrentDocEditFilename = m_DocumentFilename

                Dim FileWatcher As New FENSALIXFileWatcher
                FileWatcher.Initialise(m_CurrentDocEditFilename, Nothing)
                ' Removing before adding keeps the handler attached once to this watcher.
                RemoveHandler FileWatcher.ShouldSaveFileChanges, AddressOf SaveDocumentChanges
                AddHandler FileWatcher.ShouldSaveFileChanges, AddressOf SaveDocumentChanges
                ' The watcher form is shown modally first, and WatchFile is called only after
                ' OpenFormModal returns.
                FENSALIXFormOpener.OpenFormModal(FileWatcher, Me.FindForm)
                FileWatcher.WatchFile()
            Else
                FENSALIXMessagePresentation.ShowMessage("Could not load document data.", _
                      "Preview Not available", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.ErrorMessage)
                Exit Sub
            End If
        Else
            FENSALIXMessagePresentation.ShowMessage("Please select a document first", _
                  "No Document Selected", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.ErrorMessage)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Handler for the watcher's ShouldSaveFileChanges event. The envelope row is reloaded with all
    ''' columns by the envelope ID selected now, not the one selected when the file was opened.
    ''' e.Cancel is set only in the general exception handler; the read-only, blank-body and in-use
    ''' warnings leave it unchanged.
    ''' </summary>
    Protected Overridable Sub SaveDocumentChanges(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If m_AllowEditEnvelope Then
            Try
                ' A file access error in this block ends in the "in use" warning. Any other error,
                ' including the row check and the database save, is shown and cancels the save.
                Using fstr As New IO.FileStream(m_CurrentDocEditFilename, IO.FileMode.Open)

                    Dim sr As New IO.StreamReader(fstr, FENSALIXStringLibrary.GetDefaultASCIITextEncoding())

                    Dim DocumentTable As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
                    Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DocumentTable)
                    view.Columns.AddAllColumns(False, False)
                    view.Filters.SetColumnFilter(DocumentTable.EnvelopeIDColumn, SelectedEnvelopeID)
                    DocumentTable.TableAdapter.Load(DocumentTable, view)

                    FENSALIXCheck.CheckCondition(DocumentTable.Count = 1, "Could not locate document in Database to be able to save changes")
                    ' The file is saved only when the stored row already has a Body, a
                    ' BodyFormatID and a preview. Otherwise the blank-document warning is shown
                    ' and nothing is written.
                    If DocumentTable(0).Body IsNot Nothing Then
                        If DocumentTable(0).BodyFormatID.HasValue AndAlso DocumentTable(0).BodyPlainTextPreview IsNot Nothing Then
                            DocumentTable(0).Body = sr.ReadToEnd()
                            ' Format ID 2 stores the first 1000 characters of the body directly,
                            ' while any other format is converted from rich text to plain text
                            ' first. For example, a 2500-character body keeps characters 1 to
                            ' 1000. A 300-character body is kept whole because Strings.Left does
                            ' not pad.
                            If DocumentTable(0).BodyFormatID.Value = 2 Then
                                DocumentTable(0).BodyPlainTextPreview = Strings.Left(DocumentTable(0).Body, 1000)
                            Else
                                DocumentTable(0).BodyPlainTextPreview = Strings.Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(DocumentTable(0).Body), 1000)
                            End If


                            ' The database is saved before the file is closed and before the grid
                            ' rows are touched. A failed save therefore leaves the grid unchanged
                            ' and falls into the catch handlers.
                            DocumentTable.TableAdapter.Save(DocumentTable)
                            fstr.Close()

                            'for updating the body in the grid
                            DirectCast(grdDocuments.SelectedRow, DataRow)(DocumentTable.BodyPlainTextPreviewColumn.ColumnName) = DocumentTable(0).BodyPlainTextPreview

                            ' The grid's own table row also gets the new Body, matched by
                            ' EnvelopeID. It is updated only when exactly one row matches.
                            Dim SelectedDocumentRows As FENSALIXDataRow() = _
                                DirectCast(grdDocuments.DataTable, FENSALIX_EnvelopeDataTable).Select(String.Concat("[EnvelopeID]='", DocumentTable(0).EnvelopeID.ToString(), "'"))
                            If SelectedDocumentRows.Length() = 1 Then
                                CType(SelectedDocumentRows(0), FENSALIX_EnvelopeRow).Body = DocumentTable(0).Body
                            End If

                        Else
                            FENSALIXMessagePresentation.ShowMessage("Could not save the document as there is no body in DB. Please write document text from document step first.", _
                                              "Document is Blank", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.WarningMessage)
                        End If
                    Else
                        FENSALIXMessagePresentation.ShowMessage("Could not save the document as there is no body in DB. Please write document text from document step first.", _
                                "Document is Blank", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.WarningMessage)
                    End If
                End Using
            Catch ex As IO.IOException
                FENSALIXMessagePresentation.ShowMessage("Document is currently in use. Please close the document first", _
                     "Document is Open", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.WarningMessage)
            Catch ex As Exception
                e.Cancel = True
                FENSALIXMessagePresentation.ShowMessage(ex.Message, _
                     "Document Not Saved", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.ErrorMessage)
            End Try
        Else
            ' In read-only mode the edited file is never read back, so changes stay only in the
            ' temp file.
            FENSALIXMessagePresentation.ShowMessage("Could not save the document as it opened as readonly mode.", _
             "Document is ReadOnly", Me.FindForm(), Me.btnPreviewDoc, MessageIconType.WarningMessage)
        End If
    End Sub

    Protected Overridable Sub LoadAdditionalDocuments()

        Dim DocumentTable As FENSALIX_Envelope_AttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Envelope_AttachmentDataTable)()
        Dim DocumentView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DocumentTable)
        DocumentView.Columns.AddPKColumns()
        DocumentView.Columns.EnsureColumnsAreSelected(True, False, DocumentTable.FileIDColumn)
        ' Attachment rows give the FileIDs linked to this envelope, and those IDs then filter the
        ' file grid.
        DocumentView.Filters.SetColumnFilter(DocumentTable.EnvelopeIDColumn, Me.DataRow.EnvelopeID)

        DocumentTable.TableAdapter.Load(DocumentTable, DocumentView)

        Dim FileList As String = FENSALIXDataSetLibrary.GetListFromColumn(DocumentTable.FileIDColumn, False, False)
        Dim FileTable As FENSALIX_FileDataTable = grdAdditionalDocuments.GetTable(Of FENSALIX_FileDataTable)()
        Dim FileDefault As FENSALIXDataViewDataSet = grdAdditionalDocuments.GetViewDefault(FileTable)

        ' With no attachments, the filter uses a freshly generated GUID that matches no file. The
        ' grid then shows nothing instead of an unfiltered file list.
        If Not FENSALIXBlankLibrary.IsBlank(FileList) Then
            FileDefault.Filters.SetColumnFilter(FileTable.FileIDColumn, FileList, FilterOperator.OperatorInList)
        Else
            FileDefault.Filters.SetColumnFilter(FileTable.FileIDColumn, Guid.NewGuid().ToString(), FilterOperator.OperatorEquals)
        End If
        FileDefault.Columns.EnsureColumnsAreSelected(True, False, FileTable.OriginalFileNameColumn, FileTable.FileCreatedByColumn, FileTable.FileCreatedDateColumn)
        FileDefault.Columns.EnsureColumnIsSelected(False, False, FileTable.FileIDColumn)
        grdAdditionalDocuments.SetDataSource(FileTable, FileDefault)

    End Sub

    Private Sub grdAdditionalDocuments_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdAdditionalDocuments.CreateDetailsForm
        ' Requesting a details form for an attachment opens the selected file instead, and
        ' e.DetailsForm is left unset.
        FENSALIXFileLibrary.OpenFile(DirectCast(DirectCast(sender, FENSALIXWinDataGrid).SelectedRow, FENSALIX_FileRow))
    End Sub

#End Region


End Class
