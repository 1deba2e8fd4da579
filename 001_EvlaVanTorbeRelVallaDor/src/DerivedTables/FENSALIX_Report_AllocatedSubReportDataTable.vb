''' <summary>
''' Data table of the sub-reports allocated to a report.
''' </summary>
Public Class FENSALIX_Report_AllocatedSubReportDataTable
    Inherits baseFENSALIX_Report_AllocatedSubReportDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

End Class
