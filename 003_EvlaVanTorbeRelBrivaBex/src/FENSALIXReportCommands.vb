' Adds toolbar commands that preview or print the report being built in a report builder, one
' subclass per output format plus one for a printable item. CCCbaseReportPreviewContextCommand
' validates the builder's current step, prepares criteria from a copy of the report definition,
' and then hands control to the base toolbar command. Subclasses override ExecuteInnerCore to call
' FENSALIXReportLibrary.PreviewReport with their ReportFormat. They also override GetIsVisible to
' show the command only when the builder's row has the matching format flag. Every property reads
' the shared ReportBuilder state, so a command is only meaningful once attached to a toolbar with
' a builder.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports System.ComponentModel

Public MustInherit Class CCCbaseReportPreviewContextCommand
      Inherits CCCbaseReportToolbarCommand

	Protected Sub New()
		MyBase.New()
       End Sub

       ''' <summary>
       ''' Nothing is previewed unless the current wizard step validates; otherwise the broken rules
       ''' are shown against the main form and control and the method returns.
       ''' </summary>
       Protected Overrides Sub ExecuteCore(ByVal ctl As Windows.Forms.Control)
           Dim [Step] = ReportBuilder.CurrentStep
           Dim Args As New WizardArgs([Step])
           [Step].ValidateStep(Args)
           If (Args.BrokenRules.IsAllValid) Then
               ' The criteria are reordered and committed on the value returned by Copy, and those
               ' criteria are then set on the builder before the base command runs, so the preview
               ' sees the effective criteria order.
               Dim dstNewReport As FENSALIXReportDataSet = ReportBuilder.ReportDefinition.Copy()
               dstNewReport.Criteria.UpdateEffectiveCriteriaOrder(dstNewReport.CriteriaLinks)
               ' AcceptChanges commits the reordering so the dataset carries no pending row
               ' changes into criteria setup.
               dstNewReport.AcceptChanges()

               ReportBuilder.SetCriteria(dstNewReport.InitialiseAndSetupCriteria(Nothing, Nothing, True))

               MyBase.ExecuteCore(ctl)
           Else
               ShowValidationMessage(Args.BrokenRules, MainForm, ctl)
           End If
       End Sub

       ''' <summary>
       ''' The guard tests Toolbar, not ReportBuilder, so a command with no toolbar yields Nothing
       ''' instead of reading the builder.
       ''' </summary>
       Protected Overrides ReadOnly Property Context() As ICCCApplicationContext
           Get
               If Not (Toolbar Is Nothing) Then
                   Return ReportBuilder.MyContext
               Else
                   Return Nothing
               End If
           End Get
       End Property

       ''' <summary>
       ''' The flag on the row is nullable; a missing builder, a missing row or a null flag all
       ''' count as not a message.
       ''' </summary>
       Protected Overrides ReadOnly Property IsMessage() As Boolean
           Get
               If Not ReportBuilder Is Nothing AndAlso Not ReportBuilder.DataRow Is Nothing AndAlso ReportBuilder.DataRow.IsMessage.HasValue Then
                   Return ReportBuilder.DataRow.IsMessage.Value
               End If
               Return False
           End Get
       End Property

       <Browsable(False)> _
       Public Overrides ReadOnly Property SelectedPrintableItem() As ICCCPrintableItem
           Get
               ' With no builder row, or with a row whose GetPrintableItem returns Nothing, the
               ' result is Nothing, which hides and disables the print command below.
               If ReportBuilder.DataRow Is Nothing Then
                   Return Nothing
               ElseIf ReportBuilder.DataRow.GetPrintableItem IsNot Nothing Then
                   Return ReportBuilder.DataRow.GetPrintableItem
               Else
                   Return Nothing
               End If
           End Get
       End Property

       Protected Overrides ReadOnly Property ReportDataSet() As FENSALIXReportDataSet
           Get
               If Not ReportBuilder Is Nothing Then
                   Return ReportBuilder.ReportDataSet
               Else
                   Return Nothing
               End If
           End Get
       End Property

       Protected Overrides ReadOnly Property UserViewForReport() As FENSALIXDataViewDataSet
           Get
               Return ReportBuilder.UserViewForReport
           End Get
       End Property

       Protected Overrides ReadOnly Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
           Get
               Return ReportBuilder.UserViewForReportDataSource
           End Get
       End Property

       Protected Overrides ReadOnly Property ReportDataRow() As FENSALIX_ReportRow
           Get
               Return ReportBuilder.ReportDataRow
           End Get
       End Property

       Protected Overrides ReadOnly Property DataSourceLinkID() As System.Guid
           Get
               Return ReportBuilder.DataSourceLinkID
           End Get
       End Property

       ''' <summary>
       ''' Both views' own validation results are appended first; the required-criteria checks only
       ''' run for message reports that are not linked. Report(0) expects the report table to hold
       ''' at least one row.
       ''' </summary>
       Protected Overrides Sub ValidateReportViews(ByVal Rules As FENSALIXBrokenRulesList, ByVal dstReport As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet)
           Rules.AppendRules(UserViewReport.Validate())
           Rules.AppendRules(UserViewDataSource.Validate())

           If dstReport.Report(0).IsMessage AndAlso Not ReportBuilder.IsLinkedReport Then
               ' Each required criterion with a blank Expression2 adds one rule, in SelectOrdered
               ' order. For example, a required criterion named Region left blank adds "The
               ' message cannot be sent as the required criteria 'Region' has not been entered". A
               ' blank required criterion in both views produces two rules.
               For Each drCriteria In UserViewReport.Criteria.SelectOrdered()
                   If drCriteria.IsRequired AndAlso FENSALIXBlankLibrary.IsBlank(drCriteria.Expression2) Then
                       Rules.Add("The message cannot be sent as the required criteria '" & drCriteria.CriteriaName & "' has not been entered")
                   End If
               Next

               For Each drCriteria In UserViewDataSource.Criteria.SelectOrdered()
                   If drCriteria.IsRequired AndAlso FENSALIXBlankLibrary.IsBlank(drCriteria.Expression2) Then
                       Rules.Add("The message cannot be sent as the required criteria '" & drCriteria.CriteriaName & "' has not been entered")
                   End If
               Next
           End If
       End Sub
   End Class

   Public Class FENSALIXPreviewExportReportContextCommand
       Inherits CCCbaseReportPreviewContextCommand

       Public Sub New()
           MyBase.New()
           ' The key array combines E with Control and Alt, giving the Ctrl+Alt+E shortcut; the
           ' other formats follow the same pattern with G, P and D.
           Call Me.SetProperties("Preview Export", "Preview the Export Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewExport, New Keys() {Keys.E Or Keys.Control Or Keys.Alt})
       End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
		FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")

		FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Export, ReportBuilder.PreventDefaultViewsLoading)
	End Sub

	''' <summary>
	''' After the base logging, a Report-type usage entry is written under the report's name, with
	''' start and end times both read from FENSALIXDateTimeLibrary.Now just before the call.
	''' </summary>
	Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
		MyBase.LogFeatureUsage(Report)

		Dim ful = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
		ful.StartTime = FENSALIXDateTimeLibrary.Now
		ful.EndTime = FENSALIXDateTimeLibrary.Now
		Call ful.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
	End Sub

       ''' <summary>
       ''' Starts from IsVisible and stays visible only if the builder row's IsExport flag is set
       ''' and true and reporting is enabled; a null flag hides the command.
       ''' </summary>
       Public Overrides Function GetIsVisible() As Boolean
           Dim _isVisible As Boolean = Me.IsVisible

           If Me.IsVisible Then
               _isVisible = _isVisible AndAlso ReportBuilder.DataRow.IsExport.HasValue AndAlso ReportBuilder.DataRow.IsExport.Value
               _isVisible = _isVisible AndAlso FENSALIXFeatures.IsReportingEnabled
           Else
               _isVisible = False
           End If

           Return _isVisible
       End Function

   End Class

   Public Class FENSALIXPreviewGridReportContextCommand
       Inherits CCCbaseReportPreviewContextCommand

       Public Sub New()
           MyBase.New()
           Call Me.SetProperties("Preview Grid", "Preview the Grid Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewGrid, New Keys() {Keys.G Or Keys.Control Or Keys.Alt})
       End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
		FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Grid, ReportBuilder.PreventDefaultViewsLoading)
	End Sub

       ''' <summary>
       ''' Same rule as the export command, keyed on the nullable IsGrid flag.
       ''' </summary>
       Public Overrides Function GetIsVisible() As Boolean
           Dim _isVisible As Boolean = Me.IsVisible
           If Me.IsVisible Then
               _isVisible = _isVisible AndAlso ReportBuilder.DataRow.IsGrid.HasValue AndAlso ReportBuilder.DataRow.IsGrid.Value
               _isVisible = _isVisible AndAlso FENSALIXFeatures.IsReportingEnabled
           Else
               _isVisible = False
           End If
           Return _isVisible
       End Function
   End Class

   Public Class FENSALIXPreviewPaperReportContextCommand
       Inherits CCCbaseReportPreviewContextCommand

       Public Sub New()
           MyBase.New()
           Call Me.SetProperties("Preview Paper Report", "Preview the Paper Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewPaper, New Keys() {Keys.P Or Keys.Control Or Keys.Alt})
       End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
		FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Paper, ReportBuilder.PreventDefaultViewsLoading)
	End Sub

       ''' <summary>
       ''' Visible only when the row's ReportSourceID equals ReportSource.Standard and either
       ''' IsPaper or IsChart is true; null flags count as false through GetValueOrDefault.
       ''' </summary>
       Public Overrides Function GetIsVisible() As Boolean
           Dim isVisible As Boolean = Me.IsVisible

           If isVisible Then
               Dim dr = ReportBuilder.DataRow
               isVisible = isVisible AndAlso (dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard OrElse dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard OrElse dr.ReportSourceID.GetValueOrDefault() = ReportSource.Standard)
               isVisible = isVisible AndAlso (dr.IsPaper.GetValueOrDefault() OrElse dr.IsChart.GetValueOrDefault())
               isVisible = isVisible AndAlso FENSALIXFeatures.IsReportingEnabled
           End If
           Return isVisible
       End Function
