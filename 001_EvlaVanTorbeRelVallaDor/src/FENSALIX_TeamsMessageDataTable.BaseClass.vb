Partial Public Class FENSALIX_TeamsMessageDataTable

    Inherits baseFENSALIX_TeamsMessageDataTable
End Class
