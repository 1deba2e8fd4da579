Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicFileDetailsForm
  Inherits CCCbaseDetailsForm(Of FENSALIX_HelpTopicFileRow, FENSALIXDataSet)

  Private Sub FileFensalixImageField_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileFensalixImageField.ValueChanged
    ' Only acts on a newly added row, and never while the form is loading it, so a stored original
    ' file name or caption on an existing row is not overwritten.
    If ((Not IsInitialisingFormForDataRow) AndAlso (Len(FileFensalixImageField.FileName) > 0)) AndAlso (DataRow.RowState = DataRowState.Added) Then
      'Copy the full file name to the field
      OriginalFileNameFensalixField.Value = FileFensalixImageField.FileName
      'Copy the file name to the file caption (if it has no value yet)
      If Len(FileCaptionFensalixField.Value) = 0 Then
        'Copy the file name to the form caption
        Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(FileFensalixImageField.FileName)
        FileCaptionFensalixField.Value = FENSALIXStringLibrary.ChangeNameToFriendlyName(FileName)
      End If
    End If
  End Sub

  Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_HelpTopicFileRow, ByVal MakeFieldsReadOnly As Boolean)
    'cascade the readonly setting for system records to every field on the form
    MakeFieldsReadOnly = MakeFieldsReadOnly OrElse (Row.IsFixed.GetValueOrDefault AndAlso Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp)
    ' The permission lines below run after this call, so they set the final state of these two
    ' fields.
    MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    'Permissions take a little more logic...
    IsCAFFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
    ' IsCAF is hidden outright without the permission, while IsFixed stays visible but disabled.
    IsCAFFensalixField.Visible = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
    IsFixedFensalixField.Enabled = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
    'Display any linked Help Topics
    LoadRelatedHelp()
  End Sub

  Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
    FileFensalixImageField.BrowseForImage()
  End Sub

  Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
    ' The clipboard image is written out as PNG, and the paths of the written files come back.
    Dim Filenames() As String = FENSALIXAttachmentLibrary.GetPathsToImportFromClipboard(System.Drawing.Imaging.ImageFormat.Png) 'Paste is permanently offering Png as the output format
    If Filenames IsNot Nothing AndAlso Filenames.Length > 0 Then
      Dim FileName As String = Filenames.FirstOrDefault
      If Len(FileName) > 0 Then
        Try
          Dim filebytes() As Byte = System.IO.File.ReadAllBytes(FileName)
          DataRow.File = filebytes
          DataRow.OriginalFileName = FileName
          EnsureDataBindingsAreWritten()
        Catch ex As Exception
          Throw New FENSALIXBusinessException("Could not read from the specified filename and path '" & FileName & "'.", ex)
        End Try
      End If
    Else
      FENSALIXMessagePresentation.ShowMessage("No image found in the clipboard", "No image", Me, btnPaste, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End If
  End Sub

  Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
    If DataRow.File IsNot Nothing AndAlso DataRow.File.Length > 0 Then
      'Compose the filename
      Dim strExt As String = "png" 'Millions of colours, best quality images
      If Len(DataRow.OriginalFileName) > 0 Then
        strExt = System.IO.Path.GetExtension(DataRow.OriginalFileName)
        strExt = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strExt, ".", "")
      End If
      'Get a new temp file
      Dim TempFileName As String = ""
      TempFileName = FENSALIXTempFilesLibrary.GetTempFilePath(FENSALIXDataTypeConverter.Convert(Of String)(System.Guid.NewGuid), strExt)
      Dim strPath As String = ""
      Dim strFile As String = ""
      If Len(TempFileName) > 0 Then
        strPath = System.IO.Path.GetDirectoryName(TempFileName)
        strFile = System.IO.Path.GetFileName(TempFileName)
        ' The prefix goes on the file name only, e.g. "abc.png" becomes "Temp_abc.png".
        strFile = "Temp_" & strFile 'Easier to clean these up afterwards
      End If
      TempFileName = System.IO.Path.Combine(strPath, strFile)
      'Write the file to this temp file
      My.Computer.FileSystem.WriteAllBytes(TempFileName, DataRow.File, False)
      'Open up the attachment in the form appropriate for this attachment extension
      FENSALIXShellLibrary.EditFile(TempFileName, True)
      'Start watching the file for alterations and update the image field if they save
      WatchFile(TempFileName)
      'Register this file for automatic deletion later on
      FENSALIXTempFilesLibrary.RegisterTempFile(TempFileName)
    Else
      FENSALIXMessagePresentation.ShowMessage("No image present to edit", "No image", Me, btnEdit, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End If
  End Sub

  Protected m_strFileName As String
  Protected Sub WatchFile(ByVal FileName As String)
    ' SaveDocumentChanges reads whichever file was watched last.
    m_strFileName = FileName
    Dim frm As New FENSALIXFileWatcher 'watches the attachment files
    frm.Initialise(FileName, Nothing)
    RemoveHandler frm.ShouldSaveFileChanges, AddressOf SaveDocumentChanges
    AddHandler frm.ShouldSaveFileChanges, AddressOf SaveDocumentChanges
    ' This blocks until the watcher form closes. The caller registers the temp file for deletion
    ' only after that.
    FENSALIXFormOpener.OpenFormModal(frm, Me.FindForm)
    frm.WatchFile(False)
  End Sub

  Protected Sub SaveDocumentChanges(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Try
      DataRow.File = My.Computer.FileSystem.ReadAllBytes(m_strFileName)
      EnsureDataBindingsAreWritten()
    Catch ex As Exception
      ' A read failure, for example while the editor still holds the file, becomes a warning
      ' instead of an exception.
      FENSALIXMessagePresentation.ShowMessage("File might currently be in use, if so, please close the file editor first." & vbCrLf & m_strFileName & vbCrLf & ex.Message, "File is Open", Me.FindForm, Nothing, MessageIconType.WarningMessage)
    End Try
  End Sub

  Private Sub LoadRelatedHelp()
    Dim grd As FENSALIXWinDataGrid = grdLinks
    Dim tblHelp As FENSALIX_HelpTopicDataTable = grd.GetTable(Of FENSALIX_HelpTopicDataTable)()
    Dim vueHelp As FENSALIXDataViewDataSet = grd.GetViewDefault(tblHelp)
    If Not grd.GetHasBeenInitialised Then
      FENSALIXHelpTopicListForm.SetupDefaultHelpTopicDataView(tblHelp, vueHelp)
    End If
    ' Topics are matched by a LIKE on their content text for the file ID plus the original file's
    ' extension, e.g. ID 42 with "chart.jpg" gives "%42.jpg%".
    Dim strFileName As String = System.IO.Path.ChangeExtension(DataRow.HelpTopicFileID.ToString, System.IO.Path.GetExtension(DataRow.OriginalFileName))
    vueHelp.Filters.SetColumnFilter(tblHelp.ContentTextColumn, "%" & strFileName & "%", FilterOperator.OperatorLike)
    grdLinks.SetDataSource(tblHelp, vueHelp)
  End Sub

  Private Sub grdLinks_ReloadingSingleRow(ByVal sender As System.Object, ByVal e As FENSALIXDataRowLoadEventArgs) Handles grdLinks.ReloadingSingleRow
    ' The single-row reload is cancelled, and the whole filtered list is reloaded instead.
    e.Cancel = True
    grdLinks.ReloadListToShowChangedData()
  End Sub

End Class