End Class

Public Class FENSALIXPreviewDocumentReportContextCommand
	Inherits CCCbaseReportPreviewContextCommand

	Public Sub New()
		MyBase.New()
		Call Me.SetProperties("Preview Document", "Preview the Document Report Format", BrivaBexResourcesLibrary.Toolbar_PreviewDocument, New Keys() {Keys.D Or Keys.Control Or Keys.Alt})
	End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
		FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")

		FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, DirectCast(ctl.FindForm(), CCCbaseForm), ReportFormat.Document, ReportBuilder.PreventDefaultViewsLoading)
	End Sub

	Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
		MyBase.LogFeatureUsage(Report)

		Dim ful = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
		ful.StartTime = FENSALIXDateTimeLibrary.Now
		ful.EndTime = FENSALIXDateTimeLibrary.Now
		Call ful.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Report)
       End Sub

       ''' <summary>
       ''' Message reports never show the document preview, whatever their IsDocument flag says.
       ''' </summary>
       Public Overrides Function GetIsVisible() As Boolean
           Dim isVisible As Boolean = Me.IsVisible

           If Me.IsVisible Then
               isVisible = isVisible AndAlso Not IsMessage AndAlso ReportBuilder.DataRow.IsDocument.HasValue AndAlso ReportBuilder.DataRow.IsDocument.Value
               isVisible = isVisible AndAlso FENSALIXFeatures.IsReportingEnabled
           Else
               isVisible = False
           End If
           Return isVisible
       End Function
   End Class

Public Class FENSALIXPreviewPrintableItemContextCommand
	Inherits CCCbaseReportPreviewContextCommand

	Public Sub New()
		MyBase.New()
		Call Me.SetProperties("Print Item", "Print the Printable Item", BrivaBexResourcesLibrary.Toolbar_PrintPaper)
	End Sub

	Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As Control)
	End Sub

	''' <summary>
	''' This override replaces the validate-and-prepare path of the base preview command: it prints
	''' the selected item directly, and any exception is shown to the user instead of propagating.
	''' </summary>
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
           Try
               Dim printableItem As ICCCPrintableItem = Me.SelectedPrintableItem

               If printableItem IsNot Nothing Then
                   printableItem.Print()
               End If
           Catch ex As Exception
               ShowExceptionMessage(ex, ctl.FindForm(), ctl)
           End Try
	End Sub

	Public Overrides Function GetIsVisible() As Boolean
		' Unlike the format commands, this one starts from the base GetIsVisible result and then
		' also requires a printable item.
		Dim _isVisible As Boolean = MyBase.GetIsVisible()

		If Me.IsVisible Then
			_isVisible = _isVisible AndAlso Me.SelectedPrintableItem IsNot Nothing
		Else
			_isVisible = False
		End If

		Return _isVisible
	End Function

	''' <summary>
	''' A printable item that exists but reports SupportsPrint as false leaves the command visible
	''' but disabled.
	''' </summary>
	Public Overrides Function GetIsEnabled() As Boolean
		Dim _isEnabled As Boolean = MyBase.GetIsEnabled()

		If Me.IsVisible Then
			_isEnabled = _isEnabled AndAlso Me.SelectedPrintableItem IsNot Nothing AndAlso Me.SelectedPrintableItem.SupportsPrint
		Else
			_isEnabled = False
		End If

		Return _isEnabled
	End Function
End Class
