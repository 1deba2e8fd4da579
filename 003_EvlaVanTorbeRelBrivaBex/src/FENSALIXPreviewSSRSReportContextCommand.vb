' Previews the current report in paper format, and the command is visible only when the report's
' source is SQL Reporting Services and reporting is enabled. The constructor registers the
' caption, tooltip, image and Ctrl+Alt+S shortcut. ExecuteInnerCore opens the preview, and
' LogFeatureUsage adds a report usage entry after the base logging.
#Region "Imports statements"
Imports EvlaVan.TorbeRel.VallaDor


#End Region

Public Class FENSALIXPreviewSSRSReportContextCommand

  Inherits CCCbaseReportPreviewContextCommand

#Region " New "

  Public Sub New()
    MyBase.new()

    SetProperties("Preview SSRS Report", _
                  "Preview the SQL Reporting Services Report", _
                  BrivaBexResourcesLibrary.Toolbar_PreviewPaper, _
                  {Keys.Control Or Keys.Alt Or Keys.S})
  End Sub

#End Region

#Region " ExecuteInnerCore "

  Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)

    ' Both user views are ignored, and FindForm makes the triggering control's form the owner of
    ' the preview.
    FENSALIXReportLibrary.PreviewReport(Report, Nothing, Nothing, ctl.FindForm, ReportFormat.Paper, ReportBuilder.PreventDefaultViewsLoading)

  End Sub

#End Region

#Region " LogFeatureUsage "

  Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
    MyBase.LogFeatureUsage(Report)

    'Make sure to log SSRS report previewing
    Dim flu As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
    flu.StartTime = FENSALIXDateTimeLibrary.Now
    ' Start and end both take the current time, so the entry has zero duration.
    flu.EndTime = FENSALIXDateTimeLibrary.Now
    flu.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
  End Sub

#End Region

#Region " GetIsVisible "

  ''' <summary>
  ''' AndAlso short-circuits, so the null check runs before the source comparison.
  ''' </summary>
  Public Overrides Function GetIsVisible() As Boolean
    'Only show this if the FENSALIX_Report is a SSRS report
    Return IsVisible AndAlso ReportBuilder.DataRow.ReportSourceID IsNot Nothing AndAlso _
            ReportBuilder.DataRow.ReportSourceID = ReportSource.SQLReportServices AndAlso FENSALIXFeatures.IsReportingEnabled
  End Function

#End Region

End Class
