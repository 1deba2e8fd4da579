Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' Loads one or more exported .cccipt.xml files and saves each as an import definition.
''' </summary>
Public Class FENSALIXImportImportCommand
    Inherits CCCbaseGridCommand
    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Import Import Definition...", "Import one or more Import definition file(s)", BrivaBexResourcesLibrary.Import,
                        New Keys() {Keys.I Or Keys.Control Or Keys.Alt})
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim dlgFileOpen As New OpenFileDialog
        dlgFileOpen.AddExtension = True
        dlgFileOpen.DefaultExt = "xml"
        dlgFileOpen.Filter = "Import XML document (*.cccipt.xml)|*.cccipt.xml"
        dlgFileOpen.Title = "Import the Import Definition file..."
        dlgFileOpen.Multiselect = True
        If dlgFileOpen.ShowDialog() = DialogResult.OK Then
            ' One dataset is reused for every file. It is cleared after each file, so
            ' ImportDefinition(0) is always the current file's definition.
            Dim dstImportDataSet As New FENSALIXFileImportDefinitionDataSet()
            Dim strImportFile As String = ""
            Try

                For Each strImportFile In dlgFileOpen.FileNames()
                    dstImportDataSet.ReadXml(strImportFile)

                    ' A Cancel on a name clash stops the remaining files and skips the
                    ' summary. Files already processed stay saved.
                    If Not ImportFileImportDefinition(dstImportDataSet) Then Return
                    'AC Position on the Latest imported import
                    Grid.SetCurrentItem(dstImportDataSet.ImportDefinition(0))
                    dstImportDataSet.Clear()
                Next
                ' Reached only when every file succeeded, so the number of selected files is
                ' the number imported.
                FENSALIXMessagePresentation.ShowMessage(CType(dlgFileOpen.FileNames.Length, String) + " import(s) successfully imported.", "Imports Imported", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            Catch ex As IO.IOException
                ' Any other error, including broken rules, is shown with the file name and
                ' stops the remaining files.
                Throw
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowMessage(String.Format("Import '{0}' can not be imported. The Import is invalid: {1}",
                                                                      strImportFile, ex.Message), "Import error", ctl.FindForm, ctl, MessageIconType.ErrorMessage)

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Checks and saves one definition dataset. Returns False only when the user cancels on a
    ''' name clash, and throws a business exception when rules are broken.
    ''' </summary>
    Protected Overridable Function ImportFileImportDefinition(ImportDefinition As FENSALIXFileImportDefinitionDataSet) As Boolean
        'Import the Import
        ImportDefinition.EnsureRequiredFieldsAreFilledIn()
        Dim brksrules As New FENSALIXBrokenRulesList
        ' Every line format that is not ignored must point to an existing data source. Lines
        ' whose IgnoreLine is null are not checked.
        For Each dtrowLineFormat As FENSALIX_FileImportDefinition_LineFormatRow In ImportDefinition.LineFormats.Select
            'AC if the line is not ignored
            If dtrowLineFormat.IgnoreLine IsNot Nothing AndAlso Not dtrowLineFormat.IgnoreLine Then
                'AC Make sure the Data sources linked with the Import do exist
                If FENSALIXMetaData.FindDataSource(dtrowLineFormat.DataSourceID.GetValueOrDefault) Is Nothing Then
                    brksrules.Add("The data source for the line format (" & dtrowLineFormat.LineFormat & ") does not exist.", EnforcementLevel.StrictEnforcement)
                End If
            End If
        Next
        If brksrules.IsAllValid Then
            'AC Check if the Import already exist
            Dim ImportID As Guid? = FENSALIX_FileImportDefinitionDataTable.FindImportDefinitionID(ImportDefinition.ImportDefinition(0).FileImportDefinitionName)
            If ImportID IsNot Nothing Then
                'AC if the Import already exist ask the user if he needs to save it as is and change the name to include the date of the import or replace the ones already imported
                Dim strImportDefinitionNamePrev As String = ImportDefinition.ImportDefinition(0).FileImportDefinitionName
                ' The answer is matched by caption, so changing a button caption means
                ' changing its Case as well.
                Dim btnResult As String = FENSALIXMessagePresentation.ShowAskCustomQuestion("An Import with the name '" & strImportDefinitionNamePrev & "' already exists. What do you want to do?", "Import already exists", Nothing, Nothing, New FENSALIXButtonOption("New", "Import the Import under a 'New' name"), New FENSALIXButtonOption("Replace", "'Replace' the existing Import Definition"), New FENSALIXButtonOption("Cancel", "'Cancel' the import of the Import definition"), Nothing, Nothing).Caption
                Select Case btnResult
                    Case "New"
                        'AC if selected by the user make sure the name of the Import is not too long
                        Dim intImportNameSize As Integer = Len((strImportDefinitionNamePrev + " (Imported " + GetImportedDate() + ")").ToString().Replace("/", "-"))
                        If intImportNameSize > ImportDefinition.ImportDefinition.FileImportDefinitionNameColumn.MaxLength Then
                            'AC if size is exceeded then truncate it to its original size - importedDate
                            Dim sizeImportedDate As Integer = Len(" (Imported " + GetImportedDate() + ")")
                            strImportDefinitionNamePrev = strImportDefinitionNamePrev.Substring(0, ImportDefinition.ImportDefinition.FileImportDefinitionNameColumn.MaxLength - sizeImportedDate)
                        End If
                        ImportDefinition.ImportDefinition(0).FileImportDefinitionName = strImportDefinitionNamePrev + " (Imported " + GetImportedDate() + ")"
                        AssignNewImportIDToImport(ImportDefinition)
                    Case "Replace"
                        ' The existing definition with the clashing name is deleted by its ID.
                        ' The imported one keeps the ID it has in the file.
                        ImportDefinition.ImportDefinition.TableAdapter.Delete(ImportDefinition.ImportDefinition, FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(ImportDefinition.ImportDefinition, ImportID.Value))
                    Case Else
                        'Cancel was selected
                        Return False
                End Select
            End If
            ' If the file's ID is already in use, every row is given a new ID so the save
            ' inserts instead of clashing.
            If FENSALIX_FileImportDefinitionDataTable.DoesImportDefinitionExist(ImportDefinition.ImportDefinition(0).FileImportDefinitionID.Value) Then
                'AC in case the Import does not exists then create a new one otherwise will assign a new ID so a new import can be imported
                AssignNewImportIDToImport(ImportDefinition)
            End If
            ' Saved before the reload, so the caller can position the grid on the new row.
            ImportDefinition.Save()
            Grid.ReloadListToShowChangedData()
        Else
            Throw New FENSALIXBusinessException(brksrules.GetBrokenRulesText, Nothing)
        End If

        Return True
    End Function

    ''' <summary>
    ''' The definition, its fields and its line formats all get the same new GUID, so the child
    ''' rows keep pointing at their parent.
    ''' </summary>
    Private Sub AssignNewImportIDToImport(ByVal dstImportToUpdate As FENSALIXFileImportDefinitionDataSet)
        'AC if the Import already exists create a new Import with a new Import ID
        Dim ImportAutoID As Guid = Guid.NewGuid()
        With dstImportToUpdate
            'AC Change the Import ID
            .ImportDefinition(0).FileImportDefinitionID = ImportAutoID
            'AC Re assign the new Import ID to the existing Fields
            For Each rowField As FENSALIX_FileImportDefinition_FieldRow In .Fields.Rows
                rowField.FileImportDefinitionID = ImportAutoID
            Next
            'AC Re assign the new Import ID to the existing Line Formats
            For Each rowField As FENSALIX_FileImportDefinition_LineFormatRow In .LineFormats.Rows
                rowField.FileImportDefinitionID = ImportAutoID
            Next
        End With
    End Sub

    ''' <summary>
    ''' Today's date as text with every '/' replaced by '-'.
    ''' </summary>
    Private Function GetImportedDate() As String
        Return CType(FENSALIXDateTimeLibrary.Today, String).ToString.Replace("/", "-")
    End Function

End Class
