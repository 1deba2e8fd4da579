' Stores files for the current user under LocalApplicationData, then the company folder, the
' product name and a subfolder named after the area. Every operation first resolves a full path
' through GetFullPath, which creates the company, product and area folders on the way. Even
' existence checks and deletes therefore leave those folders in place. Read and write streams are
' wrapped in Deflate compression when AllowCompressFiles is on, except for the "Help" area, so a
' file must be read with the same setting it was written with.
Imports System.IO
Imports System.IO.Compression


Public Class FENSALIXUserAppLocalFileStorageProvider
    Implements ICCCLocalStorageProvider

#Region "Public Properties"

    ''' <summary>
    ''' Defaults to False, so files stay uncompressed unless a caller turns this on.
    ''' </summary>
    Public Property AllowCompressFiles As Boolean

#End Region

#Region "Public Shared Functions"

    Public Function GetAllowCompressFiles(ByVal AreaName As String) As Boolean
        If AreaName = "Help" Then
            Return False
        Else
            Return AllowCompressFiles
        End If
    End Function

    ''' <summary>
    ''' Example: AreaName "Data" with "cache\a.xml" gives the Data area folder plus "cache\a.xml".
    ''' Only the Data folder is created here; "cache" is not.
    ''' </summary>
    Public Shared Function GetFullPath(ByVal AreaName As String, ByVal RelativeStorageFilePath As String) As String
        Return Path.Combine(GetAppSubDirectoryName(AreaName), RelativeStorageFilePath)
    End Function

    ''' <summary>
    ''' Any failure returns "", which the application log takes as no log location.
    ''' </summary>
    Public Shared Function GetAppDataDirectoryName() As String
        Try
            Return GetAppSubDirectoryName("Data")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Any failure is raised to the caller, so no path is resolved against the current
    ''' directory.
    ''' </summary>
    Public Shared Function GetAppSubDirectoryName(ByVal SubDirectoryName As String) As String
        ' These checks throw before any folder is created when either name is Nothing.
        FENSALIXCheck.CheckNotNothing(FENSALIXEnvironmentLibrary.ApplicationInfo_CompanyFolderName, "FENSALIXEnvironmentLibrary.ApplicationInfo_CompanyFolderName")
        FENSALIXCheck.CheckNotNothing(FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName, "FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName")
        Try
            'Creates the company folder if it doesn't exist
            Dim CompanyFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), FENSALIXEnvironmentLibrary.ApplicationInfo_CompanyFolderName)
            EnsureDirectoryExists(CompanyFolder)

            'Creates the product folder if it doesn't exist
            Dim AppFolderPath As String = Path.Combine(CompanyFolder, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName)
            AppFolderPath = Path.Combine(AppFolderPath, SubDirectoryName)
            EnsureDirectoryExists(AppFolderPath)

            Return AppFolderPath
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, so callers see where path building or
            ' folder creation failed.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Any IO or permission failure is rethrown as FENSALIXTechnicalException, with the original
    ''' kept as the inner exception. Directory.CreateDirectory also builds missing parent folders.
    ''' </summary>
    Private Shared Sub EnsureDirectoryExists(ByVal FullFolderPath As String)
        Try
            If Directory.Exists(FullFolderPath) = False Then
                Directory.CreateDirectory(FullFolderPath)
            End If
        Catch ex As Exception
            Throw New FENSALIXTechnicalException("Exception occurred whilst creating directory on disk: " + ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Public Functions"

    Public Function GetWritableFileStream(ByVal AreaName As String, ByVal RelativeStorageFilePath As String) As System.IO.Stream Implements ICCCLocalStorageProvider.GetWritableFileStream
        Dim FullFilePath As String = GetFullPath(AreaName, RelativeStorageFilePath)

        ' Needed because the relative path may name subfolders that GetFullPath does not create.
        EnsureDirectoryExists(Path.GetDirectoryName(FullFilePath))

        ' FileMode.Create truncates an existing file, and FileShare.None blocks other opens until
        ' the stream is disposed. Disposing a returned DeflateStream also disposes this
        ' FileStream.
        Dim fs As New System.IO.FileStream(FullFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)

        If GetAllowCompressFiles(AreaName) = True Then
            Return New DeflateStream(fs, CompressionMode.Compress)
        Else
            Return fs
        End If
    End Function

    Public Function DoesFileExist(ByVal AreaName As String, ByVal RelativeStorageFilePath As String) As Boolean Implements ICCCLocalStorageProvider.DoesFileExist
        Dim FullFilePath As String = GetFullPath(AreaName, RelativeStorageFilePath)
        Return File.Exists(FullFilePath)
    End Function

    Public Function DoesFolderExist(ByVal AreaName As String, ByVal FolderPath As String) As Boolean Implements ICCCLocalStorageProvider.DoesFolderExist
        FolderPath = GetFullPath(AreaName, FolderPath)
        Return Directory.Exists(FolderPath)
    End Function

    Public Function GetReadableFileStream(ByVal AreaName As String, ByVal RelativeStorageFilePath As String) As System.IO.Stream Implements ICCCLocalStorageProvider.GetReadableFileStream
        Dim FullFilePath As String = GetFullPath(AreaName, RelativeStorageFilePath)
        ' FileMode.Open throws when the file is missing. FileShare.Read lets other readers in but
        ' no writers.
        Dim fs As New System.IO.FileStream(FullFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

        If GetAllowCompressFiles(AreaName) = True Then
            Return New DeflateStream(fs, CompressionMode.Decompress)
        Else
            Return fs
        End If
    End Function

    Public Sub DeleteFile(ByVal AreaName As String, ByVal RelativeStorageFilePath As String) Implements ICCCLocalStorageProvider.DeleteFile
        Dim FullFilePath As String = GetFullPath(AreaName, RelativeStorageFilePath)
        If File.Exists(FullFilePath) = True Then File.Delete(FullFilePath)
    End Sub

    Public Sub DeleteFolder(ByVal AreaName As String, ByVal RelativeStorageFolderPath As String) Implements ICCCLocalStorageProvider.DeleteFolder
        Dim FullFolderPath As String = GetFullPath(AreaName, RelativeStorageFolderPath)
        ' Deletes the folder with all its files and subfolders. A missing folder is ignored.
        If Directory.Exists(FullFolderPath) = True Then Directory.Delete(FullFolderPath, True)
    End Sub

#End Region

End Class
