''' <summary>
''' Adds no members; it is the adapter type argument of baseFENSALIX_AzureADTeamsSyncDataTable.
''' </summary>
Public Class FENSALIX_AzureADTeamsSyncDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter
End Class
