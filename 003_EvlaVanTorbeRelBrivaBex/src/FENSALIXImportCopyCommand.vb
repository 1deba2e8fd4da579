' Duplicates the selected import definition and opens the copy in the import definition builder
' for editing. The base class supplies the editable row. The override then loads related child
' data into that row's dataset and renames the definition. It also clears the audit values and the
' fixed flag. Finally it gives the definition, line format and field rows new GUID keys and marks
' them as added, so saving them inserts a new definition beside the original.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXImportCopyCommand
    Inherits FENSALIXGridNewRecordCommand
    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Copy...", "Copy Import and open the wizard to edit it", BrivaBexResourcesLibrary.Copy,
                        New Keys() {Keys.C Or Keys.Control Or Keys.Alt})
    End Sub
    ''' <summary>
    ''' The copy is built from one source row, so the command is enabled only when exactly one
    ''' record is selected and the base also allows it.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso Grid.IsSingleRecordSelected
    End Function

    ''' <exclude/>
    Protected Overrides Function GetCommandDescription() As String
        Return GetCommandDescriptionAsSet()
    End Function

    ''' <exclude/>
    Protected Overrides Function GetCommandName() As String
        Return GetCommandNameAsSet()
    End Function

    ''' <summary>
    '''     Returns a new instance of the class booked to handle the data entry for the current command
    ''' </summary>
    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
        ' The builder form is created through the object factory with this command as its owner,
        ' and it edits the row returned by GetEditableRow.
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder)(Me)
    End Function
    Protected Overrides Function GetEditableRow(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator, DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        ' EditRecord is passed whatever FormDataMode arrives, so the base fetches the existing
        ' record's data to serve as the source of the copy.
        Dim newrow As FENSALIXDataRow = MyBase.GetEditableRow(FormDataMode.EditRecord, DataGridNavigator, DataEntryForm)
        Dim dstImports As FENSALIXFileImportDefinitionDataSet = newrow.Table.DataSet
        dstImports.LoadRelatedChildData(dstImports.ImportDefinition)
        dstImports.LoadRelatedChildData(dstImports.LineFormats)
        ' The "Copy of " prefix can push the name past the column limit, so it is truncated to
        ' MaxLength. For example, with a limit of 50, a 45-character name becomes a 53-character
        ' result that is cut to fit.
        dstImports.ImportDefinition(0).FileImportDefinitionName = FENSALIXStringLibrary.TruncateText(dstImports.ImportDefinition.FileImportDefinitionNameColumn.MaxLength, "Copy of " + dstImports.ImportDefinition(0).FileImportDefinitionName, True)
        dstImports.ImportDefinition(0).LastModifiedBy = Nothing
        dstImports.ImportDefinition(0).LastModifiedDate = Nothing
        ' The copy starts unfixed, so the details command will open it for editing even when the
        ' source was a fixed definition.
        dstImports.ImportDefinition(0).IsFixed = False
        ' Keys are replaced before the rows are marked as added, so the rows saved as inserts do
        ' not reuse the original definition's keys.
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(dstImports.ImportDefinition)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(dstImports.LineFormats)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(dstImports.Fields)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(dstImports.ImportDefinition)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(dstImports.LineFormats)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(dstImports.Fields)
        Return newrow
    End Function
End Class
