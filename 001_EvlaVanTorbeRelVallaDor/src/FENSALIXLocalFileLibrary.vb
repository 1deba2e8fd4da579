Imports System.IO

''' <summary>
''' Files kept in one area (a named folder) of the local store, e.g. the help pages under "Help".
''' A stored file takes the given last-modified date as its write time, so callers can tell
''' whether the copy on disk is up to date.
''' </summary>
Public Class FENSALIXLocalFileLibrary
    Private ReadOnly m_AreaName As String

    Public Sub New(AreaName As String)
        m_AreaName = AreaName
    End Sub

    Public ReadOnly Property AreaName As String
        Get
            Return m_AreaName
        End Get
    End Property

    ''' <summary>The full path of a file of this area; a full path is returned as it is.</summary>
    Public Function GetFilePath(FileName As String) As String
        Return FENSALIXUserAppLocalFileStorageProvider.GetFullPath(m_AreaName, FileName)
    End Function

    ''' <summary>
    ''' Writes Data (a String or a Byte array) unless the file exists with the same write time as
    ''' LastModifiedDate. Without a date the file is written only when it does not exist.
    ''' </summary>
    Public Sub EnsureItemIsStored(FileName As String, Data As Object, LastModifiedDate As Date?)
        Dim FilePath As String = GetFilePath(FileName)
        Dim fi As New FileInfo(FilePath)
        If fi.Exists Then
            If Not LastModifiedDate.HasValue Then Exit Sub
            If FENSALIXDateTimeLibrary.AreDatesTheSame(LastModifiedDate, fi.LastWriteTime) Then Exit Sub
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        If TypeOf Data Is Byte() Then
            File.WriteAllBytes(FilePath, CType(Data, Byte()))
        Else
            File.WriteAllText(FilePath, If(Data Is Nothing, "", Data.ToString()))
        End If
        If LastModifiedDate.HasValue Then File.SetLastWriteTime(FilePath, LastModifiedDate.Value)
    End Sub

    ''' <summary>The file's content: its bytes when AsBytes is set, else its text. Nothing when it does not exist.</summary>
    Public Function RetrieveData(FileName As String, AsBytes As Boolean) As Object
        Dim FilePath As String = GetFilePath(FileName)
        If Not File.Exists(FilePath) Then Return Nothing
        If AsBytes Then Return File.ReadAllBytes(FilePath)
        Return File.ReadAllText(FilePath)
    End Function

    ''' <summary>Deletes a folder of this area with everything in it; "" is the whole area.</summary>
    Public Sub RemoveFolder(FolderPath As String)
        Dim FullPath As String = GetFilePath(FolderPath)
        If Directory.Exists(FullPath) Then Directory.Delete(FullPath, True)
    End Sub
End Class
