''' <summary>
''' Holds two data tables, one for a chart and one for paper, both starting as Nothing.
''' </summary>
Public Class FENSALIXReportDataForChartAndPaper
  Public Property ChartDataTable As FENSALIXDataTable = Nothing
  Public Property PaperDataTable As FENSALIXDataTable = Nothing
End Class
