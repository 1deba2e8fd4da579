Partial Public Class FENSALIX_DatabaseDataTable

End Class

Partial Public Class FENSALIX_DatabaseRow

End Class
