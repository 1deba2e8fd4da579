' Locates files by searching upward through folders and normalises path separators for the
' platform. FindFilePath uses ReturnBestSolutionFilePath to pick one match per folder. FileCopy
' normalises both paths with EnsureFolderSlashCorrect and creates the target folder through
' EnsureFolderExists before it copies.
Imports System.IO

Public Class FENSALIXFilePathLibrary

  Public Shared Function FindFilePath(ByVal FolderToStartSearchingIn As String, ByVal FileFilter As String, ByVal NoOfParentFoldersAllowed As Integer) As String
    Dim filepath As String = ""
    Dim sFolderPath = FolderToStartSearchingIn
    ' A value of 0 or less returns "". Example: starting at C:\a\b with 3 allowed, it searches
    ' C:\a\b, then C:\a, then stops because C:\ has no parent, so a drive root is never searched.
    For attempt = 1 To NoOfParentFoldersAllowed
      Dim l = New List(Of String)(System.IO.Directory.GetFiles(sFolderPath, FileFilter, System.IO.SearchOption.TopDirectoryOnly))
      ' Subfolders are searched only when the folder itself has no match.
      If l.Count = 0 Then l = New List(Of String)(System.IO.Directory.GetFiles(sFolderPath, FileFilter, System.IO.SearchOption.AllDirectories))
      filepath = FENSALIXFilePathLibrary.ReturnBestSolutionFilePath(l)
      If Len(filepath) > 0 Then
        Exit For
      End If

      'Go upto the parent folder, and try there
      Dim dir = System.IO.Directory.GetParent(sFolderPath)
      If dir Is Nothing Then Exit For
      sFolderPath = dir.FullName

      dir = System.IO.Directory.GetParent(sFolderPath)
      If dir Is Nothing Then Exit For

    Next
    Return filepath
  End Function

  ''' <summary>
  ''' The shortest match under a FrameworkFiles or Framework Files folder wins. Failing that, the
  ''' shortest one outside bin wins, and failing that, the shortest overall. An empty list gives "".
  ''' The checks look for backslashes only.
  ''' </summary>
  Public Shared Function ReturnBestSolutionFilePath(ByVal Files As List(Of String)) As String
    Dim BestFilePath As String = ""
    If Files.Count > 0 Then

      For Each fp In Files.OrderBy(Function(str) Len(str))
        If fp.Contains("\FrameworkFiles\") OrElse fp.Contains("\Framework Files\") Then
          BestFilePath = fp
          Exit For
        End If
      Next

      If Len(BestFilePath) = 0 Then
        For Each fp In Files.OrderBy(Function(str) Len(str))
          If fp.Contains("\bin\") = False Then
            BestFilePath = fp
            Exit For
          End If
        Next
      End If

      If Len(BestFilePath) = 0 Then
        BestFilePath = Files.OrderBy(Function(str) Len(str))(0)    ' If all else fails, just return the shortest one
      End If
    End If
    Return BestFilePath
  End Function

  Public Shared Function GetFolderSlash() As String
    If FENSALIXEnvironmentLibrary.GetPlatformIsLinux() Then
      Return "/"
    Else
      Return "\"
    End If
  End Function
  ''' <summary>
  ''' Only backslashes are replaced. On Linux a\b becomes a/b, and the optional pass then collapses
  ''' doubled slashes.
  ''' </summary>
  Public Shared Function EnsureFolderSlashCorrect(ByVal [Path] As String, Optional ByVal ReplaceDoubleSlash As Boolean = False) As String
    Dim sSlash = GetFolderSlash()
    If Len([Path]) > 0 Then
      [Path] = [Path].Replace("\", sSlash)
      If ReplaceDoubleSlash Then
        [Path] = [Path].Replace(sSlash & sSlash, sSlash)
      End If
    End If
    Return [Path]
  End Function


  Public Shared Sub EnsureFolderExists(ByVal FullFolderPath As String)
    Try
      Dim FolderPath As String
      ' A path with an extension is treated as a file. For C:\x\report.txt only C:\x is created.
      If Len(Path.GetExtension(FullFolderPath)) = 0 Then
        FolderPath = FullFolderPath
      Else
        FolderPath = Path.GetDirectoryName(FullFolderPath)
      End If

      If Not Directory.Exists(FolderPath) Then
        Directory.CreateDirectory(FolderPath)
      End If

    Catch ex As Exception
      Throw New FENSALIXTechnicalException("Exception occurred whilst creating directory on disk: " & ex.Message, ex)
    End Try
  End Sub

  Public Shared Sub FileCopy(ByVal FromPath As String, ByVal ToPath As String, Optional ByVal Overwrite As Boolean = True)
    FromPath = EnsureFolderSlashCorrect(FromPath)
    ToPath = EnsureFolderSlashCorrect(ToPath)

    ' The trailing separator gives the path an empty extension, so EnsureFolderExists creates the
    ' whole folder.
    EnsureFolderExists(Path.GetDirectoryName(ToPath) & Path.DirectorySeparatorChar)
    File.Copy(FromPath, ToPath, Overwrite)
  End Sub

  ''' <summary>
  ''' This gets the parent folder only, so c:\f1\f2\bob.txt will return just "f2"
  ''' </summary>
  ''' <param name="Path"></param>
  ''' <returns></returns>
  Public Shared Function GetImediateParentFolder(ByVal [Path] As String) As String
    Dim ParentFolder As String = ""
    If Len([Path]) > 0 Then
      ParentFolder = IO.Path.GetDirectoryName([Path])
      ' A slash at index 0 is left untouched. Any other last slash keeps its slash in the
      ' substring, which EnsureStringIsNotEnclosed is then given.
      If ParentFolder.LastIndexOf(FENSALIXFilePathLibrary.GetFolderSlash) > 0 Then
        ParentFolder = ParentFolder.Substring(ParentFolder.LastIndexOf(FENSALIXFilePathLibrary.GetFolderSlash))
      End If

      ParentFolder = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ParentFolder, FENSALIXFilePathLibrary.GetFolderSlash, "")
    End If
    Return ParentFolder
  End Function

End Class
