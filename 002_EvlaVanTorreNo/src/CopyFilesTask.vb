Imports System.IO
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor

#Region "CopyFilesTask.vb"
Public Class CopyFilesTask
    Inherits baseInstallTask

#Region " Member Variables and structures "


    Protected m_Destination As String
    Protected m_IgnoreErrors As Boolean = False
    ''' <summary>
    ''' Filters apply when files are added, not when they are copied. ExcludeFiles must be
    ''' called before AddFile, AddFiles or AddDirectory to have any effect.
    ''' </summary>
    Protected m_ExcludedFiles As New List(Of String)
    Protected m_files As New List(Of CopyFileInfo)

    ''' <summary>
    ''' A value type. The getters turn Nothing into "", so callers compare against "" rather
    ''' than Nothing.
    ''' </summary>
    Protected Structure CopyFileInfo

        Private m_Filename As String
        Private m_RelativePath As String
        Private m_RenameTo As String

        Public Property Filename() As String
            Get
                If m_Filename Is Nothing Then
                    m_Filename = ""

                End If
                Return m_Filename
            End Get
            Set(ByVal Value As String)
                m_Filename = Value
            End Set

        End Property

        Public Property RelativePath() As String
            Get
                If m_RelativePath Is Nothing Then
                    m_RelativePath = ""

                End If
                Return m_RelativePath
            End Get
            Set(ByVal Value As String)
                m_RelativePath = Value
            End Set

        End Property

        Public Property RenameTo() As String
            Get
                If m_RenameTo Is Nothing Then
                    m_RenameTo = ""

                End If
                Return m_RenameTo
            End Get
            Set(ByVal Value As String)
                m_RenameTo = Value
            End Set

        End Property

    End Structure

#End Region

