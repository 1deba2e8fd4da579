' Opens the import types and categories list modally. When the list closes, the command
' invalidates the cached data for this grid's data table and reloads the grid so edits made in the
' list appear.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXImportTypeCategoryCommand
    Inherits CCCbaseGridCommand
    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Import Types/Categories", "Edit the Import types and categories", My.Resources.application_side_list, New Keys() {Keys.I Or Keys.Control Or Keys.Alt})
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim frmFENSALIXImportTypeCategoryList As New FENSALIXImportTypeCategoryList
        ' The handler is attached before the modal form opens, so the refresh runs as soon as the
        ' form is closed.
        AddHandler frmFENSALIXImportTypeCategoryList.FormClosed, AddressOf FENSALIXImportTypeCategoryList_Closed
        FENSALIXFormOpener.OpenFormModal(frmFENSALIXImportTypeCategoryList, ctl.FindForm()) 'do not add to MDI container
    End Sub


    Private Sub FENSALIXImportTypeCategoryList_Closed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        'AC Invalidate and recache datasource/datasource grid
        FENSALIXDataCache.InvalidateCacheForDataSource(Grid.DataTable, False)
        Grid.ReloadListToShowChangedData()

    End Sub
End Class
