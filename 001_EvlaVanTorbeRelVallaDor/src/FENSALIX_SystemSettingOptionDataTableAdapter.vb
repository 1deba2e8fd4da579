''' <summary>
''' Adds nothing of its own and inherits all behaviour from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_SystemSettingOptionDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

End Class
