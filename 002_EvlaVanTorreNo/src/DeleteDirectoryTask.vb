' Deletes a directory tree or, once exclusions are registered, deletes only the top-level files
' and subfolders that are not excluded and leaves the directory itself in place. Exclude is called
' before ExecuteTask, for example when InstallTaskFactory maps an Exclude element to that method.
' IgnoreErrors decides whether a missing directory or a failed delete throws or is passed over.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Public Class DeleteDirectoryTask
    Inherits baseInstallTask

    Protected m_DirectoryPath As String
    Protected m_Excluded As New List(Of String)
    Protected m_IgnoreErrors As Boolean = False

    Public Property DirectoryPath() As String
        Get
            Return m_DirectoryPath
        End Get
        Set(ByVal Value As String)
            m_DirectoryPath = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Sub Exclude(ByVal SubFolderOrFile As String)
        ' Stores the absolute path with doubled backslashes collapsed, so "C:\\App\\logs" becomes
        ' "C:\App\logs"; a relative path is resolved against the current directory at the time of
        ' the call.
        m_Excluded.Add(Path.GetFullPath(SubFolderOrFile.Replace("\\", "\")))
    End Sub

    Public Property IgnoreErrors() As Boolean
        Get
            Return Me.m_IgnoreErrors
        End Get
        Set(ByVal value As Boolean)
            Me.m_IgnoreErrors = value
        End Set
    End Property

    Public Overrides Sub ExecuteTask()
        FENSALIXTrace.TraceMessage("About to execute DeleteDirectoryTask: " & Description)
        If Not Directory.Exists(DirectoryPath) Then
            If Not Me.IgnoreErrors Then
                Throw New FENSALIXTechnicalException("Directory " & DirectoryPath & " does not exist. ")
            End If
        ElseIf m_Excluded.Count = 0 Then
            If (Directory.Exists(DirectoryPath)) Then
                FENSALIXTrace.TraceMessage("Directory Exists: " & DirectoryPath)
                Try
                    Directory.Delete(DirectoryPath, True)
                Catch ex As Exception
                    If Not Me.IgnoreErrors Then
                        Throw New FENSALIXTechnicalException("Error deleting directory " & DirectoryPath & ". " & ex.ToString(), ex)
                    End If
                End Try
            Else
                FENSALIXTrace.TraceMessage("Directory does not exist: " & DirectoryPath)
                Exit Sub
            End If
        Else 'yuk but it's what we have to do
            For Each filepath As String In Directory.GetFiles(DirectoryPath)
                ' Only immediate children are compared, and List.Contains uses exact,
                ' case-sensitive equality, so an exclusion must match the listed path's spelling.
                ' A path nested deeper is removed along with its parent folder.
                If Not m_Excluded.Contains(filepath) Then  'we add full paths as entries to our collection
                    Try
                        File.Delete(filepath)
                    Catch ex As Exception
                        If Not Me.IgnoreErrors Then
                            Throw New FENSALIXTechnicalException("Error deleting file " & filepath & ". " & ex.ToString(), ex)
                        End If
                    End Try
                End If
            Next filepath
            For Each subdirpath As String In Directory.GetDirectories(DirectoryPath)
                If Not m_Excluded.Contains(subdirpath) Then
                    Dim subdir As New DirectoryInfo(subdirpath)
                    Try
                        subdir.Delete(True)
                    Catch ex As Exception
                        If Not Me.IgnoreErrors Then
                            Throw New FENSALIXTechnicalException("Error deleting directory " & subdirpath & ". " & ex.ToString(), ex)
                        End If
                    End Try
                End If
            Next subdirpath
        End If
    End Sub

End Class
