''' <summary>
''' Groups a gauge count, a data field expression and current and previous report column rows, all
''' set by the constructor but left publicly writable.
''' </summary>
Public Class FENSALIXGaugePointer
    Public GaugeCount As Integer
    Public DataFieldExpression As String
    Public ReportColumn As FENSALIX_Report_ColumnRow
    Public PreviousReportColumn As FENSALIX_Report_ColumnRow
    Public Sub New(GaugeCount As Integer, DataFieldExpression As String, ReportColumn As FENSALIX_Report_ColumnRow, PreviousReportColumn As FENSALIX_Report_ColumnRow)
        ' Me is needed because the parameters hide the fields of the same name.
        Me.GaugeCount = GaugeCount
        Me.DataFieldExpression = DataFieldExpression
        Me.ReportColumn = ReportColumn
        Me.PreviousReportColumn = PreviousReportColumn
    End Sub
End Class