#Region " Public Properties "

    Public Property Destination() As String
        Get
            Return Me.m_Destination
        End Get
        Set(ByVal Value As String)
            m_Destination = Value
        End Set
    End Property

    Public Property IgnoreErrors() As Boolean
        Get
            Return Me.m_IgnoreErrors
        End Get
        Set(ByVal Value As Boolean)
            m_IgnoreErrors = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Overridable Sub ExcludeFiles(ByVal FilenameFilter As String)

        m_ExcludedFiles.Add(FilenameFilter)

    End Sub

    ''' <summary>
    ''' Source is relative to RootDir. Only "true", in any case, enables recursion, and a
    ''' Nothing IncludeSubFolders throws on ToLower.
    ''' </summary>
    Public Overridable Sub AddDirectory(ByVal Source As String, ByVal IncludeSubFolders As String)

        If Not Directory.Exists(Path.Combine(RootDir, Source)) Then
            Throw New FENSALIXTechnicalException("Cannot find folder " & Path.Combine(RootDir, Source))
        End If

        Dim Subfolders As Boolean = False
        If IncludeSubFolders.ToLower = "true" Then
            Subfolders = True
        End If

        AddDirectory(Path.Combine(RootDir, Source), Subfolders, "")

    End Sub

    ''' <summary>
    ''' Source is a full path here. RelativePath grows one folder per level, e.g. "" then "bin"
    ''' then "bin\x86", so the destination mirrors the source tree. Each folder's files are
    ''' queued before its subfolders.
    ''' </summary>
    Public Overridable Sub AddDirectory(ByVal Source As String, ByVal IncludeSubFolders As Boolean, ByVal RelativePath As String)

        With New DirectoryInfo(Source)
            Dim fi As FileInfo
            For Each fi In .GetFiles()
                Dim cfi As New CopyFileInfo
                cfi.Filename = fi.FullName
                cfi.RelativePath = RelativePath
                AddCopyFileInfo(cfi)
            Next
            If IncludeSubFolders Then
                Dim di As DirectoryInfo
                For Each di In .GetDirectories
                    AddDirectory(di.FullName, IncludeSubFolders, Path.Combine(RelativePath, di.Name))
                Next

            End If
        End With

    End Sub

    Public Overridable Sub AddFile(ByVal Source As String)

        Dim cfi As New CopyFileInfo
        cfi.Filename = Path.Combine(RootDir, Source)
        If Not File.Exists(cfi.Filename) Then
            Throw New FENSALIXTechnicalException("Cannot find file " & cfi.Filename)
        End If
        AddCopyFileInfo(cfi)

    End Sub

    ''' <summary>
    ''' Only the destination file name changes. The file still lands directly in Destination,
    ''' because RelativePath stays "".
    ''' </summary>
    Public Overridable Sub AddFile(ByVal Source As String, ByVal RenameTo As String)

        Dim cfi As New CopyFileInfo
        cfi.Filename = Path.Combine(RootDir, Source)
        If Not File.Exists(cfi.Filename) Then
            Throw New FENSALIXTechnicalException("Cannot find file " & cfi.Filename)
        End If
        cfi.RenameTo = RenameTo

        AddCopyFileInfo(cfi)
    End Sub

    ''' <summary>
    ''' Not recursive. "." is taken literally and "*" matches any run of characters, e.g.
    ''' "*.dll" becomes "^.*\.dll$". Other regex characters, including "?", keep their regex
    ''' meaning.
    ''' </summary>
    Public Overridable Sub AddFiles(ByVal Source As String, ByVal FilenameFilter As String)

        If Not Directory.Exists(Path.Combine(RootDir, Source)) Then
            Throw New FENSALIXTechnicalException("Cannot find folder " & Path.Combine(RootDir, Source))
        End If

        Dim fi As FileInfo

        With New DirectoryInfo(Path.Combine(RootDir, Source))
            Dim cfi As CopyFileInfo
            For Each fi In .GetFiles()
                If Regex.IsMatch(fi.Name, "^" & FilenameFilter.Replace(".", "\.").Replace("*", ".*") & "$", RegexOptions.IgnoreCase) Then
                    cfi = New CopyFileInfo
                    cfi.Filename = fi.FullName
                    AddCopyFileInfo(cfi)
                End If
            Next
        End With

    End Sub


    Protected Overridable Sub AddCopyFileInfo(ByVal cfi As CopyFileInfo)

        ' m_ExcludedFiles is initialised at declaration, so this branch runs only if a derived
        ' class sets it to Nothing.
        If m_ExcludedFiles Is Nothing Then
            m_files.Add(cfi)
            Exit Sub
        End If

        Dim IsExcluded As Boolean = False

        For Each FilenameFilter As String In m_ExcludedFiles
            ' Only the file name is matched, case-insensitively, and the first matching filter
            ' excludes the file. Duplicates are not detected, so a file added twice is copied
            ' twice.
            If Regex.IsMatch(System.IO.Path.GetFileName(cfi.Filename), "^" & FilenameFilter.Replace(".", "\.").Replace("*", ".*") & "$", RegexOptions.IgnoreCase) Then
                IsExcluded = True
                Exit For
            End If
        Next

        If Not IsExcluded Then
            m_files.Add(cfi)
        End If

    End Sub

    Public Overrides Sub ExecuteTask()
        Dim count As Integer = 0
        For Each fi As CopyFileInfo In m_files
            count += 1
            ' "/" yields a Double, e.g. the 3rd of 8 files reports 37.5. Progress is raised
            ' before each copy, so 100 is reported before the last file is copied. An empty
            ' list never reaches this division.
            OnUpdateProgress(New TorreNo.InstallTaskUpdateProgressEventArgs((100 * count) / m_files.Count))

            Dim DestinationFilenameOnly As String

            If fi.RenameTo <> "" Then
                DestinationFilenameOnly = fi.RenameTo

            Else
                DestinationFilenameOnly = Path.GetFileName(fi.Filename)

            End If

            ' RenameTo replaces only the file name. RelativePath still places the file in the
            ' mirrored subfolder.
            DestinationFilenameOnly = Path.Combine(fi.RelativePath, DestinationFilenameOnly)

            Dim sPath As String
            sPath = Path.Combine(Destination, DestinationFilenameOnly)

            ' An overwrite fails on a read-only target, so the flag is cleared first. This
            ' runs outside the Try, so a failure here throws even with IgnoreErrors set.
            If System.IO.File.Exists(sPath) Then
                If My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly Then
                    My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly = False
                End If
            End If

            Try

                My.Computer.FileSystem.CopyFile(fi.Filename, sPath, True)
                ' The copy keeps the source's read-only attribute. Clearing it lets a later
                ' run overwrite the file.
                My.Computer.FileSystem.GetFileInfo(sPath).IsReadOnly = False
            Catch ex As Exception
                ' With IgnoreErrors set, a failed file is skipped silently and the loop
                ' continues.
                If Not Me.IgnoreErrors Then
                    Throw New FENSALIXTechnicalException("Error copying file  " & fi.Filename, ex)
                End If
            End Try

        Next


    End Sub
#End Region

End Class
#End Region
