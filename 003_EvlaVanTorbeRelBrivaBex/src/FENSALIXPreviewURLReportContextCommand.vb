' Launches the current report through the shared preview call, and the command is visible only
' when the report's source is a URL and reporting is enabled. The constructor sets the caption,
' tooltip, launch image and Ctrl+Alt+U shortcut. LogFeatureUsage writes one report usage entry
' after the base class logs.
#Region "Imports statements"
Imports EvlaVan.TorbeRel.VallaDor
#End Region

Public Class FENSALIXPreviewURLReportContextCommand

  Inherits CCCbaseReportPreviewContextCommand

#Region " New "

  Public Sub New()
    MyBase.new()

    SetProperties("Preview URL Report", _
                  "Launch the URL", _
                  BrivaBexResourcesLibrary.Toolbar_LaunchURL, _
                  {Keys.Control Or Keys.Alt Or Keys.U})
  End Sub

#End Region

#Region " ExecuteInnerCore "

  Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)

    ' Nothing replaces both user views, and the form that owns the triggering control becomes the
    ' preview's parent.
    FENSALIXReportLibrary.PreviewReport(Report, Nothing, Nothing, ctl.FindForm, ReportFormat.Paper, ReportBuilder.PreventDefaultViewsLoading)

  End Sub

#End Region

#Region " LogFeatureUsage "

  Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
    MyBase.LogFeatureUsage(Report)

    'Make sure to log SSRS report previewing
    Dim flu As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
    flu.StartTime = FENSALIXDateTimeLibrary.Now
    flu.EndTime = FENSALIXDateTimeLibrary.Now
    ' Report(0) needs at least one row in the Report table, and the entry's start and end are the
    ' same instant.
    flu.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
  End Sub

#End Region

#Region " GetIsVisible "

  Public Overrides Function GetIsVisible() As Boolean
    'Only show this if the FENSALIX_Report is a URL report
    Return IsVisible AndAlso ReportBuilder.DataRow.ReportSourceID IsNot Nothing AndAlso _
            ReportBuilder.DataRow.ReportSourceID.Value = ReportSource.URL AndAlso FENSALIXFeatures.IsReportingEnabled
  End Function

#End Region

End Class
