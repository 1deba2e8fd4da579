' Deletes the selected data source link through the inherited grid delete, but only after checking
' that the selected row is a link row of this command's table type and that the user may modify
' it; otherwise an error message is shown and nothing is deleted.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDataSourceLinkDeleteCommand
    Inherits CCCGridDeleteCommand

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Delete the Link"

    Private Function CanDeleteDataSourceLink() As Boolean
        Dim objLink As CCC_DataSource_LinkRow = Nothing
        ' A row from a table of another type leaves objLink as Nothing, so the check returns
        ' False.
        If Not Grid.SelectedRow Is Nothing AndAlso Me.Table.GetType Is Grid.SelectedRow.Table.GetType Then
            objLink = TryCast(Grid.SelectedRow, CCC_DataSource_LinkRow)
        End If
        If objLink Is Nothing Then
            Return False
        End If

        Return CCC_DataSource_LinkDataTable.CanUserModifyDataSourceLink(objLink)
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)

        If Not CanDeleteDataSourceLink() Then
            CCCMessagePresentation.ShowMessage("Cannot delete a link if both the parent and child data sources are system data sources", "Cannot Delete Link", ctl.FindForm, ctl, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
            Exit Sub
        End If


        ' Execute the Delete
        MyBase.ExecuteCore(ctl)
    End Sub

#End Region

End Class
