Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Marks the selected data source rows with IsDeleted instead of removing them, so nothing is
''' dropped until the main form is accepted.
''' </summary>
Public Class FENSALIXDesignTimeDataSourceDeleteCommand
    Inherits FENSALIXGridDeleteCommand

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both overrides ask the same question, and a declined answer leaves every row untouched.
    ''' </summary>
    Protected Overrides Sub DeleteSingleRecord(CallingControl As System.Windows.Forms.Control)
        Dim RowToDelete As DataSourceAndCodeRow

        ' Get a reference to the row to delete from the grid
        RowToDelete = Grid.SelectedRow
        ' Force the user to confirm if the want to delete
        If FENSALIXMessagePresentation.ShowAskQuestion("Confirm marking Data Sources to be deleted when OK main form", "Delete?", CallingControl.FindForm, CallingControl) Then
            ' Confirming when no row is selected changes nothing.
            If RowToDelete IsNot Nothing Then
                ' Now delete the record. We should be sure to only delete a record that has been instantiated 
                ' (i.e. put a data source on the form that completely operable)
                ' Both this check and deleting has to reside in the save routine
                RowToDelete.IsDeleted = True
            End If
        Else ' We do NOT want to delete.
            ' Just do nothing
        End If
    End Sub

    Protected Overrides Sub DeleteMultipleRecords(CallingControl As System.Windows.Forms.Control)
        Dim RowsToDelete As FENSALIXDataRow()
        Dim Row As DataSourceAndCodeRow

        ' Force the user to confirm if the want to delete
        If FENSALIXMessagePresentation.ShowAskQuestion("Confirm marking Data Sources to be deleted when OK main form", "Delete?", CallingControl.FindForm, CallingControl) Then
            ' Get a reference to the row to delete from the grid
            RowsToDelete = Grid.SelectedRows
            ' Each selected row must be a DataSourceAndCodeRow or this loop throws
            ' InvalidCastException. An empty selection marks nothing.
            For Each Row In RowsToDelete
                ' Now delete the record. We should be sure to only delete a record that has been instantiated
                ' (i.e. put a data source on the form that completely operable)
                ' Both this check and deleting has to reside in the save routine
                Row.IsDeleted = True
            Next
        Else ' We do NOT want to delete.
            ' Just do nothing
        End If
    End Sub

    Protected Overrides Function GetCommandName() As String
        Return GetCommandNameAsSet()
    End Function
    Protected Overrides Function GetCommandDescription() As String
        Return GetCommandDescriptionAsSet()
    End Function

End Class
