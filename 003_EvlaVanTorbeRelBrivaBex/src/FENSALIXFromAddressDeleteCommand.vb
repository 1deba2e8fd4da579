''' <summary>
''' Grid delete command that also stays disabled when any selected row is flagged fixed. It starts
''' from the base result and checks rows only if that result is enabled. Rows are combined with And,
''' so one fixed row among three selected disables delete.
''' </summary>
Public Class FENSALIXFromAddressDeleteCommand
    Inherits FENSALIXGridDeleteCommand

    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabledResult = MyBase.GetIsEnabled()

        If IsEnabledResult Then

            Dim FromAddressDataTable = DirectCast(Table, TorbeRel.VallaDor.FENSALIX_EmailFromAddressDataTable)
            Dim IsFixedColumn = FromAddressDataTable.IsFixedColumn
            ' If nothing is selected, or the selection comes from another table type, the base
            ' result is returned unchanged.
            If Grid.SelectedRow IsNot Nothing AndAlso
                FromAddressDataTable.GetType Is Grid.SelectedRow.Table.GetType Then
                For Each oRow In Grid.SelectedRows
                    Try
                        IsEnabledResult = IsEnabledResult And Not CBool(oRow.GetItemData(IsFixedColumn))
                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End If
        End If
        Return IsEnabledResult
    End Function
End Class
