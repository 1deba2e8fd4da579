' Grid command that creates a new Teams template from the selected one. It is enabled only when a
' row is selected and the advanced tasks feature is on. It opens the template builder as the data
' entry form and gives it the header row of a copy of the selected template's dataset. That copy
' gets new GUID keys and is marked as added, so saving it produces a separate template instead of
' overwriting the original.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsTemplateCopyCommand
    Inherits FENSALIXGridNewRecordCommand

    Public Sub New()
        ' The shortcut is Ctrl+Alt+C.
        SetProperties("Copy...", "Create a copy of the selected template", BrivaBexResourcesLibrary.Copy, Keys.C Or Keys.Alt Or Keys.Control)
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso Grid.SelectedRow IsNot Nothing AndAlso FENSALIXFeatures.IsAdvancedTasksFeatureEnabled
    End Function

    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsTemplateBuilder)(Me)
    End Function

    Protected Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        ' Looks up the full template dataset from the selected row's AzureADDataSourceID, copies
        ' it, and returns the copy's first header row for editing.
        Return GetCopyOfTemplate(FENSALIXMetaData.GetAzureADDataSource(CType(CType(Grid.SelectedRow, DataRow)("AzureADDataSourceID"), Guid))).AzureAD_DataSource(0)
    End Function

    Protected Overridable Function GetCopyOfTemplate(ByVal TemplateToCopy As FENSALIXAzureADDataSourceDataSet) As FENSALIXAzureADDataSourceDataSet
        ' DataSet.Copy duplicates both structure and data, so the template being copied is left
        ' untouched.
        Dim TemplateCopy As FENSALIXAzureADDataSourceDataSet = CType(TemplateToCopy.Copy(), FENSALIXAzureADDataSourceDataSet)

        FENSALIXDataSetLibrary.MakeDataSetEditable(TemplateCopy)

        With TemplateCopy.AzureAD_DataSource(0)
            Dim TemplateName As String = .TemplateName
            ' The prefixed name is cut to the column's MaxLength so that a long original name
            ' still fits.
            .TemplateName = FENSALIXStringLibrary.TruncateText(.Table.TemplateNameColumn.MaxLength, "Copy of " & TemplateName, True)
            .LastModifiedBy = Nothing ' Just in case these values were copied along with the row
            .LastModifiedDate = Nothing 'Just in case these values were copied along with the row
            .FilterTeamsBasedOnFirstDataSource = TemplateToCopy.AzureAD_DataSource(0).FilterTeamsBasedOnFirstDataSource
        End With

        ' Every table in the copy gets fresh primary keys so that its rows cannot clash with the
        ' original's rows when saved.
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(TemplateCopy.AzureAD_DataSource)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(TemplateCopy.Objects)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(TemplateCopy.View)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(TemplateCopy.Filter)

        ' The copied rows are then put in the Added state, which an ADO.NET update turns into
        ' inserts rather than updates.
        FENSALIXDataSetLibrary.MarkRowsAsAdded(TemplateCopy.AzureAD_DataSource)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(TemplateCopy.Objects)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(TemplateCopy.View)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(TemplateCopy.Filter)

        Return TemplateCopy
    End Function

End Class
