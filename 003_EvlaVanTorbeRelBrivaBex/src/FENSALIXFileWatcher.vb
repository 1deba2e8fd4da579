Imports System.ComponentModel
Imports System.IO

''' <summary>
''' A small window shown while a file is open in another program: each time that program saves the
''' file, ShouldSaveFileChanges asks the caller to store the new contents. Closing the window ends
''' the watch (and deletes the file where the watch was asked to).
''' </summary>
Public Class FENSALIXFileWatcher
    Inherits CCCbaseForm

    Private m_FileName As String
    Private m_EditorPath As String
    Private m_DeleteFileWhenClosed As Boolean
    Private WithEvents m_Watcher As FileSystemWatcher
    Private ReadOnly lblMessage As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8)}
    Private WithEvents btnClose As New Button With {.Text = "&Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    ''' <summary>Raised on the window's thread each time the watched file is written.</summary>
    Public Event ShouldSaveFileChanges(ByVal sender As Object, ByVal e As CancelEventArgs)

    Public Sub New()
        MyBase.New()
        Me.Text = "Editing File"
        Me.ClientSize = New Size(420, 110)
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(btnClose)
        Me.CancelButton = btnClose
    End Sub

    ''' <summary>
    ''' The file to open and watch; EditorPath names the program to open it with, or Nothing for the
    ''' program the system associates with the file's type.
    ''' </summary>
    Public Sub Initialise(ByVal FileName As String, ByVal EditorPath As String)
        FENSALIXCheck.CheckNotNothing(FileName, "FileName")
        m_FileName = FileName
        m_EditorPath = EditorPath
        lblMessage.Text = "'" & Path.GetFileName(FileName) & "' is open in another program. Each time it is saved there, the changes are stored here." & vbNewLine & "Close this window when you have finished editing."
    End Sub

    ''' <summary>Opens the file in its editor and starts watching it for saves.</summary>
    Public Sub WatchFile(Optional ByVal DeleteFileWhenClosed As Boolean = True)
        m_DeleteFileWhenClosed = DeleteFileWhenClosed
        m_Watcher = New FileSystemWatcher(Path.GetDirectoryName(Path.GetFullPath(m_FileName)), Path.GetFileName(m_FileName))
        m_Watcher.NotifyFilter = NotifyFilters.LastWrite Or NotifyFilters.Size
        m_Watcher.SynchronizingObject = Me
        m_Watcher.EnableRaisingEvents = True
        If Len(m_EditorPath) > 0 Then
            Process.Start(m_EditorPath, """" & m_FileName & """")
        Else
            FENSALIXShellLibrary.OpenFile(m_FileName)
        End If
    End Sub

    Private Sub m_Watcher_Changed(ByVal sender As Object, ByVal e As FileSystemEventArgs) Handles m_Watcher.Changed
        RaiseEvent ShouldSaveFileChanges(Me, New CancelEventArgs())
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If m_Watcher IsNot Nothing Then
            m_Watcher.EnableRaisingEvents = False
            m_Watcher.Dispose()
            m_Watcher = Nothing
        End If
        If m_DeleteFileWhenClosed Then
            Try
                File.Delete(m_FileName)
            Catch ex As IOException
                ' Still held by its editor: the temp folder keeps it.
            End Try
        End If
        MyBase.OnFormClosed(e)
    End Sub

End Class
