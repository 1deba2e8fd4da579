Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXClearCategoriesCommand
    Inherits FENSALIXBaseCategoryCommand

    Protected Friend Sub New()
        Me.SetProperties("Clear all categories", "Clears all selected categories from the selected rows", Nothing)
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        'Check that the grid supports categories
        If (Not Me.Grid.DataTable.SupportsCategories) Then Return

        'Make sure records are actually selected in the grid
        If (Not Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected) Then Return

        ' Every selected row's whole category value becomes DBNull, not only the categories the
        ' rows share.
        For Each row As FENSALIXDataRow In Me.Grid.SelectedRows
            row(FENSALIXDataTable.CategoryColumnName) = System.DBNull.Value
        Next

        'Save the datatable if necessary
        If (Me.Grid.AllowReloadData) Then
            ' Without AllowReloadData the cleared values are not written to the database here.
            FENSALIXCategoryLibrary.SaveCategoriesToDatabase(Me.Grid.DataTable, Me.Grid.SelectedRows)
        End If
    End Sub

End Class
