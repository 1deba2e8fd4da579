' Defines report toolbar commands that either print a report in its export or paper format or
' start sending it as a document, email or SMS message. Each constructor sets the command's
' caption, tooltip, toolbar image and an empty shortcut key list. ExecuteInnerCore hands the
' report, the two user view datasets and the invoking control to the report library.
' LogFeatureUsage extends the base logging with an entry named after the first report row. The
' print commands reuse the preview commands and change only the final call. The three send
' commands make the same SendMessage call and differ in which row flag and feature switches make
' them visible.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPrintExportReportCommand
    Inherits CCCPreviewExportReportCommand

    Public Sub New()
        MyBase.New()

        ' -----------------------------------
        ' Set Command Properties
        ' -----------------------------------
        SetProperties("Print Export", "Print the Export Report Format", BrivaBexResourcesLibrary.Toolbar_PrintExport, New System.Windows.Forms.Keys() {})
    End Sub

    ''' <summary>
    ''' Takes the same inputs as the preview command but prints directly in the export format.
    ''' PreventDefaultViewsLoading is read from the owning toolbar at the moment of the call.
    ''' </summary>
    Protected Overrides Sub ExecuteInnerCore(ByVal Report As CCCReportDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        Call CCCReportLibrary.PrintReport(Report, UserViewReport, UserViewDataSource, ReportFormat.Export, Me.Toolbar.PreventDefaultViewsLoading)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)

        ' Start and end times are both set to the current moment, so the entry records when the
        ' command ran rather than how long it took. The name comes from row 0 of the Report table.
        Dim Profile As CCCFeatureUsageLibrary = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
        With Profile
            .StartTime = CCCDateTimeLibrary.Now
            .EndTime = CCCDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
        End With
    End Sub

End Class

Public Class CCCPrintPaperReportCommand
    Inherits CCCPreviewPaperReportCommand

    Public Sub New()
        MyBase.New()

        ' -----------------------------------
        ' Set Command Properties
        ' -----------------------------------
        SetProperties("Print Paper", "Print the Paper Report Format", BrivaBexResourcesLibrary.Toolbar_PrintPaper, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As CCCReportDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        ' Paper-format counterpart of the export print; the toolbar's PreventDefaultViewsLoading
        ' flag is passed through unchanged.
        Call CCCReportLibrary.PrintReport(Report, UserViewReport, UserViewDataSource, ReportFormat.Paper, Me.Toolbar.PreventDefaultViewsLoading)
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As CCCReportDataSet)
        ' Base logging runs first, then a Report-type entry is added for this report.
        MyBase.LogFeatureUsage(Report)

        Dim Profile As CCCFeatureUsageLibrary = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
        With Profile
            .StartTime = CCCDateTimeLibrary.Now
            .EndTime = CCCDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
        End With
    End Sub

    ''' <summary>
    ''' Picks the caption from the current report row's flags. For example, IsPaper and IsChart both
    ''' True gives "Print Paper/Chart", and only IsChart gives "Print Chart". The combined test must
    ''' come first, because the IsPaper-only test below would otherwise catch that case. With no
    ''' row, or with neither flag set, the base caption is kept.
    ''' </summary>
    Protected Overrides Function GetCommandName() As String
        ' -------------------------------------------------
        ' Modify the Command Name
        ' -------------------------------------------------
        Dim strCommandName As String
        If Me.Toolbar.ReportDataRow IsNot Nothing Then
            If Me.Toolbar.ReportDataRow.IsPaper Then
                If Me.Toolbar.ReportDataRow.IsChart Then
                    strCommandName = "Print Paper/Chart"
                    Return strCommandName
                End If
            End If

            If Me.Toolbar.ReportDataRow.IsPaper Then
                strCommandName = "Print Paper"
                Return strCommandName
            End If

            If Me.Toolbar.ReportDataRow.IsChart Then
                strCommandName = "Print Chart"
                Return strCommandName
            End If
        End If

        Return MyBase.GetCommandName()
    End Function

    ''' <summary>
    ''' Uses the same tests in the same order as GetCommandName, so the tooltip always matches the
    ''' caption chosen there.
    ''' </summary>
    Protected Overrides Function GetCommandDescription() As String
        ' -------------------------------------------------
        ' Modify the Command Description
        ' -------------------------------------------------
        Dim strCommandDescription As String
        If Me.Toolbar.ReportDataRow IsNot Nothing Then
            If Me.Toolbar.ReportDataRow.IsPaper Then
                If Me.Toolbar.ReportDataRow.IsChart Then
                    strCommandDescription = "Print the Paper/Chart Report Format"
                    Return strCommandDescription
                End If
            End If
            If Me.Toolbar.ReportDataRow.IsPaper Then
                strCommandDescription = "Print the Paper Report Format"
                Return strCommandDescription
            End If
            If Me.Toolbar.ReportDataRow.IsChart Then
                strCommandDescription = "Print the Chart Report Format"
                Return strCommandDescription
            End If
        End If

        Return MyBase.GetCommandDescription()
    End Function

