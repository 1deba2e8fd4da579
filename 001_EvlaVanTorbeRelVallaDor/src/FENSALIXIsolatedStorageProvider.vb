Imports System.IO.IsolatedStorage
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' AreaName is ignored, so all areas share one isolated storage area. Files are never compressed.
''' </summary>
Public Class FENSALIXIsolatedStorageProvider
    Implements ICCCLocalStorageProvider

    ''' <summary>
    ''' Subclasses override this to use a different isolated storage area.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overridable Function GetStorageArea() As IsolatedStorageFile
        ' Every method below gets its area through this call, so one override redirects all reads,
        ' writes, existence checks and deletes together.
        Return FENSALIXIsolatedStorageLibrary.GetSharedStorageArea()
    End Function

    ''' <summary>
    ''' The caller owns the returned open stream and must dispose it to release the exclusive lock.
    ''' </summary>
    Public Function GetWritableFileStream(ByVal AreaName As String, ByVal Path As String) As System.IO.Stream Implements ICCCLocalStorageProvider.GetWritableFileStream
        Dim myIsolatedStorage As IsolatedStorageFile = GetStorageArea()
        ' The library's directory step runs before the stream is opened, on the same area the
        ' stream will use.
        FENSALIXIsolatedStorageLibrary.EnsureDirectoryExistsForFilePath(myIsolatedStorage, Path)
        ' FileMode.Create truncates an existing file. FileShare.None blocks other opens until the
        ' caller disposes the stream.
        Return New IsolatedStorageFileStream(Path, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None, myIsolatedStorage)
    End Function

    Public Function DoesFileExist(ByVal AreaName As String, ByVal Path As String) As Boolean Implements ICCCLocalStorageProvider.DoesFileExist
        Dim myIsolatedStorage As IsolatedStorageFile = GetStorageArea()
        ' Only the path is passed on; the existence check is left entirely to the library helper.
        Return FENSALIXIsolatedStorageLibrary.DoesFileExist(myIsolatedStorage, Path)
    End Function

    Public Function DoesFolderExist(ByVal AreaName As String, ByVal FolderPath As String) As Boolean Implements ICCCLocalStorageProvider.DoesFolderExist
        Dim myIsolatedStorage As IsolatedStorageFile = GetStorageArea()
        Return FENSALIXIsolatedStorageLibrary.DoesDirectoryExist(myIsolatedStorage, FolderPath)
    End Function

    Public Function GetReadableFileStream(ByVal AreaName As String, ByVal Path As String) As System.IO.Stream Implements ICCCLocalStorageProvider.GetReadableFileStream
        Dim myIsolatedStorage As IsolatedStorageFile = GetStorageArea()
        ' FileMode.Open throws when the file is missing rather than creating it, and
        ' FileShare.Read lets other readers open the file while blocking writers until this stream
        ' is disposed. Unlike the write path, no directory step runs first.
        Return New IsolatedStorageFileStream(Path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, myIsolatedStorage)
    End Function

    Public Sub DeleteFile(ByVal AreaName As String, ByVal Path As String) Implements ICCCLocalStorageProvider.DeleteFile
        Dim myIsolatedStorage As IsolatedStorageFile = GetStorageArea()
        ' The same directory step used by GetWritableFileStream runs here, before the library's
        ' DeleteFile is called.
        FENSALIXIsolatedStorageLibrary.EnsureDirectoryExistsForFilePath(myIsolatedStorage, Path)
        FENSALIXIsolatedStorageLibrary.DeleteFile(myIsolatedStorage, Path)
    End Sub

    Public Sub DeleteFolder(ByVal AreaName As String, ByVal FolderPath As String) Implements ICCCLocalStorageProvider.DeleteFolder
        ' The area is fetched inline, and the True flag is passed straight through to the
        ' library's DeleteDirectory.
        FENSALIXIsolatedStorageLibrary.DeleteDirectory(GetStorageArea(), FolderPath, True)
    End Sub

End Class
