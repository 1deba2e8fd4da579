' Enables adding channel objects only when the base, visibility, permission and parent-form checks
' pass and the first team row has a data source ID.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCNewChannelObjectsCommand
    Inherits CCCGridNewRecordCommand

    Public Overrides Function GetIsEnabled() As Boolean

        Dim dsTeamsDefinition As CCCAzureADDataSourceDataSet = DirectCast(Grid.DataTable.DataSet, CCCAzureADDataSourceDataSet)

        ' The length test guards the index of the first team row.
        If MyBase.GetIsEnabled AndAlso GetIsVisible() AndAlso Me.DoesUserHaveAddPermission AndAlso (Not Grid.PreventAddingDataToParentForm) AndAlso dsTeamsDefinition.AzureAD_TeamRow.Length > 0 Then
            Return dsTeamsDefinition.AzureAD_TeamRow(0).DataSourceID.HasValue
        Else
            Return False
        End If

    End Function

End Class
