' Shows one report either as a paper or chart rendering in a ReportViewer control or as a data
' grid, depending on which format tab is selected. Initialise builds the shared report-and-views
' holder, fills in missing user views with defaults, sets up the tabs, the footer and the save
' command. After the form is shown, LoadReportForSelectedTab sends control to LoadPaperReport or
' LoadGridReport, and both load nothing while the required criteria fail validation. Criteria
' panel events, the collapsible-headings checkbox, tab switches and toolbar commands all go back
' through that same dispatch. The load, footer and close paths read m_ReportUserViews directly, so
' Initialise is expected to run before the form is shown.
Imports System.ComponentModel
Imports System.Text

Public Class FENSALIXReportViewer
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm
    Implements ICCCReportViewer
    Implements ICCCCommandOwner

    ''' <summary>
    ''' Holds the report definition and its two user views: the report's column view and the data
    ''' source criteria view. Every load, validation and criteria path reads this object, and the
    ''' system-view path replaces the views on it.
    ''' </summary>
    Private m_ReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews
    ''' <summary>
    ''' Holds copies of the views exactly as they were passed to Initialise, so that applying a
    ''' system view can restore them. It stays Nothing otherwise, and in that case DoApplySystemView
    ''' rebuilds default views instead.
    ''' </summary>
    Private m_ReportUserViewsDefault As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews 'only need to use this if we are viewing report within report context panel
    ''' <summary>
    ''' Set by Initialise and passed on to PickupDefaultView, the grid's AllowDefaultViews, the RDL
    ''' loader and the toolbar.
    ''' </summary>
    Private m_PreventDefaultViewsLoading As Boolean = False
    ''' <summary>
    ''' True only when a data source view was supplied and it has a main data source link filter
    ''' row.
    ''' </summary>
    Private m_IsReportOpenedFromReportContextPanel As Boolean = False
    ''' <summary>
    ''' True only when the format passed to Initialise is Chart; ChartOnlyOrDashboard leaves it
    ''' False. LoadPaperReport hands it to the RDL loader.
    ''' </summary>
    Private m_blnShouldShowChartOrDashboardFormat As Boolean = False
    Public ReadOnly Property ReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews
        Get
            Return m_ReportUserViews
        End Get
    End Property


    ''' <summary>
    ''' Returns the IDs of every data source used by the report, as extra help context. It returns
    ''' Nothing until Initialise has built the views.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As System.Collections.Generic.IEnumerable(Of System.Guid)
        If m_ReportUserViews IsNot Nothing AndAlso m_ReportUserViews.Report IsNot Nothing Then
             Return m_ReportUserViews.Report.GetAllReportDataSourceIDs(True, Nothing)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The toolbar has to exist from this point on, because OnLoadSafe later calls
    ''' InitialiseWithReportViews on it and Initialise assigns a command to the save button.
    ''' </summary>
    Protected Sub New()
        InitializeComponent()
        BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(uiPanelCriteria) 'For scaling properly when changing monitor resolution we need to do this. Bug 10217
        CreateReportToolbar()
        imgWarning.Image = BrivaBexResourcesLibrary.ExclamationSmall
    End Sub

    ''' <summary>
    ''' The order matters here. The views holder must exist before SetupControls reads the report
    ''' flags, and SetupControls must choose the tab before SetupReportViewerFooter checks which tab
    ''' is selected. UserViewForReport is dereferenced unconditionally further down, so callers must
    ''' supply it.
    ''' </summary>
    Public Sub Initialise(ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet, ByVal UserViewForReport As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal UserViewForReportDatasource As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal Format As EvlaVan.TorbeRel.VallaDor.ReportFormat, ByVal EnsureViewsAreLoaded As Boolean, ByVal PreventDefaultViewsLoading As Boolean)
        EvlaVan.TorbeRel.VallaDor.CCCCheck.CheckNotNothing(Report, "Report")
        'don't need to check anything else here as we do it below.
        m_ReportUserViews = New EvlaVan.TorbeRel.VallaDor.CCCReportUserViews(Report, UserViewForReport, UserViewForReportDatasource)
        m_PreventDefaultViewsLoading = PreventDefaultViewsLoading
        ' A data source view that carries a main data source link filter row marks the report as
        ' opened from the report context panel.
        m_IsReportOpenedFromReportContextPanel = m_ReportUserViews.UserDataViewDataSource IsNot Nothing _
            AndAlso m_ReportUserViews.UserDataViewDataSource.FindMainDataSourceLinkFilterRow IsNot Nothing
        ' The copies are taken here, before EnsureReportViewsAreLoaded can replace the report view
        ' with a picked-up default. This way the stored copies keep the criteria as the caller
        ' supplied them.
        If m_IsReportOpenedFromReportContextPanel Then
            'Need to copy the downstream dataset so that when a SYSTEM view is applied we revert back to original criteria.
            m_ReportUserViewsDefault = New VallaDor.CCCReportUserViews(Report, UserViewForReport.Copy, UserViewForReportDatasource.Copy)
        Else
            m_ReportUserViewsDefault = Nothing
        End If
        ' Starts the user's main data view with the frozen-column count defined on the report's
        ' first report row.
        UserViewForReport.GetMainDataViewRow.FrozenColumns = Report.Report(0).DefaultFrozenColumns
        SetupControls(Format)
        m_blnShouldShowChartOrDashboardFormat = (Format = EvlaVan.TorbeRel.VallaDor.ReportFormat.Chart)

        ' When EnsureViewsAreLoaded is False, no default views are created here and the criteria
        ' panel is not initialised by this method.
        If EnsureViewsAreLoaded Then
            Me.EnsureReportViewsAreLoaded(PreventDefaultViewsLoading)
            InitialiseDataViewPanels()
        End If
        ' Passing True makes the footer set the label text and the checkbox state, not only their
        ' enabled state and visibility.
        SetupReportViewerFooter(True)
        ' The save command is created through the object factory and is given the report through
        ' both of its initialise calls before it is attached to the button.
        Dim cmd As FENSALIXReportViewerSaveReportCommand = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewerSaveReportCommand)()
        cmd.Initialise1(Report)
        cmd.Initialise(Report.Report, Me)
        btnSaveReport.Command = cmd
        SetupReportToolTipDisplay(Report)
    End Sub

    ''' <summary>
    ''' Shows the live/snapshot label only for reports whose source is Standard, and returns whether
    ''' it was shown. When blnInitialiseValues is False, only the colour and visibility are
    ''' refreshed. For example, a Standard report on snapshotted data that has sub reports gets the
    ''' text "Snapshotted Data*", a hand cursor and a click handler that explains the asterisk.
    ''' </summary>
    Private Function ShowOnlineOfflineLabel(ByVal blnInitialiseValues As Boolean) As Boolean
        If Me.m_ReportUserViews IsNot Nothing AndAlso Me.m_ReportUserViews.Report IsNot Nothing Then
            If Me.m_ReportUserViews.Report.ReportRow.ReportSourceID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.ReportSource.Standard Then
                If blnInitialiseValues Then
                    If Me.IsUsingOfflineData Then
                        Me.lblOnlineOfflineData.Text = "Snapshotted Data"
                    Else
                        Me.lblOnlineOfflineData.Text = "Live Data"
                    End If
                    'append a * to the label text if there is extra info to be shown when the user clicks on the label
                    If Len(GetExtraInfoForSnapshotOrLiveData(Me.m_ReportUserViews.Report)) > 0 Then
                        Me.lblOnlineOfflineData.Text &= "*"
                        Me.lblOnlineOfflineData.Cursor = Cursors.Hand
                        ' The handler is removed before it is added so that repeated calls never
                        ' attach it twice. Removing a handler that is not attached has no effect.
                        RemoveHandler Me.lblOnlineOfflineData.Click, AddressOf Me.lblOnlineOfflineData_Click
                        AddHandler Me.lblOnlineOfflineData.Click, AddressOf Me.lblOnlineOfflineData_Click
                    Else
                        RemoveHandler Me.lblOnlineOfflineData.Click, AddressOf Me.lblOnlineOfflineData_Click
                        Me.lblOnlineOfflineData.Cursor = Cursors.Default
                    End If
                End If
                'If snapshotTable has a record but no files can be found then we should display an appropriate warning message on the form, 
                If Me.m_ReportUserViews.Report.DoAllOLEDBSourceFilesExist = False Then
                    Me.lblOnlineOfflineData.ForeColor = Color.Red
                Else
                    Me.lblOnlineOfflineData.ForeColor = Color.Black
                End If
                Me.lblOnlineOfflineData.Visible = True

                Return True
            End If
        End If
        ' Reached when the report is not a Standard report or when no report has been set yet.
        Me.lblOnlineOfflineData.Visible = False
        Return False
    End Function

    ''' <summary>
    ''' Comments AUSMV00039605 - 2009/03/04
    ''' </summary>
    ''' <param name="blnInitialiseValues"></param>
    ''' <remarks></remarks>
    Private Sub SetupReportViewerFooter(ByVal blnInitialiseValues As Boolean)
        ' The CheckedChanged handler is detached while the code sets Checked itself, so those
        ' changes do not trigger LoadReportForSelectedTab. It is attached again at the end, and
        ' this is also the only place that attaches it.
        Dim blnOLReportShown As Boolean = ShowOnlineOfflineLabel(blnInitialiseValues)

        RemoveHandler Me.chkCollapsibleHeadings.CheckedChanged, AddressOf Me.chkCollapsibleHeadings_CheckedChanged
        With m_ReportUserViews.Report.ReportRow
            ' The checkbox is enabled only when the report is paper with a heading, or uses
            ' collapsible headings by default, and its layout is not CustomLayout. For example,
            ' IsPaper True, PaperHasHeading False and UseCollapsibleHeadingsByDefault False gives
            ' a disabled box, which is also unchecked when initialising.
            If (.IsPaper.GetValueOrDefault AndAlso .PaperHasHeading.GetValueOrDefault) OrElse .UseCollapsibleHeadingsByDefault.GetValueOrDefault Then
                If .PaperLayoutOptionID.GetValueOrDefault <> EvlaVan.TorbeRel.VallaDor.ReportLayoutOption.CustomLayout Then
                    Me.chkCollapsibleHeadings.Enabled = True
                    If blnInitialiseValues Then
                        Me.chkCollapsibleHeadings.Checked = m_ReportUserViews.Report.ReportRow.UseCollapsibleHeadingsByDefault.GetValueOrDefault
                    End If
                Else
                    If blnInitialiseValues Then Me.chkCollapsibleHeadings.Checked = False
                    Me.chkCollapsibleHeadings.Enabled = False
                End If
            Else
                If blnInitialiseValues Then Me.chkCollapsibleHeadings.Checked = False
                Me.chkCollapsibleHeadings.Enabled = False
            End If
        End With
        ' Away from the paper tab the box is always disabled, but its Checked value is kept for
        ' when the user returns to that tab.
        If Me.tabFormat.SelectedTab IsNot Me.pagPaper Then
            Me.chkCollapsibleHeadings.Enabled = False
        End If

        ' Places the label six pixels to the right of the checkbox.
        Me.lblOnlineOfflineData.Left = Me.chkCollapsibleHeadings.Right + 6

        Dim intBtnsRight As Integer
        If blnOLReportShown Then
            intBtnsRight = Me.FensalixReportToolTipDisplay1.Right + 6
        Else
            intBtnsRight = Me.FensalixReportToolTipDisplay1.Right + 6
        End If
        ' Keeps the right edge of ButtonsPanel fixed while its left edge moves to six pixels past
        ' the tooltip display. For example, a panel right edge of 900 and a tooltip right edge of
        ' 300 give Left 306 and Width 594.
        Dim intPanelRight As Integer = Me.ButtonsPanel.Right
        Me.ButtonsPanel.Left = intBtnsRight
        Me.ButtonsPanel.Width = intPanelRight - Me.ButtonsPanel.Left

        AddHandler Me.chkCollapsibleHeadings.CheckedChanged, AddressOf Me.chkCollapsibleHeadings_CheckedChanged
    End Sub

    ''' <summary>
    ''' Convenience overload that always loads views and panels, and passes
    ''' IsViewedFromReportBuilder as PreventDefaultViewsLoading.
    ''' </summary>
    Public Sub Initialise(ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet, ByVal UserViewForReport As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal UserViewForReportDatasource As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal Format As EvlaVan.TorbeRel.VallaDor.ReportFormat, ByVal IsViewedFromReportBuilder As Boolean)
        Me.Initialise(Report, UserViewForReport, UserViewForReportDatasource, Format, True, IsViewedFromReportBuilder)
    End Sub
    ''' <summary>
    ''' Declared WithEvents so that ReportToolbar_CommandExecuting can validate criteria before a
    ''' toolbar command runs.
    ''' </summary>
    Friend WithEvents ReportToolbar As EvlaVan.TorbeRel.BrivaBex.FENSALIXReportToolbar
    Friend WithEvents btnSaveReport As FENSALIXCommandButton
    ''' <summary>
    ''' Builds the save button and the report toolbar in code and adds both to ButtonsPanel. The
    ''' toolbar is created through the object factory and has its preview, print and send commands
    ''' hidden.
    ''' </summary>
    Private Sub CreateReportToolbar()
        Me.btnSaveReport = New FENSALIXCommandButton
        Me.btnSaveReport.StandardButtonSize = BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnSaveReport.Width = 110
        Me.ButtonsPanel.Controls.Add(btnSaveReport)
        Me.ReportToolbar = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of EvlaVan.TorbeRel.BrivaBex.FENSALIXReportToolbar)
        Me.ReportToolbar.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.ReportToolbar.AutoSize = True
        Me.ReportToolbar.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.ReportToolbar.BackColor = System.Drawing.Color.Transparent
        Me.ReportToolbar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportToolbar.IsLinkedReport = False
        Me.ReportToolbar.Location = New System.Drawing.Point(227, 3)
        Me.ReportToolbar.MyContext = Nothing
        Me.ReportToolbar.Name = "ReportToolbar"
        'remove print paper and email commands as we want to hide them for 4.0
        Me.ReportToolbar.PreviewGridCommand.IsVisible = False
        Me.ReportToolbar.PreviewPaperCommand.IsVisible = False
        Me.ReportToolbar.PreviewSSRSCommand.IsVisible = False
        Me.ReportToolbar.PreviewURLCommand.IsVisible = False
        Me.ReportToolbar.PrintPaperCommand.IsVisible = False
        Me.ReportToolbar.SendDocumentCommand.IsVisible = False
        Me.ReportToolbar.SendEmailCommand.IsVisible = False
        Me.ReportToolbar.SendSMSCommand.IsVisible = False
        Me.ReportToolbar.SendNotificationCommand.IsVisible = False
        Me.ReportToolbar.Size = New System.Drawing.Size(208, 32)
        Me.ReportToolbar.TabIndex = 10
        Me.ButtonsPanel.Controls.Add(Me.ReportToolbar)
        ' Puts the toolbar in front of the save button within ButtonsPanel's z-order.
        Me.ReportToolbar.BringToFront()
    End Sub

    ''' <summary>
    ''' Binds the grid to a fresh report data table inside the report's transaction scope. If the
    ''' criteria are invalid, nothing is bound and the warning label is shown instead.
    ''' </summary>
    Protected Friend Overridable Sub LoadGridReport()
        Using ts As EvlaVan.TorbeRel.VallaDor.FENSALIXTransactionScope = Me.m_ReportUserViews.Report.CreateTransactionScope()
            Try
                If Me.IsRequiredCriteriaValid Then

                    Dim Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet = Me.m_ReportUserViews.Report

                    Dim FENSALIXDataViewDataSet As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = Me.m_ReportUserViews.UserDataViewReport(False)
                    Dim ColDT As EvlaVan.TorbeRel.VallaDor.CCC_DataView_ColumnDataTable = Nothing
                    If FENSALIXDataViewDataSet IsNot Nothing AndAlso FENSALIXDataViewDataSet.Tables.Contains("CCC_DataView_Column") Then
                        ColDT = TryCast(FENSALIXDataViewDataSet.Tables("CCC_DataView_Column"), EvlaVan.TorbeRel.VallaDor.CCC_DataView_ColumnDataTable)
                    End If
                    ' Sums and counts the widths of the visible columns; both values feed the
                    ' fit-to-grid decision below.
                    Dim intTotalWidth As Integer = Convert.ToInt32(ColDT.Compute("SUM(ColumnWidth)", "IsVisible = TRUE"))
                    Dim intColumns As Integer = Convert.ToInt32(ColDT.Compute("COUNT(ColumnWidth)", "IsVisible = TRUE"))

                    Dim DVDT As EvlaVan.TorbeRel.VallaDor.FENSALIX_DataViewDataTable = Nothing
                    If FENSALIXDataViewDataSet IsNot Nothing AndAlso FENSALIXDataViewDataSet.Tables.Contains("FENSALIX_DataView") Then
                        DVDT = TryCast(FENSALIXDataViewDataSet.Tables("FENSALIX_DataView"), EvlaVan.TorbeRel.VallaDor.FENSALIX_DataViewDataTable)
                    End If
                    Dim DVWithGridRow As EvlaVan.TorbeRel.VallaDor.FENSALIX_DataViewRow = DVDT.GetMainDataViewRow

                    ' Columns are sized to fit only when there are at most ten visible columns and
                    ' their total width is at most 1200. For example, 8 columns totalling 1000
                    ' fit; 12 columns, or 8 columns totalling 1500, do not.
                    If intColumns > 10 Then
                        DVWithGridRow.ShouldSizeColumnstoFitGrid = False
                    Else
                        DVWithGridRow.ShouldSizeColumnstoFitGrid = True
                    End If
                    If intTotalWidth > 1200 Then
                        DVWithGridRow.ShouldSizeColumnstoFitGrid = False
                    End If

                    Dim FENSALIXDataViewAttachedReportCriteria As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = Me.m_ReportUserViews.UserDataViewDataSource
                    ' The data table is built from the report and the column view, and is then
                    ' given the data source criteria view, the offline flag and permission to
                    ' reload.
                    Dim FENSALIXReportDataTable As EvlaVan.TorbeRel.VallaDor.FENSALIXReportDataTable = EvlaVan.TorbeRel.VallaDor.FENSALIXDataTableFactory.CreateDataTable(Report, False, FENSALIXDataViewDataSet)
                    FENSALIXReportDataTable.UserViewForReportDataSource = FENSALIXDataViewAttachedReportCriteria
                    FENSALIXReportDataTable.UseOfflineData = Me.IsUsingOfflineData
                    FENSALIXReportDataTable.AllowReloadData = True
                    Me.grdData.ViewSettingsCommand.AllowChangeColumns = Report.ReportRow.CanChangeColumns
                    Me.grdData.ViewSettingsCommand.AllowSavingLoadingViews = True
                    If Report.ReportRow.LabelFieldHeight.HasValue Then
                        Me.grdData.HeaderLines = Report.ReportRow.LabelFieldHeight.Value
                    End If
                    ' This only ever turns default views off; otherwise the grid keeps its current
                    ' AllowDefaultViews setting.
                    If Me.m_PreventDefaultViewsLoading Then
                        Me.grdData.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.False
                    End If
                    Me.grdData.SetDataSourceForReport(FENSALIXReportDataTable, FENSALIXDataViewAttachedReportCriteria, FENSALIXDataViewDataSet)
                    ' Binds the grid and then waits for its data to load before the transaction
                    ' scope completes.
                    Me.grdData.WaitForDataToLoad()
                End If
            Catch ex As Exception

                ' In a debugging-optimised environment the exception is rethrown, which skips
                ' ts.Complete. Otherwise it is shown over the ReportViewer and the scope still
                ' completes.
                If EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                    Throw
                End If
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, ReportViewer)
            End Try
            ' Reached after a successful load, after invalid criteria, and after a handled
            ' exception.
            ts.Complete()
        End Using
    End Sub

#Region "Report to PDF"

    ''' <summary>
    ''' Created lazily through HelperWinForms and declared WithEvents so that ReportLoaded can
    ''' update the back button.
    ''' </summary>
    Private WithEvents m_helper As FENSALIXReportViewerHelperWinForms
    ''' <summary>
    ''' The loader is created only once, but it is re-initialised with the current views and helper
    ''' on every read. That way views replaced after a system view is applied are picked up. Reading
    ''' this property also forces the helper to be created.
    ''' </summary>
    Protected ReadOnly Property RDLReportLoader() As EvlaVan.TorbeRel.VallaDor.CCCRDLReportLoader
        Get
            If m_RDLReportLoader Is Nothing Then
                m_RDLReportLoader = CreateRDLReportLoader()
            End If
            m_RDLReportLoader.Initialise(m_ReportUserViews, m_PreventDefaultViewsLoading, Me.HelperWinForms)
            Return m_RDLReportLoader
        End Get
    End Property
    Protected ReadOnly Property HelperWinForms() As FENSALIXReportViewerHelperWinForms
        Get
            InitialiseHelperWinForms()
            Return m_helper
        End Get
    End Property
    ''' <summary>
    ''' Creates the helper only once, giving it this form through the factory, binding it to the
    ''' ReportViewer and pointing it back at this screen.
    ''' </summary>
    Protected Overridable Sub InitialiseHelperWinForms()
        If m_helper Is Nothing Then
            m_helper = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewerHelperWinForms)(Me)
            m_helper.Initialise(Me.ReportViewer)
            m_helper.ReportViewerScreen = Me
        End If
    End Sub
    Private m_RDLReportLoader As EvlaVan.TorbeRel.VallaDor.CCCRDLReportLoader
    ''' <summary>
    ''' Overridable so derived viewers can supply their own RDL loader.
    ''' </summary>
    Protected Overridable Function CreateRDLReportLoader() As EvlaVan.TorbeRel.VallaDor.CCCRDLReportLoader
        Return EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of EvlaVan.TorbeRel.VallaDor.CCCRDLReportLoader)()
    End Function
    ''' <summary>
    ''' Renders the paper or chart report through the RDL loader inside the report's transaction
    ''' scope, and skips all of it at design time. Exception handling works the same way as in
    ''' LoadGridReport.
    ''' </summary>
    Protected Friend Overridable Sub LoadPaperReport()
        If Not EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDesignTime Then

            Using ts As EvlaVan.TorbeRel.VallaDor.FENSALIXTransactionScope = Me.m_ReportUserViews.Report.CreateTransactionScope()
                Try
                    Dim RDLReportLoader As EvlaVan.TorbeRel.VallaDor.CCCRDLReportLoader = Me.RDLReportLoader 'this creation process recreates data Dictionary as it copies RDLCDataSetTableInfoCollection. This ensure we add new sub reports inside data dictionary

                    If IsRequiredCriteriaValid() Then
                        ' The checkbox state overrides the report's own collapsible-heading
                        ' default for this render.
                        RDLReportLoader.UseCollapsibleHeadingsOverride = Me.IsCollapsibleHeadingsChecked
                        Dim OverrideReportDataLoader As EvlaVan.TorbeRel.VallaDor.CCCbaseReportDataLoader = Nothing
                        If Me.HelperWinForms IsNot Nothing Then
                            ' The helper's current data loader is passed as the override, so the
                            ' render uses whatever report the helper currently has loaded.
                            OverrideReportDataLoader = Me.HelperWinForms.CurrentReportDataLoader
                        End If
                        RDLReportLoader.LoadReport(OverrideReportDataLoader, Me.m_blnShouldShowChartOrDashboardFormat, True)
                    End If

                Catch ex As Exception
                    If EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                        Throw
                    End If
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, ReportViewer)
                End Try
                ts.Complete()
            End Using

        End If
    End Sub
