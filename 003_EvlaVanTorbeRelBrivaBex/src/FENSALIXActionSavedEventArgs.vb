Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Raised when a bulk-update action was saved: SavedAction is the saved action's data set.
''' </summary>
Public Class FENSALIXActionSavedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal SavedAction As FENSALIXActionDataUpdateDataSet)
        MyBase.New()
        Me.SavedAction = SavedAction
    End Sub

    Public ReadOnly Property SavedAction As FENSALIXActionDataUpdateDataSet

End Class
