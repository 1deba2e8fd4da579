' Enables the grid's delete command only when the base command allows it and none of the selected
' rows is a system-value row with IsCAF set.
Imports EvlaVan.TorbeRel.VallaDor

Public Class TorbeRelValueDeleteCommand
    Inherits FENSALIXGridDeleteCommand

    Public Overrides Function GetIsEnabled() As Boolean

        ' True means a flagged row was found, which disables the command; other row types fail the
        ' TryCast and are skipped.
        Dim IsEnabledTEMP As Boolean = False

        'Disable if this is a CAF record
        If Grid.SelectedRows IsNot Nothing AndAlso Grid.SelectedRows.Length > 0 Then

            For Each row As FENSALIXDataRow In Grid.SelectedRows

                Dim SystemSettingRow As FENSALIX_Reference_SystemValueRow = TryCast(row, FENSALIX_Reference_SystemValueRow)

                If SystemSettingRow IsNot Nothing AndAlso SystemSettingRow.IsCAF.Value Then
                    IsEnabledTEMP = True
                    Exit For
                End If
            Next

        End If

        Return MyBase.GetIsEnabled() AndAlso IsEnabledTEMP = False
    End Function

End Class
