' Shows audit trail records for a chosen date range in three views: a grid of data changes, a
' schedule of those same changes, and a grid of API requests. OnLoad sets the default dates, fills
' the data source list and loads all three views, then attaches the date handlers and sets
' m_HasBeenSetup. Changing either date reloads all three views. Changing the data source reloads
' only the change grid and the schedule, because the API grid is filtered by date alone. The
' change grid and the schedule both go through SetFilterValues, so they always apply the same date
' and data source filters.
Option Strict On
Option Explicit On
Option Infer Off
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAuditList

    ''' <summary>
    ''' Stays False until OnLoad has finished. The event handlers check it, so events raised while
    ''' the controls are first filled do not start extra reloads.
    ''' </summary>
    Private m_HasBeenSetup As Boolean

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.InfoSmall)

        ' With today as day 0, the default range runs from day -20 to day +1.
        datFrom.Value = FENSALIXDateTimeLibrary.Today.AddDays(-20)
        datTo.Value = FENSALIXDateTimeLibrary.Today.AddDays(1)

        LoadDropDown()
        LoadGrid()
        LoadSchedule()

        Me.LoadAuditTrailAPIGrid()

        ' The handlers are attached only after the default dates are set and the first loads are
        ' done, so those assignments do not trigger a reload.
        AddHandler datFrom.ValueChanged, AddressOf datX_ValueChanged
        AddHandler datTo.ValueChanged, AddressOf datX_ValueChanged

        SetupControls()

        ' Set last because cboDataSource's Handles-wired event can fire while LoadDropDown assigns
        ' the lookup.
        m_HasBeenSetup = True
    End Sub

    Protected Overridable Sub LoadDropDown()

        Dim DataSourceTable As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
        Dim AccountsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(DataSourceTable, True)
        ' Only rows whose IsFixed column is True are offered. Values are keyed by DataSourceID,
        ' which SetFilterValues then uses as the filter value.
        AccountsDataView.Filters.SetColumnFilter(DataSourceTable.IsFixedColumn, True)

        Dim CodeListLookup As New FENSALIXLookup(DataSourceTable, AccountsDataView, DataSourceTable.DataSourceIDColumn)
        Me.cboDataSource.Lookup = CodeListLookup
    End Sub

    Protected Overridable Sub datX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skipped while schAuditList_VisibleDateRangeChanged assigns both dates; that handler
        ' reloads once itself afterwards.
        If m_IsUpdatingDatesInCode Then Exit Sub
        If m_HasBeenSetup = False Then Exit Sub

        LoadGrid()
        LoadSchedule()
        LoadAuditTrailAPIGrid()
    End Sub

    Protected Overridable Sub cboDataSource_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles cboDataSource.SelectedValueChanged
        ' The API grid is not reloaded here because its filter does not use the data source.
        If m_HasBeenSetup = False Then Exit Sub
        LoadGrid()
        LoadSchedule()
    End Sub

    Protected Overridable Sub LoadGrid()
        Dim AuditTrailTable As FENSALIX_AuditTrailDataTable = grdAuditList.GetTable(Of FENSALIX_AuditTrailDataTable)()
        Dim AuditTrailDataView As FENSALIXDataViewDataSet = grdAuditList.GetView(AuditTrailTable)

        ' Column selection, formatting and sort order are set only on the first load. Later loads
        ' only reapply the filters, so this layout is not rebuilt each time.
        If grdAuditList.GetHasBeenInitialised = False Then
            AuditTrailDataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() _
                                                                               {AuditTrailTable.TableNameColumn, _
                                                                                AuditTrailTable.ModifiedByColumn, _
                                                                                AuditTrailTable.ModifiedOnColumn, _
                                                                                AuditTrailTable.ChangeInfoColumn})

            FENSALIX_AuditTrailDataTable.AddConditionalFormatting(AuditTrailTable, AuditTrailDataView)

            AuditTrailDataView.SortOrders.SetColumnSortOrder(SortDirection.Descending, AuditTrailTable.ModifiedOnColumn)
        End If


        ' Filters are recalculated on every load from the current dates and the current data
        ' source selection.
        SetFilterValues(AuditTrailTable, AuditTrailDataView)
        AuditTrailDataView.AcceptChanges()
        grdAuditList.SetDataSource(AuditTrailTable, AuditTrailDataView)
    End Sub

    Protected Overridable Sub LoadAuditTrailAPIGrid()
        Dim AuditTrailTable As FENSALIX_AuditTrail_APIDataTable = grdAuditAPIList.GetTable(Of FENSALIX_AuditTrail_APIDataTable)()
        Dim AuditTrailDataView As FENSALIXDataViewDataSet = grdAuditAPIList.GetView(AuditTrailTable)

        If grdAuditAPIList.GetHasBeenInitialised = False Then

            AuditTrailDataView.SortOrders.SetColumnsSortOrder(SortDirection.Descending, AuditTrailTable.RequestDateTimeColumn)
            AuditTrailDataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() _
                                                                       {
                                                                        AuditTrailTable.RequestDateTimeColumn,
                                                                        AuditTrailTable.UserNameColumn,
                                                                        AuditTrailTable.RequestURLColumn,
                                                                        AuditTrailTable.IPAddressColumn,
                                                                        AuditTrailTable.VersionColumn,
                                                                        AuditTrailTable.RequestStatusColumn})

            With AuditTrailDataView.Columns.EnsureColumnIsSelected(True, False, AuditTrailTable.ErrorMessageColumn)
                .UseIndicatorIcon = True
                .ColumnWidth = 30
                .AutoAdjustFieldWidth = False
            End With

            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.RequestDateTimeColumn.ToString).ColumnWidth = 150
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.RequestURLColumn.ToString).ColumnWidth = 200
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.UserNameColumn.ToString).ColumnWidth = 50
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.VersionColumn.ToString).ColumnWidth = 30
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.IPAddressColumn.ToString).ColumnWidth = 40
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.RequestStatusColumn.ToString).ColumnWidth = 30
            AuditTrailDataView.Columns.FindByDataViewColumnName(AuditTrailTable.ErrorMessageColumn.ToString).Caption = "Info"

        End If

        ' The previous date filter is cleared first and then replaced with the current range.
        AuditTrailDataView.Filters.RemoveColumnFilter(AuditTrailTable.RequestDateTimeColumn)

        ' The end date is stretched to the last second of datTo's day. For example, if datTo is
        ' day 5 at midnight, the bound becomes day 5 at 23:59:59. Adding a zero span leaves
        ' datFrom as it is.
        Dim DateTo As Date = Me.datTo.Value + New TimeSpan(23, 59, 59)
        Dim DateFrom As Date = Me.datFrom.Value + New TimeSpan(0, 0, 0)

        ' The Between filter value is the two dates joined by a comma. CStr formats each date in
        ' the current culture.
        AuditTrailDataView.Filters.SetColumnFilter(AuditTrailTable.RequestDateTimeColumn, CStr(DateFrom) & "," & CStr(DateTo), FilterOperator.OperatorBetween)
        grdAuditAPIList.SetDataSource(AuditTrailTable, AuditTrailDataView)
    End Sub

    Protected Overridable Sub SetFilterValues(ByVal Table As FENSALIX_AuditTrailDataTable, ByVal DataViewDataSet As FENSALIXDataViewDataSet)
        Dim FilterTable As FENSALIX_DataView_FilterExpressionDataTable = DataViewDataSet.Filters
        ' Here the upper bound is datTo plus one whole day, unlike the API grid, which stops at
        ' 23:59:59 of datTo. For example, datTo of day 5 gives an upper bound of day 6.
        FilterTable.SetColumnFilter(Table.ModifiedOnColumn, CStr(Me.datFrom.Value) & "," & CStr(Me.datTo.Value.AddDays(1)), FilterOperator.OperatorBetween)
        FilterTable.SetOrRemoveColumnFilter(Table.DataSourceIDColumn, Me.cboDataSource.SelectedValue)

    End Sub

    ''' <summary>
    ''' Unlike the two grids, the schedule gets a new table and view on every call. This means its
    ''' columns and sort order are set each time, and its row count is capped by
    ''' MaximumRowsToLoadInScheduleControl.
    ''' </summary>
    Protected Overridable Sub LoadSchedule()
        Me.schAuditList.MaximumRowsToLoad = MaximumRowsToLoadInScheduleControl

        Dim AuditTrailTable As FENSALIX_AuditTrailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AuditTrailDataTable)(Me)
        Dim AuditTrailDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(AuditTrailTable)

        AuditTrailDataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() _
                                                                    {AuditTrailTable.TableNameColumn, _
                                                                    AuditTrailTable.ModifiedByColumn, _
                                                                    AuditTrailTable.ModifiedOnColumn, _
                                                                    AuditTrailTable.ChangeInfoColumn})
        AuditTrailDataView.SortOrders.SetColumnSortOrder(SortDirection.Descending, AuditTrailTable.ModifiedOnColumn)

        SetFilterValues(AuditTrailTable, AuditTrailDataView)

        ' The schedule is display only: editing is switched off and the all-day area is hidden.
        schAuditList.AllowEditingData = False
        schAuditList.ShowAllDayaArea = False

        schAuditList.SetDataSource(AuditTrailTable, AuditTrailDataView, AuditTrailTable.RowDescriptionColumn, AuditTrailTable.ChangeInfoColumn, AuditTrailTable.ModifiedOnColumn, Nothing, False)
    End Sub

    Private Sub schAuditList_VisibleDateRangeChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles schAuditList.VisibleDateRangeChanged

        ' Dates are changed only when the schedule shows days outside the current filter range.
        ' Scrolling inside the range does nothing.
        If schAuditList.VisibleDateRangeStart < datFrom.Value OrElse _
           schAuditList.VisibleDateRangeEnd > datTo.Value Then

            ' This flag stops datX_ValueChanged from reloading after each of the two date
            ' assignments, so the grids and schedule reload only once, below.
            m_IsUpdatingDatesInCode = True

            ' The range is widened by 30 days on each side of the visible span. For example, if
            ' the schedule shows days 25 to 31, datFrom becomes day -5 and datTo becomes day 61.
            datFrom.Value = schAuditList.VisibleDateRangeStart.AddDays(-30)
            datTo.Value = schAuditList.VisibleDateRangeEnd.AddDays(30)

            m_IsUpdatingDatesInCode = False

            ' One reload of all three views, made after both dates are final.
            LoadGrid()
            LoadSchedule()
            LoadAuditTrailAPIGrid()
        End If

    End Sub

    Protected Overridable Sub SetupControls()
        ' The data source filter does not apply to the API grid, so the combo is disabled on that
        ' tab. The label colour changes to match the combo's state.
        Dim IsMainTabActive As Boolean = (tabDetails.SelectedTab IsNot pagAuditTrialAPI)
        Me.cboDataSource.Enabled = IsMainTabActive
        If IsMainTabActive Then
            lblDataSource.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        Else
            lblDataSource.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If
    End Sub

    ''' <summary>
    ''' The initial value matches the DefaultValue attribute below, so the designer treats 500 as
    ''' unchanged.
    ''' </summary>
    Private m_MaximumRowsToLoadInScheduleControl As Integer = 500
    <System.ComponentModel.DefaultValue(500)> Public Property MaximumRowsToLoadInScheduleControl() As Integer
        Get
            Return m_MaximumRowsToLoadInScheduleControl
        End Get
        Set(ByVal Value As Integer)
            m_MaximumRowsToLoadInScheduleControl = Value
        End Set
    End Property

    ''' <summary>
    ''' True only while schAuditList_VisibleDateRangeChanged is setting the date pickers.
    ''' </summary>
    Private m_IsUpdatingDatesInCode As Boolean = False

    ''' <summary>
    ''' Keeps the data source combo's enabled state in step with the selected tab.
    ''' </summary>
    Private Sub tabDetails_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabDetails.SelectedTabChanged
        SetupControls()
    End Sub
End Class
