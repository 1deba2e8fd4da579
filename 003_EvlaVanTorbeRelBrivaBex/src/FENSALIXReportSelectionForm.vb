''' <summary>
''' Lets the user pick a report from a grid, fill in its criteria and run it from a toolbar.
''' Selecting a row, or activating the form while no views are held, calls SelectedReportChanged;
''' that calls SetupReport, which rebuilds m_ReportUserViews and passes it to the criteria panel and
''' the toolbar. Toolbar commands are cancelled while the criteria fail validation. When the shared
''' data cache drops the report data, the current criteria values are saved and the views are
''' cleared. The next activation then rebuilds the views and, if the same report is still selected,
''' puts those values back.
''' </summary>
Public Class FENSALIXReportSelectionForm

    ''' <summary>
    ''' Built in code by the object factory rather than by the designer, and declared WithEvents so
    ''' that CommandExecuting can be handled below.
    ''' </summary>
    Public WithEvents ReportToolbar As FENSALIXReportToolbar

    ''' <summary>
    ''' Views for the selected report. Nothing means they must be rebuilt, and OnActivated checks
    ''' for that.
    ''' </summary>
    Private m_ReportUserViews As VallaDor.CCCReportUserViews

    ' 11/01/2013 TA 1192: These variables allow saving the criteria values for reports
    Private m_CriteriaValues As New VallaDor.FENSALIXCriteriaValues

    ''' <summary>
    ''' Snapshot of criteria values and the ID of the report they came from.
    ''' StoreCriteriaValuesBeforeRefresh sets both, and RecallCriteriaValuesAfterRefresh uses them
    ''' and then always clears them.
    ''' </summary>
    Private m_CriteriaValuesBeforeRefresh As List(Of VallaDor.CCCCriteriaValue)
    Private m_CriteriaValuesBeforeRefreshReportID As Guid?

#Region "Menu Item handlers"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because the toolbar is added into ToolbarPanel, which
        ' the designer code creates.
        CreateReportToolbar()
    End Sub

    Private Sub CreateReportToolbar()
        Me.ReportToolbar = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReportToolbar)()
        ' 
        'ReportToolbar
        ' 
        Me.ReportToolbar.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.ReportToolbar.AutoSize = True
        Me.ReportToolbar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ReportToolbar.BackColor = System.Drawing.Color.Transparent
        Me.ReportToolbar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (CType(0, _
                Byte)))
        Me.ReportToolbar.IsLinkedReport = False
        Me.ReportToolbar.Location = New System.Drawing.Point(0, 0)
        Me.ReportToolbar.MyContext = Nothing
        Me.ReportToolbar.Name = "ReportToolbar"
        Me.ReportToolbar.Size = New System.Drawing.Size(506, 32)
        Me.ReportToolbar.TabIndex = 9
        ' BringToFront keeps the toolbar above any other controls in the panel.
        FENSALIXFormLibrary.AddControl(ToolbarPanel, Me.ReportToolbar)
        Me.ReportToolbar.BringToFront()
    End Sub

    Private Sub ReportToolbar_CommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles ReportToolbar.CommandExecuting
        ToolbarCommandExecuting(sender, e)
    End Sub

    ''' <summary>
    ''' Runs before every toolbar command. Setting e.Cancel stops the command, and the broken rules
    ''' are shown to the user as one message.
    ''' </summary>
    Protected Overridable Sub ToolbarCommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs)
        Dim BrokenRules As VallaDor.FENSALIXBrokenRulesList
        BrokenRules = FensalixCriteriaPanel1.ValidateCriteria()
        If Not BrokenRules.IsAllValid Then
            e.Cancel = True
            FENSALIXMessagePresentation.ShowMessage("Cannot proceed for the following reasons: " & vbNewLine & BrokenRules.SummariseBrokenRules().GetBrokenRulesText(), "Invalid Criteria", FindForm, ReportToolbar, MessageIconType.ErrorMessage)
        End If
    End Sub

#End Region

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Skipping this at design time avoids loading the report list and hooking the shared cache
        ' event inside the designer.
        If Not VallaDor.FENSALIXEnvironmentLibrary.IsDesignTime Then
            InitialiseForm()
        End If
        lblBlueLine.BackColor = BrivaBexStandardAppearanceLibrary.GridHighlightColour
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        ' The views are Nothing on first activation or after a cache removal cleared them, so this
        ' rebuilds the setup only when needed.
        If m_ReportUserViews Is Nothing Then
            SelectedReportChanged(Me, e)
        End If
    End Sub

