' Runs message processing when the wizard moves forward onto this step, then lists the resulting
' documents for review. On forward arrival the wizard's MessageWriter is initialised, loads its
' data and, if the size check passes, processes messages; a grid is then bound to the documents
' with the writer's PendingID. The user can open the selected document's Body in a temp file; a
' file watcher raises ShouldSaveFileChanges, which writes the file back to the database and
' refreshes the grid row. The temp file path in m_CurrentDocEditFilename and the grid selection
' link the edit and save paths.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXMessageSenderStep_PreviewDocument

#Region " Properties"
    ''' <summary>
    ''' Shadows the base property and returns the same wizard cast to FENSALIXMessageSender; the
    ''' cast throws if the step is hosted by another wizard type.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXMessageSender
        Get
            Return CType(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property
#End Region

#Region " Publics Methods "
    ''' <summary>
    ''' Shows BodyPlainTextPreview as a preview row under each grid row, with as many lines as the
    ''' up-down control holds. OnWizardArriveAtStep calls it after LoadDocumentGrid, and it does
    ''' nothing while the grid has no DataGrid.
    ''' </summary>
    Private Sub SetPreviewRow()

        If Not Me.grdDocuments.DataGrid Is Nothing Then

            With Me.grdDocuments.DataGrid.RootTable

                .PreviewRow = True
                .PreviewRowLines = Me.UpDownPreviewLines.Value
                .PreviewRowMember = "BodyPlainTextPreview"

            End With

        End If

    End Sub
#End Region

#Region " Private methods"
    ''' <summary>
    ''' Builds a view with key and all columns, keeps the report name and preview text, and drops
    ''' the full Body. ErrorMessage becomes a 30-wide "Info" indicator column. Rows are limited to
    ''' this run's PendingID and sorted by PendingOrderID.
    ''' </summary>
    Private Sub LoadDocumentGrid()

        Dim fensalix_document As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()

        ' Editing is allowed only when the first report row permits changing processed messages.
        Me.btnPreview.Enabled = Me.MyWizard.ReportDefinition.Report(0).CanModifyProcessedMessages.Value
        fensalix_document.AllowReloadData = False
        Dim view_dataset As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(fensalix_document)

        view_dataset.Columns.AddPKColumns()
        view_dataset.Columns.AddAllColumns(False, False)
        view_dataset.Columns.EnsureColumnIsSelected(True, False, fensalix_document.ReportNameColumn)
        view_dataset.Columns.EnsureColumnIsSelected(False, False, fensalix_document.BodyPlainTextPreviewColumn)
        view_dataset.Columns.RemoveRow(fensalix_document.BodyColumn)

        Dim col_view_row As FENSALIX_DataView_ColumnRow = view_dataset.Columns.EnsureColumnIsSelected(True, False, fensalix_document.ErrorMessageColumn)

        col_view_row.UseIndicatorIcon = True
        col_view_row.ColumnWidth = 30
        col_view_row.AutoAdjustFieldWidth = False
        col_view_row.Caption = "Info"

        ' This second view serves only as the condition for the format rule below: rows whose
        ' ErrorMessage is not empty are drawn white on red.
        Dim filter_dataset As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(fensalix_document)

        filter_dataset.Filters.SetColumnFilter(fensalix_document.ErrorMessageColumn, "", FilterOperator.OperatorNotEquals)
        view_dataset.Formats.AddRow(Color.White, Color.Red, False, False, False, filter_dataset, "")

        view_dataset.Filters.SetColumnFilter(fensalix_document.PendingIDColumn, Me.MyWizard.MessageWriter.PendingID)
        view_dataset.SortOrders.SetColumnSortOrder(SortDirection.Ascending, fensalix_document.PendingOrderIDColumn, False)

        fensalix_document.TableAdapter.Load(fensalix_document, view_dataset)

        fensalix_document.HasLoadedData = True

        Me.grdDocuments.SetDataSource(fensalix_document, view_dataset, True)

        Me.grdDocuments.WaitForDataToLoad()

    End Sub

#End Region
#Region " Base Wizard Step Implementation"

    ''' <summary>
    ''' All work happens on forward arrival only, in this order: attach the progress handler,
    ''' initialise, load, confirm, process. If the user declines the confirmation, processing is
    ''' skipped but the grid is still loaded.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        If e.Direction = NavigationDirection.Forward Then
            Me.btnPreview.Image = BrivaBexResourcesLibrary.PrintPreview
            Try

                Me.Cursor = Cursors.WaitCursor
                Me.pnlLoadingData.Visible = True

                With Me.MyWizard.MessageWriter

                    ' Removing before adding keeps exactly one subscription when the step is
                    ' entered again.
                    RemoveHandler .ProgressChanged, AddressOf ProgressChanged
                    AddHandler .ProgressChanged, AddressOf ProgressChanged

                    .InitialiseForProcessing(Me.MyWizard.ReportDefinition, Me.MyWizard.UserViewReport, Me.MyWizard.UserViewDataSource)
                    .LoadDataForProcessing()
                    If FENSALIXReportLibrary.ConfirmSizeAndAmountOfMessages(Me.MyWizard.MessageWriter, Me) Then
                        .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                    End If

                End With

            Catch ex As Exception

                ' The exception is rethrown unchanged. Finally still restores the cursor and
                ' panel, and the grid loading below is skipped.
                Throw
            Finally
                Me.Cursor = Cursors.Default
                Me.pnlLoadingData.Visible = False
            End Try

            LoadDocumentGrid()
            SetPreviewRow()
        End If

    End Sub

    ''' <summary>
    ''' On forward validation, RemoveErrorMessageRow receives the grid's table and the pending ID,
    ''' and its return value is stored as the count of messages sent.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        MyBase.OnWizardValidateStep(sender, e)

        If e.Direction = NavigationDirection.Forward Then

            Dim document_datatable As FENSALIX_DocumentDataTable = Me.grdDocuments.GetTable(Of FENSALIX_DocumentDataTable)()

            Me.MyWizard.MessageWriter.CountOfMessagesSent = document_datatable.RemoveErrorMessageRow(document_datatable, Me.MyWizard.MessageWriter.PendingID)
        End If

    End Sub
