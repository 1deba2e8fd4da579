' Stores files as rows in a file table, with optional image thumbnails, and later pulls them back
' out to disk to open or copy. Each AddFileIncludingThumbnail overload funnels into
' AddFileIncludingThumbnailAndGetFileRow, which builds the row, stamps who created it and when,
' may ask about duplicate names, and saves through the table adapter. AddFileToFileManager is a
' second add path that handles linked files and the single-library-file-per-name rule. The
' OpenFile overloads converge on OpenFile(OutputPath, FileID, blnUseOriginalFileName), which picks
' one of three sources: a linked path in URL, an S3 bucket object, or bytes held in the row. The
' last two go through OpenFileFromStream, which writes a local copy and shell-opens it; WriteFile
' writes or copies the same way but returns the path instead of opening it.
Imports System.Text
Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions

Public Class FENSALIXFileLibrary

    ''' <summary>
    ''' Keeps the named group "path" from each regex match, in match order; a string with no matches
    ''' gives an empty array.
    ''' </summary>
    Public Shared Function SplitPath(strPath As String) As String()

        Dim strFolders As New List(Of String)

        For Each M As Match In TorbeRelRegExLibrary.PathSplitRegex.Matches(strPath)
            If M.Success AndAlso M.Groups.Count > 0 AndAlso M.Groups("path").Success Then
                strFolders.Add(M.Groups("path").Value)
            End If
        Next M

        Return strFolders.ToArray

    End Function

    ''' <summary>
    ''' Passing Nothing for FileStorageType gives that enum's default value, and no duplicate prompt
    ''' is shown, so no form or control is needed.
    ''' </summary>
    Public Shared Function AddFileIncludingThumbnail(Filename As String) As Guid
        Return AddFileIncludingThumbnail(Filename, False, Nothing, Nothing, Nothing, Nothing)
    End Function
    Public Shared Function AddFileIncludingThumbnail(Filename As String, AskIfDuplicateFile As Boolean, CallingForm As Form, CallingControl As Control) As Guid
        Return AddFileIncludingThumbnail(Filename, AskIfDuplicateFile, CallingForm, CallingControl, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Returns Guid.Empty when the user declines the duplicate prompt, because the row comes back
    ''' Nothing, or when the saved row has no FileID.
    ''' </summary>
    Public Shared Function AddFileIncludingThumbnail(Filename As String, AskIfDuplicateFile As Boolean, CallingForm As Form, CallingControl As Control, FileStorageType As FileStorageType, Optional OriginalFileNameOverride As String = Nothing) As Guid

        Dim M As FENSALIX_FileRow = AddFileIncludingThumbnailAndGetFileRow(Filename, AskIfDuplicateFile, CallingForm, CallingControl, FileStorageType, OriginalFileNameOverride)

        If M IsNot Nothing AndAlso M.FileID.HasValue Then
            Return M.FileID.Value
        Else
            Return Guid.Empty
        End If

    End Function

    Public Shared Function AddFileIncludingThumbnailAndGetFileRow(Filename As String) As FENSALIX_FileRow
        Return AddFileIncludingThumbnailAndGetFileRow(Filename, False, Nothing, Nothing, Nothing, Nothing)
    End Function
    Public Shared Function AddFileIncludingThumbnailAndGetFileRow(FileNameAndPath As String, AskIfDuplicateFile As Boolean, CallingForm As Form, CallingControl As Control) As FENSALIX_FileRow
        Return AddFileIncludingThumbnailAndGetFileRow(FileNameAndPath, AskIfDuplicateFile, CallingForm, CallingControl, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Returns Nothing only when the duplicate prompt is declined; in that case nothing has been
    ''' added or saved.
    ''' </summary>
    Public Shared Function AddFileIncludingThumbnailAndGetFileRow(FileNameAndPath As String, AskIfDuplicateFile As Boolean, CallingForm As Form, CallingControl As Control, FileStorageType As FileStorageType, Optional OriginalFileNameOverride As String = Nothing) As FENSALIX_FileRow

        Dim D As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)
        ' The False argument marks the row as not a library file; the thumbnail step below reads
        ' the row's File bytes as NewRow filled them.
        Dim M As FENSALIX_FileRow = D.NewRow(FileNameAndPath, False, FileStorageType, OriginalFileNameOverride)
        ' The FileInfo is used only to supply the fallback original name.
        Dim I As FileInfo = New FileInfo(FileNameAndPath)

        With M
            .CreatedDate = FENSALIXDateTimeLibrary.Now
            .CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
            ' Trim turns Nothing into an empty string, so a missing or all-space override falls
            ' back to the real file name; an override of "  report.pdf " is stored as
            ' "report.pdf".
            OriginalFileNameOverride = Trim(OriginalFileNameOverride)
            If Len(OriginalFileNameOverride) > 0 Then
                .OriginalFileName = OriginalFileNameOverride
            Else
                .OriginalFileName = Path.GetFileName(I.FullName)
            End If
            .IsCompressed = False
            ' A failed thumbnail leaves ImageThumb as Nothing rather than aborting the add.
            If FENSALIXAttachmentThumbnailGenerator.FilenameIndicatesFileIsCompatibleImage(FileNameAndPath) Then
                Try
                    .ImageThumb = FENSALIXAttachmentThumbnailGenerator.CreateThumbnailAsByteArray(.File, 96)
                Catch ex As Exception
                    .ImageThumb = Nothing
                End Try
            End If
        End With

        ' Duplicates are matched on the stored original name. The message wording depends on the
        ' count: one match says "A file named 'x' already exists", while three say "3 files named
        ' 'x' already exist".
        If AskIfDuplicateFile Then
            Dim rowsExisting As FENSALIX_FileRow() = D.TableAdapter.FindByFileNameAndExtension(M.OriginalFileName)
            If rowsExisting IsNot Nothing Then
                Dim strFilename As String = Path.GetFileName(M.OriginalFileName)
                Dim strMsg As New StringBuilder
                If rowsExisting.Length = 1 Then
                    strMsg.AppendFormat("A file named '{0}' already exists in the Database.", strFilename)
                Else
                    strMsg.AppendFormat("{0} files named '{1}' already exist in the Database.", rowsExisting.Length.ToString, strFilename)
                End If
                strMsg.Append(vbNewLine)
                strMsg.Append("Do you wish to continue adding this File to the database?")
                If Not FENSALIXMessagePresentation.ShowAskQuestion(strMsg.ToString, "File(s) Already Exists", CallingForm, CallingControl) Then
                    Return Nothing
                End If
            End If
        End If
        ' The row is added to the table before the adapter saves it, so the saved table includes
        ' this new row.
        D.AddRow(M)
        D.TableAdapter.Save(D)

        Return M

    End Function

    ''' <summary>
    ''' Always names the output after the original file, so no FileID is needed.
    ''' </summary>
    Private Shared Sub OpenFileFromStream(OutputPath As String, OriginalFileName As String, stm As Stream)
        OpenFileFromStream(OutputPath, Nothing, OriginalFileName, stm, True)
    End Sub
    ''' <summary>
    ''' OutputPath must not be Nothing, because its Length is read. An empty OutputPath means the
    ''' effective temp directory. The file is named after the original unless blnUseOriginalFileName
    ''' is False and a FileID is present; for example, "C:\x\Report.PDF" with a FileID becomes
    ''' "&lt;guid&gt;.PDF".
    ''' </summary>
    Private Shared Sub OpenFileFromStream(OutputPath As String, FileID As Nullable(Of Guid), OriginalFileName As String, stm As Stream, blnUseOriginalFileName As Boolean)

        ' The whole stream is copied from the start, and its length must fit in an Int32. A
        ' zero-length stream gives an empty array and an empty file.
        stm.Position = 0
        Dim ba(CInt(stm.Length - 1)) As Byte
        stm.Read(ba, 0, ba.Length)

        Dim strDocPath As String = ""

        If OutputPath.Length = 0 Then
            strDocPath = IO.Path.Combine(FENSALIXTempFilesLibrary.GetEffectiveTempFileDirectory(), Path.GetFileName(OriginalFileName))
        Else
            strDocPath = IO.Path.Combine(OutputPath, Path.GetFileName(OriginalFileName))
        End If

        Dim strFilename As String = Path.GetFileName(OriginalFileName)
        If Not blnUseOriginalFileName Then
            If FileID.HasValue Then
                strFilename = FileID.Value.ToString & Path.GetExtension(strFilename)
            End If
        End If

        If OutputPath.Length = 0 Then
            strDocPath = IO.Path.Combine(FENSALIXTempFilesLibrary.GetEffectiveTempFileDirectory(), strFilename)
        Else
            strDocPath = IO.Path.Combine(OutputPath, strFilename)
        End If

        ' The target folder is created when it is missing, so a fresh OutputPath works.
        If Directory.Exists(Path.GetDirectoryName(strDocPath)) = False Then
            Directory.CreateDirectory(Path.GetDirectoryName(strDocPath))
        End If

        ' WriteAllBytes overwrites any earlier copy with the same name. Write errors are rethrown
        ' as a business exception that keeps the original as its inner exception.
        Try
            File.WriteAllBytes(strDocPath, ba)
        Catch ex As Exception
            Throw New TorbeRel.VallaDor.FENSALIXBusinessException(ex.Message, ex)
        End Try

        ' Open the file
        FENSALIXShellLibrary.OpenFile(strDocPath, True)

    End Sub

    ''' <summary>
    ''' Resolves the attachment to its FileID first; the check guards the .Value read below.
    ''' Attachments always open under their original name.
    ''' </summary>
    Public Shared Sub OpenFileEmailAttachment(OutputPath As String, AttachmentID As Guid)

        Dim FileID As Nullable(Of Guid) = FENSALIX_EmailAttachmentDataTable.FindFileIDByEmailAttachmentID(AttachmentID)
        FENSALIXCheck.CheckCondition(FileID.HasValue, "Attachment not found")
        Dim Row As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(FileID.Value)

        If Row IsNot Nothing Then
            OpenFileFromStream(OutputPath, Row.OriginalFileName, New MemoryStream(Row.File))
        Else
            Throw New FENSALIXBusinessException("Could not find the specified file to open")
        End If

    End Sub
    Public Shared Sub OpenFileEmailAttachment(AttachmentID As Guid)
        OpenFileEmailAttachment("", AttachmentID)
    End Sub

    ''' <summary>
    ''' By default the local copy is named by FileID rather than by the original name.
    ''' </summary>
    Public Overloads Shared Sub OpenFile(OutputPath As String, FileID As Guid)
        OpenFile(OutputPath, FileID, False)
    End Sub
    Public Overloads Shared Sub OpenFile(OutputPath As String, FileID As Guid, blnUseOriginalFileName As Boolean)

        Dim M As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(FileID)

        If M IsNot Nothing Then
            ' Linked files are opened in place from URL; no local copy is written.
            If IsLinkedFile(M) Then
                If File.Exists(M.URL) = False Then
                    Throw New FENSALIXBusinessException("The specified filename and path '" & M.URL & "' does not exist.")
                Else
                    FENSALIXShellLibrary.OpenFile(M.URL, True)
                End If
            ElseIf M.FileStorageType.HasValue AndAlso M.FileStorageType = FileStorageType.AWSBucket Then
                Dim strType As String = String.Empty
                If Not FENSALIXBlankLibrary.IsBlank(M.FilePathUploadedFrom.Length) Then
                    strType = Path.GetExtension(M.FilePathUploadedFrom)
                End If

                Dim awsFileLibrary As New CCCAWSFileLibrary

                Dim T As Task(Of Amazon.S3.Model.GetObjectResponse) = Task.Run(Function()
                                                                                   Return awsFileLibrary.GetObjectAsync(M)
                                                                               End Function)
                Dim response As Amazon.S3.Model.GetObjectResponse = T.ConfigureAwait(True).GetAwaiter.GetResult()
                If response.HttpStatusCode <> System.Net.HttpStatusCode.OK AndAlso response.HttpStatusCode <> System.Net.HttpStatusCode.NoContent Then
                    Throw New FENSALIXBusinessException("Unable to save file to AWS: " & response.ToString())
                End If

                Dim strOriginalFileName As String = Path.GetFileName(M.OriginalFileName)
                ' The download goes to a relative scratch path, resolved against the current
                ' working directory, and is then read back into memory.
                Dim localFilePath As String = "Files/AWS/" + strOriginalFileName
                T.Result.WriteResponseStreamToFile(localFilePath)
                Dim strFullPath As String = Path.GetFullPath(localFilePath)

                'Read the bytes back

                Dim r As New System.IO.BinaryReader(File.OpenRead(strFullPath))
                Dim Array As Byte() = r.ReadBytes(CInt(r.BaseStream.Length))

                Dim memoryStream = New MemoryStream(Array, 0, Array.Length)
                Try
                    ' The reader is closed before the scratch file is deleted, which releases the
                    ' file handle. Delete errors are swallowed so cleanup cannot mask the result
                    ' of opening.
                    OpenFileFromStream(OutputPath, M.FileID, M.OriginalFileName, memoryStream, blnUseOriginalFileName)
                Finally
                    r.Close()
                    memoryStream.Close()
                    response.Dispose()
                    Try
                        If File.Exists(strFullPath) Then
                            File.Delete(strFullPath)
                        End If
                    Catch ex As Exception

                    End Try
                End Try
            Else
                ' Bytes stored in the row are opened through the same stream path as bucket data.
                Dim fileArray As Byte() = M.File
                OpenFileFromStream(OutputPath, M.FileID, M.OriginalFileName, New MemoryStream(fileArray), blnUseOriginalFileName)
            End If

        Else
            ' An unknown FileID throws here, whereas WriteFile shows a message instead.
            Throw New FENSALIXBusinessException("The specified file could not be opened.")
        End If

    End Sub

    ''' <summary>
    ''' A row counts as linked only when it holds no bytes and has a non-empty URL; Len treats a
    ''' Nothing URL as 0.
    ''' </summary>
    Public Overloads Shared Function IsLinkedFile(row As FENSALIX_FileRow) As Boolean
        FENSALIXCheck.CheckNotNothing(row, "row")
        If row.File Is Nothing AndAlso Len(row.URL) > 0 Then Return True Else Return False
    End Function

    Public Overloads Shared Sub OpenFile(Path As String, File As FENSALIX_FileRow)
        OpenFile(Path, File, False)
    End Sub
    ''' <summary>
    ''' The row must carry a FileID, since .Value is read.
    ''' </summary>
    Public Overloads Shared Sub OpenFile(Path As String, File As FENSALIX_FileRow, blnUseOriginalFileName As Boolean)
        FENSALIXCheck.CheckNotBlank(Path, "Path")
        FENSALIXCheck.CheckNotNothing(File, "File Row")
        OpenFile(Path, File.FileID.Value, blnUseOriginalFileName)
    End Sub

    ''' <summary>
    ''' The empty OutputPath sends the copy to the effective temp directory chosen in
    ''' OpenFileFromStream.
    ''' </summary>
    Public Overloads Shared Sub OpenFile(FileID As Guid)
        OpenFile(FileID, False)
    End Sub
    Public Overloads Shared Sub OpenFile(FileID As Guid, blnUseOriginalFileName As Boolean)
        OpenFile("", FileID, blnUseOriginalFileName)
    End Sub

    ''' <summary>
    ''' Rows are opened one after another, and the first exception stops the remaining rows.
    ''' </summary>
    Public Overloads Shared Sub OpenFile(Path As String, rowFiles As FENSALIX_FileRow())

        FENSALIXCheck.CheckNotNothing(rowFiles, "File Row")

        For Each M As FENSALIX_FileRow In rowFiles
            OpenFile(Path, M)
        Next M

    End Sub
    ''' <summary>
    ''' These row overloads use the system temp path, not the effective temp directory that the
    ''' FileID overloads use.
    ''' </summary>
    Public Overloads Shared Sub OpenFile(File As FENSALIX_FileRow)
        OpenFile(System.IO.Path.GetTempPath, File)
    End Sub
    Public Overloads Shared Sub OpenFile(rowFiles As FENSALIX_FileRow())
        OpenFile(System.IO.Path.GetTempPath, rowFiles)
    End Sub

    Public Overloads Shared Function WriteFile(Path As String, FileID As Guid) As String
        Return WriteFile(Path, FileID, False)
    End Function
    ''' <summary>
    ''' An unknown FileID shows an error dialog and returns Nothing instead of throwing.
    ''' </summary>
    Public Overloads Shared Function WriteFile(Path As String, FileID As Guid, blnUseOriginalFilename As Boolean) As String
        Dim M As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(FileID)
        If M IsNot Nothing Then
            Return WriteFile(Path, M, blnUseOriginalFilename)
        Else
            FENSALIXMessagePresentation.ShowExceptionMessage(New IO.FileNotFoundException("File Not Found in the MessageStore Database"), Nothing, Nothing)
        End If
        Return Nothing
    End Function
    Public Overloads Shared Function WriteFile(Path As String, File As FENSALIX_FileRow) As String
        Return WriteFile(Path, File, False)
    End Function
    ''' <summary>
    ''' Returns the full path written. The parameter named File hides IO.File inside this method,
    ''' which is why the file-system calls are qualified with IO. Linked files are copied from URL
    ''' with overwrite; stored bytes are written directly.
    ''' </summary>
    Public Overloads Shared Function WriteFile(Path As String, File As FENSALIX_FileRow, blnUseOriginalFilename As Boolean) As String

        FENSALIXCheck.CheckNotBlank(Path, "Path")
        FENSALIXCheck.CheckNotNothing(File, "File Row")
        If Not IsLinkedFile(File) Then FENSALIXCheck.CheckNotNothing(File.File, "File object")

        With File
            Dim strFilename As String = IO.Path.GetFileName(File.OriginalFileName)
            If Not blnUseOriginalFilename Then
                strFilename = File.FileID.ToString() & IO.Path.GetExtension(strFilename)
            End If
            Dim strOutputFilename As String = IO.Path.Combine(Path, strFilename)
            If IsLinkedFile(File) Then
                If IO.File.Exists(File.URL) Then
                    IO.File.Copy(File.URL, strOutputFilename, True)
                Else
                    Throw New FENSALIXBusinessException("The linked file '" & File.URL & "' was not found")
                End If
            Else
                IO.File.WriteAllBytes(strOutputFilename, File.File)
            End If
            Return strOutputFilename
        End With
    End Function
    Public Overloads Shared Function WriteFile(File As FENSALIX_FileRow) As String
        Return WriteFile(System.IO.Path.GetTempPath, File)
    End Function

    ''' <summary>
    ''' Results keep the order of the input IDs; an unknown ID adds a Nothing entry after its error
    ''' dialog.
    ''' </summary>
    Public Overloads Shared Function WriteFile(Path As String, FileID As List(Of Guid)) As List(Of String)

        Dim rc As New List(Of String)

        For Each G As Guid In FileID
            rc.Add(WriteFile(Path, G))
        Next G

        Return rc

    End Function

    ''' <summary>
    ''' Always uses the FileID-based name, and an exception from any row stops the rest.
    ''' </summary>
    Public Overloads Shared Function WriteFile(Path As String, File As FENSALIX_FileRow()) As List(Of String)

        Dim rc As New List(Of String)

        For Each F As FENSALIX_FileRow In File
            rc.Add(WriteFile(Path, F))
        Next F

        Return rc

    End Function

    Public Shared Function DoesFileExistInDatabase(FileID As Guid) As Boolean

        If FENSALIX_FileDataTable.FindFileByFileID(FileID) IsNot Nothing Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns False only when the path's root matches a drive that is not a network drive; any
    ''' other root gives True. For example, "C:\a.txt" on a local disk gives False, while a UNC root
    ''' matches no drive and gives True. The root comparison is case-sensitive.
    ''' </summary>
    Public Shared Function IsFileOnANetwork(FileNameAndPath As String) As Boolean

        Dim strPath As String = Directory.GetDirectoryRoot(FileNameAndPath)

        For Each D As IO.DriveInfo In My.Computer.FileSystem.Drives
            If D.Name = strPath Then
                If D.DriveType <> DriveType.Network Then
                    Return False
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' The warning appears only for non-network paths, and in that case CallingControl must not be
    ''' Nothing because FindForm is called on it.
    ''' </summary>
    Public Shared Function IsOkToAddLinkedFile(FileNameAndPath As String, CallingControl As Control) As Boolean

        If Not IsFileOnANetwork(FileNameAndPath) Then
            Dim strMsg As New Text.StringBuilder
            strMsg.AppendFormat("The file ({0}) appears to be located on a non-network drive.", FileNameAndPath)
            strMsg.AppendLine()
            strMsg.AppendLine()
            strMsg.AppendLine("It is recommended that 'Linked Files' are held on a shared network drive to ensure other users (including the email sending service if installed) can access the file.")
            strMsg.AppendLine()
            strMsg.AppendLine("Do you want to continue adding this file from its current location?")
            If FENSALIXMessagePresentation.ShowAskQuestion(strMsg.ToString, "Add Linked File Warning", CallingControl.FindForm, CallingControl) = False Then
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returning Nothing from a Guid function yields Guid.Empty, which callers see when the user
    ''' cancels.
    ''' </summary>
    Public Shared Function AddFileToFileManager(FileNameAndPath As String, IsLibraryFile As Boolean, FileStorageType As VallaDor.FileStorageType, CallingControl As Control) As Guid

        'Only show warning here if linking to file, and not necessarily adding the linked file to disk

        If FileStorageType = FileStorageType.LinkOnly AndAlso Not IsOkToAddLinkedFile(FileNameAndPath, CallingControl) Then
            Return Nothing
        End If

        Dim D As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)
        Dim M As FENSALIX_FileRow = D.NewRow(FileNameAndPath, IsLibraryFile, FileStorageType, FileNameAndPath)

        ' Loads existing library files with the same original name into the same table. If exactly
        ' one is found and the user continues, its library flag is cleared, and the save below
        ' writes that change together with the new row.
        If IsLibraryFile Then
            Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(D)
            DV.Columns.AddAllColumns(False, False)
            DV.Filters.SetColumnFilter(D.IsLibraryFileColumn, True)
            DV.Filters.SetColumnFilter(D.OriginalFileNameColumn, M.OriginalFileName)
            D.TableAdapter.Load(D, DV)
            If D.Count = 1 Then
                Dim strMsg As New StringBuilder
                strMsg.AppendLine(String.Format("A library file of the same name '{0}' already exists.", M.OriginalFileName))
                strMsg.AppendLine("No two files flagged as a 'library file' can have the same name.")
                If FENSALIXMessagePresentation.ShowAskCustomQuestion(strMsg.ToString, "Library File Already Exists", CallingControl.FindForm, CallingControl, New FENSALIXButtonOption("Continue", "Add this file and set it as the 'Library File'" & vbNewLine & "Note: the existing file of the same name will still remain and be available from the All Files view."), New FENSALIXButtonOption("Cancel", "Abort the addition of this file to the File Manager"), Nothing, Nothing, Nothing).Caption = "Cancel" Then
                    Return Nothing
                End If
                D.Item(0).IsLibraryFile = False
            End If
        End If

        ' Link-only rows hold no bytes, so their thumbnail is read from disk; other rows use their
        ' stored bytes when present.
        If FENSALIXAttachmentThumbnailGenerator.FilenameIndicatesFileIsCompatibleImage(FileNameAndPath) Then
            Try
                If FileStorageType = VallaDor.FileStorageType.LinkOnly Then
                    M.ImageThumb = FENSALIXAttachmentThumbnailGenerator.CreateThumbnailAsByteArray(File.ReadAllBytes(FileNameAndPath), 96)
                ElseIf Not FENSALIXBlankLibrary.IsBlank(M.File) Then
                    M.ImageThumb = FENSALIXAttachmentThumbnailGenerator.CreateThumbnailAsByteArray(M.File, 96)
                End If
            Catch ex As Exception
                M.ImageThumb = Nothing
            End Try
        End If

        D.AddRow(M)
        D.TableAdapter.Save(D)

        ' Assumes NewRow assigned a FileID; otherwise .Value throws.
        Return M.FileID.Value

    End Function
    ''' <summary>
    ''' Formatting of the size text is done entirely by GetFileSizeAsText.
    ''' </summary>
    Public Shared Function GetFileSize(lngSize As Long) As String
        Return FENSALIXStringLibrary.GetFileSizeAsText(lngSize)
    End Function
End Class
