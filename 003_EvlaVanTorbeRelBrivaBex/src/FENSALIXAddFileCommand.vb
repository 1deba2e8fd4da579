' Adds one or more user-chosen files to the file manager from a grid command, then refreshes the
' grid and selects the last file added. ExecuteCore shows a multi-select open dialog and passes
' each chosen path to AddFile, which stores the file with database storage. It keeps the ID
' returned for the latest file. Afterwards the grid list is reloaded and the row whose FileID
' matches that ID is located. Subclasses can override AddFile to change how each file is stored.
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
Imports VallaDor = EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXAddFileCommand
    Inherits FENSALIXGridNewRecordCommand

    Private m_blnIsLibraryFile As Boolean

    Public Sub New()
        ' Ctrl+Alt+A triggers the command.
        SetProperties("Add...", "Add File(s) to File Manager: (The actual file is stored in the DB)", Icon, New Keys() {Keys.A Or Keys.Control Or Keys.Alt})
    End Sub

    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("Gets or Sets whether or not the file(s) added will be added as a 'Library File'")> _
    Public Property IsLibraryFile() As Boolean
        Get
            IsLibraryFile = m_blnIsLibraryFile
        End Get
        Set(ByVal value As Boolean)
            m_blnIsLibraryFile = value
        End Set
    End Property

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        Dim FileDialog As OpenFileDialog

        FileDialog = New OpenFileDialog
        FileDialog.CheckFileExists = True
        FileDialog.CheckPathExists = True
        FileDialog.Title = "Select file(s) to add to File Manager"
        FileDialog.FileName = ""
        FileDialog.Filter = "All files (*.*)|*.*"
        FileDialog.Multiselect = True

        Try

        ' Cancelling the dialog skips everything except disposing it in the Finally block.
        If FileDialog.ShowDialog(ctl.FindForm) = DialogResult.OK Then
            Dim NewFileID As Guid

            NewFileID = Guid.Empty
            Try
                'Allow multiple files to be added
                'set fileID for last file, and at end of process, find it using the grid library's FindRow
                For Each strFile As String In FileDialog.FileNames
                    Dim guidFileId As Guid?
                    guidFileId = AddFile(strFile, IsLibraryFile, ctl)
                    If guidFileId.HasValue = True Then
                        NewFileID = guidFileId.Value
                    End If
                Next
            Catch ex As Exception
                ' An error on one file stops the loop, so later files are not added. The grid is
                ' still reloaded below, and any ID already kept is still found.
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
            End Try

            Grid.ReloadListToShowChangedData()

            'Only look for the new row when a file was actually added
            If Not NewFileID = Guid.Empty Then
                FENSALIXJanusGridExLibrary.FindRow(CType(Grid, FENSALIXWinDataGrid).DataGrid, "FileID", NewFileID)
            End If
        End If
        Finally
            FileDialog.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of the stored file; IsLibraryFile is passed through unchanged from the
    ''' property.
    ''' </summary>
    Protected Overridable Function AddFile(ByVal FileNameAndPath As String, ByVal IsLibraryFile As Boolean, ByVal CallingControl As Control) As Guid
        Return FENSALIXFileLibrary.AddFileToFileManager(FileNameAndPath, IsLibraryFile, EvlaVan.TorbeRel.VallaDor.FileStorageType.DataBase, CallingControl)
    End Function

End Class
