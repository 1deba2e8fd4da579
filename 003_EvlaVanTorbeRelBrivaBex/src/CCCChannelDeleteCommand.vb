' Deletes a channel row from a grid after looking up the object rows linked to the selected row's
' channel ID. If any linked rows exist, the user is asked to confirm. On yes, the linked rows are
' deleted and then the base delete runs; on no, nothing is deleted. With no linked rows, the base
' delete runs directly.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCChannelDeleteCommand
    Inherits CCCGridDeleteNoneFixedDataCommand

    Private Function GetConformationToDeleteChannel(ByVal rows() As CCC_AzureAD_DataSource_ObjectRow, ByVal CallingControl As Control) As Boolean

        Dim ret As Boolean = True

        ' A Nothing or empty array skips the question and returns True, so the delete goes ahead.
        If Not rows Is Nothing AndAlso rows.Count > 0 Then

            Dim Msg As String = "WARNING: There are Owner and Member objects depedent on this Channel:" & vbCrLf & vbCrLf

            Msg &= vbCrLf & "Please confirm you really want to delete this Channel?"

            ret = CCCMessagePresentation.ShowAskQuestion(Msg, "Confirm Delete Channel", Nothing, CallingControl)

        End If

        Return ret

    End Function

    Private Sub DeleteChannelObjects(ByVal rows() As CCC_AzureAD_DataSource_ObjectRow, ByVal AzureADTeamsDefinition As CCCAzureADDataSourceDataSet)

        If Not rows Is Nothing AndAlso rows.Count > 0 Then

            AzureADTeamsDefinition.DeleteObjectRows(rows)

        End If

    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        Dim AzureADTeamsDefinition As CCCAzureADDataSourceDataSet = DirectCast(Grid.DataTable.DataSet, CCCAzureADDataSourceDataSet)

        Dim aChannelObjectID As Guid? = DirectCast(Grid.SelectedRow, CCC_AzureAD_DataSource_ObjectRow).AzureADChannelObjectID

        ' The channel ID is nullable and is passed unchanged to the lookup, which yields the
        ' dependent Owner and Member object rows.
        Dim rows() As CCC_AzureAD_DataSource_ObjectRow = AzureADTeamsDefinition.AzureAD_ChannelObjectsRow(aChannelObjectID)

        If Not rows Is Nothing AndAlso rows.Count > 0 Then

            If GetConformationToDeleteChannel(rows, ctl) Then

                ' Linked object rows are removed before the base delete of the channel row itself.
                DeleteChannelObjects(rows, AzureADTeamsDefinition)

                MyBase.ExecuteCore(ctl)
            End If
        Else
            MyBase.ExecuteCore(ctl)
        End If


    End Sub

End Class