#Region "Initialisation"

    Protected Overridable Sub InitialiseForm()
        LoadReportList()
        ' Removing before adding keeps repeated calls from attaching the handler twice; removing a
        ' handler that is not attached does nothing.
        RemoveHandler VallaDor.FENSALIXDataCache.LocalCacheForDataSourceRemoved, AddressOf LocalCacheForDataSourceRemoved
        AddHandler VallaDor.FENSALIXDataCache.LocalCacheForDataSourceRemoved, AddressOf LocalCacheForDataSourceRemoved
    End Sub

    Private Sub LocalCacheForDataSourceRemoved(sender As Object, e As VallaDor.FENSALIXLocalCacheForDataSourceRemovedEventArgs)
        ' Reacts to "*" or to the report data source. Nothing is saved unless views exist to save
        ' from.
        Select Case e.DataSourceName
            Case "*", "_FENSALIX_Report"
                If m_ReportUserViews IsNot Nothing Then
                    ' No need to reload unless this form is 'expecting' it. (TA 1032)
                    StoreCriteriaValuesBeforeRefresh()
                    m_ReportUserViews = Nothing
                End If
        End Select

    End Sub

    ' 11/01/2013 TA 1192: This method stores the criteria values before they are lost due to refresh of cache.
    Private Sub StoreCriteriaValuesBeforeRefresh()
        If m_ReportUserViews IsNot Nothing Then
            ' Values from both the data source criteria and the report criteria go into one list.
            ' The report ID is kept so the values are later applied only to the same report.
            Dim NewCriteriaValues As New List(Of VallaDor.CCCCriteriaValue)
            If m_ReportUserViews.UserDataViewDataSource IsNot Nothing Then
                VallaDor.CCCCriteriaValue.GetValuesFromCriteria(m_ReportUserViews.UserDataViewDataSource.Criteria, NewCriteriaValues)
            End If
            If m_ReportUserViews.UserDataViewReport IsNot Nothing Then
                VallaDor.CCCCriteriaValue.GetValuesFromCriteria(m_ReportUserViews.UserDataViewReport.Criteria, NewCriteriaValues)
            End If
            Me.m_CriteriaValuesBeforeRefresh = NewCriteriaValues
            Me.m_CriteriaValuesBeforeRefreshReportID = Me.m_ReportUserViews.ReportID
        End If
    End Sub

    ' 11/01/2013 TA 1192: This method updates the report and dataview criteria with the values obtained before the selected report is changed.
    Private Sub RecallCriteriaValuesAfterRefresh()
        ' For example, if the user moves from report A to report B, A's values are stored under
        ' A's ID. The new views are for B, the IDs differ, and nothing is restored.
        ' GetValueOrDefault makes a missing ID compare as Guid.Empty.
        If Me.m_CriteriaValuesBeforeRefresh IsNot Nothing Then
            If m_ReportUserViews IsNot Nothing Then
                If Me.m_CriteriaValuesBeforeRefreshReportID.GetValueOrDefault() = m_ReportUserViews.ReportID.GetValueOrDefault() Then
                    If (Me.m_ReportUserViews.UserDataViewDataSource IsNot Nothing) Then
                        VallaDor.CCCCriteriaValue.UpdateCriteriaWithValues(Me.m_ReportUserViews.UserDataViewDataSource.Criteria, Me.m_CriteriaValuesBeforeRefresh)
                    End If
                    If (Me.m_ReportUserViews.UserDataViewReport IsNot Nothing) Then
                        VallaDor.CCCCriteriaValue.UpdateCriteriaWithValues(Me.m_ReportUserViews.UserDataViewReport.Criteria, Me.m_CriteriaValuesBeforeRefresh)
                    End If
                End If
            End If
        End If
        ' Cleared even when nothing was applied, so an old snapshot can never reach a later
        ' report.
        Me.m_CriteriaValuesBeforeRefresh = Nothing
        Me.m_CriteriaValuesBeforeRefreshReportID = Nothing
    End Sub

    Protected Overridable Sub LoadReportList()
        Dim ReportsDS As VallaDor.FENSALIXDataViewDataSet = Nothing
        Dim ReportTable As VallaDor.FENSALIX_ReportDataTable = Me.grdReports.GetTable(Of VallaDor.FENSALIX_ReportDataTable)()

        ' TA 22/02/2012: Hide reports in the grid if they are not permitted
        ' 06/07/2013 TA 1309: This should be done by the grid not by the toolbar.
        ReportTable.IgnoreReportPermissionsWhenLoading = False
        ' The permission flag is set before GetView, so reports the user may not use are left out
        ' of the loaded table.
        ReportsDS = Me.grdReports.GetView(ReportTable)

        ' The selection-screen data view is built only on the grid's first initialisation, but the
        ' data source is set every time.
        If Not Me.grdReports.GetHasBeenInitialised Then
            GetReportDataView(ReportTable, ReportsDS, False)
        End If

        Me.grdReports.SetDataSource(ReportTable, ReportsDS)
    End Sub

    Protected Overridable Sub GetReportDataView(ByVal Table As VallaDor.FENSALIX_ReportDataTable, ByVal dstView As VallaDor.FENSALIXDataViewDataSet, ByVal IsMessageView As Boolean)
        Table.CreateDataViewForSelectionScreen(dstView, IsMessageView)
    End Sub

