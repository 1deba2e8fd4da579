' Moves files between the clipboard and attachment records linked to data rows. Clipboard import
' first turns a pasted image into a temporary file, or collects existing dropped file paths. Each
' path is then sent either to the file manager or down the local-file attachment path. That path
' stores the file with a thumbnail to get a FileID, then builds an attachment row pointing at that
' file and the linked row's key, saving it with its group assignments inside a transaction. Export
' writes each attachment's file to the temp directory and puts the paths on the clipboard as a
' file drop, and most methods report problems through a broken rules list.
Imports System.Drawing.Imaging
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAttachmentLibrary

#Region "Public Functions"

#Region "Add Methods"

  ''' <summary>
  ''' Uses JPEG as the save format for a pasted image.
  ''' </summary>
  Friend Shared Function GetPathsToImportFromClipboard() As String()
    Return GetPathsToImportFromClipboard(ImageFormat.Jpeg)
  End Function

  ''' <summary>
  ''' An image on the clipboard takes priority, so a file drop list is read only when no image is
  ''' present. Any exception while reading or saving the image is swallowed, and an empty array is
  ''' returned.
  ''' </summary>
  Friend Shared Function GetPathsToImportFromClipboard(ByVal ImageType As ImageFormat) As String()
    Dim PathsToImport As New List(Of String)
    If My.Computer.Clipboard.ContainsImage Then
      Try
        Dim img As System.Drawing.Image = My.Computer.Clipboard.GetImage
        If img IsNot Nothing Then
          ' Slashes become dashes and colons become spaces, so the current date and time can form
          ' part of a file name.
          Dim p As String = FENSALIXDateTimeLibrary.Now.ToString
          p = p.Replace("/", "-")
          p = p.Replace(":", " ")

          Dim ext As String = ""
          ' JPEG gets the "jpg" extension, and every other format uses ImageType.ToString as its
          ' extension.
          If ImageType Is ImageFormat.Jpeg Then
            ext = "jpg"
          Else
            ext = ImageType.ToString
          End If

          Dim PastedImagePath As String = FENSALIXTempFilesLibrary.GetTempFilePath("Pasted Image " & p, ext)
          img.Save(PastedImagePath, ImageType)

          PathsToImport.Add(PastedImagePath)
        End If
      Catch ex As Exception
        'treat the clipboard as empty
      End Try
    ElseIf My.Computer.Clipboard.ContainsFileDropList Then
      Dim FileList As System.Collections.Specialized.StringCollection = My.Computer.Clipboard.GetFileDropList
      If FileList.Count > 0 Then
        For Each FilePath As String In FileList
          ' Dropped paths that no longer exist on disk are skipped silently, so the result may be
          ' shorter than the drop list.
          If File.Exists(FilePath) Then PathsToImport.Add(FilePath)
        Next
      End If
    End If

    Return PathsToImport.ToArray
  End Function

  ''' <summary>
  ''' Hands each clipboard path to the file manager with database storage. Results from
  ''' AddFileToFileManager are not collected, so the returned list only ever holds the
  ''' empty-clipboard warning.
  ''' </summary>
  Public Shared Function AddFilesFromClipboard(ByVal AddAsLibraryFile As Boolean, ByVal CallingControl As Windows.Forms.Control) As FENSALIXBrokenRulesList
    Dim brs As New FENSALIXBrokenRulesList
    Dim PathsToImport() As String = GetPathsToImportFromClipboard()
    If PathsToImport IsNot Nothing AndAlso PathsToImport.Length > 0 Then
      For Each LocalPath As String In PathsToImport
        Call FENSALIXFileLibrary.AddFileToFileManager(LocalPath, AddAsLibraryFile, FileStorageType.Database, CallingControl)
      Next
    Else
      Call brs.Add("No clipboard data was available that could be added as an attachment", EnforcementLevel.WarningEnforcement)
    End If
    Return brs
  End Function

  ''' <summary>
  ''' Each attachment's file is written to the effective temp directory and registered as a temp
  ''' file. A row whose file cannot be found adds a strict rule instead.
  ''' </summary>
  Public Shared Function ExportAttachmentsToClipboard(ByVal AttachmentRows As IEnumerable(Of FENSALIX_RecordAttachmentRow)) As FENSALIXBrokenRulesList
    Dim brs As New FENSALIXBrokenRulesList

    Try
      Dim LocalFilePaths As New List(Of String)
      If AttachmentRows IsNot Nothing AndAlso AttachmentRows.Count > 0 Then
        For Each attrow As FENSALIX_RecordAttachmentRow In AttachmentRows
          ' FileID is read through Value, so a row without a FileID throws, and the outer Catch
          ' records the exception message.
          Dim fr As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(attrow.FileID.Value)
          If fr IsNot Nothing Then
            Dim FilePath As String = FENSALIXFileLibrary.WriteFile(FENSALIXTempFilesLibrary.GetEffectiveTempFileDirectory, fr, True)
            Call FENSALIXTempFilesLibrary.RegisterTempFile(FilePath)
            LocalFilePaths.Add(FilePath)
          Else
            Call brs.Add("Attachment Not Found, " & attrow.Caption, EnforcementLevel.StrictEnforcement)
          End If
        Next
      End If

      'If all of the file were correctly written to disk then add them to the clipboard
      If brs.IsAllValid AndAlso LocalFilePaths.Count > 0 Then
        ' Reached only when every row resolved to a file, so a single missing attachment leaves
        ' the clipboard unchanged even though the other files were already written.
        Dim dob As New DataObject
        dob.SetData(DataFormats.FileDrop, True, LocalFilePaths.ToArray)
        Clipboard.SetDataObject(dob)
      End If
    Catch ex As Exception
      Call brs.Add(ex.Message, EnforcementLevel.StrictEnforcement)
    End Try

    Return brs
  End Function
  ''' <summary>
  ''' Each path's file name becomes the caption, so "C:\Temp\a.jpg" is attached as "a.jpg". The
  ''' three-argument overload then takes the storage type from the config default.
  ''' </summary>
  Public Shared Function AddAttachmentsFromClipboard(ByVal LinkedDataRow As FENSALIXDataRow) As FENSALIXBrokenRulesList
    Dim brs As New FENSALIXBrokenRulesList
    Dim PathsToImport() As String = GetPathsToImportFromClipboard()
    If PathsToImport IsNot Nothing AndAlso PathsToImport.Length > 0 Then
      For Each LocalPath As String In PathsToImport
        Call brs.AddRange(AddAttachmentFromLocalFile(Path.GetFileName(LocalPath), LocalPath, LinkedDataRow))
      Next
    Else
      Call brs.Add("No clipboard data was available that could be added as an attachment", EnforcementLevel.WarningEnforcement)
    End If
    Return brs
  End Function


  Public Shared Function AddAttachmentFromDocumentLibrary(ByVal strCaption As String, ByVal FileIDOfFileToAdd As Guid, ByVal LinkedDataRow As FENSALIXDataRow) As FENSALIXBrokenRulesList
    Return AddAttachmentFromDocumentLibrary(strCaption, FileIDOfFileToAdd, LinkedDataRow, "", "", False, Nothing)
  End Function
  Public Shared Function AddAttachmentFromDocumentLibrary(ByVal strCaption As String, ByVal FileIDOfFileToAdd As Guid, ByVal LinkedDataRow As FENSALIXDataRow, ByVal Categories As String) As FENSALIXBrokenRulesList
    Return AddAttachmentFromDocumentLibrary(strCaption, FileIDOfFileToAdd, LinkedDataRow, Categories, "", False, Nothing)
  End Function
  ''' <summary>
  ''' Links an already stored file to a row by creating and saving an attachment row. A null
  ''' LinkedDataRow is rejected by the check before anything else runs.
  ''' </summary>
  Public Shared Function AddAttachmentFromDocumentLibrary(ByVal strCaption As String, ByVal FileIDOfFileToAdd As Guid, ByVal LinkedDataRow As FENSALIXDataRow, ByVal Categories As String, ByVal Notes As String, ByVal IsConfidential As Boolean, ByVal ParamArray AllowedGroups() As Guid) As FENSALIXBrokenRulesList
    Call FENSALIXCheck.CheckNotNothing(LinkedDataRow, "LinkedDataRow")

    Dim brs As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)

    ' Acts as an If, since the body returns on its first pass. A caption that is Nothing, empty or
    ' only spaces is rejected before any row is created.
    Do While Len(Trim(strCaption)) = 0
      Call brs.Add(String.Format("Could not attach '{0}' - You must supply an unique file name", strCaption), EnforcementLevel.StrictEnforcement)
      Return brs
    Loop

    Try
      Dim dt As FENSALIX_RecordAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecordAttachmentDataTable)
      Dim dr As FENSALIX_RecordAttachmentRow = dt.NewRow
      dr.FileID = FileIDOfFileToAdd
      ' Only the first primary key column is stored, converted to a string, so a composite key is
      ' reduced to its first part.
      dr.RowPrimaryKeyValue = LinkedDataRow(LinkedDataRow.Table.PrimaryKey(0)).ToString
      dr.RowDescription = LinkedDataRow.GetRowDescription
      dr.DataSourceID = LinkedDataRow.Table.DataSourceID
      dr.Caption = strCaption
      dr.Categories = Categories
      dr.Notes = Notes
      dr.IsConfidential = IsConfidential
      dt.AddRow(dr)

      ' The group assignment and the save share one transaction. Complete is called only if both
      ' finish without throwing; otherwise the scope is disposed uncompleted.
      Using TS As New FENSALIXTransactionScope
        'Save Changes to the groups
        dt.TableAdapter.AssignOrUnAssignGroups(dr, AllowedGroups)
        dt.TableAdapter.Save(dt)
        TS.Complete()
      End Using

    Catch ex As Exception
      ' Every failure in the block, whatever its cause, is reported with the same unique-name
      ' message, and the exception text is not kept.
      Call brs.Add(String.Format("Could not attach '{0}' - You must supply an unique file name", strCaption), EnforcementLevel.StrictEnforcement)
      Return brs
    End Try

    Return brs
  End Function

  ''' <summary>
  ''' Shared by all callers and written only by the full local-file overload; it is cleared at the
  ''' start of each call to that overload.
  ''' </summary>
  Private Shared m_LastAddedFileID As Nullable(Of Guid) = Nothing
  ''' <summary>
  ''' Gets the FileID of the last FileID that was successfully added to the datasource. This may be used to get the associated groups.
  ''' </summary>
  Public Shared ReadOnly Property LastAddedFileID As Nullable(Of Guid)
    Get
      Return m_LastAddedFileID
    End Get
  End Property


  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow) As FENSALIXBrokenRulesList
    Return AddAttachmentFromLocalFile(strCaption, strFileNameOfFileToAttach, LinkedDataRow, "", "", False, Nothing)
  End Function
  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow, ByVal Categories As String) As FENSALIXBrokenRulesList
    ' Unlike the three-argument form, this overload fixes Database storage instead of reading the
    ' config default.
    Return AddAttachmentFromLocalFile(strCaption, strFileNameOfFileToAttach, LinkedDataRow, FileStorageType.Database, Categories, "", False, Nothing)
  End Function
  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow, ByVal Categories As String, ByVal Notes As String, ByVal IsConfidential As Boolean, ByVal ParamArray AllowedGroups() As Guid) As FENSALIXBrokenRulesList
    Dim fst As FileStorageType

    'Default to whatever setting is in the config file
    Dim DefaultFileValue As Integer = FENSALIXConfigLibrary.GetValue(Of Integer)("FileStoredDefaultValue")
    ' Config value 0 maps to Database, 1 to LinkOnly and 2 to AWSBucket. Any other value leaves
    ' fst at the enum's zero value.
    If DefaultFileValue = 0 Then
      fst = FileStorageType.Database
    ElseIf DefaultFileValue = 2 Then
      fst = FileStorageType.AWSBucket
    ElseIf DefaultFileValue = 1 Then
      fst = FileStorageType.LinkOnly
    End If

    Return AddAttachmentFromLocalFile(strCaption, strFileNameOfFileToAttach, LinkedDataRow, fst, Categories, Notes, IsConfidential, AllowedGroups)
  End Function
  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow, ByVal FileStorageType As FileStorageType) As FENSALIXBrokenRulesList
    Return AddAttachmentFromLocalFile(strCaption, strFileNameOfFileToAttach, LinkedDataRow, FileStorageType, "", "", False, Nothing)
  End Function
  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow, ByVal FileStorageType As FileStorageType, ByVal Categories As String) As FENSALIXBrokenRulesList
    Return AddAttachmentFromLocalFile(strCaption, strFileNameOfFileToAttach, LinkedDataRow, FileStorageType, Categories, "", False, Nothing)
  End Function
  Public Shared Function AddAttachmentFromLocalFile(ByVal strCaption As String, ByVal strFileNameOfFileToAttach As String, ByVal LinkedDataRow As FENSALIXDataRow, ByVal FileStorageType As FileStorageType, ByVal Categories As String, ByVal Notes As String, ByVal IsConfidential As Boolean, ByVal ParamArray AllowedGroups() As Guid) As FENSALIXBrokenRulesList
    ' Cleared first, so a call that fails at any step leaves LastAddedFileID as Nothing.
    m_LastAddedFileID = Nothing
    Dim brs As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)

    Dim FileID As Guid = Guid.Empty

    ' The existence check happens before anything is stored, so a bad path adds nothing to the
    ' file table.
    If Not System.IO.File.Exists(strFileNameOfFileToAttach) Then
      Call brs.Add("The file '" & strFileNameOfFileToAttach & "' could not be located, please check the path and try again", EnforcementLevel.StrictEnforcement)
      Return brs
    End If

    Try
      'Add the File to the File Table first so we may attach it
      FileID = FENSALIXFileLibrary.AddFileIncludingThumbnail(strFileNameOfFileToAttach, False, Nothing, Nothing, FileStorageType, strCaption)
    Catch ex As Exception
      ' A failure while storing the file is reported with the caption and the exception message,
      ' and no attachment row is attempted.
      Call brs.Add(String.Format("Could not attach '{0}' - {1}", strCaption, ex.Message), EnforcementLevel.StrictEnforcement)
      Return brs
    End Try

    'Add the attachment to the datasource
    If brs.IsAllValid AndAlso LinkedDataRow IsNot Nothing Then
      ' When LinkedDataRow is Nothing, the file is stored but not attached, and the call still
      ' counts as a success.
      brs.AddRange(AddAttachmentFromDocumentLibrary(strCaption, FileID, LinkedDataRow, Categories, Notes, IsConfidential, AllowedGroups))
    End If

    ' Set only when the list is valid. If the attachment step adds a broken rule, the file stays
    ' in the file table but its ID is not published.
    If brs Is Nothing OrElse brs.IsAllValid Then
      m_LastAddedFileID = FileID
    End If

    Return brs
  End Function
#End Region


#End Region

End Class