End Class

Public Class CCCSendDocumentReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()

        ' -----------------------------------
        ' Set Command Properties
        ' -----------------------------------
        SetProperties("Send Document", "Send a Document Message (Using the Message Sending Wizard)", BrivaBexResourcesLibrary.Toolbar_SendDocument, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As CCCReportDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        ' FindForm returns the form that holds the invoking control. DirectCast requires that form
        ' to be a CCCbaseForm and throws InvalidCastException if it is any other kind of form.
        Call CCCReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm))
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)

        ' Logged as a Message usage rather than a Report usage, unlike the print commands.
        Dim Profile As CCCFeatureUsageLibrary = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
        With Profile
            .StartTime = CCCDateTimeLibrary.Now
            .EndTime = CCCDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Message)
        End With
    End Sub

    ''' <summary>
    ''' Returns False outright when IsVisible is False, whatever the base result. Otherwise the
    ''' command is shown only when the base allows it, it is a message command, the row's IsDocument
    ''' flag is set and True, and both the messaging and document-message features are on. HasValue
    ''' is tested before Value and AndAlso stops at the first False, so a null flag hides the
    ''' command instead of throwing.
    ''' </summary>
    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()

        If (Me.IsVisible) Then
            Return (blnIsVisible AndAlso Me.IsMessage AndAlso Me.Toolbar.ReportDataRow.IsDocument.HasValue AndAlso Me.Toolbar.ReportDataRow.IsDocument.Value AndAlso CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageDocumentEnabled)
        End If

        Return False
    End Function

End Class

Public Class CCCSendEmailReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()

        ' -----------------------------------
        ' Set Command Properties
        ' -----------------------------------
        SetProperties("Send Email", "Send an Email Message", BrivaBexResourcesLibrary.Toolbar_SendEmail, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As CCCReportDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        ' Identical to the document command's call; the send commands differ only in captions,
        ' images and visibility rules.
        Call CCCReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm))
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)

        Dim Profile As CCCFeatureUsageLibrary = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
        With Profile
            .StartTime = CCCDateTimeLibrary.Now
            .EndTime = CCCDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Message)
        End With
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()

        If (Me.IsVisible) Then
            ' Same gate as the document command, but on the nullable IsEmail flag and the email
            ' feature switch.
            Return (blnIsVisible AndAlso Me.IsMessage AndAlso Me.Toolbar.ReportDataRow.IsEmail.HasValue AndAlso Me.Toolbar.ReportDataRow.IsEmail.Value AndAlso CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageEmailEnabled)
        End If

        Return False
    End Function

End Class

Public Class CCCSendSMSReportCommand
    Inherits CCCbaseReportToolbarCommand

    Public Sub New()
        MyBase.New()

        ' -----------------------------------
        ' Set Command Properties
        ' -----------------------------------
        SetProperties("Send SMS", "Send an SMS Text Message", BrivaBexResourcesLibrary.Toolbar_SendSMS, New System.Windows.Forms.Keys() {})
    End Sub

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As CCCReportDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        Call CCCReportLibrary.SendMessage(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm))
    End Sub

    Protected Overrides Sub LogFeatureUsage(ByVal Report As CCCReportDataSet)
        MyBase.LogFeatureUsage(Report)

        Dim Profile As CCCFeatureUsageLibrary = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
        With Profile
            .StartTime = CCCDateTimeLibrary.Now
            .EndTime = CCCDateTimeLibrary.Now
            .LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Message)
        End With
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()

        If (Me.IsVisible) Then
            ' Same pattern with IsSMS and the SMS feature switch. For example, a null IsSMS hides
            ' the command even when messaging is enabled.
            Return (blnIsVisible AndAlso Me.IsMessage AndAlso Me.Toolbar.ReportDataRow.IsSMS.HasValue AndAlso Me.Toolbar.ReportDataRow.IsSMS.Value AndAlso CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageSMSEnabled)
        End If

        Return False
    End Function

End Class
