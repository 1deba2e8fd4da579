' Defines a toolbar command for reports whose source is a URL. ExecuteInnerCore either previews
' the report inside the application through the report library or opens the report's source URL
' through the shell library. The overridable PreviewInApplication property chooses between the
' two. Usage is logged as an Export feature entry, and the command is visible only for URL-sourced
' reports while reporting is enabled.
Imports EvlaVan.TorbeRel.VallaDor
Imports System

Public Class FENSALIXPreviewURLReportCommand
	Inherits CCCbaseReportToolbarCommand

	Public Sub New()
		SetProperties("Launch URL (Application)", "Launch the URL from within the application", BrivaBexResourcesLibrary.Toolbar_LaunchURL)
	End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
		' PreviewInApplication is True in this class, so the shell branch runs only in a subclass
		' that overrides it to return False.
		If Me.PreviewInApplication Then
			FENSALIXReportLibrary.PreviewReport(Report, Nothing, Nothing, CType(ctl.FindForm(), CCCbaseForm), ReportFormat.Email, Me.Toolbar.PreventDefaultViewsLoading)
		Else
			' The URL is taken from the first report row, so at least one row must exist, and it
			' is handed to the shell library as a file to open.
			Dim fileName As String = Report.Report(0).ReportSourceURL

			FENSALIXShellLibrary.OpenFile(fileName)
		End If
	End Sub

	Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
		MyBase.LogFeatureUsage(Report)
		'Feature Usage
		Dim FeatureUsageLibrary As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
		FeatureUsageLibrary.StartTime = FENSALIXDateTimeLibrary.Now
		FeatureUsageLibrary.EndTime = FENSALIXDateTimeLibrary.Now
		FeatureUsageLibrary.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Export)
	End Sub

	''' <summary>
	''' Overridable switch that picks in-application preview (True) over opening the URL through the
	''' shell (False).
	''' </summary>
	Protected Overridable ReadOnly Property PreviewInApplication() As Boolean
		Get
			Return True
		End Get
	End Property

#Region "Show/Hide & Enabled/Disabled Logic"

	Public Overrides Function GetIsVisible() As Boolean
		Dim result As Boolean = MyBase.GetIsVisible()

		If IsVisible Then
			result = result AndAlso Me.Toolbar.ReportDataRow.ReportSourceID.HasValue AndAlso Me.Toolbar.ReportDataRow.ReportSourceID.Value = ReportSource.URL

			result = result AndAlso FENSALIXFeatures.IsReportingEnabled
		Else
			result = False
		End If

		Return result
	End Function

#End Region

End Class
