Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Previews the selected report of a report toolbar in its paper (or chart) format.
''' </summary>
Public Class CCCPreviewPaperReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()
        SetProperties("Preview Paper", "Preview the Paper Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewPaper, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Paper, Toolbar.PreventDefaultViewsLoading)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
        MyBase.LogFeatureUsage(Report)
        Dim ful = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
        ful.StartTime = FENSALIXDateTimeLibrary.Now
        ful.EndTime = FENSALIXDateTimeLibrary.Now
        ful.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If blnIsVisible Then
            Dim dr = ReportDataRow
            blnIsVisible = (dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard OrElse dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard OrElse dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard) AndAlso
                (dr.IsPaper.GetValueOrDefault() OrElse dr.IsChart.GetValueOrDefault()) AndAlso
                FENSALIXFeatures.IsReportingEnabled
        End If
        Return blnIsVisible
    End Function

End Class

''' <summary>
''' Previews the selected report of a report toolbar in its export format.
''' </summary>
Public Class CCCPreviewExportReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()
        SetProperties("Preview Export", "Preview the Export Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewExport, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")
        FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Export, Toolbar.PreventDefaultViewsLoading)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
        MyBase.LogFeatureUsage(Report)
        Dim ful = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
        ful.StartTime = FENSALIXDateTimeLibrary.Now
        ful.EndTime = FENSALIXDateTimeLibrary.Now
        ful.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If blnIsVisible Then
            blnIsVisible = ReportDataRow.IsExport.GetValueOrDefault() AndAlso FENSALIXFeatures.IsReportingEnabled
        End If
        Return blnIsVisible
    End Function

End Class

''' <summary>
''' Previews the selected report of a report toolbar in its grid format.
''' </summary>
Public Class CCCPreviewGridReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()
        SetProperties("Preview Grid", "Preview the Grid Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewGrid, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Grid, Toolbar.PreventDefaultViewsLoading)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If blnIsVisible Then
            blnIsVisible = ReportDataRow.IsGrid.GetValueOrDefault() AndAlso FENSALIXFeatures.IsReportingEnabled
        End If
        Return blnIsVisible
    End Function

End Class

''' <summary>
''' Previews the selected report of a report toolbar in its document format (not for messages).
''' </summary>
Public Class CCCPreviewDocumentReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()
        SetProperties("Preview Document", "Preview the Document Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewDocument, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")
        FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Document, Toolbar.PreventDefaultViewsLoading)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
        MyBase.LogFeatureUsage(Report)
        Dim ful = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
        ful.StartTime = FENSALIXDateTimeLibrary.Now
        ful.EndTime = FENSALIXDateTimeLibrary.Now
        ful.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If blnIsVisible Then
            blnIsVisible = Not IsMessage AndAlso ReportDataRow.IsDocument.GetValueOrDefault() AndAlso FENSALIXFeatures.IsReportingEnabled
        End If
        Return blnIsVisible
    End Function

End Class

''' <summary>
''' Prints the selected report of a report toolbar in its document format.
''' </summary>
Public Class CCCPrintDocumentReportCommand
    Inherits CCCPreviewDocumentReportCommand

    Public Sub New()
        MyBase.New()
        SetProperties("Print Document", "Print the Document Report Format", BrivaBexResourcesLibrary.Toolbar_PrintDocument, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXReportLibrary.PrintReport(Report, UserViewReport, UserViewDataSource, ReportFormat.Document, Toolbar.PreventDefaultViewsLoading)
    End Sub

End Class
