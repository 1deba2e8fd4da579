''' <summary>
''' Toolbar command that previews a document message using the default settings. The constructor
''' sets its caption, tooltip and icon. ExecuteInnerCore passes the report, the two view datasets
''' and the control to CCCReportLibrary. LogFeatureUsage adds its own record after the base logging.
''' GetIsVisible narrows the base visibility to document messages while messaging is enabled.
''' </summary>
Public Class CCCPreviewDocumentMessageCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        Me.SetProperties("Quick Preview Document", _
                        "Preview the Document Message using the Default settings", _
                        BrivaBexResourcesLibrary.Toolbar_PreviewDocument)
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As VallaDor.CCCReportDataSet, _
                                            ByVal UserViewReport As VallaDor.FENSALIXDataViewDataSet, _
                                            ByVal UserViewDataSource As VallaDor.FENSALIXDataViewDataSet, _
                                            ByVal ctl As Control)
        CCCReportLibrary.QuickPreviewDocumentMessage(Report, UserViewReport, UserViewDataSource, ctl)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As VallaDor.CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)

        ' StartTime and EndTime both come from Now, so the logged interval is about zero. The
        ' entry is named after the first report row, so Report.Report needs at least one row.
        With VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXFeatureUsageLibrary)(Me)
            .StartTime = VallaDor.FENSALIXDateTimeLibrary.Now
            .EndTime = VallaDor.FENSALIXDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report.Item(0).ReportName, _
                             VallaDor.FeatureUsageType.Report)
        End With
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnVisible = MyBase.GetIsVisible()

        ' When IsVisible is false, the command is hidden whatever the base returned. Otherwise
        ' every condition must hold, and an unset IsDocument counts as not a document.
        If IsVisible Then
            blnVisible = blnVisible AndAlso IsMessage _
                AndAlso Toolbar.ReportDataRow.IsDocument.HasValue AndAlso Toolbar.ReportDataRow.IsDocument.Value _
                      AndAlso VallaDor.FENSALIXFeatures.IsMessagingEnabled
        Else
            blnVisible = False
        End If

        Return blnVisible
    End Function
End Class
