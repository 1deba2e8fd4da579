' Binds the generic base details form to FENSALIX_Report_AllocatedSubReportRow and
' FENSALIXReportDataSet, adding no behaviour of its own.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilder_SubReportDetailsInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_Report_AllocatedSubReportRow, FENSALIXReportDataSet)

    Public Sub New()
    End Sub

End Class
