' Defines a toolbar command that previews reports whose source is SQL Server Reporting Services.
' ExecuteInnerCore passes the report and its hosting form to the report library's preview.
' LogFeatureUsage records each use as an Export feature entry under the report's name.
' GetIsVisible limits the command to reports whose ReportSourceID is the SQL Reporting Services
' source, and only while reporting is enabled.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPreviewSSRSReportCommand
  Inherits CCCbaseReportToolbarCommand

  Public Sub New()
    SetProperties("Preview SSRS Report", "Preview the SQL Reporting Services Report", BrivaBexResourcesLibrary.Toolbar_PreviewPaper)
  End Sub

  Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
    ' The hosting form must be a CCCbaseForm, since CType throws an InvalidCastException for any
    ' other form type.
    FENSALIXReportLibrary.PreviewReport(Report, Nothing, Nothing, CType(ctl.FindForm(), CCCbaseForm), ReportFormat.Email, Me.Toolbar.PreventDefaultViewsLoading)
  End Sub

  Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
    MyBase.LogFeatureUsage(Report)
    'Feature Usage
    Dim FeatureUsageLibrary As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
    FeatureUsageLibrary.StartTime = FENSALIXDateTimeLibrary.Now
    FeatureUsageLibrary.EndTime = FENSALIXDateTimeLibrary.Now
    ' Report(0) is read, so the data set must hold at least one report row.
    FeatureUsageLibrary.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Export)
  End Sub

#Region "Show/Hide & Enabled/Disabled Logic"

  Public Overrides Function GetIsVisible() As Boolean
    Dim result As Boolean = MyBase.GetIsVisible()

    If IsVisible Then
      ' A missing ReportSourceID hides the command rather than matching any source.
      result = result AndAlso Me.Toolbar.ReportDataRow.ReportSourceID.HasValue AndAlso Me.Toolbar.ReportDataRow.ReportSourceID.Value = ReportSource.SQLReportServices

      result = result AndAlso FENSALIXFeatures.IsReportingEnabled
    Else
      result = False
    End If

    Return result
  End Function

#End Region

End Class
