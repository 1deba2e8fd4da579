' Imports bulk update definitions from one or more XML files picked in an open dialog, saving each
' one, and then reloads the grid so new records show. Files are read and saved in order inside one
' Try, so a failure stops the remaining files and is reported with the path being processed. The
' wording of the error depends on ImportAction, which is reset at the start of each import.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary

Public Class FENSALIXImportBulkUpdateCommand
    Inherits CCCbaseGridCommand
    Private m_strFileExtension As String = ".cccbu.xml"
    Private m_strImportAction As String = ""
    Public Sub New()
        MyBase.New()
        MyBase.SetProperties("Import...",
                             "Import one or more Bulk Update Definitions from a file",
                             Import,
                             New Keys() {Keys.Control Or Keys.Alt Or Keys.I})
    End Sub
    ''' <summary>
    ''' The reload runs only if the import returns; an exception escaping
    ''' ImportDataSourceDefinition, such as a rethrown IOException, skips it.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        ImportDataSourceDefinition(ctl)
        'Reload the grid so that the new records (if any) appear
        Grid.ReloadListToShowChangedData()
    End Sub
    Protected Overridable Sub ImportDataSourceDefinition(ByVal ctl As System.Windows.Forms.Control)
        m_strImportAction = ""
        Dim dlgOpenFile As New OpenFileDialog()
        dlgOpenFile.AddExtension = True
        dlgOpenFile.DefaultExt = "xml"
        ' This is the same extension as the export command uses, so exported files match the
        ' filter.
        dlgOpenFile.Filter = "Bulk Update Definition (*" & m_strFileExtension & ")|*" & m_strFileExtension
        dlgOpenFile.Title = "Import Bulk Update Definition..."
        ' Multiselect lets FileNames hold several paths, and each one is imported in turn.
        dlgOpenFile.Multiselect = True
        Dim lstRecordsImported As New List(Of Guid)
        Dim objWarningList As FENSALIXBrokenRulesList = Nothing
        If dlgOpenFile.ShowDialog() = DialogResult.OK Then
            ' Declared outside the Try and reused as the For Each variable, so the Catch can name
            ' the file that was being processed when the error occurred.
            Dim strFilePath As String = ""
            Try
                For Each strFilePath In dlgOpenFile.FileNames
                    Dim objDoc As FENSALIXActionWithFilterDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionWithFilterDataSet)(Me)
                    objDoc.ReadXml(strFilePath)
                    ' Each file gets its own new data set through ReadXml and Save. Files saved
                    ' before a later failure stay saved.
                    objDoc.Save()
                Next

                If lstRecordsImported.Count = 0 AndAlso Not (FENSALIXBrokenRulesList.GetRulesAreAllValid(objWarningList)) AndAlso (FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(objWarningList)) Then
                    FENSALIXMessagePresentation.ShowMessage(dlgOpenFile.FileNames.Length & " bulk update(s) were not imported. At least one warning was produced; " & ControlChars.CrLf & objWarningList.GetBrokenRulesText(), "Nothing Imported - Warnings", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                ElseIf Not (FENSALIXBrokenRulesList.GetRulesAreAllValid(objWarningList)) AndAlso (FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(objWarningList)) Then
                    FENSALIXMessagePresentation.ShowMessage(lstRecordsImported.Count & " bulk update(s) successfully imported. However at least one warning was produced; " & ControlChars.CrLf & objWarningList.GetBrokenRulesText(), "Successfully Imported with Warnings", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                ElseIf Not FENSALIXBrokenRulesList.GetRulesAreAllValid(objWarningList) Then
                    ' This throw is inside the Try, so the general Catch below turns it into an
                    ' Import Error message naming strFilePath.
                    Throw New FENSALIXBusinessException(objWarningList.GetBrokenRulesText())
                Else
                    FENSALIXMessagePresentation.ShowMessage(dlgOpenFile.FileNames.Length & " bulk update(s) successfully imported.", "Successfully Imported", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                End If
            Catch ioEx As System.IO.IOException
                ' An IOException bypasses the message handler and goes to the caller, so
                ' ExecuteCore skips the grid reload.
                Throw
            Catch ex As Exception
                Dim strExtendedMessage As String = ""
                ' Replace and Replace All add a suffix saying the existing bulk update could not
                ' be replaced or deleted; any other value adds nothing.
                Select Case ImportAction
                    Case "Replace", "Replace All"
                        strExtendedMessage = " because the existing bulk update could not be replaced/deleted"
                    Case Else
                        strExtendedMessage = ""
                End Select
                FENSALIXMessagePresentation.ShowMessage(String.Format("The {0} '{1}' could not be imported{2}:" & ControlChars.CrLf & ControlChars.CrLf & "{3}", "bulk update", strFilePath, strExtendedMessage, ex.Message), "Import Error", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            End Try
        End If
    End Sub

    Private ReadOnly Property ImportAction() As String
        Get
            Return m_strImportAction
        End Get
    End Property
End Class
