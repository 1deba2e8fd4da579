' Base for grid commands that act on the selected column: it is enabled only when a grid is
' attached, that grid's selected column is not blanked out, and the inherited check also passes.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public MustInherit Class CCCbaseWinDataGridSelectedColumnCommand
    Inherits CCCbaseWinDataGridCommand

    Protected Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function GetIsEnabled() As Boolean
        If Me.Grid IsNot Nothing Then
            If Me.Grid.SelectedColumnIsBlankedOut Then
                Return False
            Else
                Return MyBase.GetIsEnabled()
            End If
        End If
        Return False
    End Function

End Class
