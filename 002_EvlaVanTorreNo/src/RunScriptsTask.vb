' Runs SQL script files against one named database on the server held in Vars, in an order built
' up front. AddDirectory and AddFile only record paths relative to RootDir. ExecuteTask resolves
' those paths, and GetScripts walks each directory tree into m_scripts. ExecuteTask then reads and
' runs each script in turn while reporting progress. Directory scripts are queued before
' individually added files, and the first failing script stops the run.
Imports EvlaVan.TorbeRel.VallaDor

Public Class RunScriptsTask
    Inherits baseInstallTask

#Region " Public Properites "
    Protected m_DatabaseName As String
#End Region

#Region " Class Variables "

    ''' <summary>
    ''' Both lists stay Nothing until the first AddDirectory or AddFile call, which is why
    ''' ExecuteTask checks them before looping.
    ''' </summary>
    Protected m_DirList As List(Of String)
    Protected m_FileList As List(Of String)

    ' Hold the list of scripts as we workout the order in which to execute them
    Protected m_scripts As New List(Of IO.FileInfo)

#End Region

#Region " Public Methods "
    Public Property Database() As String
        Get
            Return m_DatabaseName
        End Get
        Set(ByVal value As String)
            m_DatabaseName = value
        End Set
    End Property

    ''' <summary>
    ''' Execute the run script task
    ''' </summary>
    Public Overrides Sub ExecuteTask()
        ' Only run the scripts if the database exists
        If Vars.Server IsNot Nothing AndAlso Vars.Server.Databases.Contains(m_DatabaseName) Then

            If m_DirList IsNot Nothing Then
                For Each Dir As String In m_DirList
                    GetScripts(New IO.DirectoryInfo(IO.Path.Combine(Me.RootDir, Dir)))
                Next
            End If

            If m_FileList IsNot Nothing Then
                For Each File As String In m_FileList
                    ' Added files are queued as given, with no extension filter, after all
                    ' directory scripts.
                    m_scripts.Add(New IO.FileInfo(IO.Path.Combine(Me.RootDir, File)))
                Next
            End If

            ' A StatementTimeout of 0 lets a long-running script finish without the connection
            ' timing it out.
            Vars.Server.ConnectionContext.StatementTimeout = 0
            Dim sdb As Microsoft.SqlServer.Management.Smo.Database = Vars.Server.Databases(m_DatabaseName)


            ' Run the scripts
            Dim count As Integer = 0
            For Each File As IO.FileInfo In m_scripts
                count += 1
                ' Progress is reported before each script runs. With three scripts the values are
                ' 100/3, 200/3 and 100, so 100 is sent before the last script has executed.
                Dim arg As New InstallTaskUpdateProgressEventArgs(100 * count / m_scripts.Count)
                Me.OnUpdateProgress(arg)
                Try

                    Dim sql As String = My.Computer.FileSystem.ReadAllText(File.FullName)
                    sdb.ExecuteNonQuery(Vars.ReplaceVars(sql))
                Catch ex As Exception
                    ' GetBaseException passes on the innermost cause together with the script's
                    ' file name. Scripts queued after this one are not run.
                    Throw New ExecuteScriptException(IO.Path.GetFileName(File.FullName), ex.GetBaseException)
                End Try
            Next


        Else
            ' A missing server or database is logged as information, and the task ends without
            ' error.
            FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("Scripts for task '" & Me.Description & "' not executed (DB does not exist).", LogMessageType.Information)
        End If

    End Sub

    Public Overridable Sub AddDirectory(ByVal source As String)
        If Me.m_DirList Is Nothing Then
            m_DirList = New List(Of String)
        End If
        m_DirList.Add(source)
    End Sub

    Public Overridable Sub AddFile(ByVal source As String)
        If Me.m_FileList Is Nothing Then
            m_FileList = New List(Of String)
        End If
        m_FileList.Add(source)
    End Sub

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Within each folder, its sorted .sql files are queued before any subfolder is visited. This
    ''' gives a depth-first order such as a.sql, b.sql, then sub/a.sql.
    ''' </summary>
    Protected Overridable Sub GetScripts(ByVal ScriptsFolder As IO.DirectoryInfo)

        ' Get the scripts and sort into the correct order (case insensitive)
        Dim fi() As IO.FileInfo = ScriptsFolder.GetFiles
        Dim compFileName As IComparer

        compFileName = FENSALIXObjectFactory.CreateObject(Of FileInfoNameComparer)()

        Array.Sort(fi, compFileName)

        ' Step through the files, collecting all scripts
        For Each file As IO.FileInfo In fi

            If file.Extension = ".sql" Then
                m_scripts.Add(file)
            End If
        Next

        ' Step through the directories, recursing into Sub Directories
        Dim di() As IO.DirectoryInfo = ScriptsFolder.GetDirectories

        Dim compDirName As IComparer
        compDirName = FENSALIXObjectFactory.CreateObject(Of DirectoryInfoNameComparer)()

        Array.Sort(di, compDirName)
        For Each Dir As IO.DirectoryInfo In di
            GetScripts(Dir)
        Next

    End Sub

#End Region

End Class
