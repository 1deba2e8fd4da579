''' <summary>
''' Print version of the preview command. It keeps the parent's visibility rules and replaces only
''' the captions, the action and the logging.
''' </summary>
Public Class CCCPrintDocumentMessageCommand
    Inherits CCCPreviewDocumentMessageCommand

    Public Sub New()
        Me.SetProperties("Quick Print Document", _
                        "Print the Document Message using the Default settings", _
                        BrivaBexResourcesLibrary.Toolbar_PrintDocument)
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As VallaDor.CCCReportDataSet, _
                                             ByVal UserViewReport As VallaDor.FENSALIXDataViewDataSet, _
                                             ByVal UserViewDataSource As VallaDor.FENSALIXDataViewDataSet, _
                                             ByVal ctl As Control)
        CCCReportLibrary.QuickPrintDocumentMessage(Report, UserViewReport, UserViewDataSource, ctl)
    End Sub

    ''' <summary>
    ''' This override does not call MyBase, so neither the preview command's record nor its base's
    ''' logging runs. Only the single record below is written.
    ''' </summary>
    Protected Overrides Sub LogFeatureUsage(ByVal Report As VallaDor.CCCReportDataSet)
        With VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXFeatureUsageLibrary)(Me)
            .StartTime = VallaDor.FENSALIXDateTimeLibrary.Now
            .EndTime = VallaDor.FENSALIXDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report.Item(0).ReportName, _
                             VallaDor.FeatureUsageType.Report)
        End With
    End Sub
End Class
