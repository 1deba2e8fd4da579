''' <summary>
''' Binds the generic details form to report column rows, adding nothing.
''' </summary>
Public Class CCCReportBuilderStep_ChartColumnsDetailsInner
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_Report_ColumnRow, VallaDor.CCCReportDataSet)

End Class
