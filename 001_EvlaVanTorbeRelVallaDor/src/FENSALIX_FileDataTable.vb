Imports System.IO
Imports System.Text

''' <summary>
''' The stored files (_FENSALIX_File): new rows from a file on disk, look-ups by ID and by library
''' name, and the naming of attachment files when a message is exported with its files and
''' imported again.
''' </summary>
Public Class FENSALIX_FileDataTable
    Inherits baseCCC_FileDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#Region " New rows "

    ''' <summary>
    ''' A new row (not yet added) for the file at FileNameAndPath, with a new FileID. A file kept
    ''' in the database has its bytes read now; a linked file keeps only its path (URL); a file
    ''' for AWS is uploaded from FilePathUploadedFrom when it is saved. The original file name is
    ''' the file name part of OriginalFileName, or of the path when none is given.
    ''' </summary>
    Public Overloads Function NewRow(ByVal FileNameAndPath As String, ByVal IsLibraryFile As Boolean, ByVal FileStorageType As FileStorageType, Optional ByVal OriginalFileName As String = Nothing) As FENSALIX_FileRow
        FENSALIXCheck.CheckNotBlank(FileNameAndPath, "FileNameAndPath")
        Dim Row As FENSALIX_FileRow = Me.NewRow()
        Dim Info As New FileInfo(FileNameAndPath)
        Row.FileID = Guid.NewGuid()
        Row.OriginalFileName = Path.GetFileName(If(Len(Trim(OriginalFileName)) > 0, OriginalFileName, FileNameAndPath))
        Row.FilePathUploadedFrom = FileNameAndPath
        Row.FileStorageType = FileStorageType
        Row.IsLibraryFile = IsLibraryFile
        Row.IsSystemFile = False
        Row.IsCompressed = False
        Row.CreatedDate = FENSALIXDateTimeLibrary.Now
        Row.CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Me.UserProps)
        Row.FileCreatedBy = Row.CreatedBy
        Row.FileCreatedDate = If(Info.Exists, Info.CreationTime, Row.CreatedDate)
        If FileStorageType = FileStorageType.LinkOnly Then
            Row.URL = FileNameAndPath
            Dim Length As Long = If(Info.Exists, Info.Length, 0L)
            Row.Size = Length
            Row.OriginalSize = Length
        Else
            Row.SetFileData()
        End If
        Return Row
    End Function

    ''' <summary>
    ''' Reads a file through a stream that lets other programs keep it open for writing, e.g. a
    ''' report file its viewer still holds.
    ''' </summary>
    Public Function GetBytesUsingStream(ByVal FileNameAndPath As String) As Byte()
        Using fs As New FileStream(FileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
            Using ms As New MemoryStream()
                fs.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Stores the file at FileNameAndPath in the database under the given file name and returns
    ''' its new FileID. IsSystemFile marks a file the program made itself (e.g. a sub-report
    ''' attachment) rather than one a user added.
    ''' </summary>
    Public Shared Function AddFileToFileTable(ByVal FileNameAndPath As String, ByVal IsSystemFile As Boolean, ByVal OriginalFileName As String) As Guid?
        Dim Files As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
        Dim Row As FENSALIX_FileRow = Files.NewRow(FileNameAndPath, False, FileStorageType.Database, OriginalFileName)
        Row.IsSystemFile = IsSystemFile
        Files.AddRow(Row)
        Files.TableAdapter.SaveData(Files, True)
        Return Row.FileID
    End Function

    ''' <summary>
    ''' Stores the text (UTF-8) as a file of the given name in the database and returns its new
    ''' FileID.
    ''' </summary>
    Public Shared Function SaveStringToFile(ByVal Text As String, ByVal IsSystemFile As Boolean, ByVal OriginalFileName As String) As Guid?
        Dim TempPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & Path.GetExtension(OriginalFileName))
        File.WriteAllText(TempPath, If(Text, String.Empty), New UTF8Encoding(False))
        Try
            Return AddFileToFileTable(TempPath, IsSystemFile, OriginalFileName)
        Finally
            File.Delete(TempPath)
        End Try
    End Function

#End Region

#Region " Look-ups "

    ''' <summary>
    ''' The file with this ID, with its (decompressed) data, or Nothing when there is none.
    ''' </summary>
    Public Shared Function FindFileByFileID(ByVal FileID As Guid) As FENSALIX_FileRow
        Dim Files As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Files)
        View.Columns.AddAllColumns(False, False)
        View.Filters.SetColumnFilter(Files.FileIDColumn, FileID)
        Files.TableAdapter.Load(Files, View)
        If Files.Count = 0 Then Return Nothing
        Return Files(0)
    End Function

    ''' <summary>
    ''' The library file of this name (there is at most one), or Nothing.
    ''' </summary>
    Public Shared Function FindLibraryFileByOriginalFileName(ByVal OriginalFileName As String) As FENSALIX_FileRow
        Dim Files As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Files)
        View.Columns.AddAllColumns(False, False)
        View.Filters.SetColumnFilter(Files.IsLibraryFileColumn, True)
        View.Filters.SetColumnFilter(Files.OriginalFileNameColumn, OriginalFileName)
        Files.TableAdapter.Load(Files, View)
        If Files.Count = 0 Then Return Nothing
        Return Files(0)
    End Function

#End Region

#Region " Exported attachments "

    ''' <summary>
    ''' The folder that holds the attached files of an exported message: beside the export file,
    ''' named after it, e.g. C:\Out\Welcome.cccrpt gives C:\Out\Welcome_Files.
    ''' </summary>
    Public Shared Function GetExportedAttachedEntityFilePath(ByVal ExportFilePath As String) As String
        Return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(ExportFilePath)), Path.GetFileNameWithoutExtension(ExportFilePath) & "_Files")
    End Function

    ''' <summary>
    ''' The path an attached file is exported to: its FileID, an underscore and its original name,
    ''' so the import can find the file by ID and give it back its name.
    ''' </summary>
    Public Shared Function GenerateFilePathForFileID(ByVal FolderPath As String, ByVal FileID As Guid, ByVal OriginalFileName As String) As String
        Return Path.Combine(FolderPath, FileID.ToString() & "_" & Path.GetFileName(OriginalFileName))
    End Function

    ''' <summary>
    ''' The exported file of this FileID in the folder, or an empty string when there is none.
    ''' </summary>
    Public Shared Function FindFilePathFromFileID(ByVal FolderPath As String, ByVal FileID As Guid) As String
        If Not Directory.Exists(FolderPath) Then Return String.Empty
        Dim Found As String() = Directory.GetFiles(FolderPath, FileID.ToString() & "_*")
        If Found.Length = 0 Then Return String.Empty
        Return Found(0)
    End Function

    ''' <summary>
    ''' The original file name held in an exported file's name after its FileID, or an empty
    ''' string when the name does not start with that FileID.
    ''' </summary>
    Public Shared Function TryToExtractOriginalFileNameFromImportedEmbeddedFile(ByVal FilePath As String, ByVal FileID As Guid) As String
        Dim Name As String = Path.GetFileName(FilePath)
        Dim Prefix As String = FileID.ToString() & "_"
        If Name Is Nothing OrElse Not Name.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then Return String.Empty
        Return Name.Substring(Prefix.Length)
    End Function

#End Region

End Class