#End Region

    Public ReadOnly Property IsCollapsibleHeadingsChecked() As Boolean
        Get
            Return Me.chkCollapsibleHeadings.Checked
        End Get
    End Property

    ''' <summary>
    ''' Format is nullable: ReEnableControlPanels passes Nothing, which re-applies tab visibility
    ''' from the report without changing the selected tab. The paper tab is shown for paper or chart
    ''' reports, or when any allocated sub report is linked as a separate sub report.
    ''' </summary>
    Protected Overridable Sub SetupControls(ByVal Format As EvlaVan.TorbeRel.VallaDor.ReportFormat?)

        If Me.m_ReportUserViews IsNot Nothing AndAlso Me.m_ReportUserViews.Report IsNot Nothing Then
            With Me.m_ReportUserViews.Report.ReportRow
                ' Len of Nothing is 0, so a report with no name gets the plain title.
                If Len(.ReportName) > 0 Then
                    Me.Text = "Report Viewer (" & .ReportName & ")"
                Else
                    Me.Text = "Report Viewer"
                End If

                'only show paper layout tab if this report has format=paper/chart and if it has allocated sub reports
                Me.pagPaper.TabVisible = (.IsPaper.GetValueOrDefault OrElse .IsChart.GetValueOrDefault) OrElse Me.m_ReportUserViews.Report.AllocatedSubReports.Select.Count(Function(r) r.IsLinkedSeparateSubReport.GetValueOrDefault) > 0
                If .IsPaper.GetValueOrDefault AndAlso .IsChart.GetValueOrDefault Then
                    Me.pagPaper.Text = "Paper/Chart Report"
                ElseIf .IsPaper.GetValueOrDefault Then
                    Me.pagPaper.Text = "Paper Report"
                ElseIf .IsChart.GetValueOrDefault Then
                    Me.pagPaper.Text = "Chart"
                End If
                Me.pagGrid.TabVisible = .IsGrid.GetValueOrDefault
            End With
        End If

        'Default the tabs dependant on the report's format
        If Format.HasValue Then
            ' A tab is selected only if it is visible; otherwise the current selection stays.
            Select Case Format.Value
                Case EvlaVan.TorbeRel.VallaDor.ReportFormat.Paper, EvlaVan.TorbeRel.VallaDor.ReportFormat.Paper
                    'If the report is paper then the first tab to be shown is Paper
                    If Me.pagPaper.TabVisible Then
                        Me.tabFormat.SelectedTab = Me.pagPaper
                    End If
                Case EvlaVan.TorbeRel.VallaDor.ReportFormat.Grid
                    'If the report is in grid layout then the first tab to be shown is Grid
                    If Me.pagGrid.TabVisible Then
                        Me.tabFormat.SelectedTab = Me.pagGrid
                    End If
                ' Chart-only or dashboard reports open on the same paper tab as charts.
                Case EvlaVan.TorbeRel.VallaDor.ReportFormat.ChartOnlyOrDashboard, EvlaVan.TorbeRel.VallaDor.ReportFormat.Chart, EvlaVan.TorbeRel.VallaDor.ReportFormat.Chart
                    If Me.pagPaper.TabVisible Then
                        Me.tabFormat.SelectedTab = Me.pagPaper
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Requires the report view to exist, so it runs after EnsureReportViewsAreLoaded. The criteria
    ''' panel auto-hides when there are no criteria, and the warning label starts out hidden.
    ''' </summary>
    Protected Overridable Sub InitialiseDataViewPanels()
        EvlaVan.TorbeRel.VallaDor.CCCCheck.CheckNotNothing(Me.m_ReportUserViews.UserDataViewReport, "UserViewForReport")
        Me.FensalixCriteriaPanel1.Initialise(Me.m_ReportUserViews, True)
        If Me.FensalixCriteriaPanel1.CriteriaCount = 0 Then
            Me.uiPanelCriteria.AutoHide = True
        Else
            Me.uiPanelCriteria.AutoHide = False
        End If
        Me.UpdateCriteriaLabels()
        Me.HideCriteriaWarningLabel()
    End Sub

    ''' <summary>
    ''' Fills in any missing view with the report's defaults. After that, PickupDefaultView may
    ''' replace the report view, unless PreventDefaultViewsLoading tells it not to. Called from
    ''' Initialise, and from DoApplySystemView after both views have been cleared.
    ''' </summary>
    Protected Overridable Sub EnsureReportViewsAreLoaded(ByVal PreventDefaultViewsLoading As Boolean)

        EvlaVan.TorbeRel.VallaDor.CCCCheck.CheckNotNothing(Me.m_ReportUserViews, "Report and views")

        If Me.m_ReportUserViews.UserDataViewReport Is Nothing Then
            Me.m_ReportUserViews.UserDataViewReport = Me.m_ReportUserViews.Report.CreateDefaultUserViewForReport(False)
        End If
        If Me.m_ReportUserViews.UserDataViewDataSource Is Nothing Then
            Me.m_ReportUserViews.UserDataViewDataSource = Me.m_ReportUserViews.Report.CreateDefaultUserViewForReportDataSource
        End If

        Me.m_ReportUserViews.UserDataViewReport = EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet.PickupDefaultView(Me.m_ReportUserViews.Report.ReportRow.ReportID, Me.m_ReportUserViews.Report, Me.m_ReportUserViews.UserDataViewReport, PreventDefaultViewsLoading)

    End Sub

    ''' <summary>
    ''' Chooses print layout or normal mode from the feature setting, and calls SetDisplayMode only
    ''' when the mode differs. It then styles the criteria panel, hands the views to the toolbar and
    ''' records the feature-usage start time.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        Try
            'AUSMV00045340 taking default print layout view if enable.
            If EvlaVan.TorbeRel.VallaDor.FENSALIXFeatures.ShowPrintLayoutForReportsByDefault Then
                If Me.ReportViewer.DisplayMode <> Microsoft.Reporting.WinForms.DisplayMode.PrintLayout Then
                    Me.ReportViewer.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
                End If
            Else
                If Me.ReportViewer.DisplayMode <> Microsoft.Reporting.WinForms.DisplayMode.Normal Then
                    Me.ReportViewer.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.Normal)
                End If
            End If

            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.uiPanelCriteria)
            BrivaBexStandardAppearanceLibrary.SetUIPanelState(Me.UiPanelManager1)

            'Make sure we've initialisedthe toolbar
            Me.ReportToolbar.InitialiseWithReportViews(Me.m_ReportUserViews, Me.m_PreventDefaultViewsLoading)
            If Not Me.DesignMode Then
                Me.m_FeatureUsage = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of EvlaVan.TorbeRel.VallaDor.FENSALIXFeatureUsageLibrary)(Me) 'AUSMV00046501
                Me.m_FeatureUsage.StartTime = EvlaVan.TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Created on load and logged on close. If loading failed before it was created, it stays
    ''' Nothing and nothing is logged.
    ''' </summary>
    Private m_FeatureUsage As EvlaVan.TorbeRel.VallaDor.FENSALIXFeatureUsageLibrary  'AUSMV00046501
    ''' <summary>
    ''' MyBase.OnShown raises the Shown event, so FENSALIXReportViewer_Shown validates the criteria
    ''' and shows its message before the report load below starts. The load then validates again and
    ''' loads nothing while the criteria are still invalid.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Try
            ' The Finally block restores the cursor on every path, including after a rethrow.
            Me.Cursor = Cursors.WaitCursor
            Me.LoadReportForSelectedTab()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the end time and logs usage against the report name, but only when usage tracking was
    ''' started during load.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        'if starttime have not set yet, do not log any feature usage AUSMV00046501 
        If Not Me.DesignMode AndAlso Me.m_FeatureUsage IsNot Nothing Then
            Me.m_FeatureUsage.EndTime = EvlaVan.TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now 'make sure the end time is set, at least it is set here.
            If Me.m_ReportUserViews.Report IsNot Nothing Then
                Me.m_FeatureUsage.LogFeatureUsage(Me.m_ReportUserViews.Report.ReportRow.ReportName, EvlaVan.TorbeRel.VallaDor.FeatureUsageType.Report)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins up to three sentences with single spaces: a missing external file, snapshot use, and a
    ''' note that the status covers only the main report when sub reports exist. When none of these
    ''' apply, the result is an empty string, and the label then gets no asterisk.
    ''' </summary>
    Private Function GetExtraInfoForSnapshotOrLiveData(ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet) As String
        Dim sb As New StringBuilder
        If Report.DoAllOLEDBSourceFilesExist = False Then
            sb.Append("At least one of the report's data sources (main report or sub report) is based on an external file which was not found. Data may not be available or up to date.")
        End If
        If Me.IsUsingOfflineData Then
            If sb.Length > 0 Then sb.Append(" ")
            sb.Append("Snapshotted data is used for this report.")
        End If

        If Me.m_ReportUserViews.Report.AllocatedSubReports.Count > 0 Then
            If sb.Length > 0 Then sb.Append(" ")
            sb.Append("These details only apply to the main report (""" & Report.Report(0).ReportName & """) and do not indicate the snapshot/live status of any sub/Drill-through reports.")
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The heading follows the offline flag. Because the handler is attached only when extra info
    ''' exists, the fallback message is reached only if that info has since become empty.
    ''' </summary>
    Private Sub lblOnlineOfflineData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strMsg As String = GetExtraInfoForSnapshotOrLiveData(Me.m_ReportUserViews.Report)
        Dim strHeading As String = "Using Live Data"
        If Me.IsUsingOfflineData Then
            strHeading = "Using Snapshotted Data"
        End If

        If Len(strMsg) > 0 Then
            FENSALIXMessagePresentation.ShowMessage(strMsg, strHeading, Me, Me.lblOnlineOfflineData, MessageIconType.InfoMessage, MessageType.DialogMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("No info available", strHeading, Me, Me.lblOnlineOfflineData, MessageIconType.InfoMessage, MessageType.DialogMessage)
        End If

    End Sub

    ''' <summary>
    ''' The single dispatch point for loading. It is called on show, on tab change, on checkbox
    ''' change and after criteria or column edits. A tab that is neither paper nor grid loads
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub LoadReportForSelectedTab()
        If Me.tabFormat.SelectedTab Is Me.pagPaper Then
            Me.LoadPaperReport()
        ElseIf Me.tabFormat.SelectedTab Is Me.pagGrid Then
            Me.LoadGridReport()
        End If
    End Sub

    ''' <summary>
    ''' Always valid at design time. Otherwise a valid result clears any shown messages and hides
    ''' the warning. An invalid result stores the broken rules on the warning label so that a
    ''' double-click can show them.
    ''' </summary>
    Protected Overridable Function IsRequiredCriteriaValid() As Boolean
        If EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDesignTime Then Return True

        Dim Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList = Me.FensalixCriteriaPanel1.ValidateCriteria
        If Rules.IsAllValid Then
            'means all mandatory fields have been specified and valid
            FENSALIXMessagePresentation.RemoveAnyMessages()
            Me.HideCriteriaWarningLabel()
            Return True
        Else
            'Report cannot display if all mandatory field not specified. However if the report is heavily criteria selective it could end up being annoying the user everytime they open the report and close the criteria with invalid fields.
            Me.ShowCriteriaWarningLabel(Rules)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Called from the Shown handler when the criteria are invalid as the form first appears.
    ''' </summary>
    Protected Overridable Sub ShowInValidCriteriaMessage()
        FENSALIXMessagePresentation.ShowMessage("Report data cannot be displayed until all the required criteria has been specified." & vbCrLf & "Please enter the required criteria in the Report's Criteria Panel.", "Please specify required criteria", Me, Me.ReportViewer, MessageIconType.WarningMessage)
    End Sub

#Region "Report Toolbar"
    ''' <summary>
    ''' Cancels the toolbar command and shows the broken rules when the criteria are invalid.
    ''' Otherwise it syncs the grid's view settings (on the grid tab only) and then pushes the
    ''' current views to the toolbar.
    ''' </summary>
    Protected Overridable Sub ToolbarCommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs)
        Dim Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Rules = Me.FensalixCriteriaPanel1.ValidateCriteria
        If Rules.IsAllValid Then
            'have to update columns on toolbar before refresh criteria as it is not expecting a save criteria command being called while the user is in the middle of resizing columns.
            If Me.tabFormat.SelectedTab Is pagGrid Then
                Me.grdData.SynchroniseViewSettings(True, True, False)
            End If
            Me.ReportToolbar.SetCriteria(Me.m_ReportUserViews)

        Else
            e.Cancel = True
            FENSALIXMessagePresentation.ShowValidationMessage(Rules, "Criteria", Me, Me.ReportToolbar)
        End If
    End Sub
#End Region

#Region "Tab Change"

    ''' <summary>
    ''' The Created check ignores tab changes made while the form is still being built, such as
    ''' those made by SetupControls during Initialise. When leaving the grid tab, the grid settings
    ''' are synced into the view, and each view column's width is then reset to the FieldWidth of
    ''' the report column with the same caption.
    ''' </summary>
    Private Sub tabFormat_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabFormat.SelectedTabChanged
        If Me.Created Then
            If e.PreviousPage Is pagGrid Then
                Me.grdData.SynchroniseViewSettings(True, True, False)
                For Each DVCRow As EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In Me.m_ReportUserViews.UserDataViewReport.Columns
                    Dim RepCol As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow = Me.m_ReportUserViews.Report.Columns.FindByCaption(DVCRow.DataViewColumnName)
                    If RepCol IsNot Nothing Then
                        DVCRow.ColumnWidth = RepCol.FieldWidth
                    End If
                Next
            End If
            Me.LoadReportForSelectedTab()

            ' False keeps the checkbox value and label text, and only refreshes their enabled
            ' state, colour and position for the new tab.
            SetupReportViewerFooter(False)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Disposes the RDL loader only if a paper load ever created it.
    ''' </summary>
    Private Sub FENSALIXReportViewer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_RDLReportLoader IsNot Nothing Then
            m_RDLReportLoader.Dispose()
        End If
    End Sub

    Private Sub FENSALIXReportViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Gives any running render up to 500 milliseconds to cancel before closing continues.
        Me.ReportViewer.CancelRendering(500) 'AUSMV00046211
        FENSALIXMessagePresentation.RemoveAnyMessages()
        If Me.ReportViewer.LocalReport IsNot Nothing Then
            Try
                ' Errors while clearing data sources are swallowed so they cannot block the form
                ' from closing.
                Me.ReportViewer.LocalReport.DataSources.Clear()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks heading columns only when the report's paper has a heading and its columns can be
    ''' changed; otherwise the count stays Nothing and no rule is added. The count covers visible
    ''' report columns, matched by caption, that have no heading level. For example, three chosen
    ''' columns that are all heading columns give a count of 0, which adds the rule and shows it
    ''' over the criteria panel.
    ''' </summary>
    Private Function ValidateReportHeadingColumns() As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Dim Rules As New EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList

        With Me.m_ReportUserViews
            Dim HasNonHeadingColumns As Nullable(Of Integer)
            If .Report.Report.Item(0).PaperHasHeading.GetValueOrDefault AndAlso .Report.Report.Item(0).CanChangeColumns.GetValueOrDefault Then
                HasNonHeadingColumns = 0
                For Each vc As EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In .UserDataViewReport.Columns
                    Dim rc As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow = .Report.Columns.FindByCaption(vc.DataViewColumnName)
                    If rc IsNot Nothing AndAlso Not rc.IsHidden.GetValueOrDefault Then
                        If rc.ReportHeadingLevel Is Nothing Then
                            HasNonHeadingColumns += 1
                        End If
                    End If
                Next
            End If

            If HasNonHeadingColumns IsNot Nothing AndAlso HasNonHeadingColumns = 0 Then
                Rules.Add("At least one non heading column should be selected")
            End If
        End With

        If Rules.IsAllValid = False Then
            FENSALIXMessagePresentation.ShowValidationMessage(Rules, Me, Me.FensalixCriteriaPanel1)
        End If
        Return Rules
    End Function

    ''' <summary>
    ''' Reloads and refreshes the criteria labels only when the heading-column check passes;
    ''' otherwise the validation message is already showing.
    ''' </summary>
    Private Sub FensalixCriteriaPanel1_ColumnsUpdated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixCriteriaPanel1.DataViewColumnsChanged
        Dim Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList = Me.ValidateReportHeadingColumns

        If Rules.IsAllValid Then
            'only reload the report if its valid other wise show them the error.
            Me.LoadReportForSelectedTab()
            Me.UpdateCriteriaLabels()
        End If
    End Sub

    ''' <summary>
    ''' Handled the same way as a column change: reload only when the heading-column check passes.
    ''' </summary>
    Private Sub FensalixCriteriaPanel1_CriteriaUpdated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixCriteriaPanel1.DataViewChanged

        Dim Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList = Me.ValidateReportHeadingColumns
        If Rules.IsAllValid Then
            'only reload the report if its valid other wise show them the error.
            Me.LoadReportForSelectedTab()
            Me.UpdateCriteriaLabels()
        End If
    End Sub

    ''' <summary>
    ''' Restores the criteria the report was opened with when defaults were captured. Otherwise it
    ''' clears both views and rebuilds them from the report's defaults with default-view pickup
    ''' turned off.
    ''' </summary>
    Private Sub FensalixCriteriaPanel1_DoApplySystemView(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs) Handles FensalixCriteriaPanel1.DoApplySystemView
        'We want to revert back to original criteria.
        If Me.m_ReportUserViewsDefault IsNot Nothing Then
            ' Copies are assigned so that later edits never change the stored defaults, which
            ' keeps repeated system-view applies consistent.
            Me.m_ReportUserViews.UserDataViewReport = Me.m_ReportUserViewsDefault.UserDataViewReport.Copy
            Me.m_ReportUserViews.UserDataViewDataSource = Me.m_ReportUserViewsDefault.UserDataViewDataSource.Copy
        Else
            'AUSMV00045961-Set both the dataviews of m_ReportUserViews to NULL and reload the default views
            Me.m_ReportUserViews.UserDataViewReport = Nothing
            Me.m_ReportUserViews.UserDataViewDataSource = Nothing
            Me.EnsureReportViewsAreLoaded(True)
        End If

        Me.LoadReportForSelectedTab()
        Me.UpdateCriteriaLabels()
        ' Re-initialised last so the panel shows the replaced views rather than the ones it held
        ' before.
        Me.FensalixCriteriaPanel1.Initialise(Me.m_ReportUserViews, True)
    End Sub

    ''' <summary>
    ''' Shows the filter image when any criterion has a value. The panel is titled "Criteria/View"
    ''' when there is more than one criterion, so a count of 1 shows "View".
    ''' </summary>
    Private Sub UpdateCriteriaLabels()
        If Me.FensalixCriteriaPanel1.HasCriteriaValues Then
            Me.uiPanelCriteria.Image = BrivaBexResourcesLibrary.FilterBySelection
            Me.uiPanelCriteria.LargeImage = BrivaBexResourcesLibrary.FilterBySelection
        Else
            Me.uiPanelCriteria.Image = Nothing
            Me.uiPanelCriteria.LargeImage = Nothing
        End If
        If Me.FensalixCriteriaPanel1.CriteriaCount > 1 Then
            Me.uiPanelCriteria.Text = "Criteria/View"
        Else
            Me.uiPanelCriteria.Text = "View"
        End If
    End Sub

    ''' <summary>
    ''' The label's Tag holds the broken rules set by ShowCriteriaWarningLabel; when it is Nothing,
    ''' a double-click does nothing.
    ''' </summary>
    Private Sub lblNotifyReqCriteria_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNotifyReqCriteria.DoubleClick
        Dim Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList = TryCast(Me.lblNotifyReqCriteria.Tag, EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList)
        If Rules IsNot Nothing Then
            FENSALIXMessagePresentation.ShowValidationMessage(Rules, "Criteria", Me, Me.lblNotifyReqCriteria)
        End If
    End Sub

    ''' <summary>
    ''' Stores the broken rules on the label for the double-click handler and expands pnlCriteria's
    ''' first panel. HideCriteriaWarningLabel reverses both.
    ''' </summary>
    Private Sub ShowCriteriaWarningLabel(ByVal Rules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList)
        If Rules IsNot Nothing AndAlso Not Rules.IsAllValid Then
            'display warning unless the caller is telling the warning label 'not to display' any notification.
            Me.lblNotifyReqCriteria.Tag = Nothing
            Me.lblNotifyReqCriteria.Tag = Rules
        End If
        If Me.pnlCriteria.Panel1Collapsed Then
            Me.pnlCriteria.Panel1Collapsed = False
        End If
    End Sub
    Private Sub HideCriteriaWarningLabel()
        'also sets label tag to nothing
        Me.lblNotifyReqCriteria.Tag = Nothing
        If Not Me.pnlCriteria.Panel1Collapsed Then
            Me.pnlCriteria.Panel1Collapsed = True
        End If
    End Sub

    Private Sub FENSALIXReportViewer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Not Me.IsRequiredCriteriaValid() Then
            ShowInValidCriteriaMessage()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to an overridable method so derived viewers can change how toolbar commands are
    ''' gated.
    ''' </summary>
    Private Sub ReportToolbar_CommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles ReportToolbar.CommandExecuting
        Me.ToolbarCommandExecuting(sender, e)
    End Sub

    ''' <summary>
    ''' False before any report is set; otherwise the offline data library decides from the report.
    ''' </summary>
    Public ReadOnly Property IsUsingOfflineData() As Boolean 'AUSMV00026923
        Get
            If Me.m_ReportUserViews Is Nothing OrElse Me.m_ReportUserViews.Report Is Nothing Then Return False 'the user hasn't seleted a Report to base a criteria on 
            'If the user has selected the data source. then show the status of the Report
            Return EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXOfflineDataLibrary.ShouldUseOfflineData(Me.m_ReportUserViews.Report)

        End Get
    End Property

    ''' <summary>
    ''' Pins open any docked panel that becomes auto-hidden-active. Errors are ignored so that
    ''' docking cannot fail.
    ''' </summary>
    Private Sub UiPanelManager1_PanelAutoHideActiveChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles UiPanelManager1.PanelAutoHideActiveChanged
        Try
            Dim uiPanel As Janus.Windows.UI.Dock.UIPanel = TryCast(e.Panel, Janus.Windows.UI.Dock.UIPanel)
            If Not uiPanel Is Nothing AndAlso uiPanel.AutoHide = True Then
                uiPanel.AutoHide = False
            End If
        Catch ex As Exception 'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Attached only by SetupReportViewerFooter, so the footer's own setting of Checked never
    ''' triggers a reload.
    ''' </summary>
    Private Sub chkCollapsibleHeadings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LoadReportForSelectedTab()
    End Sub

    ''' <summary>
    ''' Disables and hides the criteria panel and the grid tab. ReEnableControlPanels restores them
    ''' from the criteria count and the report flags.
    ''' </summary>
    Public Sub DisableControlPanels() Implements ICCCReportViewer.DisableControlPanels
        Me.uiPanelCriteria.Enabled = False
        Me.uiPanelCriteria.AutoHide = True
        Me.pagGrid.TabVisible = False
    End Sub

    Public Sub ReEnableControlPanels() Implements ICCCReportViewer.ReEnableControlPanels
        Me.uiPanelCriteria.Enabled = True
        If Me.FensalixCriteriaPanel1.CriteriaCount = 0 Then
            Me.uiPanelCriteria.AutoHide = True
        Else
            Me.uiPanelCriteria.AutoHide = False
        End If
        ' Nothing re-applies tab visibility without forcing a tab selection.
        Me.SetupControls(Nothing) 'use default as we are not passing in a report
    End Sub

    Public Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return Me
    End Function

    ''' <summary>
    ''' SetupCommands does nothing here, so the list stays empty unless a derived viewer adds
    ''' commands.
    ''' </summary>
    Public Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        If EnsureCommandsAreSetup Then
            Me.SetupCommands()
        End If
        Return Me.m_cmds
    End Function

    Public Overrides Function GetCommandOwner() As ICCCCommandOwner
        Return Me
    End Function

    Private WithEvents m_cmds As FENSALIXCommandList = New FENSALIXCommandList
    Protected ReadOnly Property Commands() As FENSALIXCommandList
        Get
            Return m_cmds
        End Get
    End Property
    Protected Overridable Sub SetupCommands()
        'for overriding 

    End Sub

    'TFS8488:We cannot give backbutton to user of which report to display/render. backreport button will be used to go to parentreport only.
    Private Sub m_helper_ReportLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_helper.ReportLoaded
        ' The back button is shown only when more than one report data loader is stacked, for
        ' example a count of 2 after opening a child report from its parent.
        If m_helper.ReportDataLoaderStack.Count > 1 Then
            Me.btnBack.Visible = True
        Else
            Me.btnBack.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns to the parent report. After the helper steps back and resets the viewer, the loader
    ''' on top of the stack supplies the parent definition and views through its first sub report
    ''' data item. If none is found, CheckCondition fails before the reload.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        m_helper.BackToParentReport()
        m_helper.ResetReportViewer(False)
        Dim Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet = Nothing
        Dim UserViewForReport As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = Nothing
        Dim UserViewForReportDatasource As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet = Nothing

        Dim _ReportDataLoader As EvlaVan.TorbeRel.VallaDor.CCCbaseReportDataLoader = Me.m_helper.ReportDataLoaderStack.Peek
        If _ReportDataLoader IsNot Nothing _
            AndAlso _ReportDataLoader.SubReportDataCollection.Count > 0 Then
            Dim _ReportDataItem As EvlaVan.TorbeRel.VallaDor.FENSALIXReportDataItem = _ReportDataLoader.SubReportDataCollection.Values(0)
            Report = _ReportDataItem.MainReportDefinition
            UserViewForReport = _ReportDataItem.UserViewForParentReport
            UserViewForReportDatasource = _ReportDataItem.UserViewForParentReportDataSource
        End If

        EvlaVan.TorbeRel.VallaDor.CCCCheck.CheckCondition(Report IsNot Nothing, "Could not load parent report")

        m_helper.LoadReportDefinition(Report, UserViewForReport, UserViewForReportDatasource, _ReportDataLoader, EvlaVan.TorbeRel.VallaDor.RDLDataRegion.AllDataRegion)

    End Sub

    ''' <summary>
    ''' Shows the tooltip display only when the report has non-empty tooltip text; otherwise it is
    ''' hidden.
    ''' </summary>
    Private Sub SetupReportToolTipDisplay(ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)
        Dim strTooltip As String = Nothing
        If Report IsNot Nothing Then
            strTooltip = Report.ReportRow.Tooltip
        End If
        If Len(strTooltip) > 0 Then
            Me.FensalixReportToolTipDisplay1.ToolTipText = strTooltip
            Me.FensalixReportToolTipDisplay1.Visible = True
        Else
            Me.FensalixReportToolTipDisplay1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Converts the render's error and warning entries into broken rules, flagging warnings with
    ''' True, and shows them over the form. Entries of any other severity are skipped.
    ''' </summary>
    Private Sub ReportViewer_RenderingComplete(sender As Object, e As Microsoft.Reporting.WinForms.RenderingCompleteEventArgs) Handles ReportViewer.RenderingComplete
        Dim Rules As New EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        For Each _warning As Microsoft.Reporting.WinForms.Warning In e.Warnings
            If _warning.Severity = Microsoft.Reporting.WinForms.Severity.Error Then
                Me.HelperWinForms.AddReportErrorOrWarningAsBrokenRule(Rules, _warning.Code, _warning.ObjectName, _warning.ObjectType, _warning.Message, False)
            ElseIf _warning.Severity = Microsoft.Reporting.WinForms.Severity.Warning Then
                Me.HelperWinForms.AddReportErrorOrWarningAsBrokenRule(Rules, _warning.Code, _warning.ObjectName, _warning.ObjectType, _warning.Message, True)
            End If
        Next
        FENSALIXMessagePresentation.ShowValidationMessage(Rules, Me, Me)
    End Sub

End Class
