Imports System.IO
Imports System.IO.IsolatedStorage

''' <summary>
''' File and folder helpers over an isolated storage area, used by FENSALIXIsolatedStorageProvider.
''' </summary>
Public Class FENSALIXIsolatedStorageLibrary

    ''' <summary>
    ''' The one storage area all callers share: the user's store for this assembly.
    ''' </summary>
    Public Shared Function GetSharedStorageArea() As IsolatedStorageFile
        Return IsolatedStorageFile.GetUserStoreForAssembly()
    End Function

    ''' <summary>
    ''' Creates the folder that will hold FilePath, with any missing parent folders.
    ''' </summary>
    Public Shared Sub EnsureDirectoryExistsForFilePath(ByVal Storage As IsolatedStorageFile, ByVal FilePath As String)
        Dim FolderPath As String = Path.GetDirectoryName(FilePath)
        If Len(FolderPath) > 0 AndAlso Not Storage.DirectoryExists(FolderPath) Then
            Storage.CreateDirectory(FolderPath)
        End If
    End Sub

    Public Shared Function DoesFileExist(ByVal Storage As IsolatedStorageFile, ByVal FilePath As String) As Boolean
        Return Storage.FileExists(FilePath)
    End Function

    Public Shared Function DoesDirectoryExist(ByVal Storage As IsolatedStorageFile, ByVal FolderPath As String) As Boolean
        Return Storage.DirectoryExists(FolderPath)
    End Function

    ''' <summary>
    ''' A file that is not there is left alone.
    ''' </summary>
    Public Shared Sub DeleteFile(ByVal Storage As IsolatedStorageFile, ByVal FilePath As String)
        If Storage.FileExists(FilePath) Then
            Storage.DeleteFile(FilePath)
        End If
    End Sub

    ''' <summary>
    ''' Isolated storage deletes only empty folders, so with Recursive the files and sub-folders
    ''' are deleted first. A folder that is not there is left alone.
    ''' </summary>
    Public Shared Sub DeleteDirectory(ByVal Storage As IsolatedStorageFile, ByVal FolderPath As String, ByVal Recursive As Boolean)
        If Not Storage.DirectoryExists(FolderPath) Then Exit Sub

        If Recursive Then
            For Each FileName As String In Storage.GetFileNames(Path.Combine(FolderPath, "*"))
                Storage.DeleteFile(Path.Combine(FolderPath, FileName))
            Next
            For Each SubFolderName As String In Storage.GetDirectoryNames(Path.Combine(FolderPath, "*"))
                DeleteDirectory(Storage, Path.Combine(FolderPath, SubFolderName), True)
            Next
        End If

        Storage.DeleteDirectory(FolderPath)
    End Sub

End Class
