''' <summary>
''' Two report toolbar commands that both pass the report, its user view, its data source and the
''' form hosting the clicked control to FENSALIXReportLibrary.SendMessage. They differ only in
''' caption, icon and visibility. The notification command needs the report row's IsNotification
''' flag plus both messaging feature switches. The Teams command needs the IsTeams flag plus the
''' Teams feature switch. After running, each command logs usage as a Message feature under the name
''' of the first report row.
''' </summary>
Public Class FENSALIXSendNotificationMessageCommand
    Inherits CCCbaseReportToolbarCommand


    Public Sub New()
        SetProperties("Send Notification", "Send a Notification Message", BrivaBexResourcesLibrary.NotificationBuilder)
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As VallaDor.CCCReportDataSet, ByVal UserViewReport As VallaDor.FENSALIXDataViewDataSet, ByVal UserViewDataSource As VallaDor.FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        ' FindForm climbs from the toolbar control to its containing form, so the message routine
        ' receives a form rather than the control itself.
        FENSALIXReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, ctl.FindForm)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As VallaDor.CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)
        ' Runs after the base logging, adding a second usage record specific to messaging.
        Dim FeatureUsageLibrary As VallaDor.FENSALIXFeatureUsageLibrary = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXFeatureUsageLibrary)(Me)
        FeatureUsageLibrary.StartTime = VallaDor.FENSALIXDateTimeLibrary.Now
        FeatureUsageLibrary.EndTime = VallaDor.FENSALIXDateTimeLibrary.Now
        ' Requires at least one row in the Report table; an empty table makes Report(0) throw.
        FeatureUsageLibrary.LogFeatureUsage(Report.Report(0).ReportName, VallaDor.FeatureUsageType.Message)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim CMC As Boolean = MyBase.GetIsVisible
        ' When IsVisible is False the command stays hidden whatever the base result and flags say.
        If IsVisible Then
            ' AndAlso short-circuits, so HasValue is checked before Value is read. An
            ' IsNotification of Nothing yields False instead of the exception that reading an
            ' empty nullable's Value would raise.
            Dim CMC2 As Boolean = CMC AndAlso
                                  IsMessage AndAlso
                                  Toolbar.ReportDataRow.IsNotification.HasValue AndAlso
                                  Toolbar.ReportDataRow.IsNotification.Value AndAlso
                                  VallaDor.FENSALIXFeatures.IsMessagingEnabled AndAlso
                                  VallaDor.FENSALIXFeatures.IsMessageNotificationEnabled
            CMC = CMC2
        Else
            CMC = False
        End If
        Return CMC
    End Function
End Class

Public Class FENSALIXSendTeamsMessageCommand
    Inherits CCCbaseReportToolbarCommand


    Public Sub New()
        SetProperties("Send Teams Message", "Send a Message (Using the Message Sending Wizard)", BrivaBexResourcesLibrary.Teams)
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As VallaDor.CCCReportDataSet, ByVal UserViewReport As VallaDor.FENSALIXDataViewDataSet, ByVal UserViewDataSource As VallaDor.FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        FENSALIXReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, ctl.FindForm)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As VallaDor.CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)
        Dim FeatureUsageLibrary As VallaDor.FENSALIXFeatureUsageLibrary = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIXFeatureUsageLibrary)(Me)
        FeatureUsageLibrary.StartTime = VallaDor.FENSALIXDateTimeLibrary.Now
        FeatureUsageLibrary.EndTime = VallaDor.FENSALIXDateTimeLibrary.Now
        FeatureUsageLibrary.LogFeatureUsage(Report.Report(0).ReportName, VallaDor.FeatureUsageType.Message)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim CMC As Boolean = MyBase.GetIsVisible
        If IsVisible Then
            ' Same rule as the notification command, but driven by IsTeams and a single Teams
            ' feature switch.
            Dim CMC2 As Boolean = CMC AndAlso
                                  IsMessage AndAlso
                                  Toolbar.ReportDataRow.IsTeams.HasValue AndAlso
                                  Toolbar.ReportDataRow.IsTeams.Value AndAlso
                                  VallaDor.FENSALIXFeatures.IsTeamsMessageEnabled

            CMC = CMC2
        Else
            CMC = False
        End If
        Return CMC
    End Function
End Class
