Option Strict On
Option Explicit On

Partial Public Class FENSALIX_TenantMappingRow

End Class
