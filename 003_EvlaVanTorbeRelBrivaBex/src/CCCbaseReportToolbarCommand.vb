Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base of the commands on a report toolbar (and of the report builder's preview commands): it
''' takes the report, its two user views and the row from the toolbar (or from the report
''' builder that owns it), validates the views, logs the use and hands them to ExecuteInnerCore.
''' </summary>
Public MustInherit Class CCCbaseReportToolbarCommand
    Inherits CCCbaseCommand

    Protected Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The toolbar that owns this command; Nothing when the owner is not a toolbar.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Toolbar() As FENSALIXReportToolbar
        Get
            Return TryCast(Owner, FENSALIXReportToolbar)
        End Get
    End Property

    ''' <summary>
    ''' The report builder that owns this command; Nothing when the owner is not a report builder.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReportBuilder() As FENSALIXReportBuilder
        Get
            Return TryCast(Owner, FENSALIXReportBuilder)
        End Get
    End Property

    Protected Overridable ReadOnly Property Context() As ICCCApplicationContext
        Get
            If Toolbar Is Nothing Then Return Nothing
            Return Toolbar.MyContext
        End Get
    End Property

    Protected Overridable ReadOnly Property IsMessage() As Boolean
        Get
            Dim row As FENSALIX_ReportRow = ReportDataRow
            Return row IsNot Nothing AndAlso row.IsMessage.GetValueOrDefault()
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Overridable ReadOnly Property SelectedPrintableItem() As ICCCPrintableItem
        Get
            Dim row As FENSALIX_ReportRow = ReportDataRow
            If row Is Nothing Then Return Nothing
            Return row.GetPrintableItem
        End Get
    End Property

    Protected Overridable ReadOnly Property ReportDataSet() As FENSALIXReportDataSet
        Get
            If Toolbar Is Nothing Then Return Nothing
            Return Toolbar.ReportDataSet
        End Get
    End Property

    Protected Overridable ReadOnly Property UserViewForReport() As FENSALIXDataViewDataSet
        Get
            If Toolbar Is Nothing Then Return Nothing
            Return Toolbar.UserViewForReport
        End Get
    End Property

    Protected Overridable ReadOnly Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            If Toolbar Is Nothing Then Return Nothing
            Return Toolbar.UserViewForReportDataSource
        End Get
    End Property

    Protected Overridable ReadOnly Property ReportDataRow() As FENSALIX_ReportRow
        Get
            If Toolbar Is Nothing Then Return Nothing
            Return Toolbar.ReportDataRow
        End Get
    End Property

    Protected Overridable ReadOnly Property DataSourceLinkID() As System.Guid
        Get
            If Toolbar Is Nothing Then Return Guid.Empty
            Return Toolbar.DataSourceLinkID
        End Get
    End Property

    ''' <summary>
    ''' Hidden while there is no report row to act on.
    ''' </summary>
    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible() AndAlso ReportDataRow IsNot Nothing
    End Function

    ''' <summary>
    ''' Gathers the report and views, stops with the broken rules shown when a view is invalid,
    ''' else logs the use and runs ExecuteInnerCore.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim dstReport As FENSALIXReportDataSet = ReportDataSet
        If dstReport Is Nothing Then Exit Sub
        Dim UserViewReport As FENSALIXDataViewDataSet = UserViewForReport
        Dim UserViewDataSource As FENSALIXDataViewDataSet = UserViewForReportDataSource

        Dim Rules As New FENSALIXBrokenRulesList
        ValidateReportViews(Rules, dstReport, UserViewReport, UserViewDataSource)
        If Not Rules.IsAllValid Then
            ShowValidationMessage(Rules, If(ctl Is Nothing, Nothing, ctl.FindForm()), ctl)
            Exit Sub
        End If

        LogFeatureUsage(dstReport)
        ExecuteInnerCore(dstReport, UserViewReport, UserViewDataSource, ctl)
    End Sub

    Protected Overridable Sub ValidateReportViews(ByVal Rules As FENSALIXBrokenRulesList, ByVal dstReport As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet)
        If UserViewReport IsNot Nothing Then Rules.AppendRules(UserViewReport.Validate())
        If UserViewDataSource IsNot Nothing Then Rules.AppendRules(UserViewDataSource.Validate())
    End Sub

    ''' <summary>
    ''' Each command logs its own feature use after calling this.
    ''' </summary>
    Protected Overridable Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
    End Sub

    ''' <summary>
    ''' The application's main form, the owner of messages shown with no form of their own.
    ''' </summary>
    Protected Shared ReadOnly Property MainForm() As System.Windows.Forms.Form
        Get
            Return BrivaBexLibrary.MainForm
        End Get
    End Property

    Protected Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As System.Windows.Forms.Control)
        FENSALIXMessagePresentation.ShowValidationMessage(Rules, CallingForm, CallingControl)
    End Sub

    Protected Shared Sub ShowExceptionMessage(ByVal ex As Exception, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As System.Windows.Forms.Control)
        FENSALIXMessagePresentation.ShowExceptionMessage(ex, CallingForm, CallingControl)
    End Sub

    Protected MustOverride Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)

End Class
