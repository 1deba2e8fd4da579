' Defines file storage addressed by an area name plus a path: open streams to read or write, check
' whether a file or folder exists, and delete either.
Option Strict On
Option Explicit On

Imports System.IO

Public Interface ICCCLocalStorageProvider
	Function GetReadableFileStream(ByVal AreaName As String, ByVal Path As String) As Stream
	Function GetWritableFileStream(ByVal AreaName As String, ByVal Path As String) As Stream
	Function DoesFileExist(ByVal AreaName As String, ByVal Path As String) As Boolean
	Function DoesFolderExist(ByVal AreaName As String, ByVal FolderPath As String) As Boolean

	Sub DeleteFile(ByVal AreaName As String, ByVal Path As String)
	Sub DeleteFolder(ByVal AreaName As String, ByVal Path As String)
End Interface