#End Region

#Region "Report List"

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedReport() As VallaDor.CCCReportDataSet
        Get
            ' With no selected row this returns Nothing. Otherwise the ID is looked up through
            ' FindReportOrReplacement, so the result may be a replacement report.
            If Me.grdReports.SelectedRow Is Nothing Then Return Nothing
            Return VallaDor.CCCMetaData.FindReportOrReplacement(SelectedReportID)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedReportID() As Guid
        Get
            ' Casts the selected grid row to a DataRow. Returning Nothing from a Guid property
            ' yields Guid.Empty.
            Dim ActionID As Object = CType(Me.grdReports.SelectedRow, DataRow)("ReportID")
            If ActionID Is Nothing Then Return Nothing
            Return CType(ActionID, Guid)
        End Get
    End Property

    Public Overrides Function GetCommandOwnerList() As System.Collections.Generic.List(Of ICCCCommandOwner)
        Dim OwnerList As List(Of ICCCCommandOwner)
        OwnerList = MyBase.GetCommandOwnerList()
        ' Adds the grid so that its commands are part of the form's command owners.
        OwnerList.Add(FindGrid)
        Return OwnerList
    End Function

    Public Overrides Function FindGrid() As ICCCDataGrid
        Return Me.grdReports
    End Function

    Protected Overridable Sub SelectedReportChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Selection events raised before the form is created are ignored. OnActivated runs the
        ' setup later, because the views are still Nothing then.
        If Me.Created Then
            SetupReport()
            FENSALIXMessagePresentation.RemoveAnyMessages()
        End If
    End Sub

    Protected Overridable Sub SetupReport()
        Dim ReportDS As VallaDor.CCCReportDataSet = Me.SelectedReport
        If ReportDS IsNot Nothing Then
            Try
                ' Setup the criteria panel for the selection
                StoreCriteriaValuesBeforeRefresh()
                Me.m_ReportUserViews = ReportDS.InitialiseAndSetupCriteria(Me.m_CriteriaValues, Nothing, True)
                RecallCriteriaValuesAfterRefresh()

                ' Don't allow the user to pick a new data view
                Me.FensalixCriteriaPanel1.ShowDataViewPicker = (ReportDS.ReportRow.ReportSourceID <> VallaDor.ReportSource.Standard) And (ReportDS.ReportRow.ReportSourceID <> VallaDor.ReportSource.Standard)
                Me.FensalixCriteriaPanel1.Initialise(m_ReportUserViews)
                Me.ReportToolbar.InitialiseWithReportViews(m_ReportUserViews, True)
            Catch ex As Exception
                ' On failure the panel and toolbar are reset so they do not keep the previous
                ' report's views. The exception is then rethrown unchanged.
                Me.FensalixCriteriaPanel1.Initialise(Nothing)
                Me.ReportToolbar.ClearToolbar()
                Throw
            End Try
        Else
            ' No report selected, so the criteria panel and toolbar are emptied.
            Me.FensalixCriteriaPanel1.Initialise(Nothing)
            Me.ReportToolbar.ClearToolbar()
        End If
    End Sub

    Private Sub FensalixCriteriaPanel1_DataViewChanged(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs) Handles FensalixCriteriaPanel1.DataViewChanged
        ' A new data view brings different criteria, so the item controls are rebuilt.
        FensalixCriteriaPanel1.BuildCriteriaItemControls()
    End Sub

    Private Sub FensalixCriteriaPanel1_DoApplySystemView(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs) Handles FensalixCriteriaPanel1.DoApplySystemView
        ' Runs the full setup again. The selected report ID is unchanged, so the stored criteria
        ' values are restored afterwards.
        SetupReport()
    End Sub

    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' The feature check comes first. The base check must still run afterwards.
        If VallaDor.FENSALIXFeatures.IsReportingEnabled = False Then
            Throw New VallaDor.FENSALIXBusinessException("Report selection form cannot be opened. The reporting feature is not enabled")
        End If
        ' 11/04/2014 TA 084: Must call MyBase method or any missing references will not be picked up by parent form.
        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub

