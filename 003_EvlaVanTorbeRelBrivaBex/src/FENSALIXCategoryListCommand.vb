Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCategoryListCommand
    Inherits FENSALIXBaseCategoryCommand
    ''' <summary>
    ''' Optional; when left Nothing, closing the form skips the top-category refresh.
    ''' </summary>
    Private m_DataGridMenuBuilder As FENSALIXWinDataGridMenuBuilder = Nothing

    Protected Friend Sub New()
        MyBase.New()

        Me.SetProperties("Set categories...", "Open a form to edit the categories", Nothing)
    End Sub

    Public Property DataGridMenuBuilder() As FENSALIXWinDataGridMenuBuilder
        Get
            Return m_DataGridMenuBuilder
        End Get
        Set(ByVal value As FENSALIXWinDataGridMenuBuilder)
            m_DataGridMenuBuilder = value
        End Set
    End Property

    ''' <summary>
    ''' No form opens when the table lacks category support or no record is selected.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        'Check that the grid supports categories
        If (Not Me.Grid.DataTable.SupportsCategories) Then Return

        'Make sure records are actually selected in the grid
        If (Not Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected) Then Return

        'Create the form to edit the criteria
        Dim frm As FENSALIXCategoryListForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryListForm)(Me)

        'Assign the handle that will refresh the Top Category when the popup is closed
        AddHandler frm.FormClosed, AddressOf FENSALIXCategoryListForm_Closed

        'Open the form
        frm.InitialiseWithRows(Me.Grid.SelectedRows, Me.Grid.DataTable.DataSourceID)
        ' The form is modal; saving and the top-category refresh happen in the FormClosed handler,
        ' after the user closes it.
        FENSALIXFormOpener.OpenFormModal(frm, ctl.FindForm)
    End Sub

    Private Sub FENSALIXCategoryListForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        'Save the dataset now that it has been edited
        If (Not CType(sender, FENSALIXCategoryListForm).FormCancelled AndAlso Me.Grid.AllowReloadData) Then
            ' Saves only when the form was not cancelled and the grid allows reloading; otherwise
            ' nothing is written to the database here.
            FENSALIXCategoryLibrary.SaveCategoriesToDatabase(Me.Grid.DataTable, Me.Grid.SelectedRows)
        End If

        ' Runs whether or not the form was cancelled.
        If (Not m_DataGridMenuBuilder Is Nothing) Then m_DataGridMenuBuilder.UpdateTopCategories()
    End Sub
End Class
