' Exports bulk update definitions from the grid selection to XML files. With one row selected,
' SelectedItem loads that row's definition and a save dialog picks the file. With several rows
' selected, a folder is chosen and each row is loaded and written under its own name. In both
' cases the content is the loaded data set's GetXml text, written as UTF-8 with the extension held
' in m_strFileExtension, which the import command also filters on.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary

Public Class FENSALIXExportBulkUpdateCommand
    Inherits CCCbaseGridCommand
    ''' <summary>
    ''' The whole double suffix is the extension, so a definition named Payroll is saved as
    ''' Payroll.cccbu.xml.
    ''' </summary>
    Private m_strFileExtension As String = ".cccbu.xml"
    Public Sub New()
        MyBase.New()
        MyBase.SetProperties("Export...",
                             "Export the Definitions of the selected bulk update(s) to a file",
                             Export,
                             New Keys() {Keys.Control Or Keys.Alt Or Keys.E})
    End Sub
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        If (Grid.IsSingleRecordSelected) Then
            'Export a single record
            Dim objBulkUpdateDataSet As FENSALIXActionWithFilterDataSet = SelectedItem
            Dim dlgSaveFile As New SaveFileDialog
            dlgSaveFile.Title = "Please select a file path to export bulk update to..."
            ' The file name is the first ActionWithFilter row's name, with the characters from
            ' Path.GetInvalidFileNameChars passed to RemoveCharactersFromString, followed by the
            ' extension.
            dlgSaveFile.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(System.IO.Path.GetInvalidFileNameChars, objBulkUpdateDataSet.ActionWithFilter(0).ActionWithFilterName) & m_strFileExtension
            ' DefaultExt takes no leading dot, so Substring(1) turns .cccbu.xml into cccbu.xml.
            dlgSaveFile.DefaultExt = m_strFileExtension.Substring(1)
            dlgSaveFile.Filter = "bulk update Definition (*" & m_strFileExtension & ")|*" & m_strFileExtension
            If dlgSaveFile.ShowDialog() = DialogResult.OK Then
                Try
                    Dim strFileContents As String = objBulkUpdateDataSet.GetXml
                    System.IO.File.WriteAllText(dlgSaveFile.FileName, strFileContents, System.Text.Encoding.UTF8) 'This writes the xml to file...it also uses UTF encoding which is appropriate for all languages.
                    FENSALIXMessagePresentation.ShowMessage("Exported bulk update to '" & dlgSaveFile.FileName & "'", "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Catch ex As System.IO.IOException
                    ' When ShouldOptimiseForDebugging is true the IOException is rethrown to the
                    ' caller; otherwise it is shown to the user and the command ends normally.
                    If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then Throw
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                End Try
            End If
        ElseIf (Grid.AreMultipleRecordsSelected) Then
            'Export multiple records to a folder
            Dim dlgFolderBrowser As New FolderBrowserDialog
            dlgFolderBrowser.Description = "Please select a folder to export bulk updates to..."
            If dlgFolderBrowser.ShowDialog() = DialogResult.OK Then
                Dim strFilePath As String = ""
                ' Each selected row is reloaded through the object factory and
                ' LoadActionWIthFilter, the same load SelectedItem uses, rather than exported from
                ' the grid row itself.
                For Each objRow As FENSALIX_ActionWithFilterRow In Grid.SelectedRows
                    Dim objBulkUpdateDataSet As FENSALIXActionWithFilterDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionWithFilterDataSet)(Me)
                    objBulkUpdateDataSet.LoadActionWIthFilter(objRow.ActionWithFilterID.GetValueOrDefault())
                    strFilePath = System.IO.Path.Combine(dlgFolderBrowser.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(System.IO.Path.GetInvalidFileNameChars, objBulkUpdateDataSet.ActionWithFilter(0).ActionWithFilterName) & m_strFileExtension)
                    ' The Try sits inside the loop, so an IOException on one file is reported and
                    ' the loop goes on to the next row.
                    Try
                        Dim strFileContents As String = objBulkUpdateDataSet.GetXml
                        System.IO.File.WriteAllText(strFilePath, strFileContents, System.Text.Encoding.UTF8) 'This writes the xml to file...it also uses UTF encoding which is appropriate for all languages.
                    Catch ex As System.IO.IOException
                        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then Throw
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                    End Try
                Next
                ' The count comes from Grid.SelectedRows.Length, not from the loop.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Grid.SelectedRows.Length.ToString() & " bulk update(s) to:" & ControlChars.CrLf & dlgFolderBrowser.SelectedPath, "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedItem As FENSALIXActionWithFilterDataSet
        Get
            ' Returns Nothing when no row is selected or the selection is not an
            ' action-with-filter row. Each read builds and loads a new data set, so every access
            ' costs a database load.
            Dim objSelectedRow As FENSALIX_ActionWithFilterRow = TryCast(Grid.SelectedRow, FENSALIX_ActionWithFilterRow)
            If objSelectedRow Is Nothing Then Return Nothing
            Dim objDoc As FENSALIXActionWithFilterDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionWithFilterDataSet)(Me)
            objDoc.LoadActionWIthFilter(objSelectedRow.ActionWithFilterID.GetValueOrDefault())
            Return objDoc
        End Get
    End Property
End Class
