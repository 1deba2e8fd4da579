''' <summary>
''' Grid delete command for list rows that adds a shared-list permission check to the base command's
''' enabling rule.
''' </summary>
Public Class FENSALIXDeleteListCommand
    Inherits FENSALIXGridDeleteCommand

    Public Sub New()
        SetProperties("&Delete...", _
                      "Delete List and all of it's list items.", _
                      BrivaBexResourcesLibrary.Delete, Keys.Delete)
    End Sub

    Protected ReadOnly Property SelectedListRow() As VallaDor.FENSALIX_ListRow
        Get
            ' Nothing when no row is selected or the selection is another row type.
            Return TryCast(Grid.SelectedRow, VallaDor.FENSALIX_ListRow)
        End Get
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        Dim baseEnabled As Boolean = MyBase.GetIsEnabled()

        ' A null IsShared counts as unshared, so only shared rows need the extra permission.
        If Not SelectedListRow Is Nothing AndAlso SelectedListRow.IsShared.GetValueOrDefault() Then
            Return (baseEnabled AndAlso SelectedListRow.Table.DoesUserHaveDeletePermissionForSharedLists)
        End If

        Return baseEnabled
    End Function
End Class