#End Region

#Region "Application Specific Methods"

    Protected Overridable Sub SetupGridExGroup(ByVal ShowByCategory As Boolean)
        ' Groups the grid rows by the CategoryName column when ShowByCategory is True.
        FENSALIXJanusGridExLibrary.SetupGridExGroup(Me.grdReports.DataGrid, ShowByCategory, "CategoryName", False)
    End Sub

#End Region


#Region "Grid"
    Private Sub grdReports_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdReports.FormattingRow

        ' Rows of the compared row type are left alone, and only grids with a DataSourceName
        ' column are formatted.
        If e.Row.RowType <> CType(2, Janus.Windows.GridEX.RowType) Then
            If e.Row.Table.Columns.Contains("DataSourceName") Then
                Dim dataSourceCell As Janus.Windows.GridEX.GridEXCell = e.Row.Cells("DataSourceName")

                ' 13/02/2014 TA 948: Do not show (Invalid Datasource) for certain reports.
                ' Need to check the report source.
                Select Case CType(DirectCast(DirectCast(dataSourceCell.Row.DataRow, DataRowView).Row, VallaDor.FENSALIXDataRow)("ReportSourceID"), VallaDor.ReportSource)
                    ' Standard reports with an empty data source cell show the data source
                    ' caption, looked up by DataSourceID. If the lookup finds nothing, or finds no
                    ' rows, the cell shows "(Invalid DataSource)" in red.
                    Case VallaDor.ReportSource.Standard
                        If Len(dataSourceCell.Text) = 0 Then
                            Dim bPopulateText As Boolean = False
                            Dim ds As VallaDor.CCCDataSourceDataSet = VallaDor.CCCMetaData.FindDataSource(VallaDor.FENSALIXDataTypeConverter.Convert(Of Guid)(e.Row.Cells("DataSourceID").Value))
                            If ds IsNot Nothing Then
                                If ds.DataSource.Count > 0 Then
                                    bPopulateText = True
                                    dataSourceCell.Text = ds.DataSourceRow.Caption
                                End If
                            End If
                            If Not bPopulateText Then
                                Dim gridCellStyle As New Janus.Windows.GridEX.GridEXFormatStyle
                                With gridCellStyle
                                    .ForeColor = Color.Red
                                End With
                                dataSourceCell.FormatStyle = gridCellStyle
                                dataSourceCell.Text = "(Invalid DataSource)"
                            End If
                        End If
                    Case Else
                        ' Reports from other sources with an empty cell show "Not Applicable" in
                        ' grey. Text that is already in the cell is never overwritten.
                        If Len(dataSourceCell.Text) = 0 Then
                            ' Write something
                            Dim gridCellStyle As New Janus.Windows.GridEX.GridEXFormatStyle
                            With gridCellStyle
                                .ForeColor = SystemColors.GrayText
                            End With
                            dataSourceCell.FormatStyle = gridCellStyle
                            dataSourceCell.Text = "Not Applicable"
                        End If
                End Select
            End If
        End If
    End Sub

    Private Sub grdReports_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdReports.SelectedRowChanged
        SelectedReportChanged(sender, e)
    End Sub

#End Region

#Region "Properties"
    Protected ReadOnly Property ReportCommands() As FENSALIXCommandList
        Get
            ' Exposes the grid's command list so that derived forms can reach it.
            Return Me.grdReports.GetCommands(True)
        End Get
    End Property

    Public ReadOnly Property ReportDataGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.grdReports.DataGrid
        End Get
    End Property
#End Region

#Region "Destructor"

    Private Sub FENSALIXReportSelectionForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The cache event is Shared, so its delegate would keep a reference to this form.
        ' Detaching it here stops a disposed form from handling cache removals.
        RemoveHandler VallaDor.FENSALIXDataCache.LocalCacheForDataSourceRemoved, AddressOf LocalCacheForDataSourceRemoved
    End Sub

#End Region

End Class
