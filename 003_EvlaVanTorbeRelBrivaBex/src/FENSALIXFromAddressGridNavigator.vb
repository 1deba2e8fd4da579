''' <summary>
''' Grid navigator that reloads the whole list, rather than one row, after a change.
''' </summary>
Public Class FENSALIXFromAddressGridNavigator
    Inherits FENSALIXDataGridNavigator

    Public Overrides Sub ReloadSingleRowToShowChangedData(ByVal Row As TorbeRel.VallaDor.FENSALIXDataRow)
        ReloadListToShowChangedData()
    End Sub
End Class
