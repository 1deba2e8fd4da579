' Fills a Janus combo box with one item per import definition data set. Each item shows the name
' from the data set's first ImportDefinition row and keeps the whole data set as its value.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportTypePickerCombo
    Inherits Janus.Windows.EditControls.UIComboBox

#Region " Public Procedures "

    Public Sub Initialise(ByVal ImportTypes() As FENSALIXFileImportDefinitionDataSet)
        FENSALIXCheck.CheckNotNothing(ImportTypes, "ImportTypes")
        FENSALIXCheck.CheckCondition(ImportTypes.Length > 0, "There must be at least one import type specified")

        Me.Items.Clear()

        For Each ImportType As FENSALIXFileImportDefinitionDataSet In ImportTypes
            ' Each data set needs at least one ImportDefinition row, because index 0 is read
            ' without a check.
            Dim item As New Janus.Windows.EditControls.UIComboBoxItem(ImportType.ImportDefinition(0).FileImportDefinitionName, ImportType)
            Me.Items.Add(item)
        Next
    End Sub

#End Region '=================================================================================================

End Class
