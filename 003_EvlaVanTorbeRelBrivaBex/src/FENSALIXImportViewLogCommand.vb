' Grid command that opens the import log form modally for the grid's selected row, after
' initialising the form with that row as a file import definition.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportViewLogCommand : Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        SetProperties("View Log...", "View a log of all files imported for the selected import", BrivaBexResourcesLibrary.InfoSmall, New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Control + System.Windows.Forms.Keys.Alt + System.Windows.Forms.Keys.V})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim frm As FENSALIXImportLog = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportLog)(Me)
        Dim ImportDefinition As FENSALIX_FileImportDefinitionRow = Nothing

        'Load in the selected import definition
        ImportDefinition = TryCast(Me.Grid.SelectedRow, FENSALIX_FileImportDefinitionRow)
        frm.Initialise(ImportDefinition)
        ' Modal to the form that contains the invoking control.
        FENSALIXFormOpener.OpenFormModal(frm, ctl.FindForm)

    End Sub

End Class
