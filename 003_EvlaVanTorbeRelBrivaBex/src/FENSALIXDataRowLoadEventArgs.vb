' Carries a row and its grid to handlers of a row-load event, which can set the inherited Cancel
' flag.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataRowLoadEventArgs
    Inherits Global.System.ComponentModel.CancelEventArgs

    Public Delegate Sub FENSALIXDataRowLoadEventHandler(sender As Object, e As FENSALIXDataRowLoadEventArgs)

    Public Row As FENSALIXDataRow
    Public DataGrid As ICCCDataGrid

    ''' <summary>
    ''' Stores both arguments unchanged, with no check for Nothing.
    ''' </summary>
    Public Sub New(Row As FENSALIXDataRow, DataGrid As ICCCDataGrid)
        Me.Row = Row
        Me.DataGrid = DataGrid

    End Sub
End Class
