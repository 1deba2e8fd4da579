' Toolbar command that sends the report, with the user's report and data source views, as an
' envelope message through FENSALIXReportLibrary.SendMessage. It appears only for reports flagged
' as envelopes. Alongside the base logging, it records a feature-usage entry named after the
' report.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSendEnvelopeCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()

        SetProperties("Send Envelope", _
            "Send an Envelope Message", _
            BrivaBexResourcesLibrary.Toolbar_SendEnvelope)

    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, ctl.FindForm)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
        MyBase.LogFeatureUsage(Report)

        Dim ofeature As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
        ' Start and end both take the current time, so the entry records a single moment rather
        ' than a duration.
        ofeature.StartTime = FENSALIXDateTimeLibrary.Now
        ofeature.EndTime = FENSALIXDateTimeLibrary.Now
        ' Uses the name on the report table's first row, so the dataset must hold at least one
        ' report row.
        ofeature.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If IsVisible Then
            ' A null IsEnvelope counts as not an envelope.
            blnIsVisible = Toolbar.ReportDataRow.IsEnvelope.HasValue AndAlso Toolbar.ReportDataRow.IsEnvelope.Value
        Else
            blnIsVisible = False
        End If
        Return blnIsVisible
    End Function

End Class
