Imports System.IO

Public Class FENSALIXTempFilesLibrary
    Private Shared m_strTempFileDirectory As String = Nothing
    Private Shared m_lstTempFiles As New List(Of String)

    ''' <summary>
    ''' When set, the FENSALIXTempFilesLibrary will save temp files in the specified directory (creating it, if necessary).
    ''' If not set or set to Nothing, the FENSALIXTempFilesLibrary will save temp files in System Temp directory.
    ''' </summary>
    Public Shared Property TempFileDirectoryOverride As String
        Get
            Return m_strTempFileDirectory
        End Get
        Set(value As String)
            m_strTempFileDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the temp file directory being used for saving temp files.
    ''' If TempFileDirectoryOverride is set, that directory is created (if necessary) and returned.
    ''' Otherwise the System Temp directory is returned.
    ''' </summary>
    Public Shared Function GetEffectiveTempFileDirectory() As String
        Dim Return_strTempFileDirectory As String

        ' Len of Nothing is 0, so both an unset override and an empty string fall back to the
        ' system temp directory.
        If Len(TempFileDirectoryOverride) = 0 Then
            Return_strTempFileDirectory = Path.GetTempPath
        Else
            Try
                If Not Directory.Exists(TempFileDirectoryOverride) Then Directory.CreateDirectory(TempFileDirectoryOverride)

                Return_strTempFileDirectory = TempFileDirectoryOverride
            Catch ex As Exception
                ' Any failure to create or check the override directory falls back to the
                ' system temp directory instead of throwing.
                Return_strTempFileDirectory = Path.GetTempPath
            End Try
        End If

        Return Return_strTempFileDirectory
    End Function

    Public Shared Function GetTempFilePath(ByVal Name As String, ByVal FileExt As String) As String
        Name = FENSALIXGeneralRegExLibrary.SanitizeStringForFileName(Name)
        ' FileExt should have no leading dot because one is added here, e.g. Name "Report" and
        ' FileExt "csv" give "Report.csv".
        Dim SavePath As String = Path.Combine(GetEffectiveTempFileDirectory(), Name & "." & FileExt)

        ' Try to delete file in case it already exists
        Try
            If File.Exists(SavePath) Then File.Delete(SavePath)
        Catch ex As Exception
            ' ignore problem
        End Try

        ' If file still exists then add a number to the end of the filename and delete that file instead
        Dim i As Integer = 1
        ' If the existing file could not be deleted, numbers are appended directly to the name
        ' ("Report1.csv", "Report2.csv", ...) until a path is free or deletable.
        Do While File.Exists(SavePath)
            SavePath = Path.Combine(GetEffectiveTempFileDirectory(), Name & i.ToString & "." & FileExt)
            Try
                If File.Exists(SavePath) Then File.Delete(SavePath)
            Catch ex As Exception
                ' ignore problem
            End Try
            i = i + 1
        Loop

        ' Only the path is recorded so ClearTempFiles can remove it later; no file is created
        ' here.
        RegisterTempFile(SavePath)

        Return SavePath
    End Function
    Public Shared Sub RegisterTempFile(ByVal File As String)
        ' Duplicate paths are ignored, and the match is an exact, case-sensitive string
        ' comparison.
        If Not m_lstTempFiles.Contains(File) Then m_lstTempFiles.Add(File)
    End Sub
    Public Shared Sub RegisterTempFiles(ByVal Files As IEnumerable(Of String))
        For Each strFile As String In Files
            RegisterTempFile(strFile)
        Next strFile
    End Sub

    ''' <summary>
    ''' Delete failures are swallowed, and the list is not emptied, so a later call retries the
    ''' same paths.
    ''' </summary>
    Public Shared Sub ClearTempFiles()
        For Each strFile As String In m_lstTempFiles
            If File.Exists(strFile) Then
                Try
                    File.Delete(strFile)
                Catch ex As Exception
                    ' ignore issue
                End Try
            End If
        Next strFile
    End Sub

    ' Utility function to write text to a file
    Public Shared Sub WriteToTempFile(ByVal FilePath As String, ByVal Data As String)
        ' FileMode.Append creates the file if it is missing, and each call adds one line at
        ' the end.
        Dim fs As New FileStream(FilePath, FileMode.Append, FileAccess.Write)
        Dim sw As New StreamWriter(fs)

        sw.BaseStream.Seek(0, SeekOrigin.End)
        sw.WriteLine(Data)
        sw.Flush()
        sw.Close()
    End Sub

End Class