#End Region

#Region " Progress Changed  "
    ''' <summary>
    ''' Progress value at which the UI was last pumped; it starts at 0.
    ''' </summary>
    Private LastRepaintedProgress As Integer

    ''' <summary>
    ''' The bar is updated on every event, but Application.DoEvents runs only when progress has
    ''' moved more than 5 points since the last pump. For example, from 0, an event at 6 pumps and
    ''' stores 6, and a later event at 10 does not. Abs also lets a drop back to 0 trigger a pump.
    ''' </summary>
    Private Sub ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        Dim percentage_delta As Integer = Math.Abs(LastRepaintedProgress - e.ProgressPercentage)

        Me.ProgressBarLoadingData.Value = e.ProgressPercentage

        If percentage_delta > 5 Then

            LastRepaintedProgress = e.ProgressPercentage
            Application.DoEvents()

        End If

    End Sub
#End Region

#Region " Print Preview Code  "
    Private Sub PrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreview.Click
        OpenDocToEdit()

    End Sub

    ''' <summary>
    ''' Keeps the preview line count in step with the control once the grid exists.
    ''' </summary>
    Private Sub UpDownPreviewLines_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UpDownPreviewLines.ValueChanged

        If Not Me.grdDocuments.DataGrid Is Nothing Then
            Me.grdDocuments.DataGrid.RootTable.PreviewRowLines = Me.UpDownPreviewLines.Value
        End If

    End Sub
#End Region

#Region " Edit Preview Code "
    ''' <summary>
    ''' Returns Nothing when no row is selected; the cast throws if the selected row is not a
    ''' FENSALIX_DocumentRow.
    ''' </summary>
    Private ReadOnly Property SelectedDocumentID() As Nullable(Of Guid)
        Get
            If Not Me.grdDocuments.SelectedRow Is Nothing Then

                Return CType(Me.grdDocuments.SelectedRow, FENSALIX_DocumentRow).DocumentID

            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads only the key and Body of the selected document and writes Body to a new temp file with
    ''' the default ASCII encoding. It then records the path, hooks a watcher to it, opens the
    ''' watcher modally and starts watching. A missing selection or a missing database row shows a
    ''' message instead.
    ''' </summary>
    Private Sub OpenDocToEdit()

        If Me.SelectedDocumentID.HasValue Then
            Dim doc_dt As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)

            Dim dataview_dataset As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(doc_dt)

            dataview_dataset.Columns.AddPKColumns()

            dataview_dataset.Columns.EnsureColumnIsSelected(False, False, doc_dt.BodyColumn)

            dataview_dataset.Filters.SetColumnFilter(doc_dt.DocumentIDColumn, Me.SelectedDocumentID)

            doc_dt.TableAdapter.Load(doc_dt, dataview_dataset)

            If doc_dt.Count = 0 Then

                FENSALIXMessagePresentation.ShowMessage("Could not locate the selected document in the Database to be able to edit.", "Preview Not available", Me.FindForm, Me.btnPreview, MessageIconType.ErrorMessage)
                Return

            End If

            Dim file_pathname As String = FENSALIXDocumentLibrary.GetTempFilePath(Me.MyWizard.ReportDefinition)

            ' CreateNew throws an IOException if a file already exists at the returned path.
            Using file_stream As New IO.FileStream(file_pathname, IO.FileMode.CreateNew)

                Dim stream_writer As New IO.StreamWriter(file_stream, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)

                stream_writer.Write(doc_dt(0).Body)

                stream_writer.Flush()
                file_stream.Flush()

                file_stream.Close()

            End Using

            ' SaveDocumentChanges reopens this path, so it must be set before watching starts.
            Me.m_CurrentDocEditFilename = file_pathname
            Dim watcher As New FENSALIXFileWatcher
            watcher.Initialise(Me.m_CurrentDocEditFilename, Nothing)

            RemoveHandler watcher.ShouldSaveFileChanges, AddressOf SaveDocumentChanges
            AddHandler watcher.ShouldSaveFileChanges, AddressOf SaveDocumentChanges

            FENSALIXFormOpener.OpenFormModal(watcher, Me.FindForm)

            watcher.WatchFile()

        Else
            FENSALIXMessagePresentation.ShowMessage("Please select a document first", _
                                               "No Document Selected", _
                                               Me.FindForm, _
                                               Me.btnPreview, _
                                               MessageIconType.ErrorMessage)
        End If
    End Sub

    Private m_CurrentDocEditFilename As String = ""

    ''' <summary>
    ''' Reads the edited temp file back and reloads the document by SelectedDocumentID, which is the
    ''' selection at save time. It replaces Body, rebuilds the preview, saves, then copies the new
    ''' values into the grid's row so the grid shows them without a reload.
    ''' </summary>
    Protected Overridable Sub SaveDocumentChanges(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try

            Using file_stream As New IO.FileStream(Me.m_CurrentDocEditFilename, IO.FileMode.Open)

                Dim stream_reader As New IO.StreamReader(file_stream, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)

                Dim doc_dt As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
                Dim dv_ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(doc_dt)
                dv_ds.Columns.AddAllColumns(False, False)
                dv_ds.Filters.SetColumnFilter(doc_dt.DocumentIDColumn, Me.SelectedDocumentID)

                doc_dt.TableAdapter.Load(doc_dt, dv_ds)

                ' A count other than 1 fails this check, which the general catch reports while
                ' cancelling the save.
                FENSALIXCheck.CheckCondition((doc_dt.Count = 1), "Could not locate document in Database to be able to save changes")

                doc_dt(0).Body = stream_reader.ReadToEnd

                ' The preview keeps the first 1000 characters: plain text is cut directly, other
                ' formats are converted from rich text first. A 2500-character body gives a
                ' 1000-character preview.
                If doc_dt(0).BodyFormatID.Value = TextFormat.PlainTextFile Then

                    doc_dt(0).BodyPlainTextPreview = Strings.Left(doc_dt(0).Body, 1000)

                Else

                    doc_dt(0).BodyPlainTextPreview = Strings.Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(doc_dt(0).Body), 1000)

                End If

                doc_dt.TableAdapter.Save(doc_dt)

                file_stream.Close()

                ' Updates only the preview column of the selected grid row.
                CType(Me.grdDocuments.SelectedRow, FENSALIX_DocumentRow)(doc_dt.BodyPlainTextPreviewColumn.ColumnName) = doc_dt(0).BodyPlainTextPreview

                ' Looks the grid row up by DocumentID to copy the full Body; the copy happens only
                ' when exactly one row matches.
                Dim rows() As FENSALIXDataRow = CType(Me.grdDocuments.DataTable, FENSALIX_DocumentDataTable).Select("[DocumentID]='" & doc_dt(0).DocumentID.ToString & "'")
                If rows.Length = 1 Then

                    Dim doc_row As FENSALIX_DocumentRow = CType(rows(0), FENSALIX_DocumentRow)

                    doc_row.Body = doc_dt(0).Body

                End If

            End Using

        Catch ex As IO.IOException
            ' A file access error is shown as the document being in use.
            FENSALIXMessagePresentation.ShowMessage("Document is currently in use. Please close the document first", _
                                                    "Document is Open", _
                                                    Me.FindForm, _
                                                    Me.btnPreview, _
                                                    MessageIconType.WarningMessage)
        Catch ex As Exception
            ' Any other error, including the check for a missing row, is shown and cancels the save.
            e.Cancel = True
            FENSALIXMessagePresentation.ShowMessage(ex.Message, _
                                                    "Document Not Saved", _
                                                    Me.FindForm, _
                                                    Me.btnPreview, _
                                                    MessageIconType.ErrorMessage)


        End Try

    End Sub

#End Region

End Class
