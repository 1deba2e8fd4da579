' Writes each selected import definition to its own XML file in a folder the user picks. Each file
' name comes from the definition name. When a file already exists, the user chooses between
' overwrite, skip, overwrite all remaining files, or cancel. The "Yes to All" choice is kept
' across loop iterations. A counter of successful writes is compared with the selection size at
' the end to show either a success message or a warning for partial results.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Public Class FENSALIXImportExportCommand
    Inherits CCCbaseGridCommand
    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Export Import Definition...", "Export Import(s) to Import Definition file(s)", BrivaBexResourcesLibrary.Export,
                        New Keys() {Keys.X Or Keys.Control Or Keys.Alt})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        ' The command is enabled for one or more selected records.
        Return MyBase.GetIsEnabled() AndAlso (Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected)
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim dlgFolderBrowser As New FolderBrowserDialog
        dlgFolderBrowser.Description = "Please select a folder to export to..."
        ' Closing the folder dialog without OK ends the command with nothing written.
        If dlgFolderBrowser.ShowDialog = DialogResult.OK Then
            Dim strImportXMLFilePath As String = ""
            ' Once "Yes to All" is chosen this stays True for the rest of the loop, so later
            ' existing files are overwritten without asking.
            Dim blnOverwriteExistingFile As Boolean = False
            Dim cntActualFilesExported As Integer = 0
            For Each drowSelectedRow As FENSALIX_FileImportDefinitionRow In Grid.SelectedRows
                'AC Get the full path of the file to be written
                strImportXMLFilePath = IO.Path.Combine(dlgFolderBrowser.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(IO.Path.GetInvalidFileNameChars(), drowSelectedRow.FileImportDefinitionName) + ".cccipt.xml")

                Dim blnExportImport As Boolean = True
                'AC If the Import Definition file already exist ask the user is can overwrite it or not
                If Not blnOverwriteExistingFile AndAlso File.Exists(strImportXMLFilePath) Then
                    Dim btnOverwriteFile = New FENSALIXButtonOption("Yes", "Overwrite the current file")
                    Dim btnDoNotOW = New FENSALIXButtonOption("No", "Do not overwrite the current file and move on to the next file")
                    Dim btnOWAllFiles = New FENSALIXButtonOption("Yes to All", "Overwrite the current file and any other files that exist")

                    Dim btnCancelOW = New FENSALIXButtonOption("Cancel", "Do not overwrite the current file and stop exporting files")

                    Dim btnResult = FENSALIXMessagePresentation.ShowAskCustomQuestion("The file '" & strImportXMLFilePath & "' already exists. Do you want to overwrite the file?", "Confirm File Overwrite", ctl.FindForm, ctl, MessageIconType.QuestionMessage, btnOverwriteFile, btnDoNotOW, btnOWAllFiles, btnCancelOW, Nothing)
                    ' Any result other than the three listed buttons is treated as cancel. That
                    ' stops the loop, leaving files already written in place.
                    If btnResult.Equals(btnOverwriteFile) Then
                        blnExportImport = True
                    ElseIf btnResult.Equals(btnDoNotOW) Then
                        blnExportImport = False
                    ElseIf btnResult.Equals(btnOWAllFiles) Then
                        blnExportImport = True
                        blnOverwriteExistingFile = True
                    Else
                        'AC User cancelled the export
                        Exit For
                    End If
                End If
                'AC Export the import definition if the user allows the file to be overwritten or either the file does not exist
                If blnExportImport Then
                    'AC Export the Import Definition to a XML file
                    Dim dstImportToExport As FENSALIXFileImportDefinitionDataSet = FENSALIXMetaData.GetImport(drowSelectedRow.FileImportDefinitionID.Value, Nothing)

                    Try
                        ' The counter increases only after a successful write. Only IOException is
                        ' caught, and it is either rethrown or shown, depending on the debugging
                        ' setting.
                        dstImportToExport.WriteXml(strImportXMLFilePath)
                        cntActualFilesExported += 1
                    Catch ex As IOException
                        'AC Make sure you can write the file on the selected file location
                        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                            Throw
                        Else
                            FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
                        End If
                    End Try

                End If

            Next
            'AC Show the Current Status when done with the export
            If cntActualFilesExported <> Grid.SelectedRows.Length Then
                ' A skip, cancel or failed write leaves the count below the selection size. For
                ' example, with 3 selected and one "No", the message reads "Exported 2 of 3" and
                ' stays on screen as a warning.
                FENSALIXMessagePresentation.ShowMessage("Exported " & cntActualFilesExported & " of " & Grid.SelectedRows.Length & " Import Definitions(s) to:" & vbCrLf & dlgFolderBrowser.SelectedPath & ". Some were not exported due to errors or being cancelled.", "Export Success", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            Else
                ' When every selected definition was written, a fading information message is
                ' shown instead.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Grid.SelectedRows.Length & " Import Definitions(s) to:" & vbCrLf & dlgFolderBrowser.SelectedPath, "Export Success", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)

            End If
        End If
    End Sub
End Class
